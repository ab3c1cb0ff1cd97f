' Lets the user edit the corner coordinates of a zone's polyhedron in a grid while an OpenGL view
' redraws the zone as a wireframe. Initialise clones the first multi-selected zone into the shared
' m_Zone, fills the grid with one row per vertex and computes the bounding-box midpoint that
' centres the drawing. Grid edits and the adjust button write changes into that clone, after
' checks for duplicate vertices and for surfaces whose openings, parts or solar collectors would
' be removed. OK validates the clone and writes it back with SetSelected3DZone; only that path
' sets Tag to "OK". The nested OurView control draws from the shared fields m_Zone, m_MidPoint and
' m_VertexHighlights, so nothing is drawn until Initialise has set them.
Imports Tao.OpenGl
Imports Tao.Platform.Windows
Imports System.runtime.InteropServices
Imports System.ComponentModel


Public Class frm3DZone
    ''' <summary>
    ''' Kept from Initialise so that btnOK_Click can write the edited clone back through
    ''' SetSelected3DZone with the same transforms and layer number.
    ''' </summary>
    Private Shared m_Transforms As clsTransforms
    Private Shared m_LayerNumber As Integer
    ''' <summary>
    ''' Re-entry guard for Refresh3D: while a draw is running, further calls return at once without
    ''' drawing.
    ''' </summary>
    Private m_b3DRefreshing As Boolean = False
    ''' <summary>
    ''' Ambient, diffuse and position values are handed to GL_LIGHT1 in OurView.InitializeGraphics;
    ''' the position's fourth value of 1 makes it a positional light rather than a directional one.
    ''' </summary>
    Private Shared LightAmbient() As Single = {0.5F, 0.5F, 0.5F, 1.0F}
    Private Shared LightDiffuse() As Single = {1.0F, 1.0F, 1.0F, 1.0F}
    Private Shared LightPosition() As Single = {0.0F, 0.0F, 2.0F, 1.0F}

    ''' <summary>
    ''' Last mouse position seen by the GL control. MouseMove replaces it on every event, so each
    ''' drag step is measured from the previous event rather than from where the drag began.
    ''' </summary>
    Private Shared m_MouseStartPoint As New PointF
    ''' <summary>
    ''' Shared so that the nested OurView control can read it. It holds a clone, so grid edits do
    ''' not reach the layer until OK calls SetSelected3DZone.
    ''' </summary>
    Private Shared m_Zone As clsZone
    ''' <summary>
    ''' One Boolean per vertex, in vertex order; True when any of the row's three checkboxes is
    ''' ticked. RenderZone draws a red sphere at each True vertex, so the list must be as long as
    ''' the vertex list.
    ''' </summary>
    Private Shared m_VertexHighlights As ArrayList
    ''' <summary>
    ''' Centre of the zone's bounding box in stored (abstract) units. AdjustCoord subtracts it from
    ''' every drawn coordinate so the view rotates about the middle of the zone.
    ''' </summary>
    Private Shared m_MidPoint As cls3DCoord
    ''' <summary>
    ''' False while code is writing coordinate cells, so Grid1_CellChange skips its duplicate check
    ''' and vertex update and only handles user edits.
    ''' </summary>
    Private m_bUpdateGrid As Boolean
    ''' <summary>
    ''' True while InitialiseSettings sets the option buttons, so the CheckedChanged handlers redraw
    ''' without writing the global display flags back.
    ''' </summary>
    Private m_bUpdating As Boolean = False
    ''' <summary>
    ''' Set once a timer tick has drawn a frame successfully; after that tmr3D_Tick does nothing.
    ''' </summary>
    Private m_bTimerUpdated As Boolean = False

#Region "Properties"

    Public Shared ReadOnly Property Zone() As clsZone
        Get
            Return m_Zone
        End Get
    End Property

#End Region


