<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditManualSurfaceAdjacency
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditManualSurfaceAdjacency))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.nudStrongVentilationPercentage = New ctlNumericUpDown
        Me.lblStrongVentilationAdjacency = New System.Windows.Forms.Label
        Me.nudGroundPercentage = New ctlNumericUpDown
        Me.lblGroundAdjacency = New System.Windows.Forms.Label
        Me.nudConditionedPercentage = New ctlNumericUpDown
        Me.lblConditionedAdjacency = New System.Windows.Forms.Label
        Me.nudUnheatedPercentage = New ctlNumericUpDown
        Me.lblUnheatedPercentage = New System.Windows.Forms.Label
        Me.lblNote = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.nudStrongVentilationPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGroundPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudConditionedPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUnheatedPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.btnOK.Location = New System.Drawing.Point(184, 240)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.btnCancel.Location = New System.Drawing.Point(328, 240)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'nudStrongVentilationPercentage
        '
        Me.nudStrongVentilationPercentage.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudStrongVentilationPercentage.DecimalPlaces = 4
        Me.nudStrongVentilationPercentage.IncludeValueName = True
        Me.nudStrongVentilationPercentage.Location = New System.Drawing.Point(472, 136)
        Me.nudStrongVentilationPercentage.Name = "nudStrongVentilationPercentage"
        Me.nudStrongVentilationPercentage.Size = New System.Drawing.Size(80, 20)
        Me.nudStrongVentilationPercentage.TabIndex = 1
        Me.nudStrongVentilationPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudStrongVentilationPercentage.UseBlankForOptional = False
        Me.nudStrongVentilationPercentage.ValidationIconPadding = 6
        Me.nudStrongVentilationPercentage.ValidationIcons = True
        Me.nudStrongVentilationPercentage.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudStrongVentilationPercentage.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudStrongVentilationPercentage.ValueNameLabel = Me.lblStrongVentilationAdjacency
        Me.nudStrongVentilationPercentage.ValueNameRadioButton = Nothing
        Me.nudStrongVentilationPercentage.ValueNameString = ""
        '
        'lblStrongVentilationAdjacency
        '
        Me.lblStrongVentilationAdjacency.Location = New System.Drawing.Point(56, 136)
        Me.lblStrongVentilationAdjacency.Name = "lblStrongVentilationAdjacency"
        Me.lblStrongVentilationAdjacency.Size = New System.Drawing.Size(400, 16)
        Me.lblStrongVentilationAdjacency.TabIndex = 63
        Me.lblStrongVentilationAdjacency.Text = "Percentage of External Surface Directly Adjacent to Strongly Ventilated Space"
        '
        'nudGroundPercentage
        '
        Me.nudGroundPercentage.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudGroundPercentage.DecimalPlaces = 4
        Me.nudGroundPercentage.IncludeValueName = True
        Me.nudGroundPercentage.Location = New System.Drawing.Point(472, 104)
        Me.nudGroundPercentage.Name = "nudGroundPercentage"
        Me.nudGroundPercentage.Size = New System.Drawing.Size(80, 20)
        Me.nudGroundPercentage.TabIndex = 0
        Me.nudGroundPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGroundPercentage.UseBlankForOptional = False
        Me.nudGroundPercentage.ValidationIconPadding = 6
        Me.nudGroundPercentage.ValidationIcons = True
        Me.nudGroundPercentage.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudGroundPercentage.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudGroundPercentage.ValueNameLabel = Me.lblGroundAdjacency
        Me.nudGroundPercentage.ValueNameRadioButton = Nothing
        Me.nudGroundPercentage.ValueNameString = ""
        '
        'lblGroundAdjacency
        '
        Me.lblGroundAdjacency.Location = New System.Drawing.Point(56, 104)
        Me.lblGroundAdjacency.Name = "lblGroundAdjacency"
        Me.lblGroundAdjacency.Size = New System.Drawing.Size(312, 16)
        Me.lblGroundAdjacency.TabIndex = 61
        Me.lblGroundAdjacency.Text = "Percentage of External Surface Directly Adjacent to Ground"
        '
        'nudConditionedPercentage
        '
        Me.nudConditionedPercentage.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudConditionedPercentage.DecimalPlaces = 4
        Me.nudConditionedPercentage.IncludeValueName = True
        Me.nudConditionedPercentage.Location = New System.Drawing.Point(472, 168)
        Me.nudConditionedPercentage.Name = "nudConditionedPercentage"
        Me.nudConditionedPercentage.Size = New System.Drawing.Size(80, 20)
        Me.nudConditionedPercentage.TabIndex = 2
        Me.nudConditionedPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudConditionedPercentage.UseBlankForOptional = False
        Me.nudConditionedPercentage.ValidationIconPadding = 6
        Me.nudConditionedPercentage.ValidationIcons = True
        Me.nudConditionedPercentage.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudConditionedPercentage.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudConditionedPercentage.ValueNameLabel = Me.lblConditionedAdjacency
        Me.nudConditionedPercentage.ValueNameRadioButton = Nothing
        Me.nudConditionedPercentage.ValueNameString = ""
        '
        'lblConditionedAdjacency
        '
        Me.lblConditionedAdjacency.Location = New System.Drawing.Point(56, 168)
        Me.lblConditionedAdjacency.Name = "lblConditionedAdjacency"
        Me.lblConditionedAdjacency.Size = New System.Drawing.Size(400, 16)
        Me.lblConditionedAdjacency.TabIndex = 63
        Me.lblConditionedAdjacency.Text = "Percentage of External Surface Adjacent to Conditioned Space"
        '
        'nudUnheatedPercentage
        '
        Me.nudUnheatedPercentage.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudUnheatedPercentage.DecimalPlaces = 4
        Me.nudUnheatedPercentage.IncludeValueName = True
        Me.nudUnheatedPercentage.Location = New System.Drawing.Point(472, 200)
        Me.nudUnheatedPercentage.Name = "nudUnheatedPercentage"
        Me.nudUnheatedPercentage.Size = New System.Drawing.Size(80, 20)
        Me.nudUnheatedPercentage.TabIndex = 3
        Me.nudUnheatedPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudUnheatedPercentage.UseBlankForOptional = False
        Me.nudUnheatedPercentage.ValidationIconPadding = 6
        Me.nudUnheatedPercentage.ValidationIcons = True
        Me.nudUnheatedPercentage.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudUnheatedPercentage.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.nudUnheatedPercentage.ValueNameLabel = Me.lblUnheatedPercentage
        Me.nudUnheatedPercentage.ValueNameRadioButton = Nothing
        Me.nudUnheatedPercentage.ValueNameString = ""
        '
        'lblUnheatedPercentage
        '
        Me.lblUnheatedPercentage.Location = New System.Drawing.Point(56, 200)
        Me.lblUnheatedPercentage.Name = "lblUnheatedPercentage"
        Me.lblUnheatedPercentage.Size = New System.Drawing.Size(400, 16)
        Me.lblUnheatedPercentage.TabIndex = 63
        Me.lblUnheatedPercentage.Text = "Percentage of External Surface Adjacent to Unheated Space"
        '
        'lblNote
        '
        Me.lblNote.Location = New System.Drawing.Point(56, 24)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(496, 56)
        Me.lblNote.TabIndex = 61
        Me.lblNote.Text = resources.GetString("lblNote.Text")
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'frmEditManualSurfaceAdjacency
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(610, 280)
        Me.ControlBox = False
        Me.Controls.Add(Me.nudStrongVentilationPercentage)
        Me.Controls.Add(Me.lblStrongVentilationAdjacency)
        Me.Controls.Add(Me.nudGroundPercentage)
        Me.Controls.Add(Me.lblGroundAdjacency)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.nudConditionedPercentage)
        Me.Controls.Add(Me.lblConditionedAdjacency)
        Me.Controls.Add(Me.nudUnheatedPercentage)
        Me.Controls.Add(Me.lblUnheatedPercentage)
        Me.Controls.Add(Me.lblNote)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "Surfaces_edit_adjacencies.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditManualSurfaceAdjacency"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manually Edit Surface Adjacencies"
        CType(Me.nudStrongVentilationPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGroundPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudConditionedPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUnheatedPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents nudStrongVentilationPercentage As ctlNumericUpDown
    Friend WithEvents lblStrongVentilationAdjacency As System.Windows.Forms.Label
    Friend WithEvents nudGroundPercentage As ctlNumericUpDown
    Friend WithEvents lblGroundAdjacency As System.Windows.Forms.Label
    Friend WithEvents nudConditionedPercentage As ctlNumericUpDown
    Friend WithEvents lblConditionedAdjacency As System.Windows.Forms.Label
    Friend WithEvents nudUnheatedPercentage As ctlNumericUpDown
    Friend WithEvents lblUnheatedPercentage As System.Windows.Forms.Label
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
