<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlRecommendation
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.grpRecommendation = New System.Windows.Forms.GroupBox()
        Me.chkIncludedInReport = New System.Windows.Forms.CheckBox()
        Me.pnlCombo = New System.Windows.Forms.Panel()
        Me.lblPaybackInYears = New System.Windows.Forms.Label()
        Me.nudPaybackNum = New PriraRia.ctlNumericUpDown()
        Me.cmbCO2Impact = New System.Windows.Forms.ComboBox()
        Me.cmbPayback = New System.Windows.Forms.ComboBox()
        Me.lblPayback = New System.Windows.Forms.Label()
        Me.cmbCO2SavePound = New System.Windows.Forms.ComboBox()
        Me.lblCO2SavePound = New System.Windows.Forms.Label()
        Me.lblCO2Impact = New System.Windows.Forms.Label()
        Me.cmbEnergyImpact = New System.Windows.Forms.ComboBox()
        Me.lblEnergyImpact = New System.Windows.Forms.Label()
        Me.cmbRefObjectName = New System.Windows.Forms.ComboBox()
        Me.cmbRefObjectType = New System.Windows.Forms.ComboBox()
        Me.lblRecObjectType = New System.Windows.Forms.Label()
        Me.chkUserTakenOut = New System.Windows.Forms.CheckBox()
        Me.chkEdited = New System.Windows.Forms.CheckBox()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.txtRecComment = New gGlobalValidatedTextBoxCntrl()
        Me.lblRecComment = New System.Windows.Forms.Label()
        Me.lblCodeName = New System.Windows.Forms.Label()
        Me.cmbCategory = New System.Windows.Forms.ComboBox()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.txtRecText = New gGlobalValidatedTextBoxCntrl()
        Me.lblRecText = New System.Windows.Forms.Label()
        Me.grpRecommendation.SuspendLayout()
        Me.pnlCombo.SuspendLayout()
        CType(Me.nudPaybackNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpRecommendation
        '
        Me.grpRecommendation.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.grpRecommendation.Controls.Add(Me.chkIncludedInReport)
        Me.grpRecommendation.Controls.Add(Me.pnlCombo)
        Me.grpRecommendation.Controls.Add(Me.cmbRefObjectName)
        Me.grpRecommendation.Controls.Add(Me.cmbRefObjectType)
        Me.grpRecommendation.Controls.Add(Me.lblRecObjectType)
        Me.grpRecommendation.Controls.Add(Me.chkUserTakenOut)
        Me.grpRecommendation.Controls.Add(Me.chkEdited)
        Me.grpRecommendation.Controls.Add(Me.txtCode)
        Me.grpRecommendation.Controls.Add(Me.txtRecComment)
        Me.grpRecommendation.Controls.Add(Me.lblRecComment)
        Me.grpRecommendation.Controls.Add(Me.lblCodeName)
        Me.grpRecommendation.Controls.Add(Me.cmbCategory)
        Me.grpRecommendation.Controls.Add(Me.lblCategory)
        Me.grpRecommendation.Controls.Add(Me.txtRecText)
        Me.grpRecommendation.Controls.Add(Me.lblRecText)
        Me.grpRecommendation.Location = New System.Drawing.Point(0, 0)
        Me.grpRecommendation.Name = "grpRecommendation"
        Me.grpRecommendation.Size = New System.Drawing.Size(912, 264)
        Me.grpRecommendation.TabIndex = 0
        Me.grpRecommendation.TabStop = False
        Me.grpRecommendation.Text = "Recommendations"
        '
        'chkIncludedInReport
        '
        Me.chkIncludedInReport.Location = New System.Drawing.Point(8, 16)
        Me.chkIncludedInReport.Name = "chkIncludedInReport"
        Me.chkIncludedInReport.Size = New System.Drawing.Size(112, 16)
        Me.chkIncludedInReport.TabIndex = 0
        Me.chkIncludedInReport.Text = "Included in report"
        '
        'pnlCombo
        '
        Me.pnlCombo.Controls.Add(Me.lblPaybackInYears)
        Me.pnlCombo.Controls.Add(Me.nudPaybackNum)
        Me.pnlCombo.Controls.Add(Me.cmbCO2Impact)
        Me.pnlCombo.Controls.Add(Me.cmbPayback)
        Me.pnlCombo.Controls.Add(Me.lblPayback)
        Me.pnlCombo.Controls.Add(Me.cmbCO2SavePound)
        Me.pnlCombo.Controls.Add(Me.lblCO2SavePound)
        Me.pnlCombo.Controls.Add(Me.lblCO2Impact)
        Me.pnlCombo.Controls.Add(Me.cmbEnergyImpact)
        Me.pnlCombo.Controls.Add(Me.lblEnergyImpact)
        Me.pnlCombo.Location = New System.Drawing.Point(8, 216)
        Me.pnlCombo.Name = "pnlCombo"
        Me.pnlCombo.Size = New System.Drawing.Size(880, 40)
        Me.pnlCombo.TabIndex = 14
        '
        'lblPaybackInYears
        '
        Me.lblPaybackInYears.Location = New System.Drawing.Point(688, 0)
        Me.lblPaybackInYears.Name = "lblPaybackInYears"
        Me.lblPaybackInYears.Size = New System.Drawing.Size(160, 16)
        Me.lblPaybackInYears.TabIndex = 8
        Me.lblPaybackInYears.Text = "Payback in years"
        '
        'nudPaybackNum
        '
        Me.nudPaybackNum.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudPaybackNum.DecimalPlaces = 6
        Me.nudPaybackNum.IncludeValueName = True
        Me.nudPaybackNum.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudPaybackNum.Location = New System.Drawing.Point(688, 16)
        Me.nudPaybackNum.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudPaybackNum.Name = "nudPaybackNum"
        Me.nudPaybackNum.Size = New System.Drawing.Size(165, 20)
        Me.nudPaybackNum.TabIndex = 9
        Me.nudPaybackNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudPaybackNum.UseBlankForOptional = True
        Me.nudPaybackNum.ValidationIconPadding = 6
        Me.nudPaybackNum.ValidationIcons = True
        Me.nudPaybackNum.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPaybackNum.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudPaybackNum.ValueNameLabel = Nothing
        Me.nudPaybackNum.ValueNameRadioButton = Nothing
        Me.nudPaybackNum.ValueNameString = "Payback entered manually"
        '
        'cmbCO2Impact
        '
        Me.cmbCO2Impact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCO2Impact.Location = New System.Drawing.Point(168, 16)
        Me.cmbCO2Impact.Name = "cmbCO2Impact"
        Me.cmbCO2Impact.Size = New System.Drawing.Size(160, 21)
        Me.cmbCO2Impact.TabIndex = 3
        '
        'cmbPayback
        '
        Me.cmbPayback.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPayback.Location = New System.Drawing.Point(512, 16)
        Me.cmbPayback.Name = "cmbPayback"
        Me.cmbPayback.Size = New System.Drawing.Size(165, 21)
        Me.cmbPayback.TabIndex = 7
        '
        'lblPayback
        '
        Me.lblPayback.AutoSize = True
        Me.lblPayback.Location = New System.Drawing.Point(512, 0)
        Me.lblPayback.Name = "lblPayback"
        Me.lblPayback.Size = New System.Drawing.Size(152, 13)
        Me.lblPayback.TabIndex = 6
        Me.lblPayback.Text = "Payback (if not exactly known)"
        '
        'cmbCO2SavePound
        '
        Me.cmbCO2SavePound.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCO2SavePound.Location = New System.Drawing.Point(344, 16)
        Me.cmbCO2SavePound.Name = "cmbCO2SavePound"
        Me.cmbCO2SavePound.Size = New System.Drawing.Size(160, 21)
        Me.cmbCO2SavePound.TabIndex = 5
        '
        'lblCO2SavePound
        '
        Me.lblCO2SavePound.AutoSize = True
        Me.lblCO2SavePound.Location = New System.Drawing.Point(344, 0)
        Me.lblCO2SavePound.Name = "lblCO2SavePound"
        Me.lblCO2SavePound.Size = New System.Drawing.Size(116, 13)
        Me.lblCO2SavePound.TabIndex = 4
        Me.lblCO2SavePound.Text = "CO2 saved per £ spent"
        '
        'lblCO2Impact
        '
        Me.lblCO2Impact.AutoSize = True
        Me.lblCO2Impact.Location = New System.Drawing.Point(168, 0)
        Me.lblCO2Impact.Name = "lblCO2Impact"
        Me.lblCO2Impact.Size = New System.Drawing.Size(63, 13)
        Me.lblCO2Impact.TabIndex = 2
        Me.lblCO2Impact.Text = "CO2 Impact"
        '
        'cmbEnergyImpact
        '
        Me.cmbEnergyImpact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEnergyImpact.Location = New System.Drawing.Point(0, 16)
        Me.cmbEnergyImpact.Name = "cmbEnergyImpact"
        Me.cmbEnergyImpact.Size = New System.Drawing.Size(160, 21)
        Me.cmbEnergyImpact.TabIndex = 1
        '
        'lblEnergyImpact
        '
        Me.lblEnergyImpact.AutoSize = True
        Me.lblEnergyImpact.Location = New System.Drawing.Point(0, 0)
        Me.lblEnergyImpact.Name = "lblEnergyImpact"
        Me.lblEnergyImpact.Size = New System.Drawing.Size(75, 13)
        Me.lblEnergyImpact.TabIndex = 0
        Me.lblEnergyImpact.Text = "Energy Impact"
        '
        'cmbRefObjectName
        '
        Me.cmbRefObjectName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRefObjectName.Location = New System.Drawing.Point(292, 64)
        Me.cmbRefObjectName.Name = "cmbRefObjectName"
        Me.cmbRefObjectName.Size = New System.Drawing.Size(592, 21)
        Me.cmbRefObjectName.TabIndex = 9
        '
        'cmbRefObjectType
        '
        Me.cmbRefObjectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRefObjectType.Location = New System.Drawing.Point(108, 64)
        Me.cmbRefObjectType.Name = "cmbRefObjectType"
        Me.cmbRefObjectType.Size = New System.Drawing.Size(168, 21)
        Me.cmbRefObjectType.TabIndex = 8
        '
        'lblRecObjectType
        '
        Me.lblRecObjectType.AutoSize = True
        Me.lblRecObjectType.Location = New System.Drawing.Point(8, 64)
        Me.lblRecObjectType.Name = "lblRecObjectType"
        Me.lblRecObjectType.Size = New System.Drawing.Size(97, 13)
        Me.lblRecObjectType.TabIndex = 7
        Me.lblRecObjectType.Text = "Referenced Object"
        '
        'chkUserTakenOut
        '
        Me.chkUserTakenOut.Location = New System.Drawing.Point(256, 16)
        Me.chkUserTakenOut.Name = "chkUserTakenOut"
        Me.chkUserTakenOut.Size = New System.Drawing.Size(104, 16)
        Me.chkUserTakenOut.TabIndex = 2
        Me.chkUserTakenOut.Text = "User taken out"
        '
        'chkEdited
        '
        Me.chkEdited.Location = New System.Drawing.Point(136, 16)
        Me.chkEdited.Name = "chkEdited"
        Me.chkEdited.Size = New System.Drawing.Size(115, 16)
        Me.chkEdited.TabIndex = 1
        Me.chkEdited.Text = "Edited by the user"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(288, 40)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.ReadOnly = True
        Me.txtCode.Size = New System.Drawing.Size(72, 20)
        Me.txtCode.TabIndex = 6
        '
        'txtRecComment
        '
        Me.txtRecComment.AllowCharAt = False
        Me.txtRecComment.AutoCorrectEnabled = False
        Me.txtRecComment.CheckMinMax = False
        Me.txtRecComment.ConvertLettersToUpperCase = False
        Me.txtRecComment.DecimalPlaces = 0
        Me.txtRecComment.IncludeValueName = True
        Me.txtRecComment.InputCharSet = ""
        Me.txtRecComment.InputCharSetExclude = """@"
        Me.txtRecComment.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtRecComment.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtRecComment.Location = New System.Drawing.Point(108, 138)
        Me.txtRecComment.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRecComment.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRecComment.Multiline = True
        Me.txtRecComment.Name = "txtRecComment"
        Me.txtRecComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRecComment.Size = New System.Drawing.Size(776, 70)
        Me.txtRecComment.TabIndex = 13
        Me.txtRecComment.UseBlankForOptional = False
        Me.txtRecComment.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtRecComment.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtRecComment.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtRecComment.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.TopRight
        Me.txtRecComment.ValidationIconPadding = 6
        Me.txtRecComment.ValidationIcons = True
        Me.txtRecComment.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRecComment.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtRecComment.ValueNameLabel = Me.lblRecComment
        Me.txtRecComment.ValueNameRadioButton = Nothing
        Me.txtRecComment.ValueNameString = ""
        '
        'lblRecComment
        '
        Me.lblRecComment.AutoSize = True
        Me.lblRecComment.Location = New System.Drawing.Point(8, 138)
        Me.lblRecComment.Name = "lblRecComment"
        Me.lblRecComment.Size = New System.Drawing.Size(101, 13)
        Me.lblRecComment.TabIndex = 12
        Me.lblRecComment.Text = "Assessor Comments"
        '
        'lblCodeName
        '
        Me.lblCodeName.AutoSize = True
        Me.lblCodeName.Location = New System.Drawing.Point(248, 42)
        Me.lblCodeName.Name = "lblCodeName"
        Me.lblCodeName.Size = New System.Drawing.Size(32, 13)
        Me.lblCodeName.TabIndex = 5
        Me.lblCodeName.Text = "Code"
        '
        'cmbCategory
        '
        Me.cmbCategory.BackColor = System.Drawing.SystemColors.Window
        Me.cmbCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCategory.Enabled = False
        Me.cmbCategory.Location = New System.Drawing.Point(108, 40)
        Me.cmbCategory.Name = "cmbCategory"
        Me.cmbCategory.Size = New System.Drawing.Size(128, 21)
        Me.cmbCategory.TabIndex = 4
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.Location = New System.Drawing.Point(8, 42)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(49, 13)
        Me.lblCategory.TabIndex = 3
        Me.lblCategory.Text = "Category"
        '
        'txtRecText
        '
        Me.txtRecText.AllowCharAt = False
        Me.txtRecText.AutoCorrectEnabled = False
        Me.txtRecText.CheckMinMax = False
        Me.txtRecText.ConvertLettersToUpperCase = False
        Me.txtRecText.DecimalPlaces = 0
        Me.txtRecText.IncludeValueName = True
        Me.txtRecText.InputCharSet = ""
        Me.txtRecText.InputCharSetExclude = """@"
        Me.txtRecText.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtRecText.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtRecText.Location = New System.Drawing.Point(108, 88)
        Me.txtRecText.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRecText.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRecText.Multiline = True
        Me.txtRecText.Name = "txtRecText"
        Me.txtRecText.ReadOnly = True
        Me.txtRecText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRecText.Size = New System.Drawing.Size(776, 48)
        Me.txtRecText.TabIndex = 11
        Me.txtRecText.UseBlankForOptional = False
        Me.txtRecText.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtRecText.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtRecText.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtRecText.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.TopRight
        Me.txtRecText.ValidationIconPadding = 6
        Me.txtRecText.ValidationIcons = True
        Me.txtRecText.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRecText.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtRecText.ValueNameLabel = Me.lblRecText
        Me.txtRecText.ValueNameRadioButton = Nothing
        Me.txtRecText.ValueNameString = ""
        '
        'lblRecText
        '
        Me.lblRecText.AutoSize = True
        Me.lblRecText.Location = New System.Drawing.Point(8, 88)
        Me.lblRecText.Name = "lblRecText"
        Me.lblRecText.Size = New System.Drawing.Size(90, 13)
        Me.lblRecText.TabIndex = 10
        Me.lblRecText.Text = "Recommendation"
        '
        'ctlRecommendation
        '
        Me.Controls.Add(Me.grpRecommendation)
        Me.Name = "ctlRecommendation"
        Me.Size = New System.Drawing.Size(912, 264)
        Me.grpRecommendation.ResumeLayout(False)
        Me.grpRecommendation.PerformLayout()
        Me.pnlCombo.ResumeLayout(False)
        Me.pnlCombo.PerformLayout()
        CType(Me.nudPaybackNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpRecommendation As System.Windows.Forms.GroupBox
    Friend WithEvents pnlCombo As System.Windows.Forms.Panel
    Friend WithEvents cmbCO2Impact As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPayback As System.Windows.Forms.ComboBox
    Friend WithEvents lblPayback As System.Windows.Forms.Label
    Friend WithEvents cmbCO2SavePound As System.Windows.Forms.ComboBox
    Friend WithEvents lblCO2SavePound As System.Windows.Forms.Label
    Friend WithEvents lblCO2Impact As System.Windows.Forms.Label
    Friend WithEvents cmbEnergyImpact As System.Windows.Forms.ComboBox
    Friend WithEvents lblEnergyImpact As System.Windows.Forms.Label
    Friend WithEvents cmbRefObjectName As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRefObjectType As System.Windows.Forms.ComboBox
    Friend WithEvents lblRecObjectType As System.Windows.Forms.Label
    Friend WithEvents chkUserTakenOut As System.Windows.Forms.CheckBox
    Friend WithEvents chkEdited As System.Windows.Forms.CheckBox
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents txtRecComment As gGlobalValidatedTextBoxCntrl
    Friend WithEvents lblRecComment As System.Windows.Forms.Label
    Friend WithEvents lblCodeName As System.Windows.Forms.Label
    Friend WithEvents cmbCategory As System.Windows.Forms.ComboBox
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents txtRecText As gGlobalValidatedTextBoxCntrl
    Friend WithEvents lblRecText As System.Windows.Forms.Label
    Friend WithEvents chkIncludedInReport As System.Windows.Forms.CheckBox
    Friend WithEvents lblPaybackInYears As System.Windows.Forms.Label
    Friend WithEvents nudPaybackNum As PriraRia.ctlNumericUpDown
End Class
