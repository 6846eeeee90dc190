' Searching the sample directory (stubs/directory/sample.ldif) for users and security groups, and
' the rules the searches rest on.
Public Class SearchTests

    <Fact>
    Public Sub UserSearchMatchesNamesAndAccountNamesOfUsersAndServiceAccounts()
        Dim Page As New PageSession

        ' ba matches Bob Baker through his surname and svc-backup through its account name, whose
        ' trailing $ is kept in the title; the titles are sorted before comparing.
        Page.Search("ba")
        Assert.Equal({"Bob Baker (corp\bob)", "svc-backup (corp\svc-backup$)"}, Page.Titles("SearchResultsListBox").OrderBy(Function(t) t))
        Assert.Equal("Status: Records found", Page.Status)
    End Sub

    <Fact>
    Public Sub SearchRefusesALoneAsteriskEscapesTheTermAndSearchesOnEnter()
        Dim Page As New PageSession

        ' A lone asterisk would match every directory entry, so it is refused.
        Page.Search("*")
        Assert.Equal("Status: No records found.", Page.Status)

        ' An empty term does nothing.
        Page.Search("")
        Assert.Equal("Status: No records found.", Page.Status)

        ' Unescaped, these would break the LDAP filter and end on the AD error page.
        Page.Search("zz(x)\")
        ' An empty Location means there was no redirect, so the term reached the directory as a
        ' valid filter.
        Assert.Equal("", Page.Location)
        Assert.Equal("Status: User not found", Page.Status)

        ' A changed term searches on any postback, not only on the button.
        Page.Post("SearchTextBox", "carol")
        Assert.Equal({"Carol Clark"}, Page.Options("SearchResultsListBox"))
    End Sub

    <Fact>
    Public Sub GroupSearchListsMatchingGroups()
        Dim Page As New PageSession
        Page.Post("SearchForRadioButton", "Security Group")

        Page.Search("helpdesk")
        Assert.Equal({"Helpdesk Leads", "Helpdesk Staff"}, Page.Options("SearchResultsListBox").OrderBy(Function(t) t))

        Page.Search("nomatch")
        ' Group mode reports a different not-found status from user mode.
        Assert.Equal("Status: Security Group not found", Page.Status)
    End Sub

    <Fact>
    Public Sub AWrongPrivilegedPasswordIsLoggedAndShowsTheADErrorPage()
        ' Privileged account 1 is the reader the searches bind with, so a wrong password makes the
        ' bind fail.
        Database.Query("UPDATE PR_PrivilegedAccounts SET Password = 'wrong' WHERE PrivilegedAccountID = 1")
        Try
            Dim Page As New PageSession
            Page.Search("alice")

            ' The error page's query carries the domain's FQDN and NetBIOS name, and PageSession
            ' has already unescaped Location.
            Assert.EndsWith("/error/aderror.aspx?FQDN=corp.example&netbiosname=CORP", Page.Location)
            Assert.StartsWith("Error querying Active Directory", Database.Query("SELECT Message FROM DebugInfo ORDER BY DebugInfoID DESC LIMIT 1"))
        Finally
            ' Restores the password that the other tests bind with.
            Database.Query("UPDATE PR_PrivilegedAccounts SET Password = 'Reader-Pass-1' WHERE PrivilegedAccountID = 1")
        End Try
    End Sub

    <Fact>
    Public Sub LargeIntegersFromTheDirectoryBecomeTicksAndDays()
        ' The page class is built directly, without HTTP, to call its helpers.
        Dim Page As New admin_passwordresetportal_users_importad
        Dim Server As String = Database.Query("SELECT DomainControllerFQDN FROM PR_ADDomains WHERE FQDN = 'corp.example'")
        Dim Reader As String = Database.Query("SELECT UserName FROM PR_PrivilegedAccounts WHERE PrivilegedAccountID = 1")

        Assert.Equal(42, Page.ReturnDomainMaxPwdAgeInDays("corp.example", Server, Reader, "Reader-Pass-1"))
        ' Port 636 is LDAP over SSL.
        Dim Root As New System.DirectoryServices.DirectoryEntry("LDAP://" & Server & ":636", Reader, "Reader-Pass-1")
        ' maxPwdAge is a negative count of 100-nanosecond ticks: 42 days × 86,400 s × 10,000,000
        ' gives 36,288,000,000,000.
        Assert.Equal(-36288000000000L, Page.ConvertADSLargeIntegerToInt64(Root.Properties("maxPwdAge").Value))
        Root.Dispose()
    End Sub

End Class
