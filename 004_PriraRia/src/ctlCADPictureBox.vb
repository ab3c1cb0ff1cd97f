' A user control that shows a CAD image in a picture box, with a toolbar for zooming, panning and
' stepping between the image's layouts, plus mouse dragging and wheel zooming. All zoom and pan
' state lives in _transforms; each action changes it and then calls UpdateToolbarAndDisplay, which
' syncs the toolbar's enabled states and layout combo and repaints. cadPicBox_Paint centres the
' image's extents on abstract zero, maps the corners through _transforms to a screen rectangle,
' draws the image and then a dashed cross at _origin. UpdateToolbarAndDisplay brackets its work
' with _inTransferToForm.Up and Down, and the combo handler acts only while IsZero holds, so the
' combo selection it sets itself is not treated as a user choice. Setting CadImage only stores the
' image and rebuilds the combo, so a call to ZoomExtents or UpdateToolbarAndDisplay must follow
' before the image is shown.
Imports CADImport

Public Class ctlCADPictureBox

#Region " Constructors "

    ''' <summary>
    ''' Pen colour for the dashed horizontal and vertical lines drawn through _origin in
    ''' cadPicBox_Paint.
    ''' </summary>
    Private Shared PICTUREBOX_ORIGIN_COLOUR As Color = System.Drawing.Color.DimGray

    Public Sub New()

        ' The designer's first resize already reads the transforms.
        _transforms = New clsPictureBoxTransforms
        _inTransferToForm = New clsCounter

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' ZoomAndPan is the enum's only member, so the mode checks in the mouse handlers always
        ' pass.
        _currentMode = ectlCADPictureBoxMode.ZoomAndPan

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Setting the image takes its current layout index, or 0 when Nothing, and rebuilds the combo.
    ''' It neither repaints nor updates the toolbar.
    ''' </summary>
    Public Property CadImage() As CADImage
        Get
            Return _cadImage
        End Get
        Set(ByVal Value As CADImage)
            _cadImage = Value
            If Not _cadImage Is Nothing Then
                _currentLayoutIndex = _cadImage.CurrentLayoutIndex
            Else
                _currentLayoutIndex = 0
            End If
            FillLayoutCombo()
        End Set
    End Property

    ''' <summary>
    ''' Items are added in layout order, so a combo index always equals a layout index, which
    ''' UpdateToolbarAndDisplay and the combo handler rely on. The default layout gets a "
    ''' (Default)" suffix. No image leaves the combo empty.
    ''' </summary>
    Private Sub FillLayoutCombo()
        tbCmbLayout.Items.Clear()
        If Not _cadImage Is Nothing Then
            Dim i As Integer
            For i = 0 To _cadImage.Layouts.Count - 1
                If i = _cadImage.DefaultLayoutIndex Then
                    tbCmbLayout.Items.Add(_cadImage.Layouts(i).Name & " (Default)")
                Else
                    tbCmbLayout.Items.Add(_cadImage.Layouts(i).Name)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The setter only stores the value. It takes effect at the next UpdateToolbarAndDisplay, which
    ''' applies it to the combo and image only when it lies inside 0 to Layouts.Count - 1.
    ''' </summary>
    Public Property CurrentLayoutIndex() As Integer
        Get
            Return _currentLayoutIndex
        End Get
        Set(ByVal Value As Integer)
            _currentLayoutIndex = Value
        End Set
    End Property

    Public Enum ectlCADPictureBoxMode
        ZoomAndPan
    End Enum

    Public Sub UpdateToolbarAndDisplay()
        ' Raised before the combo's SelectedIndex is set below. Otherwise the change handler would
        ' run ZoomExtents, resetting the view on every refresh and calling back into this method.
        _inTransferToForm.Up()
        Select Case _currentMode
            Case ectlCADPictureBoxMode.ZoomAndPan
                Me.tbBtnZoomAndPan.Checked = True
        End Select
        Me.tbBtnZoomIn.Enabled = _transforms.CanZoomIn()
        Me.tbBtnZoomOut.Enabled = _transforms.CanZoomOut()
        If Not _cadImage Is Nothing Then
            ' With 3 layouts, only indexes 0, 1 and 2 are applied. An out-of-range index leaves
            ' the combo and the image's layout as they were.
            If _currentLayoutIndex >= 0 And _currentLayoutIndex < _cadImage.Layouts.Count Then
                Me.tbCmbLayout.SelectedIndex = _currentLayoutIndex
                _cadImage.SetCurrentLayout(_currentLayoutIndex)
            End If
            Me.tbCmbLayout.Enabled = True
            Me.tbBtnLayoutFirst.Enabled = True
            ' With 3 layouts and index 2, Prev is enabled and Next is disabled. With index 0, it
            ' is the reverse.
            Me.tbBtnLayoutPrev.Enabled = (_currentLayoutIndex > 0)
            Me.tbBtnLayoutNext.Enabled = (_currentLayoutIndex < (_cadImage.Layouts.Count - 1))
            Me.tbBtnLayoutLast.Enabled = True
        Else
            Me.tbCmbLayout.Enabled = False
            Me.tbBtnLayoutFirst.Enabled = False
            Me.tbBtnLayoutPrev.Enabled = False
            Me.tbBtnLayoutNext.Enabled = False
            Me.tbBtnLayoutLast.Enabled = False
        End If
        ' Refresh is overridden below to also invalidate cadPicBox, so this repaints the drawing
        ' with the new transforms.
        Refresh()
        _inTransferToForm.Down()
    End Sub
     

#End Region

#Region " Variables "

    Private _transforms As clsPictureBoxTransforms
    ''' <summary>
    ''' Mouse point recorded by SetZoomPanPosition. It is the base for left-drag pan deltas and
    ''' right-drag zoom distances.
    ''' </summary>
    Private _zoomPanPosition As PointF
    ''' <summary>
    ''' Scale level captured at the right-button press. Right-drag zoom is computed from it rather
    ''' than step by step.
    ''' </summary>
    Private _currentZoomScale As Integer
    ''' <summary>
    ''' Abstract-space point through which cadPicBox_Paint draws the dashed cross.
    ''' </summary>
    Private _origin As PointF


    ''' <summary>
    ''' Set on MouseDown and cleared on MouseUp for the matching button. Only the left and right
    ''' flags steer panning and zooming.
    ''' </summary>
    Private _mouseButtonPressedLeft As Boolean
    Private _mouseButtonPressedMiddle As Boolean
    Private _mouseButtonPressedRight As Boolean
    Private _mouseButtonPressedXButton1 As Boolean
    Private _mouseButtonPressedXButton2 As Boolean

