<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBaseCaseCompare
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

    Friend WithEvents AxBaseCaseCompare As AxMSChart20Lib.AxMSChart
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Grid1 As Global.FlexCell.Grid
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnSaveImage As System.Windows.Forms.Button
    Friend WithEvents btnCopyImage As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBaseCaseCompare))
        Me.AxBaseCaseCompare = New AxMSChart20Lib.AxMSChart
        Me.btnOK = New System.Windows.Forms.Button
        Me.Grid1 = New FlexCell.Grid
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.btnSaveImage = New System.Windows.Forms.Button
        Me.btnCopyImage = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.AxBaseCaseCompare, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AxBaseCaseCompare
        '
        Me.AxBaseCaseCompare.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.AxBaseCaseCompare.DataSource = Nothing
        Me.AxBaseCaseCompare.Location = New System.Drawing.Point(12, 170)
        Me.AxBaseCaseCompare.Name = "AxBaseCaseCompare"
        Me.AxBaseCaseCompare.OcxState = CType(resources.GetObject("AxBaseCaseCompare.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxBaseCaseCompare.Size = New System.Drawing.Size(668, 344)
        Me.AxBaseCaseCompare.TabIndex = 5
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(173, 530)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'Grid1
        '
        Me.Grid1.CheckedImage = CType(resources.GetObject("Grid1.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid1.Location = New System.Drawing.Point(12, 12)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.Size = New System.Drawing.Size(328, 152)
        Me.Grid1.TabIndex = 7
        Me.Grid1.UncheckedImage = CType(resources.GetObject("Grid1.UncheckedImage"), System.Drawing.Bitmap)
        '
        'btnSaveImage
        '
        Me.btnSaveImage.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSaveImage.BackColor = System.Drawing.SystemColors.Control
        Me.btnSaveImage.Location = New System.Drawing.Point(293, 530)
        Me.btnSaveImage.Name = "btnSaveImage"
        Me.btnSaveImage.Size = New System.Drawing.Size(96, 24)
        Me.btnSaveImage.TabIndex = 1
        Me.btnSaveImage.Text = "&Save Image"
        Me.btnSaveImage.UseVisualStyleBackColor = False
        '
        'btnCopyImage
        '
        Me.btnCopyImage.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCopyImage.BackColor = System.Drawing.SystemColors.Control
        Me.btnCopyImage.Location = New System.Drawing.Point(421, 530)
        Me.btnCopyImage.Name = "btnCopyImage"
        Me.btnCopyImage.Size = New System.Drawing.Size(96, 24)
        Me.btnCopyImage.TabIndex = 2
        Me.btnCopyImage.Text = "&Copy Image"
        Me.btnCopyImage.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'frmBaseCaseCompare
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(692, 566)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSaveImage)
        Me.Controls.Add(Me.btnCopyImage)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.AxBaseCaseCompare)
        Me.HelpProvider1.SetHelpKeyword(Me, "Compl_calc_compl_tab.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBaseCaseCompare"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Compare Results"
        CType(Me.AxBaseCaseCompare, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
