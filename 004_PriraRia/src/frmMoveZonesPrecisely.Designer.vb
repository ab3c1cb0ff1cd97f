Partial Class frmMoveZonesPrecisely
   Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
   Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      MyBase.Dispose(disposing)
   End Sub

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   Friend WithEvents btnOK As System.Windows.Forms.Button
   Friend WithEvents btnCancel As System.Windows.Forms.Button
   Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
   Friend WithEvents nudYCoordinateShift As PriraRia.ctlNumericUpDown
   Friend WithEvents lblYCoordinateShift As System.Windows.Forms.Label
   Friend WithEvents nudXCoordinateShift As PriraRia.ctlNumericUpDown
   Friend WithEvents lblXCoordinateShift As System.Windows.Forms.Label
   Friend WithEvents nudZCoordinateShift As PriraRia.ctlNumericUpDown
   Friend WithEvents lblZCoordinateShift As System.Windows.Forms.Label

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMoveZonesPrecisely))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.nudYCoordinateShift = New PriraRia.ctlNumericUpDown()
        Me.lblYCoordinateShift = New System.Windows.Forms.Label()
        Me.nudXCoordinateShift = New PriraRia.ctlNumericUpDown()
        Me.lblXCoordinateShift = New System.Windows.Forms.Label()
        Me.nudZCoordinateShift = New PriraRia.ctlNumericUpDown()
        Me.lblZCoordinateShift = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.nudYCoordinateShift, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudXCoordinateShift, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudZCoordinateShift, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(77, 152)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(189, 152)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'nudYCoordinateShift
        '
        Me.nudYCoordinateShift.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudYCoordinateShift.DecimalPlaces = 6
        Me.nudYCoordinateShift.IncludeValueName = True
        Me.nudYCoordinateShift.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudYCoordinateShift.Location = New System.Drawing.Point(197, 64)
        Me.nudYCoordinateShift.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudYCoordinateShift.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me.nudYCoordinateShift.Name = "nudYCoordinateShift"
        Me.nudYCoordinateShift.Size = New System.Drawing.Size(104, 20)
        Me.nudYCoordinateShift.TabIndex = 1
        Me.nudYCoordinateShift.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudYCoordinateShift.UseBlankForOptional = False
        Me.nudYCoordinateShift.ValidationIconPadding = 6
        Me.nudYCoordinateShift.ValidationIcons = True
        Me.nudYCoordinateShift.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudYCoordinateShift.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudYCoordinateShift.ValueNameLabel = Me.lblYCoordinateShift
        Me.nudYCoordinateShift.ValueNameRadioButton = Nothing
        Me.nudYCoordinateShift.ValueNameString = ""
        '
        'lblYCoordinateShift
        '
        Me.lblYCoordinateShift.Location = New System.Drawing.Point(45, 64)
        Me.lblYCoordinateShift.Name = "lblYCoordinateShift"
        Me.lblYCoordinateShift.Size = New System.Drawing.Size(120, 16)
        Me.lblYCoordinateShift.TabIndex = 63
        Me.lblYCoordinateShift.Text = "Y Coordinate Shift (m)"
        '
        'nudXCoordinateShift
        '
        Me.nudXCoordinateShift.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudXCoordinateShift.DecimalPlaces = 6
        Me.nudXCoordinateShift.IncludeValueName = True
        Me.nudXCoordinateShift.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudXCoordinateShift.Location = New System.Drawing.Point(197, 32)
        Me.nudXCoordinateShift.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudXCoordinateShift.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me.nudXCoordinateShift.Name = "nudXCoordinateShift"
        Me.nudXCoordinateShift.Size = New System.Drawing.Size(104, 20)
        Me.nudXCoordinateShift.TabIndex = 0
        Me.nudXCoordinateShift.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudXCoordinateShift.UseBlankForOptional = False
        Me.nudXCoordinateShift.ValidationIconPadding = 6
        Me.nudXCoordinateShift.ValidationIcons = True
        Me.nudXCoordinateShift.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudXCoordinateShift.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudXCoordinateShift.ValueNameLabel = Me.lblXCoordinateShift
        Me.nudXCoordinateShift.ValueNameRadioButton = Nothing
        Me.nudXCoordinateShift.ValueNameString = ""
        '
        'lblXCoordinateShift
        '
        Me.lblXCoordinateShift.Location = New System.Drawing.Point(45, 32)
        Me.lblXCoordinateShift.Name = "lblXCoordinateShift"
        Me.lblXCoordinateShift.Size = New System.Drawing.Size(120, 16)
        Me.lblXCoordinateShift.TabIndex = 61
        Me.lblXCoordinateShift.Text = "X Coordinate Shift (m)"
        '
        'nudZCoordinateShift
        '
        Me.nudZCoordinateShift.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudZCoordinateShift.DecimalPlaces = 6
        Me.nudZCoordinateShift.IncludeValueName = True
        Me.nudZCoordinateShift.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudZCoordinateShift.Location = New System.Drawing.Point(197, 96)
        Me.nudZCoordinateShift.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudZCoordinateShift.Minimum = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me.nudZCoordinateShift.Name = "nudZCoordinateShift"
        Me.nudZCoordinateShift.Size = New System.Drawing.Size(104, 20)
        Me.nudZCoordinateShift.TabIndex = 2
        Me.nudZCoordinateShift.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudZCoordinateShift.UseBlankForOptional = False
        Me.nudZCoordinateShift.ValidationIconPadding = 6
        Me.nudZCoordinateShift.ValidationIcons = True
        Me.nudZCoordinateShift.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudZCoordinateShift.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudZCoordinateShift.ValueNameLabel = Me.lblZCoordinateShift
        Me.nudZCoordinateShift.ValueNameRadioButton = Nothing
        Me.nudZCoordinateShift.ValueNameString = ""
        '
        'lblZCoordinateShift
        '
        Me.lblZCoordinateShift.Location = New System.Drawing.Point(45, 96)
        Me.lblZCoordinateShift.Name = "lblZCoordinateShift"
        Me.lblZCoordinateShift.Size = New System.Drawing.Size(120, 16)
        Me.lblZCoordinateShift.TabIndex = 63
        Me.lblZCoordinateShift.Text = "Z Coordinate Shift (m)"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'frmMoveZonesPrecisely
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(346, 208)
        Me.ControlBox = False
        Me.Controls.Add(Me.nudYCoordinateShift)
        Me.Controls.Add(Me.lblYCoordinateShift)
        Me.Controls.Add(Me.nudXCoordinateShift)
        Me.Controls.Add(Me.lblXCoordinateShift)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.nudZCoordinateShift)
        Me.Controls.Add(Me.lblZCoordinateShift)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "Move_zone_precisely.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMoveZonesPrecisely"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Move Zone(s) Precisely"
        CType(Me.nudYCoordinateShift, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudXCoordinateShift, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudZCoordinateShift, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
