' Stand-in for System.DirectoryServices' DirectorySearcher and its results (Mono's cannot serve this
' page: it returns every value as a string and never asks for SSL). Hands the LDAP work to
' Novell.Directory.Ldap.

Namespace System.DirectoryServices

    Public Enum SearchScope
        Subtree = 2
    End Enum

    Public Class DirectorySearcher
        Implements IDisposable

        Private ReadOnly SearchRoot As DirectoryEntry

        Public Sub New(ByVal SearchRoot As DirectoryEntry)
            Me.SearchRoot = SearchRoot
        End Sub

        Public Property Filter As String = "(objectClass=*)"
        Public Property SearchScope As SearchScope = SearchScope.Subtree
        Public ReadOnly Property PropertiesToLoad As New Collections.Specialized.StringCollection

        ' AD pages results past its 1000-entry limit; the stand-in directory has no size limit for
        ' the reader (slapd.conf), so the search is sent in one piece.
        Public Property PageSize As Integer

        ''' <summary>
        ''' All matching entries, with the attributes in PropertiesToLoad (all when it is empty).
        ''' </summary>
        Public Function FindAll() As SearchResultCollection

            Dim Constraints As New Novell.Directory.Ldap.LdapSearchConstraints
            Constraints.MaxResults = 0

            Dim Attributes As String() = Nothing
            If PropertiesToLoad.Count > 0 Then
                Attributes = New String(PropertiesToLoad.Count - 1) {}
                PropertiesToLoad.CopyTo(Attributes, 0)
            End If

            Dim Results As New SearchResultCollection
            Dim Found As Novell.Directory.Ldap.LdapSearchResults = SearchRoot.Connection().Search(SearchRoot.Dn, SearchScope, Filter, Attributes, False, Constraints)
            While Found.hasMore()
                Results.Results.Add(New SearchResult(SearchRoot, Found.next()))
            End While
            Return Results

        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class SearchResultCollection
        Implements IEnumerable, IDisposable

        Friend ReadOnly Results As New List(Of SearchResult)

        Public ReadOnly Property Count As Integer
            Get
                Return Results.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As SearchResult
            Get
                Return Results(Index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Results.GetEnumerator()
        End Function

        ' The results hold no server resource: the connection stays open in LdapServer.
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class SearchResult

        Private ReadOnly SearchRoot As DirectoryEntry
        Private ReadOnly Dn As String

        Friend Sub New(ByVal SearchRoot As DirectoryEntry, ByVal Entry As Novell.Directory.Ldap.LdapEntry)
            Me.SearchRoot = SearchRoot
            Dn = LdapServer.AdStyleDn(Entry.DN)
            For Each Attribute As Novell.Directory.Ldap.LdapAttribute In Entry.getAttributeSet()
                Properties.Values(LCase(Attribute.Name)) = New ResultPropertyValueCollection(LdapServer.Values(Attribute, False))
            Next
        End Sub

        Public ReadOnly Property Properties As New ResultPropertyCollection

        ''' <summary>
        ''' A new entry for the result, on the same server and account; it reads the entry afresh.
        ''' </summary>
        Public Function GetDirectoryEntry() As DirectoryEntry
            Return New DirectoryEntry(SearchRoot, Dn)
        End Function

    End Class

    Public Class ResultPropertyCollection

        Friend ReadOnly Values As New Dictionary(Of String, ResultPropertyValueCollection)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' The names of the attributes returned, in lower case.
        ''' </summary>
        Public ReadOnly Property PropertyNames As ICollection
            Get
                Return Values.Keys
            End Get
        End Property

        ''' <summary>
        ''' The named attribute's values, matched without regard to case; empty when it is absent.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Name As String) As ResultPropertyValueCollection
            Get
                Dim Result As ResultPropertyValueCollection = Nothing
                If Values.TryGetValue(Name, Result) Then
                    Return Result
                End If
                Return New ResultPropertyValueCollection(New List(Of Object))
            End Get
        End Property

    End Class

    Public Class ResultPropertyValueCollection

        Private ReadOnly Values As List(Of Object)

        Friend Sub New(ByVal Values As List(Of Object))
            Me.Values = Values
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Object
            Get
                Return Values(Index)
            End Get
        End Property

    End Class

End Namespace
