' Takes a video ID, title and description from the form and inserts them as one Videos row, then
' redirects to a confirmation page. A second button only navigates to the video gallery.
Imports System.Data.OleDb
Imports System.Configuration

Public Class AddVideos
    Inherits System.Web.UI.Page

    Protected WithEvents TB_VideoID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TB_VideoTitle As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TB_VideoDesc As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Btn_Video As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Btn_watch As Global.System.Web.UI.WebControls.Button

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Protected Sub Btn_Video_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Video.Click

        Dim query As String = "INSERT INTO Videos (VideoID,VideoTitle,VideoDesc) VALUES (@f1,@f2,@f3)"
        Dim conn As New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
        conn.Open()

        Dim cmd As New OleDbCommand(query, conn)
        ' Values are bound in query order because OleDb matches parameters by position. The text
        ' is stored as entered, even when empty.
        cmd.Parameters.AddWithValue("@f1", TB_VideoID.Text)
        cmd.Parameters.AddWithValue("@f2", TB_VideoTitle.Text)
        cmd.Parameters.AddWithValue("@f3", TB_VideoDesc.Text)
        ' If the insert throws, the close and dispose calls below are not reached and no redirect
        ' happens.
        cmd.ExecuteNonQuery()
        conn.Close()
        cmd.Dispose()
        conn.Dispose()
        Response.Redirect("VideoConfirmation.aspx")
    End Sub

    Protected Sub Btn_watch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_watch.Click

        Response.Redirect("VideoGallery.aspx")

    End Sub
End Class
