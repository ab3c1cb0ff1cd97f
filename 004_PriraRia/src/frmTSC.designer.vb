<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTSC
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
        Me.grpSFP_TU = New System.Windows.Forms.GroupBox
        Me.lblSupply_SFP_Default = New System.Windows.Forms.Label
        Me.lblSupply_SFP_TU_Default_Unit = New System.Windows.Forms.Label
        Me.lblSupply_SFP_TU_Unit = New System.Windows.Forms.Label
        Me.optSupply_SFP_EnterManually = New System.Windows.Forms.RadioButton
        Me.optSupply_SFP_UseDefault = New System.Windows.Forms.RadioButton
        Me.pnlControls = New System.Windows.Forms.Panel
        Me.pnlNonTranspired = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCollectorHeightUnit = New System.Windows.Forms.Label
        Me.lblAirFlowRateCoeff = New System.Windows.Forms.Label
        Me.lblAirTemperaturCoeff = New System.Windows.Forms.Label
        Me.lblCollectorHeight = New System.Windows.Forms.Label
        Me.pnlTranspired = New System.Windows.Forms.Panel
        Me.lblOperation = New System.Windows.Forms.Label
        Me.cboOperation = New System.Windows.Forms.ComboBox
        Me.lblType = New System.Windows.Forms.Label
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.lblAbsorptivity = New System.Windows.Forms.Label
        Me.cboAbsorptivity = New System.Windows.Forms.ComboBox
        Me.lblCollectorType = New System.Windows.Forms.Label
        Me.cboCollectorType = New System.Windows.Forms.ComboBox
        Me.grpDesignAirFlowRate = New System.Windows.Forms.GroupBox
        Me.lblDesignAirFlowRate_Default = New System.Windows.Forms.Label
        Me.lblDesignAirFlowRate_Default_Unit = New System.Windows.Forms.Label
        Me.lblDesignAirFlowRateUnit = New System.Windows.Forms.Label
        Me.optDesignAirFlowRate_EnterManually = New System.Windows.Forms.RadioButton
        Me.optDesignAirFlowRate_UseDefault = New System.Windows.Forms.RadioButton
        Me.chkIndependentFan = New System.Windows.Forms.CheckBox
        Me.lblShadingFactor = New System.Windows.Forms.Label
        Me.lblControlType = New System.Windows.Forms.Label
        Me.cboControlType = New System.Windows.Forms.ComboBox
        Me.lblName = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.tabCntrl = New System.Windows.Forms.TabControl
        Me.tabPageGeneral = New System.Windows.Forms.TabPage
        Me.tabPageAssignedToSurfaces = New System.Windows.Forms.TabPage
        Me.flexSurfacesTotal = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.flexSurfaces = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.tabPageAssignedToZones = New System.Windows.Forms.TabPage
        Me.flexZones = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.nudAirFlowRateCoeff = New PriraRia.ctlNumericUpDown
        Me.nudAirTemperaturCoeff = New PriraRia.ctlNumericUpDown
        Me.nudCollectorHeight = New PriraRia.ctlNumericUpDown
        Me.nudDesignAirFlowRate = New PriraRia.ctlNumericUpDown
        Me.nudShadingFactor = New PriraRia.ctlNumericUpDown
        Me.nudSupply_SFP = New PriraRia.ctlNumericUpDown
        Me.txtName = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.grpSFP_TU.SuspendLayout()
        Me.pnlControls.SuspendLayout()
        Me.pnlNonTranspired.SuspendLayout()
        Me.pnlTranspired.SuspendLayout()
        Me.grpDesignAirFlowRate.SuspendLayout()
        Me.tabCntrl.SuspendLayout()
        Me.tabPageGeneral.SuspendLayout()
        Me.tabPageAssignedToSurfaces.SuspendLayout()
        CType(Me.flexSurfacesTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexSurfaces, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageAssignedToZones.SuspendLayout()
        CType(Me.flexZones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAirFlowRateCoeff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAirTemperaturCoeff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCollectorHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDesignAirFlowRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudShadingFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSupply_SFP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpSFP_TU
        '
        Me.grpSFP_TU.Controls.Add(Me.lblSupply_SFP_Default)
        Me.grpSFP_TU.Controls.Add(Me.lblSupply_SFP_TU_Default_Unit)
        Me.grpSFP_TU.Controls.Add(Me.lblSupply_SFP_TU_Unit)
        Me.grpSFP_TU.Controls.Add(Me.nudSupply_SFP)
        Me.grpSFP_TU.Controls.Add(Me.optSupply_SFP_EnterManually)
        Me.grpSFP_TU.Controls.Add(Me.optSupply_SFP_UseDefault)
        Me.grpSFP_TU.Location = New System.Drawing.Point(0, 189)
        Me.grpSFP_TU.Name = "grpSFP_TU"
        Me.grpSFP_TU.Size = New System.Drawing.Size(344, 88)
        Me.grpSFP_TU.TabIndex = 9
        Me.grpSFP_TU.TabStop = False
        Me.grpSFP_TU.Text = "Do you know the Supply SFP?"
        '
        'lblSupply_SFP_Default
        '
        Me.lblSupply_SFP_Default.Location = New System.Drawing.Point(200, 24)
        Me.lblSupply_SFP_Default.Name = "lblSupply_SFP_Default"
        Me.lblSupply_SFP_Default.Size = New System.Drawing.Size(64, 16)
        Me.lblSupply_SFP_Default.TabIndex = 1
        Me.lblSupply_SFP_Default.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSupply_SFP_TU_Default_Unit
        '
        Me.lblSupply_SFP_TU_Default_Unit.Location = New System.Drawing.Point(270, 24)
        Me.lblSupply_SFP_TU_Default_Unit.Name = "lblSupply_SFP_TU_Default_Unit"
        Me.lblSupply_SFP_TU_Default_Unit.Size = New System.Drawing.Size(56, 16)
        Me.lblSupply_SFP_TU_Default_Unit.TabIndex = 2
        Me.lblSupply_SFP_TU_Default_Unit.Text = "W/l/s"
        Me.lblSupply_SFP_TU_Default_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSupply_SFP_TU_Unit
        '
        Me.lblSupply_SFP_TU_Unit.AutoSize = True
        Me.lblSupply_SFP_TU_Unit.Location = New System.Drawing.Point(270, 58)
        Me.lblSupply_SFP_TU_Unit.Name = "lblSupply_SFP_TU_Unit"
        Me.lblSupply_SFP_TU_Unit.Size = New System.Drawing.Size(35, 13)
        Me.lblSupply_SFP_TU_Unit.TabIndex = 5
        Me.lblSupply_SFP_TU_Unit.Text = "W/l/s"
        Me.lblSupply_SFP_TU_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optSupply_SFP_EnterManually
        '
        Me.optSupply_SFP_EnterManually.Location = New System.Drawing.Point(16, 56)
        Me.optSupply_SFP_EnterManually.Name = "optSupply_SFP_EnterManually"
        Me.optSupply_SFP_EnterManually.Size = New System.Drawing.Size(160, 20)
        Me.optSupply_SFP_EnterManually.TabIndex = 3
        Me.optSupply_SFP_EnterManually.Text = "Yes, SFP for the system is:"
        '
        'optSupply_SFP_UseDefault
        '
        Me.optSupply_SFP_UseDefault.Location = New System.Drawing.Point(16, 24)
        Me.optSupply_SFP_UseDefault.Name = "optSupply_SFP_UseDefault"
        Me.optSupply_SFP_UseDefault.Size = New System.Drawing.Size(168, 16)
        Me.optSupply_SFP_UseDefault.TabIndex = 0
        Me.optSupply_SFP_UseDefault.Text = "No, use the default"
        '
        'pnlControls
        '
        Me.pnlControls.Controls.Add(Me.pnlNonTranspired)
        Me.pnlControls.Controls.Add(Me.pnlTranspired)
        Me.pnlControls.Controls.Add(Me.lblCollectorType)
        Me.pnlControls.Controls.Add(Me.cboCollectorType)
        Me.pnlControls.Controls.Add(Me.grpDesignAirFlowRate)
        Me.pnlControls.Controls.Add(Me.chkIndependentFan)
        Me.pnlControls.Controls.Add(Me.nudShadingFactor)
        Me.pnlControls.Controls.Add(Me.lblShadingFactor)
        Me.pnlControls.Controls.Add(Me.lblControlType)
        Me.pnlControls.Controls.Add(Me.cboControlType)
        Me.pnlControls.Controls.Add(Me.grpSFP_TU)
        Me.pnlControls.Location = New System.Drawing.Point(8, 8)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(704, 287)
        Me.pnlControls.TabIndex = 0
        '
        'pnlNonTranspired
        '
        Me.pnlNonTranspired.Controls.Add(Me.Label1)
        Me.pnlNonTranspired.Controls.Add(Me.lblCollectorHeightUnit)
        Me.pnlNonTranspired.Controls.Add(Me.nudAirFlowRateCoeff)
        Me.pnlNonTranspired.Controls.Add(Me.lblAirFlowRateCoeff)
        Me.pnlNonTranspired.Controls.Add(Me.nudAirTemperaturCoeff)
        Me.pnlNonTranspired.Controls.Add(Me.lblAirTemperaturCoeff)
        Me.pnlNonTranspired.Controls.Add(Me.nudCollectorHeight)
        Me.pnlNonTranspired.Controls.Add(Me.lblCollectorHeight)
        Me.pnlNonTranspired.Location = New System.Drawing.Point(200, 79)
        Me.pnlNonTranspired.Name = "pnlNonTranspired"
        Me.pnlNonTranspired.Size = New System.Drawing.Size(593, 82)
        Me.pnlNonTranspired.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(190, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "K/(W/m²)"
        '
        'lblCollectorHeightUnit
        '
        Me.lblCollectorHeightUnit.AutoSize = True
        Me.lblCollectorHeightUnit.Location = New System.Drawing.Point(190, 4)
        Me.lblCollectorHeightUnit.Name = "lblCollectorHeightUnit"
        Me.lblCollectorHeightUnit.Size = New System.Drawing.Size(15, 13)
        Me.lblCollectorHeightUnit.TabIndex = 2
        Me.lblCollectorHeightUnit.Text = "m"
        '
        'lblAirFlowRateCoeff
        '
        Me.lblAirFlowRateCoeff.AutoSize = True
        Me.lblAirFlowRateCoeff.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblAirFlowRateCoeff.Location = New System.Drawing.Point(-1, 57)
        Me.lblAirFlowRateCoeff.Name = "lblAirFlowRateCoeff"
        Me.lblAirFlowRateCoeff.Size = New System.Drawing.Size(92, 13)
        Me.lblAirFlowRateCoeff.TabIndex = 6
        Me.lblAirFlowRateCoeff.Text = "Air flow rate coeff."
        '
        'lblAirTemperaturCoeff
        '
        Me.lblAirTemperaturCoeff.AutoSize = True
        Me.lblAirTemperaturCoeff.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblAirTemperaturCoeff.Location = New System.Drawing.Point(-1, 30)
        Me.lblAirTemperaturCoeff.Name = "lblAirTemperaturCoeff"
        Me.lblAirTemperaturCoeff.Size = New System.Drawing.Size(108, 13)
        Me.lblAirTemperaturCoeff.TabIndex = 3
        Me.lblAirTemperaturCoeff.Text = "Air temperature coeff."
        '
        'lblCollectorHeight
        '
        Me.lblCollectorHeight.AutoSize = True
        Me.lblCollectorHeight.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblCollectorHeight.Location = New System.Drawing.Point(-1, 4)
        Me.lblCollectorHeight.Name = "lblCollectorHeight"
        Me.lblCollectorHeight.Size = New System.Drawing.Size(82, 13)
        Me.lblCollectorHeight.TabIndex = 0
        Me.lblCollectorHeight.Text = "Collector Height"
        '
        'pnlTranspired
        '
        Me.pnlTranspired.Controls.Add(Me.lblOperation)
        Me.pnlTranspired.Controls.Add(Me.cboOperation)
        Me.pnlTranspired.Controls.Add(Me.lblType)
        Me.pnlTranspired.Controls.Add(Me.cboType)
        Me.pnlTranspired.Controls.Add(Me.lblAbsorptivity)
        Me.pnlTranspired.Controls.Add(Me.cboAbsorptivity)
        Me.pnlTranspired.Location = New System.Drawing.Point(0, 80)
        Me.pnlTranspired.Name = "pnlTranspired"
        Me.pnlTranspired.Size = New System.Drawing.Size(652, 81)
        Me.pnlTranspired.TabIndex = 6
        '
        'lblOperation
        '
        Me.lblOperation.AutoSize = True
        Me.lblOperation.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblOperation.Location = New System.Drawing.Point(1, 31)
        Me.lblOperation.Name = "lblOperation"
        Me.lblOperation.Size = New System.Drawing.Size(53, 13)
        Me.lblOperation.TabIndex = 2
        Me.lblOperation.Text = "Operation"
        '
        'cboOperation
        '
        Me.cboOperation.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.cboOperation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOperation.Location = New System.Drawing.Point(113, 27)
        Me.cboOperation.Name = "cboOperation"
        Me.cboOperation.Size = New System.Drawing.Size(504, 21)
        Me.cboOperation.TabIndex = 3
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblType.Location = New System.Drawing.Point(1, 4)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(31, 13)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "Type"
        '
        'cboType
        '
        Me.cboType.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.Location = New System.Drawing.Point(113, 0)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(504, 21)
        Me.cboType.TabIndex = 1
        '
        'lblAbsorptivity
        '
        Me.lblAbsorptivity.AutoSize = True
        Me.lblAbsorptivity.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblAbsorptivity.Location = New System.Drawing.Point(1, 58)
        Me.lblAbsorptivity.Name = "lblAbsorptivity"
        Me.lblAbsorptivity.Size = New System.Drawing.Size(61, 13)
        Me.lblAbsorptivity.TabIndex = 4
        Me.lblAbsorptivity.Text = "Absorptivity"
        '
        'cboAbsorptivity
        '
        Me.cboAbsorptivity.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.cboAbsorptivity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAbsorptivity.Location = New System.Drawing.Point(113, 54)
        Me.cboAbsorptivity.Name = "cboAbsorptivity"
        Me.cboAbsorptivity.Size = New System.Drawing.Size(504, 21)
        Me.cboAbsorptivity.TabIndex = 5
        '
        'lblCollectorType
        '
        Me.lblCollectorType.AutoSize = True
        Me.lblCollectorType.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblCollectorType.Location = New System.Drawing.Point(0, 4)
        Me.lblCollectorType.Name = "lblCollectorType"
        Me.lblCollectorType.Size = New System.Drawing.Size(75, 13)
        Me.lblCollectorType.TabIndex = 0
        Me.lblCollectorType.Text = "Collector Type"
        '
        'cboCollectorType
        '
        Me.cboCollectorType.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.cboCollectorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCollectorType.Location = New System.Drawing.Point(113, 0)
        Me.cboCollectorType.Name = "cboCollectorType"
        Me.cboCollectorType.Size = New System.Drawing.Size(504, 21)
        Me.cboCollectorType.TabIndex = 1
        '
        'grpDesignAirFlowRate
        '
        Me.grpDesignAirFlowRate.Controls.Add(Me.lblDesignAirFlowRate_Default)
        Me.grpDesignAirFlowRate.Controls.Add(Me.lblDesignAirFlowRate_Default_Unit)
        Me.grpDesignAirFlowRate.Controls.Add(Me.lblDesignAirFlowRateUnit)
        Me.grpDesignAirFlowRate.Controls.Add(Me.nudDesignAirFlowRate)
        Me.grpDesignAirFlowRate.Controls.Add(Me.optDesignAirFlowRate_EnterManually)
        Me.grpDesignAirFlowRate.Controls.Add(Me.optDesignAirFlowRate_UseDefault)
        Me.grpDesignAirFlowRate.Location = New System.Drawing.Point(357, 189)
        Me.grpDesignAirFlowRate.Name = "grpDesignAirFlowRate"
        Me.grpDesignAirFlowRate.Size = New System.Drawing.Size(344, 88)
        Me.grpDesignAirFlowRate.TabIndex = 10
        Me.grpDesignAirFlowRate.TabStop = False
        Me.grpDesignAirFlowRate.Text = "Do you know the Design Air Flow Rate?"
        '
        'lblDesignAirFlowRate_Default
        '
        Me.lblDesignAirFlowRate_Default.Location = New System.Drawing.Point(200, 24)
        Me.lblDesignAirFlowRate_Default.Name = "lblDesignAirFlowRate_Default"
        Me.lblDesignAirFlowRate_Default.Size = New System.Drawing.Size(64, 16)
        Me.lblDesignAirFlowRate_Default.TabIndex = 1
        Me.lblDesignAirFlowRate_Default.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDesignAirFlowRate_Default_Unit
        '
        Me.lblDesignAirFlowRate_Default_Unit.Location = New System.Drawing.Point(270, 24)
        Me.lblDesignAirFlowRate_Default_Unit.Name = "lblDesignAirFlowRate_Default_Unit"
        Me.lblDesignAirFlowRate_Default_Unit.Size = New System.Drawing.Size(56, 16)
        Me.lblDesignAirFlowRate_Default_Unit.TabIndex = 2
        Me.lblDesignAirFlowRate_Default_Unit.Text = "m³/s"
        Me.lblDesignAirFlowRate_Default_Unit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDesignAirFlowRateUnit
        '
        Me.lblDesignAirFlowRateUnit.AutoSize = True
        Me.lblDesignAirFlowRateUnit.Location = New System.Drawing.Point(270, 58)
        Me.lblDesignAirFlowRateUnit.Name = "lblDesignAirFlowRateUnit"
        Me.lblDesignAirFlowRateUnit.Size = New System.Drawing.Size(28, 13)
        Me.lblDesignAirFlowRateUnit.TabIndex = 5
        Me.lblDesignAirFlowRateUnit.Text = "m³/s"
        Me.lblDesignAirFlowRateUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optDesignAirFlowRate_EnterManually
        '
        Me.optDesignAirFlowRate_EnterManually.Location = New System.Drawing.Point(16, 56)
        Me.optDesignAirFlowRate_EnterManually.Name = "optDesignAirFlowRate_EnterManually"
        Me.optDesignAirFlowRate_EnterManually.Size = New System.Drawing.Size(160, 20)
        Me.optDesignAirFlowRate_EnterManually.TabIndex = 3
        Me.optDesignAirFlowRate_EnterManually.Text = "Yes, design air flow is:"
        '
        'optDesignAirFlowRate_UseDefault
        '
        Me.optDesignAirFlowRate_UseDefault.Location = New System.Drawing.Point(16, 24)
        Me.optDesignAirFlowRate_UseDefault.Name = "optDesignAirFlowRate_UseDefault"
        Me.optDesignAirFlowRate_UseDefault.Size = New System.Drawing.Size(168, 16)
        Me.optDesignAirFlowRate_UseDefault.TabIndex = 0
        Me.optDesignAirFlowRate_UseDefault.Text = "No, use the default"
        '
        'chkIndependentFan
        '
        Me.chkIndependentFan.Location = New System.Drawing.Point(0, 167)
        Me.chkIndependentFan.Name = "chkIndependentFan"
        Me.chkIndependentFan.Size = New System.Drawing.Size(328, 16)
        Me.chkIndependentFan.TabIndex = 8
        Me.chkIndependentFan.Text = "Tick if the solar collector is provided with an independent fan"
        '
        'lblShadingFactor
        '
        Me.lblShadingFactor.AutoSize = True
        Me.lblShadingFactor.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblShadingFactor.Location = New System.Drawing.Point(0, 58)
        Me.lblShadingFactor.Name = "lblShadingFactor"
        Me.lblShadingFactor.Size = New System.Drawing.Size(76, 13)
        Me.lblShadingFactor.TabIndex = 4
        Me.lblShadingFactor.Text = "Shading factor"
        '
        'lblControlType
        '
        Me.lblControlType.AutoSize = True
        Me.lblControlType.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblControlType.Location = New System.Drawing.Point(0, 31)
        Me.lblControlType.Name = "lblControlType"
        Me.lblControlType.Size = New System.Drawing.Size(67, 13)
        Me.lblControlType.TabIndex = 2
        Me.lblControlType.Text = "Control Type"
        '
        'cboControlType
        '
        Me.cboControlType.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.cboControlType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboControlType.Location = New System.Drawing.Point(113, 27)
        Me.cboControlType.Name = "cboControlType"
        Me.cboControlType.Size = New System.Drawing.Size(504, 21)
        Me.cboControlType.TabIndex = 3
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.lblName.Location = New System.Drawing.Point(8, 10)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(432, 380)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(232, 380)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'tabCntrl
        '
        Me.tabCntrl.Controls.Add(Me.tabPageGeneral)
        Me.tabCntrl.Controls.Add(Me.tabPageAssignedToSurfaces)
        Me.tabCntrl.Controls.Add(Me.tabPageAssignedToZones)
        Me.tabCntrl.Location = New System.Drawing.Point(8, 40)
        Me.tabCntrl.Name = "tabCntrl"
        Me.tabCntrl.SelectedIndex = 0
        Me.tabCntrl.Size = New System.Drawing.Size(728, 329)
        Me.tabCntrl.TabIndex = 2
        '
        'tabPageGeneral
        '
        Me.tabPageGeneral.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.tabPageGeneral.Controls.Add(Me.pnlControls)
        Me.tabPageGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabPageGeneral.Name = "tabPageGeneral"
        Me.tabPageGeneral.Size = New System.Drawing.Size(720, 303)
        Me.tabPageGeneral.TabIndex = 0
        Me.tabPageGeneral.Text = "General"
        '
        'tabPageAssignedToSurfaces
        '
        Me.tabPageAssignedToSurfaces.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.tabPageAssignedToSurfaces.Controls.Add(Me.flexSurfacesTotal)
        Me.tabPageAssignedToSurfaces.Controls.Add(Me.flexSurfaces)
        Me.tabPageAssignedToSurfaces.Location = New System.Drawing.Point(4, 22)
        Me.tabPageAssignedToSurfaces.Name = "tabPageAssignedToSurfaces"
        Me.tabPageAssignedToSurfaces.Size = New System.Drawing.Size(720, 303)
        Me.tabPageAssignedToSurfaces.TabIndex = 2
        Me.tabPageAssignedToSurfaces.Text = "Assigned In Surfaces"
        '
        'flexSurfacesTotal
        '
        Me.flexSurfacesTotal.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flexSurfacesTotal.Location = New System.Drawing.Point(8, 248)
        Me.flexSurfacesTotal.Name = "flexSurfacesTotal"
        Me.flexSurfacesTotal.Rows.DefaultSize = 17
        Me.flexSurfacesTotal.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.flexSurfacesTotal.Size = New System.Drawing.Size(704, 24)
        Me.flexSurfacesTotal.TabIndex = 1
        '
        'flexSurfaces
        '
        Me.flexSurfaces.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flexSurfaces.Location = New System.Drawing.Point(8, 8)
        Me.flexSurfaces.Name = "flexSurfaces"
        Me.flexSurfaces.Rows.DefaultSize = 17
        Me.flexSurfaces.Size = New System.Drawing.Size(704, 240)
        Me.flexSurfaces.TabIndex = 0
        '
        'tabPageAssignedToZones
        '
        Me.tabPageAssignedToZones.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.tabPageAssignedToZones.Controls.Add(Me.flexZones)
        Me.tabPageAssignedToZones.Location = New System.Drawing.Point(4, 22)
        Me.tabPageAssignedToZones.Name = "tabPageAssignedToZones"
        Me.tabPageAssignedToZones.Size = New System.Drawing.Size(720, 303)
        Me.tabPageAssignedToZones.TabIndex = 1
        Me.tabPageAssignedToZones.Text = "Assigned to Zones"
        '
        'flexZones
        '
        Me.flexZones.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flexZones.Location = New System.Drawing.Point(8, 8)
        Me.flexZones.Name = "flexZones"
        Me.flexZones.Rows.DefaultSize = 17
        Me.flexZones.Size = New System.Drawing.Size(704, 264)
        Me.flexZones.TabIndex = 0
        '
        'nudAirFlowRateCoeff
        '
        Me.nudAirFlowRateCoeff.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudAirFlowRateCoeff.DecimalPlaces = 3
        Me.nudAirFlowRateCoeff.IncludeValueName = True
        Me.nudAirFlowRateCoeff.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAirFlowRateCoeff.Location = New System.Drawing.Point(113, 53)
        Me.nudAirFlowRateCoeff.Maximum = New Decimal(New Integer() {999999, 0, 0, 196608})
        Me.nudAirFlowRateCoeff.Name = "nudAirFlowRateCoeff"
        Me.nudAirFlowRateCoeff.Size = New System.Drawing.Size(72, 20)
        Me.nudAirFlowRateCoeff.TabIndex = 7
        Me.nudAirFlowRateCoeff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAirFlowRateCoeff.UseBlankForOptional = False
        Me.nudAirFlowRateCoeff.ValidationIconPadding = 60
        Me.nudAirFlowRateCoeff.ValidationIcons = True
        Me.nudAirFlowRateCoeff.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAirFlowRateCoeff.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudAirFlowRateCoeff.ValueNameLabel = Me.lblAirFlowRateCoeff
        Me.nudAirFlowRateCoeff.ValueNameRadioButton = Nothing
        Me.nudAirFlowRateCoeff.ValueNameString = ""
        '
        'nudAirTemperaturCoeff
        '
        Me.nudAirTemperaturCoeff.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudAirTemperaturCoeff.DecimalPlaces = 3
        Me.nudAirTemperaturCoeff.IncludeValueName = True
        Me.nudAirTemperaturCoeff.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAirTemperaturCoeff.Location = New System.Drawing.Point(113, 26)
        Me.nudAirTemperaturCoeff.Maximum = New Decimal(New Integer() {999999, 0, 0, 196608})
        Me.nudAirTemperaturCoeff.Name = "nudAirTemperaturCoeff"
        Me.nudAirTemperaturCoeff.Size = New System.Drawing.Size(72, 20)
        Me.nudAirTemperaturCoeff.TabIndex = 4
        Me.nudAirTemperaturCoeff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAirTemperaturCoeff.UseBlankForOptional = False
        Me.nudAirTemperaturCoeff.ValidationIconPadding = 60
        Me.nudAirTemperaturCoeff.ValidationIcons = True
        Me.nudAirTemperaturCoeff.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAirTemperaturCoeff.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudAirTemperaturCoeff.ValueNameLabel = Me.lblAirTemperaturCoeff
        Me.nudAirTemperaturCoeff.ValueNameRadioButton = Nothing
        Me.nudAirTemperaturCoeff.ValueNameString = ""
        '
        'nudCollectorHeight
        '
        Me.nudCollectorHeight.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudCollectorHeight.DecimalPlaces = 3
        Me.nudCollectorHeight.IncludeValueName = True
        Me.nudCollectorHeight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudCollectorHeight.Location = New System.Drawing.Point(113, 0)
        Me.nudCollectorHeight.Maximum = New Decimal(New Integer() {999999, 0, 0, 196608})
        Me.nudCollectorHeight.Name = "nudCollectorHeight"
        Me.nudCollectorHeight.Size = New System.Drawing.Size(72, 20)
        Me.nudCollectorHeight.TabIndex = 1
        Me.nudCollectorHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCollectorHeight.UseBlankForOptional = False
        Me.nudCollectorHeight.ValidationIconPadding = 60
        Me.nudCollectorHeight.ValidationIcons = True
        Me.nudCollectorHeight.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudCollectorHeight.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudCollectorHeight.ValueNameLabel = Me.lblCollectorHeight
        Me.nudCollectorHeight.ValueNameRadioButton = Nothing
        Me.nudCollectorHeight.ValueNameString = ""
        '
        'nudDesignAirFlowRate
        '
        Me.nudDesignAirFlowRate.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudDesignAirFlowRate.DecimalPlaces = 2
        Me.nudDesignAirFlowRate.IncludeValueName = True
        Me.nudDesignAirFlowRate.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudDesignAirFlowRate.Location = New System.Drawing.Point(200, 56)
        Me.nudDesignAirFlowRate.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudDesignAirFlowRate.Name = "nudDesignAirFlowRate"
        Me.nudDesignAirFlowRate.Size = New System.Drawing.Size(64, 20)
        Me.nudDesignAirFlowRate.TabIndex = 4
        Me.nudDesignAirFlowRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDesignAirFlowRate.UseBlankForOptional = False
        Me.nudDesignAirFlowRate.ValidationIconPadding = 40
        Me.nudDesignAirFlowRate.ValidationIcons = True
        Me.nudDesignAirFlowRate.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDesignAirFlowRate.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudDesignAirFlowRate.ValueNameLabel = Nothing
        Me.nudDesignAirFlowRate.ValueNameRadioButton = Nothing
        Me.nudDesignAirFlowRate.ValueNameString = "Design Air Flow Rate Manually"
        '
        'nudShadingFactor
        '
        Me.nudShadingFactor.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudShadingFactor.DecimalPlaces = 2
        Me.nudShadingFactor.IncludeValueName = True
        Me.nudShadingFactor.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudShadingFactor.Location = New System.Drawing.Point(113, 54)
        Me.nudShadingFactor.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudShadingFactor.Name = "nudShadingFactor"
        Me.nudShadingFactor.Size = New System.Drawing.Size(72, 20)
        Me.nudShadingFactor.TabIndex = 5
        Me.nudShadingFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudShadingFactor.UseBlankForOptional = False
        Me.nudShadingFactor.ValidationIconPadding = 60
        Me.nudShadingFactor.ValidationIcons = True
        Me.nudShadingFactor.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudShadingFactor.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudShadingFactor.ValueNameLabel = Me.lblShadingFactor
        Me.nudShadingFactor.ValueNameRadioButton = Nothing
        Me.nudShadingFactor.ValueNameString = ""
        '
        'nudSupply_SFP
        '
        Me.nudSupply_SFP.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudSupply_SFP.DecimalPlaces = 2
        Me.nudSupply_SFP.IncludeValueName = True
        Me.nudSupply_SFP.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudSupply_SFP.Location = New System.Drawing.Point(200, 56)
        Me.nudSupply_SFP.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudSupply_SFP.Name = "nudSupply_SFP"
        Me.nudSupply_SFP.Size = New System.Drawing.Size(64, 20)
        Me.nudSupply_SFP.TabIndex = 4
        Me.nudSupply_SFP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSupply_SFP.UseBlankForOptional = False
        Me.nudSupply_SFP.ValidationIconPadding = 40
        Me.nudSupply_SFP.ValidationIcons = True
        Me.nudSupply_SFP.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudSupply_SFP.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudSupply_SFP.ValueNameLabel = Nothing
        Me.nudSupply_SFP.ValueNameRadioButton = Nothing
        Me.nudSupply_SFP.ValueNameString = "Supply SFP manually"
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
        Me.txtName.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtName.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtName.Location = New System.Drawing.Point(56, 8)
        Me.txtName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(680, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.UseBlankForOptional = False
        Me.txtName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtName.ValidationIconPadding = 6
        Me.txtName.ValidationIcons = True
        Me.txtName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtName.ValueNameLabel = Me.lblName
        Me.txtName.ValueNameRadioButton = Nothing
        Me.txtName.ValueNameString = ""
        '
        'frmTSC
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(758, 415)
        Me.ControlBox = False
        Me.Controls.Add(Me.tabCntrl)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmTSC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Solar Collector"
        Me.grpSFP_TU.ResumeLayout(False)
        Me.grpSFP_TU.PerformLayout()
        Me.pnlControls.ResumeLayout(False)
        Me.pnlControls.PerformLayout()
        Me.pnlNonTranspired.ResumeLayout(False)
        Me.pnlNonTranspired.PerformLayout()
        Me.pnlTranspired.ResumeLayout(False)
        Me.pnlTranspired.PerformLayout()
        Me.grpDesignAirFlowRate.ResumeLayout(False)
        Me.grpDesignAirFlowRate.PerformLayout()
        Me.tabCntrl.ResumeLayout(False)
        Me.tabPageGeneral.ResumeLayout(False)
        Me.tabPageAssignedToSurfaces.ResumeLayout(False)
        CType(Me.flexSurfacesTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexSurfaces, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageAssignedToZones.ResumeLayout(False)
        CType(Me.flexZones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAirFlowRateCoeff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAirTemperaturCoeff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCollectorHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDesignAirFlowRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudShadingFactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSupply_SFP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpSFP_TU As System.Windows.Forms.GroupBox
    Friend WithEvents pnlControls As System.Windows.Forms.Panel
    Friend WithEvents chkIndependentFan As System.Windows.Forms.CheckBox
    Friend WithEvents nudShadingFactor As PriraRia.ctlNumericUpDown
    Friend WithEvents lblShadingFactor As System.Windows.Forms.Label
    Friend WithEvents lblControlType As System.Windows.Forms.Label
    Friend WithEvents cboControlType As System.Windows.Forms.ComboBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents optSupply_SFP_UseDefault As System.Windows.Forms.RadioButton
    Friend WithEvents lblSupply_SFP_Default As System.Windows.Forms.Label
    Friend WithEvents nudSupply_SFP As PriraRia.ctlNumericUpDown
    Friend WithEvents optSupply_SFP_EnterManually As System.Windows.Forms.RadioButton
    Friend WithEvents optDesignAirFlowRate_EnterManually As System.Windows.Forms.RadioButton
    Friend WithEvents optDesignAirFlowRate_UseDefault As System.Windows.Forms.RadioButton
    Friend WithEvents lblDesignAirFlowRate_Default As System.Windows.Forms.Label
    Friend WithEvents nudDesignAirFlowRate As PriraRia.ctlNumericUpDown
    Friend WithEvents grpDesignAirFlowRate As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblSupply_SFP_TU_Default_Unit As System.Windows.Forms.Label
    Friend WithEvents lblSupply_SFP_TU_Unit As System.Windows.Forms.Label
    Friend WithEvents lblDesignAirFlowRate_Default_Unit As System.Windows.Forms.Label
    Friend WithEvents lblDesignAirFlowRateUnit As System.Windows.Forms.Label
    Friend WithEvents txtName As PriraRia.gGlobalValidatedTextBoxCntrl
    Friend WithEvents tabCntrl As System.Windows.Forms.TabControl
    Friend WithEvents tabPageGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tabPageAssignedToZones As System.Windows.Forms.TabPage
    Friend WithEvents tabPageAssignedToSurfaces As System.Windows.Forms.TabPage
    Friend WithEvents flexSurfaces As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents flexZones As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblCollectorType As System.Windows.Forms.Label
    Friend WithEvents cboCollectorType As System.Windows.Forms.ComboBox
    Friend WithEvents pnlTranspired As System.Windows.Forms.Panel
    Friend WithEvents lblOperation As System.Windows.Forms.Label
    Friend WithEvents cboOperation As System.Windows.Forms.ComboBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents lblAbsorptivity As System.Windows.Forms.Label
    Friend WithEvents cboAbsorptivity As System.Windows.Forms.ComboBox
    Friend WithEvents pnlNonTranspired As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCollectorHeightUnit As System.Windows.Forms.Label
    Friend WithEvents nudAirFlowRateCoeff As PriraRia.ctlNumericUpDown
    Friend WithEvents lblAirFlowRateCoeff As System.Windows.Forms.Label
    Friend WithEvents nudAirTemperaturCoeff As PriraRia.ctlNumericUpDown
    Friend WithEvents lblAirTemperaturCoeff As System.Windows.Forms.Label
    Friend WithEvents nudCollectorHeight As PriraRia.ctlNumericUpDown
    Friend WithEvents lblCollectorHeight As System.Windows.Forms.Label
    Friend WithEvents flexSurfacesTotal As C1.Win.C1FlexGrid.C1FlexGrid

End Class
