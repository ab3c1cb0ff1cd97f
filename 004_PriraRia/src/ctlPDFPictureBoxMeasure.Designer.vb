<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlPDFPictureBoxMeasure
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlPDFPictureBoxMeasure))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tbBtnPageFirst = New System.Windows.Forms.ToolStripButton
        Me.tbBtnPagePrev = New System.Windows.Forms.ToolStripButton
        Me.tbLblPage = New System.Windows.Forms.ToolStripLabel
        Me.tbBtnPageNext = New System.Windows.Forms.ToolStripButton
        Me.tbBtnPageLast = New System.Windows.Forms.ToolStripButton
        Me.tbSep2 = New System.Windows.Forms.ToolStripSeparator
        Me.tbBtnZoomAndPan = New System.Windows.Forms.ToolStripButton
        Me.tbBtnZoomIn = New System.Windows.Forms.ToolStripButton
        Me.tbBtnZoomOut = New System.Windows.Forms.ToolStripButton
        Me.tbBtnZoomExtents = New System.Windows.Forms.ToolStripButton
        Me.btBtnPanOrigin = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tbBtnAddMeasureUnit = New System.Windows.Forms.ToolStripButton
        Me.tbBtnRemoveMeasureUnit = New System.Windows.Forms.ToolStripButton
        Me.tbLblLengthMeasureUnit = New System.Windows.Forms.ToolStripLabel
        Me.imgListButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlBorder = New System.Windows.Forms.Panel
        Me.pnlPictureBox = New ctlPanelDoubleBuffer
        Me.btnPanRight = New System.Windows.Forms.Button
        Me.btnPanDown = New System.Windows.Forms.Button
        Me.btnPanUp = New System.Windows.Forms.Button
        Me.btnPanLeft = New System.Windows.Forms.Button
        Me.ToolStrip1.SuspendLayout()
        Me.pnlBorder.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbBtnPageFirst, Me.tbBtnPagePrev, Me.tbLblPage, Me.tbBtnPageNext, Me.tbBtnPageLast, Me.tbSep2, Me.tbBtnZoomAndPan, Me.tbBtnZoomIn, Me.tbBtnZoomOut, Me.tbBtnZoomExtents, Me.btBtnPanOrigin, Me.ToolStripSeparator1, Me.tbBtnAddMeasureUnit, Me.tbBtnRemoveMeasureUnit, Me.tbLblLengthMeasureUnit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(600, 25)
        Me.ToolStrip1.TabIndex = 13
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tbBtnPageFirst
        '
        Me.tbBtnPageFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnPageFirst.Image = CType(resources.GetObject("tbBtnPageFirst.Image"), System.Drawing.Image)
        Me.tbBtnPageFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnPageFirst.Name = "tbBtnPageFirst"
        Me.tbBtnPageFirst.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnPageFirst.Text = "Go to first page"
        '
        'tbBtnPagePrev
        '
        Me.tbBtnPagePrev.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnPagePrev.Image = CType(resources.GetObject("tbBtnPagePrev.Image"), System.Drawing.Image)
        Me.tbBtnPagePrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnPagePrev.Name = "tbBtnPagePrev"
        Me.tbBtnPagePrev.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnPagePrev.Text = "Go to previous page"
        '
        'tbLblPage
        '
        Me.tbLblPage.AutoSize = False
        Me.tbLblPage.Name = "tbLblPage"
        Me.tbLblPage.Size = New System.Drawing.Size(100, 22)
        Me.tbLblPage.Text = "Page 999 / 999"
        '
        'tbBtnPageNext
        '
        Me.tbBtnPageNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnPageNext.Image = CType(resources.GetObject("tbBtnPageNext.Image"), System.Drawing.Image)
        Me.tbBtnPageNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnPageNext.Name = "tbBtnPageNext"
        Me.tbBtnPageNext.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnPageNext.Text = "Go to next page"
        '
        'tbBtnPageLast
        '
        Me.tbBtnPageLast.Checked = True
        Me.tbBtnPageLast.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbBtnPageLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnPageLast.Image = CType(resources.GetObject("tbBtnPageLast.Image"), System.Drawing.Image)
        Me.tbBtnPageLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnPageLast.Name = "tbBtnPageLast"
        Me.tbBtnPageLast.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnPageLast.Text = "Go to last page"
        '
        'tbSep2
        '
        Me.tbSep2.Name = "tbSep2"
        Me.tbSep2.Size = New System.Drawing.Size(6, 25)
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
        Me.btBtnPanOrigin.Text = "Pan Origin"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tbBtnAddMeasureUnit
        '
        Me.tbBtnAddMeasureUnit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnAddMeasureUnit.Image = CType(resources.GetObject("tbBtnAddMeasureUnit.Image"), System.Drawing.Image)
        Me.tbBtnAddMeasureUnit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnAddMeasureUnit.Name = "tbBtnAddMeasureUnit"
        Me.tbBtnAddMeasureUnit.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnAddMeasureUnit.Text = "Add measure unit mode"
        '
        'tbBtnRemoveMeasureUnit
        '
        Me.tbBtnRemoveMeasureUnit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnRemoveMeasureUnit.Image = CType(resources.GetObject("tbBtnRemoveMeasureUnit.Image"), System.Drawing.Image)
        Me.tbBtnRemoveMeasureUnit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnRemoveMeasureUnit.Name = "tbBtnRemoveMeasureUnit"
        Me.tbBtnRemoveMeasureUnit.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnRemoveMeasureUnit.Text = "Remove measure unit"
        '
        'tbLblLengthMeasureUnit
        '
        Me.tbLblLengthMeasureUnit.Name = "tbLblLengthMeasureUnit"
        Me.tbLblLengthMeasureUnit.Size = New System.Drawing.Size(182, 22)
        Me.tbLblLengthMeasureUnit.Text = "Length of measure unit in metres"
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
        'pnlBorder
        '
        Me.pnlBorder.BackColor = System.Drawing.Color.White
        Me.pnlBorder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBorder.Controls.Add(Me.pnlPictureBox)
        Me.pnlBorder.Controls.Add(Me.btnPanRight)
        Me.pnlBorder.Controls.Add(Me.btnPanDown)
        Me.pnlBorder.Controls.Add(Me.btnPanUp)
        Me.pnlBorder.Controls.Add(Me.btnPanLeft)
        Me.pnlBorder.Location = New System.Drawing.Point(0, 25)
        Me.pnlBorder.Name = "pnlBorder"
        Me.pnlBorder.Size = New System.Drawing.Size(600, 340)
        Me.pnlBorder.TabIndex = 14
        '
        'pnlPictureBox
        '
        Me.pnlPictureBox.BackColor = System.Drawing.Color.White
        Me.pnlPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPictureBox.Location = New System.Drawing.Point(16, 16)
        Me.pnlPictureBox.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlPictureBox.Name = "pnlPictureBox"
        Me.pnlPictureBox.Size = New System.Drawing.Size(568, 308)
        Me.pnlPictureBox.TabIndex = 15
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
        'ctlPDFPictureBoxMeasure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlBorder)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ctlPDFPictureBoxMeasure"
        Me.Size = New System.Drawing.Size(600, 365)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlBorder.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tbBtnZoomAndPan As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomExtents As System.Windows.Forms.ToolStripButton
    Friend WithEvents btBtnPanOrigin As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbBtnAddMeasureUnit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnRemoveMeasureUnit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbLblLengthMeasureUnit As System.Windows.Forms.ToolStripLabel
    Friend WithEvents imgListButtons As System.Windows.Forms.ImageList
    Friend WithEvents pnlBorder As System.Windows.Forms.Panel
    Friend WithEvents pnlPictureBox As ctlPanelDoubleBuffer
    Friend WithEvents btnPanRight As System.Windows.Forms.Button
    Friend WithEvents btnPanDown As System.Windows.Forms.Button
    Friend WithEvents btnPanUp As System.Windows.Forms.Button
    Friend WithEvents btnPanLeft As System.Windows.Forms.Button
    Friend WithEvents tbSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbBtnPageLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnPageNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbLblPage As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tbBtnPagePrev As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnPageFirst As System.Windows.Forms.ToolStripButton
End Class
