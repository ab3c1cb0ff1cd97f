<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLandmarkEnvironmentTest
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

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents grpLandmarkEnvironmentSelection As System.Windows.Forms.GroupBox
    Friend WithEvents optLandmarkEnvironmentWWW As System.Windows.Forms.RadioButton
    Friend WithEvents txtLandmarkEnvironmentSelectionPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblLandmarkEnvironmentSelectionPassword As System.Windows.Forms.Label
    Friend WithEvents chkLandmarkEnvironmentSelectionEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents optLandmarkEnvironmentUAT As System.Windows.Forms.RadioButton
    Friend WithEvents optLandmarkEnvironmentOTE As System.Windows.Forms.RadioButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblState = New System.Windows.Forms.Label
        Me.txtLandmarkEnvironmentSelectionPassword = New System.Windows.Forms.TextBox
        Me.lblLandmarkEnvironmentSelectionPassword = New System.Windows.Forms.Label
        Me.chkLandmarkEnvironmentSelectionEnabled = New System.Windows.Forms.CheckBox
        Me.grpLandmarkEnvironmentSelection = New System.Windows.Forms.GroupBox
        Me.optLandmarkEnvironmentUAT = New System.Windows.Forms.RadioButton
        Me.optLandmarkEnvironmentOTE = New System.Windows.Forms.RadioButton
        Me.optLandmarkEnvironmentWWW = New System.Windows.Forms.RadioButton
        Me.grpLandmarkEnvironmentSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(264, 216)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(184, 24)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(64, 216)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(184, 24)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "&OK"
        '
        'lblState
        '
        Me.lblState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblState.Location = New System.Drawing.Point(16, 168)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(496, 40)
        Me.lblState.TabIndex = 9
        Me.lblState.Text = "<STATUS>"
        '
        'txtLandmarkEnvironmentSelectionPassword
        '
        Me.txtLandmarkEnvironmentSelectionPassword.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLandmarkEnvironmentSelectionPassword.Location = New System.Drawing.Point(248, 32)
        Me.txtLandmarkEnvironmentSelectionPassword.MaxLength = 32
        Me.txtLandmarkEnvironmentSelectionPassword.Name = "txtLandmarkEnvironmentSelectionPassword"
        Me.txtLandmarkEnvironmentSelectionPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLandmarkEnvironmentSelectionPassword.Size = New System.Drawing.Size(264, 20)
        Me.txtLandmarkEnvironmentSelectionPassword.TabIndex = 8
        Me.txtLandmarkEnvironmentSelectionPassword.Text = "12345678901234567890123456789012"
        '
        'lblLandmarkEnvironmentSelectionPassword
        '
        Me.lblLandmarkEnvironmentSelectionPassword.AutoSize = True
        Me.lblLandmarkEnvironmentSelectionPassword.Location = New System.Drawing.Point(16, 34)
        Me.lblLandmarkEnvironmentSelectionPassword.Name = "lblLandmarkEnvironmentSelectionPassword"
        Me.lblLandmarkEnvironmentSelectionPassword.Size = New System.Drawing.Size(212, 13)
        Me.lblLandmarkEnvironmentSelectionPassword.TabIndex = 7
        Me.lblLandmarkEnvironmentSelectionPassword.Text = "Landmark-Environment-Selection Password"
        '
        'chkLandmarkEnvironmentSelectionEnabled
        '
        Me.chkLandmarkEnvironmentSelectionEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLandmarkEnvironmentSelectionEnabled.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLandmarkEnvironmentSelectionEnabled.Location = New System.Drawing.Point(16, 8)
        Me.chkLandmarkEnvironmentSelectionEnabled.Name = "chkLandmarkEnvironmentSelectionEnabled"
        Me.chkLandmarkEnvironmentSelectionEnabled.Size = New System.Drawing.Size(376, 16)
        Me.chkLandmarkEnvironmentSelectionEnabled.TabIndex = 6
        Me.chkLandmarkEnvironmentSelectionEnabled.Text = "Landmark-Environment-Selection is enabled"
        '
        'grpLandmarkEnvironmentSelection
        '
        Me.grpLandmarkEnvironmentSelection.Controls.Add(Me.optLandmarkEnvironmentUAT)
        Me.grpLandmarkEnvironmentSelection.Controls.Add(Me.optLandmarkEnvironmentOTE)
        Me.grpLandmarkEnvironmentSelection.Controls.Add(Me.optLandmarkEnvironmentWWW)
        Me.grpLandmarkEnvironmentSelection.Location = New System.Drawing.Point(16, 64)
        Me.grpLandmarkEnvironmentSelection.Name = "grpLandmarkEnvironmentSelection"
        Me.grpLandmarkEnvironmentSelection.Size = New System.Drawing.Size(496, 96)
        Me.grpLandmarkEnvironmentSelection.TabIndex = 12
        Me.grpLandmarkEnvironmentSelection.TabStop = False
        Me.grpLandmarkEnvironmentSelection.Text = "Landmark-Environment-Selection"
        '
        'optLandmarkEnvironmentUAT
        '
        Me.optLandmarkEnvironmentUAT.Location = New System.Drawing.Point(8, 48)
        Me.optLandmarkEnvironmentUAT.Name = "optLandmarkEnvironmentUAT"
        Me.optLandmarkEnvironmentUAT.Size = New System.Drawing.Size(456, 16)
        Me.optLandmarkEnvironmentUAT.TabIndex = 2
        Me.optLandmarkEnvironmentUAT.Text = "uat - User Acceptance Testing"
        '
        'optLandmarkEnvironmentOTE
        '
        Me.optLandmarkEnvironmentOTE.Location = New System.Drawing.Point(8, 72)
        Me.optLandmarkEnvironmentOTE.Name = "optLandmarkEnvironmentOTE"
        Me.optLandmarkEnvironmentOTE.Size = New System.Drawing.Size(456, 16)
        Me.optLandmarkEnvironmentOTE.TabIndex = 1
        Me.optLandmarkEnvironmentOTE.Text = "ote - Open Transaction Environment"
        '
        'optLandmarkEnvironmentWWW
        '
        Me.optLandmarkEnvironmentWWW.Location = New System.Drawing.Point(8, 24)
        Me.optLandmarkEnvironmentWWW.Name = "optLandmarkEnvironmentWWW"
        Me.optLandmarkEnvironmentWWW.Size = New System.Drawing.Size(456, 16)
        Me.optLandmarkEnvironmentWWW.TabIndex = 0
        Me.optLandmarkEnvironmentWWW.Text = "www - Live Energy Assessor's register"
        '
        'frmLandmarkEnvironmentTest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(522, 252)
        Me.Controls.Add(Me.grpLandmarkEnvironmentSelection)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.txtLandmarkEnvironmentSelectionPassword)
        Me.Controls.Add(Me.lblLandmarkEnvironmentSelectionPassword)
        Me.Controls.Add(Me.chkLandmarkEnvironmentSelectionEnabled)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLandmarkEnvironmentTest"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmLandmarkEnvironmentTest"
        Me.grpLandmarkEnvironmentSelection.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
