' Handles the report, version and assignment work of the plug-in panel. Word and Excel reports are
' built from the room dataset of the current plan, and the open report windows are kept in
' m_ReportWindows, keyed by each window's Guid, so they can be tiled, minimized, restored, closed
' together and fed the current floor and room selection. The version dialog, the component text
' save and the rented-area save all act on each selected room id in m_arrRKVIds under the current
' VersionID, and then republish the data. Recent usage assignments live in the in-memory table
' m_DtLastZuweisung, which CreateZuweisungsHistoryTable must build before AddZuweisungshistory or
' the grid clicks can use it.
Imports TORTERIO.BLL.FMFlaechenLayer
Imports TORTERIO.XMLStructure
Imports TORTERIO.TORTERIO2DEngine
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL
Imports TORTERIO.BLL.Common
Imports TORTERIO.BLL.DRARALIO

Partial Public Class FLMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

#Region "Members"

    '################################################################################
    '#########################################                           ############
    '#########################################       MEMBER VARIABLES    ############
    '############################################                        ############
    '################################################################################

    'Datasource für die Datenbank-Abfragen  

    'Die Datatable m_DtLastZuweisung ist eine Art Daten-Cache. Sowohl die Datagridview mit den
    'letzten Zuweisungen basiert darauf, als auch können Zuweisungen "recycled" aus dieser entnommen werden

#End Region

