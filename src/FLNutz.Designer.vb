<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLNutz
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLNutz))
        Me.dgvNutz = New TORTERIO.TORTERIO_DataGridView
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdZuweisen = New System.Windows.Forms.Button
        Me.colRaumNutz = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colBelegId = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNutz = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNutzKat = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNutzId = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNutzKatId = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgvNutz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvNutz
        '
        Me.dgvNutz.AllowUserToAddRows = False
        Me.dgvNutz.AllowUserToDeleteRows = False
        Me.dgvNutz.AllowUserToResizeRows = False
        Me.dgvNutz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvNutz.BackgroundColor = System.Drawing.Color.White
        Me.dgvNutz.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNutz.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRaumNutz, Me.colBelegId, Me.colNutz, Me.colNutzKat, Me.colCount, Me.colFill, Me.colNutzId, Me.colNutzKatId})
        Me.dgvNutz.Location = New System.Drawing.Point(0, 0)
        Me.dgvNutz.MultiSelect = False
        Me.dgvNutz.Name = "dgvNutz"
        Me.dgvNutz.ReadOnly = True
        Me.dgvNutz.RowHeadersVisible = False
        Me.dgvNutz.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvNutz.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNutz.Size = New System.Drawing.Size(592, 331)
        Me.dgvNutz.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(279, 337)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        Me.cmdOK.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(505, 337)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Schließen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "Nutzung"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Nutzung"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "NutzKat"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Nutzung KAT"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "Anzahl"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Anzahl"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = ""
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "NutzId"
        Me.DataGridViewTextBoxColumn5.HeaderText = ""
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Visible = False
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "NutzKatId"
        Me.DataGridViewTextBoxColumn6.HeaderText = ""
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Visible = False
        '
        'cmdZuweisen
        '
        Me.cmdZuweisen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdZuweisen.Location = New System.Drawing.Point(360, 337)
        Me.cmdZuweisen.Name = "cmdZuweisen"
        Me.cmdZuweisen.Size = New System.Drawing.Size(139, 23)
        Me.cmdZuweisen.TabIndex = 3
        Me.cmdZuweisen.Text = "Zuweisung durchführen"
        Me.cmdZuweisen.UseVisualStyleBackColor = True
        '
        'colRaumNutz
        '
        Me.colRaumNutz.DataPropertyName = "Raumnutzung"
        Me.colRaumNutz.HeaderText = "Raumnutzung"
        Me.colRaumNutz.Name = "colRaumNutz"
        Me.colRaumNutz.ReadOnly = True
        '
        'colBelegId
        '
        Me.colBelegId.DataPropertyName = "BELEG_ID"
        Me.colBelegId.HeaderText = "BELEG_ID"
        Me.colBelegId.Name = "colBelegId"
        Me.colBelegId.ReadOnly = True
        Me.colBelegId.Visible = False
        '
        'colNutz
        '
        Me.colNutz.DataPropertyName = "Nutzung"
        Me.colNutz.HeaderText = "Flächennutzung"
        Me.colNutz.Name = "colNutz"
        Me.colNutz.ReadOnly = True
        '
        'colNutzKat
        '
        Me.colNutzKat.DataPropertyName = "NutzKat"
        Me.colNutzKat.HeaderText = "Flächennutzung Kategorie"
        Me.colNutzKat.Name = "colNutzKat"
        Me.colNutzKat.ReadOnly = True
        '
        'colCount
        '
        Me.colCount.DataPropertyName = "Anzahl"
        Me.colCount.HeaderText = "Anzahl"
        Me.colCount.Name = "colCount"
        Me.colCount.ReadOnly = True
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'colNutzId
        '
        Me.colNutzId.DataPropertyName = "NutzId"
        Me.colNutzId.HeaderText = ""
        Me.colNutzId.Name = "colNutzId"
        Me.colNutzId.ReadOnly = True
        Me.colNutzId.Visible = False
        '
        'colNutzKatId
        '
        Me.colNutzKatId.DataPropertyName = "NutzKatId"
        Me.colNutzKatId.HeaderText = ""
        Me.colNutzKatId.Name = "colNutzKatId"
        Me.colNutzKatId.ReadOnly = True
        Me.colNutzKatId.Visible = False
        '
        'FLNutz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 372)
        Me.Controls.Add(Me.cmdZuweisen)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.dgvNutz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FLNutz"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Raumnutzungen"
        CType(Me.dgvNutz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvNutz As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdZuweisen As System.Windows.Forms.Button
    Friend WithEvents colRaumNutz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBelegId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNutz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNutzKat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNutzId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNutzKatId As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
