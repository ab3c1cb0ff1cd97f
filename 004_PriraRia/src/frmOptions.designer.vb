Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpGrid As System.Windows.Forms.GroupBox
    Friend WithEvents nudXAxisGridSpacing As PriraRia.ctlNumericUpDown
    Friend WithEvents lblYAxisGridSpacing As System.Windows.Forms.Label
    Friend WithEvents lblXAxisGridSpacing As System.Windows.Forms.Label
    Friend WithEvents nudYAxisGridSpacing As PriraRia.ctlNumericUpDown
    Friend WithEvents nudUndoRedoStackSizeMB As PriraRia.ctlNumericUpDown
    Friend WithEvents lblUndoRedoStackSizeMB As System.Windows.Forms.Label
    Friend WithEvents chkShowVerboseErrorMessages As System.Windows.Forms.CheckBox
    Friend WithEvents lblPanningIncrement As System.Windows.Forms.Label
    Friend WithEvents grpWarnings As System.Windows.Forms.GroupBox
    Friend WithEvents nudPanningIncrement As PriraRia.ctlNumericUpDown
    Friend WithEvents lblDefaultExternalSurfaceThicknessInMetres As System.Windows.Forms.Label
    Friend WithEvents nudDefaultExternalSurfaceThicknessInMetres As PriraRia.ctlNumericUpDown
    Friend WithEvents lbl2DLineThicknessInPixels As System.Windows.Forms.Label
    Friend WithEvents nud2DLineThicknessInPixels As PriraRia.ctlNumericUpDown
    Friend WithEvents grp3DColours As System.Windows.Forms.GroupBox
    Friend WithEvents btnWall As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btnRoof As System.Windows.Forms.Button
    Friend WithEvents btnCeiling As System.Windows.Forms.Button
    Friend WithEvents btnDoor As System.Windows.Forms.Button
    Friend WithEvents btnFloor As System.Windows.Forms.Button
    Friend WithEvents btnWindow As System.Windows.Forms.Button
    Friend WithEvents btnBackground As System.Windows.Forms.Button
    Friend WithEvents btnResetToDefaults As System.Windows.Forms.Button
    Friend WithEvents lblIntellisnap As System.Windows.Forms.Label
    Friend WithEvents nudIntellisnap As PriraRia.ctlNumericUpDown
    Friend WithEvents btnTestErrorMessages As System.Windows.Forms.Button
    Friend WithEvents chkUseAdjacencyWithMaterial As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkReverseZoomScrollDirection As System.Windows.Forms.CheckBox
    Friend WithEvents btnWarningsTurnAllOn As System.Windows.Forms.Button
    Friend WithEvents gpUndo As System.Windows.Forms.GroupBox
    Friend WithEvents chkUndoRedoCompress As System.Windows.Forms.CheckBox
    Friend WithEvents lblUndoRedoCompress As System.Windows.Forms.Label
    Friend WithEvents txtCC_Validation_Code As System.Windows.Forms.TextBox
    Friend WithEvents lblCC_Validaton_Code As System.Windows.Forms.Label
    Friend WithEvents grpGraphicalEditing As System.Windows.Forms.GroupBox
    Friend WithEvents grpPayPerClick As System.Windows.Forms.GroupBox
    Friend WithEvents lblCarbonCheckerCode As System.Windows.Forms.Label
    Friend WithEvents nudMeasurementLineThicknessInPixels As PriraRia.ctlNumericUpDown
    Friend WithEvents lblMeasurementLineThicknessInPixels As System.Windows.Forms.Label
    Friend WithEvents btnTSC As System.Windows.Forms.Button

    ' ***************************************************************************************************************
    ' Windows Form Designer generated code
    ' ***************************************************************************************************************
