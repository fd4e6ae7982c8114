' Adding a video, the gallery, a video's page, likes and ratings.
Public Class VideoTests

    <Fact>
    Public Sub AddVideosThenWatchGoesToTheGallery()
        Dim anna = Member.Anna()
        ' AddVideo reads the ID from the gallery link, so a non-empty result means the video
        ' reached the gallery.
        Assert.NotEqual("", anna.AddVideo(Member.Unique("Minting")))
        Assert.NotEqual("", anna.AddVideo(Member.Unique("Grading")))
        ' The watch button alone, with no video fields, must lead to the gallery.
        anna.PostBack("AddVideos.aspx", New Dictionary(Of String, String) From {{"Btn_watch", "Watch videos"}})
        Assert.Equal("/VideoGallery.aspx", anna.LastUrl)
    End Sub

    <Fact>
    Public Sub GalleryLinksEachVideoToItsPage()
        Dim anna = Member.Anna()
        Dim title = Member.Unique("Restrikes")
        Dim page = anna.GetPage("Videos.aspx?ID=" & anna.AddVideo(title))
        ' The title went through Unique, so this heading can match only this run's video.
        Assert.Contains("<h1>" & title & "</h1>", page)
    End Sub

    <Fact>
    Public Sub VideoPageShowsTheVideoAndCountsOneViewPerRequest()
        Dim ben = Member.Ben()
        Dim title = Member.Unique("Patina")
        Dim url = "Videos.aspx?ID=" & ben.AddVideo(title)
        Dim page = ben.GetPage(url)
        ' AddVideo posts "About " plus the title as the description and always the same video ID,
        ' which must appear in an /embed/ URL.
        Assert.Contains("<p>About " & title & "</p>", page)
        Assert.Contains("/embed/dQw4w9WgXcQ", page)
        ' The first request reads 1: adding the video and reading the gallery count no views, and
        ' each later request adds one.
        Assert.Equal("1", Member.Text(page, "lbl_VideoViews"))
        Assert.Equal("2", Member.Text(ben.GetPage(url), "lbl_VideoViews"))
        ' Once the page is served, no handle on the database may stay open.
        Assert.Equal(0, Member.DatabaseHandles())
    End Sub

    <Fact>
    Public Sub VideoLikeCountsOncePerMember()
        Dim anna = Member.Anna(), ben = Member.Ben()
        Dim url = "Videos.aspx?ID=" & anna.AddVideo(Member.Unique("Hoards"))
        Dim page = anna.PostBack(url, New Dictionary(Of String, String) From {{"Btn_Videolike", "Like"}})
        ' One like from each member: 1 after the first like, then 2 after the other member's like,
        ' and the button goes away for whoever has liked.
        Assert.Equal("1", Member.Text(page, "lbl_VideolikeCounts"))
        Assert.DoesNotContain("Btn_Videolike", page)
        page = ben.PostBack(url, New Dictionary(Of String, String) From {{"Btn_Videolike", "Like"}})
        Assert.Equal("2", Member.Text(page, "lbl_VideolikeCounts"))
    End Sub

    <Fact>
    Public Sub VideoRatingAveragesOneRatingPerMember()
        Dim anna = Member.Anna(), ben = Member.Ben()
        Dim url = "Videos.aspx?ID=" & anna.AddVideo(Member.Unique("Errors"))
        anna.PostBack(url, New Dictionary(Of String, String), eventTarget:="Ratn_VideoStar", eventArgument:="2")
        ben.PostBack(url, New Dictionary(Of String, String), eventTarget:="Ratn_VideoStar", eventArgument:="4")
        ' Ratings of 2 and 4 average (2 + 4) / 2 = 3, shown as "3" with no decimal.
        Assert.Equal("3", Member.Text(anna.GetPage(url), "lbl_MyVideoRating"))
        ben.PostBack(url, New Dictionary(Of String, String), eventTarget:="Ratn_VideoStar", eventArgument:="5")
        ' The second member rating again replaces their 4 with 5, giving (2 + 5) / 2 = 3.5.
        Assert.Equal("3.5", Member.Text(anna.GetPage(url), "lbl_MyVideoRating"))
    End Sub
End Class
