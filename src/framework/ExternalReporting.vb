' Sends the office's reports to outside addresses by e-mail, through System.Net.Mail as the program's
' .config sets it up (system.net/mailSettings).
Imports System.Configuration
Imports System.IO
Imports System.Net.Configuration
Imports System.Net.Mail

Namespace Global.melralin.solutions.chirowrite.officeactivities

    Public Class ExternalReporting
        Inherits Form

        Private ReadOnly lblStatus As New Label()

        Public Sub New()
            Text = "External Reporting"
            ClientSize = New Size(420, 80)
            lblStatus.Dock = DockStyle.Fill
            lblStatus.TextAlign = ContentAlignment.MiddleCenter
            Controls.Add(lblStatus)
        End Sub

        ''' <summary>
        ''' E-mails the patient the address of their 3DRX patient portal, from the .config's sender address
        ''' under the sender's name.
        ''' </summary>
        Public Sub v3DRX(ByVal email As String, ByVal sender As String, ByVal url As String)
            Try
                Dim settings As SmtpSection = CType(ConfigurationManager.GetSection("system.net/mailSettings/smtp"), SmtpSection)
                Using client As New SmtpClient(), message As New MailMessage()
                    ' Mono's SmtpClient leaves these .config settings unread, so they are applied here.
                    client.DeliveryMethod = settings.DeliveryMethod
                    client.PickupDirectoryLocation = settings.SpecifiedPickupDirectory.PickupDirectoryLocation
                    If client.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory Then Directory.CreateDirectory(client.PickupDirectoryLocation)
                    message.From = New MailAddress(settings.From, sender)
                    message.To.Add(email)
                    message.Subject = sender & " patient portal"
                    message.Body = "Your patient portal is open for you at:" & vbCrLf & url
                    client.Send(message)
                End Using
                lblStatus.Text = "The patient portal address was e-mailed to " & email
            Catch ex As Exception
                lblStatus.Text = "Unable to e-mail the patient portal address: " & ex.Message
            End Try
        End Sub

    End Class

End Namespace
