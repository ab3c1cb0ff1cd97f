Partial Class frmProgressBarMDI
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
    Friend WithEvents pnlProgressBar As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblProgressBarText As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlProgressBar = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblProgressBarText = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.pnlProgressBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlProgressBar
        '
        Me.pnlProgressBar.BackColor = System.Drawing.Color.LightGreen
        Me.pnlProgressBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlProgressBar.Controls.Add(Me.btnCancel)
        Me.pnlProgressBar.Controls.Add(Me.lblProgressBarText)
        Me.pnlProgressBar.Controls.Add(Me.ProgressBar1)
        Me.pnlProgressBar.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlProgressBar.Location = New System.Drawing.Point(0, 0)
        Me.pnlProgressBar.Name = "pnlProgressBar"
        Me.pnlProgressBar.Size = New System.Drawing.Size(680, 50)
        Me.pnlProgressBar.TabIndex = 8
        Me.pnlProgressBar.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(624, 16)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "STOP"
        '
        'lblProgressBarText
        '
        Me.lblProgressBarText.Location = New System.Drawing.Point(8, 0)
        Me.lblProgressBarText.Name = "lblProgressBarText"
        Me.lblProgressBarText.Size = New System.Drawing.Size(660, 16)
        Me.lblProgressBarText.TabIndex = 2
        Me.lblProgressBarText.Text = "Performing Adjacency Calculation. Please wait...."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 16)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(608, 23)
        Me.ProgressBar1.TabIndex = 1
        '
        'frmProgressBarMDI
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(680, 50)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlProgressBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProgressBarMDI"
        Me.Text = "frmProgressBarMDI"
        Me.pnlProgressBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
