' Stands in for the 3DRX API (api.3drxcomply.com): DoctorAdminView, PatientPortalView and the pages they hand out.
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.Json

''' <summary>
''' Answers HTTP requests under TestService.svc or PRDAPIService.svc. The two POST calls decrypt the
''' body through ReadBody, check its fields through Field, and reply in plain text with a URL on
''' this same port, which the matching GET route renders as HTML through Page. A missing field or an
''' undecryptable body still gets status 200 with an error sentence, and any other path or method
''' gets 404.
''' </summary>
Module Api3DRX
    Private Const SharedKey As String = "YOUR_ENCRYPTION_KEY"

    Sub Handle(ctx As HttpListenerContext, port As Integer)
        Dim req = ctx.Request
        Dim parts = req.Url.AbsolutePath.Trim("/"c).Split("/"c)
        If parts.Length = 2 AndAlso (parts(0) = "TestService.svc" OrElse parts(0) = "PRDAPIService.svc") Then
            Dim here = $"http://127.0.0.1:{port}/{parts(0)}/"
            Select Case req.HttpMethod & " " & parts(1)
                Case "POST DoctorAdminView"
                    Dim j = ReadBody(req)
                    If j Is Nothing OrElse {"PracticeName", "PracticeEmail", "UserName", "UserEmail", "UserPassword"}.Any(Function(f) Field(j, f) = "") Then
                        Reply(ctx, 200, "text/plain", "Error in performing Admin Url operations")
                    Else
                        Reply(ctx, 200, "text/plain", here & "AdminView?practiceID=" & Uri.EscapeDataString(Field(j, "practiceID")) &
                              "&user=" & Uri.EscapeDataString(Field(j, "UserName")))
                    End If
                    Return
                Case "POST PatientPortalView"
                    Dim j = ReadBody(req)
                    If j Is Nothing OrElse Field(j, "VerPatientKey") = "" Then
                        Reply(ctx, 200, "text/plain", "Error in performing Patient Url operations")
                    Else
                        Reply(ctx, 200, "text/plain", here & "PatientPortal?key=" & Uri.EscapeDataString(Field(j, "VerPatientKey")))
                    End If
                    Return
                Case "GET AdminView"
                    Page(ctx, "3DRX admin view", "Practice: " & req.QueryString("practiceID"), "User: " & req.QueryString("user"))
                    Return
                Case "GET PatientPortal"
                    Page(ctx, "3DRX patient portal", "Patient key: " & req.QueryString("key"))
                    Return
            End Select
        End If
        Reply(ctx, 404, "text/plain", "Not found")
    End Sub

    ' Base64 -> AES-128-CBC (key = IV = the shared key's first 16 UTF-8 bytes, zero padded) -> JSON object; Nothing if any step fails.
    Private Function ReadBody(req As HttpListenerRequest) As Dictionary(Of String, String)
        Try
            Dim cipher = Convert.FromBase64String(New StreamReader(req.InputStream, Encoding.UTF8).ReadToEnd().Trim())
            Dim key(15) As Byte
            Dim kb = Encoding.UTF8.GetBytes(SharedKey)
            Array.Copy(kb, key, Math.Min(16, kb.Length))
            Using aes = System.Security.Cryptography.Aes.Create()
                aes.Mode = CipherMode.CBC : aes.Padding = PaddingMode.PKCS7 : aes.Key = key : aes.IV = key
                Dim plain = aes.CreateDecryptor().TransformFinalBlock(cipher, 0, cipher.Length)
                Using doc = JsonDocument.Parse(plain)
                    Return doc.RootElement.EnumerateObject().ToDictionary(Function(p) p.Name,
                        Function(p) If(p.Value.ValueKind = JsonValueKind.String, p.Value.GetString(), p.Value.GetRawText()))
                End Using
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function Field(j As Dictionary(Of String, String), name As String) As String
        Dim v As String = Nothing
        Return If(j.TryGetValue(name, v), v.Trim(), "")
    End Function

    Private Sub Page(ctx As HttpListenerContext, title As String, ParamArray lines As String())
        Reply(ctx, 200, "text/html", $"<html><head><title>{title}</title></head><body><h1>{title} (stand-in)</h1>" &
              String.Concat(lines.Select(Function(l) "<p>" & WebUtility.HtmlEncode(l) & "</p>")) & "</body></html>")
    End Sub
End Module
