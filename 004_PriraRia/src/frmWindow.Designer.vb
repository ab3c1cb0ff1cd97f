<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWindow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWindow))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblShadingPosition = New System.Windows.Forms.Label()
        Me.cboShadingPosition = New System.Windows.Forms.ComboBox()
        Me.lblShadingFactor = New System.Windows.Forms.Label()
        Me.chkDisplayWindow = New System.Windows.Forms.CheckBox()
        Me.lblSurfaceAreaRatio = New System.Windows.Forms.Label()
        Me.lblSurfaceArea = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.lblRoofLightCoverRatio = New System.Windows.Forms.Label()
        Me.lblRoofLightCoverageHint = New System.Windows.Forms.Label()
        Me.lblFrameFactor = New System.Windows.Forms.Label()
        Me.chkBriseSoleil = New System.Windows.Forms.CheckBox()
        Me.lblShadingColour = New System.Windows.Forms.Label()
        Me.cboShadingColour = New System.Windows.Forms.ComboBox()
        Me.lblShadingTransluency = New System.Windows.Forms.Label()
        Me.cboShadingTransluency = New System.Windows.Forms.ComboBox()
        Me.nudFrameFactor = New PriraRia.ctlNumericUpDown()
        Me.nudRoofLightCoverRatio = New PriraRia.ctlNumericUpDown()
        Me.nudSurfaceAreaRatio = New PriraRia.ctlNumericUpDown()
        Me.nudShadingFactor = New PriraRia.ctlNumericUpDown()
        Me.nudSurfaceArea = New PriraRia.ctlNumericUpDown()
        CType(Me.nudFrameFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRoofLightCoverRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSurfaceAreaRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudShadingFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSurfaceArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(121, 231)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 19
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(305, 231)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblShadingPosition
        '
        Me.lblShadingPosition.AutoSize = True
        Me.lblShadingPosition.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblShadingPosition.Location = New System.Drawing.Point(12, 9)
        Me.lblShadingPosition.Name = "lblShadingPosition"
        Me.lblShadingPosition.Size = New System.Drawing.Size(86, 13)
        Me.lblShadingPosition.TabIndex = 0
        Me.lblShadingPosition.Text = "Shading Position"
        '
        'cboShadingPosition
        '
        Me.cboShadingPosition.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboShadingPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShadingPosition.Location = New System.Drawing.Point(168, 5)
        Me.cboShadingPosition.Name = "cboShadingPosition"
        Me.cboShadingPosition.Size = New System.Drawing.Size(331, 21)
        Me.cboShadingPosition.TabIndex = 1
        '
        'lblShadingFactor
        '
        Me.lblShadingFactor.AutoSize = True
        Me.lblShadingFactor.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblShadingFactor.Location = New System.Drawing.Point(12, 116)
        Me.lblShadingFactor.Name = "lblShadingFactor"
        Me.lblShadingFactor.Size = New System.Drawing.Size(101, 13)
        Me.lblShadingFactor.TabIndex = 8
        Me.lblShadingFactor.Text = "Transmission Factor"
        '
        'chkDisplayWindow
        '
        Me.chkDisplayWindow.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkDisplayWindow.Location = New System.Drawing.Point(313, 86)
        Me.chkDisplayWindow.Name = "chkDisplayWindow"
        Me.chkDisplayWindow.Size = New System.Drawing.Size(171, 20)
        Me.chkDisplayWindow.TabIndex = 16
        Me.chkDisplayWindow.Text = "Display Window"
        Me.chkDisplayWindow.UseVisualStyleBackColor = False
        '
        'lblSurfaceAreaRatio
        '
        Me.lblSurfaceAreaRatio.AutoSize = True
        Me.lblSurfaceAreaRatio.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSurfaceAreaRatio.Location = New System.Drawing.Point(12, 142)
        Me.lblSurfaceAreaRatio.Name = "lblSurfaceAreaRatio"
        Me.lblSurfaceAreaRatio.Size = New System.Drawing.Size(97, 13)
        Me.lblSurfaceAreaRatio.TabIndex = 10
        Me.lblSurfaceAreaRatio.Text = "Surface Area Ratio"
        '
        'lblSurfaceArea
        '
        Me.lblSurfaceArea.AutoSize = True
        Me.lblSurfaceArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSurfaceArea.Location = New System.Drawing.Point(12, 168)
        Me.lblSurfaceArea.Name = "lblSurfaceArea"
        Me.lblSurfaceArea.Size = New System.Drawing.Size(89, 13)
        Me.lblSurfaceArea.TabIndex = 12
        Me.lblSurfaceArea.Text = "Surface Area (m²)"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'lblRoofLightCoverRatio
        '
        Me.lblRoofLightCoverRatio.AutoSize = True
        Me.lblRoofLightCoverRatio.Location = New System.Drawing.Point(12, 194)
        Me.lblRoofLightCoverRatio.Name = "lblRoofLightCoverRatio"
        Me.lblRoofLightCoverRatio.Size = New System.Drawing.Size(148, 13)
        Me.lblRoofLightCoverRatio.TabIndex = 14
        Me.lblRoofLightCoverRatio.Text = "Area ratio covered by rooflight"
        '
        'lblRoofLightCoverageHint
        '
        Me.lblRoofLightCoverageHint.Location = New System.Drawing.Point(310, 194)
        Me.lblRoofLightCoverageHint.Name = "lblRoofLightCoverageHint"
        Me.lblRoofLightCoverageHint.Size = New System.Drawing.Size(189, 34)
        Me.lblRoofLightCoverageHint.TabIndex = 18
        Me.lblRoofLightCoverageHint.Text = "The area ratio covered by rooflight is only used for calculation of roofs."
        '
        'lblFrameFactor
        '
        Me.lblFrameFactor.AutoSize = True
        Me.lblFrameFactor.Location = New System.Drawing.Point(12, 90)
        Me.lblFrameFactor.Name = "lblFrameFactor"
        Me.lblFrameFactor.Size = New System.Drawing.Size(69, 13)
        Me.lblFrameFactor.TabIndex = 6
        Me.lblFrameFactor.Text = "Frame Factor"
        '
        'chkBriseSoleil
        '
        Me.chkBriseSoleil.Location = New System.Drawing.Point(313, 112)
        Me.chkBriseSoleil.Name = "chkBriseSoleil"
        Me.chkBriseSoleil.Size = New System.Drawing.Size(200, 20)
        Me.chkBriseSoleil.TabIndex = 17
        Me.chkBriseSoleil.Text = "Tick if over-hang is a brise-soleil"
        Me.chkBriseSoleil.UseVisualStyleBackColor = True
        '
        'lblShadingColour
        '
        Me.lblShadingColour.AutoSize = True
        Me.lblShadingColour.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblShadingColour.Location = New System.Drawing.Point(12, 36)
        Me.lblShadingColour.Name = "lblShadingColour"
        Me.lblShadingColour.Size = New System.Drawing.Size(79, 13)
        Me.lblShadingColour.TabIndex = 2
        Me.lblShadingColour.Text = "Shading Colour"
        '
        'cboShadingColour
        '
        Me.cboShadingColour.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboShadingColour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShadingColour.Location = New System.Drawing.Point(168, 32)
        Me.cboShadingColour.Name = "cboShadingColour"
        Me.cboShadingColour.Size = New System.Drawing.Size(331, 21)
        Me.cboShadingColour.TabIndex = 3
        '
        'lblShadingTransluency
        '
        Me.lblShadingTransluency.AutoSize = True
        Me.lblShadingTransluency.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblShadingTransluency.Location = New System.Drawing.Point(12, 63)
        Me.lblShadingTransluency.Name = "lblShadingTransluency"
        Me.lblShadingTransluency.Size = New System.Drawing.Size(113, 13)
        Me.lblShadingTransluency.TabIndex = 4
        Me.lblShadingTransluency.Text = "Shading Translucency"
        '
        'cboShadingTransluency
        '
        Me.cboShadingTransluency.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboShadingTransluency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShadingTransluency.Location = New System.Drawing.Point(168, 59)
        Me.cboShadingTransluency.Name = "cboShadingTransluency"
        Me.cboShadingTransluency.Size = New System.Drawing.Size(331, 21)
        Me.cboShadingTransluency.TabIndex = 5
        '
        'nudFrameFactor
        '
        Me.nudFrameFactor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudFrameFactor.DecimalPlaces = 2
        Me.nudFrameFactor.IncludeValueName = True
        Me.nudFrameFactor.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudFrameFactor.Location = New System.Drawing.Point(168, 86)
        Me.nudFrameFactor.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFrameFactor.Name = "nudFrameFactor"
        Me.nudFrameFactor.Size = New System.Drawing.Size(104, 20)
        Me.nudFrameFactor.TabIndex = 7
        Me.nudFrameFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudFrameFactor.UseBlankForOptional = False
        Me.nudFrameFactor.ValidationIconPadding = 6
        Me.nudFrameFactor.ValidationIcons = True
        Me.nudFrameFactor.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFrameFactor.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudFrameFactor.ValueNameLabel = Me.lblFrameFactor
        Me.nudFrameFactor.ValueNameRadioButton = Nothing
        Me.nudFrameFactor.ValueNameString = ""
        '
        'nudRoofLightCoverRatio
        '
        Me.nudRoofLightCoverRatio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudRoofLightCoverRatio.DecimalPlaces = 2
        Me.nudRoofLightCoverRatio.Enabled = False
        Me.nudRoofLightCoverRatio.IncludeValueName = True
        Me.nudRoofLightCoverRatio.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudRoofLightCoverRatio.Location = New System.Drawing.Point(168, 190)
        Me.nudRoofLightCoverRatio.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nudRoofLightCoverRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRoofLightCoverRatio.Name = "nudRoofLightCoverRatio"
        Me.nudRoofLightCoverRatio.Size = New System.Drawing.Size(104, 20)
        Me.nudRoofLightCoverRatio.TabIndex = 15
        Me.nudRoofLightCoverRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudRoofLightCoverRatio.UseBlankForOptional = False
        Me.nudRoofLightCoverRatio.ValidationIconPadding = 6
        Me.nudRoofLightCoverRatio.ValidationIcons = True
        Me.nudRoofLightCoverRatio.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRoofLightCoverRatio.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudRoofLightCoverRatio.ValueNameLabel = Me.lblRoofLightCoverRatio
        Me.nudRoofLightCoverRatio.ValueNameRadioButton = Nothing
        Me.nudRoofLightCoverRatio.ValueNameString = ""
        '
        'nudSurfaceAreaRatio
        '
        Me.nudSurfaceAreaRatio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSurfaceAreaRatio.DecimalPlaces = 2
        Me.nudSurfaceAreaRatio.IncludeValueName = True
        Me.nudSurfaceAreaRatio.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudSurfaceAreaRatio.Location = New System.Drawing.Point(168, 138)
        Me.nudSurfaceAreaRatio.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudSurfaceAreaRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSurfaceAreaRatio.Name = "nudSurfaceAreaRatio"
        Me.nudSurfaceAreaRatio.Size = New System.Drawing.Size(104, 20)
        Me.nudSurfaceAreaRatio.TabIndex = 11
        Me.nudSurfaceAreaRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSurfaceAreaRatio.UseBlankForOptional = False
        Me.nudSurfaceAreaRatio.ValidationIconPadding = 6
        Me.nudSurfaceAreaRatio.ValidationIcons = True
        Me.nudSurfaceAreaRatio.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSurfaceAreaRatio.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudSurfaceAreaRatio.ValueNameLabel = Me.lblSurfaceAreaRatio
        Me.nudSurfaceAreaRatio.ValueNameRadioButton = Nothing
        Me.nudSurfaceAreaRatio.ValueNameString = ""
        '
        'nudShadingFactor
        '
        Me.nudShadingFactor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudShadingFactor.DecimalPlaces = 2
        Me.nudShadingFactor.IncludeValueName = True
        Me.nudShadingFactor.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudShadingFactor.Location = New System.Drawing.Point(168, 112)
        Me.nudShadingFactor.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudShadingFactor.Name = "nudShadingFactor"
        Me.nudShadingFactor.Size = New System.Drawing.Size(104, 20)
        Me.nudShadingFactor.TabIndex = 9
        Me.nudShadingFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudShadingFactor.UseBlankForOptional = False
        Me.nudShadingFactor.ValidationIconPadding = 6
        Me.nudShadingFactor.ValidationIcons = True
        Me.nudShadingFactor.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudShadingFactor.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudShadingFactor.ValueNameLabel = Me.lblShadingFactor
        Me.nudShadingFactor.ValueNameRadioButton = Nothing
        Me.nudShadingFactor.ValueNameString = ""
        '
        'nudSurfaceArea
        '
        Me.nudSurfaceArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSurfaceArea.DecimalPlaces = 4
        Me.nudSurfaceArea.Enabled = False
        Me.nudSurfaceArea.IncludeValueName = True
        Me.nudSurfaceArea.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudSurfaceArea.Location = New System.Drawing.Point(168, 164)
        Me.nudSurfaceArea.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.nudSurfaceArea.Name = "nudSurfaceArea"
        Me.nudSurfaceArea.Size = New System.Drawing.Size(104, 20)
        Me.nudSurfaceArea.TabIndex = 13
        Me.nudSurfaceArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSurfaceArea.UseBlankForOptional = False
        Me.nudSurfaceArea.ValidationIconPadding = 6
        Me.nudSurfaceArea.ValidationIcons = True
        Me.nudSurfaceArea.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSurfaceArea.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudSurfaceArea.ValueNameLabel = Me.lblSurfaceArea
        Me.nudSurfaceArea.ValueNameRadioButton = Nothing
        Me.nudSurfaceArea.ValueNameString = ""
        '
        'frmWindow
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(515, 267)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblShadingTransluency)
        Me.Controls.Add(Me.cboShadingTransluency)
        Me.Controls.Add(Me.lblShadingColour)
        Me.Controls.Add(Me.cboShadingColour)
        Me.Controls.Add(Me.chkBriseSoleil)
        Me.Controls.Add(Me.nudFrameFactor)
        Me.Controls.Add(Me.lblFrameFactor)
        Me.Controls.Add(Me.lblRoofLightCoverageHint)
        Me.Controls.Add(Me.lblRoofLightCoverRatio)
        Me.Controls.Add(Me.nudRoofLightCoverRatio)
        Me.Controls.Add(Me.nudSurfaceAreaRatio)
        Me.Controls.Add(Me.lblSurfaceAreaRatio)
        Me.Controls.Add(Me.lblShadingFactor)
        Me.Controls.Add(Me.lblSurfaceArea)
        Me.Controls.Add(Me.chkDisplayWindow)
        Me.Controls.Add(Me.nudShadingFactor)
        Me.Controls.Add(Me.lblShadingPosition)
        Me.Controls.Add(Me.cboShadingPosition)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.nudSurfaceArea)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "Surfaces_edit_win_set.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWindow"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Window"
        CType(Me.nudFrameFactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRoofLightCoverRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSurfaceAreaRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudShadingFactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSurfaceArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblShadingFactor As System.Windows.Forms.Label
    Friend WithEvents chkDisplayWindow As System.Windows.Forms.CheckBox
    Friend WithEvents lblShadingPosition As System.Windows.Forms.Label
    Friend WithEvents cboShadingPosition As System.Windows.Forms.ComboBox
    Friend WithEvents nudShadingFactor As ctlNumericUpDown
    Friend WithEvents nudSurfaceAreaRatio As ctlNumericUpDown
    Friend WithEvents lblSurfaceAreaRatio As System.Windows.Forms.Label
    Friend WithEvents lblSurfaceArea As System.Windows.Forms.Label
    Friend WithEvents nudSurfaceArea As ctlNumericUpDown
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents nudRoofLightCoverRatio As PriraRia.ctlNumericUpDown
    Friend WithEvents lblRoofLightCoverRatio As System.Windows.Forms.Label
    Friend WithEvents lblRoofLightCoverageHint As System.Windows.Forms.Label
    Friend WithEvents lblFrameFactor As System.Windows.Forms.Label
    Friend WithEvents chkBriseSoleil As System.Windows.Forms.CheckBox
    Friend WithEvents lblShadingColour As System.Windows.Forms.Label
    Friend WithEvents cboShadingColour As System.Windows.Forms.ComboBox
    Friend WithEvents lblShadingTransluency As System.Windows.Forms.Label
    Friend WithEvents cboShadingTransluency As System.Windows.Forms.ComboBox
    Friend WithEvents nudFrameFactor As PriraRia.ctlNumericUpDown
End Class
