' STAND-IN for the vendor's RadComboBox, written only from how this site's page calls it.
' Markup: <select id=ClientID name=UniqueID class="RadComboBox RadComboBox_{Skin}"> with one <option value=Value>Text</option>
'   per item (an item without a Value posts its Text); disabled="disabled" when Enabled is False.
' Postback (AutoPostBack, a change not cancelled by OnClientSelectedIndexChanging): __EVENTTARGET = combo UniqueID,
'   __EVENTARGUMENT = "", form field UniqueID = the chosen value. A new value raises SelectedIndexChanged.
Imports System.Collections.Specialized
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Telerik.Web.UI
    Public Class RadComboBox
        Inherits WebControl
        Implements IPostBackDataHandler

        Public ReadOnly Property Items As New RadComboBoxItemCollection
        Public Property Skin As String
        Public Property AutoPostBack As Boolean
        Public Property OnClientSelectedIndexChanging As String = ""
        Public Event SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs)
        Private _old As RadComboBoxItem

        Public Property SelectedIndex As Integer
            Get
                Return If(ViewState("Sel"), 0)
            End Get
            Set(value As Integer)
                ViewState("Sel") = value
            End Set
        End Property

        Public ReadOnly Property SelectedItem As RadComboBoxItem
            Get
                Return If(SelectedIndex >= 0 AndAlso SelectedIndex < Items.Count, Items(SelectedIndex), Nothing)
            End Get
        End Property

        Public Property SelectedValue As String
            Get
                Return If(SelectedItem Is Nothing, "", SelectedItem.Value)
            End Get
            Set(value As String)
                Dim i = Items.FindIndex(Function(x) x.Value = value)
                If i >= 0 Then SelectedIndex = i
            End Set
        End Property

        Public Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            Dim i = Items.FindIndex(Function(x) x.Value = postCollection(postDataKey))
            If Not Enabled OrElse i < 0 OrElse i = SelectedIndex Then Return False
            _old = SelectedItem
            SelectedIndex = i
            Return True
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
            Dim o = If(_old, New RadComboBoxItem)
            RaiseEvent SelectedIndexChanged(Me, New RadComboBoxSelectedIndexChangedEventArgs(SelectedItem.Text, o.Text, SelectedItem.Value, o.Value))
        End Sub

        Protected Overrides Sub OnPreRender(e As EventArgs)
            MyBase.OnPreRender(e)
            ClientGlue.Register(Me)
            If AutoPostBack Then Page.ClientScript.GetPostBackEventReference(Me, "")
        End Sub

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Select
            End Get
        End Property

        Protected Overrides Sub AddAttributesToRender(w As HtmlTextWriter)
            w.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            w.AddAttribute(HtmlTextWriterAttribute.Class, "RadComboBox RadComboBox_" & Skin)
            If AutoPostBack Then w.AddAttribute(HtmlTextWriterAttribute.Onchange,
                "var o=this.options[this.selectedIndex];if(tkFire(" & JsStr(OnClientSelectedIndexChanging) & ",this,o.text,o.value))" &
                Page.ClientScript.GetPostBackEventReference(Me, "") & ";else this.selectedIndex=" & SelectedIndex)
            MyBase.AddAttributesToRender(w)
        End Sub

        Protected Overrides Sub RenderContents(w As HtmlTextWriter)
            For i = 0 To Items.Count - 1
                Dim it = Items(i), e = Function(s As String) HttpUtility.HtmlAttributeEncode(s)
                w.Write("<option value=""" & e(it.Value) & """" & If(i = SelectedIndex, " selected=""selected""", "") &
                        If(it.Font.Italic, " style=""font-style:italic""", "") &
                        If(it.ImageUrl <> "", " data-image=""" & e(ResolveUrl(it.ImageUrl)) & """", "") & ">" & HttpUtility.HtmlEncode(it.Text) & "</option>")
            Next
        End Sub
    End Class

    ' Not placed in the control tree: its owner combo renders it.
    Public Class RadComboBoxItem
        Inherits WebControl
        Private _value As String
        Public Property Text As String = ""
        Public Property ImageUrl As String = ""
        Public Property Value As String
            Get
                Return If(String.IsNullOrEmpty(_value), Text, _value)
            End Get
            Set(v As String)
                _value = v
            End Set
        End Property
    End Class

    Public Class RadComboBoxItemCollection
        Inherits List(Of RadComboBoxItem)
    End Class

    Public Class RadComboBoxSelectedIndexChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Text As String
        Public ReadOnly Property OldText As String
        Public ReadOnly Property Value As String
        Public ReadOnly Property OldValue As String
        Public Sub New(text As String, oldText As String, value As String, oldValue As String)
            Me.Text = text : Me.OldText = oldText : Me.Value = value : Me.OldValue = oldValue
        End Sub
    End Class
End Namespace
