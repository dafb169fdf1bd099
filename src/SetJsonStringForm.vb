' Edits one online-interface record, bound to the form's dataset, through save hooks that the base
' class calls. The constructor loads the provider, office and vendor lists and, for an existing
' record, locks them. ValidateForm adds error messages chosen by the vendor's display text, and
' for one SMS vendor it checks the credentials online. SaveBegin fills a blank e-mail from the
' provider's row, GetNewKey assigns the key, and SaveComplete raises Populate so listeners can
' refresh. Changing the vendor enables only the fields that vendor uses and relabels the
' credential boxes.
Imports melralin.solutions.globals
Public Class SetJsonStringForm

#Region "delegates"
    Public Event Populate()
#End Region

#Region "module variables"
    Private _online_interface_Id As String
#End Region

    ''' <summary>
    ''' An id of -1 means a new record with all choices open; any other id is shown in the text box
    ''' and freezes provider, office and vendor so an existing link keeps its owner and vendor.
    ''' </summary>
    Public Sub New(ByVal online_interface_id As Integer, ByVal vendorId As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If online_interface_id = -1 Then
            Me.cmbProvider.LoadComboBox()
            Me.cmbOffice.LoadComboBox()
            Me.cmbVendor.LoadComboBox()
        Else
            Me.txtOnlineInterfaceId.Text = online_interface_id
            cmbProvider.LoadComboBox()
            cmbOffice.LoadComboBox()
            cmbVendor.LoadComboBox()
            Me.cmbProvider.Enabled = False
            Me.cmbOffice.Enabled = False
            Me.cmbVendor.Enabled = False
        End If

    End Sub

#Region "validation code"

    ''' <summary>
    '''     This method harvests the provider's email information for the interface
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function SaveBegin() As Boolean
        ' The e-mail is filled before the row is written, and True is returned so the save always
        ' goes on.
        GetProviderEmail()
        Return True
    End Function

    Public Overrides Function SaveComplete() As Boolean
        RaiseEvent Populate()
        Return True
    End Function

    Public Overrides Function GetNewKey() As Boolean
        ' Writes the generated key into the current row of the form's table, under the same column
        ' name passed to getKey.
        Me.BindingContext(myDataset, Me.ZTableName).Current("online_interface_id") = globals.swglobals.getKey(Me.ZTableName, "online_interface_id")

        Return True
    End Function

    ''' <summary>
    ''' Always returns True; a failed check is reported only through AddErrorMessage, and each
    ''' branch can add several messages at once.
    ''' </summary>
    Public Overrides Function ValidateForm() As Boolean

        ' Vendors are matched by their display text, so renaming a vendor entry changes which
        ' checks run. Both spellings that the vendor choice accepts get the 3DRX checks.
        If Me.cmbVendor.Text = "3DRX" Or Me.cmbVendor.Text = "3DRx" Then

            ' Comparing a String to Nothing in VB is also true for an empty string, so a blank box
            ' counts as missing.
            If Me.txtUserName.Text = Nothing Then
                AddErrorMessage("Please enter a value for User Name field.")
            End If

            If Me.txtUserPassword.Text = Nothing Then
                AddErrorMessage("Please enter a value for User Password field.")
            End If

            If Me.txtUserEmail.Text = Nothing Then
                AddErrorMessage("Please enter a value for User E-mail field.")
            End If

        ElseIf Me.cmbVendor.Text = "Physiotec" Then
            If Me.txtPhysiotecId.Text = Nothing Then
                AddErrorMessage("Please enter a Vendor ID.")
            End If

            If Me.cmbProvider.Text = Nothing Then
                AddErrorMessage("Please select a provider.")
            End If

        ElseIf Me.cmbVendor.Text = "TouchSMS" Then

            Dim username_supplied As Boolean
            Dim password_supplied As Boolean

            If Me.txtUserName.Text = Nothing Then
                AddErrorMessage("Please enter a value for User Name field.")
            Else
                username_supplied = True
            End If

            If Me.txtUserPassword.Text = Nothing Then
                AddErrorMessage("Please enter a value for User Password field.")
            Else
                password_supplied = True
            End If

            ' The online check runs only when both fields are filled, so blank credentials never
            ' cause a network call.
            If username_supplied And password_supplied Then
                Dim statusMsg As New melralin.solutions.globals.StatusMessage("Please Wait... Verifying Credentials..")
                statusMsg.StartPosition = FormStartPosition.CenterScreen
                statusMsg.Show()
                ' Update paints the wait window right away, because the credential check that
                ' follows blocks the UI thread.
                statusMsg.Update()
                Dim touchsms As New SchedulerGlobals.TouchSMS(Me.txtUserName.Text, Me.txtUserPassword.Text)
                If touchsms.ValidateUserPass Then

                Else
                    AddErrorMessage("Unable to connect to TouchSMS. This could be the result of an invalid username and password. ")
                End If
                ' The wait window is closed whether the check passed or failed.
                statusMsg.Close()
            End If
        End If
        Return True
    End Function


#End Region

#Region "other forms specific code"

    Private Sub GetProviderEmail()
        ' A link without an e-mail address takes the chosen provider's.
        Dim row As DataRowView = Me.BindingContext(myDataset, Me.ZTableName).Current
        ' A row that already has an e-mail keeps it; only a blank one is filled from the provider.
        If sNullToEmpty(row("email")) <> "" Then Exit Sub
        Dim reader As SqlClient.SqlDataReader = swdbhelper.dbHelper.ExecuteReader(swglobals.gDBConnection1, CommandType.Text, _
            "SELECT email_address FROM providers WHERE provider_id = @provider_id", New SqlClient.SqlParameter("@provider_id", row("provider_id")))
        ' If the query returns several rows, the last one wins; if it returns none, the e-mail
        ' stays blank.
        While reader.Read()
            row("email") = reader("email_address")
        End While
        reader.Close()
    End Sub

#End Region

    Private Sub cmbVendor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVendor.SelectedIndexChanged

        'changes label information if the provider is 3dr
        'enables 3dr fields
        lblUserName.Text = "User Name:"
        lblPassword.Text = "User Password:"
        txtPhone.Enabled = False

        If Me.cmbVendor.Text = "3DRX" Or Me.cmbVendor.Text = "3DRx" Then
            Me.txtPhysiotecId.Enabled = False
            Me.txtUserName.Enabled = True
            Me.txtUserPassword.Enabled = True
            Me.txtUserEmail.Enabled = True

            'enables physiotec provider id
        ElseIf Me.cmbVendor.Text = "Physiotec" Then
            Me.txtPhysiotecId.Enabled = True
            Me.txtUserName.Enabled = False
            Me.txtUserPassword.Enabled = False
            Me.txtUserEmail.Enabled = False

        ElseIf Me.cmbVendor.Text = "TouchSMS" Or Me.cmbVendor.Text = "Twilio" Then
            lblUserName.Text = "Access Token:"
            lblPassword.Text = "Token ID:"
            Me.txtPhysiotecId.Enabled = False
            Me.txtUserName.Enabled = True
            Me.txtUserPassword.Enabled = True
            Me.txtUserEmail.Enabled = False
            Me.txtPhone.Enabled = True
        End If

    End Sub

End Class
