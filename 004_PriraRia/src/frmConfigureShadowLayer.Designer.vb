<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigureShadowLayer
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
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkUseShadowLayer As System.Windows.Forms.CheckBox
    Friend WithEvents lblShadowLayer As System.Windows.Forms.Label
    Friend WithEvents cboShadowLayer As System.Windows.Forms.ComboBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigureShadowLayer))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkUseShadowLayer = New System.Windows.Forms.CheckBox
        Me.lblShadowLayer = New System.Windows.Forms.Label
        Me.cboShadowLayer = New System.Windows.Forms.ComboBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(130, 152)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(289, 152)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkUseShadowLayer
        '
        Me.chkUseShadowLayer.Location = New System.Drawing.Point(152, 16)
        Me.chkUseShadowLayer.Name = "chkUseShadowLayer"
        Me.chkUseShadowLayer.Size = New System.Drawing.Size(344, 24)
        Me.chkUseShadowLayer.TabIndex = 0
        Me.chkUseShadowLayer.Text = "Use Shadow Layer"
        '
        'lblShadowLayer
        '
        Me.lblShadowLayer.Location = New System.Drawing.Point(112, 77)
        Me.lblShadowLayer.Name = "lblShadowLayer"
        Me.lblShadowLayer.Size = New System.Drawing.Size(112, 16)
        Me.lblShadowLayer.TabIndex = 1
        Me.lblShadowLayer.Text = "Select Shadow Layer"
        '
        'cboShadowLayer
        '
        Me.cboShadowLayer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboShadowLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShadowLayer.Enabled = False
        Me.cboShadowLayer.Location = New System.Drawing.Point(237, 72)
        Me.cboShadowLayer.Name = "cboShadowLayer"
        Me.cboShadowLayer.Size = New System.Drawing.Size(152, 21)
        Me.cboShadowLayer.TabIndex = 2
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'frmConfigureShadowLayer
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(514, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboShadowLayer)
        Me.Controls.Add(Me.lblShadowLayer)
        Me.Controls.Add(Me.chkUseShadowLayer)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "Shadow%20Layers.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfigureShadowLayer"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configure Shadow Layer"
        Me.ResumeLayout(False)

    End Sub

End Class
