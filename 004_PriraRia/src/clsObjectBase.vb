''' <summary>
''' Wraps a polygon held in m_Polygon and exposes it as a shape that can be hit-tested, dragged and
''' edited. Nearly every geometry member forwards to that polygon, while this class keeps the
''' interaction state between calls. A whole-object move runs BeginDrag, then any number of Drag
''' calls that pass the polygon an offset from the start point, then EndDrag, which commits that
''' offset with Move. Side and vertex edits depend on OverSideTestCursor or OverVertexTest having
''' run first, because those calls store the side endpoints or the vertex that MoveSide and
''' MoveVertex later use. Serialize here writes only the three flags, not the polygon.
''' </summary>
Public MustInherit Class clsObjectBase
    ''' <summary>
    ''' Endpoints of the side found by the last successful OverSideTestCursor. MoveSide passes them
    ''' back to the polygon to identify which side to move.
    ''' </summary>
    Private m_CurrentActualSideStart As PointF
    Private m_CurrentActualSideEnd As PointF
    ''' <summary>
    ''' Mouse position stored by BeginDrag. Drag subtracts it from each new position, and the
    ''' resulting offset kept in m_dragToPoint is what EndDrag commits.
    ''' </summary>
    Private m_dragFromPoint As PointF
    Private m_dragToPoint As PointF
    Private m_bDragging As Boolean
    Private m_bIsMovingSide As Boolean
    Private m_bIsMovingVertex As Boolean

    Protected m_Polygon As clsPolygonBase  'Note - clsObjectBase contains a polygon rectangle. clsPolygonBase contains (array of) clsGraphicsPathAndSides

    Protected m_bEnclosed As Boolean  'defines whether the polygon is fully enclosed

    Protected m_bCanBeDisplayed As Boolean = True  'If the Display menu option for Thermal Bridges is unchecked, don't display any walls

    Protected m_CurrentVisualSideStart As PointF
    Protected m_CurrentVisualSideEnd As PointF
    Protected m_CurrentSelectedSideStart As PointF
    Protected m_CurrentSelectedSideEnd As PointF
    ''' <summary>
    ''' Passed to the polygon by OverVertexTest and reused by MoveVertex, so a vertex test has to
    ''' come before a vertex move.
    ''' </summary>
    Protected m_CurrentVertex As PointF
    Protected m_bOverlap As Boolean

    Public ReadOnly Property IsEnclosed As Boolean
        Get
            IsEnclosed = m_bEnclosed
        End Get
    End Property

    ''' <summary>
    ''' Asks the polygon to release its resources, then drops the reference. Every forwarding member
    ''' dereferences m_Polygon, so after CleanUp the object cannot be used for geometry any more.
    ''' </summary>
    Public Sub CleanUp()
        If m_Polygon IsNot Nothing Then
            'For some reason a straightforward call to Cleanup() in clsPolygonBase doesn't work - Cleanup() in clsPolygonBase would need to be overridden.
            If TypeOf m_Polygon Is clsPolygonBase Then
                m_Polygon.CleanUp()
            ElseIf TypeOf m_Polygon Is clsPolygonOpening Then
                CType(m_Polygon, clsPolygonOpening).CleanUp()
            ElseIf TypeOf m_Polygon Is clsPolygonSurface Then
                CType(m_Polygon, clsPolygonSurface).CleanUp()
            ElseIf TypeOf m_Polygon Is clsPolygonZone Then
                CType(m_Polygon, clsPolygonSurface).CleanUp()
            Else
                m_Polygon.CleanUp()
            End If
        End If
        m_Polygon = Nothing
    End Sub

    'Does this object overlap other objects? 
    Public ReadOnly Property Overlap As Boolean
        Get
            Overlap = m_bOverlap
        End Get
    End Property

    'Is this object visible? (Based on whether Display options are checked.)
    Public ReadOnly Property CanBeDisplayed As Boolean
        Get
            CanBeDisplayed = m_bCanBeDisplayed
        End Get
    End Property


    ''' <summary>
    ''' Default indexer that forwards reads and writes to the polygon's Side. The valid index range
    ''' and base are whatever the polygon accepts.
    ''' </summary>
    Default Public Property Side(ByVal iIndex As Integer) As clsGraphicsPathAndSidesBase
        Get
            Return m_Polygon.Side(iIndex)

        End Get


        Set(ByVal pSide As clsGraphicsPathAndSidesBase)
            m_Polygon.Side(iIndex) = pSide

        End Set
    End Property

    Public ReadOnly Property Sides As ArrayList
        Get
            Return m_Polygon.Sides
        End Get
    End Property

    Public Function SideWidth(ByVal iIndex As Integer) As Single
        Return m_Polygon.SideWidth(iIndex)
    End Function

    Public ReadOnly Property NumberOfSides As Integer
        Get
            Return m_Polygon.NumberofSides
        End Get
    End Property

    Public Function GetArea() As Single
        Return m_Polygon.GetArea
    End Function

    Public Sub Enclose()
        m_bEnclosed = True
    End Sub

    Public ReadOnly Property Polygon As clsPolygonBase
        Get
            Return m_Polygon
        End Get
    End Property

    Public Function IsDragging() As Boolean
        Return m_bDragging
    End Function

    Public Function IsMovingSide() As Boolean
        Return m_bIsMovingSide
    End Function

    Public Function IsMovingVertex() As Boolean
        Return m_bIsMovingVertex
    End Function

    ''' <summary>
    ''' pt is tested against the world-space path, so it must be in world coordinates. IsVisible is
    ''' true for points inside the filled area, not only on the outline.
    ''' </summary>
    Public Function HitTest(ByVal pt As PointF) As Boolean

        'Do a HitTest on the graphics path, given the mouse position.

        Return m_Polygon.GraphicsPathWorld.IsVisible(pt)
    End Function

    Public Function OverSideTestCursor(ByVal pt As PointF, ByRef curNewCursor As Cursor) As Boolean

        'Did a sides test. If we're over a side, we suggest a new cursor
        Dim EndCurrentSide As PointF
        Dim StartCurrentSide As PointF

        ' On a hit, the side endpoints reported by the polygon are cached for a later MoveSide. On
        ' a miss, the cached side keeps its previous value.
        If m_Polygon.OverSideTestCursor(pt, curNewCursor, StartCurrentSide, EndCurrentSide) = True Then
            m_CurrentActualSideStart = StartCurrentSide
            m_CurrentActualSideEnd = EndCurrentSide
            Return True
        Else
            Return False
        End If

    End Function

    Public Function OverSideTestNumber(ByVal pt As PointF) As Integer
        'Did a sides test.
        Dim EndCurrentSide As PointF
        Dim StartCurrentSide As PointF

        ' Unlike OverSideTestCursor, this call discards the endpoints it finds, so it does not
        ' change which side MoveSide will move.
        OverSideTestNumber = m_Polygon.OverSideNumber(pt, StartCurrentSide, EndCurrentSide)

    End Function

    Public Function OverVertexTest(ByVal pt As PointF, ByRef curNewCursor As Cursor) As Boolean

        Return m_Polygon.OverVertexTest(pt, curNewCursor, m_CurrentVertex)

    End Function

    Public Function OverObjectTest(ByVal pt As PointF) As Boolean
        'Did we "hit" the object? 
        If HitTest(pt) = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The offset is measured from the BeginDrag point, not from the previous Drag call. For
    ''' example, beginning at (10,20) and now at (15,18) gives an offset of (5,-2).
    ''' </summary>
    Public Sub Drag(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal pt As PointF)
        'Drag our side to the new position.

        m_dragToPoint.X = pt.X - m_dragFromPoint.X
        m_dragToPoint.Y = pt.Y - m_dragFromPoint.Y

        m_Polygon.Drag(Grid, Transforms, m_dragToPoint)

    End Sub

    ''' <summary>
    ''' Neither reads nor changes the drag state, so it can be called outside a BeginDrag/EndDrag
    ''' pair.
    ''' </summary>
    Public Sub MoveAbsolute(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal pt As PointF)
        'A "teleport".  Move to an absolute position.

        m_Polygon.DragOrMove(Grid, Transforms, pt, False, True)
    End Sub


    Public Sub MoveSide(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal pt As PointF)
        'Move to an absolute position.
        m_Polygon.MoveSide(Grid, Transforms, m_CurrentActualSideStart, m_CurrentActualSideEnd, pt)
    End Sub

    Public Sub MoveVertex(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal pt As PointF)
        'Move to an absolute position.
        m_Polygon.MoveVertex(Grid, Transforms, m_CurrentVertex, pt)
    End Sub

    ''' <summary>
    ''' Must come before Drag, because Drag measures every offset from the point stored here.
    ''' </summary>
    Public Sub BeginDrag(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal pt As PointF)
        'Start dragging. 
        m_dragFromPoint.X = pt.X
        m_dragFromPoint.Y = pt.Y
        m_Polygon.BeginDrag(Grid, Transforms)
        m_bDragging = True
    End Sub

    ''' <summary>
    ''' Commits the offset computed by the most recent Drag. m_dragToPoint is not reset here, so it
    ''' keeps that offset until the next Drag.
    ''' </summary>
    Public Sub EndDrag(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms)
        'Stop dragging: the object moves by the distance dragged and the rubber band goes.
        m_Polygon.Move(Grid, Transforms, m_dragToPoint)
        m_bDragging = False
    End Sub

    ''' <summary>
    ''' These mode flags are only reported to callers through IsMovingSide and IsMovingVertex.
    ''' MoveSide and MoveVertex do not check them.
    ''' </summary>
    Public Sub BeginMoveSide()
        m_bIsMovingSide = True

    End Sub

    Public Sub BeginMoveVertex()
        m_bIsMovingVertex = True
    End Sub

    Public Sub EndMoveSide()
        m_bIsMovingSide = False
    End Sub

    Public Sub EndMoveVertex()
        m_bIsMovingVertex = False
    End Sub

    Public Function AppendNewVertex(ByVal Transforms As clsTransforms, ByVal pt As PointF) As Boolean
        Return m_Polygon.AppendNewVertex(Transforms, pt)
    End Function

    ''' <summary>
    ''' Deserialize reads the same three values in this exact order, so the two methods must change
    ''' together.
    ''' </summary>
    Public Overridable Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)

        formatter.Serialize(stream, m_bEnclosed)
        formatter.Serialize(stream, m_bCanBeDisplayed)
        formatter.Serialize(stream, m_bOverlap)

    End Sub

    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        m_bEnclosed = CBool(formatter.Deserialize(stream))
        m_bCanBeDisplayed = CBool(formatter.Deserialize(stream))
        m_bOverlap = CBool(formatter.Deserialize(stream))
    End Sub

    Public Sub RefreshWorld(ByVal Transforms As clsTransforms)
        m_Polygon.RecalculateWorld(Transforms)
    End Sub

    Public Function VertexCount() As Integer
        VertexCount = m_Polygon.GraphicsPathAbstract.PointCount
    End Function

    'Base constructors
    Protected Sub New()

        Try

        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Protected Sub New(ByVal pt As PointF, ByVal iLayerNumber As Integer)
        Try

        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Overridable Function GetBoundingAbstractRectangle() As RectangleF
        Return m_Polygon.GetBoundingAbstractRectangle()
    End Function

    ''' <summary>
    ''' Divides the height of the abstract bounding box by its width through Div. The result is
    ''' narrowed to Single and then returned as Double; for example, a box 200 high and 100 wide
    ''' gives 2.
    ''' </summary>
    Public Overridable Function GetAspectRatio() As Double
        Dim dRes As Single
        Dim RectangleToCheck As RectangleF
        Dim AbstractHeight As Single
        Dim AbstractWidth As Double

        RectangleToCheck = GetBoundingAbstractRectangle()
        AbstractHeight = RectangleToCheck.Height
        AbstractWidth = RectangleToCheck.Width
        dRes = 0

        dRes = CSng(Div(CDbl(AbstractHeight), AbstractWidth))
        GetAspectRatio = dRes
    End Function

    ''' <summary>
    ''' Converts the abstract-space width to metres by dividing it by ABSTRACT_SPACE_SCALING. The
    ''' height below uses the same conversion.
    ''' </summary>
    Public Overridable Function GetWidthInMetres() As Single
        Dim RectangleToCheck As RectangleF

        RectangleToCheck = GetBoundingAbstractRectangle()
        GetWidthInMetres = (RectangleToCheck.Width / ABSTRACT_SPACE_SCALING)
    End Function

    Public Overridable Function GetHeightInMetres() As Single

        GetHeightInMetres = (GetBoundingAbstractRectangle().Height / ABSTRACT_SPACE_SCALING)

    End Function

    Public Sub RotateClockwise(ByVal Transforms As clsTransforms, ByVal Degrees As Single, ByVal ptShift As PointF)
        m_Polygon.RotateClockwise(Transforms, Degrees, ptShift)
    End Sub

    Public Function GetRotationPoint() As PointF
        Return m_Polygon.GetRotationPoint
    End Function

    Public Function AreVerticesValid() As Boolean
        Return m_Polygon.AreVerticesValid()
    End Function

End Class

Public Class clsObjectBaseCleanup
    Public InstanceID As Long = 0

    Public Sub New()

    End Sub
End Class
