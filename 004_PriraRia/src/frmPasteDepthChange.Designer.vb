Partial Class frmPasteDepthChange
  Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents nudDepth As ctlNumericUpDown
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents lblDepthChange As System.Windows.Forms.Label
  Friend WithEvents lblDepthChangeExplanation As System.Windows.Forms.Label
  Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPasteDepthChange))
    Me.cmdOK = New System.Windows.Forms.Button
    Me.lblDepthChange = New System.Windows.Forms.Label
    Me.nudDepth = New PriraRia.ctlNumericUpDown
    Me.Label2 = New System.Windows.Forms.Label
    Me.lblDepthChangeExplanation = New System.Windows.Forms.Label
    Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
    CType(Me.nudDepth, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'cmdOK
    '
    Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.cmdOK.Location = New System.Drawing.Point(162, 136)
    Me.cmdOK.Name = "cmdOK"
    Me.cmdOK.Size = New System.Drawing.Size(80, 24)
    Me.cmdOK.TabIndex = 1
    Me.cmdOK.Text = "&OK"
    '
    'lblDepthChange
    '
    Me.lblDepthChange.Location = New System.Drawing.Point(85, 90)
    Me.lblDepthChange.Name = "lblDepthChange"
    Me.lblDepthChange.Size = New System.Drawing.Size(80, 16)
    Me.lblDepthChange.TabIndex = 2
    Me.lblDepthChange.Text = "Depth Change"
    '
    'nudDepth
    '
    Me.nudDepth.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.nudDepth.DecimalPlaces = 4
    Me.nudDepth.IncludeValueName = True
    Me.nudDepth.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
    Me.nudDepth.Location = New System.Drawing.Point(165, 88)
    Me.nudDepth.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
    Me.nudDepth.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
    Me.nudDepth.Name = "nudDepth"
    Me.nudDepth.Size = New System.Drawing.Size(96, 20)
    Me.nudDepth.TabIndex = 0
    Me.nudDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.nudDepth.ValidationIconPadding = 40
    Me.nudDepth.ValidationIcons = True
    Me.nudDepth.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
    Me.nudDepth.ValueNameLabel = Me.lblDepthChange
    Me.nudDepth.ValueNameString = ""
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(261, 90)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(40, 16)
    Me.Label2.TabIndex = 3
    Me.Label2.Text = "Metres"
    '
    'lblDepthChangeExplanation
    '
    Me.lblDepthChangeExplanation.Location = New System.Drawing.Point(32, 16)
    Me.lblDepthChangeExplanation.Name = "lblDepthChangeExplanation"
    Me.lblDepthChangeExplanation.Size = New System.Drawing.Size(328, 64)
    Me.lblDepthChangeExplanation.TabIndex = 4
    Me.lblDepthChangeExplanation.Text = "This screen allows you to change the ""depth"" of the zone(s) you are pasting. If y" & _
        "ou wish, e.g. If your current view was ""Plan"" and you wished to move them up by" & _
        " 3 metres then enter 3. If you wish to leave them unchanged then just leave the " & _
        "value as 0."
    '
    'HelpProvider1
    '
    Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
    '
    'frmPasteDepthChange
    '
    Me.AcceptButton = Me.cmdOK
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(386, 176)
    Me.ControlBox = False
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.nudDepth)
    Me.Controls.Add(Me.lblDepthChange)
    Me.Controls.Add(Me.cmdOK)
    Me.Controls.Add(Me.lblDepthChangeExplanation)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmPasteDepthChange"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Paste Depth Change"
    CType(Me.nudDepth, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
