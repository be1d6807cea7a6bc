Imports TORTERIO
Imports TORTERIO.PlugInLib

Partial Class FLMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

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
End Class