#End Region

#Region " Layout Handling "

    Private _currentLayoutIndex As Integer

    ''' <summary>
    ''' Nonzero while UpdateToolbarAndDisplay is writing to the toolbar, and tested by the combo
    ''' handler.
    ''' </summary>
    Private _inTransferToForm As clsCounter

    Private _currentMode As ectlCADPictureBoxMode

    Private _cadImage As CADImage
 

    ''' <summary>
    ''' Every layout button switches the image's layout and then calls ZoomExtents, which resets the
    ''' view, fits the new layout and updates the toolbar.
    ''' </summary>
    Private Sub tbBtnLayoutFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnLayoutFirst.Click
        If Not _cadImage Is Nothing Then
            _currentLayoutIndex = 0
            _cadImage.SetCurrentLayout(_currentLayoutIndex)
            ZoomExtents()
        End If
    End Sub

    ''' <summary>
    ''' Already on the first layout, the click does nothing.
    ''' </summary>
    Private Sub tbBtnLayoutPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnLayoutPrev.Click
        If Not _cadImage Is Nothing Then
            If _currentLayoutIndex > 0 Then
                _currentLayoutIndex -= 1
                _cadImage.SetCurrentLayout(_currentLayoutIndex)
                ZoomExtents()
            End If
        End If
    End Sub

    Private Sub tbBtnLayoutLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnLayoutLast.Click
        If Not _cadImage Is Nothing Then
            _currentLayoutIndex = _cadImage.Layouts.Count - 1
            _cadImage.SetCurrentLayout(_currentLayoutIndex)
            ZoomExtents()
        End If
    End Sub

    ''' <summary>
    ''' Already on the last layout, the click does nothing.
    ''' </summary>
    Private Sub tbBtnLayoutNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBtnLayoutNext.Click
        If Not _cadImage Is Nothing Then
            If _currentLayoutIndex < (_cadImage.Layouts.Count - 1) Then
                _currentLayoutIndex += 1
                _cadImage.SetCurrentLayout(_currentLayoutIndex)
                ZoomExtents()
            End If
        End If
    End Sub

    Private Sub tbCmbLayout_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCmbLayout.SelectedIndexChanged
        Dim ptr As Integer = 0
        ' Ignores selection changes made by UpdateToolbarAndDisplay, so only a user's pick
        ' switches layout and refits the view.
        If _inTransferToForm.IsZero Then
            If Not _cadImage Is Nothing Then
                ptr = Me.tbCmbLayout.SelectedIndex
                ' SelectedIndex is -1 when nothing is selected. The range check drops that case.
                If ptr >= 0 And ptr < _cadImage.Layouts.Count Then
                    _currentLayoutIndex = ptr
                    _cadImage.SetCurrentLayout(_currentLayoutIndex)
                    ZoomExtents()
                End If
            End If
        End If
    End Sub

