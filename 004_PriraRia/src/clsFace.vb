' Models one planar face of a polyhedron, stored as directed edge indices into that polyhedron's
' edge and vertex lists. From these it derives triangles, normals, thickened test solids, areas,
' orientation and a flat 2D view. The usual order is RefreshTriangles, then
' RefreshNormalsAndCollisionTriangles, then RefreshIntersectionCheckSolids, because each step
' reads the public lists and normals that the step before it stored. The adjacency methods then
' intersect another face's triangles with this face's solids to measure shared area and to collect
' overlap polygons. GetPolygon2DPointsWithRespectToSurface stores OriginShiftVector, Transform3D
' and ProjectionPlane, GetSurface2DPoints adds m_ptCentre, and GetSurface3DPoints reads all four
' to map 2D points back into 3D.
Imports System.Runtime.Serialization.Formatters.Binary
Imports CarbonChecker.CollisionDetection
Imports System.IO
Imports System.Math

''' <summary>
''' The face keeps no vertex coordinates of its own. Many methods take the owning clsPolyhedron and
''' rebuild the vertex ring through GetVertices, so a face must always be paired with the polyhedron
''' its edge indices were made for.
''' </summary>
Public Class clsFace
    Inherits cls3DObject

    Private Enum eLargestNormalDirection
        X
        Y
        Z
    End Enum

    ''' <summary>
    ''' Holds clsEdgeIndexWithDirection items in ring order. Each item picks one edge of the
    ''' polyhedron, and its Forward flag decides whether that edge's Vertex1Index or Vertex2Index
    ''' supplies the face's next vertex (see GetVertices).
    ''' </summary>
    Public EdgesList As ArrayList
    'A surface can be broken down into a number of triangles, these are stored in this array
    'All vertices are co-planar, oriented to the XY plane with a projection from this plane similar
    'to a Mercator projection.
    Public TrianglesList As ArrayList
    'Includes the wall face triangles
    Public TrianglesIncludingWallsList As ArrayList
    'Triangle list Including wall triangles for collision detection
    Public CollisionDetectionTrianglesList As ArrayList
    'List of vertices that define each external adjacency area
    Public ExternalAdjacencyPolygons As Collection
    ''' <summary>
    ''' Holds one thin solid per entry of TrianglesList, built by RefreshIntersectionCheckSolids
    ''' from UnitNormal and SurfaceThickness, so index i here matches triangle i there.
    ''' </summary>
    Public TriangleSolidList As ArrayList
    'This is as above above except that the normal vector is reversed and extended
    Public TriangleSolidListWallBack As ArrayList
    'Polyhedra to detect sub surfaces that lie in the same zone.
    Public SameZoneTriangleSolidList As ArrayList
    'These polyhedra are for detecting sub surfaces that are up to 0.4 apart
    Public VeryCloseTriangleSolidList As ArrayList
    'This is as above above except that the normal vector is reversed and extended
    Public VeryCloseTriangleSolidListWallBack As ArrayList
    ''' <summary>
    ''' Chooses the manual adjacency defaults at construction, and in Include decides whether the
    ''' face counts as a wall or as a roof.
    ''' </summary>
    Public FaceType As eFaceType
    ''' <summary>
    ''' Cached by CalculateArea in abstract grid units squared; GetAreaInMetres recalculates it
    ''' before converting.
    ''' </summary>
    Public Area As Single

    'Each face has a normal, which is a vector of length equal 1 metre in the opposite 
    'direction to each surface.
    Public StandardNormal As New cls3DCoord
    ''' <summary>
    ''' StandardNormal scaled to length 1 by RefreshAdjustedNormals. The solids, the adjacency
    ''' shifts, the orientation and the 2D reorientation all read this value, so it must be
    ''' refreshed before any of them runs.
    ''' </summary>
    Public UnitNormal As New cls3DCoord
    ''' <summary>
    ''' Derived from UnitNormal by basGraphics; it offsets each triangle copied into
    ''' CollisionDetectionTrianglesList.
    ''' </summary>
    Public CollisionDetectionNormal As New cls3DCoord

    ''' <summary>
    ''' Persisted with the face by Serialize and Deserialize; it defaults to True.
    ''' </summary>
    Public ViewIn3D As Boolean = True

    'Distance below face for making the polyhedron
    Public SurfaceThickness As Single
    'Shift from the origin for calculations with bounding spheres
    Public OriginShiftVector As New cls3DCoord
    ''' <summary>
    ''' Axis frame built by GetPolygon2DPointsWithRespectToSurface. GetSurface3DPoints applies its
    ''' inverse, so both calls must see the same frame.
    ''' </summary>
    Public Transform3D As New cls3DMatrix
    ''' <summary>
    ''' Centre of the 2D extent found by GetSurface2DPoints; it is subtracted there and added back
    ''' in GetSurface3DPoints.
    ''' </summary>
    Private m_ptCentre As New PointF
    ''' <summary>
    ''' Set as a side effect of ChangeVerticesToFaceOnOrientation and read by
    ''' ChangeVerticesToFaceOriginalOrientation, which must undo the same case.
    ''' </summary>
    Public ProjectionPlane As eProjectionPlane

    ''' <summary>
    ''' Manual adjacency shares. SetManualAdjacencyDefaults sets them for floors (all ground); for
    ''' other face types the caller fills them. All of them are serialized.
    ''' </summary>
    Public GroundPercentage As Single
    Public UnheatedPercentage As Single
    Public ConditionedPercentage As Single
    Public StrongVentilationPercentage As Single
    ''' <summary>
    ''' Both values are divided by the face area in square metres in the GetRatio methods, so they
    ''' give a fraction only when they are held in square metres too.
    ''' </summary>
    Public FloorHoleArea As Single
    Public FloorUnusedArea As Single

    ''' <summary>
    ''' Looks up display text for FaceType through basTreeView on every read; nothing is cached.
    ''' </summary>
    ReadOnly Property FaceTypeAsString As String
        Get
            Dim lFaceTypeAsString As String = _
            basTreeView.GetSurfaceTypeText(Me.FaceType)
            Return lFaceTypeAsString
        End Get
    End Property

    ''' <summary>
    ''' Must run before SetAdjacencyAreaIncludingWalls, which only appends to this collection; the
    ''' fresh collection also discards earlier results.
    ''' </summary>
    Public Sub ResetExternalAdjacencies()
        ExternalAdjacencyPolygons = New Collection
    End Sub

    Public Function GetAreaInMetres(ByVal cPolyhedron As clsPolyhedron) As Single
        Me.CalculateArea(cPolyhedron)
        Dim lArea As Single
        ' Area is in abstract units squared, so it is divided by the scaling constant twice; with
        ' a scaling of 10, an area of 2500 becomes 25.
        lArea = Me.Area / (basConst.ABSTRACT_SPACE_SCALING * basConst.ABSTRACT_SPACE_SCALING)
        Return lArea
    End Function

    ''' <summary>
    ''' Recomputes the area on every call. A 50 square metre floor with FloorHoleArea 5 gives 0.1,
    ''' and a zero area gives a non-finite Single rather than an error.
    ''' </summary>
    Public Function GetRatioFloorHoleArea(ByVal cPolyhedron As clsPolyhedron) As Single
        Dim lFloorAreaMetres As Single = Me.GetAreaInMetres(cPolyhedron)
        Dim lFloorHoleArea As Single = Me.FloorHoleArea / lFloorAreaMetres
        Return lFloorHoleArea
    End Function

    ''' <summary>
    ''' Same calculation as GetRatioFloorHoleArea, with FloorUnusedArea as the numerator.
    ''' </summary>
    Public Function GetRatioFloorUnusedArea(ByVal cPolyhedron As clsPolyhedron) As Single
        Dim lFloorAreaMetres As Single = Me.GetAreaInMetres(cPolyhedron)
        Dim lFloorUnusedArea As Single = Me.FloorUnusedArea / lFloorAreaMetres
        Return lFloorUnusedArea
    End Function

    ''' <summary>
    ''' Overwrites the cached Area from the face's vertices in the given polyhedron.
    ''' </summary>
    Public Sub CalculateArea(ByVal cPolyhedron As clsPolyhedron)
        Me.Area = basGraphics.Get3DArea(cPolyhedron, Me)
    End Sub

    ''' <summary>
    ''' Allocates every triangle list and solid list empty so the Refresh methods can fill them.
    ''' ExternalAdjacencyPolygons stays Nothing until ResetExternalAdjacencies runs.
    ''' </summary>
    Public Sub New(ByVal pEdgesList As ArrayList, ByVal pFaceType As eFaceType)
        'The vertices of the polygon should be in arry list orientated in an anti clockwise direction. 
        'The projection plane enables projection onto either the ZX or YZ planes
        'The coordinates in the array list pEdgesList should be in Abstract Grid space
        EdgesList = pEdgesList
        FaceType = pFaceType

        'Set some defauls for manual space adjacency
        SetManualAdjacencyDefaults(pFaceType)

        TrianglesList = New ArrayList
        TrianglesIncludingWallsList = New ArrayList
        TriangleSolidList = New ArrayList
        TriangleSolidListWallBack = New ArrayList
        SameZoneTriangleSolidList = New ArrayList
        VeryCloseTriangleSolidList = New ArrayList
        VeryCloseTriangleSolidListWallBack = New ArrayList
        CollisionDetectionTrianglesList = New ArrayList

        ' Thickness starts from the settings value in metres, converted to abstract units. It sets
        ' how far the solids and the shifted adjacency test triangles reach.
        SurfaceThickness = ConvertMetresToAbstract(clsSettings.DefaultExternalSurfaceThicknessInMetres)
    End Sub

    ''' <summary>
    ''' Floors start fully ground-adjacent. For other face types only GroundPercentage is reset; the
    ''' other shares keep whatever values they had.
    ''' </summary>
    Public Sub SetManualAdjacencyDefaults(ByVal pFaceType As eFaceType)

        'Set some defauls for manual space adjacency
        If pFaceType = eFaceType.Floor Then
            GroundPercentage = 100
            UnheatedPercentage = 0
            ConditionedPercentage = 0
            StrongVentilationPercentage = 0
        Else
            GroundPercentage = 0
        End If

    End Sub

    ''' <summary>
    ''' Leaves every list Nothing and is meant to be followed by Deserialize, which rebuilds only
    ''' EdgesList, TrianglesList and CollisionDetectionTrianglesList. The field initialisers still
    ''' create the normals, OriginShiftVector and Transform3D, which Deserialize then fills in
    ''' place.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes each list as a count followed by its items, then the scalars and nested objects.
    ''' Deserialize reads the same sequence, so any change here must be mirrored there field by
    ''' field. The solid lists, TrianglesIncludingWallsList and Area are not written, so they must
    ''' be rebuilt after loading.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)
        formatter.Serialize(stream, Me.ViewIn3D)
        formatter.Serialize(stream, Me.EdgesList.Count)
        Dim i As Integer
        Dim lEdge As clsEdgeIndexWithDirection
        For i = 0 To Me.EdgesList.Count - 1
            lEdge = Me.EdgesList.Item(i)
            lEdge.Serialize(formatter, stream)
        Next
        formatter.Serialize(stream, Me.TrianglesList.Count)
        Dim lTriangle As clsTriangle3D
        For i = 0 To Me.TrianglesList.Count - 1
            lTriangle = Me.TrianglesList.Item(i)
            lTriangle.Serialize(formatter, stream)
        Next
        formatter.Serialize(stream, Me.CollisionDetectionTrianglesList.Count)
        Dim lColTriangle As clsTriangle3D
        For i = 0 To Me.CollisionDetectionTrianglesList.Count - 1
            lColTriangle = Me.CollisionDetectionTrianglesList.Item(i)
            lColTriangle.Serialize(formatter, stream)
        Next
        Me.StandardNormal.Serialize(formatter, stream)
        Me.UnitNormal.Serialize(formatter, stream)
        Me.CollisionDetectionNormal.Serialize(formatter, stream)
        formatter.Serialize(stream, Me.SurfaceThickness)
        formatter.Serialize(stream, Me.FaceType)
        Me.OriginShiftVector.Serialize(formatter, stream)
        Me.Transform3D.Serialize(formatter, stream)
        formatter.Serialize(stream, Me.m_ptCentre)
        formatter.Serialize(stream, Me.ProjectionPlane)
        formatter.Serialize(stream, Me.GroundPercentage)
        formatter.Serialize(stream, Me.ConditionedPercentage)
        formatter.Serialize(stream, Me.UnheatedPercentage)
        formatter.Serialize(stream, Me.StrongVentilationPercentage)
        formatter.Serialize(stream, Me.FloorHoleArea)
        formatter.Serialize(stream, Me.FloorUnusedArea)
    End Sub

    ''' <summary>
    ''' Reads the stream in exactly the order Serialize wrote it. It replaces the three lists with
    ''' new ones and fills the normals, OriginShiftVector and Transform3D in place.
    ''' </summary>
    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)
        Me.ViewIn3D = formatter.Deserialize(stream)
        Dim lEdgeCount As Integer
        lEdgeCount = formatter.Deserialize(stream)
        Dim i As Integer
        Me.EdgesList = New ArrayList
        Dim lEdge As clsEdgeIndexWithDirection
        For i = 0 To lEdgeCount - 1
            lEdge = New clsEdgeIndexWithDirection
            lEdge.Deserialize(formatter, stream)
            Me.EdgesList.Add(lEdge)
        Next
        Me.TrianglesList = New ArrayList
        ' lEdgeCount is reused to hold the count of each following list.
        lEdgeCount = formatter.Deserialize(stream)
        Dim lTriangle3D As clsTriangle3D
        For i = 0 To lEdgeCount - 1
            lTriangle3D = New clsTriangle3D
            lTriangle3D.Deserialize(formatter, stream)
            Me.TrianglesList.Add(lTriangle3D)
        Next
        Me.CollisionDetectionTrianglesList = New ArrayList
        lEdgeCount = formatter.Deserialize(stream)
        Dim lColTriangle3D As clsTriangle3D
        For i = 0 To lEdgeCount - 1
            lColTriangle3D = New clsTriangle3D
            lColTriangle3D.Deserialize(formatter, stream)
            Me.CollisionDetectionTrianglesList.Add(lColTriangle3D)
        Next
        Me.StandardNormal.Deserialize(formatter, stream)
        Me.UnitNormal.Deserialize(formatter, stream)
        Me.CollisionDetectionNormal.Deserialize(formatter, stream)
        Me.SurfaceThickness = formatter.Deserialize(stream)
        Me.FaceType = formatter.Deserialize(stream)
        Me.OriginShiftVector.Deserialize(formatter, stream)
        Me.Transform3D.Deserialize(formatter, stream)
        Me.m_ptCentre = formatter.Deserialize(stream)
        Me.ProjectionPlane = formatter.Deserialize(stream)
        Me.GroundPercentage = formatter.Deserialize(stream)
        Me.ConditionedPercentage = formatter.Deserialize(stream)
        Me.UnheatedPercentage = formatter.Deserialize(stream)
        Me.StrongVentilationPercentage = formatter.Deserialize(stream)
        Me.FloorHoleArea = formatter.Deserialize(stream)
        ' When g_VersionNumber is 1, no FloorUnusedArea is read and it is set to 0; otherwise one
        ' more value is read from the stream.
        If g_VersionNumber = 1 Then
            Me.FloorUnusedArea = 0
        Else
            Me.FloorUnusedArea = formatter.Deserialize(stream)
        End If
    End Sub

    ''' <summary>
    ''' Derives the face normal from a single triangle and turns it to point into the polyhedron.
    ''' The triangle centre is moved one unit along the unit normal and tested with InPolyhedron;
    ''' any result other than Inside reverses all three components. The stored vector keeps the
    ''' length NormalVec gave it, so RefreshAdjustedNormals scales it afterwards.
    ''' </summary>
    Private Sub RefreshStandardNormal(ByVal cTriangle3D As clsTriangle3D, ByVal cPolyhedron As clsPolyhedron)
        Dim lVertex1 As cls3DCoord
        Dim lVertex2 As cls3DCoord
        Dim lVertex3 As cls3DCoord
        Dim lTriangleNormal As cls3DCoord
        Dim lTriangleUnitNormal As cls3DCoord
        Dim lAdjustmentPoint As cls3DCoord
        lVertex1 = cTriangle3D.Vertices3D(0)
        lVertex2 = cTriangle3D.Vertices3D(1)
        lVertex3 = cTriangle3D.Vertices3D(2)
        lAdjustmentPoint = basGraphics.Get3DTriangleCentre(lVertex1, lVertex2, lVertex3)
        lTriangleNormal = basGraphics.NormalVec(lVertex1, lVertex2, lVertex3)
        lTriangleUnitNormal = lTriangleNormal.ReduceToUnit(1)
        lAdjustmentPoint = basGraphics.AddVec(lAdjustmentPoint, lTriangleUnitNormal)
        Dim lInPolyhedron As GraphicsOperations_ReturnCode
        lInPolyhedron = cPolyhedron.InPolyhedron(lAdjustmentPoint, False)

        '-=-=-=-=-= Code for making sure vectors point towards the inside of polyhedra =-=-=-=-=-=-=-
        If lInPolyhedron <> GraphicsOperations_ReturnCode.Inside Then
            lTriangleNormal.X = lTriangleNormal.X * -1
            lTriangleNormal.Y = lTriangleNormal.Y * -1
            lTriangleNormal.Z = lTriangleNormal.Z * -1
        End If
        '-=-=-=-=-= End of Code for making sure vectors point towards the inside of polyhedra =-=-=-=-=-=-=-

        Me.StandardNormal = lTriangleNormal
    End Sub

    ''' <summary>
    ''' Returns a point near the triangle centre on the polyhedron's inner side. The centre is moved
    ''' one unit along the triangle normal; if that point is not Inside, it is moved by the
    ''' ReduceToUnit(-2) vector back across the face. The second point is returned without being
    ''' tested.
    ''' </summary>
    Public Shared Function GetPointJustInsideFace(ByVal cTriangle3D As clsTriangle3D, _
                ByVal cPolyhedron As clsPolyhedron) As cls3DCoord
        Dim lVertex1 As cls3DCoord
        Dim lVertex2 As cls3DCoord
        Dim lVertex3 As cls3DCoord
        Dim lTriangleNormal As cls3DCoord
        Dim lTriangleUnitNormal As cls3DCoord
        Dim lAdjustmentPoint As cls3DCoord
        Dim lAdjustmentPointBack As cls3DCoord
        lVertex1 = cTriangle3D.Vertices3D(0)
        lVertex2 = cTriangle3D.Vertices3D(1)
        lVertex3 = cTriangle3D.Vertices3D(2)
        lAdjustmentPoint = basGraphics.Get3DTriangleCentre(lVertex1, lVertex2, lVertex3)
        lTriangleNormal = basGraphics.NormalVec(lVertex1, lVertex2, lVertex3)
        lTriangleUnitNormal = lTriangleNormal.ReduceToUnit(1)
        lAdjustmentPointBack = lTriangleNormal.ReduceToUnit(-2)
        lAdjustmentPoint = basGraphics.AddVec(lAdjustmentPoint, lTriangleUnitNormal)
        Dim lInPolyhedron As GraphicsOperations_ReturnCode
        lInPolyhedron = cPolyhedron.InPolyhedron(lAdjustmentPoint, False)

        '-=-=-=-=-= Code for making sure vectors point towards the inside of polyhedra =-=-=-=-=-=-=-
        If lInPolyhedron <> GraphicsOperations_ReturnCode.Inside Then
            lAdjustmentPoint = basGraphics.AddVec(lAdjustmentPoint, lAdjustmentPointBack)
        End If
        '-=-=-=-=-= End of Code for making sure vectors point towards the inside of polyhedra =-=-=-=-=-=-=-

        Return lAdjustmentPoint
    End Function

    ''' <summary>
    ''' Must follow RefreshStandardNormal, because both derived normals are rebuilt from
    ''' StandardNormal.
    ''' </summary>
    Private Sub RefreshAdjustedNormals()
        Me.UnitNormal = Me.StandardNormal.ReduceToUnit(1)
        Me.CollisionDetectionNormal = _
        basGraphics.CalculateCollisionDetectionNormal(Me.UnitNormal)
    End Sub

    ''' <summary>
    ''' Returns an empty string for a valid face, or else a sentence fragment naming the problem.
    ''' The vertices are projected to 2D on the plane chosen by DetermineProjectionPlane, and the
    ''' segments between consecutive vertices are compared in pairs: neighbouring segments are
    ''' checked for collinearity and all others for crossing. Only segments from i to i+1 are
    ''' formed, so the closing edge from the last vertex back to the first is not tested.
    ''' </summary>
    Public Function CheckFaceIsValid(ByVal cPolyhedron As clsPolyhedron) As String
        Dim lMessage As String
        Dim i1, i2 As Integer
        Dim i3 As Integer
        Dim lProjectionPlane As eProjectionPlane
        Dim lVertices As ArrayList
        Dim lVertex3D As cls3DCoord
        Dim lVertex2D As PointF
        Dim l2DPoints As ArrayList
        Dim pt1, pt2, pt3, pt4 As PointF
        Dim lHasParallelEdges As Boolean

        lVertices = Me.GetVertices(cPolyhedron)
        lProjectionPlane = basGeometryCalc.DetermineProjectionPlane(lVertices)

        l2DPoints = New ArrayList
        ' Dropping one coordinate projects the face onto XY, XZ or YZ; RefreshTriangles and
        ' RefreshExternalTriangles use the same mapping.
        If lProjectionPlane = eProjectionPlane.XY Then
            For i3 = 0 To lVertices.Count - 1
                lVertex3D = lVertices.Item(i3)
                lVertex2D = New PointF(lVertex3D.X, lVertex3D.Y)
                l2DPoints.Add(lVertex2D)
            Next
        ElseIf lProjectionPlane = eProjectionPlane.XZ Then
            For i3 = 0 To lVertices.Count - 1
                lVertex3D = lVertices.Item(i3)
                lVertex2D = New PointF(lVertex3D.X, lVertex3D.Z)
                l2DPoints.Add(lVertex2D)
            Next
        Else
            For i3 = 0 To lVertices.Count - 1
                lVertex3D = lVertices.Item(i3)
                lVertex2D = New PointF(lVertex3D.Y, lVertex3D.Z)
                l2DPoints.Add(lVertex2D)
            Next
        End If


        ' Do the check here
        ' Check for parallel segments and self intersecting segments
        For i1 = 0 To l2DPoints.Count - 2
            ' Segment i1 runs from pt1 to pt2 and segment i2 from pt3 to pt4; with 4 vertices the
            ' segments are 0, 1 and 2.
            pt1 = l2DPoints.Item(i1)
            pt2 = l2DPoints.Item(i1 + 1)
            For i2 = 0 To l2DPoints.Count - 2
                pt3 = l2DPoints.Item(i2)
                pt4 = l2DPoints.Item(i2 + 1)

                ' A segment is not compared with itself; GoTo moves on to the next i2.
                If i1 = i2 Then
                    GoTo PreviousLoop
                End If
                lHasParallelEdges = False
                ' Marks i2 as a neighbour of i1 when it is the segment just before i1, or, for i1
                ' = 0, the last segment, which with 4 vertices is i2 = 2.
                If i1 = 0 Then
                    If i2 = l2DPoints.Count - 2 Then
                        lHasParallelEdges = True
                    End If
                Else
                    If i2 = i1 - 1 Then
                        lHasParallelEdges = True
                    End If
                End If
                ' Also marks the segment just after i1 as a neighbour, so for i1 = 1 both i2 = 0
                ' and i2 = 2 count as neighbours.
                If i1 = l2DPoints.Count Then
                    If i2 = 0 Then
                        lHasParallelEdges = True
                    End If
                Else
                    If i2 = i1 + 1 Then
                        lHasParallelEdges = True
                    End If
                End If

                If lHasParallelEdges Then
                    ' When pt1 equals pt4, the earlier segment i2 ends where i1 starts, so
                    ' collinearity is tested across that shared point with pt3, pt4 and pt2.
                    ' Otherwise pt1, pt2 and pt4 are tested.
                    If pt1.Equals(pt4) Then
                        If basGraphics.Collinear(pt3, pt4, pt2) Then
                            lMessage = "it has two edges that are parallel."
                            GoTo CheckFaceIsValidEnd
                        End If
                    Else
                        If basGraphics.Collinear(pt1, pt2, pt4) Then
                            lMessage = "it has two edges that are parallel."
                            GoTo CheckFaceIsValidEnd
                        End If
                    End If
                Else
                    ' Segments that are not neighbours are tested for crossing, and the first
                    ' failure found ends the search.
                    If basGraphics.Intersect(pt1, pt2, pt3, pt4) Then
                        lMessage = "it is a self intersecting polygon."
                        GoTo CheckFaceIsValidEnd
                    End If
                End If
