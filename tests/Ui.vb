Imports System.Reflection
Imports GarlaRen.Example

''' <summary>Drives the example host as a user would and answers the windows the code opens.</summary>
Friend Module Ui
    Public Const Room1 As String = "A12345-000-100-001", Room2 As String = "A12345-000-100-002", Room3 As String = "A12345-000-100-003"

    ''' <summary>The example host on a new database made from schema.sql and sample.sql.</summary>
    Public Function StartHost(Optional readOnlyRights As Boolean = False) As HostForm
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        Dim host As New HostForm(IO.Path.Combine(IO.Path.GetTempPath(), "garlaren_" & Guid.NewGuid().ToString("N") & ".db"), readOnlyRights)
        Answering(Sub() host.Show())
        Return host
    End Function

    ''' <summary>
    ''' Runs the action; each modal window that opens meanwhile is recorded (a message box by its
    ''' text) and answered in turn: a DialogResult closes it, a text clicks that button.
    ''' </summary>
    Public Function Answering(action As Action, ParamArray answers() As Object) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                If f Is Nothing Then Return
                Dim text As Object = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)
                seen.Add(If(text, String.Join(vbLf, {f.Text}.Concat(AllControls(f).OfType(Of TextBox).Select(Function(t) t.Text)))).ToString())
                Dim answer As Object = If(answers.Length = 0, DialogResult.OK, answers(Math.Min(seen.Count, answers.Length) - 1))
                If TypeOf answer Is DialogResult Then
                    f.DialogResult = CType(answer, DialogResult)
                ElseIf TypeOf answer Is Action(Of Form) Then
                    CType(answer, Action(Of Form))(f)
                Else
                    Find(Of Button)(f, CStr(answer)).PerformClick()
                End If
            End Sub
        timer.Start()
        Try
            action()
            For i As Integer = 1 To 10
                Application.DoEvents()
                Threading.Thread.Sleep(5)
            Next
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>The report windows that are open.</summary>
    Public Function ReportWindows() As List(Of TORTERIO.BLL.DRARALIO.FReports)
        Return Application.OpenForms.OfType(Of TORTERIO.BLL.DRARALIO.FReports).ToList()
    End Function

    ''' <summary>A control by its name or its text.</summary>
    Public Function Find(Of T As Control)(parent As Control, nameOrText As String) As T
        Return AllControls(parent).OfType(Of T).First(Function(c) c.Name = nameOrText OrElse c.Text = nameOrText)
    End Function

    Private Iterator Function AllControls(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each child In AllControls(c)
                Yield child
            Next
        Next
    End Function

    Public Function Text(host As HostForm, name As String) As String
        Return Find(Of Control)(host.Panel, name).Text
    End Function

    ''' <summary>Selects the rooms in the host's room list, which reports them to the panel.</summary>
    Public Function SelectRooms(host As HostForm, ParamArray rkvIds() As String) As List(Of String)
        Return Answering(Sub()
                             host.RoomList.ClearSelected()
                             For i As Integer = 0 To host.RoomList.Items.Count - 1
                                 host.RoomList.SetSelected(i, rkvIds.Contains(host.RoomList.GetItemText(host.RoomList.Items(i))))
                             Next
                         End Sub)
    End Function

    Public Function Click(host As HostForm, button As String, ParamArray answers() As Object) As List(Of String)
        Return Answering(Sub() Find(Of Button)(host.Panel, button).PerformClick(), answers)
    End Function

    Public Function Pick(host As HostForm, combo As String, value As Object, ParamArray answers() As Object) As List(Of String)
        Return Answering(Sub() Find(Of ComboBox)(host.Panel, combo).SelectedValue = value, answers)
    End Function

    ''' <summary>A click on a cell of a grid, as the mouse gives it.</summary>
    Public Sub ClickCell(grid As DataGridView, row As Integer)
        Answering(Sub() GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(0, row)}))
    End Sub

    ''' <summary>The plug-in's user setting (My.Settings).</summary>
    Public Function Setting(name As String) As Object
        Dim settings As Type = GetType(FLMain).Assembly.GetType("GarlaRen.My.MySettings")
        Return settings.GetProperty(name).GetValue(settings.GetProperty("Default").GetValue(Nothing))
    End Function

    Public Function Query(host As HostForm, sql As String, ParamArray values() As Object) As DataTable
        Return host.DataSource.RunQuery(sql, values)
    End Function
End Module
