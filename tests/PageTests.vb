Partial Public Class SiteTests
    ''' <summary>
    ''' Asserts that the results list a participant with the first name listed and none with the others.
    ''' </summary>
    Private Shared Sub AssertRows(ByVal html As String, ByVal listed As String, ParamArray notListed() As String)
        Assert.Contains("<td>" & listed & "</td>", html)
        For Each name As String In notListed
            Assert.DoesNotContain("<td>" & name & "</td>", html)
        Next
    End Sub

    <Fact>
    Public Sub PageOpensWithBothListsFromTheDatabase()
        Exec("INSERT INTO participant_status VALUES (3, 'Deceased')")
        Try
            Dim b As Browser = Browser.Opened()
            Assert.Equal("Active*,Inactive,Deceased", b.Items("rblParticipantStatus"))
            Assert.Equal("Complete*,Incomplete,No Forms", b.Items("rblFormStatus"))
        Finally
            Exec("DELETE FROM participant_status WHERE pstatusid = 3")
        End Try
    End Sub
End Class