#End Region

#Region " Control Layout, Sizing and Positioning Subroutines, functions and properties "

    ''' <summary>
    ''' The picture box is inset 16 pixels on each side of the border panel, and the pan buttons sit
    ''' in that margin at the middle of each edge. For a 400 by 300 panel, the picture box is 368 by
    ''' 268 at (16,16).
    ''' </summary>
    Private Sub ResizeControls()
        'This method resizes the controls inside the control

        Me.SuspendLayout()

        ' arrange the toolbar at the top
        Me.ToolStrip1.Top = 0
        Me.ToolStrip1.Left = 0
        Me.ToolStrip1.Width = Me.Width

        ' Arrange the border panel
        pnlBorder.Top = ToolStrip1.Top + ToolStrip1.Height
        pnlBorder.Width = Me.Width
        pnlBorder.Height = Me.Height - pnlBorder.Top

        'centre and size the picture box
        Me.cadPicBox.Top = 16
        Me.cadPicBox.Left = 16
        Me.cadPicBox.Width = pnlBorder.Width - 32
        Me.cadPicBox.Height = pnlBorder.Height - 32


        'Place the Image Scroll Buttons
        btnPanUp.Top = 0
        ' Centred horizontally: a 24-pixel-wide button in a 400-pixel panel gets Left 188.
        btnPanUp.Left = CInt((pnlBorder.Width - btnPanUp.Width) / 2)

        btnPanLeft.Top = CInt((pnlBorder.Height - btnPanLeft.Height) / 2)
        btnPanLeft.Left = 0

        btnPanRight.Top = CInt((pnlBorder.Height - btnPanRight.Height) / 2)
        btnPanRight.Left = pnlBorder.Width - btnPanRight.Width

        btnPanDown.Top = pnlBorder.Height - btnPanDown.Height
        btnPanDown.Left = CInt((pnlBorder.Width - btnPanDown.Width) / 2)

        'Set the Origin to the relocated center of the picture box
        SetOrigin()

        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' A 368 by 268 picture box gives OriginX 184 and OriginY 134.
    ''' </summary>
    Private Sub SetOrigin()
        'This methods sets the origin to the center of the cad drawing  
        Me._transforms.OriginX = Me.cadPicBox.Width / 2
        Me._transforms.OriginY = Me.cadPicBox.Height / 2
    End Sub

    ''' <summary>
    ''' The difference is taken from the last recorded point. A base of (100,50) and a mouse at
    ''' (110,45) gives (10,-5).
    ''' </summary>
    Private Function GetXYZoomPanDifference(ByVal ptPosition As PointF) As PointF
        'This function calculates Pan Differences based on the Mouse Position
        Dim rtnVal As PointF
        Dim x As Single = ptPosition.X - _zoomPanPosition.X
        Dim y As Single = ptPosition.Y - _zoomPanPosition.Y
        rtnVal = New PointF(x, y)
        Return rtnVal
    End Function

    Private Sub PanMove(ByVal x As Single, ByVal y As Single)
        'This function pans the center of the view
        _transforms.PanMove(x, y)
        UpdateToolbarAndDisplay()
    End Sub

    ''' <summary>
    ''' Passing False lets ZoomExtents step several times and refresh only once at the end.
    ''' </summary>
    Public Sub ZoomIn(ByVal pRefresh As Boolean)
        'This function increases the current zoom level
        _transforms.ZoomIn()
        If pRefresh = True Then UpdateToolbarAndDisplay()
    End Sub

    Public Sub ZoomOut(ByVal pRefresh As Boolean)
        'This function decreases the current zoom level
        _transforms.ZoomOut()
        If pRefresh = True Then UpdateToolbarAndDisplay()
    End Sub
     
    ''' <summary>
    ''' Resets to normal zoom and origin pan, then steps the zoom until the scaled extents fit
    ''' cadPicBox, and refreshes the toolbar and display once at the end.
    ''' </summary>
    Public Sub ZoomExtents()
        'This functions sets the zoom to take the entire picture in the view. 
        Reset()
        If Not _cadImage Is Nothing Then
            Dim iZoomIn As Integer = 0
            Dim iZoomOut As Integer = 0
            Dim zoomHeight As Single = 0
            Dim zoomWidth As Single = 0

            ' Only when both extents are zero is the zoom set directly to 1. A single zero
            ' dimension still runs the fitting loops.
            If (_cadImage.Extents.Width = 0) And (_cadImage.Extents.Height = 0) Then
                _transforms.ZoomAbsolute(1)
            Else
                zoomWidth = _cadImage.Extents.Width * _transforms.ZoomValue
                zoomHeight = _cadImage.Extents.Height * _transforms.ZoomValue

                ' Too large in either dimension: zoom out until both fit, then one more step for a
                ' margin. For extents 1000 by 500 at ZoomValue 1 in a 368 by 268 box, the width
                ' triggers this branch.
                If zoomWidth > Me.cadPicBox.Width Or zoomHeight > cadPicBox.Height Then
                    Do While (zoomWidth > Me.cadPicBox.Width) Or (zoomHeight > cadPicBox.Height)
                        Me.ZoomOut(False)
                        iZoomOut += 1
                        zoomWidth = _cadImage.Extents.Width * _transforms.ZoomValue
                        zoomHeight = _cadImage.Extents.Height * _transforms.ZoomValue
                    Loop
                    Me.ZoomOut(False)
                    iZoomOut += 1
                Else
                    ' Smaller in both dimensions: zoom in until one dimension reaches the box
                    ' size, then step back once so it fits again.
                    Do While zoomWidth < Me.cadPicBox.Width And zoomHeight < Me.cadPicBox.Height
                        Me.ZoomIn(False)
                        iZoomIn += 1
                        zoomWidth = _cadImage.Extents.Width * _transforms.ZoomValue
                        zoomHeight = _cadImage.Extents.Height * _transforms.ZoomValue
                    Loop
                    Me.ZoomOut(False)
                    iZoomOut += 1
                End If
            End If
        End If
        UpdateToolbarAndDisplay()
    End Sub

    ''' <summary>
    ''' Every 30 pixels of vertical drag from the press point is one scale level. With a captured
    ''' level 5 and a press at Y 200, a mouse at Y 140 gives 5 - 2 = 3 normally, or 7 when the
    ''' scroll direction is reversed.
    ''' </summary>
    Private Sub ZoomAbsolute(ByVal ptPosition As PointF)
        'This functions sets the Zoom Level based on the mouse position while holding the right button down
        Dim zoomScale As Integer
        If basGlobal.g_bReverseZoomScrollDirection Then
            zoomScale = CInt(_currentZoomScale + ((_zoomPanPosition.Y - ptPosition.Y) / 30))
        Else
            zoomScale = CInt(_currentZoomScale - ((_zoomPanPosition.Y - ptPosition.Y) / 30))
        End If
        _transforms.ZoomAbsolute(zoomScale)
        UpdateToolbarAndDisplay()
    End Sub

    ''' <summary>
    ''' Does not refresh. ZoomExtents calls it first and refreshes afterwards.
    ''' </summary>
    Public Sub Reset()
        _transforms.ZoomNormal()
        _transforms.PanOrigin()
    End Sub

    Public Sub PanOrigin()
        'This function pans to the origin
        _transforms.PanOrigin()
        UpdateToolbarAndDisplay()
    End Sub

    ''' <summary>
    ''' The base Refresh alone would not invalidate cadPicBox, so the drawing would not be
    ''' repainted.
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()
        cadPicBox.Invalidate()
    End Sub

