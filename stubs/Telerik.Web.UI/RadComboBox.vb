' Stand-in for the RadComboBox of Telerik UI for ASP.NET AJAX, which no registry here serves: a text
' box with load-on-demand suggestions. The "Suggest" link beside the box posts back to it and raises
' ItemsRequested; the items that the handler adds are then offered as an HTML datalist, with the
' handler's message and a "More" link that asks for the next batch.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class RadComboBox
    Inherits TextBox
    Implements IPostBackEventHandler

    Public Event ItemsRequested(ByVal o As Object, ByVal e As RadComboBoxItemsRequestedEventArgs)

    Public ReadOnly Property Items As New List(Of RadComboBoxItem)

    Private requested As RadComboBoxItemsRequestedEventArgs

    ''' <summary>
    ''' The argument is the number of items already listed: 0 on the first request.
    ''' </summary>
    Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        requested = New RadComboBoxItemsRequestedEventArgs With {.Text = Text, .NumberOfItems = CInt("0" & eventArgument)}
        RaiseEvent ItemsRequested(Me, requested)
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        Attributes("list") = ClientID & "_list"
        MyBase.Render(writer)
        writer.Write(" <a href=""{0}"">Suggest</a>", Page.ClientScript.GetPostBackClientHyperlink(Me, "0"))
        If requested Is Nothing Then Return
        writer.Write("<datalist id=""{0}_list"">", ClientID)
        For Each item As RadComboBoxItem In Items
            writer.Write("<option value=""{0}""></option>", HttpUtility.HtmlAttributeEncode(item.Text))
        Next
        writer.Write("</datalist> <span>{0}</span>", requested.Message)
        If Items.Count > 0 Then writer.Write(" <a href=""{0}"">More</a>", Page.ClientScript.GetPostBackClientHyperlink(Me, CStr(requested.NumberOfItems + Items.Count)))
    End Sub
End Class

Public Class RadComboBoxItem
    Public Property Text As String

    Public Sub New(ByVal text As String)
        Me.Text = text
    End Sub
End Class

Public Class RadComboBoxItemsRequestedEventArgs
    Inherits EventArgs

    Public Property Text As String
    Public Property NumberOfItems As Integer
    Public Property Message As String
End Class
