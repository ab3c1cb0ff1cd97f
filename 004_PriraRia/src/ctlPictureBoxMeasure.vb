''' <summary>
''' Shows an image in a view that can be zoomed and panned, and lets the user draw one measurement
''' line on it, with a toolbar box for the real length of that line in metres. A
''' clsPictureBoxTransforms instance holds the zoom level, the pan and the screen origin. The paint
''' handler maps the image corners, the origin and the measure points to the screen through it, and
''' the mouse handlers map screen points back into picture coordinates. The current mode decides
''' what the mouse does: in pan mode a left drag pans and a right drag zooms, and in measure mode
''' left clicks place the measure points. State changes reach the screen through
''' UpdateToolbarAndDisplay, which sets the toolbar checks and enabled states and then repaints.
''' </summary>
Public Class ctlPictureBoxMeasure

    Private Shared PICTUREBOX_ORIGIN_COLOUR As Color = Color.DimGray

    Private _image As Image
    Private _transforms As clsPictureBoxTransforms
    ''' <summary>
    ''' The screen point of the last press or drag step; left drags pan relative to it and right
    ''' drags zoom relative to it.
    ''' </summary>
    Private _zoomPanPosition As PointF
    ''' <summary>
    ''' The transforms' scale level when the right button went down; ZoomAbsolute adds its offset to
    ''' this value, not to the live level.
    ''' </summary>
    Private _currentZoomScale As Integer
    Private _origin As PointF
    ''' <summary>
    ''' Per-button pressed flags, set on MouseDown and cleared on MouseUp; MouseMove uses the left
    ''' and right ones to decide whether a drag pans or zooms.
    ''' </summary>
    Private _mouseButtonPressedLeft As Boolean
    Private _mouseButtonPressedMiddle As Boolean
    Private _mouseButtonPressedRight As Boolean
    Private _mouseButtonPressedXButton1 As Boolean
    Private _mouseButtonPressedXButton2 As Boolean
    Private _currentMode As ectlPictureBoxCustomMode

    Private nudLengthMeasureUnitInMetres As ctlNumericUpDown
    Private tbNudLengthMeasureUnitInMetres As ToolStripControlHost

    ''' <summary>
    ''' True between the first and second left click in measure mode; while it is set, the paint
    ''' handler draws the rubber-band line to _measureCurrentPicPoint.
    ''' </summary>
    Private _measureInProgress As Boolean
    ''' <summary>
    ''' Measure points are held in picture coordinates, not screen pixels, so the drawn line stays
    ''' on the same image features when the view zooms or pans.
    ''' </summary>
    Private _measureStartPicPoint As PointF
    Private _measureEndPicPoint As PointF
    Private _measureCurrentPicPoint As PointF

    ''' <summary>
    ''' Set only once a second click has ended a measure; it enables the length box and makes the
    ''' finished line visible.
    ''' </summary>
    Private _measureDone As Boolean

    Public Sub New()

        ' The designer's first resize already reads the transforms.
        _transforms = New clsPictureBoxTransforms

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The control starts in pan mode, so clicks pan until the measure button is pressed.
        _currentMode = ectlPictureBoxCustomMode.ZoomAndPan

        nudLengthMeasureUnitInMetres = New ctlNumericUpDown
        ' Five decimal places with a ceiling of 999999 metres; the box starts at zero and stays
        ' disabled until a measure is done.
        nudLengthMeasureUnitInMetres.Maximum = 999999
        nudLengthMeasureUnitInMetres.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.String
        nudLengthMeasureUnitInMetres.ValueNameString = "Length of measure unit in metres"
        nudLengthMeasureUnitInMetres.AutoSize = False
        nudLengthMeasureUnitInMetres.Size = New System.Drawing.Size(156, 22)
        ' Mono's toolbar sizes an up-down box to its buttons alone, with no room for the value.
        nudLengthMeasureUnitInMetres.MinimumSize = nudLengthMeasureUnitInMetres.Size
        nudLengthMeasureUnitInMetres.DecimalPlaces = 5
        nudLengthMeasureUnitInMetres.Value = 0

        ' The length box sits in the toolbar to the right of its label.
        tbNudLengthMeasureUnitInMetres = New ToolStripControlHost(nudLengthMeasureUnitInMetres)
        tbNudLengthMeasureUnitInMetres.Name = "tbNudLengthMeasureUnitInMetres"
        ' Added after InitializeComponent, so it comes after the designer's toolbar items.
        Me.ToolStrip1.Items.Add(tbNudLengthMeasureUnitInMetres)

    End Sub


    ''' <summary>
    ''' Drops only an unfinished measure. Starting that measure had already cleared _measureDone, so
    ''' afterwards no line is drawn and the length box is disabled.
    ''' </summary>
    Public Sub CancelMeasure()
        _measureInProgress = False
        UpdateToolbarAndDisplay()
    End Sub

    Public ReadOnly Property MeasureInProgress As Boolean
        Get
            MeasureInProgress = _measureInProgress
        End Get
    End Property

    ''' <summary>
    ''' The setter does not repaint or re-enable the length box; those follow the next
    ''' UpdateToolbarAndDisplay call.
    ''' </summary>
    Public Property MeasureDone As Boolean
        Get
            MeasureDone = _measureDone
        End Get
        Set(value As Boolean)
            _measureDone = value
        End Set
    End Property


    Public Property MeasureStartPicPoint As PointF
        Get
            MeasureStartPicPoint = _measureStartPicPoint
        End Get
        Set(value As PointF)
            _measureStartPicPoint = value
        End Set
    End Property

    Public Property MeasureEndPicPoint As PointF
        Get
            MeasureEndPicPoint = _measureEndPicPoint
        End Get
        Set(value As PointF)
            _measureEndPicPoint = value
        End Set
    End Property


    ''' <summary>
    ''' Reads and writes the toolbar's numeric box directly, converting its value to Single; no
    ''' separate field holds the length.
    ''' </summary>
    Public Property MeasureLengthInMetres() As Single
        Get
            Return CSng(nudLengthMeasureUnitInMetres.Value)
        End Get
        Set(ByVal value As Single)
            nudLengthMeasureUnitInMetres.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Central sync point: ticks the button of the current mode, enables zoom in or out only where
    ''' the transforms allow another step, enables the length controls only after a finished
    ''' measure, then repaints through the overridden Refresh.
    ''' </summary>
    Private Sub UpdateToolbarAndDisplay()

        Select Case _currentMode
            Case ectlPictureBoxCustomMode.ZoomAndPan
                tbBtnZoomAndPan.Checked = True
                tbBtnAddMeasureUnit.Checked = False
            Case ectlPictureBoxCustomMode.AddMeasureUnit
                tbBtnZoomAndPan.Checked = False
                tbBtnAddMeasureUnit.Checked = True
        End Select

        tbBtnZoomIn.Enabled = _transforms.CanZoomIn()
        tbBtnZoomOut.Enabled = _transforms.CanZoomOut()

        tbLblLengthMeasureUnit.Enabled = _measureDone
        nudLengthMeasureUnitInMetres.Enabled = _measureDone


        Refresh()

    End Sub

    Public Property Image As Image
        Get
            Image = _image
        End Get
        Set(value As Image)
            ' A new image resets zoom and pan before the toolbar and the display are updated.
            _image = value
            Reset()
            UpdateToolbarAndDisplay()
        End Set
    End Property

    ''' <summary>
    ''' Half the image size, rounded by CInt, so the image is drawn centred on the abstract origin;
    ''' a 640×480 image spans -320..320 by -240..240.
    ''' </summary>
    Private ReadOnly Property ImageOffsetX() As Integer
        Get
            Dim vImageOffsetX As Integer = 0
            If _image IsNot Nothing Then vImageOffsetX = CInt(_image.Width / 2)
            ImageOffsetX = vImageOffsetX
        End Get
    End Property

    Public ReadOnly Property ImageOffsetY() As Integer
        Get
            Dim vImageOffsetY As Integer = 0
            If _image IsNot Nothing Then vImageOffsetY = CInt(_image.Height / 2)
            ImageOffsetY = vImageOffsetY
        End Get
    End Property

    Private Sub ctlPictureBoxCustom_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ResizeControls()
        Refresh()
    End Sub

    Private Sub ResizeControls()

        Me.SuspendLayout()

        ' Layout: the toolbar runs across the top, and the border panel fills the rest of the
        ' control below it.
        ToolStrip1.Top = 0
        ToolStrip1.Left = 0
        ToolStrip1.Width = Me.Width

        pnlBorder.Top = ToolStrip1.Top + ToolStrip1.Height
        pnlBorder.Width = Me.Width
        pnlBorder.Height = Me.Height - pnlBorder.Top

        ' The picture panel is inset 16 pixels on every side (32 in total per axis), leaving a
        ' margin where the four pan buttons sit, each centred on its edge.
        pnlPictureBox.Top = 16
        pnlPictureBox.Left = 16
        pnlPictureBox.Width = pnlBorder.Width - 32
        pnlPictureBox.Height = pnlBorder.Height - 32

        btnPanUp.Top = 0
        btnPanUp.Left = (pnlBorder.Width - btnPanUp.Width) / 2
        btnPanLeft.Top = (pnlBorder.Height - btnPanLeft.Height) / 2
        btnPanLeft.Left = 0
        btnPanRight.Top = (pnlBorder.Height - btnPanRight.Height) / 2
        btnPanRight.Left = pnlBorder.Width - btnPanRight.Width
        btnPanDown.Top = pnlBorder.Height - btnPanDown.Height
        btnPanDown.Left = (pnlBorder.Width - btnPanDown.Width) / 2

        ' Done after sizing so that the transform origin follows the new panel size.
        SetOrigin()

        Me.ResumeLayout()

    End Sub

    Private Sub SetOrigin()
        ' The screen origin is the centre of the picture panel, so abstract point (0,0) — and with
        ' it the centre of the image — appears in the middle of the view.
        _transforms.OriginX = pnlPictureBox.Width / 2
        _transforms.OriginY = pnlPictureBox.Height / 2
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
    ''' Offset of the current mouse point from the last stored press or drag point, in screen
    ''' pixels.
    ''' </summary>
    Private Function GetXYZoomPanDifference(ByVal ptPosition As PointF) As PointF
        Dim x As Single = ptPosition.X - _zoomPanPosition.X
        Dim y As Single = ptPosition.Y - _zoomPanPosition.Y
        Dim ptPoint As New PointF(x, y)
        GetXYZoomPanDifference = ptPoint
    End Function

    Private Sub PanMove(ByVal x As Single, ByVal y As Single)
        _transforms.PanMove(x, y)
        UpdateToolbarAndDisplay()
    End Sub

    Public Sub ZoomIn(pRefresh As Boolean)
        _transforms.ZoomIn()
        If pRefresh Then UpdateToolbarAndDisplay()
    End Sub

    Public Sub ZoomOut(pRefresh As Boolean)
        _transforms.ZoomOut()
        If pRefresh Then UpdateToolbarAndDisplay()
    End Sub

    ''' <summary>
    ''' Fits the image to the panel: after a reset it steps the zoom until the scaled size crosses
    ''' the panel size. An image with both sides zero just gets scale 1, and with no image only the
    ''' reset and the toolbar update happen.
    ''' </summary>
    Public Sub ZoomExtents()

        Reset()

        If _image IsNot Nothing Then

            Dim vImageWidth As Single = 0
            Dim vImageHeight As Single = 0

            If _image.Width = 0 And _image.Height = 0 Then
                _transforms.ZoomAbsolute(1)
            Else

                Dim vTestControlWidth As Single = pnlPictureBox.Width
                Dim vTestControlHeight As Single = pnlPictureBox.Height

                vImageWidth = CSng(_image.Width * _transforms.ZoomValue)
                vImageHeight = CSng(_image.Height * _transforms.ZoomValue)

                ' For example, a 1000×500 image at ZoomValue 1 in an 800×600 panel is too wide, so
                ' this branch steps out until both sides fit and then takes one more step out.
                If vImageWidth > vTestControlWidth Or vImageHeight > vTestControlHeight Then

                    'zoom out
                    While vImageWidth > vTestControlWidth Or vImageHeight > vTestControlHeight
                        ZoomOut(False)
                        vImageWidth = CSng(_image.Width * _transforms.ZoomValue)
                        vImageHeight = CSng(_image.Height * _transforms.ZoomValue)
                    End While
                    ZoomOut(False)

                Else

                    'zoom in
                    While vImageWidth < vTestControlWidth And vImageHeight < vTestControlHeight
                        ZoomIn(False)
                        vImageWidth = CSng(_image.Width * _transforms.ZoomValue)
                        vImageHeight = CSng(_image.Height * _transforms.ZoomValue)
                    End While
                    ZoomOut(False)

                End If

                UpdateToolbarAndDisplay()

            End If

        End If
        
        UpdateToolbarAndDisplay()

    End Sub

    ''' <summary>
    ''' Right-drag zoom: every 30 pixels of vertical travel from the press point is one level, added
    ''' to or taken from the level saved at the press. From level 5, dragging up from Y=200 to Y=110
    ''' gives 90/30 = 3, so z = 2, or 8 with reversed scrolling. The sum is rounded when it is
    ''' stored in the Integer.
    ''' </summary>
    Private Sub ZoomAbsolute(ByVal ptPosition As PointF)

        Dim z As Integer

        If g_bReverseZoomScrollDirection Then
            z = _currentZoomScale + ((_zoomPanPosition.Y - ptPosition.Y) / 30)
        Else
            z = _currentZoomScale - ((_zoomPanPosition.Y - ptPosition.Y) / 30)
        End If

        _transforms.ZoomAbsolute(z)
        UpdateToolbarAndDisplay()

    End Sub

    ''' <summary>
    ''' Brings back normal zoom and the origin pan without repainting; the callers update the
    ''' display themselves.
    ''' </summary>
    Public Sub Reset()
        _transforms.ZoomNormal()
        _transforms.PanOrigin()
    End Sub

    Public Sub PanOrigin()
        _transforms.PanOrigin()
        UpdateToolbarAndDisplay()
    End Sub

    Public Overrides Sub Refresh()
        MyBase.Refresh()
        ' The picture panel paints itself, so it must be invalidated for its Paint handler to run
        ' again.
        pnlPictureBox.Invalidate()
    End Sub

    Private Sub pnlPictureBox_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlPictureBox.MouseUp

        Dim vPoint As System.Drawing.PointF = New System.Drawing.PointF(e.X, e.Y)

        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            _mouseButtonPressedLeft = False
        End If
        If e.Button = System.Windows.Forms.MouseButtons.Middle Then
            _mouseButtonPressedMiddle = False
        End If
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            _mouseButtonPressedRight = False
        End If
        If e.Button = System.Windows.Forms.MouseButtons.XButton1 Then
            _mouseButtonPressedXButton1 = False
        End If
        If e.Button = System.Windows.Forms.MouseButtons.XButton2 Then
            _mouseButtonPressedXButton2 = False
        End If

        ' Measure mode works on left releases: the first one starts a measure and clears any
        ' finished one, and the next one ends it.
        If _currentMode = ectlPictureBoxCustomMode.AddMeasureUnit Then
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                ' measurement, record the end point
                If _measureInProgress Then
                    _measureInProgress = False
                    _measureEndPicPoint = GetPicturePointFromScreen(vPoint)
                    _measureDone = True
                Else
                    _measureDone = False
                    _measureInProgress = True
                    _measureStartPicPoint = GetPicturePointFromScreen(vPoint)
                    _measureCurrentPicPoint = GetPicturePointFromScreen(vPoint)
                End If
            End If
            UpdateToolbarAndDisplay()
        End If

    End Sub

    Private Sub pnlPictureBox_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlPictureBox.MouseDown

        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            _mouseButtonPressedLeft = True
        End If
        If e.Button = System.Windows.Forms.MouseButtons.Middle Then
            _mouseButtonPressedMiddle = True
        End If
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            _mouseButtonPressedRight = True
        End If
        If e.Button = System.Windows.Forms.MouseButtons.XButton1 Then
            _mouseButtonPressedXButton1 = True
        End If
        If e.Button = System.Windows.Forms.MouseButtons.XButton2 Then
            _mouseButtonPressedXButton2 = True
        End If

        ' In pan mode a left or right press records the start used by drag panning and zooming.
        If _currentMode = ectlPictureBoxCustomMode.ZoomAndPan Then
            ' The left-button or right-button test is the only thing that decides; it records the
            ' press point and the zoom level that the drag handlers later read.
            If (_mouseButtonPressedLeft And e.Button = System.Windows.Forms.MouseButtons.Left) Or (_mouseButtonPressedRight And e.Button = System.Windows.Forms.MouseButtons.Right) Then
                Dim vPoint As System.Drawing.PointF = New System.Drawing.PointF(e.X, e.Y)
                SetZoomPanPosition(vPoint)
            End If
        End If


    End Sub

    ''' <summary>
    ''' The screen point is passed through the abstract-from-world conversion of the transforms, and
    ''' the result is what pt holds afterwards.
    ''' </summary>
    Private Function GetWorldCoordinateFromScreen(pt As PointF) As PointF

        Dim ptTransform As PointF = New PointF()

        _transforms.TransformToAbstractFromWorld(pt)
        ptTransform.X = pt.X
        ptTransform.Y = pt.Y

        GetWorldCoordinateFromScreen = ptTransform

    End Function

    Private Sub pnlPictureBox_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlPictureBox.MouseMove

        Dim vPoint As System.Drawing.PointF = New System.Drawing.PointF(e.X, e.Y)

        If _currentMode = ectlPictureBoxCustomMode.ZoomAndPan Then
            If _mouseButtonPressedLeft And e.Button = System.Windows.Forms.MouseButtons.Left Then
                Dim ptXY As PointF = GetXYZoomPanDifference(vPoint)
                ' After each pan step the stored point moves to the cursor, so every MouseMove
                ' pans only by the distance since the last event.
                PanMove(ptXY.X, ptXY.Y)
                SetZoomPanPosition(vPoint)
            ElseIf _mouseButtonPressedRight And e.Button = System.Windows.Forms.MouseButtons.Right Then
                ' The press point is not moved here, so the zoom always follows the total vertical
                ' distance from where the right button went down.
                ZoomAbsolute(vPoint)
            End If
        End If
        If _currentMode = ectlPictureBoxCustomMode.AddMeasureUnit Then
            If _measureInProgress Then
                ' Moves the rubber-band end with the cursor between the two measure clicks.
                _measureCurrentPicPoint = GetPicturePointFromScreen(vPoint)
                UpdateToolbarAndDisplay()
            End If
        End If

    End Sub

    Private Function GetPicturePointFromScreen(pPtPointScreen As PointF) As PointF
        Dim vPtPoint As PointF = GetWorldCoordinateFromScreen(pPtPointScreen)
        GetPicturePointFromScreen = vPtPoint
    End Function

    Private Sub pnlPictureBox_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlPictureBox.MouseWheel

        ' By default a positive delta zooms out and a negative one zooms in;
        ' g_bReverseZoomScrollDirection swaps this. Each notch moves one level, and only if the
        ' transforms allow it.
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

    Private Sub pnlPictureBox_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlPictureBox.Paint

        ' The background is cleared to white even with no image, and then nothing else is drawn.
        e.Graphics.Clear(Color.White)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

        If _image IsNot Nothing Then

            'define image bounds box

            Dim ptUpLeft As New PointF(0 - ImageOffsetX, 0 - ImageOffsetY)
            Dim ptLowRight As New PointF(_image.Width - ImageOffsetX, _image.Height - ImageOffsetY)

            'transform to world
            _transforms.TransformToWorldFromAbstract(ptUpLeft)
            ' The image corners in abstract space are mapped to screen space, and the image is
            ' stretched into the rectangle between them; this is what makes zoom and pan show on
            ' screen.
            _transforms.TransformToWorldFromAbstract(ptLowRight)

            'define destination rectangle
            Dim rectDest As New Rectangle(CInt(ptUpLeft.X), _
                                          CInt(ptUpLeft.Y), _
                                          CInt(ptLowRight.X - ptUpLeft.X), _
                                          CInt(ptLowRight.Y - ptUpLeft.Y))
            e.Graphics.DrawImage(_image, rectDest)

            'draw bounding box

            Dim rectBounds As New Rectangle(CInt(ptUpLeft.X), _
                                            CInt(ptUpLeft.Y), _
                                            CInt(ptLowRight.X - ptUpLeft.X), _
                                            CInt(ptLowRight.Y - ptUpLeft.Y))

            Using pen As New Pen(Color.Black, 1)
                e.Graphics.DrawRectangle(pen, rectBounds)
            End Using

            ' draw origin
            Dim ptOrigin As PointF = _origin
            ' The dashed crosshair runs across the full panel through the screen position of
            ' _origin.
            _transforms.TransformToWorldFromAbstract(ptOrigin)

            Using pen As New Pen(PICTUREBOX_ORIGIN_COLOUR, 1)
                pen.DashStyle = Drawing2D.DashStyle.Dash
                Try
                    Dim ptPen1Start As New Drawing.PointF(0, ptOrigin.Y)
                    Dim ptPen1End As New Drawing.PointF(pnlPictureBox.Width, ptOrigin.Y)
                    e.Graphics.DrawLine(pen, ptPen1Start, ptPen1End)
                    Dim ptPen2Start As New Drawing.PointF(ptOrigin.X, 0)
                    Dim ptPen2End As New Drawing.PointF(ptOrigin.X, pnlPictureBox.Height)
                    e.Graphics.DrawLine(pen, ptPen2Start, ptPen2End)
                Catch ex As System.OverflowException
                    ' nothing can be done here
                End Try
            End Using


            ' An unfinished measure is drawn in red from its start to the cursor, and a finished
            ' one in royal blue to its end point. If both flags were set, the unfinished one would
            ' take precedence.
            If _measureInProgress Then
                Dim ptStartPoint As PointF = _measureStartPicPoint
                Dim ptEndPoint As PointF = _measureCurrentPicPoint
                _transforms.TransformToWorldFromAbstract(ptStartPoint)
                _transforms.TransformToWorldFromAbstract(ptEndPoint)
                Using pen As New Pen(Color.Red, clsSettings.MeasurementLineThicknessInPixels)
                    pen.DashStyle = Drawing2D.DashStyle.DashDotDot
                    e.Graphics.DrawLine(pen, ptStartPoint, ptEndPoint)
                End Using
            ElseIf _measureDone Then
                Dim ptStartPoint As PointF = _measureStartPicPoint
                Dim ptEndPoint As PointF = _measureEndPicPoint
                _transforms.TransformToWorldFromAbstract(ptStartPoint)
                _transforms.TransformToWorldFromAbstract(ptEndPoint)
                Using pen As New Pen(Color.RoyalBlue, clsSettings.MeasurementLineThicknessInPixels)
                    pen.DashStyle = Drawing2D.DashStyle.DashDotDot
                    e.Graphics.DrawLine(pen, ptStartPoint, ptEndPoint)
                End Using
            End If

        End If

    End Sub


#Region "Image Panning Buttons"

    Private Sub btnPanUp_Click(sender As System.Object, e As System.EventArgs) Handles btnPanUp.Click
        ' Each pan button moves the view by the transforms' own step in its direction.
        _transforms.PanUp()
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub btnPanRight_Click(sender As System.Object, e As System.EventArgs) Handles btnPanRight.Click
        _transforms.PanRight()
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub btnPanDown_Click(sender As System.Object, e As System.EventArgs) Handles btnPanDown.Click
        _transforms.PanDown()
        UpdateToolbarAndDisplay()
    End Sub


    Private Sub tbBtnZoomAndPan_Click(sender As System.Object, e As System.EventArgs) Handles tbBtnZoomAndPan.Click

        _currentMode = ectlPictureBoxCustomMode.ZoomAndPan
        ' Going back to pan mode drops an unfinished measure but keeps a finished one.
        If _measureInProgress Then
            _measureInProgress = False
            UpdateToolbarAndDisplay()
        End If
        UpdateToolbarAndDisplay()

    End Sub

    Private Sub btnPanLeft_Click(sender As System.Object, e As System.EventArgs) Handles btnPanLeft.Click
        _transforms.PanLeft()
        UpdateToolbarAndDisplay()
    End Sub

#End Region

#Region "Image Resize/Zoom Toolbar Buttons"

    Private Sub tbBtnZoomIn_Click(sender As System.Object, e As System.EventArgs) Handles tbBtnZoomIn.Click
        ZoomIn(True)
    End Sub

    Private Sub tbBtnZoomOut_Click(sender As System.Object, e As System.EventArgs) Handles tbBtnZoomOut.Click
        ZoomOut(True)
    End Sub

    Private Sub tbBtnZoomExtents_Click(sender As System.Object, e As System.EventArgs) Handles tbBtnZoomExtents.Click
        ZoomExtents()
    End Sub

    Private Sub btBtnPanOrigin_Click(sender As System.Object, e As System.EventArgs) Handles btBtnPanOrigin.Click
        PanOrigin()
    End Sub

    Private Sub tbBtnAddMeasureUnit_Click(sender As System.Object, e As System.EventArgs) Handles tbBtnAddMeasureUnit.Click
        ' Changes only the mode; a finished measure stays shown until the next first click
        ' replaces it.
        _currentMode = ectlPictureBoxCustomMode.AddMeasureUnit
        UpdateToolbarAndDisplay()
    End Sub

#End Region

    Private Sub tbBtnRemoveMeasureUnit_Click(sender As System.Object, e As System.EventArgs) Handles tbBtnRemoveMeasureUnit.Click
        ' Removes the finished measure line and disables the length box; an unfinished measure is
        ' not affected.
        _measureDone = False
        UpdateToolbarAndDisplay()
    End Sub

    ''' <summary>
    ''' The two interaction modes: dragging to pan and zoom, or clicking to place the two ends of
    ''' the measure.
    ''' </summary>
    Public Enum ectlPictureBoxCustomMode
        ZoomAndPan
        AddMeasureUnit
    End Enum

End Class