#End Region

#Region " Conversion  And Transformation Functions and Subroutines "

    ''' <summary>
    ''' Half of the image width, rounded, used to centre the image on abstract zero. A width of 1000
    ''' gives 500, so the image spans -500 to 500.
    ''' </summary>
    Private ReadOnly Property ImageOffsetX() As Integer
        Get
            Dim rtn As Integer = 0
            If Not _cadImage Is Nothing Then
                rtn = CInt(_cadImage.Extents.Width / 2)
            End If
            Return rtn
        End Get
    End Property

    Public ReadOnly Property ImageOffsetY() As Integer
        Get
            Dim rtn As Integer = 0
            If Not _cadImage Is Nothing Then
                rtn = CInt(_cadImage.Extents.Height / 2)
            End If
            Return rtn
        End Get
    End Property

#End Region

#Region " Mouse Handling "

    ''' <summary>
    ''' Records both the point and the scale level. Left-drag rebases here after each pan step, so
    ''' deltas are incremental, while right-drag keeps the press values.
    ''' </summary>
    Private Sub SetZoomPanPosition(ByVal ptPosition As PointF)
        'This function sets The Display location based a mouse position.
        _zoomPanPosition = ptPosition
        _currentZoomScale = _transforms.ScaleLevel

    End Sub

    Private Sub cadPicBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cadPicBox.MouseDown

        'This subroutine handles the right and left mouse down events in the picture box

        ' Flag the mouse button event
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _mouseButtonPressedLeft = True
        End If
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            _mouseButtonPressedMiddle = True
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            _mouseButtonPressedRight = True
        End If
        If e.Button = Windows.Forms.MouseButtons.XButton1 Then
            _mouseButtonPressedXButton1 = True
        End If
        If e.Button = Windows.Forms.MouseButtons.XButton2 Then
            _mouseButtonPressedXButton2 = True
        End If

        ' A left or right press records the zoom and pan base point used by drag panning and
        ' right-drag zooming.
        If _currentMode = ectlCADPictureBoxMode.ZoomAndPan Then
            ' handle ZoomAndPan mode
            If (_mouseButtonPressedLeft And e.Button = Windows.Forms.MouseButtons.Left) Or (_mouseButtonPressedRight And e.Button = Windows.Forms.MouseButtons.Right) Then
                'set the current pan,zoom, etc. position when the left or right mouse button is clicked
                Dim newPosition As PointF = New PointF(e.X, e.Y)
                SetZoomPanPosition(newPosition)
            End If
        End If
    End Sub

    Private Sub cadPicBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cadPicBox.MouseUp
        'This subroutine handles the right and left mouse up events in the picture box
        Dim position As PointF = New PointF(e.X, e.Y)

        ' Flag the mouse button event
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _mouseButtonPressedLeft = False
        End If
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            _mouseButtonPressedMiddle = False
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            _mouseButtonPressedRight = False
        End If
        If e.Button = Windows.Forms.MouseButtons.XButton1 Then
            _mouseButtonPressedXButton1 = False
        End If
        If e.Button = Windows.Forms.MouseButtons.XButton2 Then
            _mouseButtonPressedXButton2 = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the point through TransformToAbstractFromWorld, the opposite direction to the calls in
    ''' cadPicBox_Paint, and returns its X and Y.
    ''' </summary>
    Private Function GetWorldCoordinateFromScreen(ByVal pt As PointF) As PointF
        Dim rtnVal As PointF
        rtnVal = New PointF()
        _transforms.TransformToAbstractFromWorld(pt)
        rtnVal.X = pt.X
        rtnVal.Y = pt.Y
        Return rtnVal
    End Function

    Private Sub cadPicBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cadPicBox.MouseMove
        'This subroutine handles the right and left mouse move events in the picture box
        Dim position As PointF = New PointF(e.X, e.Y)
        If _currentMode = ectlCADPictureBoxMode.ZoomAndPan Then
            ' we are in ZoomAndPan mode
            If _mouseButtonPressedLeft And e.Button = Windows.Forms.MouseButtons.Left Then
                Dim distance As PointF = GetXYZoomPanDifference(position)
                PanMove(distance.X, distance.Y)
                SetZoomPanPosition(position)
            ElseIf _mouseButtonPressedRight And e.Button = Windows.Forms.MouseButtons.Right Then
                ZoomAbsolute(position)
            End If
        End If
    End Sub

    Private Function GetPicturePointFromScreen(ByVal pPtPointScreen As PointF) As PointF
        Dim rtnVal As PointF
        rtnVal = GetWorldCoordinateFromScreen(pPtPointScreen)
        Return rtnVal
    End Function

    Private Sub cadPicBox_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cadPicBox.MouseWheel
        ' This subroutine handles the mouse wheel event in the picture box
        If e.Delta > 0 Then
            If basGlobal.g_bReverseZoomScrollDirection Then
                If _transforms.CanZoomIn() Then ZoomIn(True)
            Else
                If _transforms.CanZoomOut() Then ZoomOut(True)
            End If
        ElseIf e.Delta < 0 Then
            If basGlobal.g_bReverseZoomScrollDirection Then
                If _transforms.CanZoomOut() Then ZoomOut(True)
            Else
                If _transforms.CanZoomIn() Then ZoomIn(True)
            End If
        End If
    End Sub

