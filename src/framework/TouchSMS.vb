' The TouchSMS messaging service, reached through its web API.
Imports System.Net
Imports System.Text
Imports melralin.solutions.globals

Namespace Global.SchedulerGlobals

    Public Class TouchSMS

        Private ReadOnly accessToken As String
        Private ReadOnly tokenId As String

        Public Sub New(ByVal accessToken As String, ByVal tokenId As String)
            Me.accessToken = accessToken
            Me.tokenId = tokenId
        End Sub

        ''' <summary>
        ''' Asks the service for the credentials' account: True when it answers with it, False when it
        ''' refuses them or can't be reached.
        ''' </summary>
        Public Function ValidateUserPass() As Boolean
            Dim request As WebRequest = WebRequest.Create(swglobals.gTouchSMSHost & "/api/v2/account")
            request.Headers("Authorization") = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(accessToken & ":" & tokenId))
            Try
                request.GetResponse().Close()
                Return True
            Catch ex As WebException
                Return False
            End Try
        End Function

    End Class

End Namespace
