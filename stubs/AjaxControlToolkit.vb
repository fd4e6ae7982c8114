' Stand-in for the AjaxControlToolkit, which NuGet here does not serve: only the members that the
' pages use. Rating renders five stars; a click on star n posts the page back, sets CurrentRating to
' n and raises Changed.
Namespace Global.AjaxControlToolkit

    Public Class ToolkitScriptManager
        Inherits Global.System.Web.UI.ScriptManager
    End Class

    Public Class RatingEventArgs
        Inherits EventArgs
    End Class

    Public Class Rating
        Inherits Global.System.Web.UI.WebControls.WebControl
        Implements Global.System.Web.UI.IPostBackEventHandler

        Public Event Changed As EventHandler(Of RatingEventArgs)

        Public Property CurrentRating As Integer
            Get
                Return If(ViewState("CurrentRating"), 0)
            End Get
            Set(value As Integer)
                ViewState("CurrentRating") = value
            End Set
        End Property

        Protected Overrides Sub RenderContents(writer As Global.System.Web.UI.HtmlTextWriter)
            For star = 1 To 5
                writer.AddAttribute("href", Page.ClientScript.GetPostBackClientHyperlink(Me, star.ToString(), True))
                writer.RenderBeginTag("a")
                writer.Write(If(star <= CurrentRating, "&#9733;", "&#9734;"))
                writer.RenderEndTag()
            Next
        End Sub

        Public Sub RaisePostBackEvent(eventArgument As String) Implements Global.System.Web.UI.IPostBackEventHandler.RaisePostBackEvent
            Page.ClientScript.ValidateEvent(UniqueID, eventArgument)
            CurrentRating = Integer.Parse(eventArgument)
            RaiseEvent Changed(Me, New RatingEventArgs())
        End Sub
    End Class

End Namespace
