' Shows one page of a PDF document as an image that the user can zoom, pan and measure on, with a
' toolbar for paging, zoom and mode. A document set from outside is rendered page by page into
' _currentPageImage. The Paint handler draws that image centred on the abstract origin through the
' shared clsPictureBoxTransforms object. Every zoom, pan, page or mode change ends in
' UpdateToolbarAndDisplay, which syncs the toolbar and repaints. In ZoomAndPan mode a left drag
' pans and a right drag zooms; in AddMeasureUnit mode two left clicks define a line in picture
' coordinates, whose real length the user types into the hosted up-down box.
Imports O2S.Components.PDFView4NET

Public Class ctlPDFPictureBoxMeasure

    ''' <summary>
    ''' Passed to ConvertToImage when a page is rendered; a larger value gives a bigger image, which
    ''' ZoomExtents then scales to fit the panel.
    ''' </summary>
    Private Const RESOLUTION_DEFAULT As Integer = 300

    Private Shared PICTUREBOX_ORIGIN_COLOUR As Color = Color.DimGray

    ' Member variables
    Private _pdfDoc As PDFDocument
    Private _currentPageImage As Image
    ''' <summary>
    ''' Zero-based index into _pdfDoc.Pages; the toolbar shows it plus one.
    ''' </summary>
    Private _currentPageNumber As Integer

    Private _transforms As clsPictureBoxTransforms
    ''' <summary>
    ''' Screen position that anchors a drag: it moves along with every left-drag step but stays at
    ''' the press point during a right drag.
    ''' </summary>
    Private _zoomPanPosition As PointF
    ''' <summary>
    ''' Scale level of the transforms captured together with _zoomPanPosition; ZoomAbsolute works
    ''' out the new level as an offset from it.
    ''' </summary>
    Private _currentZoomScale As Integer
    ''' <summary>
    ''' Abstract point where Paint crosses the two dashed origin lines.
    ''' </summary>
    Private _origin As PointF
    ''' <summary>
    ''' Set on MouseDown and cleared on MouseUp for each button; the left and right flags decide
    ''' whether a drag pans or zooms in ZoomAndPan mode.
    ''' </summary>
    Private _mouseButtonPressedLeft As Boolean
    Private _mouseButtonPressedMiddle As Boolean
    Private _mouseButtonPressedRight As Boolean
    Private _mouseButtonPressedXButton1 As Boolean
    Private _mouseButtonPressedXButton2 As Boolean


    ''' <summary>
    ''' Interaction mode, shown by which of the two toolbar buttons is checked; it decides whether
    ''' mouse input zooms and pans or places measure points.
    ''' </summary>
    Enum ectlPictureBoxCustomMode

        ZoomAndPan
        AddMeasureUnit

    End Enum

    Private _currentMode As ectlPictureBoxCustomMode

    Private nudLengthMeasureUnitInMetres As ctlNumericUpDown
    Private tbNudLengthMeasureUnitInMetres As ToolStripControlHost

    ''' <summary>
    ''' True between the first and second left click of a measure; while it is set, Paint draws a
    ''' red line from the start point to the cursor.
    ''' </summary>
    Private _measureInProgress As Boolean
    ''' <summary>
    ''' Measure points are kept in picture (abstract) coordinates, so they stay fixed to the page
    ''' during zoom or pan; Paint maps them back to the screen on each repaint.
    ''' </summary>
    Private _measureStartPicPoint As PointF
    Private _measureEndPicPoint As PointF
    Private _measureCurrentPicPoint As PointF
    ''' <summary>
    ''' True once both ends of a measure are placed; it enables the length controls and makes Paint
    ''' draw the finished line in blue.
    ''' </summary>
    Private _measureDone As Boolean

    Public Sub New()

        ' The designer's first resize already reads the transforms.
        _transforms = New clsPictureBoxTransforms

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Starts in ZoomAndPan, so clicks cannot begin a measure until the user picks
        ' AddMeasureUnit.
        _currentMode = ectlPictureBoxCustomMode.ZoomAndPan

        nudLengthMeasureUnitInMetres = New ctlNumericUpDown
        nudLengthMeasureUnitInMetres.Maximum = 999999
        nudLengthMeasureUnitInMetres.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.String
        nudLengthMeasureUnitInMetres.ValueNameString = "Length of measure unit in metres"
        nudLengthMeasureUnitInMetres.AutoSize = False
        nudLengthMeasureUnitInMetres.Size = New System.Drawing.Size(156, 22)
        ' Mono's toolbar sizes an up-down box to its buttons alone, with no room for the value.
        nudLengthMeasureUnitInMetres.MinimumSize = nudLengthMeasureUnitInMetres.Size
        nudLengthMeasureUnitInMetres.DecimalPlaces = 5
        ' The length starts at zero and stays disabled until a measure line is finished, as
        ' UpdateToolbarAndDisplay enforces.
        nudLengthMeasureUnitInMetres.Value = 0

        ' The length box sits in the toolbar to the right of its label.
        tbNudLengthMeasureUnitInMetres = New ToolStripControlHost(nudLengthMeasureUnitInMetres)
        tbNudLengthMeasureUnitInMetres.Name = "tbNudLengthMeasureUnitInMetres"
        Me.ToolStrip1.Items.Add(tbNudLengthMeasureUnitInMetres)

    End Sub

    ''' <summary>
    ''' Disposes and forgets the page image for a caller that owns its lifetime; the next page
    ''' change or new document renders a fresh one.
    ''' </summary>
    Public Sub CleanUpCurrentPageImage()

        If Not _currentPageImage Is Nothing Then

            _currentPageImage.Dispose()

        End If

        _currentPageImage = Nothing

    End Sub

    Public ReadOnly Property CurrentPageImage() As Image

        Get

            Return _currentPageImage

        End Get


    End Property

    Public ReadOnly Property CurrentPageNumber() As Integer

        Get

            Return _currentPageNumber

        End Get


    End Property

    ''' <summary>
    ''' Abandons a measure between its two clicks. Starting that measure already cleared
    ''' _measureDone, so normally no line remains afterwards.
    ''' </summary>
    Public Sub CancelMeasure()

        _measureInProgress = False
        UpdateToolbarAndDisplay()

    End Sub

    Public ReadOnly Property MeasureInProgress() As Boolean

        Get

            Return _measureInProgress

        End Get


    End Property

    ''' <summary>
    ''' Settable from outside, together with the start and end points, so a caller can restore a
    ''' measure line; Paint draws it in blue when this is true and no measure is open.
    ''' </summary>
    Public Property MeasureDone() As Boolean

        Get

            Return _measureDone

        End Get

        Set(ByVal value As Boolean)

            _measureDone = value

        End Set

    End Property

    Public Property MeasureStartPicPoint() As PointF

        Get

            Return _measureStartPicPoint

        End Get

        Set(ByVal value As PointF)

            _measureStartPicPoint = value

        End Set

    End Property

    Public Property MeasureEndPicPoint() As PointF

        Get

            Return _measureEndPicPoint

        End Get

        Set(ByVal value As PointF)

            _measureEndPicPoint = value

        End Set

    End Property

    ''' <summary>
    ''' Reads and writes the up-down box directly, converting between Single and Decimal; the box
    ''' shows five decimal places, as set in the constructor.
    ''' </summary>
    Public Property MeasureLengthInMetres() As Single

        Get

            Return CSng(nudLengthMeasureUnitInMetres.Value)

        End Get

        Set(ByVal value As Single)

            nudLengthMeasureUnitInMetres.Value = CDec(value)

        End Set

    End Property


    ''' <summary>
    ''' Setting this only updates the toolbar and repaints; rendering and fitting the page are done
    ''' by the paging handlers and the PDFDocument setter.
    ''' </summary>
    Public Property PageNumber() As Integer

        Get

            Return _currentPageNumber

        End Get

        Set(ByVal value As Integer)

            _currentPageNumber = value
            UpdateToolbarAndDisplay()

        End Set


    End Property

    ''' <summary>
    ''' Central refresh after any state change: it checks the mode button, enables the length
    ''' controls only for a finished measure, enables the zoom buttons by the limits of the
    ''' transforms, and updates the page counter. For example, index 0 of a three-page document
    ''' shows "Page 1 / 3", with Prev disabled and Next enabled.
    ''' </summary>
    Private Sub UpdateToolbarAndDisplay()

        Dim pageDisplay As String = ""

        ' Toolbar Buttons
        Select Case _currentMode

            Case ectlPictureBoxCustomMode.ZoomAndPan

                tbBtnZoomAndPan.Checked = True
                tbBtnAddMeasureUnit.Checked = False

            Case ectlPictureBoxCustomMode.AddMeasureUnit

                tbBtnZoomAndPan.Checked = False
                tbBtnAddMeasureUnit.Checked = True

        End Select

        tbLblLengthMeasureUnit.Enabled = _measureDone
        nudLengthMeasureUnitInMetres.Enabled = _measureDone

        tbBtnZoomIn.Enabled = (_transforms.CanZoomIn())
        tbBtnZoomOut.Enabled = (_transforms.CanZoomOut())

        ' With no document, or one with no pages, the label shows "-" and all four paging buttons
        ' are disabled.
        If Not _pdfDoc Is Nothing AndAlso (_pdfDoc.PageCount > 0) Then

            pageDisplay = CStr(_currentPageNumber + 1) & " / " & CStr(_pdfDoc.PageCount)
            tbLblPage.Text = "Page " & pageDisplay

            tbBtnPageFirst.Enabled = True
            tbBtnPagePrev.Enabled = (_currentPageNumber > 0)
            tbBtnPageNext.Enabled = (_currentPageNumber < (_pdfDoc.PageCount - 1))
            tbBtnPageLast.Enabled = True

        Else

            tbLblPage.Text = "-"

            tbBtnPageFirst.Enabled = False
            tbBtnPagePrev.Enabled = False
            tbBtnPageNext.Enabled = False
            tbBtnPageLast.Enabled = False

        End If

        Refresh()


    End Sub


    ''' <summary>
    ''' Renders the current page only when the document exists and the index is in range; otherwise
    ''' the old image is kept. Any exception from the library is reported in a message box and
    ''' leaves no image, so Paint draws a blank white panel.
    ''' </summary>
    Private Sub CreateCurrentPageImage()

        Try

            If Not _pdfDoc Is Nothing Then

                If _pdfDoc.PageCount > 0 Then

                    If _currentPageNumber >= 0 And _currentPageNumber < _pdfDoc.PageCount Then

                        If Not _currentPageImage Is Nothing Then

                            _currentPageImage.Dispose()

                        End If

                        _currentPageImage = Nothing
                        _currentPageImage = _pdfDoc.Pages(_currentPageNumber).ConvertToImage(RESOLUTION_DEFAULT)


                    End If

                End If

            End If

        Catch ex As Exception

            ReportError(ex, "An error occured during converting the current page of the PDF to an image.", basDialogs.eReportErrorKind.MessageBox_Default)

            _currentPageImage = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Each paging handler clears the finished measure, because its points belong to the page just
    ''' left. It renders before calling ZoomExtents, which needs the size of the new image.
    ''' </summary>
    Private Sub tbBtnPageLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbBtnPageLast.Click

        If Not _pdfDoc Is Nothing Then

            _currentPageNumber = _pdfDoc.PageCount - 1
            _measureDone = False
            CreateCurrentPageImage()
            ZoomExtents()
            UpdateToolbarAndDisplay()

        End If

    End Sub

    Private Sub tbBtnPageFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnPageFirst.Click

        If Not _pdfDoc Is Nothing Then

            _currentPageNumber = 0
            _measureDone = False
            CreateCurrentPageImage()
            ZoomExtents()
            UpdateToolbarAndDisplay()

        End If


    End Sub

    Private Sub tbBtnPagePrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnPagePrev.Click

        If Not _pdfDoc Is Nothing Then

            If _currentPageNumber > 0 Then

                _currentPageNumber -= 1
                _measureDone = False
                CreateCurrentPageImage()
                ZoomExtents()
                UpdateToolbarAndDisplay()

            End If

        End If

    End Sub

    Private Sub tbBtnPageNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnPageNext.Click

        If Not _pdfDoc Is Nothing Then

            If (_currentPageNumber < (_pdfDoc.PageCount - 1)) Then

                _currentPageNumber += 1
                _measureDone = False
                CreateCurrentPageImage()
                ZoomExtents()
                UpdateToolbarAndDisplay()

            End If

        End If

    End Sub


    ''' <summary>
    ''' Replacing the document starts again at the first page with no measure, renders that page and
    ''' fits it to the panel. Setting Nothing leaves no image, because CreateCurrentPageImage then
    ''' does nothing.
    ''' </summary>
    Public Property PDFDocument() As PDFDocument

        Get

            Return _pdfDoc

        End Get

        Set(ByVal value As PDFDocument)

            _pdfDoc = value
            _currentPageNumber = 0
            _measureDone = False
            ' The page image is dropped, not disposed: the caller may have taken it through
            ' CurrentPageImage before detaching the document.
            _currentPageImage = Nothing
            CreateCurrentPageImage()
            ZoomExtents()
            UpdateToolbarAndDisplay()

        End Set

    End Property

    ''' <summary>
    ''' Half the image width, used to shift the image so that its centre sits at abstract (0,0). For
    ''' example, a 2480 by 3508 image gives offsets of 1240 and 1754, so its corners are
    ''' (-1240,-1754) and (1240,1754).
    ''' </summary>
    Private ReadOnly Property ImageOffsetX() As Integer
        Get

            Dim xOffset As Integer = 0

            If Not _currentPageImage Is Nothing Then

                xOffset = CInt(_currentPageImage.Width / 2)

            End If

            Return xOffset

        End Get

    End Property

    ''' <summary>
    ''' Same as ImageOffsetX but for the height; CInt rounds a .5 half to the even integer, so a
    ''' height of 3507 gives 1754.
    ''' </summary>
    Public ReadOnly Property ImageOffsetY() As Integer
        Get

            Dim yOffset As Integer = 0

            If Not _currentPageImage Is Nothing Then

                yOffset = CInt(_currentPageImage.Height / 2)

            End If

            Return yOffset

        End Get

    End Property

    ''' <summary>
    ''' Layout depends on the current size, so the toolbar, panels, pan buttons and transform origin
    ''' are recomputed on every resize.
    ''' </summary>
    Private Sub ctlPictureBoxCustom_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        ResizeControls()
        Refresh()

    End Sub

    Private Sub ResizeControls()

        SuspendLayout()

        ToolStrip1.Top = 0
        ToolStrip1.Left = 0
        ToolStrip1.Width = Width

        pnlBorder.Top = ToolStrip1.Top + ToolStrip1.Height
        pnlBorder.Width = Width
        pnlBorder.Height = Height - pnlBorder.Top


        ' The picture panel is inset 16 pixels on each side inside pnlBorder; the four pan buttons
        ' sit in that margin, each centred on its edge.
        pnlPictureBox.Top = 16
        pnlPictureBox.Left = 16
        pnlPictureBox.Width = pnlBorder.Width - 32
        pnlPictureBox.Height = pnlBorder.Height - 32

        'Pan buttons
        btnPanUp.Top = 0
        btnPanUp.Left = CInt((pnlBorder.Width - btnPanUp.Width) / 2)
        btnPanLeft.Top = CInt((pnlBorder.Height - btnPanLeft.Height) / 2)
        btnPanLeft.Left = 0
        btnPanRight.Top = CInt((pnlBorder.Height - btnPanRight.Height) / 2)
        btnPanRight.Left = (pnlBorder.Width - btnPanRight.Width)
        btnPanDown.Top = (pnlBorder.Height - btnPanDown.Height)
        btnPanDown.Left = CInt((pnlBorder.Width - btnPanDown.Width) / 2)

        ' Must come after the panel is sized, because the origin is the centre of the panel.
        SetOrigin()

        ResumeLayout()

    End Sub

    ''' <summary>
    ''' Puts the screen origin of the transforms at the centre of the picture panel, for example
    ''' (400, 300) for an 800 by 600 panel, so the page centre appears mid-panel after PanOrigin.
    ''' </summary>
    Private Sub SetOrigin()

        _transforms.OriginX = CSng(pnlPictureBox.Width / 2)
        _transforms.OriginY = CSng(pnlPictureBox.Height / 2)

    End Sub

    ''' <summary>
    ''' Holds the press point and the zoom level at that moment, the base for drag panning and
    ''' for ZoomAbsolute.
    ''' </summary>
    Private Sub SetZoomPanPosition(ByVal ptPosition As PointF)
        _zoomPanPosition = ptPosition
        _currentZoomScale = _transforms.ScaleLevel
    End Sub

    ''' <summary>
    ''' Screen offset since the last anchor; for an anchor at (100,100) and the mouse at (110,95)
    ''' the result is (10,-5), which PanMove then applies.
    ''' </summary>
    Private Function GetXYZoomPanDifference(ByVal ptPosition As PointF) As PointF

        'recall the old zoom pan position differed from the current zoom pan position by the amount we translated in
        'the x and y directions

        Dim pt As PointF

        Dim x As Single
        Dim y As Single

        x = (ptPosition.X - _zoomPanPosition.X)
        y = (ptPosition.Y - _zoomPanPosition.Y)

        pt = New PointF(x, y)

        Return pt

    End Function

    Private Sub PanMove(ByVal x As Single, ByVal y As Single)

        _transforms.PanMove(x, y)
        UpdateToolbarAndDisplay()

    End Sub

    ''' <summary>
    ''' The pRefresh flag lets ZoomExtents step the zoom many times and repaint only once at the
    ''' end.
    ''' </summary>
    Public Sub ZoomIn(ByVal pRefresh As Boolean)

        _transforms.ZoomIn()

        If pRefresh Then

            UpdateToolbarAndDisplay()

        End If

    End Sub


    Public Sub ZoomOut(ByVal pRefresh As Boolean)

        _transforms.ZoomOut()

        If pRefresh Then

            UpdateToolbarAndDisplay()

        End If

    End Sub


    ''' <summary>
    ''' Fits the page to the panel, starting from normal zoom and a centred pan. If the scaled image
    ''' overflows either panel dimension, it zooms out until both fit and then one step more.
    ''' Otherwise it zooms in while both dimensions are still smaller and then steps back once,
    ''' which leaves the largest level at which both stay smaller than the panel.
    ''' </summary>
    Public Sub ZoomExtents()

        Reset()

        If Not (_currentPageImage Is Nothing) Then

            Dim widthImage As Single = 0
            Dim heightImage As Single = 0
            heightImage = 0

            ' An image that reports zero width and height skips the fitting loops and is set to
            ' absolute zoom level 1.
            If _currentPageImage.Width = 0 And _currentPageImage.Height = 0 Then

                Dim preLoadZoom As Integer = 1

                _transforms.ZoomAbsolute(preLoadZoom)

            Else

                widthImage = CSng(_currentPageImage.Width * _transforms.ZoomValue)
                heightImage = CSng(_currentPageImage.Height * _transforms.ZoomValue)

                If widthImage > pnlPictureBox.Width Or heightImage > pnlPictureBox.Height Then

                    While widthImage > pnlPictureBox.Width Or heightImage > pnlPictureBox.Height

                        ZoomOut(False)
                        widthImage = CSng(_currentPageImage.Width * _transforms.ZoomValue)
                        heightImage = CSng(_currentPageImage.Height * _transforms.ZoomValue)

                    End While

                    ZoomOut(False)

                Else

                    While widthImage < pnlPictureBox.Width And heightImage < pnlPictureBox.Height

                        ZoomIn(False)
                        widthImage = CSng(_currentPageImage.Width * _transforms.ZoomValue)
                        heightImage = CSng(_currentPageImage.Height * _transforms.ZoomValue)

                    End While

                    ZoomOut(False)

                End If

                UpdateToolbarAndDisplay()

            End If

        End If

        UpdateToolbarAndDisplay()

    End Sub

    ''' <summary>
    ''' Right-drag zoom: every 30 pixels of vertical travel from the press point is one zoom level,
    ''' added to or subtracted from the level at press time. For example, level 5 with the mouse 60
    ''' pixels above the press point gives 5 - 2 = 3, or 7 when g_bReverseZoomScrollDirection is
    ''' set; CInt rounds 3.5 to 4.
    ''' </summary>
    Private Sub ZoomAbsolute(ByVal ptPosition As PointF)

        'Normalize the y value to a zoomscale
        Dim nZoom As Integer

        If g_bReverseZoomScrollDirection Then

            nZoom = CInt(CSng(_currentZoomScale + (_zoomPanPosition.Y - ptPosition.Y) / 30))

        Else

            nZoom = CInt(CSng(_currentZoomScale - (_zoomPanPosition.Y - ptPosition.Y) / 30))

        End If

        _transforms.ZoomAbsolute(CInt(nZoom))
        UpdateToolbarAndDisplay()

    End Sub


    ''' <summary>
    ''' Restores normal zoom and a centred pan without repainting; ZoomExtents relies on this as its
    ''' starting point.
    ''' </summary>
    Public Sub Reset()

        _transforms.ZoomNormal()
        _transforms.PanOrigin()

    End Sub

    Public Sub PanOrigin()

        _transforms.PanOrigin()
        UpdateToolbarAndDisplay()

    End Sub

    ''' <summary>
    ''' Paint draws on pnlPictureBox, so that panel is invalidated explicitly as well as refreshing
    ''' the base control.
    ''' </summary>
    Public Overrides Sub Refresh()

        MyBase.Refresh()
        pnlPictureBox.Invalidate()


    End Sub

    ''' <summary>
    ''' In AddMeasureUnit mode each left release alternates. The first starts a measure at the
    ''' cursor and clears any finished line; the second fixes the end point and marks the measure
    ''' done. Points are converted to picture coordinates at once, so later zoom or pan does not
    ''' move them.
    ''' </summary>
    Private Sub pnlPictureBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPictureBox.MouseUp

        Dim ptMouseXY As PointF = New PointF(e.X, e.Y)

        If e.Button = Windows.Forms.MouseButtons.Left Then _mouseButtonPressedLeft = False
        If e.Button = Windows.Forms.MouseButtons.Middle Then _mouseButtonPressedMiddle = False
        If e.Button = Windows.Forms.MouseButtons.Right Then _mouseButtonPressedRight = False
        If e.Button = Windows.Forms.MouseButtons.XButton1 Then _mouseButtonPressedXButton1 = False
        If e.Button = Windows.Forms.MouseButtons.XButton2 Then _mouseButtonPressedXButton2 = False

        If _currentMode = ectlPictureBoxCustomMode.AddMeasureUnit Then

            If e.Button = Windows.Forms.MouseButtons.Left Then

                If _measureInProgress Then

                    _measureInProgress = False
                    _measureEndPicPoint = GetPicturePointFromScreen(ptMouseXY)
                    _measureDone = True

                Else

                    _measureDone = False
                    _measureInProgress = True
                    _measureStartPicPoint = GetPicturePointFromScreen(ptMouseXY)
                    _measureCurrentPicPoint = GetPicturePointFromScreen(ptMouseXY)

                End If

            End If

            UpdateToolbarAndDisplay()

        End If

    End Sub

    ''' <summary>
    ''' Records which button went down; in ZoomAndPan mode a left or right press anchors the drag at
    ''' the cursor and notes the zoom level for ZoomAbsolute.
    ''' </summary>
    Private Sub pnlPictureBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPictureBox.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then _mouseButtonPressedLeft = True
        If e.Button = Windows.Forms.MouseButtons.Middle Then _mouseButtonPressedMiddle = True
        If e.Button = Windows.Forms.MouseButtons.Right Then _mouseButtonPressedRight = True
        If e.Button = Windows.Forms.MouseButtons.XButton1 Then _mouseButtonPressedXButton1 = True
        If e.Button = Windows.Forms.MouseButtons.XButton2 Then _mouseButtonPressedXButton2 = True

        If _currentMode = ectlPictureBoxCustomMode.ZoomAndPan Then

            If (_mouseButtonPressedLeft And e.Button = Windows.Forms.MouseButtons.Left) Or (_mouseButtonPressedRight And e.Button = Windows.Forms.MouseButtons.Right) Then

                Dim pt As PointF = New PointF(e.X, e.Y)
                SetZoomPanPosition(pt)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Maps a panel pixel to abstract picture coordinates with the inverse transform; the result is
    ''' read back from ptAbs after the call.
    ''' </summary>
    Private Function GetWorldCoordinateFromScreen(ByVal pt As PointF) As PointF

        Dim ptAbs As PointF = pt
        Dim ptWorld As New PointF

        _transforms.TransformToAbstractFromWorld(ptAbs)

        ptWorld.X = ptAbs.X
        ptWorld.Y = ptAbs.Y

        Return ptWorld

    End Function

    ''' <summary>
    ''' A left drag pans by the increment since the last move and then re-anchors, so motion is not
    ''' counted twice. A right drag keeps the anchor at the press point, so the zoom level follows
    ''' the total vertical travel. In AddMeasureUnit mode the red preview line follows the cursor
    ''' while a measure is open.
    ''' </summary>
    Private Sub pnlPictureBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPictureBox.MouseMove

        Dim ptMouseXY As PointF = New PointF(e.X, e.Y)

        If _currentMode = ectlPictureBoxCustomMode.ZoomAndPan Then

            If _mouseButtonPressedLeft And e.Button = Windows.Forms.MouseButtons.Left Then

                Dim pt As PointF = GetXYZoomPanDifference(ptMouseXY)
                PanMove(pt.X, pt.Y)
                SetZoomPanPosition(ptMouseXY)

            ElseIf _mouseButtonPressedRight And e.Button = Windows.Forms.MouseButtons.Right Then

                ZoomAbsolute(ptMouseXY)

            End If

        End If

        If _currentMode = ectlPictureBoxCustomMode.AddMeasureUnit Then

            If _measureInProgress Then

                _measureCurrentPicPoint = GetPicturePointFromScreen(ptMouseXY)
                UpdateToolbarAndDisplay()

            End If

        End If

    End Sub

    Private Function GetPicturePointFromScreen(ByVal pPtPointScreen As PointF) As PointF

        Dim pt As PointF = GetWorldCoordinateFromScreen(pPtPointScreen)
        Return pt


    End Function

    ''' <summary>
    ''' By default a forward wheel turn (positive Delta) zooms out and a backward turn zooms in;
    ''' g_bReverseZoomScrollDirection swaps the two. The CanZoom checks skip the repaint once a
    ''' limit is reached.
    ''' </summary>
    Private Sub pnlPictureBox_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPictureBox.MouseWheel

        If e.Delta > 0 Then

            If g_bReverseZoomScrollDirection Then

                If _transforms.CanZoomIn Then ZoomIn(True)

            Else

                If _transforms.CanZoomOut Then ZoomOut(True)

            End If

        ElseIf e.Delta < 0 Then

            If g_bReverseZoomScrollDirection Then

                If _transforms.CanZoomOut Then ZoomOut(True)

            Else

                If _transforms.CanZoomIn Then ZoomIn(True)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Draws in this order: white background, the page image scaled into the transformed corners of
    ''' its centred rectangle, a black border, dashed origin lines, then the measure line. Only the
    ''' corners are transformed, so zoom and pan reach the image solely through the destination
    ''' rectangle.
    ''' </summary>
    Private Sub pnlPictureBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPictureBox.Paint

        e.Graphics.Clear(Color.White)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

        If Not _currentPageImage Is Nothing Then

            Dim pt1 As New PointF(0 - ImageOffsetX, 0 - ImageOffsetY)
            Dim pt2 As New PointF(_currentPageImage.Width - ImageOffsetX, _currentPageImage.Height - ImageOffsetY)

            'tranform these
            _transforms.TransformToWorldFromAbstract(pt1)
            _transforms.TransformToWorldFromAbstract(pt2)


            'Draw the screen rectangle
            Dim screenRectangle As New Rectangle(CInt(pt1.X), CInt(pt1.Y), CInt(pt2.X - pt1.X), CInt(pt2.Y - pt1.Y))
            e.Graphics.DrawImage(_currentPageImage, screenRectangle)

            'Draw the measuring rectangle
            Dim measuringRectangle As New Rectangle(CInt(pt1.X), CInt(pt1.Y), CInt(pt2.X - pt1.X), CInt(pt2.Y - pt1.Y))


            Using penObject As New Pen(Color.Black, 1)

                e.Graphics.DrawRectangle(penObject, measuringRectangle)

            End Using

            'origin lines
            Dim ptOrigin As PointF = _origin
            _transforms.TransformToWorldFromAbstract(ptOrigin)

            Using penObject As New Pen(PICTUREBOX_ORIGIN_COLOUR, 1)

                penObject.DashStyle = Drawing2D.DashStyle.Dash

                ' If drawing the origin lines overflows, only those lines are skipped and painting
                ' goes on to the measure line.
                Try

                    Dim ptStart As New PointF(0, ptOrigin.Y)
                    Dim ptEnd As New PointF(CSng(pnlPictureBox.Width), ptOrigin.Y)
                    e.Graphics.DrawLine(penObject, ptStart, ptEnd)

                    ptStart = New PointF(ptOrigin.X, 0)
                    ptEnd = New PointF(ptOrigin.X, CSng(pnlPictureBox.Height))
                    e.Graphics.DrawLine(penObject, ptStart, ptEnd)

                Catch ex As OverflowException

                End Try

            End Using

            'Draw the measure line
            If _measureInProgress Then

                ' An open measure is drawn in red from its start point to the cursor position; the
                ' line width comes from the settings.
                Dim ptStart As PointF = _measureStartPicPoint
                Dim ptEnd As PointF = _measureCurrentPicPoint

                _transforms.TransformToWorldFromAbstract(ptStart)
                _transforms.TransformToWorldFromAbstract(ptEnd)


                Using penObject As New Pen(Color.Red, CSng(clsSettings.MeasurementLineThicknessInPixels))

                    penObject.DashStyle = Drawing2D.DashStyle.DashDotDot
                    e.Graphics.DrawLine(penObject, ptStart, ptEnd)


                End Using


            ElseIf _measureDone Then

                ' A finished measure is drawn in blue between its two fixed points, and only while
                ' no new measure is open.
                Dim ptStart As PointF = _measureStartPicPoint
                Dim ptEnd As PointF = _measureEndPicPoint

                _transforms.TransformToWorldFromAbstract(ptStart)
                _transforms.TransformToWorldFromAbstract(ptEnd)


                Using penObject As New Pen(Color.RoyalBlue, CSng(clsSettings.MeasurementLineThicknessInPixels))

                    penObject.DashStyle = Drawing2D.DashStyle.DashDotDot
                    e.Graphics.DrawLine(penObject, ptStart, ptEnd)


                End Using

            End If


        End If

    End Sub

    ''' <summary>
    ''' Each edge button pans one step through the transforms and then repaints.
    ''' </summary>
    Private Sub btnPanUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanUp.Click

        _transforms.PanUp()
        UpdateToolbarAndDisplay()

    End Sub

    Private Sub btnPanRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanRight.Click

        _transforms.PanRight()
        UpdateToolbarAndDisplay()

    End Sub

    Private Sub btnPanDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanDown.Click

        _transforms.PanDown()
        UpdateToolbarAndDisplay()

    End Sub

    ''' <summary>
    ''' Leaving measure mode drops an unfinished measure but keeps a finished line and its length.
    ''' </summary>
    Private Sub tbBtnZoomAndPan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnZoomAndPan.Click

        _currentMode = ectlPictureBoxCustomMode.ZoomAndPan

        If _measureInProgress Then

            _measureInProgress = False
            UpdateToolbarAndDisplay()

        End If

        UpdateToolbarAndDisplay()
    End Sub

    Private Sub btnPanLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanLeft.Click

        _transforms.PanLeft()
        UpdateToolbarAndDisplay()

    End Sub

    Private Sub tbBtnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnZoomIn.Click

        ZoomIn(True)

    End Sub

    Private Sub tbBtnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnZoomOut.Click

        ZoomOut(True)


    End Sub

    Private Sub tbBtnZoomExtents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnZoomExtents.Click

        ZoomExtents()

    End Sub

    Private Sub btBtnPanOrigin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBtnPanOrigin.Click

        PanOrigin()

    End Sub

    ''' <summary>
    ''' Only switches the mode; the next left click in the panel starts a measure.
    ''' </summary>
    Private Sub tbBtnAddMeasureUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnAddMeasureUnit.Click

        _currentMode = ectlPictureBoxCustomMode.AddMeasureUnit
        UpdateToolbarAndDisplay()

    End Sub

    ''' <summary>
    ''' Hides the finished line and disables the length box; a measure that is still open is not
    ''' affected.
    ''' </summary>
    Private Sub tbBtnRemoveMeasureUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnRemoveMeasureUnit.Click

        _measureDone = False
        UpdateToolbarAndDisplay()

    End Sub

End Class
