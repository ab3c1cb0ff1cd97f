<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnNewLicense As System.Windows.Forms.Button
    Friend WithEvents lblAcknowledgements As System.Windows.Forms.Label
    Friend WithEvents btnAcknowledgements As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRelease As System.Windows.Forms.Label
    Friend WithEvents lblMajorMinor As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblWebLink As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSupport As System.Windows.Forms.Label
    Friend WithEvents frmAboutAxOneWay As AxOneWayX.AxOneWay
    Friend WithEvents lblSBEMVersionIncorporated As System.Windows.Forms.Label
   
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim visThis As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAbout))
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblWebLink = New System.Windows.Forms.LinkLabel
        Me.btnNewLicense = New System.Windows.Forms.Button
        Me.lblAcknowledgements = New System.Windows.Forms.Label
        Me.btnAcknowledgements = New System.Windows.Forms.Button
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblRelease = New System.Windows.Forms.Label
        Me.lblMajorMinor = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblSupport = New System.Windows.Forms.Label
        Me.frmAboutAxOneWay = New AxOneWayX.AxOneWay
        Me.lblSBEMVersionIncorporated = New System.Windows.Forms.Label
        CType(Me.frmAboutAxOneWay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(24, 440)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(128, 32)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        '
        'lblWebLink
        '
        Me.lblWebLink.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebLink.LinkColor = System.Drawing.Color.Green
        Me.lblWebLink.Location = New System.Drawing.Point(16, 264)
        Me.lblWebLink.Name = "lblWebLink"
        Me.lblWebLink.Size = New System.Drawing.Size(176, 16)
        Me.lblWebLink.TabIndex = 3
        Me.lblWebLink.TabStop = True
        Me.lblWebLink.Text = "www.vendor.example"
        Me.lblWebLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnNewLicense
        '
        Me.btnNewLicense.BackColor = System.Drawing.SystemColors.Control
        Me.btnNewLicense.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNewLicense.Location = New System.Drawing.Point(176, 440)
        Me.btnNewLicense.Name = "btnNewLicense"
        Me.btnNewLicense.Size = New System.Drawing.Size(144, 32)
        Me.btnNewLicense.TabIndex = 1
        Me.btnNewLicense.Text = "&Enter License Key"
        '
        'lblAcknowledgements
        '
        Me.lblAcknowledgements.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcknowledgements.Location = New System.Drawing.Point(0, 304)
        Me.lblAcknowledgements.Name = "lblAcknowledgements"
        Me.lblAcknowledgements.Size = New System.Drawing.Size(504, 80)
        Me.lblAcknowledgements.TabIndex = 4
        Me.lblAcknowledgements.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnAcknowledgements
        '
        Me.btnAcknowledgements.BackColor = System.Drawing.SystemColors.Control
        Me.btnAcknowledgements.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAcknowledgements.Location = New System.Drawing.Point(344, 440)
        Me.btnAcknowledgements.Name = "btnAcknowledgements"
        Me.btnAcknowledgements.Size = New System.Drawing.Size(136, 32)
        Me.btnAcknowledgements.TabIndex = 2
        Me.btnAcknowledgements.Text = "&Acknowledgements"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(visThis.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(500, 300)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 65
        Me.PictureBox3.TabStop = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 280)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 16)
        Me.Label4.TabIndex = 74
        Me.Label4.Text = "Copyright Vendor Ltd"
        '
        'lblRelease
        '
        Me.lblRelease.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelease.Location = New System.Drawing.Point(16, 224)
        Me.lblRelease.Name = "lblRelease"
        Me.lblRelease.Size = New System.Drawing.Size(176, 16)
        Me.lblRelease.TabIndex = 72
        Me.lblRelease.Text = "Build 1.4.0.001"
        '
        'lblMajorMinor
        '
        Me.lblMajorMinor.Font = New System.Drawing.Font("Verdana", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMajorMinor.Location = New System.Drawing.Point(16, 192)
        Me.lblMajorMinor.Name = "lblMajorMinor"
        Me.lblMajorMinor.Size = New System.Drawing.Size(152, 24)
        Me.lblMajorMinor.TabIndex = 71
        Me.lblMajorMinor.Text = "Version 0.2"
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(0, 408)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(504, 24)
        Me.lblVersion.TabIndex = 75
        Me.lblVersion.Text = "FULLY LICENSED VERSION (210days remaining)"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSupport
        '
        Me.lblSupport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSupport.Location = New System.Drawing.Point(0, 392)
        Me.lblSupport.Name = "lblSupport"
        Me.lblSupport.Size = New System.Drawing.Size(504, 24)
        Me.lblSupport.TabIndex = 76
        Me.lblSupport.Text = "Please email any comments/feedback to carbonchecker@vendor.example"
        Me.lblSupport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmAboutAxOneWay
        '
        Me.frmAboutAxOneWay.Location = New System.Drawing.Point(216, 304)
        Me.frmAboutAxOneWay.Name = "frmAboutAxOneWay"
        Me.frmAboutAxOneWay.OcxState = CType(visThis.GetObject("frmAboutAxOneWay.OcxState"), System.Windows.Forms.AxHost.State)
        Me.frmAboutAxOneWay.Size = New System.Drawing.Size(72, 56)
        Me.frmAboutAxOneWay.TabIndex = 77
        Me.frmAboutAxOneWay.Visible = False
        '
        'lblSBEMVersionIncorporated
        '
        Me.lblSBEMVersionIncorporated.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblSBEMVersionIncorporated.Location = New System.Drawing.Point(160, 200)
        Me.lblSBEMVersionIncorporated.Name = "lblSBEMVersionIncorporated"
        Me.lblSBEMVersionIncorporated.Size = New System.Drawing.Size(336, 16)
        Me.lblSBEMVersionIncorporated.TabIndex = 78
        Me.lblSBEMVersionIncorporated.Text = "incorporating SBEM 0.0x"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(498, 488)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSBEMVersionIncorporated)
        Me.Controls.Add(Me.frmAboutAxOneWay)
        Me.Controls.Add(Me.lblSupport)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblRelease)
        Me.Controls.Add(Me.lblMajorMinor)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.btnAcknowledgements)
        Me.Controls.Add(Me.lblAcknowledgements)
        Me.Controls.Add(Me.btnNewLicense)
        Me.Controls.Add(Me.lblWebLink)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.PictureBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(visThis.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        CType(Me.frmAboutAxOneWay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
