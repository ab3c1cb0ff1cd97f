Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnRefreshSBEMLinks As System.Windows.Forms.Button
    Friend WithEvents lblRefreshing As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.btnRefreshSBEMLinks = New System.Windows.Forms.Button
        Me.lblRefreshing = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnRefreshSBEMLinks
        '
        Me.btnRefreshSBEMLinks.Location = New System.Drawing.Point(8, 16)
        Me.btnRefreshSBEMLinks.Name = "btnRefreshSBEMLinks"
        Me.btnRefreshSBEMLinks.Size = New System.Drawing.Size(384, 56)
        Me.btnRefreshSBEMLinks.TabIndex = 0
        Me.btnRefreshSBEMLinks.Text = "&Refresh SBEM Links"
        '
        'lblRefreshing
        '
        Me.lblRefreshing.Location = New System.Drawing.Point(8, 88)
        Me.lblRefreshing.Name = "lblRefreshing"
        Me.lblRefreshing.Size = New System.Drawing.Size(376, 16)
        Me.lblRefreshing.TabIndex = 1
        Me.lblRefreshing.Text = "The refreshing of the SBEM links can take some time. Please be patient"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(400, 119)
        Me.Controls.Add(Me.lblRefreshing)
        Me.Controls.Add(Me.btnRefreshSBEMLinks)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Text = "RefreshSBEMLinks"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
