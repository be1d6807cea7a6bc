' Shared data-access helpers for usage areas and rental status. Each method builds T-SQL text by
' concatenation, escapes quotes in the parts that pass through SqlText or SqlList, and runs the
' text through the RunQuery method of the data source it is given. Every query method returns a
' DataTable, or Nothing if an exception occurs. Rental status has two writers: an update that
' touches rooms in a list and an insert that adds one room's row.
Imports TORTERIO.XMLStructure
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Windows.Forms
Imports RKVView.BLL


Public Class DBLayer

    ''' <summary>
    ''' Doubles each single quote so the value stays inside a quoted T-SQL literal, so O'Brien
    ''' becomes O''Brien; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Turns a comma-separated id list into quoted literals for an IN clause. Each part loses
    ''' surrounding spaces and single quotes and is then escaped, so "12, '34'" becomes "'12','34'".
    ''' Blank input returns "", which leaves the IN list empty.
    ''' </summary>
    Private Shared Function SqlList(values As String) As String
        If String.IsNullOrWhiteSpace(values) Then Return ""
        Dim parts As String() = values.Split(","c)
        For i As Integer = 0 To parts.Length - 1
            parts(i) = "'" & SqlText(parts(i).Trim().Trim("'"c)) & "'"
        Next
        Return String.Join(",", parts)
    End Function

    ''' <summary>
    ''' Returns up to ten usage and category pairs for the norm, ranked by how many area rows use
    ''' each pair. The first query only considers room usages that occur among the given rooms. If
    ''' that yields no rows, the query runs again without the room filter.
    ''' </summary>
    Public Shared Function GetNutzflaechen(ds As TORTERIODataSource, NormID As Integer, rkvids As String) As DataTable
        Try

            Dim strSqlSub As String
            ' Subquery that lists the distinct room usages of the selected rooms; the first
            ' query's WHERE clause uses it as an IN filter.
            strSqlSub = "select distinct NUTZUNG from QRR_RAUM where RKV_ID in (" & SqlList(rkvids) & ")"

            Dim strSql As String
            strSql = "select top 10 nutz.FLNUTZ_ID as NutzId, nutzkat.FLNUTZKAT_ID as NutzKatId, " & vbCrLf
            ' NutzKat shows the category text followed by its id in parentheses.
            strSql &= "q.NUTZUNG as Raumnutzung, nutz.FLNUTZ_TEXT as Nutzung, nutzkat.FLNUTZKAT_TEXT + ' (' + nutzkat.FLNUTZKAT_ID + ')' as NutzKat, " & vbCrLf
            strSql &= "COUNT(fl.BELEG_ID) as Anzahl from T_FM_BELEGFLAECHE as fl " & vbCrLf
            strSql &= "inner join QRR_RAUM as q on fl.RKV_ID=q.RKV_ID " & vbCrLf
            strSql &= "inner join T_FLNUTZ as nutz on nutz.FLNUTZ_ID=fl.BELEG_ID " & vbCrLf
            strSql &= "inner join T_FLNUTZKAT as nutzkat on nutzkat.FLNUTZKAT_ID=nutz.FLNUTZ_KAT " & vbCrLf
            strSql &= "where fl.BER_ID = 3 and nutz.FLNORM_ID=" & NormID & " and nutzkat.FLNUTZKAT_NORM=" & NormID & " and q.NUTZUNG in (" & strSqlSub & ") " & vbCrLf
            ' BELEG_ID equals FLNUTZ_ID through the join, so grouping by it does not split groups.
            ' Anzahl is the number of area rows for each room usage and usage pair.
            strSql &= "group by q.NUTZUNG, nutz.FLNUTZ_TEXT, nutz.FLNUTZ_ID, nutzkat.FLNUTZKAT_TEXT, nutzkat.FLNUTZKAT_ID, fl.BELEG_ID " & vbCrLf
            strSql &= "order by COUNT(fl.BELEG_ID) desc, q.NUTZUNG"

            Dim result As DataTable

            result = ds.RunQuery(strSql)

            ' The fallback matches the first query apart from the q.NUTZUNG filter, so it ranks
            ' across all rooms.
            If result.Rows.Count = 0 Then
                strSql = "select top 10 nutz.FLNUTZ_ID as NutzId, nutzkat.FLNUTZKAT_ID as NutzKatId, " & vbCrLf
                strSql &= "q.NUTZUNG as Raumnutzung, nutz.FLNUTZ_TEXT as Nutzung, nutzkat.FLNUTZKAT_TEXT + ' (' + nutzkat.FLNUTZKAT_ID + ')' as NutzKat, " & vbCrLf
                strSql &= "COUNT(fl.BELEG_ID) as Anzahl from T_FM_BELEGFLAECHE as fl " & vbCrLf
                strSql &= "inner join QRR_RAUM as q on fl.RKV_ID=q.RKV_ID " & vbCrLf
                strSql &= "inner join T_FLNUTZ as nutz on nutz.FLNUTZ_ID=fl.BELEG_ID " & vbCrLf
                strSql &= "inner join T_FLNUTZKAT as nutzkat on nutzkat.FLNUTZKAT_ID=nutz.FLNUTZ_KAT " & vbCrLf
                strSql &= "where fl.BER_ID = 3 and nutz.FLNORM_ID=" & NormID & " and nutzkat.FLNUTZKAT_NORM=" & NormID & vbCrLf
                strSql &= " group by q.NUTZUNG, nutz.FLNUTZ_TEXT, nutz.FLNUTZ_ID, nutzkat.FLNUTZKAT_TEXT, nutzkat.FLNUTZKAT_ID, fl.BELEG_ID " & vbCrLf
                strSql &= "order by COUNT(fl.BELEG_ID) desc, q.NUTZUNG" & vbCrLf
                result = ds.RunQuery(strSql)
            End If

            Return result
        Catch ex As Exception
            ' The error is shown to the user and Nothing is returned, so callers must check the
            ' result before using it.
            TORTERIO.LogHandler.ShowError(GetType(DBLayer),
                            "Fehler beim Setzen des Ausgabedatums " & ex.Message, ex)
            Return Nothing
        End Try

    End Function

    Public Shared Function GetObjekttypenReftabelle(ds As TORTERIODataSource, NormID As Integer, rkvids As String) As DataTable
        Try

            Dim strSql As String
            ' Lists each object type of the reference data once, sorted alphabetically.
            strSql = "select distinct objekttyp from T_FM_FLMAN_REFDATA order by objekttyp"

            Dim result As DataTable

            result = ds.RunQuery(strSql)

            Return result
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DBLayer),
                                "Fehler beim Setzen des Ausgabedatums " & ex.Message, ex)
            Return Nothing
        End Try

    End Function
    Public Shared Function GetDataFromRoom(ds As TORTERIODataSource, selectedItem As String, rkvid As String) As DataTable
        Try
            ' Fetches the extra-data rows for one room in one version; both values are escaped
            ' before they are embedded.
            Dim strSQLSub As String = "Select * from T_FM_FLMAN_ZUSATZ where VersionID = '" & SqlText(selectedItem) & "' AND RKV_ID = '" & SqlText(rkvid) & "'"
            Dim result As DataTable = ds.RunQuery(strSQLSub)
            Return result
        Catch ex As Exception
            ' Unlike the other methods, this one returns Nothing without showing or logging the
            ' error.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Changes only rooms that already have a row for this version; failures are logged and shown.
    ''' </summary>
    Public Shared Sub Vermietet_changed_update(ds As TORTERIODataSource, rkvids As String, versionID As String, value As String)
        Try
            ' Sets the same value on every listed room that has a row for the version; the result
            ' of RunQuery is ignored.
            Dim strSQL As String = "UPDATE T_FM_FLMAN_ZUSATZ SET VERMIETET = '" & SqlText(value) & "' WHERE RKV_ID in (" & SqlList(rkvids) & ") AND VersionID = '" & SqlText(versionID) & "'"
            ds.RunQuery(strSQL)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DBLayer), "Fehler beim Speichern des Vermietet-Status " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles one room per call and records the current user and the database's current time.
    ''' </summary>
    Public Shared Sub vermietet_changed_insert(ds As TORTERIODataSource, rkvid As String, versionID As String, value As String)
        Try
            ' CHUID comes from the current user's ID and CHDAT from the database server's clock
            ' through GETDATE().
            Dim strSQL As String = "Insert INTO T_FM_FLMAN_ZUSATZ(VERMIETET,RKV_ID,VersionID,CHUID,CHDAT) VALUES('" & SqlText(value) & "','" & SqlText(rkvid) & "','" & SqlText(versionID) & "','" &
                                                   DRARALIOSecurityProvider.CurrentUser.ID & "',GETDATE())"
            ds.RunQuery(strSQL)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DBLayer), "Fehler beim Speichern des Vermietet-Status " & ex.Message, ex)
        End Try
    End Sub

End Class
