Imports System.Configuration
Imports System.Net.Configuration
Imports System.Net.Mail

Namespace Polst.BusinessLogic
    Public Class ErrorHandler
        ''' <summary>
        ''' Mails the exception's message and stack trace from ErrorEmailFrom to ErrorEmailTo, through
        ''' the mail settings of Web.config.
        ''' </summary>
        Public Sub SendErrorEmail(ByVal ex As Exception)
            ' Mono's SmtpClient takes the host from the settings but not the delivery method.
            Dim cfg As SmtpSection = ConfigurationManager.GetSection("system.net/mailSettings/smtp")
            Using client As New SmtpClient() With {.DeliveryMethod = cfg.DeliveryMethod, .PickupDirectoryLocation = cfg.SpecifiedPickupDirectory.PickupDirectoryLocation}
                client.Send(ConfigurationManager.AppSettings("ErrorEmailFrom"), ConfigurationManager.AppSettings("ErrorEmailTo"),
                    "Error: " & ex.Message, ex.Message & vbCrLf & ex.StackTrace)
            End Using
        End Sub
    End Class
End Namespace
