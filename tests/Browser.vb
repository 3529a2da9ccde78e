' Starts the site with the start command on a free port, and stops it after the tests.
Public Class Site
    Implements IDisposable
    Public ReadOnly Url As String
    Private ReadOnly Server As Process

    Public Sub New()
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Url = $"http://127.0.0.1:{port}/CheckConflicts.aspx"
        Dim start As New ProcessStartInfo(Path.Combine(AppContext.BaseDirectory, "../../../../start"))
        start.Environment("PORT") = port.ToString()
        Server = Process.Start(start)
        ' The first request waits for ASP.NET to compile the page's markup.
        Using client As New HttpClient()
            For attempt = 1 To 120
                Try
                    If client.GetAsync(Url).Result.IsSuccessStatusCode Then Return
                Catch ex As AggregateException
                End Try
                Threading.Thread.Sleep(1000)
            Next
        End Using
        Dispose()
        Throw New TimeoutException(Url)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill(True)
    End Sub
End Class

' Opens the page and posts it back as a browser does, keeping its cookies.
Public Class Browser
    Public ReadOnly Cookies As CookieContainer
    Public Response As HttpResponseMessage
    Public Html As String
    Private ReadOnly Url As String
    Private ReadOnly Client As HttpClient

    Public Sub New(url As String, Optional cookies As CookieContainer = Nothing)
        Me.Url = url
        Me.Cookies = If(cookies, New CookieContainer())
        Client = New HttpClient(New HttpClientHandler With {.CookieContainer = Me.Cookies, .AllowAutoRedirect = False})
        Load(Client.GetAsync(url))
    End Sub

    Private Sub Load(request As Task(Of HttpResponseMessage))
        Response = request.Result
        Html = WebUtility.HtmlDecode(Response.Content.ReadAsStringAsync().Result)
    End Sub

    ' What __doPostBack(target, argument) sends: the form's hidden fields and the list's chosen value.
    Public Sub PostBack(target As String, argument As String, Optional choice As String = Nothing)
        Dim form = Regex.Matches(Html, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""").ToDictionary(Function(m) m.Groups(1).Value, Function(m) m.Groups(2).Value)
        form("__EVENTTARGET") = target
        form("__EVENTARGUMENT") = argument
        form("GridActionsComboBox") = If(choice, Regex.Match(Html, "<option selected=""selected"" value=""([^""]*)""").Groups(1).Value)
        Load(Client.PostAsync(Url, New FormUrlEncodedContent(form)))
    End Sub

    Public Sub Click(linkText As String)
        Dim link = Regex.Match(Html, "__doPostBack\('([^']*)','([^']*)'\)""[^>]*>\s*" & Regex.Escape(linkText) & "\s*<")
        Assert.True(link.Success, linkText)
        PostBack(link.Groups(1).Value, link.Groups(2).Value)
    End Sub

    Public Sub Choose(value As String)
        PostBack("GridActionsComboBox", "", value)
    End Sub

    ' The grid's data rows, as the text of their visible cells.
    Public Function Rows() As List(Of String())
        Return Regex.Matches(Html, "<tr>\s*<td[^>]*>\s*<a[^>]*GridHyperlink.*?</tr>", RegexOptions.Singleline).Select(
            Function(row) Regex.Matches(row.Value, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline).Select(
                Function(cell) Regex.Replace(cell.Groups(1).Value, "<[^>]*>", "").Trim()).ToArray()).ToList()
    End Function
End Class
