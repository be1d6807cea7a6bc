Imports GarlaRen.Tests.Ui

Public Class DBLayerTests
    ' DBLayer's public calls on quoted and unquoted id lists and ids with a quote.
    <Fact>
    Public Sub PublicCallsReadAndWriteTheDatabase()
        ' All calls below share this one database, so their order matters: the update and insert
        ' change rows that later reads see, and the table drop near the end must come last because
        ' every call after it fails.
        Dim host = StartHost()
        Dim ds = host.DataSource

        ' A quoted, comma-joined list and an unquoted list with a space after the comma must both
        ' give the same two rows.
        For Each ids In {"'" & Room1 & "','" & Room2 & "'", Room1 & ", " & Room2}
            Dim dt As DataTable = DBLayer.GetNutzflaechen(ds, 1, ids)
            ' Each row is joined into one string and the set is sorted, so the order in which
            ' DBLayer returns rows doesn't matter.
            Assert.Equal({"1|Büroraum|Büroräume (NF2.1)|3", "2|Großraumbüro|Büroräume (NF2.1)|2"},
                         dt.Rows.Cast(Of DataRow).Select(Function(r) $"{r("NutzId")}|{r("Nutzung")}|{r("NutzKat")}|{r("Anzahl")}").OrderBy(Function(s) s))
            Assert.All(dt.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("NF2.1", r("NutzKatId")))
        Next
        ' Rooms whose usages have no assignment get the ranking over all rooms of the norm.
        Dim fallback As DataTable = DBLayer.GetNutzflaechen(ds, 1, "A12345-000-200-003,O'Brien")
        Assert.Equal(4, fallback.Rows.Count)
        Assert.Equal(0, DBLayer.GetNutzflaechen(ds, 2, Room1).Rows.Count)

        Assert.Equal({"Büro", "Lager", "Technik"}, DBLayer.GetObjekttypenReftabelle(ds, 1, "").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        ' O'Brien has no row yet, so the row read after the insert below can only be the inserted
        ' one.
        Assert.Equal("Checked", DBLayer.GetDataFromRoom(ds, "1", Room1).Rows(0)("VERMIETET"))
        Assert.Equal(0, DBLayer.GetDataFromRoom(ds, "1", "O'Brien").Rows.Count)

        ' Only Room1 has a row; A12345-000-200-004 still has none afterwards, so an update changes
        ' existing rows and adds none.
        DBLayer.Vermietet_changed_update(ds, "'" & Room1 & "',A12345-000-200-004", "1", "Unchecked")
        Assert.Equal("Unchecked", DBLayer.GetDataFromRoom(ds, "1", Room1).Rows(0)("VERMIETET"))
        Assert.Equal(0, DBLayer.GetDataFromRoom(ds, "1", "A12345-000-200-004").Rows.Count)

        ' The change date is the database's own, whatever the machine's regional format.
        Dim culture = Globalization.CultureInfo.CurrentCulture
        Globalization.CultureInfo.CurrentCulture = New Globalization.CultureInfo("de-DE")
        DBLayer.vermietet_changed_insert(ds, "O'Brien", "1", "Checked")
        Globalization.CultureInfo.CurrentCulture = culture
        Dim inserted As DataRow = DBLayer.GetDataFromRoom(ds, "1", "O'Brien").Rows(0)
        Assert.Equal({"Checked", "1"}, {inserted("VERMIETET"), inserted("CHUID")})
        ' In the stub, GETDATE() becomes SQLite's local datetime text, which matches this pattern;
        ' the window allows one minute either way around the test machine's clock.
        Assert.InRange(Date.ParseExact(CStr(inserted("CHDAT")), "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture), Now.AddMinutes(-1), Now.AddMinutes(1))

        ds.ExcecuteNonQuery("drop table T_FM_FLMAN_ZUSATZ")
        ' With the table gone, each writer is expected to show exactly one error message rather
        ' than let an exception escape.
        Assert.StartsWith("Fehler beim Speichern des Vermietet-Status", Answering(Sub() DBLayer.Vermietet_changed_update(ds, Room1, "1", "Checked")).Single())
        Assert.StartsWith("Fehler beim Speichern des Vermietet-Status", Answering(Sub() DBLayer.vermietet_changed_insert(ds, Room1, "1", "Checked")).Single())
    End Sub
End Class
