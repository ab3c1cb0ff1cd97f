<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlWindowAspectRatio
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblAspectRatio As System.Windows.Forms.Label
    Friend WithEvents nudAspectRatio As ctlNumericUpDown
    Friend WithEvents nudArea As ctlNumericUpDown
    Friend WithEvents lblArea As System.Windows.Forms.Label
    Friend WithEvents nudWidth As ctlNumericUpDown
    Friend WithEvents chkAspectRatioOverride As System.Windows.Forms.CheckBox
    Friend WithEvents lblNote As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents nudHeight As ctlNumericUpDown
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents grpWindow As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpWindow = New System.Windows.Forms.GroupBox
        Me.lblAspectRatio = New System.Windows.Forms.Label
        Me.nudAspectRatio = New PriraRia.ctlNumericUpDown
        Me.nudArea = New PriraRia.ctlNumericUpDown
        Me.lblArea = New System.Windows.Forms.Label
        Me.nudWidth = New PriraRia.ctlNumericUpDown
        Me.lblWidth = New System.Windows.Forms.Label
        Me.chkAspectRatioOverride = New System.Windows.Forms.CheckBox
        Me.lblNote = New System.Windows.Forms.Label
        Me.nudHeight = New PriraRia.ctlNumericUpDown
        Me.lblHeight = New System.Windows.Forms.Label
        Me.grpWindow.SuspendLayout()
        CType(Me.nudAspectRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpWindow
        '
        Me.grpWindow.Controls.Add(Me.lblAspectRatio)
        Me.grpWindow.Controls.Add(Me.nudAspectRatio)
        Me.grpWindow.Controls.Add(Me.nudArea)
        Me.grpWindow.Controls.Add(Me.lblArea)
        Me.grpWindow.Controls.Add(Me.nudWidth)
        Me.grpWindow.Controls.Add(Me.chkAspectRatioOverride)
        Me.grpWindow.Controls.Add(Me.lblNote)
        Me.grpWindow.Controls.Add(Me.nudHeight)
        Me.grpWindow.Controls.Add(Me.lblHeight)
        Me.grpWindow.Controls.Add(Me.lblWidth)
        Me.grpWindow.Location = New System.Drawing.Point(0, 0)
        Me.grpWindow.Name = "grpWindow"
        Me.grpWindow.Size = New System.Drawing.Size(680, 128)
        Me.grpWindow.TabIndex = 0
        Me.grpWindow.TabStop = False
        Me.grpWindow.Text = "Window on whole surface"
        '
        'lblAspectRatio
        '
        Me.lblAspectRatio.AutoSize = True
        Me.lblAspectRatio.Location = New System.Drawing.Point(8, 96)
        Me.lblAspectRatio.Name = "lblAspectRatio"
        Me.lblAspectRatio.Size = New System.Drawing.Size(68, 13)
        Me.lblAspectRatio.TabIndex = 6
        Me.lblAspectRatio.Text = "Aspect Ratio"
        '
        'nudAspectRatio
        '
        Me.nudAspectRatio.DecimalPlaces = 4
        Me.nudAspectRatio.IncludeValueName = True
        Me.nudAspectRatio.Location = New System.Drawing.Point(88, 96)
        Me.nudAspectRatio.Name = "nudAspectRatio"
        Me.nudAspectRatio.ReadOnly = True
        Me.nudAspectRatio.Size = New System.Drawing.Size(96, 20)
        Me.nudAspectRatio.TabIndex = 7
        Me.nudAspectRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAspectRatio.UseBlankForOptional = False
        Me.nudAspectRatio.ValidationIconPadding = 6
        Me.nudAspectRatio.ValidationIcons = True
        Me.nudAspectRatio.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAspectRatio.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudAspectRatio.ValueNameLabel = Me.lblAspectRatio
        Me.nudAspectRatio.ValueNameRadioButton = Nothing
        Me.nudAspectRatio.ValueNameString = ""
        '
        'nudArea
        '
        Me.nudArea.DecimalPlaces = 4
        Me.nudArea.IncludeValueName = True
        Me.nudArea.Location = New System.Drawing.Point(88, 72)
        Me.nudArea.Name = "nudArea"
        Me.nudArea.ReadOnly = True
        Me.nudArea.Size = New System.Drawing.Size(96, 20)
        Me.nudArea.TabIndex = 5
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
        Me.lblArea.Location = New System.Drawing.Point(8, 72)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(49, 13)
        Me.lblArea.TabIndex = 4
        Me.lblArea.Text = "Area (m²)"
        '
        'nudWidth
        '
        Me.nudWidth.DecimalPlaces = 4
        Me.nudWidth.IncludeValueName = True
        Me.nudWidth.Location = New System.Drawing.Point(88, 24)
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.ReadOnly = True
        Me.nudWidth.Size = New System.Drawing.Size(96, 20)
        Me.nudWidth.TabIndex = 1
        Me.nudWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudWidth.UseBlankForOptional = False
        Me.nudWidth.ValidationIconPadding = 6
        Me.nudWidth.ValidationIcons = True
        Me.nudWidth.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudWidth.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudWidth.ValueNameLabel = Me.lblWidth
        Me.nudWidth.ValueNameRadioButton = Nothing
        Me.nudWidth.ValueNameString = ""
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(8, 24)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(52, 13)
        Me.lblWidth.TabIndex = 0
        Me.lblWidth.Text = "Width (m)"
        '
        'chkAspectRatioOverride
        '
        Me.chkAspectRatioOverride.Location = New System.Drawing.Point(216, 96)
        Me.chkAspectRatioOverride.Name = "chkAspectRatioOverride"
        Me.chkAspectRatioOverride.Size = New System.Drawing.Size(72, 16)
        Me.chkAspectRatioOverride.TabIndex = 8
        Me.chkAspectRatioOverride.Text = "Override"
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.Location = New System.Drawing.Point(288, 96)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(336, 13)
        Me.lblNote.TabIndex = 9
        Me.lblNote.Text = "The aspect ratio is determined by the dimensions of the bounding box."
        '
        'nudHeight
        '
        Me.nudHeight.DecimalPlaces = 4
        Me.nudHeight.IncludeValueName = True
        Me.nudHeight.Location = New System.Drawing.Point(88, 48)
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.ReadOnly = True
        Me.nudHeight.Size = New System.Drawing.Size(96, 20)
        Me.nudHeight.TabIndex = 3
        Me.nudHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeight.UseBlankForOptional = False
        Me.nudHeight.ValidationIconPadding = 6
        Me.nudHeight.ValidationIcons = True
        Me.nudHeight.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHeight.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudHeight.ValueNameLabel = Me.lblHeight
        Me.nudHeight.ValueNameRadioButton = Nothing
        Me.nudHeight.ValueNameString = ""
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(8, 48)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(55, 13)
        Me.lblHeight.TabIndex = 2
        Me.lblHeight.Text = "Height (m)"
        '
        'ctlWindowAspectRatio
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.grpWindow)
        Me.Name = "ctlWindowAspectRatio"
        Me.Size = New System.Drawing.Size(680, 128)
        Me.grpWindow.ResumeLayout(False)
        Me.grpWindow.PerformLayout()
        CType(Me.nudAspectRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
