Partial Class ctlHttpProxy

    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseProxy As System.Windows.Forms.CheckBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents txtAddress As gGlobalValidatedTextBoxCntrl
    Friend WithEvents txtPort As gGlobalValidatedTextBoxCntrl
    Friend WithEvents chkPasswordRequired As System.Windows.Forms.CheckBox
    Friend WithEvents txtPassword As gGlobalValidatedTextBoxCntrl
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtUserName As gGlobalValidatedTextBoxCntrl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpMain = New System.Windows.Forms.GroupBox
        Me.txtUserName = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.lblUserName = New System.Windows.Forms.Label
        Me.txtPassword = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.lblPassword = New System.Windows.Forms.Label
        Me.chkPasswordRequired = New System.Windows.Forms.CheckBox
        Me.txtPort = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.txtAddress = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblPort = New System.Windows.Forms.Label
        Me.chkUseProxy = New System.Windows.Forms.CheckBox
        Me.grpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpMain
        '
        Me.grpMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpMain.Controls.Add(Me.txtUserName)
        Me.grpMain.Controls.Add(Me.lblUserName)
        Me.grpMain.Controls.Add(Me.txtPassword)
        Me.grpMain.Controls.Add(Me.lblPassword)
        Me.grpMain.Controls.Add(Me.chkPasswordRequired)
        Me.grpMain.Controls.Add(Me.txtPort)
        Me.grpMain.Controls.Add(Me.txtAddress)
        Me.grpMain.Controls.Add(Me.lblPort)
        Me.grpMain.Controls.Add(Me.lblAddress)
        Me.grpMain.Controls.Add(Me.chkUseProxy)
        Me.grpMain.Location = New System.Drawing.Point(0, 0)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(518, 184)
        Me.grpMain.TabIndex = 0
        Me.grpMain.TabStop = False
        Me.grpMain.Text = "Proxy Server"
        '
        'txtUserName
        '
        Me.txtUserName.AutoCorrectEnabled = False
        Me.txtUserName.CheckMinMax = False
        Me.txtUserName.ConvertLettersToUpperCase = False
        Me.txtUserName.DecimalPlaces = 0
        Me.txtUserName.IncludeValueName = True
        Me.txtUserName.InputCharSet = ""
        Me.txtUserName.InputCharSetExclude = ""
        Me.txtUserName.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtUserName.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtUserName.Location = New System.Drawing.Point(88, 128)
        Me.txtUserName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUserName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(232, 20)
        Me.txtUserName.TabIndex = 7
        Me.txtUserName.Text = ""
        Me.txtUserName.UseBlankForOptional = True
        Me.txtUserName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtUserName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtUserName.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        Me.txtUserName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtUserName.ValidationIconPadding = 6
        Me.txtUserName.ValidationIcons = True
        Me.txtUserName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUserName.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtUserName.ValueNameLabel = Me.lblUserName
        Me.txtUserName.ValueNameRadioButton = Nothing
        Me.txtUserName.ValueNameString = ""
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(16, 128)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(59, 16)
        Me.lblUserName.TabIndex = 6
        Me.lblUserName.Text = "User name"
        '
        'txtPassword
        '
        Me.txtPassword.AutoCorrectEnabled = False
        Me.txtPassword.CheckMinMax = False
        Me.txtPassword.ConvertLettersToUpperCase = False
        Me.txtPassword.DecimalPlaces = 0
        Me.txtPassword.IncludeValueName = True
        Me.txtPassword.InputCharSet = ""
        Me.txtPassword.InputCharSetExclude = ""
        Me.txtPassword.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtPassword.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtPassword.Location = New System.Drawing.Point(88, 152)
        Me.txtPassword.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPassword.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(232, 20)
        Me.txtPassword.TabIndex = 9
        Me.txtPassword.Text = ""
        Me.txtPassword.UseBlankForOptional = True
        Me.txtPassword.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtPassword.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtPassword.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        Me.txtPassword.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtPassword.ValidationIconPadding = 6
        Me.txtPassword.ValidationIcons = True
        Me.txtPassword.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPassword.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtPassword.ValueNameLabel = Me.lblPassword
        Me.txtPassword.ValueNameRadioButton = Nothing
        Me.txtPassword.ValueNameString = ""
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(16, 152)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(54, 16)
        Me.lblPassword.TabIndex = 8
        Me.lblPassword.Text = "Password"
        '
        'chkPasswordRequired
        '
        Me.chkPasswordRequired.Location = New System.Drawing.Point(16, 104)
        Me.chkPasswordRequired.Name = "chkPasswordRequired"
        Me.chkPasswordRequired.Size = New System.Drawing.Size(304, 16)
        Me.chkPasswordRequired.TabIndex = 5
        Me.chkPasswordRequired.Text = "Tick if Proxy Server requires password"
        '
        'txtPort
        '
        Me.txtPort.AutoCorrectEnabled = False
        Me.txtPort.CheckMinMax = False
        Me.txtPort.ConvertLettersToUpperCase = False
        Me.txtPort.DecimalPlaces = 0
        Me.txtPort.IncludeValueName = True
        Me.txtPort.InputCharSet = ""
        Me.txtPort.InputCharSetExclude = ""
        Me.txtPort.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtPort.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtPort.Location = New System.Drawing.Point(80, 72)
        Me.txtPort.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPort.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(56, 20)
        Me.txtPort.TabIndex = 4
        Me.txtPort.Text = ""
        Me.txtPort.UseBlankForOptional = True
        Me.txtPort.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtPort.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtPort.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        Me.txtPort.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtPort.ValidationIconPadding = 6
        Me.txtPort.ValidationIcons = True
        Me.txtPort.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPort.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtPort.ValueNameLabel = Me.lblPort
        Me.txtPort.ValueNameRadioButton = Nothing
        Me.txtPort.ValueNameString = ""
        '
        'txtAddress
        '
        Me.txtAddress.AutoCorrectEnabled = False
        Me.txtAddress.CheckMinMax = False
        Me.txtAddress.ConvertLettersToUpperCase = False
        Me.txtAddress.DecimalPlaces = 0
        Me.txtAddress.IncludeValueName = True
        Me.txtAddress.InputCharSet = ""
        Me.txtAddress.InputCharSetExclude = ""
        Me.txtAddress.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtAddress.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtAddress.Location = New System.Drawing.Point(80, 48)
        Me.txtAddress.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtAddress.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(408, 20)
        Me.txtAddress.TabIndex = 2
        Me.txtAddress.Text = ""
        Me.txtAddress.UseBlankForOptional = True
        Me.txtAddress.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtAddress.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtAddress.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        Me.txtAddress.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtAddress.ValidationIconPadding = 6
        Me.txtAddress.ValidationIcons = True
        Me.txtAddress.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtAddress.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtAddress.ValueNameLabel = Me.lblAddress
        Me.txtAddress.ValueNameRadioButton = Nothing
        Me.txtAddress.ValueNameString = ""
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(16, 50)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(46, 16)
        Me.lblAddress.TabIndex = 1
        Me.lblAddress.Text = "Address"
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New System.Drawing.Point(16, 74)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(25, 16)
        Me.lblPort.TabIndex = 3
        Me.lblPort.Text = "Port"
        '
        'chkUseProxy
        '
        Me.chkUseProxy.Location = New System.Drawing.Point(16, 24)
        Me.chkUseProxy.Name = "chkUseProxy"
        Me.chkUseProxy.Size = New System.Drawing.Size(304, 16)
        Me.chkUseProxy.TabIndex = 0
        Me.chkUseProxy.Text = "Use a proxy server for your LAN"
        '
        'ctlHttpProxy
        '
        Me.Controls.Add(Me.grpMain)
        Me.Name = "ctlHttpProxy"
        Me.Size = New System.Drawing.Size(518, 184)
        Me.grpMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
