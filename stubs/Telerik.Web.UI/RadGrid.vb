' Stand-in for the RadGrid of Telerik UI for ASP.NET AJAX, which no registry here serves: a GridView
' whose page and sort commands apply the new page index or sort order and then raise ItemCommand, so
' that the page binds again. The sort order is applied to the DataView that the page binds.
Imports System.Data
Imports System.Web.UI.WebControls

Public Class RadGrid
    Inherits GridView

    Public Event ItemCommand(ByVal source As Object, ByVal e As GridCommandEventArgs)

    Protected Overrides Sub OnPageIndexChanging(ByVal e As GridViewPageEventArgs)
        PageIndex = e.NewPageIndex
        RaiseEvent ItemCommand(Me, New GridCommandEventArgs())
    End Sub

    ''' <summary>
    ''' A second click on the same column reverses the order.
    ''' </summary>
    Protected Overrides Sub OnSorting(ByVal e As GridViewSortEventArgs)
        ViewState("Sort") = If(ViewState("Sort") = e.SortExpression, e.SortExpression & " DESC", e.SortExpression)
        RaiseEvent ItemCommand(Me, New GridCommandEventArgs())
    End Sub

    Protected Overrides Sub OnDataBinding(ByVal e As EventArgs)
        Dim view As DataView = TryCast(DataSource, DataView)
        If view IsNot Nothing Then view.Sort = ViewState("Sort")
        MyBase.OnDataBinding(e)
    End Sub
End Class

Public Class GridCommandEventArgs
    Inherits EventArgs
End Class
