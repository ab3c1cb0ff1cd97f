Partial Class frmRoofOptions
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents nudStartpoint As ctlNumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblApexHeight As System.Windows.Forms.Label
    Friend WithEvents nudApexHeight As ctlNumericUpDown
    Friend WithEvents optHorizontal As System.Windows.Forms.RadioButton
    Friend WithEvents optVerticalApex As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudApexDistanceFromWall As ctlNumericUpDown
    Friend WithEvents lblApexDistanceFromWall As System.Windows.Forms.Label
    Friend WithEvents chkUnheatedSpace As System.Windows.Forms.CheckBox
    Friend WithEvents lblWidthMetres As System.Windows.Forms.Label
    Friend WithEvents nudWidth As ctlNumericUpDown
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblHeightMetres As System.Windows.Forms.Label
    Friend WithEvents nudHeight As ctlNumericUpDown
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents lblZoneName As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtZoneName As PriraRia.gGlobalValidatedTextBoxCntrl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRoofOptions))
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblApexHeight = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.nudApexHeight = New ctlNumericUpDown
        Me.nudStartpoint = New ctlNumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.optHorizontal = New System.Windows.Forms.RadioButton
        Me.optVerticalApex = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.nudApexDistanceFromWall = New ctlNumericUpDown
        Me.lblApexDistanceFromWall = New System.Windows.Forms.Label
        Me.chkUnheatedSpace = New System.Windows.Forms.CheckBox
        Me.lblWidthMetres = New System.Windows.Forms.Label
        Me.nudWidth = New ctlNumericUpDown
        Me.lblWidth = New System.Windows.Forms.Label
        Me.lblHeightMetres = New System.Windows.Forms.Label
        Me.nudHeight = New ctlNumericUpDown
        Me.lblHeight = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.lblZoneName = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.txtZoneName = New PriraRia.gGlobalValidatedTextBoxCntrl
        CType(Me.nudApexHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStartpoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudApexDistanceFromWall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.cmdOK.Location = New System.Drawing.Point(128, 360)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 24)
        Me.cmdOK.TabIndex = 20
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'lblApexHeight
        '
        Me.lblApexHeight.Location = New System.Drawing.Point(41, 162)
        Me.lblApexHeight.Name = "lblApexHeight"
        Me.lblApexHeight.Size = New System.Drawing.Size(72, 16)
        Me.lblApexHeight.TabIndex = 7
        Me.lblApexHeight.Text = "Apex Height"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(41, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Start Plane"
        '
        'nudApexHeight
        '
        Me.nudApexHeight.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudApexHeight.DecimalPlaces = 4
        Me.nudApexHeight.IncludeValueName = True
        Me.nudApexHeight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudApexHeight.Location = New System.Drawing.Point(256, 160)
        Me.nudApexHeight.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudApexHeight.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudApexHeight.Name = "nudApexHeight"
        Me.nudApexHeight.Size = New System.Drawing.Size(72, 20)
        Me.nudApexHeight.TabIndex = 8
        Me.nudApexHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudApexHeight.UseBlankForOptional = False
        Me.nudApexHeight.ValidationIconPadding = 100
        Me.nudApexHeight.ValidationIcons = True
        Me.nudApexHeight.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudApexHeight.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudApexHeight.ValueNameLabel = Me.lblApexHeight
        Me.nudApexHeight.ValueNameRadioButton = Nothing
        Me.nudApexHeight.ValueNameString = ""
        '
        'nudStartpoint
        '
        Me.nudStartpoint.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudStartpoint.DecimalPlaces = 4
        Me.nudStartpoint.IncludeValueName = True
        Me.nudStartpoint.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudStartpoint.Location = New System.Drawing.Point(256, 120)
        Me.nudStartpoint.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudStartpoint.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.nudStartpoint.Name = "nudStartpoint"
        Me.nudStartpoint.Size = New System.Drawing.Size(72, 20)
        Me.nudStartpoint.TabIndex = 5
        Me.nudStartpoint.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudStartpoint.UseBlankForOptional = False
        Me.nudStartpoint.ValidationIconPadding = 100
        Me.nudStartpoint.ValidationIcons = True
        Me.nudStartpoint.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudStartpoint.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudStartpoint.ValueNameLabel = Me.Label1
        Me.nudStartpoint.ValueNameRadioButton = Nothing
        Me.nudStartpoint.ValueNameString = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(328, 162)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Metres"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(328, 122)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Metres (from origin)"
        '
        'optHorizontal
        '
        Me.optHorizontal.Checked = True
        Me.optHorizontal.Location = New System.Drawing.Point(96, 72)
        Me.optHorizontal.Name = "optHorizontal"
        Me.optHorizontal.Size = New System.Drawing.Size(104, 24)
        Me.optHorizontal.TabIndex = 2
        Me.optHorizontal.TabStop = True
        Me.optHorizontal.Text = "Horizontal Apex"
        '
        'optVerticalApex
        '
        Me.optVerticalApex.Location = New System.Drawing.Point(248, 72)
        Me.optVerticalApex.Name = "optVerticalApex"
        Me.optVerticalApex.Size = New System.Drawing.Size(104, 24)
        Me.optVerticalApex.TabIndex = 3
        Me.optVerticalApex.Text = "Vertical Apex"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(328, 200)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Metres"
        '
        'nudApexDistanceFromWall
        '
        Me.nudApexDistanceFromWall.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudApexDistanceFromWall.DecimalPlaces = 4
        Me.nudApexDistanceFromWall.IncludeValueName = True
        Me.nudApexDistanceFromWall.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudApexDistanceFromWall.Location = New System.Drawing.Point(256, 200)
        Me.nudApexDistanceFromWall.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudApexDistanceFromWall.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.nudApexDistanceFromWall.Name = "nudApexDistanceFromWall"
        Me.nudApexDistanceFromWall.Size = New System.Drawing.Size(72, 20)
        Me.nudApexDistanceFromWall.TabIndex = 11
        Me.nudApexDistanceFromWall.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudApexDistanceFromWall.UseBlankForOptional = False
        Me.nudApexDistanceFromWall.ValidationIconPadding = 100
        Me.nudApexDistanceFromWall.ValidationIcons = True
        Me.nudApexDistanceFromWall.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudApexDistanceFromWall.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudApexDistanceFromWall.ValueNameLabel = Me.lblApexDistanceFromWall
        Me.nudApexDistanceFromWall.ValueNameRadioButton = Nothing
        Me.nudApexDistanceFromWall.ValueNameString = ""
        '
        'lblApexDistanceFromWall
        '
        Me.lblApexDistanceFromWall.Location = New System.Drawing.Point(41, 200)
        Me.lblApexDistanceFromWall.Name = "lblApexDistanceFromWall"
        Me.lblApexDistanceFromWall.Size = New System.Drawing.Size(155, 16)
        Me.lblApexDistanceFromWall.TabIndex = 10
        Me.lblApexDistanceFromWall.Text = "Apex Distance From Wall"
        '
        'chkUnheatedSpace
        '
        Me.chkUnheatedSpace.Checked = True
        Me.chkUnheatedSpace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUnheatedSpace.Location = New System.Drawing.Point(41, 320)
        Me.chkUnheatedSpace.Name = "chkUnheatedSpace"
        Me.chkUnheatedSpace.Size = New System.Drawing.Size(144, 24)
        Me.chkUnheatedSpace.TabIndex = 19
        Me.chkUnheatedSpace.Text = "Unheated Space"
        '
        'lblWidthMetres
        '
        Me.lblWidthMetres.Location = New System.Drawing.Point(328, 242)
        Me.lblWidthMetres.Name = "lblWidthMetres"
        Me.lblWidthMetres.Size = New System.Drawing.Size(40, 16)
        Me.lblWidthMetres.TabIndex = 15
        Me.lblWidthMetres.Text = "Metres"
        '
        'nudWidth
        '
        Me.nudWidth.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudWidth.DecimalPlaces = 4
        Me.nudWidth.IncludeValueName = True
        Me.nudWidth.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudWidth.Location = New System.Drawing.Point(256, 240)
        Me.nudWidth.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.Size = New System.Drawing.Size(72, 20)
        Me.nudWidth.TabIndex = 14
        Me.nudWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudWidth.UseBlankForOptional = False
        Me.nudWidth.ValidationIconPadding = 100
        Me.nudWidth.ValidationIcons = True
        Me.nudWidth.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudWidth.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudWidth.ValueNameLabel = Me.lblWidth
        Me.nudWidth.ValueNameRadioButton = Nothing
        Me.nudWidth.ValueNameString = ""
        '
        'lblWidth
        '
        Me.lblWidth.Location = New System.Drawing.Point(41, 242)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(80, 16)
        Me.lblWidth.TabIndex = 13
        Me.lblWidth.Text = "Zone Width"
        '
        'lblHeightMetres
        '
        Me.lblHeightMetres.Location = New System.Drawing.Point(328, 282)
        Me.lblHeightMetres.Name = "lblHeightMetres"
        Me.lblHeightMetres.Size = New System.Drawing.Size(40, 16)
        Me.lblHeightMetres.TabIndex = 18
        Me.lblHeightMetres.Text = "Metres"
        '
        'nudHeight
        '
        Me.nudHeight.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudHeight.DecimalPlaces = 4
        Me.nudHeight.IncludeValueName = True
        Me.nudHeight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudHeight.Location = New System.Drawing.Point(256, 280)
        Me.nudHeight.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudHeight.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(72, 20)
        Me.nudHeight.TabIndex = 17
        Me.nudHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeight.UseBlankForOptional = False
        Me.nudHeight.ValidationIconPadding = 100
        Me.nudHeight.ValidationIcons = True
        Me.nudHeight.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHeight.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudHeight.ValueNameLabel = Me.lblHeight
        Me.nudHeight.ValueNameRadioButton = Nothing
        Me.nudHeight.ValueNameString = ""
        '
        'lblHeight
        '
        Me.lblHeight.Location = New System.Drawing.Point(41, 282)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(88, 16)
        Me.lblHeight.TabIndex = 16
        Me.lblHeight.Text = "Zone Height"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'lblZoneName
        '
        Me.lblZoneName.AutoSize = True
        Me.lblZoneName.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblZoneName.Location = New System.Drawing.Point(40, 32)
        Me.lblZoneName.Name = "lblZoneName"
        Me.lblZoneName.Size = New System.Drawing.Size(63, 13)
        Me.lblZoneName.TabIndex = 0
        Me.lblZoneName.Text = "Zone Name"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.cmdCancel.Location = New System.Drawing.Point(264, 360)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 21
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
        Me.txtZoneName.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtZoneName.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtZoneName.Location = New System.Drawing.Point(112, 30)
        Me.txtZoneName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtZoneName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtZoneName.Name = "txtZoneName"
        Me.txtZoneName.Size = New System.Drawing.Size(304, 20)
        Me.txtZoneName.TabIndex = 1
        Me.txtZoneName.UseBlankForOptional = False
        Me.txtZoneName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtZoneName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtZoneName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtZoneName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtZoneName.ValidationIconPadding = 6
        Me.txtZoneName.ValidationIcons = True
        Me.txtZoneName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtZoneName.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtZoneName.ValueNameLabel = Me.lblZoneName
        Me.txtZoneName.ValueNameRadioButton = Nothing
        Me.txtZoneName.ValueNameString = ""
        '
        'frmRoofOptions
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(458, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtZoneName)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.chkUnheatedSpace)
        Me.Controls.Add(Me.optHorizontal)
        Me.Controls.Add(Me.lblZoneName)
        Me.Controls.Add(Me.lblWidthMetres)
        Me.Controls.Add(Me.nudWidth)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.lblHeightMetres)
        Me.Controls.Add(Me.nudHeight)
        Me.Controls.Add(Me.lblHeight)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nudApexDistanceFromWall)
        Me.Controls.Add(Me.lblApexDistanceFromWall)
        Me.Controls.Add(Me.optVerticalApex)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudStartpoint)
        Me.Controls.Add(Me.nudApexHeight)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblApexHeight)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "zones_roof.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRoofOptions"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Set Roof Settings"
        CType(Me.nudApexHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStartpoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudApexDistanceFromWall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
