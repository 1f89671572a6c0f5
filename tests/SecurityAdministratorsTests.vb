Imports System.Text.RegularExpressions

' The Security Administrators screen, run on the started site as its users run it.
Public Class SecurityAdministratorsTests
    ''' <summary>
    ''' The tooltip the tests expect on the add button and on row menu items whenever a restricted
    ''' feature blocks them.
    ''' </summary>
    Private Const RestrictedTip As String = "A Restricted Feature setting is preventing access to this menu"

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so every test starts from Reset's data.
    ''' </summary>
    Public Sub New()
        Database.Reset()
    End Sub

    ''' <summary>
    ''' Captures the text of each GridHyperlink anchor in page order, so the count equals the rows
    ''' on the current grid page.
    ''' </summary>
    Private Shared Function Names(html As String) As List(Of String)
        Return Regex.Matches(html, "class=""GridHyperlink""[^>]*>([^<]*)</a>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    ''' <summary>
    ''' The Singleline option lets .*? cross line breaks, and the lazy match stops at the row's
    ''' first &lt;/tr&gt;. Single throws unless exactly one row links the exact name.
    ''' </summary>
    Private Shared Function Row(html As String, name As String) As String
        Return Regex.Matches(html, "<tr id=""RadGrid1_r\d+"".*?</tr>", RegexOptions.Singleline).Cast(Of Match)().Single(Function(m) m.Value.Contains(">" & name & "</a>")).Value
    End Function

    ''' <summary>
    ''' Gives the digits after RadGrid1_r, for example "2" for RadGrid1_r2. Postback targets and the
    ''' nested view id are built from this.
    ''' </summary>
    Private Shared Function RowIndex(html As String, name As String) As String
        Return Regex.Match(Row(html, name), "RadGrid1_r(\d+)").Groups(1).Value
    End Function

    ''' <summary>
    ''' The detail row shares the data row's index, with n in place of r: index 2 gives RadGrid1_n2.
    ''' </summary>
    Private Shared Function NestedView(html As String, name As String) As String
        Return Regex.Match(html, "<tr id=""RadGrid1_n" & RowIndex(html, name) & """.*?</tr>", RegexOptions.Singleline).Value
    End Function

    ''' <summary>
    ''' Without Singleline the dot stops at line breaks, so the whole anchor must sit on one line.
    ''' </summary>
    Private Shared Function AddButton(html As String) As String
        Return Regex.Match(html, "<a id=""AddButton"".*?</a>").Value
    End Function

    Private Shared Sub AddAccounts(count As Integer)
        For i As Integer = 1 To count
            Database.Query("INSERT INTO UserAccounts (UserID, FirstName, Surname) VALUES (@UserID, 'User', @Surname); INSERT INTO SecurityAdmins (SecurityAdminID, UserID) VALUES (@ID, @UserID)",
                           "@UserID", "T\user" & i, "@Surname", i.ToString("00"), "@ID", 100 + i)
        Next
    End Sub

    <Fact>
    Public Sub AdministratorSeesEveryAdministratorWithIconAndRoleCount()
        Dim html As String = New Site("T\admin").Open()
        ' False sorts before True and OrderBy keeps ties in page order, so Ann Admin comes first
        ' and the other names stay as rendered.
        Assert.Equal({"Ann Admin", "AD Admins", "Local Team", "Empty Team"}, Names(html).OrderBy(Function(n) n <> "Ann Admin").ToArray())
        Assert.Contains("useraccount.png", Row(html, "Ann Admin"))
        ' Reset gives administrator 1 two roles, so the count cell reads 2.
        Assert.Contains(">2</td>", Row(html, "Ann Admin"))
        Assert.Contains("securitygroups.png", Row(html, "AD Admins"))
        Assert.Contains("securitygroupslocal.png", Row(html, "Local Team"))
        ' Local Team, administrator 3, has only the Auditing role.
        Assert.Contains(">1</td>", Row(html, "Local Team"))
        Assert.Contains(".BaseColor { background-color: #0072C6", html)
    End Sub

    <Fact>
    Public Sub OnlyAccountsHoldingTheRoleAreAdmitted()
        Dim plain As New Site("T\plain")
        plain.Open()
        ' T\plain has an account but no administrator entry, directly or through a group.
        Assert.Equal("/error/nonsecurityadmin.aspx", plain.Location)

        ' An empty account still sends Basic credentials, encoded from ":password".
        Dim noAccount As New Site("")
        noAccount.Open()
        Assert.StartsWith("/error/sessionexpired.aspx", noAccount.Location)

        ' T\member1 holds the role only through the AD group.
        Assert.Contains("Ann Admin", New Site("T\member1").Open())
    End Sub

    <Fact>
    Public Sub GroupRowExpandsToItsOwnMembersOnly()
        Dim html As String = New Site("T\admin").Open()
        Dim adAdmins As String = NestedView(html, "AD Admins")
        Assert.Contains("(T\member1)", adAdmins)
        Assert.Contains("(T\member2)", adAdmins)
        Assert.DoesNotContain("(T\member3)", adAdmins)
        Assert.Contains("(T\member3)", NestedView(html, "Local Team"))
        Assert.DoesNotContain("(T\member1)", NestedView(html, "Local Team"))
        ' Only a group with members shows an expand control. Ann Admin is an account and Empty
        ' Team has no members.
        Assert.Contains("class=""rgExpand""", Row(html, "AD Admins"))
        Assert.DoesNotContain("class=""rgExpand""", Row(html, "Ann Admin"))
        Assert.DoesNotContain("class=""rgExpand""", Row(html, "Empty Team"))
    End Sub

    <Fact>
    Public Sub DeleteFromRowMenuRemovesThatAdministratorOnly()
        Dim site As New Site("T\admin")
        Dim html As String = site.Open()
        ' Posts the row's RadMenu1 with item argument "0:0", which the checks below expect to
        ' remove that administrator and its roles.
        html = site.PostBack("RadGrid1$r" & RowIndex(html, "Local Team") & "$RadMenu1", "0:0")
        Assert.Equal(0, CInt(Database.Query("SELECT COUNT(*) FROM SecurityAdmins WHERE SecurityAdminID = 3")))
        Assert.Equal(0, CInt(Database.Query("SELECT COUNT(*) FROM SecurityAdminRoles WHERE SecurityAdminID = 3")))
        ' Four administrators minus Local Team leaves 3.
        Assert.Equal(3, CInt(Database.Query("SELECT COUNT(*) FROM SecurityAdmins")))
        Assert.Equal({"AD Admins", "Ann Admin", "Empty Team"}, Names(html).OrderBy(Function(n) n).ToArray())
    End Sub

    <Fact>
    Public Sub RowLinkOpensEditAndAddOpensAdd()
        Dim site As New Site("T\admin")
        Dim html As String = site.Open()
        ' This answer is a redirect, so Html keeps the grid page and the next PostBack reuses its
        ' hidden fields.
        site.PostBack("RadGrid1$r" & RowIndex(html, "AD Admins") & "$LinkButton1", "")
        Assert.EndsWith("/edit.aspx", site.Location)
        site.PostBack("AddButton", "")
        Assert.EndsWith("/add.aspx", site.Location)
    End Sub

    <Fact>
    Public Sub HidingTheMenusIsStoredForNewSessions()
        Dim site As New Site("T\admin")
        site.Open()
        ' The target picks the second option of the ShowSecAdminMenus list, and the posted field
        ' value is "False".
        Assert.Contains("displayPopupMessage('Setting Successfully Saved.')", site.PostBack("ShowSecAdminMenus$1", "", "ShowSecAdminMenus", "False"))
        Assert.Equal(0, CInt(Database.Query("SELECT ShowSecAdminMenus FROM SystemSettings")))
        ' A new Site starts a new session, so the saved setting has to come from the database.
        Assert.Matches("value=""False"" checked=""checked""", New Site("T\admin").Open())
    End Sub

    <Fact>
    Public Sub GridPageSizeIsSavedPerAccount()
        ' 21 added accounts plus Reset's 4 administrators give 25 rows.
        AddAccounts(21)
        Dim site As New Site("T\admin")
        site.Open()
        Assert.Equal(20, Names(site.PostBack("GridActionsComboBox", "", "GridActionsComboBox", "20")).Count)
        Assert.Equal(20, Names(New Site("T\admin").Open()).Count)

        ' Another account keeps its own size, and Save stores it.
        Dim other As New Site("T\member1")
        ' T\member1 has no GridSettings row, so its grid shows 10 rows per page.
        Assert.Equal(10, Names(other.Open()).Count)
        other.PostBack("GridActionsComboBox", "", "GridActionsComboBox", "Save")
        Assert.Equal("10", Database.Query("SELECT PageSize FROM GridSettings WHERE UserID = 'T\member1'"))

        ' The value "0" shows all 25 administrators on one page and saves that choice.
        Dim html As String = site.PostBack("GridActionsComboBox", "", "GridActionsComboBox", "0")
        Assert.Equal(25, Names(html).Count)
        Assert.Contains("displayPopupMessage('Grid Settings Successfully Saved.')", html)
        html = New Site("T\admin").Open()
        Assert.Equal(25, Names(html).Count)
        ' With every row on one page, no next-page link is rendered.
        Assert.DoesNotContain("rgPageNext", html)
    End Sub

    <Fact>
    Public Sub PagingAndSortingTheList()
        AddAccounts(21)
        Dim site As New Site("T\admin")
        ' 25 rows at 10 per page make 3 pages.
        Assert.Contains("Page 1 of 3", site.Open())
        ' The first sort postback on UserSecurityGroup orders the names ascending, which puts "AD
        ' Admins" before "Ann Admin" because d comes before n.
        Dim ascending As List(Of String) = Names(site.PostBack("RadGrid1", "Sort$UserSecurityGroup"))
        Assert.Equal({"AD Admins", "Ann Admin", "Empty Team", "Local Team", "User 01"}, ascending.Take(5).ToArray())
        ' Sending the same sort command again reverses the order.
        Dim descending As List(Of String) = Names(site.PostBack("RadGrid1", "Sort$UserSecurityGroup"))
        Assert.Equal({"User 21", "User 20", "User 19"}, descending.Take(3).ToArray())

        ' In descending order, positions 11 to 20 run from User 11 to User 02. Page 3 then holds
        ' User 01 and the four Reset administrators, ending with AD Admins.
        Dim secondPage As List(Of String) = Names(site.PostBack("RadGrid1", "Page$2"))
        Assert.Equal(10, secondPage.Count)
        Assert.Equal("User 11", secondPage.First())
        Dim lastPage As List(Of String) = Names(site.PostBack("RadGrid1", "Page$Next"))
        Assert.Equal(5, lastPage.Count)
        Assert.Equal("AD Admins", lastPage.Last())
    End Sub

    <Fact>
    Public Sub EmergencyAccessFollowsTheRestrictedFeature()
        ' Makes the EmergencyAccess account an administrator with the role, then turns every
        ' restricted feature off.
        Database.Query("INSERT INTO SecurityAdmins (SecurityAdminID, UserID) VALUES (5, 'Passwordstate\EmergencyAccess'); " &
                       "INSERT INTO SecurityAdminRoles (SecurityAdminID, RoleName) VALUES (5, 'PS Security Administrators'); UPDATE RestrictedFeatures SET Allowed = 0")
        Dim html As String = New Site("Passwordstate\EmergencyAccess").Open()
        Assert.Contains("stLink_Disabled", AddButton(html))
        Assert.Contains(RestrictedTip, AddButton(html))
        ' Both the rmDisabled class and the tip's title must sit in the same tag.
        Assert.Matches("rmDisabled[^>]*title=""" & RestrictedTip, Row(html, "Local Team"))

        Database.Query("UPDATE RestrictedFeatures SET Allowed = 1")
        ' A fresh Site opens a new session after the feature is allowed again.
        Dim site As New Site("Passwordstate\EmergencyAccess")
        html = site.Open()
        Assert.DoesNotContain("rmDisabled", html)
        site.PostBack("RadGrid1$r" & RowIndex(html, "Local Team") & "$RadMenu1", "0:0")
        Assert.Equal(0, CInt(Database.Query("SELECT COUNT(*) FROM SecurityAdmins WHERE SecurityAdminID = 3")))
        site.PostBack("AddButton", "")
        Assert.EndsWith("/add.aspx", site.Location)
    End Sub

    <Fact>
    Public Sub PassiveNodeDisablesChanges()
        ' Port 8081 is the instance this test expects to render the screen read-only.
        Dim html As String = New Site("T\admin", 8081).Open()
        Assert.Contains("stLink_Disabled", AddButton(html))
        Assert.Matches("<select name=""GridActionsComboBox""[^>]*disabled", html)
        Assert.Contains("rmDisabled", Row(html, "Local Team"))
    End Sub
End Class
