' Code-behind for a coin detail page that uses the ID query or form value as its key for every
' database call. On first load it checks whether the signed-in user has liked the coin, then shows
' the like count and the average star rating. On every request it records a page view and shows
' the view total. Button handlers add comments, tags, likes and ratings. Each opens its own
' connection from the CoinsConn connection string and closes it before returning or redirecting.
Imports System.Web.UI.WebControls
Imports System.Data.OleDb
Imports System.Configuration
Imports AjaxControlToolkit


Public Class CoinDetail
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' This is for the like button
        If IsPostBack = False Then
            ' The like state and like count are read only on the first GET. A postback would
            ' otherwise reset control visibility that the view state already carries.
            Dim likeCheckConn As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
            likeCheckConn.Open()

            ' If User already likes, display else don't show the like button
            Dim chkLike As String
            chkLike = "SELECT * FROM CoinsLike WHERE CoinsImageLike = @f1 AND Reader = @f2"
            Dim chkLikeCmd As OleDbCommand
            chkLikeCmd = New OleDbCommand(chkLike, likeCheckConn)
            chkLikeCmd.Parameters.AddWithValue("@f1", Request.Params("ID"))
            chkLikeCmd.Parameters.AddWithValue("@f2", User.Identity.Name)
            Dim chkLikeReader As OleDbDataReader

            chkLikeReader = chkLikeCmd.ExecuteReader()

            ' A row for this coin and user means the user has already liked it, so the button is
            ' hidden and the label and image are shown instead. With no row, the reverse applies.
            If (chkLikeReader.HasRows) Then
                Btn_like.Visible = False
                lbl_like.Visible = True
                img_like.Visible = True
            Else
                Btn_like.Visible = True
                lbl_like.Visible = False
                img_like.Visible = False
            End If
            chkLikeReader.Close()
            likeCheckConn.Close()


            ' Displaying the likes

            Dim likeCountQuery As String
            likeCountQuery = "SELECT * FROM CoinLikeCount WHERE CoinsImageLike=@f30"

            Dim likeCountConn As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
            likeCountConn.Open()

            Dim likeCountCmd As OleDbCommand
            likeCountCmd = New OleDbCommand(likeCountQuery, likeCountConn)

            likeCountCmd.Parameters.AddWithValue("@f30", Request.Params("ID"))

            Dim likeddata As OleDbDataReader
            likeddata = likeCountCmd.ExecuteReader()



            ' Only the first row is read. It is expected to hold the total for this coin in the
            ' UserLikes column.
            likeddata.Read()


            If (likeddata.HasRows) Then

                lbl_ImageCounts.Text = likeddata.Item("UserLikes")

            Else

                ' When the coin has no row, it has no likes, so the label shows 0 instead of
                ' reading an absent column.
                lbl_ImageCounts.Text = 0

            End If
            likeddata.Close()
            likeCountConn.Close()

        End If

        'This is For the Average Voting Stars

        If IsPostBack = False Then

            Call BindAverageRatingControl()

        End If


        'This is For the Page Viewer.

        Dim pageViews As String
        ' This insert is outside the IsPostBack checks, so every request adds a view row,
        ' including postbacks from the buttons and the rating control.
        pageViews = "INSERT INTO CoinPageViews (DiscussionID,DiscussionViewer)" + _
        " VALUES (@f1,@f2)"

        Dim viewConn As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        viewConn.Open()

        Dim DiscussViewCmd As OleDbCommand
        DiscussViewCmd = New OleDbCommand(pageViews, viewConn)

        DiscussViewCmd.Parameters.AddWithValue("@f1", Request.Params("ID"))
        DiscussViewCmd.Parameters.AddWithValue("@f2", User.Identity.Name)


        DiscussViewCmd.ExecuteNonQuery()




        'Getting the Page View Count.
        viewConn.Close()
        ' The viewer is recorded before the count is queried, so the displayed total already
        ' includes this request.
        DiscussViewCmd.Dispose()
        viewConn.Dispose()


        Dim viewCountQuery As String
        viewCountQuery = "SELECT * FROM PageViewQuery WHERE DiscussionID=@f20"

        Dim viewCountConn As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        viewCountConn.Open()

        Dim viewCountCmd As OleDbCommand
        viewCountCmd = New OleDbCommand(viewCountQuery, viewCountConn)

        viewCountCmd.Parameters.AddWithValue("@f20", Request.Params("ID"))

        Dim viewddata As OleDbDataReader
        viewddata = viewCountCmd.ExecuteReader()

        viewddata.Read()


        If (viewddata.HasRows) Then

            lbl_PageViews.Text = viewddata.Item("CountOfPageViews")

        Else

            ' No row for this coin yields 0. After the insert above, the row is normally present.
            lbl_PageViews.Text = 0

        End If
        viewddata.Close()
        viewCountConn.Close()


    End Sub

    Protected Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim connection As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        Dim cmdString As String

        cmdString = "INSERT INTO Comments(Author,Subject,Message,CoinsID) VALUES (@f1,@f2,@f3,@f4)"

        Dim command As OleDbCommand = New OleDbCommand(cmdString, connection)

        connection.Open()

        command.Parameters.AddWithValue("@f1", User.Identity.Name)
        command.Parameters.AddWithValue("@f2", tb_subject.Text)
        command.Parameters.AddWithValue("@f3", tb_message.Text)
        command.Parameters.AddWithValue("@f4", Request.Params("ID"))
        command.ExecuteNonQuery()


        connection.Close()
        ' Redirecting to the same coin ID makes a fresh GET, which rebinds the comment data and
        ' stops a browser refresh from posting the comment twice.
        Response.Redirect("CoinDetail.aspx?ID=" & Request.Params("ID"))


    End Sub

    Protected Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim coinID = Request.Params("ID")
        Dim myConn As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        myConn.Open()
        Dim newT = tb_newTags.Text
        ' Splitting on commas gives empty pieces for doubled or trailing commas. For example,
        ' "gold,,silver," gives "gold", "", "silver" and "". The empty pieces are skipped below.
        ' Spaces are not trimmed, so " silver" is looked up as a different tag from "silver".
        Dim newTagsArray() As String = newT.Split(New Char() {","c})

        For Each newtag As String In newTagsArray
            If newtag = "" Then Continue For
            Dim checkTags As OleDbCommand
            Dim checkTagsreader As OleDbDataReader
            Dim addTags As OleDbCommand
            Dim tagsreader As OleDbDataReader

            Dim tagSearch As OleDbCommand
            Dim addJunction As OleDbCommand
            Dim fkID
            checkTags = New OleDbCommand("SELECT * FROM  Tags WHERE Tag=@f1", myConn)
            checkTags.Parameters.AddWithValue("@f1", newtag)
            checkTagsreader = checkTags.ExecuteReader()
            ' A new tag text is added to Tags only when no row already has it. Either way, the ID
            ' is fetched again below so the junction row gets the stored key.
            If checkTagsreader.HasRows = False Then
                addTags = New OleDbCommand("INSERT INTO Tags (Tag) VALUES(@f1)", myConn)
                addTags.Parameters.AddWithValue("@f1", newtag)
                addTags.ExecuteNonQuery()

            End If
            checkTagsreader.Close()
            tagSearch = New OleDbCommand("SELECT ID FROM  Tags WHERE Tag=@f1", myConn)
            tagSearch.Parameters.AddWithValue("@f1", newtag)
            tagsreader = tagSearch.ExecuteReader()
            tagsreader.Read()
            ' The first matching ID is used. If the Tags table has duplicate texts, only one of
            ' them is linked.
            fkID = tagsreader.Item("ID")
            tagsreader.Close()
            addJunction = New OleDbCommand("INSERT INTO CoinsTagJunction (TagsfkID,CoinsfkID) VALUES (@f1,@f2)", myConn)
            addJunction.Parameters.AddWithValue("@f1", fkID)
            addJunction.Parameters.AddWithValue("@f2", coinID)

            addJunction.ExecuteNonQuery()


        Next

        ' Checked list items are linked directly, with each item's Value used as the Tags key, so
        ' no lookup or insert is made for them.
        For Each Item As ListItem In CheckBoxList1.Items
            If Item.Selected Then
                Dim csString As String
                csString = "INSERT INTO CoinsTagJunction (TagsfkID,CoinsfkID) VALUES (@f1,@f2)"
                Dim command As OleDbCommand = New OleDbCommand(csString, myConn)
                command.Parameters.AddWithValue("@f1", Item.Value)
                command.Parameters.AddWithValue("@f2", coinID)
                command.ExecuteNonQuery()
            End If
        Next
        myConn.Close()



    End Sub

    Protected Sub GridView2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles GridView2.SelectedIndexChanged

    End Sub


    Protected Sub Btn_like_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_like.Click

        Dim addLike As String
        Dim lk_Con As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        lk_Con.Open()

        addLike = "INSERT INTO CoinsLike (CoinsImageLike,Reader) VALUES (@f1,@f2)"

        Dim likeCommand As OleDbCommand = New OleDbCommand(addLike, lk_Con)

        likeCommand.Parameters.AddWithValue("@f1", Request.Params("ID"))
        likeCommand.Parameters.AddWithValue("@f2", User.Identity.Name)
        likeCommand.ExecuteNonQuery()

        Btn_like.Visible = False
        lbl_like.Visible = True
        img_like.Visible = True


        lk_Con.Close()
        ' The redirect reloads the page as a GET. Page_Load then finds the new CoinsLike row and
        ' shows the liked state from the database.
        Response.Redirect("CoinDetail.aspx?ID=" & Request.QueryString("ID"))

    End Sub

    Sub RatingControlChanged(sender As Object, e As RatingEventArgs)


        'rating control event handler.. 
        'it will just save the rating in the database.. no need to 
        'return anything.
        Dim myConn As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        Dim csString As String

        'For user rating Users can only rate 1 time and even 
        ' if they try to rate more than one time, it will just update it.
        'User will click on the rating control and insert a record in the
        'database


        '  Insert the record - rating - user name and the doc_id
        ' lets say user will rate his own document also :)
        Dim command2 As OleDbCommand

        Dim command As OleDbCommand
        ' Deleting this user's earlier rating for the coin before inserting keeps at most one row
        ' per rater and coin through this handler. A second rating replaces the first.
        csString = "DELETE FROM UserRating WHERE Rater=@f1 and CoinfkID=@f2"


        command = New OleDbCommand(csString, myConn)
        myConn.Open()

        command.Parameters.AddWithValue("@f1", User.Identity.Name)
        command.Parameters.AddWithValue("@f2", Request.Params("ID"))
        command.ExecuteNonQuery()
        myConn.Close()

        csString = "INSERT INTO UserRating(Rating,Rater,CoinfkID) VALUES (@f1,@f2,@f3)"
        command2 = New OleDbCommand(csString, myConn)
        myConn.Open()
        ' CurrentRating already holds the star the user clicked when this handler runs.
        command2.Parameters.AddWithValue("@f1", Ratn_Star.CurrentRating)
        command2.Parameters.AddWithValue("@f2", User.Identity.Name)
        command2.Parameters.AddWithValue("@f3", Request.Params("ID"))
        command2.ExecuteNonQuery()
        myConn.Close()


    End Sub

    Sub BindAverageRatingControl()
        Dim csString As String
        Dim myConn As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        Dim CoinID As String = Request.Params("ID")

        Dim CoinsPageRating As Single = 0

        ' The database computes the average, grouped by coin, so the query returns one row when
        ' ratings exist and no rows otherwise.
        csString = "SELECT UserRating.CoinfkID, AVG(Rating) AS AverageRating FROM(UserRating) WHERE CoinfkID = @f1  GROUP BY CoinfkID"
        Dim dtCount As New DataTable()
        myConn.Open()
        Dim command As OleDbCommand = New OleDbCommand(csString, myConn)
        command.Parameters.AddWithValue("@f1", CoinID)
        Dim da As New OleDbDataAdapter(command)
        da.Fill(dtCount)
        myConn.Close()
        If dtCount.Rows.Count <> 0 Then
            ' The average goes through ToString and Single.Parse, both using the current culture.
            ' Ratings of 3, 4 and 4 give about 3.667.
            CoinsPageRating = Single.Parse(dtCount.Rows(0)("AverageRating").ToString())
            ' Convert.ToInt32 rounds to the nearest whole star, with halves going to the even
            ' number. So 3.667 shows 4 stars, 2.5 shows 2, and 3.5 shows 4.
            Ratn_avg.CurrentRating = Convert.ToInt32(CoinsPageRating)

        Else
            Ratn_avg.CurrentRating = 0
        End If
        ' The label shows the unrounded average, or 0 when the coin has no ratings.
        lbl_MyRating.Text = CoinsPageRating.ToString()


    End Sub

End Class
