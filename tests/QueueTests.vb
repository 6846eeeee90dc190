' Queuing users: a group's members (nested groups too, a loop ending), found users, and taking
' entries off the queue.
Public Class QueueTests

    <Fact>
    Public Sub AddingAGroupQueuesItsMembersAndItsNestedGroupsMembersOnce()
        Dim Page As New PageSession
        ' Groups are returned only after the search mode is switched to Security Group.
        Page.Post("SearchForRadioButton", "Security Group")
        Page.Search("helpdesk staff")

        Page.SelectAndClick("SearchResultsListBox", "AddButton", "Helpdesk Staff")
        ' Each member appears once, in the form "Name (domain\account)".
        Assert.Equal({"Alice Andrews (corp\alice)", "Bob Baker (corp\bob)", "Carol Clark (corp\carol)"}, Page.Titles("AddNewUserListBox"))

        ' Each selected group brings its own members.
        Page.Search("e")
        ' The queue already holds Helpdesk Staff's three members, and adding that group again
        ' together with Finance Team adds only Dave Davis, so nobody is queued twice.
        Page.SelectAndClick("SearchResultsListBox", "AddButton", "Finance Team", "Helpdesk Staff")
        Assert.Equal({"Alice Andrews", "Bob Baker", "Carol Clark", "Dave Davis"}, Page.Options("AddNewUserListBox"))
    End Sub

    <Fact>
    Public Sub AddingUsersMovesThemToTheQueue()
        Dim Page As New PageSession
        ' The term r matches Alice Andrews, Bob Baker, Carol Clark and Portal Reader.
        Page.Search("r")

        Page.SelectAndClick("SearchResultsListBox", "AddButton", "Carol Clark", "Alice Andrews")
        ' Carol was named first, yet the queue lists Alice first, so the queue does not keep the
        ' order of the selection.
        Assert.Equal({"Alice Andrews", "Carol Clark"}, Page.Options("AddNewUserListBox"))
        ' The results are sorted before comparing, so only which entries remain is checked.
        Assert.Equal({"Bob Baker", "Portal Reader"}, Page.Options("SearchResultsListBox").OrderBy(Function(t) t))
    End Sub

    <Fact>
    Public Sub RemovingSeveralQueuedUsersReturnsThemAllOrDropsGroupMembers()
        Dim Page As New PageSession
        Page.Search("r")
        Page.SelectAndClick("SearchResultsListBox", "AddButton", "Alice Andrews", "Bob Baker", "Carol Clark")

        Page.SelectAndClick("AddNewUserListBox", "RemoveButton", "Alice Andrews", "Carol Clark")
        Assert.Equal({"Bob Baker"}, Page.Options("AddNewUserListBox"))
        ' This comparison is unsorted, and both returned users join Portal Reader ahead of it.
        Assert.Equal({"Alice Andrews", "Carol Clark", "Portal Reader"}, Page.Options("SearchResultsListBox"))

        Page.Post("SearchForRadioButton", "Security Group")
        Page.Search("helpdesk staff")
        Page.SelectAndClick("SearchResultsListBox", "AddButton", "Helpdesk Staff")
        ' Users who were queued through a group are dropped on removal rather than returned to the
        ' results, which still hold only the group.
        Page.SelectAndClick("AddNewUserListBox", "RemoveButton", "Alice Andrews", "Bob Baker")
        Assert.Equal({"Carol Clark"}, Page.Options("AddNewUserListBox"))
        Assert.Equal({"Helpdesk Staff"}, Page.Options("SearchResultsListBox"))
    End Sub

End Class
