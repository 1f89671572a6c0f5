' STAND-IN for the vendor's Telerik.Web.UI assembly, written only from how this site's page calls it.
' Small shared pieces: client glue script, script/ajax controls (plain full postbacks, no AJAX), settings bags.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Telerik.Web
    Public Class SkinRegistrar
        Public Shared Function GetWebResourceUrl(page As Page, type As Type, name As String) As String
            Return page.ClientScript.GetWebResourceUrl(type, name)
        End Function
    End Class
End Namespace

Namespace Telerik.Web.UI
    ' Client glue shared by menu, combo and grid: eventArgs with get_item()/set_cancel, menu open, row expand.
    Friend Module ClientGlue
        Private Const Js As String =
            "function tkFire(f,s,t,v){var c=false,h=window[f],a={get_item:function(){return{get_text:function(){return t},get_value:function(){return v}}}," &
            "set_cancel:function(x){c=x},get_cancel:function(){return c}};if(typeof h=='function')h(s,a);return !c}" &
            "function tkToggle(e){var g=e.nextElementSibling;if(g)g.style.display=g.style.display=='none'?'':'none';return false}" &
            "function tkExpand(e){var r=e.parentNode.parentNode.nextElementSibling,o=r.style.display=='none';r.style.display=o?'':'none';" &
            "e.className=o?'rgCollapse':'rgExpand';e.title=o?'Collapse':'Expand';e.innerHTML=o?'&#9660;':'&#9658;';return false}"
        Sub Register(c As Control)
            c.Page.ClientScript.RegisterClientScriptBlock(GetType(ClientGlue), "tk", Js, True)
        End Sub
        Function JsStr(s As String) As String
            Return "'" & HttpUtility.JavaScriptStringEncode(s) & "'"
        End Function
    End Module

    Public Class RadCodeBlock
        Inherits Control
    End Class

    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    ' Keeps its settings, renders nothing: every postback is a full one.
    Public Class RadAjaxManager
        Inherits WebControl
        Public ReadOnly Property AjaxSettings As New AjaxSettingsCollection
        Protected Overrides Sub Render(writer As HtmlTextWriter)
        End Sub
    End Class

    Public Class AjaxSettingsCollection
        Inherits List(Of AjaxSetting)
    End Class

    Public Class AjaxSetting
        Public AjaxControlID As String
        Public ReadOnly UpdatedControls As New AjaxUpdatedControlsCollection
    End Class

    Public Class AjaxUpdatedControlsCollection
        Inherits List(Of AjaxUpdatedControl)
    End Class

    Public Class AjaxUpdatedControl
        Public ControlID As String
    End Class

    ' Renders as a plain div (Panel).
    Public Class RadAjaxPanel
        Inherits Panel
    End Class

    Public Enum AnimationType
        None
        Linear
        OutQuint
    End Enum

    Public Class AnimationSettings
        Public Type As AnimationType
        Public Duration As Integer
    End Class
End Namespace
