' The program's settings and shared helpers. The start fills the settings from its .config.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports melralin.solutions.swdbhelper

Namespace Global.melralin.solutions.globals

    Public Module swglobals

        Public g3DRXTestMode As Boolean
        Public gDBConnection1 As String
        Public gWebServiceProviderId As Integer
        Public gSystemDebugLevel As Integer
        ' Scheme and host of the 3DRX API and of the TouchSMS API; the paths stay in the code that calls them.
        Public g3DRXHost As String = "https://api.3drxcomply.com"
        Public gTouchSMSHost As String = "https://app.touchsms.com.au"

        Public Function sNullToEmpty(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return value.ToString()
        End Function

        Public Function intNullToEmpty(ByVal value As Object) As Integer
            If value Is Nothing OrElse IsDBNull(value) Then Return 0
            Return CInt(value)
        End Function

        ''' <summary>
        ''' The next free key of a table: one more than the largest in the column.
        ''' </summary>
        Public Function getKey(ByVal tableName As String, ByVal columnName As String) As Integer
            Dim key As Integer = 1
            Dim reader As SqlClient.SqlDataReader = dbHelper.ExecuteReader(gDBConnection1, CommandType.Text, _
                "SELECT COALESCE(MAX(" & columnName & "), 0) + 1 AS next_key FROM " & tableName)
            While reader.Read()
                key = intNullToEmpty(reader("next_key"))
            End While
            reader.Close()
            Return key
        End Function

        Public Sub LogErrorToFile(ByVal message As String)
            File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "errors.log"), Now.ToString("s") & " " & message & Environment.NewLine)
        End Sub

        ''' <summary>
        ''' Centers a window in its MDI parent, or on the screen when it has none.
        ''' </summary>
        Public Sub CenterMdiWindow(ByVal window As Form)
            If window.MdiParent Is Nothing Then
                window.StartPosition = FormStartPosition.CenterScreen
            Else
                window.StartPosition = FormStartPosition.Manual
                window.Location = New Point(Math.Max(0, (window.MdiParent.ClientSize.Width - window.Width) \ 2), Math.Max(0, (window.MdiParent.ClientSize.Height - window.Height) \ 2))
            End If
        End Sub

        ''' <summary>
        ''' The SHA-256 hash of the text's UTF-8 bytes, as lower-case hex.
        ''' </summary>
        Public Function CreateHash(ByVal text As String) As String
            Using sha As SHA256 = SHA256.Create()
                Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(text))).Replace("-", "").ToLowerInvariant()
            End Using
        End Function

    End Module

    ''' <summary>
    ''' AES (128-bit Rijndael, CBC, PKCS7) with a shared key, as the 3DRX API expects its requests.
    ''' </summary>
    Public Class Encrypt

        ''' <summary>
        ''' The key's first 16 UTF-8 bytes, zero-padded, serve as both key and IV.
        ''' </summary>
        Public Function GetRijndaelManaged(ByVal secretKey As String) As RijndaelManaged
            Dim keyBytes(15) As Byte
            Dim secretKeyBytes As Byte() = Encoding.UTF8.GetBytes(secretKey)
            Array.Copy(secretKeyBytes, keyBytes, Math.Min(keyBytes.Length, secretKeyBytes.Length))
            Dim rijndael As New RijndaelManaged()
            rijndael.Mode = CipherMode.CBC
            rijndael.Padding = PaddingMode.PKCS7
            rijndael.KeySize = 128
            rijndael.BlockSize = 128
            rijndael.Key = keyBytes
            rijndael.IV = keyBytes
            Return rijndael
        End Function

        Public Function Encrypt(ByVal plainBytes As Byte(), ByVal rijndael As RijndaelManaged) As Byte()
            Return rijndael.CreateEncryptor().TransformFinalBlock(plainBytes, 0, plainBytes.Length)
        End Function

        ''' <summary>
        ''' Base64, the form in which the API takes the cipher text.
        ''' </summary>
        Public Function ByteArrayToString(ByVal bytes As Byte()) As String
            Return Convert.ToBase64String(bytes)
        End Function

    End Class

    ''' <summary>
    ''' A small window that shows a message while the program works.
    ''' </summary>
    Public Class StatusMessage
        Inherits Form

        Public Sub New(ByVal message As String)
            Text = message
            FormBorderStyle = FormBorderStyle.FixedDialog
            ControlBox = False
            ClientSize = New Size(360, 80)
            Controls.Add(New Label() With {.Text = message, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        End Sub

    End Class

End Namespace
