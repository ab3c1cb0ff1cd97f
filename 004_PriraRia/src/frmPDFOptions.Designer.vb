<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPDFOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPDFOptions))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tbBtnPageFirst = New System.Windows.Forms.ToolStripButton()
        Me.tbBtnPagePrev = New System.Windows.Forms.ToolStripButton()
        Me.tbLblPage = New System.Windows.Forms.ToolStripLabel()
        Me.tbBtnPageNext = New System.Windows.Forms.ToolStripButton()
        Me.tbBtnPageLast = New System.Windows.Forms.ToolStripButton()
        Me.tbSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbBtnPanAndScan = New System.Windows.Forms.ToolStripButton()
        Me.tbBtnZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.tbBtnZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.tbBtnZoomMarquee = New System.Windows.Forms.ToolStripButton()
        Me.tbBtnZoomFitPercent100 = New System.Windows.Forms.ToolStripButton()
        Me.tbBtnZoomFitVisible = New System.Windows.Forms.ToolStripButton()
        Me.tbBtnZoomFitWidth = New System.Windows.Forms.ToolStripButton()
        Me.tbBtnZoomFitHeight = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbBtnAddMeasureUnit = New System.Windows.Forms.ToolStripButton()
        Me.tbBtnRemoveMeasureUnit = New System.Windows.Forms.ToolStripButton()
        Me.tbLblLengthMeasureUnit = New System.Windows.Forms.ToolStripLabel()
        Me.pdfView = New O2S.Components.PDFView4NET.PDFPageView()
        Me.pdfDoc = New O2S.Components.PDFView4NET.PDFDocument(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        Me.Panel1.Controls.Add(Me.pdfView)
        Me.Panel1.Location = New System.Drawing.Point(10, 11)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(852, 622)
        Me.Panel1.TabIndex = 9
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbBtnPageFirst, Me.tbBtnPagePrev, Me.tbLblPage, Me.tbBtnPageNext, Me.tbBtnPageLast, Me.tbSep2, Me.tbBtnPanAndScan, Me.tbBtnZoomIn, Me.tbBtnZoomOut, Me.tbBtnZoomMarquee, Me.tbBtnZoomFitPercent100, Me.tbBtnZoomFitVisible, Me.tbBtnZoomFitWidth, Me.tbBtnZoomFitHeight, Me.ToolStripSeparator1, Me.tbBtnAddMeasureUnit, Me.tbBtnRemoveMeasureUnit, Me.tbLblLengthMeasureUnit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(852, 25)
        Me.ToolStrip1.TabIndex = 4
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
        'tbBtnPanAndScan
        '
        Me.tbBtnPanAndScan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnPanAndScan.Image = CType(resources.GetObject("tbBtnPanAndScan.Image"), System.Drawing.Image)
        Me.tbBtnPanAndScan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnPanAndScan.Name = "tbBtnPanAndScan"
        Me.tbBtnPanAndScan.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnPanAndScan.Text = "Pan && Scan"
        '
        'tbBtnZoomIn
        '
        Me.tbBtnZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnZoomIn.Image = CType(resources.GetObject("tbBtnZoomIn.Image"), System.Drawing.Image)
        Me.tbBtnZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnZoomIn.Name = "tbBtnZoomIn"
        Me.tbBtnZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnZoomIn.Text = "Zoom In Mode"
        '
        'tbBtnZoomOut
        '
        Me.tbBtnZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnZoomOut.Image = CType(resources.GetObject("tbBtnZoomOut.Image"), System.Drawing.Image)
        Me.tbBtnZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnZoomOut.Name = "tbBtnZoomOut"
        Me.tbBtnZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnZoomOut.Text = "Zoom Out Mode"
        '
        'tbBtnZoomMarquee
        '
        Me.tbBtnZoomMarquee.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnZoomMarquee.Image = CType(resources.GetObject("tbBtnZoomMarquee.Image"), System.Drawing.Image)
        Me.tbBtnZoomMarquee.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnZoomMarquee.Name = "tbBtnZoomMarquee"
        Me.tbBtnZoomMarquee.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnZoomMarquee.Text = "Zoom Marquee Mode"
        '
        'tbBtnZoomFitPercent100
        '
        Me.tbBtnZoomFitPercent100.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnZoomFitPercent100.Image = CType(resources.GetObject("tbBtnZoomFitPercent100.Image"), System.Drawing.Image)
        Me.tbBtnZoomFitPercent100.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnZoomFitPercent100.Name = "tbBtnZoomFitPercent100"
        Me.tbBtnZoomFitPercent100.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnZoomFitPercent100.Text = "Zoom Actual Size"
        '
        'tbBtnZoomFitVisible
        '
        Me.tbBtnZoomFitVisible.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnZoomFitVisible.Image = CType(resources.GetObject("tbBtnZoomFitVisible.Image"), System.Drawing.Image)
        Me.tbBtnZoomFitVisible.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnZoomFitVisible.Name = "tbBtnZoomFitVisible"
        Me.tbBtnZoomFitVisible.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnZoomFitVisible.Text = "Zoom Fit Visible"
        '
        'tbBtnZoomFitWidth
        '
        Me.tbBtnZoomFitWidth.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnZoomFitWidth.Image = CType(resources.GetObject("tbBtnZoomFitWidth.Image"), System.Drawing.Image)
        Me.tbBtnZoomFitWidth.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnZoomFitWidth.Name = "tbBtnZoomFitWidth"
        Me.tbBtnZoomFitWidth.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnZoomFitWidth.Text = "Zoom Fit Width"
        '
        'tbBtnZoomFitHeight
        '
        Me.tbBtnZoomFitHeight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBtnZoomFitHeight.Image = CType(resources.GetObject("tbBtnZoomFitHeight.Image"), System.Drawing.Image)
        Me.tbBtnZoomFitHeight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBtnZoomFitHeight.Name = "tbBtnZoomFitHeight"
        Me.tbBtnZoomFitHeight.Size = New System.Drawing.Size(23, 22)
        Me.tbBtnZoomFitHeight.Text = "Zoom Fit Height"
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
        Me.tbLblLengthMeasureUnit.Size = New System.Drawing.Size(165, 22)
        Me.tbLblLengthMeasureUnit.Text = "Length of measure unit in metres"
        '
        'pdfView
        '
        Me.pdfView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pdfView.BackColor = System.Drawing.SystemColors.Control
        Me.pdfView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pdfView.DefaultEllipseAnnotationBorderWidth = 1.0R
        Me.pdfView.DefaultInkAnnotationWidth = 1.0R
        Me.pdfView.DefaultRectangleAnnotationBorderWidth = 1.0R
        Me.pdfView.Document = Me.pdfDoc
        Me.pdfView.DownscaleLargeImages = False
        Me.pdfView.EnableRepeatedKeys = False
        Me.pdfView.Location = New System.Drawing.Point(0, 25)
        Me.pdfView.Name = "pdfView"
        Me.pdfView.PageNumber = 0
        Me.pdfView.RenderingProgressColor = System.Drawing.Color.Empty
        Me.pdfView.RequiredFormFieldHighlightColor = System.Drawing.Color.Empty
        Me.pdfView.ScrollPosition = New System.Drawing.Point(0, 0)
        Me.pdfView.Size = New System.Drawing.Size(852, 597)
        Me.pdfView.SubstituteFonts = Nothing
        Me.pdfView.TabIndex = 0
        Me.pdfView.WorkMode = CType(0, O2S.Components.PDFView4NET.UserInteractiveWorkMode)
        Me.pdfView.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.FitVisible
        '
        'pdfDoc
        '
        Me.pdfDoc.Metadata = Nothing
        Me.pdfDoc.PageLayout = O2S.Components.PDFView4NET.PDFPageLayout.SinglePage
        Me.pdfDoc.PageMode = O2S.Components.PDFView4NET.PDFPageMode.Normal
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Location = New System.Drawing.Point(644, 644)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(106, 36)
        Me.cmdOK.TabIndex = 11
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Location = New System.Drawing.Point(756, 644)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(106, 36)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'frmPDFOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(882, 692)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Panel1)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(890, 719)
        Me.Name = "frmPDFOptions"
        Me.ShowInTaskbar = False
        Me.Text = "PDF Import Settings"
        Me.Panel1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pdfView As O2S.Components.PDFView4NET.PDFPageView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tbBtnPageFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnPagePrev As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbLblPage As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tbBtnPageNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnPageLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbBtnPanAndScan As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomMarquee As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomFitPercent100 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomFitVisible As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomFitWidth As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnZoomFitHeight As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBtnAddMeasureUnit As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents pdfDoc As O2S.Components.PDFView4NET.PDFDocument
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbBtnRemoveMeasureUnit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbLblLengthMeasureUnit As System.Windows.Forms.ToolStripLabel
End Class
