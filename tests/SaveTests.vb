' Saving the queue as portal users, within the licences.
Public Class SaveTests

    ''' <summary>
    ''' The SID prefix shared by the sample users; each expected row appends the relative ID.
    ''' </summary>
    Private Const Sid As String = "S-1-5-21-1111111111-2222222222-3333333333-"

    <Fact>
    Public Sub SaveImportsTheQueuedUsersWithTheirPasswordFacts()
        ' A single licence row with a count of 100, which is enough for all four queued users.
        Database.Query("INSERT INTO PR_Licenses VALUES (100)")
        Try
            Dim Page As New PageSession
            Page.Post("SearchForRadioButton", "Security Group")
            Page.Search("helpdesk staff")
            Page.SelectAndClick("SearchResultsListBox", "AddButton", "Helpdesk Staff")
            Page.Post("SearchForRadioButton", "User")
            Page.Search("dave")
            ' The queue now holds three group members and one user added directly.
            Page.SelectAndClick("SearchResultsListBox", "AddButton", "Dave Davis")

            ' Save is posted as an event, and on success it redirects to the users page.
            Page.Post("__EVENTTARGET", "SaveButton")
            Assert.EndsWith("/admin/passwordresetportal/users/default.aspx", Page.Location)
            ' sqlite3 prints rows as pipe-separated lines, sorted here by UserID. Dave's
            ' 0001-01-01 is DateTime's minimum, so he has no recorded password change, and his 1s
            ' mark cannot-change and never-expires. Carol's 90-day maximum age differs from the 42
            ' days of the others.
            Assert.Equal(String.Join(vbLf, {
                Sid & "1101|corp\alice|Alice|Andrews|alice@corp.example|alice@corp.example|2024-01-15 09:30:00|42.0|0|0",
                Sid & "1102|corp\bob|Bob|Baker|bob@corp.example|bob@corp.example|2024-03-01 12:00:00|42.0|0|0",
                Sid & "1103|corp\carol|Carol|Clark|carol@corp.example|carol@corp.example|2024-06-10 08:15:00|90.0|0|0",
                Sid & "1104|corp\dave|Dave|Davis|dave@corp.example|dave@corp.example|0001-01-01 00:00:00|42.0|1|1"}),
                Database.Query("SELECT UserSID, UserID, FirstName, Surname, EmailAddress, UserPrincipalName, PasswordLastChanged, MaximumPasswordAge, CannotChangePassword, PasswordNeverExpires FROM PR_Users ORDER BY UserID"))
        Finally
            ' Removes the imported users and licences so that other tests start with none.
            Database.Query("DELETE FROM PR_Users; DELETE FROM PR_Licenses")
        End Try
    End Sub

    <Fact>
    Public Sub SaveImportsNobodyWithoutALicenceAndStopsAtTheLicenceCount()
        Try
            Dim Page As New PageSession
            ' No licence row exists at this point, so the save must import no one.
            Page.Search("r")
            Page.SelectAndClick("SearchResultsListBox", "AddButton", "Alice Andrews", "Bob Baker")

            Page.Post("__EVENTTARGET", "SaveButton")
            Assert.Equal("0", Database.Query("SELECT COUNT(*) FROM PR_Users"))
            ' The reason is written to DebugInfo, and the newest row is read.
            Assert.Contains("No licence is registered", Database.Query("SELECT Message FROM DebugInfo ORDER BY DebugInfoID DESC LIMIT 1"))

            ' One licence for two queued users: the list is walked from its end, so the first is left out.
            Database.Query("INSERT INTO PR_Licenses VALUES (1)")
            ' A newly opened page, with new cookies, starts the second attempt.
            Page = New PageSession
            Page.Search("r")
            Page.SelectAndClick("SearchResultsListBox", "AddButton", "Alice Andrews", "Bob Baker")
            Page.Post("__EVENTTARGET", "SaveButton")
            ' With a count of 1, only Bob, the last queued entry, is saved.
            Assert.Equal("corp\bob", Database.Query("SELECT UserID FROM PR_Users"))
        Finally
            Database.Query("DELETE FROM PR_Users; DELETE FROM PR_Licenses")
        End Try
    End Sub

End Class
