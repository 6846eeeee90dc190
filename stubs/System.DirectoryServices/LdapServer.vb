' Stand-in for the LDAP plumbing inside System.DirectoryServices (Mono's cannot serve this page: it
' returns every value as a string and never asks for SSL). Hands the LDAP work to Novell.Directory.Ldap.
'
' Connections: Novell's LdapConnection.Disconnect() closes the SslStream while the connection's
' reader thread is still reading it; the reader then dies of an ObjectDisposedException it does not
' catch, and that kills the whole process (the web server). So the stand-in never calls Disconnect.
' It keeps one bound connection per server and account, shared by every DirectoryEntry and
' DirectorySearcher (no TLS handshake per property read), and closes a connection only by sending
' an LDAP Unbind: the server then closes the socket, and Novell's reader thread, seeing the end of
' the stream (an IOException, which it catches), shuts the connection down itself. That is done for
' a connection whose bind failed (wrong password), and for all of them when the process exits or
' the application domain unloads (a process that exits with a connection open waits some 40 s for
' Mono's thread pool). A connection the server closed is shut the same way and is no longer
' Connected, so the next Open makes a new one. Checked with 1000 connect/search/close cycles.

Namespace System.DirectoryServices

    Friend Class LdapServer

        Private Shared ReadOnly Connections As New Dictionary(Of String, Novell.Directory.Ldap.LdapConnection)

        ' AD's schema gives these syntaxes; the stand-in names only the attributes the page reads.
        Private Shared ReadOnly OctetStrings As String() = {"objectsid"}
        Private Shared ReadOnly LargeIntegers As String() = {"maxpwdage", "msds-maximumpasswordage", "pwdlastset"}

        Shared Sub New()
            AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf CloseAll
            AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf CloseAll
        End Sub

        ''' <summary>
        ''' The open connection bound to the account, or a new one; a failed bind throws.
        ''' </summary>
        Public Shared Function Open(ByVal Host As String, ByVal Port As Integer, ByVal UserName As String, ByVal Password As String) As Novell.Directory.Ldap.LdapConnection

            Dim Key As String = Host & ":" & Port & vbNullChar & UserName & vbNullChar & Password
            Dim Connection As Novell.Directory.Ldap.LdapConnection = Nothing

            SyncLock Connections
                If Connections.TryGetValue(Key, Connection) AndAlso Connection.Connected Then
                    Return Connection
                End If

                Connection = New Novell.Directory.Ldap.LdapConnection
                ' Port 636 is LDAP over SSL, as with AD.
                Connection.SecureSocketLayer = (Port = 636)
                Connection.Connect(Host, Port)
                Try
                    Connection.Bind(Novell.Directory.Ldap.LdapConnection.Ldap_V3, UserName, Password)
                Catch ex As Exception
                    Close(Connection)
                    Throw
                End Try

                Connections(Key) = Connection
                Return Connection
            End SyncLock

        End Function

        ''' <summary>
        ''' Sends an Unbind, then waits (2 s at most) until Novell's reader thread has shut the connection.
        ''' </summary>
        Private Shared Sub Close(ByVal Connection As Novell.Directory.Ldap.LdapConnection)
            If Connection.Connected Then
                Connection.SendRequest(New Novell.Directory.Ldap.LdapUnbindRequest(Nothing), Nothing)
            End If
            Dim Waited As Stopwatch = Stopwatch.StartNew()
            While Connection.Connected AndAlso Waited.ElapsedMilliseconds < 2000
                Threading.Thread.Sleep(5)
            End While
        End Sub

        Private Shared Sub CloseAll(ByVal sender As Object, ByVal e As EventArgs)
            SyncLock Connections
                For Each Connection As Novell.Directory.Ldap.LdapConnection In Connections.Values
                    Close(Connection)
                Next
                Connections.Clear()
            End SyncLock
        End Sub

        ''' <summary>
        ''' The values of one attribute as System.DirectoryServices gives them: Byte() for octet
        ''' strings; for AD large integers Long from a search, or an ADSI-like object with HighPart and
        ''' LowPart from a DirectoryEntry; strings for the rest.
        ''' </summary>
        Public Shared Function Values(ByVal Attribute As Novell.Directory.Ldap.LdapAttribute, ByVal FromEntry As Boolean) As List(Of Object)

            Dim Result As New List(Of Object)
            Dim Name As String = LCase(Attribute.Name)

            If OctetStrings.Contains(Name) Then
                For Each Value As SByte() In Attribute.ByteValueArray
                    Dim Bytes(Value.Length - 1) As Byte
                    Buffer.BlockCopy(Value, 0, Bytes, 0, Value.Length)
                    Result.Add(Bytes)
                Next
            ElseIf LargeIntegers.Contains(Name) Then
                For Each Value As String In Attribute.StringValueArray
                    If FromEntry Then
                        Result.Add(New LargeInteger(CLng(Value)))
                    Else
                        Result.Add(CLng(Value))
                    End If
                Next
            Else
                Result.AddRange(Attribute.StringValueArray)
            End If

            Return Result

        End Function

        ''' <summary>
        ''' Writes a DN's attribute types in capitals, as AD does (slapd gives "cn=...,dc=...").
        ''' </summary>
        Public Shared Function AdStyleDn(ByVal Dn As String) As String
            Return Text.RegularExpressions.Regex.Replace(Dn, "(^|(?<!\\),)\s*([A-Za-z][A-Za-z0-9-]*)=", Function(m) m.Groups(1).Value & UCase(m.Groups(2).Value) & "=")
        End Function

    End Class

    ''' <summary>
    ''' Stand-in for ADSI's IADsLargeInteger: the two signed 32-bit halves of a 64-bit value.
    ''' </summary>
    Friend Class LargeInteger

        Public Sub New(ByVal Value As Long)
            HighPart = CInt(Value >> 32)
            LowPart = CInt((Value << 32) >> 32)
        End Sub

        Public ReadOnly Property HighPart As Integer
        Public ReadOnly Property LowPart As Integer

        Friend Function ToInt64() As Long
            Return (CLng(HighPart) << 32) Or (CLng(LowPart) And &HFFFFFFFFL)
        End Function

    End Class

End Namespace
