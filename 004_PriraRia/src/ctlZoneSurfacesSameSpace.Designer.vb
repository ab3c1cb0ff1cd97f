<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlZoneSurfacesSameSpace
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
        Me.pnlSurface = New System.Windows.Forms.Panel
        Me.cboConstruction = New System.Windows.Forms.ComboBox
        Me.nudSurfacePitch = New ctlNumericUpDown
        Me.lblSurfacePitch = New System.Windows.Forms.Label
        Me.nudSurfaceWallPerimeterLength = New ctlNumericUpDown
        Me.lblSurfaceWallPerimeterLength = New System.Windows.Forms.Label
        Me.grpOrientation = New System.Windows.Forms.GroupBox
        Me.nudSurfaceOrientationDegrees = New ctlNumericUpDown
        Me.optOrientationHorizontal = New System.Windows.Forms.RadioButton
        Me.optSurfaceOrientationInDegrees = New System.Windows.Forms.RadioButton
        Me.cboOrientationSBEM = New System.Windows.Forms.ComboBox
        Me.btnSurfaceOrientationUseCombo = New System.Windows.Forms.Button
        Me.chkSurfaceConstructionUseDefault = New System.Windows.Forms.CheckBox
        Me.cboSurfaceType = New System.Windows.Forms.ComboBox
        Me.lblSurfaceType = New System.Windows.Forms.Label
        Me.nudMultiplier = New ctlNumericUpDown
        Me.lblSurfaceMultiplier = New System.Windows.Forms.Label
        Me.txtSurfaceName = New gGlobalValidatedTextBoxCntrl
        Me.lblSurfaceName = New System.Windows.Forms.Label
        Me.nudSurfaceArea = New ctlNumericUpDown
        Me.lblSurfaceArea = New System.Windows.Forms.Label
        Me.lblSurfaceConstructionName = New System.Windows.Forms.Label
        Me.btnSurfaceAdd = New System.Windows.Forms.Button
        Me.flexSurfaces = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btnSurfaceDelete = New System.Windows.Forms.Button
        Me.pnlSurface.SuspendLayout()
        CType(Me.nudSurfacePitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSurfaceWallPerimeterLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOrientation.SuspendLayout()
        CType(Me.nudSurfaceOrientationDegrees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMultiplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSurfaceArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexSurfaces, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlSurface
        '
        Me.pnlSurface.Controls.Add(Me.cboConstruction)
        Me.pnlSurface.Controls.Add(Me.nudSurfacePitch)
        Me.pnlSurface.Controls.Add(Me.lblSurfacePitch)
        Me.pnlSurface.Controls.Add(Me.nudSurfaceWallPerimeterLength)
        Me.pnlSurface.Controls.Add(Me.lblSurfaceWallPerimeterLength)
        Me.pnlSurface.Controls.Add(Me.grpOrientation)
        Me.pnlSurface.Controls.Add(Me.chkSurfaceConstructionUseDefault)
        Me.pnlSurface.Controls.Add(Me.cboSurfaceType)
        Me.pnlSurface.Controls.Add(Me.lblSurfaceType)
        Me.pnlSurface.Controls.Add(Me.nudMultiplier)
        Me.pnlSurface.Controls.Add(Me.lblSurfaceMultiplier)
        Me.pnlSurface.Controls.Add(Me.txtSurfaceName)
        Me.pnlSurface.Controls.Add(Me.lblSurfaceName)
        Me.pnlSurface.Controls.Add(Me.nudSurfaceArea)
        Me.pnlSurface.Controls.Add(Me.lblSurfaceArea)
        Me.pnlSurface.Controls.Add(Me.lblSurfaceConstructionName)
        Me.pnlSurface.Location = New System.Drawing.Point(560, 0)
        Me.pnlSurface.Name = "pnlSurface"
        Me.pnlSurface.Size = New System.Drawing.Size(328, 304)
        Me.pnlSurface.TabIndex = 3
        '
        'cboConstruction
        '
        Me.cboConstruction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConstruction.Location = New System.Drawing.Point(0, 104)
        Me.cboConstruction.Name = "cboConstruction"
        Me.cboConstruction.Size = New System.Drawing.Size(288, 21)
        Me.cboConstruction.TabIndex = 8
        '
        'nudSurfacePitch
        '
        Me.nudSurfacePitch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSurfacePitch.DecimalPlaces = 2
        Me.nudSurfacePitch.IncludeValueName = True
        Me.nudSurfacePitch.Location = New System.Drawing.Point(216, 56)
        Me.nudSurfacePitch.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudSurfacePitch.Name = "nudSurfacePitch"
        Me.nudSurfacePitch.Size = New System.Drawing.Size(72, 20)
        Me.nudSurfacePitch.TabIndex = 5
        Me.nudSurfacePitch.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSurfacePitch.UseBlankForOptional = False
        Me.nudSurfacePitch.ValidationIconPadding = 6
        Me.nudSurfacePitch.ValidationIcons = True
        Me.nudSurfacePitch.Value = New Decimal(New Integer() {180, 0, 0, 0})
        Me.nudSurfacePitch.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudSurfacePitch.ValueNameLabel = Me.lblSurfacePitch
        Me.nudSurfacePitch.ValueNameRadioButton = Nothing
        Me.nudSurfacePitch.ValueNameString = ""
        '
        'lblSurfacePitch
        '
        Me.lblSurfacePitch.AutoSize = True
        Me.lblSurfacePitch.Location = New System.Drawing.Point(216, 40)
        Me.lblSurfacePitch.Name = "lblSurfacePitch"
        Me.lblSurfacePitch.Size = New System.Drawing.Size(44, 13)
        Me.lblSurfacePitch.TabIndex = 4
        Me.lblSurfacePitch.Text = "Pitch (°)"
        '
        'nudSurfaceWallPerimeterLength
        '
        Me.nudSurfaceWallPerimeterLength.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSurfaceWallPerimeterLength.DecimalPlaces = 3
        Me.nudSurfaceWallPerimeterLength.IncludeValueName = True
        Me.nudSurfaceWallPerimeterLength.Location = New System.Drawing.Point(208, 152)
        Me.nudSurfaceWallPerimeterLength.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudSurfaceWallPerimeterLength.Name = "nudSurfaceWallPerimeterLength"
        Me.nudSurfaceWallPerimeterLength.Size = New System.Drawing.Size(80, 20)
        Me.nudSurfaceWallPerimeterLength.TabIndex = 14
        Me.nudSurfaceWallPerimeterLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSurfaceWallPerimeterLength.UseBlankForOptional = False
        Me.nudSurfaceWallPerimeterLength.ValidationIconPadding = 4
        Me.nudSurfaceWallPerimeterLength.ValidationIcons = True
        Me.nudSurfaceWallPerimeterLength.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSurfaceWallPerimeterLength.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudSurfaceWallPerimeterLength.ValueNameLabel = Me.lblSurfaceWallPerimeterLength
        Me.nudSurfaceWallPerimeterLength.ValueNameRadioButton = Nothing
        Me.nudSurfaceWallPerimeterLength.ValueNameString = ""
        '
        'lblSurfaceWallPerimeterLength
        '
        Me.lblSurfaceWallPerimeterLength.AutoSize = True
        Me.lblSurfaceWallPerimeterLength.Location = New System.Drawing.Point(208, 136)
        Me.lblSurfaceWallPerimeterLength.Name = "lblSurfaceWallPerimeterLength"
        Me.lblSurfaceWallPerimeterLength.Size = New System.Drawing.Size(100, 13)
        Me.lblSurfaceWallPerimeterLength.TabIndex = 13
        Me.lblSurfaceWallPerimeterLength.Text = "Perimeter length (m)"
        '
        'grpOrientation
        '
        Me.grpOrientation.Controls.Add(Me.nudSurfaceOrientationDegrees)
        Me.grpOrientation.Controls.Add(Me.optOrientationHorizontal)
        Me.grpOrientation.Controls.Add(Me.optSurfaceOrientationInDegrees)
        Me.grpOrientation.Controls.Add(Me.cboOrientationSBEM)
        Me.grpOrientation.Controls.Add(Me.btnSurfaceOrientationUseCombo)
        Me.grpOrientation.Location = New System.Drawing.Point(0, 192)
        Me.grpOrientation.Name = "grpOrientation"
        Me.grpOrientation.Size = New System.Drawing.Size(328, 80)
        Me.grpOrientation.TabIndex = 15
        Me.grpOrientation.TabStop = False
        Me.grpOrientation.Text = "Orientation"
        '
        'nudSurfaceOrientationDegrees
        '
        Me.nudSurfaceOrientationDegrees.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSurfaceOrientationDegrees.DecimalPlaces = 1
        Me.nudSurfaceOrientationDegrees.IncludeValueName = True
        Me.nudSurfaceOrientationDegrees.Location = New System.Drawing.Point(208, 16)
        Me.nudSurfaceOrientationDegrees.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.nudSurfaceOrientationDegrees.Name = "nudSurfaceOrientationDegrees"
        Me.nudSurfaceOrientationDegrees.Size = New System.Drawing.Size(80, 20)
        Me.nudSurfaceOrientationDegrees.TabIndex = 2
        Me.nudSurfaceOrientationDegrees.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSurfaceOrientationDegrees.UseBlankForOptional = False
        Me.nudSurfaceOrientationDegrees.ValidationIconPadding = 6
        Me.nudSurfaceOrientationDegrees.ValidationIcons = True
        Me.nudSurfaceOrientationDegrees.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudSurfaceOrientationDegrees.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.String
        Me.nudSurfaceOrientationDegrees.ValueNameLabel = Nothing
        Me.nudSurfaceOrientationDegrees.ValueNameRadioButton = Nothing
        Me.nudSurfaceOrientationDegrees.ValueNameString = "Orientation in degrees"
        '
        'optOrientationHorizontal
        '
        Me.optOrientationHorizontal.Location = New System.Drawing.Point(8, 18)
        Me.optOrientationHorizontal.Name = "optOrientationHorizontal"
        Me.optOrientationHorizontal.Size = New System.Drawing.Size(72, 16)
        Me.optOrientationHorizontal.TabIndex = 0
        Me.optOrientationHorizontal.Text = "Horizonal"
        '
        'optSurfaceOrientationInDegrees
        '
        Me.optSurfaceOrientationInDegrees.Location = New System.Drawing.Point(80, 18)
        Me.optSurfaceOrientationInDegrees.Name = "optSurfaceOrientationInDegrees"
        Me.optSurfaceOrientationInDegrees.Size = New System.Drawing.Size(136, 16)
        Me.optSurfaceOrientationInDegrees.TabIndex = 1
        Me.optSurfaceOrientationInDegrees.Text = "Degrees from North [°]"
        '
        'cboOrientationSBEM
        '
        Me.cboOrientationSBEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrientationSBEM.Location = New System.Drawing.Point(8, 48)
        Me.cboOrientationSBEM.Name = "cboOrientationSBEM"
        Me.cboOrientationSBEM.Size = New System.Drawing.Size(192, 21)
        Me.cboOrientationSBEM.TabIndex = 3
        '
        'btnSurfaceOrientationUseCombo
        '
        Me.btnSurfaceOrientationUseCombo.BackColor = System.Drawing.SystemColors.Control
        Me.btnSurfaceOrientationUseCombo.Location = New System.Drawing.Point(208, 48)
        Me.btnSurfaceOrientationUseCombo.Name = "btnSurfaceOrientationUseCombo"
        Me.btnSurfaceOrientationUseCombo.Size = New System.Drawing.Size(80, 21)
        Me.btnSurfaceOrientationUseCombo.TabIndex = 4
        Me.btnSurfaceOrientationUseCombo.Text = "Use"
        Me.btnSurfaceOrientationUseCombo.UseVisualStyleBackColor = False
        '
        'chkSurfaceConstructionUseDefault
        '
        Me.chkSurfaceConstructionUseDefault.Location = New System.Drawing.Point(208, 88)
        Me.chkSurfaceConstructionUseDefault.Name = "chkSurfaceConstructionUseDefault"
        Me.chkSurfaceConstructionUseDefault.Size = New System.Drawing.Size(80, 16)
        Me.chkSurfaceConstructionUseDefault.TabIndex = 7
        Me.chkSurfaceConstructionUseDefault.Text = "Use default"
        '
        'cboSurfaceType
        '
        Me.cboSurfaceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurfaceType.Location = New System.Drawing.Point(0, 56)
        Me.cboSurfaceType.Name = "cboSurfaceType"
        Me.cboSurfaceType.Size = New System.Drawing.Size(208, 21)
        Me.cboSurfaceType.TabIndex = 3
        '
        'lblSurfaceType
        '
        Me.lblSurfaceType.AutoSize = True
        Me.lblSurfaceType.Location = New System.Drawing.Point(0, 40)
        Me.lblSurfaceType.Name = "lblSurfaceType"
        Me.lblSurfaceType.Size = New System.Drawing.Size(75, 13)
        Me.lblSurfaceType.TabIndex = 2
        Me.lblSurfaceType.Text = "Envelope type"
        '
        'nudMultiplier
        '
        Me.nudMultiplier.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudMultiplier.IncludeValueName = True
        Me.nudMultiplier.Location = New System.Drawing.Point(0, 152)
        Me.nudMultiplier.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudMultiplier.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMultiplier.Name = "nudMultiplier"
        Me.nudMultiplier.Size = New System.Drawing.Size(80, 20)
        Me.nudMultiplier.TabIndex = 10
        Me.nudMultiplier.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudMultiplier.UseBlankForOptional = False
        Me.nudMultiplier.ValidationIconPadding = 4
        Me.nudMultiplier.ValidationIcons = True
        Me.nudMultiplier.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMultiplier.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudMultiplier.ValueNameLabel = Me.lblSurfaceMultiplier
        Me.nudMultiplier.ValueNameRadioButton = Nothing
        Me.nudMultiplier.ValueNameString = ""
        '
        'lblSurfaceMultiplier
        '
        Me.lblSurfaceMultiplier.AutoSize = True
        Me.lblSurfaceMultiplier.Location = New System.Drawing.Point(0, 136)
        Me.lblSurfaceMultiplier.Name = "lblSurfaceMultiplier"
        Me.lblSurfaceMultiplier.Size = New System.Drawing.Size(50, 13)
        Me.lblSurfaceMultiplier.TabIndex = 9
        Me.lblSurfaceMultiplier.Text = "Multipliler"
        '
        'txtSurfaceName
        '
        Me.txtSurfaceName.AllowCharAt = False
        Me.txtSurfaceName.AutoCorrectEnabled = False
        Me.txtSurfaceName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSurfaceName.CheckMinMax = False
        Me.txtSurfaceName.ConvertLettersToUpperCase = False
        Me.txtSurfaceName.DecimalPlaces = 0
        Me.txtSurfaceName.IncludeValueName = True
        Me.txtSurfaceName.InputCharSet = ""
        Me.txtSurfaceName.InputCharSetExclude = """@"
        Me.txtSurfaceName.InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtSurfaceName.InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtSurfaceName.Location = New System.Drawing.Point(0, 16)
        Me.txtSurfaceName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSurfaceName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSurfaceName.Name = "txtSurfaceName"
        Me.txtSurfaceName.Size = New System.Drawing.Size(288, 20)
        Me.txtSurfaceName.TabIndex = 1
        Me.txtSurfaceName.UseBlankForOptional = False
        Me.txtSurfaceName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtSurfaceName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtSurfaceName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtSurfaceName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtSurfaceName.ValidationIconPadding = 6
        Me.txtSurfaceName.ValidationIcons = True
        Me.txtSurfaceName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSurfaceName.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtSurfaceName.ValueNameLabel = Me.lblSurfaceName
        Me.txtSurfaceName.ValueNameRadioButton = Nothing
        Me.txtSurfaceName.ValueNameString = ""
        '
        'lblSurfaceName
        '
        Me.lblSurfaceName.AutoSize = True
        Me.lblSurfaceName.Location = New System.Drawing.Point(0, 0)
        Me.lblSurfaceName.Name = "lblSurfaceName"
        Me.lblSurfaceName.Size = New System.Drawing.Size(73, 13)
        Me.lblSurfaceName.TabIndex = 0
        Me.lblSurfaceName.Text = "Surface name"
        '
        'nudSurfaceArea
        '
        Me.nudSurfaceArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSurfaceArea.DecimalPlaces = 3
        Me.nudSurfaceArea.IncludeValueName = True
        Me.nudSurfaceArea.Location = New System.Drawing.Point(104, 152)
        Me.nudSurfaceArea.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudSurfaceArea.Name = "nudSurfaceArea"
        Me.nudSurfaceArea.Size = New System.Drawing.Size(80, 20)
        Me.nudSurfaceArea.TabIndex = 12
        Me.nudSurfaceArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSurfaceArea.UseBlankForOptional = False
        Me.nudSurfaceArea.ValidationIconPadding = 4
        Me.nudSurfaceArea.ValidationIcons = True
        Me.nudSurfaceArea.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSurfaceArea.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudSurfaceArea.ValueNameLabel = Me.lblSurfaceArea
        Me.nudSurfaceArea.ValueNameRadioButton = Nothing
        Me.nudSurfaceArea.ValueNameString = ""
        '
        'lblSurfaceArea
        '
        Me.lblSurfaceArea.AutoSize = True
        Me.lblSurfaceArea.Location = New System.Drawing.Point(104, 136)
        Me.lblSurfaceArea.Name = "lblSurfaceArea"
        Me.lblSurfaceArea.Size = New System.Drawing.Size(49, 13)
        Me.lblSurfaceArea.TabIndex = 11
        Me.lblSurfaceArea.Text = "Area [m²]"
        '
        'lblSurfaceConstructionName
        '
        Me.lblSurfaceConstructionName.AutoSize = True
        Me.lblSurfaceConstructionName.Location = New System.Drawing.Point(0, 88)
        Me.lblSurfaceConstructionName.Name = "lblSurfaceConstructionName"
        Me.lblSurfaceConstructionName.Size = New System.Drawing.Size(66, 13)
        Me.lblSurfaceConstructionName.TabIndex = 6
        Me.lblSurfaceConstructionName.Text = "Construction"
        '
        'btnSurfaceAdd
        '
        Me.btnSurfaceAdd.BackColor = System.Drawing.SystemColors.Control
        Me.btnSurfaceAdd.Location = New System.Drawing.Point(0, 312)
        Me.btnSurfaceAdd.Name = "btnSurfaceAdd"
        Me.btnSurfaceAdd.Size = New System.Drawing.Size(144, 23)
        Me.btnSurfaceAdd.TabIndex = 1
        Me.btnSurfaceAdd.Text = "Add Surface"
        Me.btnSurfaceAdd.UseVisualStyleBackColor = False
        '
        'flexSurfaces
        '
        Me.flexSurfaces.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flexSurfaces.Location = New System.Drawing.Point(0, 0)
        Me.flexSurfaces.Name = "flexSurfaces"
        Me.flexSurfaces.Rows.DefaultSize = 17
        Me.flexSurfaces.Size = New System.Drawing.Size(552, 304)
        Me.flexSurfaces.TabIndex = 0
        '
        'btnSurfaceDelete
        '
        Me.btnSurfaceDelete.BackColor = System.Drawing.SystemColors.Control
        Me.btnSurfaceDelete.Location = New System.Drawing.Point(400, 312)
        Me.btnSurfaceDelete.Name = "btnSurfaceDelete"
        Me.btnSurfaceDelete.Size = New System.Drawing.Size(152, 23)
        Me.btnSurfaceDelete.TabIndex = 2
        Me.btnSurfaceDelete.Text = "Delete Surface"
        Me.btnSurfaceDelete.UseVisualStyleBackColor = False
        '
        'ctlZoneSurfacesSameSpace
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.pnlSurface)
        Me.Controls.Add(Me.btnSurfaceAdd)
        Me.Controls.Add(Me.flexSurfaces)
        Me.Controls.Add(Me.btnSurfaceDelete)
        Me.Name = "ctlZoneSurfacesSameSpace"
        Me.Size = New System.Drawing.Size(888, 336)
        Me.pnlSurface.ResumeLayout(False)
        Me.pnlSurface.PerformLayout()
        CType(Me.nudSurfacePitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSurfaceWallPerimeterLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOrientation.ResumeLayout(False)
        CType(Me.nudSurfaceOrientationDegrees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMultiplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSurfaceArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexSurfaces, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSurface As System.Windows.Forms.Panel
    Friend WithEvents chkSurfaceConstructionUseDefault As System.Windows.Forms.CheckBox
    Friend WithEvents cboSurfaceType As System.Windows.Forms.ComboBox
    Friend WithEvents lblSurfaceType As System.Windows.Forms.Label
    Friend WithEvents btnSurfaceOrientationUseCombo As System.Windows.Forms.Button
    Friend WithEvents cboOrientationSBEM As System.Windows.Forms.ComboBox
    Friend WithEvents optSurfaceOrientationInDegrees As System.Windows.Forms.RadioButton
    Friend WithEvents nudMultiplier As ctlNumericUpDown
    Friend WithEvents lblSurfaceMultiplier As System.Windows.Forms.Label
    Friend WithEvents txtSurfaceName As gGlobalValidatedTextBoxCntrl
    Friend WithEvents lblSurfaceName As System.Windows.Forms.Label
    Friend WithEvents nudSurfaceArea As ctlNumericUpDown
    Friend WithEvents lblSurfaceArea As System.Windows.Forms.Label
    Friend WithEvents lblSurfaceConstructionName As System.Windows.Forms.Label
    Friend WithEvents btnSurfaceAdd As System.Windows.Forms.Button
    Friend WithEvents flexSurfaces As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnSurfaceDelete As System.Windows.Forms.Button
    Friend WithEvents optOrientationHorizontal As System.Windows.Forms.RadioButton
    Friend WithEvents cboConstruction As System.Windows.Forms.ComboBox
    Friend WithEvents grpOrientation As System.Windows.Forms.GroupBox
    Friend WithEvents nudSurfaceOrientationDegrees As ctlNumericUpDown
    Friend WithEvents lblSurfaceWallPerimeterLength As System.Windows.Forms.Label
    Friend WithEvents nudSurfaceWallPerimeterLength As ctlNumericUpDown
    Friend WithEvents lblSurfacePitch As System.Windows.Forms.Label
    Friend WithEvents nudSurfacePitch As ctlNumericUpDown
End Class
