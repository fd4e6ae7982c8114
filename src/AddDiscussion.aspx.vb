' Handles the coin entry form: on submit, it saves an optional uploaded picture under a GUID-based
' name in the Picture folder and inserts one Coins row from the text boxes. It then sends the user
' to the confirmation page. The Picture column holds the relative path, or DBNull when nothing was
' uploaded.
Imports System.Data.OleDb
Imports System.Configuration

Public Class AddDiscussion
    Inherits System.Web.UI.Page

    Protected WithEvents f_mainpic As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents tb_category As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents tb_title As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents tb_availability As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents tb_desciption As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents tb_condition As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents tb_webpage As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click

        ' A fresh GUID gives each upload its own file name, so submissions never overwrite each
        ' other's picture. The extension is always .jpg, whatever was uploaded.
        Dim uid As Guid = Guid.NewGuid()
        Dim filename As String = uid.ToString + ".jpg"

        If (f_mainpic.HasFile) Then

            f_mainpic.SaveAs(Request.MapPath("Picture") + "/" + filename)
        End If
        Dim conn As New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)

        Dim query As String = "INSERT INTO Coins(Picture,Category,Title,Availability,Description,Condition,WebPage) VALUES (@f1,@f2,@f3,@f4,@f5,@f6,@f7)"
        Dim cmd As New OleDbCommand(query, conn)
        conn.Open()
        ' OleDb binds parameters by position, so these additions must follow the column order in
        ' the query. CObj lets If return either a string or DBNull.
        cmd.Parameters.AddWithValue("@f1", If(f_mainpic.HasFile, "Picture/" + filename, CObj(DBNull.Value)))
        cmd.Parameters.AddWithValue("@f2", tb_category.Text)
        cmd.Parameters.AddWithValue("@f3", tb_title.Text)
        cmd.Parameters.AddWithValue("@f4", tb_availability.Text)
        cmd.Parameters.AddWithValue("@f5", tb_desciption.Text)
        cmd.Parameters.AddWithValue("@f6", tb_condition.Text)
        cmd.Parameters.AddWithValue("@f7", tb_webpage.Text)
        ' Finally closes the connection even when the insert throws. In that case the redirect is
        ' skipped and the exception propagates.
        Try
            cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

        Response.Redirect("AddConfirm.aspx")
    End Sub

End Class
