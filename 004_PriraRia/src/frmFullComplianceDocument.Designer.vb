<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFullComplianceDocument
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

    Friend WithEvents WebOCHostCtrl1 As WebOCHostCtrl
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmFullComplianceDocument))
        Me.WebOCHostCtrl1 = New PriraRia.WebOCHostCtrl()
        Me.SuspendLayout()
        '
        'WebOCHostCtrl1
        '
        Me.WebOCHostCtrl1.AutoScroll = True
        Me.WebOCHostCtrl1.BrowserContextMenu = False
        Me.WebOCHostCtrl1.Cursor = System.Windows.Forms.Cursors.No
        Me.WebOCHostCtrl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebOCHostCtrl1.Location = New System.Drawing.Point(0, 0)
        Me.WebOCHostCtrl1.Name = "WebOCHostCtrl1"
        Me.WebOCHostCtrl1.Size = New System.Drawing.Size(912, 382)
        Me.WebOCHostCtrl1.TabIndex = 1
        '
        'frmFullComplianceDocument
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(912, 382)
        Me.ControlBox = False
        Me.Controls.Add(Me.WebOCHostCtrl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFullComplianceDocument"
        Me.ShowInTaskbar = False
        Me.Text = "Full Compliance Document"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
End Class
