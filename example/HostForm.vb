' The example host: does the host program's part for the plug-in and no more. It creates the database,
' the project with its data source, the user and the rights, the plan (one object per room), puts the
' real FLMain into a DockContent and reports the room list's selection to it.
Imports DRARALIOSecure
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports WeifenLuo.WinFormsUI.Docking

Public Class HostForm
    Inherits Form

    ''' <summary>The name My.Settings.DataSource of the plug-in defaults to.</summary>
    Public Const DataSourceName As String = "DRARALIO_SQLServer"
    ''' <summary>The folder of the program, which holds schema.sql and sample.sql.</summary>
    Public Shared ReadOnly HomeDir As String = IO.Path.GetDirectoryName(GetType(HostForm).Assembly.Location)
    Public ReadOnly Manager As New PlugInManager
    Public ReadOnly DataSource As TORTERIODataSource
    Public ReadOnly Panel As New FLMain
    Public ReadOnly DockContent As New DockContent With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Dock = DockStyle.Fill}
    Public ReadOnly WebPlugIn As FlaechenMgmt
    Public ReadOnly RoomList As New ListBox With {.SelectionMode = SelectionMode.MultiExtended, .Dock = DockStyle.Fill, .IntegralHeight = False}
    Public ReadOnly PropertyView As New ListView With {.View = View.Details, .Dock = DockStyle.Bottom, .Height = 260, .FullRowSelect = True}
    Public ReadOnly ReopenButton As New Button With {.Text = "Plan neu öffnen", .AutoSize = True}
    Public ReadOnly ReportButton As New Button With {.Text = "Web-Bericht", .AutoSize = True}
    Public ReadOnly ReportVersion As New NumericUpDown With {.Value = 1, .Width = 50}
    Public ReadOnly ReportNorm As New NumericUpDown With {.Value = 1, .Width = 50}

    <STAThread>
    Public Shared Sub Main(args As String())
        Dim dbPath As String = If(args.FirstOrDefault(Function(a) Not a.StartsWith("--")), IO.Path.Combine(HomeDir, "garlaren.db"))
        Application.Run(New HostForm(dbPath, args.Contains("--readonly")))
    End Sub

    Public Sub New(dbPath As String, readOnlyRights As Boolean)
        Text = "Beispiel-Host: Flächenmanagement"
        Size = New Size(1100, 860)
        ' Mono writes user settings that still hold their defaults back as empty text and reads them so at
        ' the next start: the host clears the plug-in's saved user settings before the plug-in reads them.
        Dim appData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        For Each userConfig As String In If(IO.Directory.Exists(appData), IO.Directory.GetDirectories(appData), {}).SelectMany(Function(d) IO.Directory.GetDirectories(d)).Select(Function(d) IO.Path.Combine(d, "user.config"))
            If IO.File.Exists(userConfig) AndAlso IO.File.ReadAllText(userConfig).Contains("GarlaRen.My.MySettings") Then IO.File.Delete(userConfig)
        Next
        Dim isNew As Boolean = Not IO.File.Exists(dbPath)
        DataSource = New TORTERIODataSource(dbPath)
        If isNew Then DataSource.ExcecuteNonQuery(IO.File.ReadAllText(IO.Path.Combine(HomeDir, "schema.sql")) & IO.File.ReadAllText(IO.Path.Combine(HomeDir, "sample.sql")))
        XMLProject.ActiveProject = New XMLProject
        XMLProject.ActiveProject.DataSources(DataSourceName) = DataSource
        DRARALIOSecurityProvider.CurrentUser = New DRARALIOUser With {.ID = 1, .Name = "Demo"}
        For Each name As String In {FLMain.ProvidedName, FLMain.ProvNameBestand, FLMain.ProvNamePlanung, FLMain.ProvNameVersVW, FLMain.ProvNameVersionsvergleich}
            DRARALIOSecurityProvider.Policies(name) = New DRARALIOSecurityPolicy With {.AllowRead = True, .AllowWrite = Not readOnlyRights, .GroupLevel = 100}
        Next
        PlugInManager.ReportsPath = IO.Path.Combine(HomeDir, "Berichte")
        PlugInManager.AppDataPath = IO.Path.GetTempPath()
        OpenPlan()
        WebPlugIn = New FlaechenMgmt

        Dim menu As New MenuStrip
        DockContent.Controls.Add(menu)
        Panel.PlugInManager = Manager
        Panel.ContainerForm = DockContent
        Panel.ContainerFormMenu = menu
        Panel.Dock = DockStyle.Fill
        DockContent.Controls.Add(Panel)
        Panel.BringToFront()

        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
        bar.Controls.AddRange({ReopenButton, New Label With {.Text = "Version:", .AutoSize = True}, ReportVersion, New Label With {.Text = "Norm:", .AutoSize = True}, ReportNorm, ReportButton})
        PropertyView.Columns.Add("Eigenschaft", 160)
        PropertyView.Columns.Add("Wert", 180)
        Dim split As New SplitContainer With {.Dock = DockStyle.Fill, .FixedPanel = FixedPanel.Panel1}
        split.Panel1.Controls.AddRange({RoomList, PropertyView, bar})
        split.Panel2.Controls.Add(DockContent)
        Controls.Add(split)
        split.SplitterDistance = 420

        AddHandler RoomList.SelectedIndexChanged, AddressOf ReportSelection
        AddHandler Manager.InformationPublished, Sub() ShowProperties()
        AddHandler ReopenButton.Click, Sub() ReopenPlan()
        AddHandler ReportButton.Click, Sub() WebPlugIn.Reports_Click(ReportButton, New WebPlugInLib.RkvDesktopBridge.ShowReportEventArgs With {.VersionID = CInt(ReportVersion.Value), .SecondaryID = CInt(ReportNorm.Value)})
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        CType(DockContent, Form).Show()
        RoomList.ClearSelected()
        ReportSelection(Me, EventArgs.Empty)
    End Sub

    ''' <summary>The plan: one object per room of the database.</summary>
    Private Sub OpenPlan()
        Dim graph As New GraphDocument
        For Each row As DataRow In DataSource.RunQuery("select RKV_ID from QRR_RAUM order by RKV_ID").Rows
            graph.GraphObjects.Add(New ISHGBase With {.RKVId = CStr(row(0))})
        Next
        XMLDoc.CurrentXMLDoc.GraphDoc = graph
        RoomList.DataSource = graph.GraphObjects
        RoomList.DisplayMember = "RKVId"
        RoomList.ClearSelected()
    End Sub

    ''' <summary>Opens the plan again: the panel and every registered provider are told.</summary>
    Public Sub ReopenPlan()
        OpenPlan()
        Panel.XMLDocChanged(XMLDoc.CurrentXMLDoc)
        For Each provider As IElementsDataProvider In Manager.ElementsDataProviders.Values
            provider.PublishAll(XMLDoc.CurrentXMLDoc)
        Next
    End Sub

    ''' <summary>Reports the room list's selection to the panel, as the plan view would.</summary>
    Private Sub ReportSelection(sender As Object, e As EventArgs)
        Dim selected = XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects
        selected.Clear()
        selected.AddRange(RoomList.SelectedItems)
        Panel.SelectedGraphElementsChanged(selected)
        ShowProperties()
    End Sub

    ''' <summary>The properties published for the room; none when nothing was published for it.</summary>
    Public Function Properties(rkvId As String) As Dictionary(Of String, PropertyValue)
        Dim published As Dictionary(Of Object, Object) = Nothing
        If Not Manager.Published.TryGetValue("GarlaRen.DRARALIODataCollector", published) OrElse Not published.ContainsKey(rkvId) Then Return New Dictionary(Of String, PropertyValue)
        Return CType(published(rkvId), Dictionary(Of String, PropertyValue))
    End Function

    ''' <summary>The properties published for the first selected room.</summary>
    Private Sub ShowProperties()
        PropertyView.Items.Clear()
        If RoomList.SelectedItem Is Nothing Then Return
        For Each p As PropertyValue In Properties(CType(RoomList.SelectedItem, ISHGBase).RKVId).Values
            PropertyView.Items.Add(New ListViewItem({p.DisplayName, CStr(p.Value)}))
        Next
    End Sub
End Class
