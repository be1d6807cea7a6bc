Imports GarlaRen.Tests.Ui
Imports DRARALIOSecure
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.XMLStructure.XMLDocument

''' <summary>The host's dialogs, reports, help, publishing and the web plug-in.</summary>
Public Class HostTests
    ''' <summary>
    ''' Both the panel's Reports button and the host's own ReportButton are expected to show this
    ''' text when the plan has no RKV ids.
    ''' </summary>
    Private Const NoRkvIds As String = "Es wurden keine RKV Informationen im aktuellen Plan gefunden! Das Berichtsfenster kann nicht angezeigt werden."

    Private Shared Function Header(host As Example.HostForm) As TORTERIO.PlugInLib.ucHeader
        Return Find(Of TORTERIO.PlugInLib.ucHeader)(host.Panel, "")
    End Function

    ''' <summary>
    ''' The click runs inside Answering so that any dialog it raises is answered. The last window
    ''' ReportWindows lists is taken to be the one just opened.
    ''' </summary>
    Private Shared Function OpenReport(host As Example.HostForm) As FReports
        Answering(Sub() Header(host).ReportsButton.PerformClick())
        Return ReportWindows().Last()
    End Function

    ''' <summary>
    ''' With no answers given, a single No is passed, so the question about opening the finished
    ''' report is declined. The texts seen are returned.
    ''' </summary>
    Private Shared Function Report(window As FReports, button As String, ParamArray answers() As Object) As List(Of String)
        Return Answering(Sub() Find(Of Button)(window, button).PerformClick(), If(answers.Length = 0, {CObj(DialogResult.No)}, answers))
    End Function

    ''' <summary>
    ''' The normID of each result row shows which norm a report window is currently bound to.
    ''' </summary>
    Private Shared Function Geschossflaechen(window As FReports) As Integer()
        Report(window, "Geschossflaechen")
        Return CType(window.Result.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("normID"))).ToArray()
    End Function

    ''' <summary>The Word reports written so far.</summary>
    Private Shared Function WordFiles() As String()
        ' The files are looked up in the user's Personal folder; tests compare the lists before
        ' and after a run to find the new file.
        Return IO.Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Raumbuch_*.docx")
    End Function

    Private Shared Sub EmptyPlan()
        ' XMLDoc.CurrentXMLDoc is shared, so clearing its graph objects leaves the plan with no
        ' RKV ids for every later step in the same test.
        XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects.Clear()
    End Sub

    <Fact>
    Public Sub VersionManagementGetsTheRightsAndRefillsVersions()
        Dim host = StartHost()
        Dim dialog As FVersionAdmin = Nothing
        ' The callback runs while the dialog is open: it adds version 3 and then closes the
        ' dialog. The combo then has 3 items, which shows the panel refills its versions after the
        ' dialog closes.
        Dim seen = Click(host, "cmdVersion", New Action(Of Form)(
            Sub(f)
                dialog = CType(f, FVersionAdmin)
                host.DataSource.ExcecuteNonQuery("insert into T_FM_VERSION values (3, 'Planung 2028', '', 3, 'A12345', 0)")
                f.Close()
            End Sub))
        Assert.Contains("Liegenschaft: A12345", seen.Single())
        With dialog.VersionAdmin
            ' With full rights, every flag here is True except RKVIdSelectable.
            Assert.Equal({True, True, True, True, True, True, False}, { .AllowNew, .AllowDelete, .AllowCopy, .AllowBestand, .AllowEdit, .BerIdSelectable, .RKVIdSelectable})
        End With
        Assert.Equal(3, Find(Of ComboBox)(host.Panel, "cmbVersion").Items.Count)

        ' Taking write rights from the version policy clears AllowBestand, while AllowNew stays
        ' True.
        DRARALIOSecurityProvider.Policies(FLMain.ProvNameVersVW).AllowWrite = False
        Click(host, "cmdVersion", New Action(Of Form)(Sub(f)
                                                            dialog = CType(f, FVersionAdmin)
                                                            f.Close()
                                                        End Sub))
        Assert.Equal({True, False}, {dialog.VersionAdmin.AllowNew, dialog.VersionAdmin.AllowBestand})

        EmptyPlan()
        Assert.Equal({"Keine Liegenschaftsdaten im aktuellen Plan gefunden! Versionsverwaltung kann nicht angezeigt werden!"}, Click(host, "cmdVersion"))
    End Sub

    <Fact>
    Public Sub ReadOnlyRightsDisableEditing()
        ' With read-only rights, the editing buttons are disabled, but the usage text is still
        ' filled in for the selected room.
        Dim host = StartHost(readOnlyRights:=True)
        SelectRooms(host, Ui.Room1)
        Assert.Equal({False, False, False, False}, {"cmdVersion", "cmdMietflaecheSpeichern", "cmdBauteil", "cmdAllesSpeichern"}.Select(Function(b) Find(Of Button)(host.Panel, b).Enabled))
        Assert.False(Find(Of Button)(host.Panel, "cmdRemFLNutz").Enabled)
        Assert.Equal("Büroraum (NF2.1)", Text(host, "txtFLNutz"))
    End Sub

    <Fact>
    Public Sub AutomaticAssignmentGetsPropertyNormAndFloor()
        Dim host = StartHost()
        Dim seen = Click(host, "cmdAutomZuweisung", DialogResult.Cancel)
        ' The dialog's title and the first line are separated by vbLf; each line after that ends
        ' with vbCrLf.
        Assert.Equal("Automatische Zuweisung" & vbLf & "Liegenschaft: A12345" & vbCrLf & "Norm: 1" & vbCrLf & "Alle Geschosse: True" & vbCrLf & "Geschoss: A12345-000-100" & vbCrLf, seen.Single())
    End Sub

    <Fact>
    Public Sub VersionComparisonGetsPropertyAndVersion()
        Dim host = StartHost()
        Pick(host, "cmbVersion", 2)
        Dim seen = Click(host, "cmdVersionsvergleich", DialogResult.Cancel)
        Assert.StartsWith("Versionsvergleich" & vbLf & "Liegenschaft: A12345" & vbCrLf & "Version: 2" & vbCrLf & "Benutzer: Demo", seen.Single())
    End Sub

    <Fact>
    Public Sub GroupLevelHidesTheHostDialogButtons()
        ' The host is built without being shown, so the group levels set next are already in place
        ' when the panel starts on Show.
        Dim host As New Example.HostForm(IO.Path.GetTempFileName() & ".db", False)
        DRARALIOSecurityProvider.Policies(FLMain.ProvidedName).GroupLevel = 101
        DRARALIOSecurityProvider.Policies(FLMain.ProvNameVersionsvergleich).GroupLevel = 501
        Answering(Sub() host.Show())
        Assert.False(Find(Of Button)(host.Panel, "cmdAutomZuweisung").Visible)
        Assert.False(Find(Of Button)(host.Panel, "cmdVersionsvergleich").Visible)
    End Sub

    <Fact>
    Public Sub ReportWindowGetsParametersAndItsEvents()
        Dim host = StartHost()
        ' The ids of these two versions come back below as @dversid (41) and @kversid (42).
        host.DataSource.ExcecuteNonQuery("insert into T_FM_VERSION values (41, 'Datennetz 2026', '', 2, 'A12345', 1), (42, 'Kosten 2026', '', 4, 'A12345', 1)")
        Dim first = OpenReport(host)
        ' @AlleVersids is expected with its leading space, " 1".
        Assert.Equal({"10", "41", "1", "42", IO.Path.GetTempPath(), "1", "A12345", " 1"},
                     {"@gversid", "@dversid", "@flversid", "@kversid", "@TempPfad", "@flnormid", "@lixegid", "@AlleVersids"}.Select(Function(k) first.SQLParameters(k).ToString()))
        Assert.Equal("Normname=DIN 277", first.ReportParameters.Select(Function(p) p.Name & "=" & p.Value).Single())
        ' ObjectList holds the plan's floor ids, each in single quotes and sorted.
        Assert.Equal({"'A12345-000-100'", "'A12345-000-200'"}, first.ObjectList)

        ' A second window is needed so that Nebeneinander has something to tile: the first window
        ' goes to the left edge and the second to half the screen's working width.
        Dim second = OpenReport(host)
        Report(first, "Nebeneinander")
        Dim width As Integer = Screen.FromHandle(first.Handle).WorkingArea.Width
        Assert.Equal({0, width \ 2}, {first.Left, second.Left})
        Assert.Equal(width \ 2, second.Width, 1)
        ' Minimieren and Wiederherstellen, clicked in one window, act on every open report window.
        Report(first, "Minimieren")
        Assert.Equal({FormWindowState.Minimized, FormWindowState.Minimized}, {first.WindowState, second.WindowState})
        Report(first, "Wiederherstellen")
        Assert.Equal({FormWindowState.Normal, FormWindowState.Normal}, {first.WindowState, second.WindowState})
        second.Close()
        ' With the second window closed, tiling gives the first window the whole working width.
        Report(first, "Nebeneinander")
        Assert.Equal(width, first.Width, 1)

        ' A norm picked in the panel reaches a report window that is already open, so its
        ' Geschossflaechen rows then carry normID 2.
        Pick(host, "cmbNorm", 2)
        Assert.Equal({2, 2}, Geschossflaechen(first))
    End Sub

    <Fact>
    Public Sub ReportsWriteWordAndExcelFiles()
        Dim host = StartHost()
        Dim window = OpenReport(host)
        Dim before = WordFiles()
        Assert.Equal({"Möchten Sie den Bericht öffnen?"}, Report(window, "Word"))
        Dim word As String = WordFiles().Except(before).Single()
        ' The stub Word writer writes one caption line plus one tab-separated line per row, so 9
        ' lines mean 8 data rows.
        Assert.Equal(9, IO.File.ReadAllLines(word).Length)
        IO.File.Delete(word)

        Dim excel As String = IO.Path.Combine(IO.Path.GetTempPath(), "Raumliste.xlsx")
        ' The old file is deleted first, so the lines read below must come from this run. The stub
        ' puts the file under AppDataPath, or under the temp folder when that is not set.
        IO.File.Delete(excel)
        Assert.Equal({"Möchten Sie den Bericht öffnen?"}, Report(window, "Excel"))
        Dim lines = IO.File.ReadAllLines(excel)
        ' The stub writes column captions, so the header shows display names such as "Nettofläche
        ' (m²)".
        Assert.Equal("Raumnummer" & vbTab & "Raumnutzung" & vbTab & "Nettofläche (m²)" & vbTab & "Bauteil", lines(0))
        Assert.StartsWith(Ui.Room1 & vbTab & "Büro", lines(1))

        ' Dropping the room table makes the Word report fail, and the window then shows one error
        ' message.
        host.DataSource.ExcecuteNonQuery("drop table QRR_RAUM")
        Assert.StartsWith("Fehler beim Erstellen des Berichts", Report(window, "Word").Single())
    End Sub

    <Fact>
    Public Sub ReportsNeedRkvIdsInThePlan()
        Dim host = StartHost()
        ' An object whose RKV id stops at a floor still yields property A12345, and the report
        ' then lists only one floor.
        Dim floorOnly = New TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase With {.RKVId = "A12345-000-300"}
        EmptyPlan()
        XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects.Add(floorOnly)
        Assert.Equal("A12345", OpenReport(host).SQLParameters("@lixegid"))
        Assert.Equal({"'A12345-000-100'"}, ReportWindows().Last().ObjectList)

        EmptyPlan()
        Dim count = ReportWindows().Count
        Assert.Equal({NoRkvIds}, Answering(Sub() Header(host).ReportsButton.PerformClick()))
        Assert.Equal({NoRkvIds}, Answering(Sub() host.ReportButton.PerformClick()))
        ' Neither click may open a window after the no-RKV message.
        Assert.Equal(count, ReportWindows().Count)
    End Sub

    <Fact>
    Public Sub HelpOpensThePanelsPage()
        Dim host = StartHost()
        Answering(Sub() Header(host).HelpButton.PerformClick())
        Assert.Equal({"ms-its:hilfesystem.chm::/Flaechenmanagement.chm::/Flaechenmanagement.htm#FmUeberschrift"}, host.Manager.HelpRequests)
    End Sub

    <Fact>
    Public Sub ReopeningThePlanRenewsRightsVersionsDataAndReportWindows()
        Dim host = StartHost()
        Dim window = OpenReport(host)
        ' These changes are made while a report window is open: the rooms of floor 200 are
        ' deleted, version 3 is added, Room1's usage is changed and a group level is raised.
        ' Reopening must pick up all of them, and the open window's floor list drops floor 200.
        host.DataSource.ExcecuteNonQuery("delete from QRR_RAUM where RKV_ID like 'A12345-000-200%'")
        host.DataSource.ExcecuteNonQuery("insert into T_FM_VERSION values (3, 'Planung 2028', '', 3, 'A12345', 0)")
        host.DataSource.ExcecuteNonQuery("update T_FM_BELEGFLAECHE set BELEG_ID = 4 where RKV_ID = @p0 and VERSIONID = 1", Ui.Room1)
        DRARALIOSecurityProvider.Policies(FLMain.ProvNameVersionsvergleich).GroupLevel = 501
        Answering(Sub() host.ReopenButton.PerformClick())
        Assert.False(Find(Of Button)(host.Panel, "cmdVersionsvergleich").Visible)
        Assert.Equal(3, Find(Of ComboBox)(host.Panel, "cmbVersion").Items.Count)
        Assert.Equal("Lagerraum (NF4)", host.Properties(Ui.Room1)("FLNutz").Value)
        Assert.Equal({"'A12345-000-100'"}, window.ObjectList)
        SelectRooms(host, Ui.Room2)
        ' A later room selection still reaches the window opened before the reopen, as a quoted id
        ' list.
        Assert.Equal("'" & Ui.Room2 & "'", window.SelectedObjects)
    End Sub

    <Fact>
    Public Sub PublishAllSendsEveryRoomsPropertiesToTheHost()
        Dim host = StartHost()
        ' Both lists are cleared so that only what PublishAll sends is checked.
        host.Manager.Published.Clear()
        host.Manager.Notices.Clear()
        host.Manager.ElementsDataProviders("FLManData").PublishAll(XMLDoc.CurrentXMLDoc)
        Dim office = host.Properties("A12345-000-200-001")
        ' FLDate is published as yyyy-MM-dd HH:mm:ss text. Category-text keys beyond those shown
        ' are not published at all, so a reader has to check ContainsKey.
        Assert.Equal({"Großraumbüro (NF2.1)", "Büroräume (NF2.1)", "Großraumbüro (2.2)", "0", "2026-11-04 14:30:00", "Bestand 2026", "1", "Nutzungsfläche", "Büroräume", "NF2.1"},
                     {"FLNutz", "FLNutzKat", "FLNutzMitCode", "FLMietflaeche", "FLDate", "FLVersion", "FLVersID", "FLNUTZKAT_TEXT1", "FLNUTZKAT_TEXT3", "flnutz_kat_eb3"}.Select(Function(k) office(k).Value.ToString()))
        Assert.False(office.ContainsKey("FLNUTZKAT_TEXT4"))
        Dim hall = host.Properties("A12345-000-100-004")
        Assert.Equal("Verkehrsfläche", hall("FLNUTZKAT_TEXT1").Value)
        Assert.False(hall.ContainsKey("FLNUTZKAT_TEXT2"))
        Assert.Equal({"Bauteil A", "Mieter Müller", "18.5"}, {"FLBTTEXT", "FLKommentar", "FLMietflaeche"}.Select(Function(k) host.Properties(Ui.Room1)(k).Value.ToString()))
        ' The stub records a publish with a Nothing key as "target:source", so PublishAll also
        ' sends keyless notices to these two targets.
        Assert.Contains("Eigenschaftenfärbung:FLMan", host.Manager.Notices)
        Assert.Contains("Beschriften:FLMan", host.Manager.Notices)
    End Sub

    <Fact>
    Public Sub PanelReplacesAProviderAlreadyRegistered()
        Dim host As New Example.HostForm(IO.Path.GetTempFileName() & ".db", False)
        ' A provider is registered under FLManData before Show, and PublishAll is called on
        ' whatever is under that key afterwards; 6 keys are expected for the collector target.
        host.Manager.ElementsDataProviders("FLManData") = New Flaechenmanagement.FLDataProvider()
        Answering(Sub() host.Show())
        host.Manager.Published.Clear()
        host.Manager.ElementsDataProviders("FLManData").PublishAll(XMLDoc.CurrentXMLDoc)
        Assert.Equal(6, host.Manager.Published("GarlaRen.DRARALIODataCollector").Count)
    End Sub

    <Fact>
    Public Sub WebReportRequestOpensTheReportWindow()
        Dim host = StartHost()
        ' The web request's version and norm are set on the host before its ReportButton is
        ' clicked, and they come back as @flversid 2, @flnormid 2 and the norm name GIF.
        host.ReportVersion.Value = 2
        host.ReportNorm.Value = 2
        host.DataSource.ExcecuteNonQuery("insert into T_FM_VERSION values (41, 'Datennetz 2026', '', 2, 'A12345', 1), (42, 'Kosten 2026', '', 4, 'A12345', 1)")
        Answering(Sub() host.ReportButton.PerformClick())
        Dim window = ReportWindows().Last()
        Assert.Equal({"10", "41", "42", "2", "2", "A12345"}, {"@gversid", "@dversid", "@kversid", "@flversid", "@flnormid", "@lixegid"}.Select(Function(k) window.SQLParameters(k).ToString()))
        Assert.Equal("Normname=GIF", window.ReportParameters.Select(Function(p) p.Name & "=" & p.Value).Single())
        Assert.Equal({2}, Geschossflaechen(window))
        ' A later request for another norm leaves the first window's norm as it was.
        host.ReportNorm.Value = 1
        Answering(Sub() host.ReportButton.PerformClick())
        Assert.Equal({2}, Geschossflaechen(window))

        Assert.Equal({"Möchten Sie den Bericht öffnen?"}, Report(window, "Excel"))
        Assert.True(IO.File.Exists(IO.Path.Combine(IO.Path.GetTempPath(), "Raumliste.xlsx")))
        Dim before = WordFiles()
        Assert.Equal({"Möchten Sie den Bericht öffnen?"}, Report(window, "Word"))
        ' A loop is used here, rather than Single, so that every new Word file is removed whatever
        ' their number.
        For Each word In WordFiles().Except(before)
            IO.File.Delete(word)
        Next

        host.DataSource.ExcecuteNonQuery("drop table QRR_RAUM")
        ' With the room table gone, the Excel report also shows one error message.
        Assert.StartsWith("Fehler beim Erstellen des Berichts", Report(window, "Excel").Single())
    End Sub
End Class
