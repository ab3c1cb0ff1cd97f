<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCADPictureBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCADPictureBox))
        Me.pnlBorder = New System.Windows.Forms.Panel
        Me.cadPicBox = New CADImport.FaceModule.CADPictureBox
        Me.btnPanRight = New System.Windows.Forms.Button
        Me.imgListButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPanDown = New System.Windows.Forms.Button
        Me.btnPanUp = New System.Windows.Forms.Button
        Me.btnPanLeft = New System.Windows.Forms.Button
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tbBtnLayoutFirst = New System.Windows.Forms.ToolStripButton
        Me.tbBtnLayoutPrev = New System.Windows.Forms.ToolStripButton
        Me.tbLblLayout = New System.Windows.Forms.ToolStripLabel
        Me.tbCmbLayout = New System.Windows.Forms.ToolStripComboBox
        Me.tbBtnLayoutNext = New System.Windows.Forms.ToolStripButton
        Me.tbBtnLayoutLast = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tbBtnZoomAndPan = New System.Windows.Forms.ToolStripButton
        Me.tbBtnZoomIn = New System.Windows.Forms.ToolStripButton
        Me.tbBtnZoomOut = New System.Windows.Forms.ToolStripButton
        Me.tbBtnZoomExtents = New System.Windows.Forms.ToolStripButton
        Me.btBtnPanOrigin = New System.Windows.Forms.ToolStripButton
        Me.pnlBorder.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBorder
        '
        Me.pnlBorder.BackColor = System.Drawing.Color.White
        Me.pnlBorder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBorder.Controls.Add(Me.cadPicBox)
        Me.pnlBorder.Controls.Add(Me.btnPanRight)
        Me.pnlBorder.Controls.Add(Me.btnPanDown)
        Me.pnlBorder.Controls.Add(Me.btnPanUp)
        Me.pnlBorder.Controls.Add(Me.btnPanLeft)
        Me.pnlBorder.Location = New System.Drawing.Point(0, 25)
        Me.pnlBorder.Name = "pnlBorder"
        Me.pnlBorder.Size = New System.Drawing.Size(600, 340)
        Me.pnlBorder.TabIndex = 15
        '
        'cadPicBox
        '
        Me.cadPicBox.BackColor = System.Drawing.Color.Black
        Me.cadPicBox.BorderSize = New System.Drawing.Size(0, 0)
        Me.cadPicBox.DoubleBuffering = True
        Me.cadPicBox.Location = New System.Drawing.Point(16, 16)
        Me.cadPicBox.Name = "cadPicBox"
        Me.cadPicBox.Position = New System.Drawing.Point(0, 0)
        Me.cadPicBox.Size = New System.Drawing.Size(568, 308)
        Me.cadPicBox.TabIndex = 15
        Me.cadPicBox.VirtualSize = New System.Drawing.Size(0, 0)
        '
        'btnPanRight
        '
        Me.btnPanRight.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnPanRight.ImageIndex = 3
        Me.btnPanRight.ImageList = Me.imgListButtons
        Me.btnPanRight.Location = New System.Drawing.Point(584, 158)
        Me.btnPanRight.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPanRight.Name = "btnPanRight"
        Me.btnPanRight.Size = New System.Drawing.Size(16, 40)
        Me.btnPanRight.TabIndex = 14
        Me.btnPanRight.UseVisualStyleBackColor = False
        '
        'imgListButtons
        '
        Me.imgListButtons.ImageStream = CType(resources.GetObject("imgListButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListButtons.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListButtons.Images.SetKeyName(0, "")
        Me.imgListButtons.Images.SetKeyName(1, "")
        Me.imgListButtons.Images.SetKeyName(2, "")
        Me.imgListButtons.Images.SetKeyName(3, "")
        '
        'btnPanDown
        '
        Me.btnPanDown.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnPanDown.ImageIndex = 1
        Me.btnPanDown.ImageList = Me.imgListButtons
        Me.btnPanDown.Location = New System.Drawing.Point(280, 324)
        Me.btnPanDown.Name = "btnPanDown"
        Me.btnPanDown.Size = New System.Drawing.Size(40, 16)
        Me.btnPanDown.TabIndex = 13
        Me.btnPanDown.UseVisualStyleBackColor = False
        '
        'btnPanUp
        '
        Me.btnPanUp.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnPanUp.ImageIndex = 0
        Me.btnPanUp.ImageList = Me.imgListButtons
        Me.btnPanUp.Location = New System.Drawing.Point(280, 0)
        Me.btnPanUp.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPanUp.Name = "btnPanUp"
        Me.btnPanUp.Size = New System.Drawing.Size(40, 16)
        Me.btnPanUp.TabIndex = 11
        Me.btnPanUp.UseVisualStyleBackColor = False
        '
        'btnPanLeft
        '
        Me.btnPanLeft.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnPanLeft.ImageIndex = 2
        Me.btnPanLeft.ImageList = Me.imgListButtons
        Me.btnPanLeft.Location = New System.Drawing.Point(0, 158)
        Me.btnPanLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPanLeft.Name = "btnPanLeft"
        Me.btnPanLeft.Size = New System.Drawing.Size(16, 40)
        Me.btnPanLeft.TabIndex = 12
        Me.btnPanLeft.UseVisualStyleBackColor = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbBtnLayoutFirst, Me.tbBtnLayoutPrev, Me.tbLblLayout, Me.tbCmbLayout, Me.tbBtnLayoutNext, Me.tbBtnLayoutLast, Me.ToolStripSeparator1, Me.tbBtnZoomAndPan, Me.tbBtnZoomIn, Me.tbBtnZoomOut, Me.tbBtnZoomExtents, Me.btBtnPanOrigin})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(600, 25)
        Me.ToolStrip1.TabIndex = 16
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tbBtnLayoutFirst
        '
        Me.tbBtnLayoutFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnLayoutFirst.Image = CType(resources.GetObject("tbBtnLayoutFirst.Image"), System.Drawing.Image)
        Me.tbBtnLayoutFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnLayoutFirst.Name = "tbBtnLayoutFirst"
        Me.tbBtnLayoutFirst.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnLayoutFirst.Text = "Go to first layout"
        '
        'tbBtnLayoutPrev
        '
        Me.tbBtnLayoutPrev.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnLayoutPrev.Image = CType(resources.GetObject("tbBtnLayoutPrev.Image"), System.Drawing.Image)
        Me.tbBtnLayoutPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnLayoutPrev.Name = "tbBtnLayoutPrev"
        Me.tbBtnLayoutPrev.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnLayoutPrev.Text = "Go to previous layout"
        '
        'tbLblLayout
        '
        Me.tbLblLayout.Name = "tbLblLayout"
        Me.tbLblLayout.Size = New System.Drawing.Size(90, 22)
        Me.tbLblLayout.Text = "Selected Layout"
        '
        'tbCmbLayout
        '
        Me.tbCmbLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tbCmbLayout.Name = "tbCmbLayout"
        Me.tbCmbLayout.Size = New System.Drawing.Size(250, 25)
        '
        'tbBtnLayoutNext
        '
        Me.tbBtnLayoutNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnLayoutNext.Image = CType(resources.GetObject("tbBtnLayoutNext.Image"), System.Drawing.Image)
        Me.tbBtnLayoutNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnLayoutNext.Name = "tbBtnLayoutNext"
        Me.tbBtnLayoutNext.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnLayoutNext.Text = "Go to next layout"
        '
        'tbBtnLayoutLast
        '
        Me.tbBtnLayoutLast.Checked = True
        Me.tbBtnLayoutLast.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbBtnLayoutLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnLayoutLast.Image = CType(resources.GetObject("tbBtnLayoutLast.Image"), System.Drawing.Image)
        Me.tbBtnLayoutLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnLayoutLast.Name = "tbBtnLayoutLast"
        Me.tbBtnLayoutLast.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnLayoutLast.Text = "Go to last layout"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tbBtnZoomAndPan
        '
        Me.tbBtnZoomAndPan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnZoomAndPan.Image = CType(resources.GetObject("tbBtnZoomAndPan.Image"), System.Drawing.Image)
        Me.tbBtnZoomAndPan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnZoomAndPan.Name = "tbBtnZoomAndPan"
        Me.tbBtnZoomAndPan.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnZoomAndPan.Text = "Zoom && Pan"
        '
        'tbBtnZoomIn
        '
        Me.tbBtnZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnZoomIn.Image = CType(resources.GetObject("tbBtnZoomIn.Image"), System.Drawing.Image)
        Me.tbBtnZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnZoomIn.Name = "tbBtnZoomIn"
        Me.tbBtnZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnZoomIn.Text = "Zoom In"
        '
        'tbBtnZoomOut
        '
        Me.tbBtnZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnZoomOut.Image = CType(resources.GetObject("tbBtnZoomOut.Image"), System.Drawing.Image)
        Me.tbBtnZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnZoomOut.Name = "tbBtnZoomOut"
        Me.tbBtnZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnZoomOut.Text = "Zoom Out"
        '
        'tbBtnZoomExtents
        '
        Me.tbBtnZoomExtents.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnZoomExtents.Image = CType(resources.GetObject("tbBtnZoomExtents.Image"), System.Drawing.Image)
        Me.tbBtnZoomExtents.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnZoomExtents.Name = "tbBtnZoomExtents"
        Me.tbBtnZoomExtents.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnZoomExtents.Text = "Zoom Extents"
        '
        'btBtnPanOrigin
        '
        Me.btBtnPanOrigin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btBtnPanOrigin.Image = CType(resources.GetObject("btBtnPanOrigin.Image"), System.Drawing.Image)
        Me.btBtnPanOrigin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btBtnPanOrigin.Name = "btBtnPanOrigin"
        Me.btBtnPanOrigin.Size = New System.Drawing.Size(23, 22)
        Me.btBtnPanOrigin.Text = "Zoom Origin"
        '
        'ctlCADPictureBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.pnlBorder)
        Me.Name = "ctlCADPictureBox"
        Me.Size = New System.Drawing.Size(600, 365)
        Me.pnlBorder.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBorder As System.Windows.Forms.Panel
    Friend WithEvents btnPanRight As System.Windows.Forms.Button
    Friend WithEvents btnPanDown As System.Windows.Forms.Button
    Friend WithEvents btnPanUp As System.Windows.Forms.Button
    Friend WithEvents btnPanLeft As System.Windows.Forms.Button
    Friend WithEvents imgListButtons As System.Windows.Forms.ImageList
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tbBtnLayoutFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnLayoutPrev As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnLayoutNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnLayoutLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomAndPan As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomExtents As System.Windows.Forms.ToolStripButton
    Friend WithEvents btBtnPanOrigin As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbLblLayout As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tbCmbLayout As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cadPicBox As CADImport.FaceModule.CADPictureBox

End Class
