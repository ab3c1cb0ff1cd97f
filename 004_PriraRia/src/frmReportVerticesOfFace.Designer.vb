<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportVerticesOfFace
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblTopic As System.Windows.Forms.Label
    Friend WithEvents lblPointsOfFace As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents grid1 As FlexCell.Grid
    Friend WithEvents picPictureBox1 As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmReportVerticesOfFace))
        Me.lblTopic = New System.Windows.Forms.Label()
        Me.lblPointsOfFace = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grid1 = New FlexCell.Grid()
        Me.picPictureBox1 = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'lblTopic
        '
        Me.lblTopic.Location = New System.Drawing.Point(64, 8)
        Me.lblTopic.Name = "lblTopic"
        Me.lblTopic.Size = New System.Drawing.Size(344, 32)
        Me.lblTopic.TabIndex = 0
        Me.lblTopic.Text = "Topic"
        '
        'lblPointsOfFace
        '
        Me.lblPointsOfFace.AutoSize = True
        Me.lblPointsOfFace.Location = New System.Drawing.Point(8, 56)
        Me.lblPointsOfFace.Name = "lblPointsOfFace"
        Me.lblPointsOfFace.Size = New System.Drawing.Size(110, 16)
        Me.lblPointsOfFace.TabIndex = 1
        Me.lblPointsOfFace.Text = "Points of the surface:"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(176, 264)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 32)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "&OK"
        '
        'grid1
        '
        Me.grid1.CheckedImage = CType(resources.GetObject("grid1.CheckedImage"), System.Drawing.Bitmap)
        Me.grid1.Location = New System.Drawing.Point(8, 80)
        Me.grid1.Name = "grid1"
        Me.grid1.Size = New System.Drawing.Size(400, 176)
        Me.grid1.TabIndex = 9
        Me.grid1.UncheckedImage = CType(resources.GetObject("grid1.UncheckedImage"), System.Drawing.Bitmap)
        '
        'picPictureBox1
        '
        Me.picPictureBox1.Image = CType(resources.GetObject("picPictureBox1.Image"), System.Drawing.Image)
        Me.picPictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.picPictureBox1.Name = "picPictureBox1"
        Me.picPictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.picPictureBox1.TabIndex = 10
        Me.picPictureBox1.TabStop = False
        '
        'frmReportVerticesOfFace
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(418, 303)
        Me.Controls.Add(Me.picPictureBox1)
        Me.Controls.Add(Me.grid1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblPointsOfFace)
        Me.Controls.Add(Me.lblTopic)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportVerticesOfFace"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmReportVerticesOfFace"
        Me.ResumeLayout(False)

    End Sub
End Class
