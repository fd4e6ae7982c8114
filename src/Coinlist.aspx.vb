''' <summary>
''' Page class for the coin list, with no server-side logic.
''' </summary>
Public Class Coinlist
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
