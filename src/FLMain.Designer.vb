Imports TORTERIO
Imports TORTERIO.PlugInLib

Partial Class FLMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.panTop = New System.Windows.Forms.Panel()
        Me.cmdVersionsvergleich = New System.Windows.Forms.Button()
        Me.cmdAutomZuweisung = New System.Windows.Forms.Button()
        Me.cmdVersion = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbVersion = New System.Windows.Forms.ComboBox()
        Me.cmbNorm = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.panMain = New System.Windows.Forms.Panel()
        Me.lblNoDataSource = New System.Windows.Forms.Label()
        Me.lblNotSelected = New System.Windows.Forms.Label()
        Me.panFL = New System.Windows.Forms.Panel()
        Me.cmdNutz = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbFLNutz = New System.Windows.Forms.ComboBox()
        Me.cmdAddFLNutz = New System.Windows.Forms.Button()
        Me.lab1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbFLNutzKAT = New System.Windows.Forms.ComboBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgvHistory = New TORTERIO.TORTERIO_DataGridView()
        Me.colKategorie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKatID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNutz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNutzId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tsbClearHistory = New System.Windows.Forms.ToolStripButton()
        Me.dgvNutz = New TORTERIO.TORTERIO_DataGridView()
        Me.colRaumNutz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNutz1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNutzKat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNutzId1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNutzKatID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBelegId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgLetzteZuweisungen = New TORTERIO.TORTERIO_DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdRemFLNutz = New System.Windows.Forms.Button()
        Me.txtFLNutz = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkMietflaeche = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDatum = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbBauteil = New System.Windows.Forms.TextBox()
        Me.tbBauteilSave = New System.Windows.Forms.TextBox()
        Me.cmdBauteil = New System.Windows.Forms.Button()
        Me.cmdAllesSpeichern = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmdMietflaecheReset = New System.Windows.Forms.Button()
        Me.CBFLKommentar = New System.Windows.Forms.ComboBox()
        Me.cmdMietflaecheSpeichern = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbEB1 = New System.Windows.Forms.Label()
        Me.lbEB2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbEB3 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbEB4 = New System.Windows.Forms.Label()
        Me.miniToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.hlp = New TORTERIO.BLL.TORTERIOHelpProvider()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.panMain.SuspendLayout()
        Me.panFL.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgvNutz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgLetzteZuweisungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(625, 60)
        Me.panTop.TabIndex = 0
        '
        'cmdVersionsvergleich
        '
        Me.cmdVersionsvergleich.Location = New System.Drawing.Point(251, 66)
        Me.cmdVersionsvergleich.Name = "cmdVersionsvergleich"
        Me.cmdVersionsvergleich.Size = New System.Drawing.Size(106, 23)
        Me.cmdVersionsvergleich.TabIndex = 67
        Me.cmdVersionsvergleich.Text = "Versionsvergleich"
        Me.cmdVersionsvergleich.UseVisualStyleBackColor = True
        '
        'cmdAutomZuweisung
        '
        Me.cmdAutomZuweisung.Location = New System.Drawing.Point(129, 66)
        Me.cmdAutomZuweisung.Name = "cmdAutomZuweisung"
        Me.cmdAutomZuweisung.Size = New System.Drawing.Size(116, 23)
        Me.cmdAutomZuweisung.TabIndex = 11
        Me.cmdAutomZuweisung.Text = "autom. Zuweisung"
        Me.cmdAutomZuweisung.UseVisualStyleBackColor = True
        '
        'cmdVersion
        '
        Me.cmdVersion.Location = New System.Drawing.Point(7, 66)
        Me.cmdVersion.Name = "cmdVersion"
        Me.cmdVersion.Size = New System.Drawing.Size(116, 23)
        Me.cmdVersion.TabIndex = 10
        Me.cmdVersion.Text = "Versionsverwaltung"
        Me.cmdVersion.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(430, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Version:"
        '
        'cmbVersion
        '
        Me.cmbVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVersion.FormattingEnabled = True
        Me.cmbVersion.Location = New System.Drawing.Point(478, 68)
        Me.cmbVersion.Name = "cmbVersion"
        Me.cmbVersion.Size = New System.Drawing.Size(148, 21)
        Me.cmbVersion.TabIndex = 8
        '
        'cmbNorm
        '
        Me.cmbNorm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbNorm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNorm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmbNorm.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbNorm, "fmbeschreibung")
        Me.hlp.SetHelpNavigator(Me.cmbNorm, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbNorm.Location = New System.Drawing.Point(478, 95)
        Me.cmbNorm.Name = "cmbNorm"
        Me.hlp.SetShowHelp(Me.cmbNorm, True)
        Me.cmbNorm.Size = New System.Drawing.Size(148, 21)
        Me.cmbNorm.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(399, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Flächennorm:"
        '
        'panMain
        '
        Me.panMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panMain.Controls.Add(Me.lblNoDataSource)
        Me.panMain.Controls.Add(Me.lblNotSelected)
        Me.panMain.Controls.Add(Me.panFL)
        Me.panMain.Location = New System.Drawing.Point(3, 122)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(619, 682)
        Me.panMain.TabIndex = 7
        '
        'lblNoDataSource
        '
        Me.lblNoDataSource.AutoSize = True
        Me.lblNoDataSource.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoDataSource.ForeColor = System.Drawing.Color.Firebrick
        Me.lblNoDataSource.Location = New System.Drawing.Point(216, 10)
        Me.lblNoDataSource.Name = "lblNoDataSource"
        Me.lblNoDataSource.Size = New System.Drawing.Size(240, 18)
        Me.lblNoDataSource.TabIndex = 9
        Me.lblNoDataSource.Text = "Datenquellen nicht vorhanden!"
        '
        'lblNotSelected
        '
        Me.lblNotSelected.AutoSize = True
        Me.lblNotSelected.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotSelected.ForeColor = System.Drawing.Color.Firebrick
        Me.lblNotSelected.Location = New System.Drawing.Point(3, 10)
        Me.lblNotSelected.Name = "lblNotSelected"
        Me.lblNotSelected.Size = New System.Drawing.Size(174, 18)
        Me.lblNotSelected.TabIndex = 0
        Me.lblNotSelected.Text = "Keine Fläche gewählt!"
        '
        'panFL
        '
        Me.panFL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panFL.Controls.Add(Me.cmdNutz)
        Me.panFL.Controls.Add(Me.Panel1)
        Me.panFL.Controls.Add(Me.TableLayoutPanel1)
        Me.panFL.Location = New System.Drawing.Point(6, 31)
        Me.panFL.Name = "panFL"
        Me.panFL.Size = New System.Drawing.Size(609, 648)
        Me.panFL.TabIndex = 8
        '
        'cmdNutz
        '
        Me.cmdNutz.BackgroundImage = CType(resources.GetObject("cmdNutz.BackgroundImage"), System.Drawing.Image)
        Me.cmdNutz.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdNutz.Location = New System.Drawing.Point(102, 138)
        Me.cmdNutz.Name = "cmdNutz"
        Me.cmdNutz.Size = New System.Drawing.Size(22, 22)
        Me.cmdNutz.TabIndex = 8
        Me.cmdNutz.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.Panel1.Location = New System.Drawing.Point(3, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(603, 3)
        Me.Panel1.TabIndex = 6
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 122.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.21299!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.99278!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.79423!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel5, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbFLNutz, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAddFLNutz, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lab1, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbFLNutzKAT, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 0, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainer1, 0, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdRemFLNutz, 3, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFLNutz, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.chkMietflaeche, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDatum, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.tbBauteil, 1, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.tbBauteilSave, 2, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdBauteil, 3, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAllesSpeichern, 3, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdMietflaecheReset, 3, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.CBFLKommentar, 1, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdMietflaecheSpeichern, 3, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbEB1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbEB2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lbEB3, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lbEB4, 1, 4)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 11)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 17
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 11.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 11.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(600, 634)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel5, 4)
        Me.Panel5.Location = New System.Drawing.Point(3, 266)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(594, 3)
        Me.Panel5.TabIndex = 17
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 4)
        Me.Panel2.Location = New System.Drawing.Point(3, 210)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(594, 3)
        Me.Panel2.TabIndex = 6
        '
        'cmbFLNutz
        '
        Me.cmbFLNutz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbFLNutz, 2)
        Me.cmbFLNutz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFLNutz.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbFLNutz, "fmbeschreibung")
        Me.hlp.SetHelpNavigator(Me.cmbFLNutz, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbFLNutz.Location = New System.Drawing.Point(125, 128)
        Me.cmbFLNutz.Name = "cmbFLNutz"
        Me.hlp.SetShowHelp(Me.cmbFLNutz, True)
        Me.cmbFLNutz.Size = New System.Drawing.Size(276, 21)
        Me.cmbFLNutz.TabIndex = 6
        '
        'cmdAddFLNutz
        '
        Me.cmdAddFLNutz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddFLNutz.Enabled = False
        Me.hlp.SetHelpKeyword(Me.cmdAddFLNutz, "fmbeschreibung")
        Me.hlp.SetHelpNavigator(Me.cmdAddFLNutz, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAddFLNutz.Location = New System.Drawing.Point(405, 127)
        Me.cmdAddFLNutz.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdAddFLNutz.Name = "cmdAddFLNutz"
        Me.hlp.SetShowHelp(Me.cmdAddFLNutz, True)
        Me.cmdAddFLNutz.Size = New System.Drawing.Size(194, 22)
        Me.cmdAddFLNutz.TabIndex = 7
        Me.cmdAddFLNutz.Text = "Zuteilen"
        Me.cmdAddFLNutz.UseVisualStyleBackColor = True
        '
        'lab1
        '
        Me.lab1.AutoSize = True
        Me.lab1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab1.Location = New System.Drawing.Point(3, 128)
        Me.lab1.Margin = New System.Windows.Forms.Padding(3)
        Me.lab1.Name = "lab1"
        Me.lab1.Size = New System.Drawing.Size(92, 15)
        Me.lab1.TabIndex = 6
        Me.lab1.Text = "Nutzungsdetail:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 3)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 15)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Nutzungskategorie:"
        '
        'cmbFLNutzKAT
        '
        Me.cmbFLNutzKAT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbFLNutzKAT, 3)
        Me.cmbFLNutzKAT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFLNutzKAT.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbFLNutzKAT, "fmbeschreibung")
        Me.hlp.SetHelpNavigator(Me.cmbFLNutzKAT, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbFLNutzKAT.Location = New System.Drawing.Point(125, 3)
        Me.cmbFLNutzKAT.Name = "cmbFLNutzKAT"
        Me.hlp.SetShowHelp(Me.cmbFLNutzKAT, True)
        Me.cmbFLNutzKAT.Size = New System.Drawing.Size(472, 21)
        Me.cmbFLNutzKAT.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel3, 4)
        Me.Panel3.Location = New System.Drawing.Point(3, 153)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(594, 3)
        Me.Panel3.TabIndex = 6
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel4, 4)
        Me.Panel4.Location = New System.Drawing.Point(3, 303)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(594, 3)
        Me.Panel4.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 314)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "zuletzt zugewiesene"
        Me.Label8.Visible = False
        '
        'SplitContainer1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.SplitContainer1, 4)
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 340)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvHistory)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvNutz)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgLetzteZuweisungen)
        Me.SplitContainer1.Size = New System.Drawing.Size(594, 291)
        Me.SplitContainer1.SplitterDistance = 190
        Me.SplitContainer1.TabIndex = 13
        '
        'dgvHistory
        '
        Me.dgvHistory.AllowUserToAddRows = False
        Me.dgvHistory.AllowUserToDeleteRows = False
        Me.dgvHistory.AllowUserToResizeRows = False
        Me.dgvHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvHistory.BackgroundColor = System.Drawing.Color.White
        Me.dgvHistory.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvHistory.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvHistory.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKategorie, Me.colKatID, Me.colNutz, Me.colNutzId, Me.colDatum, Me.colFill})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle1.ForeColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        DataGridViewCellStyle1.SelectionBackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHistory.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvHistory.EnableHeadersVisualStyles = False
        Me.dgvHistory.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgvHistory.GridColor = System.Drawing.Color.White
        Me.hlp.SetHelpKeyword(Me.dgvHistory, "brandbeschreibung")
        Me.hlp.SetHelpNavigator(Me.dgvHistory, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgvHistory.Location = New System.Drawing.Point(0, 25)
        Me.dgvHistory.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvHistory.MultiSelect = False
        Me.dgvHistory.Name = "dgvHistory"
        Me.dgvHistory.ReadOnly = True
        Me.dgvHistory.RowHeadersVisible = False
        Me.dgvHistory.RowHeadersWidth = 25
        Me.dgvHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHistory.ShowEditingIcon = False
        Me.hlp.SetShowHelp(Me.dgvHistory, True)
        Me.dgvHistory.Size = New System.Drawing.Size(594, 1574)
        Me.dgvHistory.TabIndex = 2
        '
        'colKategorie
        '
        Me.colKategorie.DataPropertyName = "nutzkat"
        Me.colKategorie.HeaderText = "Kategorie"
        Me.colKategorie.MinimumWidth = 6
        Me.colKategorie.Name = "colKategorie"
        Me.colKategorie.ReadOnly = True
        Me.colKategorie.Width = 150
        '
        'colKatID
        '
        Me.colKatID.DataPropertyName = "nutzkatid"
        Me.colKatID.HeaderText = ""
        Me.colKatID.MinimumWidth = 6
        Me.colKatID.Name = "colKatID"
        Me.colKatID.ReadOnly = True
        Me.colKatID.Visible = False
        Me.colKatID.Width = 125
        '
        'colNutz
        '
        Me.colNutz.DataPropertyName = "nutz"
        Me.colNutz.HeaderText = "Nutzung"
        Me.colNutz.MinimumWidth = 6
        Me.colNutz.Name = "colNutz"
        Me.colNutz.ReadOnly = True
        Me.colNutz.Width = 150
        '
        'colNutzId
        '
        Me.colNutzId.DataPropertyName = "nutzid"
        Me.colNutzId.HeaderText = ""
        Me.colNutzId.MinimumWidth = 6
        Me.colNutzId.Name = "colNutzId"
        Me.colNutzId.ReadOnly = True
        Me.colNutzId.Visible = False
        Me.colNutzId.Width = 125
        '
        'colDatum
        '
        Me.colDatum.DataPropertyName = "datum"
        Me.colDatum.HeaderText = "Datum"
        Me.colDatum.MinimumWidth = 6
        Me.colDatum.Name = "colDatum"
        Me.colDatum.ReadOnly = True
        Me.colDatum.Width = 125
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.MinimumWidth = 6
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tsbClearHistory})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(594, 27)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(351, 24)
        Me.ToolStripLabel1.Text = "Zuweisungshistorie (letzte Zuweisungen des aktuellen Benutzers):"
        '
        'tsbClearHistory
        '
        Me.tsbClearHistory.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClearHistory.Image = My.Resources.Resources.clear
        Me.tsbClearHistory.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearHistory.Name = "tsbClearHistory"
        Me.tsbClearHistory.Size = New System.Drawing.Size(24, 24)
        Me.tsbClearHistory.Text = "Zuweisungshistoie bereinigen"
        '
        'dgvNutz
        '
        Me.dgvNutz.AllowUserToAddRows = False
        Me.dgvNutz.AllowUserToDeleteRows = False
        Me.dgvNutz.AllowUserToResizeRows = False
        Me.dgvNutz.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvNutz.BackgroundColor = System.Drawing.Color.White
        Me.dgvNutz.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvNutz.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvNutz.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvNutz.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNutz.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRaumNutz, Me.colNutz1, Me.colNutzKat, Me.colCount, Me.colNutzId1, Me.colNutzKatID, Me.colBelegId, Me.colFill1})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle2.ForeColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        DataGridViewCellStyle2.SelectionBackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvNutz.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvNutz.EnableHeadersVisualStyles = False
        Me.dgvNutz.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgvNutz.GridColor = System.Drawing.Color.White
        Me.hlp.SetHelpKeyword(Me.dgvNutz, "brandbeschreibung")
        Me.hlp.SetHelpNavigator(Me.dgvNutz, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgvNutz.Location = New System.Drawing.Point(0, 25)
        Me.dgvNutz.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvNutz.MultiSelect = False
        Me.dgvNutz.Name = "dgvNutz"
        Me.dgvNutz.ReadOnly = True
        Me.dgvNutz.RowHeadersVisible = False
        Me.dgvNutz.RowHeadersWidth = 25
        Me.dgvNutz.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNutz.ShowEditingIcon = False
        Me.hlp.SetShowHelp(Me.dgvNutz, True)
        Me.dgvNutz.Size = New System.Drawing.Size(591, 789)
        Me.dgvNutz.TabIndex = 6
        '
        'colRaumNutz
        '
        Me.colRaumNutz.DataPropertyName = "Raumnutzung"
        Me.colRaumNutz.HeaderText = "Raumnutzung"
        Me.colRaumNutz.MinimumWidth = 6
        Me.colRaumNutz.Name = "colRaumNutz"
        Me.colRaumNutz.ReadOnly = True
        Me.colRaumNutz.Width = 150
        '
        'colNutz1
        '
        Me.colNutz1.DataPropertyName = "Nutzung"
        Me.colNutz1.HeaderText = "Flächennutzung"
        Me.colNutz1.MinimumWidth = 6
        Me.colNutz1.Name = "colNutz1"
        Me.colNutz1.ReadOnly = True
        Me.colNutz1.Width = 150
        '
        'colNutzKat
        '
        Me.colNutzKat.DataPropertyName = "NutzKat"
        Me.colNutzKat.HeaderText = "Kategorie"
        Me.colNutzKat.MinimumWidth = 6
        Me.colNutzKat.Name = "colNutzKat"
        Me.colNutzKat.ReadOnly = True
        Me.colNutzKat.Width = 150
        '
        'colCount
        '
        Me.colCount.DataPropertyName = "Anzahl"
        Me.colCount.HeaderText = "Anzahl"
        Me.colCount.MinimumWidth = 6
        Me.colCount.Name = "colCount"
        Me.colCount.ReadOnly = True
        Me.colCount.Width = 125
        '
        'colNutzId1
        '
        Me.colNutzId1.DataPropertyName = "NutzId"
        Me.colNutzId1.HeaderText = ""
        Me.colNutzId1.MinimumWidth = 6
        Me.colNutzId1.Name = "colNutzId1"
        Me.colNutzId1.ReadOnly = True
        Me.colNutzId1.Visible = False
        Me.colNutzId1.Width = 125
        '
        'colNutzKatID
        '
        Me.colNutzKatID.DataPropertyName = "NutzKatId"
        Me.colNutzKatID.HeaderText = ""
        Me.colNutzKatID.MinimumWidth = 6
        Me.colNutzKatID.Name = "colNutzKatID"
        Me.colNutzKatID.ReadOnly = True
        Me.colNutzKatID.Visible = False
        Me.colNutzKatID.Width = 125
        '
        'colBelegId
        '
        Me.colBelegId.DataPropertyName = "BELEG_ID"
        Me.colBelegId.HeaderText = ""
        Me.colBelegId.MinimumWidth = 6
        Me.colBelegId.Name = "colBelegId"
        Me.colBelegId.ReadOnly = True
        Me.colBelegId.Visible = False
        Me.colBelegId.Width = 125
        '
        'colFill1
        '
        Me.colFill1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill1.HeaderText = ""
        Me.colFill1.MinimumWidth = 6
        Me.colFill1.Name = "colFill1"
        Me.colFill1.ReadOnly = True
        '
        'dgLetzteZuweisungen
        '
        Me.dgLetzteZuweisungen.AllowUserToAddRows = False
        Me.dgLetzteZuweisungen.AllowUserToDeleteRows = False
        Me.dgLetzteZuweisungen.AllowUserToResizeRows = False
        Me.dgLetzteZuweisungen.BackgroundColor = System.Drawing.Color.White
        Me.dgLetzteZuweisungen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgLetzteZuweisungen.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgLetzteZuweisungen.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgLetzteZuweisungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle3.ForeColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        DataGridViewCellStyle3.SelectionBackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgLetzteZuweisungen.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgLetzteZuweisungen.EnableHeadersVisualStyles = False
        Me.dgLetzteZuweisungen.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgLetzteZuweisungen.GridColor = System.Drawing.Color.White
        Me.dgLetzteZuweisungen.Location = New System.Drawing.Point(26, 9)
        Me.dgLetzteZuweisungen.Margin = New System.Windows.Forms.Padding(0)
        Me.dgLetzteZuweisungen.MultiSelect = False
        Me.dgLetzteZuweisungen.Name = "dgLetzteZuweisungen"
        Me.dgLetzteZuweisungen.RowHeadersVisible = False
        Me.dgLetzteZuweisungen.RowHeadersWidth = 25
        Me.dgLetzteZuweisungen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgLetzteZuweisungen.ShowEditingIcon = False
        Me.dgLetzteZuweisungen.Size = New System.Drawing.Size(241, 116)
        Me.dgLetzteZuweisungen.TabIndex = 4
        Me.dgLetzteZuweisungen.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 163)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 15)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Derzeitige Nutzung:"
        '
        'cmdRemFLNutz
        '
        Me.cmdRemFLNutz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemFLNutz.Enabled = False
        Me.hlp.SetHelpKeyword(Me.cmdRemFLNutz, "fmdelete")
        Me.hlp.SetHelpNavigator(Me.cmdRemFLNutz, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdRemFLNutz.Location = New System.Drawing.Point(405, 163)
        Me.cmdRemFLNutz.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdRemFLNutz.Name = "cmdRemFLNutz"
        Me.hlp.SetShowHelp(Me.cmdRemFLNutz, True)
        Me.cmdRemFLNutz.Size = New System.Drawing.Size(194, 20)
        Me.cmdRemFLNutz.TabIndex = 6
        Me.cmdRemFLNutz.Text = "Zuteilung löschen"
        Me.cmdRemFLNutz.UseVisualStyleBackColor = True
        '
        'txtFLNutz
        '
        Me.txtFLNutz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFLNutz.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtFLNutz, 2)
        Me.hlp.SetHelpKeyword(Me.txtFLNutz, "fmdelete")
        Me.hlp.SetHelpNavigator(Me.txtFLNutz, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtFLNutz.Location = New System.Drawing.Point(125, 163)
        Me.txtFLNutz.Name = "txtFLNutz"
        Me.txtFLNutz.ReadOnly = True
        Me.hlp.SetShowHelp(Me.txtFLNutz, True)
        Me.txtFLNutz.Size = New System.Drawing.Size(276, 20)
        Me.txtFLNutz.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 222)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 15)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Mietfläche:"
        '
        'chkMietflaeche
        '
        Me.chkMietflaeche.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkMietflaeche, 2)
        Me.hlp.SetHelpKeyword(Me.chkMietflaeche, "fmmietflaeche")
        Me.hlp.SetHelpNavigator(Me.chkMietflaeche, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkMietflaeche.Location = New System.Drawing.Point(125, 222)
        Me.chkMietflaeche.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.chkMietflaeche.Name = "chkMietflaeche"
        Me.hlp.SetShowHelp(Me.chkMietflaeche, True)
        Me.chkMietflaeche.Size = New System.Drawing.Size(198, 15)
        Me.chkMietflaeche.TabIndex = 10
        Me.chkMietflaeche.Text = "Raum, oder Räume sind Mietflächen"
        Me.chkMietflaeche.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 187)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 15)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Datum Zuteilung:"
        '
        'txtDatum
        '
        Me.txtDatum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatum.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtDatum, 2)
        Me.hlp.SetHelpKeyword(Me.txtDatum, "fmdelete")
        Me.hlp.SetHelpNavigator(Me.txtDatum, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtDatum.Location = New System.Drawing.Point(125, 187)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.ReadOnly = True
        Me.hlp.SetShowHelp(Me.txtDatum, True)
        Me.txtDatum.Size = New System.Drawing.Size(276, 20)
        Me.txtDatum.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 279)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 15)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Bauteil:"
        '
        'tbBauteil
        '
        Me.tbBauteil.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbBauteil.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.hlp.SetHelpKeyword(Me.tbBauteil, "fmsave")
        Me.hlp.SetHelpNavigator(Me.tbBauteil, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbBauteil.Location = New System.Drawing.Point(125, 277)
        Me.tbBauteil.Name = "tbBauteil"
        Me.tbBauteil.ReadOnly = True
        Me.hlp.SetShowHelp(Me.tbBauteil, True)
        Me.tbBauteil.Size = New System.Drawing.Size(152, 20)
        Me.tbBauteil.TabIndex = 9
        '
        'tbBauteilSave
        '
        Me.tbBauteilSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.tbBauteilSave, "fmsave")
        Me.hlp.SetHelpNavigator(Me.tbBauteilSave, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbBauteilSave.Location = New System.Drawing.Point(283, 277)
        Me.tbBauteilSave.Name = "tbBauteilSave"
        Me.hlp.SetShowHelp(Me.tbBauteilSave, True)
        Me.tbBauteilSave.Size = New System.Drawing.Size(118, 20)
        Me.tbBauteilSave.TabIndex = 11
        '
        'cmdBauteil
        '
        Me.cmdBauteil.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.cmdBauteil, "fmsave")
        Me.hlp.SetHelpNavigator(Me.cmdBauteil, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdBauteil.Location = New System.Drawing.Point(405, 275)
        Me.cmdBauteil.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdBauteil.Name = "cmdBauteil"
        Me.hlp.SetShowHelp(Me.cmdBauteil, True)
        Me.cmdBauteil.Size = New System.Drawing.Size(194, 22)
        Me.cmdBauteil.TabIndex = 6
        Me.cmdBauteil.Text = "Bauteil speichern"
        Me.cmdBauteil.UseVisualStyleBackColor = True
        '
        'cmdAllesSpeichern
        '
        Me.cmdAllesSpeichern.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAllesSpeichern.Location = New System.Drawing.Point(405, 312)
        Me.cmdAllesSpeichern.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdAllesSpeichern.Name = "cmdAllesSpeichern"
        Me.cmdAllesSpeichern.Size = New System.Drawing.Size(194, 20)
        Me.cmdAllesSpeichern.TabIndex = 16
        Me.cmdAllesSpeichern.Text = "Alles Speichern"
        Me.cmdAllesSpeichern.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 245)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 15)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Kommentar"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdMietflaecheReset
        '
        Me.cmdMietflaecheReset.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.cmdMietflaecheReset, "fmsave")
        Me.hlp.SetHelpNavigator(Me.cmdMietflaecheReset, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdMietflaecheReset.Location = New System.Drawing.Point(405, 218)
        Me.cmdMietflaecheReset.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdMietflaecheReset.Name = "cmdMietflaecheReset"
        Me.hlp.SetShowHelp(Me.cmdMietflaecheReset, True)
        Me.cmdMietflaecheReset.Size = New System.Drawing.Size(194, 20)
        Me.cmdMietflaecheReset.TabIndex = 19
        Me.cmdMietflaecheReset.Text = "Mietfläche zurücksetzen"
        Me.cmdMietflaecheReset.UseVisualStyleBackColor = True
        '
        'CBFLKommentar
        '
        Me.CBFLKommentar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.CBFLKommentar, 2)
        Me.CBFLKommentar.FormattingEnabled = True
        Me.CBFLKommentar.Location = New System.Drawing.Point(125, 243)
        Me.CBFLKommentar.Name = "CBFLKommentar"
        Me.CBFLKommentar.Size = New System.Drawing.Size(276, 21)
        Me.CBFLKommentar.TabIndex = 20
        '
        'cmdMietflaecheSpeichern
        '
        Me.cmdMietflaecheSpeichern.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.cmdMietflaecheSpeichern, "fmsave")
        Me.hlp.SetHelpNavigator(Me.cmdMietflaecheSpeichern, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdMietflaecheSpeichern.Location = New System.Drawing.Point(405, 243)
        Me.cmdMietflaecheSpeichern.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.cmdMietflaecheSpeichern.Name = "cmdMietflaecheSpeichern"
        Me.hlp.SetShowHelp(Me.cmdMietflaecheSpeichern, True)
        Me.cmdMietflaecheSpeichern.Size = New System.Drawing.Size(194, 20)
        Me.cmdMietflaecheSpeichern.TabIndex = 18
        Me.cmdMietflaecheSpeichern.Text = "Mietfläche speichern"
        Me.cmdMietflaecheSpeichern.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 28)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 15)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Ebene 1:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 53)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 15)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Ebene 2:"
        '
        'lbEB1
        '
        Me.lbEB1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbEB1, 3)
        Me.lbEB1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEB1.Location = New System.Drawing.Point(125, 28)
        Me.lbEB1.Margin = New System.Windows.Forms.Padding(3)
        Me.lbEB1.Name = "lbEB1"
        Me.lbEB1.Size = New System.Drawing.Size(40, 15)
        Me.lbEB1.TabIndex = 6
        Me.lbEB1.Text = "lbEB1"
        '
        'lbEB2
        '
        Me.lbEB2.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbEB2, 3)
        Me.lbEB2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEB2.Location = New System.Drawing.Point(125, 53)
        Me.lbEB2.Margin = New System.Windows.Forms.Padding(3)
        Me.lbEB2.Name = "lbEB2"
        Me.lbEB2.Size = New System.Drawing.Size(40, 15)
        Me.lbEB2.TabIndex = 6
        Me.lbEB2.Text = "lbEB2"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 78)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 15)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Ebene 3:"
        '
        'lbEB3
        '
        Me.lbEB3.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbEB3, 3)
        Me.lbEB3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEB3.Location = New System.Drawing.Point(125, 78)
        Me.lbEB3.Margin = New System.Windows.Forms.Padding(3)
        Me.lbEB3.Name = "lbEB3"
        Me.lbEB3.Size = New System.Drawing.Size(40, 15)
        Me.lbEB3.TabIndex = 6
        Me.lbEB3.Text = "lbEB3"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 103)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 15)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Ebene 4:"
        '
        'lbEB4
        '
        Me.lbEB4.AutoSize = True
        Me.lbEB4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEB4.Location = New System.Drawing.Point(125, 103)
        Me.lbEB4.Margin = New System.Windows.Forms.Padding(3)
        Me.lbEB4.Name = "lbEB4"
        Me.lbEB4.Size = New System.Drawing.Size(40, 15)
        Me.lbEB4.TabIndex = 6
        Me.lbEB4.Text = "lbEB4"
        '
        'miniToolStrip
        '
        Me.miniToolStrip.AccessibleName = "Neue Elementauswahl"
        Me.miniToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ButtonDropDown
        Me.miniToolStrip.AutoSize = False
        Me.miniToolStrip.CanOverflow = False
        Me.miniToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.miniToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.miniToolStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.miniToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.miniToolStrip.Name = "miniToolStrip"
        Me.miniToolStrip.Size = New System.Drawing.Size(571, 25)
        Me.miniToolStrip.TabIndex = 7
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(176, 22)
        Me.ToolStripLabel2.Text = "häufig zugewiesene Nutzungen:"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(571, 25)
        Me.ToolStrip2.TabIndex = 7
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "nutzkat"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Kategorie"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 150
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "nutzkatid"
        Me.DataGridViewTextBoxColumn2.HeaderText = ""
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        Me.DataGridViewTextBoxColumn2.Width = 125
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "nutz"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Nutzung"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 150
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "nutzid"
        Me.DataGridViewTextBoxColumn4.HeaderText = ""
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        Me.DataGridViewTextBoxColumn4.Width = 125
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "datum"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Datum"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 125
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.HeaderText = ""
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "Raumnutzung"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Raumnutzung"
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 150
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "Nutzung"
        Me.DataGridViewTextBoxColumn8.HeaderText = "Flächennutzung"
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 150
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "NutzKat"
        Me.DataGridViewTextBoxColumn9.HeaderText = "Kategorie"
        Me.DataGridViewTextBoxColumn9.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 150
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "Anzahl"
        Me.DataGridViewTextBoxColumn10.HeaderText = "Anzahl"
        Me.DataGridViewTextBoxColumn10.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Width = 125
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "NutzId"
        Me.DataGridViewTextBoxColumn11.HeaderText = ""
        Me.DataGridViewTextBoxColumn11.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Visible = False
        Me.DataGridViewTextBoxColumn11.Width = 125
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "NutzKatId"
        Me.DataGridViewTextBoxColumn12.HeaderText = ""
        Me.DataGridViewTextBoxColumn12.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Visible = False
        Me.DataGridViewTextBoxColumn12.Width = 125
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "BELEG_ID"
        Me.DataGridViewTextBoxColumn13.HeaderText = ""
        Me.DataGridViewTextBoxColumn13.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Visible = False
        Me.DataGridViewTextBoxColumn13.Width = 125
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn14.HeaderText = ""
        Me.DataGridViewTextBoxColumn14.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        '
        'FLMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdVersionsvergleich)
        Me.Controls.Add(Me.panTop)
        Me.Controls.Add(Me.cmdAutomZuweisung)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.cmdVersion)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbVersion)
        Me.Controls.Add(Me.cmbNorm)
        Me.Name = "FLMain"
        Me.Size = New System.Drawing.Size(625, 807)
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.panFL.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgvNutz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgLetzteZuweisungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panMain As System.Windows.Forms.Panel
    Friend WithEvents lblNotSelected As System.Windows.Forms.Label
    Friend WithEvents panFL As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblNoDataSource As System.Windows.Forms.Label
    Friend WithEvents cmbNorm As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbFLNutzKAT As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmbFLNutz As System.Windows.Forms.ComboBox
    Friend WithEvents lab1 As System.Windows.Forms.Label
    Friend WithEvents cmdRemFLNutz As System.Windows.Forms.Button
    Friend WithEvents cmdAddFLNutz As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFLNutz As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDatum As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkMietflaeche As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdVersion As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbVersion As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbBauteil As System.Windows.Forms.TextBox
    Friend WithEvents cmdBauteil As System.Windows.Forms.Button
    Friend WithEvents tbBauteilSave As System.Windows.Forms.TextBox
    Friend WithEvents cmdNutz As System.Windows.Forms.Button
    Friend WithEvents cmdAutomZuweisung As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvHistory As TORTERIO_DataGridView
    Friend WithEvents colKategorie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKatID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNutz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNutzId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDatum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbClearHistory As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvNutz As TORTERIO_DataGridView
    Friend WithEvents colRaumNutz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNutz1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNutzKat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNutzId1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNutzKatID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBelegId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgLetzteZuweisungen As TORTERIO_DataGridView
    Friend WithEvents miniToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdAllesSpeichern As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents cmdMietflaecheSpeichern As System.Windows.Forms.Button
    Friend WithEvents cmdMietflaecheReset As System.Windows.Forms.Button
    Friend WithEvents CBFLKommentar As System.Windows.Forms.ComboBox
    Friend WithEvents hlp As TORTERIO.BLL.TORTERIOHelpProvider
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbEB1 As System.Windows.Forms.Label
    Friend WithEvents lbEB2 As System.Windows.Forms.Label
    Friend WithEvents lbEB3 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lbEB4 As System.Windows.Forms.Label
    Friend WithEvents cmdVersionsvergleich As System.Windows.Forms.Button
End Class