#Region "Windows Form Designer generated code"
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.grpGrid = New System.Windows.Forms.GroupBox
        Me.nudYAxisGridSpacing = New PriraRia.ctlNumericUpDown
        Me.lblYAxisGridSpacing = New System.Windows.Forms.Label
        Me.nudXAxisGridSpacing = New PriraRia.ctlNumericUpDown
        Me.lblXAxisGridSpacing = New System.Windows.Forms.Label
        Me.lblUndoRedoStackSizeMB = New System.Windows.Forms.Label
        Me.chkShowVerboseErrorMessages = New System.Windows.Forms.CheckBox
        Me.lblPanningIncrement = New System.Windows.Forms.Label
        Me.grpWarnings = New System.Windows.Forms.GroupBox
        Me.btnWarningsTurnAllOn = New System.Windows.Forms.Button
        Me.btnTestErrorMessages = New System.Windows.Forms.Button
        Me.lblDefaultExternalSurfaceThicknessInMetres = New System.Windows.Forms.Label
        Me.lbl2DLineThicknessInPixels = New System.Windows.Forms.Label
        Me.grp3DColours = New System.Windows.Forms.GroupBox
        Me.btnTSC = New System.Windows.Forms.Button
        Me.btnResetToDefaults = New System.Windows.Forms.Button
        Me.btnBackground = New System.Windows.Forms.Button
        Me.btnWindow = New System.Windows.Forms.Button
        Me.btnDoor = New System.Windows.Forms.Button
        Me.btnFloor = New System.Windows.Forms.Button
        Me.btnCeiling = New System.Windows.Forms.Button
        Me.btnRoof = New System.Windows.Forms.Button
        Me.btnWall = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.lblIntellisnap = New System.Windows.Forms.Label
        Me.chkUseAdjacencyWithMaterial = New System.Windows.Forms.CheckBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkReverseZoomScrollDirection = New System.Windows.Forms.CheckBox
        Me.gpUndo = New System.Windows.Forms.GroupBox
        Me.chkUndoRedoCompress = New System.Windows.Forms.CheckBox
        Me.nudUndoRedoStackSizeMB = New PriraRia.ctlNumericUpDown
        Me.lblUndoRedoCompress = New System.Windows.Forms.Label
        Me.lblCC_Validaton_Code = New System.Windows.Forms.Label
        Me.txtCC_Validation_Code = New System.Windows.Forms.TextBox
        Me.grpGraphicalEditing = New System.Windows.Forms.GroupBox
        Me.lblMeasurementLineThicknessInPixels = New System.Windows.Forms.Label
        Me.nudMeasurementLineThicknessInPixels = New PriraRia.ctlNumericUpDown
        Me.nudDefaultExternalSurfaceThicknessInMetres = New PriraRia.ctlNumericUpDown
        Me.nudPanningIncrement = New PriraRia.ctlNumericUpDown
        Me.nud2DLineThicknessInPixels = New PriraRia.ctlNumericUpDown
        Me.nudIntellisnap = New PriraRia.ctlNumericUpDown
        Me.grpPayPerClick = New System.Windows.Forms.GroupBox
        Me.lblCarbonCheckerCode = New System.Windows.Forms.Label
        Me.grpGrid.SuspendLayout()
        CType(Me.nudYAxisGridSpacing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudXAxisGridSpacing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWarnings.SuspendLayout()
        Me.grp3DColours.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gpUndo.SuspendLayout()
        CType(Me.nudUndoRedoStackSizeMB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGraphicalEditing.SuspendLayout()
        CType(Me.nudMeasurementLineThicknessInPixels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDefaultExternalSurfaceThicknessInMetres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPanningIncrement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nud2DLineThicknessInPixels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIntellisnap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPayPerClick.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(224, 488)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(400, 488)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'grpGrid
        '
        Me.grpGrid.Controls.Add(Me.nudYAxisGridSpacing)
        Me.grpGrid.Controls.Add(Me.nudXAxisGridSpacing)
        Me.grpGrid.Controls.Add(Me.lblYAxisGridSpacing)
        Me.grpGrid.Controls.Add(Me.lblXAxisGridSpacing)
        Me.grpGrid.Location = New System.Drawing.Point(8, 8)
        Me.grpGrid.Name = "grpGrid"
        Me.grpGrid.Size = New System.Drawing.Size(312, 80)
        Me.grpGrid.TabIndex = 0
        Me.grpGrid.TabStop = False
        Me.grpGrid.Text = "Grid Settings"
        '
        'nudYAxisGridSpacing
        '
        Me.nudYAxisGridSpacing.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudYAxisGridSpacing.DecimalPlaces = 3
        Me.nudYAxisGridSpacing.IncludeValueName = True
        Me.nudYAxisGridSpacing.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudYAxisGridSpacing.Location = New System.Drawing.Point(192, 48)
        Me.nudYAxisGridSpacing.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudYAxisGridSpacing.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudYAxisGridSpacing.Name = "nudYAxisGridSpacing"
        Me.nudYAxisGridSpacing.Size = New System.Drawing.Size(72, 20)
        Me.nudYAxisGridSpacing.TabIndex = 3
        Me.nudYAxisGridSpacing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudYAxisGridSpacing.UseBlankForOptional = False
        Me.nudYAxisGridSpacing.ValidationIconPadding = 6
        Me.nudYAxisGridSpacing.ValidationIcons = True
        Me.nudYAxisGridSpacing.Value = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudYAxisGridSpacing.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudYAxisGridSpacing.ValueNameLabel = Me.lblYAxisGridSpacing
        Me.nudYAxisGridSpacing.ValueNameRadioButton = Nothing
        Me.nudYAxisGridSpacing.ValueNameString = ""
        '
        'lblYAxisGridSpacing
        '
        Me.lblYAxisGridSpacing.Location = New System.Drawing.Point(16, 50)
        Me.lblYAxisGridSpacing.Name = "lblYAxisGridSpacing"
        Me.lblYAxisGridSpacing.Size = New System.Drawing.Size(128, 16)
        Me.lblYAxisGridSpacing.TabIndex = 2
        Me.lblYAxisGridSpacing.Text = "Y-Axis Grid Spacing (m)"
        '
        'nudXAxisGridSpacing
        '
        Me.nudXAxisGridSpacing.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudXAxisGridSpacing.DecimalPlaces = 3
        Me.nudXAxisGridSpacing.IncludeValueName = True
        Me.nudXAxisGridSpacing.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudXAxisGridSpacing.Location = New System.Drawing.Point(192, 16)
        Me.nudXAxisGridSpacing.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudXAxisGridSpacing.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudXAxisGridSpacing.Name = "nudXAxisGridSpacing"
        Me.nudXAxisGridSpacing.Size = New System.Drawing.Size(72, 20)
        Me.nudXAxisGridSpacing.TabIndex = 1
        Me.nudXAxisGridSpacing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudXAxisGridSpacing.UseBlankForOptional = False
        Me.nudXAxisGridSpacing.ValidationIconPadding = 6
        Me.nudXAxisGridSpacing.ValidationIcons = True
        Me.nudXAxisGridSpacing.Value = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudXAxisGridSpacing.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudXAxisGridSpacing.ValueNameLabel = Me.lblXAxisGridSpacing
        Me.nudXAxisGridSpacing.ValueNameRadioButton = Nothing
        Me.nudXAxisGridSpacing.ValueNameString = ""
        '
        'lblXAxisGridSpacing
        '
        Me.lblXAxisGridSpacing.AutoSize = True
        Me.lblXAxisGridSpacing.Location = New System.Drawing.Point(16, 18)
        Me.lblXAxisGridSpacing.Name = "lblXAxisGridSpacing"
        Me.lblXAxisGridSpacing.Size = New System.Drawing.Size(117, 13)
        Me.lblXAxisGridSpacing.TabIndex = 0
        Me.lblXAxisGridSpacing.Text = "X-Axis Grid Spacing (m)"
        '
        'lblUndoRedoStackSizeMB
        '
        Me.lblUndoRedoStackSizeMB.AutoSize = True
        Me.lblUndoRedoStackSizeMB.Location = New System.Drawing.Point(8, 18)
        Me.lblUndoRedoStackSizeMB.Name = "lblUndoRedoStackSizeMB"
        Me.lblUndoRedoStackSizeMB.Size = New System.Drawing.Size(178, 13)
        Me.lblUndoRedoStackSizeMB.TabIndex = 0
        Me.lblUndoRedoStackSizeMB.Text = "Undo/Redo Memory Allocation (MB)"
        '
        'chkShowVerboseErrorMessages
        '
        Me.chkShowVerboseErrorMessages.Location = New System.Drawing.Point(8, 16)
        Me.chkShowVerboseErrorMessages.Name = "chkShowVerboseErrorMessages"
        Me.chkShowVerboseErrorMessages.Size = New System.Drawing.Size(184, 24)
        Me.chkShowVerboseErrorMessages.TabIndex = 0
        Me.chkShowVerboseErrorMessages.Text = "Show Verbose Error Messages"
        '
        'lblPanningIncrement
        '
        Me.lblPanningIncrement.AutoSize = True
        Me.lblPanningIncrement.Location = New System.Drawing.Point(8, 21)
        Me.lblPanningIncrement.Name = "lblPanningIncrement"
        Me.lblPanningIncrement.Size = New System.Drawing.Size(137, 13)
        Me.lblPanningIncrement.TabIndex = 0
        Me.lblPanningIncrement.Text = "Panning Increment in Pixels"
        '
        'grpWarnings
        '
        Me.grpWarnings.Controls.Add(Me.btnWarningsTurnAllOn)
        Me.grpWarnings.Controls.Add(Me.chkShowVerboseErrorMessages)
        Me.grpWarnings.Controls.Add(Me.btnTestErrorMessages)
        Me.grpWarnings.Location = New System.Drawing.Point(328, 8)
        Me.grpWarnings.Name = "grpWarnings"
        Me.grpWarnings.Size = New System.Drawing.Size(360, 80)
        Me.grpWarnings.TabIndex = 3
        Me.grpWarnings.TabStop = False
        Me.grpWarnings.Text = "Warnings/Errors"
        '
        'btnWarningsTurnAllOn
        '
        Me.btnWarningsTurnAllOn.BackColor = System.Drawing.SystemColors.Control
        Me.btnWarningsTurnAllOn.Location = New System.Drawing.Point(8, 38)
        Me.btnWarningsTurnAllOn.Name = "btnWarningsTurnAllOn"
        Me.btnWarningsTurnAllOn.Size = New System.Drawing.Size(344, 36)
        Me.btnWarningsTurnAllOn.TabIndex = 2
        Me.btnWarningsTurnAllOn.Text = "Show all warnings"
        Me.btnWarningsTurnAllOn.UseVisualStyleBackColor = False
        '
        'btnTestErrorMessages
        '
        Me.btnTestErrorMessages.BackColor = System.Drawing.SystemColors.Control
        Me.btnTestErrorMessages.Location = New System.Drawing.Point(245, 9)
        Me.btnTestErrorMessages.Name = "btnTestErrorMessages"
        Me.btnTestErrorMessages.Size = New System.Drawing.Size(59, 23)
        Me.btnTestErrorMessages.TabIndex = 1
        Me.btnTestErrorMessages.Text = "&Test"
        Me.btnTestErrorMessages.UseVisualStyleBackColor = False
        Me.btnTestErrorMessages.Visible = False
        '
        'lblDefaultExternalSurfaceThicknessInMetres
        '
        Me.lblDefaultExternalSurfaceThicknessInMetres.AutoSize = True
        Me.lblDefaultExternalSurfaceThicknessInMetres.Location = New System.Drawing.Point(8, 111)
        Me.lblDefaultExternalSurfaceThicknessInMetres.Name = "lblDefaultExternalSurfaceThicknessInMetres"
        Me.lblDefaultExternalSurfaceThicknessInMetres.Size = New System.Drawing.Size(204, 13)
        Me.lblDefaultExternalSurfaceThicknessInMetres.TabIndex = 6
        Me.lblDefaultExternalSurfaceThicknessInMetres.Text = "Default External Wall Thickness in Metres"
        '
        'lbl2DLineThicknessInPixels
        '
        Me.lbl2DLineThicknessInPixels.AutoSize = True
        Me.lbl2DLineThicknessInPixels.Location = New System.Drawing.Point(8, 81)
        Me.lbl2DLineThicknessInPixels.Name = "lbl2DLineThicknessInPixels"
        Me.lbl2DLineThicknessInPixels.Size = New System.Drawing.Size(137, 13)
        Me.lbl2DLineThicknessInPixels.TabIndex = 4
        Me.lbl2DLineThicknessInPixels.Text = "2D Line Thickness in Pixels"
        '
        'grp3DColours
        '
        Me.grp3DColours.Controls.Add(Me.btnTSC)
        Me.grp3DColours.Controls.Add(Me.btnResetToDefaults)
        Me.grp3DColours.Controls.Add(Me.btnBackground)
        Me.grp3DColours.Controls.Add(Me.btnWindow)
        Me.grp3DColours.Controls.Add(Me.btnDoor)
        Me.grp3DColours.Controls.Add(Me.btnFloor)
        Me.grp3DColours.Controls.Add(Me.btnCeiling)
        Me.grp3DColours.Controls.Add(Me.btnRoof)
        Me.grp3DColours.Controls.Add(Me.btnWall)
        Me.grp3DColours.Location = New System.Drawing.Point(8, 200)
        Me.grp3DColours.Name = "grp3DColours"
        Me.grp3DColours.Size = New System.Drawing.Size(312, 192)
        Me.grp3DColours.TabIndex = 2
        Me.grp3DColours.TabStop = False
        Me.grp3DColours.Text = "3D Colours"
        '
        'btnTSC
        '
        Me.btnTSC.Location = New System.Drawing.Point(120, 104)
        Me.btnTSC.Name = "btnTSC"
        Me.btnTSC.Size = New System.Drawing.Size(168, 23)
        Me.btnTSC.TabIndex = 7
        Me.btnTSC.Text = "Solar Collector"
        '
        'btnResetToDefaults
        '
        Me.btnResetToDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.btnResetToDefaults.Location = New System.Drawing.Point(104, 152)
        Me.btnResetToDefaults.Name = "btnResetToDefaults"
        Me.btnResetToDefaults.Size = New System.Drawing.Size(104, 23)
        Me.btnResetToDefaults.TabIndex = 8
        Me.btnResetToDefaults.Text = "Reset to Defaults"
        Me.btnResetToDefaults.UseVisualStyleBackColor = False
        '
        'btnBackground
        '
        Me.btnBackground.Location = New System.Drawing.Point(24, 104)
        Me.btnBackground.Name = "btnBackground"
        Me.btnBackground.Size = New System.Drawing.Size(88, 23)
        Me.btnBackground.TabIndex = 6
        Me.btnBackground.Text = "Background"
        '
        'btnWindow
        '
        Me.btnWindow.Location = New System.Drawing.Point(216, 64)
        Me.btnWindow.Name = "btnWindow"
        Me.btnWindow.Size = New System.Drawing.Size(75, 23)
        Me.btnWindow.TabIndex = 5
        Me.btnWindow.Text = "Window"
        '
        'btnDoor
        '
        Me.btnDoor.Location = New System.Drawing.Point(120, 64)
        Me.btnDoor.Name = "btnDoor"
        Me.btnDoor.Size = New System.Drawing.Size(75, 23)
        Me.btnDoor.TabIndex = 4
        Me.btnDoor.Text = "Door"
        '
        'btnFloor
        '
        Me.btnFloor.Location = New System.Drawing.Point(24, 64)
        Me.btnFloor.Name = "btnFloor"
        Me.btnFloor.Size = New System.Drawing.Size(75, 23)
        Me.btnFloor.TabIndex = 3
        Me.btnFloor.Text = "Floor"
        '
        'btnCeiling
        '
        Me.btnCeiling.Location = New System.Drawing.Point(216, 24)
        Me.btnCeiling.Name = "btnCeiling"
        Me.btnCeiling.Size = New System.Drawing.Size(75, 23)
        Me.btnCeiling.TabIndex = 2
        Me.btnCeiling.Text = "Ceiling"
        '
        'btnRoof
        '
        Me.btnRoof.Location = New System.Drawing.Point(120, 24)
        Me.btnRoof.Name = "btnRoof"
        Me.btnRoof.Size = New System.Drawing.Size(75, 23)
        Me.btnRoof.TabIndex = 1
        Me.btnRoof.Text = "Roof"
        '
        'btnWall
        '
        Me.btnWall.Location = New System.Drawing.Point(24, 24)
        Me.btnWall.Name = "btnWall"
        Me.btnWall.Size = New System.Drawing.Size(75, 23)
        Me.btnWall.TabIndex = 0
        Me.btnWall.Text = "Wall"
        '
        'lblIntellisnap
        '
        Me.lblIntellisnap.AutoSize = True
        Me.lblIntellisnap.Location = New System.Drawing.Point(8, 141)
        Me.lblIntellisnap.Name = "lblIntellisnap"
        Me.lblIntellisnap.Size = New System.Drawing.Size(168, 13)
        Me.lblIntellisnap.TabIndex = 8
        Me.lblIntellisnap.Text = "Intelligent Snapping Tolerance (m)"
        '
        'chkUseAdjacencyWithMaterial
        '
        Me.chkUseAdjacencyWithMaterial.Location = New System.Drawing.Point(16, 72)
        Me.chkUseAdjacencyWithMaterial.Name = "chkUseAdjacencyWithMaterial"
        Me.chkUseAdjacencyWithMaterial.Size = New System.Drawing.Size(168, 16)
        Me.chkUseAdjacencyWithMaterial.TabIndex = 1
        Me.chkUseAdjacencyWithMaterial.Text = "Use Adjacency With Material"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkUseAdjacencyWithMaterial)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 96)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(312, 96)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Advanced Settings"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 40)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "You should only change these settings if you are an expert and fully understand wh" & _
            "at they mean or have been advised to by PrireRel"
        '
        'chkReverseZoomScrollDirection
        '
        Me.chkReverseZoomScrollDirection.Location = New System.Drawing.Point(11, 167)
        Me.chkReverseZoomScrollDirection.Name = "chkReverseZoomScrollDirection"
        Me.chkReverseZoomScrollDirection.Size = New System.Drawing.Size(264, 19)
        Me.chkReverseZoomScrollDirection.TabIndex = 10
        Me.chkReverseZoomScrollDirection.Text = "Reverse Zoom Scroll Direction"
        '
        'gpUndo
        '
        Me.gpUndo.Controls.Add(Me.chkUndoRedoCompress)
        Me.gpUndo.Controls.Add(Me.lblUndoRedoStackSizeMB)
        Me.gpUndo.Controls.Add(Me.nudUndoRedoStackSizeMB)
        Me.gpUndo.Controls.Add(Me.lblUndoRedoCompress)
        Me.gpUndo.Location = New System.Drawing.Point(328, 96)
        Me.gpUndo.Name = "gpUndo"
        Me.gpUndo.Size = New System.Drawing.Size(360, 96)
        Me.gpUndo.TabIndex = 4
        Me.gpUndo.TabStop = False
        Me.gpUndo.Text = "Settings for Undo / Redo"
        '
        'chkUndoRedoCompress
        '
        Me.chkUndoRedoCompress.Location = New System.Drawing.Point(8, 38)
        Me.chkUndoRedoCompress.Name = "chkUndoRedoCompress"
        Me.chkUndoRedoCompress.Size = New System.Drawing.Size(296, 16)
        Me.chkUndoRedoCompress.TabIndex = 2
        Me.chkUndoRedoCompress.Text = "Compress Undo/Redo Entries"
        '
        'nudUndoRedoStackSizeMB
        '
        Me.nudUndoRedoStackSizeMB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudUndoRedoStackSizeMB.IncludeValueName = True
        Me.nudUndoRedoStackSizeMB.Location = New System.Drawing.Point(232, 14)
        Me.nudUndoRedoStackSizeMB.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudUndoRedoStackSizeMB.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUndoRedoStackSizeMB.Name = "nudUndoRedoStackSizeMB"
        Me.nudUndoRedoStackSizeMB.Size = New System.Drawing.Size(72, 20)
        Me.nudUndoRedoStackSizeMB.TabIndex = 1
        Me.nudUndoRedoStackSizeMB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudUndoRedoStackSizeMB.UseBlankForOptional = False
        Me.nudUndoRedoStackSizeMB.ValidationIconPadding = 6
        Me.nudUndoRedoStackSizeMB.ValidationIcons = True
        Me.nudUndoRedoStackSizeMB.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUndoRedoStackSizeMB.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudUndoRedoStackSizeMB.ValueNameLabel = Me.lblUndoRedoStackSizeMB
        Me.nudUndoRedoStackSizeMB.ValueNameRadioButton = Nothing
        Me.nudUndoRedoStackSizeMB.ValueNameString = ""
        '
        'lblUndoRedoCompress
        '
        Me.lblUndoRedoCompress.Location = New System.Drawing.Point(8, 60)
        Me.lblUndoRedoCompress.Name = "lblUndoRedoCompress"
        Me.lblUndoRedoCompress.Size = New System.Drawing.Size(344, 24)
        Me.lblUndoRedoCompress.TabIndex = 3
        Me.lblUndoRedoCompress.Text = "Ticking this option reduces the amount of memory, that is used for undo/redo, but" & _
            " decreases the performance"
        '
        'lblCC_Validaton_Code
        '
        Me.lblCC_Validaton_Code.AutoSize = True
        Me.lblCC_Validaton_Code.Location = New System.Drawing.Point(8, 18)
        Me.lblCC_Validaton_Code.Name = "lblCC_Validaton_Code"
        Me.lblCC_Validaton_Code.Size = New System.Drawing.Size(112, 13)
        Me.lblCC_Validaton_Code.TabIndex = 0
        Me.lblCC_Validaton_Code.Text = "Carbon Checker Code"
        '
        'txtCC_Validation_Code
        '
        Me.txtCC_Validation_Code.Location = New System.Drawing.Point(136, 16)
        Me.txtCC_Validation_Code.Name = "txtCC_Validation_Code"
        Me.txtCC_Validation_Code.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCC_Validation_Code.Size = New System.Drawing.Size(160, 20)
        Me.txtCC_Validation_Code.TabIndex = 1
        '
        'grpGraphicalEditing
        '
        Me.grpGraphicalEditing.Controls.Add(Me.lblMeasurementLineThicknessInPixels)
        Me.grpGraphicalEditing.Controls.Add(Me.nudMeasurementLineThicknessInPixels)
        Me.grpGraphicalEditing.Controls.Add(Me.nudDefaultExternalSurfaceThicknessInMetres)
        Me.grpGraphicalEditing.Controls.Add(Me.lbl2DLineThicknessInPixels)
        Me.grpGraphicalEditing.Controls.Add(Me.lblPanningIncrement)
        Me.grpGraphicalEditing.Controls.Add(Me.chkReverseZoomScrollDirection)
        Me.grpGraphicalEditing.Controls.Add(Me.nudPanningIncrement)
        Me.grpGraphicalEditing.Controls.Add(Me.nud2DLineThicknessInPixels)
        Me.grpGraphicalEditing.Controls.Add(Me.lblDefaultExternalSurfaceThicknessInMetres)
        Me.grpGraphicalEditing.Controls.Add(Me.lblIntellisnap)
        Me.grpGraphicalEditing.Controls.Add(Me.nudIntellisnap)
        Me.grpGraphicalEditing.Location = New System.Drawing.Point(328, 200)
        Me.grpGraphicalEditing.Name = "grpGraphicalEditing"
        Me.grpGraphicalEditing.Size = New System.Drawing.Size(360, 192)
        Me.grpGraphicalEditing.TabIndex = 5
        Me.grpGraphicalEditing.TabStop = False
        Me.grpGraphicalEditing.Text = "Graphical Editing"
        '
        'lblMeasurementLineThicknessInPixels
        '
        Me.lblMeasurementLineThicknessInPixels.Location = New System.Drawing.Point(8, 42)
        Me.lblMeasurementLineThicknessInPixels.Name = "lblMeasurementLineThicknessInPixels"
        Me.lblMeasurementLineThicknessInPixels.Size = New System.Drawing.Size(204, 30)
        Me.lblMeasurementLineThicknessInPixels.TabIndex = 2
        Me.lblMeasurementLineThicknessInPixels.Text = "Measurement Line Thickness in Pixel (PDF and picture import)"
        '
        'nudMeasurementLineThicknessInPixels
        '
        Me.nudMeasurementLineThicknessInPixels.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudMeasurementLineThicknessInPixels.IncludeValueName = True
        Me.nudMeasurementLineThicknessInPixels.Location = New System.Drawing.Point(232, 47)
        Me.nudMeasurementLineThicknessInPixels.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudMeasurementLineThicknessInPixels.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMeasurementLineThicknessInPixels.Name = "nudMeasurementLineThicknessInPixels"
        Me.nudMeasurementLineThicknessInPixels.Size = New System.Drawing.Size(72, 20)
        Me.nudMeasurementLineThicknessInPixels.TabIndex = 3
        Me.nudMeasurementLineThicknessInPixels.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudMeasurementLineThicknessInPixels.UseBlankForOptional = False
        Me.nudMeasurementLineThicknessInPixels.ValidationIconPadding = 6
        Me.nudMeasurementLineThicknessInPixels.ValidationIcons = True
        Me.nudMeasurementLineThicknessInPixels.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMeasurementLineThicknessInPixels.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudMeasurementLineThicknessInPixels.ValueNameLabel = Me.lblMeasurementLineThicknessInPixels
        Me.nudMeasurementLineThicknessInPixels.ValueNameRadioButton = Nothing
        Me.nudMeasurementLineThicknessInPixels.ValueNameString = ""
        '
        'nudDefaultExternalSurfaceThicknessInMetres
        '
        Me.nudDefaultExternalSurfaceThicknessInMetres.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudDefaultExternalSurfaceThicknessInMetres.DecimalPlaces = 4
        Me.nudDefaultExternalSurfaceThicknessInMetres.IncludeValueName = True
        Me.nudDefaultExternalSurfaceThicknessInMetres.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudDefaultExternalSurfaceThicknessInMetres.Location = New System.Drawing.Point(232, 107)
        Me.nudDefaultExternalSurfaceThicknessInMetres.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudDefaultExternalSurfaceThicknessInMetres.Name = "nudDefaultExternalSurfaceThicknessInMetres"
        Me.nudDefaultExternalSurfaceThicknessInMetres.Size = New System.Drawing.Size(72, 20)
        Me.nudDefaultExternalSurfaceThicknessInMetres.TabIndex = 7
        Me.nudDefaultExternalSurfaceThicknessInMetres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDefaultExternalSurfaceThicknessInMetres.UseBlankForOptional = False
        Me.nudDefaultExternalSurfaceThicknessInMetres.ValidationIconPadding = 6
        Me.nudDefaultExternalSurfaceThicknessInMetres.ValidationIcons = True
        Me.nudDefaultExternalSurfaceThicknessInMetres.Value = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudDefaultExternalSurfaceThicknessInMetres.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudDefaultExternalSurfaceThicknessInMetres.ValueNameLabel = Me.lblDefaultExternalSurfaceThicknessInMetres
        Me.nudDefaultExternalSurfaceThicknessInMetres.ValueNameRadioButton = Nothing
        Me.nudDefaultExternalSurfaceThicknessInMetres.ValueNameString = ""
        '
        'nudPanningIncrement
        '
        Me.nudPanningIncrement.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudPanningIncrement.IncludeValueName = True
        Me.nudPanningIncrement.Location = New System.Drawing.Point(232, 17)
        Me.nudPanningIncrement.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudPanningIncrement.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPanningIncrement.Name = "nudPanningIncrement"
        Me.nudPanningIncrement.Size = New System.Drawing.Size(72, 20)
        Me.nudPanningIncrement.TabIndex = 1
        Me.nudPanningIncrement.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudPanningIncrement.UseBlankForOptional = False
        Me.nudPanningIncrement.ValidationIconPadding = 6
        Me.nudPanningIncrement.ValidationIcons = True
        Me.nudPanningIncrement.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPanningIncrement.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudPanningIncrement.ValueNameLabel = Me.lblPanningIncrement
        Me.nudPanningIncrement.ValueNameRadioButton = Nothing
        Me.nudPanningIncrement.ValueNameString = ""
        '
        'nud2DLineThicknessInPixels
        '
        Me.nud2DLineThicknessInPixels.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nud2DLineThicknessInPixels.IncludeValueName = True
        Me.nud2DLineThicknessInPixels.Location = New System.Drawing.Point(232, 77)
        Me.nud2DLineThicknessInPixels.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nud2DLineThicknessInPixels.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nud2DLineThicknessInPixels.Name = "nud2DLineThicknessInPixels"
        Me.nud2DLineThicknessInPixels.Size = New System.Drawing.Size(72, 20)
        Me.nud2DLineThicknessInPixels.TabIndex = 5
        Me.nud2DLineThicknessInPixels.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud2DLineThicknessInPixels.UseBlankForOptional = False
        Me.nud2DLineThicknessInPixels.ValidationIconPadding = 6
        Me.nud2DLineThicknessInPixels.ValidationIcons = True
        Me.nud2DLineThicknessInPixels.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nud2DLineThicknessInPixels.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nud2DLineThicknessInPixels.ValueNameLabel = Me.lbl2DLineThicknessInPixels
        Me.nud2DLineThicknessInPixels.ValueNameRadioButton = Nothing
        Me.nud2DLineThicknessInPixels.ValueNameString = ""
        '
        'nudIntellisnap
        '
        Me.nudIntellisnap.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudIntellisnap.DecimalPlaces = 4
        Me.nudIntellisnap.IncludeValueName = True
        Me.nudIntellisnap.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nudIntellisnap.Location = New System.Drawing.Point(232, 137)
        Me.nudIntellisnap.Minimum = New Decimal(New Integer() {25, 0, 0, 196608})
        Me.nudIntellisnap.Name = "nudIntellisnap"
        Me.nudIntellisnap.Size = New System.Drawing.Size(72, 20)
        Me.nudIntellisnap.TabIndex = 9
        Me.nudIntellisnap.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudIntellisnap.UseBlankForOptional = False
        Me.nudIntellisnap.ValidationIconPadding = 6
        Me.nudIntellisnap.ValidationIcons = True
        Me.nudIntellisnap.Value = New Decimal(New Integer() {25, 0, 0, 196608})
        Me.nudIntellisnap.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudIntellisnap.ValueNameLabel = Me.lblIntellisnap
        Me.nudIntellisnap.ValueNameRadioButton = Nothing
        Me.nudIntellisnap.ValueNameString = ""
        '
        'grpPayPerClick
        '
        Me.grpPayPerClick.Controls.Add(Me.lblCarbonCheckerCode)
        Me.grpPayPerClick.Controls.Add(Me.txtCC_Validation_Code)
        Me.grpPayPerClick.Controls.Add(Me.lblCC_Validaton_Code)
        Me.grpPayPerClick.Location = New System.Drawing.Point(8, 400)
        Me.grpPayPerClick.Name = "grpPayPerClick"
        Me.grpPayPerClick.Size = New System.Drawing.Size(680, 80)
        Me.grpPayPerClick.TabIndex = 6
        Me.grpPayPerClick.TabStop = False
        Me.grpPayPerClick.Text = "Pay-Per-Click"
        '
        'lblCarbonCheckerCode
        '
        Me.lblCarbonCheckerCode.Location = New System.Drawing.Point(304, 16)
        Me.lblCarbonCheckerCode.Name = "lblCarbonCheckerCode"
        Me.lblCarbonCheckerCode.Size = New System.Drawing.Size(360, 56)
        Me.lblCarbonCheckerCode.TabIndex = 2
        Me.lblCarbonCheckerCode.Text = "<TEXT>"
        '
        'frmOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(714, 528)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpPayPerClick)
        Me.Controls.Add(Me.grpGraphicalEditing)
        Me.Controls.Add(Me.gpUndo)
        Me.Controls.Add(Me.grp3DColours)
        Me.Controls.Add(Me.grpWarnings)
        Me.Controls.Add(Me.grpGrid)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "tools_options.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.grpGrid.ResumeLayout(False)
        Me.grpGrid.PerformLayout()
        CType(Me.nudYAxisGridSpacing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudXAxisGridSpacing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWarnings.ResumeLayout(False)
        Me.grp3DColours.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.gpUndo.ResumeLayout(False)
        Me.gpUndo.PerformLayout()
        CType(Me.nudUndoRedoStackSizeMB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGraphicalEditing.ResumeLayout(False)
        Me.grpGraphicalEditing.PerformLayout()
        CType(Me.nudMeasurementLineThicknessInPixels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDefaultExternalSurfaceThicknessInMetres, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPanningIncrement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nud2DLineThicknessInPixels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIntellisnap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPayPerClick.ResumeLayout(False)
        Me.grpPayPerClick.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
