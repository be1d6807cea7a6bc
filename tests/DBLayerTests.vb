Imports GarlaRen.Tests.Ui

Public Class DBLayerTests
    ' J21: DBLayer's public calls on quoted and unquoted id lists and ids with a quote.
    <Fact>
    Public Sub PublicCallsReadAndWriteTheDatabase()
        Dim host = StartHost()
        Dim ds = host.DataSource

        For Each ids In {"'" & Room1 & "','" & Room2 & "'", Room1 & ", " & Room2}
            Dim dt As DataTable = DBLayer.GetNutzflaechen(ds, 1, ids)
            Assert.Equal({"1|Büroraum|Büroräume (NF2.1)|3", "2|Großraumbüro|Büroräume (NF2.1)|2"},
                         dt.Rows.Cast(Of DataRow).Select(Function(r) $"{r("NutzId")}|{r("Nutzung")}|{r("NutzKat")}|{r("Anzahl")}").OrderBy(Function(s) s))
            Assert.All(dt.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("NF2.1", r("NutzKatId")))
        Next
        ' Rooms whose usages have no assignment get the ranking over all rooms of the norm.
        Dim fallback As DataTable = DBLayer.GetNutzflaechen(ds, 1, "A12345-000-200-003,O'Brien")
        Assert.Equal(4, fallback.Rows.Count)
        Assert.Equal(0, DBLayer.GetNutzflaechen(ds, 2, Room1).Rows.Count)

        Assert.Equal({"Büro", "Lager", "Technik"}, DBLayer.GetObjekttypenReftabelle(ds, 1, "").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Assert.Equal("Checked", DBLayer.GetDataFromRoom(ds, "1", Room1).Rows(0)("VERMIETET"))
        Assert.Equal(0, DBLayer.GetDataFromRoom(ds, "1", "O'Brien").Rows.Count)

        DBLayer.Vermietet_changed_update(ds, "'" & Room1 & "',A12345-000-200-004", "1", "Unchecked")
        Assert.Equal("Unchecked", DBLayer.GetDataFromRoom(ds, "1", Room1).Rows(0)("VERMIETET"))
        Assert.Equal(0, DBLayer.GetDataFromRoom(ds, "1", "A12345-000-200-004").Rows.Count)

        DBLayer.vermietet_changed_insert(ds, "O'Brien", "1", "Checked")
        Dim inserted As DataRow = DBLayer.GetDataFromRoom(ds, "1", "O'Brien").Rows(0)
        Assert.Equal({"Checked", "1"}, {inserted("VERMIETET"), inserted("CHUID")})
        Assert.Equal(Now.ToString(), inserted("CHDAT"), New DateTextComparer)
    End Sub

    ''' <summary>Two times written by Now's text form are equal within a minute.</summary>
    Private Class DateTextComparer
        Implements IEqualityComparer(Of Object)
        Public Overloads Function Equals(x As Object, y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
            Return Math.Abs((CDate(x) - CDate(y)).TotalMinutes) < 1
        End Function
        Public Overloads Function GetHashCode(obj As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
            Return 0
        End Function
    End Class
End Class
