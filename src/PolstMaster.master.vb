Namespace PolstWebApp.Apps
    ''' <summary>
    ''' The master page of the registry's pages; its form holds the ScriptManager of their UpdatePanels.
    ''' </summary>
    Public Class PolstMaster
        Inherits System.Web.UI.MasterPage
    End Class
End Namespace
