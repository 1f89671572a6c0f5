' Lists security administrator role assignments in a Telerik RadGrid and lets the user delete,
' edit or add them. Page_Load runs its checks and setup only on the first request. It turns off
' adding for the emergency access account when the restricted feature check returns False, and on
' a passive node. RadGrid1_ItemDataBound applies the same gating to each row's Delete menu item.
' Row keys are packed into one string joined by "¿", which RadMenu1_ItemClick and
' RadGrid1_ItemCommand split by position, so field order must match on both sides. Edits are
' handed to edit.aspx through session values.
Imports System
Imports System.Linq
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI
Imports Telerik.Web.UI.GridExcelBuilder
Imports Passwordstate

Partial Class admin_securityadmins_default
    Inherits System.Web.UI.Page

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            ' DirectCast throws InvalidCastException if the runtime object is not a
            ' DefaultProfile, rather than returning Nothing.
            Return DirectCast(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property


    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return DirectCast(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property


    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        ' Postbacks skip this setup; controls keep their state in view state, and the grid fetches
        ' rows through NeedDataSource.
        If Not Page.IsPostBack Then

            Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = System.Environment.NewLine + Common.ReturnCSSStyling()

            ' Saved layout is looked up per grid name and the screen resolution held in session.
            GridSetting.LoadGridSettings("SecurityAdministrators", Session("ScreenResolution"), RadGrid1)

            ' Passing True ends the response, so nothing below runs for a user without the role.
            If SecurityAdmin.QueryIfSecurityAdminRole("PS Security Administrators") = False Then Response.Redirect("/error/nonsecurityadmin.aspx", True)

            ' Only allow a real Security Administrator (logged in with a normal/fully qualified AD account) to add Security Admin/Administrator Roles for a general Security Group.
            ' If logged in with Emergency Access, disable the Add button.
            If Session("UserID") = "Passwordstate\EmergencyAccess" Then

                ' Add is disabled only when this check returns False; otherwise the emergency
                ' account keeps it.
                If RestrictedFeatures.QueryRestrictedFeature("ChangeSecAdminRoles") = False Then

                    AddButton.Enabled = False
                    ' Clearing the client script stops the button's browser-side action as well as
                    ' the server-side one.
                    AddButton.OnClientClick = Nothing
                    AddButton.ToolTip = ""
                    AddButton.ToolTip = "A Restricted Feature setting is preventing access to this menu, which can be found on the Administration -> Feature Access screen."
                    AddButton.CssClass = "stLink_Disabled"

                End If

            End If

            ' The change handler writes both the system setting and this session value, so the
            ' session copy is what gets restored here.
            ShowSecAdminMenus.SelectedValue = Session("ShowSecAdminMenus")

            ' Passive node mode disables grid actions and Add whichever account is logged in.
            If Session("PassiveNode") = True Then

                GridActionsComboBox.Enabled = False
                AddButton.Enabled = False
                AddButton.OnClientClick = Nothing
                AddButton.CssClass = "stLink_Disabled"

            End If


        End If

    End Sub


    Protected Sub AddButton_Click(sender As Object, e As EventArgs) Handles AddButton.Click
        Response.Redirect("add.aspx")
    End Sub


    Protected Sub RadGrid1_ItemDataBound(sender As Object, e As GridItemEventArgs) Handles RadGrid1.ItemDataBound

        If TypeOf e.Item Is GridDataItem Then

            Dim RadMenu1 As RadMenu = CType(e.Item.FindControl("RadMenu1"), RadMenu)
            ' ItemIndex indexes the owning table view's DataKeyValues, so each key name must be
            ' declared as a data key on the grid.
            Dim SecurityAdminID As String = CType(e.Item, GridDataItem).OwnerTableView.DataKeyValues(e.Item.ItemIndex)("SecurityAdminID").ToString()
            Dim SecurityGroupID As String = CType(e.Item, GridDataItem).OwnerTableView.DataKeyValues(e.Item.ItemIndex)("SecurityGroupID").ToString()
            Dim ADSecurityGroup As String = CType(e.Item, GridDataItem).OwnerTableView.DataKeyValues(e.Item.ItemIndex)("ADSecurityGroup").ToString()
            Dim UserID As String = CType(e.Item, GridDataItem).OwnerTableView.DataKeyValues(e.Item.ItemIndex)("UserID").ToString()
            Dim UserSecurityGroup As String = CType(e.Item, GridDataItem).OwnerTableView.DataKeyValues(e.Item.ItemIndex)("UserSecurityGroup").ToString()

            Dim value As String
            ' For IDs 7 and 3, an empty AD group, user "u1" and group "g" this gives "7¿3¿¿u1¿g";
            ' empty fields keep their slot, so positions stay fixed.
            value = SecurityAdminID & "¿" & SecurityGroupID & "¿" & ADSecurityGroup & "¿" & UserID & "¿" & UserSecurityGroup

            ' Storing the packed keys on the menu item lets RadMenu1_ItemClick read them back from
            ' e.Item.Value on postback.
            RadMenu1.FindItemByText("Delete").Value = value

            If Session("UserID") = "Passwordstate\EmergencyAccess" Then

                If RestrictedFeatures.QueryRestrictedFeature("ChangeSecAdminRoles") = False Then

                    RadMenu1.FindItemByText("Delete").Enabled = False
                    RadMenu1.FindItemByText("Delete").ToolTip = "A Restricted Feature setting is preventing access to this menu, which can be found on the Administration -> Feature Access screen."

                End If

            End If

            ' Passive node mode disables Delete regardless of the emergency access outcome above.
            If Session("PassiveNode") = True Then RadMenu1.FindItemByText("Delete").Enabled = False

        End If

    End Sub


    Protected Sub RadMenu1_ItemClick(sender As Object, e As RadMenuEventArgs)

        Dim strArr As [String]() = Nothing
        Dim newValue As String = e.Item.Value.ToString()

        ' Fields come back in the order built in RadGrid1_ItemDataBound; index 2, the AD group, is
        ' not passed to the delete call.
        strArr = newValue.Split("¿"c)
        Dim commandName As String = e.Item.Text

        If commandName = "Delete" Then
            ' Security Admin ID, Security Group ID, AD Security Group, UserID, User Security Group
            SecurityAdmin.DeleteSecurityAdministrator(strArr(0), strArr(1), strArr(3), strArr(4))
            ' Rebind raises NeedDataSource again, so the deleted row drops out of the grid.
            RadGrid1.Rebind()
        End If

    End Sub


    Protected Sub RadGrid1_ItemCommand(source As Object, e As GridCommandEventArgs) Handles RadGrid1.ItemCommand

        If e.CommandName = "EditRecord" Then

            Dim value As String
            Dim strArr As [String]() = Nothing
            value = e.CommandArgument.ToString

            strArr = value.Split("¿"c)

            ' With an argument such as "7¿3¿¿¿g" the fourth field is empty, so the else branch
            ' treats it as a security group with UserSGID 3.
            If Not strArr(3).ToString = "" Then

                Session("UserSGID") = strArr(3)
                Session("SecurityAdminID") = strArr(0)
                Session("UserSGType") = "User"
                Session("UserOrSecurityGroupName") = strArr(4)

                Response.Redirect("edit.aspx")

            Else

                Session("UserSGID") = strArr(1)
                Session("SecurityAdminID") = strArr(0)
                Session("UserSGType") = "SecurityGroup"
                Session("UserOrSecurityGroupName") = strArr(4)

                Response.Redirect("edit.aspx")

            End If

        End If

    End Sub


    Protected Sub GridActionsComboBox_SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs) Handles GridActionsComboBox.SelectedIndexChanged

        ' The combo value is "0", "Save" or a page size given as text.
        Dim pageSize As String = GridActionsComboBox.SelectedValue

        If pageSize = "0" Then
            ' "0" turns paging off and is also the value saved below in that case.
            RadGrid1.AllowPaging = False
        ElseIf pageSize = "Save" Then
            ' "Save" keeps the current page size and only persists it; the Integer is converted to
            ' text here.
            pageSize = RadGrid1.PageSize
        Else
            RadGrid1.AllowPaging = True
            ' Implicit conversion turns "50" into 50; text that is not numeric would throw
            ' InvalidCastException.
            RadGrid1.PageSize = pageSize
        End If

        GridSetting.SaveGridSettings("SecurityAdministrators", Session("ScreenResolution"), RadGrid1, pageSize)

        ' Returning to the first page avoids an index past the last page after the page size
        ' changes.
        RadGrid1.CurrentPageIndex = 0
        RadGrid1.Rebind()

        ' Resetting to the prompt item means choosing the same action again still changes the
        ' selection and raises this event.
        GridActionsComboBox.SelectedValue = "Grid Layout Actions..."

        Dim sb As New System.Text.StringBuilder
        sb.Append("displayPopupMessage('Grid Settings Successfully Saved.');")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "runJavaScript", sb.ToString(), True)

    End Sub


    Protected Sub RadGrid1_NeedDataSource(source As Object, e As GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource

        ' NeedDataSource is called whenever the grid needs rows, including after each Rebind.
        RadGrid1.DataSource = SecurityAdmin.QuerySecurityAdmins("", "")

    End Sub


    Private Sub RadGrid1_Init(ByVal sender As Object, ByVal e As EventArgs) Handles RadGrid1.Init

        Dim menu As GridFilterMenu = RadGrid1.FilterMenu
        Dim i As Integer = 0

        ' The index advances only when an item is kept, because RemoveAt shifts later items down
        ' and advancing after a removal would skip one.
        While i < menu.Items.Count
            If menu.Items(i).Text = "NoFilter" Or _
                menu.Items(i).Text = "Contains" Or _
                menu.Items(i).Text = "DoesNotContain" Or _
                menu.Items(i).Text = "StartsWith" Or _
                menu.Items(i).Text = "EndsWith" Or _
                menu.Items(i).Text = "EqualTo" Or _
                menu.Items(i).Text = "NotEqualTo" Or _
                menu.Items(i).Text = "GreaterThan" Or _
                menu.Items(i).Text = "LessThan" Or _
                menu.Items(i).Text = "GreaterThanOrEqualTo" Or _
                menu.Items(i).Text = "LessThanOrEqualTo" Then

                i = i + 1

            Else

                menu.Items.RemoveAt(i)

            End If

        End While

    End Sub


    Protected Sub RadGrid1_PreRender(sender As Object, e As EventArgs) Handles RadGrid1.PreRender

        Dim nestedViewItems As GridItem() = RadGrid1.MasterTableView.GetItems(GridItemType.NestedView)
        Dim nestedViewItem As GridNestedViewItem
        For Each nestedViewItem In nestedViewItems

            Dim lblShowAddEdit As System.Web.UI.WebControls.Label = DirectCast(nestedViewItem.FindControl("Label1"), System.Web.UI.WebControls.Label)

            ' An empty label means the nested view has nothing to show, so the parent row's expand
            ' control is removed.
            If lblShowAddEdit.Text = "" Then

                Dim parentItem As GridDataItem = nestedViewItem.ParentItem
                Dim expandCell As TableCell = parentItem("ExpandColumn")
                expandCell.Controls.Clear()

            End If

        Next

    End Sub


    Private Sub ShowSecAdminMenus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ShowSecAdminMenus.SelectedIndexChanged

        ' CBool accepts the list's "True"/"False" text; the setting is saved system-wide and
        ' copied into session for this user.
        SystemSetting.UpdateShowSecAdminMenus(CBool(ShowSecAdminMenus.SelectedValue))
        Session("ShowSecAdminMenus") = ShowSecAdminMenus.SelectedValue

        Dim sb As New System.Text.StringBuilder
        sb.Append("displayPopupMessage('Setting Successfully Saved.');")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "runJavaScript", sb.ToString(), True)

    End Sub

End Class
