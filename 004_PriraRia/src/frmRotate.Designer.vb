<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRotate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblRotate As System.Windows.Forms.Label
    Friend WithEvents nudRotate As PriraRia.ctlNumericUpDown
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRotate))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblRotate = New System.Windows.Forms.Label()
        Me.nudRotate = New PriraRia.ctlNumericUpDown()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.nudRotate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(104, 88)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(280, 88)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblRotate
        '
        Me.lblRotate.Location = New System.Drawing.Point(128, 32)
        Me.lblRotate.Name = "lblRotate"
        Me.lblRotate.Size = New System.Drawing.Size(144, 16)
        Me.lblRotate.TabIndex = 28
        Me.lblRotate.Text = "Rotate Clockwise (degrees)"
        '
        'nudRotate
        '
        Me.nudRotate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudRotate.IncludeValueName = True
        Me.nudRotate.Increment = New Decimal(New Integer() {45, 0, 0, 0})
        Me.nudRotate.Location = New System.Drawing.Point(280, 32)
        Me.nudRotate.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.nudRotate.Minimum = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.nudRotate.Name = "nudRotate"
        Me.nudRotate.Size = New System.Drawing.Size(72, 20)
        Me.nudRotate.TabIndex = 0
        Me.nudRotate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudRotate.UseBlankForOptional = False
        Me.nudRotate.ValidationIconPadding = 6
        Me.nudRotate.ValidationIcons = True
        Me.nudRotate.Value = New Decimal(New Integer() {90, 0, 0, 0})
        Me.nudRotate.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudRotate.ValueNameLabel = Me.lblRotate
        Me.nudRotate.ValueNameRadioButton = Nothing
        Me.nudRotate.ValueNameString = ""
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'frmRotate
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(490, 136)
        Me.ControlBox = False
        Me.Controls.Add(Me.nudRotate)
        Me.Controls.Add(Me.lblRotate)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "zones_rotate_zone.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRotate"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rotate Clockwise"
        CType(Me.nudRotate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
