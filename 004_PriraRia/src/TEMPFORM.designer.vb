<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TEMPFORM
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

    Friend WithEvents tabctrlMain As System.Windows.Forms.TabControl
    Friend WithEvents tabProjectDetails As System.Windows.Forms.TabPage
    Friend WithEvents txtBuildingDetails As System.Windows.Forms.TextBox
    Friend WithEvents lblBuildingDetails As System.Windows.Forms.Label
    Friend WithEvents btnAddZone As System.Windows.Forms.Button
    Friend WithEvents lblNumberOfZones As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfZonesLabel As System.Windows.Forms.Label
    Friend WithEvents txtProjectName As System.Windows.Forms.TextBox
    Friend WithEvents lblProjectName As System.Windows.Forms.Label
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents btnEditRoof As System.Windows.Forms.Button
    Friend WithEvents btnEditLayer As System.Windows.Forms.Button
    Friend WithEvents grpDefaultGlassType As System.Windows.Forms.GroupBox
    Friend WithEvents nudGlassUValue As PriraRia.ctlNumericUpDown
    Friend WithEvents lblGlassUValue As System.Windows.Forms.Label
    Friend WithEvents grpDefaultConstructionForRoofs As System.Windows.Forms.GroupBox
    Friend WithEvents nudRoofUValue As PriraRia.ctlNumericUpDown
    Friend WithEvents lblRoofUValue As System.Windows.Forms.Label
    Friend WithEvents cboRoofType As System.Windows.Forms.ComboBox
    Friend WithEvents lblRoofType As System.Windows.Forms.Label
    Friend WithEvents grpDefaultConstructionForLayers As System.Windows.Forms.GroupBox
    Friend WithEvents nudLayerUValue As PriraRia.ctlNumericUpDown
    Friend WithEvents lblLayerUValue As System.Windows.Forms.Label
    Friend WithEvents cboLayerType As System.Windows.Forms.ComboBox
    Friend WithEvents lblLayerType As System.Windows.Forms.Label
    Friend WithEvents grpDefaultConstructionForWalls As System.Windows.Forms.GroupBox
    Friend WithEvents nudWallUValue As PriraRia.ctlNumericUpDown
    Friend WithEvents lblWallUValue As System.Windows.Forms.Label
    Friend WithEvents cboWallType As System.Windows.Forms.ComboBox
    Friend WithEvents lblWallType As System.Windows.Forms.Label
    Friend WithEvents cboWeatherZone As System.Windows.Forms.ComboBox
    Friend WithEvents lblWeatherZone As System.Windows.Forms.Label
    Friend WithEvents tabHVACSystem As System.Windows.Forms.TabPage
    Friend WithEvents cboHeatSource As System.Windows.Forms.ComboBox
    Friend WithEvents lblHeatSource As System.Windows.Forms.Label
    Friend WithEvents cboFuelType As System.Windows.Forms.ComboBox
    Friend WithEvents lblFuelType As System.Windows.Forms.Label
    Friend WithEvents nudAuxEnergy As PriraRia.ctlNumericUpDown
    Friend WithEvents lblAuxEnergy As System.Windows.Forms.Label
    Friend WithEvents nudHeatSSEFF As PriraRia.ctlNumericUpDown
    Friend WithEvents lblHeatSSEFF As System.Windows.Forms.Label
    Friend WithEvents nudCoolSSEER As PriraRia.ctlNumericUpDown
    Friend WithEvents lblCoolSSEER As System.Windows.Forms.Label
    Friend WithEvents cboNotionalGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblNotionalGroup As System.Windows.Forms.Label
    Friend WithEvents cboHVACType As System.Windows.Forms.ComboBox
    Friend WithEvents lblHVACType As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TEMPFORM))
        Me.tabctrlMain = New System.Windows.Forms.TabControl()
        Me.tabProjectDetails = New System.Windows.Forms.TabPage()
        Me.txtBuildingDetails = New System.Windows.Forms.TextBox()
        Me.lblBuildingDetails = New System.Windows.Forms.Label()
        Me.btnAddZone = New System.Windows.Forms.Button()
        Me.lblNumberOfZones = New System.Windows.Forms.Label()
        Me.lblNumberOfZonesLabel = New System.Windows.Forms.Label()
        Me.txtProjectName = New System.Windows.Forms.TextBox()
        Me.lblProjectName = New System.Windows.Forms.Label()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.btnEditRoof = New System.Windows.Forms.Button()
        Me.btnEditLayer = New System.Windows.Forms.Button()
        Me.grpDefaultGlassType = New System.Windows.Forms.GroupBox()
        Me.nudGlassUValue = New PriraRia.ctlNumericUpDown()
        Me.lblGlassUValue = New System.Windows.Forms.Label()
        Me.grpDefaultConstructionForRoofs = New System.Windows.Forms.GroupBox()
        Me.nudRoofUValue = New PriraRia.ctlNumericUpDown()
        Me.lblRoofUValue = New System.Windows.Forms.Label()
        Me.cboRoofType = New System.Windows.Forms.ComboBox()
        Me.lblRoofType = New System.Windows.Forms.Label()
        Me.grpDefaultConstructionForLayers = New System.Windows.Forms.GroupBox()
        Me.nudLayerUValue = New PriraRia.ctlNumericUpDown()
        Me.lblLayerUValue = New System.Windows.Forms.Label()
        Me.cboLayerType = New System.Windows.Forms.ComboBox()
        Me.lblLayerType = New System.Windows.Forms.Label()
        Me.grpDefaultConstructionForWalls = New System.Windows.Forms.GroupBox()
        Me.nudWallUValue = New PriraRia.ctlNumericUpDown()
        Me.lblWallUValue = New System.Windows.Forms.Label()
        Me.cboWallType = New System.Windows.Forms.ComboBox()
        Me.lblWallType = New System.Windows.Forms.Label()
        Me.cboWeatherZone = New System.Windows.Forms.ComboBox()
        Me.lblWeatherZone = New System.Windows.Forms.Label()
        Me.tabHVACSystem = New System.Windows.Forms.TabPage()
        Me.cboHeatSource = New System.Windows.Forms.ComboBox()
        Me.lblHeatSource = New System.Windows.Forms.Label()
        Me.cboFuelType = New System.Windows.Forms.ComboBox()
        Me.lblFuelType = New System.Windows.Forms.Label()
        Me.nudAuxEnergy = New PriraRia.ctlNumericUpDown()
        Me.lblAuxEnergy = New System.Windows.Forms.Label()
        Me.nudHeatSSEFF = New PriraRia.ctlNumericUpDown()
        Me.lblHeatSSEFF = New System.Windows.Forms.Label()
        Me.nudCoolSSEER = New PriraRia.ctlNumericUpDown()
        Me.lblCoolSSEER = New System.Windows.Forms.Label()
        Me.cboNotionalGroup = New System.Windows.Forms.ComboBox()
        Me.lblNotionalGroup = New System.Windows.Forms.Label()
        Me.cboHVACType = New System.Windows.Forms.ComboBox()
        Me.lblHVACType = New System.Windows.Forms.Label()
        Me.tabctrlMain.SuspendLayout()
        Me.tabProjectDetails.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.grpDefaultGlassType.SuspendLayout()
        CType(Me.nudGlassUValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDefaultConstructionForRoofs.SuspendLayout()
        CType(Me.nudRoofUValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDefaultConstructionForLayers.SuspendLayout()
        CType(Me.nudLayerUValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDefaultConstructionForWalls.SuspendLayout()
        CType(Me.nudWallUValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHVACSystem.SuspendLayout()
        CType(Me.nudAuxEnergy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeatSSEFF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCoolSSEER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabctrlMain
        '
        Me.tabctrlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabctrlMain.Controls.Add(Me.tabProjectDetails)
        Me.tabctrlMain.Controls.Add(Me.tabGeneral)
        Me.tabctrlMain.Controls.Add(Me.tabHVACSystem)
        Me.tabctrlMain.HotTrack = True
        Me.tabctrlMain.Location = New System.Drawing.Point(29, 72)
        Me.tabctrlMain.Name = "tabctrlMain"
        Me.tabctrlMain.SelectedIndex = 0
        Me.tabctrlMain.Size = New System.Drawing.Size(942, 550)
        Me.tabctrlMain.TabIndex = 2
        Me.tabctrlMain.Visible = False
        '
        'tabProjectDetails
        '
        Me.tabProjectDetails.Controls.Add(Me.txtBuildingDetails)
        Me.tabProjectDetails.Controls.Add(Me.lblBuildingDetails)
        Me.tabProjectDetails.Controls.Add(Me.btnAddZone)
        Me.tabProjectDetails.Controls.Add(Me.lblNumberOfZones)
        Me.tabProjectDetails.Controls.Add(Me.lblNumberOfZonesLabel)
        Me.tabProjectDetails.Controls.Add(Me.txtProjectName)
        Me.tabProjectDetails.Controls.Add(Me.lblProjectName)
        Me.tabProjectDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabProjectDetails.Name = "tabProjectDetails"
        Me.tabProjectDetails.Size = New System.Drawing.Size(934, 524)
        Me.tabProjectDetails.TabIndex = 0
        Me.tabProjectDetails.Text = "Project Details"
        '
        'txtBuildingDetails
        '
        Me.txtBuildingDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBuildingDetails.Location = New System.Drawing.Point(184, 112)
        Me.txtBuildingDetails.Multiline = True
        Me.txtBuildingDetails.Name = "txtBuildingDetails"
        Me.txtBuildingDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBuildingDetails.Size = New System.Drawing.Size(686, 366)
        Me.txtBuildingDetails.TabIndex = 8
        Me.txtBuildingDetails.Text = ""
        '
        'lblBuildingDetails
        '
        Me.lblBuildingDetails.Location = New System.Drawing.Point(56, 112)
        Me.lblBuildingDetails.Name = "lblBuildingDetails"
        Me.lblBuildingDetails.Size = New System.Drawing.Size(96, 16)
        Me.lblBuildingDetails.TabIndex = 7
        Me.lblBuildingDetails.Text = "Building Details"
        '
        'btnAddZone
        '
        Me.btnAddZone.Location = New System.Drawing.Point(224, 64)
        Me.btnAddZone.Name = "btnAddZone"
        Me.btnAddZone.Size = New System.Drawing.Size(104, 24)
        Me.btnAddZone.TabIndex = 6
        Me.btnAddZone.Text = "Add Zone"
        '
        'lblNumberOfZones
        '
        Me.lblNumberOfZones.Location = New System.Drawing.Point(184, 72)
        Me.lblNumberOfZones.Name = "lblNumberOfZones"
        Me.lblNumberOfZones.Size = New System.Drawing.Size(40, 16)
        Me.lblNumberOfZones.TabIndex = 5
        Me.lblNumberOfZones.Text = "0"
        '
        'lblNumberOfZonesLabel
        '
        Me.lblNumberOfZonesLabel.Location = New System.Drawing.Point(56, 72)
        Me.lblNumberOfZonesLabel.Name = "lblNumberOfZonesLabel"
        Me.lblNumberOfZonesLabel.Size = New System.Drawing.Size(112, 16)
        Me.lblNumberOfZonesLabel.TabIndex = 2
        Me.lblNumberOfZonesLabel.Text = "Number Of Zones"
        '
        'txtProjectName
        '
        Me.txtProjectName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProjectName.Location = New System.Drawing.Point(184, 32)
        Me.txtProjectName.Name = "txtProjectName"
        Me.txtProjectName.Size = New System.Drawing.Size(686, 20)
        Me.txtProjectName.TabIndex = 1
        Me.txtProjectName.Text = ""
        '
        'lblProjectName
        '
        Me.lblProjectName.Location = New System.Drawing.Point(56, 32)
        Me.lblProjectName.Name = "lblProjectName"
        Me.lblProjectName.Size = New System.Drawing.Size(112, 16)
        Me.lblProjectName.TabIndex = 0
        Me.lblProjectName.Text = "Project Name:"
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.btnEditRoof)
        Me.tabGeneral.Controls.Add(Me.btnEditLayer)
        Me.tabGeneral.Controls.Add(Me.grpDefaultGlassType)
        Me.tabGeneral.Controls.Add(Me.grpDefaultConstructionForRoofs)
        Me.tabGeneral.Controls.Add(Me.grpDefaultConstructionForLayers)
        Me.tabGeneral.Controls.Add(Me.grpDefaultConstructionForWalls)
        Me.tabGeneral.Controls.Add(Me.cboWeatherZone)
        Me.tabGeneral.Controls.Add(Me.lblWeatherZone)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(934, 524)
        Me.tabGeneral.TabIndex = 1
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.Visible = False
        '
        'btnEditRoof
        '
        Me.btnEditRoof.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnEditRoof.Location = New System.Drawing.Point(523, 475)
        Me.btnEditRoof.Name = "btnEditRoof"
        Me.btnEditRoof.Size = New System.Drawing.Size(112, 32)
        Me.btnEditRoof.TabIndex = 7
        Me.btnEditRoof.Text = "&Edit Roof"
        '
        'btnEditLayer
        '
        Me.btnEditLayer.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnEditLayer.Location = New System.Drawing.Point(259, 475)
        Me.btnEditLayer.Name = "btnEditLayer"
        Me.btnEditLayer.Size = New System.Drawing.Size(112, 32)
        Me.btnEditLayer.TabIndex = 6
        Me.btnEditLayer.Text = "&Edit Layer"
        '
        'grpDefaultGlassType
        '
        Me.grpDefaultGlassType.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.grpDefaultGlassType.Controls.Add(Me.nudGlassUValue)
        Me.grpDefaultGlassType.Controls.Add(Me.lblGlassUValue)
        Me.grpDefaultGlassType.Location = New System.Drawing.Point(524, 291)
        Me.grpDefaultGlassType.Name = "grpDefaultGlassType"
        Me.grpDefaultGlassType.Size = New System.Drawing.Size(280, 96)
        Me.grpDefaultGlassType.TabIndex = 5
        Me.grpDefaultGlassType.TabStop = False
        Me.grpDefaultGlassType.Text = "Default Glass Type"
        '
        'nudGlassUValue
        '
        Me.nudGlassUValue.DecimalPlaces = 1
        Me.nudGlassUValue.IncludeValueName = True
        Me.nudGlassUValue.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudGlassUValue.Location = New System.Drawing.Point(136, 32)
        Me.nudGlassUValue.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudGlassUValue.Name = "nudGlassUValue"
        Me.nudGlassUValue.Size = New System.Drawing.Size(72, 20)
        Me.nudGlassUValue.TabIndex = 5
        Me.nudGlassUValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGlassUValue.UseBlankForOptional = False
        Me.nudGlassUValue.ValidationIconPadding = 6
        Me.nudGlassUValue.ValidationIcons = True
        Me.nudGlassUValue.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudGlassUValue.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudGlassUValue.ValueNameLabel = Nothing
        Me.nudGlassUValue.ValueNameString = ""
        '
        'lblGlassUValue
        '
        Me.lblGlassUValue.Location = New System.Drawing.Point(16, 32)
        Me.lblGlassUValue.Name = "lblGlassUValue"
        Me.lblGlassUValue.Size = New System.Drawing.Size(112, 16)
        Me.lblGlassUValue.TabIndex = 4
        Me.lblGlassUValue.Text = "U-Value"
        '
        'grpDefaultConstructionForRoofs
        '
        Me.grpDefaultConstructionForRoofs.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.grpDefaultConstructionForRoofs.Controls.Add(Me.nudRoofUValue)
        Me.grpDefaultConstructionForRoofs.Controls.Add(Me.lblRoofUValue)
        Me.grpDefaultConstructionForRoofs.Controls.Add(Me.cboRoofType)
        Me.grpDefaultConstructionForRoofs.Controls.Add(Me.lblRoofType)
        Me.grpDefaultConstructionForRoofs.Location = New System.Drawing.Point(116, 291)
        Me.grpDefaultConstructionForRoofs.Name = "grpDefaultConstructionForRoofs"
        Me.grpDefaultConstructionForRoofs.Size = New System.Drawing.Size(280, 96)
        Me.grpDefaultConstructionForRoofs.TabIndex = 4
        Me.grpDefaultConstructionForRoofs.TabStop = False
        Me.grpDefaultConstructionForRoofs.Text = "Default Construction For Roofs"
        '
        'nudRoofUValue
        '
        Me.nudRoofUValue.DecimalPlaces = 2
        Me.nudRoofUValue.IncludeValueName = True
        Me.nudRoofUValue.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudRoofUValue.Location = New System.Drawing.Point(136, 64)
        Me.nudRoofUValue.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRoofUValue.Name = "nudRoofUValue"
        Me.nudRoofUValue.Size = New System.Drawing.Size(72, 20)
        Me.nudRoofUValue.TabIndex = 5
        Me.nudRoofUValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudRoofUValue.UseBlankForOptional = False
        Me.nudRoofUValue.ValidationIconPadding = 6
        Me.nudRoofUValue.ValidationIcons = True
        Me.nudRoofUValue.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRoofUValue.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudRoofUValue.ValueNameLabel = Nothing
        Me.nudRoofUValue.ValueNameString = ""
        '
        'lblRoofUValue
        '
        Me.lblRoofUValue.Location = New System.Drawing.Point(16, 64)
        Me.lblRoofUValue.Name = "lblRoofUValue"
        Me.lblRoofUValue.Size = New System.Drawing.Size(112, 16)
        Me.lblRoofUValue.TabIndex = 4
        Me.lblRoofUValue.Text = "U-Value"
        '
        'cboRoofType
        '
        Me.cboRoofType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRoofType.Location = New System.Drawing.Point(136, 32)
        Me.cboRoofType.Name = "cboRoofType"
        Me.cboRoofType.Size = New System.Drawing.Size(112, 21)
        Me.cboRoofType.TabIndex = 3
        '
        'lblRoofType
        '
        Me.lblRoofType.Location = New System.Drawing.Point(16, 32)
        Me.lblRoofType.Name = "lblRoofType"
        Me.lblRoofType.Size = New System.Drawing.Size(112, 16)
        Me.lblRoofType.TabIndex = 2
        Me.lblRoofType.Text = "Roof Type"
        '
        'grpDefaultConstructionForLayers
        '
        Me.grpDefaultConstructionForLayers.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.grpDefaultConstructionForLayers.Controls.Add(Me.nudLayerUValue)
        Me.grpDefaultConstructionForLayers.Controls.Add(Me.lblLayerUValue)
        Me.grpDefaultConstructionForLayers.Controls.Add(Me.cboLayerType)
        Me.grpDefaultConstructionForLayers.Controls.Add(Me.lblLayerType)
        Me.grpDefaultConstructionForLayers.Location = New System.Drawing.Point(524, 99)
        Me.grpDefaultConstructionForLayers.Name = "grpDefaultConstructionForLayers"
        Me.grpDefaultConstructionForLayers.Size = New System.Drawing.Size(280, 96)
        Me.grpDefaultConstructionForLayers.TabIndex = 3
        Me.grpDefaultConstructionForLayers.TabStop = False
        Me.grpDefaultConstructionForLayers.Text = "Default Construction For Layers"
        '
        'nudLayerUValue
        '
        Me.nudLayerUValue.DecimalPlaces = 2
        Me.nudLayerUValue.IncludeValueName = True
        Me.nudLayerUValue.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudLayerUValue.Location = New System.Drawing.Point(136, 64)
        Me.nudLayerUValue.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLayerUValue.Name = "nudLayerUValue"
        Me.nudLayerUValue.Size = New System.Drawing.Size(72, 20)
        Me.nudLayerUValue.TabIndex = 5
        Me.nudLayerUValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudLayerUValue.UseBlankForOptional = False
        Me.nudLayerUValue.ValidationIconPadding = 6
        Me.nudLayerUValue.ValidationIcons = True
        Me.nudLayerUValue.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudLayerUValue.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudLayerUValue.ValueNameLabel = Nothing
        Me.nudLayerUValue.ValueNameString = ""
        '
        'lblLayerUValue
        '
        Me.lblLayerUValue.Location = New System.Drawing.Point(16, 64)
        Me.lblLayerUValue.Name = "lblLayerUValue"
        Me.lblLayerUValue.Size = New System.Drawing.Size(112, 16)
        Me.lblLayerUValue.TabIndex = 4
        Me.lblLayerUValue.Text = "U-Value"
        '
        'cboLayerType
        '
        Me.cboLayerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLayerType.Location = New System.Drawing.Point(136, 32)
        Me.cboLayerType.Name = "cboLayerType"
        Me.cboLayerType.Size = New System.Drawing.Size(112, 21)
        Me.cboLayerType.TabIndex = 3
        '
        'lblLayerType
        '
        Me.lblLayerType.Location = New System.Drawing.Point(16, 32)
        Me.lblLayerType.Name = "lblLayerType"
        Me.lblLayerType.Size = New System.Drawing.Size(112, 16)
        Me.lblLayerType.TabIndex = 2
        Me.lblLayerType.Text = "Layer Type"
        '
        'grpDefaultConstructionForWalls
        '
        Me.grpDefaultConstructionForWalls.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.grpDefaultConstructionForWalls.Controls.Add(Me.nudWallUValue)
        Me.grpDefaultConstructionForWalls.Controls.Add(Me.lblWallUValue)
        Me.grpDefaultConstructionForWalls.Controls.Add(Me.cboWallType)
        Me.grpDefaultConstructionForWalls.Controls.Add(Me.lblWallType)
        Me.grpDefaultConstructionForWalls.Location = New System.Drawing.Point(116, 99)
        Me.grpDefaultConstructionForWalls.Name = "grpDefaultConstructionForWalls"
        Me.grpDefaultConstructionForWalls.Size = New System.Drawing.Size(280, 96)
        Me.grpDefaultConstructionForWalls.TabIndex = 2
        Me.grpDefaultConstructionForWalls.TabStop = False
        Me.grpDefaultConstructionForWalls.Text = "Default Construction For Walls"
        '
        'nudWallUValue
        '
        Me.nudWallUValue.DecimalPlaces = 2
        Me.nudWallUValue.IncludeValueName = True
        Me.nudWallUValue.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudWallUValue.Location = New System.Drawing.Point(136, 64)
        Me.nudWallUValue.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudWallUValue.Name = "nudWallUValue"
        Me.nudWallUValue.Size = New System.Drawing.Size(72, 20)
        Me.nudWallUValue.TabIndex = 5
        Me.nudWallUValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudWallUValue.UseBlankForOptional = False
        Me.nudWallUValue.ValidationIconPadding = 6
        Me.nudWallUValue.ValidationIcons = True
        Me.nudWallUValue.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudWallUValue.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudWallUValue.ValueNameLabel = Nothing
        Me.nudWallUValue.ValueNameString = ""
        '
        'lblWallUValue
        '
        Me.lblWallUValue.Location = New System.Drawing.Point(16, 64)
        Me.lblWallUValue.Name = "lblWallUValue"
        Me.lblWallUValue.Size = New System.Drawing.Size(112, 16)
        Me.lblWallUValue.TabIndex = 4
        Me.lblWallUValue.Text = "U-Value"
        '
        'cboWallType
        '
        Me.cboWallType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWallType.Location = New System.Drawing.Point(136, 32)
        Me.cboWallType.Name = "cboWallType"
        Me.cboWallType.Size = New System.Drawing.Size(112, 21)
        Me.cboWallType.TabIndex = 3
        '
        'lblWallType
        '
        Me.lblWallType.Location = New System.Drawing.Point(16, 32)
        Me.lblWallType.Name = "lblWallType"
        Me.lblWallType.Size = New System.Drawing.Size(112, 16)
        Me.lblWallType.TabIndex = 2
        Me.lblWallType.Text = "Wall Type"
        '
        'cboWeatherZone
        '
        Me.cboWeatherZone.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cboWeatherZone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWeatherZone.Location = New System.Drawing.Point(444, 11)
        Me.cboWeatherZone.Name = "cboWeatherZone"
        Me.cboWeatherZone.Size = New System.Drawing.Size(128, 20)
        Me.cboWeatherZone.TabIndex = 1
        '
        'lblWeatherZone
        '
        Me.lblWeatherZone.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWeatherZone.Location = New System.Drawing.Point(324, 11)
        Me.lblWeatherZone.Name = "lblWeatherZone"
        Me.lblWeatherZone.Size = New System.Drawing.Size(112, 16)
        Me.lblWeatherZone.TabIndex = 0
        Me.lblWeatherZone.Text = "Weather Zone"
        '
        'tabHVACSystem
        '
        Me.tabHVACSystem.Controls.Add(Me.cboHeatSource)
        Me.tabHVACSystem.Controls.Add(Me.lblHeatSource)
        Me.tabHVACSystem.Controls.Add(Me.cboFuelType)
        Me.tabHVACSystem.Controls.Add(Me.lblFuelType)
        Me.tabHVACSystem.Controls.Add(Me.nudAuxEnergy)
        Me.tabHVACSystem.Controls.Add(Me.lblAuxEnergy)
        Me.tabHVACSystem.Controls.Add(Me.nudHeatSSEFF)
        Me.tabHVACSystem.Controls.Add(Me.lblHeatSSEFF)
        Me.tabHVACSystem.Controls.Add(Me.nudCoolSSEER)
        Me.tabHVACSystem.Controls.Add(Me.lblCoolSSEER)
        Me.tabHVACSystem.Controls.Add(Me.cboNotionalGroup)
        Me.tabHVACSystem.Controls.Add(Me.lblNotionalGroup)
        Me.tabHVACSystem.Controls.Add(Me.cboHVACType)
        Me.tabHVACSystem.Controls.Add(Me.lblHVACType)
        Me.tabHVACSystem.Location = New System.Drawing.Point(4, 22)
        Me.tabHVACSystem.Name = "tabHVACSystem"
        Me.tabHVACSystem.Size = New System.Drawing.Size(934, 524)
        Me.tabHVACSystem.TabIndex = 2
        Me.tabHVACSystem.Text = "HVAC System"
        Me.tabHVACSystem.Visible = False
        '
        'cboHeatSource
        '
        Me.cboHeatSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeatSource.Location = New System.Drawing.Point(488, 232)
        Me.cboHeatSource.Name = "cboHeatSource"
        Me.cboHeatSource.Size = New System.Drawing.Size(224, 21)
        Me.cboHeatSource.TabIndex = 17
        '
        'lblHeatSource
        '
        Me.lblHeatSource.Location = New System.Drawing.Point(144, 232)
        Me.lblHeatSource.Name = "lblHeatSource"
        Me.lblHeatSource.Size = New System.Drawing.Size(168, 16)
        Me.lblHeatSource.TabIndex = 16
        Me.lblHeatSource.Text = "Heat Source"
        '
        'cboFuelType
        '
        Me.cboFuelType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFuelType.Location = New System.Drawing.Point(488, 192)
        Me.cboFuelType.Name = "cboFuelType"
        Me.cboFuelType.Size = New System.Drawing.Size(224, 21)
        Me.cboFuelType.TabIndex = 15
        '
        'lblFuelType
        '
        Me.lblFuelType.Location = New System.Drawing.Point(144, 192)
        Me.lblFuelType.Name = "lblFuelType"
        Me.lblFuelType.Size = New System.Drawing.Size(168, 16)
        Me.lblFuelType.TabIndex = 14
        Me.lblFuelType.Text = "Fuel Type"
        '
        'nudAuxEnergy
        '
        Me.nudAuxEnergy.DecimalPlaces = 1
        Me.nudAuxEnergy.IncludeValueName = True
        Me.nudAuxEnergy.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAuxEnergy.Location = New System.Drawing.Point(488, 360)
        Me.nudAuxEnergy.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudAuxEnergy.Name = "nudAuxEnergy"
        Me.nudAuxEnergy.Size = New System.Drawing.Size(72, 20)
        Me.nudAuxEnergy.TabIndex = 13
        Me.nudAuxEnergy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAuxEnergy.UseBlankForOptional = False
        Me.nudAuxEnergy.ValidationIconPadding = 6
        Me.nudAuxEnergy.ValidationIcons = True
        Me.nudAuxEnergy.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAuxEnergy.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudAuxEnergy.ValueNameLabel = Nothing
        Me.nudAuxEnergy.ValueNameString = ""
        '
        'lblAuxEnergy
        '
        Me.lblAuxEnergy.Location = New System.Drawing.Point(144, 360)
        Me.lblAuxEnergy.Name = "lblAuxEnergy"
        Me.lblAuxEnergy.Size = New System.Drawing.Size(352, 16)
        Me.lblAuxEnergy.TabIndex = 12
        Me.lblAuxEnergy.Text = "Auxiliary Energy Consumption required by HVAC System (kWh/m²)"
        '
        'nudHeatSSEFF
        '
        Me.nudHeatSSEFF.DecimalPlaces = 3
        Me.nudHeatSSEFF.IncludeValueName = True
        Me.nudHeatSSEFF.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudHeatSSEFF.Location = New System.Drawing.Point(488, 320)
        Me.nudHeatSSEFF.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudHeatSSEFF.Name = "nudHeatSSEFF"
        Me.nudHeatSSEFF.Size = New System.Drawing.Size(72, 20)
        Me.nudHeatSSEFF.TabIndex = 11
        Me.nudHeatSSEFF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeatSSEFF.UseBlankForOptional = False
        Me.nudHeatSSEFF.ValidationIconPadding = 6
        Me.nudHeatSSEFF.ValidationIcons = True
        Me.nudHeatSSEFF.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHeatSSEFF.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudHeatSSEFF.ValueNameLabel = Nothing
        Me.nudHeatSSEFF.ValueNameString = ""
        '
        'lblHeatSSEFF
        '
        Me.lblHeatSSEFF.Location = New System.Drawing.Point(144, 320)
        Me.lblHeatSSEFF.Name = "lblHeatSSEFF"
        Me.lblHeatSSEFF.Size = New System.Drawing.Size(232, 16)
        Me.lblHeatSSEFF.TabIndex = 10
        Me.lblHeatSSEFF.Text = "Seasonal Energy Efficiency Ratio for Heating"
        '
        'nudCoolSSEER
        '
        Me.nudCoolSSEER.DecimalPlaces = 2
        Me.nudCoolSSEER.IncludeValueName = True
        Me.nudCoolSSEER.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudCoolSSEER.Location = New System.Drawing.Point(488, 280)
        Me.nudCoolSSEER.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudCoolSSEER.Name = "nudCoolSSEER"
        Me.nudCoolSSEER.Size = New System.Drawing.Size(72, 20)
        Me.nudCoolSSEER.TabIndex = 9
        Me.nudCoolSSEER.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCoolSSEER.UseBlankForOptional = False
        Me.nudCoolSSEER.ValidationIconPadding = 6
        Me.nudCoolSSEER.ValidationIcons = True
        Me.nudCoolSSEER.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudCoolSSEER.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudCoolSSEER.ValueNameLabel = Nothing
        Me.nudCoolSSEER.ValueNameString = ""
        '
        'lblCoolSSEER
        '
        Me.lblCoolSSEER.Location = New System.Drawing.Point(144, 280)
        Me.lblCoolSSEER.Name = "lblCoolSSEER"
        Me.lblCoolSSEER.Size = New System.Drawing.Size(232, 16)
        Me.lblCoolSSEER.TabIndex = 8
        Me.lblCoolSSEER.Text = "Seasonal Energy Efficiency Ratio for Cooling"
        '
        'cboNotionalGroup
        '
        Me.cboNotionalGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNotionalGroup.Location = New System.Drawing.Point(488, 152)
        Me.cboNotionalGroup.Name = "cboNotionalGroup"
        Me.cboNotionalGroup.Size = New System.Drawing.Size(224, 21)
        Me.cboNotionalGroup.TabIndex = 7
        '
        'lblNotionalGroup
        '
        Me.lblNotionalGroup.Location = New System.Drawing.Point(144, 152)
        Me.lblNotionalGroup.Name = "lblNotionalGroup"
        Me.lblNotionalGroup.Size = New System.Drawing.Size(168, 16)
        Me.lblNotionalGroup.TabIndex = 6
        Me.lblNotionalGroup.Text = "Notional Group"
        '
        'cboHVACType
        '
        Me.cboHVACType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHVACType.Location = New System.Drawing.Point(488, 112)
        Me.cboHVACType.Name = "cboHVACType"
        Me.cboHVACType.Size = New System.Drawing.Size(352, 21)
        Me.cboHVACType.TabIndex = 5
        '
        'lblHVACType
        '
        Me.lblHVACType.Location = New System.Drawing.Point(144, 112)
        Me.lblHVACType.Name = "lblHVACType"
        Me.lblHVACType.Size = New System.Drawing.Size(168, 16)
        Me.lblHVACType.TabIndex = 4
        Me.lblHVACType.Text = "HVAC Type"
        '
        'TEMPFORM
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1000, 694)
        Me.ControlBox = False
        Me.Controls.Add(Me.tabctrlMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TEMPFORM"
        Me.Text = "TEMPFORM"
        Me.tabctrlMain.ResumeLayout(False)
        Me.tabProjectDetails.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.grpDefaultGlassType.ResumeLayout(False)
        CType(Me.nudGlassUValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDefaultConstructionForRoofs.ResumeLayout(False)
        CType(Me.nudRoofUValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDefaultConstructionForLayers.ResumeLayout(False)
        CType(Me.nudLayerUValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDefaultConstructionForWalls.ResumeLayout(False)
        CType(Me.nudWallUValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHVACSystem.ResumeLayout(False)
        CType(Me.nudAuxEnergy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeatSSEFF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCoolSSEER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
