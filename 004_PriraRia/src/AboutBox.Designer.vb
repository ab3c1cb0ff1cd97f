<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AboutBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtData As System.Windows.Forms.TextBox
    Friend WithEvents panPicture As System.Windows.Forms.Panel
    Friend WithEvents labCopyright As System.Windows.Forms.Label
    Friend WithEvents labVersion As System.Windows.Forms.Label
    Friend WithEvents tipToolTip As System.Windows.Forms.ToolTip

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AboutBox))
        Me.btnOK = New System.Windows.Forms.Button
        Me.txtData = New System.Windows.Forms.TextBox
        Me.panPicture = New System.Windows.Forms.Panel
        Me.labCopyright = New System.Windows.Forms.Label
        Me.labVersion = New System.Windows.Forms.Label
        Me.tipToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(544, 304)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(72, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'txtData
        '
        Me.txtData.Location = New System.Drawing.Point(182, 36)
        Me.txtData.Multiline = True
        Me.txtData.Name = "txtData"
        Me.txtData.ReadOnly = True
        Me.txtData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtData.Size = New System.Drawing.Size(434, 260)
        Me.txtData.TabIndex = 2
        Me.txtData.Text = "Data"
        '
        'panPicture
        '
        Me.panPicture.BackColor = System.Drawing.Color.White
        Me.panPicture.BackgroundImage = CType(resources.GetObject("panPicture.BackgroundImage"), System.Drawing.Image)
        Me.panPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panPicture.Location = New System.Drawing.Point(11, 8)
        Me.panPicture.Name = "panPicture"
        Me.panPicture.Size = New System.Drawing.Size(154, 288)
        Me.panPicture.TabIndex = 0
        '
        'labCopyright
        '
        Me.labCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.labCopyright.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.labCopyright.Location = New System.Drawing.Point(181, 16)
        Me.labCopyright.Name = "labCopyright"
        Me.labCopyright.Size = New System.Drawing.Size(435, 18)
        Me.labCopyright.TabIndex = 0
        Me.labCopyright.Text = "Copyright"
        '
        'labVersion
        '
        Me.labVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.labVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.labVersion.Location = New System.Drawing.Point(16, 304)
        Me.labVersion.Name = "labVersion"
        Me.labVersion.Size = New System.Drawing.Size(153, 18)
        Me.labVersion.TabIndex = 1
        Me.labVersion.Text = "Version"
        '
        'tipToolTip
        '
        Me.tipToolTip.AutomaticDelay = 1000
        Me.tipToolTip.AutoPopDelay = 5000
        Me.tipToolTip.InitialDelay = 1000
        Me.tipToolTip.ReshowDelay = 200
        '
        'AboutBox
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(626, 335)
        Me.Controls.Add(Me.panPicture)
        Me.Controls.Add(Me.labVersion)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtData)
        Me.Controls.Add(Me.labCopyright)
        Me.Name = "AboutBox"
        Me.Text = "About Check Carbon"
        Me.ResumeLayout(False)

    End Sub

End Class
