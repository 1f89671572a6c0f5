Imports System.Configuration
Imports System.Data
Imports System.Data.SqlClient

Namespace Passwordstate

    Public Class Common

        ' Sends the browser to the session error page when the session holds no signed-in account.
        Public Shared Sub QuerySessionStatus(path As String)
            Dim context As HttpContext = HttpContext.Current
            If String.IsNullOrEmpty(CStr(context.Session("UserID"))) Then
                context.Response.Redirect("/error/sessionexpired.aspx?ReturnUrl=" & HttpUtility.UrlEncode(path), True)
            End If
        End Sub

        Public Shared Function ReturnCSSStyling() As String
            Dim baseColor As String = CStr(ExecuteScalar("SELECT BaseColor FROM SystemSettings"))
            Return "<style type=""text/css"">.BaseColor { background-color: " & HttpUtility.HtmlEncode(baseColor) & " !important; }</style>"
        End Function

        ' Runs the SQL with its parameters, given as name and value pairs, and returns the first
        ' result set (empty when the SQL returns none).
        Friend Shared Function QueryTable(sql As String, ParamArray nameValues() As Object) As DataTable
            Dim connection As New SqlConnection(ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            Dim command As New SqlCommand(sql, connection)
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                command.Parameters.AddWithValue(CStr(nameValues(i)), If(nameValues(i + 1), DBNull.Value))
            Next
            Dim table As New DataTable()
            Using adapter As New SqlDataAdapter(command)
                adapter.Fill(table)
            End Using
            connection.Dispose()
            Return table
        End Function

        Friend Shared Function ExecuteScalar(sql As String, ParamArray nameValues() As Object) As Object
            Dim table As DataTable = QueryTable(sql, nameValues)
            If table.Rows.Count = 0 Then Return Nothing
            Return table.Rows(0)(0)
        End Function

    End Class

End Namespace
