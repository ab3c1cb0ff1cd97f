<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpenInstances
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

    Friend WithEvents listBoxOpenInstances As System.Windows.Forms.ListBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.listBoxOpenInstances = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'listBoxOpenInstances
        '
        Me.listBoxOpenInstances.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listBoxOpenInstances.Location = New System.Drawing.Point(0, 0)
        Me.listBoxOpenInstances.Name = "listBoxOpenInstances"
        Me.listBoxOpenInstances.Size = New System.Drawing.Size(784, 502)
        Me.listBoxOpenInstances.TabIndex = 1
        '
        'frmOpenInstances
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(784, 502)
        Me.Controls.Add(Me.listBoxOpenInstances)
        Me.Name = "frmOpenInstances"
        Me.Text = "frmOpenInstances"
        Me.ResumeLayout(False)

    End Sub
End Class
