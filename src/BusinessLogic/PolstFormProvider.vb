Imports Npgsql

Namespace Polst.BusinessLogic
    Public Class PolstFormProvider
        Public Function GetRegistryFormStatusList() As DataTable
            ' Rows come in id order, so Complete (id 1) leads the list.
            Return GetTable(New NpgsqlCommand("SELECT rformstatusid, rformstatus FROM registry_form_status ORDER BY rformstatusid"))
        End Function
    End Class
End Namespace
