' The page itself over HTTP: opening, its two redirects, switching domain, the search mode and
' Cancel.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test opens its own PageSession with its own cookies, so no form state carries over between
''' tests, while changes to portal.db do carry over.
''' </summary>
Public Class PageTests

    <Fact>
    Public Sub OpensWithTheDomainsFromTheDatabase()
        Dim Page As New PageSession

        Assert.Contains("&nbsp;Add New User from Active Directory</div>", Page.Html)
        ' The two domains come from PR_ADDomains in the test database, and the first one is
        ' preselected.
        Assert.Equal({"corp.example", "lab.example"}, Page.Options("ADDomainComboBox"))
        Assert.Equal({"corp.example"}, Page.Chosen("ADDomainComboBox"))
        ' User is the radio choice the page opens with.
        Assert.Matches("type=""radio""[^>]*value=""User""[^>]*checked", Page.Html)
        Assert.Contains("value=""Security Group""", Page.Html)
        Assert.NotEqual("", Page.SelectHtml("SearchResultsListBox"))
        Assert.NotEqual("", Page.SelectHtml("AddNewUserListBox"))
    End Sub

    <Fact>
    Public Sub SendsWhoLacksTheRoleToTheErrorPage()
        ' Every role row is changed, so the administrator lacks the account-management role, and
        ' the redirect shows in Location because the client does not follow redirects.
        Database.Query("UPDATE SecurityAdministratorRoles SET Role = 'PR Auditor'")
        Try
            Assert.EndsWith("/error/nonsecurityadmin.aspx", New PageSession().Location)
        Finally
            ' Puts the role back so that later tests, which run one at a time against the same
            ' database, can open the page.
            Database.Query("UPDATE SecurityAdministratorRoles SET Role = 'PR User Account Management'")
        End Try
    End Sub

    <Fact>
    Public Sub SendsToTheErrorPageWhenNoDomainIsAdded()
        ' The rows are copied into Kept before the table is emptied, so Finally can restore them
        ' and drop the copy.
        Database.Query("CREATE TABLE Kept AS SELECT * FROM PR_ADDomains; DELETE FROM PR_ADDomains")
        Try
            Assert.EndsWith("/error/recordnotfound.aspx", New PageSession().Location)
        Finally
            Database.Query("INSERT INTO PR_ADDomains SELECT * FROM Kept; DROP TABLE Kept")
        End Try
    End Sub

    <Fact>
    Public Sub SwitchingTheDomainKeepsTheDomainsAndSearchesTheChosenOne()
        Dim Page As New PageSession

        ' Index 1 is lab.example, and setting __EVENTTARGET makes the post look like the combo
        ' box's own postback.
        Page.Post("ADDomainComboBox", "1", "__EVENTTARGET", "ADDomainComboBox")
        Assert.Equal({"corp.example", "lab.example"}, Page.Options("ADDomainComboBox"))
        Assert.Equal({"lab.example"}, Page.Chosen("ADDomainComboBox"))

        Page.Search("alice")
        ' The search goes to the chosen domain, so the account carries the lab prefix.
        Assert.Equal({"Alice Andrews (lab\alice)"}, Page.Titles("SearchResultsListBox"))
    End Sub

    <Fact>
    Public Sub SecurityGroupModeEnablesTheMembersButton()
        Dim Page As New PageSession

        Page.Post("SearchForRadioButton", "Security Group")
        ' The negative lookahead requires the members button to lack aspNetDisabled and to show
        ' the black icon.
        Assert.Matches("<input type=""image"" name=""ViewDetailsButton""(?![^>]*aspNetDisabled)[^>]*black-view-members-16.png", Page.Html)

        Page.Post("SearchForRadioButton", "User")
        Assert.Matches("<input type=""image"" name=""ViewDetailsButton""[^>]*aspNetDisabled[^>]*grey-view-members-16.png", Page.Html)
    End Sub

    <Fact>
    Public Sub CancelLeavesForTheUsersPage()
        Dim Page As New PageSession

        Page.Post("__EVENTTARGET", "CancelButton")
        Assert.EndsWith("/admin/passwordresetportal/users/default.aspx", Page.Location)
    End Sub

End Class
