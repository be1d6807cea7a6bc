' Stand-in for the host program's project and plan structure (TORTERIO.XMLStructure), which can't be had here.
Imports TORTERIO.TORTERIOCollections

Namespace TORTERIO.XMLStructure

    ''' <summary>The open project: its data sources by name.</summary>
    Public Class XMLProject
        Public Shared Property ActiveProject As XMLProject
        Public ReadOnly DataSources As New Dictionary(Of String, TORTERIODataSource)

        Public Function GetDataSource(name As String) As TORTERIODataSource
            Dim ds As TORTERIODataSource = Nothing
            DataSources.TryGetValue(name, ds)
            Return ds
        End Function
    End Class

    Public Interface IElementsDataProvider
        ReadOnly Property Name As String
        ReadOnly Property ProvidedName As String
        ReadOnly Property ProvidedName2 As String
        ReadOnly Property ProvidedName3 As String
        Function PublishAll(Doc As XMLDocument.XMLDoc) As Integer
        Function PublishData(Doc As XMLDocument.XMLDoc) As Integer
        Function QueryData(Doc As XMLDocument.XMLDoc) As Object
        ReadOnly Property SupportsPublishDataByData As Boolean
        ReadOnly Property SupportsPublishDataByDoc As Boolean
        ReadOnly Property SupportsPulishAll As Boolean
        ReadOnly Property SupportsQuery As Boolean
    End Interface

End Namespace

Namespace TORTERIO.XMLStructure.XMLDocument

    ''' <summary>The open plan document.</summary>
    Public Class XMLDoc
        Public Shared Property CurrentXMLDoc As New XMLDoc
        Public Property GraphDoc As GraphDocument
    End Class

    ''' <summary>The plan's drawing: its objects and the current selection.</summary>
    Public Class GraphDocument
        Public ReadOnly GraphObjects As New ArrayList
        Public ReadOnly SelectedObjects As New TORTERIOHashArrayList
    End Class

End Namespace

Namespace TORTERIO.TORTERIOCollections
    Public Class TORTERIOHashArrayList
        Inherits ArrayList
    End Class
End Namespace

Namespace TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
    ''' <summary>A drawn object of the plan, keyed by its RKV id.</summary>
    Public Class ISHGBase
        Public Property RKVId As String = ""
    End Class
End Namespace
