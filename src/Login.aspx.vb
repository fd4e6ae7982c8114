' Sign-in stand-in: checks a member against the credentials listed in web.config.
Public Class Login
    Inherits System.Web.UI.Page

    Protected WithEvents Login1 As Global.System.Web.UI.WebControls.Login

    Protected Sub Login1_Authenticate(sender As Object, e As System.Web.UI.WebControls.AuthenticateEventArgs) Handles Login1.Authenticate
        e.Authenticated = System.Web.Security.FormsAuthentication.Authenticate(Login1.UserName, Login1.Password)
    End Sub
End Class
