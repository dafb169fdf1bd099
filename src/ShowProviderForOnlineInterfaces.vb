' Lists online interface records, each joined to its vendor and optional provider, and lets the
' user add, edit or remove them and launch a vendor session. Populate fills the list view, and the
' New and Edit handlers subscribe it to the child form's Populate event so the list reloads after
' a save. Launch sends vendor 1 through v3DRX: MakeJson1 builds JSON from the selected row's
' interface, office and provider data, v3DRX encrypts it with the shared key, and getPostResponse
' posts it to the test or production endpoint. The returned text opens in a VendorBrowser dialog.
' The handlers read list columns by index, so the column order set in Populate must stay fixed.
Option Explicit On
Option Strict On
Imports System.Net
Imports System.IO
Imports melralin.solutions.globals
Imports melralin.solutions.globals.swglobals

Partial Public Class ShowProviderForOnlineInterfaces
    Inherits Melralin.Solutions.swfrmStandard.swfrmStandard
    ''' <summary>
    ''' Chosen in the constructor from the test-mode flag and sent as the SoftwareID field of the
    ''' JSON.
    ''' </summary>
    Public v3DRXSoftwareID As String = ""
    ''' <summary>
    ''' Shared by all instances and passed to GetRijndaelManaged each time v3DRX encrypts.
    ''' </summary>
    Private Shared key As String = "YOUR_ENCRYPTION_KEY"

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The same flag later picks the endpoint in v3DRX, so the software ID and the endpoint
        ' match unless the flag changes in between.
        If melralin.solutions.globals.swglobals.g3DRXTestMode = True Then
            v3DRXSoftwareID = "YOUR_TEST_SOFTWARE_ID"
        Else
            v3DRXSoftwareID = "YOUR_SOFTWARE_ID"
        End If

        'Add any initialization after the InitializeComponent() call
        Populate()
    End Sub
    ''' <summary>
    ''' Clears and reloads the whole list, so it can be called again at any time, including from
    ''' child forms through their Populate event.
    ''' </summary>
    Public Sub Populate()
        Dim lvItem As System.Windows.Forms.ListViewItem
        lvProviders.Items.Clear()
        Dim SQLstr As String = "SELECT a.online_interface_id, a.provider_id, b.vendor_id, c.first_name, c.last_name, b.vendor_name "
        SQLstr += " FROM online_interfaces a "
        SQLstr += " INNER JOIN online_vendor AS b ON a.vendor_id = b.vendor_id "
        ' The left join keeps interfaces that have no provider, with empty name columns. The inner
        ' join drops interfaces whose vendor_id has no online_vendor row.
        SQLstr += " LEFT OUTER JOIN providers AS c ON a.provider_id = c.provider_id "
        Dim reader As SqlClient.SqlDataReader
        reader = melralin.solutions.swdbhelper.dbHelper.ExecuteReader(melralin.solutions.globals.swglobals.gDBConnection1, CommandType.Text, SQLstr)
        While reader.Read()
            ' Column order is 0 interface id, 1 last name, 2 first name, 3 vendor id, 4 vendor
            ' name. The Edit, Launch, Remove and MakeJson1 code reads columns 0 and 3 by these
            ' indexes.
            lvItem = New ListViewItem(CStr(reader("online_interface_id")))
            lvItem.SubItems.Add(sNullToEmpty(reader("last_name")))
            lvItem.SubItems.Add(sNullToEmpty(reader("first_name")))
            lvItem.SubItems.Add(CStr(intnulltoempty(reader("vendor_id"))))
            lvItem.SubItems.Add(sNullToEmpty(reader("vendor_name")))
            lvProviders.AddRow(lvItem)
        End While
        reader.Close()

    End Sub

#End Region


    Private Sub pbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEdit.Click
        If lvProviders.SelectedItems.Count <= 0 Then
            MessageBox.Show("Please select a row before pressing Edit")
            Exit Sub
        End If
        ' Passes the selected row's interface id (column 0) and vendor id (column 3), both parsed
        ' to integers.
        Dim pform As SetJsonStringForm = New SetJsonStringForm(CInt(lvProviders.Items.Item(lvProviders.SelectedIndices.Item(0)).SubItems(0).Text), CInt(lvProviders.Items.Item(lvProviders.SelectedIndices.Item(0)).SubItems(3).Text))
        swglobals.CenterMdiWindow(pform)
        ' After the child form raises Populate, this list reloads and shows the saved change.
        AddHandler pform.Populate, AddressOf Me.Populate
        pform.Show()

    End Sub

    Private Sub lvProviders_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvProviders.DoubleClick
        ' Double-click reuses the Edit path, including its selection check.
        pbEdit.PerformClick()
    End Sub

    Private Sub btLaunch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLaunch.Click
        If lvProviders.SelectedItems.Count <= 0 Then
            MessageBox.Show("Please select a row before pressing Edit")
            Exit Sub
        End If
        ' Vendor id 1 opens v3DRX and 2 shows a message. Any other value does nothing, so a row
        ' with vendor id 3 is silently ignored.
        If CDbl(lvProviders.Items.Item(lvProviders.SelectedIndices.Item(0)).SubItems(3).Text) = 1 Then
            v3DRX()
        ElseIf CDbl(lvProviders.Items.Item(lvProviders.SelectedIndices.Item(0)).SubItems(3).Text) = 2 Then
            MsgBox("This vendor is not yet implemented.")
        End If
    End Sub
    Private Sub v3DRX()
        Dim crypt As Encrypt
        Dim E64 As String
        crypt = New Encrypt()
        ' The JSON is UTF-8 encoded, encrypted with the shared key and turned into a string before
        ' posting. If MakeJson1 fails, it has shown its message and nothing is sent.
        Dim json As String = MakeJson1()
        If json = "Error" Then Exit Sub
        ' Steps: JSON text to UTF-8 bytes, then encrypted bytes, then a string through
        ' ByteArrayToString. That string is the request body.
        E64 = crypt.ByteArrayToString(crypt.Encrypt(System.Text.Encoding.UTF8.GetBytes(json), _
                       crypt.GetRijndaelManaged(key)))
        Dim response As String
        If melralin.solutions.globals.swglobals.g3DRXTestMode = True Then
            response = getPostResponse(g3DRXHost & "/TestService.svc/DoctorAdminView", E64, False)
        Else
            response = getPostResponse(g3DRXHost & "/PRDAPIService.svc/DoctorAdminView", E64, False)
        End If
        ' A failed request has shown its message and returns Nothing. Only this exact error text
        ' counts as failure. Any other response is passed to the browser as the page address.
        If response Is Nothing Then Exit Sub
        If response <> "Error in performing Admin Url operations" Then
            LaunchBrowser(response)
        Else
            MsgBox("Office information is not complete.")
        End If
    End Sub
    Private Sub LaunchBrowser(ByVal url As String)
        ' ShowDialog blocks until the browser form closes, so v3DRX returns only after the user
        ' finishes.
        Dim browserForm As VendorBrowser = New VendorBrowser(url, 0)
        browserForm.StartPosition = FormStartPosition.CenterScreen
        browserForm.ShowDialog()
    End Sub
    Public Function getPostResponse(ByVal requestURL As String, ByVal json As String, ByVal recursive As Boolean) As String
        ' An empty URL is logged with the body and returns Nothing, which v3DRX treats as failure.
        ' The recursive flag is not read here.
        If requestURL = "" Then
            LogErrorToFile("RCOPIA - POST Missing URL" & vbCrLf & "REQUEST XML: " & _
              json & vbCrLf & "----------------------------------------------------------")
            Exit Function
        End If
        Try
            ' Create a request.
            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(requestURL)
            request.Method = "POST"
            ' The empty proxy sends the request directly, bypassing any system proxy setting.
            request.Proxy = GlobalProxySelection.GetEmptyWebProxy()
            Dim stream As System.IO.Stream
            Dim b() As Byte
            b = System.Text.Encoding.UTF8.GetBytes(json)
            request.ContentType = "application/json"
            ' The length counts bytes, not characters. For example, "é" is one character but two
            ' UTF-8 bytes.
            request.ContentLength = b.Length
            stream = request.GetRequestStream()
            Using stream
                stream.Write(b, 0, b.Length)
                stream.Close()
            End Using

            ' The whole response body is read as text and returned unchanged.
            Using response As System.Net.WebResponse = request.GetResponse()
                stream = response.GetResponseStream()

                ' Store the response from the server in statement.
                Dim reader As StreamReader = New StreamReader(stream)
                Dim statement As String = reader.ReadToEnd
                reader.Close()
                stream.Close()
                getPostResponse = statement
            End Using
        Catch ex As Exception
            ' On any exception the return value is never assigned, so the caller gets Nothing.
            MsgBox("Error on web request")
        End Try
    End Function


    Private Function MakeJson1() As String
        Dim reader As SqlClient.SqlDataReader
        Dim softwareid As String
        Dim sql As String
        ' Kept as is when the query returns no row.
        Dim ProviderId As String = " ""123"" "
        ' With no row the fields below go as empty JSON strings, so the JSON stays well formed.
        Dim UserName As String = """"""
        ' Taken from a global, not the query, so it is sent even when no row matches.
        Dim PracticeId As String = """" & melralin.solutions.globals.swglobals.gWebServiceProviderId.ToString & """"
        Dim PracticeName As String = """"""
        Dim PracticeEmail As String = """"""
        Dim UserEmail As String = """"""
        Dim UserPassword As String = """"""
        ' The spaces around the quoted value sit outside the JSON string, so they do not change
        ' the value.
        softwareid = " """ & v3DRXSoftwareID & """ "
        Try
            ' CInt puts only integer text into the SQL. Non-numeric text throws and ends in the
            ' Catch below, which returns "Error".
            sql = "SELECT offices.email_address, online_interfaces.provider_user_name, online_interfaces.email interface_email, " & _
                "online_interfaces.provider_user_password, offices.name office_name, providers.provider_id " & _
                "FROM providers, online_interfaces, offices WHERE online_interfaces.online_interface_id = " & _
                CInt(lvProviders.Items.Item(lvProviders.SelectedIndices.Item(0)).SubItems(0).Text).ToString & _
                " AND online_interfaces.provider_id = providers.provider_id " & _
                "AND online_interfaces.office_id = offices.office_id"
            reader = melralin.solutions.swdbhelper.dbHelper.ExecuteReader(melralin.solutions.globals.swglobals.gDBConnection1, CommandType.Text, sql)
            ' If more than one row matches, each field keeps the last row's value.
            While reader.Read
                ' Not passed through JsonEscape, because the value is a converted integer.
                ProviderId = """" & melralin.solutions.globals.swglobals.intNullToEmpty(reader("provider_id")).ToString & """"
                UserName = " """ & JsonEscape(sNullToEmpty(reader("provider_user_name"))) & """"              'User Id
                UserEmail = """" & JsonEscape(sNullToEmpty(reader("interface_email"))) & """"                 'interface_email
                UserPassword = """" & JsonEscape(sNullToEmpty(reader("provider_user_password"))) & """"       'interface_password
                PracticeName = """" & JsonEscape(sNullToEmpty(reader("office_name"))) & """"
                PracticeEmail = """" & JsonEscape(sNullToEmpty(reader("email_address"))) & """"
            End While
            reader.Close()

            ' Produces one flat object, for example { "SoftwareID": "id" ,  "UserId":"7",
            ' "practiceID":"3", ... } with every value quoted as a string.
            Dim json As String = "{ ""SoftwareID"":" & softwareid & ",  ""UserId"":" & ProviderId & ",  ""practiceID"":" & PracticeId & ",  ""PracticeName"":" & PracticeName & _
                ",  ""PracticeEmail"":" & PracticeEmail & _
            ",  ""UserName"":" & UserName & ",  ""UserEmail"":" & UserEmail & ",  ""UserPassword"":" & UserPassword & "}"
            If melralin.solutions.globals.swglobals.gSystemDebugLevel > 0 Then
                MessageBox.Show("json: " & json)
            End If

            MakeJson1 = json
        Catch
            MsgBox("Error making json string")
            ' "Error" is the marker that v3DRX checks before it encrypts or sends anything.
            MakeJson1 = "Error"
        End Try

    End Function

    Private Shared Function JsonEscape(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Dim sb As New System.Text.StringBuilder(value.Length)
        For Each ch As Char In value
            Select Case ch
                Case """"c
                    sb.Append("\""")
                Case "\"c
                    sb.Append("\\")
                Case Else
                    If AscW(ch) < 32 Then
                        sb.Append("\u" & AscW(ch).ToString("x4"))
                    Else
                        sb.Append(ch)
                    End If
            End Select
        Next
        Return sb.ToString()
    End Function

    Private Sub SwBtNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SwBtNew.Click
        ' Opens the child form with -1 in place of an existing interface id, and it refreshes this
        ' list through the same Populate event.
        Dim pform As SetJsonStringForm = New SetJsonStringForm(-1, 0)
        swglobals.CenterMdiWindow(pform)
        AddHandler pform.Populate, AddressOf Me.Populate
        pform.Show()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If lvProviders.SelectedItems.Count <= 0 Then
            MessageBox.Show("Please select a row before pressing 'Remove'")
            Exit Sub
        End If
        If MessageBox.Show("Do you wish to remove?", "Validation?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            ' Deletes only the selected interface's row. CInt keeps anything but an integer out of
            ' the SQL.
            Dim SQLstr As String = "DELETE FROM online_interfaces WHERE online_interface_id = " & CInt(lvProviders.Items.Item(lvProviders.SelectedIndices.Item(0)).SubItems(0).Text).ToString
            melralin.solutions.swdbhelper.dbHelper.ExecuteNonQuery(melralin.solutions.globals.swglobals.gDBConnection1, CommandType.Text, SQLstr)
            ' Reloads the list so the deleted row disappears.
            Populate()
        End If
    End Sub
End Class
