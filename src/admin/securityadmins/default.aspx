<%@ Page Language="vb" AutoEventWireup="false" CodeFile="default.aspx.vb" Inherits="admin_securityadmins_default" ViewStateEncryptionMode="Always" %>

<%@ Register TagPrefix="telerik" Namespace="Telerik.Web.UI" Assembly="Telerik.Web.UI" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server" id="Head1">
    <link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
    <link href="~/App_Themes/Menu.Metro.css" rel="stylesheet" type="text/css" />
<script type="text/javascript" src="/App_JScript/jquery-1.12.4.min.js"></script>
<script type="text/javascript" src="/App_JScript/cs_library-8397.min.js"></script>
<title></title>
    <asp:Literal ID="litHead" runat="server"></asp:Literal>
    <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
<script type="text/javascript">

    function onGridMenuClicked(sender, eventArgs) {
        var item = eventArgs.get_item();

        if (item.get_text() == 'Delete') {
            var proceed = confirm("Are you sure you wish to delete the user's Security Administrators privileges?");
            if (!proceed)
                eventArgs.set_cancel(true);
            else
                displayPopupMessage("Security Administrator Privileges Removed.");
        }
    }
</script>
    </telerik:RadCodeBlock>
</head>
<body>
    <form id="form1" runat="server">
    <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600">
     </telerik:RadScriptManager>
     <telerik:RadAjaxManager AsyncPostBackTimeout="3600" ID="RadAjaxManager1" runat="server">
            <AjaxSettings>
                <telerik:AjaxSetting AjaxControlID="RadGrid1">
                    <UpdatedControls>
                        <telerik:AjaxUpdatedControl ControlID="RadGrid1" />
                    </UpdatedControls>
                </telerik:AjaxSetting>
            </AjaxSettings>
    </telerik:RadAjaxManager>


