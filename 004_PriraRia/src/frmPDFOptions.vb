Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations

Public Class frmPDFOptions

    ''' <summary>
    ''' Resolution in dpi of the bitmap stored for the selected page. The scale factor refers to
    ''' pixels of that bitmap.
    ''' </summary>
    Const RESOLUTION_DEFAULT As Integer = 300
    ''' <summary>
    ''' Fixed zoom step in percentage points per wheel event, whatever the size of the wheel delta.
    ''' </summary>
    Const ZOOM_MOUSE_WHEEL_PERCENT_DELTA As Integer = 5

    ''' <summary>
    ''' Together with the author constant this tags the lines this dialog draws. Only annotations
    ''' with both values are treated as scale lines, so other line annotations in the PDF are never
    ''' removed.
    ''' </summary>
    Const BD_CC_PDF_LINE_ANNOTATION_SUBJECT As String = "BD_CC_PDF_LINE_ANNOTATION_SUBJECT"
    Const BD_CC_PDF_LINE_ANNOTATION_AUTHOR As String = "BD_CC_PDF_IMPORT"

    ''' <summary>
    ''' Starts True, so closing the dialog any way other than a valid OK (Cancel, Escape or the
    ''' close box) counts as cancelled.
    ''' </summary>
    Private mvarCancelPressed As Boolean = True
    Private mvarPDFLoadSuccess As Boolean = False

    Private nudLengthMeasureUnitInMetres As ctlNumericUpDown = Nothing
    Private tbNudLengthMeasureUnitInMetres As System.Windows.Forms.ToolStripControlHost = Nothing

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.StartPosition = FormStartPosition.CenterParent

        nudLengthMeasureUnitInMetres = New ctlNumericUpDown
        ' Range is 0 to 999999 with 5 decimals, so the smallest step is 0.00001 m.
        nudLengthMeasureUnitInMetres.Maximum = 999999
        nudLengthMeasureUnitInMetres.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.String
        nudLengthMeasureUnitInMetres.ValueNameString = "Length of measure unit in metres"
        nudLengthMeasureUnitInMetres.AutoSize = False
        nudLengthMeasureUnitInMetres.Size = New System.Drawing.Size(156, 22)
        nudLengthMeasureUnitInMetres.DecimalPlaces = 5
        nudLengthMeasureUnitInMetres.Value = 0

        ' The numeric box is hosted in the toolbar and appended after the designer items, so it
        ' sits to the right of its label.
        tbNudLengthMeasureUnitInMetres = New System.Windows.Forms.ToolStripControlHost(nudLengthMeasureUnitInMetres)
        tbNudLengthMeasureUnitInMetres.Name = "tbNudLengthMeasureUnitInMetres"

        Me.ToolStrip1.Items.Add(tbNudLengthMeasureUnitInMetres)

        ' Licensing is applied to the document before MyDisplay loads anything into it.
        Call basGlobal.LicensePDFView4NET(Me.pdfDoc)

    End Sub

    Public Function MyDisplay(ByVal pOwner As IWin32Window) As Boolean

        Dim lRetBoolean As Boolean = False
        Dim lPDFPageBitmap As Bitmap = Nothing
        Dim lIsImageOK As Boolean = False
        Dim lScaleFactorResolutionOnly As Double = 1.0
        Dim lPDFPage As PDFPage = Nothing
        Dim lPDFLineAnnotation As PDFLineAnnotation = Nothing
        Dim lLengthLineAnnotation As Double = 0.0

        ' Until a load succeeds, UpdateToolbarAndDisplay returns without touching the toolbar,
        ' even when viewer events fire.
        mvarPDFLoadSuccess = False

        'Set icon of form
        Me.Icon = g_MainForm.Icon

        'load the pdf
        Try
            ' Rewinds the shared stream so the whole document is loaded, even when the stream was
            ' read or written before.
            g_PDFDocumentMemoryStream.Seek(0, IO.SeekOrigin.Begin)
            Me.pdfDoc.Load(g_PDFDocumentMemoryStream)
            mvarPDFLoadSuccess = True
        Catch ex As Exception
            ' A load failure always leaves this method through the exception, which carries the
            ' global file name.
            Throw New clsPDFFileLoadErrorException(g_PDFDocumentFileName, ex)
        End Try

        If mvarPDFLoadSuccess Then

            'remove the line annotations
            RemoveAllLineAnnotationsFromPDFDocument(Me.pdfDoc)

            'set the display layout
            Me.pdfView.PageDisplayLayout = PDFPageDisplayLayout.OneColumn

            'set pan mode
            Me.pdfView.WorkMode = UserInteractiveWorkMode.Pan
            Me.pdfView.ZoomMode = PDFZoomMode.FitVisible

            'update the toolbar and the content of the viewer
            UpdateToolbarAndDisplay()

            'display form as modal
            ShowDialogWithDoEventsAfterwards(Me, pOwner)

            If Not mvarCancelPressed Then
                'set image resolution, create the image and the scale factor
                Dim ImageResolution As Integer = RESOLUTION_DEFAULT

                ' PageNumber is zero-based and still names the page shown when OK was pressed. OK
                ' only closes the dialog when this page holds a scale line and the length is not
                ' zero.
                lPDFPage = Me.pdfDoc.Pages(Me.pdfView.PageNumber)

                'get the PDFLineAnnotation for the scale
                lPDFLineAnnotation = GetPDFLineAnnotationForScaleFromPage(lPDFPage)

                'calculate the length of the PDFLineAnnotation in units
                lLengthLineAnnotation = CalcLengthPDFLineAnnotation(lPDFLineAnnotation)

                'remove the line annotations
                RemoveAllLineAnnotationsFromPDFDocument(Me.pdfDoc)

                'convert the current pdf page to an image
                Try
                    'convert the PDFPage to an image with the entered image resolution
                    lPDFPageBitmap = lPDFPage.ConvertToImage(ImageResolution)
                    lIsImageOK = True
                Catch ex As Exception
                    Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
                    lIsImageOK = False
                End Try

                If lIsImageOK Then

                    'release the bitmap object
                    If Not g_PDFDocumentSelectedPageImage Is Nothing Then
                        ' The previous page bitmap is disposed before the global is replaced.
                        g_PDFDocumentSelectedPageImage.Dispose()
                    End If
                    g_PDFDocumentSelectedPageImage = Nothing

                    'set the image for the PDF page
                    g_PDFDocumentSelectedPageImage = lPDFPageBitmap
                    ' Stored zero-based, as the viewer reports it.
                    g_PDFDocumentSelectedPageNumber = Me.pdfView.PageNumber

                    'calculate the final scale factor
                    Dim lPDFPageActualWidth As Double = 0.0
                    Dim lPDFPageActualHeight As Double = 0.0

                    ' For quarter turns the page's Width and Height are swapped before they are
                    ' compared with the bitmap's width and height. Any other rotation value leaves
                    ' both at 0.0.
                    Select Case lPDFPage.Rotation
                        Case PDFPageRotation.Rotation_0, PDFPageRotation.Rotation_180
                            lPDFPageActualWidth = lPDFPage.Width
                            lPDFPageActualHeight = lPDFPage.Height
                        Case PDFPageRotation.Rotation_90, PDFPageRotation.Rotation_270
                            lPDFPageActualWidth = lPDFPage.Height
                            lPDFPageActualHeight = lPDFPage.Width
                    End Select

                    'scale factors for only resolution conversion
                    lScaleFactorResolutionOnly = Max(Div(lPDFPageBitmap.Width, lPDFPageActualWidth), Div(lPDFPageBitmap.Height, lPDFPageActualHeight))

                    'add the final scale factor
                    Dim lLengthMeasureUnitInMetres As Double = Convert.ToDouble(Me.nudLengthMeasureUnitInMetres.Value)


                    ' Metres per bitmap pixel: the entered length divided by the line length
                    ' converted from page units to pixels. For example, a 200-unit line on a page
                    ' whose bitmap holds 4.0 pixels per unit spans 800 pixels, so 10 m gives 10 /
                    ' 800 = 0.0125 m per pixel.
                    g_PDFDocumentSelectedPageScaleFactor = Div(lLengthMeasureUnitInMetres, lLengthLineAnnotation * lScaleFactorResolutionOnly)

                    'success
                    lRetBoolean = True
                Else
                    'notice that the PDFPage cannot be converted to an image

                    'release the bitmap object
                    If Not g_PDFDocumentSelectedPageImage Is Nothing Then
                        g_PDFDocumentSelectedPageImage.Dispose()
                    End If
                    g_PDFDocumentSelectedPageImage = Nothing
                    ' A page number of -1 and a factor of 1.0 mark that no page image is selected.
                    g_PDFDocumentSelectedPageNumber = -1
                    g_PDFDocumentSelectedPageScaleFactor = 1.0

                    'no success
                    lRetBoolean = False
                End If
            End If 'if not cancelled
        Else
            lRetBoolean = False
        End If 'if pdf load success

        MyDisplay = lRetBoolean
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim lMsgBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
        Dim lMessage As String


        If Me.CountLineAnnotationsOnPDFPage(Me.pdfDoc.Pages(Me.pdfView.PageNumber)) = 0 Then
            lMsgBuilder.Append(String.Format("Please add a measure unit on the current page {0}.", Me.pdfView.PageNumber + 1))
            lMsgBuilder.Append(vbNewLine.ToString)
        End If

        ' Zero is the initial value and stands for "not entered". It would also make the scale
        ' factor zero.
        If Convert.ToDouble(Me.nudLengthMeasureUnitInMetres.Value) = 0 Then
            lMsgBuilder.Append("Please enter the length of the measure unit in metres.")
            lMsgBuilder.Append(vbNewLine.ToString)
        End If

        ' Trim drops the trailing newline, so an empty message means both checks passed.
        lMessage = lMsgBuilder.ToString().Trim

        If lMessage.Length > 0 Then
            MsgBox(lMessage, MsgBoxStyle.Exclamation, Nothing)
        Else
            ' Hide ends ShowDialog without disposing the form, so pdfDoc stays loaded for
            ' rendering the page in MyDisplay.
            mvarCancelPressed = False
            Me.Hide()
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        mvarCancelPressed = True
        Me.Hide()

    End Sub

    Private Sub tbBtnZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBtnZoomIn.Click

        'set zoom in mode
        Me.pdfView.WorkMode = UserInteractiveWorkMode.ZoomIn

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub tbBtnZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBtnZoomOut.Click

        'set zoom out mode
        Me.pdfView.WorkMode = UserInteractiveWorkMode.ZoomOut

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub tbBtnZoomMarquee_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbBtnZoomMarquee.Click

        'set zoom marquee mode
        Me.pdfView.WorkMode = UserInteractiveWorkMode.Marquee

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub tbBtnZoomFitHeight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBtnZoomFitHeight.Click

        'set zoom mode
        Me.pdfView.ZoomMode = PDFZoomMode.FitHeight

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub tbBtnZoomFitWidth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBtnZoomFitWidth.Click

        'set zoom mode
        Me.pdfView.ZoomMode = PDFZoomMode.FitWidth

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub pdfView_AfterAnnotationAdd(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AfterAnnotationAddEventArgs) Handles pdfView.AfterAnnotationAdd

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub pdfView_AfterAnnotationMove(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AfterAnnotationMoveEventArgs) Handles pdfView.AfterAnnotationMove

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub pdfView_AfterAnnotationResize(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AfterAnnotationResizeEventArgs) Handles pdfView.AfterAnnotationResize

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub pdfView_AnnotationClick(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AnnotationClickEventArgs) Handles pdfView.AnnotationClick

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub pdfView_AnnotationContextMenu(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AnnotationContextMenuEventArgs) Handles pdfView.AnnotationContextMenu

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub pdfView_AnnotationDoubleClick(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AnnotationClickEventArgs) Handles pdfView.AnnotationDoubleClick

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub pdfView_AnnotationToolTipDraw(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AnnotationToolTipDrawEventArgs) Handles pdfView.AnnotationToolTipDraw

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub pdfView_AnnotationToolTipPopup(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AnnotationToolTipPopupEventArgs) Handles pdfView.AnnotationToolTipPopup

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    ''' <summary>
    ''' Adding any annotation first removes the earlier scale line on this page, so a page never
    ''' holds more than one. The new line is tagged with the author and subject constants. Without
    ''' them it would not be counted, read or removed by the helpers below, and OK would refuse the
    ''' page.
    ''' </summary>
    Private Sub pdfView_BeforeAnnotationAdd(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.BeforeAnnotationAddEventArgs) Handles pdfView.BeforeAnnotationAdd
        Dim lPDFPage As PDFPage = Me.pdfDoc.Pages(Me.pdfView.PageNumber)
        Dim lLineAnnotation As PDFLineAnnotation = Nothing

        'remove all annotations from the current page
        RemoveAllLineAnnotationsFromPDFPage(lPDFPage)

        'create new line annotation and set its properties
        If Not e.Annotation Is Nothing AndAlso TypeOf e.Annotation Is PDFLineAnnotation Then
            'set annotation
            lLineAnnotation = CType(e.Annotation, PDFLineAnnotation)

            'set the line width
            lLineAnnotation.LineWidth = 1

            'set line end
            lLineAnnotation.BeginLineStyle = CType(4, PDFLineEndingStyle)
            lLineAnnotation.EndLineStyle = CType(4, PDFLineEndingStyle)

            'set common line color
            lLineAnnotation.InteriorColor = New O2S.Components.PDFView4NET.Graphics.PDFRgbColor(255, 0, 0)

            'set Subject and Author property to retrieve the line annotations from the pdf page
            lLineAnnotation.Author = BD_CC_PDF_LINE_ANNOTATION_AUTHOR
            lLineAnnotation.Subject = BD_CC_PDF_LINE_ANNOTATION_SUBJECT

        End If

    End Sub

    Private Sub pdfView_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pdfView.MouseEnter
        ' The cursor follows the work mode: a hand for panning, a cross for drawing a line, and
        ' the default otherwise.
        If Me.pdfView.WorkMode = UserInteractiveWorkMode.Pan Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Hand
            Me.pdfView.Cursor = System.Windows.Forms.Cursors.Hand
        ElseIf Me.pdfView.WorkMode = UserInteractiveWorkMode.AddLine Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Cross
            Me.pdfView.Cursor = System.Windows.Forms.Cursors.Cross
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Me.pdfView.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub pdfView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pdfView.MouseLeave
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Me.pdfView.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub pdfView_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pdfView.MouseWheel
        ' Any positive delta zooms in by one step, and zero or a negative delta zooms out.
        If e.Delta > 0 Then
            Call HandleZoomIn()
        Else
            Call HandleZoomOut()
        End If
    End Sub

    Private Sub pdfView_PageNumberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pdfView.PageNumberChanged
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub pdfView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pdfView.Resize
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub pdfView_ZoomChanged(ByVal sender As Object, ByVal e As EventArgs) Handles pdfView.ZoomChanged
        UpdateToolbarAndDisplay()
    End Sub

    ''' <summary>
    ''' The 100 % button shows checked only when the mode is Custom and Zoom is exactly 100, so both
    ''' are set here.
    ''' </summary>
    Private Sub tbBtnZoomFitPercent100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnZoomFitPercent100.Click

        'set zoom mode
        Me.pdfView.ZoomMode = PDFZoomMode.Custom

        'update the toolbar and the content of the viewer
        Me.pdfView.Zoom = 100
        UpdateToolbarAndDisplay()

    End Sub

    Private Sub tbBtnZoomFitVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnZoomFitVisible.Click

        'set zoom mode
        Me.pdfView.ZoomMode = PDFZoomMode.FitVisible

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()

    End Sub

    Private Sub tbBtnPanAndScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnPanAndScan.Click

        'set pan mode
        Me.pdfView.WorkMode = UserInteractiveWorkMode.Pan

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()

    End Sub

    Private Sub tbBtnAddMeasureUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnAddMeasureUnit.Click
        'set add line annotation mode
        Me.pdfView.WorkMode = UserInteractiveWorkMode.AddLine

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub UpdateToolbarAndDisplay()
        Dim lCurrentPageAndPageCount As String = ""

        If mvarPDFLoadSuccess Then

            'set the toolbar
            Me.tbBtnZoomFitWidth.Checked = (Me.pdfView.ZoomMode = PDFZoomMode.FitWidth)
            Me.tbBtnZoomFitHeight.Checked = (Me.pdfView.ZoomMode = PDFZoomMode.FitHeight)
            Me.tbBtnZoomFitVisible.Checked = (Me.pdfView.ZoomMode = PDFZoomMode.FitVisible)
            Me.tbBtnZoomFitPercent100.Checked = (Me.pdfView.ZoomMode = PDFZoomMode.Custom And Me.pdfView.Zoom = 100)

            Me.tbBtnZoomIn.Checked = (Me.pdfView.WorkMode = UserInteractiveWorkMode.ZoomIn)
            Me.tbBtnZoomOut.Checked = (Me.pdfView.WorkMode = UserInteractiveWorkMode.ZoomOut)
            Me.tbBtnZoomMarquee.Checked = (Me.pdfView.WorkMode = UserInteractiveWorkMode.Marquee)
            Me.tbBtnPanAndScan.Checked = (Me.pdfView.WorkMode = UserInteractiveWorkMode.Pan)
            Me.tbBtnAddMeasureUnit.Checked = (Me.pdfView.WorkMode = UserInteractiveWorkMode.AddLine)

            If IsPDFDocumentLoaded() Then

                ' Page numbers are zero-based in the viewer and shown one-based.
                lCurrentPageAndPageCount = Me.pdfView.PageNumber + 1 & " / " & Me.pdfDoc.PageCount

                Me.cmdOK.Enabled = True
                Me.cmdOK.Text = "Use current page " & lCurrentPageAndPageCount

                Me.tbLblPage.Text = "Page " & lCurrentPageAndPageCount
                Me.tbBtnPageFirst.Enabled = True
                Me.tbBtnPagePrev.Enabled = (Me.pdfView.PageNumber > 0)
                Me.tbBtnPageNext.Enabled = (Me.pdfView.PageNumber < (Me.pdfDoc.PageCount - 1))
                Me.tbBtnPageLast.Enabled = True

            Else
                Me.cmdOK.Enabled = False
                Me.cmdOK.Text = "Please open a PDF file!"

                Me.tbLblPage.Text = "-"
                Me.tbBtnPageNext.Enabled = False
                Me.tbBtnPageLast.Enabled = False
                Me.tbBtnPageFirst.Enabled = False
                Me.tbBtnPagePrev.Enabled = False
            End If

            Dim lCurrentPDFPage As PDFPage = Nothing
            Dim objTextBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()


            If IsPDFDocumentLoaded() Then
                ' Guards the index before Pages is read. Outside the range both length controls
                ' are disabled.
                If Me.pdfView.PageNumber >= 0 And Me.pdfView.PageNumber < Me.pdfDoc.PageCount Then
                    lCurrentPDFPage = Me.pdfDoc.Pages(Me.pdfView.PageNumber)

                    ' enabled measure unit toolbar button
                    Dim lMeasureUnitExistsOnPage As Boolean = Me.CountLineAnnotationsOnPDFPage(lCurrentPDFPage) > 0
                    ' The length box is enabled only once a scale line exists on the shown page.
                    Me.tbLblLengthMeasureUnit.Enabled = lMeasureUnitExistsOnPage
                    Me.nudLengthMeasureUnitInMetres.Enabled = lMeasureUnitExistsOnPage

                    'add the dimension of the current PDFPage
                    objTextBuilder.Append("PDFPage dimensions: Width = " & lCurrentPDFPage.Width & ", Height = " & lCurrentPDFPage.Height)
                    objTextBuilder.Append(vbNewLine.ToString)

                    'get the annotations on the page
                    Dim mvarPDFAnnotations As Annotations.PDFAnnotationCollection = lCurrentPDFPage.Annotations

                    Dim iWork, iCount As Integer
                    Dim mvarPDFEllipseAnnotations As List(Of Annotations.PDFLineAnnotation) = New List(Of Annotations.PDFLineAnnotation)()

                    'get all PDFLineAnnotations across the page
                    For iWork = 0 To mvarPDFAnnotations.Count - 1
                        If TypeOf mvarPDFAnnotations(iWork) Is Annotations.PDFLineAnnotation Then
                            mvarPDFEllipseAnnotations.Add(CType(mvarPDFAnnotations(iWork), Annotations.PDFLineAnnotation))
                        End If
                    Next iWork

                    'iterate through the line annotations and write their rectangles
                    For iWork = 0 To mvarPDFEllipseAnnotations.Count - 1
                        'add the rectangle of the line annotation
                        objTextBuilder.Append("Line Annotation = " & mvarPDFEllipseAnnotations(iWork).PDFRectangle.ToString())
                        objTextBuilder.Append(vbNewLine.ToString)
                    Next iWork

                Else
                    Me.tbLblLengthMeasureUnit.Enabled = False
                    Me.nudLengthMeasureUnitInMetres.Enabled = False
                End If


            End If

        End If

    End Sub

    Private Sub tbBtnPageLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnPageLast.Click

        'set last page
        Me.pdfView.GoToLastPage()

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub tbBtnPageFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnPageFirst.Click

        'set first page
        Me.pdfView.GoToFirstPage()

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub tbBtnPagePrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnPagePrev.Click

        ' Checked again here so the viewer never steps before the first page.
        If Me.pdfView.PageNumber > 0 Then
            'set previous page
            Me.pdfView.GoToPrevPage()

            'update the toolbar and the content of the viewer
            UpdateToolbarAndDisplay()
        End If
    End Sub

    Private Sub tbBtnPageNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnPageNext.Click
        ' Checked again here so the viewer never steps past the last page.
        If Me.pdfView.PageNumber < (Me.pdfDoc.PageCount - 1) Then
            'set next page
            Me.pdfView.GoToNextPage()

            'update the toolbar and the content of the viewer
            UpdateToolbarAndDisplay()
        End If
    End Sub

    ''' <summary>
    ''' Clamps only the lower end to 10 percent, so larger values pass unchanged.
    ''' </summary>
    Private Function GetCorrectZoomValue(ByVal pZoom As Single) As Single
        Dim lRetSingle As Single

        Select Case pZoom
            Case Is < 10
                lRetSingle = 10
            Case Else
                lRetSingle = pZoom
        End Select

        GetCorrectZoomValue = lRetSingle
    End Function

    Private Sub HandleZoomIn()

        'set the zoom value
        Me.pdfView.Zoom = GetCorrectZoomValue(Me.pdfView.Zoom + ZOOM_MOUSE_WHEEL_PERCENT_DELTA)

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub HandleZoomOut()
        'set the zoom value
        Me.pdfView.Zoom = GetCorrectZoomValue(Me.pdfView.Zoom - ZOOM_MOUSE_WHEEL_PERCENT_DELTA)

        'update the toolbar and the content of the viewer
        UpdateToolbarAndDisplay()
    End Sub

    ''' <summary>
    ''' Matches are collected first and removed in a second pass, because removing inside the first
    ''' loop would shift later annotations down and skip them.
    ''' </summary>
    Private Sub RemoveAllLineAnnotationsFromPDFPage(ByRef pPDFPage As PDFPage)

        Dim lPDFEllipseAnnotation As Annotations.PDFLineAnnotation = Nothing
        Dim lPDFEllipseAnnotations As List(Of Annotations.PDFLineAnnotation) = New List(Of Annotations.PDFLineAnnotation)()
        Dim lPDFAnnotation As Annotations.PDFAnnotation

        'clear annotation list
        lPDFEllipseAnnotations.Clear()

        '1. GET ALL SCALING LINE ANNOTATIONS ON CURRENT PDFPage
        For iWork As Integer = 0 To pPDFPage.Annotations.Count - 1
            lPDFAnnotation = pPDFPage.Annotations(iWork)
            If Me.IsPDFLineAnnotationForScaling(lPDFAnnotation) Then
                lPDFEllipseAnnotations.Add(CType(lPDFAnnotation, PDFLineAnnotation))
            End If
        Next iWork

        '2. REMOVE ALL SCALING LINE ANNOTATIONS
        For iWork As Integer = 0 To lPDFEllipseAnnotations.Count - 1
            pPDFPage.Annotations.Remove(lPDFEllipseAnnotations(iWork))
        Next iWork
    End Sub

    ''' <summary>
    ''' True only for a line annotation whose author and subject both match the tag constants.
    ''' </summary>
    Private Function IsPDFLineAnnotationForScaling(ByVal pPDFAnnotation As Annotations.PDFAnnotation) As Boolean

        Dim lRetBoolean As Boolean
        Dim lPDFLineAnnotation As PDFLineAnnotation = Nothing

        lRetBoolean = False

        If TypeOf pPDFAnnotation Is PDFLineAnnotation Then
            lPDFLineAnnotation = CType(pPDFAnnotation, PDFLineAnnotation)
            lRetBoolean = (lPDFLineAnnotation.Author = BD_CC_PDF_LINE_ANNOTATION_AUTHOR AndAlso _
                           lPDFLineAnnotation.Subject = BD_CC_PDF_LINE_ANNOTATION_SUBJECT)
        End If

        IsPDFLineAnnotationForScaling = lRetBoolean
    End Function

    ''' <summary>
    ''' Called right after loading as well as after measuring, so tagged lines already in the loaded
    ''' PDF are dropped before the user sees the pages.
    ''' </summary>
    Private Sub RemoveAllLineAnnotationsFromPDFDocument(ByVal pPdfDoc As PDFDocument)

        Dim lPDFPage As PDFPage = Nothing

        '1. ITERATE ALL PAGES OF THE DOCUMENT
        For iWork As Integer = 0 To pPdfDoc.Pages.Count - 1
            lPDFPage = pPdfDoc.Pages(iWork)
            RemoveAllLineAnnotationsFromPDFPage(lPDFPage)
        Next iWork
    End Sub

    Private Function CountLineAnnotationsOnPDFPage(ByRef pPDFPage As PDFPage) As Integer
        Dim lNumLineAnnotations As Integer
        Dim lPDFAnnotation As Annotations.PDFAnnotation = Nothing

        lNumLineAnnotations = 0

        '1. ITERATE ALL ANNOTATIONS ON CURRENT PDFPage
        For iWork As Integer = 0 To pPDFPage.Annotations.Count - 1
            lPDFAnnotation = pPDFPage.Annotations(iWork)
            If Me.IsPDFLineAnnotationForScaling(lPDFAnnotation) Then
                lNumLineAnnotations += 1
            End If
        Next iWork

        CountLineAnnotationsOnPDFPage = lNumLineAnnotations
    End Function

    ''' <summary>
    ''' Returns the first scale line on the page, or Nothing when there is none.
    ''' </summary>
    Private Function GetPDFLineAnnotationForScaleFromPage(ByRef pPDFPage As PDFPage) As PDFLineAnnotation
        Dim lPDFAnnotation As Annotations.PDFAnnotation = Nothing
        Dim lPDFLineAnnotation As PDFLineAnnotation = Nothing


        '1. ITERATE ALL ANNOTATIONS ON CURRENT PDFPage
        For iWork As Integer = 0 To pPDFPage.Annotations.Count - 1
            lPDFAnnotation = pPDFPage.Annotations(iWork)
            If Me.IsPDFLineAnnotationForScaling(lPDFAnnotation) Then
                lPDFLineAnnotation = CType(lPDFAnnotation, PDFLineAnnotation)
                Exit For
            End If
        Next iWork

        GetPDFLineAnnotationForScaleFromPage = lPDFLineAnnotation
    End Function

    ''' <summary>
    ''' The length is the diagonal of the annotation's rectangle in page units, so a 300 x 400
    ''' rectangle gives 500. A Nothing argument throws.
    ''' </summary>
    Private Function CalcLengthPDFLineAnnotation(ByRef pPDFLineAnnotation As PDFLineAnnotation) As Double
        Dim lRectStart As PDFRectangle
        Dim lLength As Double

        lRectStart = pPDFLineAnnotation.PDFRectangle
        lLength = Math.Sqrt(Math.Pow(lRectStart.Width, 2) + Math.Pow(lRectStart.Height, 2))

        CalcLengthPDFLineAnnotation = lLength
    End Function

    ''' <summary>
    ''' Only the current page loses its scale line. Lines on other pages stay until MyDisplay
    ''' removes them all.
    ''' </summary>
    Private Sub tbBtnRemoveMeasureUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnRemoveMeasureUnit.Click
        Dim lPDFPage As PDFPage = Nothing

        If Me.pdfView.PageNumber >= 0 And Me.pdfView.PageNumber < Me.pdfDoc.PageCount Then
            lPDFPage = Me.pdfDoc.Pages(Me.pdfView.PageNumber)

            Me.RemoveAllLineAnnotationsFromPDFPage(lPDFPage)

            'update the toolbar and the content of the viewer
            UpdateToolbarAndDisplay()
        End If

    End Sub

End Class
