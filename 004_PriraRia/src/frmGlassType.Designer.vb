Partial Class frmGlassType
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
    Friend WithEvents lblUValue As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As gGlobalValidatedTextBoxCntrl
    Friend WithEvents lblGlazing As System.Windows.Forms.Label
    Friend WithEvents nudTotSolarTrans As ctlNumericUpDown
    Friend WithEvents lblTotSolarTrans As System.Windows.Forms.Label
    Friend WithEvents optEnterManually As System.Windows.Forms.RadioButton
    Friend WithEvents optInference As System.Windows.Forms.RadioButton
    Friend WithEvents optLibrary As System.Windows.Forms.RadioButton
    Friend WithEvents grpLibrary As System.Windows.Forms.GroupBox
    Friend WithEvents grpInference As System.Windows.Forms.GroupBox
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblPanes As System.Windows.Forms.Label
    Friend WithEvents lblCoating As System.Windows.Forms.Label
    Friend WithEvents lblMaterial As System.Windows.Forms.Label
    Friend WithEvents lblVisibleSolarTransmittance As System.Windows.Forms.Label
    Friend WithEvents nudVisSolarTrans As ctlNumericUpDown
    Friend WithEvents lblFrameMaterial As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents cboGlazing As ctlCombo
    Friend WithEvents cboFrameMaterial As ctlCombo
    Friend WithEvents lblFrame As System.Windows.Forms.Label
    Friend WithEvents cboFrame As ctlCombo
    Friend WithEvents cboDate As ctlCombo
    Friend WithEvents cboPanes As ctlCombo
    Friend WithEvents cboCoating As ctlCombo
    Friend WithEvents cboMaterial As ctlCombo
    Friend WithEvents pnlValues As System.Windows.Forms.Panel
    Friend WithEvents nudUValue As ctlNumericUpDown
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGlassType))
        Me.lblUValue = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblGlazing = New System.Windows.Forms.Label
        Me.lblTotSolarTrans = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.optEnterManually = New System.Windows.Forms.RadioButton
        Me.optInference = New System.Windows.Forms.RadioButton
        Me.optLibrary = New System.Windows.Forms.RadioButton
        Me.grpLibrary = New System.Windows.Forms.GroupBox
        Me.cboFrame = New ctlCombo
        Me.lblFrame = New System.Windows.Forms.Label
        Me.cboFrameMaterial = New ctlCombo
        Me.lblFrameMaterial = New System.Windows.Forms.Label
        Me.cboGlazing = New ctlCombo
        Me.grpInference = New System.Windows.Forms.GroupBox
        Me.cboMaterial = New ctlCombo
        Me.lblMaterial = New System.Windows.Forms.Label
        Me.cboCoating = New ctlCombo
        Me.lblCoating = New System.Windows.Forms.Label
        Me.cboPanes = New ctlCombo
        Me.lblPanes = New System.Windows.Forms.Label
        Me.cboDate = New ctlCombo
        Me.lblDate = New System.Windows.Forms.Label
        Me.lblVisibleSolarTransmittance = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.pnlValues = New System.Windows.Forms.Panel
        Me.nudUValue = New ctlNumericUpDown
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.nudTotSolarTrans = New ctlNumericUpDown
        Me.nudVisSolarTrans = New ctlNumericUpDown
        Me.txtName = New gGlobalValidatedTextBoxCntrl
        Me.grpLibrary.SuspendLayout()
        Me.grpInference.SuspendLayout()
        Me.pnlValues.SuspendLayout()
        CType(Me.nudUValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTotSolarTrans, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVisSolarTrans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblUValue
        '
        Me.lblUValue.AutoSize = True
        Me.lblUValue.Location = New System.Drawing.Point(0, 4)
        Me.lblUValue.Name = "lblUValue"
        Me.lblUValue.Size = New System.Drawing.Size(45, 13)
        Me.lblUValue.TabIndex = 0
        Me.lblUValue.Text = "U-Value"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(207, 431)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(383, 431)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblGlazing
        '
        Me.lblGlazing.AutoSize = True
        Me.lblGlazing.Location = New System.Drawing.Point(16, 28)
        Me.lblGlazing.Name = "lblGlazing"
        Me.lblGlazing.Size = New System.Drawing.Size(42, 13)
        Me.lblGlazing.TabIndex = 0
        Me.lblGlazing.Text = "Glazing"
        '
        'lblTotSolarTrans
        '
        Me.lblTotSolarTrans.AutoSize = True
        Me.lblTotSolarTrans.Location = New System.Drawing.Point(0, 29)
        Me.lblTotSolarTrans.Name = "lblTotSolarTrans"
        Me.lblTotSolarTrans.Size = New System.Drawing.Size(128, 13)
        Me.lblTotSolarTrans.TabIndex = 3
        Me.lblTotSolarTrans.Text = "Total Solar Transmittance"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(28, 14)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        '
        'optEnterManually
        '
        Me.optEnterManually.Location = New System.Drawing.Point(415, 39)
        Me.optEnterManually.Name = "optEnterManually"
        Me.optEnterManually.Size = New System.Drawing.Size(128, 24)
        Me.optEnterManually.TabIndex = 4
        Me.optEnterManually.Text = "Enter Manually"
        '
        'optInference
        '
        Me.optInference.Location = New System.Drawing.Point(255, 39)
        Me.optInference.Name = "optInference"
        Me.optInference.Size = New System.Drawing.Size(136, 24)
        Me.optInference.TabIndex = 3
        Me.optInference.Text = "Inference Procedures"
        '
        'optLibrary
        '
        Me.optLibrary.Location = New System.Drawing.Point(103, 39)
        Me.optLibrary.Name = "optLibrary"
        Me.optLibrary.Size = New System.Drawing.Size(128, 24)
        Me.optLibrary.TabIndex = 2
        Me.optLibrary.Text = "Import From Library"
        '
        'grpLibrary
        '
        Me.grpLibrary.Controls.Add(Me.cboFrame)
        Me.grpLibrary.Controls.Add(Me.cboFrameMaterial)
        Me.grpLibrary.Controls.Add(Me.cboGlazing)
        Me.grpLibrary.Controls.Add(Me.lblFrameMaterial)
        Me.grpLibrary.Controls.Add(Me.lblGlazing)
        Me.grpLibrary.Controls.Add(Me.lblFrame)
        Me.grpLibrary.Location = New System.Drawing.Point(12, 74)
        Me.grpLibrary.Name = "grpLibrary"
        Me.grpLibrary.Size = New System.Drawing.Size(608, 113)
        Me.grpLibrary.TabIndex = 5
        Me.grpLibrary.TabStop = False
        Me.grpLibrary.Text = "Import From Library"
        '
        'cboFrame
        '
        Me.cboFrame.BackColor = System.Drawing.Color.White
        Me.cboFrame.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFrame.IncludeValueName = True
        Me.cboFrame.Location = New System.Drawing.Point(164, 79)
        Me.cboFrame.Name = "cboFrame"
        Me.cboFrame.Size = New System.Drawing.Size(434, 21)
        Me.cboFrame.TabIndex = 5
        Me.cboFrame.ValidationHandleNotSet = True
        Me.cboFrame.ValidationHandleNotSetMessagePrefixForNotSet = "Previously selected no longer defined {0}"
        Me.cboFrame.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = True
        Me.cboFrame.ValidationIconPadding = 6
        Me.cboFrame.ValidationIcons = True
        Me.cboFrame.ValueNameFrom = PriraRia.ctlCombo.eValueNameFrom.Label
        Me.cboFrame.ValueNameLabel = Me.lblFrame
        Me.cboFrame.ValueNameString = ""
        '
        'lblFrame
        '
        Me.lblFrame.AutoSize = True
        Me.lblFrame.Location = New System.Drawing.Point(16, 82)
        Me.lblFrame.Name = "lblFrame"
        Me.lblFrame.Size = New System.Drawing.Size(36, 13)
        Me.lblFrame.TabIndex = 4
        Me.lblFrame.Text = "Frame"
        '
        'cboFrameMaterial
        '
        Me.cboFrameMaterial.BackColor = System.Drawing.Color.White
        Me.cboFrameMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFrameMaterial.IncludeValueName = True
        Me.cboFrameMaterial.Location = New System.Drawing.Point(164, 51)
        Me.cboFrameMaterial.Name = "cboFrameMaterial"
        Me.cboFrameMaterial.Size = New System.Drawing.Size(434, 21)
        Me.cboFrameMaterial.TabIndex = 3
        Me.cboFrameMaterial.ValidationHandleNotSet = True
        Me.cboFrameMaterial.ValidationHandleNotSetMessagePrefixForNotSet = "Previously selected no longer defined {0}"
        Me.cboFrameMaterial.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = True
        Me.cboFrameMaterial.ValidationIconPadding = 6
        Me.cboFrameMaterial.ValidationIcons = True
        Me.cboFrameMaterial.ValueNameFrom = PriraRia.ctlCombo.eValueNameFrom.Label
        Me.cboFrameMaterial.ValueNameLabel = Me.lblFrameMaterial
        Me.cboFrameMaterial.ValueNameString = ""
        '
        'lblFrameMaterial
        '
        Me.lblFrameMaterial.AutoSize = True
        Me.lblFrameMaterial.Location = New System.Drawing.Point(16, 55)
        Me.lblFrameMaterial.Name = "lblFrameMaterial"
        Me.lblFrameMaterial.Size = New System.Drawing.Size(76, 13)
        Me.lblFrameMaterial.TabIndex = 2
        Me.lblFrameMaterial.Text = "Frame Material"
        '
        'cboGlazing
        '
        Me.cboGlazing.BackColor = System.Drawing.Color.White
        Me.cboGlazing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGlazing.IncludeValueName = True
        Me.cboGlazing.Location = New System.Drawing.Point(164, 24)
        Me.cboGlazing.Name = "cboGlazing"
        Me.cboGlazing.Size = New System.Drawing.Size(434, 21)
        Me.cboGlazing.TabIndex = 1
        Me.cboGlazing.ValidationHandleNotSet = True
        Me.cboGlazing.ValidationHandleNotSetMessagePrefixForNotSet = "Previously selected no longer defined {0}"
        Me.cboGlazing.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = True
        Me.cboGlazing.ValidationIconPadding = 6
        Me.cboGlazing.ValidationIcons = True
        Me.cboGlazing.ValueNameFrom = PriraRia.ctlCombo.eValueNameFrom.Label
        Me.cboGlazing.ValueNameLabel = Me.lblGlazing
        Me.cboGlazing.ValueNameString = ""
        '
        'grpInference
        '
        Me.grpInference.Controls.Add(Me.cboMaterial)
        Me.grpInference.Controls.Add(Me.cboCoating)
        Me.grpInference.Controls.Add(Me.cboPanes)
        Me.grpInference.Controls.Add(Me.cboDate)
        Me.grpInference.Controls.Add(Me.lblDate)
        Me.grpInference.Controls.Add(Me.lblPanes)
        Me.grpInference.Controls.Add(Me.lblCoating)
        Me.grpInference.Controls.Add(Me.lblMaterial)
        Me.grpInference.Location = New System.Drawing.Point(12, 193)
        Me.grpInference.Name = "grpInference"
        Me.grpInference.Size = New System.Drawing.Size(608, 135)
        Me.grpInference.TabIndex = 6
        Me.grpInference.TabStop = False
        Me.grpInference.Text = "Inference Procedures"
        '
        'cboMaterial
        '
        Me.cboMaterial.BackColor = System.Drawing.Color.White
        Me.cboMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMaterial.IncludeValueName = True
        Me.cboMaterial.Location = New System.Drawing.Point(159, 104)
        Me.cboMaterial.Name = "cboMaterial"
        Me.cboMaterial.Size = New System.Drawing.Size(434, 21)
        Me.cboMaterial.TabIndex = 7
        Me.cboMaterial.ValidationHandleNotSet = True
        Me.cboMaterial.ValidationHandleNotSetMessagePrefixForNotSet = "Previously selected no longer defined {0}"
        Me.cboMaterial.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = True
        Me.cboMaterial.ValidationIconPadding = 6
        Me.cboMaterial.ValidationIcons = True
        Me.cboMaterial.ValueNameFrom = PriraRia.ctlCombo.eValueNameFrom.Label
        Me.cboMaterial.ValueNameLabel = Me.lblMaterial
        Me.cboMaterial.ValueNameString = ""
        '
        'lblMaterial
        '
        Me.lblMaterial.AutoSize = True
        Me.lblMaterial.Location = New System.Drawing.Point(16, 107)
        Me.lblMaterial.Name = "lblMaterial"
        Me.lblMaterial.Size = New System.Drawing.Size(44, 13)
        Me.lblMaterial.TabIndex = 6
        Me.lblMaterial.Text = "Material"
        '
        'cboCoating
        '
        Me.cboCoating.BackColor = System.Drawing.Color.White
        Me.cboCoating.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCoating.IncludeValueName = True
        Me.cboCoating.Location = New System.Drawing.Point(159, 77)
        Me.cboCoating.Name = "cboCoating"
        Me.cboCoating.Size = New System.Drawing.Size(434, 21)
        Me.cboCoating.TabIndex = 5
        Me.cboCoating.ValidationHandleNotSet = True
        Me.cboCoating.ValidationHandleNotSetMessagePrefixForNotSet = "Previously selected no longer defined {0}"
        Me.cboCoating.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = True
        Me.cboCoating.ValidationIconPadding = 6
        Me.cboCoating.ValidationIcons = True
        Me.cboCoating.ValueNameFrom = PriraRia.ctlCombo.eValueNameFrom.Label
        Me.cboCoating.ValueNameLabel = Me.lblCoating
        Me.cboCoating.ValueNameString = ""
        '
        'lblCoating
        '
        Me.lblCoating.AutoSize = True
        Me.lblCoating.Location = New System.Drawing.Point(16, 80)
        Me.lblCoating.Name = "lblCoating"
        Me.lblCoating.Size = New System.Drawing.Size(43, 13)
        Me.lblCoating.TabIndex = 4
        Me.lblCoating.Text = "Coating"
        '
        'cboPanes
        '
        Me.cboPanes.BackColor = System.Drawing.Color.White
        Me.cboPanes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPanes.IncludeValueName = True
        Me.cboPanes.Location = New System.Drawing.Point(159, 50)
        Me.cboPanes.Name = "cboPanes"
        Me.cboPanes.Size = New System.Drawing.Size(434, 21)
        Me.cboPanes.TabIndex = 3
        Me.cboPanes.ValidationHandleNotSet = True
        Me.cboPanes.ValidationHandleNotSetMessagePrefixForNotSet = "Previously selected no longer defined {0}"
        Me.cboPanes.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = True
        Me.cboPanes.ValidationIconPadding = 6
        Me.cboPanes.ValidationIcons = True
        Me.cboPanes.ValueNameFrom = PriraRia.ctlCombo.eValueNameFrom.Label
        Me.cboPanes.ValueNameLabel = Me.lblPanes
        Me.cboPanes.ValueNameString = ""
        '
        'lblPanes
        '
        Me.lblPanes.AutoSize = True
        Me.lblPanes.Location = New System.Drawing.Point(16, 53)
        Me.lblPanes.Name = "lblPanes"
        Me.lblPanes.Size = New System.Drawing.Size(37, 13)
        Me.lblPanes.TabIndex = 2
        Me.lblPanes.Text = "Panes"
        '
        'cboDate
        '
        Me.cboDate.BackColor = System.Drawing.Color.White
        Me.cboDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDate.IncludeValueName = True
        Me.cboDate.Location = New System.Drawing.Point(159, 23)
        Me.cboDate.Name = "cboDate"
        Me.cboDate.Size = New System.Drawing.Size(434, 21)
        Me.cboDate.TabIndex = 1
        Me.cboDate.ValidationHandleNotSet = True
        Me.cboDate.ValidationHandleNotSetMessagePrefixForNotSet = "Previously selected no longer defined {0}"
        Me.cboDate.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = True
        Me.cboDate.ValidationIconPadding = 6
        Me.cboDate.ValidationIcons = True
        Me.cboDate.ValueNameFrom = PriraRia.ctlCombo.eValueNameFrom.Label
        Me.cboDate.ValueNameLabel = Me.lblDate
        Me.cboDate.ValueNameString = ""
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(16, 26)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(30, 13)
        Me.lblDate.TabIndex = 0
        Me.lblDate.Text = "Date"
        '
        'lblVisibleSolarTransmittance
        '
        Me.lblVisibleSolarTransmittance.AutoSize = True
        Me.lblVisibleSolarTransmittance.Location = New System.Drawing.Point(0, 55)
        Me.lblVisibleSolarTransmittance.Name = "lblVisibleSolarTransmittance"
        Me.lblVisibleSolarTransmittance.Size = New System.Drawing.Size(134, 13)
        Me.lblVisibleSolarTransmittance.TabIndex = 5
        Me.lblVisibleSolarTransmittance.Text = "Visible Solar Transmittance"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'pnlValues
        '
        Me.pnlValues.Controls.Add(Me.nudUValue)
        Me.pnlValues.Controls.Add(Me.lblLabel1)
        Me.pnlValues.Controls.Add(Me.nudTotSolarTrans)
        Me.pnlValues.Controls.Add(Me.lblTotSolarTrans)
        Me.pnlValues.Controls.Add(Me.lblUValue)
        Me.pnlValues.Controls.Add(Me.lblVisibleSolarTransmittance)
        Me.pnlValues.Controls.Add(Me.nudVisSolarTrans)
        Me.pnlValues.Location = New System.Drawing.Point(24, 334)
        Me.pnlValues.Name = "pnlValues"
        Me.pnlValues.Size = New System.Drawing.Size(408, 80)
        Me.pnlValues.TabIndex = 7
        '
        'nudUValue
        '
        Me.nudUValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudUValue.DecimalPlaces = 3
        Me.nudUValue.IncludeValueName = True
        Me.nudUValue.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudUValue.Location = New System.Drawing.Point(147, 0)
        Me.nudUValue.Name = "nudUValue"
        Me.nudUValue.Size = New System.Drawing.Size(80, 20)
        Me.nudUValue.TabIndex = 1
        Me.nudUValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudUValue.UseBlankForOptional = False
        Me.nudUValue.ValidationIconPadding = 6
        Me.nudUValue.ValidationIcons = True
        Me.nudUValue.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudUValue.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudUValue.ValueNameLabel = Me.lblUValue
        Me.nudUValue.ValueNameRadioButton = Nothing
        Me.nudUValue.ValueNameString = ""
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.Location = New System.Drawing.Point(256, 4)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(50, 13)
        Me.lblLabel1.TabIndex = 2
        Me.lblLabel1.Text = "W/(m².K)"
        '
        'nudTotSolarTrans
        '
        Me.nudTotSolarTrans.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudTotSolarTrans.DecimalPlaces = 3
        Me.nudTotSolarTrans.IncludeValueName = True
        Me.nudTotSolarTrans.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudTotSolarTrans.Location = New System.Drawing.Point(147, 25)
        Me.nudTotSolarTrans.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudTotSolarTrans.Name = "nudTotSolarTrans"
        Me.nudTotSolarTrans.Size = New System.Drawing.Size(80, 20)
        Me.nudTotSolarTrans.TabIndex = 4
        Me.nudTotSolarTrans.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudTotSolarTrans.UseBlankForOptional = False
        Me.nudTotSolarTrans.ValidationIconPadding = 6
        Me.nudTotSolarTrans.ValidationIcons = True
        Me.nudTotSolarTrans.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudTotSolarTrans.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudTotSolarTrans.ValueNameLabel = Me.lblTotSolarTrans
        Me.nudTotSolarTrans.ValueNameRadioButton = Nothing
        Me.nudTotSolarTrans.ValueNameString = ""
        '
        'nudVisSolarTrans
        '
        Me.nudVisSolarTrans.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudVisSolarTrans.DecimalPlaces = 3
        Me.nudVisSolarTrans.IncludeValueName = True
        Me.nudVisSolarTrans.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudVisSolarTrans.Location = New System.Drawing.Point(147, 51)
        Me.nudVisSolarTrans.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudVisSolarTrans.Name = "nudVisSolarTrans"
        Me.nudVisSolarTrans.Size = New System.Drawing.Size(80, 20)
        Me.nudVisSolarTrans.TabIndex = 6
        Me.nudVisSolarTrans.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudVisSolarTrans.UseBlankForOptional = False
        Me.nudVisSolarTrans.ValidationIconPadding = 6
        Me.nudVisSolarTrans.ValidationIcons = True
        Me.nudVisSolarTrans.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudVisSolarTrans.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudVisSolarTrans.ValueNameLabel = Me.lblVisibleSolarTransmittance
        Me.nudVisSolarTrans.ValueNameRadioButton = Nothing
        Me.nudVisSolarTrans.ValueNameString = ""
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
        Me.txtName.InputCharSetExclude = Global.Microsoft.VisualBasic.ChrW(34) & Global.Microsoft.VisualBasic.ChrW(64)
        Me.txtName.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtName.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtName.Location = New System.Drawing.Point(176, 10)
        Me.txtName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(434, 20)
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
        'frmGlassType
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(632, 468)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlValues)
        Me.Controls.Add(Me.optEnterManually)
        Me.Controls.Add(Me.optInference)
        Me.Controls.Add(Me.optLibrary)
        Me.Controls.Add(Me.grpLibrary)
        Me.Controls.Add(Me.grpInference)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "glass%20types.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGlassType"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Glass Type"
        Me.grpLibrary.ResumeLayout(False)
        Me.grpLibrary.PerformLayout()
        Me.grpInference.ResumeLayout(False)
        Me.grpInference.PerformLayout()
        Me.pnlValues.ResumeLayout(False)
        Me.pnlValues.PerformLayout()
        CType(Me.nudUValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTotSolarTrans, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVisSolarTrans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