#Region "Report"

    ''' <summary>
    ''' Chooses its work from the event args: Word and Excel types write a file and offer to open
    ''' it, while the "Geschossflaechen" name only hands back modified data through e.UpdatedData.
    ''' Any exception in any branch is reported through LogHandler.ShowError and does not propagate.
    ''' </summary>
    Private Sub UpdateReportDataset(ByVal sender As Object, ByVal e As UpdateReportDataSetEventArgs)

        Try
            If e.ReportType = UpdateReportDataSetEventArgs.ReportTypes.Word Then
                ' The Using block disposes the room dataset after the document is written; the
                ' Word template is filled only from its "Raume" table, so a dataset without that
                ' table produces no file and no prompt.
                Using ReportSet As DataSet = FMRaum.GetRoomUniverse(m_datasource, FMRaum.GetRoomsFromCurrentPlanToString(New Doku360Info))
                    If ReportSet IsNot Nothing AndAlso ReportSet.Tables.Count > 0 AndAlso ReportSet.Tables.Contains("Raume") Then
                        ' The file goes to the user's Personal (Documents) folder as
                        ' name_yyyyMMddHHmmss.docx; because the stamp has one-second resolution,
                        ' two reports with the same name started in the same second target the
                        ' same path.
                        Dim OutputFilePath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), e.ReportName & "_" & Now.ToString("yyyyMMddHHmmss") & ".docx")

                        'Und natürlich speichern
                        Report.Word.NewWordFromTemplate(m_datasource, e.ReportPath, OutputFilePath, ReportSet.Tables("Raume"))

                        ' The open prompt is shown only if the file really exists afterwards, so a
                        ' template run that wrote nothing stays silent.
                        If IO.File.Exists(OutputFilePath) Then
                            If MsgBox("Möchten Sie den Bericht öffnen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Bericht...") = MsgBoxResult.Yes Then Process.Start(OutputFilePath)
                        End If
                    End If
                End Using
            ElseIf e.ReportType = UpdateReportDataSetEventArgs.ReportTypes.Excel Then
                Using ReportSet As DataSet = FMRaum.GetRoomUniverse(m_datasource, FMRaum.GetRoomsFromCurrentPlanToString(New Doku360Info))
                    If ReportSet IsNot Nothing Then
                        Dim MyReportConfig As New TORTERIO.BLL.Report.ExcelReportConfig(e.ReportName, e.ReportPath)
                        ' ColumnDisplayNames is typed Object, so Count, ContainsKey and the
                        ' indexer below are late-bound calls that need whatever this returns to
                        ' expose those members.
                        Dim ColumnDisplayNames As Object = Report.Word.GetColumnDisplayNames(m_datasource, -1, ReportSet.DataSetName)

                        If ReportSet.Tables.Contains("Raume") Then
                            ' The two table-valued room columns are removed before export, so only
                            ' plain columns reach the spreadsheet.
                            If ReportSet.Tables("Raume").Columns.Contains("raum_tab_Tueren") Then ReportSet.Tables("Raume").Columns.Remove("raum_tab_Tueren")
                            If ReportSet.Tables("Raume").Columns.Contains("raum_tab_Fenster") Then ReportSet.Tables("Raume").Columns.Remove("raum_tab_Fenster")
                        End If

                        If ColumnDisplayNames IsNot Nothing AndAlso ColumnDisplayNames.Count > 0 Then
                            For Each table As DataTable In ReportSet.Tables
                                For Each col As DataColumn In table.Columns
                                    ' Only the Caption changes; ColumnName stays the same, so code
                                    ' that looks up columns by name still works after renaming,
                                    ' and columns with no mapping keep their default caption.
                                    If ColumnDisplayNames.ContainsKey(col.ColumnName) Then col.Caption = ColumnDisplayNames(col.ColumnName)
                                Next

                                table.AcceptChanges()
                            Next
                        End If


                        ' All pending row states are committed before export, so the dataset
                        ' handed to WriteExcel holds only unchanged rows.
                        ReportSet.AcceptChanges()
                        TORTERIO.BLL.Report.Excel.WriteExcel(m_datasource, ReportSet, MyReportConfig, True)

                        ' AndAlso keeps the prompt from appearing when WriteExcel did not create
                        ' the file at MyReportConfig.OutPutPath.
                        If IO.File.Exists(MyReportConfig.OutPutPath) AndAlso MsgBox("Möchten Sie den Bericht öffnen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Bericht...") = MsgBoxResult.Yes Then
                            Process.Start(MyReportConfig.OutPutPath)
                        End If
                    End If
                End Using

            ElseIf e.ReportName = "Geschossflaechen" Then
                ' Works on a copy so e.Data itself is never modified; every row gets the norm
                ' currently selected in cmbNorm before the copy is returned.
                Dim dtReportData As System.Data.DataTable = e.Data.Copy
                For Each dr As System.Data.DataRow In dtReportData.Rows
                    dr.Item("normID") = cmbNorm.SelectedValue
                Next
                e.UpdatedData = dtReportData
            ElseIf e.ReportName = "" Then
            End If

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FLMain), "Fehler beim Erstellen des Berichts " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Returns a comma-separated id list. Relation destinations for the source versions and BerId
    ''' come first, for example rows with DEST_VERS_ID 4 and 7 give "4,7". Only when there are none
    ''' does it fall back to the versions whose BESTAND flag is True for the same BerId and the
    ''' first six characters of RKVId. If both are empty, it returns "".
    ''' </summary>
    Private Function GetRelatedVersionsOrActual(ByVal ds As TORTERIODataSource, ByVal SrcVersions As String, ByVal BerId As Integer, ByVal RKVId As String) As String
        Dim result As String = ""

        Dim dtRelations As DataTable = FMVersionLayer.GetVersionRealtionsDestinations(ds, SrcVersions, BerId)
        If dtRelations IsNot Nothing AndAlso dtRelations.Rows.Count > 0 Then
            For Each dr As DataRow In dtRelations.Rows
                result &= dr.Item("DEST_VERS_ID") & ","
            Next

            ' Appending "," after every id and trimming once at the end avoids a special case for
            ' the first element.
            result = result.TrimEnd(",")
        Else
            ' RKVId must have at least six characters here, or Substring throws.
            Dim dtVersions As DataTable = FMVersionLayer.GetVersionsByBerIdAndRKVId(ds, BerId, RKVId.Substring(0, 6), False)
            If dtVersions IsNot Nothing AndAlso dtVersions.Rows.Count > 0 Then
                For Each dr As DataRow In dtVersions.Rows
                    If dr("BESTAND") = True Then
                        result &= dr.Item("ID") & ","
                    End If
                Next

                result = result.TrimEnd(",")
            End If
        End If

        Return result
    End Function


#End Region

#Region "DockContent Form"

    '########################################################################################################
    '#########################################                                    ###########################
    '#########################################       FLAECHENMANAGEMENT FORM      ###########################
    '############################################                                 ###########################
    '########################################################################################################

#Region "Reports"

    ''' <summary>
    ''' Removes a closed report window from m_ReportWindows by its Guid, unless its Tag is "IGNORE".
    ''' Errors are swallowed so that closing a form never raises into the caller.
    ''' </summary>
    Private Sub ReportFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        Try
            Dim frm As FReports = DirectCast(sender, FReports)
            Dim typeKey As Guid = frm.ID

            ' CloseAllReportWindows marks forms with "IGNORE" so this handler leaves the
            ' dictionary alone while that method is still enumerating its Values; removing entries
            ' there would invalidate the enumeration.
            If m_ReportWindows.ContainsKey(typeKey) AndAlso frm.Tag <> "IGNORE" Then
                m_ReportWindows.Remove(typeKey)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CloseAllReportWindows()
        Try
            ' Each form is tagged before Close so ReportFormClosing skips it; the dictionary is
            ' emptied in one step after the loop instead.
            For Each frm As FReports In m_ReportWindows.Values
                frm.Tag = "IGNORE"
                frm.Close()
                frm.Dispose()
            Next

            m_ReportWindows.Clear()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pushes the current selection into every open report window: the room ids as SelectedObjects
    ''' and the floor ids as an array in ObjectList.
    ''' </summary>
    Private Sub UpdateReportWindows()
        Dim strSelectedFloors As String = ObjectKeyProvider.GetFloorIds_FromROOMs_SQLIn()
        ' Splitting an empty string yields a one-element array holding "", so ObjectList is never
        ' empty even with no floors selected.
        Dim arrSelectedFloors As String() = strSelectedFloors.Split(",")

        Dim strRKVIds As String = ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLIn("NETTOFLAECHE")


        ' With no floor in the selection, the floor is derived from the first graph object whose
        ' RKVId matches the pattern: one character, five digits, "-000", then anything.
        If strSelectedFloors = String.Empty AndAlso XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing AndAlso XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects.Count > 0 Then
            For Each Geb As ISHGBase In XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                If Geb.RKVId <> String.Empty Then
                    If Geb.RKVId Like "?#####-000*" Then
                        ' The first ten characters are the matched prefix with "-100" appended and
                        ' wrapped in single quotes; for example "A12345-000-XYZ" becomes
                        ' "'A12345-000-100'".
                        strSelectedFloors = "'" & Geb.RKVId.Substring(0, 10) & "-100'"
                        arrSelectedFloors = strSelectedFloors.Split(",")
                        Exit For
                    End If
                End If
            Next

        End If

        For Each frm As FReports In m_ReportWindows.Values
            frm.SelectedObjects = strRKVIds
            frm.ObjectList = arrSelectedFloors
        Next

    End Sub

    ''' <summary>
    ''' Tiles all report windows side by side across the working area of the screen that holds the
    ''' sending window. For example, a width of 1920 with 3 windows gives a width of 640 each, at x
    ''' = 0, 640 and 1280, all at full working height.
    ''' </summary>
    Private Sub ArrangeReportWindows(ByVal sender As Object, ByVal e As EventArgs)
        Dim curScreen As Screen = Screen.FromHandle(DirectCast(sender, FReports).Handle)
        Dim windowWidth As Integer = CInt(curScreen.WorkingArea.Width / m_ReportWindows.Count), index As Integer = 0

        For Each frm As Form In m_ReportWindows.Values
            ' A window must be in Normal state first, or the Location and Size set next would not
            ' show while it is maximized or minimized.
            frm.WindowState = FormWindowState.Normal
            frm.Location = New Point(windowWidth * index, 0)
            frm.Size = New Size(windowWidth, curScreen.WorkingArea.Height)
            index += 1
        Next
    End Sub

    Private Sub MinimizeWindows(ByVal sender As Object, ByVal e As EventArgs)
        For Each frm As Form In m_ReportWindows.Values
            frm.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub RestoreWindows(ByVal sender As Object, ByVal e As EventArgs)
        For Each frm As Form In m_ReportWindows.Values
            frm.WindowState = FormWindowState.Normal
        Next
    End Sub

