Imports System.Drawing.Drawing2D
Imports System.IO

Public MustInherit Class clsPolygonBase
    Implements IDisposable

#Region "Member Variables"

    Protected m_GraphicsPathAbstractAndSides As clsGraphicsPathAndSidesBase
    Private m_GraphicsPathAbstractDrag As GraphicsPath = New GraphicsPath
    Private m_GraphicsPathWorld As GraphicsPath = New GraphicsPath
    Private m_GraphicsPathWorldDrag As GraphicsPath = New GraphicsPath
    Private m_Region As Region = New Region
    Protected m_Colour As Color
    Private m_bHasRubberBanded As Boolean = False
    Private disposedValue As Boolean

#End Region ' Member Variables

#Region "Constants"

    Private Const INTERSECTION_LINE_MINOR_ADJUST As Single = 0.0002

#End Region      ' Constants

#Region "Constructors and Desconstructors"

    Protected Sub New()
        ' Do Nothing
    End Sub

    ' Do NOT create a destructor as
    ' it breaks the Visual Basic Dispose pattern

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' my Dispose code
                If (Me.m_GraphicsPathAbstractAndSides IsNot Nothing) Then
                    Me.m_GraphicsPathAbstractAndSides.CleanUp()
                    Me.m_GraphicsPathAbstractAndSides.Dispose()
                End If
                Me.m_GraphicsPathAbstractAndSides = Nothing
                If (Me.m_GraphicsPathAbstractDrag IsNot Nothing) Then
                    Me.m_GraphicsPathAbstractDrag.Dispose()
                End If
                Me.m_GraphicsPathAbstractDrag = Nothing
                If (Me.m_GraphicsPathWorld IsNot Nothing) Then
                    Me.m_GraphicsPathWorld.Dispose()
                End If
                Me.m_GraphicsPathWorld = Nothing
                If (Me.m_GraphicsPathWorldDrag IsNot Nothing) Then
                    Me.m_GraphicsPathWorldDrag.Dispose()
                End If
                Me.m_GraphicsPathWorldDrag = Nothing
                If (Me.m_Region IsNot Nothing) Then
                    Me.m_Region.Dispose()
                End If
                Me.m_Region = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Do NOT create a destructor as
    ' it breaks the Visual Basic Dispose pattern

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  
        ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.

        Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub

    Public Sub CleanUp()
        If (Me.m_GraphicsPathAbstractAndSides IsNot Nothing) Then
            Me.m_GraphicsPathAbstractAndSides.CleanUp()
            Me.m_GraphicsPathAbstractAndSides.Dispose()
        End If
        Me.m_GraphicsPathAbstractAndSides = Nothing
        If (Me.m_GraphicsPathAbstractDrag IsNot Nothing) Then
            Me.m_GraphicsPathAbstractDrag.Dispose()
        End If
        Me.m_GraphicsPathAbstractDrag = Nothing
        If (Me.m_GraphicsPathWorld IsNot Nothing) Then
            Me.m_GraphicsPathWorld.Dispose()
        End If
        Me.m_GraphicsPathWorld = Nothing
        If (Me.m_GraphicsPathWorldDrag IsNot Nothing) Then
            Me.m_GraphicsPathWorldDrag.Dispose()
        End If
        Me.m_GraphicsPathWorldDrag = Nothing
        If (Me.m_Region IsNot Nothing) Then
            Me.m_Region.Dispose()
        End If
        Me.m_Region = Nothing

    End Sub


#End Region      ' Constructors and Desconstructors

