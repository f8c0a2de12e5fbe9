Namespace SystemSecurity

  ''' <summary>
  ''' Provides methods for monitoring security.
  ''' </summary>
  ''' <history>
  ''' 06/12/03, 2.0.1020, from 1.0.1020.
  ''' </history>
  Public NotInheritable Class Role

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the administrator principal permission.
    ''' </summary>
    Public Shared ReadOnly Property AdministratorsPrincipalPermission() As System.Security.Permissions.PrincipalPermission
      Get
        ' Makes the app domain hand out Windows principals, so role checks test the Windows
        ' account's groups. The getter changes this app-domain-wide setting on every read.
        System.AppDomain.CurrentDomain.SetPrincipalPolicy(System.Security.Principal.PrincipalPolicy.WindowsPrincipal)
        ' A null name with authenticated set to True matches any authenticated user in the local
        ' Administrators group. Calling Demand on the result throws SecurityException for anyone
        ' else.
        Dim result As New System.Security.Permissions.PrincipalPermission(Nothing, "BUILTIN\Administrators", True)
        Return result
      End Get
    End Property

    ''' <summary>
    ''' Returns the current principal identity name.
    ''' </summary>
    Public Shared ReadOnly Property CurrentPrincipalIdentityName() As String
      Get
        System.AppDomain.CurrentDomain.SetPrincipalPolicy(System.Security.Principal.PrincipalPolicy.WindowsPrincipal)
        ' Under that policy the name is the Windows account name, in domain-backslash-user form.
        Return System.Threading.Thread.CurrentPrincipal.Identity.Name
      End Get
    End Property

  End Class

End Namespace
