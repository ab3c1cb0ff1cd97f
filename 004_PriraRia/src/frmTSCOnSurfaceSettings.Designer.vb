<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTSCOnSurfaceSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblWidthMetres As System.Windows.Forms.Label
    Friend WithEvents nudWidth As PriraRia.ctlNumericUpDown
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents lblHeightMetres As System.Windows.Forms.Label
    Friend WithEvents nudHeight As PriraRia.ctlNumericUpDown
    Friend WithEvents cmdOK As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblWidthMetres = New System.Windows.Forms.Label()
        Me.nudWidth = New PriraRia.ctlNumericUpDown()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.lblHeightMetres = New System.Windows.Forms.Label()
        Me.nudHeight = New PriraRia.ctlNumericUpDown()
        Me.cmdOK = New System.Windows.Forms.Button()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblWidthMetres
        '
        Me.lblWidthMetres.Location = New System.Drawing.Point(225, 26)
        Me.lblWidthMetres.Name = "lblWidthMetres"
        Me.lblWidthMetres.Size = New System.Drawing.Size(40, 16)
        Me.lblWidthMetres.TabIndex = 41
        Me.lblWidthMetres.Text = "Metres"
        '
        'nudWidth
        '
        Me.nudWidth.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudWidth.DecimalPlaces = 4
        Me.nudWidth.IncludeValueName = True
        Me.nudWidth.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudWidth.Location = New System.Drawing.Point(145, 24)
        Me.nudWidth.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.Size = New System.Drawing.Size(72, 20)
        Me.nudWidth.TabIndex = 35
        Me.nudWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudWidth.UseBlankForOptional = False
        Me.nudWidth.ValidationIconPadding = 50
        Me.nudWidth.ValidationIcons = True
        Me.nudWidth.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudWidth.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudWidth.ValueNameLabel = Me.lblWidth
        Me.nudWidth.ValueNameRadioButton = Nothing
        Me.nudWidth.ValueNameString = ""
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(33, 26)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(35, 13)
        Me.lblWidth.TabIndex = 40
        Me.lblWidth.Text = "Width"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(165, 112)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 42
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(33, 58)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(38, 13)
        Me.lblHeight.TabIndex = 38
        Me.lblHeight.Text = "Height"
        '
        'lblHeightMetres
        '
        Me.lblHeightMetres.Location = New System.Drawing.Point(225, 58)
        Me.lblHeightMetres.Name = "lblHeightMetres"
        Me.lblHeightMetres.Size = New System.Drawing.Size(40, 16)
        Me.lblHeightMetres.TabIndex = 39
        Me.lblHeightMetres.Text = "Metres"
        '
        'nudHeight
        '
        Me.nudHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudHeight.DecimalPlaces = 4
        Me.nudHeight.IncludeValueName = True
        Me.nudHeight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudHeight.Location = New System.Drawing.Point(145, 56)
        Me.nudHeight.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudHeight.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(72, 20)
        Me.nudHeight.TabIndex = 36
        Me.nudHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeight.UseBlankForOptional = False
        Me.nudHeight.ValidationIconPadding = 50
        Me.nudHeight.ValidationIcons = True
        Me.nudHeight.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHeight.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudHeight.ValueNameLabel = Me.lblHeight
        Me.nudHeight.ValueNameRadioButton = Nothing
        Me.nudHeight.ValueNameString = ""
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdOK.Location = New System.Drawing.Point(53, 112)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 24)
        Me.cmdOK.TabIndex = 37
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'frmTSCOnSurfaceSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(296, 150)
        Me.ControlBox = False
        Me.Controls.Add(Me.nudWidth)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblHeight)
        Me.Controls.Add(Me.lblHeightMetres)
        Me.Controls.Add(Me.nudHeight)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblWidthMetres)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTSCOnSurfaceSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Solar Collector Settings"
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
