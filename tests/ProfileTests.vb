' Signing in, viewing one's profile, editing it.
Public Class ProfileTests

    <Fact>
    Public Sub SignInLetsListedMembersInAndRefusesAWrongPassword()
        Dim anna = Member.Anna()
        ' A sign-in that succeeds ends on the coin list, and LastUrl is the address of the last
        ' request after redirects.
        Assert.Equal("/Coinlist.aspx", anna.LastUrl)
        Dim stranger As New Member("anna", "wrong")
        ' With a wrong password the browser stays on Login.aspx; StartsWith allows for any query
        ' string.
        Assert.StartsWith("/Login.aspx", stranger.LastUrl)
        stranger.GetPage("Coinlist.aspx")
        ' Without a sign-in cookie, asking for the coin list sends the browser back to Login.aspx.
        Assert.StartsWith("/Login.aspx", stranger.LastUrl)
    End Sub

    <Fact>
    Public Sub ViewProfileShowsOwnRowAndLeavesNullColumnsAtTheirDefault()
        Dim ben = Member.Ben()
        Dim page = ben.GetPage("ViewProfile.aspx")
        Assert.Equal("Ben", Member.Text(page, "lb_firstname"))
        ' This member's email column is null, so the label must show "not given" in its place.
        Assert.Equal("not given", Member.Text(page, "lb_email"))
        ' Reading the profile must leave no handle on the database open.
        Assert.Equal(0, Member.DatabaseHandles())
        ben.PostBack("ViewProfile.aspx", New Dictionary(Of String, String) From {{"btn_editprofile", "Edit my profile"}})
        Assert.Equal("/UserProfile.aspx", ben.LastUrl)
    End Sub

    <Fact>
    Public Sub EditProfileSavesFieldsAndKeepsThePictureWhenNoneIsSent()
        Dim anna = Member.Anna()
        Dim picture = New Byte() {&HFF, &HD8, &HFF, 1, 2, 3}
        ' The first save sends a picture in fup_RPicture together with two fields, and it must end
        ' on the member's own ViewProfile page.
        Dim page = anna.PostBack("UserProfile.aspx", New Dictionary(Of String, String) From {
            {"TB_FirstName", "Annie"}, {"TB_Gender", "f"}, {"Bt_Submit", "Save"}}, "fup_RPicture", picture)
        Assert.Equal("/ViewProfile.aspx?U_Name=anna", anna.LastUrl)
        Assert.Equal("Annie", Member.Text(page, "lb_firstname"))
        Assert.Equal("f", Member.Text(page, "lb_gender"))
        Dim src = Regex.Match(page, "id=""ctl00_MainContent_Img_Profile"" src=""(Picture/[^""]+)""").Groups(1).Value
        ' The profile picture's bytes, fetched by its src, must equal those sent.
        Assert.Equal(picture, anna.GetBytes(src))

        ' The form opens with the saved values; sent again without a picture, the picture stays.
        page = anna.PostBack("UserProfile.aspx", New Dictionary(Of String, String) From {
            {"TB_FirstName", "Anna"}, {"Bt_Submit", "Save"}})
        Assert.Equal("Anna", Member.Text(page, "lb_firstname"))
        ' This second save sends no file part, so the src must not change.
        Assert.Contains("src=""" & src & """", page)
        ' A new GET shows the name was stored, not only echoed in the reply to the post.
        Assert.Equal("Anna", Member.Text(anna.GetPage("ViewProfile.aspx"), "lb_firstname"))
    End Sub
End Class
