<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm3DView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Viewer3D.DestroyContexts()
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents pnl3DView As System.Windows.Forms.Panel
    Friend WithEvents Viewer3D As OurView
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents tmr3D As System.Windows.Forms.Timer
    Friend WithEvents chkSolid As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutline As System.Windows.Forms.CheckBox
    Friend WithEvents chkLighting As System.Windows.Forms.CheckBox
    Friend WithEvents chkWindowsDoors As System.Windows.Forms.CheckBox
    Friend WithEvents chkTranslucency As System.Windows.Forms.CheckBox
    Friend WithEvents btnSaveImage As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnCopyImage As System.Windows.Forms.Button
    Friend WithEvents btnResetIsometricView As System.Windows.Forms.Button
    Friend WithEvents btnResetPlanView As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents chkTSCOnSurfaces As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm3DView))
        Me.pnl3DView = New System.Windows.Forms.Panel
        Me.Viewer3D = New PriraRia.OurView
        Me.btnOK = New System.Windows.Forms.Button
        Me.tmr3D = New System.Windows.Forms.Timer(Me.components)
        Me.chkSolid = New System.Windows.Forms.CheckBox
        Me.chkOutline = New System.Windows.Forms.CheckBox
        Me.chkLighting = New System.Windows.Forms.CheckBox
        Me.chkWindowsDoors = New System.Windows.Forms.CheckBox
        Me.chkTranslucency = New System.Windows.Forms.CheckBox
        Me.btnSaveImage = New System.Windows.Forms.Button
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.btnCopyImage = New System.Windows.Forms.Button
        Me.btnResetIsometricView = New System.Windows.Forms.Button
        Me.btnResetPlanView = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.chkTSCOnSurfaces = New System.Windows.Forms.CheckBox
        Me.pnl3DView.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl3DView
        '
        Me.pnl3DView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl3DView.Controls.Add(Me.Viewer3D)
        Me.pnl3DView.Location = New System.Drawing.Point(0, 0)
        Me.pnl3DView.Name = "pnl3DView"
        Me.pnl3DView.Size = New System.Drawing.Size(560, 310)
        Me.pnl3DView.TabIndex = 0
        '
        'Viewer3D
        '
        Me.Viewer3D.AccumBits = CType(0, Byte)
        Me.Viewer3D.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Viewer3D.AutoCheckErrors = False
        Me.Viewer3D.AutoFinish = False
        Me.Viewer3D.AutoMakeCurrent = True
        Me.Viewer3D.AutoSwapBuffers = True
        Me.Viewer3D.BackColor = System.Drawing.Color.Black
        Me.Viewer3D.ColorBits = CType(32, Byte)
        Me.Viewer3D.DepthBits = CType(16, Byte)
        Me.Viewer3D.Location = New System.Drawing.Point(0, 0)
        Me.Viewer3D.MouseStartPoint = CType(resources.GetObject("Viewer3D.MouseStartPoint"), System.Drawing.PointF)
        Me.Viewer3D.Name = "Viewer3D"
        Me.Viewer3D.Size = New System.Drawing.Size(536, 310)
        Me.Viewer3D.StencilBits = CType(0, Byte)
        Me.Viewer3D.TabIndex = 0
        Me.Viewer3D.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(92, 400)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'tmr3D
        '
        Me.tmr3D.Enabled = True
        Me.tmr3D.Interval = 40
        '
        'chkSolid
        '
        Me.chkSolid.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkSolid.Location = New System.Drawing.Point(96, 312)
        Me.chkSolid.Name = "chkSolid"
        Me.chkSolid.Size = New System.Drawing.Size(48, 24)
        Me.chkSolid.TabIndex = 0
        Me.chkSolid.Text = "Solid"
        '
        'chkOutline
        '
        Me.chkOutline.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkOutline.Location = New System.Drawing.Point(168, 312)
        Me.chkOutline.Name = "chkOutline"
        Me.chkOutline.Size = New System.Drawing.Size(64, 24)
        Me.chkOutline.TabIndex = 1
        Me.chkOutline.Text = "Outline"
        '
        'chkLighting
        '
        Me.chkLighting.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkLighting.Location = New System.Drawing.Point(240, 312)
        Me.chkLighting.Name = "chkLighting"
        Me.chkLighting.Size = New System.Drawing.Size(64, 24)
        Me.chkLighting.TabIndex = 2
        Me.chkLighting.Text = "Lighting"
        '
        'chkWindowsDoors
        '
        Me.chkWindowsDoors.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkWindowsDoors.Location = New System.Drawing.Point(200, 336)
        Me.chkWindowsDoors.Name = "chkWindowsDoors"
        Me.chkWindowsDoors.Size = New System.Drawing.Size(104, 24)
        Me.chkWindowsDoors.TabIndex = 4
        Me.chkWindowsDoors.Text = "Windows/Doors"
        '
        'chkTranslucency
        '
        Me.chkTranslucency.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkTranslucency.Location = New System.Drawing.Point(96, 336)
        Me.chkTranslucency.Name = "chkTranslucency"
        Me.chkTranslucency.Size = New System.Drawing.Size(96, 24)
        Me.chkTranslucency.TabIndex = 3
        Me.chkTranslucency.Text = "Translucency"
        '
        'btnSaveImage
        '
        Me.btnSaveImage.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSaveImage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSaveImage.Location = New System.Drawing.Point(220, 400)
        Me.btnSaveImage.Name = "btnSaveImage"
        Me.btnSaveImage.Size = New System.Drawing.Size(96, 24)
        Me.btnSaveImage.TabIndex = 9
        Me.btnSaveImage.Text = "&Save Image"
        Me.btnSaveImage.UseVisualStyleBackColor = False
        '
        'btnCopyImage
        '
        Me.btnCopyImage.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCopyImage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCopyImage.Location = New System.Drawing.Point(348, 400)
        Me.btnCopyImage.Name = "btnCopyImage"
        Me.btnCopyImage.Size = New System.Drawing.Size(96, 24)
        Me.btnCopyImage.TabIndex = 10
        Me.btnCopyImage.Text = "&Copy Image"
        Me.btnCopyImage.UseVisualStyleBackColor = False
        '
        'btnResetIsometricView
        '
        Me.btnResetIsometricView.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnResetIsometricView.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnResetIsometricView.Location = New System.Drawing.Point(92, 368)
        Me.btnResetIsometricView.Name = "btnResetIsometricView"
        Me.btnResetIsometricView.Size = New System.Drawing.Size(180, 23)
        Me.btnResetIsometricView.TabIndex = 6
        Me.btnResetIsometricView.Text = "&Isometric View"
        Me.btnResetIsometricView.UseVisualStyleBackColor = False
        '
        'btnResetPlanView
        '
        Me.btnResetPlanView.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnResetPlanView.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnResetPlanView.Location = New System.Drawing.Point(280, 368)
        Me.btnResetPlanView.Name = "btnResetPlanView"
        Me.btnResetPlanView.Size = New System.Drawing.Size(160, 23)
        Me.btnResetPlanView.TabIndex = 7
        Me.btnResetPlanView.Text = "&Plan View"
        Me.btnResetPlanView.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'chkTSCOnSurfaces
        '
        Me.chkTSCOnSurfaces.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkTSCOnSurfaces.Location = New System.Drawing.Point(304, 336)
        Me.chkTSCOnSurfaces.Name = "chkTSCOnSurfaces"
        Me.chkTSCOnSurfaces.Size = New System.Drawing.Size(160, 24)
        Me.chkTSCOnSurfaces.TabIndex = 5
        Me.chkTSCOnSurfaces.Text = "Solar Collectors"
        '
        'frm3DView
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(536, 438)
        Me.Controls.Add(Me.chkTSCOnSurfaces)
        Me.Controls.Add(Me.btnResetPlanView)
        Me.Controls.Add(Me.btnResetIsometricView)
        Me.Controls.Add(Me.chkTranslucency)
        Me.Controls.Add(Me.chkWindowsDoors)
        Me.Controls.Add(Me.chkLighting)
        Me.Controls.Add(Me.chkOutline)
        Me.Controls.Add(Me.chkSolid)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.pnl3DView)
        Me.Controls.Add(Me.btnSaveImage)
        Me.Controls.Add(Me.btnCopyImage)
        Me.HelpProvider1.SetHelpKeyword(Me, "3D_Viewer.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frm3DView"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "3D Viewer"
        Me.pnl3DView.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
