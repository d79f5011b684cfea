Partial Public Class SiteTests
    <Fact>
    Public Sub SearchListsTheMatchingParticipants()
        AddParticipant("Searchson", "Ann", "middlename", "Beth", "registryid", "R-100", "city", "Salem", "state", "OR", "birthdate", #3/4/1950#)
        AddParticipant("Searchless", "Bob")
        Dim b As New Browser()
        b.Open(Browser.Registrants)
        Dim html As String = b.Search("rcbLastName", "Searchson")
        For Each cell As String In {"R-100", "Searchson", "Ann", "Beth", "03/04/1950", "Salem", "OR"}
            Assert.Contains("<td>" & cell & "</td>", html)
        Next
        Assert.Contains(">View</a>", html)
        Assert.DoesNotContain("Bob", html)
    End Sub

    <Fact>
    Public Sub MistakesShowTheValidatorsMessageAndNoResults()
        AddParticipant("Mistakeson", "Ann")
        For Each mistake As String() In {({"txtAge", "121", "Age must be"}), ({"txtSSN", "123456789", "SSN must be"}), ({"txtZip", "1234a", "Zip must be"})}
            Dim b As New Browser()
            b.Open(Browser.Registrants)
            Dim html As String = b.Search("rcbLastName", "Mistakeson", mistake(0), mistake(1))
            Assert.Contains(mistake(2), html)
            Assert.DoesNotContain("RadGrid1", html)
        Next
    End Sub

    <Fact>
    Public Sub AdvancedOptionsShowFilterAndHide()
        Dim id As Integer = AddParticipant("Advancedson", "Ann", "formstatus", 0)
        Exec("INSERT INTO polst_form (participantid, rformstatusid, signing_phys_name, signing_phys_date) VALUES (@p0, 1, 'Dr. Jane Hart', '2020-05-06')", id)
        AddParticipant("Advancedson", "Bob")
        Dim b As New Browser()
        b.Open(Browser.Registrants)
        Dim html As String = b.Follow("btnlAdvancedOptions", "Show Advanced Options")
        Assert.Contains("txtSigningMD", html)
        Assert.Contains("<td>Bob</td>", b.Search("rcbLastName", "Advancedson", "rdpCreatedDate", Date.Today.ToString("yyyy-MM-dd")))
        Assert.DoesNotContain("<td>Bob</td>", b.Search("rdpCreatedDate", "2001-01-01"))
        html = b.Search("rdpCreatedDate", "", "txtSigningMD", "hART")
        Assert.Contains("<td>Ann</td>", html)
        Assert.DoesNotContain("<td>Bob</td>", html)
        html = b.Search("txtSigningMD", "", "rdpSigning_Phys_Date", "2020-05-06")
        Assert.Contains("<td>Ann</td>", html)
        Assert.DoesNotContain("<td>Bob</td>", html)
        html = b.Follow("btnlAdvancedOptions", "Hide Advanced Options")
        Assert.DoesNotContain("txtSigningMD", html)
        Assert.Contains("Show Advanced Options", html)
    End Sub

    <Fact>
    Public Sub ResetSelectsTheDefaultsAndHidesTheResults()
        AddParticipant("Resetson", "Ann", "pstatusid", 2, "formstatus", 2, "genderid", "F", "city", "Salem")
        Dim b As New Browser()
        b.Open(Browser.Registrants)
        Assert.Contains("<td>Ann</td>", b.Search("rblParticipantStatus", "2", "rblFormStatus", "2", "rblGender", "F", "rcbLastName", "Resetson", "txtCity", "S"))
        Dim html As String = b.Post("", "", "btnReset", "Reset")
        Assert.Equal("Active*,Inactive", b.Items("rblParticipantStatus"))
        Assert.Equal("Complete*,Incomplete,No Forms", b.Items("rblFormStatus"))
        Assert.Equal("Any*,Female,Male", b.Items("rblGender"))
        Assert.DoesNotContain("Resetson", html)
        Assert.DoesNotContain("RadGrid1", html)
    End Sub

    <Fact>
    Public Sub RefreshRerunsTheSearchFromTheFields()
        AddParticipant("Refreshson", "Ann")
        Dim b As New Browser()
        b.Open(Browser.Registrants)
        Assert.Contains("<td>Ann</td>", b.Post("registrant", "refresh", "rcbLastName", "Refreshson"))
    End Sub

    <Fact>
    Public Sub FormStatusFindsFormsInThatStatusAndNoFormsFindsNone()
        AddParticipant("Formson", "Cora")
        AddParticipant("Formson", "Ida", "formstatus", 2)
        AddParticipant("Formson", "Nora", "formstatus", 0)
        Dim b As New Browser()
        b.Open(Browser.Registrants)
        Dim html As String = b.Search("rcbLastName", "Formson")
        Assert.Contains("<td>Cora</td>", html)
        Assert.DoesNotContain("<td>Ida</td>", html)
        Assert.DoesNotContain("<td>Nora</td>", html)
        html = b.Search("rblFormStatus", "")
        Assert.Contains("<td>Nora</td>", html)
        Assert.DoesNotContain("<td>Cora</td>", html)
        Assert.DoesNotContain("<td>Ida</td>", html)
    End Sub

    <Fact>
    Public Sub NamesMatchByPrefixInAnyCase()
        AddParticipant("Prefixman", "Ann")
        AddParticipant("Xprefixman", "Bob")
        Dim b As New Browser()
        b.Open(Browser.Registrants)
        Dim html As String = b.Search("rcbLastName", "pREFIX")
        Assert.Contains("<td>Ann</td>", html)
        Assert.DoesNotContain("<td>Bob</td>", html)
    End Sub

    <Fact>
    Public Sub BirthMonthMatchesThatPartOfTheBirthDate()
        AddParticipant("Birthson", "Ann", "birthdate", #5/17/1960#)
        AddParticipant("Birthson", "Bob", "birthdate", #6/17/1960#)
        Dim b As New Browser()
        b.Open(Browser.Registrants)
        Dim html As String = b.Search("rcbLastName", "Birthson", "txtBirthMonth", "5")
        Assert.Contains("<td>Ann</td>", html)
        Assert.DoesNotContain("<td>Bob</td>", html)
    End Sub

    <Fact>
    Public Sub ApproximateAgeIsWithinTwoYears()
        AddParticipant("Ageson", "Ann", "birthdate", Date.Today.AddYears(-40))
        AddParticipant("Ageson", "Bob", "birthdate", Date.Today.AddYears(-43))
        Dim b As New Browser()
        b.Open(Browser.Registrants)
        Assert.Contains("<td>Bob</td>", b.Search("rcbLastName", "Ageson", "txtAge", "41"))
        Dim html As String = b.Search("txtAge", "40")
        Assert.Contains("<td>Ann</td>", html)
        Assert.DoesNotContain("<td>Bob</td>", html)
    End Sub
End Class
