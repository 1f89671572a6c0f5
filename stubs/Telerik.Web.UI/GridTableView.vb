' STAND-IN for the vendor's grid table, items and columns, written only from how this site's page calls them.
' The table renders the header row (sort links), the items (rows are controls) and the pager row; see Grid.vb
' for the markup and postback shapes.
Imports System.Linq
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Telerik.Web.UI
    Public Class GridTableView
        Inherits Table

        Public ReadOnly Property OwnerGrid As RadGrid
        Public Property NestedViewTemplate As ITemplate
        Public Property DataKeyNames As String() = {}
        ''' <summary>
        ''' Stored but never sent to the browser, unlike RadGrid, which exposes these keys on the
        ''' client.
        ''' </summary>
        Public Property ClientDataKeyNames As String() = {}
        ''' <summary>
        ''' Not read: the grid binds every nested view when it binds its rows and the browser only
        ''' shows or hides them, whatever mode is set, whereas RadGrid in ServerOnDemand mode binds
        ''' a view only when it is expanded.
        ''' </summary>
        Public Property HierarchyLoadMode As GridChildLoadMode
        Public ReadOnly Property Columns As New GridColumnCollection
        Public ReadOnly Property NestedViewSettings As New GridNestedViewSettings
        ' Per item on the page (by ItemIndex): DataKeyNames -> value; filled when the items are data-bound.
        Public ReadOnly Property DataKeyValues As New List(Of Hashtable)

        Public Sub New(owner As RadGrid)
            OwnerGrid = owner
        End Sub

        Public Function GetItems(ParamArray types As GridItemType()) As GridItem()
            Return Rows.OfType(Of GridItem)().Where(Function(i) types.Contains(i.ItemType)).ToArray()
        End Function

        Protected Overrides Sub RenderContents(w As HtmlTextWriter)
            Dim g = OwnerGrid, cs = Page.ClientScript
            w.Write("<tr class=""rgHeader"">")
            If NestedViewTemplate IsNot Nothing Then w.Write("<th class=""rgExpandCol""></th>")
            For Each c In Columns
                c.HeaderStyle.AddAttributesToRender(w)
                w.RenderBeginTag(HtmlTextWriterTag.Th)
                If g.AllowSorting AndAlso c.SortExpression <> "" Then
                    w.Write("<a class=""rgSortLink"" href=""" & HttpUtility.HtmlAttributeEncode(cs.GetPostBackClientHyperlink(g, "Sort$" & c.SortExpression)) &
                            """>" & HttpUtility.HtmlEncode(c.HeaderText) & "</a>")
                    If g.SortExpression = c.SortExpression Then w.Write("<span class=""rgSortAsc"">&#9650;</span>")
                    If g.SortExpression = c.SortExpression & " DESC" Then w.Write("<span class=""rgSortDesc"">&#9660;</span>")
                Else
                    w.WriteEncodedText(c.HeaderText)
                End If
                w.RenderEndTag()
            Next
            w.Write("</tr>")
            MyBase.RenderContents(w)
            If Not g.AllowPaging Then Return
            Dim n = g.PageCount, cur = g.CurrentPageIndex
            Dim link = Sub(arg As String, text As String, cls As String, active As Boolean)
                           If active Then
                               w.Write("<a class=""" & cls & """ href=""" & HttpUtility.HtmlAttributeEncode(cs.GetPostBackClientHyperlink(g, arg)) & """>" & text & "</a> ")
                           Else
                               w.Write("<span class=""" & cls & " rgDisabled"">" & text & "</span> ")
                           End If
                       End Sub
            w.Write("<tr class=""rgPager""><td colspan=""" & (Columns.Count + If(NestedViewTemplate Is Nothing, 0, 1)) & """>")
            link("Page$Prev", "&lt;", "rgPagePrev", cur > 0)
            For i = 1 To n
                If i - 1 = cur Then w.Write("<span class=""rgCurrentPage"">" & i & "</span> ") Else link("Page$" & i, i.ToString(), "rgPageNum", True)
            Next
            link("Page$Next", "&gt;", "rgPageNext", cur < n - 1)
            Dim first = cur * g.PageSize + 1, last = Math.Min(g.VirtualItemCount, (cur + 1) * g.PageSize)
            w.Write("<span class=""rgInfo"">Page " & (cur + 1) & " of " & n & ", items " & Math.Min(first, last) & " to " & last & " of " & g.VirtualItemCount & "</span></td></tr>")
        End Sub
    End Class

    ' A row of the grid: a naming container whose DataItem drives the data binding of its cells.
    Public Class GridItem
        Inherits TableRow
        Implements INamingContainer, IDataItemContainer

        Public ReadOnly Property OwnerTableView As GridTableView
        Public ReadOnly Property ItemIndex As Integer
        Public ReadOnly Property ItemType As GridItemType
        Public Property DataItem As Object

        Public Sub New(owner As GridTableView, index As Integer, type As GridItemType)
            OwnerTableView = owner : ItemIndex = index : ItemType = type
        End Sub

        Private ReadOnly Property ContainerDataItem As Object Implements IDataItemContainer.DataItem
            Get
                Return DataItem
            End Get
        End Property

        Public ReadOnly Property DataItemIndex As Integer Implements IDataItemContainer.DataItemIndex, IDataItemContainer.DisplayIndex
            Get
                Return ItemIndex
            End Get
        End Property

        ' Control commands (e.g. a LinkButton's CommandName) go up to the grid as ItemCommand.
        Protected Overrides Function OnBubbleEvent(source As Object, args As EventArgs) As Boolean
            If TypeOf args IsNot CommandEventArgs OrElse TypeOf args Is GridCommandEventArgs Then Return False
            RaiseBubbleEvent(Me, New GridCommandEventArgs(Me, source, CType(args, CommandEventArgs)))
            Return True
        End Function
    End Class

    Public Class GridDataItem
        Inherits GridItem
        Private ReadOnly _cells As New Dictionary(Of String, TableCell)

        Public Sub New(owner As GridTableView, index As Integer, data As Object)
            MyBase.New(owner, index, If(index Mod 2 = 0, GridItemType.Item, GridItemType.AlternatingItem))
            DataItem = data
            CssClass = If(index Mod 2 = 0, "rgRow", "rgAltRow")
        End Sub

        ' The cell of a column by UniqueName ("ExpandColumn" for the expand control).
        Default Public ReadOnly Property Item(uniqueName As String) As TableCell
            Get
                Return _cells(uniqueName)
            End Get
        End Property

        Friend Function AddCell(name As String, style As TableItemStyle) As TableCell
            Dim cell As New TableCell
            If style IsNot Nothing Then cell.ApplyStyle(style)
            If name = "ExpandColumn" Then cell.CssClass = "rgExpandCol"
            Cells.Add(cell)
            _cells(name) = cell
            Return cell
        End Function
    End Class

    ' The row after a data row holding the nested view template; hidden until its expand control is clicked.
    Public Class GridNestedViewItem
        Inherits GridItem
        Public ReadOnly Property ParentItem As GridDataItem

        Public Sub New(owner As GridTableView, index As Integer, parent As GridDataItem)
            MyBase.New(owner, index, GridItemType.NestedView)
            ParentItem = parent
            CssClass = "rgNestedView"
            Style("display") = "none"
        End Sub
    End Class

    ''' <summary>
    ''' DataField, DataType and AllowFiltering are never read; this stub has no filtering and fills
    ''' cells only from ItemTemplate.
    ''' </summary>
    Public Class GridTemplateColumn
        Public ItemTemplate As ITemplate
        Public UniqueName, HeaderText, DataField, SortExpression As String
        Public AllowFiltering As Boolean = True
        Public DataType As Type
        Public ReadOnly HeaderStyle As New TableItemStyle
        Public ReadOnly ItemStyle As New TableItemStyle
    End Class

    Public Class GridColumnCollection
        Inherits List(Of GridTemplateColumn)
    End Class

    Public Class GridNestedViewSettings
        Public DataSourceID As String
        Public ReadOnly ParentTableRelation As New GridTableViewRelation
    End Class

    Public Class GridTableViewRelation
        Inherits List(Of GridRelationFields)
    End Class

    Public Class GridRelationFields
        Public DetailKeyField, MasterKeyField As String
    End Class
End Namespace
