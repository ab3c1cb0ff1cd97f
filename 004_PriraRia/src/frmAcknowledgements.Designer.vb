<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcknowledgements
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcknowledgements))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabSoftwareLicenseAgreement = New System.Windows.Forms.TabPage()
        Me.rtbSoftwareLicenseAgreement = New System.Windows.Forms.RichTextBox()
        Me.tabTaoFramework = New System.Windows.Forms.TabPage()
        Me.txtCsGLLicense = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tabColDet = New System.Windows.Forms.TabPage()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.lblColDetLicense = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.tabSoftwareLicenseAgreement.SuspendLayout()
        Me.tabTaoFramework.SuspendLayout()
        Me.tabColDet.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(696, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "PrireRel Carbon Checker incorporates portions of code from the following librari" & _
            "es and PrireRel would like to acknowledge them."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabSoftwareLicenseAgreement)
        Me.TabControl1.Controls.Add(Me.tabTaoFramework)
        Me.TabControl1.Controls.Add(Me.tabColDet)
        Me.TabControl1.Location = New System.Drawing.Point(16, 40)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(696, 512)
        Me.TabControl1.TabIndex = 1
        '
        'tabSoftwareLicenseAgreement
        '
        Me.tabSoftwareLicenseAgreement.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabSoftwareLicenseAgreement.Controls.Add(Me.rtbSoftwareLicenseAgreement)
        Me.tabSoftwareLicenseAgreement.Location = New System.Drawing.Point(4, 22)
        Me.tabSoftwareLicenseAgreement.Name = "tabSoftwareLicenseAgreement"
        Me.tabSoftwareLicenseAgreement.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSoftwareLicenseAgreement.Size = New System.Drawing.Size(688, 486)
        Me.tabSoftwareLicenseAgreement.TabIndex = 0
        Me.tabSoftwareLicenseAgreement.Text = "Software license agreement"
        '
        'rtbSoftwareLicenseAgreement
        '
        Me.rtbSoftwareLicenseAgreement.Location = New System.Drawing.Point(16, 16)
        Me.rtbSoftwareLicenseAgreement.Name = "rtbSoftwareLicenseAgreement"
        Me.rtbSoftwareLicenseAgreement.ReadOnly = True
        Me.rtbSoftwareLicenseAgreement.Size = New System.Drawing.Size(656, 456)
        Me.rtbSoftwareLicenseAgreement.TabIndex = 0
        Me.rtbSoftwareLicenseAgreement.Text = ""
        '
        'tabTaoFramework
        '
        Me.tabTaoFramework.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabTaoFramework.Controls.Add(Me.txtCsGLLicense)
        Me.tabTaoFramework.Controls.Add(Me.Label2)
        Me.tabTaoFramework.Location = New System.Drawing.Point(4, 22)
        Me.tabTaoFramework.Name = "tabTaoFramework"
        Me.tabTaoFramework.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTaoFramework.Size = New System.Drawing.Size(688, 486)
        Me.tabTaoFramework.TabIndex = 1
        Me.tabTaoFramework.Text = "Tao Framework"
        '
        'txtCsGLLicense
        '
        Me.txtCsGLLicense.Location = New System.Drawing.Point(16, 40)
        Me.txtCsGLLicense.Multiline = True
        Me.txtCsGLLicense.Name = "txtCsGLLicense"
        Me.txtCsGLLicense.ReadOnly = True
        Me.txtCsGLLicense.Size = New System.Drawing.Size(656, 400)
        Me.txtCsGLLicense.TabIndex = 1
        Me.txtCsGLLicense.Text = resources.GetString("txtCsGLLicense.Text")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(656, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "This library interfaces PrireRel Carbon Checker with the OpenGL system. License d" & _
            "etails are below:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tabColDet
        '
        Me.tabColDet.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabColDet.Controls.Add(Me.TextBox1)
        Me.tabColDet.Controls.Add(Me.lblColDetLicense)
        Me.tabColDet.Location = New System.Drawing.Point(4, 22)
        Me.tabColDet.Name = "tabColDet"
        Me.tabColDet.Size = New System.Drawing.Size(688, 486)
        Me.tabColDet.TabIndex = 2
        Me.tabColDet.Text = "ColDet"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(16, 40)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(656, 400)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'lblColDetLicense
        '
        Me.lblColDetLicense.Location = New System.Drawing.Point(16, 16)
        Me.lblColDetLicense.Name = "lblColDetLicense"
        Me.lblColDetLicense.Size = New System.Drawing.Size(656, 16)
        Me.lblColDetLicense.TabIndex = 0
        Me.lblColDetLicense.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(300, 568)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(128, 32)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'frmAcknowledgements
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(728, 614)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAcknowledgements"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Acknowledgements"
        Me.TabControl1.ResumeLayout(False)
        Me.tabSoftwareLicenseAgreement.ResumeLayout(False)
        Me.tabTaoFramework.ResumeLayout(False)
        Me.tabTaoFramework.PerformLayout()
        Me.tabColDet.ResumeLayout(False)
        Me.tabColDet.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabSoftwareLicenseAgreement As System.Windows.Forms.TabPage
    Friend WithEvents tabTaoFramework As System.Windows.Forms.TabPage
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents rtbSoftwareLicenseAgreement As System.Windows.Forms.RichTextBox
    Friend WithEvents tabColDet As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCsGLLicense As System.Windows.Forms.TextBox
    Friend WithEvents lblColDetLicense As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

End Class
