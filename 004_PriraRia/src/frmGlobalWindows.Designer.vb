<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalWindows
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGlobalWindows))
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnChangeIncrease = New System.Windows.Forms.Button
        Me.lblGlazingPercentageChange = New System.Windows.Forms.Label
        Me.lblGlazingPercentageSetAbsolute = New System.Windows.Forms.Label
        Me.btnSetAbsolute = New System.Windows.Forms.Button
        Me.chkIncludeWalls = New System.Windows.Forms.CheckBox
        Me.chkIncludeRoofs = New System.Windows.Forms.CheckBox
        Me.btnChangeDecrease = New System.Windows.Forms.Button
        Me.btnEditWindowSettingsAbsolutPercentageChange = New System.Windows.Forms.Button
        Me.btnEditGlassTypeAbsolutePercentageChange = New System.Windows.Forms.Button
        Me.grpPercentageChange = New System.Windows.Forms.GroupBox
        Me.nudGlazingPercentageChange = New PriraRia.ctlNumericUpDown
        Me.grpAbsoluteChange = New System.Windows.Forms.GroupBox
        Me.nudGlazingAbsolute = New PriraRia.ctlNumericUpDown
        Me.chkIncludeNorth = New System.Windows.Forms.CheckBox
        Me.chkIncludeSouth = New System.Windows.Forms.CheckBox
        Me.chkIncludeEast = New System.Windows.Forms.CheckBox
        Me.chkIncludeWest = New System.Windows.Forms.CheckBox
        Me.chkIncludeNorthEast = New System.Windows.Forms.CheckBox
        Me.chkIncludeNorthWest = New System.Windows.Forms.CheckBox
        Me.chkIncludeSouthEast = New System.Windows.Forms.CheckBox
        Me.chkIncludeSouthWest = New System.Windows.Forms.CheckBox
        Me.chkIncludeFlat = New System.Windows.Forms.CheckBox
        Me.grpInclude = New System.Windows.Forms.GroupBox
        Me.btnTurnOffAllDirections = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.grpSetGlazingAndWindowSettings = New System.Windows.Forms.GroupBox
        Me.btnApplyGlazingAndWindowSettings = New System.Windows.Forms.Button
        Me.btnEditGlassTypeSetGlazingAndWindowSettings = New System.Windows.Forms.Button
        Me.btnEditWindowSettingsSetGlazingAndWindowSettings = New System.Windows.Forms.Button
        Me.grpPercentageChange.SuspendLayout()
        CType(Me.nudGlazingPercentageChange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAbsoluteChange.SuspendLayout()
        CType(Me.nudGlazingAbsolute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInclude.SuspendLayout()
        Me.grpSetGlazingAndWindowSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Location = New System.Drawing.Point(198, 491)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 24)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnChangeIncrease
        '
        Me.btnChangeIncrease.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnChangeIncrease.Location = New System.Drawing.Point(332, 15)
        Me.btnChangeIncrease.Name = "btnChangeIncrease"
        Me.btnChangeIncrease.Size = New System.Drawing.Size(84, 23)
        Me.btnChangeIncrease.TabIndex = 2
        Me.btnChangeIncrease.Text = "Increase"
        Me.btnChangeIncrease.UseVisualStyleBackColor = False
        '
        'lblGlazingPercentageChange
        '
        Me.lblGlazingPercentageChange.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblGlazingPercentageChange.Location = New System.Drawing.Point(22, 32)
        Me.lblGlazingPercentageChange.Name = "lblGlazingPercentageChange"
        Me.lblGlazingPercentageChange.Size = New System.Drawing.Size(150, 16)
        Me.lblGlazingPercentageChange.TabIndex = 0
        Me.lblGlazingPercentageChange.Text = "Glazing Percentage Change"
        '
        'lblGlazingPercentageSetAbsolute
        '
        Me.lblGlazingPercentageSetAbsolute.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblGlazingPercentageSetAbsolute.Location = New System.Drawing.Point(22, 21)
        Me.lblGlazingPercentageSetAbsolute.Name = "lblGlazingPercentageSetAbsolute"
        Me.lblGlazingPercentageSetAbsolute.Size = New System.Drawing.Size(176, 16)
        Me.lblGlazingPercentageSetAbsolute.TabIndex = 0
        Me.lblGlazingPercentageSetAbsolute.Text = "Set Absolute Glazing Percentage"
        '
        'btnSetAbsolute
        '
        Me.btnSetAbsolute.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSetAbsolute.Location = New System.Drawing.Point(332, 19)
        Me.btnSetAbsolute.Name = "btnSetAbsolute"
        Me.btnSetAbsolute.Size = New System.Drawing.Size(84, 23)
        Me.btnSetAbsolute.TabIndex = 2
        Me.btnSetAbsolute.Text = "Set Absolute"
        Me.btnSetAbsolute.UseVisualStyleBackColor = False
        '
        'chkIncludeWalls
        '
        Me.chkIncludeWalls.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkIncludeWalls.Checked = True
        Me.chkIncludeWalls.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeWalls.Location = New System.Drawing.Point(96, 18)
        Me.chkIncludeWalls.Name = "chkIncludeWalls"
        Me.chkIncludeWalls.Size = New System.Drawing.Size(78, 16)
        Me.chkIncludeWalls.TabIndex = 0
        Me.chkIncludeWalls.Text = "Walls"
        Me.chkIncludeWalls.UseVisualStyleBackColor = False
        '
        'chkIncludeRoofs
        '
        Me.chkIncludeRoofs.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkIncludeRoofs.Location = New System.Drawing.Point(242, 18)
        Me.chkIncludeRoofs.Name = "chkIncludeRoofs"
        Me.chkIncludeRoofs.Size = New System.Drawing.Size(78, 16)
        Me.chkIncludeRoofs.TabIndex = 1
        Me.chkIncludeRoofs.Text = "Roofs"
        Me.chkIncludeRoofs.UseVisualStyleBackColor = False
        '
        'btnChangeDecrease
        '
        Me.btnChangeDecrease.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnChangeDecrease.Location = New System.Drawing.Point(332, 44)
        Me.btnChangeDecrease.Name = "btnChangeDecrease"
        Me.btnChangeDecrease.Size = New System.Drawing.Size(84, 23)
        Me.btnChangeDecrease.TabIndex = 3
        Me.btnChangeDecrease.Text = "Decrease"
        Me.btnChangeDecrease.UseVisualStyleBackColor = False
        '
        'btnEditWindowSettingsAbsolutPercentageChange
        '
        Me.btnEditWindowSettingsAbsolutPercentageChange.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditWindowSettingsAbsolutPercentageChange.Location = New System.Drawing.Point(248, 48)
        Me.btnEditWindowSettingsAbsolutPercentageChange.Name = "btnEditWindowSettingsAbsolutPercentageChange"
        Me.btnEditWindowSettingsAbsolutPercentageChange.Size = New System.Drawing.Size(168, 24)
        Me.btnEditWindowSettingsAbsolutPercentageChange.TabIndex = 4
        Me.btnEditWindowSettingsAbsolutPercentageChange.Text = "Edit &Window Settings"
        Me.btnEditWindowSettingsAbsolutPercentageChange.UseVisualStyleBackColor = False
        '
        'btnEditGlassTypeAbsolutePercentageChange
        '
        Me.btnEditGlassTypeAbsolutePercentageChange.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditGlassTypeAbsolutePercentageChange.Location = New System.Drawing.Point(25, 48)
        Me.btnEditGlassTypeAbsolutePercentageChange.Name = "btnEditGlassTypeAbsolutePercentageChange"
        Me.btnEditGlassTypeAbsolutePercentageChange.Size = New System.Drawing.Size(168, 24)
        Me.btnEditGlassTypeAbsolutePercentageChange.TabIndex = 3
        Me.btnEditGlassTypeAbsolutePercentageChange.Text = "&Edit Glass Type"
        Me.btnEditGlassTypeAbsolutePercentageChange.UseVisualStyleBackColor = False
        '
        'grpPercentageChange
        '
        Me.grpPercentageChange.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpPercentageChange.Controls.Add(Me.btnChangeIncrease)
        Me.grpPercentageChange.Controls.Add(Me.lblGlazingPercentageChange)
        Me.grpPercentageChange.Controls.Add(Me.nudGlazingPercentageChange)
        Me.grpPercentageChange.Controls.Add(Me.btnChangeDecrease)
        Me.grpPercentageChange.Location = New System.Drawing.Point(12, 12)
        Me.grpPercentageChange.Name = "grpPercentageChange"
        Me.grpPercentageChange.Size = New System.Drawing.Size(448, 75)
        Me.grpPercentageChange.TabIndex = 0
        Me.grpPercentageChange.TabStop = False
        Me.grpPercentageChange.Text = "Percentage Change"
        '
        'nudGlazingPercentageChange
        '
        Me.nudGlazingPercentageChange.DecimalPlaces = 1
        Me.nudGlazingPercentageChange.IncludeValueName = True
        Me.nudGlazingPercentageChange.Location = New System.Drawing.Point(206, 30)
        Me.nudGlazingPercentageChange.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudGlazingPercentageChange.Name = "nudGlazingPercentageChange"
        Me.nudGlazingPercentageChange.Size = New System.Drawing.Size(88, 20)
        Me.nudGlazingPercentageChange.TabIndex = 1
        Me.nudGlazingPercentageChange.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGlazingPercentageChange.UseBlankForOptional = False
        Me.nudGlazingPercentageChange.ValidationIconPadding = 6
        Me.nudGlazingPercentageChange.ValidationIcons = True
        Me.nudGlazingPercentageChange.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudGlazingPercentageChange.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudGlazingPercentageChange.ValueNameLabel = Me.lblGlazingPercentageChange
        Me.nudGlazingPercentageChange.ValueNameRadioButton = Nothing
        Me.nudGlazingPercentageChange.ValueNameString = ""
        '
        'grpAbsoluteChange
        '
        Me.grpAbsoluteChange.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpAbsoluteChange.Controls.Add(Me.btnSetAbsolute)
        Me.grpAbsoluteChange.Controls.Add(Me.btnEditGlassTypeAbsolutePercentageChange)
        Me.grpAbsoluteChange.Controls.Add(Me.btnEditWindowSettingsAbsolutPercentageChange)
        Me.grpAbsoluteChange.Controls.Add(Me.lblGlazingPercentageSetAbsolute)
        Me.grpAbsoluteChange.Controls.Add(Me.nudGlazingAbsolute)
        Me.grpAbsoluteChange.Location = New System.Drawing.Point(12, 93)
        Me.grpAbsoluteChange.Name = "grpAbsoluteChange"
        Me.grpAbsoluteChange.Size = New System.Drawing.Size(448, 86)
        Me.grpAbsoluteChange.TabIndex = 1
        Me.grpAbsoluteChange.TabStop = False
        Me.grpAbsoluteChange.Text = "Absolute Percentage Change"
        '
        'nudGlazingAbsolute
        '
        Me.nudGlazingAbsolute.DecimalPlaces = 1
        Me.nudGlazingAbsolute.IncludeValueName = True
        Me.nudGlazingAbsolute.Location = New System.Drawing.Point(206, 19)
        Me.nudGlazingAbsolute.Name = "nudGlazingAbsolute"
        Me.nudGlazingAbsolute.Size = New System.Drawing.Size(88, 20)
        Me.nudGlazingAbsolute.TabIndex = 1
        Me.nudGlazingAbsolute.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGlazingAbsolute.UseBlankForOptional = False
        Me.nudGlazingAbsolute.ValidationIconPadding = 6
        Me.nudGlazingAbsolute.ValidationIcons = True
        Me.nudGlazingAbsolute.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudGlazingAbsolute.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudGlazingAbsolute.ValueNameLabel = Me.lblGlazingPercentageSetAbsolute
        Me.nudGlazingAbsolute.ValueNameRadioButton = Nothing
        Me.nudGlazingAbsolute.ValueNameString = ""
        '
        'chkIncludeNorth
        '
        Me.chkIncludeNorth.AutoSize = True
        Me.chkIncludeNorth.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkIncludeNorth.Checked = True
        Me.chkIncludeNorth.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeNorth.Location = New System.Drawing.Point(186, 42)
        Me.chkIncludeNorth.Name = "chkIncludeNorth"
        Me.chkIncludeNorth.Size = New System.Drawing.Size(52, 17)
        Me.chkIncludeNorth.TabIndex = 2
        Me.chkIncludeNorth.Text = "North"
        Me.chkIncludeNorth.UseVisualStyleBackColor = False
        '
        'chkIncludeSouth
        '
        Me.chkIncludeSouth.AutoSize = True
        Me.chkIncludeSouth.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkIncludeSouth.Checked = True
        Me.chkIncludeSouth.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeSouth.Location = New System.Drawing.Point(186, 140)
        Me.chkIncludeSouth.Name = "chkIncludeSouth"
        Me.chkIncludeSouth.Size = New System.Drawing.Size(54, 17)
        Me.chkIncludeSouth.TabIndex = 10
        Me.chkIncludeSouth.Text = "South"
        Me.chkIncludeSouth.UseVisualStyleBackColor = False
        '
        'chkIncludeEast
        '
        Me.chkIncludeEast.AutoSize = True
        Me.chkIncludeEast.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkIncludeEast.Checked = True
        Me.chkIncludeEast.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeEast.Location = New System.Drawing.Point(360, 84)
        Me.chkIncludeEast.Name = "chkIncludeEast"
        Me.chkIncludeEast.Size = New System.Drawing.Size(47, 17)
        Me.chkIncludeEast.TabIndex = 7
        Me.chkIncludeEast.Text = "East"
        Me.chkIncludeEast.UseVisualStyleBackColor = False
        '
        'chkIncludeWest
        '
        Me.chkIncludeWest.AutoSize = True
        Me.chkIncludeWest.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkIncludeWest.Checked = True
        Me.chkIncludeWest.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeWest.Location = New System.Drawing.Point(8, 84)
        Me.chkIncludeWest.Name = "chkIncludeWest"
        Me.chkIncludeWest.Size = New System.Drawing.Size(51, 17)
        Me.chkIncludeWest.TabIndex = 5
        Me.chkIncludeWest.Text = "West"
        Me.chkIncludeWest.UseVisualStyleBackColor = False
        '
        'chkIncludeNorthEast
        '
        Me.chkIncludeNorthEast.AutoSize = True
        Me.chkIncludeNorthEast.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkIncludeNorthEast.Checked = True
        Me.chkIncludeNorthEast.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeNorthEast.Location = New System.Drawing.Point(274, 60)
        Me.chkIncludeNorthEast.Name = "chkIncludeNorthEast"
        Me.chkIncludeNorthEast.Size = New System.Drawing.Size(76, 17)
        Me.chkIncludeNorthEast.TabIndex = 4
        Me.chkIncludeNorthEast.Text = "North-East"
        Me.chkIncludeNorthEast.UseVisualStyleBackColor = False
        '
        'chkIncludeNorthWest
        '
        Me.chkIncludeNorthWest.AutoSize = True
        Me.chkIncludeNorthWest.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkIncludeNorthWest.Checked = True
        Me.chkIncludeNorthWest.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeNorthWest.Location = New System.Drawing.Point(64, 60)
        Me.chkIncludeNorthWest.Name = "chkIncludeNorthWest"
        Me.chkIncludeNorthWest.Size = New System.Drawing.Size(80, 17)
        Me.chkIncludeNorthWest.TabIndex = 3
        Me.chkIncludeNorthWest.Text = "North-West"
        Me.chkIncludeNorthWest.UseVisualStyleBackColor = False
        '
        'chkIncludeSouthEast
        '
        Me.chkIncludeSouthEast.AutoSize = True
        Me.chkIncludeSouthEast.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkIncludeSouthEast.Checked = True
        Me.chkIncludeSouthEast.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeSouthEast.Location = New System.Drawing.Point(274, 108)
        Me.chkIncludeSouthEast.Name = "chkIncludeSouthEast"
        Me.chkIncludeSouthEast.Size = New System.Drawing.Size(78, 17)
        Me.chkIncludeSouthEast.TabIndex = 9
        Me.chkIncludeSouthEast.Text = "South-East"
        Me.chkIncludeSouthEast.UseVisualStyleBackColor = False
        '
        'chkIncludeSouthWest
        '
        Me.chkIncludeSouthWest.AutoSize = True
        Me.chkIncludeSouthWest.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkIncludeSouthWest.Checked = True
        Me.chkIncludeSouthWest.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeSouthWest.Location = New System.Drawing.Point(64, 108)
        Me.chkIncludeSouthWest.Name = "chkIncludeSouthWest"
        Me.chkIncludeSouthWest.Size = New System.Drawing.Size(82, 17)
        Me.chkIncludeSouthWest.TabIndex = 8
        Me.chkIncludeSouthWest.Text = "South-West"
        Me.chkIncludeSouthWest.UseVisualStyleBackColor = False
        '
        'chkIncludeFlat
        '
        Me.chkIncludeFlat.AutoSize = True
        Me.chkIncludeFlat.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkIncludeFlat.Checked = True
        Me.chkIncludeFlat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeFlat.Location = New System.Drawing.Point(186, 84)
        Me.chkIncludeFlat.Name = "chkIncludeFlat"
        Me.chkIncludeFlat.Size = New System.Drawing.Size(43, 17)
        Me.chkIncludeFlat.TabIndex = 6
        Me.chkIncludeFlat.Text = "Flat"
        Me.chkIncludeFlat.UseVisualStyleBackColor = False
        '
        'grpInclude
        '
        Me.grpInclude.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpInclude.Controls.Add(Me.chkIncludeSouthWest)
        Me.grpInclude.Controls.Add(Me.chkIncludeFlat)
        Me.grpInclude.Controls.Add(Me.chkIncludeNorth)
        Me.grpInclude.Controls.Add(Me.chkIncludeRoofs)
        Me.grpInclude.Controls.Add(Me.chkIncludeWalls)
        Me.grpInclude.Controls.Add(Me.chkIncludeSouth)
        Me.grpInclude.Controls.Add(Me.chkIncludeWest)
        Me.grpInclude.Controls.Add(Me.chkIncludeSouthEast)
        Me.grpInclude.Controls.Add(Me.chkIncludeNorthWest)
        Me.grpInclude.Controls.Add(Me.chkIncludeNorthEast)
        Me.grpInclude.Controls.Add(Me.chkIncludeEast)
        Me.grpInclude.Controls.Add(Me.btnTurnOffAllDirections)
        Me.grpInclude.Location = New System.Drawing.Point(12, 277)
        Me.grpInclude.Name = "grpInclude"
        Me.grpInclude.Size = New System.Drawing.Size(448, 208)
        Me.grpInclude.TabIndex = 3
        Me.grpInclude.TabStop = False
        Me.grpInclude.Text = "Include"
        '
        'btnTurnOffAllDirections
        '
        Me.btnTurnOffAllDirections.BackColor = System.Drawing.SystemColors.Control
        Me.btnTurnOffAllDirections.Location = New System.Drawing.Point(148, 171)
        Me.btnTurnOffAllDirections.Name = "btnTurnOffAllDirections"
        Me.btnTurnOffAllDirections.Size = New System.Drawing.Size(152, 24)
        Me.btnTurnOffAllDirections.TabIndex = 11
        Me.btnTurnOffAllDirections.Text = "&Turn Off All Directions"
        Me.btnTurnOffAllDirections.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'grpSetGlazingAndWindowSettings
        '
        Me.grpSetGlazingAndWindowSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpSetGlazingAndWindowSettings.Controls.Add(Me.btnApplyGlazingAndWindowSettings)
        Me.grpSetGlazingAndWindowSettings.Controls.Add(Me.btnEditGlassTypeSetGlazingAndWindowSettings)
        Me.grpSetGlazingAndWindowSettings.Controls.Add(Me.btnEditWindowSettingsSetGlazingAndWindowSettings)
        Me.grpSetGlazingAndWindowSettings.Location = New System.Drawing.Point(12, 185)
        Me.grpSetGlazingAndWindowSettings.Name = "grpSetGlazingAndWindowSettings"
        Me.grpSetGlazingAndWindowSettings.Size = New System.Drawing.Size(448, 86)
        Me.grpSetGlazingAndWindowSettings.TabIndex = 2
        Me.grpSetGlazingAndWindowSettings.TabStop = False
        Me.grpSetGlazingAndWindowSettings.Text = "Set glazing and window settings"
        '
        'btnApplyGlazingAndWindowSettings
        '
        Me.btnApplyGlazingAndWindowSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnApplyGlazingAndWindowSettings.Location = New System.Drawing.Point(25, 19)
        Me.btnApplyGlazingAndWindowSettings.Name = "btnApplyGlazingAndWindowSettings"
        Me.btnApplyGlazingAndWindowSettings.Size = New System.Drawing.Size(391, 23)
        Me.btnApplyGlazingAndWindowSettings.TabIndex = 0
        Me.btnApplyGlazingAndWindowSettings.Text = "Apply glazing and window settings"
        Me.btnApplyGlazingAndWindowSettings.UseVisualStyleBackColor = False
        '
        'btnEditGlassTypeSetGlazingAndWindowSettings
        '
        Me.btnEditGlassTypeSetGlazingAndWindowSettings.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditGlassTypeSetGlazingAndWindowSettings.Location = New System.Drawing.Point(25, 48)
        Me.btnEditGlassTypeSetGlazingAndWindowSettings.Name = "btnEditGlassTypeSetGlazingAndWindowSettings"
        Me.btnEditGlassTypeSetGlazingAndWindowSettings.Size = New System.Drawing.Size(168, 24)
        Me.btnEditGlassTypeSetGlazingAndWindowSettings.TabIndex = 1
        Me.btnEditGlassTypeSetGlazingAndWindowSettings.Text = "Edit &Glass Type"
        Me.btnEditGlassTypeSetGlazingAndWindowSettings.UseVisualStyleBackColor = False
        '
        'btnEditWindowSettingsSetGlazingAndWindowSettings
        '
        Me.btnEditWindowSettingsSetGlazingAndWindowSettings.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditWindowSettingsSetGlazingAndWindowSettings.Location = New System.Drawing.Point(248, 48)
        Me.btnEditWindowSettingsSetGlazingAndWindowSettings.Name = "btnEditWindowSettingsSetGlazingAndWindowSettings"
        Me.btnEditWindowSettingsSetGlazingAndWindowSettings.Size = New System.Drawing.Size(168, 24)
        Me.btnEditWindowSettingsSetGlazingAndWindowSettings.TabIndex = 2
        Me.btnEditWindowSettingsSetGlazingAndWindowSettings.Text = "Edit Window &Settings"
        Me.btnEditWindowSettingsSetGlazingAndWindowSettings.UseVisualStyleBackColor = False
        '
        'frmGlobalWindows
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(468, 521)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpSetGlazingAndWindowSettings)
        Me.Controls.Add(Me.grpInclude)
        Me.Controls.Add(Me.grpAbsoluteChange)
        Me.Controls.Add(Me.grpPercentageChange)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "Surfaces_edit_glob_win.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGlobalWindows"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Global Windows"
        Me.grpPercentageChange.ResumeLayout(False)
        CType(Me.nudGlazingPercentageChange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAbsoluteChange.ResumeLayout(False)
        CType(Me.nudGlazingAbsolute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInclude.ResumeLayout(False)
        Me.grpInclude.PerformLayout()
        Me.grpSetGlazingAndWindowSettings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnChangeIncrease As System.Windows.Forms.Button
    Friend WithEvents lblGlazingPercentageSetAbsolute As System.Windows.Forms.Label
    Friend WithEvents chkIncludeWalls As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeRoofs As System.Windows.Forms.CheckBox
    Friend WithEvents nudGlazingAbsolute As PriraRia.ctlNumericUpDown
    Friend WithEvents lblGlazingPercentageChange As System.Windows.Forms.Label
    Friend WithEvents btnSetAbsolute As System.Windows.Forms.Button
    Friend WithEvents btnChangeDecrease As System.Windows.Forms.Button
    Friend WithEvents nudGlazingPercentageChange As PriraRia.ctlNumericUpDown
    Friend WithEvents btnEditGlassTypeAbsolutePercentageChange As System.Windows.Forms.Button
    Friend WithEvents grpPercentageChange As System.Windows.Forms.GroupBox
    Friend WithEvents grpAbsoluteChange As System.Windows.Forms.GroupBox
    Friend WithEvents btnEditWindowSettingsAbsolutPercentageChange As System.Windows.Forms.Button
    Friend WithEvents chkIncludeNorth As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeSouth As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeEast As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeWest As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeNorthEast As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeNorthWest As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeSouthEast As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeSouthWest As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeFlat As System.Windows.Forms.CheckBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents grpInclude As System.Windows.Forms.GroupBox
    Friend WithEvents btnTurnOffAllDirections As System.Windows.Forms.Button
    Friend WithEvents grpSetGlazingAndWindowSettings As System.Windows.Forms.GroupBox
    Friend WithEvents btnApplyGlazingAndWindowSettings As System.Windows.Forms.Button
    Friend WithEvents btnEditGlassTypeSetGlazingAndWindowSettings As System.Windows.Forms.Button
    Friend WithEvents btnEditWindowSettingsSetGlazingAndWindowSettings As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