#End Region

#Region " Traditional Zoom and Pan Control "

    Private Sub cadPicBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles cadPicBox.Paint
        e.Graphics.Clear(Color.Black)
        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        If Not _cadImage Is Nothing Then
            Dim r As Rectangle

            'Determine the corner points of the image
            Dim pMinExtent As New PointF(-Me.ImageOffsetX, -Me.ImageOffsetY)
            Dim pMaxExtent As New PointF(CSng(_cadImage.Extents.Width - Me.ImageOffsetX), _
                CSng(_cadImage.Extents.Height - Me.ImageOffsetY))

            _transforms.TransformToWorldFromAbstract(pMinExtent)
            _transforms.TransformToWorldFromAbstract(pMaxExtent)

            ' Width and height come from the transformed corners, so the rectangle scales and
            ' moves with the current zoom and pan.
            r = New Rectangle(CInt(pMinExtent.X), CInt(pMinExtent.Y), CInt(pMaxExtent.X - pMinExtent.X), CInt(pMaxExtent.Y - pMinExtent.Y))

            ' Colours are set on every paint to match the black background cleared above.
            _cadImage.DefaultColor = Color.White
            _cadImage.BackgroundColor = Color.Black
            _cadImage.Draw(e.Graphics, r)

            Dim origin As PointF = _origin
            _transforms.TransformToWorldFromAbstract(origin)

            ' The pen is created and disposed on each paint, and both lines span the whole picture
            ' box.
            Using pn As New Pen(PICTUREBOX_ORIGIN_COLOUR, 1)
                pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                Try
                    Dim startPoint As New PointF(0.0F, origin.Y)
                    Dim endPoint As New PointF(cadPicBox.Width, origin.Y)
                    e.Graphics.DrawLine(pn, startPoint, endPoint)

                    startPoint = New PointF(origin.X, 0.0F)
                    endPoint = New PointF(origin.X, cadPicBox.Height)
                    e.Graphics.DrawLine(pn, startPoint, endPoint)
                Catch oEx As OverflowException
                    'Probably overflowed a single with bad coordinates
                End Try

            End Using
        End If
    End Sub

