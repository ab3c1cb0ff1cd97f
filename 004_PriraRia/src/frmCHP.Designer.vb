<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCHP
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCHP))
        Me.lblHeatSSEER = New System.Windows.Forms.Label
        Me.nudHeatSSEER = New ctlNumericUpDown
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblFuelType = New System.Windows.Forms.Label
        Me.cboFuelType = New System.Windows.Forms.ComboBox
        Me.nudBuildCHPSHeat = New ctlNumericUpDown
        Me.lblBuildCHPSHeat = New System.Windows.Forms.Label
        Me.nudBuildCHPDHeat = New ctlNumericUpDown
        Me.lblBuildCHPDHeat = New System.Windows.Forms.Label
        Me.nudHeatPowerRatio = New ctlNumericUpDown
        Me.lblHeatPowerRatio = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.nudBuildCHPSCool = New ctlNumericUpDown
        Me.lblBuildCHPSCool = New System.Windows.Forms.Label
        Me.chkTrigeneration = New System.Windows.Forms.CheckBox
        Me.nudCoolSEER = New ctlNumericUpDown
        Me.lblCoolSEER = New System.Windows.Forms.Label
        Me.nudCHPQAQI = New ctlNumericUpDown
        Me.lblCHPQAQI = New System.Windows.Forms.Label
        CType(Me.nudHeatSSEER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBuildCHPSHeat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBuildCHPDHeat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeatPowerRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBuildCHPSCool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCoolSEER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCHPQAQI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHeatSSEER
        '
        Me.lblHeatSSEER.AutoSize = True
        Me.lblHeatSSEER.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblHeatSSEER.Location = New System.Drawing.Point(16, 56)
        Me.lblHeatSSEER.Name = "lblHeatSSEER"
        Me.lblHeatSSEER.Size = New System.Drawing.Size(141, 13)
        Me.lblHeatSSEER.TabIndex = 2
        Me.lblHeatSSEER.Text = "Thermal Seasonal Efficiency"
        '
        'nudHeatSSEER
        '
        Me.nudHeatSSEER.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudHeatSSEER.DecimalPlaces = 3
        Me.nudHeatSSEER.IncludeValueName = True
        Me.nudHeatSSEER.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudHeatSSEER.Location = New System.Drawing.Point(192, 56)
        Me.nudHeatSSEER.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudHeatSSEER.Name = "nudHeatSSEER"
        Me.nudHeatSSEER.Size = New System.Drawing.Size(80, 20)
        Me.nudHeatSSEER.TabIndex = 3
        Me.nudHeatSSEER.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeatSSEER.UseBlankForOptional = False
        Me.nudHeatSSEER.ValidationIconPadding = 6
        Me.nudHeatSSEER.ValidationIcons = True
        Me.nudHeatSSEER.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHeatSSEER.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudHeatSSEER.ValueNameLabel = Me.lblHeatSSEER
        Me.nudHeatSSEER.ValueNameRadioButton = Nothing
        Me.nudHeatSSEER.ValueNameString = ""
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(120, 296)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 17
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(288, 296)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 18
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblFuelType
        '
        Me.lblFuelType.AutoSize = True
        Me.lblFuelType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblFuelType.Location = New System.Drawing.Point(16, 16)
        Me.lblFuelType.Name = "lblFuelType"
        Me.lblFuelType.Size = New System.Drawing.Size(54, 13)
        Me.lblFuelType.TabIndex = 0
        Me.lblFuelType.Text = "Fuel Type"
        '
        'cboFuelType
        '
        Me.cboFuelType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboFuelType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFuelType.Location = New System.Drawing.Point(192, 16)
        Me.cboFuelType.Name = "cboFuelType"
        Me.cboFuelType.Size = New System.Drawing.Size(296, 21)
        Me.cboFuelType.TabIndex = 1
        '
        'nudBuildCHPSHeat
        '
        Me.nudBuildCHPSHeat.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudBuildCHPSHeat.IncludeValueName = True
        Me.nudBuildCHPSHeat.Location = New System.Drawing.Point(192, 88)
        Me.nudBuildCHPSHeat.Name = "nudBuildCHPSHeat"
        Me.nudBuildCHPSHeat.Size = New System.Drawing.Size(80, 20)
        Me.nudBuildCHPSHeat.TabIndex = 5
        Me.nudBuildCHPSHeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudBuildCHPSHeat.UseBlankForOptional = False
        Me.nudBuildCHPSHeat.ValidationIconPadding = 6
        Me.nudBuildCHPSHeat.ValidationIcons = True
        Me.nudBuildCHPSHeat.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudBuildCHPSHeat.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudBuildCHPSHeat.ValueNameLabel = Me.lblBuildCHPSHeat
        Me.nudBuildCHPSHeat.ValueNameRadioButton = Nothing
        Me.nudBuildCHPSHeat.ValueNameString = ""
        '
        'lblBuildCHPSHeat
        '
        Me.lblBuildCHPSHeat.AutoSize = True
        Me.lblBuildCHPSHeat.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblBuildCHPSHeat.Location = New System.Drawing.Point(16, 88)
        Me.lblBuildCHPSHeat.Name = "lblBuildCHPSHeat"
        Me.lblBuildCHPSHeat.Size = New System.Drawing.Size(165, 13)
        Me.lblBuildCHPSHeat.TabIndex = 4
        Me.lblBuildCHPSHeat.Text = "Building Space Heat Supplied (%)"
        '
        'nudBuildCHPDHeat
        '
        Me.nudBuildCHPDHeat.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudBuildCHPDHeat.IncludeValueName = True
        Me.nudBuildCHPDHeat.Location = New System.Drawing.Point(192, 120)
        Me.nudBuildCHPDHeat.Name = "nudBuildCHPDHeat"
        Me.nudBuildCHPDHeat.Size = New System.Drawing.Size(80, 20)
        Me.nudBuildCHPDHeat.TabIndex = 7
        Me.nudBuildCHPDHeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudBuildCHPDHeat.UseBlankForOptional = False
        Me.nudBuildCHPDHeat.ValidationIconPadding = 6
        Me.nudBuildCHPDHeat.ValidationIcons = True
        Me.nudBuildCHPDHeat.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudBuildCHPDHeat.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudBuildCHPDHeat.ValueNameLabel = Me.lblBuildCHPDHeat
        Me.nudBuildCHPDHeat.ValueNameRadioButton = Nothing
        Me.nudBuildCHPDHeat.ValueNameString = ""
        '
        'lblBuildCHPDHeat
        '
        Me.lblBuildCHPDHeat.AutoSize = True
        Me.lblBuildCHPDHeat.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblBuildCHPDHeat.Location = New System.Drawing.Point(16, 120)
        Me.lblBuildCHPDHeat.Name = "lblBuildCHPDHeat"
        Me.lblBuildCHPDHeat.Size = New System.Drawing.Size(135, 13)
        Me.lblBuildCHPDHeat.TabIndex = 6
        Me.lblBuildCHPDHeat.Text = "Building DHW Supplied (%)"
        '
        'nudHeatPowerRatio
        '
        Me.nudHeatPowerRatio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudHeatPowerRatio.IncludeValueName = True
        Me.nudHeatPowerRatio.Location = New System.Drawing.Point(192, 152)
        Me.nudHeatPowerRatio.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudHeatPowerRatio.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudHeatPowerRatio.Name = "nudHeatPowerRatio"
        Me.nudHeatPowerRatio.Size = New System.Drawing.Size(80, 20)
        Me.nudHeatPowerRatio.TabIndex = 9
        Me.nudHeatPowerRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeatPowerRatio.UseBlankForOptional = False
        Me.nudHeatPowerRatio.ValidationIconPadding = 6
        Me.nudHeatPowerRatio.ValidationIcons = True
        Me.nudHeatPowerRatio.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudHeatPowerRatio.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudHeatPowerRatio.ValueNameLabel = Me.lblHeatPowerRatio
        Me.nudHeatPowerRatio.ValueNameRadioButton = Nothing
        Me.nudHeatPowerRatio.ValueNameString = ""
        '
        'lblHeatPowerRatio
        '
        Me.lblHeatPowerRatio.AutoSize = True
        Me.lblHeatPowerRatio.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblHeatPowerRatio.Location = New System.Drawing.Point(16, 152)
        Me.lblHeatPowerRatio.Name = "lblHeatPowerRatio"
        Me.lblHeatPowerRatio.Size = New System.Drawing.Size(120, 13)
        Me.lblHeatPowerRatio.TabIndex = 8
        Me.lblHeatPowerRatio.Text = "Heat to Power Ratio (%)"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'PictureBox3
        '
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(376, 56)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(108, 102)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 64
        Me.PictureBox3.TabStop = False
        '
        'nudBuildCHPSCool
        '
        Me.nudBuildCHPSCool.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudBuildCHPSCool.IncludeValueName = True
        Me.nudBuildCHPSCool.Location = New System.Drawing.Point(192, 240)
        Me.nudBuildCHPSCool.Name = "nudBuildCHPSCool"
        Me.nudBuildCHPSCool.Size = New System.Drawing.Size(80, 20)
        Me.nudBuildCHPSCool.TabIndex = 14
        Me.nudBuildCHPSCool.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudBuildCHPSCool.UseBlankForOptional = True
        Me.nudBuildCHPSCool.ValidationIconPadding = 6
        Me.nudBuildCHPSCool.ValidationIcons = True
        Me.nudBuildCHPSCool.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudBuildCHPSCool.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudBuildCHPSCool.ValueNameLabel = Me.lblBuildCHPSCool
        Me.nudBuildCHPSCool.ValueNameRadioButton = Nothing
        Me.nudBuildCHPSCool.ValueNameString = ""
        '
        'lblBuildCHPSCool
        '
        Me.lblBuildCHPSCool.AutoSize = True
        Me.lblBuildCHPSCool.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblBuildCHPSCool.Location = New System.Drawing.Point(16, 240)
        Me.lblBuildCHPSCool.Name = "lblBuildCHPSCool"
        Me.lblBuildCHPSCool.Size = New System.Drawing.Size(140, 13)
        Me.lblBuildCHPSCool.TabIndex = 13
        Me.lblBuildCHPSCool.Text = "Building cooling supplied (%)"
        '
        'chkTrigeneration
        '
        Me.chkTrigeneration.Location = New System.Drawing.Point(16, 216)
        Me.chkTrigeneration.Name = "chkTrigeneration"
        Me.chkTrigeneration.Size = New System.Drawing.Size(408, 16)
        Me.chkTrigeneration.TabIndex = 12
        Me.chkTrigeneration.Text = "Tick this box for Trigeneration systems"
        '
        'nudCoolSEER
        '
        Me.nudCoolSEER.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudCoolSEER.DecimalPlaces = 3
        Me.nudCoolSEER.IncludeValueName = True
        Me.nudCoolSEER.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudCoolSEER.Location = New System.Drawing.Point(192, 264)
        Me.nudCoolSEER.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudCoolSEER.Name = "nudCoolSEER"
        Me.nudCoolSEER.Size = New System.Drawing.Size(80, 20)
        Me.nudCoolSEER.TabIndex = 16
        Me.nudCoolSEER.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCoolSEER.UseBlankForOptional = True
        Me.nudCoolSEER.ValidationIconPadding = 6
        Me.nudCoolSEER.ValidationIcons = True
        Me.nudCoolSEER.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudCoolSEER.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudCoolSEER.ValueNameLabel = Me.lblCoolSEER
        Me.nudCoolSEER.ValueNameRadioButton = Nothing
        Me.nudCoolSEER.ValueNameString = ""
        '
        'lblCoolSEER
        '
        Me.lblCoolSEER.AutoSize = True
        Me.lblCoolSEER.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCoolSEER.Location = New System.Drawing.Point(16, 264)
        Me.lblCoolSEER.Name = "lblCoolSEER"
        Me.lblCoolSEER.Size = New System.Drawing.Size(83, 13)
        Me.lblCoolSEER.TabIndex = 15
        Me.lblCoolSEER.Text = "Chiller efficiency"
        '
        'nudCHPQAQI
        '
        Me.nudCHPQAQI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudCHPQAQI.DecimalPlaces = 3
        Me.nudCHPQAQI.IncludeValueName = True
        Me.nudCHPQAQI.Location = New System.Drawing.Point(192, 184)
        Me.nudCHPQAQI.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudCHPQAQI.Name = "nudCHPQAQI"
        Me.nudCHPQAQI.Size = New System.Drawing.Size(80, 20)
        Me.nudCHPQAQI.TabIndex = 11
        Me.nudCHPQAQI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCHPQAQI.UseBlankForOptional = True
        Me.nudCHPQAQI.ValidationIconPadding = 6
        Me.nudCHPQAQI.ValidationIcons = True
        Me.nudCHPQAQI.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudCHPQAQI.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudCHPQAQI.ValueNameLabel = Me.lblCHPQAQI
        Me.nudCHPQAQI.ValueNameRadioButton = Nothing
        Me.nudCHPQAQI.ValueNameString = ""
        '
        'lblCHPQAQI
        '
        Me.lblCHPQAQI.AutoSize = True
        Me.lblCHPQAQI.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCHPQAQI.Location = New System.Drawing.Point(16, 184)
        Me.lblCHPQAQI.Name = "lblCHPQAQI"
        Me.lblCHPQAQI.Size = New System.Drawing.Size(108, 13)
        Me.lblCHPQAQI.TabIndex = 10
        Me.lblCHPQAQI.Text = "CHPQA Quality Index"
        '
        'frmCHP
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(498, 327)
        Me.ControlBox = False
        Me.Controls.Add(Me.nudCHPQAQI)
        Me.Controls.Add(Me.lblCHPQAQI)
        Me.Controls.Add(Me.nudCoolSEER)
        Me.Controls.Add(Me.lblCoolSEER)
        Me.Controls.Add(Me.chkTrigeneration)
        Me.Controls.Add(Me.nudBuildCHPSCool)
        Me.Controls.Add(Me.lblBuildCHPSCool)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.nudHeatPowerRatio)
        Me.Controls.Add(Me.lblHeatPowerRatio)
        Me.Controls.Add(Me.nudBuildCHPDHeat)
        Me.Controls.Add(Me.lblBuildCHPDHeat)
        Me.Controls.Add(Me.nudBuildCHPSHeat)
        Me.Controls.Add(Me.lblBuildCHPSHeat)
        Me.Controls.Add(Me.lblFuelType)
        Me.Controls.Add(Me.cboFuelType)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.nudHeatSSEER)
        Me.Controls.Add(Me.lblHeatSSEER)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "CHP.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCHP"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Combined Heat and Power Settings"
        CType(Me.nudHeatSSEER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBuildCHPSHeat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBuildCHPDHeat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeatPowerRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBuildCHPSCool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCoolSEER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCHPQAQI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblHeatSSEER As System.Windows.Forms.Label
    Friend WithEvents nudHeatSSEER As ctlNumericUpDown
    Friend WithEvents lblFuelType As System.Windows.Forms.Label
    Friend WithEvents cboFuelType As System.Windows.Forms.ComboBox
    Friend WithEvents nudBuildCHPSHeat As ctlNumericUpDown
    Friend WithEvents lblBuildCHPSHeat As System.Windows.Forms.Label
    Friend WithEvents nudBuildCHPDHeat As ctlNumericUpDown
    Friend WithEvents lblBuildCHPDHeat As System.Windows.Forms.Label
    Friend WithEvents nudHeatPowerRatio As ctlNumericUpDown
    Friend WithEvents lblHeatPowerRatio As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents chkTrigeneration As System.Windows.Forms.CheckBox
    Friend WithEvents lblBuildCHPSCool As System.Windows.Forms.Label
    Friend WithEvents nudBuildCHPSCool As ctlNumericUpDown
    Friend WithEvents lblCoolSEER As System.Windows.Forms.Label
    Friend WithEvents nudCHPQAQI As ctlNumericUpDown
    Friend WithEvents lblCHPQAQI As System.Windows.Forms.Label
    Friend WithEvents nudCoolSEER As ctlNumericUpDown
End Class
