Partial Class frmWindowAspectRatioGlazingPercentage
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
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents ctlWindowAspectRatioGlazingPercentage As ctlWindowAspectRatioGlazingPercentage
	Friend WithEvents pnlGlazingAspectRatioParts As System.Windows.Forms.Panel
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnOK = New System.Windows.Forms.Button
		Me.pnlGlazingAspectRatioParts = New System.Windows.Forms.Panel
		Me.ctlWindowAspectRatioGlazingPercentage = New ctlWindowAspectRatioGlazingPercentage
		Me.SuspendLayout()
		'
		'btnCancel
		'
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.Location = New System.Drawing.Point(144, 112)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 3
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'btnOK
		'
		Me.btnOK.BackColor = System.Drawing.SystemColors.Control
		Me.btnOK.Location = New System.Drawing.Point(8, 112)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(75, 23)
		Me.btnOK.TabIndex = 2
		Me.btnOK.Text = "OK"
		Me.btnOK.UseVisualStyleBackColor = False
		'
		'pnlGlazingAspectRatioParts
		'
		Me.pnlGlazingAspectRatioParts.Location = New System.Drawing.Point(8, 32)
		Me.pnlGlazingAspectRatioParts.Name = "pnlGlazingAspectRatioParts"
		Me.pnlGlazingAspectRatioParts.Size = New System.Drawing.Size(328, 72)
		Me.pnlGlazingAspectRatioParts.TabIndex = 1
		'
		'ctlWindowAspectRatioGlazingPercentage
		'
		Me.ctlWindowAspectRatioGlazingPercentage.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(255, Byte), CType(224, Byte))
		Me.ctlWindowAspectRatioGlazingPercentage.Location = New System.Drawing.Point(8, 8)
		Me.ctlWindowAspectRatioGlazingPercentage.Name = "ctlWindowAspectRatioGlazingPercentage"
		Me.ctlWindowAspectRatioGlazingPercentage.Size = New System.Drawing.Size(328, 20)
		Me.ctlWindowAspectRatioGlazingPercentage.TabIndex = 0
		'
		'frmWindowAspectRatioGlazingPercentage
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(255, Byte), CType(224, Byte))
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(344, 142)
		Me.ControlBox = False
		Me.Controls.Add(Me.ctlWindowAspectRatioGlazingPercentage)
		Me.Controls.Add(Me.pnlGlazingAspectRatioParts)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmWindowAspectRatioGlazingPercentage"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Window aspect ratio"
		Me.ResumeLayout(False)

	End Sub

End Class
