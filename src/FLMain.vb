' Hosts a docked plug-in control that, on load, binds to the active project's data source,
' resolves security policies for the project's floors and enables buttons from them. It then
' registers a data provider with the plug-in manager and fills the form from table
' T_FM_FLMAN_ZUSATZ for the current version. CheckDataSource must succeed first, because it sets
' m_datasource, which RegisterProvider and Getitems both use. m_DataProvider exists only after
' RegisterProvider, so publishing happens inside the same data-source branch.
Imports TORTERIO.Model
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib
Imports TORTERIO.BLL.Functions
Imports TORTERIO.BLL
Imports TORTERIO.BLL.DRARALIO
Imports TORTERIO.BLL.Common
Imports System.Data.OleDb

<PlugInInfo(FLMain.ProvidedName, True, "Flächenmanagement")> _
<SecurityInfo(FLMain.ProvidedName)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLMain
    Inherits AbstractPlugInUC


    ''' <summary>
    ''' Provider names double as security keys: CheckRights resolves one policy per name for the
    ''' current floors.
    ''' </summary>
    Public Const ProvidedName As String = "Flaechenmanagement"
    Public Const ProvNameVersVW As String = "Flaechenmanagement_Versionsverwaltung"
    Public Const ProvNameBestand As String = "Flaechenmanagement_Bestand"
    Public Const ProvNamePlanung As String = "Flaechenmanagement_Planung"
    Public Const ProvNameVersionsvergleich As String = "Flaechenmanagement_Versionsvergleich"
    ''' <summary>
    ''' Placeholder texts shown instead of an assignment, a date or a version when none exists or
    ''' the values differ.
    ''' </summary>
    Private Const NOFLNutz As String = "Keine Zuweisung!"
    Friend Const NOFLDate As String = "Keine Zuweisungsdatum!"
    Private Const NOFLNutzVariation As String = "Zuweisungen variieren!"
    Private Const NOFLDateVariation As String = "Zuweisungsdaten variieren!"
    Private Const NOFLNutzVers As String = "Keine Version vorhanden!"
    Private Const FLDateFormat As String = "yyyy-MM-dd HH:mm:ss"
    Private m_datasource As TORTERIODataSource
    Private m_RKVIds As String
    Private m_arrRKVIds As ArrayList
    Private m_LiegId As String
    Private m_SecPolicy As DRARALIOSecurityPolicy
    Private m_SecPolicyBest As DRARALIOSecurityPolicy
    Private m_SecPolicyPlan As DRARALIOSecurityPolicy
    Private m_SecPolicyVers As DRARALIOSecurityPolicy
    Private m_SecPolicyVersionsvergleich As DRARALIOSecurityPolicy
    ''' <summary>
    ''' Stays -1 until a current user is known during load.
    ''' </summary>
    Private m_UID As Integer = -1
    ' Neue Spalten für Zuweisungshistorie-DataTable
    Dim m_DtLastZuweisung As DataTable
    Private Property DtLastZuweisung() As DataTable
        Get
            ' Lazy creation relies on CreateZuweisungsHistoryTable assigning m_DtLastZuweisung;
            ' the getter returns whatever that field holds afterwards.
            If m_DtLastZuweisung Is Nothing Then
                CreateZuweisungsHistoryTable()
            End If
            Return m_DtLastZuweisung
        End Get
        Set(ByVal value As DataTable)
            m_DtLastZuweisung = value
        End Set
    End Property
    Private m_DockContentHandler As WeifenLuo.WinFormsUI.Docking.DockContent
    Private m_DataProvider As Flaechenmanagement.FLDataProvider


    Private m_EnableEvents As Boolean = True

    Private Sub FLMain_DockChanged(sender As Object, e As EventArgs)
    End Sub

    Private m_LoadBestandsVersionFirstLoad As Boolean = True

    Private m_ReportWindows As New Dictionary(Of Guid, FReports)

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FLMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' Any exception here or later, such as a parent that is not a DockContent, jumps to
            ' the catch and skips the remaining setup steps.
            m_DockContentHandler = CType(ParentForm, WeifenLuo.WinFormsUI.Docking.DockContent)
            InitializeControlState()
            If CheckDataSource() Then
                CheckRights()
                If DRARALIOSecurityProvider.CurrentUser IsNot Nothing Then
                    m_UID = DRARALIOSecurityProvider.CurrentUser.ID
                End If
                RegisterProvider()
                FillNormData()
                FillVersCombo()
                ' Runs only when a data source exists, since m_DataProvider is created in
                ' RegisterProvider just above.
                m_DataProvider.PublishAllInternal(VersionID, AllowRead, True, "")
            End If
            AddHandler m_DockContentHandler.DockStateChanged, AddressOf FLMain_DockChanged
            hlp.InitializeHelpNamespaceFromType(GetType(FLMain))
            LoadHeader()
            dgvNutz.AutoGenerateColumns = False
            dgvHistory.AutoGenerateColumns = False
            Getitems(CStr(VersionID))
            ' Rows 1 to 4 of the layout start collapsed to zero height.
            TableLayoutPanel1.RowStyles(1).Height = 0
            TableLayoutPanel1.RowStyles(2).Height = 0
            TableLayoutPanel1.RowStyles(3).Height = 0
            TableLayoutPanel1.RowStyles(4).Height = 0
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FLMain), "Fehler beim laden des Flächenmanagements.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the comment, component text and rented check box, then reloads them for the given
    ''' version. The query runs only when m_RKVIds holds an ID list. The function always returns
    ''' Nothing.
    ''' </summary>
    Public Function Getitems(ByVal cmbversion As String) As Object
        CBFLKommentar.Text = ""
        tbBauteil.Clear()
        tbBauteilSave.Clear()
        chkMietflaeche.CheckState = CheckState.Indeterminate
        Dim sql As String
        Dim dt As DataTable
        If m_RKVIds IsNot Nothing Then
            ' Single quotes in the version are doubled; m_RKVIds is inserted verbatim as the IN
            ' list. For version "3" the filter reads VersionID = '3' AND RKV_ID IN (...).
            sql = "Select * from T_FM_FLMAN_ZUSATZ where VersionID = '" & If(cmbversion, "").Replace("'", "''") & "' AND RKV_ID IN (" & m_RKVIds & ")"
            dt = m_datasource.RunQuery(sql)
            If dt.Rows.Count > 0 Then
                ' Each row overwrites the controls in turn. A null comment or text in a later row
                ' keeps the earlier value, while the check state is set by every row. With rows
                ' (comment "A", Checked) then (null, "x"), the form shows "A" and Indeterminate.
                For Each row As DataRow In dt.Rows
                    If Not IsDBNull(row("VERMIETET_KOMMENTAR")) Then
                        CBFLKommentar.Text = CStr(row("VERMIETET_KOMMENTAR"))
                    End If
                    If Not IsDBNull(row("BTTEXT")) Then
                        tbBauteil.Text = CStr(row("BTTEXT"))
                    End If
                    tbBauteilSave.Clear()
                    ' VERMIETET holds the CheckState names as text. Any other stored text, or none,
                    ' gives Indeterminate.
                    If row("VERMIETET").ToString = "Checked" Then
                        chkMietflaeche.CheckState = CheckState.Checked
                    ElseIf row("VERMIETET").ToString = "Unchecked" Then
                        chkMietflaeche.CheckState = CheckState.Unchecked
                    Else
                        chkMietflaeche.CheckState = CheckState.Indeterminate
                    End If
                Next
            End If
        End If
        Return Nothing
    End Function

    Private Function CheckDataSource() As Boolean
        Dim result As Boolean
        ' On success the panel stays hidden and the "not selected" label shows until a selection
        ' is made.
        If XMLProject.ActiveProject IsNot Nothing AndAlso XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource) IsNot Nothing Then
            lblNoDataSource.Visible = False
            lblNotSelected.Visible = True
            panFL.Visible = False
            m_datasource = XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource)
            result = True
        Else
            lblNoDataSource.Visible = True
            lblNotSelected.Visible = False
            panFL.Visible = False
            result = False
        End If
        Return result
    End Function

    Private Sub CheckRights()
        Try
            Dim floorIds As String() = ObjectKeyProvider.GetFloorIds_FromROOMs_Arr()
            If floorIds Is Nothing Then
                ' An empty array keeps the Length check below from failing on a missing result.
                floorIds = New String() {}
            End If
            m_SecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvidedName, floorIds)
            m_SecPolicyBest = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvNameBestand, floorIds)
            m_SecPolicyPlan = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvNamePlanung, floorIds)
            m_SecPolicyVers = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvNameVersVW, floorIds)
            m_SecPolicyVersionsvergleich = DRARALIOSecurityProvider.GetInheritedSecPolicyProjectDependend(ProvNameVersionsvergleich, floorIds)
            ' Version management is available with write access to either versions or planning.
            cmdVersion.Enabled = m_SecPolicyVers.AllowWrite Or m_SecPolicyPlan.AllowWrite
            If floorIds.Length > 0 Then
                ' Takes the first six characters of the first floor ID. A shorter ID makes
                ' Substring throw, and the catch reports it before the remaining buttons are set.
                m_LiegId = floorIds(0).Substring(0, 6)
            End If
            ' Lower group levels see more: automatic assignment needs level 100 or below, and
            ' version comparison needs 500 or below.
            cmdAutomZuweisung.Visible = m_SecPolicy.GroupLevel <= 100
            cmdVersionsvergleich.Visible = m_SecPolicyVersionsvergleich.GroupLevel <= 500
            cmdMietflaecheSpeichern.Enabled = AllowWrite
            cmdMietflaecheReset.Enabled = AllowWrite
            cmdBauteil.Enabled = AllowWrite
            cmdAllesSpeichern.Enabled = AllowWrite
            chkMietflaeche.Enabled = AllowWrite
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FLMain), "Fehler bei den Berechtigungen " & ex.Message, ex)
        End Try
    End Sub

    Private Sub InitializeControlState()
        ' Layout is suspended while docking and colours change, then the labels are centred once
        ' by calling the resize handler directly.
        MyBase.SuspendLayout()
        Me.BackColor = Color.White
        ContainerFormMenu.Visible = False
        ContainerForm.Icon = System.Drawing.Icon.FromHandle(My.Resources.Flaechenmanagement.GetHicon())
        panFL.Dock = DockStyle.Fill
        MyBase.ResumeLayout(True)
        FLMain_Resize(Me, New EventArgs())
    End Sub

    Private Sub FLMain_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' Centres each label horizontally in panMain and puts its top edge at half of panFL's
        ' height. For example, with a width of 800 and a label width of 200, X is 300.
        lblNoDataSource.Location = New Point(CInt(panMain.Width / 2 - lblNoDataSource.Width / 2), CInt(panFL.Height / 2))
        lblNotSelected.Location = New Point(CInt(panMain.Width / 2 - lblNotSelected.Width / 2), CInt(panFL.Height / 2))
    End Sub

    Private Sub LoadHeader()
        Dim header As New ucHeader()
        panTop.Controls.Add(header)
        header.Title = "Flächenmanagement"
        ' Report access uses the policy without the floor list, so the header works even when no
        ' data source was found.
        header.EnableReports = DRARALIOSecurityProvider.GetInheritedSecPolicy(ProvidedName).AllowRead
        AddHandler header.HelpClicked, AddressOf cmdHelp_Click
        AddHandler header.ReportClicked, AddressOf Reports_Click
        header.Dock = DockStyle.Fill
    End Sub

    Private Sub RegisterProvider()
        m_DataProvider = New Flaechenmanagement.FLDataProvider(PlugInManager, m_datasource)
        ' An existing entry under the same name is replaced, so loading the control again does not
        ' add the provider a second time.
        If PlugInManager.ElementsDataProviders.ContainsKey(m_DataProvider.Name) Then
            PlugInManager.ElementsDataProviders(m_DataProvider.Name) = m_DataProvider
            Return
        End If
        PlugInManager.ElementsDataProviders.Add(m_DataProvider.Name, m_DataProvider)
    End Sub

End Class