PreviousLoop:
            Next
        Next

        ' Reached only when no pair failed; the empty string signals a valid face.
        lMessage = ""
CheckFaceIsValidEnd:
        Return lMessage
    End Function

    ''' <summary>
    ''' Rebuilds TrianglesList by triangulating the face in 2D and mapping each triangle's vertex
    ''' indices back to the 3D vertices. The 2D points keep the index order of lVertices, which is
    ''' what makes that mapping valid. The triangulation's success flag is received into lDiscard
    ''' and not acted on.
    ''' </summary>
    Public Sub RefreshTriangles(ByVal cPolyhedron As clsPolyhedron)
        Dim i As Integer
        Dim lResult As eProjectionPlane
        Dim lVertices As ArrayList
        Dim lVertex3D As cls3DCoord
        Dim l2DPoints As ArrayList
        Dim lVertex2D As PointF
        Dim l2DTriangulation As clsTriangulation
        Dim l2DTriangles As ArrayList
        Dim ltriangleStructure As clsTriangleStructure
        Dim lDiscard As Boolean

        lVertices = Me.GetVertices(cPolyhedron)
        lResult = basGeometryCalc.DetermineProjectionPlane(lVertices)

        ' Resetting CollisionDetectionTrianglesList here matters because
        ' RefreshNormalsAndCollisionTriangles only appends to it. Calling that method twice
        ' without this one in between doubles the list.
        Me.TrianglesList = New ArrayList
        Me.CollisionDetectionTrianglesList = New ArrayList
        l2DPoints = New ArrayList
        If lResult = eProjectionPlane.XY Then
            For i = 0 To lVertices.Count - 1
                lVertex3D = lVertices.Item(i)
                lVertex2D = New PointF(lVertex3D.X, lVertex3D.Y)
                l2DPoints.Add(lVertex2D)
            Next
        ElseIf lResult = eProjectionPlane.XZ Then
            For i = 0 To lVertices.Count - 1
                lVertex3D = lVertices.Item(i)
                lVertex2D = New PointF(lVertex3D.X, lVertex3D.Z)
                l2DPoints.Add(lVertex2D)
            Next
        Else
            For i = 0 To lVertices.Count - 1
                lVertex3D = lVertices.Item(i)
                lVertex2D = New PointF(lVertex3D.Y, lVertex3D.Z)
                l2DPoints.Add(lVertex2D)
            Next
        End If

        l2DTriangulation = New clsTriangulation(l2DPoints)

        ' The triangulation works on the 2D projection only and reports success through its ByRef
        ' argument.
        l2DTriangles = l2DTriangulation.Triangulate(lDiscard)

        Dim lVertex1 As cls3DCoord
        Dim lVertex2 As cls3DCoord
        Dim lVertex3 As cls3DCoord
        Dim lTriangle3D As clsTriangle3D

        ' Each clsTriangleStructure holds three indices into l2DPoints, and therefore into
        ' lVertices.
        For i = 0 To l2DTriangles.Count - 1
            ltriangleStructure = l2DTriangles.Item(i)
            lVertex1 = lVertices.Item(ltriangleStructure(0))
            lVertex2 = lVertices.Item(ltriangleStructure(1))
            lVertex3 = lVertices.Item(ltriangleStructure(2))
            lTriangle3D = New clsTriangle3D(lVertex1, lVertex2, lVertex3)
            Me.TrianglesList.Add(lTriangle3D)
        Next
    End Sub

    ''' <summary>
    ''' Walks EdgesList in order and takes one vertex per directed edge, passing each coordinate
    ''' through Clone. A ring of n edges gives n vertices: a quad gives 4, and the first vertex is
    ''' not repeated at the end.
    ''' </summary>
    Public Function GetVertices(ByVal cPolyhedron As clsPolyhedron) As ArrayList
        Dim i As Integer
        Dim lVertices As New ArrayList
        Dim lEdgeIndex As clsEdgeIndexWithDirection
        Dim lEdge As clsEdge
        Dim lVertex2 As cls3DCoord
        For i = 0 To Me.EdgesList.Count - 1
            lEdgeIndex = Me.EdgesList.Item(i)
            lEdge = cPolyhedron.Edges.Item(lEdgeIndex.EdgeIndex)
            ' Forward takes the edge's Vertex1Index and backward takes Vertex2Index, so each edge
            ' contributes the vertex it starts from in the face's direction.
            If lEdgeIndex.Forward Then
                lVertex2 = CType(cPolyhedron.Vertices.Item(lEdge.Vertex1Index), cls3DCoord).Clone
            Else
                lVertex2 = cPolyhedron.Vertices.Item(lEdge.Vertex2Index).Clone
            End If
            lVertices.Add(lVertex2)
        Next
        GetVertices = lVertices
    End Function

    ''' <summary>
    ''' Requires a non-empty TrianglesList from RefreshTriangles. The normal comes from the first
    ''' triangle only, and then one adjusted copy of every triangle is appended for collision
    ''' detection.
    ''' </summary>
    Public Sub RefreshNormalsAndCollisionTriangles(ByVal cPolyhedron As clsPolyhedron)
        RefreshStandardNormal(Me.TrianglesList.Item(0), cPolyhedron)
        RefreshAdjustedNormals()
        Dim i As Integer
        Dim lTriangle3D As clsTriangle3D
        For i = 0 To Me.TrianglesList.Count - 1
            lTriangle3D = Me.TrianglesList.Item(i)
            Me.CollisionDetectionTrianglesList.Add( _
            basGraphics.AdjustTriangleForCollisionDetection(lTriangle3D, Me.CollisionDetectionNormal))
        Next
    End Sub

    ''' <summary>
    ''' Empties the five solid lists but leaves them allocated. RefreshIntersectionCheckSolids needs
    ''' this, because it calls Clear on most of them.
    ''' </summary>
    Public Sub CleanUpIntersectionCheckSolids()
        CleanUpTriangleSolidList(True)
        CleanUpTriangleSolidListWallBack(True)
        CleanUpSameZoneTriangleSolidList(True)
        CleanUpVeryCloseTriangleSolidList(True)
        CleanUpVeryCloseTriangleSolidListWallBack(True)
    End Sub

    ''' <summary>
    ''' Builds five solids per triangle, offset along UnitNormal: front and wall-back versions at
    ''' SurfaceThickness, a same-zone version, and front and wall-back versions at the fixed 0.4
    ''' depth. UnitNormal must be current, and every list except VeryCloseTriangleSolidList, which
    ''' is replaced outright, must not be Nothing. Index i in every list refers to triangle i of
    ''' TrianglesList.
    ''' </summary>
    Public Sub RefreshIntersectionCheckSolids()
        Dim i As Integer
        Dim lTriangle3D As clsTriangle3D
        Dim lPolyhedron As clsPolyhedron
        Me.TriangleSolidList.Clear()
        For i = 0 To Me.TrianglesList.Count - 1
            lTriangle3D = Me.TrianglesList.Item(i)
            lPolyhedron = _
            New clsPolyhedron(lTriangle3D, Me.UnitNormal, Me.SurfaceThickness, False, False)
            Me.TriangleSolidList.Add(lPolyhedron)
        Next
        Me.TriangleSolidListWallBack.Clear()
        For i = 0 To Me.TrianglesList.Count - 1
            lTriangle3D = Me.TrianglesList.Item(i)
            lPolyhedron = _
            New clsPolyhedron(lTriangle3D, Me.UnitNormal, Me.SurfaceThickness, False, True)
            Me.TriangleSolidListWallBack.Add(lPolyhedron)
        Next
        Me.SameZoneTriangleSolidList.Clear()
        For i = 0 To Me.TrianglesList.Count - 1
            lTriangle3D = Me.TrianglesList.Item(i)
            lPolyhedron = _
            New clsPolyhedron(lTriangle3D, Me.UnitNormal, Me.SurfaceThickness, True, False)
            Me.SameZoneTriangleSolidList.Add(lPolyhedron)
        Next

        Me.VeryCloseTriangleSolidList = New ArrayList
        For i = 0 To Me.TrianglesList.Count - 1
            lTriangle3D = Me.TrianglesList.Item(i)
            lPolyhedron = _
            New clsPolyhedron(lTriangle3D, Me.UnitNormal, 0.4, False, False)
            Me.VeryCloseTriangleSolidList.Add(lPolyhedron)
        Next
        Me.VeryCloseTriangleSolidListWallBack.Clear()
        For i = 0 To Me.TrianglesList.Count - 1
            lTriangle3D = Me.TrianglesList.Item(i)
            lPolyhedron = _
            New clsPolyhedron(lTriangle3D, Me.UnitNormal, 0.4, False, True)
            Me.VeryCloseTriangleSolidListWallBack.Add(lPolyhedron)
        Next
    End Sub

    ''' <summary>
    ''' Measures how much of cFace overlaps this face's thin solids and returns the overlap polygons
    ''' as 2D point arrays in this face's surface frame for ZonePolyhedron. AbstractArea receives
    ''' the summed overlap in abstract units, made non-negative. The method first checks overlap in
    ''' one direction, then with the roles swapped, and only if either check reaches 0.01 does it
    ''' collect polygons against the back solids. Each call rewrites Transform3D, OriginShiftVector
    ''' and ProjectionPlane through GetPolygon2DPointsWithRespectToSurface.
    ''' </summary>
    Public Function GetAdjacencyAreaTriangles(ByVal cFace As clsFace, ByVal bVeryClose As Boolean, ByVal bSameZone As Boolean, _
                    ByVal ZonePolyhedron As clsPolyhedron, ByRef AbstractArea As Single) As ArrayList
        Dim lPolygonsList As New ArrayList
        Dim i As Integer
        Dim lI As Integer
        Dim lPolygons, lNewPolygons As ArrayList
        Dim lTriangle, lNewTriangle As clsTriangle3D
        Dim lSolid As clsPolyhedron
        Dim lArea, lNewArea As Single
        Dim lAbstractAreaFront As Single
        Dim lSpaceBetween As Single
        Dim lPolyhedraForFrontTest As ArrayList
        Dim lPolyhedraForBackTest As ArrayList
        Dim lContinue As Boolean
        Dim lNewVector As cls3DCoord

        ' Faces whose normals rule out contact return an empty list at once; AbstractArea then
        ' keeps the caller's value made non-negative, not 0.
        If basGraphics.PotentiallyIntersectingFaces(UnitNormal, cFace.UnitNormal) = False Then
            AbstractArea = Math.Abs(AbstractArea)
            Return lPolygonsList
        End If

        Dim lListOfPoints() As PointF

        'This code is to speed up the area detection algorithm.
        If bVeryClose Then
            ' Very close mode uses the fixed 0.4 solids for both tests. Otherwise the gap is
            ' cFace's thickness, and same-zone mode has no back solids, so the collection stage
            ' further down finds nothing and the method returns an empty list with area 0.
            lSpaceBetween = 0.4
            lPolyhedraForFrontTest = Me.VeryCloseTriangleSolidList
            lPolyhedraForBackTest = Me.VeryCloseTriangleSolidListWallBack
        Else
            lSpaceBetween = cFace.SurfaceThickness

            If bSameZone Then
                lPolyhedraForFrontTest = Me.SameZoneTriangleSolidList
                lPolyhedraForBackTest = New ArrayList
            Else
                lPolyhedraForFrontTest = Me.TriangleSolidList
                lPolyhedraForBackTest = Me.TriangleSolidListWallBack
            End If
        End If

        ' Reset here so that, from this point on, the ByRef total reflects only this call.
        AbstractArea = 0
        lAbstractAreaFront = 0
        lContinue = True

        'Test for intersection of other face vertices the Wall Adjacency
        '(Identical to treat as ground floor adjacency so ignore in this case).
        'This is the case when the floor is facing another wall

        If lPolyhedraForBackTest.Count > 0 Then
            'As the polygons have no thickness, creating solids from them would create a polyhedron of no volume
            'Therefore create a thick volume from both polygons on either side of the polyhedron
            For i = 0 To cFace.TrianglesList.Count - 1
                ' First test: each cFace triangle, both in place and shifted forward along this
                ' face's UnitNormal by the gap, is intersected with each front solid, and the
                ' larger of the two areas is added. For one pair with areas 0.3 and 0.5, 0.5 is
                ' added.
                lTriangle = cFace.TrianglesList.Item(i)
                '26-02-2003 # bug fix so strange triangulation errors dissapear
                For lI = 0 To lPolyhedraForFrontTest.Count - 1
                    lSolid = lPolyhedraForFrontTest.Item(lI)
                    'Shift lNewTriangle forward by SurfaceThickness
                    lNewTriangle = lTriangle.Clone
                    lNewVector = Me.UnitNormal.Clone
                    lNewVector.Multiply(lSpaceBetween)
                    lNewTriangle.Vertices3D(0).Add(lNewVector)
                    lNewTriangle.Vertices3D(1).Add(lNewVector)
                    lNewTriangle.Vertices3D(2).Add(lNewVector)
                    lPolygons = basGraphics.Get3DTriangle3DPolyhedronIntersectionAreaPolygon(lTriangle, lSolid)
                    lNewPolygons = basGraphics.Get3DTriangle3DPolyhedronIntersectionAreaPolygon(lNewTriangle, lSolid)
                    lArea = basGraphics.Get3DAreaAbs(lPolygons)
                    lNewArea = basGraphics.Get3DAreaAbs(lNewPolygons)
                    If lArea > 0 Or lNewArea > 0 Then
                        If lArea > lNewArea Then
                            lAbstractAreaFront += lArea
                        Else
                            lAbstractAreaFront += lNewArea
                        End If
                    End If
                Next
            Next
            ' A total below 0.01 counts as no contact in this direction, and the roles are swapped
            ' before the method gives up.
            If lAbstractAreaFront < 0.01 Then
                lContinue = False
            End If

            If lContinue = False Then
                ' Second test: this face's triangles, shifted back by the gap, are intersected
                ' with cFace's own front solids; the gap is now this face's thickness.
                If bVeryClose Then
                    lSpaceBetween = 0.4
                    lPolyhedraForFrontTest = cFace.VeryCloseTriangleSolidList
                Else
                    lSpaceBetween = Me.SurfaceThickness
                    If bSameZone Then
                        lPolyhedraForFrontTest = cFace.SameZoneTriangleSolidList
                    Else
                        lPolyhedraForFrontTest = cFace.TriangleSolidList
                    End If
                End If
                lAbstractAreaFront = 0
                lContinue = True
                For i = 0 To Me.TrianglesList.Count - 1
                    lTriangle = Me.TrianglesList.Item(i)
                    '26-02-2003 # bug fix so strange triangulation errors dissapear
                    For lI = 0 To lPolyhedraForFrontTest.Count - 1
                        lSolid = lPolyhedraForFrontTest.Item(lI)

                        'Shift lNewTriangle back by SurfaceThickness
                        lNewTriangle = lTriangle.Clone
                        lNewVector = UnitNormal.Clone
                        lNewVector.Multiply(-lSpaceBetween)
                        lNewTriangle.Vertices3D(0).Add(lNewVector)
                        lNewTriangle.Vertices3D(1).Add(lNewVector)
                        lNewTriangle.Vertices3D(2).Add(lNewVector)

                        lPolygons = _
                        basGraphics.Get3DTriangle3DPolyhedronIntersectionAreaPolygon(lNewTriangle, lSolid)

                        lArea = basGraphics.Get3DAreaAbs(lPolygons)
                        If lArea > 0 Then
                            lAbstractAreaFront += lArea
                        End If
                    Next
                Next
                ' If this direction also stays below 0.01, lContinue stays False and the method
                ' returns an empty list with AbstractArea 0.
                If lAbstractAreaFront < 0.01 Then
                    lContinue = False
                End If
            End If
        End If

        If lContinue = True Then
            ' Collection stage: the gap returns to cFace's thickness even in very close mode. Each
            ' cFace triangle, in place or shifted forward, is intersected with this face's back
            ' solids.
            lSpaceBetween = cFace.SurfaceThickness

            'This is to find the ground
            For i = 0 To cFace.TrianglesList.Count - 1
                lTriangle = cFace.TrianglesList.Item(i)
                '26-02-2003 # bug fix so strange triangulation errors dissapear
                For lI = 0 To lPolyhedraForBackTest.Count - 1
                    lSolid = lPolyhedraForBackTest.Item(lI)

                    'Shift lNewTriangle forward by SurfaceThickness
                    lNewTriangle = lTriangle.Clone
                    lNewVector = UnitNormal.Clone
                    lNewVector.Multiply(lSpaceBetween)
                    lNewTriangle.Vertices3D(0).Add(lNewVector)
                    lNewTriangle.Vertices3D(1).Add(lNewVector)
                    lNewTriangle.Vertices3D(2).Add(lNewVector)

                    lPolygons = basGraphics.Get3DTriangle3DPolyhedronIntersectionAreaPolygon(lTriangle, lSolid)
                    lNewPolygons = _
                    basGraphics.Get3DTriangle3DPolyhedronIntersectionAreaPolygon(lNewTriangle, lSolid)
                    lArea = basGraphics.Get3DAreaAbs(lPolygons)
                    lNewArea = basGraphics.Get3DAreaAbs(lNewPolygons)
                    If lArea > 0 Or lNewArea > 0 Then
                        If lArea > lNewArea Then
                            AbstractArea += lArea
                            ' Whichever of the two intersections has more area supplies both the
                            ' area added and the polygon converted to 2D; when the areas are
                            ' equal, the shifted one is used.
                            lListOfPoints = GetPolygon2DPointsWithRespectToSurface(lPolygons, ZonePolyhedron)
                        Else
                            AbstractArea += lNewArea
                            lListOfPoints = GetPolygon2DPointsWithRespectToSurface(lNewPolygons, ZonePolyhedron)
                        End If
                        lPolygonsList.Add(lListOfPoints)
                    End If
                Next
            Next
        End If
        AbstractArea = Math.Abs(AbstractArea)
        GetAdjacencyAreaTriangles = lPolygonsList
    End Function

    ''' <summary>
    ''' Builds TrianglesIncludingWallsList the same way RefreshTriangles builds TrianglesList, but
    ''' from the polyhedron's ExternalVertices at the same indices, taken without Clone unlike
    ''' GetVertices. pOutTriangulateSuccess passes the triangulation's success flag back to the
    ''' caller.
    ''' </summary>
    Public Sub RefreshExternalTriangles(ByVal cPolyhedron As clsPolyhedron, ByRef pOutTriangulateSuccess As Boolean)
        Dim i As Integer
        Dim lResult As eProjectionPlane
        Dim lVertices As ArrayList
        Dim lVertex3D As cls3DCoord
        Dim l2DPoints As ArrayList
        Dim lVertex1 As clsEdge
        Dim lVertex2 As cls3DCoord
        Dim lEdgeWithDirection As clsEdgeIndexWithDirection

        lVertices = New ArrayList
        For i = 0 To Me.EdgesList.Count - 1
            lEdgeWithDirection = Me.EdgesList.Item(i)
            lVertex1 = cPolyhedron.Edges.Item(lEdgeWithDirection.EdgeIndex)
            If lEdgeWithDirection.Forward Then
                ' The Forward flag picks the vertex index exactly as in GetVertices.
                lVertex2 = cPolyhedron.ExternalVertices.Item(lVertex1.Vertex1Index)
            Else
                lVertex2 = cPolyhedron.ExternalVertices.Item(lVertex1.Vertex2Index)
            End If
            lVertices.Add(lVertex2)
        Next

        lResult = basGeometryCalc.DetermineProjectionPlane(lVertices)


        Me.TrianglesIncludingWallsList = New ArrayList
        l2DPoints = New ArrayList
        If lResult = eProjectionPlane.XY Then
            For i = 0 To lVertices.Count - 1
                lVertex3D = lVertices.Item(i)
                Dim lVertex2D As PointF = New PointF(lVertex3D.X, lVertex3D.Y)
                l2DPoints.Add(lVertex2D)
            Next
        ElseIf lResult = eProjectionPlane.XZ Then
            For i = 0 To lVertices.Count - 1
                lVertex3D = lVertices.Item(i)
                Dim lVertex2D As PointF = New PointF(lVertex3D.X, lVertex3D.Z)
                l2DPoints.Add(lVertex2D)
            Next
        Else
            For i = 0 To lVertices.Count - 1
                lVertex3D = lVertices.Item(i)
                Dim lVertex2D As PointF = New PointF(lVertex3D.Y, lVertex3D.Z)
                l2DPoints.Add(lVertex2D)
            Next
        End If

        Dim l2DTriangulation As clsTriangulation = New clsTriangulation(l2DPoints)

        Dim l2DTriangles As ArrayList
        l2DTriangles = l2DTriangulation.Triangulate(pOutTriangulateSuccess)

        Dim ltriangleStructure As clsTriangleStructure
        Dim lVertex1_3D As cls3DCoord
        Dim lVertex2_3D As cls3DCoord
        Dim lVertex3_3D As cls3DCoord
        Dim lTriangle3D As clsTriangle3D

        For i = 0 To l2DTriangles.Count - 1
            ltriangleStructure = l2DTriangles.Item(i)
            lVertex1_3D = lVertices.Item(ltriangleStructure(0))
            lVertex2_3D = lVertices.Item(ltriangleStructure(1))
            lVertex3_3D = lVertices.Item(ltriangleStructure(2))
            lTriangle3D = New clsTriangle3D(lVertex1_3D, lVertex2_3D, lVertex3_3D)
            Me.TrianglesIncludingWallsList.Add(lTriangle3D)
        Next
    End Sub

    ''' <summary>
    ''' Appends polygons to ExternalAdjacencyPolygons, which must already exist (see
    ''' ResetExternalAdjacencies). It adds where cFace's outer triangles meet this face's wall-back
    ''' solids, and, for every other face of cZone's polyhedron, where this face's triangles meet
    ''' that face's wall-back solids. The polygons are the Collections returned by
    ''' Get3DTriangle3DPolyhedronIntersectionPolygon, kept in 3D.
    ''' </summary>
    Public Sub SetAdjacencyAreaIncludingWalls(ByVal cFace As clsFace, ByVal cZone As clsZone)
        Dim i, j, k As Integer
        Dim lI As Integer
        Dim lPolygons, lNewPolygons As Collection
        Dim lTriangle As clsTriangle3D
        Dim lSolid As clsPolyhedron
        Dim lTotalArea, lNewTotalArea As Single
        Dim lArea, lNewArea As Single
        Dim lContinue As Boolean
        Dim lNewVector As cls3DCoord

        ' Faces whose normals rule out contact add nothing.
        If basGraphics.PotentiallyIntersectingFaces(UnitNormal, cFace.UnitNormal) = False Then
            Exit Sub
        End If

        'Test for intersection of other face vertices the Wall Adjacency
        '(Identical to treat as ground floor adjacency so ignore in this case).
        'This is the case when the floor is facing another wall
        ' 26-02-2003 :: Remove back slab intersection ground areas
        lTotalArea = 0
        lContinue = True
        ' The test runs only when wall-back solids exist; it must total at least 0.01 or nothing
        ' at all is added. With no wall-back solids, lContinue stays True, the loop over them does
        ' nothing, and only the per-face stage below can add polygons.
        If Me.TriangleSolidListWallBack.Count > 0 Then
            For i = 0 To cFace.TrianglesIncludingWallsList.Count - 1
                lTriangle = cFace.TrianglesIncludingWallsList.Item(i)
                '26-02-2003 # bug fix so strange triangulation errors dissapear
                For j = 0 To TriangleSolidList.Count - 1
                    lSolid = TriangleSolidList.Item(j)
                    Dim lNewTriangle As clsTriangle3D

                    'Shift lNewTriangle forward by SurfaceThickness
                    lNewTriangle = lTriangle.Clone
                    lNewVector = Me.UnitNormal.Clone
                    lNewVector.Multiply(cFace.SurfaceThickness)
                    lNewTriangle.Vertices3D(0).Add(lNewVector)
                    lNewTriangle.Vertices3D(1).Add(lNewVector)
                    lNewTriangle.Vertices3D(2).Add(lNewVector)

                    lPolygons = _
                    basGraphics.Get3DTriangle3DPolyhedronIntersectionPolygon(lTriangle, lSolid)
                    lNewPolygons = basGraphics.Get3DTriangle3DPolyhedronIntersectionPolygon(lNewTriangle, lSolid)
                    lArea = basGraphics.Calculate3DPointsArea(lPolygons)
                    lNewArea = basGraphics.Calculate3DPointsArea(lNewPolygons)
                    ' Ties take the unshifted triangle's area, whereas GetAdjacencyAreaTriangles
                    ' gives ties to the shifted one.
                    If lArea >= lNewArea Then
                        lTotalArea += lArea
                    Else
                        lTotalArea += lNewArea
                    End If
                Next
            Next
            If lTotalArea < 0.01 Then
                lContinue = False
            End If
        End If
        If lContinue = True Then
            ' Adds the polygon of the larger intersection for each triangle and solid pair,
            ' skipping empty ones, with the same tie rule.
            For i = 0 To cFace.TrianglesIncludingWallsList.Count - 1
                lTriangle = cFace.TrianglesIncludingWallsList.Item(i)
                '26-02-2003 # bug fix so strange triangulation errors dissapear
                For j = 0 To TriangleSolidListWallBack.Count - 1
                    lSolid = TriangleSolidListWallBack.Item(j)
                    Dim lNewTriangle As clsTriangle3D

                    'Shift lNewTriangle forward by SurfaceThickness
                    lNewTriangle = lTriangle.Clone
                    lNewVector = Me.UnitNormal.Clone
                    lNewVector.Multiply(cFace.SurfaceThickness)
                    lNewTriangle.Vertices3D(0).Add(lNewVector)
                    lNewTriangle.Vertices3D(1).Add(lNewVector)
                    lNewTriangle.Vertices3D(2).Add(lNewVector)

                    lPolygons = _
                    basGraphics.Get3DTriangle3DPolyhedronIntersectionPolygon(lTriangle, lSolid)
                    lNewPolygons = basGraphics.Get3DTriangle3DPolyhedronIntersectionPolygon(lNewTriangle, lSolid)
                    lArea = basGraphics.Calculate3DPointsArea(lPolygons)
                    lNewArea = basGraphics.Calculate3DPointsArea(lNewPolygons)
                    If lArea >= lNewArea Then
                        If lPolygons.Count > 0 Then
                            ExternalAdjacencyPolygons.Add(lPolygons)
                        End If
                    Else
                        If lNewPolygons.Count > 0 Then
                            ExternalAdjacencyPolygons.Add(lNewPolygons)
                        End If
                    End If
                Next
            Next

            Dim lExternalPolygon As Collection
            Dim lExternalFace As clsFace

            'This is to find the walls
            For j = 0 To cZone.Polyhedron.Faces.Count - 1
                ' Skips this face itself by reference. Each other face of the zone's polyhedron is
                ' first tested against its front solids, and its wall-back polygons are collected
                ' only when that test finds any area above 0.
                lExternalFace = cZone.Polyhedron.Faces.Item(j)
                If lExternalFace IsNot Me Then
                    lNewTotalArea = 0
                    For k = 0 To TrianglesList.Count - 1
                        lTriangle = TrianglesList.Item(k)
                        '26-02-2003 # bug fix so strange triangulation errors dissapear
                        For lI = 0 To lExternalFace.TriangleSolidList.Count - 1
                            lSolid = lExternalFace.TriangleSolidList.Item(lI)
                            Dim lNewTriangle As clsTriangle3D

                            'Shift lNewTriangle back by SurfaceThickness
                            lNewTriangle = lTriangle.Clone
                            lNewVector = Me.UnitNormal.Clone
                            ' Shifts this face's triangles back by this face's own thickness so
                            ' that they reach into the neighbouring face's solids.
                            lNewVector.Multiply(-SurfaceThickness)
                            lNewTriangle.Vertices3D(0).Add(lNewVector)
                            lNewTriangle.Vertices3D(1).Add(lNewVector)
                            lNewTriangle.Vertices3D(2).Add(lNewVector)

                            lPolygons = basGraphics.Get3DTriangle3DPolyhedronIntersectionPolygon(lNewTriangle, lSolid)

                            lNewArea = basGraphics.Calculate3DPointsArea(lPolygons)
                            If lNewArea > 0 Then
                                lNewTotalArea += lNewArea
                            End If
                        Next
                    Next
                    If lNewTotalArea > 0 Then
                        For k = 0 To TrianglesList.Count - 1
                            lTriangle = TrianglesList.Item(k)
                            For lI = 0 To lExternalFace.TriangleSolidListWallBack.Count - 1
                                lSolid = lExternalFace.TriangleSolidListWallBack.Item(lI)
                                Dim lNewTriangle As clsTriangle3D

                                'Shift lNewTriangle back by SurfaceThickness
                                lNewTriangle = lTriangle.Clone
                                lNewVector = Me.UnitNormal.Clone
                                lNewVector.Multiply(-SurfaceThickness)
                                lNewTriangle.Vertices3D(0).Add(lNewVector)
                                lNewTriangle.Vertices3D(1).Add(lNewVector)
                                lNewTriangle.Vertices3D(2).Add(lNewVector)

                                lExternalPolygon = basGraphics.Get3DTriangle3DPolyhedronIntersectionPolygon(lNewTriangle, lSolid)
                                If lExternalPolygon.Count > 0 Then
                                    ExternalAdjacencyPolygons.Add(lExternalPolygon)
                                End If

                            Next
                        Next
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The face in its own 2D frame (GetPolygon2DPointsWithRespectToSurface), moved so that the
    ''' centre of its extent lies at the origin of the surface view. GetSurface3DPoints moves
    ''' points of this frame back.
    ''' </summary>
    Public Function GetSurface2DPoints(ByVal cPolyhedron As clsPolyhedron) As PointF()
        Dim i As Integer
        Dim lPoints As PointF()
        ' This call also sets OriginShiftVector, Transform3D and ProjectionPlane, which
        ' GetSurface3DPoints needs along with m_ptCentre.
        lPoints = GetPolygon2DPointsWithRespectToSurface(Me.GetVertices(cPolyhedron), cPolyhedron)

        ' Reset first so that an empty result leaves no stale centre behind.
        m_ptCentre = New PointF(0, 0)
        If lPoints.Length = 0 Then Return lPoints

        Dim lMin As PointF = lPoints(0)
        Dim lMax As PointF = lPoints(0)
        For i = 1 To UBound(lPoints)
            lMin.X = Math.Min(lMin.X, lPoints(i).X)
            lMin.Y = Math.Min(lMin.Y, lPoints(i).Y)
            lMax.X = Math.Max(lMax.X, lPoints(i).X)
            lMax.Y = Math.Max(lMax.Y, lPoints(i).Y)
        Next
        ' Uses the centre of the bounding box, not the vertex average: x from -2 to 6 and y from 1
        ' to 5 give (2, 3), and a point at (6, 5) becomes (4, 2).
        m_ptCentre = New PointF((lMin.X + lMax.X) / 2, (lMin.Y + lMax.Y) / 2)

        For i = 0 To UBound(lPoints)
            lPoints(i).X -= m_ptCentre.X
            lPoints(i).Y -= m_ptCentre.Y
        Next
        Return lPoints
    End Function

    ''' <summary>
    ''' Inverts GetSurface2DPoints step by step in reverse order: add m_ptCentre back, give each
    ''' point Z 0, apply the inverse of Transform3D, add OriginShiftVector, then undo the axis
    ''' reorientation for ProjectionPlane. All of that state comes from the latest
    ''' GetSurface2DPoints or GetPolygon2DPointsWithRespectToSurface call on this face, so points
    ''' must be converted back before anything else rebuilds it.
    ''' </summary>
    Public Function GetSurface3DPoints(ByVal pts() As PointF) As ArrayList
        Dim i As Integer
        'Displace pts back so that it is in the correct coords on screen
        Dim lPoints As PointF()
        ' PointF is a structure, so cloning the array lets the loop shift points without changing
        ' the caller's array.
        lPoints = pts.Clone

        Dim lVertices As ArrayList
        Dim lVertex As cls3DCoord
        lVertices = New ArrayList
        'Put Z coord in 2d polygons as zero
        For i = LBound(lPoints) To UBound(lPoints)
            lPoints(i).X += Me.m_ptCentre.X
            lPoints(i).Y += Me.m_ptCentre.Y
            lVertex = New cls3DCoord(lPoints(i).X, lPoints(i).Y, 0)
            lVertices.Add(lVertex)
        Next
        Dim lInverseTranform3D As cls3DMatrix
        Dim lVertex2 As cls3DCoord
        Dim lVertices2 As ArrayList
        lInverseTranform3D = Me.Transform3D.GetInverse
        lVertices2 = New ArrayList
        For i = 0 To lVertices.Count - 1
            lVertex2 = lVertices.Item(i)
            lVertex2 = lInverseTranform3D.Multiply(lVertex2)
            lVertex2.Add(Me.OriginShiftVector)
            lVertices2.Add(lVertex2)
        Next
        Dim lVertices3 As ArrayList
        ' Undoes the reorientation using ProjectionPlane and UnitNormal as they stand now, so
        ' neither may change between the forward conversion and this one.
        lVertices3 = Me.ChangeVerticesToFaceOriginalOrientation(lVertices2)
        GetSurface3DPoints = lVertices3
    End Function

    ''' <summary>
    ''' Builds a 2D frame lying in this face and returns Polygon3D's points in that frame with Z
    ''' dropped. Face and polygon vertices are both reoriented, then translated so that the face's
    ''' first reoriented vertex becomes the origin; three neighbouring face vertices around the
    ''' lowest one define the axes. Polygon3D should lie on or near this face, and the face needs at
    ''' least three vertices.
    ''' </summary>
    Public Function GetPolygon2DPointsWithRespectToSurface(ByVal Polygon3D As ArrayList, ByVal cPolyhedron As clsPolyhedron) As PointF()
        'This code changes the 3D coordinates of the polyhedron faces/intersection polygons to 
        '2D coordinates. The 2D coordinates lie in the XY plane, the ZX and YZ planes fit directly against
        'the XY plane (as when viewing a flat map) f the orientations required
        'If the XY, XZ, and YZ planes are 
        'As per the XY and YZ faces:
        '         |              ||
        '         |              ||
        ' view -> |         =>   ||
        '         |              ||
        '         |              ||
        'fit them against the XY plane at the face normal level of the polygon on the XY face
        Dim i As Integer
        Dim lOriginalVertices As ArrayList
        Dim lFacePolyhedronVertices As ArrayList
        Dim lVertex3D, lVertex3D2 As cls3DCoord
        Dim lPoint3D As cls3DCoord
        Dim lU, lV As cls3DCoord
        Dim lMaxPointForSurface3D As Integer

        lOriginalVertices = Me.GetVertices(cPolyhedron)

        lFacePolyhedronVertices = Me.ChangeVerticesToFaceOnOrientation(lOriginalVertices)
        ' Reorients Polygon3D too. This second call reassigns ProjectionPlane from Polygon3D's own
        ' vertices, and that is the value later inverse conversions use.
        Polygon3D = ChangeVerticesToFaceOnOrientation(Polygon3D)

        ' Stored so GetSurface3DPoints can add it back; every face point and polygon point is then
        ' translated by it in place.
        Me.OriginShiftVector = lFacePolyhedronVertices.Item(0).Clone

        lMaxPointForSurface3D = 0

        'This finds the point closest to the XY plane
        For i = 0 To lFacePolyhedronVertices.Count - 1
            ' Translates each reoriented face vertex in place. In the same pass it tracks the
            ' index of the vertex with the smallest Z in the original orientation; the strict
            ' comparison keeps the earliest index on ties.
            lPoint3D = lFacePolyhedronVertices.Item(i)
            lPoint3D.Subtract(Me.OriginShiftVector)

            'Find the vertex also closest to the XY plane
            If i <> lMaxPointForSurface3D Then
                lVertex3D = lOriginalVertices.Item(i)
                lVertex3D2 = lOriginalVertices.Item(lMaxPointForSurface3D)
                If lVertex3D.Z < lVertex3D2.Z Then
                    lMaxPointForSurface3D = i
                End If
            End If
        Next

        ' Translates the polygon in place. When reorientation handed back the caller's own point
        ' objects (the XZ case with negative UnitNormal.Y, which copies only the list), the
        ' caller's points move too.
        For i = 0 To Polygon3D.Count - 1
            lPoint3D = Polygon3D.Item(i)
            lPoint3D.Subtract(Me.OriginShiftVector)
        Next

        lVertex3D = lFacePolyhedronVertices.Item(lMaxPointForSurface3D)
        ' Picks the anchor's predecessor in the ring, wrapping from index 0 round to the last
        ' vertex.
        If lMaxPointForSurface3D = 0 Then
            lVertex3D2 = lFacePolyhedronVertices.Item(lFacePolyhedronVertices.Count - 1)
        ElseIf lMaxPointForSurface3D = lFacePolyhedronVertices.Count - 1 Then
            lVertex3D2 = lFacePolyhedronVertices.Item(lFacePolyhedronVertices.Count - 2)
        Else
            lVertex3D2 = lFacePolyhedronVertices.Item(lMaxPointForSurface3D - 1)
        End If

        ' If that neighbour has the same reoriented Z within 0.001, the anchor moves back one
        ' place. For a level bottom edge at indices 1 and 2, the anchor becomes 1.
        If Abs(lVertex3D2.Z - lVertex3D.Z) < 0.001 Then
            If lMaxPointForSurface3D = 0 Then
                lMaxPointForSurface3D = lFacePolyhedronVertices.Count - 1
            Else
                lMaxPointForSurface3D -= 1
            End If
        End If

        Dim lMaxPoint3D, lAfterMaxPoint3D, lBeforeMaxPoint3D As cls3DCoord
        ' The anchor's neighbours on both sides, wrapping at the ends of the ring, give the two
        ' edge directions for the frame.
        lMaxPoint3D = lFacePolyhedronVertices.Item(lMaxPointForSurface3D)
        If lMaxPointForSurface3D = lFacePolyhedronVertices.Count - 1 Then
            lAfterMaxPoint3D = lFacePolyhedronVertices.Item(0)
        Else
            lAfterMaxPoint3D = lFacePolyhedronVertices.Item(lMaxPointForSurface3D + 1)
        End If
        If lMaxPointForSurface3D = 0 Then
            lBeforeMaxPoint3D = lFacePolyhedronVertices.Item(lFacePolyhedronVertices.Count - 1)
        Else
            lBeforeMaxPoint3D = lFacePolyhedronVertices.Item(lMaxPointForSurface3D - 1)
        End If
        'The matrix must be accessible from the outside, as it is used to change
        'boundary vertices to screen coords for generating adjacency areas, and it is altered in the
        'method
        lU = lBeforeMaxPoint3D.Clone
        'Calculate the inverse vector
        lU.Subtract(lAfterMaxPoint3D)
        lV = lAfterMaxPoint3D.Clone
        lV.Subtract(lMaxPoint3D)
        Dim lNewN, lNewU, lNewV As cls3DCoord

        ' U (before minus after) and V (after minus anchor) both lie in the face, so their cross
        ' product is perpendicular to it. N is that product scaled to 1, V is scaled to 1, and N
        ' cross V completes a third unit axis at right angles to both.
        lNewN = lU.CrossProduct(lV)
        lNewN = lNewN.ReduceToUnit(1)
        lNewV = lV.Clone
        lNewV = lNewV.ReduceToUnit(1)
        lNewU = lNewN.CrossProduct(lNewV)

        ' The frame is stored because GetSurface3DPoints inverts it; the third coordinate of each
        ' transformed point is then discarded.
        Me.Transform3D = New cls3DMatrix(lNewV, lNewU, lNewN)

        Dim lPoint3DTransformed As cls3DCoord
        Dim lResultsArray As New ArrayList
        Dim lPointFResult As PointF()
        For i = 0 To Polygon3D.Count - 1
            lPoint3D = Polygon3D.Item(i)
            lPoint3DTransformed = Me.Transform3D.Multiply(lPoint3D)
            lResultsArray.Add(lPoint3DTransformed)
        Next
        lPointFResult = basGraphics.GetPointFArrayFrom3DCoordDropZ(lResultsArray)
        GetPolygon2DPointsWithRespectToSurface = lPointFResult
    End Function

    ''' <summary>
    ''' Maps vertices into a standard orientation chosen by the projection plane and the sign of one
    ''' UnitNormal component; ChangeVerticesToFaceOriginalOrientation applies the inverse of each
    ''' case. Vertices itself is not reassigned, and UnitNormal must be current.
    ''' </summary>
    Private Function ChangeVerticesToFaceOnOrientation(ByRef Vertices As ArrayList) As ArrayList
        ' Stores the plane on the face as a side effect; the inverse conversion reads it back
        ' instead of recomputing it.
        ProjectionPlane = basGeometryCalc.DetermineProjectionPlane(Vertices)
        Dim lVertices, lNew2DPoints As ArrayList
        Dim lVertex, lNewVertex2D As cls3DCoord
        Dim i As Integer
        ' XY case with a downward normal maps (x, y, z) to (x, z, -y): (1, 2, 3) becomes (1, 3,
        ' -2).
        If ProjectionPlane = eProjectionPlane.XY Then
            If Me.UnitNormal.Z < 0 Then
                lNew2DPoints = New ArrayList
                For i = 0 To Vertices.Count - 1
                    lVertex = Vertices.Item(i)
                    lNewVertex2D = lVertex.Clone
                    Dim ldummy As Single
                    ldummy = lNewVertex2D.Y     'Swap the Y and Z coords
                    lNewVertex2D.Y = lNewVertex2D.Z
                    lNewVertex2D.Z = -ldummy
                    lNew2DPoints.Add(lNewVertex2D)
                Next
                lVertices = lNew2DPoints
            Else
                ' For each point stored in lVertex from Array list do the following
                lNew2DPoints = New ArrayList
                ' Otherwise X is also negated: (1, 2, 3) becomes (-1, 3, -2).
                For i = 0 To Vertices.Count - 1
                    lVertex = Vertices.Item(i)
                    lNewVertex2D = lVertex.Clone
                    lNewVertex2D.X *= -1
                    Dim ldummy As Single
                    ldummy = lNewVertex2D.Y     'Swap the Y and Z coords
                    lNewVertex2D.Y = lNewVertex2D.Z
                    lNewVertex2D.Z = -ldummy
                    lNew2DPoints.Add(lNewVertex2D)
                Next
                lVertices = lNew2DPoints
            End If
        ElseIf ProjectionPlane = eProjectionPlane.XZ Then
            ' XZ case: for a normal with negative Y, the coordinates stay as they are in a shallow
            ' copy of the list; otherwise X and Y are negated, so (1, 2, 3) becomes (-1, -2, 3).
            If Me.UnitNormal.Y < 0 Then
                'rotate by 360 degrees - Do nothing
                lVertices = Vertices.Clone
            Else
                'Reflect both the X and Y values about the point (0,0)
                lNew2DPoints = New ArrayList
                For i = 0 To Vertices.Count - 1
                    lVertex = Vertices.Item(i)
                    lNewVertex2D = lVertex.Clone
                    lNewVertex2D.X *= -1
                    lNewVertex2D.Y *= -1
                    lNew2DPoints.Add(lNewVertex2D)
                Next
                lVertices = lNew2DPoints
            End If
        Else
            ' YZ case: for a normal with positive X, X and Y are swapped, so (1, 2, 3) becomes (2,
            ' 1, 3); otherwise X becomes -Y and Y becomes X, giving (-2, 1, 3).
            If Me.UnitNormal.X > 0 Then
                'Reflect the polygon about the line y = x With dummy variable
                lNew2DPoints = New ArrayList
                For i = 0 To Vertices.Count - 1
                    lVertex = Vertices.Item(i)
                    lNewVertex2D = lVertex.Clone
                    Dim ldummy As Single
                    ldummy = lNewVertex2D.X
                    lNewVertex2D.X = lNewVertex2D.Y
                    lNewVertex2D.Y = ldummy
                    lNew2DPoints.Add(lNewVertex2D)
                Next
                lVertices = lNew2DPoints
            Else
                'Reflect the polygon about the line y=x With dummy variable and sign change
                lNew2DPoints = New ArrayList
                For i = 0 To Vertices.Count - 1
                    lVertex = Vertices.Item(i)
                    lNewVertex2D = lVertex.Clone
                    Dim ldummy As Single
                    ldummy = lNewVertex2D.X     'Swap the X and Y and multiply by -1
                    lNewVertex2D.X = -lNewVertex2D.Y
                    lNewVertex2D.Y = ldummy
                    lNew2DPoints.Add(lNewVertex2D)
                Next
                lVertices = lNew2DPoints
            End If
        End If
        ChangeVerticesToFaceOnOrientation = lVertices
    End Function

    ''' <summary>
    ''' Reverses ChangeVerticesToFaceOnOrientation using the stored ProjectionPlane and the current
    ''' UnitNormal; each branch undoes the matching branch there.
    ''' </summary>
    Private Function ChangeVerticesToFaceOriginalOrientation(ByRef Vertices As ArrayList) As ArrayList
        Dim lVertices, lNew2DPoints As ArrayList
        Dim lVertex, lNewVertex2D As cls3DCoord
        Dim i As Integer
        If ProjectionPlane = eProjectionPlane.XY Then
            If Me.UnitNormal.Z < 0 Then
                lNew2DPoints = New ArrayList
                ' Maps (x, y, z) to (x, -z, y), so (1, 3, -2) returns to (1, 2, 3).
                For i = 0 To Vertices.Count - 1
                    lVertex = Vertices.Item(i)
                    lNewVertex2D = lVertex.Clone
                    Dim ldummy As Single
                    ldummy = lNewVertex2D.Y     'Swap the Y and Z coords
                    lNewVertex2D.Y = -lNewVertex2D.Z
                    lNewVertex2D.Z = ldummy
                    lNew2DPoints.Add(lNewVertex2D)
                Next
                lVertices = lNew2DPoints
            Else
                lNew2DPoints = New ArrayList
                ' Negates X and then maps Y and Z as above, so (-1, 3, -2) returns to (1, 2, 3).
                For i = 0 To Vertices.Count - 1
                    lVertex = Vertices.Item(i)
                    lNewVertex2D = lVertex.Clone
                    lNewVertex2D.X *= -1
                    Dim ldummy As Single
                    ldummy = lNewVertex2D.Y     'Swap the Y and Z coords
                    lNewVertex2D.Y = -lNewVertex2D.Z
                    lNewVertex2D.Z = ldummy
                    lNew2DPoints.Add(lNewVertex2D)
                Next
                lVertices = lNew2DPoints
            End If

        ElseIf ProjectionPlane = eProjectionPlane.XZ Then
            If Me.UnitNormal.Y < 0 Then
                'rotate by 360 degrees - Do nothing
                lVertices = Vertices.Clone
            Else
                'rotate by 180 degrees
                lNew2DPoints = New ArrayList
                ' Negating X and Y a second time restores them, so this is the same step as the
                ' forward one.
                For i = 0 To Vertices.Count - 1
                    lVertex = Vertices.Item(i)
                    lNewVertex2D = lVertex.Clone
                    lNewVertex2D.X *= -1
                    lNewVertex2D.Y *= -1
                    lNew2DPoints.Add(lNewVertex2D)
                Next
                lVertices = lNew2DPoints
            End If

        Else
            If Me.UnitNormal.X > 0 Then
                'Reflect the polygon about the line y=x With dummy variable
                lNew2DPoints = New ArrayList
                ' Swapping X and Y is its own inverse.
                For i = 0 To Vertices.Count - 1
                    lVertex = Vertices.Item(i)
                    lNewVertex2D = lVertex.Clone
                    Dim ldummy As Single
                    ldummy = lNewVertex2D.X
                    lNewVertex2D.X = lNewVertex2D.Y
                    lNewVertex2D.Y = ldummy
                    lNew2DPoints.Add(lNewVertex2D)
                Next
                lVertices = lNew2DPoints
            Else
                'Change the sign of X, then swap the X and Y coords
                lNew2DPoints = New ArrayList
                ' Negates X and then swaps, sending (x, y, z) to (y, -x, z), so (-2, 1, 3) returns
                ' to (1, 2, 3).
                For i = 0 To Vertices.Count - 1
                    lVertex = Vertices.Item(i)
                    lNewVertex2D = lVertex.Clone
                    lNewVertex2D.X *= -1
                    Dim ldummy As Single
                    ldummy = lNewVertex2D.X
                    ' Swap X and Y Coords
                    lNewVertex2D.X = lNewVertex2D.Y
                    lNewVertex2D.Y = ldummy
                    lNew2DPoints.Add(lNewVertex2D)
                Next
                lVertices = lNew2DPoints
            End If
        End If
        ChangeVerticesToFaceOriginalOrientation = lVertices
    End Function

    ''' <summary>
    ''' Fills the bounding box inherited from cls3DObject from this face's vertices and hands back
    ''' its corner objects.
    ''' </summary>
    Public Sub Get3DMaxAndMinPoints(ByVal cPolyhedron As clsPolyhedron, _
                    ByRef MaxCoord As cls3DCoord, ByRef MinCoord As cls3DCoord)

        Me.SetBounding3DBox(Me.GetVertices(cPolyhedron))
        MinCoord = Me.m_Bounding3DBoxStart
        MaxCoord = Me.m_Bounding3DBoxEnd
    End Sub

    ''' <summary>
    ''' Plain mean of the vertex heights; a face with no edges divides 0 by 0 and yields NaN.
    ''' </summary>
    Public Function GetAverageZCoord(ByVal cPolyhedron As clsPolyhedron) As Single
        Dim i As Integer
        Dim lVertices As ArrayList
        Dim lVertex As cls3DCoord
        Dim lTotalZ As Single
        Dim lAverageZ As Single

        lVertices = Me.GetVertices(cPolyhedron)
        lTotalZ = 0
        For i = 0 To lVertices.Count - 1
            lVertex = lVertices.Item(i)
            lTotalZ += lVertex.Z
        Next
        lAverageZ = lTotalZ / lVertices.Count
        GetAverageZCoord = lAverageZ
    End Function

    ''' <summary>
    ''' Returns the compass bearing in degrees of the horizontal part of the face normal, measured
    ''' from +Y and shifted by the building north direction, or -1 for faces that IsFlat treats as
    ''' flat.
    ''' </summary>
    Public Function GetOrientationInDegrees() As Single
        Dim lVector As cls3DCoord
        Dim lOrientation As Single

        lVector = Me.UnitNormal.Clone

        ' IsFlat returns its Boolean as a Single, so a flat face gives a nonzero value here.
        If Me.IsFlat <> 0 Then
            GetOrientationInDegrees = -1
            Exit Function
        End If
        ' Dropping Z keeps only the horizontal direction; once scaled to 1, it is compared with
        ' the +Y axis.
        lVector.Z = 0             ' Projects the Z coord onto the XY plane
        lVector = lVector.ReduceToUnit(1)
        If lVector.X = 0 And lVector.Y = 1 Then
            lOrientation = 0
        ElseIf lVector.X = 0 And lVector.Y = -1 Then
            lOrientation = 180
        Else

            Dim lPtNorth, lPtFace, lPtCentre As PointF
            Dim lA, lB, lC As Single

            lPtNorth = New PointF(0, 0)
            lPtFace = New PointF(0, 1)
            lPtCentre = New PointF(lVector.X, lVector.Y)

            ' With unit lengths, the law of cosines gives the angle between (0, 1) and the normal.
            ' For (1, 0), lA and lB are 1 and lC is the square root of 2, so the cosine is 0 and
            ' the angle is 90.
            lA = basMaths.DistanceBetweenPoints(lPtNorth, lPtFace)
            lB = basMaths.DistanceBetweenPoints(lPtNorth, lPtCentre)
            lC = basMaths.DistanceBetweenPoints(lPtFace, lPtCentre)
            lOrientation = Acos((lA * lA + lB * lB - lC * lC) / (2 * lA * lB)) * (180 / PI)

            ' Acos only gives 0 to 180, so a positive X is mirrored: (1, 0) becomes 270 and (-1,
            ' 0) stays at 90.
            If lPtCentre.X > 0 Then
                lOrientation = 360 - lOrientation
            End If
        End If
        '### begin added standard code to rotate orientation to building north
        lOrientation = lOrientation - g_NorthDirectionInDegrees
        '### end added standard code to rotate orientation to building north
        If lOrientation < 0 Then
            ' After the north direction is subtracted, a negative bearing wraps once by adding
            ' 360, and exactly 360 becomes 0; with north at 30, a bearing of 10 becomes 340.
            lOrientation = lOrientation + 360
        End If
        If lOrientation = 360 Then
            lOrientation = 0
        End If
        GetOrientationInDegrees = lOrientation
    End Function

    ''' <summary>
    ''' Returns the angle between UnitNormal and straight down, (0, 0, -1). Normals pointing exactly
    ''' up or down yield 0 through the early checks, and (1, 0, 0) gives 90. Mod 180 only turns
    ''' exactly 180 into 0, so nearly upward normals give values close to 180.
    ''' </summary>
    Public Function GetDegreesFromHorizontal() As Single
        Dim lColatitude As Single
        Dim lVector As cls3DCoord
        If Me.UnitNormal.Z = 1 Then
            GetDegreesFromHorizontal = 0
        ElseIf Me.UnitNormal.Z = -1 Then
            GetDegreesFromHorizontal = 0
        Else
            lVector = New cls3DCoord(0, 0, -1)
            lColatitude = Math.Acos(Me.UnitNormal.DotProduct(lVector)) * (180 / Math.PI)
            GetDegreesFromHorizontal = lColatitude Mod 180
        End If
    End Function

    Public Function IsFlat() As Single
        'We define these to be flat, as the vector points by definition
        'More or less to the base
        Dim lDegreesFromHorizontal As Single
        lDegreesFromHorizontal = GetDegreesFromHorizontal()
        ' A normal within 10 degrees of either vertical direction counts as flat, so 8 and 172 are
        ' flat and 45 is not.
        Return lDegreesFromHorizontal <= 10 Or lDegreesFromHorizontal >= 170
    End Function

    ''' <summary>
    ''' Decides whether the face passes the filters. It must be a wall with bIncludeWalls set, or a
    ''' roof or ceiling with bIncludeRoofs set; otherwise the result is False. A matching flat face
    ''' passes when bIncludeFlat is set, and every other matching face is settled by the compass
    ''' name of GetOrientationInDegrees.
    ''' </summary>
    Public Function Include(ByVal bIncludeWalls As Boolean, ByVal bIncludeRoofs As Boolean, _
                            ByVal bIncludeNorth As Boolean, ByVal bIncludeSouth As Boolean, _
                            ByVal bIncludeEast As Boolean, ByVal bIncludeWest As Boolean, _
                            ByVal bIncludeNorthWest As Boolean, ByVal bIncludeNorthEast As Boolean, _
                            ByVal bIncludeSouthWest As Boolean, ByVal bIncludeSouthEast As Boolean, _
                            ByVal bIncludeFlat As Boolean) As Boolean

        ' And binds tighter than Or, so each flag pairs with its own face type.
        If bIncludeWalls = True And Me.FaceType = eFaceType.Wall Or _
                bIncludeRoofs = True And Me.FaceType = eFaceType.RooforCeiling Then
            If (bIncludeFlat And Me.IsFlat) Then
                Include = True
            Else
                Dim lOrientation As String
                lOrientation = basGeometry.MapOrientationToOrientationSBEMString(Me.GetOrientationInDegrees)
                Select Case lOrientation
                    Case "North" : Include = bIncludeNorth
                    Case "South" : Include = bIncludeSouth
                    Case "East" : Include = bIncludeEast
                    Case "West" : Include = bIncludeWest
                    Case "North-East" : Include = bIncludeNorthEast
                    Case "North-West" : Include = bIncludeNorthWest
                    Case "South-East" : Include = bIncludeSouthEast
                    Case "South-West" : Include = bIncludeSouthWest
                    ' Any name outside the eight listed compass points excludes the face.
                    Case Else : Include = False
                End Select
            End If
        End If
    End Function

    ''' <summary>
    ''' Text dump for diagnostics, indented by two spaces per pTabCount level. Only the edge and
    ''' triangle lists are expanded, with each item one level deeper; the remaining fields print
    ''' fixed placeholder lines.
    ''' </summary>
    Public Function DumpToString(Optional pTabCount As Integer = 0) As String
        Dim lResult As String = ""

        lResult = lResult & Space(pTabCount * 2) & "====== clsFace ============" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "EdgesList = "
        For i As Integer = 0 To EdgesList.Count - 1
            Dim lEdge As clsEdgeIndexWithDirection = EdgesList(i)
            lResult = lResult & Space((pTabCount + 1) * 2) & "EdgesList[" & i & "] = " & lEdge.DumpToString(0) & vbCrLf
        Next

        lResult = lResult & Space(pTabCount * 2) & "TrianglesList = "
        For i As Integer = 0 To TrianglesList.Count - 1
            Dim lTri As clsTriangle3D = TrianglesList(i)
            lResult = lResult & Space((pTabCount + 1) * 2) & "TrianglesList[" & i & "] = " & lTri.DumpToString(0) & vbCrLf
        Next

        lResult = lResult & Space(pTabCount * 2) & "TrianglesIncludingWallsList = "
        For i As Integer = 0 To TrianglesIncludingWallsList.Count - 1
            Dim lTri As clsTriangle3D = TrianglesIncludingWallsList(i)
            lResult = lResult & Space((pTabCount + 1) * 2) & "TrianglesIncludingWallsList[" & i & "] = " & lTri.DumpToString(0) & vbCrLf
        Next

        lResult = lResult & Space(pTabCount * 2) & "CollisionDetectionTrianglesList = "
        For i As Integer = 0 To CollisionDetectionTrianglesList.Count - 1
            Dim lCollisionDetectionTri As clsTriangle3D = CollisionDetectionTrianglesList(i)
            lResult = lResult & Space((pTabCount + 1) * 2) & "CollisionDetectionTrianglesList[" & i & "] = " & lCollisionDetectionTri.DumpToString(0) & vbCrLf
        Next

        lResult = lResult & Space(pTabCount * 2) & "CollisionDetectionTrianglesList = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "TriangleSolidList = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "TriangleSolidListWallBack = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "SameZoneTriangleSolidList = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "VeryCloseTriangleSolidList = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "VeryCloseTriangleSolidListWallBack = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "m_FaceType = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "m_Area = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "m_StandardNormal = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "m_UnitNormal = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "m_CollisionDetectionNormal = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "m_bViewIn3D As Boolean = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "m_SurfaceThickness = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "m_OriginShiftVector = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "m_Transform3D = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "m_ptCentre = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "m_ProjectionPlane =  = NOT IMPLEMENTED" & vbCrLf
        lResult = lResult & Space(pTabCount * 2) & "=================================" & vbCrLf

        Return lResult
    End Function

    ''' <summary>
    ''' Releases the face's lists, normals and transform. Contained triangles and solids get their
    ''' own CleanUp calls, and the lists and normals are left as Nothing, so the face cannot be
    ''' refreshed or reused afterwards without new lists.
    ''' </summary>
    Public Overloads Sub CleanUp()
        MyBase.CleanUp()

        CleanUpEdges(False)

        CleanUpTrianglesList(False)
        CleanUpTrianglesIncludingWallsList(False)
        CleanUpCollisionDetectionTrianglesList(False)
        CleanUpExternalAdjacencyPolygons(False)

        CleanUpTriangleSolidList(False)
        CleanUpTriangleSolidListWallBack(False)
        CleanUpVeryCloseTriangleSolidList(False)
        CleanUpVeryCloseTriangleSolidListWallBack(False)

        Me.StandardNormal = Nothing
        Me.UnitNormal = Nothing
        Me.CollisionDetectionNormal = Nothing

        Me.OriginShiftVector = Nothing
        If (Me.Transform3D IsNot Nothing) Then
            Me.Transform3D.CleanUp()
        End If
        Me.Transform3D = Nothing
    End Sub

    ''' <summary>
    ''' Each CleanUp helper follows one pattern: clean up and clear the old list if there is one,
    ''' drop the reference, and create an empty list only when pCreateNewEmptyCollection is True. No
    ''' CleanUp is called on the edge entries, so this list is only cleared.
    ''' </summary>
    Public Sub CleanUpEdges(ByVal pCreateNewEmptyCollection As Boolean)

        If (Me.EdgesList IsNot Nothing) Then
            Me.EdgesList.Clear()
        End If
        Me.EdgesList = Nothing

        If pCreateNewEmptyCollection Then
            Me.EdgesList = New ArrayList
        End If
    End Sub

    Public Sub CleanUpTrianglesList(ByVal pCreateNewEmptyCollection As Boolean)

        If (Me.TrianglesList IsNot Nothing) Then
            For lCounter As Integer = 0 To Me.TrianglesList.Count - 1
                Dim lObject As clsTriangle3D = Me.TrianglesList(lCounter)
                If (lObject IsNot Nothing) Then
                    lObject.CleanUp()
                End If
            Next

            Me.TrianglesList.Clear()
        End If
        Me.TrianglesList = Nothing

        If pCreateNewEmptyCollection Then
            Me.TrianglesList = New ArrayList
        End If
    End Sub

    Public Sub CleanUpTrianglesIncludingWallsList(ByVal pCreateNewEmptyCollection As Boolean)

        If (Me.TrianglesIncludingWallsList IsNot Nothing) Then
            For lCounter As Integer = 0 To Me.TrianglesIncludingWallsList.Count - 1
                Dim lObject As clsTriangle3D = Me.TrianglesIncludingWallsList(lCounter)
                If (lObject IsNot Nothing) Then
                    lObject.CleanUp()
                End If
            Next

            Me.TrianglesIncludingWallsList.Clear()
        End If
        Me.TrianglesIncludingWallsList = Nothing

        If pCreateNewEmptyCollection Then
            Me.TrianglesIncludingWallsList = New ArrayList
        End If
    End Sub

    Public Sub CleanUpCollisionDetectionTrianglesList(ByVal pCreateNewEmptyCollection As Boolean)

        If (Me.CollisionDetectionTrianglesList IsNot Nothing) Then
            For lCounter As Integer = 0 To Me.CollisionDetectionTrianglesList.Count - 1
                Dim lObject As clsTriangle3D = Me.CollisionDetectionTrianglesList(lCounter)
                If (lObject IsNot Nothing) Then
                    lObject.CleanUp()
                End If
            Next

            Me.CollisionDetectionTrianglesList.Clear()
        End If
        Me.CollisionDetectionTrianglesList = Nothing

        If pCreateNewEmptyCollection Then
            Me.CollisionDetectionTrianglesList = New ArrayList
        End If
    End Sub

    ''' <summary>
    ''' The Collection is dropped without being cleared and without its polygons being cleaned up.
    ''' </summary>
    Public Sub CleanUpExternalAdjacencyPolygons(ByVal pCreateNewEmptyCollection As Boolean)

        Me.ExternalAdjacencyPolygons = Nothing

        If pCreateNewEmptyCollection Then
            Me.ExternalAdjacencyPolygons = New Collection
        End If
    End Sub

    ''' <summary>
    ''' Passing True, as CleanUpIntersectionCheckSolids does, leaves an empty list that
    ''' RefreshIntersectionCheckSolids can Clear and refill.
    ''' </summary>
    Public Sub CleanUpTriangleSolidList(ByVal pCreateNewEmptyCollection As Boolean)

        If (Me.TriangleSolidList IsNot Nothing) Then
            For lCounter As Integer = 0 To Me.TriangleSolidList.Count - 1
                Dim lObject As clsPolyhedron = Me.TriangleSolidList(lCounter)
                If (lObject IsNot Nothing) Then
                    lObject.CleanUp()
                End If
            Next

            Me.TriangleSolidList.Clear()
        End If
        Me.TriangleSolidList = Nothing

        If pCreateNewEmptyCollection Then
            Me.TriangleSolidList = New ArrayList
        End If
    End Sub

    Public Sub CleanUpTriangleSolidListWallBack(ByVal pCreateNewEmptyCollection As Boolean)

        If (Me.TriangleSolidListWallBack IsNot Nothing) Then
            For lCounter As Integer = 0 To Me.TriangleSolidListWallBack.Count - 1
                Dim lObject As clsPolyhedron = Me.TriangleSolidListWallBack(lCounter)
                If (lObject IsNot Nothing) Then
                    lObject.CleanUp()
                End If
            Next

            Me.TriangleSolidListWallBack.Clear()
        End If
        Me.TriangleSolidListWallBack = Nothing

        If pCreateNewEmptyCollection Then
            Me.TriangleSolidListWallBack = New ArrayList
        End If
    End Sub

    Public Sub CleanUpSameZoneTriangleSolidList(ByVal pCreateNewEmptyCollection As Boolean)

        If (Me.SameZoneTriangleSolidList IsNot Nothing) Then
            For lCounter As Integer = 0 To Me.SameZoneTriangleSolidList.Count - 1
                Dim lObject As clsPolyhedron = Me.SameZoneTriangleSolidList(lCounter)
                If (lObject IsNot Nothing) Then
                    lObject.CleanUp()
                End If
            Next

            Me.SameZoneTriangleSolidList.Clear()
        End If
        Me.SameZoneTriangleSolidList = Nothing

        If pCreateNewEmptyCollection Then
            Me.SameZoneTriangleSolidList = New ArrayList
        End If
    End Sub

    Public Sub CleanUpVeryCloseTriangleSolidList(ByVal pCreateNewEmptyCollection As Boolean)

        If (Me.VeryCloseTriangleSolidList IsNot Nothing) Then
            For lCounter As Integer = 0 To Me.VeryCloseTriangleSolidList.Count - 1
                Dim lObject As clsPolyhedron = Me.VeryCloseTriangleSolidList(lCounter)
                If (lObject IsNot Nothing) Then
                    lObject.CleanUp()
                End If
            Next

            Me.VeryCloseTriangleSolidList.Clear()
        End If
        Me.VeryCloseTriangleSolidList = Nothing

        If pCreateNewEmptyCollection Then
            Me.VeryCloseTriangleSolidList = New ArrayList
        End If
    End Sub

    Public Sub CleanUpVeryCloseTriangleSolidListWallBack(ByVal pCreateNewEmptyCollection As Boolean)

        If (Me.VeryCloseTriangleSolidListWallBack IsNot Nothing) Then
            For lCounter As Integer = 0 To Me.VeryCloseTriangleSolidListWallBack.Count - 1
                Dim lObject As clsPolyhedron = Me.VeryCloseTriangleSolidListWallBack(lCounter)
                If (lObject IsNot Nothing) Then
                    lObject.CleanUp()
                End If
            Next

            Me.VeryCloseTriangleSolidListWallBack.Clear()
        End If
        Me.VeryCloseTriangleSolidListWallBack = Nothing

        If pCreateNewEmptyCollection Then
            Me.VeryCloseTriangleSolidListWallBack = New ArrayList
        End If
    End Sub

End Class
