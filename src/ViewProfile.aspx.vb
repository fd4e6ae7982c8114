' Shows the signed-in user's own profile. On first load it reads the Profiles row whose Use_Name
' matches the current user name and copies the picture URL, names, birth date, gender, description
' and email into the page controls. The edit button sends the user to UserProfile.aspx.
Imports System.Data.OleDb
Imports System.Configuration
Public Class ViewProfile
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If IsPostBack = False Then

            Dim con As New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
            Dim sqlquery As String = "SELECT * FROM Profiles WHERE Use_Name=@f1"
            Dim cmd As New OleDbCommand(sqlquery, con) With {
               .CommandType = System.Data.CommandType.Text
                }
            cmd.Parameters.AddWithValue("@f1", User.Identity.Name)
            con.Open()
            Dim myreader As OleDbDataReader
            myreader = cmd.ExecuteReader()

            ' Only the first matching row is read; with no row, every control keeps its markup
            ' default.
            If myreader.HasRows Then

                myreader.Read()

                ' Each column is checked for DBNull before use, so a missing value leaves that
                ' control unchanged instead of failing the conversion.
                If IsDBNull(myreader("Use_Pic")) = False Then

                    Img_Profile.ImageUrl = myreader("Use_Pic")

                End If
                If IsDBNull(myreader("First_Name")) = False Then

                    lb_firstname.Text = myreader("First_Name").ToString

                End If

                If IsDBNull(myreader("Last_Name")) = False Then

                    lb_lastname.Text = myreader("Last_Name").ToString

                End If

                If IsDBNull(myreader("U_DOB")) = False Then

                    lb_dob.Text = myreader("U_DOB").ToString

                End If

                If IsDBNull(myreader("Use_Gender")) = False Then
                    lb_gender.Text = myreader("Use_Gender").ToString

                End If

                If IsDBNull(myreader("Use_Desc")) = False Then

                    lb_desc.Text = myreader("Use_Desc").ToString
                End If

                If IsDBNull(myreader("Use_Email")) = False Then

                    lb_email.Text = myreader("Use_Email").ToString

                End If

            End If
            myreader.Close()
            con.Close()

        End If

    End Sub

    Protected Sub btn_editprofile_Click(sender As Object, e As EventArgs) Handles btn_editprofile.Click

        ' Editing happens on a separate page; nothing is saved here.
        Response.Redirect("UserProfile.aspx")

    End Sub
End Class
