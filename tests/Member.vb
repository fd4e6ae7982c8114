' A member's browser for the tests: signs in through Login.aspx, keeps its cookies, and posts a page
' back with the page's hidden fields, as Web Forms expects. The site runs at 127.0.0.1:8080.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Member
    Private Const Prefix As String = "ctl00$MainContent$"
    Private ReadOnly Client As HttpClient

    ''' <summary>The path and query of the page that the last request ended on.</summary>
    Public Property LastUrl As String

    Public Sub New(name As String, password As String)
        Client = New HttpClient(New HttpClientHandler With {.CookieContainer = New Net.CookieContainer()}) With {
            .BaseAddress = New Uri("http://127.0.0.1:8080/")}
        PostBack("Login.aspx", New Dictionary(Of String, String) From {
            {"Login1$UserName", name}, {"Login1$Password", password}, {"Login1$LoginButton", "Log In"}})
    End Sub

    Public Shared Function Anna() As Member
        Return New Member("anna", "anna-coins")
    End Function

    Public Shared Function Ben() As Member
        Return New Member("ben", "ben-coins")
    End Function

    ''' <summary>A name that no other test run has used, since the tests share one database.</summary>
    Public Shared Function Unique(name As String) As String
        Return name & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Public Function GetPage(url As String) As String
        Return Answer(Client.GetAsync(url).Result)
    End Function

    Public Function GetBytes(url As String) As Byte()
        Dim response = Client.GetAsync(url).Result
        response.EnsureSuccessStatusCode()
        Return response.Content.ReadAsByteArrayAsync().Result
    End Function

    ''' <summary>
    ''' Loads the page and posts it back with the given control values (by control ID), an optional
    ''' picture for a FileUpload, and an optional __doPostBack target such as a rating star.
    ''' </summary>
    Public Function PostBack(url As String, fields As Dictionary(Of String, String),
                             Optional fileControl As String = Nothing, Optional file As Byte() = Nothing,
                             Optional eventTarget As String = Nothing, Optional eventArgument As String = "") As String
        Dim values As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(GetPage(url), "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            values(m.Groups(1).Value) = Net.WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        For Each field In fields
            values(Prefix & field.Key) = field.Value
        Next
        If eventTarget IsNot Nothing Then
            values("__EVENTTARGET") = Prefix & eventTarget
            values("__EVENTARGUMENT") = eventArgument
        End If
        Dim form As New MultipartFormDataContent()
        For Each value In values
            form.Add(New StringContent(value.Value), value.Key)
        Next
        If fileControl IsNot Nothing Then
            Dim picture As New ByteArrayContent(file)
            picture.Headers.ContentType = New Headers.MediaTypeHeaderValue("image/jpeg")
            form.Add(picture, Prefix & fileControl, "picture.jpg")
        End If
        Return Answer(Client.PostAsync(url, form).Result)
    End Function

    Private Function Answer(response As HttpResponseMessage) As String
        LastUrl = response.RequestMessage.RequestUri.PathAndQuery
        Dim page = response.Content.ReadAsStringAsync().Result
        Assert.True(response.IsSuccessStatusCode, page)
        Return page
    End Function

    ''' <summary>The text of the control with this ID (a Label, as the page renders it).</summary>
    Public Shared Function Text(page As String, id As String) As String
        Return Net.WebUtility.HtmlDecode(Regex.Match(page, "id=""ctl00_MainContent_" & id & """[^>]*>([^<]*)<").Groups(1).Value)
    End Function

    ''' <summary>
    ''' Handles on the database file that the site's server holds open now. A page that closes
    ''' what it opens leaves none once it is served.
    ''' </summary>
    Public Shared Function DatabaseHandles() As Integer
        Dim server = IO.Directory.GetDirectories("/proc").First(
            Function(dir) IO.File.Exists(dir & "/cmdline") AndAlso IO.File.ReadAllText(dir & "/cmdline").Contains("fastcgi-mono-server4.exe"))
        Return IO.Directory.GetFiles(server & "/fd").Count(Function(fd) If(New IO.FileInfo(fd).LinkTarget, "").EndsWith("Coins.db"))
    End Function

    ''' <summary>Adds a coin through AddDiscussion.aspx and returns its ID from the coin list.</summary>
    Public Function AddCoin(title As String, Optional picture As Byte() = Nothing) As String
        PostBack("AddDiscussion.aspx", New Dictionary(Of String, String) From {
            {"tb_title", title}, {"tb_category", "gold"}, {"tb_condition", "fine"}, {"Button1", "Add the coin"}},
            If(picture Is Nothing, Nothing, "f_mainpic"), picture)
        Assert.Equal("/AddConfirm.aspx", LastUrl)
        Return Regex.Match(GetPage("Coinlist.aspx"), "href=""CoinDetail.aspx\?ID=(\d+)"">" & title & "<").Groups(1).Value
    End Function

    ''' <summary>Adds a video through AddVideos.aspx and returns its ID from the gallery.</summary>
    Public Function AddVideo(title As String) As String
        PostBack("AddVideos.aspx", New Dictionary(Of String, String) From {
            {"TB_VideoID", "dQw4w9WgXcQ"}, {"TB_VideoTitle", title}, {"TB_VideoDesc", "About " & title}, {"Btn_Video", "Add the video"}})
        Assert.Equal("/VideoConfirmation.aspx", LastUrl)
        Return Regex.Match(GetPage("VideoGallery.aspx"), "href=""Videos.aspx\?ID=(\d+)"">" & title & "<").Groups(1).Value
    End Function
End Class
