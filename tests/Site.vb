Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

' Drives the running site over HTTP as a browser does: Basic sign-in, the session cookie, and
' postbacks of the page's own form fields.
Public Class Site
    ''' <summary>
    ''' Every request goes to this one page. Redirects are recorded, not followed.
    ''' </summary>
    Public Const PageUrl As String = "/admin/securityadmins/default.aspx"
    Private ReadOnly baseUrl As String
    Private ReadOnly account As String
    ''' <summary>
    ''' Keeps the session cookie across this instance's requests, so each new Site starts a new
    ''' session.
    ''' </summary>
    Private ReadOnly cookies As New CookieContainer()
    ''' <summary>
    ''' The last page that was not a redirect. PostBack reads its hidden fields, so Open must run
    ''' first.
    ''' </summary>
    Public Html As String
    ''' <summary>
    ''' The Location header of the last response, or Nothing when it was not a redirect.
    ''' </summary>
    Public Location As String

    Public Sub New(account As String, Optional port As Integer = 8080)
        baseUrl = "http://127.0.0.1:" & port
        Me.account = account
    End Sub

    Public Function Open() As String
        Return Send(Nothing)
    End Function

    ' Posts the last page's hidden fields back with the event target, its argument and the given
    ' name and value pairs.
    Public Function PostBack(target As String, argument As String, ParamArray nameValues() As String) As String
        Dim form As New Dictionary(Of String, String)
        ' Rebuilds the form from the hidden inputs of Html, such as the page state fields. A later
        ' input with the same name overwrites an earlier one.
        For Each input As Match In Regex.Matches(Html, "<input[^>]*type=""hidden""[^>]*>")
            form(Attribute(input.Value, "name")) = Attribute(input.Value, "value")
        Next
        form("__EVENTTARGET") = target
        form("__EVENTARGUMENT") = argument
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            ' Pairs given here override hidden fields of the same name.
            form(nameValues(i)) = nameValues(i + 1)
        Next
        ' Only values are percent-encoded. Keys such as GridActionsComboBox go as written.
        Return Send(String.Join("&", form.Select(Function(f) f.Key & "=" & Uri.EscapeDataString(f.Value))))
    End Function

    Public Shared Function Attribute(element As String, name As String) As String
        ' The leading whitespace stops name from matching the tail of a longer attribute, so "id"
        ' does not match inside "rowid". HtmlDecode turns &amp; back into &.
        Dim value As Match = Regex.Match(element, "\s" & name & "=""([^""]*)""")
        Return If(value.Success, WebUtility.HtmlDecode(value.Groups(1).Value), Nothing)
    End Function

    Private Function Send(body As String) As String
        Dim request As HttpWebRequest = CType(WebRequest.Create(baseUrl & PageUrl), HttpWebRequest)
        request.CookieContainer = cookies
        ' Turning off redirects lets the caller read the Location header.
        request.AllowAutoRedirect = False
        request.Headers("Authorization") = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(account & ":password"))
        If body IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
            request.GetRequestStream().Write(bytes, 0, bytes.Length)
        End If
        Dim response As HttpWebResponse
        Try
            response = CType(request.GetResponse(), HttpWebResponse)
        Catch e As WebException When e.Response IsNot Nothing
            Throw New Exception(New StreamReader(e.Response.GetResponseStream()).ReadToEnd(), e)
        End Try
        Using response
            Location = response.Headers("Location")
            Dim text As String = New StreamReader(response.GetResponseStream()).ReadToEnd()
            ' A redirect leaves Html as it was, so later postbacks still post the previous page's
            ' fields.
            If Location Is Nothing Then Html = text
            Return text
        End Using
    End Function
End Class