#Region "Subroutines and Functions"

    ''' <summary>
    ''' The order matters: the GL state is set up before any drawing, m_Zone must be assigned before
    ''' InitialiseDataView and CalcCenterPoint read its vertices, and Tag starts as "Cancel" so that
    ''' any close without OK reports a cancel to the caller.
    ''' </summary>
    Public Sub Initialise(ByVal Transforms As clsTransforms, ByVal iLayerNumber As Integer)
        OpenGLControl1.InitializeGraphics()
        Cursor.Current = Cursors.Hand

        m_Transforms = Transforms
        m_LayerNumber = iLayerNumber

        m_Zone = CloneZone(Transforms, GetFirstMultiSelectedZone(), iLayerNumber)

        InitialiseDataView()
        CalcCenterPoint()

        InitialiseSettings()

        Refresh3D()

        Me.Tag = "Cancel"

    End Sub


    ''' <summary>
    ''' Grid layout: column 0 holds the 1-based vertex number, columns 2, 4 and 6 hold X, Y and Z in
    ''' metres to six decimals, and columns 1, 3 and 5 are the tick boxes for the coordinate to
    ''' their right. Grid row r shows vertex r - 1.
    ''' </summary>
    Private Sub InitialiseDataView()

        ' Keeps the cell writes below from being taken as user edits in Grid1_CellChange.
        m_bUpdateGrid = False

        Grid1.Cols = 7
        ' One extra row because row 0 is the header row, which is hidden just below.
        Grid1.Rows = m_Zone.Polyhedron.Vertices.Count + 1

        Grid1.Row(0).Visible = False

        Grid1.Column(0).Width = 80
        Grid1.Column(0).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter

        Grid1.Column(1).Width = 15
        Grid1.Column(2).Width = 100
        Grid1.Column(2).Alignment = FlexCell.Grid.AlignmentEnum.CenterCenter

        Grid1.Column(3).Width = 15
        Grid1.Column(4).Width = 100
        Grid1.Column(4).Alignment = FlexCell.Grid.AlignmentEnum.CenterCenter

        Grid1.Column(5).Width = 15
        Grid1.Column(6).Width = 100
        Grid1.Column(6).Alignment = FlexCell.Grid.AlignmentEnum.CenterCenter

        Dim c3DVertex As cls3DCoord
        For iIndex As Integer = 1 To m_Zone.Polyhedron.Vertices.Count
            c3DVertex = CType(m_Zone.Polyhedron.Vertices(iIndex - 1), cls3DCoord)
            Grid1.Cell(iIndex, 0).Text = iIndex

            'X Coord
            Grid1.Cell(iIndex, 2).Text = Format(Convert3DToMetres(c3DVertex.X), "0.000000")
            Grid1.Column(1).CellType = FlexCell.Grid.CellTypeEnum.Checkbox
            Grid1.Cell(iIndex, 1).Text = 0

            'Y Coord
            Grid1.Cell(iIndex, 4).Text = Format(Convert3DToMetres(-c3DVertex.Y), "0.000000")
            Grid1.Column(3).CellType = FlexCell.Grid.CellTypeEnum.Checkbox
            Grid1.Cell(iIndex, 3).Text = 0

            'Z Coord
            Grid1.Cell(iIndex, 6).Text = Format(Convert3DToMetres(c3DVertex.Z), "0.000000")
            Grid1.Column(5).CellType = FlexCell.Grid.CellTypeEnum.Checkbox
            Grid1.Cell(iIndex, 5).Text = 0
        Next
        ' The Real mask with six decimals matches the "0.000000" format written above, so typed
        ' values keep the same precision as the values the code writes.
        Grid1.Column(2).Mask = FlexCell.Grid.MaskEnum.Real
        Grid1.Column(2).DecimalLength = 6
        Grid1.Column(2).FormatString = "0.000000"

        Grid1.Column(4).Mask = FlexCell.Grid.MaskEnum.Real
        Grid1.Column(4).DecimalLength = 6
        Grid1.Column(4).FormatString = "0.000000"

        Grid1.Column(6).Mask = FlexCell.Grid.MaskEnum.Real
        Grid1.Column(6).DecimalLength = 6
        Grid1.Column(6).FormatString = "0.000000"

        ' Gives the highlight list one entry per vertex before the first draw, which RenderZone
        ' indexes by vertex.
        ResetVertexHighlights()

        m_bUpdateGrid = True


    End Sub

    ''' <summary>
    ''' Replaces the list with a fresh one holding False for each current vertex, so its length
    ''' always follows the vertex count at the time of the call.
    ''' </summary>
    Private Shared Sub ResetVertexHighlights()
        m_VertexHighlights = New ArrayList

        Dim bHighlight As Boolean
        For iIndex As Integer = 1 To m_Zone.Polyhedron.Vertices.Count
            bHighlight = False

            m_VertexHighlights.Add(bHighlight)
        Next

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Creates the GL rendering context; it must exist before Initialise calls
        ' InitializeGraphics or any Gl call is made.
        OpenGLControl1.InitializeContexts()
        SetDefaultControlStyles()

        'Set location of help file to be the same as the main help file
        HelpProvider1.HelpNamespace = basGlobal.GetHelpNamespace

        ' MouseMove and MouseDown are hooked up here at run time, while the wheel handler uses a
        ' Handles clause.
        AddHandler OpenGLControl1.MouseMove, AddressOf OpenGLControl1_MouseMove
        AddHandler OpenGLControl1.MouseDown, AddressOf OpenGLControl1_MouseDown
    End Sub

    ''' <summary>
    ''' Finds the bounding box of the vertices in stored units and stores its centre in m_MidPoint.
    ''' Example: X values from -200 to 600 give a mid X of 200. With no vertices the sentinels stay
    ''' at +1e12 and -1e12 and each midpoint works out to 0. Must be called again after vertices
    ''' change so the drawing stays centred.
    ''' </summary>
    Private Shared Sub CalcCenterPoint()
        Dim iIndex As Integer
        Dim fMaxX, fMidX As Single
        Dim fMinX As Single = 1.0E+12F
        Dim fMaxY, fMidY As Single
        Dim fMinY As Single = 1.0E+12F
        Dim fMaxZ, fMidZ As Single
        Dim fMinZ As Single = 1.0E+12F

        fMaxX = -1.0E+12F
        fMaxY = -1.0E+12F
        fMaxZ = -1.0E+12F

        For iIndex = 0 To m_Zone.Polyhedron.Vertices.Count - 1
            With m_Zone.Polyhedron.Vertices(iIndex)
                If .X > fMaxX Then fMaxX = .X
                If .X < fMinX Then fMinX = .X

                If .Y > fMaxY Then fMaxY = .Y
                If .Y < fMinY Then fMinY = .Y

                If .Z > fMaxZ Then fMaxZ = .Z
                If .Z < fMinZ Then fMinZ = .Z
            End With
        Next

        fMidX = (fMaxX + fMinX) / 2
        fMidZ = (fMaxZ + fMinZ) / 2
        fMidY = (fMaxY + fMinY) / 2

        m_MidPoint = New cls3DCoord
        m_MidPoint.X = fMidX
        m_MidPoint.Y = fMidY
        m_MidPoint.Z = fMidZ
    End Sub

    ''' <summary>
    ''' Moves the camera along the view axis. Example: one notch (Delta 120) with 3 scroll lines
    ''' gives 120 * 3 / 400 = 0.9, and a third of that, 0.3, is taken from View3dZ. That pushes the
    ''' zone further away unless g_bReverseZoomScrollDirection is set. Any error hides the form.
    ''' </summary>
    Private Sub OpenGLControl1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OpenGLControl1.MouseWheel

        Try
            Dim fWheelChange As Single = (e.Delta * SystemInformation.MouseWheelScrollLines) / 400
            If g_bReverseZoomScrollDirection Then
                m_Zone.View3dZ += fWheelChange / 3
            Else
                m_Zone.View3dZ -= fWheelChange / 3
            End If

            Refresh3D()

        Catch ex As Exception
            ReportError(ex)
            Me.Hide()
        End Try

    End Sub

    ''' <summary>
    ''' As in frm3DView: the next move is measured from the point pressed.
    ''' </summary>
    Private Sub OpenGLControl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            m_MouseStartPoint = New PointF(e.X, e.Y)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' As in frm3DView: a left drag turns the zone (5 pixels a degree), a right drag zooms (100
    ''' pixels a unit).
    ''' </summary>
    Private Sub OpenGLControl1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                ' Dragging 10 pixels down gives (start.Y - e.Y) / 5 = -2, so X rotation rises by 2
                ' degrees; sideways motion changes the Z rotation the same way.
                m_Zone.View3DXrot -= (m_MouseStartPoint.Y - e.Y) / 5
                m_Zone.View3DZrot -= (m_MouseStartPoint.X - e.X) / 5
                Refresh3D()
            ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
                If g_bReverseZoomScrollDirection Then
                    m_Zone.View3dZ += (m_MouseStartPoint.Y - e.Y) / 100
                Else
                    m_Zone.View3dZ -= (m_MouseStartPoint.Y - e.Y) / 100
                End If
                Refresh3D()
            End If
            ' Updated even when no button is held, so a drag that starts later begins from the
            ' current point.
            m_MouseStartPoint = New PointF(e.X, e.Y)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Shared Sub EnableLighting()
        Gl.glEnable(Gl.GL_LIGHTING)
        Gl.glColorMaterial(Gl.GL_FRONT_AND_BACK, Gl.GL_AMBIENT_AND_DIFFUSE)
        Gl.glEnable(Gl.GL_COLOR_MATERIAL)
    End Sub

    Private Shared Sub SetGrey()

        Gl.glColor3f(0.4F, 0.4F, 0.4F)


    End Sub

    Private Shared Sub SetRed()

        Gl.glColor3f(1.0F, 0.0F, 0.0F)


    End Sub

    Private Shared Sub SetGreen()

        Gl.glColor3f(0.0F, 0.5F, 0.0F)

    End Sub

    Private Shared Sub SetLightGreen()

        Gl.glColor3f(0.0F, 1.0F, 0.0F)

    End Sub

    Private Shared Sub SetWallColour()
        Gl.glColor3f(0.9F, 0.5F, 0.05F)
    End Sub

    ''' <summary>
    ''' glColor3f sets the current colour for the glVertex3f calls that follow, so these helpers
    ''' must run before the vertices they are meant to tint, even inside a glBegin/glEnd block.
    ''' </summary>
    Private Shared Sub SetWindowColour()
        Gl.glColor3f(0.0F, 0.6F, 1.0F)
    End Sub

    Private Shared Sub SetDoorColour()
        Gl.glColor3f(0.4F, 0.2F, 0.1F)
    End Sub

    Private Shared Sub SetTSCOnSurfaceColour()
        Gl.glColor3f(0.7F, 0.7F, 0.7F)
    End Sub

    Private Shared Sub SetBlack()
        Gl.glColor3f(0.0F, 0.0F, 0.0F)
    End Sub

    ''' <summary>
    ''' Applied to the form itself; called from the constructor after InitializeComponent.
    ''' </summary>
    Private Sub SetDefaultControlStyles()
        ' set the styles of the control
        Me.SetStyle(ControlStyles.DoubleBuffer, True) ' prevents the control from flickering during redraws
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True) ' causes the WM_PAINT message to be trapped, sent twice, and sent directly to the OnPaint
        Me.SetStyle(ControlStyles.ResizeRedraw, True) ' causes the control to be redrawn completely when it's resized

        Me.SetStyle(ControlStyles.UserPaint, True) ' causes the control class to do the painting itself
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True) ' not quite sure what this does, but it seems to wipe out the need to repaint the background of the OpenGL drawing area!

    End Sub

    Private Sub frm3DZone_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Closed
        Try

        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the nudAdjust value, in metres, to every ticked coordinate cell. Example: X ticked on a
    ''' row showing 1.000000 with an adjust of 0.5 gives 1.500000. The new values are then checked
    ''' for duplicates and affected surfaces before they are applied; if either check fails, the
    ''' grid is rewritten from the unchanged vertices.
    ''' </summary>
    Private Sub btnAdjustSelected_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdjustSelected.Click

        ' Stops Grid1_CellChange from applying each cell write on its own, so all ticked cells
        ' change before any check runs.
        m_bUpdateGrid = False

        Dim c3DVertexNew As cls3DCoord
        Dim fOldCoord As Single
        Dim fNewCoord As Single
        For iCol As Integer = 2 To 6 Step 2
            For iRow As Integer = 0 To m_Zone.Polyhedron.Vertices.Count - 1

                ' The tick box for the coordinate in column iCol sits in column iCol - 1, and grid
                ' row iRow + 1 holds vertex iRow.
                If Grid1.Cell(iRow + 1, iCol - 1).Text = "1" Then


                    'Adjust Value
                    fOldCoord = SafeCSng(Grid1.Cell(iRow + 1, iCol).Text)
                    fNewCoord = fOldCoord + SafeCSng(nudAdjust.Text)
                    Grid1.Cell(iRow + 1, iCol).Text = Format(fNewCoord, "0.000000")
                End If
            Next iRow
        Next iCol

        'Check for dups
        Dim Vertices As ArrayList = Clone3DVertices(m_Zone.Polyhedron.Vertices)
        ' A clone receives the grid values, so the duplicate test cannot alter the real polyhedron
        ' if it fails.
        UpdateVerticesfromGrid(Vertices)
        For iRow As Integer = 0 To Vertices.Count - 1
            c3DVertexNew = CType(Vertices(iRow), cls3DCoord)

            ' Each vertex is compared with all the others; the first duplicate reports an error
            ' and aborts the whole adjustment.
            If CheckforDups(c3DVertexNew, iRow, Vertices) Then
                ' Restores the grid from the untouched vertices; UpdateGridfromVertices also sets
                ' m_bUpdateGrid back to True before the early exit.
                UpdateGridfromVertices(m_Zone.Polyhedron.Vertices)
                Exit Sub
            End If
        Next
        m_bUpdateGrid = True

        ' False means either no moved vertex touches a surface with attachments, or the user
        ' agreed to their removal, so the grid values are applied and areas and centre are
        ' recomputed. True means the user declined, so the grid is reset instead.
        If Not CheckforWindowsAndDoorsAndSurfacePartsAndTSCOnSurface() Then

            UpdateVerticesfromGrid(m_Zone.Polyhedron.Vertices)
            m_Zone.Polyhedron.CalculateAreas()
            CalcCenterPoint()

        Else

            UpdateGridfromVertices(m_Zone.Polyhedron.Vertices)

        End If

        Refresh3D()

    End Sub

    ''' <summary>
    ''' Copies the X, Y and Z columns into the given vertices, converting metres to stored units and
    ''' flipping Y back to its stored sign. The list's elements are changed in place, so the
    ''' caller's list sees the new values. Grid row iRow + 1 must correspond to Vertices(iRow).
    ''' </summary>
    Private Sub UpdateVerticesfromGrid(ByRef Vertices As ArrayList)
        Dim fNewCoord As Single
        For iCol As Integer = 2 To 6 Step 2
            For iRow As Integer = 0 To Vertices.Count - 1
                fNewCoord = SafeCSng(Grid1.Cell(iRow + 1, iCol).Text)
                Select Case iCol
                    Case 2
                        Vertices(iRow).X = ConvertMetresToAbstract(fNewCoord)
                    Case 4
                        Vertices(iRow).Y = ConvertMetresToAbstract(-fNewCoord)
                    Case 6
                        Vertices(iRow).Z = ConvertMetresToAbstract(fNewCoord)
                End Select
            Next iRow
        Next iCol
    End Sub


    ''' <summary>
    ''' Returns True when the pending grid change must be refused, which happens only when the user
    ''' declines the warning. Returns False when nothing is affected, or when the user accepts and
    ''' the openings, solar collectors and surface parts of every surface touching a moved vertex
    ''' have been removed. The caller applies the grid values after that.
    ''' </summary>
    Private Function CheckforWindowsAndDoorsAndSurfacePartsAndTSCOnSurface() As Boolean


        'Check if moving vertices where surfaces are has affected any windows
        Dim VerticesMoved As New ArrayList
        Dim bMoved As Boolean
        For iRow As Integer = 0 To m_Zone.Polyhedron.Vertices.Count - 1
            bMoved = False
            VerticesMoved.Add(bMoved)

        Next

        'Get Surface Numbers that surround the moved Vertices 
        Dim SurfaceNumbersArray As ArrayList
        ' Indexed by vertex: each entry is an ArrayList of indexes into m_Zone.Surfaces for the
        ' surfaces that meet at that vertex.
        SurfaceNumbersArray = m_Zone.Polyhedron.PlanesNumberArrayList

        Dim fNewCoord As Single

        ' A vertex counts as moved if any of its three grid values differs from the stored value
        ' as the grid would show it, in metres to six decimals. Y is compared negated because the
        ' grid shows Y with its sign flipped.
        For iCol As Integer = 2 To 6 Step 2
            For iRow As Integer = 0 To m_Zone.Polyhedron.Vertices.Count - 1
                ' Both sides go through the six-decimal format, so a vertex whose cells were not
                ' edited compares equal to its stored value and is not flagged.
                fNewCoord = SafeCSng(Grid1.Cell(iRow + 1, iCol).Text)

                Select Case iCol
                    Case 2
                        If SafeCSng(Format(Convert3DToMetres(m_Zone.Polyhedron.Vertices(iRow).X), "0.000000")) <> fNewCoord Then
                            VerticesMoved(iRow) = True
                        End If

                    Case 4
                        If SafeCSng(Format(Convert3DToMetres(-m_Zone.Polyhedron.Vertices(iRow).Y), "0.000000")) <> fNewCoord Then
                            VerticesMoved(iRow) = True
                        End If
                    Case 6
                        If SafeCSng(Format(Convert3DToMetres(m_Zone.Polyhedron.Vertices(iRow).Z), "0.000000")) <> fNewCoord Then
                            VerticesMoved(iRow) = True
                        End If
                End Select
            Next iRow
        Next iCol

        Dim bWindowsOrDoorsAffected As Boolean
        Dim bSurfacePartsAffected As Boolean
        Dim bTSCOnSurfaceAffected As Boolean

        bWindowsOrDoorsAffected = False
        bSurfacePartsAffected = False
        bTSCOnSurfaceAffected = False

        'This is a check only..
        For iRow As Integer = 0 To VerticesMoved.Count - 1
            If CBool(VerticesMoved(iRow)) Then

                For iTemp As Integer = 0 To CType(SurfaceNumbersArray(iRow), ArrayList).Count - 1
                    Dim iSurfaceNumber As Integer = CInt(CType(SurfaceNumbersArray(iRow), ArrayList).Item(iTemp))
                    Dim cSurface As clsSurface = CType(m_Zone.Surfaces(iSurfaceNumber), clsSurface)
                    If cSurface.Openings.Count > 0 Then
                        bWindowsOrDoorsAffected = True
                    End If

                    If cSurface.Parts.Count > 0 Then
                        bSurfacePartsAffected = True
                    End If

                    If Not cSurface.TSCOnSurface Is Nothing Then
                        bTSCOnSurfaceAffected = True
                    End If


                Next iTemp
            End If
        Next iRow

        'Now act on data
        If bWindowsOrDoorsAffected Or bSurfacePartsAffected Or bTSCOnSurfaceAffected Then
            Dim sWarning As String = "If you make this modification, any windows/doors, surface separations and solar collectors on any affected surfaces will be removed." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Are you sure you want to continue?"

            ' On agreement the attachments are removed at once, before the caller writes the new
            ' coordinates into the vertices.
            If DisplayWarning(sWarning, "EditIn3DSurfacesWithOpenings", Me, False) Then

                'Destroys and Recreates Window/Doors
                For iRow As Integer = 0 To VerticesMoved.Count - 1
                    If CBool(VerticesMoved(iRow)) Then


                        'Surfaces On Vertex
                        For iTemp As Integer = 0 To CType(SurfaceNumbersArray(iRow), ArrayList).Count - 1
                            Dim iSurfaceNumber As Integer = CInt(CType(SurfaceNumbersArray(iRow), ArrayList).Item(iTemp))
                            Dim cSurface As clsSurface = CType(m_Zone.Surfaces(iSurfaceNumber), clsSurface)
                            If cSurface.Openings.Count > 0 Then
                                cSurface.RemoveOpenings()
                            End If

                            If Not cSurface.TSCOnSurface Is Nothing Then
                                cSurface.RemoveTSCOnSurface()
                            End If

                            If cSurface.Parts.Count > 0 Then
                                cSurface.RemoveAllSurfacePartsAndLines()
                            End If

                        Next iTemp

                    End If
                Next iRow

                Return False

            Else
                Return True
            End If

        End If

        ' Reached only when no surface was affected, so this always returns False here.
        Return bWindowsOrDoorsAffected Or bSurfacePartsAffected Or bTSCOnSurfaceAffected

    End Function

    ''' <summary>
    ''' Stored 3D units are the program's abstract units, so both converters only forward to the
    ''' abstract conversion routines.
    ''' </summary>
    Public Shared Function ConvertMetresTo3D(ByVal Value As Single) As Single

        ConvertMetresTo3D = ConvertMetresToAbstract(Value)

    End Function

    Public Shared Function Convert3DToMetres(ByVal Value As Single) As Single

        Convert3DToMetres = ConvertAbstractToMetres(Value)

    End Function

    Private Sub frm3DZone_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' btnOK_Click calls Hide rather than Close, so this handler runs on Cancel and other
        ' closes but not on OK; OK makes the same call itself.
        m_Zone.Polyhedron.CalculateAreas() 'Ensures that all surfaces are generated

    End Sub

    ''' <summary>
    ''' Applies the edit only if every check passes; any failed check exits with the form still open
    ''' and the edits kept. A freehand, rectangular or roof zone not yet edited in 3D must first
    ''' pass EditZoneIn3DNoLongerEditZoneDimensionsWarningsIgnored. An UNDEFINED zone, or one
    ''' already edited in 3D, skips that step.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim bEditedIn3DAndValidationShouldBePerformed As Boolean = False

        Select Case m_Zone.ZoneCreationType
            Case eZoneCreationType.UNDEFINED
                bEditedIn3DAndValidationShouldBePerformed = False
            Case eZoneCreationType.Freehand
                bEditedIn3DAndValidationShouldBePerformed = Not m_Zone.ZoneEditedIn3D
            Case eZoneCreationType.Rectangular
                bEditedIn3DAndValidationShouldBePerformed = Not m_Zone.ZoneEditedIn3D
            Case eZoneCreationType.Roof
                bEditedIn3DAndValidationShouldBePerformed = Not m_Zone.ZoneEditedIn3D
        End Select

        If bEditedIn3DAndValidationShouldBePerformed Then
            If Not EditZoneIn3DNoLongerEditZoneDimensionsWarningsIgnored(Me) Then
                Exit Sub
            End If
        End If

        If Not m_Zone.Polyhedron.CheckValidity(m_Zone, Me) Then
            Exit Sub
        End If

        If Not m_Zone.CheckSurfaceValidity() Then
            Exit Sub
        End If


        ' Set only after validation succeeds, so the first-edit check above runs until a 3D edit
        ' has been accepted once.
        m_Zone.ZoneEditedIn3D = True

        m_Zone.Polyhedron.CalculateAreas() 'Ensures that all surfaces are generated
        m_Zone.Polyhedron.RefreshSettings()

        ' Writes the edited clone back to the stored layer; before this point the original zone is
        ' untouched.
        SetSelected3DZone(m_Transforms, m_Zone, m_LayerNumber)

        Me.Tag = "OK"

        ' Hidden rather than closed so the caller can still read Tag and the shared Zone property.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Leaves Tag as "Cancel" and closes without calling SetSelected3DZone, so the edits stay in
    ''' the clone only.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click


        m_Zone.Polyhedron.CalculateAreas() 'Ensures that all surfaces are generated

        Me.Tag = "Cancel"

        Me.Close()
    End Sub

    ''' <summary>
    ''' Ticks or clears the X tick box (column 1) on every vertex row to match the header checkbox.
    ''' </summary>
    Private Sub ChkXCoord_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkXCoord.CheckedChanged

        For IIndex As Integer = 1 To m_Zone.Polyhedron.Vertices.Count
            If ChkXCoord.Checked Then
                Grid1.Cell(IIndex, 1).Text = "1"
            Else
                Grid1.Cell(IIndex, 1).Text = "0"
            End If
        Next

        Refresh3D()

    End Sub

    ''' <summary>
    ''' Same as the X handler, for the Y tick boxes in column 3.
    ''' </summary>
    Private Sub ChkYCoord_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkYCoord.CheckedChanged

        For IIndex As Integer = 1 To m_Zone.Polyhedron.Vertices.Count
            If ChkYCoord.Checked Then
                Grid1.Cell(IIndex, 3).Text = "1"
            Else
                Grid1.Cell(IIndex, 3).Text = "0"
            End If
        Next

        Refresh3D()
    End Sub

    ''' <summary>
    ''' Same as the X handler, for the Z tick boxes in column 5.
    ''' </summary>
    Private Sub ChkZCoord_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkZCoord.CheckedChanged


        For IIndex As Integer = 1 To m_Zone.Polyhedron.Vertices.Count
            If ChkZCoord.Checked Then
                Grid1.Cell(IIndex, 5).Text = "1"
            Else
                Grid1.Cell(IIndex, 5).Text = "0"
            End If
        Next


        Refresh3D()

    End Sub


    ''' <summary>
    ''' Rebuilds the highlight list from all tick boxes on every cell change, then handles edits to
    ''' a coordinate cell.
    ''' </summary>
    Private Sub Grid1_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange

        ResetVertexHighlights()

        For iRowIndex As Integer = 0 To m_Zone.Polyhedron.Vertices.Count - 1
            If Grid1.Cell(iRowIndex + 1, 1).Text = "1" _
                Or Grid1.Cell(iRowIndex + 1, 3).Text = "1" _
                Or Grid1.Cell(iRowIndex + 1, 5).Text = "1" Then

                m_VertexHighlights(iRowIndex) = True

            End If
        Next


        ' Tick box columns 1, 3 and 5 only change highlights; coordinate columns go through the
        ' checks when m_bUpdateGrid shows the change came from the user.
        If e.Col = 2 Or e.Col = 4 Or e.Col = 6 Then
            If m_bUpdateGrid Then

                'Check for dups
                If CheckforDups(SafeCSng(Grid1.Cell(e.Row, 2).Text), _
                                    SafeCSng(Grid1.Cell(e.Row, 4).Text), _
                                    SafeCSng(Grid1.Cell(e.Row, 6).Text), _
                                    m_Zone.Polyhedron.Vertices, _
                                    e.Row - 1) Then
                    ' e.Row - 1 is the edited vertex's index, so it is skipped and only compared
                    ' with the other vertices; on a duplicate the grid is reset.
                    UpdateGridfromVertices(m_Zone.Polyhedron.Vertices)

                ElseIf CheckforWindowsAndDoorsAndSurfacePartsAndTSCOnSurface() Then

                    UpdateGridfromVertices(m_Zone.Polyhedron.Vertices)

                Else

                    UpdateVerticesfromGrid(m_Zone.Polyhedron.Vertices)
                    ' Rewriting the grid after applying it puts the edited cell back into the
                    ' six-decimal format of stored values; UpdateGridfromVertices turns
                    ' m_bUpdateGrid off while writing, so its writes do not re-enter this branch.
                    UpdateGridfromVertices(m_Zone.Polyhedron.Vertices)

                End If

                'Reset centre point
                CalcCenterPoint()
            End If

        End If

        Refresh3D()

    End Sub

    ''' <summary>
    ''' Takes grid values in metres, converts them to stored units with Y flipped back, and compares
    ''' them with every vertex except iSkipRow. Coordinates within 0.0001 stored units on all three
    ''' axes count as a duplicate. Example: (100, 20, 5) against a stored (100.00005, 20, 5)
    ''' matches; an error is reported and True returned at the first match.
    ''' </summary>
    Private Shared Function CheckforDups(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal Vertices As ArrayList, ByVal iSkipRow As Integer) As Boolean
        X = ConvertMetresToAbstract(X)
        Y = -ConvertMetresToAbstract(Y)
        Z = ConvertMetresToAbstract(Z)

        For iRow As Integer = 0 To Vertices.Count - 1
            If Not iRow = iSkipRow Then
                Dim fX, fY, fZ As Single
                With Vertices(iRow)
                    fX = .x - X
                    fY = .y - Y
                    fZ = .z - Z
                    If (fX > -0.0001 And fX < 0.0001) And (fY > -0.0001 And fY < 0.0001) And (fZ > -0.0001 And fZ < 0.0001) Then
                        ReportError("Duplicate vertex found, please modify")
                        Return True
                    End If
                End With
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Same tolerance test, but the vertex is already in stored units and is itself in the list at
    ''' index iVertexCount, which is skipped.
    ''' </summary>
    Private Shared Function CheckforDups(ByVal c3DVertex As cls3DCoord, ByVal iVertexCount As Integer, ByVal Vertices As ArrayList) As Boolean
        Dim sngX As Single = c3DVertex.x
        Dim sngY As Single = c3DVertex.y
        Dim sngZ As Single = c3DVertex.z
        For iRow As Integer = 0 To Vertices.Count - 1
            If Not iRow = iVertexCount Then
                Dim fX, fY, fZ As Single
                With Vertices(iRow)
                    fX = .x - sngX
                    fY = .y - sngY
                    fZ = .z - sngZ
                    If (fX > -0.0001 And fX < 0.0001) And (fY > -0.0001 And fY < 0.0001) And (fZ > -0.0001 And fZ < 0.0001) Then
                        ReportError("Duplicate vertex found, please modify")
                        Return True
                    End If
                End With

            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Rewrites the number and X, Y, Z cells from the given vertices; tick box cells are not
    ''' written, so ticks survive the refresh. The grid must already have a row for each vertex.
    ''' </summary>
    Public Sub UpdateGridfromVertices(ByVal Vertices As ArrayList)

        m_bUpdateGrid = False
        For IIndex As Integer = 1 To Vertices.Count
            Dim c3DVertex As cls3DCoord = CType(Vertices(IIndex - 1), cls3DCoord)
            Grid1.Cell(IIndex, 0).Text = IIndex

            'X Coord
            Grid1.Cell(IIndex, 2).Text = Format(Convert3DToMetres(c3DVertex.X), "0.000000")
            Grid1.Column(1).CellType = FlexCell.Grid.CellTypeEnum.Checkbox

            'Y Coord
            Grid1.Cell(IIndex, 4).Text = Format(Convert3DToMetres(-c3DVertex.Y), "0.000000")
            Grid1.Column(3).CellType = FlexCell.Grid.CellTypeEnum.Checkbox

            'Z Coord
            Grid1.Cell(IIndex, 6).Text = Format(Convert3DToMetres(c3DVertex.Z), "0.000000")
            Grid1.Column(5).CellType = FlexCell.Grid.CellTypeEnum.Checkbox

        Next
        m_bUpdateGrid = True

    End Sub
    ''' <summary>
    ''' The wireframe flag is checked first, so if both global flags are set the outline option
    ''' wins.
    ''' </summary>
    Public Sub InitialiseSettings()
        m_bUpdating = True


        'Caption
        Me.Text = "3D Zone Edit - " & m_Zone.Name


        If g_b3DEditShowWireframeOpeningsTSC Then
            optShowOutlineWindowsAndDoorsAndTSC.Checked = True
        ElseIf g_b3DEditShowSolidOpeningsTSC Then
            optShowSolidWindowsAndDoorsAndTSC.Checked = True
        Else
            optDoNotShowWindowsAndDoorsAndTSC.Checked = True
        End If


        m_bUpdating = False
    End Sub
    ''' <summary>
    ''' Maps the three option buttons to the two global flags, with both False meaning openings and
    ''' collectors are hidden. Because the flags are global, InitialiseSettings restores the same
    ''' choice the next time the form is set up.
    ''' </summary>
    Private Sub UpdateSettings()

        If Not m_bUpdating Then

            If optShowOutlineWindowsAndDoorsAndTSC.Checked Then
                g_b3DEditShowWireframeOpeningsTSC = True
                g_b3DEditShowSolidOpeningsTSC = False
            ElseIf optShowSolidWindowsAndDoorsAndTSC.Checked Then
                g_b3DEditShowWireframeOpeningsTSC = False
                g_b3DEditShowSolidOpeningsTSC = True
            Else
                g_b3DEditShowWireframeOpeningsTSC = False
                g_b3DEditShowSolidOpeningsTSC = False
            End If
        End If
        ' Redraws even while m_bUpdating is set, so the view always matches the selected option.
        Refresh3D()
    End Sub

    Private Sub optDoNotShowWindowsAndDoorsAndTSC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDoNotShowWindowsAndDoorsAndTSC.CheckedChanged
        Try
            UpdateSettings()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub optShowOutlineWindowsAndDoorsAndTSC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optShowOutlineWindowsAndDoorsAndTSC.CheckedChanged
        Try
            UpdateSettings()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub optShowSolidWindowsAndDoorsAndTSC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optShowSolidWindowsAndDoorsAndTSC.CheckedChanged
        Try
            UpdateSettings()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retries the first draw on each tick until Draw3DScene returns True, which it does once
    ''' m_Zone and m_MidPoint are set.
    ''' </summary>
    Private Sub tmr3D_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr3D.Tick
        Try
            If Not m_bTimerUpdated Then
                m_bTimerUpdated = Refresh3D()
            End If
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the result of Draw3DScene; when a draw is already running it returns False without
    ''' drawing. Refresh then asks the control to repaint.
    ''' </summary>
    Private Function Refresh3D() As Boolean

        If m_b3DRefreshing = False Then
            m_b3DRefreshing = True

            Refresh3D = OpenGLControl1.Draw3DScene

            OpenGLControl1.Refresh()
            m_b3DRefreshing = False
        End If

    End Function

    ''' <summary>
    ''' The timer is stopped while the mouse button is held on the adjust control and started again
    ''' on release.
    ''' </summary>
    Private Sub nudAdjust_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nudAdjust.MouseDown
        Try
            tmr3D.Stop()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub nudAdjust_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nudAdjust.MouseUp
        Try
            tmr3D.Start()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Restores the default view: tilted -80 degrees about X, turned 45 degrees about Z and 3 units
    ''' back. These values are stored on the zone object, and the vertices are not changed.
    ''' </summary>
    Private Sub btnResetZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResetZoom.Click
        Try
            m_Zone.View3DXrot = -80
            m_Zone.View3DYrot = 0
            m_Zone.View3DZrot = 45

            m_Zone.View3dZ = -3

            Refresh3D()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes all rotation, so the camera looks straight along the Z axis at the same distance as
    ''' the default view.
    ''' </summary>
    Private Sub btnPlanView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlanView.Click
        Try
            m_Zone.View3DXrot = 0
            m_Zone.View3DYrot = 0
            m_Zone.View3DZrot = 0

            m_Zone.View3dZ = -3

            Refresh3D()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub


