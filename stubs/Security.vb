' Stand-in for the host program's sign-in and rights library (DRARALIOSecure), which can't be had
' here: the user and the rights are those the host sets.
Namespace DRARALIOSecure

    Public Class DRARALIOUser
        Public Property ID As Integer
        Public Property Name As String
    End Class

    Public Class DRARALIOSecurityPolicy
        Public Property AllowRead As Boolean
        Public Property AllowWrite As Boolean
        Public Property GroupLevel As Integer = Integer.MaxValue
    End Class

    Public Class DRARALIOSecurityProvider
        Public Shared Property CurrentUser As DRARALIOUser
        ''' <summary>Policies by provided name; a name the host has not set gets no rights.</summary>
        Public Shared ReadOnly Policies As New Dictionary(Of String, DRARALIOSecurityPolicy)

        Public Shared Function GetInheritedSecPolicy(name As String) As DRARALIOSecurityPolicy
            Dim policy As DRARALIOSecurityPolicy = Nothing
            Return If(Policies.TryGetValue(name, policy), policy, New DRARALIOSecurityPolicy)
        End Function

        Public Shared Function GetInheritedSecPolicyProjectDependend(name As String, floorIds As String()) As DRARALIOSecurityPolicy
            Return GetInheritedSecPolicy(name)
        End Function

        Public Shared Function GetInheritedSecPolicyProjectDependend(name As String, floorId As String) As DRARALIOSecurityPolicy
            Return GetInheritedSecPolicy(name)
        End Function
    End Class

End Namespace
