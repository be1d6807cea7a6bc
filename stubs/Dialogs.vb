' Stand-in for the host program's dialogs and report window (TORTERIO.BLL.DRARALIO and others),
' which can't be had here: plain windows that show what they were given.
Imports System.Data.Common
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL

    ''' <summary>A plain window listing what it was given, with buttons below.</summary>
    Public Class StandInForm
        Inherits Form
        Protected ReadOnly Info As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Both}
        Protected ReadOnly Buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}

        Public Sub New(title As String, ParamArray given() As Object)
            Text = title
            Size = New Size(520, 360)
            Controls.AddRange({Info, Buttons})
            For i As Integer = 0 To given.Length - 1 Step 2
                AddLine(given(i) & ": " & Describe(given(i + 1)))
            Next
        End Sub

        Protected Sub AddLine(line As String)
            Info.AppendText(line & vbCrLf)
        End Sub

        Protected Shared Function Describe(value As Object) As String
            If TypeOf value Is IEnumerable AndAlso Not TypeOf value Is String Then Return String.Join(", ", CType(value, IEnumerable).Cast(Of Object))
            Return If(value Is Nothing, "", value.ToString())
        End Function

        Protected Function AddButton(text As String, action As Action) As Button
            Dim b As New Button With {.Text = text, .AutoSize = True}
            AddHandler b.Click, Sub() action()
            Buttons.Controls.Add(b)
            Return b
        End Function
    End Class

    Public Class Versionsvergleich
        Inherits StandInForm
        Public Sub New(ds As TORTERIODataSource, liegId As String, versionId As Object, userName As String, reportName As String, berId As Integer)
            MyBase.New("Versionsvergleich", "Liegenschaft", liegId, "Version", versionId, "Benutzer", userName, "Bericht", reportName, "Bereich", berId)
        End Sub
    End Class

End Namespace

Namespace TORTERIO.BLL.DRARALIO

    Public Enum ReportWindowStyle
        NonModal
        singlewindow
    End Enum

    Public Enum EnumReportAusgabe
        Vorschau
        RDLC
    End Enum

    Public Class UpdateReportDataSetEventArgs
        Inherits EventArgs
        Public Enum ReportTypes
            RDLC = 1
            Word = 2
            Excel = 3
        End Enum
        Public Property ReportType As ReportTypes
        Public Property ReportName As String
        Public Property ReportPath As String
        Public Property Data As DataTable
        Public Property UpdatedData As DataTable
    End Class

    ''' <summary>
    ''' The report window: shows its parameters; its buttons raise the window events and ask the
    ''' plug-in for the Word, Excel and Geschossflaechen reports.
    ''' </summary>
    Public Class FReports
        Inherits StandInForm
        Public ReadOnly ID As Guid = Guid.NewGuid()
        Public ReadOnly SQLParameters As New Dictionary(Of String, Object)
        Public ReadOnly ReportParameters As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
        Public Property SelectedObjects As String
        Public Property ObjectList As String()
        Public ReadOnly Result As New DataGridView With {.Dock = DockStyle.Bottom, .Height = 120, .ReadOnly = True}
        Private ReadOnly m_ReportPath As String
        Private ReadOnly m_Connection As DbConnection
        Public Event ArrangeReportWindows As EventHandler
        Public Event MinimizeReportWindows As EventHandler
        Public Event RestoreReportWindows As EventHandler
        Public Event UpdateReportDataSetEvent(sender As Object, e As UpdateReportDataSetEventArgs)

        Public Sub New(reportPath As String, area As String, objectList As String(), connection As DbConnection, selectedObjects As String, userName As String, style As ReportWindowStyle, output As EnumReportAusgabe)
            MyBase.New("Berichte", "Berichtspfad", reportPath, "Bereich", area, "Benutzer", userName, "Fenster", style, "Ausgabe", output)
            m_ReportPath = reportPath
            m_Connection = connection
            Me.ObjectList = objectList
            Me.SelectedObjects = selectedObjects
            Controls.Add(Result)
            Result.BringToFront()
            AddButton("Nebeneinander", Sub() RaiseEvent ArrangeReportWindows(Me, EventArgs.Empty))
            AddButton("Minimieren", Sub() RaiseEvent MinimizeReportWindows(Me, EventArgs.Empty))
            AddButton("Wiederherstellen", Sub() RaiseEvent RestoreReportWindows(Me, EventArgs.Empty))
            AddButton("Word", Sub() RequestReport(UpdateReportDataSetEventArgs.ReportTypes.Word, "Raumbuch", Nothing))
            AddButton("Excel", Sub() RequestReport(UpdateReportDataSetEventArgs.ReportTypes.Excel, "Raumliste", Nothing))
            AddButton("Geschossflaechen", Sub() RequestReport(UpdateReportDataSetEventArgs.ReportTypes.RDLC, "Geschossflaechen", Geschossflaechen()))
        End Sub

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            For Each p As KeyValuePair(Of String, Object) In SQLParameters
                AddLine(p.Key & " = " & Describe(p.Value))
            Next
            For Each p As Microsoft.Reporting.WinForms.ReportParameter In ReportParameters
                AddLine(p.Name & " = " & p.Value)
            Next
            AddLine("Geschosse: " & Describe(ObjectList))
            AddLine("Auswahl: " & SelectedObjects)
        End Sub

        ''' <summary>Area per floor of the rooms assigned in the report's version; normID is for the plug-in to fill.</summary>
        Private Function Geschossflaechen() As DataTable
            Using cmd As DbCommand = m_Connection.CreateCommand()
                cmd.CommandText = "select substr(q.RKV_ID,1,14) as Geschoss, sum(q.NETTOFLAECHE) as Flaeche, 0 as normID " &
                    "from T_FM_BELEGFLAECHE b inner join QRR_RAUM q on q.RKV_ID = b.RKV_ID where b.VERSIONID = @version " &
                    "group by substr(q.RKV_ID,1,14) order by 1"
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = "@version"
                p.Value = If(SQLParameters.ContainsKey("@flversid"), SQLParameters("@flversid"), -1)
                cmd.Parameters.Add(p)
                If m_Connection.State <> ConnectionState.Open Then m_Connection.Open()
                Using reader As DbDataReader = cmd.ExecuteReader()
                    Dim dt As New DataTable("Geschossflaechen")
                    dt.Load(reader)
                    Return dt
                End Using
            End Using
        End Function

        Private Sub RequestReport(type As UpdateReportDataSetEventArgs.ReportTypes, name As String, data As DataTable)
            Dim e As New UpdateReportDataSetEventArgs With {.ReportType = type, .ReportName = name, .ReportPath = IO.Path.Combine(If(m_ReportPath, ""), name & ".dotx"), .Data = data}
            RaiseEvent UpdateReportDataSetEvent(Me, e)
            Result.DataSource = If(e.UpdatedData, data)
        End Sub
    End Class

    Public Class VersionAdminSettings
        Public Property AllowNew As Boolean
        Public Property AllowDelete As Boolean
        Public Property AllowCopy As Boolean
        Public Property AllowBestand As Boolean
        Public Property AllowEdit As Boolean
        Public Property BerIdSelectable As Boolean
        Public Property RKVIdSelectable As Boolean
    End Class

    Public Class FVersionAdmin
        Inherits StandInForm
        Public ReadOnly VersionAdmin As New VersionAdminSettings

        Public Sub New(ds As TORTERIODataSource, berId As Integer, liegId As String, userId As Integer, berIds As Integer())
            MyBase.New("Versionsverwaltung", "Bereich", berId, "Liegenschaft", liegId, "Benutzer", userId, "Bereiche", berIds)
            AddButton("Schließen", AddressOf Close)
        End Sub

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            With VersionAdmin
                AddLine(String.Format("Neu: {0}, Löschen: {1}, Kopieren: {2}, Bestand: {3}, Bearbeiten: {4}, Bereich wählbar: {5}, RKV wählbar: {6}",
                                      .AllowNew, .AllowDelete, .AllowCopy, .AllowBestand, .AllowEdit, .BerIdSelectable, .RKVIdSelectable))
            End With
        End Sub
    End Class

    Public Class FAutomZuweisung
        Inherits StandInForm
        Public Sub New(ds As TORTERIODataSource, liegId As String, normId As Object, allFloors As Boolean, floorId As String)
            MyBase.New("Automatische Zuweisung", "Liegenschaft", liegId, "Norm", normId, "Alle Geschosse", allFloors, "Geschoss", floorId)
            AddButton("Schließen", AddressOf Close)
        End Sub
    End Class

