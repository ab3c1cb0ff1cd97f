Partial Class frmPayPerClickBackDoor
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
  Private components As System.ComponentModel.IContainer
  Friend WithEvents chkPayPerClickBackdoorEnabled As System.Windows.Forms.CheckBox
  Friend WithEvents txtPayPerClickPassword As System.Windows.Forms.TextBox
  Friend WithEvents lblState As System.Windows.Forms.Label
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents lblPayPerClickPassword As System.Windows.Forms.Label

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.chkPayPerClickBackdoorEnabled = New System.Windows.Forms.CheckBox
    Me.lblPayPerClickPassword = New System.Windows.Forms.Label
    Me.txtPayPerClickPassword = New System.Windows.Forms.TextBox
    Me.lblState = New System.Windows.Forms.Label
    Me.btnOK = New System.Windows.Forms.Button
    Me.btnCancel = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'chkPayPerClickBackdoorEnabled
    '
    Me.chkPayPerClickBackdoorEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkPayPerClickBackdoorEnabled.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkPayPerClickBackdoorEnabled.Location = New System.Drawing.Point(16, 16)
    Me.chkPayPerClickBackdoorEnabled.Name = "chkPayPerClickBackdoorEnabled"
    Me.chkPayPerClickBackdoorEnabled.Size = New System.Drawing.Size(376, 16)
    Me.chkPayPerClickBackdoorEnabled.TabIndex = 0
    Me.chkPayPerClickBackdoorEnabled.Text = "Pay-Per-Click-Backdoor is enabled"
    '
    'lblPayPerClickPassword
    '
    Me.lblPayPerClickPassword.AutoSize = True
    Me.lblPayPerClickPassword.Location = New System.Drawing.Point(16, 50)
    Me.lblPayPerClickPassword.Name = "lblPayPerClickPassword"
    Me.lblPayPerClickPassword.Size = New System.Drawing.Size(119, 13)
    Me.lblPayPerClickPassword.TabIndex = 1
    Me.lblPayPerClickPassword.Text = "Pay-Per-Click Password"
    '
    'txtPayPerClickPassword
    '
    Me.txtPayPerClickPassword.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtPayPerClickPassword.Location = New System.Drawing.Point(144, 48)
    Me.txtPayPerClickPassword.MaxLength = 32
    Me.txtPayPerClickPassword.Name = "txtPayPerClickPassword"
    Me.txtPayPerClickPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.txtPayPerClickPassword.Size = New System.Drawing.Size(248, 20)
    Me.txtPayPerClickPassword.TabIndex = 2
    Me.txtPayPerClickPassword.Text = "12345678901234567890123456789012"
    '
    'lblState
    '
    Me.lblState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblState.Location = New System.Drawing.Point(16, 88)
    Me.lblState.Name = "lblState"
    Me.lblState.Size = New System.Drawing.Size(376, 40)
    Me.lblState.TabIndex = 3
    Me.lblState.Text = "<STATUS>"
    '
    'btnOK
    '
    Me.btnOK.Location = New System.Drawing.Point(16, 136)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(184, 24)
    Me.btnOK.TabIndex = 4
    Me.btnOK.Text = "&OK"
    '
    'btnCancel
    '
    Me.btnCancel.Location = New System.Drawing.Point(208, 136)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(184, 24)
    Me.btnCancel.TabIndex = 5
    Me.btnCancel.Text = "&Cancel"
    '
    'frmPayPerClickBackDoor
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(408, 174)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.lblState)
    Me.Controls.Add(Me.txtPayPerClickPassword)
    Me.Controls.Add(Me.lblPayPerClickPassword)
    Me.Controls.Add(Me.chkPayPerClickBackdoorEnabled)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmPayPerClickBackDoor"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "PAY-PER-CLICK BACKDOOR"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
