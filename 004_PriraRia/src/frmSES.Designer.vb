<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSES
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSES))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.tabSES = New System.Windows.Forms.TabControl()
        Me.TabCollectorParameters = New System.Windows.Forms.TabPage()
        Me.grpCollectorPerformanceparametersEN12975_2 = New System.Windows.Forms.GroupBox()
        Me.cboCollectorType = New System.Windows.Forms.ComboBox()
        Me.OptCollectorParKnownNo = New System.Windows.Forms.RadioButton()
        Me.nudSigmaZero = New PriraRia.ctlNumericUpDown()
        Me.lblSigmaZero = New System.Windows.Forms.Label()
        Me.lblCollectorPerformanceparametersEN12975_2 = New System.Windows.Forms.Label()
        Me.optCollectorParKnownYes = New System.Windows.Forms.RadioButton()
        Me.nudA1 = New PriraRia.ctlNumericUpDown()
        Me.lblA1 = New System.Windows.Forms.Label()
        Me.nudA2 = New PriraRia.ctlNumericUpDown()
        Me.lblA2 = New System.Windows.Forms.Label()
        Me.nudIam = New PriraRia.ctlNumericUpDown()
        Me.lblIam = New System.Windows.Forms.Label()
        Me.picPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.nudMultiplier = New PriraRia.ctlNumericUpDown()
        Me.lblMultiplier = New System.Windows.Forms.Label()
        Me.cboInclination = New System.Windows.Forms.ComboBox()
        Me.lblInclination = New System.Windows.Forms.Label()
        Me.nudArea = New PriraRia.ctlNumericUpDown()
        Me.lblArea = New System.Windows.Forms.Label()
        Me.cboOrientation = New System.Windows.Forms.ComboBox()
        Me.lblOrientation = New System.Windows.Forms.Label()
        Me.lblDHWGen = New System.Windows.Forms.Label()
        Me.cboDHWGen = New System.Windows.Forms.ComboBox()
        Me.TabSolarStorageCollectorLoop = New System.Windows.Forms.TabPage()
        Me.grpSolarStorage = New System.Windows.Forms.GroupBox()
        Me.cboSesPreHeatType = New System.Windows.Forms.ComboBox()
        Me.nudSesStoreVol = New PriraRia.ctlNumericUpDown()
        Me.lblSesStoreVol = New System.Windows.Forms.Label()
        Me.lblSesPreHeatType = New System.Windows.Forms.Label()
        Me.cboStoreInsulatType = New System.Windows.Forms.ComboBox()
        Me.lblStoreInsulatType = New System.Windows.Forms.Label()
        Me.lblStoreInsulatThick = New System.Windows.Forms.Label()
        Me.nudStoreInsulatThick = New PriraRia.ctlNumericUpDown()
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger = New System.Windows.Forms.GroupBox()
        Me.optHeatExchangeNO = New System.Windows.Forms.RadioButton()
        Me.nudHeatExchangeUserInput = New PriraRia.ctlNumericUpDown()
        Me.lblCollectorLoopHeatTransferRateOfHeatExchanger = New System.Windows.Forms.Label()
        Me.optHeatExchangeYESDefault = New System.Windows.Forms.RadioButton()
        Me.optHeatExchangeYESUserInput = New System.Windows.Forms.RadioButton()
        Me.grpCollectorLoopULoopP = New System.Windows.Forms.GroupBox()
        Me.nudULoopPUserInput = New PriraRia.ctlNumericUpDown()
        Me.lblCollectorLoopULoopP = New System.Windows.Forms.Label()
        Me.optULoopPKnownDefault = New System.Windows.Forms.RadioButton()
        Me.optULoopPKnownUserInput = New System.Windows.Forms.RadioButton()
        Me.TabAuxiliaryEnergyDistributionLosses = New System.Windows.Forms.TabPage()
        Me.grpAuxiliaryEnergyConsumption = New System.Windows.Forms.GroupBox()
        Me.grpAuxiliaryEnergyConsumptionPaux = New System.Windows.Forms.GroupBox()
        Me.nudAuxPower = New PriraRia.ctlNumericUpDown()
        Me.optAuxPowerKnownDefault = New System.Windows.Forms.RadioButton()
        Me.optAuxPowerKnownUserInput = New System.Windows.Forms.RadioButton()
        Me.cboSesCircSys = New System.Windows.Forms.ComboBox()
        Me.lblSesCircSys = New System.Windows.Forms.Label()
        Me.grpDistributionLosses = New System.Windows.Forms.GroupBox()
        Me.grpDistributionPipesInsulation = New System.Windows.Forms.GroupBox()
        Me.optPipeInsulatNO = New System.Windows.Forms.RadioButton()
        Me.lblDistributionPipesInsulation = New System.Windows.Forms.Label()
        Me.optPipeInsulatYES = New System.Windows.Forms.RadioButton()
        Me.txtName = New CarbonChecker.gGlobalValidatedTextBoxCntrl()
        Me.lblName = New System.Windows.Forms.Label()
        Me.tabSES.SuspendLayout()
        Me.TabCollectorParameters.SuspendLayout()
        Me.grpCollectorPerformanceparametersEN12975_2.SuspendLayout()
        CType(Me.nudSigmaZero, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudA1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudA2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIam, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMultiplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSolarStorageCollectorLoop.SuspendLayout()
        Me.grpSolarStorage.SuspendLayout()
        CType(Me.nudSesStoreVol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStoreInsulatThick, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger.SuspendLayout()
        CType(Me.nudHeatExchangeUserInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCollectorLoopULoopP.SuspendLayout()
        CType(Me.nudULoopPUserInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabAuxiliaryEnergyDistributionLosses.SuspendLayout()
        Me.grpAuxiliaryEnergyConsumption.SuspendLayout()
        Me.grpAuxiliaryEnergyConsumptionPaux.SuspendLayout()
        CType(Me.nudAuxPower, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDistributionLosses.SuspendLayout()
        Me.grpDistributionPipesInsulation.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(192, 424)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(368, 424)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'tabSES
        '
        Me.tabSES.Controls.Add(Me.TabCollectorParameters)
        Me.tabSES.Controls.Add(Me.TabSolarStorageCollectorLoop)
        Me.tabSES.Controls.Add(Me.TabAuxiliaryEnergyDistributionLosses)
        Me.tabSES.Location = New System.Drawing.Point(8, 56)
        Me.tabSES.Name = "tabSES"
        Me.tabSES.SelectedIndex = 0
        Me.tabSES.Size = New System.Drawing.Size(688, 352)
        Me.tabSES.TabIndex = 2
        '
        'TabCollectorParameters
        '
        Me.TabCollectorParameters.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabCollectorParameters.Controls.Add(Me.grpCollectorPerformanceparametersEN12975_2)
        Me.TabCollectorParameters.Controls.Add(Me.picPictureBox2)
        Me.TabCollectorParameters.Controls.Add(Me.nudMultiplier)
        Me.TabCollectorParameters.Controls.Add(Me.lblMultiplier)
        Me.TabCollectorParameters.Controls.Add(Me.cboInclination)
        Me.TabCollectorParameters.Controls.Add(Me.lblInclination)
        Me.TabCollectorParameters.Controls.Add(Me.nudArea)
        Me.TabCollectorParameters.Controls.Add(Me.lblArea)
        Me.TabCollectorParameters.Controls.Add(Me.cboOrientation)
        Me.TabCollectorParameters.Controls.Add(Me.lblOrientation)
        Me.TabCollectorParameters.Controls.Add(Me.lblDHWGen)
        Me.TabCollectorParameters.Controls.Add(Me.cboDHWGen)
        Me.TabCollectorParameters.Location = New System.Drawing.Point(4, 22)
        Me.TabCollectorParameters.Name = "TabCollectorParameters"
        Me.TabCollectorParameters.Size = New System.Drawing.Size(680, 326)
        Me.TabCollectorParameters.TabIndex = 0
        Me.TabCollectorParameters.Text = "Collector parameters"
        '
        'grpCollectorPerformanceparametersEN12975_2
        '
        Me.grpCollectorPerformanceparametersEN12975_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpCollectorPerformanceparametersEN12975_2.Controls.Add(Me.cboCollectorType)
        Me.grpCollectorPerformanceparametersEN12975_2.Controls.Add(Me.OptCollectorParKnownNo)
        Me.grpCollectorPerformanceparametersEN12975_2.Controls.Add(Me.nudSigmaZero)
        Me.grpCollectorPerformanceparametersEN12975_2.Controls.Add(Me.lblSigmaZero)
        Me.grpCollectorPerformanceparametersEN12975_2.Controls.Add(Me.lblCollectorPerformanceparametersEN12975_2)
        Me.grpCollectorPerformanceparametersEN12975_2.Controls.Add(Me.optCollectorParKnownYes)
        Me.grpCollectorPerformanceparametersEN12975_2.Controls.Add(Me.nudA1)
        Me.grpCollectorPerformanceparametersEN12975_2.Controls.Add(Me.lblA1)
        Me.grpCollectorPerformanceparametersEN12975_2.Controls.Add(Me.nudA2)
        Me.grpCollectorPerformanceparametersEN12975_2.Controls.Add(Me.lblA2)
        Me.grpCollectorPerformanceparametersEN12975_2.Controls.Add(Me.nudIam)
        Me.grpCollectorPerformanceparametersEN12975_2.Controls.Add(Me.lblIam)
        Me.grpCollectorPerformanceparametersEN12975_2.Location = New System.Drawing.Point(344, 128)
        Me.grpCollectorPerformanceparametersEN12975_2.Name = "grpCollectorPerformanceparametersEN12975_2"
        Me.grpCollectorPerformanceparametersEN12975_2.Size = New System.Drawing.Size(319, 192)
        Me.grpCollectorPerformanceparametersEN12975_2.TabIndex = 10
        Me.grpCollectorPerformanceparametersEN12975_2.TabStop = False
        '
        'cboCollectorType
        '
        Me.cboCollectorType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboCollectorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCollectorType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCollectorType.Location = New System.Drawing.Point(176, 32)
        Me.cboCollectorType.Name = "cboCollectorType"
        Me.cboCollectorType.Size = New System.Drawing.Size(104, 22)
        Me.cboCollectorType.TabIndex = 2
        '
        'OptCollectorParKnownNo
        '
        Me.OptCollectorParKnownNo.Location = New System.Drawing.Point(8, 35)
        Me.OptCollectorParKnownNo.Name = "OptCollectorParKnownNo"
        Me.OptCollectorParKnownNo.Size = New System.Drawing.Size(160, 16)
        Me.OptCollectorParKnownNo.TabIndex = 1
        Me.OptCollectorParKnownNo.Text = "No, use default values from"
        '
        'nudSigmaZero
        '
        Me.nudSigmaZero.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSigmaZero.DecimalPlaces = 2
        Me.nudSigmaZero.IncludeValueName = True
        Me.nudSigmaZero.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudSigmaZero.Location = New System.Drawing.Point(176, 80)
        Me.nudSigmaZero.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudSigmaZero.Name = "nudSigmaZero"
        Me.nudSigmaZero.Size = New System.Drawing.Size(88, 20)
        Me.nudSigmaZero.TabIndex = 5
        Me.nudSigmaZero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSigmaZero.UseBlankForOptional = False
        Me.nudSigmaZero.ValidationIconPadding = 6
        Me.nudSigmaZero.ValidationIcons = True
        Me.nudSigmaZero.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudSigmaZero.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudSigmaZero.ValueNameLabel = Me.lblSigmaZero
        Me.nudSigmaZero.ValueNameRadioButton = Nothing
        Me.nudSigmaZero.ValueNameString = ""
        '
        'lblSigmaZero
        '
        Me.lblSigmaZero.AutoSize = True
        Me.lblSigmaZero.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSigmaZero.Location = New System.Drawing.Point(64, 82)
        Me.lblSigmaZero.Name = "lblSigmaZero"
        Me.lblSigmaZero.Size = New System.Drawing.Size(19, 13)
        Me.lblSigmaZero.TabIndex = 4
        Me.lblSigmaZero.Text = "ηo"
        '
        'lblCollectorPerformanceparametersEN12975_2
        '
        Me.lblCollectorPerformanceparametersEN12975_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCollectorPerformanceparametersEN12975_2.Location = New System.Drawing.Point(8, 0)
        Me.lblCollectorPerformanceparametersEN12975_2.Name = "lblCollectorPerformanceparametersEN12975_2"
        Me.lblCollectorPerformanceparametersEN12975_2.Size = New System.Drawing.Size(264, 32)
        Me.lblCollectorPerformanceparametersEN12975_2.TabIndex = 0
        Me.lblCollectorPerformanceparametersEN12975_2.Text = "Do you know the collector performance parameters from EN 12975-2?"
        '
        'optCollectorParKnownYes
        '
        Me.optCollectorParKnownYes.Location = New System.Drawing.Point(8, 56)
        Me.optCollectorParKnownYes.Name = "optCollectorParKnownYes"
        Me.optCollectorParKnownYes.Size = New System.Drawing.Size(104, 24)
        Me.optCollectorParKnownYes.TabIndex = 3
        Me.optCollectorParKnownYes.Text = "Yes, values are"
        '
        'nudA1
        '
        Me.nudA1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudA1.DecimalPlaces = 2
        Me.nudA1.IncludeValueName = True
        Me.nudA1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudA1.Location = New System.Drawing.Point(176, 104)
        Me.nudA1.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudA1.Name = "nudA1"
        Me.nudA1.Size = New System.Drawing.Size(88, 20)
        Me.nudA1.TabIndex = 7
        Me.nudA1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudA1.UseBlankForOptional = False
        Me.nudA1.ValidationIconPadding = 6
        Me.nudA1.ValidationIcons = True
        Me.nudA1.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudA1.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudA1.ValueNameLabel = Me.lblA1
        Me.nudA1.ValueNameRadioButton = Nothing
        Me.nudA1.ValueNameString = ""
        '
        'lblA1
        '
        Me.lblA1.AutoSize = True
        Me.lblA1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblA1.Location = New System.Drawing.Point(64, 106)
        Me.lblA1.Name = "lblA1"
        Me.lblA1.Size = New System.Drawing.Size(65, 13)
        Me.lblA1.TabIndex = 6
        Me.lblA1.Text = "a1 (W/m2K)"
        '
        'nudA2
        '
        Me.nudA2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudA2.DecimalPlaces = 2
        Me.nudA2.IncludeValueName = True
        Me.nudA2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudA2.Location = New System.Drawing.Point(176, 128)
        Me.nudA2.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudA2.Name = "nudA2"
        Me.nudA2.Size = New System.Drawing.Size(88, 20)
        Me.nudA2.TabIndex = 9
        Me.nudA2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudA2.UseBlankForOptional = False
        Me.nudA2.ValidationIconPadding = 6
        Me.nudA2.ValidationIcons = True
        Me.nudA2.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudA2.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudA2.ValueNameLabel = Me.lblA2
        Me.nudA2.ValueNameRadioButton = Nothing
        Me.nudA2.ValueNameString = ""
        '
        'lblA2
        '
        Me.lblA2.AutoSize = True
        Me.lblA2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblA2.Location = New System.Drawing.Point(64, 130)
        Me.lblA2.Name = "lblA2"
        Me.lblA2.Size = New System.Drawing.Size(65, 13)
        Me.lblA2.TabIndex = 8
        Me.lblA2.Text = "a2 (W/m2K)"
        '
        'nudIam
        '
        Me.nudIam.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudIam.DecimalPlaces = 2
        Me.nudIam.IncludeValueName = True
        Me.nudIam.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudIam.Location = New System.Drawing.Point(176, 152)
        Me.nudIam.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudIam.Name = "nudIam"
        Me.nudIam.Size = New System.Drawing.Size(88, 20)
        Me.nudIam.TabIndex = 11
        Me.nudIam.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudIam.UseBlankForOptional = False
        Me.nudIam.ValidationIconPadding = 6
        Me.nudIam.ValidationIcons = True
        Me.nudIam.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudIam.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudIam.ValueNameLabel = Me.lblIam
        Me.nudIam.ValueNameRadioButton = Nothing
        Me.nudIam.ValueNameString = ""
        '
        'lblIam
        '
        Me.lblIam.AutoSize = True
        Me.lblIam.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblIam.Location = New System.Drawing.Point(64, 154)
        Me.lblIam.Name = "lblIam"
        Me.lblIam.Size = New System.Drawing.Size(26, 13)
        Me.lblIam.TabIndex = 10
        Me.lblIam.Text = "IAM"
        '
        'picPictureBox2
        '
        Me.picPictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPictureBox2.Image = CType(resources.GetObject("picPictureBox2.Image"), System.Drawing.Image)
        Me.picPictureBox2.Location = New System.Drawing.Point(560, 16)
        Me.picPictureBox2.Name = "picPictureBox2"
        Me.picPictureBox2.Size = New System.Drawing.Size(105, 102)
        Me.picPictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPictureBox2.TabIndex = 74
        Me.picPictureBox2.TabStop = False
        '
        'nudMultiplier
        '
        Me.nudMultiplier.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudMultiplier.IncludeValueName = True
        Me.nudMultiplier.Location = New System.Drawing.Point(192, 144)
        Me.nudMultiplier.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudMultiplier.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMultiplier.Name = "nudMultiplier"
        Me.nudMultiplier.Size = New System.Drawing.Size(96, 20)
        Me.nudMultiplier.TabIndex = 9
        Me.nudMultiplier.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudMultiplier.UseBlankForOptional = False
        Me.nudMultiplier.ValidationIconPadding = 6
        Me.nudMultiplier.ValidationIcons = True
        Me.nudMultiplier.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMultiplier.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudMultiplier.ValueNameLabel = Me.lblMultiplier
        Me.nudMultiplier.ValueNameRadioButton = Nothing
        Me.nudMultiplier.ValueNameString = ""
        '
        'lblMultiplier
        '
        Me.lblMultiplier.AutoSize = True
        Me.lblMultiplier.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblMultiplier.Location = New System.Drawing.Point(16, 146)
        Me.lblMultiplier.Name = "lblMultiplier"
        Me.lblMultiplier.Size = New System.Drawing.Size(48, 13)
        Me.lblMultiplier.TabIndex = 8
        Me.lblMultiplier.Text = "Multiplier"
        '
        'cboInclination
        '
        Me.cboInclination.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboInclination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInclination.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInclination.Location = New System.Drawing.Point(192, 80)
        Me.cboInclination.Name = "cboInclination"
        Me.cboInclination.Size = New System.Drawing.Size(96, 22)
        Me.cboInclination.TabIndex = 5
        '
        'lblInclination
        '
        Me.lblInclination.AutoSize = True
        Me.lblInclination.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblInclination.Location = New System.Drawing.Point(16, 83)
        Me.lblInclination.Name = "lblInclination"
        Me.lblInclination.Size = New System.Drawing.Size(68, 13)
        Me.lblInclination.TabIndex = 4
        Me.lblInclination.Text = "Inclination (°)"
        '
        'nudArea
        '
        Me.nudArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudArea.DecimalPlaces = 2
        Me.nudArea.IncludeValueName = True
        Me.nudArea.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudArea.Location = New System.Drawing.Point(192, 112)
        Me.nudArea.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudArea.Name = "nudArea"
        Me.nudArea.Size = New System.Drawing.Size(96, 20)
        Me.nudArea.TabIndex = 7
        Me.nudArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudArea.UseBlankForOptional = False
        Me.nudArea.ValidationIconPadding = 6
        Me.nudArea.ValidationIcons = True
        Me.nudArea.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudArea.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudArea.ValueNameLabel = Me.lblArea
        Me.nudArea.ValueNameRadioButton = Nothing
        Me.nudArea.ValueNameString = ""
        '
        'lblArea
        '
        Me.lblArea.AutoSize = True
        Me.lblArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblArea.Location = New System.Drawing.Point(16, 114)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(49, 13)
        Me.lblArea.TabIndex = 6
        Me.lblArea.Text = "Area (m²)"
        '
        'cboOrientation
        '
        Me.cboOrientation.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrientation.Location = New System.Drawing.Point(192, 48)
        Me.cboOrientation.Name = "cboOrientation"
        Me.cboOrientation.Size = New System.Drawing.Size(328, 21)
        Me.cboOrientation.TabIndex = 3
        '
        'lblOrientation
        '
        Me.lblOrientation.AutoSize = True
        Me.lblOrientation.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblOrientation.Location = New System.Drawing.Point(16, 50)
        Me.lblOrientation.Name = "lblOrientation"
        Me.lblOrientation.Size = New System.Drawing.Size(58, 13)
        Me.lblOrientation.TabIndex = 2
        Me.lblOrientation.Text = "Orientation"
        '
        'lblDHWGen
        '
        Me.lblDHWGen.AutoSize = True
        Me.lblDHWGen.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblDHWGen.Location = New System.Drawing.Point(16, 16)
        Me.lblDHWGen.Name = "lblDHWGen"
        Me.lblDHWGen.Size = New System.Drawing.Size(84, 13)
        Me.lblDHWGen.TabIndex = 0
        Me.lblDHWGen.Text = "DHW Generator"
        '
        'cboDHWGen
        '
        Me.cboDHWGen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboDHWGen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDHWGen.Location = New System.Drawing.Point(192, 16)
        Me.cboDHWGen.Name = "cboDHWGen"
        Me.cboDHWGen.Size = New System.Drawing.Size(328, 21)
        Me.cboDHWGen.TabIndex = 1
        '
        'TabSolarStorageCollectorLoop
        '
        Me.TabSolarStorageCollectorLoop.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabSolarStorageCollectorLoop.Controls.Add(Me.grpSolarStorage)
        Me.TabSolarStorageCollectorLoop.Controls.Add(Me.grpCollectorLoopHeatTransferRateOfHeatExchanger)
        Me.TabSolarStorageCollectorLoop.Controls.Add(Me.grpCollectorLoopULoopP)
        Me.TabSolarStorageCollectorLoop.Location = New System.Drawing.Point(4, 22)
        Me.TabSolarStorageCollectorLoop.Name = "TabSolarStorageCollectorLoop"
        Me.TabSolarStorageCollectorLoop.Size = New System.Drawing.Size(680, 326)
        Me.TabSolarStorageCollectorLoop.TabIndex = 1
        Me.TabSolarStorageCollectorLoop.Text = "Solar storage & Collector loop"
        '
        'grpSolarStorage
        '
        Me.grpSolarStorage.Controls.Add(Me.cboSesPreHeatType)
        Me.grpSolarStorage.Controls.Add(Me.nudSesStoreVol)
        Me.grpSolarStorage.Controls.Add(Me.lblSesStoreVol)
        Me.grpSolarStorage.Controls.Add(Me.lblSesPreHeatType)
        Me.grpSolarStorage.Controls.Add(Me.cboStoreInsulatType)
        Me.grpSolarStorage.Controls.Add(Me.lblStoreInsulatType)
        Me.grpSolarStorage.Controls.Add(Me.lblStoreInsulatThick)
        Me.grpSolarStorage.Controls.Add(Me.nudStoreInsulatThick)
        Me.grpSolarStorage.Location = New System.Drawing.Point(16, 16)
        Me.grpSolarStorage.Name = "grpSolarStorage"
        Me.grpSolarStorage.Size = New System.Drawing.Size(312, 168)
        Me.grpSolarStorage.TabIndex = 0
        Me.grpSolarStorage.TabStop = False
        Me.grpSolarStorage.Text = "Solar storage"
        '
        'cboSesPreHeatType
        '
        Me.cboSesPreHeatType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboSesPreHeatType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSesPreHeatType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSesPreHeatType.Location = New System.Drawing.Point(152, 56)
        Me.cboSesPreHeatType.Name = "cboSesPreHeatType"
        Me.cboSesPreHeatType.Size = New System.Drawing.Size(136, 22)
        Me.cboSesPreHeatType.TabIndex = 3
        '
        'nudSesStoreVol
        '
        Me.nudSesStoreVol.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSesStoreVol.DecimalPlaces = 2
        Me.nudSesStoreVol.IncludeValueName = True
        Me.nudSesStoreVol.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudSesStoreVol.Location = New System.Drawing.Point(152, 24)
        Me.nudSesStoreVol.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudSesStoreVol.Name = "nudSesStoreVol"
        Me.nudSesStoreVol.Size = New System.Drawing.Size(136, 20)
        Me.nudSesStoreVol.TabIndex = 1
        Me.nudSesStoreVol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSesStoreVol.UseBlankForOptional = False
        Me.nudSesStoreVol.ValidationIconPadding = 6
        Me.nudSesStoreVol.ValidationIcons = True
        Me.nudSesStoreVol.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudSesStoreVol.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudSesStoreVol.ValueNameLabel = Nothing
        Me.nudSesStoreVol.ValueNameRadioButton = Nothing
        Me.nudSesStoreVol.ValueNameString = ""
        '
        'lblSesStoreVol
        '
        Me.lblSesStoreVol.AutoSize = True
        Me.lblSesStoreVol.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSesStoreVol.Location = New System.Drawing.Point(8, 24)
        Me.lblSesStoreVol.Name = "lblSesStoreVol"
        Me.lblSesStoreVol.Size = New System.Drawing.Size(136, 13)
        Me.lblSesStoreVol.TabIndex = 0
        Me.lblSesStoreVol.Text = "Solar storage volume (litres)"
        '
        'lblSesPreHeatType
        '
        Me.lblSesPreHeatType.AutoSize = True
        Me.lblSesPreHeatType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSesPreHeatType.Location = New System.Drawing.Point(8, 56)
        Me.lblSesPreHeatType.Name = "lblSesPreHeatType"
        Me.lblSesPreHeatType.Size = New System.Drawing.Size(110, 13)
        Me.lblSesPreHeatType.TabIndex = 2
        Me.lblSesPreHeatType.Text = "Solar pre-heating type"
        '
        'cboStoreInsulatType
        '
        Me.cboStoreInsulatType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboStoreInsulatType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStoreInsulatType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStoreInsulatType.Location = New System.Drawing.Point(152, 88)
        Me.cboStoreInsulatType.Name = "cboStoreInsulatType"
        Me.cboStoreInsulatType.Size = New System.Drawing.Size(136, 22)
        Me.cboStoreInsulatType.TabIndex = 5
        '
        'lblStoreInsulatType
        '
        Me.lblStoreInsulatType.AutoSize = True
        Me.lblStoreInsulatType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblStoreInsulatType.Location = New System.Drawing.Point(8, 88)
        Me.lblStoreInsulatType.Name = "lblStoreInsulatType"
        Me.lblStoreInsulatType.Size = New System.Drawing.Size(75, 13)
        Me.lblStoreInsulatType.TabIndex = 4
        Me.lblStoreInsulatType.Text = "Insulation type"
        '
        'lblStoreInsulatThick
        '
        Me.lblStoreInsulatThick.AutoSize = True
        Me.lblStoreInsulatThick.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblStoreInsulatThick.Location = New System.Drawing.Point(8, 120)
        Me.lblStoreInsulatThick.Name = "lblStoreInsulatThick"
        Me.lblStoreInsulatThick.Size = New System.Drawing.Size(81, 13)
        Me.lblStoreInsulatThick.TabIndex = 6
        Me.lblStoreInsulatThick.Text = "Thickness (mm)"
        '
        'nudStoreInsulatThick
        '
        Me.nudStoreInsulatThick.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudStoreInsulatThick.DecimalPlaces = 2
        Me.nudStoreInsulatThick.IncludeValueName = True
        Me.nudStoreInsulatThick.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudStoreInsulatThick.Location = New System.Drawing.Point(152, 120)
        Me.nudStoreInsulatThick.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudStoreInsulatThick.Name = "nudStoreInsulatThick"
        Me.nudStoreInsulatThick.Size = New System.Drawing.Size(136, 20)
        Me.nudStoreInsulatThick.TabIndex = 7
        Me.nudStoreInsulatThick.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudStoreInsulatThick.UseBlankForOptional = False
        Me.nudStoreInsulatThick.ValidationIconPadding = 6
        Me.nudStoreInsulatThick.ValidationIcons = True
        Me.nudStoreInsulatThick.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudStoreInsulatThick.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudStoreInsulatThick.ValueNameLabel = Nothing
        Me.nudStoreInsulatThick.ValueNameRadioButton = Nothing
        Me.nudStoreInsulatThick.ValueNameString = ""
        '
        'grpCollectorLoopHeatTransferRateOfHeatExchanger
        '
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger.Controls.Add(Me.optHeatExchangeNO)
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger.Controls.Add(Me.nudHeatExchangeUserInput)
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger.Controls.Add(Me.lblCollectorLoopHeatTransferRateOfHeatExchanger)
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger.Controls.Add(Me.optHeatExchangeYESDefault)
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger.Controls.Add(Me.optHeatExchangeYESUserInput)
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger.Location = New System.Drawing.Point(336, 16)
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger.Name = "grpCollectorLoopHeatTransferRateOfHeatExchanger"
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger.Size = New System.Drawing.Size(328, 168)
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger.TabIndex = 1
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger.TabStop = False
        '
        'optHeatExchangeNO
        '
        Me.optHeatExchangeNO.Location = New System.Drawing.Point(8, 48)
        Me.optHeatExchangeNO.Name = "optHeatExchangeNO"
        Me.optHeatExchangeNO.Size = New System.Drawing.Size(160, 16)
        Me.optHeatExchangeNO.TabIndex = 1
        Me.optHeatExchangeNO.Text = "There is no heat exchanger"
        '
        'nudHeatExchangeUserInput
        '
        Me.nudHeatExchangeUserInput.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudHeatExchangeUserInput.DecimalPlaces = 2
        Me.nudHeatExchangeUserInput.IncludeValueName = True
        Me.nudHeatExchangeUserInput.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudHeatExchangeUserInput.Location = New System.Drawing.Point(184, 112)
        Me.nudHeatExchangeUserInput.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudHeatExchangeUserInput.Name = "nudHeatExchangeUserInput"
        Me.nudHeatExchangeUserInput.Size = New System.Drawing.Size(88, 20)
        Me.nudHeatExchangeUserInput.TabIndex = 4
        Me.nudHeatExchangeUserInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeatExchangeUserInput.UseBlankForOptional = False
        Me.nudHeatExchangeUserInput.ValidationIconPadding = 6
        Me.nudHeatExchangeUserInput.ValidationIcons = True
        Me.nudHeatExchangeUserInput.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHeatExchangeUserInput.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudHeatExchangeUserInput.ValueNameLabel = Nothing
        Me.nudHeatExchangeUserInput.ValueNameRadioButton = Nothing
        Me.nudHeatExchangeUserInput.ValueNameString = "Heat transfer rate of the heat exchanger in the collector loop"
        '
        'lblCollectorLoopHeatTransferRateOfHeatExchanger
        '
        Me.lblCollectorLoopHeatTransferRateOfHeatExchanger.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCollectorLoopHeatTransferRateOfHeatExchanger.Location = New System.Drawing.Point(8, 0)
        Me.lblCollectorLoopHeatTransferRateOfHeatExchanger.Name = "lblCollectorLoopHeatTransferRateOfHeatExchanger"
        Me.lblCollectorLoopHeatTransferRateOfHeatExchanger.Size = New System.Drawing.Size(264, 24)
        Me.lblCollectorLoopHeatTransferRateOfHeatExchanger.TabIndex = 0
        Me.lblCollectorLoopHeatTransferRateOfHeatExchanger.Text = "Do you know the heat transfer rate of the heat exchanger in the collector loop?"
        '
        'optHeatExchangeYESDefault
        '
        Me.optHeatExchangeYESDefault.Location = New System.Drawing.Point(8, 80)
        Me.optHeatExchangeYESDefault.Name = "optHeatExchangeYESDefault"
        Me.optHeatExchangeYESDefault.Size = New System.Drawing.Size(160, 16)
        Me.optHeatExchangeYESDefault.TabIndex = 2
        Me.optHeatExchangeYESDefault.Text = "No, use default value"
        '
        'optHeatExchangeYESUserInput
        '
        Me.optHeatExchangeYESUserInput.Location = New System.Drawing.Point(8, 112)
        Me.optHeatExchangeYESUserInput.Name = "optHeatExchangeYESUserInput"
        Me.optHeatExchangeYESUserInput.Size = New System.Drawing.Size(160, 16)
        Me.optHeatExchangeYESUserInput.TabIndex = 3
        Me.optHeatExchangeYESUserInput.Text = "Yes, value is (W/K)"
        '
        'grpCollectorLoopULoopP
        '
        Me.grpCollectorLoopULoopP.Controls.Add(Me.nudULoopPUserInput)
        Me.grpCollectorLoopULoopP.Controls.Add(Me.lblCollectorLoopULoopP)
        Me.grpCollectorLoopULoopP.Controls.Add(Me.optULoopPKnownDefault)
        Me.grpCollectorLoopULoopP.Controls.Add(Me.optULoopPKnownUserInput)
        Me.grpCollectorLoopULoopP.Location = New System.Drawing.Point(336, 200)
        Me.grpCollectorLoopULoopP.Name = "grpCollectorLoopULoopP"
        Me.grpCollectorLoopULoopP.Size = New System.Drawing.Size(328, 96)
        Me.grpCollectorLoopULoopP.TabIndex = 0
        Me.grpCollectorLoopULoopP.TabStop = False
        '
        'nudULoopPUserInput
        '
        Me.nudULoopPUserInput.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudULoopPUserInput.DecimalPlaces = 2
        Me.nudULoopPUserInput.IncludeValueName = True
        Me.nudULoopPUserInput.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudULoopPUserInput.Location = New System.Drawing.Point(184, 64)
        Me.nudULoopPUserInput.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudULoopPUserInput.Name = "nudULoopPUserInput"
        Me.nudULoopPUserInput.Size = New System.Drawing.Size(88, 20)
        Me.nudULoopPUserInput.TabIndex = 3
        Me.nudULoopPUserInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudULoopPUserInput.UseBlankForOptional = False
        Me.nudULoopPUserInput.ValidationIconPadding = 6
        Me.nudULoopPUserInput.ValidationIcons = True
        Me.nudULoopPUserInput.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudULoopPUserInput.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudULoopPUserInput.ValueNameLabel = Nothing
        Me.nudULoopPUserInput.ValueNameRadioButton = Nothing
        Me.nudULoopPUserInput.ValueNameString = "overall heat loss coefficient of all pipes in the collector loop"
        '
        'lblCollectorLoopULoopP
        '
        Me.lblCollectorLoopULoopP.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCollectorLoopULoopP.Location = New System.Drawing.Point(8, 0)
        Me.lblCollectorLoopULoopP.Name = "lblCollectorLoopULoopP"
        Me.lblCollectorLoopULoopP.Size = New System.Drawing.Size(264, 32)
        Me.lblCollectorLoopULoopP.TabIndex = 0
        Me.lblCollectorLoopULoopP.Text = "Do you know the overall heat loss coefficient of all pipes in the collector loop?" & _
            ""
        '
        'optULoopPKnownDefault
        '
        Me.optULoopPKnownDefault.Location = New System.Drawing.Point(8, 32)
        Me.optULoopPKnownDefault.Name = "optULoopPKnownDefault"
        Me.optULoopPKnownDefault.Size = New System.Drawing.Size(160, 24)
        Me.optULoopPKnownDefault.TabIndex = 1
        Me.optULoopPKnownDefault.Text = "No, use default value"
        '
        'optULoopPKnownUserInput
        '
        Me.optULoopPKnownUserInput.Location = New System.Drawing.Point(8, 62)
        Me.optULoopPKnownUserInput.Name = "optULoopPKnownUserInput"
        Me.optULoopPKnownUserInput.Size = New System.Drawing.Size(160, 24)
        Me.optULoopPKnownUserInput.TabIndex = 2
        Me.optULoopPKnownUserInput.Text = "Yes, coefficient is (W/K)"
        '
        'TabAuxiliaryEnergyDistributionLosses
        '
        Me.TabAuxiliaryEnergyDistributionLosses.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabAuxiliaryEnergyDistributionLosses.Controls.Add(Me.grpAuxiliaryEnergyConsumption)
        Me.TabAuxiliaryEnergyDistributionLosses.Controls.Add(Me.grpDistributionLosses)
        Me.TabAuxiliaryEnergyDistributionLosses.Location = New System.Drawing.Point(4, 22)
        Me.TabAuxiliaryEnergyDistributionLosses.Name = "TabAuxiliaryEnergyDistributionLosses"
        Me.TabAuxiliaryEnergyDistributionLosses.Size = New System.Drawing.Size(680, 326)
        Me.TabAuxiliaryEnergyDistributionLosses.TabIndex = 2
        Me.TabAuxiliaryEnergyDistributionLosses.Text = "Auxiliary energy & Distribution losses"
        '
        'grpAuxiliaryEnergyConsumption
        '
        Me.grpAuxiliaryEnergyConsumption.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpAuxiliaryEnergyConsumption.Controls.Add(Me.grpAuxiliaryEnergyConsumptionPaux)
        Me.grpAuxiliaryEnergyConsumption.Controls.Add(Me.cboSesCircSys)
        Me.grpAuxiliaryEnergyConsumption.Controls.Add(Me.lblSesCircSys)
        Me.grpAuxiliaryEnergyConsumption.Location = New System.Drawing.Point(336, 16)
        Me.grpAuxiliaryEnergyConsumption.Name = "grpAuxiliaryEnergyConsumption"
        Me.grpAuxiliaryEnergyConsumption.Size = New System.Drawing.Size(328, 152)
        Me.grpAuxiliaryEnergyConsumption.TabIndex = 1
        Me.grpAuxiliaryEnergyConsumption.TabStop = False
        Me.grpAuxiliaryEnergyConsumption.Text = "Auxiliary energy consumption"
        '
        'grpAuxiliaryEnergyConsumptionPaux
        '
        Me.grpAuxiliaryEnergyConsumptionPaux.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpAuxiliaryEnergyConsumptionPaux.Controls.Add(Me.nudAuxPower)
        Me.grpAuxiliaryEnergyConsumptionPaux.Controls.Add(Me.optAuxPowerKnownDefault)
        Me.grpAuxiliaryEnergyConsumptionPaux.Controls.Add(Me.optAuxPowerKnownUserInput)
        Me.grpAuxiliaryEnergyConsumptionPaux.Location = New System.Drawing.Point(8, 48)
        Me.grpAuxiliaryEnergyConsumptionPaux.Name = "grpAuxiliaryEnergyConsumptionPaux"
        Me.grpAuxiliaryEnergyConsumptionPaux.Size = New System.Drawing.Size(304, 88)
        Me.grpAuxiliaryEnergyConsumptionPaux.TabIndex = 2
        Me.grpAuxiliaryEnergyConsumptionPaux.TabStop = False
        Me.grpAuxiliaryEnergyConsumptionPaux.Text = "Do you know the nominal power (Paux) of pumps?"
        '
        'nudAuxPower
        '
        Me.nudAuxPower.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudAuxPower.DecimalPlaces = 2
        Me.nudAuxPower.IncludeValueName = True
        Me.nudAuxPower.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAuxPower.Location = New System.Drawing.Point(160, 56)
        Me.nudAuxPower.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudAuxPower.Name = "nudAuxPower"
        Me.nudAuxPower.Size = New System.Drawing.Size(88, 20)
        Me.nudAuxPower.TabIndex = 2
        Me.nudAuxPower.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAuxPower.UseBlankForOptional = False
        Me.nudAuxPower.ValidationIconPadding = 6
        Me.nudAuxPower.ValidationIcons = True
        Me.nudAuxPower.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAuxPower.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudAuxPower.ValueNameLabel = Me.lblSigmaZero
        Me.nudAuxPower.ValueNameRadioButton = Nothing
        Me.nudAuxPower.ValueNameString = "nominal power (Paux) of pumps"
        '
        'optAuxPowerKnownDefault
        '
        Me.optAuxPowerKnownDefault.Location = New System.Drawing.Point(8, 32)
        Me.optAuxPowerKnownDefault.Name = "optAuxPowerKnownDefault"
        Me.optAuxPowerKnownDefault.Size = New System.Drawing.Size(160, 16)
        Me.optAuxPowerKnownDefault.TabIndex = 0
        Me.optAuxPowerKnownDefault.Text = "No, use default value"
        '
        'optAuxPowerKnownUserInput
        '
        Me.optAuxPowerKnownUserInput.Location = New System.Drawing.Point(8, 56)
        Me.optAuxPowerKnownUserInput.Name = "optAuxPowerKnownUserInput"
        Me.optAuxPowerKnownUserInput.Size = New System.Drawing.Size(112, 18)
        Me.optAuxPowerKnownUserInput.TabIndex = 1
        Me.optAuxPowerKnownUserInput.Text = "Yes, Paux is (W)"
        '
        'cboSesCircSys
        '
        Me.cboSesCircSys.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboSesCircSys.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSesCircSys.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSesCircSys.Location = New System.Drawing.Point(104, 16)
        Me.cboSesCircSys.Name = "cboSesCircSys"
        Me.cboSesCircSys.Size = New System.Drawing.Size(208, 22)
        Me.cboSesCircSys.TabIndex = 1
        '
        'lblSesCircSys
        '
        Me.lblSesCircSys.AutoSize = True
        Me.lblSesCircSys.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSesCircSys.Location = New System.Drawing.Point(8, 19)
        Me.lblSesCircSys.Name = "lblSesCircSys"
        Me.lblSesCircSys.Size = New System.Drawing.Size(91, 13)
        Me.lblSesCircSys.TabIndex = 0
        Me.lblSesCircSys.Text = "Circulation system"
        '
        'grpDistributionLosses
        '
        Me.grpDistributionLosses.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpDistributionLosses.Controls.Add(Me.grpDistributionPipesInsulation)
        Me.grpDistributionLosses.Location = New System.Drawing.Point(8, 16)
        Me.grpDistributionLosses.Name = "grpDistributionLosses"
        Me.grpDistributionLosses.Size = New System.Drawing.Size(312, 152)
        Me.grpDistributionLosses.TabIndex = 0
        Me.grpDistributionLosses.TabStop = False
        Me.grpDistributionLosses.Text = "Distribution losses"
        '
        'grpDistributionPipesInsulation
        '
        Me.grpDistributionPipesInsulation.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpDistributionPipesInsulation.Controls.Add(Me.optPipeInsulatNO)
        Me.grpDistributionPipesInsulation.Controls.Add(Me.lblDistributionPipesInsulation)
        Me.grpDistributionPipesInsulation.Controls.Add(Me.optPipeInsulatYES)
        Me.grpDistributionPipesInsulation.Location = New System.Drawing.Point(8, 24)
        Me.grpDistributionPipesInsulation.Name = "grpDistributionPipesInsulation"
        Me.grpDistributionPipesInsulation.Size = New System.Drawing.Size(288, 88)
        Me.grpDistributionPipesInsulation.TabIndex = 0
        Me.grpDistributionPipesInsulation.TabStop = False
        '
        'optPipeInsulatNO
        '
        Me.optPipeInsulatNO.Location = New System.Drawing.Point(8, 40)
        Me.optPipeInsulatNO.Name = "optPipeInsulatNO"
        Me.optPipeInsulatNO.Size = New System.Drawing.Size(160, 16)
        Me.optPipeInsulatNO.TabIndex = 1
        Me.optPipeInsulatNO.Text = "No"
        '
        'lblDistributionPipesInsulation
        '
        Me.lblDistributionPipesInsulation.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblDistributionPipesInsulation.Location = New System.Drawing.Point(8, 0)
        Me.lblDistributionPipesInsulation.Name = "lblDistributionPipesInsulation"
        Me.lblDistributionPipesInsulation.Size = New System.Drawing.Size(264, 32)
        Me.lblDistributionPipesInsulation.TabIndex = 0
        Me.lblDistributionPipesInsulation.Text = "Are the distribution pipes  between the SES  and the back-up system insulated?"
        '
        'optPipeInsulatYES
        '
        Me.optPipeInsulatYES.Location = New System.Drawing.Point(8, 64)
        Me.optPipeInsulatYES.Name = "optPipeInsulatYES"
        Me.optPipeInsulatYES.Size = New System.Drawing.Size(104, 16)
        Me.optPipeInsulatYES.TabIndex = 2
        Me.optPipeInsulatYES.Text = "Yes"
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
        Me.txtName.InputType = CarbonChecker.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtName.InputTypeExclude = CarbonChecker.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtName.Location = New System.Drawing.Point(208, 24)
        Me.txtName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(328, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.UseBlankForOptional = False
        Me.txtName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtName.ValidationIconPadding = 6
        Me.txtName.ValidationIcons = True
        Me.txtName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.ValueNameFrom = CarbonChecker.gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtName.ValueNameLabel = Me.lblName
        Me.txtName.ValueNameRadioButton = Nothing
        Me.txtName.ValueNameString = ""
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblName.Location = New System.Drawing.Point(96, 26)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        '
        'frmSES
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(706, 464)
        Me.ControlBox = False
        Me.Controls.Add(Me.tabSES)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "RES_solar_hot_Water.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSES"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Solar Hot Water System"
        Me.tabSES.ResumeLayout(False)
        Me.TabCollectorParameters.ResumeLayout(False)
        Me.TabCollectorParameters.PerformLayout()
        Me.grpCollectorPerformanceparametersEN12975_2.ResumeLayout(False)
        Me.grpCollectorPerformanceparametersEN12975_2.PerformLayout()
        CType(Me.nudSigmaZero, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudA1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudA2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIam, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMultiplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSolarStorageCollectorLoop.ResumeLayout(False)
        Me.grpSolarStorage.ResumeLayout(False)
        Me.grpSolarStorage.PerformLayout()
        CType(Me.nudSesStoreVol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStoreInsulatThick, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCollectorLoopHeatTransferRateOfHeatExchanger.ResumeLayout(False)
        CType(Me.nudHeatExchangeUserInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCollectorLoopULoopP.ResumeLayout(False)
        CType(Me.nudULoopPUserInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabAuxiliaryEnergyDistributionLosses.ResumeLayout(False)
        Me.grpAuxiliaryEnergyConsumption.ResumeLayout(False)
        Me.grpAuxiliaryEnergyConsumption.PerformLayout()
        Me.grpAuxiliaryEnergyConsumptionPaux.ResumeLayout(False)
        CType(Me.nudAuxPower, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDistributionLosses.ResumeLayout(False)
        Me.grpDistributionPipesInsulation.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents TabCollectorParameters As System.Windows.Forms.TabPage
    Friend WithEvents TabSolarStorageCollectorLoop As System.Windows.Forms.TabPage
    Friend WithEvents TabAuxiliaryEnergyDistributionLosses As System.Windows.Forms.TabPage
    Friend WithEvents nudMultiplier As PriraRia.ctlNumericUpDown
    Friend WithEvents lblMultiplier As System.Windows.Forms.Label
    Friend WithEvents txtName As CarbonChecker.gGlobalValidatedTextBoxCntrl
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents cboInclination As System.Windows.Forms.ComboBox
    Friend WithEvents lblInclination As System.Windows.Forms.Label
    Friend WithEvents nudArea As PriraRia.ctlNumericUpDown
    Friend WithEvents lblArea As System.Windows.Forms.Label
    Friend WithEvents cboOrientation As System.Windows.Forms.ComboBox
    Friend WithEvents lblOrientation As System.Windows.Forms.Label
    Friend WithEvents lblDHWGen As System.Windows.Forms.Label
    Friend WithEvents cboDHWGen As System.Windows.Forms.ComboBox
    Friend WithEvents picPictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents grpCollectorPerformanceparametersEN12975_2 As System.Windows.Forms.GroupBox
    Friend WithEvents nudSigmaZero As PriraRia.ctlNumericUpDown
    Friend WithEvents lblSigmaZero As System.Windows.Forms.Label
    Friend WithEvents cboCollectorType As System.Windows.Forms.ComboBox
    Friend WithEvents OptCollectorParKnownNo As System.Windows.Forms.RadioButton
    Friend WithEvents lblCollectorPerformanceparametersEN12975_2 As System.Windows.Forms.Label
    Friend WithEvents optCollectorParKnownYes As System.Windows.Forms.RadioButton
    Friend WithEvents nudA1 As PriraRia.ctlNumericUpDown
    Friend WithEvents lblA1 As System.Windows.Forms.Label
    Friend WithEvents nudA2 As PriraRia.ctlNumericUpDown
    Friend WithEvents lblA2 As System.Windows.Forms.Label
    Friend WithEvents nudIam As PriraRia.ctlNumericUpDown
    Friend WithEvents lblIam As System.Windows.Forms.Label
    Friend WithEvents grpSolarStorage As System.Windows.Forms.GroupBox
    Friend WithEvents cboSesPreHeatType As System.Windows.Forms.ComboBox
    Friend WithEvents nudSesStoreVol As PriraRia.ctlNumericUpDown
    Friend WithEvents lblSesStoreVol As System.Windows.Forms.Label
    Friend WithEvents lblSesPreHeatType As System.Windows.Forms.Label
    Friend WithEvents cboStoreInsulatType As System.Windows.Forms.ComboBox
    Friend WithEvents lblStoreInsulatType As System.Windows.Forms.Label
    Friend WithEvents lblStoreInsulatThick As System.Windows.Forms.Label
    Friend WithEvents grpCollectorLoopHeatTransferRateOfHeatExchanger As System.Windows.Forms.GroupBox
    Friend WithEvents optHeatExchangeNO As System.Windows.Forms.RadioButton
    Friend WithEvents nudHeatExchangeUserInput As PriraRia.ctlNumericUpDown
    Friend WithEvents lblCollectorLoopHeatTransferRateOfHeatExchanger As System.Windows.Forms.Label
    Friend WithEvents grpCollectorLoopULoopP As System.Windows.Forms.GroupBox
    Friend WithEvents nudULoopPUserInput As PriraRia.ctlNumericUpDown
    Friend WithEvents lblCollectorLoopULoopP As System.Windows.Forms.Label
    Friend WithEvents tabSES As System.Windows.Forms.TabControl
    Friend WithEvents optHeatExchangeYESDefault As System.Windows.Forms.RadioButton
    Friend WithEvents optHeatExchangeYESUserInput As System.Windows.Forms.RadioButton
    Friend WithEvents optULoopPKnownDefault As System.Windows.Forms.RadioButton
    Friend WithEvents optULoopPKnownUserInput As System.Windows.Forms.RadioButton
    Friend WithEvents grpAuxiliaryEnergyConsumption As System.Windows.Forms.GroupBox
    Friend WithEvents grpAuxiliaryEnergyConsumptionPaux As System.Windows.Forms.GroupBox
    Friend WithEvents optAuxPowerKnownDefault As System.Windows.Forms.RadioButton
    Friend WithEvents optAuxPowerKnownUserInput As System.Windows.Forms.RadioButton
    Friend WithEvents cboSesCircSys As System.Windows.Forms.ComboBox
    Friend WithEvents lblSesCircSys As System.Windows.Forms.Label
    Friend WithEvents grpDistributionLosses As System.Windows.Forms.GroupBox
    Friend WithEvents nudAuxPower As PriraRia.ctlNumericUpDown
    Friend WithEvents grpDistributionPipesInsulation As System.Windows.Forms.GroupBox
    Friend WithEvents optPipeInsulatNO As System.Windows.Forms.RadioButton
    Friend WithEvents lblDistributionPipesInsulation As System.Windows.Forms.Label
    Friend WithEvents optPipeInsulatYES As System.Windows.Forms.RadioButton
    Friend WithEvents nudStoreInsulatThick As ctlNumericUpDown
End Class
