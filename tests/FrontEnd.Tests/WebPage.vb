Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' A browser's side of one Web Forms page on the web host that web/start runs: gets the page, then
''' posts it back with its hidden fields, as the page's own script would.
''' </summary>
Public Class WebPage
    Public Const Host As String = "http://127.0.0.1:8080"
    Public Html As String
    Private ReadOnly url As String
    Public Cookies As New CookieContainer

    Public Sub New(ByVal path As String)
        url = Host & path
        Html = Send(url, Nothing)
    End Sub

    ''' <summary>Posts the form back with the given name, value pairs added.</summary>
    Public Function PostBack(ByVal ParamArray fields() As String) As String
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input type=""hidden"" name=""(__\w+)""[^>]*?value=""([^""]*)""")
            form(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        ' Text boxes and drop-down lists post their values, as a browser's do.
        For Each m As Match In Regex.Matches(Html, "<input [^>]*type=""text""[^>]*>")
            Dim attribute = Function(a As String) Regex.Match(m.Value, " " & a & "=""([^""]*)""").Groups(1).Value
            form(attribute("name")) = WebUtility.HtmlDecode(attribute("value"))
        Next
        For Each m As Match In Regex.Matches(Html, "<select name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim chosen = Regex.Match(m.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not chosen.Success Then chosen = Regex.Match(m.Groups(2).Value, "<option value=""([^""]*)""")
            If chosen.Success Then form(m.Groups(1).Value) = WebUtility.HtmlDecode(chosen.Groups(1).Value)
        Next
        For i = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Html = Send(url, String.Join("&", form.Select(Function(kv) Uri.EscapeDataString(kv.Key) & "=" & Uri.EscapeDataString(kv.Value))))
        Return Html
    End Function

    ''' <summary>Follows the n-th postback link whose text is linkText.</summary>
    Public Function Click(ByVal linkText As String, Optional ByVal n As Integer = 0) As String
        Dim links = Regex.Matches(Html, "__doPostBack\(&#39;([^&]+)&#39;,&#39;([^&]*)&#39;\)""[^>]*>" & Regex.Escape(linkText) & "</a>")
        Return PostBack("__EVENTTARGET", links(n).Groups(1).Value, "__EVENTARGUMENT", links(n).Groups(2).Value)
    End Function

    ''' <summary>The text of the element with this id, tags removed.</summary>
    Public Function TextOf(ByVal id As String) As String
        Dim m = Regex.Match(Html, "<(\w+)[^>]* id=""" & id & """[^>]*>(.*?)</\1>", RegexOptions.Singleline)
        Return If(m.Success, WebUtility.HtmlDecode(Regex.Replace(m.Groups(2).Value, "<[^>]+>", "")), Nothing)
    End Function

    Public Function Send(ByVal address As String, ByVal body As String) As String
        Dim req = CType(WebRequest.Create(address), HttpWebRequest)
        req.CookieContainer = Cookies
        If body IsNot Nothing Then
            req.Method = "POST"
            req.ContentType = "application/x-www-form-urlencoded"
            Using w As New IO.StreamWriter(req.GetRequestStream())
                w.Write(body)
            End Using
        End If
        Using resp = req.GetResponse(), r As New IO.StreamReader(resp.GetResponseStream())
            Return r.ReadToEnd()
        End Using
    End Function

End Class
