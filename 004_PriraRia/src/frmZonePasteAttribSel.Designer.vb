Partial Class frmZonePasteAttribSel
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

	' NOTE: The following procedure is required by the Windows Form Designer
	' It can be modified using the Windows Form Designer.  
	' Do not modify it using the code editor.
	Friend WithEvents ctlZonePasteAttribSel As PriraRia.ctlZonePasteAttribSel
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.ctlZonePasteAttribSel = New PriraRia.ctlZonePasteAttribSel
		Me.btnOK = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'ctlZonePasteAttribSel
		'
		Me.ctlZonePasteAttribSel.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(255, Byte), CType(224, Byte))
		Me.ctlZonePasteAttribSel.Location = New System.Drawing.Point(8, 8)
		Me.ctlZonePasteAttribSel.Name = "ctlZonePasteAttribSel"
		Me.ctlZonePasteAttribSel.Size = New System.Drawing.Size(768, 40)
		Me.ctlZonePasteAttribSel.TabIndex = 0
		'
		'btnOK
		'
		Me.btnOK.BackColor = System.Drawing.SystemColors.Control
		Me.btnOK.Location = New System.Drawing.Point(176, 56)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(192, 32)
		Me.btnOK.TabIndex = 1
		Me.btnOK.Text = "&OK"
		Me.btnOK.UseVisualStyleBackColor = False
		'
		'btnCancel
		'
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.Location = New System.Drawing.Point(408, 56)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(192, 32)
		Me.btnCancel.TabIndex = 2
		Me.btnCancel.Text = "&Cancel"
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'frmZonePasteAttribSel
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(255, Byte), CType(224, Byte))
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(784, 93)
		Me.ControlBox = False
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.ctlZonePasteAttribSel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Name = "frmZonePasteAttribSel"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Selection of Zone Attributes For Pasting"
		Me.ResumeLayout(False)

	End Sub

End Class
