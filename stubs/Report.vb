' Stand-in for the host program's Word and Excel report writers (TORTERIO.BLL.Report), which can't be
' had here: plain writers that put the rows they get, one line each, tab-separated, into the output file.
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL.Report

    Public Class Word
        Public Shared Sub NewWordFromTemplate(ds As TORTERIODataSource, templatePath As String, outputPath As String, data As DataTable)
            WriteTable(outputPath, data, False)
        End Sub

        ''' <summary>The display names of the data set's columns, from T_REPORT_SPALTEN.</summary>
        Public Shared Function GetColumnDisplayNames(ds As TORTERIODataSource, reportId As Integer, dataSetName As String) As Dictionary(Of String, String)
            Return ds.RunQuery("select SPALTE, ANZEIGENAME from T_REPORT_SPALTEN where DATASET = @p0", dataSetName).Rows.Cast(Of DataRow)().
                ToDictionary(Function(r) CStr(r("SPALTE")), Function(r) CStr(r("ANZEIGENAME")))
        End Function

        Friend Shared Sub WriteTable(path As String, data As DataTable, append As Boolean)
            Dim lines As New List(Of String) From {String.Join(vbTab, data.Columns.Cast(Of DataColumn).Select(Function(c) c.Caption))}
            lines.AddRange(data.Rows.Cast(Of DataRow).Select(Function(r) String.Join(vbTab, r.ItemArray)))
            If append Then IO.File.AppendAllLines(path, lines) Else IO.File.WriteAllLines(path, lines)
        End Sub
    End Class

    Public Class ExcelReportConfig
        Public Property OutPutPath As String
        Public Sub New(reportName As String, reportPath As String)
            OutPutPath = IO.Path.Combine(If(TORTERIO.PlugInLib.PlugInManager.AppDataPath, IO.Path.GetTempPath()), reportName & ".xlsx")
        End Sub
    End Class

    Public Class Excel
        Public Shared Sub WriteExcel(ds As TORTERIODataSource, data As DataSet, config As ExcelReportConfig, withCaptions As Boolean)
            IO.File.WriteAllText(config.OutPutPath, "")
            For Each table As DataTable In data.Tables
                Word.WriteTable(config.OutPutPath, table, True)
            Next
        End Sub
    End Class

End Namespace
