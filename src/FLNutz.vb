Imports TORTERIO.XMLStructure

Public Class FLNutz
    ''' <summary>
    ''' Set once by the constructor and passed to DBLayer.GetNutzflaechen each time ShowDialog loads
    ''' the grid.
    ''' </summary>
    Private m_DataSource As TORTERIODataSource

    Public Sub New(ByVal AllowWrite As Boolean, ByVal ds As TORTERIODataSource)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Columns come from the designer, and ShowDialog reads cells by the column names colNutzId
        ' and colNutzKatId.
        dgvNutz.AutoGenerateColumns = False

        ' Without write access the assign button is hidden, so the Yes result cannot be produced.
        cmdZuweisen.Visible = AllowWrite

        m_DataSource = ds
        ' Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu.

    End Sub

    Private Sub FLNutz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Binds the rows for the given norm and RKV ids and shows the form modally; only on OK or Yes
    ''' are the selected row's ids written back to the ByRef arguments.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal RKVIds As String, ByVal NormId As String, ByRef NutzId As String, ByRef NutzKatId As String) As System.Windows.Forms.DialogResult

        Dim dr As DialogResult
        'load data
        dgvNutz.DataSource = DBLayer.GetNutzflaechen(m_DataSource, NormId, RKVIds)
        dr = MyBase.ShowDialog()
        If dr = System.Windows.Forms.DialogResult.OK OrElse dr = Windows.Forms.DialogResult.Yes Then
            ' Safe to index row 0 because both closing buttons are enabled only while exactly one
            ' row is selected.
            NutzId = dgvNutz.SelectedRows(0).Cells("colNutzId").Value
            NutzKatId = dgvNutz.SelectedRows(0).Cells("colNutzKatId").Value
        End If

        ShowDialog = DialogResult
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub dgvNutz_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvNutz.SelectionChanged
        ' Zero or several selected rows disable both buttons.
        If dgvNutz.SelectedRows.Count = 1 Then
            cmdOK.Enabled = True
            cmdZuweisen.Enabled = True
        Else
            cmdOK.Enabled = False
            cmdZuweisen.Enabled = False

        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' No DialogResult is set, so the ByRef ids keep their incoming values.
        Me.Close()
    End Sub

    Private Sub cmdZuweisen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZuweisen.Click
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub
End Class
