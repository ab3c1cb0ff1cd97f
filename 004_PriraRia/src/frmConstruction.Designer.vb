Partial Class frmConstruction
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConstruction))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblConstructionType = New System.Windows.Forms.Label()
        Me.lblSector = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New gGlobalValidatedTextBoxCntrl()
        Me.grpInference = New System.Windows.Forms.GroupBox()
        Me.cboConstructionType = New ctlCombo()
        Me.cboDate = New ctlCombo()
        Me.cboSector = New ctlCombo()
        Me.grpLibrary = New System.Windows.Forms.GroupBox()
        Me.cboLibrary = New ctlCombo()
        Me.lblLibrary = New System.Windows.Forms.Label()
        Me.cboCategory = New ctlCombo()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.optLibrary = New System.Windows.Forms.RadioButton()
        Me.optInference = New System.Windows.Forms.RadioButton()
        Me.optEnterManually = New System.Windows.Forms.RadioButton()
        Me.pnlValues = New System.Windows.Forms.Panel()
        Me.lblLabel3 = New System.Windows.Forms.Label()
        Me.lblLabel2 = New System.Windows.Forms.Label()
        Me.lblLabel1 = New System.Windows.Forms.Label()
        Me.chkUvalueCorrected = New System.Windows.Forms.CheckBox()
        Me.chkMetalCladding = New System.Windows.Forms.CheckBox()
        Me.nudCM2 = New ctlNumericUpDown()
        Me.lblCM2 = New System.Windows.Forms.Label()
        Me.nudCM1 = New ctlNumericUpDown()
        Me.lblCM1 = New System.Windows.Forms.Label()
        Me.nudUValue = New ctlNumericUpDown()
        Me.lblUValue = New System.Windows.Forms.Label()
        Me.grpInference.SuspendLayout()
        Me.grpLibrary.SuspendLayout()
        Me.pnlValues.SuspendLayout()
        CType(Me.nudCM2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCM1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(188, 374)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(380, 374)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblConstructionType
        '
        Me.lblConstructionType.AutoSize = True
        Me.lblConstructionType.Location = New System.Drawing.Point(16, 82)
        Me.lblConstructionType.Name = "lblConstructionType"
        Me.lblConstructionType.Size = New System.Drawing.Size(93, 13)
        Me.lblConstructionType.TabIndex = 4
        Me.lblConstructionType.Text = "Construction Type"
        '
        'lblSector
        '
        Me.lblSector.AutoSize = True
        Me.lblSector.Location = New System.Drawing.Point(16, 28)
        Me.lblSector.Name = "lblSector"
        Me.lblSector.Size = New System.Drawing.Size(38, 13)
        Me.lblSector.TabIndex = 0
        Me.lblSector.Text = "Sector"
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(16, 55)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(30, 13)
        Me.lblDate.TabIndex = 2
        Me.lblDate.Text = "Date"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(28, 12)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.AllowCharAt = False
        Me.txtName.AutoCorrectEnabled = False
        Me.txtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtName.CheckMinMax = False
        Me.txtName.ConvertLettersToUpperCase = False
        Me.txtName.DecimalPlaces = CType(0, Short)
        Me.txtName.IncludeValueName = True
        Me.txtName.InputCharSet = ""
        Me.txtName.InputCharSetExclude = """@"
        Me.txtName.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtName.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtName.Location = New System.Drawing.Point(176, 9)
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
        Me.txtName.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtName.ValueNameLabel = Me.lblName
        Me.txtName.ValueNameRadioButton = Nothing
        Me.txtName.ValueNameString = ""
        '
        'grpInference
        '
        Me.grpInference.Controls.Add(Me.cboConstructionType)
        Me.grpInference.Controls.Add(Me.cboDate)
        Me.grpInference.Controls.Add(Me.cboSector)
        Me.grpInference.Controls.Add(Me.lblDate)
        Me.grpInference.Controls.Add(Me.lblSector)
        Me.grpInference.Controls.Add(Me.lblConstructionType)
        Me.grpInference.Location = New System.Drawing.Point(12, 156)
        Me.grpInference.Name = "grpInference"
        Me.grpInference.Size = New System.Drawing.Size(608, 110)
        Me.grpInference.TabIndex = 6
        Me.grpInference.TabStop = False
        Me.grpInference.Text = "Inference Procedures"
        '
        'cboConstructionType
        '
        Me.cboConstructionType.BackColor = System.Drawing.Color.White
        Me.cboConstructionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConstructionType.IncludeValueName = True
        Me.cboConstructionType.Location = New System.Drawing.Point(164, 78)
        Me.cboConstructionType.Name = "cboConstructionType"
        Me.cboConstructionType.Size = New System.Drawing.Size(434, 21)
        Me.cboConstructionType.TabIndex = 5
        Me.cboConstructionType.ValidationHandleNotSet = True
        Me.cboConstructionType.ValidationHandleNotSetMessagePrefixForNotSet = "Previously selected no longer defined {0}"
        Me.cboConstructionType.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        Me.cboConstructionType.ValidationIconPadding = 6
        Me.cboConstructionType.ValidationIcons = True
        Me.cboConstructionType.ValueNameFrom = ctlCombo.eValueNameFrom.Label
        Me.cboConstructionType.ValueNameLabel = Me.lblConstructionType
        Me.cboConstructionType.ValueNameString = ""
        '
        'cboDate
        '
        Me.cboDate.BackColor = System.Drawing.Color.White
        Me.cboDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDate.IncludeValueName = True
        Me.cboDate.Location = New System.Drawing.Point(164, 51)
        Me.cboDate.Name = "cboDate"
        Me.cboDate.Size = New System.Drawing.Size(434, 21)
        Me.cboDate.TabIndex = 3
        Me.cboDate.ValidationHandleNotSet = True
        Me.cboDate.ValidationHandleNotSetMessagePrefixForNotSet = "Previously selected no longer defined {0}"
        Me.cboDate.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        Me.cboDate.ValidationIconPadding = 6
        Me.cboDate.ValidationIcons = True
        Me.cboDate.ValueNameFrom = ctlCombo.eValueNameFrom.Label
        Me.cboDate.ValueNameLabel = Me.lblDate
        Me.cboDate.ValueNameString = ""
        '
        'cboSector
        '
        Me.cboSector.BackColor = System.Drawing.Color.White
        Me.cboSector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSector.IncludeValueName = True
        Me.cboSector.Location = New System.Drawing.Point(164, 24)
        Me.cboSector.Name = "cboSector"
        Me.cboSector.Size = New System.Drawing.Size(434, 21)
        Me.cboSector.TabIndex = 1
        Me.cboSector.ValidationHandleNotSet = True
        Me.cboSector.ValidationHandleNotSetMessagePrefixForNotSet = "Previously selected no longer defined {0}"
        Me.cboSector.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        Me.cboSector.ValidationIconPadding = 6
        Me.cboSector.ValidationIcons = True
        Me.cboSector.ValueNameFrom = ctlCombo.eValueNameFrom.Label
        Me.cboSector.ValueNameLabel = Me.lblSector
        Me.cboSector.ValueNameString = ""
        '
        'grpLibrary
        '
        Me.grpLibrary.Controls.Add(Me.cboLibrary)
        Me.grpLibrary.Controls.Add(Me.cboCategory)
        Me.grpLibrary.Controls.Add(Me.lblLibrary)
        Me.grpLibrary.Controls.Add(Me.lblCategory)
        Me.grpLibrary.Location = New System.Drawing.Point(12, 74)
        Me.grpLibrary.Name = "grpLibrary"
        Me.grpLibrary.Size = New System.Drawing.Size(608, 76)
        Me.grpLibrary.TabIndex = 5
        Me.grpLibrary.TabStop = False
        Me.grpLibrary.Text = "Import From Library"
        '
        'cboLibrary
        '
        Me.cboLibrary.BackColor = System.Drawing.Color.White
        Me.cboLibrary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLibrary.IncludeValueName = True
        Me.cboLibrary.Location = New System.Drawing.Point(164, 45)
        Me.cboLibrary.Name = "cboLibrary"
        Me.cboLibrary.Size = New System.Drawing.Size(434, 21)
        Me.cboLibrary.TabIndex = 3
        Me.cboLibrary.ValidationHandleNotSet = True
        Me.cboLibrary.ValidationHandleNotSetMessagePrefixForNotSet = "Previously selected no longer defined {0}"
        Me.cboLibrary.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        Me.cboLibrary.ValidationIconPadding = 6
        Me.cboLibrary.ValidationIcons = True
        Me.cboLibrary.ValueNameFrom = ctlCombo.eValueNameFrom.Label
        Me.cboLibrary.ValueNameLabel = Me.lblLibrary
        Me.cboLibrary.ValueNameString = ""
        '
        'lblLibrary
        '
        Me.lblLibrary.AutoSize = True
        Me.lblLibrary.Location = New System.Drawing.Point(16, 48)
        Me.lblLibrary.Name = "lblLibrary"
        Me.lblLibrary.Size = New System.Drawing.Size(38, 13)
        Me.lblLibrary.TabIndex = 2
        Me.lblLibrary.Text = "Library"
        '
        'cboCategory
        '
        Me.cboCategory.BackColor = System.Drawing.Color.White
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory.IncludeValueName = True
        Me.cboCategory.Location = New System.Drawing.Point(164, 18)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(434, 21)
        Me.cboCategory.TabIndex = 1
        Me.cboCategory.ValidationHandleNotSet = True
        Me.cboCategory.ValidationHandleNotSetMessagePrefixForNotSet = "Previously selected no longer defined {0}"
        Me.cboCategory.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        Me.cboCategory.ValidationIconPadding = 6
        Me.cboCategory.ValidationIcons = True
        Me.cboCategory.ValueNameFrom = ctlCombo.eValueNameFrom.Label
        Me.cboCategory.ValueNameLabel = Me.lblCategory
        Me.cboCategory.ValueNameString = ""
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.Location = New System.Drawing.Point(16, 21)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(49, 13)
        Me.lblCategory.TabIndex = 0
        Me.lblCategory.Text = "Category"
        '
        'optLibrary
        '
        Me.optLibrary.Location = New System.Drawing.Point(82, 39)
        Me.optLibrary.Name = "optLibrary"
        Me.optLibrary.Size = New System.Drawing.Size(128, 24)
        Me.optLibrary.TabIndex = 2
        Me.optLibrary.Text = "Import From Library"
        '
        'optInference
        '
        Me.optInference.Location = New System.Drawing.Point(234, 39)
        Me.optInference.Name = "optInference"
        Me.optInference.Size = New System.Drawing.Size(136, 24)
        Me.optInference.TabIndex = 3
        Me.optInference.Text = "Inference Procedures"
        '
        'optEnterManually
        '
        Me.optEnterManually.Location = New System.Drawing.Point(394, 39)
        Me.optEnterManually.Name = "optEnterManually"
        Me.optEnterManually.Size = New System.Drawing.Size(128, 24)
        Me.optEnterManually.TabIndex = 4
        Me.optEnterManually.Text = "Enter Manually"
        '
        'pnlValues
        '
        Me.pnlValues.Controls.Add(Me.lblLabel3)
        Me.pnlValues.Controls.Add(Me.lblLabel2)
        Me.pnlValues.Controls.Add(Me.lblLabel1)
        Me.pnlValues.Controls.Add(Me.chkUvalueCorrected)
        Me.pnlValues.Controls.Add(Me.chkMetalCladding)
        Me.pnlValues.Controls.Add(Me.nudCM2)
        Me.pnlValues.Controls.Add(Me.lblCM2)
        Me.pnlValues.Controls.Add(Me.nudCM1)
        Me.pnlValues.Controls.Add(Me.lblCM1)
        Me.pnlValues.Controls.Add(Me.nudUValue)
        Me.pnlValues.Controls.Add(Me.lblUValue)
        Me.pnlValues.Location = New System.Drawing.Point(26, 272)
        Me.pnlValues.Name = "pnlValues"
        Me.pnlValues.Size = New System.Drawing.Size(594, 87)
        Me.pnlValues.TabIndex = 7
        '
        'lblLabel3
        '
        Me.lblLabel3.AutoSize = True
        Me.lblLabel3.Location = New System.Drawing.Point(257, 57)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.Size = New System.Drawing.Size(50, 13)
        Me.lblLabel3.TabIndex = 9
        Me.lblLabel3.Text = "kJ/(m².K)"
        Me.lblLabel3.Visible = False
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.Location = New System.Drawing.Point(257, 31)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(50, 13)
        Me.lblLabel2.TabIndex = 8
        Me.lblLabel2.Text = "kJ/(m².K)"
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.Location = New System.Drawing.Point(257, 4)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(50, 13)
        Me.lblLabel1.TabIndex = 7
        Me.lblLabel1.Text = "W/(m².K)"
        '
        'chkUvalueCorrected
        '
        Me.chkUvalueCorrected.Location = New System.Drawing.Point(350, 26)
        Me.chkUvalueCorrected.Name = "chkUvalueCorrected"
        Me.chkUvalueCorrected.Size = New System.Drawing.Size(210, 21)
        Me.chkUvalueCorrected.TabIndex = 0
        Me.chkUvalueCorrected.Text = "U-Value is corrected"
        '
        'chkMetalCladding
        '
        Me.chkMetalCladding.Location = New System.Drawing.Point(350, 0)
        Me.chkMetalCladding.Name = "chkMetalCladding"
        Me.chkMetalCladding.Size = New System.Drawing.Size(210, 24)
        Me.chkMetalCladding.TabIndex = 10
        Me.chkMetalCladding.Text = "&Construction Involves Metal Cladding"
        '
        'nudCM2
        '
        Me.nudCM2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudCM2.DecimalPlaces = 2
        Me.nudCM2.IncludeValueName = True
        Me.nudCM2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudCM2.Location = New System.Drawing.Point(150, 53)
        Me.nudCM2.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudCM2.Name = "nudCM2"
        Me.nudCM2.Size = New System.Drawing.Size(80, 20)
        Me.nudCM2.TabIndex = 6
        Me.nudCM2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCM2.UseBlankForOptional = False
        Me.nudCM2.ValidationIconPadding = 6
        Me.nudCM2.ValidationIcons = True
        Me.nudCM2.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudCM2.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudCM2.ValueNameLabel = Me.lblCM2
        Me.nudCM2.ValueNameRadioButton = Nothing
        Me.nudCM2.ValueNameString = ""
        Me.nudCM2.Visible = False
        '
        'lblCM2
        '
        Me.lblCM2.AutoSize = True
        Me.lblCM2.Location = New System.Drawing.Point(0, 57)
        Me.lblCM2.Name = "lblCM2"
        Me.lblCM2.Size = New System.Drawing.Size(121, 13)
        Me.lblCM2.TabIndex = 5
        Me.lblCM2.Text = "Internal Heat Capacity 2"
        Me.lblCM2.Visible = False
        '
        'nudCM1
        '
        Me.nudCM1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudCM1.DecimalPlaces = 2
        Me.nudCM1.IncludeValueName = True
        Me.nudCM1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudCM1.Location = New System.Drawing.Point(150, 27)
        Me.nudCM1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudCM1.Name = "nudCM1"
        Me.nudCM1.Size = New System.Drawing.Size(80, 20)
        Me.nudCM1.TabIndex = 4
        Me.nudCM1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCM1.UseBlankForOptional = False
        Me.nudCM1.ValidationIconPadding = 6
        Me.nudCM1.ValidationIcons = True
        Me.nudCM1.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudCM1.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudCM1.ValueNameLabel = Me.lblCM1
        Me.nudCM1.ValueNameRadioButton = Nothing
        Me.nudCM1.ValueNameString = ""
        '
        'lblCM1
        '
        Me.lblCM1.AutoSize = True
        Me.lblCM1.Location = New System.Drawing.Point(0, 31)
        Me.lblCM1.Name = "lblCM1"
        Me.lblCM1.Size = New System.Drawing.Size(89, 13)
        Me.lblCM1.TabIndex = 3
        Me.lblCM1.Text = "Thermal Capacity"
        '
        'nudUValue
        '
        Me.nudUValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudUValue.DecimalPlaces = 2
        Me.nudUValue.IncludeValueName = True
        Me.nudUValue.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudUValue.Location = New System.Drawing.Point(150, 0)
        Me.nudUValue.Name = "nudUValue"
        Me.nudUValue.Size = New System.Drawing.Size(80, 20)
        Me.nudUValue.TabIndex = 2
        Me.nudUValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudUValue.UseBlankForOptional = False
        Me.nudUValue.ValidationIconPadding = 6
        Me.nudUValue.ValidationIcons = True
        Me.nudUValue.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudUValue.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudUValue.ValueNameLabel = Me.lblUValue
        Me.nudUValue.ValueNameRadioButton = Nothing
        Me.nudUValue.ValueNameString = ""
        '
        'lblUValue
        '
        Me.lblUValue.AutoSize = True
        Me.lblUValue.Location = New System.Drawing.Point(0, 4)
        Me.lblUValue.Name = "lblUValue"
        Me.lblUValue.Size = New System.Drawing.Size(45, 13)
        Me.lblUValue.TabIndex = 1
        Me.lblUValue.Text = "U-Value"
        '
        'frmConstruction
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(632, 412)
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
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConstruction"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Construction"
        Me.grpInference.ResumeLayout(False)
        Me.grpInference.PerformLayout()
        Me.grpLibrary.ResumeLayout(False)
        Me.grpLibrary.PerformLayout()
        Me.pnlValues.ResumeLayout(False)
        Me.pnlValues.PerformLayout()
        CType(Me.nudCM2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCM1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblConstructionType As System.Windows.Forms.Label
    Friend WithEvents lblSector As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As gGlobalValidatedTextBoxCntrl
    Friend WithEvents grpInference As System.Windows.Forms.GroupBox
    Friend WithEvents grpLibrary As System.Windows.Forms.GroupBox
    Friend WithEvents lblLibrary As System.Windows.Forms.Label
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents optLibrary As System.Windows.Forms.RadioButton
    Friend WithEvents optInference As System.Windows.Forms.RadioButton
    Friend WithEvents optEnterManually As System.Windows.Forms.RadioButton
    Friend WithEvents cboCategory As ctlCombo
    Friend WithEvents cboLibrary As ctlCombo
    Friend WithEvents cboSector As ctlCombo
    Friend WithEvents cboDate As ctlCombo
    Friend WithEvents cboConstructionType As ctlCombo
    Friend WithEvents pnlValues As System.Windows.Forms.Panel
    Friend WithEvents chkUvalueCorrected As System.Windows.Forms.CheckBox
    Friend WithEvents chkMetalCladding As System.Windows.Forms.CheckBox
    Friend WithEvents nudCM2 As ctlNumericUpDown
    Friend WithEvents lblCM2 As System.Windows.Forms.Label
    Friend WithEvents nudCM1 As ctlNumericUpDown
    Friend WithEvents lblCM1 As System.Windows.Forms.Label
    Friend WithEvents nudUValue As ctlNumericUpDown
    Friend WithEvents lblUValue As System.Windows.Forms.Label
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
#End Region
End Class
