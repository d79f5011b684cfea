Namespace Polst.Model
    Public Class POLSTForm
        ''' <summary>
        ''' The ids of the registry_form_status rows.
        ''' </summary>
        Public Enum Registry_Form_Status
            Complete = 1
        End Enum
    End Class
End Namespace