#Region "Properties"



    Public ReadOnly Property HasRubberBanded() As Boolean
        Get
            Return m_bHasRubberBanded
        End Get
    End Property


    Public Enum ePolygonType
        Zone = 0
        Window = 1
        Door = 2
        Wall = 3
        Hole = 4
        TSCOnSurface = 5
    End Enum

    Private m_PolygonType As ePolygonType = ePolygonType.Zone
    Public Property PolygonType() As ePolygonType
        Get
            Return m_PolygonType
        End Get
        Set(ByVal value As ePolygonType)
            m_PolygonType = value
            SetColour()
        End Set
    End Property

    Default Public Property Side(ByVal iIndex As Integer) As clsGraphicsPathAndSidesBase
        Get
            Return m_GraphicsPathAbstractAndSides(iIndex)
        End Get
        Set(ByVal value As clsGraphicsPathAndSidesBase)
            m_GraphicsPathAbstractAndSides(iIndex) = value
        End Set
    End Property

    Public ReadOnly Property Sides() As ArrayList
        Get
            Return m_GraphicsPathAbstractAndSides.Sides
        End Get
    End Property

    Public Function SideWidth(ByVal iIndex As Integer) As Single
        Return m_GraphicsPathAbstractAndSides.SideWidth(iIndex)
    End Function

    Public ReadOnly Property NumberofSides() As Integer
        Get
            Return m_GraphicsPathAbstractAndSides.NumberOfSides
        End Get
    End Property

    Public ReadOnly Property Colour() As Color
        Get
            Return m_Colour
        End Get
    End Property


    Public ReadOnly Property GraphicsPathAbstract() As GraphicsPath
        Get
            Return m_GraphicsPathAbstractAndSides.GraphicsPathAbstract
        End Get
    End Property

    Public ReadOnly Property GraphicsPathWorld() As GraphicsPath
        Get
            Return m_GraphicsPathWorld
        End Get
    End Property

    Public ReadOnly Property GraphicsPathWorldDrag() As GraphicsPath
        Get
            Return m_GraphicsPathWorldDrag
        End Get
    End Property

    Public ReadOnly Property Region() As Region
        Get
            Return m_Region
        End Get
    End Property

#End Region ' properties

