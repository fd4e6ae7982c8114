' Lets the signed-in user view and edit their own row in the Profiles table, matched on the login
' name. On the first load the row is read into the text boxes. On submit, any uploaded picture is
' saved under a new GUID file name and the row is updated from the boxes. The browser is then sent
' to the profile view page.
Imports System.Data.OleDb
Imports System.Configuration
Imports System.Data
Public Class UserProfile
    Inherits System.Web.UI.Page


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only the first request fills the boxes, so a postback keeps the user's edits instead of
        ' overwriting them with stored values.
        If Not IsPostBack Then
            Dim Con As New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)
            Dim SQLQuery As String = "SELECT * FROM Profiles WHERE Use_Name=@f1"

            Dim Command As New OleDbCommand(SQLQuery, Con)
            Command.CommandType = CommandType.Text

            Command.Parameters.AddWithValue("@f1", User.Identity.Name)
            Con.Open()

            Dim KResults As OleDbDataReader
            KResults = Command.ExecuteReader()

            ' With no matching row the boxes stay empty, and if several rows match only the first
            ' is read.
            If KResults.HasRows Then
                KResults.Read()

                ' Each column is checked for DBNull so a missing value leaves the box blank
                ' instead of failing the string cast.
                If Not IsDBNull(KResults("First_Name")) Then
                    TB_FirstName.Text = CType(KResults("First_Name"), String)
                End If
                If Not IsDBNull(KResults("Last_Name")) Then
                    TB_LastName.Text = CType(KResults("Last_Name"), String)
                End If
             If Not IsDBNull(KResults("U_DOB")) Then
                    TB_DOB.Text = CType(KResults("U_DOB"), String)
                End If
                If Not IsDBNull(KResults("Use_Gender")) Then
                    TB_Gender.Text = CType(KResults("Use_Gender"), String)
                End If
               
                If Not IsDBNull(KResults("Use_Desc")) Then
                    TB_Description.Text = CType(KResults("Use_Desc"), String)
                End If

                    If Not IsDBNull(KResults("Use_Email")) Then
                    Tb_emailid.Text = CType(KResults("Use_Email"), String)
                End If
               
            End If

            KResults.Close()
            Con.Close()

        End If
    End Sub

    Protected Sub Bt_Submit_Click(sender As Object, e As System.EventArgs) Handles Bt_Submit.Click
        Dim strImage As String = ""
        If fup_RPicture.HasFile Then
            Dim objGuid As Guid = Guid.NewGuid
            Dim strPath As String

            ' The GUID name keeps uploads from overwriting one another, and the database stores
            ' the relative path, "Picture/" plus this name.
            strImage = objGuid.ToString + ".jpg"

            strPath = Request.MapPath("Picture") + "\" + strImage
            fup_RPicture.SaveAs(strPath)
        End If

        Dim Con As New OleDbConnection(ConfigurationManager.ConnectionStrings("CoinsConn").ConnectionString)

        Dim SQLQuery As String
        ' Without a new upload the picture column is left out of the update, so the stored picture
        ' is kept.
        If fup_RPicture.HasFile Then
            SQLQuery = "UPDATE Profiles SET First_Name=@f1, Last_Name=@f2, U_DOB=@f3, Use_Gender=@f4,  Use_Desc=@f5, Use_Email=@f6, Use_Pic=@f7 WHERE Use_Name=@f8"
        Else
            SQLQuery = "UPDATE Profiles SET First_Name=@f1, Last_Name=@f2, U_DOB=@f3, Use_Gender=@f4,  Use_Desc=@f5, Use_Email=@f6  WHERE Use_Name=@f8"
        End If
        Dim Command As New OleDbCommand(SQLQuery, Con)
        Command.CommandType = CommandType.Text

        Command.Parameters.AddWithValue("@f1", TB_FirstName.Text)
        Command.Parameters.AddWithValue("@f2", TB_LastName.Text)
           Command.Parameters.AddWithValue("@f3", TB_DOB.Text)
        Command.Parameters.AddWithValue("@f4", TB_Gender.Text)
        Command.Parameters.AddWithValue("@f5", TB_Description.Text)
        Command.Parameters.AddWithValue("@f6", Tb_emailid.Text)

        ' OleDb binds parameters by position, not by name, so @f7 must be added before @f8 and
        ' only when the query contains it.
        If fup_RPicture.HasFile Then
            Command.Parameters.AddWithValue("@f7", "Picture/" + strImage)
        End If
        Command.Parameters.AddWithValue("@f8", User.Identity.Name)
        Con.Open()

        Try
            Command.ExecuteNonQuery()
        Finally
            Command.Dispose()
            Con.Close()
            Con.Dispose()
        End Try
        Response.Redirect("ViewProfile.aspx?U_Name=" + User.Identity.Name)
    End Sub

End Class
