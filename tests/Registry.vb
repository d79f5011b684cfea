Imports Npgsql

''' <summary>
''' Puts the tests' own rows into the database that ./run test created.
''' </summary>
Public Module Registry
    Public Function Exec(ByVal sql As String, ParamArray values() As Object) As Object
        Using conn As New NpgsqlConnection("Host=127.0.0.1;Database=polst;Username=polst;Password=polst"), cmd As New NpgsqlCommand(sql, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Adds an active participant born on 1 January 1950 with a complete form, but for the pairs of
    ''' column and value given; a formstatus of 0 adds no form. Returns the participant's id.
    ''' </summary>
    Public Function AddParticipant(ByVal lastName As String, ByVal firstName As String, ParamArray columns() As Object) As Integer
        Dim values As New Dictionary(Of String, Object) From {{"lastname", lastName}, {"firstname", firstName}, {"pstatusid", 1}, {"birthdate", #1/1/1950#}, {"formstatus", 1}}
        For i As Integer = 0 To columns.Length - 1 Step 2
            values(columns(i)) = columns(i + 1)
        Next
        Dim formStatus As Integer = values("formstatus")
        values.Remove("formstatus")
        Dim id As Integer = Exec(String.Format("INSERT INTO participant ({0}) VALUES (@p{1}) RETURNING participantid",
            String.Join(", ", values.Keys), String.Join(", @p", Enumerable.Range(0, values.Count))), values.Values.ToArray())
        If formStatus > 0 Then Exec("INSERT INTO polst_form (participantid, rformstatusid) VALUES (@p0, @p1)", id, formStatus)
        Return id
    End Function
End Module
