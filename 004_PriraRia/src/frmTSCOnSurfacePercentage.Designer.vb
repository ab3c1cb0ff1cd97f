<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTSCOnSurfacePercentage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents optDoNotOverride As System.Windows.Forms.RadioButton
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents optTSCOnSurfacePercentage As System.Windows.Forms.RadioButton
    Friend WithEvents btnEditTSCType As System.Windows.Forms.Button
    Friend WithEvents nudTSCOnSurfaceSurfaceArea As PriraRia.ctlNumericUpDown
    Friend WithEvents nudTSCOnSurfacePercentage As PriraRia.ctlNumericUpDown
    Friend WithEvents optTSCOnSurfaceSurfaceArea As System.Windows.Forms.RadioButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.optDoNotOverride = New System.Windows.Forms.RadioButton
        Me.optTSCOnSurfaceSurfaceArea = New System.Windows.Forms.RadioButton
        Me.optTSCOnSurfacePercentage = New System.Windows.Forms.RadioButton
        Me.nudTSCOnSurfaceSurfaceArea = New PriraRia.ctlNumericUpDown
        Me.btnEditTSCType = New System.Windows.Forms.Button
        Me.lblNote = New System.Windows.Forms.Label
        Me.nudTSCOnSurfacePercentage = New PriraRia.ctlNumericUpDown
        Me.btnOK = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btnCancel = New System.Windows.Forms.Button
        CType(Me.nudTSCOnSurfaceSurfaceArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTSCOnSurfacePercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'optDoNotOverride
        '
        Me.optDoNotOverride.Location = New System.Drawing.Point(104, 16)
        Me.optDoNotOverride.Name = "optDoNotOverride"
        Me.optDoNotOverride.Size = New System.Drawing.Size(248, 24)
        Me.optDoNotOverride.TabIndex = 11
        Me.optDoNotOverride.Text = "Do Not Override Solar Collector"
        '
        'optTSCOnSurfaceSurfaceArea
        '
        Me.optTSCOnSurfaceSurfaceArea.Location = New System.Drawing.Point(104, 80)
        Me.optTSCOnSurfaceSurfaceArea.Name = "optTSCOnSurfaceSurfaceArea"
        Me.optTSCOnSurfaceSurfaceArea.Size = New System.Drawing.Size(208, 24)
        Me.optTSCOnSurfaceSurfaceArea.TabIndex = 14
        Me.optTSCOnSurfaceSurfaceArea.Text = "Solar Collector Area (m²)"
        '
        'optTSCOnSurfacePercentage
        '
        Me.optTSCOnSurfacePercentage.Location = New System.Drawing.Point(104, 48)
        Me.optTSCOnSurfacePercentage.Name = "optTSCOnSurfacePercentage"
        Me.optTSCOnSurfacePercentage.Size = New System.Drawing.Size(224, 24)
        Me.optTSCOnSurfacePercentage.TabIndex = 12
        Me.optTSCOnSurfacePercentage.Text = "Solar Collector Percentage"
        '
        'nudTSCOnSurfaceSurfaceArea
        '
        Me.nudTSCOnSurfaceSurfaceArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudTSCOnSurfaceSurfaceArea.DecimalPlaces = 4
        Me.nudTSCOnSurfaceSurfaceArea.IncludeValueName = True
        Me.nudTSCOnSurfaceSurfaceArea.Location = New System.Drawing.Point(344, 80)
        Me.nudTSCOnSurfaceSurfaceArea.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudTSCOnSurfaceSurfaceArea.Name = "nudTSCOnSurfaceSurfaceArea"
        Me.nudTSCOnSurfaceSurfaceArea.Size = New System.Drawing.Size(88, 20)
        Me.nudTSCOnSurfaceSurfaceArea.TabIndex = 15
        Me.nudTSCOnSurfaceSurfaceArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudTSCOnSurfaceSurfaceArea.UseBlankForOptional = False
        Me.nudTSCOnSurfaceSurfaceArea.ValidationIconPadding = 6
        Me.nudTSCOnSurfaceSurfaceArea.ValidationIcons = True
        Me.nudTSCOnSurfaceSurfaceArea.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudTSCOnSurfaceSurfaceArea.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudTSCOnSurfaceSurfaceArea.ValueNameLabel = Nothing
        Me.nudTSCOnSurfaceSurfaceArea.ValueNameRadioButton = Nothing
        Me.nudTSCOnSurfaceSurfaceArea.ValueNameString = "Solar Collector Area"
        '
        'btnEditTSCType
        '
        Me.btnEditTSCType.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditTSCType.Location = New System.Drawing.Point(88, 216)
        Me.btnEditTSCType.Name = "btnEditTSCType"
        Me.btnEditTSCType.Size = New System.Drawing.Size(280, 24)
        Me.btnEditTSCType.TabIndex = 17
        Me.btnEditTSCType.Text = "&Edit Solar Collector Type"
        Me.btnEditTSCType.UseVisualStyleBackColor = False
        '
        'lblNote
        '
        Me.lblNote.Location = New System.Drawing.Point(24, 144)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(424, 40)
        Me.lblNote.TabIndex = 16
        Me.lblNote.Text = "Note - If either the percentage, or the surface area are used, this value will be" & _
            " used instead of the solar collector that you may have designed on the main wall" & _
            " screen."
        '
        'nudTSCOnSurfacePercentage
        '
        Me.nudTSCOnSurfacePercentage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudTSCOnSurfacePercentage.DecimalPlaces = 4
        Me.nudTSCOnSurfacePercentage.IncludeValueName = True
        Me.nudTSCOnSurfacePercentage.Location = New System.Drawing.Point(344, 48)
        Me.nudTSCOnSurfacePercentage.Name = "nudTSCOnSurfacePercentage"
        Me.nudTSCOnSurfacePercentage.Size = New System.Drawing.Size(88, 20)
        Me.nudTSCOnSurfacePercentage.TabIndex = 13
        Me.nudTSCOnSurfacePercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudTSCOnSurfacePercentage.UseBlankForOptional = False
        Me.nudTSCOnSurfacePercentage.ValidationIconPadding = 6
        Me.nudTSCOnSurfacePercentage.ValidationIcons = True
        Me.nudTSCOnSurfacePercentage.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudTSCOnSurfacePercentage.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudTSCOnSurfacePercentage.ValueNameLabel = Nothing
        Me.nudTSCOnSurfacePercentage.ValueNameRadioButton = Nothing
        Me.nudTSCOnSurfacePercentage.ValueNameString = "Solar Collector Percentage"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(96, 272)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 19
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(272, 272)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmTSCOnSurfacePercentage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(496, 318)
        Me.ControlBox = False
        Me.Controls.Add(Me.optTSCOnSurfaceSurfaceArea)
        Me.Controls.Add(Me.optTSCOnSurfacePercentage)
        Me.Controls.Add(Me.nudTSCOnSurfaceSurfaceArea)
        Me.Controls.Add(Me.btnEditTSCType)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.nudTSCOnSurfacePercentage)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.optDoNotOverride)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTSCOnSurfacePercentage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Solar Collector Override"
        CType(Me.nudTSCOnSurfaceSurfaceArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTSCOnSurfacePercentage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
