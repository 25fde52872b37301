Imports System.Net
Imports System.Net.Http

''' <summary>
''' Uses the running pages as a browser does: holds the session cookie and posts a page's form back with all its
''' fields (hidden ones included), a few of them changed.
''' </summary>
Public Class Browser
    Public Const P As String = "ctl00$ContentPlaceHolder1$"
    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Private ReadOnly _base As New Uri(If(Environment.GetEnvironmentVariable("LAUNDRY_URL"), "http://127.0.0.1:8091"))
    Public Property Url As Uri
    Public Property Html As String

    Public Shared Function SignedIn(ByVal path As String) As Browser
        Dim b As New Browser
        b.Open(path)
        b.Post("txtUserCode", "U1", "txtHoCode", "H01", "btnSignIn", "Sign in")
        Return b
    End Function

    Public Sub Open(ByVal path As String)
        Take(_client.GetAsync(New Uri(_base, path)).Result)
    End Sub

    ''' <summary>Posts the form back; changes are name, value pairs, a name starting with $ being a page control.</summary>
    Public Sub Post(ByVal ParamArray changes() As String)
        Dim fields As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim name As String = Attr(tag.Value, "name")
            Dim type As String = Attr(tag.Value, "type")
            If name = "" OrElse type = "submit" OrElse type = "button" Then Continue For
            If (type = "radio" OrElse type = "checkbox") AndAlso Not tag.Value.Contains("checked=") Then Continue For
            fields(name) = Attr(tag.Value, "value")
        Next
        For idx As Integer = 0 To changes.Length - 1 Step 2
            fields(If(changes(idx).StartsWith("$"), P & changes(idx).Substring(1), changes(idx))) = changes(idx + 1)
        Next
        Dim action As String = WebUtility.HtmlDecode(Regex.Match(Html, "<form[^>]*action=""([^""]*)""").Groups(1).Value)
        Take(_client.PostAsync(New Uri(Url, action), New FormUrlEncodedContent(fields)).Result)
    End Sub

    ''' <summary>The text inside the page control with this ID.</summary>
    Public Function Text(ByVal id As String) As String
        Return Regex.Match(Html, "id=""ctl00_ContentPlaceHolder1_" & id & """[^>]*>([^<]*)<").Groups(1).Value.Trim()
    End Function

    ''' <summary>The attribute of the page's input control with this ID.</summary>
    Public Function Input(ByVal id As String, Optional ByVal attribute As String = "value") As String
        Return Attr(Regex.Match(Html, "<input\b[^>]*id=""ctl00_ContentPlaceHolder1_" & id & """[^>]*>").Value, attribute)
    End Function

    ''' <summary>The document numbers of the listed rows, by their edit icons.</summary>
    Public Function Docs() As String()
        Return Regex.Matches(Html, "EditUniformRequests\('(\d+)'\)").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>The cells of the listed row of this document, their markup trimmed.</summary>
    Public Function Cells(ByVal docNo As String) As String()
        Dim rowEnd As Integer = Html.IndexOf("EditUniformRequests('" & docNo & "')")
        Dim rowStart As Integer = Html.LastIndexOf("<tr class=""TableData"">", rowEnd)
        Return Regex.Matches(Html.Substring(rowStart, rowEnd - rowStart), "<td[^>]*>([\s\S]*?)</td>").Select(Function(m) m.Groups(1).Value.Trim()).ToArray()
    End Function

    Private Sub Take(ByVal resp As HttpResponseMessage)
        Url = resp.RequestMessage.RequestUri
        Html = resp.Content.ReadAsStringAsync().Result
        Assert.True(resp.IsSuccessStatusCode, Html)
    End Sub

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(tag, "\s" & name & "=""([^""]*)""").Groups(1).Value)
    End Function
End Class
