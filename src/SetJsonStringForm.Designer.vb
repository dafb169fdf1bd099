<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetJsonStringForm
    Inherits melralin.solutions.swfrmStandardSave.swfrmStandardSave

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.txtUserName = New Melralin.Solutions.swWindowControls.swTextBox
        Me.txtUserEmail = New Melralin.Solutions.swWindowControls.swTextBox
        Me.txtUserPassword = New Melralin.Solutions.swWindowControls.swTextBox
        Me.SwLabel1 = New Melralin.Solutions.swWindowControls.swLabel
        Me.SwLabel2 = New Melralin.Solutions.swWindowControls.swLabel
        Me.lblUserName = New Melralin.Solutions.swWindowControls.swLabel
        Me.lblPassword = New Melralin.Solutions.swWindowControls.swLabel
        Me.SwLabel5 = New Melralin.Solutions.swWindowControls.swLabel
        Me.cmbOffice = New Melralin.Solutions.swWindowControls.swComboBox
        Me.cmbProvider = New Melralin.Solutions.swWindowControls.swComboBox
        Me.txtOnlineInterfaceId = New Melralin.Solutions.swWindowControls.swTextBox
        Me.cmbVendor = New Melralin.Solutions.swWindowControls.swComboBox
        Me.SwLabel6 = New Melralin.Solutions.swWindowControls.swLabel
        Me.lblVendorId = New Melralin.Solutions.swWindowControls.swLabel
        Me.txtPhysiotecId = New Melralin.Solutions.swWindowControls.swTextBox
        Me.SwLabel3 = New Melralin.Solutions.swWindowControls.swLabel
        Me.txtPhone = New Melralin.Solutions.swWindowControls.swTextBox
        Me.pnlStandard.SuspendLayout()
        CType(Me.myDataset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlStandard
        '
        Me.pnlStandard.Size = New System.Drawing.Size(80, 260)
        '
        'txtUserName
        '
        Me.txtUserName.Enabled = False
        Me.txtUserName.EnableSpellChecking = False
        Me.txtUserName.Location = New System.Drawing.Point(212, 103)
        Me.txtUserName.MaxLength = 50
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(288, 24)
        Me.txtUserName.TabIndex = 2
        Me.txtUserName.Z_Val_FieldReference = Nothing
        Me.txtUserName.Z_Val_MaskEdit = ""
        Me.txtUserName.Z_Val_RegExPattern = Melralin.Solutions.swWindowControls.swTextBox.RegularExpressionModes.None
        Me.txtUserName.Z_Val_Required = False
        Me.txtUserName.Z_Val_ShowErrorIcon = False
        Me.txtUserName.Z_Val_ValidationMode = Melralin.Solutions.swWindowControls.swTextBox.ValidationModes.None
        Me.txtUserName.Z_Val_ValidText = Nothing
        Me.txtUserName.ZColumnName = "provider_user_name"
        Me.txtUserName.ZControlId = 0
        Me.txtUserName.ZDataType = Nothing
        Me.txtUserName.ZIsKey = False
        Me.txtUserName.ZNotesMiscKey = False
        Me.txtUserName.ZScreenPartId = 0
        Me.txtUserName.ZTableName = Nothing
        '
        'txtUserEmail
        '
        Me.txtUserEmail.Enabled = False
        Me.txtUserEmail.EnableSpellChecking = False
        Me.txtUserEmail.Location = New System.Drawing.Point(212, 163)
        Me.txtUserEmail.MaxLength = 50
        Me.txtUserEmail.Name = "txtUserEmail"
        Me.txtUserEmail.Size = New System.Drawing.Size(288, 24)
        Me.txtUserEmail.TabIndex = 4
        Me.txtUserEmail.Z_Val_FieldReference = Nothing
        Me.txtUserEmail.Z_Val_MaskEdit = ""
        Me.txtUserEmail.Z_Val_RegExPattern = Melralin.Solutions.swWindowControls.swTextBox.RegularExpressionModes.None
        Me.txtUserEmail.Z_Val_Required = False
        Me.txtUserEmail.Z_Val_ShowErrorIcon = False
        Me.txtUserEmail.Z_Val_ValidationMode = Melralin.Solutions.swWindowControls.swTextBox.ValidationModes.None
        Me.txtUserEmail.Z_Val_ValidText = Nothing
        Me.txtUserEmail.ZColumnName = "email"
        Me.txtUserEmail.ZControlId = 0
        Me.txtUserEmail.ZDataType = Nothing
        Me.txtUserEmail.ZIsKey = False
        Me.txtUserEmail.ZNotesMiscKey = False
        Me.txtUserEmail.ZScreenPartId = 0
        Me.txtUserEmail.ZTableName = Nothing
        '
        'txtUserPassword
        '
        Me.txtUserPassword.Enabled = False
        Me.txtUserPassword.EnableSpellChecking = False
        Me.txtUserPassword.Location = New System.Drawing.Point(212, 133)
        Me.txtUserPassword.MaxLength = 50
        Me.txtUserPassword.Name = "txtUserPassword"
        Me.txtUserPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPassword.Size = New System.Drawing.Size(288, 24)
        Me.txtUserPassword.TabIndex = 3
        Me.txtUserPassword.Z_Val_FieldReference = Nothing
        Me.txtUserPassword.Z_Val_MaskEdit = ""
        Me.txtUserPassword.Z_Val_RegExPattern = Melralin.Solutions.swWindowControls.swTextBox.RegularExpressionModes.None
        Me.txtUserPassword.Z_Val_Required = False
        Me.txtUserPassword.Z_Val_ShowErrorIcon = False
        Me.txtUserPassword.Z_Val_ValidationMode = Melralin.Solutions.swWindowControls.swTextBox.ValidationModes.None
        Me.txtUserPassword.Z_Val_ValidText = Nothing
        Me.txtUserPassword.ZColumnName = "provider_user_password"
        Me.txtUserPassword.ZControlId = 0
        Me.txtUserPassword.ZDataType = Nothing
        Me.txtUserPassword.ZIsKey = False
        Me.txtUserPassword.ZNotesMiscKey = False
        Me.txtUserPassword.ZScreenPartId = 0
        Me.txtUserPassword.ZTableName = Nothing
        '
        'SwLabel1
        '
        Me.SwLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SwLabel1.Location = New System.Drawing.Point(86, 11)
        Me.SwLabel1.Name = "SwLabel1"
        Me.SwLabel1.Size = New System.Drawing.Size(112, 23)
        Me.SwLabel1.TabIndex = 13
        Me.SwLabel1.Text = "Office:"
        Me.SwLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SwLabel1.ZControlId = 0
        '
        'SwLabel2
        '
        Me.SwLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SwLabel2.Location = New System.Drawing.Point(86, 42)
        Me.SwLabel2.Name = "SwLabel2"
        Me.SwLabel2.Size = New System.Drawing.Size(112, 23)
        Me.SwLabel2.TabIndex = 14
        Me.SwLabel2.Text = "Provider:"
        Me.SwLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SwLabel2.ZControlId = 0
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Location = New System.Drawing.Point(86, 104)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(112, 23)
        Me.lblUserName.TabIndex = 15
        Me.lblUserName.Text = "User Name:"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblUserName.ZControlId = 0
        '
        'lblPassword
        '
        Me.lblPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblPassword.Location = New System.Drawing.Point(86, 134)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(120, 23)
        Me.lblPassword.TabIndex = 16
        Me.lblPassword.Text = "User Password:"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPassword.ZControlId = 0
        '
        'SwLabel5
        '
        Me.SwLabel5.BackColor = System.Drawing.Color.Transparent
        Me.SwLabel5.Location = New System.Drawing.Point(86, 164)
        Me.SwLabel5.Name = "SwLabel5"
        Me.SwLabel5.Size = New System.Drawing.Size(112, 23)
        Me.SwLabel5.TabIndex = 17
        Me.SwLabel5.Text = "User Email:"
        Me.SwLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SwLabel5.ZControlId = 0
        '
        'cmbOffice
        '
        Me.cmbOffice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOffice.Location = New System.Drawing.Point(212, 10)
        Me.cmbOffice.Name = "cmbOffice"
        Me.cmbOffice.Size = New System.Drawing.Size(288, 26)
        Me.cmbOffice.TabIndex = 0
        Me.cmbOffice.ZColumnName = "office_id"
        Me.cmbOffice.ZComboBoxId = 6
        Me.cmbOffice.ZControlId = 0
        Me.cmbOffice.ZDataType = "Number"
        Me.cmbOffice.ZIsKey = False
        Me.cmbOffice.ZTableName = Nothing
        '
        'cmbProvider
        '
        Me.cmbProvider.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProvider.Location = New System.Drawing.Point(212, 41)
        Me.cmbProvider.Name = "cmbProvider"
        Me.cmbProvider.Size = New System.Drawing.Size(288, 26)
        Me.cmbProvider.TabIndex = 1
        Me.cmbProvider.ZColumnName = "provider_id"
        Me.cmbProvider.ZComboBoxId = 5
        Me.cmbProvider.ZControlId = 0
        Me.cmbProvider.ZDataType = "Number"
        Me.cmbProvider.ZIsKey = False
        Me.cmbProvider.ZTableName = Nothing
        '
        'txtOnlineInterfaceId
        '
        Me.txtOnlineInterfaceId.EnableSpellChecking = False
        Me.txtOnlineInterfaceId.Location = New System.Drawing.Point(512, 186)
        Me.txtOnlineInterfaceId.MaxLength = 50
        Me.txtOnlineInterfaceId.Name = "txtOnlineInterfaceId"
        Me.txtOnlineInterfaceId.ReadOnly = True
        Me.txtOnlineInterfaceId.Size = New System.Drawing.Size(25, 24)
        Me.txtOnlineInterfaceId.TabIndex = 22
        Me.txtOnlineInterfaceId.Z_Val_FieldReference = Nothing
        Me.txtOnlineInterfaceId.Z_Val_MaskEdit = ""
        Me.txtOnlineInterfaceId.Z_Val_RegExPattern = Melralin.Solutions.swWindowControls.swTextBox.RegularExpressionModes.None
        Me.txtOnlineInterfaceId.Z_Val_Required = False
        Me.txtOnlineInterfaceId.Z_Val_ShowErrorIcon = False
        Me.txtOnlineInterfaceId.Z_Val_ValidationMode = Melralin.Solutions.swWindowControls.swTextBox.ValidationModes.None
        Me.txtOnlineInterfaceId.Z_Val_ValidText = Nothing
        Me.txtOnlineInterfaceId.ZColumnName = "online_interface_id"
        Me.txtOnlineInterfaceId.ZControlId = 0
        Me.txtOnlineInterfaceId.ZDataType = "number"
        Me.txtOnlineInterfaceId.ZIsKey = True
        Me.txtOnlineInterfaceId.ZNotesMiscKey = False
        Me.txtOnlineInterfaceId.ZScreenPartId = 0
        Me.txtOnlineInterfaceId.ZTableName = Nothing
        '
        'cmbVendor
        '
        Me.cmbVendor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVendor.Location = New System.Drawing.Point(212, 73)
        Me.cmbVendor.Name = "cmbVendor"
        Me.cmbVendor.Size = New System.Drawing.Size(288, 26)
        Me.cmbVendor.TabIndex = 24
        Me.cmbVendor.ZColumnName = "vendor_id"
        Me.cmbVendor.ZComboBoxId = 49
        Me.cmbVendor.ZControlId = 0
        Me.cmbVendor.ZDataType = "Number"
        Me.cmbVendor.ZIsKey = False
        Me.cmbVendor.ZTableName = Nothing
        '
        'SwLabel6
        '
        Me.SwLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SwLabel6.Location = New System.Drawing.Point(86, 74)
        Me.SwLabel6.Name = "SwLabel6"
        Me.SwLabel6.Size = New System.Drawing.Size(112, 23)
        Me.SwLabel6.TabIndex = 25
        Me.SwLabel6.Text = "Vendor:"
        Me.SwLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SwLabel6.ZControlId = 0
        '
        'lblVendorId
        '
        Me.lblVendorId.BackColor = System.Drawing.Color.Transparent
        Me.lblVendorId.Location = New System.Drawing.Point(86, 195)
        Me.lblVendorId.Name = "lblVendorId"
        Me.lblVendorId.Size = New System.Drawing.Size(112, 23)
        Me.lblVendorId.TabIndex = 27
        Me.lblVendorId.Text = "Vendor ID:"
        Me.lblVendorId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVendorId.ZControlId = 0
        '
        'txtPhysiotecId
        '
        Me.txtPhysiotecId.Enabled = False
        Me.txtPhysiotecId.EnableSpellChecking = False
        Me.txtPhysiotecId.Location = New System.Drawing.Point(212, 194)
        Me.txtPhysiotecId.MaxLength = 50
        Me.txtPhysiotecId.Name = "txtPhysiotecId"
        Me.txtPhysiotecId.Size = New System.Drawing.Size(288, 24)
        Me.txtPhysiotecId.TabIndex = 26
        Me.txtPhysiotecId.Z_Val_FieldReference = Nothing
        Me.txtPhysiotecId.Z_Val_MaskEdit = ""
        Me.txtPhysiotecId.Z_Val_RegExPattern = Melralin.Solutions.swWindowControls.swTextBox.RegularExpressionModes.None
        Me.txtPhysiotecId.Z_Val_Required = False
        Me.txtPhysiotecId.Z_Val_ShowErrorIcon = False
        Me.txtPhysiotecId.Z_Val_ValidationMode = Melralin.Solutions.swWindowControls.swTextBox.ValidationModes.None
        Me.txtPhysiotecId.Z_Val_ValidText = Nothing
        Me.txtPhysiotecId.ZColumnName = "physiotec_id"
        Me.txtPhysiotecId.ZControlId = 0
        Me.txtPhysiotecId.ZDataType = Nothing
        Me.txtPhysiotecId.ZIsKey = False
        Me.txtPhysiotecId.ZNotesMiscKey = False
        Me.txtPhysiotecId.ZScreenPartId = 0
        Me.txtPhysiotecId.ZTableName = Nothing
        '
        'SwLabel3
        '
        Me.SwLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SwLabel3.Location = New System.Drawing.Point(86, 225)
        Me.SwLabel3.Name = "SwLabel3"
        Me.SwLabel3.Size = New System.Drawing.Size(112, 23)
        Me.SwLabel3.TabIndex = 29
        Me.SwLabel3.Text = "Phone:"
        Me.SwLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SwLabel3.ZControlId = 0
        '
        'txtPhone
        '
        Me.txtPhone.Enabled = False
        Me.txtPhone.EnableSpellChecking = False
        Me.txtPhone.Location = New System.Drawing.Point(212, 225)
        Me.txtPhone.MaxLength = 50
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(288, 24)
        Me.txtPhone.TabIndex = 28
        Me.txtPhone.Text = "__________"
        Me.txtPhone.Z_Val_FieldReference = Nothing
        Me.txtPhone.Z_Val_MaskEdit = "##########"
        Me.txtPhone.Z_Val_RegExPattern = Melralin.Solutions.swWindowControls.swTextBox.RegularExpressionModes.None
        Me.txtPhone.Z_Val_Required = False
        Me.txtPhone.Z_Val_ShowErrorIcon = False
        Me.txtPhone.Z_Val_ValidationMode = Melralin.Solutions.swWindowControls.swTextBox.ValidationModes.PhoneNumber
        Me.txtPhone.Z_Val_ValidText = Nothing
        Me.txtPhone.ZColumnName = "phone"
        Me.txtPhone.ZControlId = 0
        Me.txtPhone.ZDataType = Nothing
        Me.txtPhone.ZIsKey = False
        Me.txtPhone.ZNotesMiscKey = False
        Me.txtPhone.ZScreenPartId = 0
        Me.txtPhone.ZTableName = Nothing
        '
        'SetJsonStringForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(512, 260)
        Me.Controls.Add(Me.SwLabel3)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.lblVendorId)
        Me.Controls.Add(Me.txtPhysiotecId)
        Me.Controls.Add(Me.cmbVendor)
        Me.Controls.Add(Me.SwLabel6)
        Me.Controls.Add(Me.txtOnlineInterfaceId)
        Me.Controls.Add(Me.cmbProvider)
        Me.Controls.Add(Me.cmbOffice)
        Me.Controls.Add(Me.SwLabel5)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.SwLabel2)
        Me.Controls.Add(Me.SwLabel1)
        Me.Controls.Add(Me.txtUserPassword)
        Me.Controls.Add(Me.txtUserEmail)
        Me.Controls.Add(Me.txtUserName)
        Me.Name = "SetJsonStringForm"
        Me.Text = "Provider-Vendor Edit"
        Me.ZTableName = "online_interfaces"
        Me.Controls.SetChildIndex(Me.pnlStandard, 0)
        Me.Controls.SetChildIndex(Me.txtUserName, 0)
        Me.Controls.SetChildIndex(Me.txtUserEmail, 0)
        Me.Controls.SetChildIndex(Me.txtUserPassword, 0)
        Me.Controls.SetChildIndex(Me.SwLabel1, 0)
        Me.Controls.SetChildIndex(Me.SwLabel2, 0)
        Me.Controls.SetChildIndex(Me.lblUserName, 0)
        Me.Controls.SetChildIndex(Me.lblPassword, 0)
        Me.Controls.SetChildIndex(Me.SwLabel5, 0)
        Me.Controls.SetChildIndex(Me.cmbOffice, 0)
        Me.Controls.SetChildIndex(Me.cmbProvider, 0)
        Me.Controls.SetChildIndex(Me.txtOnlineInterfaceId, 0)
        Me.Controls.SetChildIndex(Me.SwLabel6, 0)
        Me.Controls.SetChildIndex(Me.cmbVendor, 0)
        Me.Controls.SetChildIndex(Me.txtPhysiotecId, 0)
        Me.Controls.SetChildIndex(Me.lblVendorId, 0)
        Me.Controls.SetChildIndex(Me.txtPhone, 0)
        Me.Controls.SetChildIndex(Me.SwLabel3, 0)
        Me.pnlStandard.ResumeLayout(False)
        CType(Me.myDataset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtUserName As Melralin.Solutions.swWindowControls.swTextBox
    Friend WithEvents txtUserEmail As Melralin.Solutions.swWindowControls.swTextBox
    Friend WithEvents txtUserPassword As Melralin.Solutions.swWindowControls.swTextBox
    Friend WithEvents SwLabel1 As Melralin.Solutions.swWindowControls.swLabel
    Friend WithEvents SwLabel2 As Melralin.Solutions.swWindowControls.swLabel
    Friend WithEvents lblUserName As Melralin.Solutions.swWindowControls.swLabel
    Friend WithEvents lblPassword As Melralin.Solutions.swWindowControls.swLabel
    Friend WithEvents SwLabel5 As Melralin.Solutions.swWindowControls.swLabel
    Friend WithEvents cmbOffice As Melralin.Solutions.swWindowControls.swComboBox
    Friend WithEvents cmbProvider As Melralin.Solutions.swWindowControls.swComboBox
    Friend WithEvents txtOnlineInterfaceId As Melralin.Solutions.swWindowControls.swTextBox
    Friend WithEvents cmbVendor As Melralin.Solutions.swWindowControls.swComboBox
    Friend WithEvents SwLabel6 As Melralin.Solutions.swWindowControls.swLabel
    Friend WithEvents lblVendorId As Melralin.Solutions.swWindowControls.swLabel
    Friend WithEvents txtPhysiotecId As Melralin.Solutions.swWindowControls.swTextBox
    Friend WithEvents SwLabel3 As Melralin.Solutions.swWindowControls.swLabel
    Friend WithEvents txtPhone As Melralin.Solutions.swWindowControls.swTextBox

End Class
