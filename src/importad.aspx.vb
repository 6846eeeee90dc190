' Lets a security administrator search an Active Directory domain for user accounts or security
' groups, stage the chosen accounts in a second list box, and save them as portal users. The
' domain combo box is filled from the portal's stored domain list, and each domain is linked to a
' privileged account. Picking a domain copies that account's user name and password into session
' state, and the LDAP and PrincipalContext binds over port 636 read them from there. Searches fill
' SearchResultsListBox with items whose attributes carry SID, logon name and name fields, and the
' Add button copies those users, or expands a group's members recursively, into AddNewUserListBox.
' Save reads each staged account's password flags and fine-grained password policy from the
' directory and skips accounts beyond the licence count, then clears the session credentials and
' returns to default.aspx.
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Configuration
Imports System.Data
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Imports System.DirectoryServices
Imports System.DirectoryServices.AccountManagement
Imports System.DirectoryServices.ActiveDirectory
Imports System.Globalization
Imports Telerik.Web.UI

Partial Class admin_passwordresetportal_users_importad
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Holds the ObjectSID values of groups met during one group expansion, which
    ''' QuerySecurityGroupMembership checks before recursing. The page object, and so this table, is
    ''' created anew on every request, so its contents last only one postback and its single column
    ''' has to be added again in Page_Load each time.
    ''' </summary>
    Public SecurityGroupProcessed As New DataTable

    ''' <summary>
    ''' Set when a changed search term has been searched in this postback, so that the search
    ''' button, whose click is raised after the change, does not search again.
    ''' </summary>
    Private SearchTermSearched As Boolean

    ''' <summary>
    ''' Load runs before the postback's control events, so both branches prepare state that the
    ''' click and change handlers below depend on.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not Page.IsPostBack Then

            Passwordstate.Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = Environment.NewLine + Passwordstate.Common.ReturnCSSStyling()
            RadAjaxLoadingPanel1.Transparency = 1

            ' Redirect with True ends the request here, so the domain list is never built for a
            ' user without the role.
            If Passwordstate.SecurityAdmin.QueryIfSecurityAdminRole("PR User Account Management") = False Then
                Response.Redirect("/error/nonsecurityadmin.aspx", True)
            End If

            ' Rows are added to this table by position, so this one column must exist before
            ' QuerySecurityGroupMembership runs.
            SecurityGroupProcessed.Columns.Add("ObjectSID")

            QueryADDomains()
        Else
            ' Reloads the credentials from the selected item's PrivilegedAccountID attribute so
            ' that session holds the account paired with the domain the following handlers will
            ' bind to.
            QueryPrivilegedAccountCredentials(ADDomainComboBox.SelectedItem.Attributes("PrivilegedAccountID"))

            SecurityGroupProcessed.Columns.Add("ObjectSID")
        End If

    End Sub

    ''' <summary>
    ''' Copies UserName and Password from the returned rows into session. If several rows come back
    ''' the last one wins, and if none come back session keeps whatever pair it already held. The
    ''' search, group expansion and save code all bind with this session pair.
    ''' </summary>
    Public Sub QueryPrivilegedAccountCredentials(ByVal PrivilegedAccountID As String)

        Dim dt As New DataTable
        Dim rowData As DataRow

        ' This chunk may seem very convoluted being stuffed in a data table with only one row. But I need to get the un-encrypted password somehow.
        dt = PasswordResetPortal.PrivilegedAccount.QueryPrivilegedAccount(PrivilegedAccountID, "")

        For Each rowData In dt.Rows
            Session("PrivilegedAccountUserName") = rowData("UserName").ToString
            Session("PrivilegedAccountPassword") = rowData("Password").ToString

        Next
        dt.Dispose()
    End Sub


    ''' <summary>
    ''' Each stored domain becomes one combo item: text is the FQDN, value the NetBIOS name, and
    ''' attributes carry the privileged account ID, LDAP path and an optional domain controller name
    ''' that later binds prefer over the FQDN.
    ''' </summary>
    Public Sub QueryADDomains()

        Dim listItem As RadComboBoxItem
        Dim rowData As DataRow
        Dim i As Integer = 0

        Dim results As New DataTable
        results = PasswordResetPortal.ActiveDirectory.QueryADDomains(New String() {""})

        ' With no domains the page and method name are left in session for the error page, and
        ' Redirect with False lets this method run on to its end.
        If results.Rows.Count = 0 Then
            HttpContext.Current.Session("FunctionCall") = "Page = " & Me.Page.Request.Url.AbsolutePath & ", Method = " & System.Reflection.MethodBase.GetCurrentMethod.Name.ToString
            Response.Redirect("/error/recordnotfound.aspx", False)
        Else
            For Each rowData In results.Rows

                listItem = New RadComboBoxItem
                listItem.Text = rowData("FQDN")
                listItem.Value = rowData("ADDomainNetBIOS")
                listItem.Attributes.Add("PrivilegedAccountID", rowData("PrivilegedAccountID"))
                listItem.Attributes.Add("ADDomainLDAP", rowData("ADDomainLDAP"))
                listItem.Attributes.Add("DomainControllerFQDN", rowData("DomainControllerFQDN").ToString)

                ' Inserting at the running index keeps the items in the order the rows were
                ' returned.
                ADDomainComboBox.Items.Insert(i, listItem)

                ' Only the first row's credentials are loaded, matching the index 0 selected
                ' below.
                If i = 0 Then
                    QueryPrivilegedAccountCredentials(rowData("PrivilegedAccountID"))
                End If

                i += 1
            Next
        End If

        results.Dispose()

        ADDomainComboBox.SelectedIndex = 0

    End Sub


    ''' <summary>
    ''' Returns early when SearchTextBox_TextChanged already searched in this postback. A term of
    ''' just "*" is not sent to the directory; the status shows no records instead. An empty term
    ''' clears the list, and QueryAD or QueryADGroup then returns without touching the status.
    ''' </summary>
    Protected Sub SearchButton_Click(sender As Object, e As ImageClickEventArgs) Handles SearchButton.Click

        If SearchTermSearched Then
            Return
        End If

        SearchResultsListBox.Items.Clear()

        If SearchTextBox.Text <> "*" Then

            If SearchForRadioButton.SelectedValue = "User" Then
                QueryAD()

            Else
                QueryADGroup()

            End If
        Else
            StatusLabel.Text = "Status: No records found."

        End If

    End Sub

    ''' <summary>
    ''' Lists groups whose cn contains the escaped search term. Each result becomes an item whose
    ''' text is the group name and whose value is its SID string; AddButton_Click later passes that
    ''' value to QuerySecurityGroupMembership as the group identity. Any exception is logged and the
    ''' request goes to the AD error page with the domain's FQDN and NetBIOS name.
    ''' </summary>
    Public Sub QueryADGroup()

        If SearchTextBox.Text <> "" Then

            Try
                Dim DirectoryEntry As DirectoryEntry
                Dim DirectorySearcher As DirectorySearcher
                Dim SearchResult As SearchResult
                Dim ADDomainFQDN As String
                Dim FoundAny As Boolean
                Dim FilterString As String

                FoundAny = False
                ADDomainFQDN = ""

                ' A stored domain controller name is preferred; with a blank attribute the combo
                ' item's FQDN text is used as the LDAP host.
                If ADDomainComboBox.SelectedItem.Attributes("DomainControllerFQDN").ToString = "" Then
                    ADDomainFQDN = ADDomainComboBox.SelectedItem.Text
                Else
                    ADDomainFQDN = ADDomainComboBox.SelectedItem.Attributes("DomainControllerFQDN").ToString
                End If


                DirectoryEntry = New DirectoryEntry("LDAP://" & ADDomainFQDN & ":636", Session("PrivilegedAccountUserName").ToString, Session("PrivilegedAccountPassword").ToString, AuthenticationTypes.Encryption)

                DirectorySearcher = New DirectorySearcher(DirectoryEntry)
                ' A nonzero PageSize makes the searcher fetch results page by page, so matches
                ' beyond the server's per-query limit are still returned.
                DirectorySearcher.PageSize = 1000
                DirectorySearcher.SearchScope = SearchScope.Subtree

                ' Backslash is escaped first so the backslashes added by the later replacements
                ' are not escaped again; for example "a(b" becomes "a\28b". Asterisks are left as
                ' they are, so any typed "*" acts as a further wildcard.
                FilterString = LCase(SearchTextBox.Text).Replace("\", "\5c").Replace("(", "\28").Replace(")", "\29").Replace(ChrW(0), "\00")

                ' For the term "adm" the filter is (&(objectClass=group)(cn=*adm*)).
                DirectorySearcher.Filter = "(&(objectClass=group)(cn=*" + FilterString + "*))"

                Dim SearchResults As SearchResultCollection = DirectorySearcher.FindAll
                For Each SearchResult In SearchResults
                    FoundAny = True

                    ' objectSID is binary; the SecurityIdentifier reads it from offset 0 and
                    ' ToString gives the "S-1-..." text form used as the item value.
                    Dim sid = New SecurityIdentifier(CType(SearchResult.Properties("objectSID")(0), Byte()), 0)
                    Dim strSID = sid.ToString()

                    ' GetDirectoryEntry binds to each result's own object to read its name.
                    Dim GroupName As String = SearchResult.GetDirectoryEntry.Properties("name").Value

                    Dim newItem As New RadListBoxItem(GroupName, strSID)
                    newItem.ImageUrl = "~/images/securitygroups_12x12.png"

                    newItem.Attributes.Add("MemberType", "Active Directory Security Group")

                    SearchResultsListBox.Items.Add(newItem)
                Next

                ' The result collection is disposed before the searcher and entry it came from.
                SearchResults.Dispose()
                DirectorySearcher.Dispose()
                DirectoryEntry.Dispose()

                If FoundAny = False Then
                    StatusLabel.Text = "Status: Security Group not found"
                Else
                    StatusLabel.Text = "Status: Records found"
                End If

            Catch ex As Exception
                Passwordstate.Common.AddDebugInfoDataNoRedirect("General Error", "Error querying Active Directory - Error: " + ex.Message.ToString, "Error")
                HttpContext.Current.Response.Redirect("/error/aderror.aspx?FQDN=" & HttpContext.Current.Server.UrlEncode(ADDomainComboBox.SelectedItem.Text) & "&netbiosname=" & HttpContext.Current.Server.UrlEncode(ADDomainComboBox.SelectedValue))
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Binds to the domain root, using the domain controller name if one is given and otherwise the
    ''' FQDN, and converts the domain's maxPwdAge to whole days. The starting 42 is always
    ''' overwritten by the conversion, so a failed bind or read reaches the caller as an exception.
    ''' SaveButton_Click calls this before its own Try block.
    ''' </summary>
    Public Function ReturnDomainMaxPwdAgeInDays(ByVal FQDN As String, ByVal DomainControllerFQDN As String, ByVal PrivilegedAccountUserName As String, ByVal PrivilegedAccountPassword As String) As Integer

        Dim iMaxPwdAgeInDays As Integer = 42
        Dim MaxPwdAge As Object

        Dim ADDomainFQDN As String = ""
        If DomainControllerFQDN = "" Then
            ADDomainFQDN = FQDN
        Else
            ADDomainFQDN = DomainControllerFQDN
        End If

        Dim objRoot As New DirectoryEntry("LDAP://" & ADDomainFQDN & ":636", PrivilegedAccountUserName, PrivilegedAccountPassword)
        ' MaxPwdAge is declared As Object, so HighPart and LowPart below are resolved by late
        ' binding on the large-integer value the directory returns.
        MaxPwdAge = objRoot.Properties("maxPwdAge").Value
        ' maxPwdAge is a negative count of 100-nanosecond ticks split into two 32-bit halves. The
        ' halves are joined, then divided by the negated ticks per day to give positive days. For
        ' example, -36288000000000 / -864000000000 = 42.
        iMaxPwdAgeInDays = CInt(CDbl(((MaxPwdAge.HighPart * (2 ^ 32)) + MaxPwdAge.LowPart)) / -TimeSpan.TicksPerDay)
        objRoot.Dispose()
        Return iMaxPwdAgeInDays

    End Function

    ''' <summary>
    ''' Matches user objects plus managed and group-managed service accounts whose SAMAccountName,
    ''' surname or given name contains the escaped term. Each hit becomes an item with the name as
    ''' text, an empty value, and attributes that SaveButton_Click reads back. Errors are logged and
    ''' redirected as in QueryADGroup.
    ''' </summary>
    Public Sub QueryAD()

        If SearchTextBox.Text <> "" Then

            Try
                Dim DirectoryEntry As DirectoryEntry
                Dim DirectorySearcher As DirectorySearcher
                Dim SearchResult As SearchResult
                Dim FilterString, Name, EmailAddress, UserLogonName, UserPrincipalName, UserSID As String
                Dim FoundAny As Boolean
                Dim ADDomainFQDN As String

                FilterString = ""
                Name = ""
                EmailAddress = ""
                UserLogonName = ""
                UserSID = ""
                UserPrincipalName = ""

                FoundAny = False
                ADDomainFQDN = ""

                If ADDomainComboBox.SelectedItem.Attributes("DomainControllerFQDN").ToString = "" Then
                    ADDomainFQDN = ADDomainComboBox.SelectedItem.Text
                Else
                    ADDomainFQDN = ADDomainComboBox.SelectedItem.Attributes("DomainControllerFQDN").ToString
                End If


                DirectoryEntry = New DirectoryEntry("LDAP://" & ADDomainFQDN & ":636", Session("PrivilegedAccountUserName").ToString, Session("PrivilegedAccountPassword").ToString, AuthenticationTypes.Encryption)

                DirectorySearcher = New DirectorySearcher(DirectoryEntry)
                DirectorySearcher.PageSize = 1000
                DirectorySearcher.SearchScope = SearchScope.Subtree

                FilterString = LCase(SearchTextBox.Text).Replace("\", "\5c").Replace("(", "\28").Replace(")", "\29").Replace(ChrW(0), "\00")
                ' For the term "smi" the second clause becomes
                ' (|(SAMAccountName=*smi*)(sn=*smi*)(givenname=*smi*)), and it is ANDed with the
                ' three object types.
                DirectorySearcher.Filter = "(&(|(objectcategory=user)(objectClass=msDS-ManagedServiceAccount)(objectClass=msDS-GroupManagedServiceAccount))(|(SAMAccountName=*" + FilterString + "*)(sn=*" + FilterString + "*)(givenname=*" + FilterString + "*)))"

                Dim SearchResults As SearchResultCollection = DirectorySearcher.FindAll
                For Each SearchResult In SearchResults

                    Name = SearchResult.GetDirectoryEntry.Properties("name").Value
                    UserLogonName = LCase(ADDomainComboBox.SelectedValue & "\" & SearchResult.GetDirectoryEntry.Properties("SAMAccountName").Value)
                    EmailAddress = SearchResult.GetDirectoryEntry.Properties("mail").Value
                    UserPrincipalName = SearchResult.GetDirectoryEntry.Properties("UserPrincipalName").Value

                    ' Unlike QueryADGroup, the SID is read through a fresh bind to the object
                    ' rather than from the search result's properties.
                    Dim sid = New SecurityIdentifier(CType(SearchResult.GetDirectoryEntry.Properties("objectSid").Item(0), Byte()), 0)
                    UserSID = sid.ToString()

                    If UserLogonName <> "" And UserSID <> "" Then

                        Dim newItem As New RadListBoxItem(Name, "")
                        newItem.ImageUrl = "~/images/useraccount_12x12.png"
                        newItem.ToolTip = Name & " (" & UserLogonName & ")"

                        newItem.Attributes.Add("MemberType", "User Account")
                        ' Left truncates values to 100 characters for SID, logon name, email and
                        ' UPN, and to 50 for first name and surname.
                        newItem.Attributes.Add("SID", Left(UserSID, 100))
                        newItem.Attributes.Add("UserID", Left(UserLogonName, 100))
                        newItem.Attributes.Add("FirstName", Left(SearchResult.GetDirectoryEntry.Properties("givenname").Value, 50))
                        newItem.Attributes.Add("Surname", Left(SearchResult.GetDirectoryEntry.Properties("sn").Value, 50))
                        ' SAMAccountName is stored in full, because SaveButton_Click uses it as
                        ' the exact match when it finds the account again.
                        newItem.Attributes.Add("SAMAccountName", SearchResult.GetDirectoryEntry.Properties("SAMAccountName").Value)
                        newItem.Attributes.Add("EmailAddress", Left(EmailAddress, 100))
                        newItem.Attributes.Add("UserPrincipalName", Left(UserPrincipalName, 100))

                        SearchResultsListBox.Items.Add(newItem)
                        FoundAny = True
                    End If
                Next

                SearchResults.Dispose()
                DirectorySearcher.Dispose()
                DirectoryEntry.Dispose()

                If FoundAny = False Then
                    StatusLabel.Text = "Status: User not found"
                Else
                    StatusLabel.Text = "Status: Records found"
                End If

            Catch ex As Exception
                Passwordstate.Common.AddDebugInfoDataNoRedirect("General Error", "Error querying Active Directory - Error: " + ex.Message.ToString, "Error")
                HttpContext.Current.Response.Redirect("/error/aderror.aspx?FQDN=" & HttpContext.Current.Server.UrlEncode(ADDomainComboBox.SelectedItem.Text) & "&netbiosname=" & HttpContext.Current.Server.UrlEncode(ADDomainComboBox.SelectedValue))
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Returns the MaximumPasswordAge of the first row whose PSO column equals the given text, or
    ''' 42 when no row matches or the table is empty. The column's text is converted to Integer
    ''' implicitly, so a non-numeric value throws.
    ''' </summary>
    Public Function ReturnMaximumPasswordAge(ByVal dataTable As DataTable, ByVal PSO As String) As Integer

        Dim returnData As Integer = 42
        For Each dr As DataRow In dataTable.Rows
            If PSO = dr("PSO").ToString Then
                returnData = dr("MaximumPasswordAge").ToString
                Exit For
            End If
        Next
        Return returnData
    End Function


    ''' <summary>
    ''' Reads HighPart and LowPart from a large-integer object by reflection and joins them as high
    ''' × 2^32 + low; for example high 1 and low 5 give 4294967301.
    ''' </summary>
    Public Function ConvertADSLargeIntegerToInt64(ByVal adsLargeInteger As Object) As Int64

        Dim highPart As Integer = CType(adsLargeInteger.[GetType]().InvokeMember("HighPart", Reflection.BindingFlags.GetProperty, Nothing, adsLargeInteger, Nothing), Integer)
        Dim lowPart As Integer = CType(adsLargeInteger.[GetType]().InvokeMember("LowPart", Reflection.BindingFlags.GetProperty, Nothing, adsLargeInteger, Nothing), Integer)

        Return CType(highPart, Int64) * 4294967296 + lowPart

    End Function


    ''' <summary>
    ''' Clears the session credentials before leaving, as a completed save does.
    ''' </summary>
    Protected Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Session("PrivilegedAccountUserName") = Nothing
        Session("PrivilegedAccountPassword") = Nothing

        Response.Redirect("default.aspx")
    End Sub

    ''' <summary>
    ''' Runs the same search as SearchButton_Click when the term changed, then sets
    ''' SearchTermSearched so the button handler in the same postback does not query again.
    ''' </summary>
    Protected Sub SearchTextBox_TextChanged(sender As Object, e As EventArgs) Handles SearchTextBox.TextChanged

        SearchResultsListBox.Items.Clear()
        SearchTermSearched = True

        If SearchTextBox.Text <> "*" Then

            If SearchForRadioButton.SelectedValue = "User" Then
                QueryAD()
            Else
                QueryADGroup()
            End If

        Else
            StatusLabel.Text = "Status: No records found."
        End If
    End Sub

    ''' <summary>
    ''' Imports each staged account. The domain default maximum password age is read once, before
    ''' the Try block. Each account is then looked up again by SAMAccountName for its password
    ''' flags, last set time and resultant password policy, and passed to AddNewUserViaManualADSync.
    ''' </summary>
    Protected Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click

        Dim DateTimeInfo As DateTimeFormatInfo = New CultureInfo(Session("CultureInfo").ToString(), False).DateTimeFormat

        PasswordResetPortal.VerificationPolicy.QueryOTPDefaults()

        Dim DefaultMaxPwdAgeInDays As Integer = ReturnDomainMaxPwdAgeInDays(ADDomainComboBox.SelectedItem.Text, ADDomainComboBox.SelectedItem.Attributes("DomainControllerFQDN").ToString, Session("PrivilegedAccountUserName").ToString, Session("PrivilegedAccountPassword").ToString)

        Try
            Dim ADDomainFQDN As String = ""

            If ADDomainComboBox.SelectedItem.Attributes("DomainControllerFQDN").ToString = "" Then
                ADDomainFQDN = ADDomainComboBox.SelectedItem.Text
            Else
                ADDomainFQDN = ADDomainComboBox.SelectedItem.Attributes("DomainControllerFQDN").ToString
            End If

            Dim NumberOfLicenses As Integer = PasswordResetPortal.License.QueryNumberOfLicenses()
            Dim NumberOfUsers As Integer = PasswordResetPortal.User.QueryNumberOfUsers()

            ' With nothing staged no user is added, there is no redirect, and the session
            ' credentials stay set.
            If AddNewUserListBox.Items.Count > 0 Then

                ' The list is walked from last to first, and licences are counted in that order.
                ' With 10 licences, 8 existing users and three staged items, indices 2 and 1
                ' become users 9 and 10, and index 0 reaches 11 and is skipped.
                For i As Integer = AddNewUserListBox.Items.Count - 1 To 0 Step -1

                    Dim UserSID, UserID, FirstName, Surname, EmailAddress, UserPrincipalName As String
                    Dim MaximumPasswordAge As Double

                    Dim PasswordLastChanged As DateTime
                    Dim FoundPSO As Boolean
                    Dim ResultantPSO As String

                    UserSID = AddNewUserListBox.Items(i).Attributes("SID")
                    UserID = AddNewUserListBox.Items(i).Attributes("UserID")
                    FirstName = AddNewUserListBox.Items(i).Attributes("FirstName")
                    Surname = AddNewUserListBox.Items(i).Attributes("Surname")
                    EmailAddress = AddNewUserListBox.Items(i).Attributes("EmailAddress")
                    UserPrincipalName = AddNewUserListBox.Items(i).Attributes("UserPrincipalName")

                    ' A missing attribute reads as Nothing; comparing a string with Nothing in VB
                    ' also matches "", and both become "".
                    If FirstName = Nothing Then
                        FirstName = ""
                    End If
                    If Surname = Nothing Then
                        Surname = ""
                    End If
                    If EmailAddress = Nothing Then
                        EmailAddress = ""
                    End If

                    ' The count is raised before the test so that it includes the candidate; it is
                    ' also raised for candidates that end up skipped.
                    NumberOfUsers += 1

                    FoundPSO = False
                    ' Nothing gives DateTime.MinValue here. If the account is not found, it is
                    ' imported with that date, a maximum age of 0 and both flags False.
                    PasswordLastChanged = Nothing
                    MaximumPasswordAge = 0
                    ResultantPSO = ""
                    Dim CannotChangePassword As Boolean = False
                    Dim PasswordNeverExpires As Boolean = False

                    ' testing to confirm we are not adding more users than we have licenses for
                    If NumberOfLicenses = 0 Or NumberOfLicenses = -1 Or NumberOfUsers <= NumberOfLicenses Then

                        ' Negotiate with SecureSocketLayer on port 636 binds with the session
                        ' credentials; Using disposes the context after each account.
                        Using PrincipalContext As New PrincipalContext(ContextType.Domain, ADDomainFQDN & ":636", Nothing, ContextOptions.Negotiate Or ContextOptions.SecureSocketLayer, Session("PrivilegedAccountUserName").ToString, Session("PrivilegedAccountPassword").ToString)

                            Dim UserPrincipal As UserPrincipal = New UserPrincipal(PrincipalContext)
                            ' A UserPrincipal with only SamAccountName set serves as a
                            ' query-by-example filter. If several accounts matched, the last one's
                            ' values would be kept.
                            UserPrincipal.SamAccountName = AddNewUserListBox.Items(i).Attributes("SAMAccountName")

                            Using objSearcher As New PrincipalSearcher
                                objSearcher.QueryFilter = UserPrincipal

                                For Each objResult As Object In objSearcher.FindAll()

                                    ' objResult is typed Object, so these properties are resolved
                                    ' by late binding at run time.
                                    CannotChangePassword = objResult.UserCannotChangePassword
                                    PasswordNeverExpires = objResult.PasswordNeverExpires

                                    ' LastPasswordSet is Nothing when the password has never been
                                    ' set, which leaves PasswordLastChanged at MinValue.
                                    If objResult.LastPasswordSet IsNot Nothing Then
                                        If objResult.LastPasswordSet.ToString <> "" Then
                                            PasswordLastChanged = objResult.LastPasswordSet
                                        End If
                                    End If

                                    ' The searcher is rooted at the user's own entry with the
                                    ' default filter and subtree scope, so the first result is the
                                    ' user object itself.
                                    Dim objRDE As DirectoryEntry = TryCast(objResult.GetUnderlyingObject(), DirectoryEntry)
                                    Dim objUserSearcher As DirectorySearcher = New DirectorySearcher(objRDE)

                                    ' msDS-ResultantPSO is computed by the server and is returned
                                    ' only when it is requested explicitly.
                                    objUserSearcher.PropertiesToLoad.Add("msDS-ResultantPSO")
                                    Dim objUserResults As SearchResultCollection = objUserSearcher.FindAll()

                                    If objUserResults IsNot Nothing AndAlso objUserResults.Count > 0 Then
                                        Dim data As ResultPropertyCollection = objUserResults(0).Properties

                                        ' ResultPropertyCollection reports property names in
                                        ' lowercase, which is why the comparison uses
                                        ' "msds-resultantpso".
                                        For Each k As String In data.PropertyNames
                                            If k = "msds-resultantpso" Then

                                                FoundPSO = True
                                                ' The value is the distinguished name of the
                                                ' password settings object that applies to the user.
                                                ResultantPSO = data("msDS-ResultantPSO")(0).ToString

                                            End If
                                        Next k
                                    End If

                                    objUserResults.Dispose()
                                    objUserSearcher.Dispose()


                                    If FoundPSO = True Then
                                        Const MaximumPasswordAgeString As String = "msDS-MaximumPasswordAge"

                                        ' Binds straight to the PSO's distinguished name on the
                                        ' same server and port.
                                        Dim entry As DirectoryEntry = New DirectoryEntry("LDAP://" & ADDomainFQDN & ":636/" & ResultantPSO, Session("PrivilegedAccountUserName").ToString, Session("PrivilegedAccountPassword").ToString)
                                        Dim adSearch As DirectorySearcher = New DirectorySearcher(entry)

                                        adSearch.Filter = "(objectClass=msDS-PasswordSettings)"
                                        adSearch.SearchScope = SearchScope.Subtree

                                        adSearch.PropertiesToLoad.AddRange(New String() {MaximumPasswordAgeString})

                                        ' If the PSO lookup throws or finds no PSO, the error is
                                        ' logged and the user gets the domain-wide maximum.
                                        Try
                                            Dim searchResults As SearchResultCollection = adSearch.FindAll
                                            ' The attribute is a negative tick count; for example
                                            ' -77760000000000 becomes 77760000000000 /
                                            ' 864000000000 = 90 days. Because the division is
                                            ' floating point, part days are kept.
                                            Dim longNegativeValue As Long = DirectCast(searchResults(0).Properties(MaximumPasswordAgeString)(0), Long)
                                            Dim longValue As Long = Math.Abs(longNegativeValue)

                                            MaximumPasswordAge = longValue / TimeSpan.TicksPerDay
                                            searchResults.Dispose()

                                        Catch ex As Exception
                                            Passwordstate.Common.AddDebugInfoDataNoRedirect("General Error", "Error querying the resultant PSO of " & UserID & " - Error: " + ex.Message.ToString, "Error")
                                            MaximumPasswordAge = DefaultMaxPwdAgeInDays
                                        End Try

                                        adSearch.Dispose()
                                        entry.Dispose()

                                    Else
                                        MaximumPasswordAge = DefaultMaxPwdAgeInDays
                                    End If


                                Next
                            End Using
                        End Using

                        ' The logon name is lowercased again before storing, whatever case it was
                        ' staged in.
                        PasswordResetPortal.User.AddNewUserViaManualADSync(UserSID, LCase(UserID), FirstName, Surname, EmailAddress, UserPrincipalName, PasswordLastChanged, MaximumPasswordAge, CannotChangePassword, PasswordNeverExpires)

                    End If
                Next

                ' The credentials are cleared only after every staged account has been handled.
                ' Redirect with False lets the handler finish normally.
                Session("PrivilegedAccountUserName") = Nothing
                Session("PrivilegedAccountPassword") = Nothing

                Response.Redirect("default.aspx", False)

            End If

        Catch ex As Exception
            ' This catch logs both the message and the stack trace of a failure during the import
            ' loop.
            Passwordstate.Common.AddDebugInfoData("General Error", "Error Code = " + ex.Message.ToString + ", StackTrace = " & ex.StackTrace.ToString, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Walks the search results from last to first. Selected group items are expanded into their
    ''' user members by SID, and other selected items are added to the staged list. The staged list
    ''' is then sorted and its selection cleared.
    ''' </summary>
    Protected Sub AddButton_Click(sender As Object, e As EventArgs) Handles AddButton.Click

        If SearchForRadioButton.SelectedValue = "Security Group" Then
            ' Clearing items since we only want to allow one group at any given time.
            AddNewUserListBox.Items.Clear()
        End If

        For i As Integer = SearchResultsListBox.Items.Count - 1 To 0 Step -1
            If SearchResultsListBox.Items(i).Selected Then

                If SearchResultsListBox.Items(i).Attributes("MemberType") = "Active Directory Security Group" Then
                    ' Passes the group name, the domain FQDN, the optional domain controller name,
                    ' and the item value that QueryADGroup set to the group's SID.
                    QuerySecurityGroupMembership(SearchResultsListBox.Items(i).Text, ADDomainComboBox.SelectedItem.Text, ADDomainComboBox.SelectedItem.Attributes("DomainControllerFQDN").ToString, SearchResultsListBox.Items(i).Value)

                Else
                    AddNewUserListBox.Items.Add(SearchResultsListBox.SelectedItem)

                End If
            End If
        Next

        AddNewUserListBox.SortItems()
        AddNewUserListBox.ClearSelection()
    End Sub

    ''' <summary>
    ''' In user mode, selected staged items are added to the search results list; in group mode,
    ''' they are removed from the staged list. The search list is then sorted and its selection
    ''' cleared.
    ''' </summary>
    Protected Sub RemoveButton_Click(sender As Object, e As EventArgs) Handles RemoveButton.Click


        If SearchForRadioButton.SelectedValue = "User" Then

            For i As Integer = AddNewUserListBox.Items.Count - 1 To 0 Step -1
                If AddNewUserListBox.Items(i).Selected Then
                    SearchResultsListBox.Items.Add(AddNewUserListBox.Items(i))
                End If
            Next
        Else

            For i As Integer = AddNewUserListBox.Items.Count - 1 To 0 Step -1
                If AddNewUserListBox.Items(i).Selected Then
                    AddNewUserListBox.Items.Remove(AddNewUserListBox.SelectedItem)
                End If
            Next

        End If

        SearchResultsListBox.SortItems()
        SearchResultsListBox.ClearSelection()

    End Sub

    ''' <summary>
    ''' Finds the group by SID and walks its direct members. Each user member is added to the staged
    ''' list with the same attributes QueryAD sets. Nested groups recurse, and
    ''' SecurityGroupProcessed decides whether a nested group is entered. Errors are logged and
    ''' redirected to the AD error page.
    ''' </summary>
    Public Sub QuerySecurityGroupMembership(ByVal strSecurityGroup As String, ByVal FQDN As String, ByVal DomainControllerFQDN As String, ByVal ObjectSID As String)

        Try

            ' First lets get a list of ADDomains so we can match the "Members" array below with the ADDomain.  Slow process, but no the end of the world. Note we are ordering by FQDN length as this is the only way to cope with Sub-Domains
            Dim dtADDomains As New DataTable
            dtADDomains = PasswordResetPortal.ActiveDirectory.QueryAllDomainsSortedByFQDNLength()

            Dim ADDomainFQDN As String = ""

            If DomainControllerFQDN = "" Then
                ADDomainFQDN = FQDN
            Else
                ADDomainFQDN = DomainControllerFQDN
            End If

            Dim PrincipalContext As New PrincipalContext(ContextType.Domain, ADDomainFQDN & ":636", Nothing, ContextOptions.Negotiate Or ContextOptions.SecureSocketLayer, Session("PrivilegedAccountUserName").ToString, Session("PrivilegedAccountPassword").ToString)
            ' FindByIdentity with a plain string tries each identity type, so the SID text from
            ' the item value matches the group by SID.
            Dim GroupPrincipal As GroupPrincipal = GroupPrincipal.FindByIdentity(PrincipalContext, ObjectSID)


            If GroupPrincipal IsNot Nothing Then

                For Each item As Principal In GroupPrincipal.GetMembers

                    ' Members whose structural class is not "group" are handled as user accounts.
                    If item.StructuralObjectClass <> "group" Then

                        ' do processing of user account
                        Dim memberPrincipal As UserPrincipal = UserPrincipal.FindByIdentity(item.Context, IdentityType.DistinguishedName, item.DistinguishedName)
                        Dim DisplayName, FirstName, Surname, EmailAddress, UserPrincipalName, UserID, SID As String

                        If memberPrincipal IsNot Nothing Then

                            DisplayName = memberPrincipal.DisplayName
                            FirstName = memberPrincipal.GivenName
                            Surname = memberPrincipal.Surname
                            EmailAddress = memberPrincipal.EmailAddress
                            UserPrincipalName = memberPrincipal.UserPrincipalName
                            UserID = ""
                            SID = ""

                            SID = memberPrincipal.Sid.Value
                            ' The helper maps the member's distinguished name to a stored domain,
                            ' using the domain table sorted by FQDN length. It returns "" when
                            ' there is no match, which triggers the fallback below.
                            UserID = PasswordResetPortal.ActiveDirectory.GetUsersDomainNetBIOSFromDistinguishedName(dtADDomains, memberPrincipal.SamAccountName, item.DistinguishedName.ToString, Session("PrivilegedAccountUserName").ToString, Session("PrivilegedAccountPassword").ToString)

                            If UserID = "" Then
                                UserID = LCase(GetUsersNetBIOSDomain(FQDN) & "\" & memberPrincipal.SamAccountName)
                            End If

                            ' Here the item value is the email address, unlike QueryAD's empty
                            ' value; SaveButton_Click reads only the attributes.
                            Dim newItem As New RadListBoxItem(DisplayName, EmailAddress)
                            newItem.ImageUrl = "~/images/useraccount_12x12.png"
                            newItem.ToolTip = DisplayName & " (" & UserID & ")"
                            newItem.Attributes.Add("SID", SID)
                            newItem.Attributes.Add("UserID", UserID)
                            newItem.Attributes.Add("FirstName", FirstName)
                            newItem.Attributes.Add("Surname", Surname)
                            newItem.Attributes.Add("SAMAccountName", memberPrincipal.SamAccountName)
                            newItem.Attributes.Add("EmailAddress", EmailAddress)
                            newItem.Attributes.Add("UserPrincipalName", UserPrincipalName)

                            ' Members with no logon name are left out of the staged list.
                            If UserID <> "" Then
                                AddNewUserListBox.Items.Add(newItem)
                            End If

                        End If
                    Else

                        ' we want to make sure we don't end up into a recursive loop in the event that our destination group is a member of the nested group, or a nested group of that nested group etc
                        SecurityGroupProcessed.Rows.Add(ObjectSID)
                        ' Recursion happens only when the nested group's SID is not already in the
                        ' table.
                        If Passwordstate.Common.QueryValueExistsInDataTable(SecurityGroupProcessed, "ObjectSID", item.Sid.Value) = False Then

                            ' The nested group's own domain is passed as its FQDN, so that
                            ' domain's NetBIOS name is used as the fallback for its members, and
                            ' this group's later members keep this group's FQDN.
                            ' DomainControllerFQDN is passed on unchanged, so the nested lookup
                            ' still binds to the same server.
                            Dim NestedFQDN As String = Passwordstate.ActiveDirectory.GetDomainFQDN(item.DistinguishedName)
                            QuerySecurityGroupMembership(item.Name, NestedFQDN, DomainControllerFQDN, item.Sid.Value)

                        End If

                    End If

                Next

                ' The group is disposed after its members have been walked, and the context
                ' follows.
                GroupPrincipal.Dispose()
            End If

            PrincipalContext.Dispose()
            dtADDomains.Dispose()

        Catch ex As Exception
            Passwordstate.Common.AddDebugInfoDataNoRedirect("General Error", "Error querying Active Directory - Error: " + ex.Message.ToString, "Error")
            HttpContext.Current.Response.Redirect("/error/aderror.aspx?FQDN=" & HttpContext.Current.Server.UrlEncode(ADDomainComboBox.SelectedItem.Text) & "&netbiosname=" & HttpContext.Current.Server.UrlEncode(ADDomainComboBox.SelectedValue))
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the stored NetBIOS name for a domain whose FQDN or domain controller name equals
    ''' the argument. OLE DB parameters are positional, so the same value is bound to both "?" marks
    ''' in the order they were added. With several matches the last row wins, and with none the
    ''' result is "". Errors are logged and redirected, and the Finally block disposes the
    ''' connection.
    ''' </summary>
    Public Function GetUsersNetBIOSDomain(ByVal FQDN As String) As String

        Dim NetBIOSName As String = ""
        Dim connection As OleDbConnection = Nothing

        Try
            ' The provider is prefixed to the configured connection string to make an OLE DB
            ' connection string.
            connection = New OleDbConnection("Provider=SQLNCLI11;" & ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            connection.Open()

            Dim sql As String
            sql = "SELECT * FROM [PR_ADDomains] WHERE (FQDN = ?) OR (DomainControllerFQDN = ?)"

            Dim objCommand As New OleDbCommand(sql, connection)
            objCommand.Parameters.AddWithValue("FQDN", FQDN)
            objCommand.Parameters.AddWithValue("DomainControllerFQDN", FQDN)
            Dim objDataReader As OleDbDataReader = objCommand.ExecuteReader()

            If objDataReader.HasRows Then

                While objDataReader.Read
                    NetBIOSName = objDataReader("ADDomainNetBIOS").ToString
                End While

            End If

            objDataReader.Dispose()
            objCommand.Dispose()

        Catch ex As Exception
            Passwordstate.Common.AddDebugInfoDataNoRedirect("General Error", "Error querying Active Directory - Error: " + ex.Message.ToString, "Error")
            HttpContext.Current.Response.Redirect("/error/aderror.aspx?FQDN=" & HttpContext.Current.Server.UrlEncode(ADDomainComboBox.SelectedItem.Text) & "&netbiosname=" & HttpContext.Current.Server.UrlEncode(ADDomainComboBox.SelectedValue))
        Finally
            If connection IsNot Nothing Then
                connection.Dispose()
            End If
        End Try

        Return NetBIOSName

    End Function

    ''' <summary>
    ''' Switching between user and group search clears the results. The view-members button is
    ''' enabled, with its black icon, only in group mode.
    ''' </summary>
    Protected Sub SearchForRadioButton_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SearchForRadioButton.SelectedIndexChanged

        SearchResultsListBox.Items.Clear()

        If SearchForRadioButton.SelectedValue = "User" Then
            ViewDetailsButton.Enabled = False
            ViewDetailsButton.ImageUrl = "~/images/grey-view-members-16.png"
        Else
            ViewDetailsButton.Enabled = True
            ViewDetailsButton.ImageUrl = "~/images/black-view-members-16.png"
        End If

    End Sub

    ''' <summary>
    ''' Picking another domain loads the credentials of that domain's privileged account into
    ''' session for the next directory binds.
    ''' </summary>
    Protected Sub ADDomainComboBox_SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs) Handles ADDomainComboBox.SelectedIndexChanged
        QueryPrivilegedAccountCredentials(ADDomainComboBox.SelectedItem.Attributes("PrivilegedAccountID"))
    End Sub

End Class
