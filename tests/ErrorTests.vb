Partial Public Class SiteTests
    Private Const MailFolder As String = "/tmp/polst-mail"

    <Fact>
    Public Sub HandledErrorIsShownAndMailed()
        ' Counting files before the request means mail left by earlier tests doesn't affect the
        ' check.
        Dim mails As Integer = IO.Directory.GetFiles(MailFolder).Length
        ' "x" is not a number, so parsing rid fails with the standard format message that the page
        ' shows.
        Dim html As String = New Browser().Open(Browser.Registrants & "?rid=x")
        Assert.Contains(">Error: Input string was not in a correct format.<", html)
        Assert.Equal(mails + 1, IO.Directory.GetFiles(MailFolder).Length)
    End Sub

    <Fact>
    Public Sub UncaughtErrorOpensTheErrorPage()
        AddParticipant("Lostson", "Ann")
        Dim a As New Browser()
        a.Open(Browser.Registrants)
        a.Search("rcbLastName", "Lostson")
        ' b copies a's page but not its cookie container, so its postback reaches a new session,
        ' and the test expects the error page to result.
        Dim b As New Browser() With {.Url = a.Url, .Html = a.Html}
        Dim html As String = b.Follow("RadGrid1", "Last Name")
        Assert.Contains("/AppError.aspx", b.Url)
        Assert.Contains("Oops. Something bad happened", html)
    End Sub

    <Fact>
    Public Sub NoAccessPageSaysSo()
        Assert.Contains("You do not have access to this page.", New Browser().Open("/Apps/NoAccess.aspx"))
    End Sub
End Class
