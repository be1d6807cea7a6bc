' Stand-in for the host program's plug-in framework (TORTERIO.PlugInLib), which can't be had here.
Imports TORTERIO.XMLStructure
Imports TORTERIO.TORTERIOCollections

Namespace TORTERIO.PlugInLib

    <AttributeUsage(AttributeTargets.Class)>
    Public Class PlugInInfoAttribute
        Inherits Attribute
        Public Sub New(name As String, visible As Boolean, caption As String, Optional web As Boolean = False, Optional group As String = "", Optional dockable As Boolean = True)
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class SecurityInfoAttribute
        Inherits Attribute
        Public Sub New(name As String)
        End Sub
        Public Sub New(inherited As Boolean, name As String)
        End Sub
    End Class

    ''' <summary>A plug-in panel; the host sets the manager and the form it is docked in.</summary>
    Public Class AbstractPlugInUC
        Inherits UserControl
        Public Property PlugInManager As PlugInManager
        Public Property ContainerForm As Form
        Public Property ContainerFormMenu As Control
        Public Overridable Sub XMLDocChanged(CurrXMLDoc As XMLDocument.XMLDoc)
        End Sub
        Public Overridable Sub SelectedGraphElementsChanged(Elements As TORTERIOHashArrayList)
        End Sub
    End Class

    Public Class PropertyValue
        Public ReadOnly Name As String, Value As Object, DisplayName As String
        Public Sub New(name As String, value As Object, displayName As String, category As String, description As String, typeName As String)
            Me.Name = name : Me.Value = value : Me.DisplayName = displayName
        End Sub
    End Class

    ''' <summary>Keeps what plug-ins publish: per target and key the last data; a Nothing key is a notice.</summary>
    Public Class PlugInManager
        Public Shared Property ReportsPath As String
        Public Shared Property AppDataPath As String
        Public ReadOnly ElementsDataProviders As New Dictionary(Of String, IElementsDataProvider)
        Public ReadOnly Published As New Dictionary(Of String, Dictionary(Of Object, Object))
        Public ReadOnly Notices As New List(Of String)
        Public ReadOnly HelpRequests As New List(Of String)
        Public Event InformationPublished As EventHandler

        Public Sub PublishInformation(target As String, source As String, key As Object, data As Object)
            If key Is Nothing Then
                Notices.Add(target & ":" & source)
            Else
                If Not Published.ContainsKey(target) Then Published(target) = New Dictionary(Of Object, Object)
                If data Is Nothing Then Published(target).Remove(key) Else Published(target)(key) = data
            End If
            RaiseEvent InformationPublished(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The host redraws its plan view; the stand-in has none.</summary>
        Public Sub RefreshDWFView()
        End Sub

        Public Sub ShowHelp(control As Control, url As String)
            HelpRequests.Add(url)
        End Sub
    End Class

    ''' <summary>The host's panel header: a title with Help and Reports buttons.</summary>
    Public Class ucHeader
        Inherits UserControl
        Private ReadOnly m_Title As New Label With {.Dock = DockStyle.Fill, .Font = New Font("Arial", 12.0!, FontStyle.Bold)}
        Public ReadOnly HelpButton As New Button With {.Text = "Hilfe", .Dock = DockStyle.Right, .Width = 60}
        Public ReadOnly ReportsButton As New Button With {.Text = "Berichte", .Dock = DockStyle.Right, .Width = 70}
        Public Event HelpClicked As EventHandler
        Public Event ReportClicked As EventHandler

        Public Sub New()
            Controls.AddRange({m_Title, ReportsButton, HelpButton})
            AddHandler HelpButton.Click, Sub(s, e) RaiseEvent HelpClicked(Me, e)
            AddHandler ReportsButton.Click, Sub(s, e) RaiseEvent ReportClicked(Me, e)
        End Sub

        Public Property Title As String
            Get
                Return m_Title.Text
            End Get
            Set(value As String)
                m_Title.Text = value
            End Set
        End Property

        Public Property EnableReports As Boolean
            Get
                Return ReportsButton.Enabled
            End Get
            Set(value As Boolean)
                ReportsButton.Enabled = value
            End Set
        End Property
    End Class

End Namespace
