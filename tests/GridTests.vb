Partial Public Class SiteTests
    <Fact>
    Public Sub PagingShowsTheNextPageOfTheLastSearch()
        For i As Integer = 1 To 12
            AddParticipant("Pageson", "F" & i.ToString("00"))
        Next
        Dim b As New Browser()
        b.Open(Browser.Registrants)
        Assert.Contains("<td>F10</td>", b.Search("rcbLastName", "Pageson"))
        Dim html As String = b.Follow("RadGrid1", "2", "rcbLastName", "Other")
        Assert.Contains("<td>F11</td>", html)
        Assert.Contains("<td>F12</td>", html)
        Assert.DoesNotContain("<td>F10</td>", html)
    End Sub

    <Fact>
    Public Sub SortingOrdersTheRowsByTheColumn()
        AddParticipant("Sortson", "Abe", "registryid", "S3")
        AddParticipant("Sortson", "Bo", "registryid", "S1")
        AddParticipant("Sortson", "Cal", "registryid", "S2")
        Dim b As New Browser()
        b.Open(Browser.Registrants)
        Dim html As String = b.Search("rcbLastName", "Sortson")
        Assert.True(html.IndexOf("<td>Abe</td>") < html.IndexOf("<td>Cal</td>"))
        html = b.Follow("RadGrid1", "Registry ID")
        Assert.True(html.IndexOf("<td>Bo</td>") < html.IndexOf("<td>Cal</td>"))
        Assert.True(html.IndexOf("<td>Cal</td>") < html.IndexOf("<td>Abe</td>"))
    End Sub

    <Fact>
    Public Sub ViewOpensTheFormViewOfTheParticipant()
        Dim id As Integer = AddParticipant("Viewson", "Ann", "registryid", "V-1", "birthdate", #2/3/1945#)
        Dim b As New Browser()
        b.Open(Browser.Registrants)
        b.Search("rcbLastName", "Viewson")
        Dim html As String = b.Follow("btnlView", "View")
        Assert.EndsWith("/Apps/PolstFormView.aspx?pid=" & id, b.Url)
        Assert.Contains("Ann  Viewson", html)
        Assert.Contains("V-1", html)
        Assert.Contains("02/03/1945", html)
        Assert.Contains("href=""Registrants.aspx?rid=1"">Back to Registrants</a>", html)
    End Sub

    <Fact>
    Public Sub ReturningRestoresTheLastSearchWithItsAdvancedRow()
        Dim id As Integer = AddParticipant("Returnson", "Ann", "formstatus", 0)
        Exec("INSERT INTO polst_form (participantid, rformstatusid, signing_phys_name) VALUES (@p0, 1, 'Dr. Ray Return')", id)
        Dim b As New Browser()
        b.Open(Browser.Registrants)
        b.Follow("btnlAdvancedOptions", "Show Advanced Options")
        b.Search("rcbLastName", "Returnson", "txtSigningMD", "Ray")
        Dim html As String = b.Open(Browser.Registrants & "?rid=1")
        Assert.Contains("value=""Returnson""", html)
        Assert.Contains("value=""Ray""", html)
        Assert.Contains("<td>Ann</td>", html)
        html = b.Follow("btnlAdvancedOptions", "Hide Advanced Options")
        Assert.DoesNotContain("txtSigningMD", html)
    End Sub
End Class
