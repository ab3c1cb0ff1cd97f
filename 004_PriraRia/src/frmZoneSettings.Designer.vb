<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZoneSettings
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

    Friend WithEvents lblDepth As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents nudDepth As ctlNumericUpDown
    Friend WithEvents nudStartpoint As ctlNumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkUnheatedZone As System.Windows.Forms.CheckBox
    Friend WithEvents nudHeight As ctlNumericUpDown
    Friend WithEvents nudWidth As ctlNumericUpDown
    Friend WithEvents lblHeightMetres As System.Windows.Forms.Label
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents lblWidthMetres As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents lblZoneName As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtZoneName As PriraRia.gGlobalValidatedTextBoxCntrl
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZoneSettings))
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblDepth = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.nudDepth = New PriraRia.ctlNumericUpDown
        Me.nudStartpoint = New PriraRia.ctlNumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkUnheatedZone = New System.Windows.Forms.CheckBox
        Me.lblHeightMetres = New System.Windows.Forms.Label
        Me.nudHeight = New PriraRia.ctlNumericUpDown
        Me.lblHeight = New System.Windows.Forms.Label
        Me.lblWidthMetres = New System.Windows.Forms.Label
        Me.nudWidth = New PriraRia.ctlNumericUpDown
        Me.lblWidth = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.lblZoneName = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.txtZoneName = New PriraRia.gGlobalValidatedTextBoxCntrl
        CType(Me.nudDepth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStartpoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdOK.Location = New System.Drawing.Point(120, 248)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 24)
        Me.cmdOK.TabIndex = 15
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'lblDepth
        '
        Me.lblDepth.Location = New System.Drawing.Point(16, 106)
        Me.lblDepth.Name = "lblDepth"
        Me.lblDepth.Size = New System.Drawing.Size(200, 16)
        Me.lblDepth.TabIndex = 5
        Me.lblDepth.Text = "Depth"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Start Plane"
        '
        'nudDepth
        '
        Me.nudDepth.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudDepth.DecimalPlaces = 4
        Me.nudDepth.IncludeValueName = True
        Me.nudDepth.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudDepth.Location = New System.Drawing.Point(232, 104)
        Me.nudDepth.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudDepth.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudDepth.Name = "nudDepth"
        Me.nudDepth.Size = New System.Drawing.Size(72, 20)
        Me.nudDepth.TabIndex = 6
        Me.nudDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDepth.UseBlankForOptional = False
        Me.nudDepth.ValidationIconPadding = 110
        Me.nudDepth.ValidationIcons = True
        Me.nudDepth.Value = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudDepth.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudDepth.ValueNameLabel = Me.lblDepth
        Me.nudDepth.ValueNameRadioButton = Nothing
        Me.nudDepth.ValueNameString = ""
        '
        'nudStartpoint
        '
        Me.nudStartpoint.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudStartpoint.DecimalPlaces = 4
        Me.nudStartpoint.IncludeValueName = True
        Me.nudStartpoint.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudStartpoint.Location = New System.Drawing.Point(232, 72)
        Me.nudStartpoint.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudStartpoint.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.nudStartpoint.Name = "nudStartpoint"
        Me.nudStartpoint.Size = New System.Drawing.Size(72, 20)
        Me.nudStartpoint.TabIndex = 3
        Me.nudStartpoint.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudStartpoint.UseBlankForOptional = False
        Me.nudStartpoint.ValidationIconPadding = 110
        Me.nudStartpoint.ValidationIcons = True
        Me.nudStartpoint.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudStartpoint.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudStartpoint.ValueNameLabel = Me.Label1
        Me.nudStartpoint.ValueNameRadioButton = Nothing
        Me.nudStartpoint.ValueNameString = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(312, 106)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Metres"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(312, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Metres (from origin)"
        '
        'chkUnheatedZone
        '
        Me.chkUnheatedZone.Location = New System.Drawing.Point(16, 208)
        Me.chkUnheatedZone.Name = "chkUnheatedZone"
        Me.chkUnheatedZone.Size = New System.Drawing.Size(120, 24)
        Me.chkUnheatedZone.TabIndex = 14
        Me.chkUnheatedZone.Text = "Unheated Space"
        '
        'lblHeightMetres
        '
        Me.lblHeightMetres.AutoSize = True
        Me.lblHeightMetres.Location = New System.Drawing.Point(312, 168)
        Me.lblHeightMetres.Name = "lblHeightMetres"
        Me.lblHeightMetres.Size = New System.Drawing.Size(39, 13)
        Me.lblHeightMetres.TabIndex = 13
        Me.lblHeightMetres.Text = "Metres"
        '
        'nudHeight
        '
        Me.nudHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudHeight.DecimalPlaces = 4
        Me.nudHeight.IncludeValueName = True
        Me.nudHeight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudHeight.Location = New System.Drawing.Point(232, 168)
        Me.nudHeight.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudHeight.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(72, 20)
        Me.nudHeight.TabIndex = 12
        Me.nudHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeight.UseBlankForOptional = False
        Me.nudHeight.ValidationIconPadding = 110
        Me.nudHeight.ValidationIcons = True
        Me.nudHeight.Value = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudHeight.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudHeight.ValueNameLabel = Me.lblHeight
        Me.nudHeight.ValueNameRadioButton = Nothing
        Me.nudHeight.ValueNameString = ""
        '
        'lblHeight
        '
        Me.lblHeight.Location = New System.Drawing.Point(16, 168)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(200, 16)
        Me.lblHeight.TabIndex = 11
        Me.lblHeight.Text = "Polygon Height"
        '
        'lblWidthMetres
        '
        Me.lblWidthMetres.AutoSize = True
        Me.lblWidthMetres.Location = New System.Drawing.Point(312, 136)
        Me.lblWidthMetres.Name = "lblWidthMetres"
        Me.lblWidthMetres.Size = New System.Drawing.Size(39, 13)
        Me.lblWidthMetres.TabIndex = 10
        Me.lblWidthMetres.Text = "Metres"
        '
        'nudWidth
        '
        Me.nudWidth.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudWidth.DecimalPlaces = 4
        Me.nudWidth.IncludeValueName = True
        Me.nudWidth.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudWidth.Location = New System.Drawing.Point(232, 136)
        Me.nudWidth.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.Size = New System.Drawing.Size(72, 20)
        Me.nudWidth.TabIndex = 9
        Me.nudWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudWidth.UseBlankForOptional = False
        Me.nudWidth.ValidationIconPadding = 110
        Me.nudWidth.ValidationIcons = True
        Me.nudWidth.Value = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudWidth.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudWidth.ValueNameLabel = Me.lblWidth
        Me.nudWidth.ValueNameRadioButton = Nothing
        Me.nudWidth.ValueNameString = ""
        '
        'lblWidth
        '
        Me.lblWidth.Location = New System.Drawing.Point(16, 136)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(200, 16)
        Me.lblWidth.TabIndex = 8
        Me.lblWidth.Text = "Polygon Width"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'lblZoneName
        '
        Me.lblZoneName.AutoSize = True
        Me.lblZoneName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblZoneName.Location = New System.Drawing.Point(16, 26)
        Me.lblZoneName.Name = "lblZoneName"
        Me.lblZoneName.Size = New System.Drawing.Size(63, 13)
        Me.lblZoneName.TabIndex = 0
        Me.lblZoneName.Text = "Zone Name"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdCancel.Location = New System.Drawing.Point(256, 248)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 16
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'txtZoneName
        '
        Me.txtZoneName.AllowCharAt = False
        Me.txtZoneName.AutoCorrectEnabled = False
        Me.txtZoneName.CheckMinMax = False
        Me.txtZoneName.ConvertLettersToUpperCase = False
        Me.txtZoneName.DecimalPlaces = 0
        Me.txtZoneName.IncludeValueName = True
        Me.txtZoneName.InputCharSet = ""
        Me.txtZoneName.InputCharSetExclude = """@"
        Me.txtZoneName.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtZoneName.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtZoneName.Location = New System.Drawing.Point(104, 24)
        Me.txtZoneName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtZoneName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtZoneName.Name = "txtZoneName"
        Me.txtZoneName.Size = New System.Drawing.Size(352, 20)
        Me.txtZoneName.TabIndex = 1
        Me.txtZoneName.UseBlankForOptional = False
        Me.txtZoneName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtZoneName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtZoneName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtZoneName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtZoneName.ValidationIconPadding = 6
        Me.txtZoneName.ValidationIcons = True
        Me.txtZoneName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtZoneName.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtZoneName.ValueNameLabel = Me.lblZoneName
        Me.txtZoneName.ValueNameRadioButton = Nothing
        Me.txtZoneName.ValueNameString = ""
        '
        'frmZoneSettings
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(490, 288)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtZoneName)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblZoneName)
        Me.Controls.Add(Me.lblWidthMetres)
        Me.Controls.Add(Me.nudWidth)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.lblHeightMetres)
        Me.Controls.Add(Me.nudHeight)
        Me.Controls.Add(Me.lblHeight)
        Me.Controls.Add(Me.chkUnheatedZone)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudStartpoint)
        Me.Controls.Add(Me.nudDepth)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDepth)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "zones.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmZoneSettings"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zone Settings"
        CType(Me.nudDepth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStartpoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
