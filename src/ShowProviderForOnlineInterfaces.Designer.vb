<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowProviderForOnlineInterfaces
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
        Me.lvProviders = New Melralin.Solutions.swWindowControls.swListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.pbEdit = New Melralin.Solutions.swWindowControls.swButtonGeneric
        Me.SwBtNew = New Melralin.Solutions.swWindowControls.swButtonGeneric
        Me.btLaunch = New Melralin.Solutions.swWindowControls.swButtonGeneric
        Me.btnRemove = New Melralin.Solutions.swWindowControls.swButtonGeneric
        Me.pnlStandard.SuspendLayout()
        CType(Me.myDataset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlStandard
        '
        Me.pnlStandard.Controls.Add(Me.btnRemove)
        Me.pnlStandard.Controls.Add(Me.btLaunch)
        Me.pnlStandard.Controls.Add(Me.SwBtNew)
        Me.pnlStandard.Controls.Add(Me.pbEdit)
        Me.pnlStandard.Size = New System.Drawing.Size(80, 379)
        Me.pnlStandard.Controls.SetChildIndex(Me.swButtonClose, 0)
        Me.pnlStandard.Controls.SetChildIndex(Me.pbEdit, 0)
        Me.pnlStandard.Controls.SetChildIndex(Me.SwBtNew, 0)
        Me.pnlStandard.Controls.SetChildIndex(Me.btLaunch, 0)
        Me.pnlStandard.Controls.SetChildIndex(Me.btnRemove, 0)
        '
        'lvProviders
        '
        Me.lvProviders.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lvProviders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvProviders.FullRowSelect = True
        Me.lvProviders.GridLines = True
        Me.lvProviders.HideSelection = False
        Me.lvProviders.Location = New System.Drawing.Point(80, 0)
        Me.lvProviders.MultiSelect = False
        Me.lvProviders.Name = "lvProviders"
        Me.lvProviders.Size = New System.Drawing.Size(432, 379)
        Me.lvProviders.TabIndex = 6
        Me.lvProviders.UseCompatibleStateImageBehavior = False
        Me.lvProviders.View = System.Windows.Forms.View.Details
        Me.lvProviders.ZAllowDelete = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Last Name"
        Me.ColumnHeader2.Width = 140
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "First Name"
        Me.ColumnHeader3.Width = 140
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "vendor_id"
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Vendor"
        Me.ColumnHeader5.Width = 140
        '
        'pbEdit
        '
        Me.pbEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.pbEdit.Location = New System.Drawing.Point(8, 162)
        Me.pbEdit.Name = "pbEdit"
        Me.pbEdit.Size = New System.Drawing.Size(64, 64)
        Me.pbEdit.TabIndex = 5
        Me.pbEdit.Text = "Edit"
        Me.pbEdit.ZControlId = 0
        '
        'SwBtNew
        '
        Me.SwBtNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SwBtNew.Location = New System.Drawing.Point(8, 92)
        Me.SwBtNew.Name = "SwBtNew"
        Me.SwBtNew.Size = New System.Drawing.Size(64, 64)
        Me.SwBtNew.TabIndex = 6
        Me.SwBtNew.Text = "New"
        Me.SwBtNew.ZControlId = 0
        '
        'btLaunch
        '
        Me.btLaunch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btLaunch.Location = New System.Drawing.Point(8, 302)
        Me.btLaunch.Name = "btLaunch"
        Me.btLaunch.Size = New System.Drawing.Size(64, 64)
        Me.btLaunch.TabIndex = 7
        Me.btLaunch.Text = "Launch"
        Me.btLaunch.ZControlId = 0
        '
        'btnRemove
        '
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRemove.Location = New System.Drawing.Point(8, 232)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(64, 64)
        Me.btnRemove.TabIndex = 8
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.ZControlId = 0
        '
        'ShowProviderForOnlineInterfaces
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(512, 379)
        Me.Controls.Add(Me.lvProviders)
        Me.Name = "ShowProviderForOnlineInterfaces"
        Me.Text = "Provider-Vendor Links"
        Me.Controls.SetChildIndex(Me.pnlStandard, 0)
        Me.Controls.SetChildIndex(Me.lvProviders, 0)
        Me.pnlStandard.ResumeLayout(False)
        CType(Me.myDataset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvProviders As Melralin.Solutions.swWindowControls.swListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pbEdit As Melralin.Solutions.swWindowControls.swButtonGeneric
    Friend WithEvents SwBtNew As Melralin.Solutions.swWindowControls.swButtonGeneric
    Friend WithEvents btLaunch As Melralin.Solutions.swWindowControls.swButtonGeneric
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnRemove As Melralin.Solutions.swWindowControls.swButtonGeneric
End Class
