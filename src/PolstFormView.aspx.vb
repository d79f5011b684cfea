Imports System.Web.UI.WebControls
Imports Polst.BusinessLogic
Imports Polst.Model

''' <summary>
''' The POLST form view of the participant whose id is in pid, in its plainest form: the participant
''' and the link back to the last search.
''' </summary>
Public Class Apps_PolstFormView
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected lblName, lblRegistryID, lblBirthDate As Label
    Protected hlBack As HyperLink

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objParticipant As Participant = New ParticipantProvider().GetParticipant(Integer.Parse(Request.QueryString("pid")))
        lblName.Text = objParticipant.FirstName & " " & objParticipant.MiddleName & " " & objParticipant.LastName
        lblRegistryID.Text = objParticipant.RegistryID
        lblBirthDate.Text = objParticipant.BirthDate.ToShortDateString()
        Dim objSearch As AdvancedSearchItem = SessionVars.LastAdvancedSearch
        If Not IsNothing(objSearch) Then
            hlBack.Text = objSearch.BackButtonText
            hlBack.NavigateUrl = objSearch.NavigateBackURL
        End If
    End Sub
End Class
