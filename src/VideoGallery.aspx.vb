''' <summary>
''' Page class; its Load event handler is empty and does nothing.
''' </summary>
Public Class VideoGallery
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