#End Region 'Subroutines and Functions


#Region "Form Events"

    Private Sub frm3DZone_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            Refresh3D()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub


#End Region 'Form Events

    Private Sub frm3DZone_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            Refresh3D()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Any move of the form also triggers a redraw of the GL view.
    ''' </summary>
    Private Sub frm3DView_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            Refresh3D()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub


    Private Sub btnOK_ContextMenuChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.ContextMenuChanged

    End Sub

    ''' <summary>
    ''' The GL control type used for OpenGLControl1. It draws from the outer form's shared fields
    ''' rather than its own state, so it shows whatever zone Initialise last set.
    ''' </summary>
    Public Class OurView
        Inherits SimpleOpenGlControl

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Sets fixed GL state once; it needs the context created by InitializeContexts in the
        ''' form's constructor.
        ''' </summary>
        Public Sub InitializeGraphics()
            Gl.glShadeModel(Gl.GL_SMOOTH)                           ' Enable Smooth Shading
            Gl.glClearColor(0.0F, 0.0F, 0.0F, 0.5F)                    ' Black Background
            Gl.glClearDepth(1.0F)                                    ' Depth Buffer Setup
            Gl.glEnable(Gl.GL_DEPTH_TEST)                           ' Enables Depth Testing
            Gl.glDepthFunc(Gl.GL_LEQUAL)                            ' The Type Of Depth Test To Do
            ' Really Nice Perspective Calculations
            Gl.glHint(Gl.GL_PERSPECTIVE_CORRECTION_HINT, Gl.GL_NICEST)
            Gl.glLightfv(Gl.GL_LIGHT1, Gl.GL_AMBIENT, LightAmbient) ' Define ambient component.
            Gl.glLightfv(Gl.GL_LIGHT1, Gl.GL_DIFFUSE, LightDiffuse) ' Define diffuse component.
            Gl.glLightfv(Gl.GL_LIGHT1, Gl.GL_POSITION, LightPosition) ' Define light source
            Gl.glEnable(Gl.GL_LIGHT1) ' Enable the light after definining it


        End Sub
        ''' <summary>
        ''' Returns False without drawing while there is no zone or midpoint. Otherwise it rebuilds
        ''' projection and viewport, clears both buffers and builds the view from identity. GL
        ''' applies the last given transform to vertices first, so vertices are turned about Z, then
        ''' Y, then X, and then moved View3dZ along the view axis. Errors are reported and rethrown.
        ''' </summary>
        Public Function Draw3DScene() As Boolean
            Try
                If m_Zone Is Nothing Or m_MidPoint Is Nothing Then
                    Draw3DScene = False
                    Exit Function
                End If

                ResetSize()

                Gl.glClear(Gl.GL_COLOR_BUFFER_BIT Or Gl.GL_DEPTH_BUFFER_BIT)
                Gl.glLoadIdentity()
                Gl.glTranslatef(0.0F, 0.0F, m_Zone.View3dZ)
                Gl.glRotatef(m_Zone.View3DXrot, 1.0F, 0.0F, 0.0F)
                Gl.glRotatef(m_Zone.View3DYrot, 0.0F, 1.0F, 0.0F)
                Gl.glRotatef(m_Zone.View3DZrot, 0.0F, 0.0F, 1.0F)

                RenderZone()

                Return True

            Catch ex As Exception
                ReportError(ex)
                Throw New Exception(ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' Draws every face as lines, two pixels wide, then a red sphere at each highlighted
        ''' vertex. The face's position in the list is passed on so DrawFace can take the surface at
        ''' the same index in m_Zone.Surfaces.
        ''' </summary>
        Private Sub RenderZone()
            Try

                Dim Face As clsFace
                Dim v3DVertex As cls3DCoord
                Dim Faces As ArrayList

                Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_LINE)     ' Both faces drawn as wireframe

                Gl.glLineWidth(2.0F)

                Faces = m_Zone.Polyhedron.Faces
                Dim iCount As Integer = 0
                For iIndex As Integer = 0 To Faces.Count - 1
                    Face = CType(Faces(iIndex), clsFace)

                    DrawFace(Face, iCount)

                    iCount += 1

                Next iIndex

                Dim v3DMaxVertex, v3DMinVertex As cls3DCoord
                v3DMinVertex = Nothing
                v3DMaxVertex = Nothing
                'Set Max and Min vertices of current zone
                m_Zone.Polyhedron.Get3DMaxAndMinPoints(v3DMaxVertex, v3DMinVertex, True)

                For iIndex As Integer = 0 To m_Zone.Polyhedron.Vertices.Count - 1
                    If m_VertexHighlights(iIndex) Then

                        v3DVertex = CType(m_Zone.Polyhedron.Vertices(iIndex), cls3DCoord)
                        Dim fX As Single = AdjustCoord("X", v3DVertex.x)
                        Dim fY As Single = AdjustCoord("Y", v3DVertex.y)
                        Dim fZ As Single = AdjustCoord("Z", v3DVertex.z)

                        Dim q As Glu.GLUquadric = Glu.gluNewQuadric()

                        Gl.glColor3f(1.0F, 0.0F, 0.0F)
                        ' Moves to the vertex using the same centring, 1/400 scale and Y flip as
                        ' DrawFace; the matching translate after the sphere undoes this, so the
                        ' next sphere starts from the view transform again.
                        Gl.glTranslatef(fX / 400, -fY / 400, fZ / 400)

                        'The sphere size is scaled to the size of the zone
                        Dim fXSize, fYSize, fZSize As Single
                        fXSize = ConvertAbstractToMetres(v3DMaxVertex.X - v3DMinVertex.X)
                        fYSize = ConvertAbstractToMetres(v3DMaxVertex.Y - v3DMinVertex.Y)
                        fZSize = ConvertAbstractToMetres(v3DMaxVertex.Z - v3DMinVertex.Z)
                        Dim fVolume As Single
                        fVolume = fXSize * fYSize * fZSize

                        ' The radius is the cube root of the bounding-box volume in metres.
                        ' Example: a 4 x 5 x 2.7 m box gives 54, a root of about 3.78 and a drawn
                        ' radius of about 0.0095 after dividing by 400.
                        Dim fRadius As Double = fVolume ^ (1 / 3)
                        ' Spheres are filled; the next RenderZone call switches back to line mode
                        ' at its start.
                        Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)     ' Both faces drawn solid
                        Glu.gluSphere(q, fRadius / 400, 16, 16)
                        Gl.glTranslatef(-fX / 400, fY / 400, -fZ / 400)
                        Glu.gluDeleteQuadric(q) ' Clean up the quadric
                    End If
                Next
            Catch ex As Exception
                ReportError(ex)
                ' Closes a glBegin block that may still be open when the exception was raised.
                Gl.glEnd()
                Throw New Exception(ex.Message, ex)
            End Try


        End Sub


        ''' <summary>
        ''' Centres a coordinate on m_MidPoint. The default mode subtracts the midpoint, and callers
        ''' then divide by 400 and flip Y. The 3D mode subtracts the midpoint divided by 400 and
        ''' adds it on Y. That gives the same screen position for input that has already been
        ''' divided by 400 and had its Y flipped. Example: midpoint (800, 400, 120); the default
        ''' mode turns (1200, 400, 240) into (400, 0, 120), then (1, 0, 0.3). Any other axis name
        ''' returns 0.
        ''' </summary>
        Private Shared Function AdjustCoord(ByVal Axis As String, ByVal Coord As Single, Optional ByVal b3DAdjustment As Boolean = False) As Single
            Dim fScaleFactor As Single

            If b3DAdjustment Then
                fScaleFactor = 400
            Else
                fScaleFactor = 1
            End If

            Select Case Axis
                Case "X"
                    AdjustCoord = Coord - m_MidPoint.X / fScaleFactor
                Case "Y"
                    If b3DAdjustment Then
                        AdjustCoord = Coord + (m_MidPoint.Y / fScaleFactor)
                    Else
                        AdjustCoord = Coord - (m_MidPoint.Y / fScaleFactor)
                    End If
                Case "Z"
                    AdjustCoord = Coord - m_MidPoint.Z / fScaleFactor
            End Select

        End Function


        ''' <summary>
        ''' Each edge reference gives its end points in the face's direction, Vertex1 to Vertex2
        ''' when Forward is set, and is drawn as one line pair. An edge shared by two faces is drawn
        ''' once for each face. Openings and collectors come from the surface at index iFaceCount,
        ''' so faces and surfaces must be in the same order.
        ''' </summary>
        Private Sub DrawFace(ByVal cFace As clsFace, ByVal iFaceCount As Integer)

            Gl.glBegin(Gl.GL_LINES)

            For iIndex As Integer = 0 To cFace.EdgesList.Count - 1

                Dim iEdgeIndex As clsEdgeIndexWithDirection
                iEdgeIndex = CType(cFace.EdgesList(iIndex), clsEdgeIndexWithDirection)

                SetLightGreen()

                Dim cEdge As clsEdge, c3DCoordOld, c3DCoordNext As cls3DCoord
                Dim fXOld, fYOld, fZOld, fXNext, fYNext, fZNext As Single

                cEdge = CType(m_Zone.Polyhedron.Edges(iEdgeIndex.EdgeIndex), clsEdge)
                With m_Zone.Polyhedron.Vertices

                    If iEdgeIndex.Forward Then
                        c3DCoordOld = CType(.Item(cEdge.Vertex1Index), cls3DCoord)
                        c3DCoordNext = CType(.Item(cEdge.Vertex2Index), cls3DCoord)
                    Else
                        c3DCoordOld = CType(.Item(cEdge.Vertex2Index), cls3DCoord)
                        c3DCoordNext = CType(.Item(cEdge.Vertex1Index), cls3DCoord)
                    End If

                    fXOld = AdjustCoord("X", c3DCoordOld.X)
                    fYOld = AdjustCoord("Y", c3DCoordOld.Y)
                    fZOld = AdjustCoord("Z", c3DCoordOld.Z)
                    fXNext = AdjustCoord("X", c3DCoordNext.X)
                    fYNext = AdjustCoord("Y", c3DCoordNext.Y)
                    fZNext = AdjustCoord("Z", c3DCoordNext.Z)

                End With

                ' Default-mode coordinates still need the 1/400 scale and the Y flip, which happen
                ' here.
                Gl.glVertex3f(fXOld / 400, -fYOld / 400, fZOld / 400)
                Gl.glVertex3f(fXNext / 400, -fYNext / 400, fZNext / 400)


            Next iIndex

            Gl.glEnd()

            Dim cSurface As clsSurface
            cSurface = CType(m_Zone.Surfaces(iFaceCount), clsSurface)


            If g_b3DEditShowSolidOpeningsTSC Then ' this needs to be drawn first in 3D as all lines shouldn't be over drawn on top of solid openings in 3D
                ''''''''''''''' Draw Solid Parts of Openings
                Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)     ' Both faces drawn solid

                ' Each run of three list entries is one filled triangle; door triangles use the
                ' door colour and all other openings the window colour.
                Gl.glBegin(Gl.GL_TRIANGLES)

                Dim cOpening As clsOpening
                For iCount As Integer = 0 To cSurface.Openings.Count - 1

                    cOpening = CType(cSurface.Openings.Item(iCount), clsOpening)
                    If cOpening.OpeningType = clsOpening.eOpeningType.Door Then
                        SetDoorColour()
                    Else
                        SetWindowColour()
                    End If

                    For iTempLoop As Integer = 0 To cOpening.Opening3DTrianglesFor3DViewer.Count - 1 Step 3
                        Dim c3DCoord1 As cls3DCoord = CType(cOpening.Opening3DTrianglesFor3DViewer(iTempLoop), cls3DCoord)
                        Dim c3DCoord2 As cls3DCoord = CType(cOpening.Opening3DTrianglesFor3DViewer(iTempLoop + 1), cls3DCoord)
                        Dim c3DCoord3 As cls3DCoord = CType(cOpening.Opening3DTrianglesFor3DViewer(iTempLoop + 2), cls3DCoord)

                        ' These coordinates go to GL with the 3D-mode adjustment only, with no
                        ' further scaling or flipping.
                        Gl.glVertex3f(AdjustCoord("X", c3DCoord1.x, True), _
                                      AdjustCoord("Y", c3DCoord1.y, True), _
                                      AdjustCoord("Z", c3DCoord1.z, True))
                        Gl.glVertex3f(AdjustCoord("X", c3DCoord2.x, True), _
                                      AdjustCoord("Y", c3DCoord2.y, True), _
                                      AdjustCoord("Z", c3DCoord2.z, True))
                        Gl.glVertex3f(AdjustCoord("X", c3DCoord3.x, True), _
                                      AdjustCoord("Y", c3DCoord3.y, True), _
                                      AdjustCoord("Z", c3DCoord3.z, True))
                    Next 'iTempLoop
                Next 'iCount
                Gl.glEnd()
                If Not cSurface.TSCOnSurface Is Nothing Then
                    Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)     ' Both faces drawn solid

                    Gl.glBegin(Gl.GL_TRIANGLES)

                    SetTSCOnSurfaceColour()
                    For iTempLoop As Integer = 0 To cSurface.TSCOnSurface.TSC3DTrianglesFor3DViewer.Count - 1 Step 3
                        Dim c3DCoord1 As cls3DCoord = CType(cSurface.TSCOnSurface.TSC3DTrianglesFor3DViewer(iTempLoop), cls3DCoord)
                        Dim c3DCoord2 As cls3DCoord = CType(cSurface.TSCOnSurface.TSC3DTrianglesFor3DViewer(iTempLoop + 1), cls3DCoord)
                        Dim c3DCoord3 As cls3DCoord = CType(cSurface.TSCOnSurface.TSC3DTrianglesFor3DViewer(iTempLoop + 2), cls3DCoord)

                        Gl.glVertex3f(AdjustCoord("X", c3DCoord1.x, True), _
                                      AdjustCoord("Y", c3DCoord1.y, True), _
                                      AdjustCoord("Z", c3DCoord1.z, True))
                        Gl.glVertex3f(AdjustCoord("X", c3DCoord2.x, True), _
                                      AdjustCoord("Y", c3DCoord2.y, True), _
                                      AdjustCoord("Z", c3DCoord2.z, True))
                        Gl.glVertex3f(AdjustCoord("X", c3DCoord3.x, True), _
                                      AdjustCoord("Y", c3DCoord3.y, True), _
                                      AdjustCoord("Z", c3DCoord3.z, True))
                    Next 'iTempLoop

                    Gl.glEnd()
                End If
            End If

            If g_b3DEditShowWireframeOpeningsTSC Or g_b3DEditShowSolidOpeningsTSC Then
                Gl.glBegin(Gl.GL_LINES)

                ' Both Set calls run each frame before the opening and collector vertex lists are
                ' read below.
                cSurface.Set3DOpeningsFor3DViewer(cFace, m_Zone.Polyhedron)
                cSurface.Set3DTscOnSurfaceFor3DViewer(cFace, m_Zone.Polyhedron)

                Dim cOpening As clsOpening
                For iOpeningCount As Integer = 0 To cSurface.Openings.Count - 1

                    cOpening = CType(cSurface.Openings.Item(iOpeningCount), clsOpening)

                    ' In solid mode the outlines are drawn black over the filled triangles;
                    ' otherwise they use the opening's own colour.
                    If g_b3DEditShowSolidOpeningsTSC Then
                        SetBlack()
                    ElseIf cOpening.OpeningType = clsOpening.eOpeningType.Door Then
                        SetDoorColour()
                    Else
                        SetWindowColour()
                    End If

                    ' Only the first half of the vertex list is walked, and the last segment runs
                    ' back to entry 0 to close the loop. Example: 8 entries give 4 segments: 0-1,
                    ' 1-2, 2-3 and 3-0.
                    For iOp As Integer = 0 To cOpening.Opening3DVerticesFor3DViewer.Count / 2 - 1

                        Dim c3DCoord1 As cls3DCoord = CType(cOpening.Opening3DVerticesFor3DViewer(iOp), cls3DCoord)
                        Dim c3DCoord2 As cls3DCoord

                        If iOp = cOpening.Opening3DVerticesFor3DViewer.Count / 2 - 1 Then
                            'must do this because last 3D opening corrdinate listed in OpeningVertices is not correct
                            c3DCoord2 = CType(cOpening.Opening3DVerticesFor3DViewer(0), cls3DCoord)
                        Else
                            c3DCoord2 = CType(cOpening.Opening3DVerticesFor3DViewer(iOp + 1), cls3DCoord)
                        End If

                        Gl.glVertex3f(AdjustCoord("X", c3DCoord1.x, True), _
                                      AdjustCoord("Y", c3DCoord1.y, True), _
                                      AdjustCoord("Z", c3DCoord1.z, True))
                        Gl.glVertex3f(AdjustCoord("X", c3DCoord2.x, True), _
                                      AdjustCoord("Y", c3DCoord2.y, True), _
                                      AdjustCoord("Z", c3DCoord2.z, True))

                    Next


                Next 'iOpeningCount


                Gl.glEnd()

                If Not cSurface.TSCOnSurface Is Nothing Then
                    Gl.glBegin(Gl.GL_LINES)


                    If g_b3DEditShowSolidOpeningsTSC Then
                        SetBlack()
                    Else
                        SetTSCOnSurfaceColour()
                    End If
                    ' Same half-list walk and closing segment as for openings, applied to the
                    ' surface's solar collector.
                    For iOp As Integer = 0 To cSurface.TSCOnSurface.TSC3DVerticesFor3DViewer.Count / 2 - 1

                        Dim c3DCoord1 As cls3DCoord = CType(cSurface.TSCOnSurface.TSC3DVerticesFor3DViewer(iOp), cls3DCoord)
                        Dim c3DCoord2 As cls3DCoord

                        If iOp = cSurface.TSCOnSurface.TSC3DVerticesFor3DViewer.Count / 2 - 1 Then
                            'must do this because last 3D opening corrdinate listed in OpeningVertices is not correct
                            c3DCoord2 = CType(cSurface.TSCOnSurface.TSC3DVerticesFor3DViewer(0), cls3DCoord)
                        Else
                            c3DCoord2 = CType(cSurface.TSCOnSurface.TSC3DVerticesFor3DViewer(iOp + 1), cls3DCoord)
                        End If

                        Gl.glVertex3f(AdjustCoord("X", c3DCoord1.x, True), _
                                      AdjustCoord("Y", c3DCoord1.y, True), _
                                      AdjustCoord("Z", c3DCoord1.z, True))
                        Gl.glVertex3f(AdjustCoord("X", c3DCoord2.x, True), _
                                      AdjustCoord("Y", c3DCoord2.y, True), _
                                      AdjustCoord("Z", c3DCoord2.z, True))


                    Next
                    Gl.glEnd()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Resets viewport and projection as soon as the control's size changes, before the next
        ''' draw.
        ''' </summary>
        Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
            MyBase.OnSizeChanged(e)
            ResetSize()
        End Sub

        ''' <summary>
        ''' Sets the viewport to the whole control and a 45 degree perspective with the control's
        ''' aspect ratio, drawing depths from 0.1 to 100. It leaves the modelview matrix at
        ''' identity, so Draw3DScene builds the view from scratch on each frame.
        ''' </summary>
        Private Sub ResetSize()
            Dim clientRect As System.Drawing.Size
            clientRect = Me.Size
            Gl.glViewport(0, 0, clientRect.Width, clientRect.Height)
            Gl.glMatrixMode(Gl.GL_PROJECTION)
            Gl.glLoadIdentity()
            Glu.gluPerspective(45.0, CDbl(clientRect.Width) / CDbl(clientRect.Height), 0.1, 100.0)
            Gl.glMatrixMode(Gl.GL_MODELVIEW)
            Gl.glLoadIdentity()
        End Sub

        Private Sub SetUpYAxisReflection()
            ' Reflection matrix about y axis 
            Dim YReflection(15) As Single
            YReflection(0) = 1 : YReflection(1) = 0 : YReflection(2) = 0 : YReflection(3) = 0
            YReflection(4) = 0 : YReflection(5) = -1 : YReflection(6) = 0 : YReflection(7) = 0
            YReflection(8) = 0 : YReflection(9) = 0 : YReflection(10) = +1 : YReflection(11) = 0
            YReflection(12) = 0 : YReflection(13) = 0 : YReflection(14) = 0 : YReflection(15) = 1
            Gl.glMultMatrixf(YReflection)
        End Sub

        'Gets the focus when the mouse is over it
        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            ' Taking focus on mouse entry lets the control receive wheel events, which Windows
            ' Forms sends to the focused control, so wheel zoom works without a click first.
            Me.Focus()
        End Sub
    End Class

End Class
