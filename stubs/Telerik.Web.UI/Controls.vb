' Stand-ins for the date picker and the windows of Telerik UI for ASP.NET AJAX, which no registry here
' serves. RadDatePicker is a text box whose SelectedDate is the date typed in it, or Nothing; RadWindow
' and RadWindowManager render nothing.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class RadDatePicker
    Inherits TextBox

    Public Property SelectedDate As Date?
        Get
            Dim value As Date
            If Date.TryParse(Text, value) Then Return value
            Return Nothing
        End Get
        Set(ByVal value As Date?)
            Text = If(value.HasValue, value.Value.ToString("yyyy-MM-dd"), String.Empty)
        End Set
    End Property
End Class

Public Class RadWindow
    Inherits Control
End Class

Public Class RadWindowManager
    Inherits Control
End Class
