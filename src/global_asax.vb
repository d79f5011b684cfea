Namespace ASP
    ''' <summary>
    ''' The application class that the pages name as the type of ApplicationInstance. No Global.asax
    ''' names it: under Mono that fails as a circular base class.
    ''' </summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
