' Stand-in for the host program's database access (the project's SQL Server data source), which can't be
' had here: a SQLite file through Mono.Data.Sqlite. The plug-in's SQL Server text passes with the few
' changes SQLite needs; values of new SQL go in as parameters @p0, @p1, ... (a list value becomes a list).
Imports System.Data.Common
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace TORTERIO.XMLStructure

    Public Class TORTERIODataSource
        Private ReadOnly m_Connection As SqliteConnection

        Public Sub New(fileName As String)
            m_Connection = New SqliteConnection("Data Source=" & fileName & ";Version=3")
        End Sub

        Public ReadOnly Property Connection As DbConnection
            Get
                Return m_Connection
            End Get
        End Property

        Public Sub OpenConnection()
            If m_Connection.State <> ConnectionState.Open Then m_Connection.Open()
        End Sub

        Public Sub CloseConnection()
            m_Connection.Close()
        End Sub

        Public Function RunQuery(sql As String, ParamArray values() As Object) As DataTable
            Using cmd As DbCommand = CreateCommand(sql, values), reader As DbDataReader = cmd.ExecuteReader()
                ' Filled by hand: DataTable.Load would add the source tables' keys as constraints.
                Dim result As New DataTable
                For i As Integer = 0 To reader.FieldCount - 1
                    result.Columns.Add(reader.GetName(i), reader.GetFieldType(i))
                Next
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As Object
                    reader.GetValues(row)
                    result.Rows.Add(row)
                End While
                Return result
            End Using
        End Function

        Public Function ExcecuteNonQuery(sql As String, ParamArray values() As Object) As Integer
            Using cmd As DbCommand = CreateCommand(sql, values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Private Function CreateCommand(sql As String, values() As Object) As DbCommand
            OpenConnection()
            Dim cmd As DbCommand = m_Connection.CreateCommand()
            For i As Integer = values.Length - 1 To 0 Step -1
                Dim list As IList = TryCast(values(i), IList)
                Dim names As New List(Of String)
                If list Is Nothing Then list = {values(i)} Else If list.Count = 0 Then list = {DBNull.Value}
                For j As Integer = 0 To list.Count - 1
                    Dim p As DbParameter = cmd.CreateParameter()
                    p.ParameterName = "@p" & i & "_" & j
                    p.Value = If(list(j), DBNull.Value)
                    cmd.Parameters.Add(p)
                    names.Add(p.ParameterName)
                Next
                sql = Regex.Replace(sql, "@p" & i & "\b", String.Join(",", names))
            Next
            cmd.CommandText = ToSqlite(sql)
            Return cmd
        End Function

        ''' <summary>
        ''' SQL Server to SQLite: "select [distinct] top N" becomes a closing "limit N", a + beside a
        ''' string literal becomes ||, GETDATE() the local time. Text inside literals stays.
        ''' </summary>
        Private Shared Function ToSqlite(sql As String) As String
            Dim top As Match = Regex.Match(sql, "^(\s*select\s+(?:distinct\s+)?)top\s+(\d+)\s+", RegexOptions.IgnoreCase)
            If top.Success Then sql = top.Groups(1).Value & sql.Substring(top.Length).TrimEnd() & " limit " & top.Groups(2).Value
            Dim result As New StringBuilder
            Dim inLiteral As Boolean = False
            For i As Integer = 0 To sql.Length - 1
                Dim c As Char = sql(i)
                If c = "'"c Then inLiteral = Not inLiteral
                If c = "+"c AndAlso Not inLiteral AndAlso (NextChar(sql, i, -1) = "'"c OrElse NextChar(sql, i, 1) = "'"c) Then
                    result.Append("||")
                Else
                    result.Append(c)
                End If
            Next
            Return Regex.Replace(result.ToString(), "GETDATE\(\)", "datetime('now','localtime')", RegexOptions.IgnoreCase)
        End Function

        Private Shared Function NextChar(text As String, index As Integer, direction As Integer) As Char
            index += direction
            While index >= 0 AndAlso index < text.Length AndAlso Char.IsWhiteSpace(text(index))
                index += direction
            End While
            Return If(index >= 0 AndAlso index < text.Length, text(index), " "c)
        End Function
    End Class

End Namespace
