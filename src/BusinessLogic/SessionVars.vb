Imports System.Web
Imports Polst.Model

Namespace Polst.BusinessLogic
    ''' <summary>
    ''' Values kept in the ASP.NET session.
    ''' </summary>
    Public Class SessionVars
        Public Shared Property LastAdvancedSearch() As AdvancedSearchItem
            Get
                Return HttpContext.Current.Session("LastAdvancedSearch")
            End Get
            Set(ByVal value As AdvancedSearchItem)
                HttpContext.Current.Session("LastAdvancedSearch") = value
            End Set
        End Property

        ''' <summary>
        ''' The last and first names of the active participants, loaded when the session holds none.
        ''' </summary>
        Public Shared Property CurrentActiveUsersNames() As DataTable
            Get
                If HttpContext.Current.Session("CurrentActiveUsersNames") Is Nothing Then
                    HttpContext.Current.Session("CurrentActiveUsersNames") = New ParticipantProvider().GetActiveParticipantNames()
                End If
                Return HttpContext.Current.Session("CurrentActiveUsersNames")
            End Get
            Set(ByVal value As DataTable)
                HttpContext.Current.Session("CurrentActiveUsersNames") = value
            End Set
        End Property
    End Class
End Namespace
