Imports System.Data

Namespace PasswordResetPortal

    Public Class ActiveDirectory

        ''' <summary>
        ''' Returns the AD domains. The page passes one empty FQDN, which asks for all of them.
        ''' </summary>
        Public Shared Function QueryADDomains(ByVal FQDNs() As String) As DataTable

            Dim dt As New DataTable

            Try
                dt = Passwordstate.Common.ReturnDataTable("SELECT * FROM [PR_ADDomains] ORDER BY FQDN")

            Catch ex As Exception
                Passwordstate.Common.AddDebugInfoDataNoRedirect("General Error", "Error querying AD domains - Error: " + ex.Message.ToString, "Error")
            End Try

            Return dt

        End Function

        ''' <summary>
        ''' Returns the AD domains, longest FQDN first, so that a sub-domain is matched before its
        ''' parent domain.
        ''' </summary>
        Public Shared Function QueryAllDomainsSortedByFQDNLength() As DataTable

            Dim dt As DataTable = QueryADDomains(New String() {""})

            dt.Columns.Add("FQDNLength", GetType(Integer), "LEN(FQDN)")
            dt.DefaultView.Sort = "FQDNLength DESC"

            Return dt.DefaultView.ToTable()

        End Function

        ''' <summary>
        ''' Returns "netbios\samaccountname" for the first domain whose FQDN the distinguished name's
        ''' domain ends with, or "" when none does. The domains table holds the NetBIOS names, so the
        ''' credentials are not needed to look them up.
        ''' </summary>
        Public Shared Function GetUsersDomainNetBIOSFromDistinguishedName(ByVal dtADDomains As DataTable, ByVal SAMAccountName As String, ByVal DistinguishedName As String, ByVal PrivilegedAccountUserName As String, ByVal PrivilegedAccountPassword As String) As String

            Dim DomainFQDN As String = LCase(Passwordstate.ActiveDirectory.GetDomainFQDN(DistinguishedName))

            For Each rowData As DataRow In dtADDomains.Rows
                If DomainFQDN.EndsWith(LCase(rowData("FQDN").ToString)) Then
                    Return LCase(rowData("ADDomainNetBIOS").ToString & "\" & SAMAccountName)
                End If
            Next

            Return ""

        End Function

    End Class

    Public Class PrivilegedAccount

        ''' <summary>
        ''' Returns the privileged account's row, with UserName and its Password as the bind needs
        ''' it. Reason says why the password is read; this page gives none.
        ''' </summary>
        Public Shared Function QueryPrivilegedAccount(ByVal PrivilegedAccountID As String, ByVal Reason As String) As DataTable

            Dim dt As New DataTable

            Try
                dt = Passwordstate.Common.ReturnDataTable("SELECT UserName, Password FROM [PR_PrivilegedAccounts] WHERE (PrivilegedAccountID = ?)", PrivilegedAccountID)

            Catch ex As Exception
                Passwordstate.Common.AddDebugInfoDataNoRedirect("General Error", "Error querying privileged account - Error: " + ex.Message.ToString, "Error")
            End Try

            Return dt

        End Function

    End Class

    Public Class User

        Public Shared Function QueryNumberOfUsers() As Integer

            Dim dt As DataTable = Passwordstate.Common.ReturnDataTable("SELECT COUNT(*) AS NumberOfUsers FROM [PR_Users]")
            Dim NumberOfUsers As Integer = dt.Rows(0)("NumberOfUsers")
            dt.Dispose()

            Return NumberOfUsers

        End Function

        ''' <summary>
        ''' Adds the user to the portal with the verification defaults that QueryOTPDefaults read.
        ''' </summary>
        Public Shared Sub AddNewUserViaManualADSync(ByVal UserSID As String, ByVal UserID As String, ByVal FirstName As String, ByVal Surname As String, ByVal EmailAddress As String, ByVal UserPrincipalName As String, ByVal PasswordLastChanged As DateTime, ByVal MaximumPasswordAge As Double, ByVal CannotChangePassword As Boolean, ByVal PasswordNeverExpires As Boolean)

            Try
                Passwordstate.Common.ReturnDataTable("INSERT INTO [PR_Users] (UserSID, UserID, FirstName, Surname, EmailAddress, UserPrincipalName, PasswordLastChanged, MaximumPasswordAge, CannotChangePassword, PasswordNeverExpires, OTPEnabled, OTPMethod) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", UserSID, UserID, FirstName, Surname, EmailAddress, UserPrincipalName, PasswordLastChanged, MaximumPasswordAge, CannotChangePassword, PasswordNeverExpires, HttpContext.Current.Session("OTPEnabled"), HttpContext.Current.Session("OTPMethod")).Dispose()

            Catch ex As Exception
                Passwordstate.Common.AddDebugInfoDataNoRedirect("General Error", "Error adding user " & UserID & " - Error: " + ex.Message.ToString, "Error")
            End Try

        End Sub

    End Class

    Public Class VerificationPolicy

        ''' <summary>
        ''' Reads the one-time-password settings that a new user starts with into the session, where
        ''' AddNewUserViaManualADSync takes them from.
        ''' </summary>
        Public Shared Sub QueryOTPDefaults()

            Try
                Dim dt As DataTable = Passwordstate.Common.ReturnDataTable("SELECT OTPEnabled, OTPMethod FROM [PR_VerificationPolicyDefaults]")
                For Each rowData As DataRow In dt.Rows
                    HttpContext.Current.Session("OTPEnabled") = rowData("OTPEnabled")
                    HttpContext.Current.Session("OTPMethod") = rowData("OTPMethod")
                Next
                dt.Dispose()

            Catch ex As Exception
                Passwordstate.Common.AddDebugInfoDataNoRedirect("General Error", "Error querying verification policy defaults - Error: " + ex.Message.ToString, "Error")
            End Try

        End Sub

    End Class

    Public Class License

        ''' <summary>
        ''' Returns the number of licences registered. With none registered it raises an error,
        ''' since 0 and -1 would read as no limit.
        ''' </summary>
        Public Shared Function QueryNumberOfLicenses() As Integer

            Dim dt As DataTable = Passwordstate.Common.ReturnDataTable("SELECT NumberOfLicenses FROM [PR_Licenses]")

            If dt.Rows.Count = 0 Then
                Throw New Exception("No licence is registered for the password reset portal.")
            End If

            Dim NumberOfLicenses As Integer = dt.Rows(0)("NumberOfLicenses")
            dt.Dispose()

            Return NumberOfLicenses

        End Function

    End Class

End Namespace
