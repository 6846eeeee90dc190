' Stand-in for System.DirectoryServices.AccountManagement's PrincipalContext (Mono has no
' AccountManagement). Built on the System.DirectoryServices stand-in.

Namespace System.DirectoryServices.AccountManagement

    Public Enum ContextType
        Domain = 1
    End Enum

    <Flags>
    Public Enum ContextOptions
        Negotiate = 1
        SecureSocketLayer = 4
    End Enum

    Public Enum IdentityType
        DistinguishedName = 3
    End Enum

    Public Class PrincipalContext
        Implements IDisposable

        Friend ReadOnly Root As DirectoryEntry

        ''' <summary>
        ''' Name is "host:port" of a domain controller. The stand-in binds simply with UserName (a DN)
        ''' on first use, over SSL when the port is 636; it searches the whole domain (Container is
        ''' not read: the page passes Nothing).
        ''' </summary>
        Public Sub New(ByVal ContextType As ContextType, ByVal Name As String, ByVal Container As String, ByVal Options As ContextOptions, ByVal UserName As String, ByVal Password As String)
            Root = New DirectoryEntry("LDAP://" & Name, UserName, Password)
        End Sub

        Friend Function Entry(ByVal Dn As String) As DirectoryEntry
            Return New DirectoryEntry(Root, Dn)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Root.Dispose()
        End Sub

    End Class

End Namespace
