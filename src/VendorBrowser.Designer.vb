<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VendorBrowser
    Inherits Melralin.Solutions.swfrmStandard.swfrmStandard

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VendorBrowser))
        Me.wB = New System.Windows.Forms.WebBrowser()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnForward = New Melralin.Solutions.swWindowControls.swButtonGeneric()
        Me.btnBack = New Melralin.Solutions.swWindowControls.swButtonGeneric()
        Me.pbEmail = New Melralin.Solutions.swWindowControls.swButtonGeneric()
        Me.pnlStandard.SuspendLayout()
        CType(Me.myDataset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlStandard
        '
        Me.pnlStandard.Controls.Add(Me.pbEmail)
        Me.pnlStandard.Size = New System.Drawing.Size(80, 624)
        Me.pnlStandard.Controls.SetChildIndex(Me.swButtonClose, 0)
        Me.pnlStandard.Controls.SetChildIndex(Me.pbEmail, 0)
        '
        'wB
        '
        Me.wB.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.wB.Location = New System.Drawing.Point(80, 94)
        Me.wB.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wB.Name = "wB"
        Me.wB.Size = New System.Drawing.Size(938, 530)
        Me.wB.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnForward)
        Me.Panel1.Controls.Add(Me.btnBack)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(80, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(938, 88)
        Me.Panel1.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(75, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 18)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Forward"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 18)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Back"
        '
        'btnForward
        '
        Me.btnForward.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnForward.Image = CType(resources.GetObject("btnForward.Image"), System.Drawing.Image)
        Me.btnForward.Location = New System.Drawing.Point(75, 8)
        Me.btnForward.Name = "btnForward"
        Me.btnForward.Size = New System.Drawing.Size(63, 48)
        Me.btnForward.TabIndex = 10
        Me.btnForward.ZControlId = 0
        '
        'btnBack
        '
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBack.Image = CType(resources.GetObject("btnBack.Image"), System.Drawing.Image)
        Me.btnBack.Location = New System.Drawing.Point(6, 8)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(63, 48)
        Me.btnBack.TabIndex = 9
        Me.btnBack.ZControlId = 0
        '
        'pbEmail
        '
        Me.pbEmail.Enabled = False
        Me.pbEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.pbEmail.Location = New System.Drawing.Point(8, 94)
        Me.pbEmail.Name = "pbEmail"
        Me.pbEmail.Size = New System.Drawing.Size(64, 64)
        Me.pbEmail.TabIndex = 6
        Me.pbEmail.Text = "E-Mail"
        Me.pbEmail.Visible = False
        Me.pbEmail.ZControlId = 0
        '
        'VendorBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 624)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.wB)
        Me.Name = "VendorBrowser"
        Me.Text = "VendorBrowser"
        Me.Controls.SetChildIndex(Me.pnlStandard, 0)
        Me.Controls.SetChildIndex(Me.wB, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.pnlStandard.ResumeLayout(False)
        CType(Me.myDataset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents wB As System.Windows.Forms.WebBrowser
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnForward As Melralin.Solutions.swWindowControls.swButtonGeneric
    Friend WithEvents btnBack As Melralin.Solutions.swWindowControls.swButtonGeneric
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pbEmail As Melralin.Solutions.swWindowControls.swButtonGeneric
End Class
