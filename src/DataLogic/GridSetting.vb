Imports Telerik.Web.UI

Namespace Passwordstate

    Public Class GridSetting

        ' Applies the page size stored for the signed-in account, grid and screen resolution; "0" means all records.
        Public Shared Sub LoadGridSettings(gridName As String, screenResolution As Object, grid As RadGrid)
            Dim pageSize As Object = Common.ExecuteScalar(
                "SELECT PageSize FROM GridSettings WHERE UserID = @UserID AND GridName = @GridName AND ScreenResolution = @ScreenResolution",
                "@UserID", CStr(HttpContext.Current.Session("UserID")), "@GridName", gridName, "@ScreenResolution", CStr(If(screenResolution, "")))
            If pageSize Is Nothing Then Return
            If CStr(pageSize) = "0" Then
                grid.AllowPaging = False
            Else
                grid.AllowPaging = True
                grid.PageSize = CInt(pageSize)
            End If
        End Sub

        ' Stores the page size under the same key, replacing an earlier one.
        Public Shared Sub SaveGridSettings(gridName As String, screenResolution As Object, grid As RadGrid, pageSize As String)
            Common.QueryTable(
                "DELETE FROM GridSettings WHERE UserID = @UserID AND GridName = @GridName AND ScreenResolution = @ScreenResolution; " &
                "INSERT INTO GridSettings (UserID, GridName, ScreenResolution, PageSize) VALUES (@UserID, @GridName, @ScreenResolution, @PageSize)",
                "@UserID", CStr(HttpContext.Current.Session("UserID")), "@GridName", gridName, "@ScreenResolution", CStr(If(screenResolution, "")), "@PageSize", pageSize)
        End Sub

    End Class

End Namespace
