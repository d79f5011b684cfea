Partial Public Class SiteTests
    <Fact>
    Public Sub PagingShowsTheNextPageOfTheLastSearch()
        For i As Integer = 1 To 12
            ' Twelve rows share one last name and sort by first name F01–F12; F10 but not F11 on
            ' the first page shows that a page holds ten rows.
            AddParticipant("Pageson", "F" & i.ToString("00"))
        Next
        Dim b As Browser = Browser.Opened()
        AssertRows(b.Search("rcbLastName", "Pageson"), "F10", "F11")
        ' The last-name field is changed to "Other" before paging; page 2 still lists F11, so
        ' paging reuses the search already run rather than the typed text.
        AssertRows(b.Follow("RadGrid1", "2", "rcbLastName", "Other"), "F11", "F10")
    End Sub

    <Fact>
    Public Sub SortingOrdersTheRowsByTheColumn()
        AddParticipant("Sortson", "Abe", "registryid", "S3")
        AddParticipant("Sortson", "Bo", "registryid", "S1")
        ' Registry ids S3, S1, S2 sort to Bo, Cal, Abe, so a first click on the header must give
        ' ascending order.
        AddParticipant("Sortson", "Cal", "registryid", "S2")
        Dim b As Browser = Browser.Opened()
        b.Search("rcbLastName", "Sortson")
        Dim html As String = b.Follow("RadGrid1", "Registry ID")
        Assert.True(html.IndexOf("<td>Bo</td>") < html.IndexOf("<td>Cal</td>"))
        Assert.True(html.IndexOf("<td>Cal</td>") < html.IndexOf("<td>Abe</td>"))
    End Sub

    <Fact>
    Public Sub ViewOpensTheFormViewOfTheParticipant()
        ' The VB literal is month/day/year, so this is 3 February 1945, shown by ToShortDateString
        ' as "2/3/1945".
        Dim id As Integer = AddParticipant("Viewson", "Ann", "registryid", "V-1", "birthdate", #2/3/1945#)
        Dim b As Browser = Browser.Opened()
        b.Search("rcbLastName", "Viewson")
        Dim html As String = b.Follow("btnlView", "View")
        Assert.EndsWith("/Apps/PolstFormView.aspx?pid=" & id, b.Url)
        ' Two spaces, because no middle name is set and the view joins first, middle and last
        ' names with single spaces.
        Assert.Contains("Ann  Viewson", html)
        Assert.Contains("V-1", html)
        Assert.Contains("2/3/1945", html)
        Assert.Contains("href=""Registrants.aspx?rid=1"">Back to Registrants</a>", html)
    End Sub

    <Fact>
    Public Sub ReturningRestoresTheLastSearchWithItsAdvancedRow()
        ' formstatus 0 adds no form, so only the "No Forms" choice (value "") finds this
        ' participant.
        AddParticipant("Returnson", "Ann", "formstatus", 0)
        Dim b As Browser = Browser.Opened()
        b.Follow("btnlAdvancedOptions", "Show Advanced Options")
        b.Search("rcbLastName", "Returnson", "rblFormStatus", "")
        ' Opening the page with rid=1 must restore the name, the "No Forms" choice, the advanced
        ' row and the results, all from the session.
        Dim html As String = b.Open(Browser.Registrants & "?rid=1")
        Assert.Contains("value=""Returnson""", html)
        Assert.Equal("Complete,Incomplete,No Forms*", b.Items("rblFormStatus"))
        Assert.Contains("txtSigningMD", html)
        AssertRows(html, "Ann")
        Assert.DoesNotContain("txtSigningMD", b.Follow("btnlAdvancedOptions", "Hide Advanced Options"))
    End Sub
End Class
