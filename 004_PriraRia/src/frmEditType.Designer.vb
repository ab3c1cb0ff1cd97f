<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditType
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblInternalType As System.Windows.Forms.Label
    Friend WithEvents chkInternalUseDefault As System.Windows.Forms.CheckBox
    Friend WithEvents grpInternal As System.Windows.Forms.GroupBox
    Friend WithEvents cboInternalType As System.Windows.Forms.ComboBox
    Friend WithEvents grpExternal As System.Windows.Forms.GroupBox
    Friend WithEvents lblExternalType As System.Windows.Forms.Label
    Friend WithEvents cboExternalType As System.Windows.Forms.ComboBox
    Friend WithEvents chkExternalUseDefault As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblConstructionType As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents grpSettingsForParts As System.Windows.Forms.GroupBox


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditType))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblInternalType = New System.Windows.Forms.Label()
        Me.cboInternalType = New System.Windows.Forms.ComboBox()
        Me.chkInternalUseDefault = New System.Windows.Forms.CheckBox()
        Me.grpInternal = New System.Windows.Forms.GroupBox()
        Me.grpExternal = New System.Windows.Forms.GroupBox()
        Me.cboExternalType = New System.Windows.Forms.ComboBox()
        Me.chkExternalUseDefault = New System.Windows.Forms.CheckBox()
        Me.lblExternalType = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblConstructionType = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.grpSettingsForParts = New System.Windows.Forms.GroupBox()
        Me.grpInternal.SuspendLayout()
        Me.grpExternal.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(160, 312)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(336, 312)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblInternalType
        '
        Me.lblInternalType.Location = New System.Drawing.Point(18, 40)
        Me.lblInternalType.Name = "lblInternalType"
        Me.lblInternalType.Size = New System.Drawing.Size(115, 16)
        Me.lblInternalType.TabIndex = 46
        Me.lblInternalType.Text = "Type"
        '
        'cboInternalType
        '
        Me.cboInternalType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboInternalType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInternalType.Enabled = False
        Me.cboInternalType.Location = New System.Drawing.Point(139, 40)
        Me.cboInternalType.Name = "cboInternalType"
        Me.cboInternalType.Size = New System.Drawing.Size(369, 21)
        Me.cboInternalType.TabIndex = 0
        '
        'chkInternalUseDefault
        '
        Me.chkInternalUseDefault.Checked = True
        Me.chkInternalUseDefault.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInternalUseDefault.Location = New System.Drawing.Point(139, 19)
        Me.chkInternalUseDefault.Name = "chkInternalUseDefault"
        Me.chkInternalUseDefault.Size = New System.Drawing.Size(112, 15)
        Me.chkInternalUseDefault.TabIndex = 1
        Me.chkInternalUseDefault.Text = "Use Default"
        '
        'grpInternal
        '
        Me.grpInternal.Controls.Add(Me.cboInternalType)
        Me.grpInternal.Controls.Add(Me.chkInternalUseDefault)
        Me.grpInternal.Controls.Add(Me.lblInternalType)
        Me.grpInternal.Location = New System.Drawing.Point(8, 72)
        Me.grpInternal.Name = "grpInternal"
        Me.grpInternal.Size = New System.Drawing.Size(520, 72)
        Me.grpInternal.TabIndex = 1
        Me.grpInternal.TabStop = False
        Me.grpInternal.Text = "Internal"
        '
        'grpExternal
        '
        Me.grpExternal.Controls.Add(Me.cboExternalType)
        Me.grpExternal.Controls.Add(Me.chkExternalUseDefault)
        Me.grpExternal.Controls.Add(Me.lblExternalType)
        Me.grpExternal.Location = New System.Drawing.Point(8, 152)
        Me.grpExternal.Name = "grpExternal"
        Me.grpExternal.Size = New System.Drawing.Size(520, 72)
        Me.grpExternal.TabIndex = 0
        Me.grpExternal.TabStop = False
        Me.grpExternal.Text = "External"
        '
        'cboExternalType
        '
        Me.cboExternalType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboExternalType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExternalType.Enabled = False
        Me.cboExternalType.Location = New System.Drawing.Point(139, 40)
        Me.cboExternalType.Name = "cboExternalType"
        Me.cboExternalType.Size = New System.Drawing.Size(369, 21)
        Me.cboExternalType.TabIndex = 0
        '
        'chkExternalUseDefault
        '
        Me.chkExternalUseDefault.Checked = True
        Me.chkExternalUseDefault.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExternalUseDefault.Location = New System.Drawing.Point(139, 19)
        Me.chkExternalUseDefault.Name = "chkExternalUseDefault"
        Me.chkExternalUseDefault.Size = New System.Drawing.Size(112, 15)
        Me.chkExternalUseDefault.TabIndex = 1
        Me.chkExternalUseDefault.Text = "Use Default"
        '
        'lblExternalType
        '
        Me.lblExternalType.Location = New System.Drawing.Point(18, 40)
        Me.lblExternalType.Name = "lblExternalType"
        Me.lblExternalType.Size = New System.Drawing.Size(115, 16)
        Me.lblExternalType.TabIndex = 46
        Me.lblExternalType.Text = "Type"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblConstructionType)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(520, 56)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Construction"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(18, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 16)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Type"
        '
        'lblConstructionType
        '
        Me.lblConstructionType.Location = New System.Drawing.Point(139, 24)
        Me.lblConstructionType.Name = "lblConstructionType"
        Me.lblConstructionType.Size = New System.Drawing.Size(369, 16)
        Me.lblConstructionType.TabIndex = 46
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'grpSettingsForParts
        '
        Me.grpSettingsForParts.Location = New System.Drawing.Point(185, 232)
        Me.grpSettingsForParts.Name = "grpSettingsForParts"
        Me.grpSettingsForParts.Size = New System.Drawing.Size(232, 72)
        Me.grpSettingsForParts.TabIndex = 4
        Me.grpSettingsForParts.TabStop = False
        '
        'frmEditType
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(536, 344)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpSettingsForParts)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpExternal)
        Me.Controls.Add(Me.grpInternal)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "Surfaces_edit_construction.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditType"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Type"
        Me.grpInternal.ResumeLayout(False)
        Me.grpExternal.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
