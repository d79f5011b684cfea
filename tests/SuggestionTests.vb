Partial Public Class SiteTests
    <Fact>
    Public Sub LastNameSuggestionsListActiveParticipantsByPrefix()
        AddParticipant("Sugarman", "Ann")
        AddParticipant("Sugden", "Bob")
        AddParticipant("Sugden", "Cy")
        ' Sugwell is inactive (pstatusid 2), so it is never suggested.
        AddParticipant("Sugwell", "Dee", "pstatusid", 2)
        Dim b As Browser = Browser.Opened()
        Dim html As String = b.Follow("rcbLastName", "Suggest", "rcbLastName", "sug")
        ' The two Sugden rows give one option, while the message counts all three matching active
        ' participants.
        Assert.Contains("<option value=""Sugarman""></option><option value=""Sugden""></option></datalist>", html)
        Assert.Contains("Items <b>1</b>-<b>3</b> out of <b>3</b>", html)
        ' The only "Sugw" name belongs to an inactive participant, so the message is "No matches".
        Assert.Contains("No matches", b.Follow("rcbLastName", "Suggest", "rcbLastName", "Sugw"))
    End Sub

    <Fact>
    Public Sub FirstNameSuggestionsKeepToTheTypedLastName()
        AddParticipant("Firstly", "Fay")
        AddParticipant("Firstly", "Fern")
        AddParticipant("Otherly", "Faith")
        Dim b As Browser = Browser.Opened()
        Dim html As String = b.Follow("rcbFirstName", "Suggest", "rcbLastName", "Firstly", "rcbFirstName", "F")
        Assert.Contains("<option value=""Fay""></option><option value=""Fern""></option></datalist>", html)
        ' First-name suggestions are limited to the typed last name; a last name with no match
        ' gives its own message.
        Assert.Contains("No matches for last name", b.Follow("rcbFirstName", "Suggest", "rcbLastName", "Nobody"))
        ' With the last name empty, first names come from every last name.
        Assert.Contains("<option value=""Faith"">", b.Follow("rcbFirstName", "Suggest", "rcbLastName", "", "rcbFirstName", "Fai"))
    End Sub

    <Fact>
    Public Sub SuggestionsComeInBatchesOfTwenty()
        For i As Integer = 1 To 25
            AddParticipant("Batchman" & i.ToString("00"), "Ann")
        Next
        Dim b As Browser = Browser.Opened()
        ' Of 25 matching names, the first request lists 20.
        Dim html As String = b.Follow("rcbLastName", "Suggest", "rcbLastName", "Batchman")
        Assert.Equal(20, Regex.Matches(html, "<option ").Count)
        Assert.Contains("Items <b>1</b>-<b>20</b> out of <b>25</b>", html)
        ' The More link posts 0 + 20 = 20 as the number already listed, so the next batch is the
        ' remaining five, Batchman21 to Batchman25.
        html = b.Follow("rcbLastName", "More")
        Assert.Equal(5, Regex.Matches(html, "<option ").Count)
        Assert.Contains("<option value=""Batchman21"">", html)
        Assert.Contains("Items <b>1</b>-<b>25</b> out of <b>25</b>", html)
    End Sub
End Class
