<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmGlazingPercentage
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
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGlazingPercentage))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.nudGlazingPercentage = New PriraRia.ctlNumericUpDown()
        Me.optGlazingPercentage = New System.Windows.Forms.RadioButton()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.btnEditGlassType = New System.Windows.Forms.Button()
        Me.btnEditWindowSettings = New System.Windows.Forms.Button()
        Me.nudGlazingSurfaceArea = New PriraRia.ctlNumericUpDown()
        Me.optGlazingSurfaceArea = New System.Windows.Forms.RadioButton()
        Me.optDoNotOverride = New System.Windows.Forms.RadioButton()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.pnlGlazingAspectRatioParts = New System.Windows.Forms.Panel()
        Me.ctlWindowAspectRatioGlazingPercentage = New PriraRia.ctlWindowAspectRatioGlazingPercentage()
        CType(Me.nudGlazingPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGlazingSurfaceArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(112, 288)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(288, 288)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'nudGlazingPercentage
        '
        Me.nudGlazingPercentage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudGlazingPercentage.DecimalPlaces = 4
        Me.nudGlazingPercentage.IncludeValueName = True
        Me.nudGlazingPercentage.Location = New System.Drawing.Point(248, 48)
        Me.nudGlazingPercentage.Name = "nudGlazingPercentage"
        Me.nudGlazingPercentage.Size = New System.Drawing.Size(88, 20)
        Me.nudGlazingPercentage.TabIndex = 2
        Me.nudGlazingPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGlazingPercentage.UseBlankForOptional = False
        Me.nudGlazingPercentage.ValidationIconPadding = 6
        Me.nudGlazingPercentage.ValidationIcons = True
        Me.nudGlazingPercentage.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudGlazingPercentage.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.RadioButton
        Me.nudGlazingPercentage.ValueNameLabel = Nothing
        Me.nudGlazingPercentage.ValueNameRadioButton = Me.optGlazingPercentage
        Me.nudGlazingPercentage.ValueNameString = ""
        '
        'optGlazingPercentage
        '
        Me.optGlazingPercentage.Location = New System.Drawing.Point(40, 48)
        Me.optGlazingPercentage.Name = "optGlazingPercentage"
        Me.optGlazingPercentage.Size = New System.Drawing.Size(136, 20)
        Me.optGlazingPercentage.TabIndex = 1
        Me.optGlazingPercentage.Text = "Glazing Percentage"
        '
        'lblNote
        '
        Me.lblNote.Location = New System.Drawing.Point(37, 216)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(424, 32)
        Me.lblNote.TabIndex = 6
        Me.lblNote.Text = "Note - If either the percentage, or the surface area are used, this value will be" & _
            " used instead of any windows that you may have designed on the main wall screen."
        '
        'btnEditGlassType
        '
        Me.btnEditGlassType.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditGlassType.Location = New System.Drawing.Point(104, 256)
        Me.btnEditGlassType.Name = "btnEditGlassType"
        Me.btnEditGlassType.Size = New System.Drawing.Size(128, 24)
        Me.btnEditGlassType.TabIndex = 7
        Me.btnEditGlassType.Text = "&Edit Glass Type"
        Me.btnEditGlassType.UseVisualStyleBackColor = False
        '
        'btnEditWindowSettings
        '
        Me.btnEditWindowSettings.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditWindowSettings.Location = New System.Drawing.Point(272, 256)
        Me.btnEditWindowSettings.Name = "btnEditWindowSettings"
        Me.btnEditWindowSettings.Size = New System.Drawing.Size(128, 24)
        Me.btnEditWindowSettings.TabIndex = 8
        Me.btnEditWindowSettings.Text = "Edit &Window Settings"
        Me.btnEditWindowSettings.UseVisualStyleBackColor = False
        '
        'nudGlazingSurfaceArea
        '
        Me.nudGlazingSurfaceArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudGlazingSurfaceArea.DecimalPlaces = 4
        Me.nudGlazingSurfaceArea.IncludeValueName = True
        Me.nudGlazingSurfaceArea.Location = New System.Drawing.Point(248, 80)
        Me.nudGlazingSurfaceArea.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudGlazingSurfaceArea.Name = "nudGlazingSurfaceArea"
        Me.nudGlazingSurfaceArea.Size = New System.Drawing.Size(88, 20)
        Me.nudGlazingSurfaceArea.TabIndex = 4
        Me.nudGlazingSurfaceArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGlazingSurfaceArea.UseBlankForOptional = False
        Me.nudGlazingSurfaceArea.ValidationIconPadding = 6
        Me.nudGlazingSurfaceArea.ValidationIcons = True
        Me.nudGlazingSurfaceArea.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudGlazingSurfaceArea.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.RadioButton
        Me.nudGlazingSurfaceArea.ValueNameLabel = Nothing
        Me.nudGlazingSurfaceArea.ValueNameRadioButton = Me.optGlazingSurfaceArea
        Me.nudGlazingSurfaceArea.ValueNameString = ""
        '
        'optGlazingSurfaceArea
        '
        Me.optGlazingSurfaceArea.Location = New System.Drawing.Point(40, 80)
        Me.optGlazingSurfaceArea.Name = "optGlazingSurfaceArea"
        Me.optGlazingSurfaceArea.Size = New System.Drawing.Size(160, 20)
        Me.optGlazingSurfaceArea.TabIndex = 3
        Me.optGlazingSurfaceArea.Text = "Glazing Surface Area (m²)"
        '
        'optDoNotOverride
        '
        Me.optDoNotOverride.Location = New System.Drawing.Point(40, 16)
        Me.optDoNotOverride.Name = "optDoNotOverride"
        Me.optDoNotOverride.Size = New System.Drawing.Size(152, 20)
        Me.optDoNotOverride.TabIndex = 0
        Me.optDoNotOverride.Text = "Do Not Override Glazing"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'pnlGlazingAspectRatioParts
        '
        Me.pnlGlazingAspectRatioParts.Location = New System.Drawing.Point(40, 136)
        Me.pnlGlazingAspectRatioParts.Name = "pnlGlazingAspectRatioParts"
        Me.pnlGlazingAspectRatioParts.Size = New System.Drawing.Size(424, 64)
        Me.pnlGlazingAspectRatioParts.TabIndex = 13
        '
        'ctlWindowAspectRatioGlazingPercentage
        '
        Me.ctlWindowAspectRatioGlazingPercentage.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ctlWindowAspectRatioGlazingPercentage.Location = New System.Drawing.Point(40, 112)
        Me.ctlWindowAspectRatioGlazingPercentage.Name = "ctlWindowAspectRatioGlazingPercentage"
        Me.ctlWindowAspectRatioGlazingPercentage.Size = New System.Drawing.Size(328, 20)
        Me.ctlWindowAspectRatioGlazingPercentage.TabIndex = 14
        '
        'frmGlazingPercentage
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(498, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.ctlWindowAspectRatioGlazingPercentage)
        Me.Controls.Add(Me.pnlGlazingAspectRatioParts)
        Me.Controls.Add(Me.optDoNotOverride)
        Me.Controls.Add(Me.optGlazingSurfaceArea)
        Me.Controls.Add(Me.optGlazingPercentage)
        Me.Controls.Add(Me.nudGlazingSurfaceArea)
        Me.Controls.Add(Me.btnEditWindowSettings)
        Me.Controls.Add(Me.btnEditGlassType)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.nudGlazingPercentage)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "Surfaces_edit_glaz_override.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGlazingPercentage"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Glazing Override"
        CType(Me.nudGlazingPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGlazingSurfaceArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents nudGlazingPercentage As PriraRia.ctlNumericUpDown
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents btnEditGlassType As System.Windows.Forms.Button
    Friend WithEvents btnEditWindowSettings As System.Windows.Forms.Button
    Friend WithEvents nudGlazingSurfaceArea As PriraRia.ctlNumericUpDown
    Friend WithEvents optGlazingPercentage As System.Windows.Forms.RadioButton
    Friend WithEvents optGlazingSurfaceArea As System.Windows.Forms.RadioButton
    Friend WithEvents optDoNotOverride As System.Windows.Forms.RadioButton
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents pnlGlazingAspectRatioParts As System.Windows.Forms.Panel
    Friend WithEvents ctlWindowAspectRatioGlazingPercentage As PriraRia.ctlWindowAspectRatioGlazingPercentage
End Class
