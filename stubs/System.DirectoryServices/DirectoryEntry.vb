' Stand-in for System.DirectoryServices' DirectoryEntry (Mono's cannot serve this page: it returns
' every value as a string and never asks for SSL). Hands the LDAP work to Novell.Directory.Ldap.

Namespace System.DirectoryServices

    Public Enum AuthenticationTypes
        ' As in .NET. The stand-in binds simply with the user name (a DN) and takes SSL from port 636.
        Encryption = 2
    End Enum

    Public Class DirectoryEntry
        Implements IDisposable

        Friend Host As String
        Friend Port As Integer
        Friend UserName As String
        Friend Password As String
        Private EntryDn As String
        Private EntryProperties As PropertyCollection

        ''' <summary>
        ''' "LDAP://host:port" is the domain root, "LDAP://host:port/dn" that entry. Nothing is sent to
        ''' the server before the entry is used, as with ADSI.
        ''' </summary>
        Public Sub New(ByVal Path As String, ByVal UserName As String, ByVal Password As String)

            Dim Server As String = Path.Substring(Len("LDAP://"))
            Dim Slash As Integer = Server.IndexOf("/"c)
            If Slash >= 0 Then
                EntryDn = Server.Substring(Slash + 1)
                Server = Server.Substring(0, Slash)
            End If

            Dim Colon As Integer = Server.LastIndexOf(":"c)
            If Colon >= 0 Then
                Host = Server.Substring(0, Colon)
                Port = CInt(Server.Substring(Colon + 1))
            Else
                Host = Server
                Port = 389
            End If

            Me.UserName = UserName
            Me.Password = Password

        End Sub

        Public Sub New(ByVal Path As String, ByVal UserName As String, ByVal Password As String, ByVal AuthenticationType As AuthenticationTypes)
            Me.New(Path, UserName, Password)
        End Sub

        Friend Sub New(ByVal Parent As DirectoryEntry, ByVal Dn As String)
            Host = Parent.Host
            Port = Parent.Port
            UserName = Parent.UserName
            Password = Parent.Password
            EntryDn = Dn
        End Sub

        Friend Function Connection() As Novell.Directory.Ldap.LdapConnection
            Return LdapServer.Open(Host, Port, UserName, Password)
        End Function

        ''' <summary>
        ''' The entry's DN; for the domain root, the first naming context of the server's RootDSE.
        ''' </summary>
        Friend ReadOnly Property Dn As String
            Get
                If EntryDn Is Nothing Then
                    Dim RootDse As Novell.Directory.Ldap.LdapEntry = Connection().Read("", New String() {"namingContexts"})
                    EntryDn = LdapServer.AdStyleDn(RootDse.getAttribute("namingContexts").StringValueArray(0))
                End If
                Return EntryDn
            End Get
        End Property

        ''' <summary>
        ''' All the entry's attributes, read once (ADSI's property cache).
        ''' </summary>
        Public ReadOnly Property Properties As PropertyCollection
            Get
                If EntryProperties Is Nothing Then
                    Dim Entry As Novell.Directory.Ldap.LdapEntry = Connection().Read(Dn)
                    Dim Loaded As New PropertyCollection
                    For Each Attribute As Novell.Directory.Ldap.LdapAttribute In Entry.getAttributeSet()
                        Loaded.Values(Attribute.Name) = New PropertyValueCollection(LdapServer.Values(Attribute, True))
                    Next
                    EntryProperties = Loaded
                End If
                Return EntryProperties
            End Get
        End Property

        ' The connection stays open in LdapServer for the next entry (see there why).
        Public Sub Dispose() Implements IDisposable.Dispose
            EntryProperties = Nothing
        End Sub

    End Class

    Public Class PropertyCollection

        Friend ReadOnly Values As New Dictionary(Of String, PropertyValueCollection)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' The named attribute's values, matched without regard to case; empty when it is absent.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal PropertyName As String) As PropertyValueCollection
            Get
                Dim Result As PropertyValueCollection = Nothing
                If Values.TryGetValue(PropertyName, Result) Then
                    Return Result
                End If
                Return New PropertyValueCollection(New List(Of Object))
            End Get
        End Property

    End Class

    Public Class PropertyValueCollection

        Friend ReadOnly Values As List(Of Object)

        Friend Sub New(ByVal Values As List(Of Object))
            Me.Values = Values
        End Sub

        ''' <summary>
        ''' Nothing when there is no value, the value when there is one, an Object() when there are more.
        ''' </summary>
        Public ReadOnly Property Value As Object
            Get
                Select Case Values.Count
                    Case 0
                        Return Nothing
                    Case 1
                        Return Values(0)
                    Case Else
                        Return Values.ToArray()
                End Select
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Object
            Get
                Return Values(Index)
            End Get
        End Property

    End Class

End Namespace
