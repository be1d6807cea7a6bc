<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FlaechenMgmt
    Inherits WebPlugInLib.AbstractWebPlugInUC

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'FlaechenMgmt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "FlaechenMgmt"
        Me.Size = New System.Drawing.Size(0, 0)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents colDelete As System.Windows.Forms.DataGridViewImageColumn
End Class