#End Region

#Region " Control Display Layout Pan and Zoom Buttons "

    Private Sub btnPanUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanUp.Click
        'Pan the current view up (by moving the center of the view down)
        _transforms.PanUp()
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub btnPanRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanRight.Click
        'Pan the current view right (by moving the center of the view to the left)
        _transforms.PanRight()
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub btnPanDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanDown.Click
        'Pan the current view down (by moving the center of the view up)
        _transforms.PanDown()
        UpdateToolbarAndDisplay()
    End Sub

    ''' <summary>
    ''' Zoom and pan is the only mode, so this click just re-checks its button through
    ''' UpdateToolbarAndDisplay.
    ''' </summary>
    Private Sub tbBtnZoomAndPan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBtnZoomAndPan.Click
        'Set the control to zoom and pan mode
        _currentMode = ectlCADPictureBoxMode.ZoomAndPan
        UpdateToolbarAndDisplay()
    End Sub

    Private Sub btnPanLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanLeft.Click
        'Pan the current view left (by moving the center of the view to the right)
        _transforms.PanLeft()
        UpdateToolbarAndDisplay()
    End Sub

    ''' <summary>
    ''' These buttons are enabled only when the transforms report that a further zoom step is
    ''' possible, as set in UpdateToolbarAndDisplay.
    ''' </summary>
    Private Sub tbBtnZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBtnZoomIn.Click
        ZoomIn(True)
    End Sub

    Private Sub tbBtnZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBtnZoomOut.Click
        ZoomOut(True)
    End Sub

    ''' <summary>
    ''' Same refit that the layout buttons use after switching layout.
    ''' </summary>
    Private Sub tbBtnZoomExtents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBtnZoomExtents.Click
        ZoomExtents()
    End Sub

    Private Sub btBtnPanOrigin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btBtnPanOrigin.Click
        PanOrigin()
    End Sub

#End Region

#Region " Control Sizing and Layout Events "

    ''' <summary>
    ''' Re-lays out the children, which also re-centres the transforms' origin, and then repaints
    ''' with the new size.
    ''' </summary>
    Private Sub ctlCADPictureBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ResizeControls()
        Refresh()
    End Sub

    Private Sub cadPicBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cadPicBox.MouseEnter
        ' Wheel messages go to the focused control, so focusing on entry lets cadPicBox_MouseWheel
        ' fire without a click first.
        Me.cadPicBox.Focus()
    End Sub

#End Region

End Class
