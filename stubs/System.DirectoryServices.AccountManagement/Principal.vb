' Stand-in for System.DirectoryServices.AccountManagement's principals and PrincipalSearcher (Mono has
' no AccountManagement). Built on the System.DirectoryServices stand-in.

Namespace System.DirectoryServices.AccountManagement

    Public Class Principal
        Implements IDisposable

        Friend Entry As DirectoryEntry

        Public ReadOnly Property Context As PrincipalContext
        Public ReadOnly Property Name As String
        Public ReadOnly Property Sid As System.Security.Principal.SecurityIdentifier
        Public ReadOnly Property DistinguishedName As String
        Public ReadOnly Property StructuralObjectClass As String

        Friend Sub New(ByVal Context As PrincipalContext)
            Me.Context = Context
        End Sub

        Friend Sub New(ByVal Context As PrincipalContext, ByVal Entry As DirectoryEntry)
            Me.Context = Context
            Me.Entry = Entry
            Name = Entry.Properties("name").Value
            DistinguishedName = Entry.Dn
            Dim SidBytes As Byte() = Entry.Properties("objectSid").Value
            If SidBytes IsNot Nothing Then
                Sid = New System.Security.Principal.SecurityIdentifier(SidBytes, 0)
            End If
            ' AD lists objectClass from top down to the structural class; the sample data keeps
            ' that order.
            Dim Classes As List(Of Object) = Entry.Properties("objectClass").Values
            StructuralObjectClass = Classes(Classes.Count - 1)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Entry IsNot Nothing Then
                Entry.Dispose()
            End If
        End Sub

        ''' <summary>
        ''' A user, group or other principal for the entry at the DN; Nothing when there is none.
        ''' </summary>
        Friend Shared Function FromDn(ByVal Context As PrincipalContext, ByVal Dn As String) As Principal

            Dim Entry As DirectoryEntry = Context.Entry(Dn)
            Dim Classes As List(Of Object)
            Try
                Classes = Entry.Properties("objectClass").Values
            Catch ex As Novell.Directory.Ldap.LdapException When ex.ResultCode = Novell.Directory.Ldap.LdapException.NO_SUCH_OBJECT
                Return Nothing
            End Try

            If Classes.Contains("group") Then
                Return New GroupPrincipal(Context, Entry)
            ElseIf Classes.Contains("user") Then
                Return New UserPrincipal(Context, Entry)
            Else
                Return New Principal(Context, Entry)
            End If

        End Function

    End Class

    Public Class GroupPrincipal
        Inherits Principal

        Friend Sub New(ByVal Context As PrincipalContext, ByVal Entry As DirectoryEntry)
            MyBase.New(Context, Entry)
        End Sub

        ''' <summary>
        ''' The group whose SID is the given string (the page passes a SID); Nothing when there is none.
        ''' </summary>
        Public Shared Function FindByIdentity(ByVal Context As PrincipalContext, ByVal IdentityValue As String) As GroupPrincipal

            Dim IdentitySid As New System.Security.Principal.SecurityIdentifier(IdentityValue)
            Dim SidBytes(IdentitySid.BinaryLength - 1) As Byte
            IdentitySid.GetBinaryForm(SidBytes, 0)

            Dim Searcher As New DirectorySearcher(Context.Root)
            Searcher.Filter = "(&(objectCategory=group)(objectSid=" & String.Concat(SidBytes.Select(Function(b) "\" & b.ToString("x2"))) & "))"
            Dim Results As SearchResultCollection = Searcher.FindAll()
            Searcher.Dispose()

            If Results.Count = 0 Then
                Return Nothing
            End If
            Return New GroupPrincipal(Context, Results(0).GetDirectoryEntry())

        End Function

        ''' <summary>
        ''' The direct members only, each a GroupPrincipal, UserPrincipal or Principal.
        ''' </summary>
        Public Function GetMembers() As List(Of Principal)

            Dim Members As New List(Of Principal)
            For Each MemberDn As String In Entry.Properties("member").Values
                Dim Member As Principal = FromDn(Context, MemberDn)
                If Member IsNot Nothing Then
                    Members.Add(Member)
                End If
            Next
            Return Members

        End Function

    End Class

    Public Class UserPrincipal
        Inherits Principal

        ' userAccountControl flags.
        Private Const PasswdCantChange As Integer = &H40
        Private Const DontExpirePassword As Integer = &H10000

        ''' <summary>
        ''' An empty user, to be filled in as the query of a PrincipalSearcher.
        ''' </summary>
        Public Sub New(ByVal Context As PrincipalContext)
            MyBase.New(Context)
        End Sub

        Friend Sub New(ByVal Context As PrincipalContext, ByVal Entry As DirectoryEntry)
            MyBase.New(Context, Entry)
            SamAccountName = Entry.Properties("sAMAccountName").Value
        End Sub

        Public Property SamAccountName As String

        Public ReadOnly Property DisplayName As String
            Get
                If Entry.Properties("displayName").Value IsNot Nothing Then
                    Return Entry.Properties("displayName").Value
                End If
                Return Name
            End Get
        End Property

        Public ReadOnly Property GivenName As String
            Get
                Return Entry.Properties("givenName").Value
            End Get
        End Property

        Public ReadOnly Property Surname As String
            Get
                Return Entry.Properties("sn").Value
            End Get
        End Property

        Public ReadOnly Property EmailAddress As String
            Get
                Return Entry.Properties("mail").Value
            End Get
        End Property

        Public ReadOnly Property UserPrincipalName As String
            Get
                Return Entry.Properties("userPrincipalName").Value
            End Get
        End Property

        ' AD keeps "user cannot change password" in the entry's security descriptor (deny ACEs on
        ' Change Password), not in userAccountControl. The stand-in directory has no security
        ' descriptors, so it reads the PASSWD_CANT_CHANGE flag (0x40) that the sample data sets.
        Public ReadOnly Property UserCannotChangePassword As Boolean
            Get
                Return (CInt(Entry.Properties("userAccountControl").Value) And PasswdCantChange) <> 0
            End Get
        End Property

        Public ReadOnly Property PasswordNeverExpires As Boolean
            Get
                Return (CInt(Entry.Properties("userAccountControl").Value) And DontExpirePassword) <> 0
            End Get
        End Property

        ''' <summary>
        ''' pwdLastSet (a FILETIME) in UTC; Nothing when it is 0 (never set) or absent.
        ''' </summary>
        Public ReadOnly Property LastPasswordSet As Nullable(Of DateTime)
            Get
                Dim PwdLastSet As LargeInteger = Entry.Properties("pwdLastSet").Value
                If PwdLastSet Is Nothing OrElse PwdLastSet.ToInt64() = 0 Then
                    Return Nothing
                End If
                Return DateTime.FromFileTimeUtc(PwdLastSet.ToInt64())
            End Get
        End Property

        Public Function GetUnderlyingObject() As Object
            Return Entry
        End Function

        ''' <summary>
        ''' The user at the DN; Nothing when there is none or it is no user.
        ''' </summary>
        Public Shared Function FindByIdentity(ByVal Context As PrincipalContext, ByVal IdentityType As IdentityType, ByVal IdentityValue As String) As UserPrincipal
            Return TryCast(FromDn(Context, IdentityValue), UserPrincipal)
        End Function

    End Class

    Public Class PrincipalSearcher
        Implements IDisposable

        Public Property QueryFilter As Principal

        ''' <summary>
        ''' The users whose sAMAccountName matches the query's, with AD's filter for UserPrincipal
        ''' (objectCategory user: managed service accounts are not found).
        ''' </summary>
        Public Function FindAll() As List(Of Principal)

            Dim Query As UserPrincipal = QueryFilter
            Dim Searcher As New DirectorySearcher(Query.Context.Root)
            Searcher.Filter = "(&(objectCategory=user)(objectClass=user)(sAMAccountName=" & FilterValue(Query.SamAccountName) & "))"

            Dim Users As New List(Of Principal)
            For Each Result As SearchResult In Searcher.FindAll()
                Users.Add(New UserPrincipal(Query.Context, Result.GetDirectoryEntry()))
            Next
            Searcher.Dispose()
            Return Users

        End Function

        ''' <summary>
        ''' Escapes a value for an LDAP filter; an asterisk stays a wildcard, as in a query by example.
        ''' </summary>
        Private Shared Function FilterValue(ByVal Value As String) As String
            Return Value.Replace("\", "\5c").Replace("(", "\28").Replace(")", "\29").Replace(ChrW(0), "\00")
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
