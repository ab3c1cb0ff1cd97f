<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpeningSettings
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

    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents nudHeight As Global.PriraRia.ctlNumericUpDown
    Friend WithEvents nudWidth As Global.PriraRia.ctlNumericUpDown
    Friend WithEvents lblHeightMetres As System.Windows.Forms.Label
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents lblWidthMetres As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpeningSettings))
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblHeightMetres = New System.Windows.Forms.Label()
        Me.nudHeight = New Global.PriraRia.ctlNumericUpDown()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.lblWidthMetres = New System.Windows.Forms.Label()
        Me.nudWidth = New Global.PriraRia.ctlNumericUpDown()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Location = New System.Drawing.Point(53, 112)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 24)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'lblHeightMetres
        '
        Me.lblHeightMetres.Location = New System.Drawing.Point(225, 58)
        Me.lblHeightMetres.Name = "lblHeightMetres"
        Me.lblHeightMetres.Size = New System.Drawing.Size(40, 16)
        Me.lblHeightMetres.TabIndex = 30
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
        Me.nudHeight.TabIndex = 4
        Me.nudHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeight.UseBlankForOptional = False
        Me.nudHeight.ValidationIconPadding = 50
        Me.nudHeight.ValidationIcons = True
        Me.nudHeight.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHeight.ValueNameFrom = Global.PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudHeight.ValueNameLabel = Me.lblHeight
        Me.nudHeight.ValueNameRadioButton = Nothing
        Me.nudHeight.ValueNameString = ""
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(33, 58)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(38, 13)
        Me.lblHeight.TabIndex = 26
        Me.lblHeight.Text = "Height"
        '
        'lblWidthMetres
        '
        Me.lblWidthMetres.Location = New System.Drawing.Point(225, 26)
        Me.lblWidthMetres.Name = "lblWidthMetres"
        Me.lblWidthMetres.Size = New System.Drawing.Size(40, 16)
        Me.lblWidthMetres.TabIndex = 33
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
        Me.nudWidth.TabIndex = 3
        Me.nudWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudWidth.UseBlankForOptional = False
        Me.nudWidth.ValidationIconPadding = 50
        Me.nudWidth.ValidationIcons = True
        Me.nudWidth.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudWidth.ValueNameFrom = Global.PriraRia.ctlNumericUpDown.eValueNameFrom.Label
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
        Me.lblWidth.TabIndex = 31
        Me.lblWidth.Text = "Width"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(165, 112)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 34
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmOpeningSettings
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(298, 152)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblWidthMetres)
        Me.Controls.Add(Me.nudWidth)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.lblHeight)
        Me.Controls.Add(Me.lblHeightMetres)
        Me.Controls.Add(Me.nudHeight)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "zones.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOpeningSettings"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Opening Settings"
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
