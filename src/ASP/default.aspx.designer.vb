Option Explicit On

Imports System.Collections.Specialized
Imports System.Globalization
Imports System.Reflection
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope>
Partial Public Class admin_securityadmins_default_aspx
    Inherits Global.admin_securityadmins_default
    Implements System.Web.SessionState.IRequiresSessionState

    Private Const PageVirtualPath As String = "/Passwordstate8/admin/securityadmins/default.aspx"

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object
    Private Shared __PageInspector_SetTraceDataMethod As MethodInfo = __PageInspector_LoadHelper("SetTraceData")
    Private Shared __PageInspector_BeginRenderTracingMethod As MethodInfo = __PageInspector_LoadHelper("BeginRenderTracing")
    Private Shared __PageInspector_EndRenderTracingMethod As MethodInfo = __PageInspector_LoadHelper("EndRenderTracing")

    <DebuggerNonUserCode>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/admin/securityadmins/default.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies As String() = New String() {"~/admin/securityadmins/default.aspx", "~/admin/securityadmins/default.aspx.vb"}
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode>
    Private Function __BuildControl__control2() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 208, 68, True})
        Return literal
    End Function

    Private Shared Function __PageInspector_LoadHelper(helperName As String) As MethodInfo
        Dim helperType As Type = Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=15.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
        If helperType IsNot Nothing Then
            Return helperType.GetMethod(helperName)
        Else
            Return Nothing
        End If
    End Function

    Private Sub __PageInspector_SetTraceData(parameters As Object())
        If __PageInspector_SetTraceDataMethod IsNot Nothing Then
            __PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
        End If
    End Sub

    Private Sub __PageInspector_BeginRenderTracing(parameters As Object())
        If __PageInspector_BeginRenderTracingMethod IsNot Nothing Then
            __PageInspector_BeginRenderTracingMethod.Invoke(Nothing, parameters)
        End If
    End Sub

    Private Sub __PageInspector_EndRenderTracing(parameters As Object())
        If __PageInspector_EndRenderTracingMethod IsNot Nothing Then
            __PageInspector_EndRenderTracingMethod.Invoke(Nothing, parameters)
        End If
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control3() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "~/App_Themes/stylesheet-8000.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        __PageInspector_SetTraceData(New Object() {link, Nothing, 312, 81, False})
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control4() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "~/App_Themes/Menu.Metro.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        __PageInspector_SetTraceData(New Object() {link, Nothing, 395, 76, False})
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control5() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/jquery-1.12.4.min.js""></script>" & vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/cs_library-8397.min.js""></script>" & vbCrLf)
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 471, 168, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control6() As HtmlTitle
        Dim title As New HtmlTitle()
        __PageInspector_SetTraceData(New Object() {title, Nothing, 639, 15, False})
        Return title
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControllitHead() As Literal
        Dim headLiteral As New Literal()
        litHead = headLiteral
        headLiteral.ID = "litHead"
        __PageInspector_SetTraceData(New Object() {headLiteral, Nothing, 656, 43, False})
        Return headLiteral
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control7() As Telerik.Web.UI.RadCodeBlock
        Dim codeBlock As New Telerik.Web.UI.RadCodeBlock()
        codeBlock.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control7))
        __PageInspector_SetTraceData(New Object() {codeBlock, Nothing, 701, 980, False})
        Return codeBlock
    End Function

    Private Sub __Render__control7(__w As HtmlTextWriter, parameterContainer As Control)
        __PageInspector_BeginRenderTracing(New Object() {__w, PageVirtualPath, 738, 349, True})
        Me.WriteUTF8ResourceString(__w, 0, 349, True)
        __PageInspector_EndRenderTracing(New Object() {__w})
        __PageInspector_BeginRenderTracing(New Object() {__w, PageVirtualPath, 1087, 131, False})
        __w.Write(Telerik.Web.SkinRegistrar.GetWebResourceUrl(Me.Page, GetType(Telerik.Web.UI.RadGrid), "Telerik.Web.UI.Skins.Metro.Common.radActionsSprite.png"))
        __PageInspector_EndRenderTracing(New Object() {__w})
        __PageInspector_BeginRenderTracing(New Object() {__w, PageVirtualPath, 1218, 440, True})
        Me.WriteUTF8ResourceString(__w, 349, 440, True)
        __PageInspector_EndRenderTracing(New Object() {__w})
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control8() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf &
            "<script type=""text/javascript"">" & vbCrLf &
            vbCrLf &
            "    function onGridMenuClicked(sender, eventArgs) {" & vbCrLf &
            "        var item = eventArgs.get_item();" & vbCrLf &
            vbCrLf &
            "        if (item.get_text() == 'Delete') {" & vbCrLf &
            "            var proceed = confirm(""Are you sure you wish to delete the user's Security Administrators privileges?"");" & vbCrLf &
            "            if (!proceed)" & vbCrLf &
            "                eventArgs.set_cancel(true);" & vbCrLf &
            "            else" & vbCrLf &
            "                displayPopupMessage(""Security Administrator Privileges Removed."");" & vbCrLf &
            "        }" & vbCrLf &
            "    }" & vbCrLf &
            "</script>" & vbCrLf)
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 1739, 499, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlRadCodeBlock1() As Telerik.Web.UI.RadCodeBlock
        Dim codeBlock As New Telerik.Web.UI.RadCodeBlock()
        RadCodeBlock1 = codeBlock
        codeBlock.ID = "RadCodeBlock1"
        Dim parser As IParserAccessor = codeBlock
        parser.AddParsedSubObject(__BuildControl__control8())
        __PageInspector_SetTraceData(New Object() {codeBlock, Nothing, 1683, 578, False})
        Return codeBlock
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlHead1() As HtmlHead
        Dim head As New HtmlHead("head")
        Head1 = head
        head.ID = "Head1"
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(__BuildControl__control3())
        parser.AddParsedSubObject(__BuildControl__control4())
        parser.AddParsedSubObject(__BuildControl__control5())
        parser.AddParsedSubObject(__BuildControl__control6())
        parser.AddParsedSubObject(__BuildControllitHead())
        parser.AddParsedSubObject(__BuildControl__control7())
        parser.AddParsedSubObject(__BuildControlRadCodeBlock1())
        __PageInspector_SetTraceData(New Object() {head, Nothing, 276, 1994, False})
        Return head
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control9() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 2270, 14, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control10() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "    ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 2316, 6, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlRadScriptManager1() As Telerik.Web.UI.RadScriptManager
        Dim scriptManager As New Telerik.Web.UI.RadScriptManager()
        RadScriptManager1 = scriptManager
        scriptManager.ID = "RadScriptManager1"
        scriptManager.AsyncPostBackTimeout = 3600
        __PageInspector_SetTraceData(New Object() {scriptManager, Nothing, 2322, 119, False})
        Return scriptManager
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control11() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "     ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 2441, 7, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control15() As Telerik.Web.UI.AjaxUpdatedControl
        Dim updatedControl As New Telerik.Web.UI.AjaxUpdatedControl()
        updatedControl.ControlID = "RadGrid1"
        Return updatedControl
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control14(__ctrl As Telerik.Web.UI.AjaxUpdatedControlsCollection)
        __ctrl.Add(__BuildControl__control15())
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control13() As Telerik.Web.UI.AjaxSetting
        Dim setting As New Telerik.Web.UI.AjaxSetting()
        setting.AjaxControlID = "RadGrid1"
        __BuildControl__control14(setting.UpdatedControls)
        Return setting
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control12(__ctrl As Telerik.Web.UI.AjaxSettingsCollection)
        __ctrl.Add(__BuildControl__control13())
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControlRadAjaxManager1() As Telerik.Web.UI.RadAjaxManager
        Dim ajaxManager As New Telerik.Web.UI.RadAjaxManager()
        RadAjaxManager1 = ajaxManager
        ajaxManager.ApplyStyleSheetSkin(Me)
        ajaxManager.ID = "RadAjaxManager1"
        CType(ajaxManager, IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")
        __BuildControl__control12(ajaxManager.AjaxSettings)
        __PageInspector_SetTraceData(New Object() {ajaxManager, Nothing, 2448, 412, False})
        Return ajaxManager
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control16() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & vbCrLf & "<div id=""outerPageContainer"" class=""outerPageContainer"">" & vbCrLf & "        ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 2860, 70, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control17() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf &
            "        <div id=""innerPageContainer"" class=""innerPageContainer"" style=""overflow: visible;"">" & vbCrLf &
            "            <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf &
            "         <div class=""title"">")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 3030, 189, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlImage2() As Image
        Dim titleImage As New Image()
        Image2 = titleImage
        titleImage.ApplyStyleSheetSkin(Me)
        titleImage.ID = "Image2"
        titleImage.ImageUrl = "~/images/black-security-admins-16.png"
        titleImage.ImageAlign = ImageAlign.Baseline
        __PageInspector_SetTraceData(New Object() {titleImage, Nothing, 3219, 111, False})
        Return titleImage
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control18() As LiteralControl
        Dim literal As New LiteralControl("&nbsp;Security Administrators</div> " & vbCrLf &
            "    <div class=""line"" style=""width: 230px;""></div> " & vbCrLf &
            "    Listed below are the Security Administrators of Passwordstate, and their respective roles." & vbCrLf &
            "    <br /><br />" & vbCrLf &
            "         <fieldset style=""width: 798px;"">" & vbCrLf &
            "        <legend>Menu Visibility</legend>" & vbCrLf &
            "        <div style=""padding-top: 5px; padding-left: 5px;"">" & vbCrLf &
            "            If a user does not have a specific Security Administrator role, select if you would like to disable or hide the appropriate menu item(s).<br /><br />" & vbCrLf &
            "        ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 3330, 521, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control20() As ListItem
        Dim disableItem As New ListItem()
        disableItem.Value = "True"
        disableItem.Selected = True
        disableItem.Text = "Disable the menus"
        Return disableItem
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control21() As ListItem
        Dim hideItem As New ListItem()
        hideItem.Value = "False"
        hideItem.Text = "Hide the menus"
        Return hideItem
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control19(__ctrl As ListItemCollection)
        __ctrl.Add(__BuildControl__control20())
        __ctrl.Add(__BuildControl__control21())
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControlShowSecAdminMenus() As RadioButtonList
        Dim menuList As New RadioButtonList()
        ShowSecAdminMenus = menuList
        menuList.ApplyStyleSheetSkin(Me)
        menuList.ID = "ShowSecAdminMenus"
        menuList.RepeatDirection = RepeatDirection.Horizontal
        menuList.AutoPostBack = True
        CType(menuList, IAttributeAccessor).SetAttribute("style", "float: left;")
        __BuildControl__control19(menuList.Items)
        __PageInspector_SetTraceData(New Object() {menuList, Nothing, 3851, 321, False})
        Return menuList
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control22() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & vbCrLf &
            "        <br />" & vbCrLf &
            "            </div>" & vbCrLf &
            "        </fieldset>" & vbCrLf &
            "    <br />" & vbCrLf &
            vbCrLf &
            "    <!-- HierarchyLoadMode is required as part of MasterTableView so the expand/collapse images show for the Security Groups rows -->" & vbCrLf &
            "     ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 4172, 215, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control25() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf &
            "        <!-- Don't need to see the following label - it's just there so we can test in the RadGrid1_PreRender method if we need to hide the expansion arrow image if there are no records -->" & vbCrLf &
            "        ")
        literal.TemplateControl = Me
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 8108, 201, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control26() As Label
        Dim groupLabel As New Label()
        groupLabel.TemplateControl = Me
        groupLabel.ApplyStyleSheetSkin(Me)
        groupLabel.ID = "Label1"
        groupLabel.Visible = False
        AddHandler groupLabel.DataBinding, AddressOf __DataBinding__control26
        __PageInspector_SetTraceData(New Object() {groupLabel, Nothing, 8309, 103, False})
        Return groupLabel
    End Function

    Public Sub __DataBinding__control26(sender As Object, e As EventArgs)
        Dim groupLabel As Label = CType(sender, Label)
        Dim container As Telerik.Web.UI.GridItem = CType(CObj(groupLabel.BindingContainer), Telerik.Web.UI.GridItem)
        If Me.Page.GetDataItem() IsNot Nothing Then
            groupLabel.Text = Convert.ToString(Me.Eval("SecurityGroupID"), CultureInfo.CurrentCulture)
        End If
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control27() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "        " & vbCrLf & "        ")
        literal.TemplateControl = Me
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 8412, 20, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control30() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "             " & vbCrLf & "                 <div style=""padding-left: 83px; padding-bottom: 5px;"">" & vbCrLf & "                     ")
        literal.TemplateControl = Me
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 8537, 111, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control31() As Image
        Dim userImage As New Image()
        userImage.TemplateControl = Me
        userImage.ApplyStyleSheetSkin(Me)
        userImage.ID = "SecurityGroupImage2"
        userImage.BorderWidth = New Unit(0.0R, UnitType.Pixel)
        userImage.ImageUrl = "~/images/useraccount.png"
        CType(userImage, IAttributeAccessor).SetAttribute("Style", "vertical-align: middle; width: 12px; height: 12px;")
        __PageInspector_SetTraceData(New Object() {userImage, Nothing, 8648, 176, False})
        Return userImage
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control32() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(4, 3)
        literal.TemplateControl = Me
        literal.SetStaticString(0, vbCrLf & "                     ")
        literal.SetStaticString(1, " " & vbCrLf & "                     ")
        literal.SetStaticString(2, " " & vbCrLf & "                     (")
        literal.SetStaticString(3, ") " & vbCrLf & "                     <br />" & vbCrLf & "                </div>" & vbCrLf & vbCrLf & "          ")
        AddHandler literal.DataBinding, AddressOf __DataBind__control32
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 8824, 304, False})
        Return literal
    End Function

    Public Sub __DataBind__control32(sender As Object, e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As RepeaterItem = CType(CObj(literal.BindingContainer), RepeaterItem)
        literal.SetDataBoundString(0, Convert.ToString(HttpUtility.HtmlEncode(DataBinder.Eval(container.DataItem, "FirstName")), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(1, Convert.ToString(HttpUtility.HtmlEncode(DataBinder.Eval(container.DataItem, "Surname")), CultureInfo.CurrentCulture))
        literal.SetDataBoundString(2, Convert.ToString(HttpUtility.HtmlEncode(DataBinder.Eval(container.DataItem, "UserID")), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control29(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(__BuildControl__control30())
        parser.AddParsedSubObject(__BuildControl__control31())
        parser.AddParsedSubObject(__BuildControl__control32())
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control28() As Repeater
        Dim membersRepeater As New Repeater()
        membersRepeater.TemplateControl = Me
        membersRepeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control29))
        membersRepeater.ID = "Repeater1"
        membersRepeater.DataSourceID = "SqlDataSource2"
        __PageInspector_SetTraceData(New Object() {membersRepeater, Nothing, 8432, 805, False})
        Return membersRepeater
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control33() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "    ")
        literal.TemplateControl = Me
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 9237, 6, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control24(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(__BuildControl__control25())
        parser.AddParsedSubObject(__BuildControl__control26())
        parser.AddParsedSubObject(__BuildControl__control27())
        parser.AddParsedSubObject(__BuildControl__control28())
        parser.AddParsedSubObject(__BuildControl__control33())
    End Sub

    <DebuggerNonUserCode>
    Public Function __ExtractValues__control24(__container As Control) As IOrderedDictionary
        Dim groupLabel As Label = CType(__container.FindControl("Label1"), Label)
        Dim values As New OrderedDictionary()
        If groupLabel IsNot Nothing Then
            values("SecurityGroupID") = groupLabel.Text
        End If
        Return values
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control37() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "        ")
        literal.TemplateControl = Me
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 5146, 10, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control42() As Telerik.Web.UI.RadMenuItem
        Dim deleteItem As New Telerik.Web.UI.RadMenuItem()
        deleteItem.ApplyStyleSheetSkin(Me)
        deleteItem.FocusedCssClass = "BaseColor"
        deleteItem.Text = "Delete"
        deleteItem.ImageUrl = "~/images/black-delete-16.png"
        CType(deleteItem, IAttributeAccessor).SetAttribute("style", "cursor: pointer;")
        __PageInspector_SetTraceData(New Object() {deleteItem, Nothing, 5865, 130, False})
        Return deleteItem
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control41(__ctrl As Telerik.Web.UI.RadMenuItemCollection)
        __ctrl.Add(__BuildControl__control42())
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control40() As Telerik.Web.UI.RadMenuItem
        Dim actionItem As New Telerik.Web.UI.RadMenuItem()
        actionItem.ApplyStyleSheetSkin(Me)
        actionItem.GroupSettings.OffsetY = 2
        actionItem.GroupSettings.OffsetX = 1
        actionItem.PostBack = False
        CType(actionItem, IAttributeAccessor).SetAttribute("style", "height:18px; margin-top: -2px; cursor: pointer;")
        actionItem.ImageUrl = "~/images/action3.png"
        actionItem.HoveredImageUrl = "~/images/action3_hover.png"
        actionItem.ExpandedImageUrl = "~/images/action3_expanded.png"
        __BuildControl__control41(actionItem.Items)
        __PageInspector_SetTraceData(New Object() {actionItem, Nothing, 5530, 543, False})
        Return actionItem
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control39(__ctrl As Telerik.Web.UI.RadMenuItemCollection)
        __ctrl.Add(__BuildControl__control40())
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control38() As Telerik.Web.UI.RadMenu
        Dim actionMenu As New Telerik.Web.UI.RadMenu()
        actionMenu.TemplateControl = Me
        actionMenu.ApplyStyleSheetSkin(Me)
        actionMenu.ID = "RadMenu1"
        actionMenu.Skin = "Metro"
        CType(actionMenu, IAttributeAccessor).SetAttribute("style", "padding-left: 15px; z-index: 10;")
        actionMenu.OnClientItemClicking = "onGridMenuClicked"
        actionMenu.BorderColor = System.Drawing.Color.Transparent
        actionMenu.BackColor = System.Drawing.Color.Transparent
        actionMenu.ForeColor = System.Drawing.Color.Transparent
        actionMenu.ClickToOpen = True
        actionMenu.ExpandAnimation.Duration = 1
        actionMenu.CollapseAnimation.Duration = 1
        __BuildControl__control39(actionMenu.Items)
        AddHandler actionMenu.ItemClick, AddressOf RadMenu1_ItemClick
        __PageInspector_SetTraceData(New Object() {actionMenu, Nothing, 5156, 975, False})
        Return actionMenu
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control43() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "                    ")
        literal.TemplateControl = Me
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 6131, 22, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control36(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(__BuildControl__control37())
        parser.AddParsedSubObject(__BuildControl__control38())
        parser.AddParsedSubObject(__BuildControl__control43())
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control35() As Telerik.Web.UI.GridTemplateColumn
        Dim actionsColumn As New Telerik.Web.UI.GridTemplateColumn()
        actionsColumn.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control36), Nothing)
        actionsColumn.UniqueName = "ActionsColumn"
        actionsColumn.HeaderText = "Actions"
        actionsColumn.AllowFiltering = False
        actionsColumn.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        actionsColumn.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        actionsColumn.ItemStyle.Width = New Unit(60.0R, UnitType.Pixel)
        Return actionsColumn
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control46() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "            ")
        literal.TemplateControl = Me
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 6483, 14, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control47() As Image
        Dim groupImage As New Image()
        groupImage.TemplateControl = Me
        groupImage.ApplyStyleSheetSkin(Me)
        groupImage.ID = "SecurityGroupImage"
        groupImage.BorderWidth = New Unit(0.0R, UnitType.Pixel)
        CType(groupImage, IAttributeAccessor).SetAttribute("Style", "vertical-align: middle; width: 12px; height: 12px;")
        AddHandler groupImage.DataBinding, AddressOf __DataBinding__control47
        __PageInspector_SetTraceData(New Object() {groupImage, Nothing, 6497, 412, False})
        Return groupImage
    End Function

    Public Sub __DataBinding__control47(sender As Object, e As EventArgs)
        Dim groupImage As Image = CType(sender, Image)
        Dim container As Telerik.Web.UI.GridItem = CType(CObj(groupImage.BindingContainer), Telerik.Web.UI.GridItem)
        groupImage.ImageUrl = Convert.ToString(IIf(Not DataBinder.Eval(container.DataItem, "SecurityGroupID").ToString() = "", IIf(DataBinder.Eval(container.DataItem, "ADSecurityGroup") = "1", "~/images/securitygroups.png", "~/images/securitygroupslocal.png"), "~/images/useraccount.png"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control48() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "                ")
        literal.TemplateControl = Me
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 6909, 18, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control50() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(1, 1)
        AddHandler literal.DataBinding, AddressOf __DataBind__control50
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 7229, 30, False})
        Return literal
    End Function

    Public Sub __DataBind__control50(sender As Object, e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As Telerik.Web.UI.GridItem = CType(CObj(literal.BindingContainer), Telerik.Web.UI.GridItem)
        literal.SetDataBoundString(0, Convert.ToString(HttpUtility.HtmlEncode(Me.Eval("UserSecurityGroup")), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control49() As LinkButton
        Dim editLink As New LinkButton()
        editLink.TemplateControl = Me
        editLink.ApplyStyleSheetSkin(Me)
        editLink.ID = "LinkButton1"
        editLink.CssClass = "GridHyperlink"
        editLink.CommandName = "EditRecord"
        Dim parser As IParserAccessor = editLink
        parser.AddParsedSubObject(__BuildControl__control50())
        AddHandler editLink.DataBinding, AddressOf __DataBinding__control49
        __PageInspector_SetTraceData(New Object() {editLink, Nothing, 6927, 349, False})
        Return editLink
    End Function

    Public Sub __DataBinding__control49(sender As Object, e As EventArgs)
        Dim editLink As LinkButton = CType(sender, LinkButton)
        Dim container As Telerik.Web.UI.GridItem = CType(CObj(editLink.BindingContainer), Telerik.Web.UI.GridItem)
        editLink.CommandArgument = Convert.ToString(String.Format("{0}¿{1}¿{2}¿{3}¿{4}", Me.Eval("SecurityAdminID"), Me.Eval("SecurityGroupID"), Me.Eval("ADSecurityGroup"), HttpUtility.HtmlEncode(Me.Eval("UserID")), Me.Eval("UserSecurityGroup")), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control51() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "            ")
        literal.TemplateControl = Me
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 7276, 14, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control45(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(__BuildControl__control46())
        parser.AddParsedSubObject(__BuildControl__control47())
        parser.AddParsedSubObject(__BuildControl__control48())
        parser.AddParsedSubObject(__BuildControl__control49())
        parser.AddParsedSubObject(__BuildControl__control51())
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control44() As Telerik.Web.UI.GridTemplateColumn
        Dim userColumn As New Telerik.Web.UI.GridTemplateColumn()
        userColumn.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control45), Nothing)
        userColumn.UniqueName = "UserSecurityGroup"
        userColumn.DataField = "UserSecurityGroup"
        userColumn.SortExpression = "UserSecurityGroup"
        userColumn.HeaderText = "User or Security Group"
        userColumn.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        userColumn.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return userColumn
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control54() As DataBoundLiteralControl
        Dim literal As New DataBoundLiteralControl(1, 1)
        literal.TemplateControl = Me
        AddHandler literal.DataBinding, AddressOf __DataBind__control54
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 7656, 46, False})
        Return literal
    End Function

    Public Sub __DataBind__control54(sender As Object, e As EventArgs)
        Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As Telerik.Web.UI.GridItem = CType(CObj(literal.BindingContainer), Telerik.Web.UI.GridItem)
        literal.SetDataBoundString(0, Convert.ToString(HttpUtility.HtmlEncode(Me.Eval("RoleCount")), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control53(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(__BuildControl__control54())
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control55(__ctrl As TableItemStyle)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control52() As Telerik.Web.UI.GridTemplateColumn
        Dim roleColumn As New Telerik.Web.UI.GridTemplateColumn()
        roleColumn.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control53), Nothing)
        roleColumn.DataField = "RoleCount"
        roleColumn.UniqueName = "RoleCount"
        roleColumn.SortExpression = "RoleCount"
        roleColumn.HeaderText = "Number of Roles"
        roleColumn.DataType = GetType(Integer)
        roleColumn.AllowFiltering = False
        roleColumn.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        roleColumn.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        roleColumn.HeaderStyle.Width = New Unit(140.0R, UnitType.Pixel)
        __BuildControl__control55(roleColumn.ItemStyle)
        Return roleColumn
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control34(__ctrl As Telerik.Web.UI.GridColumnCollection)
        __ctrl.Add(__BuildControl__control35())
        __ctrl.Add(__BuildControl__control44())
        __ctrl.Add(__BuildControl__control52())
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControl__control58() As Telerik.Web.UI.GridRelationFields
        Dim relationFields As New Telerik.Web.UI.GridRelationFields()
        relationFields.DetailKeyField = "SecurityGroupID"
        relationFields.MasterKeyField = "SecurityGroupID"
        Return relationFields
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control57(__ctrl As Telerik.Web.UI.GridTableViewRelation)
        __ctrl.Add(__BuildControl__control58())
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control56(__ctrl As Telerik.Web.UI.GridNestedViewSettings)
        __ctrl.DataSourceID = "SqlDataSource2"
        __BuildControl__control57(__ctrl.ParentTableRelation)
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control23(__ctrl As Telerik.Web.UI.GridTableView)
        __ctrl.NestedViewTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control24), New ExtractTemplateValuesMethod(AddressOf __ExtractValues__control24))
        __ctrl.DataKeyNames = New String() {"SecurityAdminID", "SecurityGroupID", "ADSecurityGroup", "UserID", "UserSecurityGroup"}
        __ctrl.ClientDataKeyNames = New String() {"SecurityAdminID", "SecurityGroupID", "ADSecurityGroup", "UserID", "UserSecurityGroup"}
        __ctrl.HierarchyLoadMode = Telerik.Web.UI.GridChildLoadMode.Client
        __BuildControl__control34(__ctrl.Columns)
        __BuildControl__control56(__ctrl.NestedViewSettings)
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control59(__ctrl As Telerik.Web.UI.GridGroupingSettings)
        __ctrl.CaseSensitive = False
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control61(__ctrl As Telerik.Web.UI.GridSelecting)
        __ctrl.AllowRowSelect = False
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control62(__ctrl As Telerik.Web.UI.GridResizing)
        __ctrl.AllowResizeToFit = True
        __ctrl.AllowColumnResize = True
        __ctrl.AllowRowResize = False
        __ctrl.ResizeGridOnColumnResize = False
        __ctrl.ClipCellContentOnResize = False
        __ctrl.EnableRealTimeResize = False
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control60(__ctrl As Telerik.Web.UI.GridClientSettings)
        __ctrl.AllowColumnsReorder = True
        __ctrl.ReorderColumnsOnClient = False
        __ctrl.ColumnsReorderMethod = Telerik.Web.UI.GridClientSettings.GridColumnsReorderMethod.Reorder
        __ctrl.EnableRowHoverStyle = True
        __BuildControl__control61(__ctrl.Selecting)
        __BuildControl__control62(__ctrl.Resizing)
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control64(__ctrl As Telerik.Web.UI.AnimationSettings)
        __ctrl.Type = Telerik.Web.UI.AnimationType.OutQuint
        __ctrl.Duration = 200
    End Sub

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control63(__ctrl As Telerik.Web.UI.GridFilterMenu)
        __ctrl.Skin = "Metro"
        __ctrl.EnableTheming = True
        __BuildControl__control64(__ctrl.CollapseAnimation)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControlRadGrid1() As Telerik.Web.UI.RadGrid
        Dim grid As New Telerik.Web.UI.RadGrid()
        RadGrid1 = grid
        grid.ApplyStyleSheetSkin(Me)
        grid.ID = "RadGrid1"
        grid.AllowPaging = True
        grid.AllowSorting = True
        grid.Skin = "Metro"
        grid.AutoGenerateColumns = False
        CType(grid, IAttributeAccessor).SetAttribute("AllowColumnResize", "True")
        grid.ShowStatusBar = True
        grid.EnableLinqExpressions = False
        grid.PageSize = 10
        grid.Width = New Unit(800.0R, UnitType.Pixel)
        grid.PagerStyle.Mode = Telerik.Web.UI.GridPagerMode.NextPrevAndNumeric
        __BuildControl__control23(grid.MasterTableView)
        __BuildControl__control59(grid.GroupingSettings)
        __BuildControl__control60(grid.ClientSettings)
        __BuildControl__control63(grid.FilterMenu)
        __PageInspector_SetTraceData(New Object() {grid, Nothing, 4387, 5538, False})
        Return grid
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control65() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & " ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 9925, 3, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control67() As Parameter
        Dim groupParameter As New Parameter()
        groupParameter.Name = "SecurityGroupID"
        Return groupParameter
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control66(__ctrl As ParameterCollection)
        __ctrl.Add(__BuildControl__control67())
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControlSqlDataSource2() As SqlDataSource
        Dim dataSource As New SqlDataSource()
        SqlDataSource2 = dataSource
        dataSource.ID = "SqlDataSource2"
        dataSource.ProviderName = "System.Data.SqlClient"
        dataSource.SelectCommand = "SELECT SecurityGroupsMembership.SecurityGroupID, UserAccounts.UserID, UserAccounts.FirstName, UserAccounts.Surname FROM [UserAccounts] INNER JOIN [SecurityGroupsMembership] on SecurityGroupsMembership.UserID = UserAccounts.UserID WHERE SecurityGroupID=@SecurityGroupID ORDER BY FirstName, Surname"
        __BuildControl__control66(dataSource.SelectParameters)
        dataSource.ConnectionString = Convert.ToString(System.Web.Compilation.ConnectionStringsExpressionBuilder.GetConnectionString("PasswordstateConnectionString"), CultureInfo.CurrentCulture)
        __PageInspector_SetTraceData(New Object() {dataSource, Nothing, 9928, 633, False})
        Return dataSource
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control68() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "    <div style=""margin-top: 8px;"">" & vbCrLf & "    ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 10561, 42, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control69() As LiteralControl
        Dim literal As New LiteralControl("Add")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 10746, 3, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlAddButton() As LinkButton
        Dim addLink As New LinkButton()
        AddButton = addLink
        addLink.ApplyStyleSheetSkin(Me)
        addLink.ID = "AddButton"
        addLink.CssClass = "stLink"
        addLink.CausesValidation = False
        addLink.ToolTip = "Add a user, specifying all details manually"
        Dim parser As IParserAccessor = addLink
        parser.AddParsedSubObject(__BuildControl__control69())
        __PageInspector_SetTraceData(New Object() {addLink, Nothing, 10603, 163, False})
        Return addLink
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control70() As LiteralControl
        Dim literal As New LiteralControl("&nbsp;|&nbsp;" & vbCrLf & "    ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 10766, 19, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control71() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "        ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 10846, 10, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control73() As Telerik.Web.UI.RadComboBoxItem
        Dim comboItem As New Telerik.Web.UI.RadComboBoxItem()
        comboItem.ApplyStyleSheetSkin(Me)
        comboItem.Text = "Grid Layout Actions..."
        comboItem.Font.Italic = True
        __PageInspector_SetTraceData(New Object() {comboItem, Nothing, 11052, 76, False})
        Return comboItem
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control74() As Telerik.Web.UI.RadComboBoxItem
        Dim comboItem As New Telerik.Web.UI.RadComboBoxItem()
        comboItem.ApplyStyleSheetSkin(Me)
        comboItem.Text = "Save Grid Layout"
        comboItem.Value = "Save"
        comboItem.ImageUrl = "/images/black-save-16.png"
        __PageInspector_SetTraceData(New Object() {comboItem, Nothing, 11142, 101, False})
        Return comboItem
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control75() As Telerik.Web.UI.RadComboBoxItem
        Dim comboItem As New Telerik.Web.UI.RadComboBoxItem()
        comboItem.ApplyStyleSheetSkin(Me)
        comboItem.Text = "Reset to 10 Records"
        comboItem.Value = "10"
        comboItem.ImageUrl = "/images/black-bars-10-16.png"
        __PageInspector_SetTraceData(New Object() {comboItem, Nothing, 11257, 105, False})
        Return comboItem
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control76() As Telerik.Web.UI.RadComboBoxItem
        Dim comboItem As New Telerik.Web.UI.RadComboBoxItem()
        comboItem.ApplyStyleSheetSkin(Me)
        comboItem.Text = "Reset to 20 Records"
        comboItem.Value = "20"
        comboItem.ImageUrl = "/images/black-bars-20-16.png"
        __PageInspector_SetTraceData(New Object() {comboItem, Nothing, 11376, 105, False})
        Return comboItem
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control77() As Telerik.Web.UI.RadComboBoxItem
        Dim comboItem As New Telerik.Web.UI.RadComboBoxItem()
        comboItem.ApplyStyleSheetSkin(Me)
        comboItem.Text = "Reset to 30 Records"
        comboItem.Value = "30"
        comboItem.ImageUrl = "/images/black-bars-30-16.png"
        __PageInspector_SetTraceData(New Object() {comboItem, Nothing, 11495, 105, False})
        Return comboItem
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control78() As Telerik.Web.UI.RadComboBoxItem
        Dim comboItem As New Telerik.Web.UI.RadComboBoxItem()
        comboItem.ApplyStyleSheetSkin(Me)
        comboItem.Text = "Reset to 40 Records"
        comboItem.Value = "40"
        comboItem.ImageUrl = "/images/black-bars-40-16.png"
        __PageInspector_SetTraceData(New Object() {comboItem, Nothing, 11614, 105, False})
        Return comboItem
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control79() As Telerik.Web.UI.RadComboBoxItem
        Dim comboItem As New Telerik.Web.UI.RadComboBoxItem()
        comboItem.ApplyStyleSheetSkin(Me)
        comboItem.Text = "Reset to 50 Records"
        comboItem.Value = "50"
        comboItem.ImageUrl = "/images/black-bars-50-16.png"
        __PageInspector_SetTraceData(New Object() {comboItem, Nothing, 11733, 105, False})
        Return comboItem
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control80() As Telerik.Web.UI.RadComboBoxItem
        Dim comboItem As New Telerik.Web.UI.RadComboBoxItem()
        comboItem.ApplyStyleSheetSkin(Me)
        comboItem.Text = "Reset to All Records"
        comboItem.Value = "0"
        comboItem.ImageUrl = "/images/black-bars-all-16.png"
        __PageInspector_SetTraceData(New Object() {comboItem, Nothing, 11852, 106, False})
        Return comboItem
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControl__control72(__ctrl As Telerik.Web.UI.RadComboBoxItemCollection)
        __ctrl.Add(__BuildControl__control73())
        __ctrl.Add(__BuildControl__control74())
        __ctrl.Add(__BuildControl__control75())
        __ctrl.Add(__BuildControl__control76())
        __ctrl.Add(__BuildControl__control77())
        __ctrl.Add(__BuildControl__control78())
        __ctrl.Add(__BuildControl__control79())
        __ctrl.Add(__BuildControl__control80())
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControlGridActionsComboBox() As Telerik.Web.UI.RadComboBox
        Dim comboBox As New Telerik.Web.UI.RadComboBox()
        GridActionsComboBox = comboBox
        comboBox.ApplyStyleSheetSkin(Me)
        comboBox.ID = "GridActionsComboBox"
        comboBox.Skin = "Metro"
        comboBox.Width = New Unit(160.0R, UnitType.Pixel)
        comboBox.AutoPostBack = True
        comboBox.OnClientSelectedIndexChanging = "GridActionsIndexChanging"
        __BuildControl__control72(comboBox.Items)
        __PageInspector_SetTraceData(New Object() {comboBox, Nothing, 10856, 1152, False})
        Return comboBox
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control81() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "    ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 12008, 6, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlGridActions() As HtmlGenericControl
        Dim actionsDiv As New HtmlGenericControl("div")
        GridActions = actionsDiv
        actionsDiv.ID = "GridActions"
        CType(actionsDiv, IAttributeAccessor).SetAttribute("style", "display:inline;")
        Dim parser As IParserAccessor = actionsDiv
        parser.AddParsedSubObject(__BuildControl__control71())
        parser.AddParsedSubObject(__BuildControlGridActionsComboBox())
        parser.AddParsedSubObject(__BuildControl__control81())
        __PageInspector_SetTraceData(New Object() {actionsDiv, Nothing, 10785, 1235, False})
        Return actionsDiv
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control82() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "</div>" & vbCrLf & "            </div>" & vbCrLf & "        ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 12020, 50, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlMainPanel() As Telerik.Web.UI.RadAjaxPanel
        Dim panel As New Telerik.Web.UI.RadAjaxPanel()
        MainPanel = panel
        panel.ApplyStyleSheetSkin(Me)
        panel.ID = "MainPanel"
        panel.Width = New Unit(100.0R, UnitType.Percentage)
        panel.Height = New Unit(100.0R, UnitType.Percentage)
        panel.CssClass = "mainPanel"
        Dim parser As IParserAccessor = panel
        parser.AddParsedSubObject(__BuildControl__control17())
        parser.AddParsedSubObject(__BuildControlImage2())
        parser.AddParsedSubObject(__BuildControl__control18())
        parser.AddParsedSubObject(__BuildControlShowSecAdminMenus())
        parser.AddParsedSubObject(__BuildControl__control22())
        parser.AddParsedSubObject(__BuildControlRadGrid1())
        parser.AddParsedSubObject(__BuildControl__control65())
        parser.AddParsedSubObject(__BuildControlSqlDataSource2())
        parser.AddParsedSubObject(__BuildControl__control68())
        parser.AddParsedSubObject(__BuildControlAddButton())
        parser.AddParsedSubObject(__BuildControl__control70())
        parser.AddParsedSubObject(__BuildControlGridActions())
        parser.AddParsedSubObject(__BuildControl__control82())
        __PageInspector_SetTraceData(New Object() {panel, Nothing, 2930, 9163, False})
        Return panel
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control83() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf &
            "        <!-- popupmessage is used to display a message from the bottom of the screen informing the user of certain progress to their actions -->" & vbCrLf &
            "        " & vbCrLf &
            "    </div>" & vbCrLf &
            "    ")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 12093, 174, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlform1() As HtmlForm
        Dim pageForm As New HtmlForm()
        form1 = pageForm
        pageForm.ID = "form1"
        Dim parser As IParserAccessor = pageForm
        parser.AddParsedSubObject(__BuildControl__control10())
        parser.AddParsedSubObject(__BuildControlRadScriptManager1())
        parser.AddParsedSubObject(__BuildControl__control11())
        parser.AddParsedSubObject(__BuildControlRadAjaxManager1())
        parser.AddParsedSubObject(__BuildControl__control16())
        parser.AddParsedSubObject(__BuildControlMainPanel())
        parser.AddParsedSubObject(__BuildControl__control83())
        __PageInspector_SetTraceData(New Object() {pageForm, Nothing, 2284, 9990, False})
        Return pageForm
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControl__control84() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>")
        __PageInspector_SetTraceData(New Object() {literal, Nothing, 12274, 18, True})
        Return literal
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControlTree(__ctrl As admin_securityadmins_default_aspx)
        __ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Always
        InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(__BuildControl__control2())
        parser.AddParsedSubObject(__BuildControlHead1())
        parser.AddParsedSubObject(__BuildControl__control9())
        parser.AddParsedSubObject(__BuildControlform1())
        parser.AddParsedSubObject(__BuildControl__control84())
    End Sub

    <DebuggerNonUserCode>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -2140889053
    End Function

    <DebuggerNonUserCode>
    Public Overrides Sub ProcessRequest(context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
