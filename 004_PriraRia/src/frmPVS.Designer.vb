Partial Public Class frmPVS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As gGlobalValidatedTextBoxCntrl
    Friend WithEvents cboOrientation As System.Windows.Forms.ComboBox
    Friend WithEvents lblOrientation As System.Windows.Forms.Label
    Friend WithEvents lblArea As System.Windows.Forms.Label
    Friend WithEvents cboInclination As System.Windows.Forms.ComboBox
    Friend WithEvents lblInclination As System.Windows.Forms.Label
    Friend WithEvents nudArea As ctlNumericUpDown
    Friend WithEvents lblWattPeakType As System.Windows.Forms.Label
    Friend WithEvents cboWattPeakType As System.Windows.Forms.ComboBox
    Friend WithEvents nudMultiplier As ctlNumericUpDown
    Friend WithEvents lblMultiplier As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents grpPeakPower As System.Windows.Forms.GroupBox
    Friend WithEvents optPeakPowerKnownNo As System.Windows.Forms.RadioButton
    Friend WithEvents optPeakPowerKnownYes As System.Windows.Forms.RadioButton
    Friend WithEvents nudPeakPower As ctlNumericUpDown
    Friend WithEvents cboOvershading As System.Windows.Forms.ComboBox
    Friend WithEvents lblOvershading As System.Windows.Forms.Label
    Friend WithEvents cboVentilationStrategy As System.Windows.Forms.ComboBox
    Friend WithEvents lblVentilationStrategy As System.Windows.Forms.Label
    Friend WithEvents lblPeakPowerUnit As System.Windows.Forms.Label
    Friend WithEvents lblAreaUnit As System.Windows.Forms.Label
    Friend WithEvents lblInclinationUnit As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPVS))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cboOrientation = New System.Windows.Forms.ComboBox
        Me.lblOrientation = New System.Windows.Forms.Label
        Me.lblWattPeakType = New System.Windows.Forms.Label
        Me.cboWattPeakType = New System.Windows.Forms.ComboBox
        Me.lblArea = New System.Windows.Forms.Label
        Me.cboInclination = New System.Windows.Forms.ComboBox
        Me.lblInclination = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.lblMultiplier = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.grpPeakPower = New System.Windows.Forms.GroupBox
        Me.lblAreaUnit = New System.Windows.Forms.Label
        Me.lblPeakPowerUnit = New System.Windows.Forms.Label
        Me.nudPeakPower = New ctlNumericUpDown
        Me.optPeakPowerKnownYes = New System.Windows.Forms.RadioButton
        Me.optPeakPowerKnownNo = New System.Windows.Forms.RadioButton
        Me.nudArea = New ctlNumericUpDown
        Me.cboOvershading = New System.Windows.Forms.ComboBox
        Me.lblOvershading = New System.Windows.Forms.Label
        Me.cboVentilationStrategy = New System.Windows.Forms.ComboBox
        Me.lblVentilationStrategy = New System.Windows.Forms.Label
        Me.nudMultiplier = New ctlNumericUpDown
        Me.txtName = New gGlobalValidatedTextBoxCntrl
        Me.lblInclinationUnit = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPeakPower.SuspendLayout()
        CType(Me.nudPeakPower, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMultiplier, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(205, 337)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(381, 337)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'cboOrientation
        '
        Me.cboOrientation.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.cboOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrientation.Location = New System.Drawing.Point(137, 214)
        Me.cboOrientation.Name = "cboOrientation"
        Me.cboOrientation.Size = New System.Drawing.Size(306, 21)
        Me.cboOrientation.TabIndex = 6
        '
        'lblOrientation
        '
        Me.lblOrientation.AutoSize = True
        Me.lblOrientation.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblOrientation.Location = New System.Drawing.Point(13, 218)
        Me.lblOrientation.Name = "lblOrientation"
        Me.lblOrientation.Size = New System.Drawing.Size(58, 13)
        Me.lblOrientation.TabIndex = 5
        Me.lblOrientation.Text = "Orientation"
        '
        'lblWattPeakType
        '
        Me.lblWattPeakType.AutoSize = True
        Me.lblWattPeakType.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblWattPeakType.Location = New System.Drawing.Point(25, 44)
        Me.lblWattPeakType.Name = "lblWattPeakType"
        Me.lblWattPeakType.Size = New System.Drawing.Size(85, 13)
        Me.lblWattPeakType.TabIndex = 1
        Me.lblWattPeakType.Text = "Watt Peak Type"
        '
        'cboWattPeakType
        '
        Me.cboWattPeakType.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.cboWattPeakType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWattPeakType.Location = New System.Drawing.Point(124, 40)
        Me.cboWattPeakType.Name = "cboWattPeakType"
        Me.cboWattPeakType.Size = New System.Drawing.Size(296, 21)
        Me.cboWattPeakType.TabIndex = 2
        '
        'lblArea
        '
        Me.lblArea.AutoSize = True
        Me.lblArea.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblArea.Location = New System.Drawing.Point(25, 71)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(29, 13)
        Me.lblArea.TabIndex = 3
        Me.lblArea.Text = "Area"
        '
        'cboInclination
        '
        Me.cboInclination.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.cboInclination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInclination.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInclination.Location = New System.Drawing.Point(137, 241)
        Me.cboInclination.Name = "cboInclination"
        Me.cboInclination.Size = New System.Drawing.Size(112, 22)
        Me.cboInclination.TabIndex = 8
        '
        'lblInclination
        '
        Me.lblInclination.AutoSize = True
        Me.lblInclination.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblInclination.Location = New System.Drawing.Point(13, 246)
        Me.lblInclination.Name = "lblInclination"
        Me.lblInclination.Size = New System.Drawing.Size(55, 13)
        Me.lblInclination.TabIndex = 7
        Me.lblInclination.Text = "Inclination"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblName.Location = New System.Drawing.Point(13, 25)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        '
        'lblMultiplier
        '
        Me.lblMultiplier.AutoSize = True
        Me.lblMultiplier.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblMultiplier.Location = New System.Drawing.Point(13, 55)
        Me.lblMultiplier.Name = "lblMultiplier"
        Me.lblMultiplier.Size = New System.Drawing.Size(48, 13)
        Me.lblMultiplier.TabIndex = 2
        Me.lblMultiplier.Text = "Multiplier"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(461, 67)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(107, 102)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 59
        Me.PictureBox1.TabStop = False
        '
        'grpPeakPower
        '
        Me.grpPeakPower.Controls.Add(Me.lblAreaUnit)
        Me.grpPeakPower.Controls.Add(Me.lblPeakPowerUnit)
        Me.grpPeakPower.Controls.Add(Me.nudPeakPower)
        Me.grpPeakPower.Controls.Add(Me.optPeakPowerKnownYes)
        Me.grpPeakPower.Controls.Add(Me.optPeakPowerKnownNo)
        Me.grpPeakPower.Controls.Add(Me.cboWattPeakType)
        Me.grpPeakPower.Controls.Add(Me.lblWattPeakType)
        Me.grpPeakPower.Controls.Add(Me.nudArea)
        Me.grpPeakPower.Controls.Add(Me.lblArea)
        Me.grpPeakPower.Location = New System.Drawing.Point(13, 82)
        Me.grpPeakPower.Name = "grpPeakPower"
        Me.grpPeakPower.Size = New System.Drawing.Size(430, 121)
        Me.grpPeakPower.TabIndex = 4
        Me.grpPeakPower.TabStop = False
        Me.grpPeakPower.Text = "Do you know the Peak Power of the array?"
        '
        'lblAreaUnit
        '
        Me.lblAreaUnit.AutoSize = True
        Me.lblAreaUnit.Location = New System.Drawing.Point(241, 71)
        Me.lblAreaUnit.Name = "lblAreaUnit"
        Me.lblAreaUnit.Size = New System.Drawing.Size(18, 13)
        Me.lblAreaUnit.TabIndex = 8
        Me.lblAreaUnit.Text = "m²"
        '
        'lblPeakPowerUnit
        '
        Me.lblPeakPowerUnit.AutoSize = True
        Me.lblPeakPowerUnit.Location = New System.Drawing.Point(241, 97)
        Me.lblPeakPowerUnit.Name = "lblPeakPowerUnit"
        Me.lblPeakPowerUnit.Size = New System.Drawing.Size(30, 13)
        Me.lblPeakPowerUnit.TabIndex = 7
        Me.lblPeakPowerUnit.Text = "kWp"
        '
        'nudPeakPower
        '
        Me.nudPeakPower.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudPeakPower.DecimalPlaces = 2
        Me.nudPeakPower.IncludeValueName = True
        Me.nudPeakPower.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudPeakPower.Location = New System.Drawing.Point(124, 93)
        Me.nudPeakPower.Maximum = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.nudPeakPower.Name = "nudPeakPower"
        Me.nudPeakPower.Size = New System.Drawing.Size(112, 20)
        Me.nudPeakPower.TabIndex = 6
        Me.nudPeakPower.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudPeakPower.UseBlankForOptional = True
        Me.nudPeakPower.ValidationIconPadding = 35
        Me.nudPeakPower.ValidationIcons = True
        Me.nudPeakPower.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPeakPower.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.RadioButton
        Me.nudPeakPower.ValueNameLabel = Nothing
        Me.nudPeakPower.ValueNameRadioButton = Me.optPeakPowerKnownYes
        Me.nudPeakPower.ValueNameString = ""
        '
        'optPeakPowerKnownYes
        '
        Me.optPeakPowerKnownYes.AutoSize = True
        Me.optPeakPowerKnownYes.Location = New System.Drawing.Point(7, 95)
        Me.optPeakPowerKnownYes.Name = "optPeakPowerKnownYes"
        Me.optPeakPowerKnownYes.Size = New System.Drawing.Size(117, 17)
        Me.optPeakPowerKnownYes.TabIndex = 5
        Me.optPeakPowerKnownYes.TabStop = True
        Me.optPeakPowerKnownYes.Text = "Yes, Peak Power is"
        Me.optPeakPowerKnownYes.UseVisualStyleBackColor = True
        '
        'optPeakPowerKnownNo
        '
        Me.optPeakPowerKnownNo.AutoSize = True
        Me.optPeakPowerKnownNo.Location = New System.Drawing.Point(7, 20)
        Me.optPeakPowerKnownNo.Name = "optPeakPowerKnownNo"
        Me.optPeakPowerKnownNo.Size = New System.Drawing.Size(135, 17)
        Me.optPeakPowerKnownNo.TabIndex = 0
        Me.optPeakPowerKnownNo.TabStop = True
        Me.optPeakPowerKnownNo.Text = "No, use Type and Area"
        Me.optPeakPowerKnownNo.UseVisualStyleBackColor = True
        '
        'nudArea
        '
        Me.nudArea.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudArea.DecimalPlaces = 2
        Me.nudArea.IncludeValueName = True
        Me.nudArea.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudArea.Location = New System.Drawing.Point(124, 67)
        Me.nudArea.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudArea.Name = "nudArea"
        Me.nudArea.Size = New System.Drawing.Size(112, 20)
        Me.nudArea.TabIndex = 4
        Me.nudArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudArea.UseBlankForOptional = False
        Me.nudArea.ValidationIconPadding = 35
        Me.nudArea.ValidationIcons = True
        Me.nudArea.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudArea.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudArea.ValueNameLabel = Me.lblArea
        Me.nudArea.ValueNameRadioButton = Nothing
        Me.nudArea.ValueNameString = ""
        '
        'cboOvershading
        '
        Me.cboOvershading.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.cboOvershading.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOvershading.Location = New System.Drawing.Point(137, 269)
        Me.cboOvershading.Name = "cboOvershading"
        Me.cboOvershading.Size = New System.Drawing.Size(306, 21)
        Me.cboOvershading.TabIndex = 10
        '
        'lblOvershading
        '
        Me.lblOvershading.AutoSize = True
        Me.lblOvershading.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblOvershading.Location = New System.Drawing.Point(13, 273)
        Me.lblOvershading.Name = "lblOvershading"
        Me.lblOvershading.Size = New System.Drawing.Size(67, 13)
        Me.lblOvershading.TabIndex = 9
        Me.lblOvershading.Text = "Overshading"
        '
        'cboVentilationStrategy
        '
        Me.cboVentilationStrategy.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.cboVentilationStrategy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVentilationStrategy.Location = New System.Drawing.Point(137, 296)
        Me.cboVentilationStrategy.Name = "cboVentilationStrategy"
        Me.cboVentilationStrategy.Size = New System.Drawing.Size(306, 21)
        Me.cboVentilationStrategy.TabIndex = 12
        '
        'lblVentilationStrategy
        '
        Me.lblVentilationStrategy.AutoSize = True
        Me.lblVentilationStrategy.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblVentilationStrategy.Location = New System.Drawing.Point(13, 300)
        Me.lblVentilationStrategy.Name = "lblVentilationStrategy"
        Me.lblVentilationStrategy.Size = New System.Drawing.Size(96, 13)
        Me.lblVentilationStrategy.TabIndex = 11
        Me.lblVentilationStrategy.Text = "Ventilation strategy"
        '
        'nudMultiplier
        '
        Me.nudMultiplier.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudMultiplier.IncludeValueName = True
        Me.nudMultiplier.Location = New System.Drawing.Point(137, 51)
        Me.nudMultiplier.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudMultiplier.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMultiplier.Name = "nudMultiplier"
        Me.nudMultiplier.Size = New System.Drawing.Size(112, 20)
        Me.nudMultiplier.TabIndex = 3
        Me.nudMultiplier.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudMultiplier.UseBlankForOptional = False
        Me.nudMultiplier.ValidationIconPadding = 35
        Me.nudMultiplier.ValidationIcons = True
        Me.nudMultiplier.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMultiplier.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudMultiplier.ValueNameLabel = Me.lblMultiplier
        Me.nudMultiplier.ValueNameRadioButton = Nothing
        Me.nudMultiplier.ValueNameString = ""
        '
        'txtName
        '
        Me.txtName.AllowCharAt = False
        Me.txtName.AutoCorrectEnabled = False
        Me.txtName.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.txtName.CheckMinMax = False
        Me.txtName.ConvertLettersToUpperCase = False
        Me.txtName.DecimalPlaces = 0
        Me.txtName.IncludeValueName = True
        Me.txtName.InputCharSet = ""
        Me.txtName.InputCharSetExclude = """@"
        Me.txtName.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtName.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtName.Location = New System.Drawing.Point(137, 21)
        Me.txtName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(431, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.UseBlankForOptional = False
        Me.txtName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtName.ValidationIconPadding = 6
        Me.txtName.ValidationIcons = True
        Me.txtName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtName.ValueNameLabel = Me.lblName
        Me.txtName.ValueNameRadioButton = Nothing
        Me.txtName.ValueNameString = ""
        '
        'lblInclinationUnit
        '
        Me.lblInclinationUnit.AutoSize = True
        Me.lblInclinationUnit.Location = New System.Drawing.Point(255, 246)
        Me.lblInclinationUnit.Name = "lblInclinationUnit"
        Me.lblInclinationUnit.Size = New System.Drawing.Size(11, 13)
        Me.lblInclinationUnit.TabIndex = 9
        Me.lblInclinationUnit.Text = "°"
        '
        'frmPVS
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(589, 378)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblInclinationUnit)
        Me.Controls.Add(Me.cboVentilationStrategy)
        Me.Controls.Add(Me.lblVentilationStrategy)
        Me.Controls.Add(Me.cboOvershading)
        Me.Controls.Add(Me.lblOvershading)
        Me.Controls.Add(Me.grpPeakPower)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.nudMultiplier)
        Me.Controls.Add(Me.lblMultiplier)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.cboInclination)
        Me.Controls.Add(Me.lblInclination)
        Me.Controls.Add(Me.cboOrientation)
        Me.Controls.Add(Me.lblOrientation)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "RES_photovoltaics.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPVS"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Photovoltaic System"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeakPower.ResumeLayout(False)
        Me.grpPeakPower.PerformLayout()
        CType(Me.nudPeakPower, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMultiplier, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
