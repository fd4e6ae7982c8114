' Shows the like state, like count, view count and average star rating for the video whose ID
' comes from the request, and records likes, views and ratings in the CoinsConn OleDb database.
' Page_Load runs on every request. On a first load it decides whether the current user already
' liked the video and binds the average rating. On every load, postbacks included, it refreshes
' the like count, inserts a view row and reads the view total. The like button and rating handler
' write rows that later loads read back.
Imports System.Data.OleDb
Imports System.Configuration
Imports System.Data
Imports AjaxControlToolkit


Public Class Videos
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Only on a first load: any CoinVideoLike row for this video and user name means the user
        ' already liked it, so the button is hidden and the liked label and image are shown;
        ' otherwise the reverse.
        If IsPostBack = False Then

            Dim myconn As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
            myconn.Open()
            Dim checkifexsit As String = "SELECT * FROM CoinVideoLike WHERE Videoid = @f1 AND VideoViewer = @f2"
            Dim checkiflike As New OleDbCommand(checkifexsit, myconn)
            checkiflike.Parameters.AddWithValue("@f1", Request.Params("ID"))
            checkiflike.Parameters.AddWithValue("@f2", User.Identity.Name)
            Dim myreader As OleDbDataReader
            myreader = checkiflike.ExecuteReader
            If myreader.HasRows Then
                Btn_Videolike.Visible = False
                lbl_Videolike.Visible = True
                img_Videolike.Visible = True
            Else
                Btn_Videolike.Visible = True
                lbl_Videolike.Visible = False
                img_Videolike.Visible = False
            End If
            myreader.Close()
            myconn.Close()

        End If

        ' Runs on every request, so the count stays current after postbacks; the total comes from
        ' the first CoinVideoLikeCount row, and no row means zero likes.
        Dim likecounts As String = "SELECT * FROM CoinVideoLikeCount WHERE Videoid=@f30"
        Dim conn As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        conn.Open()
        Dim likecommand As OleDbCommand = New OleDbCommand(likecounts, conn)
        likecommand.Parameters.AddWithValue("@f30", Request.Params("ID"))
        Dim likecount As OleDbDataReader
        likecount = likecommand.ExecuteReader
        likecount.Read()
        If likecount.HasRows Then
            lbl_VideolikeCounts.Text = likecount("UserVideoLikes")
        Else
            lbl_VideolikeCounts.Text = 0
        End If
        likecount.Close()
        conn.Close()


        'End of likes



        If IsPostBack = False Then

            BindAverageRatingControl()
        End If

        ' A view row is inserted on every request, postbacks included, with the user name as
        ' viewer, so the total read below already counts this visit.
        Dim insertquery As String = "INSERT INTO VideoView (VideoID,Viewer) VALUES (@f1,@f2)"
        Dim insertconn As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        insertconn.Open()
        Dim insertcommand As OleDbCommand = New OleDbCommand(insertquery, insertconn)
        insertcommand.Parameters.AddWithValue("@f1", Request.Params("ID"))
        insertcommand.Parameters.AddWithValue("@f2", User.Identity.Name)
        insertcommand.ExecuteNonQuery()
        insertconn.Close()
        insertcommand.Dispose()
        insertconn.Dispose()

        'VideoViewCount
        Dim viewcounter As String = "SELECT * FROM VideoViewQuery WHERE VideoID=@f20"
        ' Request.Params lookups ignore key case, so "id" finds the same value as "ID"; the first
        ' row's CountOfViews becomes the label, or zero when the query returns no row.
        Dim conviews As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        conviews.Open()
        Dim viewcommand As OleDbCommand = New OleDbCommand(viewcounter, conviews)
        viewcommand.Parameters.AddWithValue("@f20", Request.Params("id"))
        Dim viewReader As OleDbDataReader
        viewReader = viewcommand.ExecuteReader
        viewReader.Read()
        If viewReader.HasRows Then
            lbl_VideoViews.Text = viewReader("CountOfViews")
        Else
            lbl_VideoViews.Text = 0
        End If
        viewReader.Close()
        conviews.Close()

    End Sub

    ''' <summary>
    ''' Stores one like row for this video and user name, then redirects with the same ID. The
    ''' redirect ends the response, so the visibility changes below are not rendered; the fresh GET
    ''' lets Page_Load's first-load check show the liked state.
    ''' </summary>
    Protected Sub Btn_Videolike_Click(sender As Object, e As EventArgs) Handles Btn_Videolike.Click
        Dim insertcon As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        insertcon.Open()
        Dim insertquery As String = "INSERT INTO CoinVideoLike (Videoid,VideoViewer) VALUES (@f1,@f2)"
        Dim insertcommand As OleDbCommand = New OleDbCommand(insertquery, insertcon)

        insertcommand.Parameters.AddWithValue("@f1", Request.Params("ID"))
        insertcommand.Parameters.AddWithValue("@f2", User.Identity.Name)
        insertcommand.ExecuteNonQuery()
        Btn_Videolike.Visible = False
        lbl_Videolike.Visible = True
        img_Videolike.Visible = True
        insertcon.Close()
        Response.Redirect("Videos.aspx?ID=" + Request.QueryString("ID"))

    End Sub

    ''' <summary>
    ''' Keeps one rating per rater and video by deleting any earlier row before inserting the new
    ''' CurrentRating, closing and reopening the same connection between the two. The average is not
    ''' rebound here, since BindAverageRatingControl runs only on first loads.
    ''' </summary>
    Public Sub RatingControlChanged(ByVal sender As Object, ByVal e As RatingEventArgs)
        Dim cn As New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        Dim strSql As String = "DELETE FROM UserVideoRating WHERE Rater=@f1 and CoinVideofkID=@f2"
        Dim cmd As New OleDbCommand(strSql, cn)
        cn.Open()
        cmd.Parameters.AddWithValue("@f1", User.Identity.Name)
        cmd.Parameters.AddWithValue("@f2", Request.Params("ID"))
        cmd.ExecuteNonQuery()
        cn.Close()
        'Perform insertion

        strSql = "INSERT INTO UserVideoRating(Rating,Rater,CoinVideofkID) VALUES (@f1,@f2,@f3)"
        Dim Videocmd As New OleDbCommand(strSql, cn)

        cn.Open()
        Videocmd.Parameters.AddWithValue("@f1", Ratn_VideoStar.CurrentRating)
        Videocmd.Parameters.AddWithValue("@f2", User.Identity.Name)
        Videocmd.Parameters.AddWithValue("@f3", Request.Params("ID"))
        Videocmd.ExecuteNonQuery()
        cn.Close()
    End Sub

    Sub BindAverageRatingControl()

        Dim con As OleDbConnection = New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        Dim Videoid As String = Request.Params("ID")
        Dim AverageVideoRating As Single = 0
        Dim dta As OleDbDataAdapter
        Dim dt As New DataTable()
        con.Open()

        ' Grouping by the single video key yields at most one row, and none when the video has no
        ' ratings yet.
        Dim cmd As New OleDbCommand("SELECT UserVideoRating.CoinVideofkID, AVG(Rating) AS AverageVideoRating FROM(UserVideoRating) WHERE CoinVideofkID = @f1  GROUP BY CoinVideofkID", con)
        cmd.Parameters.AddWithValue("@f1", Videoid)

        dta = New OleDbDataAdapter(cmd)
        dta.Fill(dt)
        con.Close()

        If dt.Rows.Count <> 0 Then
            ' Convert.ToInt32 rounds halves to even, so an average of 2.5 shows 2 stars and 3.5
            ' shows 4, while the label keeps the exact 2.5 or 3.5.
            AverageVideoRating = Single.Parse(dt.Rows(0)("AverageVideoRating").ToString())
            Ratn_Videoavg.CurrentRating = Convert.ToInt32(AverageVideoRating)
        Else
            Ratn_Videoavg.CurrentRating = 0
        End If
        ' With no ratings the label shows 0, the initial value.
        lbl_MyVideoRating.Text = AverageVideoRating.ToString()
    End Sub
End Class
