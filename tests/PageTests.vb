Partial Public Class SiteTests
    <Fact>
    Public Sub PageOpensWithBothListsFromTheDatabase()
        Exec("INSERT INTO participant_status VALUES (3, 'Deceased')")
        Try
            Dim b As New Browser()
            b.Open(Browser.Registrants)
            Assert.Equal("Active*,Inactive,Deceased", b.Items("rblParticipantStatus"))
            Assert.Equal("Complete*,Incomplete,No Forms", b.Items("rblFormStatus"))
        Finally
            Exec("DELETE FROM participant_status WHERE pstatusid = 3")
        End Try
    End Sub
End Class