<div id="outerPageContainer" class="outerPageContainer">
        <telerik:RadAjaxPanel ID="MainPanel" runat="server" Width="100%" Height="100%" CssClass="mainPanel">
        <div id="innerPageContainer" class="innerPageContainer" style="overflow: visible;">
            <div id="paddingContainer" class="paddingContainer">
         <div class="title"><asp:Image runat="server" ID="Image2" ImageUrl="~/images/black-security-admins-16.png" ImageAlign="Baseline" />&nbsp;Security Administrators</div> 
    <div class="line" style="width: 230px;"></div> 
    Listed below are the Security Administrators of Passwordstate, and their respective roles.
    <br /><br />
         <fieldset style="width: 798px;">
        <legend>Menu Visibility</legend>
        <div style="padding-top: 5px; padding-left: 5px;">
            If a user does not have a specific Security Administrator role, select if you would like to disable or hide the appropriate menu item(s).<br /><br />
        <asp:RadioButtonList runat="server" ID="ShowSecAdminMenus" style="float: left;" RepeatDirection="Horizontal" AutoPostBack="true">
            <asp:ListItem Value="True" Selected="True" Text="Disable the menus"></asp:ListItem>
            <asp:ListItem Value="False" Text="Hide the menus"></asp:ListItem>
        </asp:RadioButtonList>

        <br />
            </div>
        </fieldset>
    <br />

    <!-- HierarchyLoadMode is required as part of MasterTableView so the expand/collapse images show for the Security Groups rows -->
     <telerik:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" AllowSorting="True" Skin="Metro" AutoGenerateColumns="False" AllowColumnResize="True" ShowStatusBar="True"  EnableLinqExpressions="false" PageSize="10" Width="800" >
        <PagerStyle Mode="NextPrevAndNumeric" />
        <MasterTableView DataKeyNames="SecurityAdminID,SecurityGroupID,ADSecurityGroup,UserID,UserSecurityGroup" ClientDataKeyNames="SecurityAdminID,SecurityGroupID,ADSecurityGroup,UserID,UserSecurityGroup" HierarchyLoadMode="Client"  >
            <Columns>

                <telerik:GridTemplateColumn UniqueName="ActionsColumn" HeaderText="Actions" AllowFiltering="false" HeaderStyle-HorizontalAlign="Center" ItemStyle-HorizontalAlign="Left" ItemStyle-Width="60">
                    <ItemTemplate>
        <telerik:RadMenu runat="server" id="RadMenu1" Skin="Metro" style="padding-left: 15px; z-index: 10;" OnClientItemClicking="onGridMenuClicked" BorderColor="Transparent" BackColor="Transparent" ForeColor="Transparent" ClickToOpen="True" OnItemClick="RadMenu1_ItemClick" ExpandAnimation-Duration="1" CollapseAnimation-Duration="1" >
                            <Items>
                                <telerik:RadMenuItem runat="server" style="height:18px; margin-top: -2px; cursor: pointer;" PostBack="false" GroupSettings-OffsetY="2" GroupSettings-OffsetX="1" ImageUrl="~/images/action3.png" HoveredImageUrl="~/images/action3_hover.png" ExpandedImageUrl="~/images/action3_expanded.png">
                                    <Items>
                                        <telerik:RadMenuItem runat="server" FocusedCssClass="BaseColor" Text="Delete" ImageUrl="~/images/black-delete-16.png" style="cursor: pointer;"></telerik:RadMenuItem>
                                    </Items>
                                </telerik:RadMenuItem>
                            </Items>
                        </telerik:RadMenu>
                    </ItemTemplate>
                </telerik:GridTemplateColumn>

                <telerik:GridTemplateColumn UniqueName="UserSecurityGroup" DataField="UserSecurityGroup" SortExpression="UserSecurityGroup" HeaderText="User or Security Group" HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left">
                    <ItemTemplate>
            <asp:Image runat="server" ID="SecurityGroupImage" BorderWidth="0" Style="vertical-align: middle; width: 12px; height: 12px;" ImageUrl='<%# IIf(Not DataBinder.Eval(Container.DataItem, "SecurityGroupID").ToString() = "", IIf(DataBinder.Eval(Container.DataItem, "ADSecurityGroup") = "1", "~/images/securitygroups.png", "~/images/securitygroupslocal.png"), "~/images/useraccount.png") %>' />
                <asp:LinkButton runat="server" ID="LinkButton1" CssClass="GridHyperlink" CommandName="EditRecord" CommandArgument='<%# String.Format("{0}¿{1}¿{2}¿{3}¿{4}", Eval("SecurityAdminID"), Eval("SecurityGroupID"), Eval("ADSecurityGroup"), HttpUtility.HtmlEncode(Eval("UserID")), Eval("UserSecurityGroup")) %>'><%# HttpUtility.HtmlEncode(Eval("UserSecurityGroup"))%></asp:LinkButton>
            </ItemTemplate>
                </telerik:GridTemplateColumn>
                
                <telerik:GridTemplateColumn UniqueName="RoleCount" DataField="RoleCount" SortExpression="RoleCount" HeaderText="Number of Roles" HeaderStyle-HorizontalAlign="Center" ItemStyle-HorizontalAlign="Center" HeaderStyle-Width="140" DataType="System.Int32" AllowFiltering="false">
                    <ItemTemplate><%# HttpUtility.HtmlEncode(Eval("RoleCount"))%></ItemTemplate>
                </telerik:GridTemplateColumn>

            </Columns>
            <NestedViewSettings DataSourceID="SqlDataSource2">
                <ParentTableRelation>
                    <telerik:GridRelationFields DetailKeyField="SecurityGroupID" MasterKeyField="SecurityGroupID" />
                </ParentTableRelation>
            </NestedViewSettings>
            <NestedViewTemplate>
        <!-- Don't need to see the following label - it's just there so we can test in the RadGrid1_PreRender method if we need to hide the expansion arrow image if there are no records -->
        <asp:Label runat="server" ID="Label1" Visible="False" Text='<%# Eval("SecurityGroupID") %>'></asp:Label>
        
        <asp:Repeater ID="Repeater1" runat="server" DataSourceID="SqlDataSource2"> 
             <ItemTemplate>
             
                 <div style="padding-left: 83px; padding-bottom: 5px;">
                     <asp:Image runat="server" ID="SecurityGroupImage2" BorderWidth="0" Style="vertical-align: middle; width: 12px; height: 12px;" ImageUrl="~/images/useraccount.png" />
                     <%# HttpUtility.HtmlEncode(DataBinder.Eval(Container.DataItem, "FirstName"))%> 
                     <%# HttpUtility.HtmlEncode(DataBinder.Eval(Container.DataItem, "Surname"))%> 
                     (<%# HttpUtility.HtmlEncode(DataBinder.Eval(Container.DataItem, "UserID"))%>) 
                     <br />
                </div>

          </ItemTemplate>
       </asp:Repeater>
    </NestedViewTemplate>
        </MasterTableView>
         <GroupingSettings CaseSensitive="false" />
         <ClientSettings AllowColumnsReorder="True" ReorderColumnsOnClient="False" ColumnsReorderMethod="Reorder" EnableRowHoverStyle="True" >
            <Selecting AllowRowSelect="false" />
            <Resizing AllowResizeToFit="true" AllowColumnResize="true" AllowRowResize="false" ResizeGridOnColumnResize="false" ClipCellContentOnResize="false" EnableRealTimeResize="false" />
         </ClientSettings>
        <FilterMenu EnableTheming="True" Skin="Metro" CollapseAnimation-Duration="200" CollapseAnimation-Type="OutQuint">
        </FilterMenu>
     </telerik:RadGrid>
 <asp:SqlDataSource ID="SqlDataSource2" runat="server" ProviderName="System.Data.SqlClient" SelectCommand="SELECT SecurityGroupsMembership.SecurityGroupID, UserAccounts.UserID, UserAccounts.FirstName, UserAccounts.Surname FROM [UserAccounts] INNER JOIN [SecurityGroupsMembership] on SecurityGroupsMembership.UserID = UserAccounts.UserID WHERE SecurityGroupID=@SecurityGroupID ORDER BY FirstName, Surname" ConnectionString="<%$ ConnectionStrings:PasswordstateConnectionString %>">
        <SelectParameters>
            <asp:Parameter Name="SecurityGroupID" />
        </SelectParameters>
     </asp:SqlDataSource>
    <div style="margin-top: 8px;">
    <asp:LinkButton ID="AddButton" CssClass="stLink" CausesValidation="false" ToolTip="Add a user, specifying all details manually" runat="server">Add</asp:LinkButton>&nbsp;|&nbsp;
    <div runat="server" ID="GridActions" style="display:inline;">
        <telerik:RadComboBox runat="server" id="GridActionsComboBox" Skin="Metro" Width="160" AutoPostBack="true" OnClientSelectedIndexChanging="GridActionsIndexChanging">
               <Items>
                   <telerik:RadComboBoxItem runat="server" Text="Grid Layout Actions..." Font-Italic="true"></telerik:RadComboBoxItem> 
                   <telerik:RadComboBoxItem runat="server" Text="Save Grid Layout" Value="Save" ImageUrl="/images/black-save-16.png"></telerik:RadComboBoxItem>
                   <telerik:RadComboBoxItem runat="server" Text="Reset to 10 Records" Value="10" ImageUrl="/images/black-bars-10-16.png"></telerik:RadComboBoxItem> 
                    <telerik:RadComboBoxItem runat="server" Text="Reset to 20 Records" Value="20" ImageUrl="/images/black-bars-20-16.png"></telerik:RadComboBoxItem> 
                    <telerik:RadComboBoxItem runat="server" Text="Reset to 30 Records" Value="30" ImageUrl="/images/black-bars-30-16.png"></telerik:RadComboBoxItem> 
                    <telerik:RadComboBoxItem runat="server" Text="Reset to 40 Records" Value="40"   ImageUrl="/images/black-bars-40-16.png"></telerik:RadComboBoxItem> 
                    <telerik:RadComboBoxItem runat="server" Text="Reset to 50 Records" Value="50" ImageUrl="/images/black-bars-50-16.png"></telerik:RadComboBoxItem> 
                    <telerik:RadComboBoxItem runat="server" Text="Reset to All Records" Value="0" ImageUrl="/images/black-bars-all-16.png"></telerik:RadComboBoxItem>
               </Items>
         </telerik:RadComboBox>
    </div>
    </div>
</div>
            </div>
        </telerik:RadAjaxPanel>
        <!-- popupmessage is used to display a message from the bottom of the screen informing the user of certain progress to their actions -->
        
    </div>
    </form>
</body>
</html>
