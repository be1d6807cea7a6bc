Imports GarlaRen.Tests.Ui
Imports DRARALIOSecure

''' <summary>The panel FLMain as the example host joins it.</summary>
Public Class PanelTests
    ''' <summary>
    ''' Returns the texts the user sees in a combo box, taken through GetItemText, so assertions
    ''' compare display strings rather than bound values. Find takes the first control in the
    ''' panel's tree whose name or text matches, and throws if none does.
    ''' </summary>
    Private Shared Function Items(host As Example.HostForm, combo As String) As String()
        Dim c = Find(Of ComboBox)(host.Panel, combo)
        Return c.Items.Cast(Of Object).Select(Function(i) c.GetItemText(i)).ToArray()
    End Function

    ''' <summary>
    ''' Reads the stored BELEG_ID of one room and version straight from the database. Rows(0)
    ''' requires the row to exist. RemovingTakesTheAssignmentAway expects -1 here after a removal,
    ''' so the row must still be there.
    ''' </summary>
    Private Shared Function Assignment(host As Example.HostForm, rkvId As String, version As Integer) As Object
        Return Query(host, "select BELEG_ID from T_FM_BELEGFLAECHE where RKV_ID = @p0 and VERSIONID = @p1", rkvId, version).Rows(0)(0)
    End Function

    <Fact>
    Public Sub OpeningFillsNormsVersionsHeaderAndPublishes()
        ' StartHost disposes every open form and builds the host on a database file with a new
        ' GUID name, so each test starts from the same sample data.
        Dim host = StartHost()
        Assert.Equal({"DIN 277", "GIF"}, Items(host, "cmbNorm"))
        ' On opening, the norm with value 1 is preselected.
        Assert.Equal(1, Find(Of ComboBox)(host.Panel, "cmbNorm").SelectedValue)
        Assert.Equal({"Bestand 2026 (Bestand)", "Planung 2027"}, Items(host, "cmbVersion"))
        Assert.Equal("Bestand 2026 (Bestand)", Text(host, "cmbVersion"))
        Assert.Equal("Flächenmanagement", Find(Of TORTERIO.PlugInLib.ucHeader)(host.Panel, "").Title)
        ' Room1's usage is published to the host's properties on opening, before any room is
        ' selected.
        Assert.Equal("Büroraum (NF2.1)", host.Properties(Room1)("FLNutz").Value)
        Assert.True(Find(Of Label)(host.Panel, "lblNotSelected").Visible)
    End Sub

    <Fact>
    Public Sub WithoutDataSourceOrVersionThePanelSaysSo()
        ' The host is built here rather than through StartHost, so that the project's data sources
        ' can be cleared before the panel is shown.
        Dim host As New Example.HostForm(IO.Path.GetTempFileName() & ".db", False)
        TORTERIO.XMLStructure.XMLProject.ActiveProject.DataSources.Clear()
        ' Answering records one entry per modal window. An empty list means the missing data
        ' source is reported only through the label, without a message box.
        Assert.Empty(Answering(Sub() host.Show()))
        Assert.True(Find(Of Label)(host.Panel, "lblNoDataSource").Visible)
        Assert.Equal(0.0F, Find(Of TableLayoutPanel)(host.Panel, "TableLayoutPanel1").RowStyles(1).Height)

        host = StartHost()
        ' With every version deleted and the plan reopened, the version combo holds a single
        ' disabled placeholder, and a selected room shows its own message.
        host.DataSource.ExcecuteNonQuery("delete from T_FM_VERSION")
        host.ReopenPlan()
        Assert.Equal({"keine Version vorhanden!"}, Items(host, "cmbVersion"))
        Assert.False(Find(Of ComboBox)(host.Panel, "cmbVersion").Enabled)
        SelectRooms(host, Room1)
        Assert.Equal("Keine Version vorhanden!", Text(host, "txtFLNutz"))
    End Sub

    <Fact>
    Public Sub SelectingRoomsShowsTheirAssignment()
        Dim host = StartHost()
        SelectRooms(host, Room1)
        Assert.Equal({"Büroraum (NF2.1)", "2026-11-02 09:15:00", "Bauteil A", "Mieter Müller"}, {Text(host, "txtFLNutz"), Text(host, "txtDatum"), Text(host, "tbBauteil"), Text(host, "CBFLKommentar")})
        Assert.Equal(CheckState.Checked, Find(Of CheckBox)(host.Panel, "chkMietflaeche").CheckState)
        Assert.True(Find(Of Panel)(host.Panel, "panFL").Visible)

        SelectRooms(host, Room1, Room2)
        Assert.Equal({"Büroraum (NF2.1)", "Bauteil A", "Mieter Müller"}, {Text(host, "txtFLNutz"), Text(host, "tbBauteil"), Text(host, "CBFLKommentar")})
        host.DataSource.ExcecuteNonQuery("update T_FM_FLMAN_ZUSATZ set VERMIETET = 'Indeterminate' where RKV_ID in (@p0)", {Room1, Room2}.ToList())
        ' The rooms are selected again so the panel reloads the changed rows. A stored text of
        ' Indeterminate gives that check state.
        SelectRooms(host, Room1, Room2)
        Assert.Equal(CheckState.Indeterminate, Find(Of CheckBox)(host.Panel, "chkMietflaeche").CheckState)

        ' With no ids, SelectRooms deselects every item, because Contains is false for all of
        ' them.
        SelectRooms(host)
        Assert.True(Find(Of Label)(host.Panel, "lblNotSelected").Visible)
        Assert.False(Find(Of Panel)(host.Panel, "panFL").Visible)
    End Sub

    <Fact>
    Public Sub RoomsThatDifferOrHaveNoAssignmentOrRightSaySo()
        Dim host = StartHost()
        SelectRooms(host, Room1, Room3)
        ' For rooms whose data differ, the usage and date fields show messages, the component and
        ' comment fields show the marker **MB**, and the check box becomes Indeterminate.
        Assert.Equal({"Zuweisungen variieren!", "Zuweisungsdaten variieren!", "**MB**", "**MB**"}, {Text(host, "txtFLNutz"), Text(host, "txtDatum"), Text(host, "tbBauteil"), Text(host, "CBFLKommentar")})
        Assert.Equal(CheckState.Indeterminate, Find(Of CheckBox)(host.Panel, "chkMietflaeche").CheckState)

        ' A room with no stored assignment still counts as differing when it is combined with an
        ' assigned room.
        SelectRooms(host, Room1, "A12345-000-200-003")
        Assert.Equal({"Zuweisungen variieren!", "**MB**", "**MB**"}, {Text(host, "txtFLNutz"), Text(host, "tbBauteil"), Text(host, "CBFLKommentar")})

        ' Two rooms that both lack an assignment show the no-assignment texts and an empty
        ' comment, not the marker.
        SelectRooms(host, "A12345-000-200-003", "A12345-000-200-004")
        Assert.Equal({"Keine Zuweisung!", "Keine Zuweisungsdatum!", ""}, {Text(host, "txtFLNutz"), Text(host, "txtDatum"), Text(host, "CBFLKommentar")})

        SelectRooms(host, "A12345-000-200-002")
        Assert.Equal({"Keine Zuweisung!", "2026-11-05 08:00:00"}, {Text(host, "txtFLNutz"), Text(host, "txtDatum")})

        ' A null comment on one room still makes the three rooms differ, so the marker stays.
        host.DataSource.ExcecuteNonQuery("update T_FM_FLMAN_ZUSATZ set VERMIETET_KOMMENTAR = null where RKV_ID = @p0", Room1)
        SelectRooms(host, Room1, Room2, Room3)
        Assert.Equal("**MB**", Text(host, "CBFLKommentar"))

        ' Read permission is withdrawn through the policy under the panel's provided name. The
        ' usage field then shows the no-rights text, and assigning is disabled.
        DRARALIOSecurityProvider.Policies(FLMain.ProvidedName).AllowRead = False
        SelectRooms(host, Room1)
        Assert.Equal("keine Rechte zum Lesen!", Text(host, "txtFLNutz"))
        Assert.False(Find(Of Button)(host.Panel, "cmdAddFLNutz").Enabled)
    End Sub

    <Fact>
    Public Sub ChoosingANormFillsItsCategoriesAndPublishesForIt()
        Dim host = StartHost()
        ' Pick sets SelectedValue, so the value 2 selects the second norm.
        Pick(host, "cmbNorm", 2)
        Assert.Equal({"Bitte auswählen...", "Alle Anzeigen", "Mietfläche (G1)", "Keine Mietfläche (G2)"}, Items(host, "cmbFLNutzKAT"))
        ' The norm is kept as the string "2" in the user setting and as the integer 2 in the
        ' session values.
        Assert.Equal("2", Setting("Norm"))
        Assert.Equal(2, TORTERIO.BLL.Common.SessionService.Values("FLMAN.FLMan_SelectedNorm"))
        ' Under norm 2, Room1 publishes no properties, while room -002 still publishes version id
        ' "1".
        Assert.Empty(host.Properties(Room1))
        Assert.Equal("1", host.Properties("A12345-000-200-002")("FLVersID").Value)
    End Sub

    <Fact>
    Public Sub ChoosingACategoryAndAUsageShowsUsagesAndLevels()
        Dim host = StartHost()
        SelectRooms(host, Room1)
        Pick(host, "cmbFLNutzKAT", "NF2.1")
        Assert.Equal({"Büroraum (2.1)", "Großraumbüro (2.2)"}, Items(host, "cmbFLNutz"))
        Pick(host, "cmbFLNutz", "1")
        ' Usage 1 fills three level labels and leaves the fourth empty. Row 1 of the layout opens
        ' to height 25.
        Assert.Equal({"Nutzungsfläche", "Büroarbeit", "Büroräume", ""}, {Text(host, "lbEB1"), Text(host, "lbEB2"), Text(host, "lbEB3"), Text(host, "lbEB4")})
        Dim layout = Find(Of TableLayoutPanel)(host.Panel, "TableLayoutPanel1")
        Assert.Equal(25, layout.RowStyles(1).Height)

        ' Category "-2" lists five usages. Usage 5 has no levels, so the labels clear and row 1
        ' collapses to 0.
        Pick(host, "cmbFLNutzKAT", "-2")
        Assert.Equal(5, Items(host, "cmbFLNutz").Length)
        Pick(host, "cmbFLNutz", "5")
        Assert.Equal({"", 0.0F}, {Text(host, "lbEB1"), layout.RowStyles(1).Height})

        Pick(host, "cmbNorm", 2)
        Pick(host, "cmbFLNutzKAT", "G1")
        Assert.Equal({"Büro", "Lager"}, Items(host, "cmbFLNutz"))

        ' Category "-1" leaves only a placeholder in the usage combo and disables assigning.
        Pick(host, "cmbFLNutzKAT", "-1")
        Assert.Equal({"keine Kategorie gewählt!"}, Items(host, "cmbFLNutz"))
        Assert.False(Find(Of Button)(host.Panel, "cmdAddFLNutz").Enabled)
    End Sub

    <Fact>
    Public Sub AssigningGivesTheSelectedRoomsTheUsage()
        Dim host = StartHost()
        ' Room3 and -003 are assigned usage 2 together, so both rows then hold BELEG_ID 2 for
        ' version 1.
        SelectRooms(host, Room3, "A12345-000-200-003")
        Pick(host, "cmbFLNutzKAT", "NF2.1")
        Pick(host, "cmbFLNutz", "2")
        Assert.Equal({"Zuweisung erfolgreich!"}, Click(host, "cmdAddFLNutz"))
        Assert.Equal({2, 2}, {Assignment(host, Room3, 1), Assignment(host, "A12345-000-200-003", 1)})
        ' The text box joins the usage item text with the category. The published property joins
        ' the bare name with the category.
        Assert.Equal("Großraumbüro (2.2) (NF2.1)", Text(host, "txtFLNutz"))
        ' Only the part up to the minutes is compared, because the stored time also carries
        ' seconds.
        Assert.Equal(Now.ToString("yyyy-MM-dd HH:mm"), Text(host, "txtDatum").Substring(0, 16))
        Assert.Equal("Großraumbüro (NF2.1)", host.Properties("A12345-000-200-003")("FLNutz").Value)
        ' The new usage becomes the first row of the history grid.
        Dim history = Find(Of DataGridView)(host.Panel, "dgvHistory")
        Assert.Equal("Großraumbüro", history.Rows(0).Cells("colNutz").Value)
        Assert.NotEqual(0, Find(Of DataGridView)(host.Panel, "dgvNutz").Rows.Count)
    End Sub

    <Fact>
    Public Sub RemovingTakesTheAssignmentAway()
        Dim host = StartHost()
        SelectRooms(host, Room1, Room2)
        ' Removing from two rooms sets BELEG_ID to -1 for both. The usage field then shows no
        ' assignment, for the pair and for Room1 alone.
        Assert.Equal({"Zuweisung löschen erfolgreich!"}, Click(host, "cmdRemFLNutz"))
        Assert.Equal({-1, -1}, {Assignment(host, Room1, 1), Assignment(host, Room2, 1)})
        Assert.Equal("Keine Zuweisung!", Text(host, "txtFLNutz"))
        SelectRooms(host, Room1)
        Assert.Equal("Keine Zuweisung!", Text(host, "txtFLNutz"))
    End Sub

    <Fact>
    Public Sub SuggestionsDialogTakesTheMostFrequentUsage()
        Dim host = StartHost()
        SelectRooms(host, Room3)
        ' The usage dialog is recorded by its caption alone. Its Schließen button closes it
        ' without choosing anything, so the category stays at "-1".
        Assert.Equal({"Raumnutzungen"}, Click(host, "cmdNutz", "Schließen"))
        Assert.Equal("-1", Find(Of ComboBox)(host.Panel, "cmbFLNutzKAT").SelectedValue)

        SelectRooms(host, Room3)
        ' Answers are used in order. The dialog's button "Zuweisung durchführen" answers the first
        ' window and OK answers the success message. The chosen category and usage reach the
        ' combos and are stored for Room3.
        Assert.Equal({"Raumnutzungen", "Zuweisung erfolgreich!"}, Click(host, "cmdNutz", "Zuweisung durchführen", DialogResult.OK))
        Assert.Equal({"NF2", "3"}, {Find(Of ComboBox)(host.Panel, "cmbFLNutzKAT").SelectedValue, Find(Of ComboBox)(host.Panel, "cmbFLNutz").SelectedValue})
        Assert.Equal(3, Assignment(host, Room3, 1))
    End Sub

    <Fact>
    Public Sub ClickingAGridRowChoosesItsUsage()
        Dim host = StartHost()
        SelectRooms(host, Room3)
        ' A usage of category NF4 is assigned so that it enters the history. The combos are then
        ' moved elsewhere, so the row click visibly sets both back.
        Pick(host, "cmbFLNutzKAT", "NF4")
        Click(host, "cmdAddFLNutz")
        Pick(host, "cmbFLNutzKAT", "-2")
        Pick(host, "cmbFLNutz", "5")

        ' ClickCell calls the grid's protected OnCellClick through reflection, for column 0 of row
        ' 0.
        ClickCell(Find(Of DataGridView)(host.Panel, "dgvHistory"), 0)
        Assert.Equal({"NF4", "4"}, {Find(Of ComboBox)(host.Panel, "cmbFLNutzKAT").SelectedValue, Find(Of ComboBox)(host.Panel, "cmbFLNutz").SelectedValue})

        Dim suggestions = Find(Of DataGridView)(host.Panel, "dgvNutz")
        ClickCell(suggestions, 0)
        ' A suggestion row sets the combos to the category and usage ids held in its cells.
        Assert.Equal({suggestions.Rows(0).Cells("colNutzKatID").Value, suggestions.Rows(0).Cells("colNutzId1").Value},
                     {Find(Of ComboBox)(host.Panel, "cmbFLNutzKAT").SelectedValue, Find(Of ComboBox)(host.Panel, "cmbFLNutz").SelectedValue})

        Find(Of ToolStrip)(host.Panel, "ToolStrip1").Items("tsbClearHistory").PerformClick()
        Assert.Equal(0, Find(Of DataGridView)(host.Panel, "dgvHistory").Rows.Count)
    End Sub

    <Fact>
    Public Sub RentedAreaAndCommentAreSaved()
        Dim host = StartHost()
        SelectRooms(host, Room3)
        ' The controls are set directly. Only the save button writes their values.
        Find(Of CheckBox)(host.Panel, "chkMietflaeche").CheckState = CheckState.Checked
        Find(Of ComboBox)(host.Panel, "CBFLKommentar").Text = "Neuer Mieter"
        Assert.Equal({"Mietfläche und Kommentar wurden erfolgreich gespeichert!"}, Click(host, "cmdMietflaecheSpeichern"))
        ' VERMIETET stores the name of the check state as text, here "Checked".
        Dim row = Query(host, "select VERMIETET, VERMIETET_KOMMENTAR from T_FM_FLMAN_ZUSATZ where RKV_ID = @p0 and VersionID = 1", Room3).Rows(0)
        Assert.Equal({"Checked", "Neuer Mieter"}, row.ItemArray)
        ' Saving a room as rented also writes 30.0 into QRR_RAUM, and the new comment joins the
        ' comment list.
        Assert.Equal(30.0, Query(host, "select MIETFLAECHE from QRR_RAUM where RKV_ID = @p0", Room3).Rows(0)(0))
        Assert.Contains("Neuer Mieter", Items(host, "CBFLKommentar"))

        ' Reset asks for confirmation first. Answered Yes, the check box returns to Indeterminate.
        Assert.Equal({"Wollen Sie die Daten wirklich zurücksetzen?"}, Click(host, "cmdMietflaecheReset", DialogResult.Yes))
        Assert.Equal(CheckState.Indeterminate, Find(Of CheckBox)(host.Panel, "chkMietflaeche").CheckState)

        ' Without the table, saving fails, and the failure is reported in a single message box.
        host.DataSource.ExcecuteNonQuery("drop table T_FM_FLMAN_ZUSATZ")
        Assert.StartsWith("Fehler beim Speichern der Mietfläche", Click(host, "cmdMietflaecheSpeichern").Single())
    End Sub

    <Fact>
    Public Sub DifferingCommentIsOnlyOverwrittenWhenConfirmed()
        Dim host = StartHost()
        SelectRooms(host, Room1, Room3)
        Find(Of CheckBox)(host.Panel, "chkMietflaeche").CheckState = CheckState.Unchecked
        ' The overwrite question names the marker. Answered No, each room keeps its own comment
        ' and only the rented state is saved, which gives the shorter success text. An unchecked
        ' room gets MIETFLAECHE 0.
        Assert.Equal({"Wollen Sie das Kommentarfeld für die selektieren Räume überschreiben? (**MB**)", "Mietfläche wurde erfolgreich gespeichert!"},
                     Click(host, "cmdMietflaecheSpeichern", DialogResult.No, DialogResult.OK))
        Assert.Equal({"Unchecked|Mieter Müller", "Unchecked|Leerstand"},
                     Query(host, "select VERMIETET || '|' || VERMIETET_KOMMENTAR from T_FM_FLMAN_ZUSATZ where RKV_ID in (@p0) and VersionID = 1 order by RKV_ID", {Room1, Room3}.ToList()).Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        Assert.Equal(0.0, Query(host, "select MIETFLAECHE from QRR_RAUM where RKV_ID = @p0", Room1).Rows(0)(0))

        ' Answered Yes, the marker itself is written as the comment into both rows.
        Click(host, "cmdMietflaecheSpeichern", DialogResult.Yes, DialogResult.OK)
        Assert.Equal(2, Query(host, "select * from T_FM_FLMAN_ZUSATZ where VERMIETET_KOMMENTAR = '**MB**'").Rows.Count)
    End Sub

    <Fact>
    Public Sub ComponentIsSavedForTheSelectedRooms()
        Dim host = StartHost()
        ' One component text is saved for both rooms, into both tables, and is then shown and
        ' published again.
        SelectRooms(host, Room3, "A12345-000-200-004")
        Find(Of TextBox)(host.Panel, "tbBauteilSave").Text = "Bauteil C"
        Assert.Equal({"Bauteilzuweisung erfolgreich gespeichert!"}, Click(host, "cmdBauteil"))
        Assert.Equal({"Bauteil C", "Bauteil C"}, Query(host, "select BTTEXT from T_FM_FLMAN_ZUSATZ where RKV_ID in (@p0) and VersionID = 1", {Room3, "A12345-000-200-004"}.ToList()).Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        Assert.Equal("Bauteil C", Query(host, "select BAUTEIL from QRR_RAUM where RKV_ID = @p0", Room3).Rows(0)(0))
        Assert.Equal("Bauteil C", Text(host, "tbBauteil"))
        Assert.Equal("Bauteil C", host.Properties(Room3)("FLBTTEXT").Value)
        ' The room had no row before, so its rented state is none.
        Assert.Empty(SelectRooms(host, "A12345-000-200-004"))
        ' After the selection, Getitems with "1" shows the saved component and an Indeterminate
        ' rented state.
        host.Panel.Getitems("1")
        Assert.Equal({"Bauteil C", "Indeterminate"}, {Text(host, "tbBauteil"), Find(Of CheckBox)(host.Panel, "chkMietflaeche").CheckState.ToString()})

        host.DataSource.ExcecuteNonQuery("drop table T_FM_FLMAN_ZUSATZ")
        Assert.StartsWith("Fehler beim Speichern der Bauteilzuweisung", Click(host, "cmdBauteil").Single())
    End Sub

    <Fact>
    Public Sub SaveAllWritesComponentRentedStateAndComment()
        Dim host = StartHost()
        SelectRooms(host, "A12345-000-100-004")
        Find(Of TextBox)(host.Panel, "tbBauteilSave").Text = "Bauteil D"
        Find(Of CheckBox)(host.Panel, "chkMietflaeche").CheckState = CheckState.Checked
        Find(Of ComboBox)(host.Panel, "CBFLKommentar").Text = "Flur vermietet"
        ' One click writes the component, the rented state and the comment into the same row of
        ' the room.
        Assert.Equal({"Alle Daten wurden erfolgreich gespeichert!"}, Click(host, "cmdAllesSpeichern"))
        Assert.Equal({"Bauteil D", "Checked", "Flur vermietet"}, Query(host, "select BTTEXT, VERMIETET, VERMIETET_KOMMENTAR from T_FM_FLMAN_ZUSATZ where RKV_ID = 'A12345-000-100-004'").Rows(0).ItemArray)
        Assert.Equal("Bauteil D", Text(host, "tbBauteil"))

        host.DataSource.ExcecuteNonQuery("drop table T_FM_FLMAN_ZUSATZ")
        Assert.StartsWith("Fehler beim Speichern", Click(host, "cmdAllesSpeichern").Single())
    End Sub

    <Fact>
    Public Sub ChangingTheVersionShowsAndPublishesIt()
        Dim host = StartHost()
        SelectRooms(host, Room1)
        ' Version 2 is stored as the integer 2 in FVersion. Room1 is republished with version id
        ' "2" and its usage in that version, while the component and comment come out empty.
        Pick(host, "cmbVersion", 2)
        Assert.Equal(2, Setting("FVersion"))
        Assert.Equal("Großraumbüro (NF2.1)", host.Properties(Room1)("FLNutz").Value)
        Assert.Equal("2", host.Properties(Room1)("FLVersID").Value)
        Assert.Equal({"Großraumbüro (NF2.1)", "", ""}, {Text(host, "txtFLNutz"), Text(host, "tbBauteil"), Text(host, "CBFLKommentar")})
        Assert.Equal(CheckState.Indeterminate, Find(Of CheckBox)(host.Panel, "chkMietflaeche").CheckState)
    End Sub
End Class
