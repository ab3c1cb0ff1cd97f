Partial Class frmWindowAspectRatio
    Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents ctlWindowAspectRatioSurfaceWhole As ctlWindowAspectRatio
	Friend WithEvents pnlWindowsOnParts As System.Windows.Forms.Panel
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.btnOK = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.ctlWindowAspectRatioSurfaceWhole = New ctlWindowAspectRatio
		Me.pnlWindowsOnParts = New System.Windows.Forms.Panel
		Me.SuspendLayout()
		'
		'btnOK
		'
		Me.btnOK.BackColor = System.Drawing.SystemColors.Control
		Me.btnOK.Location = New System.Drawing.Point(8, 304)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(75, 23)
		Me.btnOK.TabIndex = 2
		Me.btnOK.Text = "OK"
		Me.btnOK.UseVisualStyleBackColor = False
		'
		'btnCancel
		'
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.Location = New System.Drawing.Point(144, 304)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 3
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'ctlWindowAspectRatioSurfaceWhole
		'
		Me.ctlWindowAspectRatioSurfaceWhole.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(255, Byte), CType(224, Byte))
		Me.ctlWindowAspectRatioSurfaceWhole.Location = New System.Drawing.Point(8, 8)
		Me.ctlWindowAspectRatioSurfaceWhole.Name = "ctlWindowAspectRatioSurfaceWhole"
		Me.ctlWindowAspectRatioSurfaceWhole.Size = New System.Drawing.Size(680, 128)
		Me.ctlWindowAspectRatioSurfaceWhole.TabIndex = 0
		'
		'pnlWindowsOnParts
		'
		Me.pnlWindowsOnParts.Location = New System.Drawing.Point(8, 144)
		Me.pnlWindowsOnParts.Name = "pnlWindowsOnParts"
		Me.pnlWindowsOnParts.Size = New System.Drawing.Size(680, 152)
		Me.pnlWindowsOnParts.TabIndex = 1
		'
		'frmWindowAspectRatio
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(255, Byte), CType(224, Byte))
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(698, 336)
		Me.ControlBox = False
		Me.Controls.Add(Me.pnlWindowsOnParts)
		Me.Controls.Add(Me.ctlWindowAspectRatioSurfaceWhole)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmWindowAspectRatio"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Window aspect ratio"
		Me.ResumeLayout(False)

	End Sub

End Class
