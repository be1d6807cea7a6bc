' Opens report windows for the floor-area data of the current plan and keeps every open window in
' one dictionary keyed by window ID. Reports_Click finds floor ids from the rooms, or else from
' the first matching graph object. It then builds the version lists and SQL parameters, wires the
' window's events back to this class and shows the window. Each window later raises
' UpdateReportDataSetEvent, which either writes a Word or Excel file from the room dataset or
' restamps the Geschossflaechen rows. Closing, tiling, minimizing and restoring all act on the
' shared dictionary, so a window takes part only once it has been added there.
Imports TORTERIO.PlugInLib
Imports TORTERIO.TORTERIO2DEngine
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL
Imports TORTERIO.BLL.DRARALIO
Imports System.Windows.Forms
Imports Microsoft.Reporting.WinForms
Imports System.IO
Imports TORTERIO.Globals

''' <summary>
''' The plug-in and security attributes come from TORTERIO.PlugInLib, and FLMain.ProvidedName is
''' passed to the security attribute.
''' </summary>
<TORTERIO.PlugInLib.PlugInInfo("Flaechenmanagement_Web", True, "Flaechenmanagement_Web.", False, "", True), TORTERIO.PlugInLib.SecurityInfo(True, FLMain.ProvidedName)> _
Public Class FlaechenMgmt

    ''' <summary>
    ''' Open report windows keyed by FReports.ID; Reports_Click adds entries and closing removes
    ''' them, so the tile, minimize and restore handlers reach only windows still listed here.
    ''' </summary>
    Private m_ReportWindows As New Dictionary(Of Guid, FReports)
    Private m_NormID As Integer = -1

    Public Sub New()
        MyBase.New("flaechenmanagement")
    End Sub

    ''' <summary>
    ''' Any failure in the steps below, including a window ID already present in m_ReportWindows,
    ''' ends in one error message box, and then no window is shown.
    ''' </summary>
    Public Overrides Sub Reports_Click(ByVal sender As Object, ByVal e As WebPlugInLib.RkvDesktopBridge.ShowReportEventArgs)

        Try
            Dim RKVIDs As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetFloorIds_FromROOMs_SQLIn
            Dim floorIds() As String = RKVIDs.Split(",")
            ' Selection ids are fetched with the "*" filter here, while UpdateReportWindows uses
            ' "NETTOFLAECHE" for the same call.
            Dim selRkvIds As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLIn("*")

            Dim versID As Integer = e.VersionID

            Dim Normname As String = FMFlaechenLayer.GetNormText(Me.m_ds, e.SecondaryID)
            ' The norm id goes into the window's @flnormid, which UpdateReportDataset stamps into
            ' its Geschossflaechen rows later.
            m_NormID = e.SecondaryID

            ' When the rooms yield no floor ids, the first graph object whose RKVId matches the
            ' Like pattern supplies one. The pattern is any character, five digits, then "-000".
            ' Example: "A12345-000-7" gives the first ten characters "A12345-000", built into
            ' "'A12345-000-100'", so floorIds holds that one entry.
            If RKVIDs = String.Empty AndAlso XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing AndAlso XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects.Count > 0 Then
                For Each gr As TORTERIOGraphObjects.ISHGBase In XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                    If Not gr.RKVId = String.Empty AndAlso gr.RKVId Like "?#####-000*" Then
                        RKVIDs = "'" & gr.RKVId.Substring(0, 10) & "-100'"
                        floorIds = RKVIDs.Split(",")
                        Exit For
                    End If
                Next
            End If

            ' An empty RKVIDs splits into one empty string, so testing floorIds(0) also catches
            ' the case where neither source found a floor.
            If Not floorIds Is Nothing AndAlso floorIds.Length > 0 AndAlso floorIds(0) <> String.Empty Then
                Dim reportPath As String = PlugInManager.ReportsPath
                ' Definieren des Berichts 
                Dim frep As New FReports(reportPath, "FM", floorIds, Me.m_ds.Connection, selRkvIds, DRARALIOSecurityProvider.CurrentUser.Name, ReportWindowStyle.singlewindow, EnumReportAusgabe.RDLC)

                AddHandler frep.FormClosing, AddressOf Me.ReportFormClosing
                AddHandler frep.ArrangeReportWindows, AddressOf Me.ArrangeReportWindows
                AddHandler frep.MinimizeReportWindows, AddressOf Me.MinimizeWindows
                AddHandler frep.RestoreReportWindows, AddressOf Me.RestoreWindows
                AddHandler frep.UpdateReportDataSetEvent, AddressOf Me.UpdateReportDataset


                ' Substring(1, 6) skips the opening quote of the first floor id, so
                ' "'A12345-000-100'" passes "A12345". BerId values 1, 2 and 4 select the three
                ' lists, and each result is a comma list or an empty string.
                Dim lversid As String = GetRelatedVersionsOrActual(Me.m_ds, versID, 1, floorIds(0).Substring(1, 6))
                Dim dversid As String = GetRelatedVersionsOrActual(Me.m_ds, versID, 2, floorIds(0).Substring(1, 6))
                Dim kversid As String = GetRelatedVersionsOrActual(Me.m_ds, versID, 4, floorIds(0).Substring(1, 6))
                ' Starts as a single space, so the list reads " 12,13" and stays " " when the
                ' query returns no rows.
                Dim Alleversid As String = " "
                Dim query As String = "select id from T_FM_VERSION where BER_ID = 3 and Bestand = 1"
                Dim dtversid As DataTable = Me.m_ds.RunQuery(query)
                If dtversid.Rows.Count > 0 Then
                    For Each drv_ID As DataRow In dtversid.Rows
                        Alleversid += drv_ID.Item("id").ToString() & ","
                    Next
                    Alleversid = Alleversid.TrimEnd(",")
                End If

                frep.SQLParameters.Add("@gversid", lversid)
                frep.SQLParameters.Add("@dversid", dversid)
                frep.SQLParameters.Add("@flversid", versID)
                frep.SQLParameters.Add("@kversid", kversid) 'RKV Version in bestand
                frep.SQLParameters.Add("@TempPfad", TORTERIO.PlugInLib.PlugInManager.AppDataPath)
                frep.SQLParameters.Add("@flnormid", m_NormID)
                ' These six characters are taken from RKVIDs, which holds the whole comma list, so
                ' they always come from the first floor only.
                frep.SQLParameters.Add("@lixegid", RKVIDs.Substring(1, 6))
                frep.SQLParameters.Add("@AlleVersids", Alleversid)

                frep.ReportParameters.Add(New ReportParameter("Normname", Normname))

                ' The window is registered before Show so that the arrange, minimize and restore
                ' handlers count it; a duplicate ID throws here and is reported by the Catch
                ' below.
                m_ReportWindows.Add(frep.ID, frep)
                frep.StartPosition = FormStartPosition.CenterScreen
                frep.Show()

            Else
                MsgBox("Es wurden keine RKV Informationen im aktuellen Plan gefunden! Das Berichtsfenster kann nicht angezeigt werden.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Berichte...")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Öffnen des Berichtsfensters!" & vbNewLine & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Berichte...")
        End Try
    End Sub

    ''' <summary>
    ''' Word and Excel requests build a file from the current plan's rooms and return without
    ''' setting UpdatedData; any other type changes data only for the report named Geschossflaechen.
    ''' </summary>
    Private Sub UpdateReportDataset(sender As Object, e As UpdateReportDataSetEventArgs)
        Try
            'Falls Berichttyp Word-Template ist
            If e.ReportType = UpdateReportDataSetEventArgs.ReportTypes.Word Then
                ' With no "Raume" table nothing is written and no message appears; Using disposes
                ' the dataset on every path, including the early Return.
                Using ds As DataSet = FMRaum.GetRoomUniverse(Me.m_ds, FMRaum.GetRoomsFromCurrentPlanToString(New Doku360Info()))
                    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables.Contains("Raume") Then
                        ' The file goes to the user's personal documents folder, named as
                        ' ReportName, an underscore and a 14-digit yyyyMMddHHmmss stamp, so runs
                        ' in different seconds get different names.
                        Dim outPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), e.ReportName & "_" & DateAndTime.Now.ToString("yyyyMMddHHmmss") & ".docx")

                        TORTERIO.BLL.Report.Word.NewWordFromTemplate(Me.m_ds, e.ReportPath, outPath, ds.Tables("Raume"))

                        ' The open prompt appears only if the template step actually left a file
                        ' at outPath.
                        If File.Exists(outPath) Then
                            If MsgBox("Möchten Sie den Bericht öffnen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, "Bericht...") = vbYes Then
                                System.Diagnostics.Process.Start(outPath)
                            End If
                        End If
                    End If
                End Using
                Return
            End If

            'Falls Berichttyp Excel ist
            If e.ReportType = UpdateReportDataSetEventArgs.ReportTypes.Excel Then
                Using ds As DataSet = FMRaum.GetRoomUniverse(Me.m_ds, FMRaum.GetRoomsFromCurrentPlanToString(New Doku360Info()))
                    If ds IsNot Nothing Then
                        Dim config As TORTERIO.BLL.Report.ExcelReportConfig = New TORTERIO.BLL.Report.ExcelReportConfig(e.ReportName, e.ReportPath)
                        Dim columnDisplayNames As Object = TORTERIO.BLL.Report.Word.GetColumnDisplayNames(Me.m_ds, -1, ds.DataSetName)

                        If ds.Tables.Contains("Raume") Then
                            ' The door and window columns are dropped before export, each only
                            ' when present, so the Excel writer never receives them.
                            If ds.Tables("Raume").Columns.Contains("raum_tab_Tueren") Then ds.Tables("Raume").Columns.Remove("raum_tab_Tueren")
                            If ds.Tables("Raume").Columns.Contains("raum_tab_Fenster") Then ds.Tables("Raume").Columns.Remove("raum_tab_Fenster")
                        End If

                        ' columnDisplayNames is typed Object, so Count, ContainsKey and the indexer are
                        ' resolved late at run time.
                        If columnDisplayNames IsNot Nothing AndAlso columnDisplayNames.Count > 0 Then
                            For Each dt As DataTable In ds.Tables
                                For Each dc As DataColumn In dt.Columns
                                    If columnDisplayNames.ContainsKey(dc.ColumnName) Then
                                        dc.Caption = columnDisplayNames(dc.ColumnName)
                                    End If
                                Next
                                dt.AcceptChanges()
                            Next
                        End If
                        ds.AcceptChanges()
                        TORTERIO.BLL.Report.Excel.WriteExcel(Me.m_ds, ds, config, True)

                        ' The prompt depends on a file existing at config.OutPutPath after
                        ' WriteExcel returns.
                        If File.Exists(config.OutPutPath) Then
                            If MsgBox("Möchten Sie den Bericht öffnen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, "Bericht...") = vbYes Then
                                System.Diagnostics.Process.Start(config.OutPutPath)
                            End If
                        End If
                    End If
                End Using
                Return
            End If

            ' This branch is reached only for report types other than Word and Excel. The copy
            ' leaves e.Data unchanged, and every row gets the norm id of the window's own request.
            If e.ReportName = "Geschossflaechen" Then
                Dim dt As DataTable = e.Data.Copy()
                For Each dr As DataRow In dt.Rows
                    ' The cast requires the sender to be the FReports that raised the event; any
                    ' other sender throws, and the Catch shows the error box.
                    dr("normID") = DirectCast(sender, FReports).SQLParameters("@flnormid")
                Next
                e.UpdatedData = dt
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen des Berichts!" & vbNewLine & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Berichte...")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ids of versions for BerId that are linked to the source versions, as a comma
    ''' list: rows with DEST_VERS_ID 5 and 7 give "5,7". With no links it falls back to the BESTAND
    ''' versions for BerId and the first six characters of RKVId, and with neither it returns an
    ''' empty string. SrcVersions is a String, so the Integer version id from Reports_Click is
    ''' converted on the call.
    ''' </summary>
    Private Function GetRelatedVersionsOrActual(ByVal ds As XMLStructure.TORTERIODataSource, ByVal SrcVersions As String, ByVal BerId As Integer, ByVal RKVId As String) As String
        Dim result As String = ""
        '-- alle dest-Versionen ermitteln, auf die die min. eine src-Version Bezug hat, für den gewünschten Bereich
        Dim dt As DataTable = TORTERIO.BLL.FMVersionLayer.GetVersionRealtionsDestinations(ds, SrcVersions, BerId) '-- liefert alle alle Verknüpfungen der relevanten Versionen, die relevant sind (QuellenVersionsId beinhaltet die relevanten Versions-Ids) 
        If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then '--> es gibt zugeordnete, min. eine relevante Version
            For Each dr As DataRow In dt.Rows
                result &= dr.Item("DEST_VERS_ID") & ","
            Next
            result = result.TrimEnd(",")
        Else
            '-- kein var_re_Versions-Eintrag gefunden
            '--> keine relevanten Versionen besitzen eine Verknüpfung, es werden die Bestandsversionen geliefert
            Dim bestVersions As DataTable = TORTERIO.BLL.FMVersionLayer.GetVersionsByBerIdAndRKVId(ds, BerId, RKVId.Substring(0, 6), False)
            If Not bestVersions Is Nothing AndAlso bestVersions.Rows.Count > 0 Then
                For Each dr As DataRow In bestVersions.Rows
                    ' Rows whose BESTAND is false are skipped, so the fallback can still return an
                    ' empty string even when versions exist.
                    If dr("BESTAND") = True Then
                        result &= dr.Item("ID") & ","
                    End If
                Next
                result = result.TrimEnd(",")
            End If
        End If

        Return result

    End Function

    ''' <summary>
    ''' Removes a window from m_ReportWindows when it closes normally. Windows tagged "IGNORE" by
    ''' CloseAllReportWindows are left in place so that loop's dictionary is not changed while it is
    ''' being enumerated. Errors are swallowed, so closing is never blocked.
    ''' </summary>
    Private Sub ReportFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        'Prüfen, ob es das Fenster ist.
        Try
            'Instanz neu ermitteln
            Dim myInstance As FReports = sender
            Dim id As Guid = myInstance.ID

            'Falls es das Fenster ist und es nicht über den IGNOREFLAGE geschlossen wurde....
            If Me.m_ReportWindows.ContainsKey(id) AndAlso myInstance.Tag <> "IGNORE" Then
                'Die Instanz aus der Liste nehmen.
                Me.m_ReportWindows.Remove(id)
            End If
        Catch ex As Exception
            'Nix
        End Try
    End Sub

    Private Sub CloseAllReportWindows()
        Try
            For Each frep As FReports In Me.m_ReportWindows.Values
                ' The tag stops ReportFormClosing from removing this entry while the loop still
                ' enumerates Values; removing it there would invalidate the enumerator.
                frep.Tag = "IGNORE"
                frep.Close()
                frep.Dispose()
            Next
            ' All entries are removed here in one step, after the loop has finished.
            Me.m_ReportWindows.Clear()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Finds the floor ids and selection the same way as Reports_Click and pushes them into every
    ''' open window; version and norm parameters stay unchanged.
    ''' </summary>
    Private Sub UpdateReportWindows()
        Dim RKVIDs As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetFloorIds_FromROOMs_SQLIn
        Dim floorIds() As String = RKVIDs.Split(",")
        Dim selRkvIds As String = TORTERIO.BLL.Common.ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLIn("NETTOFLAECHE")
        If RKVIDs = String.Empty AndAlso XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing AndAlso XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects.Count > 0 Then
            For Each gr As TORTERIOGraphObjects.ISHGBase In XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                If Not gr.RKVId = String.Empty AndAlso gr.RKVId Like "?#####-000*" Then
                    RKVIDs = "'" & gr.RKVId.Substring(0, 10) & "-100'"
                    floorIds = RKVIDs.Split(",")
                    Exit For
                End If
            Next
        End If

        For Each frep As FReports In Me.m_ReportWindows.Values
            frep.SelectedObjects = selRkvIds
            frep.ObjectList = floorIds
        Next

    End Sub

    ''' <summary>
    ''' Tiles all listed windows side by side on the screen of the window that raised the event,
    ''' each at full working-area height. Example: a working width of 1920 with 3 windows gives
    ''' width 640 at x 0, 640 and 1280.
    ''' </summary>
    Private Sub ArrangeReportWindows(sender As Object, e As System.EventArgs)
        Dim place As Screen
        Dim WindowsWidth As Integer
        Dim i As Integer = 0

        place = Screen.FromHandle(CType(sender, FReports).Handle)
        ' The / operator yields a Double that is rounded when assigned to the Integer, so 1000
        ' over 3 windows gives 333.
        WindowsWidth = place.WorkingArea.Width / Me.m_ReportWindows.Count

        For Each frep As Form In Me.m_ReportWindows.Values
            frep.WindowState = FormWindowState.Normal
            frep.Location = New Point(WindowsWidth * i, 0)
            frep.Size = New Size(WindowsWidth, place.WorkingArea.Height)
            i += 1
        Next

    End Sub

    ''' <summary>
    ''' Minimize and restore act on every listed window, not only on the sender.
    ''' </summary>
    Private Sub MinimizeWindows(sender As Object, e As System.EventArgs)
        For Each frep As Form In Me.m_ReportWindows.Values
            frep.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub RestoreWindows(sender As Object, e As System.EventArgs)
        For Each frep As Form In Me.m_ReportWindows.Values
            frep.WindowState = FormWindowState.Normal
        Next
    End Sub
End Class
