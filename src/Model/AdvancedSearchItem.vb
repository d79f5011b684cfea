Namespace Polst.Model
    ''' <summary>
    ''' The fields of a registrant search, kept in session so the search can be restored.
    ''' </summary>
    Public Class AdvancedSearchItem
        Public Property ParticipantStatus As Integer
        ' Empty means the "No Forms" item: participants with no form at all.
        Public Property FormStatus As String = String.Empty
        Public Property LastName As String
        Public Property FirstName As String
        Public Property MiddleName As String
        Public Property RegistryID As String
        Public Property BirthMonth As String
        Public Property BirthDay As String
        Public Property BirthYear As String
        Public Property ApproxAge As String
        Public Property SSN As String
        Public Property GenderID As String
        Public Property Address As String
        Public Property City As String
        Public Property State As String
        Public Property County As String
        Public Property Zip As String
        Public Property ShowAdvancedOptions As Boolean
        Public Property BackButtonText As String
        Public Property NavigateBackURL As String
        Public Property CreatedDate As Date
        Public Property SigningPhysDate As Date
        Public Property SigningPhysName As String
    End Class
End Namespace
