' STAND-IN for the vendor's RadMenu, written only from how this site's page calls it.
' Markup: <div id=ClientID class="RadMenu RadMenu_{Skin}"><ul class="rmRootGroup"><li class="rmItem"><a class="rmLink"
'   data-path="0">..</a><ul class="rmGroup" style="display:none"><li class="rmItem"><a class="rmLink" data-path="0:0">
'   <img class="rmLeftImage"/><span class="rmText">Delete</span></a>..  A disabled item: class "rmLink rmDisabled", title=ToolTip.
' Postback (child item click, unless OnClientItemClicking cancels): __EVENTTARGET = menu UniqueID,
'   __EVENTARGUMENT = item index path, e.g. "0:0" (root item 0, its child 0). Raises ItemClick; disabled or
'   PostBack=False items are ignored. Item Value/Enabled/ToolTip survive postbacks in the menu's view state.
Imports System.Linq
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Telerik.Web.UI
    Public Class RadMenu
        Inherits WebControl
        Implements IPostBackEventHandler

        Public ReadOnly Property Items As New RadMenuItemCollection
        Public Property Skin As String
        Public Property OnClientItemClicking As String = ""
        ''' <summary>
        ''' Not read: a parent item always opens and closes on click, never on hover as RadMenu does
        ''' when ClickToOpen is false.
        ''' </summary>
        Public Property ClickToOpen As Boolean
        ''' <summary>
        ''' Expand and collapse animations are stored but never played, unlike RadMenu.
        ''' </summary>
        Public ReadOnly Property ExpandAnimation As New AnimationSettings
        Public ReadOnly Property CollapseAnimation As New AnimationSettings
        Public Event ItemClick(sender As Object, e As RadMenuEventArgs)

        Public Function FindItemByText(text As String) As RadMenuItem
            Return Flat().Select(Function(t) t.Item2).FirstOrDefault(Function(i) i.Text = text)
        End Function

        ' Every item at any depth with its index path ("0", "0:0", ...).
        Private Function Flat() As List(Of Tuple(Of String, RadMenuItem))
            Dim r As New List(Of Tuple(Of String, RadMenuItem))
            Walk(Items, "", r)
            Return r
        End Function

        Private Shared Sub Walk(items As RadMenuItemCollection, prefix As String, r As List(Of Tuple(Of String, RadMenuItem)))
            For i = 0 To items.Count - 1
                r.Add(Tuple.Create(prefix & i, items(i)))
                Walk(items(i).Items, prefix & i & ":", r)
            Next
        End Sub

        ''' <summary>
        ''' Only Value, Enabled and ToolTip are saved, matched to items by position; the items
        ''' themselves are not, so they must be recreated in the same order on every request,
        ''' whereas RadMenu keeps items added in code in its view state.
        ''' </summary>
        Protected Overrides Function SaveViewState() As Object
            Dim s As New ArrayList
            For Each t In Flat()
                s.Add(t.Item2.Value) : s.Add(t.Item2.Enabled) : s.Add(t.Item2.ToolTip)
            Next
            Return New Pair(MyBase.SaveViewState(), s)
        End Function

        Protected Overrides Sub LoadViewState(state As Object)
            Dim p = CType(state, Pair), s = CType(p.Second, ArrayList), f = Flat()
            MyBase.LoadViewState(p.First)
            For i = 0 To Math.Min(f.Count, s.Count \ 3) - 1
                f(i).Item2.Value = s(3 * i) : f(i).Item2.Enabled = s(3 * i + 1) : f(i).Item2.ToolTip = s(3 * i + 2)
            Next
        End Sub

        Public Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
            Dim t = Flat().FirstOrDefault(Function(x) x.Item1 = eventArgument)
            If t Is Nothing OrElse Not t.Item2.Enabled OrElse Not t.Item2.PostBack Then Return
            RaiseEvent ItemClick(Me, New RadMenuEventArgs(t.Item2))
        End Sub

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            ClientGlue.Register(Me)
            Page.ClientScript.GetPostBackEventReference(Me, "")
        End Sub

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Div
            End Get
        End Property

        Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Class, "RadMenu RadMenu_" & Skin)
            MyBase.AddAttributesToRender(writer)
        End Sub

        Protected Overrides Sub RenderContents(w As HtmlTextWriter)
            RenderGroup(w, Items, "")
        End Sub

        Private Sub RenderGroup(w As HtmlTextWriter, items As RadMenuItemCollection, prefix As String)
            w.Write(If(prefix = "", "<ul class=""rmRootGroup"" style=""list-style:none;margin:0;padding:0"">",
                "<ul class=""rmGroup"" style=""display:none;list-style:none;margin:0;padding:2px;position:absolute;background:#fff;border:1px solid #ccc"">"))
            For i = 0 To items.Count - 1
                Dim it = items(i), path = prefix & i, click As String = "return false"
                If it.Items.Count > 0 Then
                    click = "return tkToggle(this)"
                ElseIf it.Enabled AndAlso it.PostBack Then
                    click = "if(tkFire(" & JsStr(OnClientItemClicking) & ",this," & JsStr(it.Text) & "," & JsStr(it.Value) & "))" &
                        Page.ClientScript.GetPostBackEventReference(Me, path) & ";return false"
                End If
                w.Write("<li class=""rmItem"" style=""position:relative;white-space:nowrap"">")
                w.AddAttribute(HtmlTextWriterAttribute.Href, "#")
                w.AddAttribute(HtmlTextWriterAttribute.Class, If(it.Enabled, "rmLink", "rmLink rmDisabled"))
                w.AddAttribute("data-path", path)
                If it.ToolTip <> "" Then w.AddAttribute(HtmlTextWriterAttribute.Title, it.ToolTip)
                If it.Style.Value <> "" Then w.AddAttribute(HtmlTextWriterAttribute.Style, it.Style.Value)
                w.AddAttribute(HtmlTextWriterAttribute.Onclick, click)
                w.RenderBeginTag(HtmlTextWriterTag.A)
                If it.ImageUrl <> "" Then w.Write("<img class=""rmLeftImage"" alt="""" src=""" & HttpUtility.HtmlAttributeEncode(ResolveUrl(it.ImageUrl)) & """ />")
                If it.Text <> "" Then w.Write("<span class=""rmText"">" & HttpUtility.HtmlEncode(it.Text) & "</span>")
                w.RenderEndTag()
                If it.Items.Count > 0 Then RenderGroup(w, it.Items, path & ":")
                w.Write("</li>")
            Next
            w.Write("</ul>")
        End Sub
    End Class

    ' Not placed in the control tree: its owner menu renders it and keeps its state.
    Public Class RadMenuItem
        Inherits WebControl
        Public Property Text As String = ""
        Public Property Value As String = ""
        Public Property ImageUrl As String = ""
        ''' <summary>
        ''' HoveredImageUrl, ExpandedImageUrl and FocusedCssClass are never rendered; only ImageUrl
        ''' is shown, unlike RadMenu.
        ''' </summary>
        Public Property HoveredImageUrl As String
        Public Property ExpandedImageUrl As String
        Public Property FocusedCssClass As String
        Public Property PostBack As Boolean = True
        Public ReadOnly Property Items As New RadMenuItemCollection
        Public ReadOnly Property GroupSettings As New MenuItemGroupSettings
    End Class

    Public Class RadMenuItemCollection
        Inherits List(Of RadMenuItem)
    End Class

    Public Class MenuItemGroupSettings
        Public OffsetX, OffsetY As Integer
    End Class

    Public Class RadMenuEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As RadMenuItem
        Public Sub New(item As RadMenuItem)
            Me.Item = item
        End Sub
    End Class
End Namespace
