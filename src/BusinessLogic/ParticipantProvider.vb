Imports Npgsql
Imports Polst.Model

Namespace Polst.BusinessLogic
    ''' <summary>
    ''' Each query is a parameterized NpgsqlCommand handed to Database.GetTable, which opens its own
    ''' connection for that one call and returns the filled DataTable.
    ''' </summary>
    Public Class ParticipantProvider
        Public Function GetParticipantStatusList() As DataTable
            ' Rows come in id order, so the list follows the ids that the ParticipantStatus enum
            ' names, such as Active = 1.
            Return GetTable(New NpgsqlCommand("SELECT pstatusid, pstatus FROM participant_status ORDER BY pstatusid"))
        End Function

        ''' <summary>
        ''' The last and first names of the active participants, for the name suggestions.
        ''' </summary>
        Public Function GetActiveParticipantNames() As DataTable
            Dim cmd As New NpgsqlCommand("SELECT lastname, firstname FROM participant WHERE pstatusid = @status ORDER BY lastname, firstname")
            ' The enum goes in as its Integer value because the ParticipantStatus enum holds the
            ' pstatusid ids; inactive participants (pstatusid 2) get no suggestions.
            cmd.Parameters.AddWithValue("status", CInt(Participant.ParticipantStatus.Active))
            Return GetTable(cmd)
        End Function

        Public Function GetParticipant(ByVal participantID As Integer) As Participant
            Dim cmd As New NpgsqlCommand("SELECT * FROM participant WHERE participantid = @id")
            cmd.Parameters.AddWithValue("id", participantID)
            ' Rows(0) throws when no participant has this id, so callers must pass an existing id.
            Dim row As DataRow = GetTable(cmd).Rows(0)
            ' ToString turns a null text column into an empty string, so a participant with no
            ' middle name gets "" and the view shows two spaces between first and last name.
            Return New Participant With {.ParticipantID = participantID, .RegistryID = row("registryid").ToString(),
                .LastName = row("lastname").ToString(), .FirstName = row("firstname").ToString(),
                .MiddleName = row("middlename").ToString(), .BirthDate = row("birthdate")}
        End Function

        ''' <summary>
        ''' The participants that match every field of the search that is set, one row each, ordered
        ''' by last name, then first name.
        ''' </summary>
        Public Function AdvancedSearchParticipants(ByVal objSearch As AdvancedSearchItem) As DataTable
            Dim cmd As New NpgsqlCommand()
            ' Starting with WHERE true lets every filter append " AND ..." without checking
            ' whether it is the first condition.
            Dim sql As String = "SELECT p.participantid, p.registryid, p.lastname, p.firstname, p.middlename, p.birthdate, p.city, p.state FROM participant p WHERE true"
            ' The EXISTS clause is left open: each use appends its own condition on f and the
            ' closing parenthesis, and EXISTS keeps one row per participant however many forms
            ' match.
            Const form As String = " EXISTS (SELECT 1 FROM polst_form f WHERE f.participantid = p.participantid"
            ' ParticipantStatus is an Integer, so its text is never empty and this filter is
            ' always added, even for 0.
            AddFilter(cmd, sql, "p.pstatusid = @v", objSearch.ParticipantStatus)
            If objSearch.FormStatus = String.Empty Then
                ' The "No Forms" choice keeps only participants with no polst_form row at all,
                ' whatever the form's status.
                sql &= " AND NOT" & form & ")"
            Else
                ' FormStatus is a string, hence the ::int cast; a participant qualifies if any one
                ' of their forms has that status.
                AddFilter(cmd, sql, form & " AND f.rformstatusid = @v::int)", objSearch.FormStatus)
            End If
            ' Lowercasing both sides makes this a case-insensitive prefix match: "pREFIX" finds
            ' "Prefixman" but not "Xprefixman".
            AddFilter(cmd, sql, "starts_with(lower(p.lastname), lower(@v))", objSearch.LastName)
            AddFilter(cmd, sql, "starts_with(lower(p.firstname), lower(@v))", objSearch.FirstName)
            AddFilter(cmd, sql, "starts_with(lower(p.middlename), lower(@v))", objSearch.MiddleName)
            AddFilter(cmd, sql, "p.registryid = @v", objSearch.RegistryID)
            ' The birth-date parts arrive as strings and are cast with ::int; month "5" matches 17
            ' May but not 17 June.
            AddFilter(cmd, sql, "date_part('month', p.birthdate) = @v::int", objSearch.BirthMonth)
            AddFilter(cmd, sql, "date_part('day', p.birthdate) = @v::int", objSearch.BirthDay)
            AddFilter(cmd, sql, "date_part('year', p.birthdate) = @v::int", objSearch.BirthYear)
            ' age() gives whole years, so someone born 43 years ago matches an age of 41 (|43 -
            ' 41| = 2) but not 40 (difference 3).
            AddFilter(cmd, sql, "abs(date_part('year', age(p.birthdate)) - @v::int) <= 2", objSearch.ApproxAge)
            AddFilter(cmd, sql, "p.ssn = @v", objSearch.SSN)
            AddFilter(cmd, sql, "p.genderid = @v", objSearch.GenderID)
            ' strpos finds the text anywhere in the address, not only at the start.
            AddFilter(cmd, sql, "strpos(lower(p.address), lower(@v)) > 0", objSearch.Address)
            AddFilter(cmd, sql, "starts_with(lower(p.city), lower(@v))", objSearch.City)
            AddFilter(cmd, sql, "p.state = @v", objSearch.State)
            AddFilter(cmd, sql, "starts_with(lower(p.county), lower(@v))", objSearch.County)
            AddFilter(cmd, sql, "p.zip = @v", objSearch.Zip)
            ' Casting createddate to a date drops the time of day; an unset CreatedDate is
            ' Date.MinValue and adds no filter.
            AddFilter(cmd, sql, "p.createddate::date = @v", objSearch.CreatedDate)
            AddFilter(cmd, sql, form & " AND f.signing_phys_date = @v)", objSearch.SigningPhysDate)
            AddFilter(cmd, sql, form & " AND strpos(lower(f.signing_phys_name), lower(@v)) > 0)", objSearch.SigningPhysName)
            ' ORDER BY must come after every filter has been appended.
            cmd.CommandText = sql & " ORDER BY p.lastname, p.firstname"
            Return GetTable(cmd)
        End Function

        ''' <summary>
        ''' Adds the condition, with @v standing for the value, unless the value is empty or a date
        ''' left unset.
        ''' </summary>
        Private Sub AddFilter(ByVal cmd As NpgsqlCommand, ByRef sql As String, ByVal condition As String, ByVal value As Object)
            ' Unset values are skipped: Nothing, empty text, or Date.MinValue, which is the
            ' default of the Date properties.
            If value Is Nothing OrElse value.ToString() = String.Empty OrElse value.Equals(Date.MinValue) Then Return
            ' The name comes from the parameter count, and each call adds exactly one parameter,
            ' so the names are @p0, @p1, … in order and never repeat.
            Dim name As String = "@p" & cmd.Parameters.Count
            cmd.Parameters.AddWithValue(name, value)
            ' Every @v in the condition becomes this name; for example, the third filter added
            ' reads lower(@p2).
            sql &= " AND " & condition.Replace("@v", name)
        End Sub
    End Class
End Namespace
