' STAND-IN for the vendor's RadGrid, written only from how this site's page calls it.
' Markup: <div id="RadGrid1" class="RadGrid RadGrid_{Skin}"><table id="RadGrid1_ctl00" class="rgMasterTable">
'   <tr class="rgHeader"><th class="rgExpandCol"/><th>HeaderText or <a class="rgSortLink">HeaderText</a>[<span class="rgSortAsc|rgSortDesc">]</th>..
'   per data row: <tr id="RadGrid1_r{i}" class="rgRow|rgAltRow"><td class="rgExpandCol"><a class="rgExpand" ..></a></td><td>template..</td>..
'   then <tr id="RadGrid1_n{i}" class="rgNestedView" style="display:none"><td colspan=..>nested template</td></tr>,
'   last <tr class="rgPager"><td>[a|span].rgPagePrev, a.rgPageNum / span.rgCurrentPage, [a|span].rgPageNext, span.rgInfo</td></tr>.
' Postbacks: __EVENTTARGET = grid UniqueID ("RadGrid1"), __EVENTARGUMENT = "Page$Prev" | "Page$Next" | "Page${n}" (1-based)
'   | "Sort${SortExpression}" (ascending, then descending on the next click). Row controls post with their own UniqueID
'   (e.g. "RadGrid1$r0$LinkButton1"); their commands bubble up as ItemCommand.
' Items are rebuilt from view state on postback; NeedDataSource is raised on the first request and on Rebind(),
'   paging and sorting.
Imports System.Data
Imports System.Data.Common
Imports System.Linq
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Telerik.Web.UI
    Public Class RadGrid
        Inherits WebControl
        Implements INamingContainer, IPostBackEventHandler

        Public ReadOnly Property MasterTableView As GridTableView
        ''' <summary>
        ''' Mode is never read: the pager always renders previous, numeric and next links plus the
        ''' item count, whereas RadGrid renders only the parts the chosen mode selects.
        ''' </summary>
        Public ReadOnly Property PagerStyle As New GridPagerStyle
        Public ReadOnly Property GroupingSettings As New GridGroupingSettings
        ''' <summary>
        ''' These settings are stored but nothing here reads them, so column reordering, row
        ''' selection, hover styles and resizing do nothing, unlike RadGrid, which applies them in
        ''' the browser.
        ''' </summary>
        Public ReadOnly Property ClientSettings As New GridClientSettings
        Public ReadOnly Property FilterMenu As New GridFilterMenu
        Public Property Skin As String
        Public Property AllowSorting As Boolean
        Public Property AutoGenerateColumns As Boolean = True
        ''' <summary>
        ''' Never read; no status bar is rendered, unlike RadGrid.
        ''' </summary>
        Public Property ShowStatusBar As Boolean
        Public Property EnableLinqExpressions As Boolean = True
        Public Property DataSource As Object
        Public Event NeedDataSource(sender As Object, e As GridNeedDataSourceEventArgs)
        Public Event ItemDataBound(sender As Object, e As GridItemEventArgs)
        Public Event ItemCommand(sender As Object, e As GridCommandEventArgs)
        Private _bound, _hooked As Boolean
        Private _nestedKey As Object

        Public Sub New()
            MasterTableView = New GridTableView(Me) With {.ID = "ctl00", .CssClass = "rgMasterTable"}
            Controls.Add(MasterTableView)
        End Sub

        Private Function VS(Of T)(key As String, def As T) As T
            Return If(ViewState(key) Is Nothing, def, CType(ViewState(key), T))
        End Function

        Public Property AllowPaging As Boolean
            Get
                Return VS("AllowPaging", False)
            End Get
            Set(value As Boolean)
                ViewState("AllowPaging") = value
            End Set
        End Property

        Public Property PageSize As Integer
            Get
                Return VS("PageSize", 10)
            End Get
            Set(value As Integer)
                ViewState("PageSize") = value
            End Set
        End Property

        Public Property CurrentPageIndex As Integer
            Get
                Return VS("PageIndex", 0)
            End Get
            Set(value As Integer)
                ViewState("PageIndex") = value
            End Set
        End Property

        ' "" (unsorted), "Field" or "Field DESC".
        Public Property SortExpression As String
            Get
                Return VS("Sort", "")
            End Get
            Set(value As String)
                ViewState("Sort") = value
            End Set
        End Property

        Public ReadOnly Property PageCount As Integer
            Get
                Return VS("PageCount", 1)
            End Get
        End Property

        ''' <summary>
        ''' Read-only here and set from the count of the whole source on each bind, whereas RadGrid
        ''' lets the page set it for custom paging.
        ''' </summary>
        Public ReadOnly Property VirtualItemCount As Integer
            Get
                Return VS("Total", 0)
            End Get
        End Property

        Public Sub Rebind()
            DataSource = Nothing
            RaiseEvent NeedDataSource(Me, New GridNeedDataSourceEventArgs)
            Build(PageRows(), True)
            _bound = True
        End Sub

        Private Function PageRows() As List(Of Object)
            Dim src = DataSource
            If TypeOf src Is IListSource Then src = CType(src, IListSource).GetList()
            ' Only a DataView source gets sorted, through its Sort; any other enumerable is paged
            ' in its own order, whereas RadGrid sorts such sources itself.
            If TypeOf src Is DataView AndAlso SortExpression <> "" Then CType(src, DataView).Sort = SortExpression
            Dim all = If(TryCast(src, IEnumerable), New Object() {}).Cast(Of Object)().ToList()
            Dim size = If(AllowPaging AndAlso PageSize > 0, PageSize, Math.Max(all.Count, 1))
            Dim pages = Math.Max(1, CInt(Math.Ceiling(all.Count / size)))
            ViewState("Total") = all.Count
            ViewState("PageCount") = pages
            CurrentPageIndex = Math.Min(Math.Max(CurrentPageIndex, 0), pages - 1)
            Return all.Skip(CurrentPageIndex * size).Take(size).ToList()
        End Function

        ' Creates the items; with bind, also data-binds them (first request, Rebind) else rebuilds them for view state.
        Private Sub Build(rows As IList, bind As Boolean)
            Dim tv = MasterTableView, nested = tv.NestedViewTemplate IsNot Nothing
            tv.Rows.Clear()
            tv.DataKeyValues.Clear()
            If bind Then ViewState("Count") = rows.Count
            For i = 0 To rows.Count - 1
                Dim it As New GridDataItem(tv, i, rows(i)) With {.ID = "r" & i}
                If nested Then it.AddCell("ExpandColumn", Nothing).Controls.Add(
                    New LiteralControl("<a href=""#"" class=""rgExpand"" title=""Expand"" onclick=""return tkExpand(this)"">&#9658;</a>"))
                For Each c In tv.Columns
                    Dim cell = it.AddCell(c.UniqueName, c.ItemStyle)
                    If c.ItemTemplate IsNot Nothing Then c.ItemTemplate.InstantiateIn(cell)
                Next
                tv.Rows.Add(it)
                If bind Then
                    Dim keys As New Hashtable
                    For Each k In tv.DataKeyNames
                        keys(k) = DataBinder.GetPropertyValue(rows(i), k)
                    Next
                    tv.DataKeyValues.Add(keys)
                    it.DataBind()
                    RaiseEvent ItemDataBound(Me, New GridItemEventArgs(it))
                End If
                If nested Then
                    Dim nv As New GridNestedViewItem(tv, i, it) With {.ID = "n" & i}
                    Dim cell As New TableCell With {.ColumnSpan = tv.Columns.Count + 1}
                    tv.NestedViewTemplate.InstantiateIn(cell)
                    nv.Cells.Add(cell)
                    tv.Rows.Add(nv)
                    If bind Then BindNested(nv, rows(i))
                End If
            Next
        End Sub

        ' Binds one nested view to the detail rows of its parent. The detail key goes into the select command only
        ' while this view binds (through Selecting), so the data source's parameters never change and no other
        ' nested view bound to it is marked for rebinding; any other select from it is cancelled (empty).
        Private Sub BindNested(nv As GridNestedViewItem, row As Object)
            Dim s = MasterTableView.NestedViewSettings, rel = s.ParentTableRelation.FirstOrDefault()
            Dim ds = TryCast(FindControl(s.DataSourceID), IDataSource)
            Dim sql = TryCast(ds, SqlDataSource)
            If sql IsNot Nothing AndAlso Not _hooked Then AddHandler sql.Selecting, AddressOf NestedSelecting : _hooked = True
            _nestedKey = If(rel Is Nothing, Nothing, DataBinder.GetPropertyValue(row, rel.MasterKeyField))
            If Convert.ToString(_nestedKey) = "" Then _nestedKey = Nothing
            If ds IsNot Nothing AndAlso _nestedKey IsNot Nothing Then
                ds.GetView("").Select(DataSourceSelectArguments.Empty,
                    Sub(data) nv.DataItem = If(data, New Object() {}).Cast(Of Object)().FirstOrDefault(
                        Function(d) Convert.ToString(DataBinder.GetPropertyValue(d, rel.DetailKeyField)) = Convert.ToString(_nestedKey)))
            End If
            nv.DataBind()
            _nestedKey = Nothing
            RaiseEvent ItemDataBound(Me, New GridItemEventArgs(nv))
        End Sub

        Private Sub NestedSelecting(sender As Object, e As SqlDataSourceSelectingEventArgs)
            If _nestedKey Is Nothing Then e.Cancel = True : Return
            Dim field = MasterTableView.NestedViewSettings.ParentTableRelation(0).DetailKeyField
            For Each p As DbParameter In e.Command.Parameters
                If String.Equals(p.ParameterName.TrimStart("@"c, ":"c, "?"c), field, StringComparison.OrdinalIgnoreCase) Then p.Value = _nestedKey
            Next
        End Sub

        Protected Overrides Sub LoadViewState(savedState As Object)
            MyBase.LoadViewState(savedState)
            If ViewState("Count") IsNot Nothing Then Build(New Object(CInt(ViewState("Count")) - 1) {}, False)
        End Sub

        Protected Overrides Function OnBubbleEvent(source As Object, args As EventArgs) As Boolean
            Dim e = TryCast(args, GridCommandEventArgs)
            If e Is Nothing Then Return False
            RaiseEvent ItemCommand(Me, e)
            Return True
        End Function

        ''' <summary>
        ''' Paging and sorting change state and rebind without raising ItemCommand, whereas RadGrid
        ''' also raises ItemCommand and its page and sort events for them.
        ''' </summary>
        Public Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
            Dim a = eventArgument.Split("$"c)
            If a.Length <> 2 Then Return
            If a(0) = "Sort" Then
                ' Clicks alternate between ascending and descending only; RadGrid by default
                ' returns to unsorted on the third click.
                SortExpression = If(SortExpression = a(1), a(1) & " DESC", a(1))
            ElseIf a(0) = "Page" Then
                CurrentPageIndex = If(a(1) = "Next", CurrentPageIndex + 1, If(a(1) = "Prev", CurrentPageIndex - 1, Val(a(1)) - 1))
            Else
                Return
            End If
            Rebind()
        End Sub

        Protected Overrides Sub OnPreRender(e As EventArgs)
            If Not _bound AndAlso ViewState("Count") Is Nothing Then Rebind()
            ClientGlue.Register(Me)
            Page.ClientScript.GetPostBackEventReference(Me, "")
            MyBase.OnPreRender(e)
        End Sub

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Div
            End Get
        End Property

        Protected Overrides Sub AddAttributesToRender(writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Class, "RadGrid RadGrid_" & Skin)
            MyBase.AddAttributesToRender(writer)
        End Sub
    End Class

    Public Class GridPagerStyle
        Public Mode As GridPagerMode
    End Class

    Public Class GridGroupingSettings
        Public CaseSensitive As Boolean = True
    End Class

    Public Class GridClientSettings
        Public Enum GridColumnsReorderMethod
            Swap
            Reorder
        End Enum
        Public AllowColumnsReorder, ReorderColumnsOnClient, EnableRowHoverStyle As Boolean
        Public ColumnsReorderMethod As GridColumnsReorderMethod
        Public ReadOnly Selecting As New GridSelecting
        Public ReadOnly Resizing As New GridResizing
    End Class

    Public Class GridSelecting
        Public AllowRowSelect As Boolean
    End Class

    Public Class GridResizing
        Public AllowResizeToFit, AllowColumnResize, AllowRowResize, ResizeGridOnColumnResize, ClipCellContentOnResize, EnableRealTimeResize As Boolean
    End Class

    ' The grid's filter-function menu (filtering itself is not implemented; the menu is never rendered).
    Public Class GridFilterMenu
        Inherits RadMenu
        Public Sub New()
            For Each f In {"NoFilter", "Contains", "DoesNotContain", "StartsWith", "EndsWith", "EqualTo", "NotEqualTo", "GreaterThan",
                    "LessThan", "GreaterThanOrEqualTo", "LessThanOrEqualTo", "IsEmpty", "NotIsEmpty", "IsNull", "NotIsNull", "Between",
                    "NotBetween", "Custom"}
                Items.Add(New RadMenuItem With {.Text = f, .Value = f})
            Next
        End Sub
    End Class

    Public Enum GridPagerMode
        NextPrev
        NumericPages
        NextPrevAndNumeric
    End Enum

    Public Enum GridChildLoadMode
        ServerBind
        ServerOnDemand
        Client
    End Enum

    Public Enum GridItemType
        Header
        Item
        AlternatingItem
        NestedView
        Pager
    End Enum

    Public Class GridNeedDataSourceEventArgs
        Inherits EventArgs
    End Class

    Public Class GridItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As GridItem
        Public Sub New(item As GridItem)
            Me.Item = item
        End Sub
    End Class

    Public Class GridCommandEventArgs
        Inherits CommandEventArgs
        Public ReadOnly Property Item As GridItem
        Public ReadOnly Property CommandSource As Object
        Public Sub New(item As GridItem, source As Object, e As CommandEventArgs)
            MyBase.New(e)
            Me.Item = item : CommandSource = source
        End Sub
    End Class
End Namespace
