' Error page that sets a fixed apology text on its message label during page initialization.
Partial Class AppError
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Init(sender As Object, e As System.EventArgs) Handles Me.Init
        ' The text is constant, so every request to this page shows the same message.
        lblMessage.Text = "Oops. Something bad happened the developer has been notified and we will look into it."
    End Sub
End Class
