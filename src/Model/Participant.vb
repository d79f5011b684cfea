Namespace Polst.Model
    Public Class Participant
        ''' <summary>
        ''' The ids of the participant_status rows.
        ''' </summary>
        Public Enum ParticipantStatus
            ''' <summary>
            ''' Id 1 is pstatusid 1, which the test helper gives each participant unless told
            ''' otherwise.
            ''' </summary>
            Active = 1
        End Enum

        Public Property ParticipantID As Integer
        Public Property RegistryID As String
        Public Property LastName As String
        Public Property FirstName As String
        Public Property MiddleName As String
        ''' <summary>
        ''' BirthDate is a non-nullable Date, taken straight from the birthdate column.
        ''' </summary>
        Public Property BirthDate As Date
    End Class
End Namespace
