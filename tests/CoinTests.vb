' The coin list, adding a coin, its page, likes, ratings, tags and comments.
Public Class CoinTests

    <Fact>
    Public Sub AddCoinWithAndWithoutPicture()
        ' Each Member signs in when it is made, so its cookies already hold a sign-in before
        ' AddCoin posts the form.
        Dim anna = Member.Anna()
        Dim picture = New Byte() {&HFF, &HD8, &HFF, 7, 7}
        ' With bytes, AddCoin sends them as the f_mainpic file part; without, no file part is sent
        ' at all. Either way the coin must then appear in the coin list, since a title missing
        ' from the list makes AddCoin return an empty string.
        Dim withPicture = anna.AddCoin(Member.Unique("Sovereign"), picture)
        Dim without = anna.AddCoin(Member.Unique("Penny"))
        Assert.NotEqual("", withPicture)
        Assert.NotEqual("", without)
        ' The img src is taken from the coin page and fetched again, and its bytes must equal
        ' those sent, so the picture is stored and served back unchanged.
        Dim src = Regex.Match(anna.GetPage("CoinDetail.aspx?ID=" & withPicture), "<img src=""(Picture/[^""]+)""").Groups(1).Value
        Assert.Equal(picture, anna.GetBytes(src))
    End Sub

    <Fact>
    Public Sub CoinListLinksEachCoinToItsPage()
        Dim anna = Member.Anna()
        Dim title = Member.Unique("Thaler")
        Dim id = anna.AddCoin(title)
        Dim page = anna.GetPage("CoinDetail.aspx?ID=" & id)
        ' AddCoin always posts "gold" as the category, so the coin's row must show the title cell
        ' followed at once by that category cell.
        Assert.Contains("<td>" & title & "</td><td>gold</td>", page)
    End Sub

    <Fact>
    Public Sub CoinPageCountsOneViewPerRequest()
        Dim anna = Member.Anna()
        Dim id = anna.AddCoin(Member.Unique("Florin"))
        ' Each GetPage is a separate GET, so two loads must read 1 and then 2: a new coin starts
        ' at zero and every request adds one view.
        Assert.Equal("1", Member.Text(anna.GetPage("CoinDetail.aspx?ID=" & id), "lbl_PageViews"))
        Assert.Equal("2", Member.Text(anna.GetPage("CoinDetail.aspx?ID=" & id), "lbl_PageViews"))
        ' Once both pages are served, no handle on Coins.db may stay open in the
        ' fastcgi-mono-server4 process; DatabaseHandles finds them through /proc.
        Assert.Equal(0, Member.DatabaseHandles())
    End Sub

    <Fact>
    Public Sub LikeCountsOncePerMember()
        Dim anna = Member.Anna(), ben = Member.Ben()
        Dim url = "CoinDetail.aspx?ID=" & anna.AddCoin(Member.Unique("Ducat"))
        Assert.Equal("0", Member.Text(anna.GetPage(url), "lbl_ImageCounts"))
        ' After a member likes, the count rises and the Like button is no longer rendered for that
        ' member.
        Dim page = anna.PostBack(url, New Dictionary(Of String, String) From {{"Btn_like", "Like"}})
        Assert.Equal("1", Member.Text(page, "lbl_ImageCounts"))
        Assert.DoesNotContain("Btn_like", page)
        page = ben.GetPage(url)
        ' The other member has not liked yet, so the button is still rendered for them, and their
        ' like lifts the count to 2.
        Assert.Contains("Btn_like", page)
        page = ben.PostBack(url, New Dictionary(Of String, String) From {{"Btn_like", "Like"}})
        Assert.Equal("2", Member.Text(page, "lbl_ImageCounts"))
    End Sub

    <Fact>
    Public Sub RatingAveragesOneRatingPerMember()
        Dim anna = Member.Anna(), ben = Member.Ben()
        Dim url = "CoinDetail.aspx?ID=" & anna.AddCoin(Member.Unique("Guinea"))
        ' A rating posts back with __EVENTTARGET set to the prefixed Ratn_Star and the star number
        ' as the argument, which is what a star link on the page posts.
        anna.PostBack(url, New Dictionary(Of String, String), eventTarget:="Ratn_Star", eventArgument:="3")
        ben.PostBack(url, New Dictionary(Of String, String), eventTarget:="Ratn_Star", eventArgument:="4")
        Dim page = anna.GetPage(url)
        ' Ratings of 3 and 4 average (3 + 4) / 2 = 3.5.
        Assert.Equal("3.5", Member.Text(page, "lbl_MyRating"))
        ' For that 3.5 average, the average control must show 4 filled stars; the lazy .*? stops
        ' at the first </span>.
        Assert.Equal(4, Regex.Matches(Regex.Match(page, "id=""ctl00_MainContent_Ratn_avg"".*?</span>").Value, "&#9733;").Count)
        ' Rating again replaces this member's earlier rating instead of adding one: (5 + 4) / 2 =
        ' 4.5, not (3 + 4 + 5) / 3 = 4.
        anna.PostBack(url, New Dictionary(Of String, String), eventTarget:="Ratn_Star", eventArgument:="5")
        Assert.Equal("4.5", Member.Text(anna.GetPage(url), "lbl_MyRating"))
    End Sub

    <Fact>
    Public Sub TagsAreAddedFromTheListReusedAndChecked()
        Dim anna = Member.Anna()
        Dim gold = Member.Unique("gold"), silver = Member.Unique("silver")
        Dim first = "CoinDetail.aspx?ID=" & anna.AddCoin(Member.Unique("Crown"))
        ' The empty entry between the two commas must be skipped, and the tags must be listed in
        ' the order they were typed.
        anna.PostBack(first, New Dictionary(Of String, String) From {{"tb_newTags", gold & ",," & silver}, {"Button2", "Add the tags"}})
        Dim page = anna.GetPage(first)
        Assert.Contains("<li>" & gold & "</li><li>" & silver & "</li>", page)
        ' Exactly one checkbox label for the new tag shows that it was stored once and is now
        ' offered in the tag list.
        Assert.Equal(1, Regex.Matches(page, "<label[^>]*>" & gold & "<").Count)

        ' Typed again on another coin, the tag is reused; a checked tag is attached by its ID.
        Dim second = "CoinDetail.aspx?ID=" & anna.AddCoin(Member.Unique("Shilling"))
        page = anna.GetPage(second)
        ' Finds the checkbox labelled with the silver tag and captures its field name after the
        ' prefix, which PostBack adds back, and its value, which is the tag's ID.
        Dim box = Regex.Match(page, "name=""ctl00\$MainContent\$(CheckBoxList1\$\d+)"" value=""(\d+)"" /><label[^>]*>" & silver & "<")
        ' A typed gold and a checked silver must both be attached, and gold must still have one
        ' checkbox, so a retyped name is reused and no second tag is made.
        anna.PostBack(second, New Dictionary(Of String, String) From {
            {"tb_newTags", gold}, {box.Groups(1).Value, box.Groups(2).Value}, {"Button2", "Add the tags"}})
        page = anna.GetPage(second)
        Assert.Contains("<li>" & gold & "</li><li>" & silver & "</li>", page)
        Assert.Equal(1, Regex.Matches(page, "<label[^>]*>" & gold & "<").Count)
    End Sub

    <Fact>
    Public Sub CommentShowsTheMemberAsAuthor()
        Dim ben = Member.Ben()
        Dim url = "CoinDetail.aspx?ID=" & ben.AddCoin(Member.Unique("Noble"))
        Dim page = ben.PostBack(url, New Dictionary(Of String, String) From {
            {"tb_subject", "Mint mark"}, {"tb_message", "Struck in London"}, {"Button1", "Comment"}})
        ' No author field is posted, so the name in the author cell must come from the signed-in
        ' member.
        Assert.Contains("<td>ben</td><td>Mint mark</td><td>Struck in London</td>", page)
    End Sub
End Class
