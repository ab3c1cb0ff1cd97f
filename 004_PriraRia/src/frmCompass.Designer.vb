<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompass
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

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlCompass As PriraRia.CustomPanel
    Friend WithEvents nudNorthDirectionInDegrees As PriraRia.ctlNumericUpDown
    Friend WithEvents lblNorthDirectionInDegrees As System.Windows.Forms.Label
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompass))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.pnlCompass = New PriraRia.CustomPanel
        Me.lblNorthDirectionInDegrees = New System.Windows.Forms.Label
        Me.nudNorthDirectionInDegrees = New PriraRia.ctlNumericUpDown
        Me.btnSet = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.nudNorthDirectionInDegrees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(104, 424)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(280, 424)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlCompass
        '
        Me.pnlCompass.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCompass.BackColor = System.Drawing.Color.White
        Me.pnlCompass.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlCompass.Location = New System.Drawing.Point(87, 32)
        Me.pnlCompass.Name = "pnlCompass"
        Me.pnlCompass.Size = New System.Drawing.Size(316, 300)
        Me.pnlCompass.TabIndex = 26
        '
        'lblNorthDirectionInDegrees
        '
        Me.lblNorthDirectionInDegrees.AutoSize = True
        Me.lblNorthDirectionInDegrees.Location = New System.Drawing.Point(113, 370)
        Me.lblNorthDirectionInDegrees.Name = "lblNorthDirectionInDegrees"
        Me.lblNorthDirectionInDegrees.Size = New System.Drawing.Size(132, 13)
        Me.lblNorthDirectionInDegrees.TabIndex = 0
        Me.lblNorthDirectionInDegrees.Text = "North Direction in Degrees"
        '
        'nudNorthDirectionInDegrees
        '
        Me.nudNorthDirectionInDegrees.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudNorthDirectionInDegrees.IncludeValueName = True
        Me.nudNorthDirectionInDegrees.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudNorthDirectionInDegrees.Location = New System.Drawing.Point(256, 368)
        Me.nudNorthDirectionInDegrees.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.nudNorthDirectionInDegrees.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.nudNorthDirectionInDegrees.Name = "nudNorthDirectionInDegrees"
        Me.nudNorthDirectionInDegrees.Size = New System.Drawing.Size(72, 20)
        Me.nudNorthDirectionInDegrees.TabIndex = 1
        Me.nudNorthDirectionInDegrees.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudNorthDirectionInDegrees.UseBlankForOptional = False
        Me.nudNorthDirectionInDegrees.ValidationIconPadding = 6
        Me.nudNorthDirectionInDegrees.ValidationIcons = True
        Me.nudNorthDirectionInDegrees.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudNorthDirectionInDegrees.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudNorthDirectionInDegrees.ValueNameLabel = Me.lblNorthDirectionInDegrees
        Me.nudNorthDirectionInDegrees.ValueNameRadioButton = Nothing
        Me.nudNorthDirectionInDegrees.ValueNameString = ""
        '
        'btnSet
        '
        Me.btnSet.BackColor = System.Drawing.SystemColors.Control
        Me.btnSet.Location = New System.Drawing.Point(360, 366)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(40, 24)
        Me.btnSet.TabIndex = 2
        Me.btnSet.Text = "&Set"
        Me.btnSet.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'frmCompass
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(490, 480)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.nudNorthDirectionInDegrees)
        Me.Controls.Add(Me.lblNorthDirectionInDegrees)
        Me.Controls.Add(Me.pnlCompass)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "compass.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCompass"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compass - Define which direction North is in"
        CType(Me.nudNorthDirectionInDegrees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
