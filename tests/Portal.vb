Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports MySqlConnector

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A browser's visit to the served portal: its cookies, the last page it was shown, and the form
''' that page posts back. PORTAL_URL names the portal; it defaults to the start script's address.
''' </summary>
Public Class Portal
    Public Const PagePath As String = "/PP/PackageHistory.aspx"
    Private ReadOnly _client As HttpClient
    Public Property Html As String
    Public Property Redirects As New List(Of String)

    Public Sub New()
        _client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False})
        _client.BaseAddress = New Uri(If(Environment.GetEnvironmentVariable("PORTAL_URL"), "http://127.0.0.1:8088"))
    End Sub

    ''' <summary>Signs in through the sign-in stand-in, which returns to Package History.</summary>
    Public Shared Function SignedIn(ByVal portalUserCode As String) As Portal
        Dim visit As New Portal
        visit.Send("/PP/Login.aspx", New Dictionary(Of String, String) From {{"PortalUserCode", portalUserCode}})
        Return visit
    End Function

    ''' <summary>Requests the path (a POST when there is a form), following redirects.</summary>
    Public Sub Send(ByVal path As String, Optional ByVal form As Dictionary(Of String, String) = Nothing)
        Dim response As HttpResponseMessage = If(form Is Nothing, _client.GetAsync(path).Result, _client.PostAsync(path, New FormUrlEncodedContent(form)).Result)
        Do While response.StatusCode = HttpStatusCode.Found
            Redirects.Add(response.Headers.Location.OriginalString)
            response = _client.GetAsync(response.Headers.Location).Result
        Loop
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Html = response.Content.ReadAsStringAsync().Result
    End Sub

    ''' <summary>
    ''' Posts the page back as a browser does: every hidden field and selected option of the last
    ''' page, with the event target and the values given.
    ''' </summary>
    Public Sub PostBack(ByVal eventTarget As String, ParamArray ByVal nameValues() As String)
        Dim form As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input\b[^>]*type=""hidden""[^>]*>")
            Dim name As Match = Regex.Match(input.Value, "name=""([^""]+)""")
            If name.Success Then form(name.Groups(1).Value) = WebUtility.HtmlDecode(Regex.Match(input.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        For Each list As Match In Regex.Matches(Html, "<select name=""([^""]+)"".*?</select>", RegexOptions.Singleline)
            Dim selected As Match = Regex.Match(list.Value, "<option selected=""selected"" value=""([^""]*)""")
            form(list.Groups(1).Value) = If(selected.Success, selected, Regex.Match(list.Value, "<option value=""([^""]*)""")).Groups(1).Value
        Next
        form("__EVENTTARGET") = eventTarget
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            form(nameValues(i)) = nameValues(i + 1)
        Next
        Send(PagePath, form)
    End Sub

    ''' <summary>The PBC_SLNO of each booking row on the page, in order.</summary>
    Public Function Bookings() As List(Of String)
        Return (From m As Match In Regex.Matches(Html, "hidPbcslno[^>]*value=""(\d+)""") Select m.Groups(1).Value).ToList()
    End Function

    ''' <summary>The table row of the booking.</summary>
    Public Function Row(ByVal bookingSlno As String) As String
        Return (From m As Match In Regex.Matches(Html, "<tr bgcolor.*?</tr>", RegexOptions.Singleline)
                Where Regex.IsMatch(m.Value, "hidPbcslno[^>]*value=""" & bookingSlno & """") Select m.Value).Single()
    End Function

    ''' <summary>The repository's src/ folder, which the portal serves.</summary>
    Public Shared Function SiteFolder() As String
        Dim folder As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(folder.FullName, "src", "Web.config"))
            folder = folder.Parent
        Loop
        Return Path.Combine(folder.FullName, "src")
    End Function

    ''' <summary>
    ''' Runs SQL on the portal database, with the site's own connection string; the values are the
    ''' parameters @p0, @p1 and so on.
    ''' </summary>
    Public Shared Function Execute(ByVal sql As String, ParamArray ByVal values() As Object) As Object
        Dim config = XDocument.Load(Path.Combine(SiteFolder(), "Web.config"))
        Dim connectionString As String = config...<connectionStrings>.<add>.First().@connectionString
        Using connection As New MySqlConnection(connectionString), command As New MySqlCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            connection.Open()
            Return command.ExecuteScalar()
        End Using
    End Function
End Class
