' Stand-in for the host program's security service: the current user and his rights. Every right is granted
' unless read is withdrawn for a name through DeniedRead.
Namespace LROOESecure
    Public Class LROOEUser
        Public Property ID As Integer
        Public Property Name As String
    End Class

    Public Class LROOESecurityPolicy
        Public Property Name As String
        Public Property AllowRead As Boolean
    End Class

    Public Class LROOESecurityProvider
        Public Shared Property CurrentUser As New LROOEUser With {.ID = 1, .Name = Environment.UserName}
        ''' <summary>The names whose read right the current user lacks.</summary>
        Public Shared ReadOnly Property DeniedRead As New HashSet(Of String)

        Public Shared Function GetInheritedSecPolicy(name As String) As LROOESecurityPolicy
            Return New LROOESecurityPolicy With {.Name = name, .AllowRead = Not DeniedRead.Contains(name)}
        End Function

        Public Shared Function GetInheritedSecPolicyProjectDependend(name As String, rkvid As String) As LROOESecurityPolicy
            Return GetInheritedSecPolicy(name)
        End Function
    End Class
End Namespace
