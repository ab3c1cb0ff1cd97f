<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCADOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCADOptions))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.grpScale = New System.Windows.Forms.GroupBox
        Me.nudUserDefined = New PriraRia.ctlNumericUpDown
        Me.optUserDefined = New System.Windows.Forms.RadioButton
        Me.optMetres = New System.Windows.Forms.RadioButton
        Me.optCentimetres = New System.Windows.Forms.RadioButton
        Me.optMillimetres = New System.Windows.Forms.RadioButton
        Me.grpColour = New System.Windows.Forms.GroupBox
        Me.optGrey = New System.Windows.Forms.RadioButton
        Me.optFullColour = New System.Windows.Forms.RadioButton
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.grpVarious = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkCenterCAD = New System.Windows.Forms.CheckBox
        Me.chkTextOn = New System.Windows.Forms.CheckBox
        Me.grpCadLayoutSettings = New System.Windows.Forms.GroupBox
        Me.CtlCADPictureBox1 = New PriraRia.ctlCADPictureBox
        Me.grpScale.SuspendLayout()
        CType(Me.nudUserDefined, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpColour.SuspendLayout()
        Me.grpVarious.SuspendLayout()
        Me.grpCadLayoutSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(300, 547)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(518, 547)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'grpScale
        '
        Me.grpScale.Controls.Add(Me.nudUserDefined)
        Me.grpScale.Controls.Add(Me.optUserDefined)
        Me.grpScale.Controls.Add(Me.optMetres)
        Me.grpScale.Controls.Add(Me.optCentimetres)
        Me.grpScale.Controls.Add(Me.optMillimetres)
        Me.grpScale.Location = New System.Drawing.Point(12, 12)
        Me.grpScale.Name = "grpScale"
        Me.grpScale.Size = New System.Drawing.Size(228, 177)
        Me.grpScale.TabIndex = 0
        Me.grpScale.TabStop = False
        Me.grpScale.Text = "CAD File Scale for Selected Layout"
        '
        'nudUserDefined
        '
        Me.nudUserDefined.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudUserDefined.DecimalPlaces = 6
        Me.nudUserDefined.IncludeValueName = True
        Me.nudUserDefined.Location = New System.Drawing.Point(32, 140)
        Me.nudUserDefined.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudUserDefined.Minimum = New Decimal(New Integer() {1, 0, 0, 393216})
        Me.nudUserDefined.Name = "nudUserDefined"
        Me.nudUserDefined.Size = New System.Drawing.Size(120, 20)
        Me.nudUserDefined.TabIndex = 4
        Me.nudUserDefined.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudUserDefined.UseBlankForOptional = False
        Me.nudUserDefined.ValidationIconPadding = 6
        Me.nudUserDefined.ValidationIcons = True
        Me.nudUserDefined.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUserDefined.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudUserDefined.ValueNameLabel = Nothing
        Me.nudUserDefined.ValueNameRadioButton = Nothing
        Me.nudUserDefined.ValueNameString = "User Defined CAD File Scale"
        '
        'optUserDefined
        '
        Me.optUserDefined.Location = New System.Drawing.Point(12, 116)
        Me.optUserDefined.Name = "optUserDefined"
        Me.optUserDefined.Size = New System.Drawing.Size(216, 16)
        Me.optUserDefined.TabIndex = 3
        Me.optUserDefined.Text = "User Defined (1 = m, 0.001 = mm) etc."
        '
        'optMetres
        '
        Me.optMetres.Location = New System.Drawing.Point(12, 84)
        Me.optMetres.Name = "optMetres"
        Me.optMetres.Size = New System.Drawing.Size(104, 16)
        Me.optMetres.TabIndex = 2
        Me.optMetres.Text = "Metres"
        '
        'optCentimetres
        '
        Me.optCentimetres.Location = New System.Drawing.Point(12, 52)
        Me.optCentimetres.Name = "optCentimetres"
        Me.optCentimetres.Size = New System.Drawing.Size(104, 16)
        Me.optCentimetres.TabIndex = 1
        Me.optCentimetres.Text = "Centimetres"
        '
        'optMillimetres
        '
        Me.optMillimetres.Checked = True
        Me.optMillimetres.Location = New System.Drawing.Point(12, 20)
        Me.optMillimetres.Name = "optMillimetres"
        Me.optMillimetres.Size = New System.Drawing.Size(104, 16)
        Me.optMillimetres.TabIndex = 0
        Me.optMillimetres.TabStop = True
        Me.optMillimetres.Text = "Millimetres"
        '
        'grpColour
        '
        Me.grpColour.Controls.Add(Me.optGrey)
        Me.grpColour.Controls.Add(Me.optFullColour)
        Me.grpColour.Location = New System.Drawing.Point(12, 195)
        Me.grpColour.Name = "grpColour"
        Me.grpColour.Size = New System.Drawing.Size(228, 105)
        Me.grpColour.TabIndex = 1
        Me.grpColour.TabStop = False
        Me.grpColour.Text = "CAD Colour Settings"
        '
        'optGrey
        '
        Me.optGrey.Location = New System.Drawing.Point(12, 67)
        Me.optGrey.Name = "optGrey"
        Me.optGrey.Size = New System.Drawing.Size(104, 16)
        Me.optGrey.TabIndex = 1
        Me.optGrey.Text = "Grey"
        '
        'optFullColour
        '
        Me.optFullColour.Checked = True
        Me.optFullColour.Location = New System.Drawing.Point(12, 30)
        Me.optFullColour.Name = "optFullColour"
        Me.optFullColour.Size = New System.Drawing.Size(104, 16)
        Me.optFullColour.TabIndex = 0
        Me.optFullColour.TabStop = True
        Me.optFullColour.Text = "Full Colour"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'grpVarious
        '
        Me.grpVarious.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpVarious.Controls.Add(Me.Label2)
        Me.grpVarious.Controls.Add(Me.Label1)
        Me.grpVarious.Controls.Add(Me.chkCenterCAD)
        Me.grpVarious.Controls.Add(Me.chkTextOn)
        Me.grpVarious.Location = New System.Drawing.Point(12, 306)
        Me.grpVarious.Name = "grpVarious"
        Me.grpVarious.Size = New System.Drawing.Size(228, 235)
        Me.grpVarious.TabIndex = 2
        Me.grpVarious.TabStop = False
        Me.grpVarious.Text = "CAD Import Settings"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(32, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(177, 42)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "(Note: Some source CAD files could have different X/Y-Axis which will be aligned to 0/0.)"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(32, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(177, 45)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "(Note: This can be changed from the menu later. Turning text off can be increase display speed.)"
        '
        'chkCenterCAD
        '
        Me.chkCenterCAD.Location = New System.Drawing.Point(16, 129)
        Me.chkCenterCAD.Name = "chkCenterCAD"
        Me.chkCenterCAD.Size = New System.Drawing.Size(193, 16)
        Me.chkCenterCAD.TabIndex = 2
        Me.chkCenterCAD.Text = "Center CAD Image on Import"
        '
        'chkTextOn
        '
        Me.chkTextOn.Location = New System.Drawing.Point(16, 24)
        Me.chkTextOn.Name = "chkTextOn"
        Me.chkTextOn.Size = New System.Drawing.Size(180, 16)
        Me.chkTextOn.TabIndex = 0
        Me.chkTextOn.Text = "Text Visible"
        '
        'grpCadLayoutSettings
        '
        Me.grpCadLayoutSettings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCadLayoutSettings.Controls.Add(Me.CtlCADPictureBox1)
        Me.grpCadLayoutSettings.Location = New System.Drawing.Point(247, 13)
        Me.grpCadLayoutSettings.Name = "grpCadLayoutSettings"
        Me.grpCadLayoutSettings.Size = New System.Drawing.Size(605, 528)
        Me.grpCadLayoutSettings.TabIndex = 3
        Me.grpCadLayoutSettings.TabStop = False
        Me.grpCadLayoutSettings.Text = "CAD Layout Settings"
        '
        'CtlCADPictureBox1
        '
        Me.CtlCADPictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtlCADPictureBox1.CadImage = Nothing
        Me.CtlCADPictureBox1.CurrentLayoutIndex = 0
        Me.CtlCADPictureBox1.Location = New System.Drawing.Point(6, 19)
        Me.CtlCADPictureBox1.Name = "CtlCADPictureBox1"
        Me.CtlCADPictureBox1.Size = New System.Drawing.Size(593, 503)
        Me.CtlCADPictureBox1.TabIndex = 0
        '
        'frmCADOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(859, 587)
        Me.Controls.Add(Me.grpCadLayoutSettings)
        Me.Controls.Add(Me.grpVarious)
        Me.Controls.Add(Me.grpColour)
        Me.Controls.Add(Me.grpScale)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "CAD_import_options.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(865, 612)
        Me.Name = "frmCADOptions"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CAD Options"
        Me.grpScale.ResumeLayout(False)
        CType(Me.nudUserDefined, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpColour.ResumeLayout(False)
        Me.grpVarious.ResumeLayout(False)
        Me.grpCadLayoutSettings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpScale As System.Windows.Forms.GroupBox
    Friend WithEvents nudUserDefined As PriraRia.ctlNumericUpDown
    Friend WithEvents optUserDefined As System.Windows.Forms.RadioButton
    Friend WithEvents optMetres As System.Windows.Forms.RadioButton
    Friend WithEvents optCentimetres As System.Windows.Forms.RadioButton
    Friend WithEvents optMillimetres As System.Windows.Forms.RadioButton
    Friend WithEvents grpColour As System.Windows.Forms.GroupBox
    Friend WithEvents optFullColour As System.Windows.Forms.RadioButton
    Friend WithEvents optGrey As System.Windows.Forms.RadioButton
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents grpVarious As System.Windows.Forms.GroupBox
    Friend WithEvents chkTextOn As System.Windows.Forms.CheckBox
    Friend WithEvents chkCenterCAD As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpCadLayoutSettings As System.Windows.Forms.GroupBox
    Friend WithEvents CtlCADPictureBox1 As PriraRia.ctlCADPictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