End Namespace

Namespace Microsoft.Reporting.WinForms
    ''' <summary>Stand-in for the report viewer's parameter (the viewer is not served): name and value.</summary>
    Public Class ReportParameter
        ''' <summary>
        ''' The report viewer's own ReportParameter keeps its values in a Values string collection
        ''' and also has a Visible flag; this stub holds just one Value string, so code here that
        ''' reads p.Value relies on this stub's shape.
        ''' </summary>
        Public ReadOnly Name As String, Value As String
        Public Sub New(name As String, value As String)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class
End Namespace

Namespace WebPlugInLib

    Public Class RkvDesktopBridge
        Public Class ShowReportEventArgs
            Inherits EventArgs
            Public Property VersionID As Integer
            Public Property SecondaryID As Integer
        End Class
    End Class

    ''' <summary>A web plug-in; its data source is the active project's default one.</summary>
    Public Class AbstractWebPlugInUC
        Inherits UserControl
        Public Shared Property DataSourceName As String = "DRARALIO_SQLServer"
        Protected m_ds As TORTERIO.XMLStructure.TORTERIODataSource

        Public Sub New(name As String)
            Me.Name = name
            If TORTERIO.XMLStructure.XMLProject.ActiveProject IsNot Nothing Then m_ds = TORTERIO.XMLStructure.XMLProject.ActiveProject.GetDataSource(DataSourceName)
        End Sub

        Public Overridable Sub Reports_Click(sender As Object, e As RkvDesktopBridge.ShowReportEventArgs)
        End Sub
    End Class

End Namespace