#Region "Functions"

    Public Sub CreateNew(ByVal Transforms As clsTransforms, ByVal pointFArrayStart() As PointF, Optional ByVal bCloseFigure As Boolean = True)

        Me.m_GraphicsPathAbstractAndSides.CreateNewAbstractGraphicsPathFromWorld(Transforms, pointFArrayStart)
        RecalculateWorld(Transforms)
        ' sides will be created inside above function
        SetColour()

    End Sub

    Public Sub CreateNew()
        SetColour()
    End Sub

    Public Function AppendNewVertex(ByVal Transforms As clsTransforms, ByVal ptEnd As PointF) As Boolean

        Dim bDrewPoint As Boolean
        ' the new end point has already been snapped

        bDrewPoint = Me.m_GraphicsPathAbstractAndSides.AppendNewVertex(Transforms, ptEnd)
        If bDrewPoint Then
            RecalculateWorld(Transforms)
            Return True
        End If

        Return False

    End Function

    Public Sub RemoveVertex(ByVal Transforms As clsTransforms)
        m_GraphicsPathAbstractAndSides.RemoveVertex()
        RecalculateWorld(Transforms)
    End Sub

    Public Function GetFirstVertex() As PointF
        Return m_GraphicsPathAbstractAndSides.GetFirstVertex()
    End Function

    Public Function GetLastVertex() As PointF
        Return m_GraphicsPathAbstractAndSides.GetLastVertex()
    End Function

    Public Function CheckforDups(ByVal Transforms As clsTransforms, ByVal pt As PointF) As Boolean
        Return m_GraphicsPathAbstractAndSides.DoesVertexAlreadyExist(Transforms, pt)
    End Function


    Public Function IsEndPointValid() As Boolean
        Return m_GraphicsPathAbstractAndSides.IsEndPointValid()
    End Function


    Public Sub Drag(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal pointDrag As PointF)
        DragOrMove(Grid, Transforms, pointDrag, True)
    End Sub

    Public Sub DragOrMove(ByVal pGrid As clsGrid, ByVal pTransforms As clsTransforms, _
                          ByVal pPointDrag As PointF, Optional ByVal pbDrag As Boolean = True, Optional ByVal pbAbsolute As Boolean = False)

        Dim PointsTemp() As PointF
        Using TranslateMatrix As New Matrix
            ' the sides of zones will be moving along with the zone
            ' we create new sides through the graphicspathzonesandsides
            Dim CoordinateAdjustMatrix As Matrix = Nothing
            TranslateMatrix.Reset()
            If pbAbsolute Then
                ' refer to absolute co ordinates/ do not adjust in relaiton to any zero co ordinate
                TransformPoint(pTransforms.OriginMatrix, pPointDrag)
                TransformPoint(pTransforms.InverseZoomMatrix, pPointDrag)
                ' offset for the first point of of this drag
                pPointDrag.X = pPointDrag.X - Me.GraphicsPathAbstract.PathPoints(0).X
                pPointDrag.Y = pPointDrag.Y - Me.GraphicsPathAbstract.PathPoints(0).Y
            Else
                TransformPoint(pTransforms.InverseZoomMatrix, pPointDrag)
            End If
            TranslateMatrix.Translate(pPointDrag.X, pPointDrag.Y)
            Me.m_GraphicsPathAbstractDrag.Dispose()

            Me.m_GraphicsPathAbstractDrag = CType(Me.GraphicsPathAbstract.Clone(), GraphicsPath) ' This is required not to alter the source graphic path
            Me.m_GraphicsPathAbstractDrag.Transform(TranslateMatrix)
            'gets an adjustment for the grid to offset the vertexes of this
            'polygon that are to become offset from the normal grid coordinates
            CoordinateAdjustMatrix = pGrid.GetGridCoordinateAdjustmentMatrix(Me.m_GraphicsPathAbstractDrag.PathPoints(0), False)
            If (Not CoordinateAdjustMatrix.IsIdentity()) Then
                Me.m_GraphicsPathAbstractDrag.Transform(CoordinateAdjustMatrix)
            End If
            If pbDrag = False Then
                ' then we have to move the actual side and surface
                PointsTemp = CType(Me.m_GraphicsPathAbstractDrag.PathPoints.Clone(), PointF())
                Me.m_GraphicsPathAbstractDrag.Dispose()
                Me.m_GraphicsPathAbstractAndSides.CreateNewGraphicsPath(PointsTemp, False)
            End If

            ' we need to do this here because if we using keyboard arrows to move,
            ' then the graphicspathworlddrag, will not get recalculated
            ' when moving on from this method
            RecalculateWorld(pTransforms)

        End Using ' translatematrix disposed
    End Sub

    Protected Shared Function GetCompletedGraphicsPath(ByVal PartialGraphicsPath As GraphicsPath) As GraphicsPath
        ' make a set of points for us to play with, increase the sizes by one
        Dim NewPoints As PointF()
        Dim NewTypes As Byte() = New Byte() {}
        Dim iLoop As Int32
        Dim iPointCount As Int32 = PartialGraphicsPath.PointCount

        NewPoints = PartialGraphicsPath.PathPoints
        ReDim Preserve NewPoints(iPointCount)
        ' and duplicate the first point into the last so we can close
        NewPoints(iPointCount) = NewPoints(0)

        ' set up a crop of type points that lets all values be lines
        For iLoop = LBound(NewPoints) To UBound(NewPoints)
            ReDim Preserve NewTypes(iLoop)
            ' default for all the points is to be a line( 1 ), as the two circles 
            ' are defined at construction
            NewTypes(iLoop) = 1
        Next

        ' commit the values back to our graphic path
        Return New GraphicsPath(NewPoints, NewTypes)

    End Function

    Public Sub RecalculateWorld(ByVal Transforms As clsTransforms)

        ' Recalculates the World and the rubber banded points if OK
        ' update graphicsPathworld
        m_GraphicsPathWorld.Dispose()
        m_GraphicsPathWorld = CType(Me.GraphicsPathAbstract.Clone(), GraphicsPath) ' This is required not to alter the source graphic path
        m_GraphicsPathWorld = TransformToWorld(m_GraphicsPathWorld, Transforms)

        ' to reduce setting the flags, we will check for the rubber band
        ' and update this
        If (Me.HasRubberBanded) Then
            ' update graphicsPathworldDrag
            m_GraphicsPathWorldDrag.Dispose()
            m_GraphicsPathWorldDrag = CType(Me.m_GraphicsPathAbstractDrag.Clone(), GraphicsPath) ' This is required not to alter the source graphic path
            m_GraphicsPathWorldDrag = TransformToWorld(m_GraphicsPathWorldDrag, Transforms)
        End If

        m_Region.Dispose()
        m_Region = New Region(m_GraphicsPathWorld)

    End Sub

    Public Sub Move(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal movePoint As PointF)
        ' need to set this to false because we are not in "rubberbanded" mode
        m_bHasRubberBanded = False
        DragOrMove(Grid, Transforms, movePoint, False)
    End Sub


    Public Sub MoveSide(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, _
                        ByRef ptSideStart As PointF, ByRef ptSideEnd As PointF, ByVal pt As PointF)
        Dim iVertex As Int32
        Dim pointVertex1 As PointF
        Dim pointVertex2 As PointF
        Dim PointsTemp() As PointF

        For iVertex = 0 To Me.m_GraphicsPathWorld.PointCount - 1

            Me.GetPointsForSide(Me.m_GraphicsPathWorld, pointVertex1, pointVertex2, iVertex)
            If pointVertex1.Equals(ptSideStart) And pointVertex2.Equals(ptSideEnd) Then
                ' change the point to a reference for the grid and 
                ' ensure that boundary points are hit
                Transforms.TransformToAbstractFromWorld(pt)
                Grid.Snap(Transforms, pt)
                If pointVertex1.X = pointVertex2.X Then
                    ' a vertical side only moves across
                    PointsTemp = CType(Me.GraphicsPathAbstract.PathPoints.Clone(), PointF())
                    PointsTemp(iVertex).X = pt.X
                    If iVertex = Me.m_GraphicsPathWorld.PointCount - 1 Then
                        PointsTemp(0).X = pt.X
                    Else
                        PointsTemp(iVertex + 1).X = pt.X
                    End If
                    m_GraphicsPathAbstractAndSides.CreateNewGraphicsPath(PointsTemp, False)
                ElseIf pointVertex1.Y = pointVertex2.Y Then
                    ' a horizontal side only moves up or down
                    PointsTemp = CType(Me.GraphicsPathAbstract.PathPoints.Clone(), PointF())
                    PointsTemp(iVertex).Y = pt.Y
                    If iVertex = Me.m_GraphicsPathWorld.PointCount - 1 Then
                        PointsTemp(0).Y = pt.Y
                    Else
                        PointsTemp(iVertex + 1).Y = pt.Y
                    End If
                    m_GraphicsPathAbstractAndSides.CreateNewGraphicsPath(PointsTemp, False)
                Else
                    Exit For
                End If
                RecalculateWorld(Transforms)
                ' the points in the abstract have now been readjusted, so we have to align ptSideStart, ptSideEnd
                GetPointsForSide(Me.m_GraphicsPathWorld, ptSideStart, ptSideEnd, iVertex)
                Exit For

            End If


        Next iVertex


    End Sub

    Public Shared Sub GetPointsForSide(ByVal GraphicsPathPoints As GraphicsPath, ByRef pointVertex1 As PointF, ByRef pointVertex2 As PointF, ByVal iFirstVertex As Integer)
        pointVertex1 = GraphicsPathPoints.PathPoints(iFirstVertex)
        If iFirstVertex = GraphicsPathPoints.PointCount - 1 Then
            pointVertex2 = GraphicsPathPoints.PathPoints(0)
        Else
            pointVertex2 = GraphicsPathPoints.PathPoints(iFirstVertex + 1)
        End If
    End Sub

    ' shared polygon will move both a side and zone
    Public Sub MoveVertex(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByRef ptMovingVertex As PointF, ByVal pt As PointF)
        Dim iVertex As Int32
        Dim pointVertex As PointF
        Dim PointsTemp() As PointF
        For iVertex = 0 To Me.m_GraphicsPathWorld.PointCount - 1
            pointVertex = Me.m_GraphicsPathWorld.PathPoints(iVertex)
            If pointVertex.Equals(ptMovingVertex) Then
                ' change the point to a reference for the grid and 
                ' ensure that boundary points are hit
                Transforms.TransformToAbstractFromWorld(pt)
                Grid.Snap(Transforms, pt)
                PointsTemp = CType(Me.GraphicsPathAbstract.PathPoints.Clone(), PointF())

                PointsTemp(iVertex) = pt

                ' update both the point and the corresponding side
                m_GraphicsPathAbstractAndSides.CreateNewGraphicsPath(PointsTemp, False)

                ' Update the world co ordinate points
                RecalculateWorld(Transforms)
                ' the points in the abstract have now been readjusted, so we have to align ptMovingVertex to again equal the point in the graphicspathworld
                ptMovingVertex = Me.m_GraphicsPathWorld.PathPoints(iVertex)
                Exit For
            End If
        Next iVertex

    End Sub

    Public Sub SelectSide(ByVal iWallNumber As Integer, ByRef pointVertex1 As PointF, ByRef pointVertex2 As PointF)
        'iwallnumber is the vertex number
        If iWallNumber = Me.m_GraphicsPathWorld.PointCount Then
            ' the last wall number is from the last vertex to the first
            pointVertex1 = Me.m_GraphicsPathWorld.PathPoints(iWallNumber - 1)
            pointVertex2 = Me.m_GraphicsPathWorld.PathPoints(0)
        Else
            pointVertex1 = Me.m_GraphicsPathWorld.PathPoints(iWallNumber - 1)
            pointVertex2 = Me.m_GraphicsPathWorld.PathPoints(iWallNumber)
        End If

    End Sub

    Private Overloads Function OverSideNumber(ByVal pt As PointF, ByRef HorizVert As eHorizVert, ByRef pointVertex1 As PointF, ByRef pointVertex2 As PointF) As Int32
        Dim iSideCount As Int32
        Dim PointsTemp(1) As PointF
        Dim TypesTemp(1) As Byte
        Dim Pen As New Pen(Color.Black, SIDE_PROXIMITY)

        Try

            TypesTemp(0) = 1
            TypesTemp(1) = 1
            For iSideCount = 0 To Me.m_GraphicsPathWorld.PointCount - 1
                pointVertex1 = Me.m_GraphicsPathWorld.PathPoints(iSideCount)
                ' note that first point number will be where there are two points only in the 
                ' collection we are testing
                If iSideCount = Me.m_GraphicsPathWorld.PointCount - 1 Then
                    pointVertex2 = Me.m_GraphicsPathWorld.PathPoints(0)
                Else
                    pointVertex2 = Me.m_GraphicsPathWorld.PathPoints(iSideCount + 1)
                End If
                PointsTemp(0) = pointVertex1
                PointsTemp(1) = pointVertex2
                Using GraphicsPathTemp As New GraphicsPath(PointsTemp, TypesTemp)
                    GraphicsPathTemp.Widen(Pen)
                    Using RegionTemp As New Region(GraphicsPathTemp)

                        If RegionTemp.IsVisible(pt) Then
                            If Math.Abs(pointVertex1.X - pointVertex2.X) < SIDE_TOLERANCE Then
                                HorizVert = eHorizVert.Vertical
                            ElseIf Math.Abs(pointVertex1.Y - pointVertex2.Y) < SIDE_TOLERANCE Then
                                HorizVert = eHorizVert.Horizontal
                            Else
                                HorizVert = eHorizVert.Neither
                            End If

                            Return iSideCount + 1
                        End If

                    End Using
                End Using

            Next iSideCount
        Finally
            If (Pen IsNot Nothing) Then
                Pen.Dispose()
            End If
        End Try


        Return -1 ' never found 


    End Function

    Public Function OverSideTestCursor(ByVal pt As PointF, ByRef curNewCursor As Cursor, ByRef pointVertex1 As PointF, ByRef pointVertex2 As PointF) As Boolean

        ' finds out if the point is on a wall
        Dim eHorizVert As eHorizVert

        If Me.OverSideNumber(pt, eHorizVert, pointVertex1, pointVertex2) > -1 Then
            If eHorizVert = basGlobal.eHorizVert.Horizontal Then
                curNewCursor = Cursors.SizeNS
            ElseIf eHorizVert = basGlobal.eHorizVert.Vertical Then
                curNewCursor = Cursors.SizeWE
            Else
                curNewCursor = Cursors.Arrow
            End If
            Return True

        End If

        Return False

    End Function

    Public Overloads Function OverSideNumber(ByVal pt As PointF, _
            ByRef pointVertex1 As PointF, ByRef pointVertex2 As PointF) As Int32
        Dim eHorizVert As eHorizVert
        Return Me.OverSideNumber(pt, eHorizVert, pointVertex1, pointVertex2)
    End Function

    Private Function IsOverVertex(ByVal pt As PointF, ByRef pointVertex As PointF) As Boolean
        Dim iVertex As Int32
        For iVertex = 0 To Me.m_GraphicsPathWorld.PointCount - 1
            pointVertex = Me.m_GraphicsPathWorld.PathPoints(iVertex)
            ' if any point is within a certain distance
            If Math.Abs(pt.X - pointVertex.X) < VERTEX_PROXIMITY / 2 And _
               Math.Abs(pt.Y - pointVertex.Y) < VERTEX_PROXIMITY / 2 Then

                Return True

            End If

        Next iVertex

        ' none matched
        Return False

    End Function

    Protected Function OverVertexNumber(ByVal pt As PointF) As Int32
        Dim iVertex As Int32
        Dim VertexPoint As PointF

        For iVertex = 0 To Me.m_GraphicsPathWorld.PointCount - 1
            VertexPoint = Me.m_GraphicsPathWorld.PathPoints(iVertex)
            ' if any point is within a certain distance
            If Math.Abs(pt.X - VertexPoint.X) < VERTEX_PROXIMITY / 2 And _
               Math.Abs(pt.Y - VertexPoint.Y) < VERTEX_PROXIMITY / 2 Then

                Return iVertex

            End If

        Next iVertex

        ' none matched
        Return -1

    End Function

    Public Function OverVertexTest(ByVal pt As PointF, ByRef curNewCursor As Cursor, ByRef pointVertex As PointF) As Boolean
        If Me.IsOverVertex(pt, pointVertex) Then
            curNewCursor = Cursors.SizeAll
            Return True
        End If
        Return False

    End Function

    ' This overload just tests for a vertex, useful for snapping cursors and such

    Public Function OverVertexTest(ByVal pt As PointF, ByRef pointVertex As PointF) As Boolean
        If Me.IsOverVertex(pt, pointVertex) Then
            Return True
        End If
        Return False

    End Function

    Public Overridable Overloads Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As Stream)
        formatter.Serialize(stream, Me.PolygonType)
        Me.m_GraphicsPathAbstractAndSides.Serialize(formatter, stream)

    End Sub

    Public Overridable Overloads Sub Deserialize(ByVal Transforms As clsTransforms, ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As Stream)
        Me.PolygonType = CType(formatter.Deserialize(stream), ePolygonType)
        Me.m_GraphicsPathAbstractAndSides.Deserialize(Transforms, formatter, stream)
        Me.RecalculateWorld(Transforms)

    End Sub

    Public Sub BeginDrag(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms)

        Me.m_bHasRubberBanded = True
        If (Me.m_GraphicsPathAbstractDrag IsNot Nothing) Then
            Me.m_GraphicsPathAbstractDrag.Dispose()
        End If
        Me.m_GraphicsPathAbstractDrag = CType(Me.GraphicsPathAbstract.Clone(), GraphicsPath) ' This is required not to alter the source graphic path
        ' start the rubber band
        Me.RecalculateWorld(Transforms)
    End Sub

    Public Sub CorrectClockwiseOrientation()
        Dim fArea As Single

        fArea = Me.GetAreaSigned()
        If fArea < 0 Then
            Me.GraphicsPathAbstract.Reverse()
        End If

    End Sub


    Public Function GetAreaSigned() As Single
        Return GetGeneralAreaSignedInMetres(Me.GraphicsPathAbstract.PathPoints)
    End Function


    Public Function GetArea() As Single
        Return Math.Abs(Me.GetAreaSigned())
    End Function


    Public Sub SetColour()
        If Me.PolygonType = ePolygonType.Zone Then
            m_Colour = ZONE_COLOUR
        ElseIf Me.PolygonType = ePolygonType.Window Then
            m_Colour = WINDOW_COLOUR
        ElseIf Me.PolygonType = ePolygonType.Door Then
            m_Colour = DOOR_COLOUR
        ElseIf Me.PolygonType = ePolygonType.Hole Then
            m_Colour = HOLE_COLOUR
        ElseIf Me.PolygonType = ePolygonType.TSCOnSurface Then
            m_Colour = TSC_ON_SURFACE_COLOR
        End If
    End Sub

    Public Sub GetWorldStartAndEndPoints(ByVal iPoint1 As Integer, ByRef StartPoint As PointF, ByRef EndPoint As PointF)
        StartPoint = m_GraphicsPathWorld.PathPoints(iPoint1)
        If iPoint1 = m_GraphicsPathWorld.PointCount - 1 Then
            EndPoint = m_GraphicsPathWorld.PathPoints(0)
        Else
            EndPoint = m_GraphicsPathWorld.PathPoints(iPoint1 + 1)
        End If

    End Sub

    Public Function GetBoundingAbstractRectangle() As RectangleF
        Return Me.GraphicsPathAbstract.GetBounds()
    End Function

    Public Sub RotateClockwise(ByVal Transforms As clsTransforms, ByVal Degrees As Single, ByVal ptShift As PointF)
        Me.m_GraphicsPathAbstractAndSides.RotateClockwise(Transforms, Degrees, ptShift)
        Me.RecalculateWorld(Transforms)
    End Sub

    Public Function GetRotationPoint() As PointF
        Return Me.m_GraphicsPathAbstractAndSides.GetRotationPoint()
    End Function

    Public Function GetWorldPointWallStart(ByVal iWallNumber As Int32) As PointF
        Return Me.GraphicsPathWorld.PathPoints(iWallNumber - 1)
    End Function

    Public Function GetWorldPointWallEnd(ByVal iWallNumber As Int32) As PointF
        If iWallNumber = Me.GraphicsPathWorld.PointCount Then
            Return Me.GraphicsPathWorld.PathPoints(0)
        Else
            Return Me.GraphicsPathWorld.PathPoints(iWallNumber)
        End If

    End Function

    Public Function AreVerticesValid() As Boolean

        Dim iVertex1 As Int32
        Dim iVertex2 As Int32
        Dim Vertex1 As PointF
        Dim Vertex2 As PointF

        For iVertex1 = 0 To Me.GraphicsPathAbstract.PointCount - 1
            Vertex1 = Me.GraphicsPathAbstract.PathPoints(iVertex1)
            For iVertex2 = 0 To Me.GraphicsPathAbstract.PointCount - 1
                Vertex2 = Me.GraphicsPathAbstract.PathPoints(iVertex2)
                If iVertex1 <> iVertex2 Then
                    If Vertex1.Equals(Vertex2) Then
                        Return False
                    End If
                End If
            Next iVertex2
        Next iVertex1

        Return True

    End Function

#End Region ' functions


End Class