#End Region

#Region "Versionen"

    ''' <summary>
    ''' Opens the version dialog for the first property id found among the plan's rooms. Creating,
    ''' deleting, copying and editing need write rights in either the plan or the version policy,
    ''' while the existing-stock flag needs version write rights only.
    ''' </summary>
    Private Sub cmdVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVersion.Click

        Dim arrLiegIDs As String() = ObjectKeyProvider.GetLiegIds_FromROOMs_Arr()

        ' An empty array or an empty first id means the plan has no property data, so the dialog
        ' is not shown and a warning is given instead.
        If arrLiegIDs IsNot Nothing AndAlso arrLiegIDs.Length > 0 AndAlso arrLiegIDs(0) <> String.Empty Then
            Dim frmVers As FVersionAdmin = New FVersionAdmin(m_datasource, 3, arrLiegIDs(0), DRARALIOSecurityProvider.CurrentUser.ID, {3})

            With frmVers.VersionAdmin
                .AllowNew = m_SecPolicyPlan.AllowWrite Or m_SecPolicyVers.AllowWrite
                .AllowDelete = m_SecPolicyPlan.AllowWrite Or m_SecPolicyVers.AllowWrite
                .AllowCopy = m_SecPolicyPlan.AllowWrite Or m_SecPolicyVers.AllowWrite
                .AllowBestand = m_SecPolicyVers.AllowWrite
                .AllowEdit = m_SecPolicyPlan.AllowWrite Or m_SecPolicyVers.AllowWrite

                .BerIdSelectable = True

                .RKVIdSelectable = False
            End With

            ' The dialog is modal, so it is disposed and the version combo refilled only after it
            ' closes; this lets versions created or deleted there show up at once.
            frmVers.ShowDialog(Me)
            frmVers.Dispose()
            FillVersCombo()
        Else
            MsgBox("Keine Liegenschaftsdaten im aktuellen Plan gefunden! Versionsverwaltung kann nicht angezeigt werden!", MsgBoxStyle.Exclamation, "Versionen...")
        End If
    End Sub

    ''' <summary>
    ''' Runs only while m_EnableEvents is set, which keeps programmatic changes to the combo from
    ''' triggering a save and republish.
    ''' </summary>
    Private Sub cmbVersion_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVersion.SelectedValueChanged
        If m_EnableEvents Then
            ' The chosen version is stored in the user settings before republishing, so the same
            ' version is selected again next time.
            My.Settings.FVersion = VersionID
            m_DataProvider.PublishAllInternal(VersionID, AllowRead, True, "")

            PlugInManager.RefreshDWFView()

            If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing AndAlso XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects IsNot Nothing AndAlso XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count > 0 Then
                ' Replaying the current graph selection reloads the room-dependent fields for the
                ' newly chosen version.
                SelectedGraphElementsChanged(XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects) 'Auslösen falls Selektierte Räume vorhanden um Bauteil zu aktualisieren
            End If

            ' The number of comma-separated room ids is passed to the comparison routines; an
            ' empty m_RKVIds still splits into one element, so the count is at least 1.
            Dim arr() As String = m_RKVIds.Split(",")

            compare_mietflaeche(arr.Length)

            compare_Kommentar(arr.Length)

            compare_Bauteil(arr.Length)

        End If
    End Sub

#End Region

#Region "Bauteilzuweisung über Texteingabe"

    Private Sub cmdBauteil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBauteil.Click

        ' The first failing room ends the loop. Rooms saved before it stay saved, and the error is
        ' shown.
        Try

            For Each mRKVID As String In m_arrRKVIds
                TORTERIO.BLL.FMFlaechenLayer.SaveBauteil(m_datasource, mRKVID, tbBauteilSave.Text)
                TORTERIO.BLL.FMFlaechenLayer.SaveBauteilZusatz(m_datasource, mRKVID, VersionID, tbBauteilSave.Text, DRARALIOSecurityProvider.CurrentUser.ID)
            Next

            ' Republishing happens only after every room has been saved, so the view reflects the
            ' whole batch.
            m_DataProvider.PublishAllInternal(VersionID, AllowRead, True, "")

            ' The display box mirrors the saved text only on success; after an exception it keeps
            ' its old value.
            tbBauteil.Text = tbBauteilSave.Text


            MsgBox("Bauteilzuweisung erfolgreich gespeichert!", MsgBoxStyle.Information, "Bauteilzuweisung...")
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FLMain), "Fehler beim Speichern der Bauteilzuweisung " & ex.Message, ex)
        End Try
    End Sub

#End Region

    Private Function checkMietflaeche() As String

        ' The enum name is what gets stored in VERMIETET.
        If chkMietflaeche.CheckState = CheckState.Unchecked Then
            Return "Unchecked"
        ElseIf chkMietflaeche.CheckState = CheckState.Checked Then
            Return "Checked"
        Else
            Return "Indeterminate"
        End If

    End Function

#Region "Methoden"

    Private Sub cmdHelp_Click(sender As System.Object, e As System.EventArgs)
        PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Flaechenmanagement.chm::/Flaechenmanagement.htm#FmUeberschrift")
    End Sub

    Private Sub cmdAutomZuweisung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutomZuweisung.Click
        Try
            Dim arrLiegIDs As String() = ObjectKeyProvider.GetLiegIds_FromROOMs_Arr()
            Dim arrFloorIDs As String() = ObjectKeyProvider.GetFloorIds_FromROOMs_Arr()

            ' Only the first property id and the first floor id are used, and the floor id is cut
            ' to its first 14 characters; an empty selection or a shorter id throws, and the Catch
            ' reports the error.
            Dim frmAutComp As Form = New FAutomZuweisung(m_datasource, arrLiegIDs(0), cmbNorm.SelectedValue, True, arrFloorIDs(0).Substring(0, 14))

            frmAutComp.StartPosition = FormStartPosition.CenterParent
            frmAutComp.ShowDialog()

            ' Refilling the version combo after the modal dialog shows any versions the automatic
            ' assignment created.
            FillVersCombo()
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FLMain), "Fehler beim autom. Zuweisen " & ex.Message, ex)
        End Try
    End Sub

#End Region

    'Erstellt die Tabelle, in der die letzten Zuweisungen gespeichert werden
    Private Sub CreateZuweisungsHistoryTable()
        ' The column names defined here are the ones AddZuweisungshistory writes and
        ' dgvHistory_CellClick reads, and binding the table to dgvHistory makes every row change
        ' show in the grid at once.
        m_DtLastZuweisung = Nothing 'Vorhandene Daten löschenen, sonst wird clear nicht ausgeführt

        Try
            'Tabelle direkt erstellen, um die Spaltennamen vorgeben zu können
            m_DtLastZuweisung = New DataTable
            m_DtLastZuweisung.Columns.Add("nutzkat", GetType(String))
            m_DtLastZuweisung.Columns.Add("nutzkatid", GetType(String))
            m_DtLastZuweisung.Columns.Add("nutz", GetType(String))
            m_DtLastZuweisung.Columns.Add("nutzid", GetType(Integer))
            m_DtLastZuweisung.Columns.Add("datum", GetType(DateTime))

            dgvHistory.DataSource = m_DtLastZuweisung

        Catch ex As Exception

        End Try
    End Sub

#Region "Nutzung zuweisen via Listen"

    'Setzt die Ebenen-Labels
    Private Sub LoadEbenen(ByVal NutzID As Integer)
        Try

            ' Only the first row returned is used; its kat1 to kat4 values become the four level
            ' labels.
            Dim dtEbenen As DataTable = TORTERIO.BLL.FMFlaechenLayer.GetEbenen(m_datasource, NutzID, cmbNorm.SelectedValue)

            If dtEbenen.Rows.Count > 0 Then
                Dim dr As DataRow = dtEbenen.Rows(0)

                lbEB1.Text = dr("kat1").ToString
                lbEB2.Text = dr("kat2").ToString
                lbEB3.Text = dr("kat3").ToString
                lbEB4.Text = dr("kat4").ToString

                'Immer Höhen aktualisieren, sonst wird es u. U. falsch dargestellt
                TableLayoutPanel1.RowStyles(1).Height = 25
                TableLayoutPanel1.RowStyles(2).Height = 25
                TableLayoutPanel1.RowStyles(3).Height = 25
                TableLayoutPanel1.RowStyles(4).Height = 25

            Else
                lbEB1.Text = ""
                lbEB2.Text = ""
                lbEB3.Text = ""
                lbEB4.Text = ""

                ' Without levels, the four rows are collapsed to height 0 so no empty label rows
                ' take up space; any exception leaves labels and heights as they were.
                TableLayoutPanel1.RowStyles(1).Height = 0
                TableLayoutPanel1.RowStyles(2).Height = 0
                TableLayoutPanel1.RowStyles(3).Height = 0
                TableLayoutPanel1.RowStyles(4).Height = 0
            End If

        Catch ex As Exception

        End Try
    End Sub


    'Bereitet die letzten Zuweisungen vor, um sie mittels "Recyclen" später wieder abrufen zu können
    Private Sub AddZuweisungshistory()
        Try
            ' The text and id of the chosen category and usage come from the current selections in
            ' both combos.
            Dim newDr As DataRow = DtLastZuweisung.NewRow
            newDr("nutzkat") = cmbFLNutzKAT.SelectedItem("CMBTEXT")
            newDr("nutzkatid") = cmbFLNutzKAT.SelectedValue
            newDr("nutz") = cmbFLNutz.SelectedItem("FLNUTZ_TEXT")
            newDr("nutzid") = cmbFLNutz.SelectedValue
            newDr("datum") = Format(Now, FLDateFormat)


            ' An earlier entry with the same category id and usage id is removed, so each pair
            ' appears once; Exit For right after Remove stops the enumeration before the changed
            ' collection is touched again.
            For Each dr As DataRow In DtLastZuweisung.Rows
                If dr("nutzkatid") = newDr("nutzkatid") And dr("nutzid") = newDr("nutzid") Then
                    DtLastZuweisung.Rows.Remove(dr)
                    Exit For
                End If
            Next

            ' Inserting at index 0 keeps the most recent assignment at the top of the grid.
            m_DtLastZuweisung.Rows.InsertAt(newDr, 0)

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Vermietet Checkbox"

    ''' <summary>
    ''' For each selected room it checks whether a row for the current version and room already
    ''' exists in T_FM_FLMAN_ZUSATZ, updates that row if so and inserts one if not, storing the
    ''' check state, the chosen comment, the user id and the server time. An exception stops the
    ''' loop; rooms written before it stay written, and the success message is shown only after all
    ''' rooms.
    ''' </summary>
    Private Sub Save_Mietflaeche(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            For Each mRKVID As String In m_arrRKVIds
                'Festlegen ob ein Eintrag überschrieben werden muss oder neu angelegt werden kann
                Dim strSqlOverrideCheck = "SELECT * FROM T_FM_FLMAN_ZUSATZ WHERE VersionID = '" & SqlQuote(cmbVersion.SelectedItem("ID")) & "' and RKV_ID = '" & SqlQuote(mRKVID) & "'"

                If m_datasource.RunQuery(strSqlOverrideCheck).Rows.Count > 0 Then

                    Dim sqlUpdateCmd As String = "UPDATE T_FM_FLMAN_ZUSATZ SET VERMIETET = '" & checkMietflaeche() & "', VERMIETET_KOMMENTAR = '" & SqlQuote(CBFLKommentar.SelectedValue) & "', " &
                       "CHUID = '" & SqlQuote(DRARALIOSecurityProvider.CurrentUser.ID) & "', " &
                       "CHDAT = GETDATE() " &
                       "WHERE RKV_ID = '" & SqlQuote(mRKVID) & "' AND VersionID = '" & SqlQuote(cmbVersion.SelectedItem("ID")) & "'"

                    m_datasource.ExcecuteNonQuery(sqlUpdateCmd)

                Else
                    'Insert
                    Dim sqlInsertCmd As String = "Insert Into T_FM_FLMAN_ZUSATZ(RKV_ID,VersionID,VERMIETET,VERMIETET_KOMMENTAR,CHUID,CHDAT) 
                        VALUES('" & SqlQuote(mRKVID) & "','" & SqlQuote(cmbVersion.SelectedItem("ID")) & "','" & checkMietflaeche() & "','" & SqlQuote(CBFLKommentar.SelectedValue) & "','" & SqlQuote(DRARALIOSecurityProvider.CurrentUser.ID) & "',GETDATE())"
                    m_datasource.RunQuery(sqlInsertCmd)

                End If
            Next

            MsgBox("Erfolgreich gespeichert!")

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FLMain), "Fehler beim Speichern der Mietfläche " & ex.Message, ex)
        End Try
    End Sub

    'Maskiert Hochkommas für die Verwendung in SQL-Zeichenketten
    Private Shared Function SqlQuote(ByVal value As Object) As String
        ' Nothing and DBNull become an empty string; otherwise each single quote is doubled, so
        ' "a'b" becomes "a''b".
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function

#End Region

#End Region

    Private Sub dgvHistory_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvHistory.CellClick
        ' Clicks on the header row arrive with index -1 and are ignored.
        If e.RowIndex < 0 Then Return
        Dim drv As DataRowView = DirectCast(dgvHistory.Rows(e.RowIndex).DataBoundItem, DataRowView)
        ' The history values are applied as strings to the category combo and then the usage
        ' combo, which puts that assignment back into the selection.
        cmbFLNutzKAT.SelectedValue = drv("Nutzkatid").ToString
        cmbFLNutz.SelectedValue = drv("nutzid").ToString
    End Sub

    Private Sub tsbClearHistory_Click(sender As Object, e As EventArgs) Handles tsbClearHistory.Click
        ' Clear removes only the rows, so the columns and the grid binding stay in place for new
        ' entries.
        DtLastZuweisung.Clear()
    End Sub
End Class
