Imports System.Data

' The distinguished-name helpers that queuing a group's members rests on.
Public Class DomainHelperTests

    <Fact>
    Public Sub TheDomainIsReadFromTheDNAndMatchedLongestFirst()
        ' The escaped comma in "Baker\, Bob" is not read as a separator, so only the DC
        ' components, joined with dots, make the FQDN.
        Assert.Equal("corp.example", Passwordstate.ActiveDirectory.GetDomainFQDN("CN=Baker\, Bob,CN=Users,DC=corp,DC=example"))

        Dim Domains As New DataTable
        Domains.Columns.Add("FQDN")
        Domains.Columns.Add("ADDomainNetBIOS")
        ' The subdomain row comes first, and a DN under it also ends in corp.example, so the match
        ' must prefer the longer FQDN.
        Domains.Rows.Add("sub.corp.example", "SUB")
        Domains.Rows.Add("corp.example", "CORP")

        ' SUB and Alice become sub\alice, with both the NetBIOS name and the account name
        ' lower-cased.
        Assert.Equal("sub\alice", PasswordResetPortal.ActiveDirectory.GetUsersDomainNetBIOSFromDistinguishedName(Domains, "Alice", "CN=Alice,DC=sub,DC=corp,DC=example", "", ""))
        Assert.Equal("corp\bob", PasswordResetPortal.ActiveDirectory.GetUsersDomainNetBIOSFromDistinguishedName(Domains, "bob", "CN=Bob,DC=corp,DC=example", "", ""))
        ' A DN in none of the listed domains gives an empty string.
        Assert.Equal("", PasswordResetPortal.ActiveDirectory.GetUsersDomainNetBIOSFromDistinguishedName(Domains, "eve", "CN=Eve,DC=other,DC=example", "", ""))
    End Sub

End Class
