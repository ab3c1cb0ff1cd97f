<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmTesting2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tvwTreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tvwTreeView1 = New System.Windows.Forms.TreeView
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'tvwTreeView1
        '
        Me.tvwTreeView1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.tvwTreeView1.ImageIndex = -1
        Me.tvwTreeView1.Location = New System.Drawing.Point(0, 0)
        Me.tvwTreeView1.Name = "tvwTreeView1"
        Me.tvwTreeView1.SelectedImageIndex = -1
        Me.tvwTreeView1.Size = New System.Drawing.Size(712, 592)
        Me.tvwTreeView1.TabIndex = 0
        '
        'lblLabel1
        '
        Me.lblLabel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblLabel1.Location = New System.Drawing.Point(0, 598)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(712, 96)
        Me.lblLabel1.TabIndex = 1
        Me.lblLabel1.Text = "Label1"
        '
        'frmTesting2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(712, 694)
        Me.Controls.Add(Me.lblLabel1)
        Me.Controls.Add(Me.tvwTreeView1)
        Me.Name = "frmTesting2"
        Me.Text = "frmTesting2"
        Me.ResumeLayout(False)

    End Sub

End Class
