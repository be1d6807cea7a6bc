' Stand-in for the host program's shared parts (logging, theming, help, session, grid, plan keys),
' which can't be had here.
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

Namespace TORTERIO

    Public Class LogHandler
        ''' <summary>Logs the error to the standard error and shows its message.</summary>
        Public Shared Sub ShowError(source As Type, message As String, ex As Exception)
            Console.Error.WriteLine(message & " " & ex?.ToString())
            MsgBox(message & vbNewLine & If(ex Is Nothing, "", ex.Message), MsgBoxStyle.Critical, source.Name)
        End Sub
    End Class

    Public Class TORTERIO_DataGridView
        Inherits DataGridView
    End Class

End Namespace

Namespace TORTERIO.TORTERIO_Theming
    Public Class Theming
        Public Shared ReadOnly Property CurrentTheme As New Theme
    End Class

    Public Class Theme
        Public ReadOnly Property AccentColor As Color = Color.SteelBlue
        Public ReadOnly Property TextColor As Color = Color.Black
        Public ReadOnly Property InfoColor As Color = Color.LightYellow
    End Class
End Namespace

Namespace TORTERIO.BLL

    Public Class TORTERIOHelpProvider
        Inherits HelpProvider
        Public Sub InitializeHelpNamespaceFromType(type As Type)
            HelpNamespace = type.Name & ".chm"
        End Sub
    End Class

End Namespace

Namespace TORTERIO.BLL.Common

    Public Class SessionService
        Public Shared ReadOnly Values As New Dictionary(Of String, Object)
        Public Shared Sub [Set](area As String, key As String, value As Object)
            Values(area & "." & key) = value
        End Sub
    End Class

    ''' <summary>
    ''' Keys of the current plan's rooms. An RKV id looks like A12345-000-100-001: the property is
    ''' its first 6 characters, the floor its first 14, a room id is longer than 14.
    ''' </summary>
    Public Class ObjectKeyProvider
        Public Enum GewerkIds
            RoomEbene
        End Enum

        ''' <summary>The room objects among the given ones.</summary>
        Private Shared Function RoomObjects(objects As IEnumerable) As List(Of ISHGBase)
            If objects Is Nothing Then Return New List(Of ISHGBase)
            Return objects.Cast(Of ISHGBase).Where(Function(o) o.RKVId IsNot Nothing AndAlso o.RKVId.Length > 14).ToList()
        End Function

        ''' <summary>The RKV ids of the plan's rooms.</summary>
        Friend Shared Function PlanRooms(doc As XMLDoc) As List(Of String)
            If doc Is Nothing Then doc = XMLDoc.CurrentXMLDoc
            Return RoomObjects(doc.GraphDoc?.GraphObjects).Select(Function(o) o.RKVId).ToList()
        End Function

        Friend Shared Function SQLIn(ids As IEnumerable(Of String)) As String
            Return String.Join(",", ids.Select(Function(id) "'" & id.Replace("'", "''") & "'"))
        End Function

        Public Shared Function GetFloorIds_FromROOMs_Arr(Optional doc As XMLDoc = Nothing) As String()
            Return PlanRooms(doc).Select(Function(id) id.Substring(0, 14)).Distinct().ToArray()
        End Function

        Public Shared Function GetFloorIds_FromROOMs_SQLIn() As String
            Return SQLIn(GetFloorIds_FromROOMs_Arr())
        End Function

        Public Shared Function GetLiegIds_FromROOMs_Arr() As String()
            Return PlanRooms(Nothing).Select(Function(id) id.Substring(0, 6)).Distinct().ToArray()
        End Function

        Public Shared Function GetFromSelectionByGewerkId(gewerk As GewerkIds) As ArrayList
            Return New ArrayList(RoomObjects(XMLDoc.CurrentXMLDoc.GraphDoc?.SelectedObjects))
        End Function

        ''' <summary>The selected rooms as a quoted list; the host's property filter is not applied here.</summary>
        Public Shared Function GetRKVIds_FromCurrentSel_SQLIn(filter As String) As String
            Return SQLIn(GetFromSelectionByGewerkId(GewerkIds.RoomEbene).Cast(Of ISHGBase).Select(Function(o) o.RKVId))
        End Function
    End Class

End Namespace
