Partial Public Class SiteTests
    <Fact>
    Public Sub SearchListsTheMatchingParticipants()
        ' The birth date 4 March 1950 must appear as the cell "3/4/1950".
        AddParticipant("Searchson", "Ann", "middlename", "Beth", "registryid", "R-100", "city", "Salem", "state", "OR", "birthdate", #3/4/1950#)
        ' "Searchless" doesn't start with "Searchson", so Bob must not be listed.
        AddParticipant("Searchless", "Bob")
        Dim html As String = Browser.Opened().Search("rcbLastName", "Searchson")
        For Each cell As String In {"R-100", "Searchson", "Beth", "3/4/1950", "Salem", "OR"}
            Assert.Contains("<td>" & cell & "</td>", html)
        Next
        Assert.Contains(">View</a>", html)
        AssertRows(html, "Ann", "Bob")
    End Sub

    <Fact>
    Public Sub MistakesShowTheValidatorsMessageAndNoResults()
        AddParticipant("Mistakeson", "Ann")
        ' Each triple is a field, a bad value and the start of the validator's message; a search
        ' that fails validation must show no results grid.
        For Each mistake As String() In {({"txtAge", "121", "Age must be"}), ({"txtSSN", "123456789", "SSN must be"}), ({"txtZip", "1234a", "Zip must be"})}
            Dim html As String = Browser.Opened().Search("rcbLastName", "Mistakeson", mistake(0), mistake(1))
            Assert.Contains(mistake(2), html)
            Assert.DoesNotContain("RadGrid1", html)
        Next
    End Sub

    <Fact>
    Public Sub AdvancedOptionsShowFilterAndHide()
        Dim id As Integer = AddParticipant("Advancedson", "Ann", "formstatus", 0)
        Exec("INSERT INTO polst_form (participantid, rformstatusid, signing_phys_name, signing_phys_date) VALUES (@p0, 1, 'Dr. Jane Hart', '2020-05-06')", id)
        AddParticipant("Advancedson", "Bob")
        Dim b As Browser = Browser.Opened()
        Assert.Contains("txtSigningMD", b.Follow("btnlAdvancedOptions", "Show Advanced Options"))
        ' Search changes only the named fields, and the rest keep the values of the last page, so
        ' later searches keep the last name Advancedson.
        AssertRows(b.Search("rcbLastName", "Advancedson", "rdpCreatedDate", Date.Today.ToString("yyyy-MM-dd")), "Bob")
        Assert.DoesNotContain("<td>Bob</td>", b.Search("rdpCreatedDate", "2001-01-01"))
        ' Clearing the created date and typing "hART" finds "Dr. Jane Hart" as a case-insensitive
        ' substring; Bob's form has no signing name, so he is left out.
        AssertRows(b.Search("rdpCreatedDate", "", "txtSigningMD", "hART"), "Ann", "Bob")
        ' The signing date must equal Ann's form date exactly; clearing txtSigningMD stops the
        ' name filter from carrying over.
        AssertRows(b.Search("txtSigningMD", "", "rdpSigning_Phys_Date", "2020-05-06"), "Ann", "Bob")
        Dim html As String = b.Follow("btnlAdvancedOptions", "Hide Advanced Options")
        Assert.DoesNotContain("txtSigningMD", html)
        Assert.Contains("Show Advanced Options", html)
    End Sub

    <Fact>
    Public Sub ResetSelectsTheDefaultsAndHidesTheResults()
        ' Every value differs from its default, so the reset can be seen on each list.
        AddParticipant("Resetson", "Ann", "pstatusid", 2, "formstatus", 2, "genderid", "F", "city", "Salem")
        Dim b As Browser = Browser.Opened()
        AssertRows(b.Search("rblParticipantStatus", "2", "rblFormStatus", "2", "rblGender", "F", "rcbLastName", "Resetson", "txtCity", "S"), "Ann")
        ' After the reset, the name must be gone from the page and the results grid must be
        ' hidden.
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
        ' The postback names the event target registrant with argument refresh and clicks no
        ' button; the results must come from the fields posted with it.
        AssertRows(Browser.Opened().Post("registrant", "refresh", "rcbLastName", "Refreshson"), "Ann")
    End Sub

    <Fact>
    Public Sub FormStatusFindsFormsInThatStatusAndNoFormsFindsNone()
        ' Cora has a Complete form (status 1), Ida a form in status 2, Nora none.
        AddParticipant("Formson", "Cora")
        AddParticipant("Formson", "Ida", "formstatus", 2)
        AddParticipant("Formson", "Nora", "formstatus", 0)
        Dim b As Browser = Browser.Opened()
        ' The default Complete choice lists Cora only.
        AssertRows(b.Search("rcbLastName", "Formson"), "Cora", "Ida", "Nora")
        ' The empty "No Forms" value lists Nora only.
        AssertRows(b.Search("rblFormStatus", ""), "Nora", "Cora", "Ida")
    End Sub

    <Fact>
    Public Sub NamesMatchByPrefixInAnyCase()
        AddParticipant("Prefixman", "Ann")
        AddParticipant("Xprefixman", "Bob")
        AssertRows(Browser.Opened().Search("rcbLastName", "pREFIX"), "Ann", "Bob")
    End Sub

    <Fact>
    Public Sub BirthMonthMatchesThatPartOfTheBirthDate()
        ' Both dates fall on the 17th of the same year; only the month tells them apart.
        AddParticipant("Birthson", "Ann", "birthdate", #5/17/1960#)
        AddParticipant("Birthson", "Bob", "birthdate", #6/17/1960#)
        AssertRows(Browser.Opened().Search("rcbLastName", "Birthson", "txtBirthMonth", "5"), "Ann", "Bob")
    End Sub

    <Fact>
    Public Sub ApproximateAgeIsWithinTwoYears()
        ' Ann is 40 and Bob 43 in whole years.
        AddParticipant("Ageson", "Ann", "birthdate", Date.Today.AddYears(-40))
        AddParticipant("Ageson", "Bob", "birthdate", Date.Today.AddYears(-43))
        Dim b As Browser = Browser.Opened()
        ' 41 is within two years of 43, so Bob is listed.
        AssertRows(b.Search("rcbLastName", "Ageson", "txtAge", "41"), "Bob")
        ' 40 is three years from 43, so Bob drops out.
        AssertRows(b.Search("txtAge", "40"), "Ann", "Bob")
    End Sub
End Class
