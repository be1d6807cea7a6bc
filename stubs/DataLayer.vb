' Stand-in for the host program's data layer for area management (TORTERIO.BLL), which can't be had
' here: each member runs its SQL with parameters on the schema of src/db/schema.sql.
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL

    Public Class FMFlaechenLayer

        ''' <summary>Splits a list such as "'a','b''c'" or "a, b" into its ids (a, b'c).</summary>
        Friend Shared Function Ids(list As Object) As List(Of String)
            Dim items As IEnumerable(Of String) = If(TypeOf list Is String, CStr(list).Split(","c), CType(list, IEnumerable).Cast(Of Object).Select(Function(o) CStr(o)))
            Return items.Select(Function(s) s.Trim()).Select(Function(s) If(s.Length > 1 AndAlso s.StartsWith("'") AndAlso s.EndsWith("'"), s.Substring(1, s.Length - 2).Replace("''", "'"), s)).ToList()
        End Function

        Public Shared Function GetNormen(ds As TORTERIODataSource) As DataTable
            Return ds.RunQuery("select FLNORM_ID, FLNORM_TEXT, DEFAULTNORM from T_FLNORM order by FLNORM_ID")
        End Function

        Public Shared Function GetNormText(ds As TORTERIODataSource, normId As Object) As String
            Dim dt As DataTable = ds.RunQuery("select FLNORM_TEXT from T_FLNORM where FLNORM_ID = @p0", normId)
            Return If(dt.Rows.Count > 0, dt.Rows(0)(0).ToString(), "")
        End Function

        Public Shared Function GetNutzungskategorien(ds As TORTERIODataSource, normId As Object) As DataTable
            Return ds.RunQuery("select FLNUTZKAT_ID, FLNUTZKAT_TEXT, FLNUTZKAT_TEXT || ' (' || FLNUTZKAT_ID || ')' as CMBTEXT from T_FLNUTZKAT where FLNUTZKAT_NORM = @p0 order by FLNUTZKAT_ID", normId)
        End Function

        ''' <summary>The usages of a category, "-2" all of the norm; the og.ug codes only where the norm has them.</summary>
        Public Shared Function GetNutzungenZuNutzungskategorie(ds As TORTERIODataSource, normId As Object, katId As Object) As DataTable
            Dim dt As DataTable = ds.RunQuery("select FLNUTZ_ID, FLNUTZ_TEXT, FLNUTZ_KAT, FLNORM_OG as Flnorm_og, FLNORM_UG as Flnorm_ug from T_FLNUTZ " &
                                              "where FLNORM_ID = @p0 and (FLNUTZ_KAT = @p1 or @p1 = '-2') order by FLNUTZ_KAT, FLNUTZ_ID", normId, CStr(katId))
            If dt.Rows.Cast(Of DataRow)().All(Function(r) IsDBNull(r("Flnorm_og"))) Then
                dt.Columns.Remove("Flnorm_og")
                dt.Columns.Remove("Flnorm_ug")
            End If
            Return dt
        End Function

        ''' <summary>The category levels (kat1 the top) of a usage whose category lies below another; no row otherwise.</summary>
        Public Shared Function GetEbenen(ds As TORTERIODataSource, nutzId As Integer, normId As Object) As DataTable
            Return ds.RunQuery("select " & LevelColumns("TEXT", "kat") & " from T_FLNUTZ n " & LevelJoins & " where n.FLNUTZ_ID = @p0 and n.FLNORM_ID = @p1 and k1.FLNUTZKAT_ID is not null", nutzId, normId)
        End Function

        Private Const LevelJoins As String = "left join T_FLNUTZKAT k0 on k0.FLNUTZKAT_ID = n.FLNUTZ_KAT left join T_FLNUTZKAT k1 on k1.FLNUTZKAT_ID = k0.FLNUTZKAT_PARENT " &
            "left join T_FLNUTZKAT k2 on k2.FLNUTZKAT_ID = k1.FLNUTZKAT_PARENT left join T_FLNUTZKAT k3 on k3.FLNUTZKAT_ID = k2.FLNUTZKAT_PARENT "

        ''' <summary>Levels 1 to 4 from the top of the usage's category chain k0 (the category) .. k3.</summary>
        Private Shared Function LevelColumns(column As String, prefix As String) As String
            Dim c As Func(Of Integer, String) = Function(k) "k" & k & ".FLNUTZKAT_" & column
            Return "coalesce(" & c(3) & "," & c(2) & "," & c(1) & "," & c(0) & ") as " & prefix & "1, " &
                "case when k3.FLNUTZKAT_ID is not null then " & c(2) & " when k2.FLNUTZKAT_ID is not null then " & c(1) & " when k1.FLNUTZKAT_ID is not null then " & c(0) & " end as " & prefix & "2, " &
                "case when k3.FLNUTZKAT_ID is not null then " & c(1) & " when k2.FLNUTZKAT_ID is not null then " & c(0) & " end as " & prefix & "3, " &
                "case when k3.FLNUTZKAT_ID is not null then " & c(0) & " end as " & prefix & "4"
        End Function

        ''' <summary>Gives every room the usage in the version (area 3); returns the number of rooms set.</summary>
        Public Shared Function SetFL(ds As TORTERIODataSource, rkvIds As ArrayList, versionId As Integer, nutzId As Object, uid As Integer) As Integer
            Dim count As Integer = 0
            For Each rkvId As String In rkvIds
                ds.ExcecuteNonQuery("delete from T_FM_BELEGFLAECHE where RKV_ID = @p0 and BER_ID = 3 and VERSIONID = @p1", rkvId, versionId)
                count += ds.ExcecuteNonQuery("insert into T_FM_BELEGFLAECHE (RKV_ID, BER_ID, BELEG_ID, VERSIONID, CHUID, CHDAT) values (@p0, 3, @p1, @p2, @p3, @p4)",
                                             rkvId, nutzId, versionId, uid, Now.ToString("yyyy-MM-dd HH:mm:ss"))
            Next
            Return count
        End Function

        ''' <summary>Removes the assignment: the rooms keep a row with BELEG_ID -1 and the date.</summary>
        Public Shared Function DeleteFL(ds As TORTERIODataSource, rkvIds As ArrayList, versionId As Integer, uid As Integer) As Integer
            Return SetFL(ds, rkvIds, versionId, -1, uid)
        End Function

        ''' <summary>The rooms' rows in the version, with the usage where it belongs to the norm.</summary>
        Public Shared Function GetFLRoomList(ds As TORTERIODataSource, rkvIds As String, versionId As Integer, normId As Object) As DataTable
            Return ds.RunQuery("select b.RKV_ID, b.BELEG_ID, n.FLNUTZ_TEXT, n.FLNUTZ_KAT, b.CHDAT from T_FM_BELEGFLAECHE b left join T_FLNUTZ n on n.FLNUTZ_ID = b.BELEG_ID " &
                               "where b.BER_ID = 3 and b.VERSIONID = @p0 and b.RKV_ID in (@p1) and (b.BELEG_ID = -1 or n.FLNORM_ID = @p2) order by b.RKV_ID", versionId, Ids(rkvIds), normId)
        End Function

        ''' <summary>The rooms' published data; the caller fills in @filter, @versid and @flnorm.</summary>
        Public Shared Function GetSQLPublishAllInfo() As String
            Return "select T_FM_BELEGFLAECHE.RKV_ID, T_FM_BELEGFLAECHE.BELEG_ID, n.FLNUTZ_TEXT, n.FLNORM_OG as flnorm_og, n.FLNORM_UG as flnorm_ug, " &
                "k0.FLNUTZKAT_TEXT || ' (' || k0.FLNUTZKAT_ID || ')' as FLNUTZ_KAT_Kombi, n.FLNUTZ_TEXT || ' (' || n.FLNUTZ_KAT || ')' as FLNUTZ_TEXT_Kombi, " &
                "q.MIETFLAECHE as mietflaeche, T_FM_BELEGFLAECHE.CHDAT, z.BTTEXT as Bauteil, z.VERMIETET_KOMMENTAR as vermietet_kommentar, " &
                "v.NAME as Version, v.BEZEICHNUNG as Name, T_FM_BELEGFLAECHE.VERSIONID as VersionID, " &
                LevelColumns("TEXT", "FLNUTZKAT_TEXT") & ", " & LevelColumns("ID", "flnutz_kat_eb") & " " &
                "from T_FM_BELEGFLAECHE left join QRR_RAUM q on q.RKV_ID = T_FM_BELEGFLAECHE.RKV_ID " &
                "left join T_FLNUTZ n on n.FLNUTZ_ID = T_FM_BELEGFLAECHE.BELEG_ID and n.FLNORM_ID = @flnorm " & LevelJoins &
                "left join T_FM_FLMAN_ZUSATZ z on z.RKV_ID = T_FM_BELEGFLAECHE.RKV_ID and z.VersionID = T_FM_BELEGFLAECHE.VERSIONID " &
                "left join T_FM_VERSION v on v.ID = T_FM_BELEGFLAECHE.VERSIONID " &
                "where @filter and T_FM_BELEGFLAECHE.VERSIONID = @versid and T_FM_BELEGFLAECHE.BER_ID = 3 and (T_FM_BELEGFLAECHE.BELEG_ID = -1 or n.FLNUTZ_ID is not null)"
        End Function

        ''' <summary>The room's component without a version.</summary>
        Public Shared Sub SaveBauteil(ds As TORTERIODataSource, rkvId As String, text As String)
            ds.ExcecuteNonQuery("update QRR_RAUM set BAUTEIL = @p0 where RKV_ID = @p1", text, rkvId)
        End Sub

        Public Shared Sub SaveBauteilZusatz(ds As TORTERIODataSource, rkvId As String, versionId As Integer, text As String, uid As Integer)
            SaveZusatz(ds, rkvId, versionId, uid, "BTTEXT = @p3", text)
        End Sub

        ''' <summary>Rented state for the room in the version, and the comment when kommentarcheck.</summary>
        Public Shared Sub SaveMietflaechen(ds As TORTERIODataSource, rkvId As String, kommentarcheck As Boolean, kommentar As String, vermietet As String, versionId As Integer, uid As Integer)
            If kommentarcheck Then
                SaveZusatz(ds, rkvId, versionId, uid, "VERMIETET = @p3, VERMIETET_KOMMENTAR = @p4", vermietet, kommentar)
            Else
                SaveZusatz(ds, rkvId, versionId, uid, "VERMIETET = @p3", vermietet)
            End If
        End Sub

        ''' <summary>Makes sure the room has its T_FM_FLMAN_ZUSATZ row in the version, then sets the columns.</summary>
        Private Shared Sub SaveZusatz(ds As TORTERIODataSource, rkvId As String, versionId As Integer, uid As Integer, assignments As String, ParamArray values() As Object)
            ds.ExcecuteNonQuery("insert into T_FM_FLMAN_ZUSATZ (RKV_ID, VersionID) select @p0, @p1 where not exists (select 1 from T_FM_FLMAN_ZUSATZ where RKV_ID = @p0 and VersionID = @p1)", rkvId, versionId)
            Dim args As New List(Of Object) From {rkvId, versionId, uid}
            args.AddRange(values)
            ds.ExcecuteNonQuery("update T_FM_FLMAN_ZUSATZ set " & assignments & ", CHUID = @p2, CHDAT = GETDATE() where RKV_ID = @p0 and VersionID = @p1", args.ToArray())
        End Sub

        Public Shared Function LoadCBLFKommentar(ds As TORTERIODataSource) As DataTable
            Return ds.RunQuery("select distinct VERMIETET_KOMMENTAR from T_FM_FLMAN_ZUSATZ where VERMIETET_KOMMENTAR <> '' order by VERMIETET_KOMMENTAR")
        End Function

        Public Shared Function GetBauteil(ds As TORTERIODataSource, rkvIds As List(Of String), versionId As Integer) As DataTable
            Return Zusatz(ds, "BTTEXT", Ids(rkvIds), versionId)
        End Function

        Public Shared Function GetVermietetKommentar(ds As TORTERIODataSource, rkvIds As String, versionId As Integer) As DataTable
            Return Zusatz(ds, "VERMIETET_KOMMENTAR", Ids(rkvIds), versionId)
        End Function

        Public Shared Function GetVermietetcheck(ds As TORTERIODataSource, rkvIds As String, versionId As Integer) As DataTable
            Return Zusatz(ds, "VERMIETET", Ids(rkvIds), versionId)
        End Function

        Private Shared Function Zusatz(ds As TORTERIODataSource, column As String, rkvIds As List(Of String), versionId As Integer) As DataTable
            Return ds.RunQuery("select RKV_ID, " & column & " from T_FM_FLMAN_ZUSATZ where VersionID = @p0 and RKV_ID in (@p1) order by RKV_ID", versionId, rkvIds)
        End Function
    End Class

    Public Class FMVersionLayer

        ''' <summary>The versions of the area for the property (first 6 characters of the id).</summary>
        Public Shared Function GetVersionsByBerIdAndRKVId(ds As TORTERIODataSource, berId As Integer, rkvId As String, onlyBestand As Boolean) As DataTable
            Return ds.RunQuery("select ID, NAME, BESTAND from T_FM_VERSION where BER_ID = @p0 and RKV_ID = @p1 and (BESTAND = 1 or @p2 = 0) order by ID", berId, rkvId, If(onlyBestand, 1, 0))
        End Function

        Public Shared Function GetVersionBestandByBerIdAndRKVId(ds As TORTERIODataSource, berId As Integer, rkvId As String) As DataTable
            Return GetVersionsByBerIdAndRKVId(ds, berId, rkvId, True)
        End Function

        Public Shared Function ExitsBestandversionByRKVID(ds As TORTERIODataSource, berId As Integer, rkvId As String) As DataTable
            Return GetVersionsByBerIdAndRKVId(ds, berId, rkvId, True)
        End Function

        ''' <summary>The destination versions of the area that the given versions ("4,7") are related to.</summary>
        Public Shared Function GetVersionRealtionsDestinations(ds As TORTERIODataSource, srcVersions As String, berId As Integer) As DataTable
            Return ds.RunQuery("select r.DEST_VERS_ID from T_FM_VERSION_RELATION r inner join T_FM_VERSION v on v.ID = r.DEST_VERS_ID " &
                               "where r.SRC_VERS_ID in (@p0) and v.BER_ID = @p1 order by r.DEST_VERS_ID", FMFlaechenLayer.Ids(srcVersions), berId)
        End Function
    End Class

    ''' <summary>What a documentation export asks for; the stand-in takes the plan's rooms.</summary>
    Public Class Doku360Info
    End Class

    Public Class FMRaum
        Public Shared Function GetRoomsFromCurrentPlanToString(info As Doku360Info) As String
            Return Common.ObjectKeyProvider.SQLIn(Common.ObjectKeyProvider.PlanRooms(Nothing))
        End Function

        ''' <summary>The rooms' data set "Raumbuch" with the table "Raume".</summary>
        Public Shared Function GetRoomUniverse(ds As TORTERIODataSource, rkvIds As String) As DataSet
            Dim result As New DataSet("Raumbuch")
            Dim dt As DataTable = ds.RunQuery("select RKV_ID, NUTZUNG, NETTOFLAECHE, BAUTEIL from QRR_RAUM where RKV_ID in (@p0) order by RKV_ID", FMFlaechenLayer.Ids(rkvIds))
            dt.TableName = "Raume"
            result.Tables.Add(dt)
            Return result
        End Function
    End Class

    Public Class FMCommon
        ''' <summary>Counts the rooms' net area as rented area, or none.</summary>
        Public Shared Sub RaumZuweisenMietflaeche(ds As TORTERIODataSource, rkvIds As String(), uid As Integer, vermietet As Boolean)
            ds.ExcecuteNonQuery("update QRR_RAUM set MIETFLAECHE = case when @p0 = 1 then NETTOFLAECHE else 0 end where RKV_ID in (@p1)", If(vermietet, 1, 0), rkvIds.ToList())
        End Sub
    End Class

End Namespace
