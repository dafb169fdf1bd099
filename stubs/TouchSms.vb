' Stands in for the TouchSMS API: GET /api/v2/account with Basic authentication (accessToken:tokenId).
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.Json

''' <summary>
''' Matches the decoded Basic credential of GET /api/v2/account against lines of
''' touchsms-accounts.txt, replying 200 with the line number, else 401.
''' </summary>
Module TouchSms
    Sub Handle(ctx As HttpListenerContext)
        If ctx.Request.HttpMethod <> "GET" OrElse ctx.Request.Url.AbsolutePath <> "/api/v2/account" Then
            Reply(ctx, 404, "application/json", "{""message"":""Not Found""}")
            Return
        End If
        Dim auth = If(ctx.Request.Headers("Authorization"), "")
        Dim pair As String = Nothing
        If auth.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase) Then
            Try
                pair = Encoding.UTF8.GetString(Convert.FromBase64String(auth.Substring(6).Trim()))
            Catch ex As FormatException
            End Try
        End If
        Dim lines = File.ReadAllLines(Path.Combine(AppContext.BaseDirectory, "touchsms-accounts.txt"))
        For i = 0 To lines.Length - 1
            If pair IsNot Nothing AndAlso lines(i).Trim() <> "" AndAlso lines(i).Trim() = pair Then
                Dim email = pair.Split(":"c)(0) & "@touchsms.example"
                Reply(ctx, 200, "application/json", JsonSerializer.Serialize(New With {.data = New With {.id = i + 1, .email = email}}))
                Return
            End If
        Next
        Reply(ctx, 401, "application/json", "{""message"":""Unauthenticated.""}")
    End Sub
End Module
