Imports Polst.Model

Namespace Polst.BusinessLogic.Pages
    Public Class VBBasePage
        Inherits System.Web.UI.Page

        ''' <summary>
        ''' Opens the POLST form view of the participant; a form id of -1 names no particular form.
        ''' </summary>
        Public Sub RedirectToPolstFormView(ByVal objParticipant As Participant, ByVal intFormID As Integer)
            Response.Redirect("~/Apps/PolstFormView.aspx?pid=" & objParticipant.ParticipantID)
        End Sub
    End Class
End Namespace
