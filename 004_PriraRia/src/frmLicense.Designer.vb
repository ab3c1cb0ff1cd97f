Partial Class frmLicense
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtLicenseNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLicenseKey As System.Windows.Forms.Label
    Friend WithEvents btnCopyClientKey As System.Windows.Forms.Button
    Friend WithEvents btnPasteLicenseKey As System.Windows.Forms.Button
    Friend WithEvents txtClientKey As System.Windows.Forms.TextBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents frmLicenseAxOneWay As AxOneWayX.AxOneWay

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicense))
        Me.txtLicenseNo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtClientKey = New System.Windows.Forms.TextBox
        Me.lblLicenseKey = New System.Windows.Forms.Label
        Me.btnCopyClientKey = New System.Windows.Forms.Button
        Me.btnPasteLicenseKey = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.frmLicenseAxOneWay = New AxOneWayX.AxOneWay
        CType(Me.frmLicenseAxOneWay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtLicenseNo
        '
        Me.txtLicenseNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLicenseNo.Location = New System.Drawing.Point(136, 112)
        Me.txtLicenseNo.Name = "txtLicenseNo"
        Me.txtLicenseNo.Size = New System.Drawing.Size(264, 20)
        Me.txtLicenseNo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(32, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "License Key:"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(164, 152)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(276, 152)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(32, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 24)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Client Key:"
        '
        'txtClientKey
        '
        Me.txtClientKey.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtClientKey.Enabled = False
        Me.txtClientKey.Location = New System.Drawing.Point(136, 80)
        Me.txtClientKey.Name = "txtClientKey"
        Me.txtClientKey.Size = New System.Drawing.Size(264, 20)
        Me.txtClientKey.TabIndex = 0
        '
        'lblLicenseKey
        '
        Me.lblLicenseKey.Location = New System.Drawing.Point(32, 16)
        Me.lblLicenseKey.Name = "lblLicenseKey"
        Me.lblLicenseKey.Size = New System.Drawing.Size(488, 64)
        Me.lblLicenseKey.TabIndex = 6
        '
        'btnCopyClientKey
        '
        Me.btnCopyClientKey.BackColor = System.Drawing.SystemColors.Control
        Me.btnCopyClientKey.Location = New System.Drawing.Point(408, 80)
        Me.btnCopyClientKey.Name = "btnCopyClientKey"
        Me.btnCopyClientKey.Size = New System.Drawing.Size(112, 23)
        Me.btnCopyClientKey.TabIndex = 1
        Me.btnCopyClientKey.Text = "&Copy Client Key"
        Me.btnCopyClientKey.UseVisualStyleBackColor = False
        '
        'btnPasteLicenseKey
        '
        Me.btnPasteLicenseKey.BackColor = System.Drawing.SystemColors.Control
        Me.btnPasteLicenseKey.Location = New System.Drawing.Point(408, 112)
        Me.btnPasteLicenseKey.Name = "btnPasteLicenseKey"
        Me.btnPasteLicenseKey.Size = New System.Drawing.Size(112, 23)
        Me.btnPasteLicenseKey.TabIndex = 3
        Me.btnPasteLicenseKey.Text = "&Paste License Key"
        Me.btnPasteLicenseKey.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'frmLicenseAxOneWay
        '
        Me.frmLicenseAxOneWay.Location = New System.Drawing.Point(408, 160)
        Me.frmLicenseAxOneWay.Name = "frmLicenseAxOneWay"
        Me.frmLicenseAxOneWay.OcxState = CType(resources.GetObject("frmLicenseAxOneWay.OcxState"), System.Windows.Forms.AxHost.State)
        Me.frmLicenseAxOneWay.Size = New System.Drawing.Size(32, 24)
        Me.frmLicenseAxOneWay.TabIndex = 7
        Me.frmLicenseAxOneWay.Visible = False
        '
        'frmLicense
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(554, 192)
        Me.ControlBox = False
        Me.Controls.Add(Me.frmLicenseAxOneWay)
        Me.Controls.Add(Me.lblLicenseKey)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtClientKey)
        Me.Controls.Add(Me.txtLicenseNo)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCopyClientKey)
        Me.Controls.Add(Me.btnPasteLicenseKey)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "installation_license.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLicense"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Licensing"
        CType(Me.frmLicenseAxOneWay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
