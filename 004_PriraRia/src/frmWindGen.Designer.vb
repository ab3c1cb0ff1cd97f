<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWindGen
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWindGen))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblTerrainType = New System.Windows.Forms.Label
        Me.cboTerrainType = New System.Windows.Forms.ComboBox
        Me.nudDiameter = New gGlobal.ctlNumericUpDown
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New gGlobal.gGlobalValidatedTextBoxCntrl
        Me.nudHubHeight = New gGlobal.ctlNumericUpDown
        Me.lblHubHeight = New System.Windows.Forms.Label
        Me.nudPower = New gGlobal.ctlNumericUpDown
        Me.lblPower = New System.Windows.Forms.Label
        Me.nudMultiplier = New gGlobal.ctlNumericUpDown
        Me.lblMultiplier = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.nudArea = New gGlobal.ctlNumericUpDown
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.grpSweptArea = New System.Windows.Forms.GroupBox
        Me.lblAreaResulting = New System.Windows.Forms.Label
        Me.lblResultArea = New System.Windows.Forms.Label
        Me.optArea = New System.Windows.Forms.RadioButton
        Me.optDiameter = New System.Windows.Forms.RadioButton
        CType(Me.nudDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHubHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPower, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMultiplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSweptArea.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(160, 336)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(336, 336)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblTerrainType
        '
        Me.lblTerrainType.AutoSize = True
        Me.lblTerrainType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTerrainType.Location = New System.Drawing.Point(69, 63)
        Me.lblTerrainType.Name = "lblTerrainType"
        Me.lblTerrainType.Size = New System.Drawing.Size(67, 13)
        Me.lblTerrainType.TabIndex = 46
        Me.lblTerrainType.Text = "Terrain Type"
        '
        'cboTerrainType
        '
        Me.cboTerrainType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboTerrainType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTerrainType.Location = New System.Drawing.Point(248, 61)
        Me.cboTerrainType.Name = "cboTerrainType"
        Me.cboTerrainType.Size = New System.Drawing.Size(296, 21)
        Me.cboTerrainType.TabIndex = 1
        '
        'nudDiameter
        '
        Me.nudDiameter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudDiameter.DecimalPlaces = 2
        Me.nudDiameter.IncludeValueName = True
        Me.nudDiameter.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudDiameter.Location = New System.Drawing.Point(192, 22)
        Me.nudDiameter.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudDiameter.Name = "nudDiameter"
        Me.nudDiameter.Size = New System.Drawing.Size(112, 20)
        Me.nudDiameter.TabIndex = 2
        Me.nudDiameter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDiameter.UseBlankForOptional = False
        Me.nudDiameter.ValidationIconPadding = 6
        Me.nudDiameter.ValidationIcons = True
        Me.nudDiameter.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDiameter.ValueNameFrom = gGlobal.ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudDiameter.ValueNameLabel = Nothing
        Me.nudDiameter.ValueNameRadioButton = Nothing
        Me.nudDiameter.ValueNameString = "Diameter (metres)"
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblName.Location = New System.Drawing.Point(69, 34)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(80, 16)
        Me.lblName.TabIndex = 56
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.AllowCharAt = False
        Me.txtName.AutoCorrectEnabled = False
        Me.txtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtName.CheckMinMax = False
        Me.txtName.ConvertLettersToUpperCase = False
        Me.txtName.DecimalPlaces = 0
        Me.txtName.IncludeValueName = True
        Me.txtName.InputCharSet = ""
        Me.txtName.InputCharSetExclude = """@"
        Me.txtName.InputType = gGlobal.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtName.InputTypeExclude = gGlobal.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtName.Location = New System.Drawing.Point(248, 32)
        Me.txtName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(296, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.UseBlankForOptional = False
        Me.txtName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtName.ValidationIconPadding = 6
        Me.txtName.ValidationIcons = True
        Me.txtName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.ValueNameFrom = gGlobal.gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtName.ValueNameLabel = Me.lblName
        Me.txtName.ValueNameRadioButton = Nothing
        Me.txtName.ValueNameString = ""
        '
        'nudHubHeight
        '
        Me.nudHubHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudHubHeight.DecimalPlaces = 2
        Me.nudHubHeight.IncludeValueName = True
        Me.nudHubHeight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudHubHeight.Location = New System.Drawing.Point(256, 216)
        Me.nudHubHeight.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudHubHeight.Name = "nudHubHeight"
        Me.nudHubHeight.Size = New System.Drawing.Size(112, 20)
        Me.nudHubHeight.TabIndex = 3
        Me.nudHubHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHubHeight.UseBlankForOptional = False
        Me.nudHubHeight.ValidationIconPadding = 6
        Me.nudHubHeight.ValidationIcons = True
        Me.nudHubHeight.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHubHeight.ValueNameFrom = gGlobal.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudHubHeight.ValueNameLabel = Me.lblHubHeight
        Me.nudHubHeight.ValueNameRadioButton = Nothing
        Me.nudHubHeight.ValueNameString = ""
        '
        'lblHubHeight
        '
        Me.lblHubHeight.AutoSize = True
        Me.lblHubHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblHubHeight.Location = New System.Drawing.Point(80, 218)
        Me.lblHubHeight.Name = "lblHubHeight"
        Me.lblHubHeight.Size = New System.Drawing.Size(101, 13)
        Me.lblHubHeight.TabIndex = 58
        Me.lblHubHeight.Text = "Hub Height (metres)"
        '
        'nudPower
        '
        Me.nudPower.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudPower.DecimalPlaces = 2
        Me.nudPower.IncludeValueName = True
        Me.nudPower.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudPower.Location = New System.Drawing.Point(256, 248)
        Me.nudPower.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudPower.Name = "nudPower"
        Me.nudPower.Size = New System.Drawing.Size(112, 20)
        Me.nudPower.TabIndex = 4
        Me.nudPower.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudPower.UseBlankForOptional = False
        Me.nudPower.ValidationIconPadding = 6
        Me.nudPower.ValidationIcons = True
        Me.nudPower.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPower.ValueNameFrom = gGlobal.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudPower.ValueNameLabel = Me.lblPower
        Me.nudPower.ValueNameRadioButton = Nothing
        Me.nudPower.ValueNameString = ""
        '
        'lblPower
        '
        Me.lblPower.AutoSize = True
        Me.lblPower.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblPower.Location = New System.Drawing.Point(80, 250)
        Me.lblPower.Name = "lblPower"
        Me.lblPower.Size = New System.Drawing.Size(63, 13)
        Me.lblPower.TabIndex = 60
        Me.lblPower.Text = "Power (kW)"
        '
        'nudMultiplier
        '
        Me.nudMultiplier.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudMultiplier.IncludeValueName = True
        Me.nudMultiplier.Location = New System.Drawing.Point(256, 280)
        Me.nudMultiplier.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudMultiplier.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMultiplier.Name = "nudMultiplier"
        Me.nudMultiplier.Size = New System.Drawing.Size(112, 20)
        Me.nudMultiplier.TabIndex = 5
        Me.nudMultiplier.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudMultiplier.UseBlankForOptional = False
        Me.nudMultiplier.ValidationIconPadding = 6
        Me.nudMultiplier.ValidationIcons = True
        Me.nudMultiplier.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMultiplier.ValueNameFrom = gGlobal.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudMultiplier.ValueNameLabel = Me.lblMultiplier
        Me.nudMultiplier.ValueNameRadioButton = Nothing
        Me.nudMultiplier.ValueNameString = ""
        '
        'lblMultiplier
        '
        Me.lblMultiplier.AutoSize = True
        Me.lblMultiplier.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblMultiplier.Location = New System.Drawing.Point(80, 282)
        Me.lblMultiplier.Name = "lblMultiplier"
        Me.lblMultiplier.Size = New System.Drawing.Size(48, 13)
        Me.lblMultiplier.TabIndex = 62
        Me.lblMultiplier.Text = "Multiplier"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'nudArea
        '
        Me.nudArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudArea.DecimalPlaces = 3
        Me.nudArea.IncludeValueName = True
        Me.nudArea.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudArea.Location = New System.Drawing.Point(192, 72)
        Me.nudArea.Maximum = New Decimal(New Integer() {999999999, 0, 0, 196608})
        Me.nudArea.Name = "nudArea"
        Me.HelpProvider1.SetShowHelp(Me.nudArea, False)
        Me.nudArea.Size = New System.Drawing.Size(112, 20)
        Me.nudArea.TabIndex = 4
        Me.nudArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudArea.UseBlankForOptional = False
        Me.nudArea.ValidationIconPadding = 6
        Me.nudArea.ValidationIcons = True
        Me.nudArea.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudArea.ValueNameFrom = gGlobal.ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudArea.ValueNameLabel = Nothing
        Me.nudArea.ValueNameRadioButton = Nothing
        Me.nudArea.ValueNameString = "Diameter (metres)"
        '
        'PictureBox3
        '
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(440, 96)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(105, 102)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 63
        Me.PictureBox3.TabStop = False
        '
        'grpSweptArea
        '
        Me.grpSweptArea.Controls.Add(Me.lblAreaResulting)
        Me.grpSweptArea.Controls.Add(Me.lblResultArea)
        Me.grpSweptArea.Controls.Add(Me.nudArea)
        Me.grpSweptArea.Controls.Add(Me.optArea)
        Me.grpSweptArea.Controls.Add(Me.optDiameter)
        Me.grpSweptArea.Controls.Add(Me.nudDiameter)
        Me.grpSweptArea.Location = New System.Drawing.Point(56, 96)
        Me.grpSweptArea.Name = "grpSweptArea"
        Me.grpSweptArea.Size = New System.Drawing.Size(360, 104)
        Me.grpSweptArea.TabIndex = 64
        Me.grpSweptArea.TabStop = False
        Me.grpSweptArea.Text = "Swept Area"
        '
        'lblAreaResulting
        '
        Me.lblAreaResulting.Location = New System.Drawing.Point(192, 48)
        Me.lblAreaResulting.Name = "lblAreaResulting"
        Me.lblAreaResulting.Size = New System.Drawing.Size(96, 16)
        Me.lblAreaResulting.TabIndex = 6
        Me.lblAreaResulting.Text = "0.000"
        Me.lblAreaResulting.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblResultArea
        '
        Me.lblResultArea.Location = New System.Drawing.Point(32, 48)
        Me.lblResultArea.Name = "lblResultArea"
        Me.lblResultArea.Size = New System.Drawing.Size(168, 16)
        Me.lblResultArea.TabIndex = 5
        Me.lblResultArea.Text = "Resulting Area (square-metres)"
        '
        'optArea
        '
        Me.optArea.Checked = True
        Me.optArea.Location = New System.Drawing.Point(16, 72)
        Me.optArea.Name = "optArea"
        Me.optArea.Size = New System.Drawing.Size(152, 16)
        Me.optArea.TabIndex = 1
        Me.optArea.TabStop = True
        Me.optArea.Text = "By Area (square-metres)"
        '
        'optDiameter
        '
        Me.optDiameter.Location = New System.Drawing.Point(16, 24)
        Me.optDiameter.Name = "optDiameter"
        Me.optDiameter.Size = New System.Drawing.Size(136, 16)
        Me.optDiameter.TabIndex = 0
        Me.optDiameter.Text = "By Diameter (metres)"
        '
        'frmWindGen
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(610, 399)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpSweptArea)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.nudMultiplier)
        Me.Controls.Add(Me.lblMultiplier)
        Me.Controls.Add(Me.nudPower)
        Me.Controls.Add(Me.lblPower)
        Me.Controls.Add(Me.nudHubHeight)
        Me.Controls.Add(Me.lblHubHeight)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblTerrainType)
        Me.Controls.Add(Me.cboTerrainType)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "RES_wind_turbines.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWindGen"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wind Turbine"
        CType(Me.nudDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHubHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPower, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMultiplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSweptArea.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As gGlobal.gGlobalValidatedTextBoxCntrl
    Friend WithEvents lblTerrainType As System.Windows.Forms.Label
    Friend WithEvents cboTerrainType As System.Windows.Forms.ComboBox
    Friend WithEvents nudDiameter As gGlobal.ctlNumericUpDown
    Friend WithEvents nudHubHeight As gGlobal.ctlNumericUpDown
    Friend WithEvents lblHubHeight As System.Windows.Forms.Label
    Friend WithEvents nudPower As gGlobal.ctlNumericUpDown
    Friend WithEvents lblPower As System.Windows.Forms.Label
    Friend WithEvents nudMultiplier As gGlobal.ctlNumericUpDown
    Friend WithEvents lblMultiplier As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents grpSweptArea As System.Windows.Forms.GroupBox
    Friend WithEvents optDiameter As System.Windows.Forms.RadioButton
    Friend WithEvents optArea As System.Windows.Forms.RadioButton
    Friend WithEvents lblResultArea As System.Windows.Forms.Label
    Friend WithEvents lblAreaResulting As System.Windows.Forms.Label
    Friend WithEvents nudArea As gGlobal.ctlNumericUpDown
End Class
