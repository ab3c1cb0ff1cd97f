Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports PriraRia.GpcWrapper
Imports VB = Microsoft.VisualBasic

Module basGraphics

    Public Const ADJUSTMENT_FACTOR_FOR_3D As Integer = 400

    ' ''==================================================================
    '' '' Public Constants
    ' ''==================================================================

    Public Const DIM3D As Integer = 3 'number of dimensions in 3D for current project

    Public Const MAXIMUM_INTERSECTION_RETRIES As Integer = 10 'attempts to find intersection of ray through 3 points without encountering anomalies
    ''' <summary>
    ''' Are2DPointsRoughlyEqual applies this per axis.
    ''' </summary>
    Public Const INTERSECTION_TOLERANCE As Single = 0.0001 'tolerance for equality test between points
    Public Const DEFAULT_COPLANAR_TOLERANCE_3D As Single = 0.005 'tolerance for equality test between ratio of product of dot products over quad area
    ''' <summary>
    ''' CalculateCollisionDetectionNormal multiplies the unit normal by this value, which sets the
    ''' offset length.
    ''' </summary>
    Public Const COLLISION_DETECTION_NORMAL_TOLERANCE As Single = 0.02 'used in adjusting coordinates for collision detection
    Public Const COLLISION_DETECTION_TRIANGLE_SHRINK_AMOUNT As Single = 0.01 'used to adjust triangle for internal face edge 3D points

    Public Const DEFAULT_MINIMUM_ZONE_FACE_LENGTH_IN_M As Single = 0.1 'currently not used

    Public Const FACE_INTERSECTION_MINIMUM_ANGLE_RADIANS As Single = 2.3561945! '135 * (Pi / 180)

    'Windows have a current tendency to overlap edges:
    '  the following constant provides the normal adjustment in metres so
    '  the line of the window is placed onto the surface of the wall
    '  in abstract units this value is 0.001 * 80 = 0.08 units
    Public Const NORMAL_WINDOW_ADJUSTMENT As Single = 0.001!

    '  the following constant provides the normal adjustment in metres so
    '   that the TSC is initially "moved" onto the surface of the wall
    '  in abstract units this value is 0.001 * 80 = 0.08 units
    Public Const NORMAL_TSC_ON_SURFACE_ADJUSTMENT As Single = 0.001!

    'tolerance used in coplanarity check
    Public COPLANAR_TOLERANCE_3D As Single = CSng(clsSettings.CoplanarTolerance)

    Public g_UniqueID_FaceCounter As Long = 0
    Public g_UniqueID_TriangleCounter As Long = 0

    ''' <summary>
    ''' The counter is incremented before it is read, so starting from 0 the first ID issued is 1.
    ''' </summary>
    Public Function Get_Next_UniqueID_Face() As Long
        g_UniqueID_FaceCounter = g_UniqueID_FaceCounter + 1
        Get_Next_UniqueID_Face = g_UniqueID_FaceCounter
    End Function

    Public Function Get_Next_UniqueID_Triangle() As Long
        g_UniqueID_TriangleCounter = g_UniqueID_TriangleCounter + 1
        Get_Next_UniqueID_Triangle = g_UniqueID_TriangleCounter
    End Function

    ''' <summary>
    ''' Intersect is applied to the clone, so Region1 is left unchanged. g supplies the drawing
    ''' surface on which emptiness is tested.
    ''' </summary>
    Public Function RegionsIntersect(ByVal Region1 As Region, ByVal Region2 As Region, _
        ByVal g As Graphics) As Boolean

        Using tmpRegion As Region = Region1.Clone()
            Call tmpRegion.Intersect(Region2)
            RegionsIntersect = Not tmpRegion.IsEmpty(g)
        End Using
    End Function

    Public Function Region2ContainsRegion1(ByVal Region1 As Region, ByVal Region2 As Region, _
        ByVal g As Graphics) As Boolean

        ' Region1 lies inside Region2 exactly when intersecting it with Region2 leaves it
        ' unchanged.
        Using tmpRegion As Region = Region1.Clone()
            Call tmpRegion.Intersect(Region2)
            Region2ContainsRegion1 = tmpRegion.Equals(Region1, g)   '- this method just determines if the 2 regions
            'have the same screen coordinates - not if the region1 is a subset of the region2 but we are already testing
            'if the region1 intersects the region2 and therefore if the tmpregion is empty then the region1 is not a subset
            'of region2, or if the tmpRegion is equal to the region1 region then region1 is a subset of region2
        End Using
    End Function

    'previous code only tested for vertex intersection
    Public Function ZonesHaveEqualPolyhedronForIntersection(ByVal pZone1 As clsZone, ByVal pZone2 As clsZone) As Boolean
        ' The polyhedra count as equal only when vertices, edges and face edge lists match
        ' position by position, so the same shape stored in another order counts as different. The
        ' count checks run first, so lists of different sizes are never indexed past their end.
        Dim Zone1Polyhedron As clsPolyhedron = pZone1.Polyhedron
        Dim Zone2Polyhedron As clsPolyhedron = pZone2.Polyhedron

        'only update overlaps if the polyhedra are different
        If Zone1Polyhedron.Vertices.Count <> Zone2Polyhedron.Vertices.Count Then
            ZonesHaveEqualPolyhedronForIntersection = False
        ElseIf (Zone1Polyhedron.Faces.Count <> Zone2Polyhedron.Faces.Count) Then
            ZonesHaveEqualPolyhedronForIntersection = False
        ElseIf (Zone1Polyhedron.Edges.Count <> Zone2Polyhedron.Edges.Count) Then
            ZonesHaveEqualPolyhedronForIntersection = False
        Else
            Dim VertexIndex As Integer
            Dim Zone1Point3D, Zone2Point3D As cls3DCoord
            For VertexIndex = 0 To Zone1Polyhedron.Vertices.Count - 1
                Zone1Point3D = CType(Zone1Polyhedron.Vertices(VertexIndex), cls3DCoord)
                Zone2Point3D = CType(Zone2Polyhedron.Vertices(VertexIndex), cls3DCoord)
                If Not Zone1Point3D.IsEqual(Zone2Point3D) Then
                    ZonesHaveEqualPolyhedronForIntersection = False
                    Exit Function
                End If
            Next

            Dim EdgeIndex As Integer
            Dim Zone1Edge, Zone2Edge As clsEdge
            For EdgeIndex = 0 To Zone1Polyhedron.Edges.Count - 1
                Zone1Edge = CType(Zone1Polyhedron.Edges(EdgeIndex), clsEdge)
                Zone2Edge = CType(Zone2Polyhedron.Edges(EdgeIndex), clsEdge)
                If Not Zone1Edge.IsEqual(Zone2Edge) Then
                    ZonesHaveEqualPolyhedronForIntersection = False
                    Exit Function
                End If
            Next

            Dim FaceIndex As Integer
            Dim Zone1Face, Zone2Face As clsFace
            Dim Zone1EdgeIndexWithDirection, Zone2EdgeIndexWithDirection As clsEdgeIndexWithDirection
            For FaceIndex = 0 To Zone1Polyhedron.Faces.Count - 1
                Zone1Face = CType(Zone1Polyhedron.Faces(FaceIndex), clsFace)
                Zone2Face = CType(Zone2Polyhedron.Faces(FaceIndex), clsFace)

                If (Zone1Face.EdgesList.Count <> Zone2Face.EdgesList.Count) Then
                    ZonesHaveEqualPolyhedronForIntersection = False
                    Exit Function
                End If

                Dim EdgeListIndex As Integer
                For EdgeListIndex = 0 To Zone1Face.EdgesList.Count - 1
                    Zone1EdgeIndexWithDirection = CType(Zone1Face.EdgesList(EdgeListIndex), clsEdgeIndexWithDirection)
                    Zone2EdgeIndexWithDirection = CType(Zone2Face.EdgesList(EdgeListIndex), clsEdgeIndexWithDirection)
                    If Not Zone1EdgeIndexWithDirection.IsEqual(Zone2EdgeIndexWithDirection) Then
                        ZonesHaveEqualPolyhedronForIntersection = False
                        Exit Function
                    End If
                Next
            Next

            ZonesHaveEqualPolyhedronForIntersection = True
        End If

    End Function

    ''' <summary>
    ''' Runs a bounding-box rejection first, then a ColDet surface collision test, then containment
    ''' tests. The containment tests are needed because two zones whose surfaces never touch still
    ''' overlap when one lies wholly inside the other.
    ''' </summary>
    Public Function ZonesIntersect(ByVal cZone1 As clsZone, ByVal cZone2 As clsZone, _
                ByVal Zone1Min As cls3DCoord, ByVal Zone1Max As cls3DCoord, ByVal Zone2Min As cls3DCoord, _
                ByVal Zone2Max As cls3DCoord, ByVal pColDetModel1 As MCollisionModel3D, _
                ByVal pColDetModel2 As MCollisionModel3D) As Boolean

        ' The comparisons are strict, so boxes that only touch on a face still go on to the full
        ' test.
        Dim ZoneBoundingBoxesDoNotIntersect As Boolean = (Zone1Min.X > Zone2Max.X) OrElse (Zone1Min.Y > Zone2Max.Y) OrElse (Zone1Min.Z > Zone2Max.Z) OrElse _
             (Zone2Min.X > Zone1Max.X) OrElse (Zone2Min.Y > Zone1Max.Y) OrElse (Zone2Min.Z > Zone1Max.Z)
        If ZoneBoundingBoxesDoNotIntersect Then
            ZonesIntersect = False
        Else
            ' Models are rebuilt on every call from each face's CollisionDetectionTrianglesList,
            ' not TrianglesList, and are deleted once the collision count has been read.
            pColDetModel1.NewCollissionModel()
            pColDetModel2.NewCollissionModel()

            Dim FaceCounter As Integer, CDTriangleCounter As Integer
            Dim CDTriangle As clsTriangle3D
            Dim v1, v2, v3 As cls3DCoord
            Dim FaceCounter2 As Integer, CDTriangleCounter2 As Integer
            Dim CDTriangle2 As clsTriangle3D
            Dim v21, v22, v23 As cls3DCoord

            'Loop round each face
            For FaceCounter = 0 To cZone1.Polyhedron.Faces.Count - 1
                Dim CurrentFace As clsFace = CType(cZone1.Polyhedron.Faces(FaceCounter), clsFace)

                'Loop round each face triangle
                For CDTriangleCounter = 0 To CurrentFace.CollisionDetectionTrianglesList.Count - 1
                    CDTriangle = CType(CurrentFace.CollisionDetectionTrianglesList.Item(CDTriangleCounter), clsTriangle3D)
                    v1 = CDTriangle.Vertices3D(0)
                    v2 = CDTriangle.Vertices3D(1)
                    v3 = CDTriangle.Vertices3D(2)
                    pColDetModel1.AddTriangle(v1.X, v1.Y, v1.Z, v2.X, v2.Y, v2.Z, v3.X, v3.Y, v3.Z)
                Next
            Next

            'Loop round each face
            For FaceCounter2 = 0 To cZone2.Polyhedron.Faces.Count - 1
                Dim CurrentFace As clsFace = CType(cZone2.Polyhedron.Faces(FaceCounter2), clsFace)

                'Loop round each face triangle
                For CDTriangleCounter2 = 0 To CurrentFace.CollisionDetectionTrianglesList.Count - 1
                    CDTriangle2 = CType(CurrentFace.CollisionDetectionTrianglesList.Item(CDTriangleCounter2), clsTriangle3D)
                    v21 = CDTriangle2.Vertices3D(0)
                    v22 = CDTriangle2.Vertices3D(1)
                    v23 = CDTriangle2.Vertices3D(2)
                    pColDetModel2.AddTriangle(v21.X, v21.Y, v21.Z, v22.X, v22.Y, v22.Z, v23.X, v23.Y, v23.Z)
                Next
            Next
            pColDetModel1.FinalizeCollisionModel()
            pColDetModel2.FinalizeCollisionModel()

            Dim Collision As Boolean
            Dim CollCount As Long
            CollCount = pColDetModel1.Collision(pColDetModel2, 1, 0)
            Collision = CollCount <> 0

            pColDetModel1.DeleteCollisionModel()
            pColDetModel2.DeleteCollisionModel()
            If Collision Then
                ZonesIntersect = True
            Else
                Dim i As Integer
                Dim VertexInZone As GraphicsOperations_ReturnCode
                Dim cVertex As cls3DCoord
                'Loop round each vertex of zone 1 and see if it is inside zone 2
                Dim InPolyhedronCheckCount As Integer = 0
                ' There is no surface collision, so zone 1 can overlap zone 2 only by lying inside
                ' it. Every zone 1 vertex must therefore be inside or on zone 2.
                For i = 0 To cZone1.Polyhedron.Vertices.Count - 1
                    cVertex = CType(cZone1.Polyhedron.Vertices(i), cls3DCoord)
                    VertexInZone = cZone2.Polyhedron.InPolyhedron(cVertex, True)
                    If (VertexInZone = GraphicsOperations_ReturnCode.i) Or (VertexInZone = GraphicsOperations_ReturnCode.V_BIG) Or _
                                    (VertexInZone = GraphicsOperations_ReturnCode.E_BIG) Or (VertexInZone = GraphicsOperations_ReturnCode.F_BIG) Then
                        InPolyhedronCheckCount = InPolyhedronCheckCount + 1
                    End If
                Next

                If (InPolyhedronCheckCount = cZone1.Polyhedron.Vertices.Count) Then
                    ' Vertices lying on the boundary do not prove overlap, so a point just inside
                    ' zone 1 must also be strictly inside zone 2 (code i). Example: a small box
                    ' nested in a large one passes.
                    Dim PointJustInsidePolyhedron As cls3DCoord = cZone1.Polyhedron.GetPointJustInsidePolyhedron()
                    ZonesIntersect = cZone2.Polyhedron.InPolyhedron(PointJustInsidePolyhedron, True) = GraphicsOperations_ReturnCode.i
                Else
                    'Loop round each vertex of zone 2 and see if it is inside zone 1
                    InPolyhedronCheckCount = 0
                    For i = 0 To cZone2.Polyhedron.Vertices.Count - 1
                        cVertex = CType(cZone2.Polyhedron.Vertices(i), cls3DCoord)
                        VertexInZone = cZone1.Polyhedron.InPolyhedron(cVertex, True)
                        If (VertexInZone = GraphicsOperations_ReturnCode.i) Or (VertexInZone = GraphicsOperations_ReturnCode.V_BIG) Or _
                                        (VertexInZone = GraphicsOperations_ReturnCode.E_BIG) Or (VertexInZone = GraphicsOperations_ReturnCode.F_BIG) Then
                            InPolyhedronCheckCount = InPolyhedronCheckCount + 1
                        End If
                    Next

                    ' The same test the other way round, for zone 2 lying inside zone 1.
                    If (InPolyhedronCheckCount = cZone2.Polyhedron.Vertices.Count) Then
                        Dim PointJustInsidePolyhedron As cls3DCoord = cZone2.Polyhedron.GetPointJustInsidePolyhedron()
                        ZonesIntersect = cZone1.Polyhedron.InPolyhedron(PointJustInsidePolyhedron, True) = GraphicsOperations_ReturnCode.i
                    Else
                        ZonesIntersect = False
                    End If
                End If
            End If
        End If
    End Function

    Public Sub Update3DView()
        'don't update directly
        'set flag so form 3D updates upon his own personal Idle Loop
        g_b3dUpdate = True
    End Sub

    'Caluculates vector normal of vertices abc for ListSpace = 3 case
    Public Function NormalVec(ByVal a As cls3DCoord, ByVal b As cls3DCoord, ByVal c As cls3DCoord) As cls3DCoord

        ' Returns the cross product (b - a) x (c - a) without normalising it. Its length is twice
        ' the triangle's area, and it points to the side from which a, b, c run anticlockwise.
        ' Collinear points give the zero vector. Example: a (0,0,0), b (1,0,0) and c (0,1,0) give
        ' (0,0,1).
        Dim ax As Single = a.X
        Dim ay As Single = a.Y
        Dim az As Single = a.Z
        Dim bx As Single = b.X
        Dim by As Single = b.Y
        Dim bz As Single = b.Z
        Dim cx As Single = c.X
        Dim cy As Single = c.Y
        Dim cz As Single = c.Z

        Dim foo As New cls3DCoord

        foo.X = (cz - az) * (by - ay) - (bz - az) * (cy - ay)
        foo.Y = (bz - az) * (cx - ax) - (bx - ax) * (cz - az)
        foo.Z = (bx - ax) * (cy - ay) - (by - ay) * (cx - ax)

        NormalVec = foo

    End Function

    ''' <summary>
    ''' Shoelace sum over the polygon, closed back to its first point, then halved and rounded to 4
    ''' decimals in abstract units. Example: (0,0), (4,0) and (0,3) give 6, and listing them the
    ''' other way gives -6. An empty array gives 0.
    ''' </summary>
    Public Function GetGeneralAreaSigned(ByVal Vertices() As PointF) As Single
        Dim i As Integer
        Dim n As Integer = UBound(Vertices)
        Dim Area As Single = 0

        ' The signed area is negative if the polygon is
        ' oriented clockwise.
        ReDim Preserve Vertices(n + 1)
        ' The array was passed by value, so the enlarged copy holding the closing point stays
        ' local, and the caller's array keeps its size.
        Vertices(n + 1) = Vertices(0)
        For i = 0 To n
            Area = Area + _
                (Vertices(i).X * Vertices(i + 1).Y - _
                Vertices(i + 1).X * Vertices(i).Y)
        Next i

        GetGeneralAreaSigned = System.Math.Round(0.5 * Area, 4)
    End Function

    ''' <summary>
    ''' Works like the array overload, but fewer than three vertices give 0. The rounded value
    ''' passes through Single, so large areas lose precision despite the Double return type.
    ''' </summary>
    Public Function GetGeneralAreaSigned(ByVal pVertexList As VertexList) As Double
        Dim i As Integer
        Dim Area As Double = CDbl(0)
        Dim Vertices As VertexList

        ' The signed area is negative if the polygon is
        ' oriented clockwise.
        If (pVertexList.NofVertices > 2) Then
            ' The closing vertex is appended to the clone, not to pVertexList.
            Vertices = pVertexList.Clone()
            Vertices.AppendVertex(pVertexList.Vertex(0))

            For i = 0 To Vertices.NofVertices - 2
                Area = Area + _
                    (Vertices.Vertex(i).X * Vertices.Vertex(i + 1).Y - _
                    Vertices.Vertex(i + 1).X * Vertices.Vertex(i).Y)
            Next i

            GetGeneralAreaSigned = CSng(System.Math.Round(0.5 * Area, 4))
        Else
            GetGeneralAreaSigned = 0
        End If

    End Function

    ''' <summary>
    ''' The same sum without rounding to 4 decimals, so very small or nearly cancelling areas are
    ''' kept.
    ''' </summary>
    Public Function GetGeneralAreaSignedNoRounding(ByVal Vertices() As PointF) As Single
        Dim i As Integer
        Dim n As Integer = UBound(Vertices)
        Dim Area As Single = 0

        ' The signed area is negative if the polygon is
        ' oriented clockwise.
        ReDim Preserve Vertices(n + 1)
        Vertices(n + 1) = Vertices(0)
        For i = 0 To n
            Area = Area + _
                (Vertices(i).X * Vertices(i + 1).Y - _
                Vertices(i + 1).X * Vertices(i).Y)
        Next i

        GetGeneralAreaSignedNoRounding = 0.5 * Area
    End Function

    Public Function GetGeneralAreaSignedNoRounding(ByVal pVertexList As VertexList) As Double
        Dim i As Integer
        Dim Area As Double = CDbl(0)
        Dim Vertices As VertexList

        ' The signed area is negative if the polygon is
        ' oriented clockwise.
        If (pVertexList.NofVertices > 2) Then
            Vertices = pVertexList.Clone()
            Vertices.AppendVertex(pVertexList.Vertex(0))

            For i = 0 To Vertices.NofVertices - 2
                Area = Area + _
                    (Vertices.Vertex(i).X * Vertices.Vertex(i + 1).Y - _
                    Vertices.Vertex(i + 1).X * Vertices.Vertex(i).Y)
            Next i

            GetGeneralAreaSignedNoRounding = CSng(0.5 * Area)
        Else
            GetGeneralAreaSignedNoRounding = 0
        End If

    End Function

    ''' <summary>
    ''' Area scales with the square of length, so the abstract area is divided by
    ''' ABSTRACT_SPACE_SCALING squared. The value is rounded twice: first to 4 decimals in abstract
    ''' units, then again in square metres.
    ''' </summary>
    Public Function GetGeneralAreaSignedInMetres(ByVal Vertices() As PointF) As Single
        GetGeneralAreaSignedInMetres = System.Math.Round(GetGeneralAreaSigned(Vertices) / (ABSTRACT_SPACE_SCALING * ABSTRACT_SPACE_SCALING), 4)
    End Function

    Public Function GetGeneralAreaSignedInMetres(ByVal pVertexList As VertexList) As Double
        GetGeneralAreaSignedInMetres = System.Math.Round(GetGeneralAreaSigned(pVertexList) / (ABSTRACT_SPACE_SCALING * ABSTRACT_SPACE_SCALING), 4)
    End Function

    Public Function GetGeneralAreaSignedInMetresNoRounding(ByVal Vertices() As PointF) As Single
        GetGeneralAreaSignedInMetresNoRounding = GetGeneralAreaSignedNoRounding(Vertices) / (ABSTRACT_SPACE_SCALING * ABSTRACT_SPACE_SCALING)
    End Function

    Public Function GetGeneralAreaSignedInMetresNoRounding(ByVal pVertexList As VertexList) As Double
        GetGeneralAreaSignedInMetresNoRounding = GetGeneralAreaSignedNoRounding(pVertexList) / (ABSTRACT_SPACE_SCALING * ABSTRACT_SPACE_SCALING)
    End Function

    ''' <summary>
    ''' The absolute value is taken after rounding, so orientation no longer matters.
    ''' </summary>
    Public Function GetGeneralAreaInMetres(ByVal Vertices() As PointF) As Single
        GetGeneralAreaInMetres = System.Math.Abs(GetGeneralAreaSignedInMetres(Vertices))
    End Function

    Public Function GetGeneralAreaInMetres(ByVal pVertexList As VertexList) As Single
        GetGeneralAreaInMetres = CSng(System.Math.Abs(GetGeneralAreaSignedInMetres(pVertexList)))
    End Function

    Public Function GetGeneralArea(ByVal Vertices() As PointF) As Single
        GetGeneralArea = System.Math.Abs(GetGeneralAreaSigned(Vertices))

    End Function

    Public Function GetGeneralAreaNoRounding(ByVal Vertices() As PointF) As Single
        GetGeneralAreaNoRounding = System.Math.Abs(GetGeneralAreaSignedNoRounding(Vertices))

    End Function

    Public Function GetGeneralArea(ByVal pVertexList As VertexList) As Single
        GetGeneralArea = CSng(System.Math.Abs(GetGeneralAreaSigned(pVertexList)))

    End Function

    Public Function GetGeneralAreaNoRounding(ByVal pVertexList As VertexList) As Single
        GetGeneralAreaNoRounding = CSng(System.Math.Abs(GetGeneralAreaSignedNoRounding(pVertexList)))

    End Function

    'Function to Get 3D face Area
    Public Function Get3DArea(ByVal cPolyhedron As clsPolyhedron, ByVal cFace As clsFace) As Single
        ' Newell's method: each directed edge adds the cross product of its start and end
        ' vertices. Half the length of the summed vector is the area of a planar closed polygon,
        ' wherever it sits in space. The Forward flags must be honoured so that the edges chain
        ' round the face. Example: a unit square in the XY plane gives a Z sum of 2 and an area of
        ' 1.
        Dim EdgeIndexWithDirection As clsEdgeIndexWithDirection

        Dim Area As Single
        Dim x, y, z As Single
        x = 0
        y = 0
        z = 0

        For EdgeListIndex As Integer = 0 To cFace.EdgesList.Count - 1
            EdgeIndexWithDirection = CType(cFace.EdgesList(EdgeListIndex), clsEdgeIndexWithDirection)

            Dim Edge As clsEdge = CType(cPolyhedron.Edges(EdgeIndexWithDirection.EdgeIndex), clsEdge)
            Dim Vertices As ArrayList = cPolyhedron.Vertices

            Dim v1, v2 As cls3DCoord
            If EdgeIndexWithDirection.Forward Then
                v1 = CType(Vertices.Item(Edge.Vertex1Index), cls3DCoord)
                v2 = CType(Vertices.Item(Edge.Vertex2Index), cls3DCoord)
            Else
                v1 = CType(Vertices.Item(Edge.Vertex2Index), cls3DCoord)
                v2 = CType(Vertices.Item(Edge.Vertex1Index), cls3DCoord)
            End If

            x = x + (v1.Y * v2.Z - v1.Z * v2.Y) 'sum of X facing area

            y = y + (v1.Z * v2.X - v1.X * v2.Z) 'sum of y-facing area

            z = z + (v1.X * v2.Y - v1.Y * v2.X) 'sum of z-facing area

        Next

        Area = CType(Math.Sqrt(x * x + y * y + z * z) / 2, Single)
        Get3DArea = Area

    End Function

    ''' <summary>
    ''' The same sum over an ordered vertex list, closed back to the first point. Fewer than three
    ''' vertices give 0, and the result is never negative.
    ''' </summary>
    Public Function Get3DAreaAbs(ByVal Vertices As ArrayList) As Single

        Dim i As Integer

        Dim Area As Single
        Dim x, y, z As Single
        x = 0
        y = 0
        z = 0

        If Vertices.Count <= 2 Then
            Get3DAreaAbs = 0
            Exit Function
        End If

        For i = 0 To Vertices.Count - 1
            Dim v1 As cls3DCoord
            v1 = CType(Vertices.Item(i), cls3DCoord)

            Dim v2 As cls3DCoord
            If i = Vertices.Count - 1 Then
                v2 = CType(Vertices.Item(0), cls3DCoord)
            Else
                v2 = CType(Vertices.Item(i + 1), cls3DCoord)

            End If

            x = x + (v1.Y * v2.Z - v1.Z * v2.Y) 'sum of X facing area
            y = y + (v1.Z * v2.X - v1.X * v2.Z) 'sum of y-facing area
            z = z + (v1.X * v2.Y - v1.Y * v2.X) 'sum of z-facing area

        Next

        Area = System.Math.Abs(System.Math.Sqrt(x * x + y * y + z * z) / 2)
        Get3DAreaAbs = Area

    End Function

    ''' <summary>
    ''' Sums the areas of triangles 0-1-2 and 1-2-3. QuadIsCoplanar uses it as the scale for its
    ''' ratio. Throws unless Vertex has exactly four entries.
    ''' </summary>
    Public Function Get3DQuadArea(ByVal Vertex() As cls3DCoord) As Single

        If UBound(Vertex) <> 3 Then
            Throw New Exception("Attempt to check Coplanarity of non-Quad 3D shape")
        End If

        Dim Vertices As New ArrayList

        Vertices.Add(Vertex(0).Clone())
        Vertices.Add(Vertex(1).Clone())
        Vertices.Add(Vertex(2).Clone())

        'ABC
        Dim Vertices2 As New ArrayList

        Vertices2.Add(Vertex(1).Clone())
        Vertices2.Add(Vertex(2).Clone())
        Vertices2.Add(Vertex(3).Clone())

        Get3DQuadArea = Get3DAreaAbs(Vertices) + Get3DAreaAbs(Vertices2)

    End Function

    'Function to check if a quad 3D face coplanar
    'This function checks if every four consecutive coordinates of a face are coplanar
    Public Function FacePointsAreAllCoplanar(ByVal cFace As clsFace, ByVal cPolyhedron As clsPolyhedron) As Boolean

        ' Fewer than four edges means at most three points, which always share a plane. Otherwise
        ' every run of four consecutive edge start vertices is checked, without wrapping past the
        ' last edge. Example: six edges give three quads, starting at edges 0, 1 and 2.
        If cFace.EdgesList.Count < 4 Then
            FacePointsAreAllCoplanar = True
            Exit Function
        End If

        Dim Edge As clsEdge
        Dim EndpointList As ArrayList
        Dim EdgeIndexWithDirection As clsEdgeIndexWithDirection

        Dim EdgeListIndex As Integer
        Dim QuadPointIndex As Integer

        EndpointList = cPolyhedron.Vertices

        For EdgeListIndex = 0 To cFace.EdgesList.Count - 4
            'This can be changed to check every 3 consecutive coordinates of a face are coincide

            Dim Vertex(3) As cls3DCoord
            For QuadPointIndex = 0 To 3
                EdgeIndexWithDirection = CType(cFace.EdgesList(EdgeListIndex + QuadPointIndex), clsEdgeIndexWithDirection)
                Edge = CType(cPolyhedron.Edges(EdgeIndexWithDirection.EdgeIndex), clsEdge)
                If EdgeIndexWithDirection.Forward Then
                    Vertex(QuadPointIndex) = CType(EndpointList.Item(Edge.Vertex1Index), cls3DCoord)
                Else
                    Vertex(QuadPointIndex) = CType(EndpointList.Item(Edge.Vertex2Index), cls3DCoord)
                End If

            Next

            If Not QuadIsCoplanar(Vertex) Then
                FacePointsAreAllCoplanar = False
                Exit Function
            End If
        Next

        FacePointsAreAllCoplanar = True

    End Function

    Public Enum eVertexAsStringOutputMode
        Text = 0
        Grid
    End Enum

    ''' <summary>
    ''' Formats one vertex in metres with six decimals. Text mode gives "index ( x , y , z )" with a
    ''' 1-based index. Grid mode gives x, y and z separated by tabs, with no index. Y is negated
    ''' before conversion.
    ''' </summary>
    Public Function VertexAsString(ByVal pVertexIndex As Integer, ByVal pVertex As cls3DCoord, ByVal pOutputMode As basGraphics.eVertexAsStringOutputMode) As String
        Dim strBuilder As New System.Text.StringBuilder

        Select Case pOutputMode
            Case eVertexAsStringOutputMode.Text
                strBuilder.Append((pVertexIndex + 1).ToString("0") & " ( ")
            Case eVertexAsStringOutputMode.Grid
        End Select

        ' VB.Format follows the current culture, so the decimal separator may be a comma.
        strBuilder.Append(VB.Format(basGeometry.ConvertAbstractToMetres(pVertex.X), "0.000000"))

        Select Case pOutputMode
            Case eVertexAsStringOutputMode.Text
                strBuilder.Append(" , ")
            Case eVertexAsStringOutputMode.Grid
                strBuilder.Append(vbTab.ToString)
        End Select

        strBuilder.Append(VB.Format(basGeometry.ConvertAbstractToMetres(-pVertex.Y), "0.000000"))

        Select Case pOutputMode
            Case eVertexAsStringOutputMode.Text
                strBuilder.Append(" , ")
            Case eVertexAsStringOutputMode.Grid
                strBuilder.Append(vbTab.ToString)
        End Select

        strBuilder.Append(VB.Format(basGeometry.ConvertAbstractToMetres(pVertex.Z), "0.000000"))

        Select Case pOutputMode
            Case eVertexAsStringOutputMode.Text
                strBuilder.Append(" )")
            Case eVertexAsStringOutputMode.Grid

        End Select

        VertexAsString = strBuilder.ToString

    End Function

    'Function to get the list of points for a given 3DFace
    Public Function FacePointsAsString(ByVal cFace As clsFace, ByVal cPolyhedron As clsPolyhedron) As String
        ' Lists each face vertex once by following the directed edges. A start vertex is written
        ' only when it does not continue from the previous edge's end. The last edge's end is
        ' skipped because it closes back to the first vertex. Example: edges 0-1, 1-2, 2-3 and 3-0
        ' give four lines numbered 1 to 4. The numbers are polyhedron vertex indices plus one, not
        ' positions in the face.
        Dim EdgeIndexWithDirection As clsEdgeIndexWithDirection

        Dim strBuilder As New System.Text.StringBuilder
        Dim Vertex As cls3DCoord

        Dim StartVertexIndx As Integer
        Dim EndVertexIndx As Integer
        Dim LastEndVertexIndx As Integer = -1

        'Iterate through the edges and vertices
        Dim Vertices As ArrayList = cPolyhedron.Vertices

        Dim EdgeListIndex As Integer
        For EdgeListIndex = 0 To cFace.EdgesList.Count - 1
            EdgeIndexWithDirection = CType(cFace.EdgesList(EdgeListIndex), clsEdgeIndexWithDirection)

            Dim Edge As clsEdge = CType(cPolyhedron.Edges(EdgeIndexWithDirection.EdgeIndex), clsEdge)

            If EdgeIndexWithDirection.Forward Then
                StartVertexIndx = Edge.Vertex1Index
                EndVertexIndx = Edge.Vertex2Index

            Else
                StartVertexIndx = Edge.Vertex2Index
                EndVertexIndx = Edge.Vertex1Index

            End If


            If LastEndVertexIndx <> StartVertexIndx Then
                Vertex = CType(Vertices.Item(StartVertexIndx), cls3DCoord)
                strBuilder.Append(basGraphics.VertexAsString(StartVertexIndx, Vertex, basGraphics.eVertexAsStringOutputMode.Text))
                strBuilder.Append(vbCrLf)
            End If

            If (EdgeListIndex < cFace.EdgesList.Count - 1) Then
                Vertex = CType(Vertices.Item(EndVertexIndx), cls3DCoord)
                strBuilder.Append(basGraphics.VertexAsString(EndVertexIndx, Vertex, basGraphics.eVertexAsStringOutputMode.Text))
                strBuilder.Append(vbCrLf)
            End If

            LastEndVertexIndx = EndVertexIndx

        Next
        FacePointsAsString = strBuilder.ToString


    End Function

    'Procedure would fill Grid with Points of Face to show to uses
    Public Sub FacePointsFillFlexCellGrid(ByVal pGrid As FlexCell.Grid, ByVal cFace As clsFace, ByVal cPolyhedron As clsPolyhedron)

        ' Rows = 1 leaves only row 0, which takes the X, Y and Z headings set below.
        pGrid.Rows = 1
        pGrid.Cols = 4
        pGrid.ScrollBars = CType(2, FlexCell.Grid.ScrollBarsEnum)
        pGrid.Column(0).Width = 80
        pGrid.Column(0).Alignment = CType(14, FlexCell.Grid.AlignmentEnum)
        pGrid.Cell(0, 1).Text = "X"
        pGrid.Column(1).Width = 100
        pGrid.Column(1).Alignment = CType(6, FlexCell.Grid.AlignmentEnum)
        pGrid.Cell(0, 2).Text = "Y"
        pGrid.Column(2).Width = 100
        pGrid.Column(2).Alignment = CType(6, FlexCell.Grid.AlignmentEnum)
        pGrid.Cell(0, 3).Text = "Z"
        pGrid.Column(3).Width = 100
        pGrid.Column(3).Alignment = CType(6, FlexCell.Grid.AlignmentEnum)

        Dim EdgeIndexWithDirection As clsEdgeIndexWithDirection

        Dim StartVertexIndx As Integer
        Dim EndVertexIndx As Integer
        Dim LastEndVertexIndx As Integer = -1

        'Iterate through the edges and vertices
        Dim Vertices As ArrayList = cPolyhedron.Vertices


        Dim EdgeListIndex As Integer
        For EdgeListIndex = 0 To cFace.EdgesList.Count - 1
            EdgeIndexWithDirection = CType(cFace.EdgesList(EdgeListIndex), clsEdgeIndexWithDirection)

            Dim Edge As clsEdge = CType(cPolyhedron.Edges(EdgeIndexWithDirection.EdgeIndex), clsEdge)
            Dim Vertex As cls3DCoord

            If EdgeIndexWithDirection.Forward Then
                StartVertexIndx = Edge.Vertex1Index
                EndVertexIndx = Edge.Vertex2Index
            Else
                StartVertexIndx = Edge.Vertex2Index
                EndVertexIndx = Edge.Vertex1Index
            End If

            ' This is the same walk as FacePointsAsString, with one grid row per vertex.
            If LastEndVertexIndx <> StartVertexIndx Then
                Vertex = CType(Vertices.Item(StartVertexIndx), cls3DCoord)
                pGrid.AddItem(basGraphics.VertexAsString(StartVertexIndx, Vertex, basGraphics.eVertexAsStringOutputMode.Grid), True)
                ' The row just added is the last one, and column 0 holds the 1-based vertex index.
                pGrid.Cell(pGrid.Rows - 1, 0).Text = VB.Format(StartVertexIndx + 1, "0")
            End If


            If (EdgeListIndex < cFace.EdgesList.Count - 1) Then
                Vertex = CType(Vertices.Item(EndVertexIndx), cls3DCoord)
                pGrid.AddItem(basGraphics.VertexAsString(EndVertexIndx, Vertex, basGraphics.eVertexAsStringOutputMode.Grid), True)
                pGrid.Cell(pGrid.Rows - 1, 0).Text = VB.Format(EndVertexIndx + 1, "0")
            End If

            LastEndVertexIndx = EndVertexIndx

        Next


    End Sub

    'Function to check if a quad is coplanar
    Public Function QuadIsCoplanar(ByVal Vertex() As cls3DCoord) As Boolean
        If UBound(Vertex) <> 3 Then
            Throw New Exception("Attempt to check Coplanarity of non-Quad 3D shape")
        End If

        Dim zTripleScalarProduct As Single
        Dim x1 As Single = 0.0
        x1 = x1 + (-Vertex(0).Z * Vertex(1).Y * Vertex(2).X)
        x1 = x1 + (Vertex(0).Y * Vertex(1).Z * Vertex(2).X)
        x1 = x1 + (Vertex(0).Z * Vertex(1).X * Vertex(2).Y)
        x1 = x1 + (-Vertex(0).X * Vertex(1).Z * Vertex(2).Y)
        x1 = x1 + (-Vertex(0).Y * Vertex(1).X * Vertex(2).Z)
        x1 = x1 + (Vertex(0).X * Vertex(1).Y * Vertex(2).Z)
        x1 = x1 + (Vertex(0).Z * Vertex(1).Y * Vertex(3).X)
        x1 = x1 + (-Vertex(0).Y * Vertex(1).Z * Vertex(3).X)
        x1 = x1 + (-Vertex(0).Z * Vertex(2).Y * Vertex(3).X)
        x1 = x1 + (Vertex(1).Z * Vertex(2).Y * Vertex(3).X)
        x1 = x1 + (Vertex(0).Y * Vertex(2).Z * Vertex(3).X)
        x1 = x1 + (-Vertex(1).Y * Vertex(2).Z * Vertex(3).X)
        x1 = x1 + (-Vertex(0).Z * Vertex(1).X * Vertex(3).Y)
        x1 = x1 + (Vertex(0).X * Vertex(1).Z * Vertex(3).Y)
        x1 = x1 + (Vertex(0).Z * Vertex(2).X * Vertex(3).Y)
        x1 = x1 + (-Vertex(1).Z * Vertex(2).X * Vertex(3).Y)
        x1 = x1 + (-Vertex(0).X * Vertex(2).Z * Vertex(3).Y)
        x1 = x1 + (Vertex(1).X * Vertex(2).Z * Vertex(3).Y)
        x1 = x1 + (Vertex(0).Y * Vertex(1).X * Vertex(3).Z)
        x1 = x1 + (-Vertex(0).X * Vertex(1).Y * Vertex(3).Z)
        x1 = x1 + (-Vertex(0).Y * Vertex(2).X * Vertex(3).Z)
        x1 = x1 + (Vertex(1).Y * Vertex(2).X * Vertex(3).Z)
        x1 = x1 + (Vertex(0).X * Vertex(2).Y * Vertex(3).Z)
        x1 = x1 + (-Vertex(1).X * Vertex(2).Y * Vertex(3).Z)

        zTripleScalarProduct = x1

        ' x1 is the full 4x4 determinant of the four points with a column of ones, which is six
        ' times the signed volume of tetrahedron 0-1-2-3. Dividing by the quad area turns it into
        ' a length close to how far Vertex(3) sits off the plane of the other three. Example: a
        ' unit square with Vertex(3) lifted by 0.01 gives a ratio of about 0.01, which fails a
        ' tolerance of 0.005. COPLANAR_TOLERANCE_3D is read from settings when the module is first
        ' used, so a later change to the setting only takes effect if the field is reassigned.
        Dim dirArea As Single
        ' If the quad has zero area the division gives NaN or infinity, and the comparison is then
        ' False, so a collapsed quad is never reported as coplanar.
        dirArea = Get3DQuadArea(Vertex)

        'ABC
        Dim Ratio As Single = System.Math.Abs(zTripleScalarProduct) / dirArea

        'Is it coplanar?
        QuadIsCoplanar = (Ratio <= COPLANAR_TOLERANCE_3D)


    End Function

    ''' <summary>
    ''' Transforms the path that was passed in and returns that same object, so the caller's path is
    ''' changed. TransformGraphicsPathToWorldFromAbstract does the same work on a copy.
    ''' </summary>
    Public Function TransformToWorld(ByVal GraphicsPathWorld As GraphicsPath, ByVal Transforms As clsTransforms) As GraphicsPath
        GraphicsPathWorld.Transform(Transforms.PanningMatrix)
        GraphicsPathWorld.Transform(Transforms.ZoomMatrix)
        GraphicsPathWorld.Transform(Transforms.InverseOriginMatrix)

        TransformToWorld = GraphicsPathWorld
    End Function

    Public Function TransformGraphicsPathToWorldFromAbstract(ByVal pPath As GraphicsPath, ByVal pTransforms As clsTransforms) As GraphicsPath
        Dim pPathClone As GraphicsPath = CType(pPath.Clone(), GraphicsPath)

        pPathClone.Transform(pTransforms.PanningMatrix)
        pPathClone.Transform(pTransforms.ZoomMatrix)
        pPathClone.Transform(pTransforms.InverseOriginMatrix)
        TransformGraphicsPathToWorldFromAbstract = pPathClone
    End Function

    ''' <summary>
    ''' This is the exact inverse of TransformGraphicsPathToWorldFromAbstract: inverse matrices
    ''' applied in reverse order. Changing the order of one requires changing the other.
    ''' </summary>
    Public Function TransformGraphicsPathToAbstractFromWorld(ByVal pPath As GraphicsPath, ByVal pTransforms As clsTransforms) As GraphicsPath
        Dim pPathClone As GraphicsPath = CType(pPath.Clone(), GraphicsPath)

        pPathClone.Transform(pTransforms.OriginMatrix)
        pPathClone.Transform(pTransforms.InverseZoomMatrix)
        pPathClone.Transform(pTransforms.InversePanningMatrix)
        TransformGraphicsPathToAbstractFromWorld = pPathClone
    End Function

    ''' <summary>
    ''' pointFArray must hold at least four points. The corners are written in the order (x, y), (x
    ''' + width, y), (x + width, y + height), (x, y + height).
    ''' </summary>
    Public Sub CreateRectangle(ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByRef pointFArray() As PointF)
        pointFArray(0).X = x
        pointFArray(0).Y = y

        pointFArray(1).X = x + width
        pointFArray(1).Y = y

        pointFArray(2).X = x + width
        pointFArray(2).Y = y + height

        pointFArray(3).X = x
        pointFArray(3).Y = y + height
    End Sub
    ''' <summary>
    ''' Nothing or an empty array leaves both spans at 0. Example: (1,5) and (4,2) give spans of 3
    ''' and 3.
    ''' </summary>
    Public Sub GetSpanDeltaXYFromPointFArr(ByVal pPoints() As PointF, ByRef pOutSpanDeltaX As Single, ByRef pOutSpanDeltaY As Single)
        Dim minX, minY, maxX, maxY As Single

        minX = 0 : minY = 0 : maxX = 0 : maxY = 0
        pOutSpanDeltaX = 0 : pOutSpanDeltaY = 0
        If pPoints IsNot Nothing AndAlso pPoints.Length > 0 Then
            minX = pPoints(0).X : minY = pPoints(0).Y
            maxX = pPoints(0).X : maxY = pPoints(0).Y
            For i As Integer = 0 To UBound(pPoints)
                Dim pt As PointF = pPoints(i)
                If pt.X < minX Then
                    minX = pt.X
                End If
                If pt.Y < minY Then
                    minY = pt.Y
                End If
                If pt.X > maxX Then
                    maxX = pt.X
                End If
                If pt.Y > maxY Then
                    maxY = pt.Y
                End If
            Next
            pOutSpanDeltaX = System.Math.Abs(maxX - minX) : pOutSpanDeltaY = System.Math.Abs(maxY - minY)
        End If
    End Sub
    ''' <summary>
    ''' Both outputs are always assigned. With Nothing or an empty list they stay as freshly
    ''' constructed coordinates.
    ''' </summary>
    Public Sub GetBoundingBox(ByVal pListPoints3D As ArrayList, ByRef pOutPoint3DMin As cls3DCoord, ByRef pOutPoint3DMax As cls3DCoord)
        pOutPoint3DMin = New cls3DCoord
        pOutPoint3DMax = New cls3DCoord
        If pListPoints3D IsNot Nothing AndAlso pListPoints3D.Count > 0 Then
            Dim currentPoint As cls3DCoord = CType(pListPoints3D.Item(0), cls3DCoord)
            pOutPoint3DMin = currentPoint.Clone()
            pOutPoint3DMax = currentPoint.Clone()
            For i As Integer = 0 To pListPoints3D.Count - 1
                currentPoint = CType(pListPoints3D.Item(i), cls3DCoord)
                If currentPoint.X < pOutPoint3DMin.X Then
                    pOutPoint3DMin.X = currentPoint.X
                End If
                If currentPoint.X > pOutPoint3DMax.X Then
                    pOutPoint3DMax.X = currentPoint.X
                End If
                If currentPoint.Y < pOutPoint3DMin.Y Then
                    pOutPoint3DMin.Y = currentPoint.Y
                End If
                If currentPoint.Y > pOutPoint3DMax.Y Then
                    pOutPoint3DMax.Y = currentPoint.Y
                End If
                If currentPoint.Z < pOutPoint3DMin.Z Then
                    pOutPoint3DMin.Z = currentPoint.Z
                End If
                If currentPoint.Z > pOutPoint3DMax.Z Then
                    pOutPoint3DMax.Z = currentPoint.Z
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Scales the normal by COLLISION_DETECTION_NORMAL_TOLERANCE, so a unit normal gives an offset
    ''' of 0.02 abstract units. Example: (0,0,1) gives (0,0,0.02).
    ''' </summary>
    Public Function CalculateCollisionDetectionNormal(ByVal UnitNormal As cls3DCoord) As cls3DCoord

        Dim CollisionDetectionNormal_Renamed As New cls3DCoord(UnitNormal.X * COLLISION_DETECTION_NORMAL_TOLERANCE, _
            UnitNormal.Y * COLLISION_DETECTION_NORMAL_TOLERANCE, UnitNormal.Z * COLLISION_DETECTION_NORMAL_TOLERANCE)

        Return CollisionDetectionNormal_Renamed

    End Function


    ''' <summary>
    ''' Moves a copy of the triangle by the offset normal, then pulls each corner inward with
    ''' ShrinkTriangleVertex.
    ''' </summary>
    Public Function AdjustTriangleForCollisionDetection(ByVal cTriangle3D As clsTriangle3D, ByVal CollisionDetectionNormal As cls3DCoord) As clsTriangle3D
        Dim AdjustedTriangle3D As clsTriangle3D = cTriangle3D.Clone()
        Dim Counter As Integer

        For Counter = 0 To 2
            AdjustedTriangle3D.Vertices3D(Counter).X = AdjustedTriangle3D.Vertices3D(Counter).X + CollisionDetectionNormal.X
            AdjustedTriangle3D.Vertices3D(Counter).Y = AdjustedTriangle3D.Vertices3D(Counter).Y + CollisionDetectionNormal.Y
            AdjustedTriangle3D.Vertices3D(Counter).Z = AdjustedTriangle3D.Vertices3D(Counter).Z + CollisionDetectionNormal.Z
        Next

        ' The corners are updated one at a time. Vertex 1 is shrunk against the already moved
        ' vertex 0, and vertex 2 against both, so reordering these lines shifts the result
        ' slightly.
        AdjustedTriangle3D.Vertices3D(0) = ShrinkTriangleVertex(AdjustedTriangle3D.Vertices3D(0), _
                                            AdjustedTriangle3D.Vertices3D(1), AdjustedTriangle3D.Vertices3D(2))
        AdjustedTriangle3D.Vertices3D(1) = ShrinkTriangleVertex(AdjustedTriangle3D.Vertices3D(1), _
                                            AdjustedTriangle3D.Vertices3D(0), AdjustedTriangle3D.Vertices3D(2))
        AdjustedTriangle3D.Vertices3D(2) = ShrinkTriangleVertex(AdjustedTriangle3D.Vertices3D(2), _
                                            AdjustedTriangle3D.Vertices3D(0), AdjustedTriangle3D.Vertices3D(1))
        AdjustTriangleForCollisionDetection = AdjustedTriangle3D

    End Function
    Public Function GetIntraZoneTriangleForCollisionDetection(ByVal cTriangle3D As clsTriangle3D, ByVal CollisionDetectionNormal As cls3DCoord) As clsTriangle3D
        'this returns the SAME triangle but with a normal added and then removed from each coordinate
        'the SAME triangle will be shared with the zone face and will then be adjusted by the normal distance in the opposite direction
        'the adjusted triangle will be added to the intra zone triangle. This adjusted triangle therefore shares the edges internal to the face
        Dim ModifiedTriangle3D As clsTriangle3D = cTriangle3D.Clone()
        Dim Counter As Integer

        For Counter = 0 To 2
            ModifiedTriangle3D.Vertices3D(Counter).X = ModifiedTriangle3D.Vertices3D(Counter).X - CollisionDetectionNormal.X
            ModifiedTriangle3D.Vertices3D(Counter).Y = ModifiedTriangle3D.Vertices3D(Counter).Y - CollisionDetectionNormal.Y
            ModifiedTriangle3D.Vertices3D(Counter).Z = ModifiedTriangle3D.Vertices3D(Counter).Z - CollisionDetectionNormal.Z
        Next

        GetIntraZoneTriangleForCollisionDetection = ModifiedTriangle3D

    End Function


    ''' <summary>
    ''' Steps from Vertex1 along each adjacent side by the result of
    ''' ReduceToUnit(COLLISION_DETECTION_TRIANGLE_SHRINK_AMOUNT). It returns the midpoint of the two
    ''' stepped points, which lies inside the corner at Vertex1.
    ''' </summary>
    Private Function ShrinkTriangleVertex(ByVal Vertex1 As cls3DCoord, ByVal Vertex2 As cls3DCoord, _
                                        ByVal Vertex3 As cls3DCoord) As cls3DCoord
        Dim TriangleSide12Vector As New cls3DCoord
        Dim TriangleSide13Vector As New cls3DCoord

        TriangleSide12Vector.X = Vertex2.X - Vertex1.X
        TriangleSide13Vector.X = Vertex3.X - Vertex1.X
        TriangleSide12Vector.Y = Vertex2.Y - Vertex1.Y
        TriangleSide13Vector.Y = Vertex3.Y - Vertex1.Y
        TriangleSide12Vector.Z = Vertex2.Z - Vertex1.Z
        TriangleSide13Vector.Z = Vertex3.Z - Vertex1.Z

        TriangleSide12Vector = TriangleSide12Vector.ReduceToUnit(COLLISION_DETECTION_TRIANGLE_SHRINK_AMOUNT)
        TriangleSide13Vector = TriangleSide13Vector.ReduceToUnit(COLLISION_DETECTION_TRIANGLE_SHRINK_AMOUNT)

        'Return a triangle where Vertices are Vertex1 plus 2*TriangleSideVector
        Dim Vector1 As cls3DCoord = Vertex1.Clone
        Dim Vector2 As cls3DCoord = Vertex1.Clone

        Vector1.X = Vector1.X + TriangleSide12Vector.X
        Vector1.Y = Vector1.Y + TriangleSide12Vector.Y
        Vector1.Z = Vector1.Z + TriangleSide12Vector.Z
        Vector2.X = Vector2.X + TriangleSide13Vector.X
        Vector2.Y = Vector2.Y + TriangleSide13Vector.Y
        Vector2.Z = Vector2.Z + TriangleSide13Vector.Z

        Dim CentriodOfShrunkVector_Renamed As New cls3DCoord
        CentriodOfShrunkVector_Renamed.X = (Vector1.X + Vector2.X) / 2
        CentriodOfShrunkVector_Renamed.Y = (Vector1.Y + Vector2.Y) / 2
        CentriodOfShrunkVector_Renamed.Z = (Vector1.Z + Vector2.Z) / 2

        Return CentriodOfShrunkVector_Renamed

    End Function


    Private m_RandomRayGenerator As New System.Random()

    ''' <summary>
    ''' u is uniform in [-1, 1] and becomes z, and the angle is uniform around the axis. Together
    ''' they spread directions evenly over the sphere, and the result is scaled to length Radius.
    ''' Example: u = 0 gives a ray in the XY plane.
    ''' </summary>
    Public Function RandomRay(ByVal Radius As Single) As cls3DCoord
        Dim V_Renamed As New cls3DCoord
        Dim RandomGenerator As System.Random = m_RandomRayGenerator
        Dim u As Double = 2 * RandomGenerator.NextDouble() - 1
        Dim t As Double = 2 * System.Math.PI * RandomGenerator.NextDouble()
        Dim r As Double = System.Math.Sqrt(1 - u * u)

        Dim x As Double = r * System.Math.Cos(t)
        Dim y As Double = r * System.Math.Sin(t)
        Dim z As Double = u

        V_Renamed.X = CType(Radius * x, Single)
        V_Renamed.Y = CType(Radius * y, Single)
        V_Renamed.Z = CType(Radius * z, Single)

        Return V_Renamed

    End Function

    Public Function AddVec(ByVal Vector1 As cls3DCoord, ByVal Vector2 As cls3DCoord) As cls3DCoord
        Dim Result As New cls3DCoord(Vector1.X + Vector2.X, Vector1.Y + Vector2.Y, _
                                            Vector1.Z + Vector2.Z)
        Return Result
    End Function

    ''' <summary>
    ''' Returns Vector1 minus Vector2 as a new coordinate, so the argument order matters.
    ''' </summary>
    Public Function SubVec(ByVal Vector1 As cls3DCoord, ByVal Vector2 As cls3DCoord) As cls3DCoord
        Dim Result As New cls3DCoord(Vector1.X - Vector2.X, Vector1.Y - Vector2.Y, _
                                            Vector1.Z - Vector2.Z)
        Return Result

    End Function
    Public Sub PointFAssign(ByRef pDst As PointF, ByRef pSrc As PointF)
        pDst.X = pSrc.X
        pDst.Y = pSrc.Y
    End Sub
    Public Sub PointFAssign(ByRef pDst As PointF, ByVal pX As Single, ByVal pY As Single)
        pDst.X = pX
        pDst.Y = pY
    End Sub
    ''' <summary>
    ''' Both coordinates must be exactly equal, with no tolerance. Every item must be a PointF, or
    ''' the unboxing throws.
    ''' </summary>
    Public Function PointFInArrayList(ByVal pList As ArrayList, ByVal pPointF As PointF) As Boolean
        Dim bDuplicate As Boolean = False
        For i As Integer = 0 To pList.Count - 1
            Dim workPt As New PointF : PointFAssign(workPt, DirectCast(pList.Item(i), PointF))
            If workPt.X = pPointF.X And workPt.Y = pPointF.Y Then
                bDuplicate = True : Exit For
            End If
        Next i
        Return bDuplicate
    End Function
    Public Function PointFInArrayList(ByVal pList As ArrayList, ByVal pX As Single, ByVal pY As Single) As Boolean
        Dim bDuplicate As Boolean = False
        For i As Integer = 0 To pList.Count - 1
            Dim workPt As New PointF : PointFAssign(workPt, DirectCast(pList.Item(i), PointF))
            If workPt.X = pX And workPt.Y = pY Then
                bDuplicate = True : Exit For
            End If
        Next i
        Return bDuplicate
    End Function

    'SegSegInt for int/double typed values - It does not need to return 1 on 1 point then 0 on point for this case. (Actually int here is float!!)
    Public Function SegSegInt(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF, _
        ByVal d As PointF, ByRef p As PointF) As GraphicsOperations_ReturnCode

        ' Parametric test of segment ab against segment cd. r is the fraction along ab and s the
        ' fraction along cd at the crossing of the two lines. p is always set from r, even when
        ' the result is zero. Example: a (0,0), b (2,0), c (1,-1) and d (1,1) give denom -4, r
        ' 0.5, s 0.5, the code one and p (1,0).
        Dim r, s As Double 'proportion of intersection distance
        Dim denom As Double

        SegSegInt = GraphicsOperations_ReturnCode.QuestionMark 'just in case error
        denom = CDbl(a.X) * (d.Y - c.Y) + _
                    CDbl(b.X) * (c.Y - d.Y) + _
                    CDbl(d.X) * (b.Y - a.Y) + _
                    CDbl(c.X) * (a.Y - b.Y)

        ' A zero denominator means the lines are parallel or ab has zero length, and ParallelInt
        ' then handles any overlap.
        If denom = 0 Then
            SegSegInt = ParallelInt(a, b, c, d, p)
            Exit Function
        End If

        r = CDbl(a.X) * (d.Y - c.Y) + _
            CDbl(c.X) * (a.Y - d.Y) + _
            CDbl(d.X) * (c.Y - a.Y)
        ' These comparisons run before the division, so r = 0 or r = denom means exactly the start
        ' or the end of ab.
        If (r = 0 Or r = denom) Then
            SegSegInt = GraphicsOperations_ReturnCode.v_small
        End If
        r = r / denom

        s = -(CDbl(a.X) * (c.Y - b.Y) + _
            CDbl(b.X) * (a.Y - c.Y) + _
            CDbl(c.X) * (b.Y - a.Y))
        If (s = 0 Or s = denom) Then
            SegSegInt = GraphicsOperations_ReturnCode.v_small
        End If
        s = s / denom

        ' Both fractions strictly inside 0..1 is a proper crossing, and either fraction outside
        ' 0..1 gives zero. What remains is an endpoint touch, which keeps v_small.
        If (0 < r And r < 1 And 0 < s And s < 1) Then
            SegSegInt = GraphicsOperations_ReturnCode.one
            'vertex of first triangle pierces side of second triangle
        ElseIf (0 > r Or r > 1 Or 0 > s Or s > 1) Then
            SegSegInt = GraphicsOperations_ReturnCode.zero
        End If

        'The values r and s are ratios along the lines that determine
        'the start/end points of the lines respectively; thus, if r=0 it
        'means one intersection point is the start of the first line - similarly
        'if s=0 then one intersection point is theh start of the second line -
        'and if r=1 or s=1 then an intersection point is the end of line 1 or
        'line 2 respectively.  These values of r and/or s effectively rely on
        'exact floating point comparisons to 0 or 1, an undesireable
        'feature for numerical accuracy reasons.
        p.X = CType(a.X + r * (b.X - a.X), Single)
        p.Y = CType(a.Y + r * (b.Y - a.Y), Single)
    End Function

    ''' <summary>
    ''' Called when ab and cd are parallel, and only collinear overlaps count. p is the first of c,
    ''' d, a, b found on the other segment, so for an overlap it is one end of the shared part.
    ''' Example: a (0,0), b (4,0), c (2,0) and d (6,0) give p = c.
    ''' </summary>
    Public Function ParallelInt(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF, _
        ByVal d As PointF, ByRef p As PointF) As GraphicsOperations_ReturnCode

        If Not Collinear(a, b, c) Then
            ParallelInt = GraphicsOperations_ReturnCode.zero
        ElseIf Between(a, b, c) Then
            PointFAssign(p, c)
            ParallelInt = GraphicsOperations_ReturnCode.e_small
        ElseIf Between(a, b, d) Then
            PointFAssign(p, d)
            ParallelInt = GraphicsOperations_ReturnCode.e_small
        ElseIf Between(c, d, a) Then
            PointFAssign(p, a)
            ParallelInt = GraphicsOperations_ReturnCode.e_small
        ElseIf Between(c, d, b) Then
            PointFAssign(p, b)
            ParallelInt = GraphicsOperations_ReturnCode.e_small
        Else
            ParallelInt = GraphicsOperations_ReturnCode.zero
        End If
    End Function

    'Finds the intersection point, if any, between the line
    'determined by the points A and B and the triangle determined
    ' by the points C, D, and E.  The Triangle ABC is assumed to be consistently
    ' oriented as are triangle BAD and ACE. This will be the case if, in addition
    ' to standard face rules (outward surface having anticlockwise orientation)
    ' all calculations were carried out with respect to a global right hand
    ' co-ordinate system which preserves orientation.  A and B point outward
    ' with respect to the face and C, D and E are in the plane of the face
    '
    ' SegTriInt returns 0 if there is no intersection point, 1 if exactly one
    ' vertex of the first triangle pierces the interior of the second triangle
    ' and the intersection point is returned in p, 2 if a vertex of the first
    ' triangle pierces the side MN of the second triangle, p is returned
    ' as the point M, 5  if the intersection is a segment of length 0 due to error,
    ' and 3  if none of the above conditions, i.e. intersection is apparently no
    ' point or segment
    Public Function SegTriInt(ByVal cTriangle As clsTriangle3D, ByVal Point3DToTest As cls3DCoord, _
        ByVal RayPoint As cls3DCoord, ByRef IntersectionPoint As cls3DCoord) As GraphicsOperations_ReturnCode

        ' Classifies the segment from Point3DToTest to RayPoint against the triangle. Codes from
        ' InTri3D (V_BIG, E_BIG, F_BIG, zero) describe an endpoint lying on the triangle. Codes
        ' from SegTriCross (v_small, e_small, f_small, p, zero) describe the segment passing
        ' through it. IsLineIn3DTriangle and GetTruncatedIntersectionLine accept only the small
        ' codes.
        Dim m As Integer
        'find the projection of the triangle ABC and the ray AB onto
        'one of the coordinate planes removing the largest component of the normal
        Dim returncode As GraphicsOperations_ReturnCode = SegPlaneInt(cTriangle, Point3DToTest, _
            RayPoint, IntersectionPoint, m)
        'find the intersection of the projected line in the plane and the
        ' projected triangle
        Select Case returncode
            ' An endpoint lies in the plane, so the only question is whether that point is inside
            ' the triangle, tested in 2D after dropping axis m.
            Case GraphicsOperations_ReturnCode.q
                SegTriInt = InTri3D(cTriangle, m, Point3DToTest)
            Case GraphicsOperations_ReturnCode.r
                SegTriInt = InTri3D(cTriangle, m, RayPoint)
            Case GraphicsOperations_ReturnCode.p
                SegTriInt = GraphicsOperations_ReturnCode.p
            Case GraphicsOperations_ReturnCode.zero
                SegTriInt = GraphicsOperations_ReturnCode.zero
            ' The segment crosses the plane strictly between its ends, so SegTriCross decides
            ' whether the crossing falls within the triangle.
            Case GraphicsOperations_ReturnCode.one
                SegTriInt = SegTriCross(cTriangle, Point3DToTest, RayPoint)
            Case Else
                Throw New Exception("Internal Error - Invalid value returned from SegPlaneInt")
        End Select

    End Function

    'Returns in p the intersection of a ray from A through B with a
    'plane through the points C, D, and E.  Return value is one of the
    'following:
    'zero If there is no intersection
    'one If there is a unique intersection
    'p    If the ray is in the plane (lies on)
    '
    'q    If A lies in the plane of the triangle
    'r    If B lies in the plane of the triangle
    'Also computes m, an integer whose absolute value is the largest
    'component of the normal to the plane
    Public Function SegPlaneInt(ByVal cTriangle As clsTriangle3D, ByVal Point3DToTest As cls3DCoord, _
     ByVal RayPoint As cls3DCoord, ByVal IntersectionPoint As cls3DCoord, ByRef m As Integer) As GraphicsOperations_ReturnCode

        ' Intersects the line through Point3DToTest (A) and RayPoint (B) with the triangle's
        ' plane. IntersectionPoint is an object reference passed by value, so its fields are
        ' written in the caller's object. It is written whenever the line is not parallel, even
        ' when the hit lies outside the segment.
        Dim denom, num As Double
        Dim Normal As cls3DCoord = Nothing

        m = PlaneCoeff(cTriangle, Normal, denom)
        ' num is zero exactly when A lies on the plane. With r = num / ((B - A) dot N), the hit
        ' point is A + r(B - A). Example: N (0,0,1), D 2, A at z 0 and B at z 4 give r 0.5, a hit
        ' at z 2 and the code one.
        num = denom - Point3DToTest.DotProduct(Normal)
        Dim SubVec_Renamed As cls3DCoord = SubVec(RayPoint, Point3DToTest)
        Dim DotProduct2_Renamed As Double = SubVec_Renamed.DotProduct(Normal)
        ' A zero denominator means the segment is parallel to the plane. It lies in the plane (p)
        ' if A is on it, and otherwise never meets it (zero).
        If (DotProduct2_Renamed = 0) Then
            If (num = 0) Then
                SegPlaneInt = GraphicsOperations_ReturnCode.p
            Else
                SegPlaneInt = GraphicsOperations_ReturnCode.zero
            End If
        Else
            Dim r_Renamed As Double = num / DotProduct2_Renamed
            IntersectionPoint.X = CType(Point3DToTest.X + r_Renamed * (RayPoint.X - Point3DToTest.X), Single)
            IntersectionPoint.Y = CType(Point3DToTest.Y + r_Renamed * (RayPoint.Y - Point3DToTest.Y), Single)
            IntersectionPoint.Z = CType(Point3DToTest.Z + r_Renamed * (RayPoint.Z - Point3DToTest.Z), Single)
            ' The tests are exact: only 0 < r < 1 counts as a crossing. num of zero means A is on
            ' the plane (q). num equal to the denominator means r is 1, so B is on the plane (r).
            ' Hits beyond the segment give zero.
            If (0 < r_Renamed And r_Renamed < 1) Then
                SegPlaneInt = GraphicsOperations_ReturnCode.one
            ElseIf (num = 0) Then
                SegPlaneInt = GraphicsOperations_ReturnCode.q
            ElseIf (num = DotProduct2_Renamed) Then
                SegPlaneInt = GraphicsOperations_ReturnCode.r
            Else
                SegPlaneInt = GraphicsOperations_ReturnCode.zero
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the index (0 for X, 1 for Y, 2 for Z) of the largest normal component. D is set to
    ''' vertex 0 dot Normal, so every point P on the plane satisfies P dot Normal = D. Normal is not
    ''' unit length. Dropping axis m keeps the projected triangle as large as possible. Ties keep
    ''' the earlier axis, and a zero normal gives 0. Example: normal (1, -3, 2) gives 1.
    ''' </summary>
    Public Function PlaneCoeff(ByVal cTriangle As clsTriangle3D, ByRef Normal As cls3DCoord, ByRef D As Double) As Integer

        'for self
        Dim Max As Double = 0
        Dim m_Renamed As Integer = 0
        Dim Temp As Double
        Normal = NormalVec(cTriangle.Vertices3D(0), cTriangle.Vertices3D(1), cTriangle.Vertices3D(2))
        D = cTriangle.Vertices3D(0).DotProduct(Normal)

        Temp = Math.Abs(Normal.X)
        If Temp > Max Then
            Max = Temp
            m_Renamed = 0
        End If

        Temp = Math.Abs(Normal.Y)
        If Temp > Max Then
            Max = Temp
            m_Renamed = 1
        End If

        Temp = Math.Abs(Normal.Z)
        If Temp > Max Then
            Max = Temp
            m_Renamed = 2
        End If

        Return m_Renamed

    End Function

    Public Function InTri3D(ByVal cTriangle As clsTriangle3D, ByVal m As Integer, _
    ByVal Point3DToTest As cls3DCoord) As GraphicsOperations_ReturnCode

        'local variables
        Dim i, j As Integer
        Dim Point2DToTest As New cls3DCoord
        Dim tp_Renamed(3) As cls3DCoord
        'triangle in 2space

        tp_Renamed(0) = New cls3DCoord
        tp_Renamed(1) = New cls3DCoord
        tp_Renamed(2) = New cls3DCoord

        'project out coordinate m in both p and q
        j = 0
        ' Copies the two coordinates other than m into slots 0 and 1 of each point, in axis order.
        ' AreaSign reads only X and Y, so slots 0 and 1 must be the ones filled. Example: m = 0
        ' keeps Y and Z.
        For i = 0 To 2
            If (i <> m) Then
                Point2DToTest(j) = Point3DToTest(i)
                For k As Integer = 0 To 2
                    tp_Renamed(k)(j) = cTriangle.Vertices3D(k)(i)
                Next
                j = j + 1
            End If
        Next

        Return InTri2D(tp_Renamed, Point2DToTest)

    End Function

    'Determines if P is in triangle tri
    ' assumes counterclockwise orientation of triangle
    ' Return code is one of:
    '1) V_BIG if P corresponds to a vertex of T which is large
    '2) E_BIG if P lies on an edge of T which is large
    '3) F_BIG if P lies in the interior of T and is a large face
    '4) Otherwise 5 or 0 depending on whether oriented area is 0 or not so small
    'The determinant could also be calculated as a complicated numerical
    ' expansion.  Points which are extremely close would need to be tested for
    'any smallness of the triangle using these methods.  However, a safer
    'method of testing first if all areas are equal to Zero then function
    ' throws an exception otherwise another test of each face area could be
    'performed as follows. Allow nTolerances limits for joined areas of triangles
    Function InTri2D(ByVal Tp() As cls3DCoord, ByVal Point3DToTest As cls3DCoord) As GraphicsOperations_ReturnCode

        Dim i, j, k As Integer

        'First compute all three areas
        i = AreaSign(Point3DToTest, Tp(0), Tp(1))
        j = AreaSign(Point3DToTest, Tp(1), Tp(2))
        k = AreaSign(Point3DToTest, Tp(2), Tp(0))

        ' Each of i, j and k gives the side of the point relative to one directed edge. One zero
        ' with the other two of equal sign puts the point on that edge. Accepting both
        ' all-positive and all-negative lets either winding of the triangle work.
        If (i = 0) And (j > 0) And (k > 0) Or _
          (j = 0) And (i > 0) And (k > 0) Or _
          (k = 0) And (i > 0) And (j > 0) Then

            InTri2D = GraphicsOperations_ReturnCode.E_BIG

        ElseIf (i = 0) And (j < 0) And (k < 0) Or _
        (j = 0) And (i < 0) And (k < 0) Or _
        (k = 0) And (i < 0) And (j < 0) Then

            InTri2D = GraphicsOperations_ReturnCode.E_BIG

        ElseIf (i > 0) And (j > 0) And (k > 0) Or _
            (i < 0) And (j < 0) And (k < 0) Then

            ' All three signs equal puts the point strictly inside, whichever way the triangle is
            ' wound.
            InTri2D = GraphicsOperations_ReturnCode.F_BIG

        ElseIf (i = 0) And (j = 0) And (k = 0) Then

            ' All three zero happens only when the projected triangle has no area, so no side test
            ' is possible.
            Throw New Exception("Internal Error - Areas are all 0 for triangle.")

        ElseIf (i = 0) And (j = 0) Or _
            (i = 0) And (k = 0) Or _
            (j = 0) And (k = 0) Then
            ' Two zeros put the point on two edge lines at once, which is their shared vertex. One
            ' zero with mixed signs falls through to zero: the point is on an edge's line but
            ' beyond the triangle.
            InTri2D = GraphicsOperations_ReturnCode.V_BIG

        Else
            InTri2D = GraphicsOperations_ReturnCode.zero

        End If
    End Function

    'Returns the sign of twice the signed area of the triangle ABC,
    'with vertices occurring in counterclockwise order.
    '1 If signed area is large and positive
    '0 If signed area is zero or too small to be reliable
    '-1 If signed area is large and Negative
    Function AreaSign(ByVal a As cls3DCoord, ByVal b As cls3DCoord, ByVal c As cls3DCoord) As Integer
        'use of big error tests here is motivated because the area will
        'be tested against an epsilon of magnitude approx that of REAL_EPSILON
        Dim Area2 As Single = (b.X - a.X) * (c.Y - a.Y) - (c.X - a.X) * (b.Y - a.Y)

        'If a < 0 then area changes sign as expected - If a = 0 then not dependable
        Dim Sign As Integer = System.Math.Sign(System.Math.Round(Area2, 6))
        ' Area2 was rounded to 6 decimals before its sign was taken, so any twice-area smaller
        ' than 0.0000005 in size counts as collinear. Example: 0.0000004 gives 0 and 0.000002
        ' gives 1. VolumeSign applies no such tolerance.
        Return Sign

    End Function

    'calculations.c
    'Oriented angle made between the segment from a to b, projected
    'onto the coordinate plane normal to the normal to the plane containing
    'triangle cbe.  In 2-space, where the coordinate plane is a line,
    'the dihedral angle is 180 degrees, or PI radians. In 4-space
    'there are a large range of possible angles for a given face and a
    'given line formed by the intersection of two planes (normals to
    'the coordinate faces.
    Public Function SegTriCross(ByVal cTriangle As clsTriangle3D, ByVal Point3DToTest As cls3DCoord, _
        ByVal RayPoint As cls3DCoord) As GraphicsOperations_ReturnCode

        ' Each VolumeSign is the orientation of the tetrahedron made of A, one triangle edge and
        ' B, which tells on which side of that edge the line AB passes. All three equal means the
        ' segment goes through the interior, and mixed signs mean it misses. With zeros, two zeros
        ' mean a vertex and one zero means an edge. Both all-positive and all-negative are
        ' accepted, so neither the winding nor the segment direction matters.
        Dim i As Integer = VolumeSign(Point3DToTest, cTriangle.Vertices3D(0), cTriangle.Vertices3D(1), _
            RayPoint)
        Dim j As Integer = VolumeSign(Point3DToTest, cTriangle.Vertices3D(1), cTriangle.Vertices3D(2), RayPoint)
        Dim k As Integer = VolumeSign(Point3DToTest, cTriangle.Vertices3D(2), cTriangle.Vertices3D(0), RayPoint)

        If (i > 0) And (j > 0) And (k > 0) Or _
        (i < 0) And (j < 0) And (k < 0) Then

            SegTriCross = GraphicsOperations_ReturnCode.f_small

        ElseIf ((i > 0) Or (j > 0) Or (k > 0)) And ((i < 0) Or (j < 0) Or _
            (k < 0)) Then

            'no intersection
            SegTriCross = GraphicsOperations_ReturnCode.zero

        ElseIf (i = 0) And (j = 0) And (k = 0) Then
            ' All three zero happens only when the segment and the triangle are coplanar or the
            ' triangle is degenerate, so there is no single crossing point.
            SegTriCross = GraphicsOperations_ReturnCode.p
            'ray intersects triangle
        ElseIf (i = 0) And (j = 0) Or _
            (i = 0) And (k = 0) Or _
            (j = 0) And (k = 0) Then
            'ray intersects vertex
            SegTriCross = GraphicsOperations_ReturnCode.v_small
        ElseIf (i = 0) Or (j = 0) Or (k = 0) Then
            SegTriCross = GraphicsOperations_ReturnCode.e_small

        Else
            Throw New Exception("Internal Error - SegTriCross Error 2")

        End If

    End Function

    'Computes the sign of the volume of the tetrahedron in four-space
    'whose vertices are a b c d.
    'Output is:
    ' 1 if volume is positive
    ' 0 if coplanar
    '-1 if volume is negative
    Function VolumeSign(ByVal a As cls3DCoord, ByVal b As cls3DCoord, _
         ByVal c As cls3DCoord, ByVal d As cls3DCoord) As Integer

        ' Sign of the determinant of a - d, b - d and c - d, which is six times the signed volume
        ' of tetrahedron a b c d. The coordinates are widened to Double, but the sign is compared
        ' with exact zero. Example: a (0,0,1), b (1,0,0), c (0,1,0) and d (0,0,0) give a sum of 1
        ' and a result of 1.
        Dim sum As Double

        Dim adx As Double = a.X
        Dim ady As Double = a.Y
        Dim adz As Double = a.Z
        Dim bdx As Double = b.X
        Dim bdy As Double = b.Y
        Dim bdz As Double = b.Z
        Dim cdx As Double = c.X
        Dim cdy As Double = c.Y
        Dim cdz As Double = c.Z
        Dim ddx As Double = d.X
        Dim ddy As Double = d.Y
        Dim ddz As Double = d.Z

        Dim bdx_ddx As Double
        Dim bdy_ddy As Double
        Dim bdz_ddz As Double
        Dim cdx_ddx As Double
        Dim cdy_ddy As Double
        Dim cdz_ddz As Double

        'Compute 3 x 3 determinant's
        bdx_ddx = bdx - ddx
        bdy_ddy = bdy - ddy
        bdz_ddz = bdz - ddz
        cdx_ddx = cdx - ddx
        cdy_ddy = cdy - ddy
        cdz_ddz = cdz - ddz

        sum = (adz - ddz) * (bdx_ddx * cdy_ddy - bdy_ddy * cdx_ddx) + _
              (ady - ddy) * (bdz_ddz * cdx_ddx - bdx_ddx * cdz_ddz) + _
              (adx - ddx) * (bdy_ddy * cdz_ddz - bdz_ddz * cdy_ddy)
        'Assign a return value
        If sum > 0.0 Then
            VolumeSign = 1
        ElseIf sum < 0.0 Then
            VolumeSign = -1
        Else
            VolumeSign = 0 'since sum = 0.0
        End If

    End Function

    'Returns the centroid of the triangle determined by v0, v1 and v2.
    'Cent is returned as the centroid as 3 vectors.
    Public Function Get3DTriangleCentre(ByVal v0 As cls3DCoord, ByVal v1 As cls3DCoord, ByVal v2 As cls3DCoord) As cls3DCoord

        Dim cCentre As New cls3DCoord

        With cCentre

            .X = (v0.X + v1.X + v2.X) / 3
            .Y = (v0.Y + v1.Y + v2.Y) / 3
            .Z = (v0.Z + v1.Z + v2.Z) / 3

        End With

        Return cCentre

    End Function

    ''' <summary>
    ''' Runs the intersection twice. Pass 0 uses the triangle as given. Pass 1 uses the whole
    ''' triangle translated by a small fixed offset, so that exact vertex or edge hits, which the
    ''' exact sign tests treat as special cases, are unlikely to recur in both passes. colPoints(0)
    ''' and colPoints(1) receive the two results.
    ''' </summary>
    Private Sub Populate3DTriangle3DPolyhedronIntersectionPolygon(cTriangle3D As clsTriangle3D, cPolyhedron As clsPolyhedron, ByRef colPoints() As Collection)
        Dim TriangleIndex As Integer
        Dim cTempTriangle3DFace As clsTriangle3D

        cTempTriangle3DFace = cTriangle3D.Clone()

        For TriangleIndex = 0 To 1

            Dim bTruncatedByFace1, bTruncatedByFace2, bTruncatedByFace3 As Boolean
            Dim bPt2Changed As Boolean = False, bPt3Changed As Boolean = False, bPt1Changed As Boolean = False

            If TriangleIndex = 1 Then
                ' The same offset is added to all three vertices, so the triangle is moved, not
                ' reshaped. It is applied once, on pass 1 only.
                cTempTriangle3DFace.Vertices3D(0).X = cTempTriangle3DFace.Vertices3D(0).X + 0.0005434
                cTempTriangle3DFace.Vertices3D(0).Y = cTempTriangle3DFace.Vertices3D(0).Y + 0.0003723
                cTempTriangle3DFace.Vertices3D(0).Z = cTempTriangle3DFace.Vertices3D(0).Z + 0.0004812
                cTempTriangle3DFace.Vertices3D(1).X = cTempTriangle3DFace.Vertices3D(1).X + 0.0005434
                cTempTriangle3DFace.Vertices3D(1).Y = cTempTriangle3DFace.Vertices3D(1).Y + 0.0003723
                cTempTriangle3DFace.Vertices3D(1).Z = cTempTriangle3DFace.Vertices3D(1).Z + 0.0004812
                cTempTriangle3DFace.Vertices3D(2).X = cTempTriangle3DFace.Vertices3D(2).X + 0.0005434
                cTempTriangle3DFace.Vertices3D(2).Y = cTempTriangle3DFace.Vertices3D(2).Y + 0.0003723
                cTempTriangle3DFace.Vertices3D(2).Z = cTempTriangle3DFace.Vertices3D(2).Z + 0.0004812
            End If

            Dim Triangle1StartPoint3D As cls3DCoord, Triangle1EndPoint3D As cls3DCoord, Triangle2StartPoint3D As cls3DCoord, Triangle2EndPoint3D As cls3DCoord, Triangle3StartPoint3D As cls3DCoord, Triangle3EndPoint3D As cls3DCoord

            Triangle1StartPoint3D = cTempTriangle3DFace.Vertices3D(0) : Triangle1EndPoint3D = cTempTriangle3DFace.Vertices3D(1)
            Triangle2StartPoint3D = cTempTriangle3DFace.Vertices3D(1) : Triangle2EndPoint3D = cTempTriangle3DFace.Vertices3D(2)
            Triangle3StartPoint3D = cTempTriangle3DFace.Vertices3D(2) : Triangle3EndPoint3D = cTempTriangle3DFace.Vertices3D(0)
            bTruncatedByFace1 = GetTruncatedIntersectionLine(Triangle1StartPoint3D, Triangle1EndPoint3D, cPolyhedron, bPt2Changed)
            bTruncatedByFace2 = GetTruncatedIntersectionLine(Triangle2StartPoint3D, Triangle2EndPoint3D, cPolyhedron, bPt3Changed)
            bTruncatedByFace3 = GetTruncatedIntersectionLine(Triangle3StartPoint3D, Triangle3EndPoint3D, cPolyhedron, bPt1Changed)

            Dim PointPotsInsertedCount As Integer = 0
            Dim PointsWithinTriangle As ArrayList = GetPointsWithinTriangle(cTempTriangle3DFace, cPolyhedron)

            Dim pCol As New Collection
            ' For each side that contributes, the entries are its start point, then its end point
            ' when flagged as changed, then a pot created without a point. This keeps the entries
            ' in the order the sides run.
            If bTruncatedByFace1 Then
                Dim Triangle1StartPtPot As New clsPointPot3D(Triangle1StartPoint3D)
                pCol.Add(Triangle1StartPtPot)
                If bPt2Changed Then
                    Dim Triangle1EndPtPot As New clsPointPot3D(Triangle1EndPoint3D)
                    pCol.Add(Triangle1EndPtPot)
                End If
                Dim Triangle1PointPot As New clsPointPot3D
                pCol.Add(Triangle1PointPot)
                PointPotsInsertedCount = PointPotsInsertedCount + 1
            End If
            If bTruncatedByFace2 Then
                Dim Triangle2StartPtPot As New clsPointPot3D(Triangle2StartPoint3D)
                pCol.Add(Triangle2StartPtPot)
                If bPt3Changed Then
                    Dim Triangle2EndPtPot As New clsPointPot3D(Triangle2EndPoint3D)
                    pCol.Add(Triangle2EndPtPot)
                End If
                Dim Triangle2PointPot As New clsPointPot3D
                pCol.Add(Triangle2PointPot)
                PointPotsInsertedCount = PointPotsInsertedCount + 1
            End If
            If bTruncatedByFace3 Then
                Dim Triangle3StartPtPot As New clsPointPot3D(Triangle3StartPoint3D)
                pCol.Add(Triangle3StartPtPot)
                If bPt1Changed Then
                    Dim Triangle3EndPtPot As New clsPointPot3D(Triangle3EndPoint3D)
                    pCol.Add(Triangle3EndPtPot)
                End If
                Dim Triangle3PointPot As New clsPointPot3D
                pCol.Add(Triangle3PointPot)
                PointPotsInsertedCount = PointPotsInsertedCount + 1
            End If

            ' Polyhedron edges piercing the triangle add interior points whose place in the ring
            ' is unknown. The points are therefore reordered by shortest perimeter instead of
            ' being taken in side order.
            If PointsWithinTriangle.Count > 0 Then
                If (PointPotsInsertedCount = 0) Then
                    Dim TrianglePointPot As New clsPointPot3D
                    pCol.Add(TrianglePointPot)
                    PointPotsInsertedCount = PointPotsInsertedCount + 1
                End If

                OrderPointsCorrectly(pCol, PointsWithinTriangle, colPoints(TriangleIndex))
            Else
                ExtractPointsFromPots(pCol, colPoints(TriangleIndex))
            End If

            ' Neighbouring sides share corners, so the same point can arrive twice.
            RemoveDuplicates(colPoints(TriangleIndex))

        Next TriangleIndex
    End Sub
    Public Function Get3DTriangle3DPolyhedronIntersectionAreaPolygon(cTriangle3D As clsTriangle3D, cPolyhedron As clsPolyhedron) As ArrayList
        ' Return the points in a polygon as 3D coords - not inside and edge intersection coords
        Dim colPoints(1) As Collection
        Dim arrPolygonAreas(1) As Single

        colPoints(0) = New Collection
        colPoints(1) = New Collection

        Populate3DTriangle3DPolyhedronIntersectionPolygon(cTriangle3D, cPolyhedron, colPoints)

        'Find greatest area interesection polygon face if areas are different
        arrPolygonAreas(0) = Calculate3DPointsArea(colPoints(0))
        arrPolygonAreas(1) = Calculate3DPointsArea(colPoints(1))

        ' Keeps the pass with the larger area. A tie returns pass 1, the shifted triangle.
        If arrPolygonAreas(0) > arrPolygonAreas(1) Then
            Return ConvertCollectionToArraylist(colPoints(0))
        Else
            Return ConvertCollectionToArraylist(colPoints(1))
        End If

    End Function
    ''' <summary>
    ''' Makes the same choice as Get3DTriangle3DPolyhedronIntersectionAreaPolygon but returns the
    ''' Collection itself.
    ''' </summary>
    Public Function Get3DTriangle3DPolyhedronIntersectionPolygon(cTriangle3D As clsTriangle3D, cPolyhedron As clsPolyhedron) As Collection
        ' Return the points in a polygon as 3D coords - not inside and edge intersection coords
        Dim colPoints(1) As Collection
        Dim arrPolygonAreas(1) As Single

        colPoints(0) = New Collection
        colPoints(1) = New Collection

        Populate3DTriangle3DPolyhedronIntersectionPolygon(cTriangle3D, cPolyhedron, colPoints)

        'Find greatest area interesection polygon face if areas are different
        arrPolygonAreas(0) = Calculate3DPointsArea(colPoints(0))
        arrPolygonAreas(1) = Calculate3DPointsArea(colPoints(1))

        If arrPolygonAreas(0) > arrPolygonAreas(1) Then
            Return colPoints(0)
        Else
            Return colPoints(1)
        End If

    End Function
    ''' <summary>
    ''' Every pair is compared with IsIntersectionToleranceEqual, so duplicates need not be
    ''' adjacent. Of each matching group only the last occurrence survives. Example: in a list of
    ''' three where points 1 and 3 match, points 2 and 3 are kept. colPoints is replaced by a new
    ''' Collection.
    ''' </summary>
    Private Sub RemoveDuplicates(ByRef colPoints As Collection)
        Dim Counter, Counter2 As Integer, i As Integer
        ' Remove any duplicates within the collection - duplicates will be adjacent
        ' as the function will put them in order
        Dim TempPoints As New Collection
        Dim linkBack() As Integer
        Dim ptA, ptB As cls3DCoord

        ' Create a temporary collection so that deletion from it can occur without modifying the original collection
        For Counter = 1 To colPoints.Count
            ptA = colPoints.Item(Counter)
            TempPoints.Add(ptA)
        Next

        ' Dimension array to link back 1 less to allow for indexing starting at 0 as using -1 to mark positions
        ' Create itx to be the same size as the collection
        ReDim linkBack(colPoints.Count + 1)

        ' Slots 1 to Count are used, and -1 means no match was found.
        For Counter = 1 To colPoints.Count
            linkBack(Counter) = -1
        Next

        ' Use an intersetion tolerance
        ' Check if any duplicates, record linkBack of duplicates as pointers to 1st occurrences
        For Counter = 1 To colPoints.Count
            ptA = colPoints.Item(Counter)
            For Counter2 = 1 To colPoints.Count
                If Counter = Counter2 Then
                Else
                    ptB = colPoints.Item(Counter2)
                    If ptA.IsIntersectionToleranceEqual(ptB) Then
                        ' Point A is before point B, this numbers the corresponding point A  element
                        linkBack(Counter) = Counter2
                    End If
                End If
            Next
        Next
        'Set any start pointers to 0
        For Counter = 1 To colPoints.Count
            ' A point with a match is marked 0 (dropped), and its match's mark is cleared, so the
            ' match is kept even if it pointed back.
            i = linkBack(Counter)
            If i <> -1 Then
                ' This is the first case of a duplicate, set the pointer of original to zero to mark
                ' it as copy of which duplicate removal is to be applied but remove it from collection
                linkBack(Counter) = 0
                ' Remove the pointer for the copy of the point as it is not involved in duplicate 'marking' process
                linkBack(i) = -1
            End If
        Next
        ' Add all elements to new collection otherthan those items with 0 linkBack value for first duplicate
        colPoints = New Collection
        For Counter = 1 To TempPoints.Count
            If linkBack(Counter) <> 0 Then
                ptA = TempPoints(Counter)
                ' Only a value of zero indicates a point is not to be added
                colPoints.Add(ptA)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Flattens the entries in order: a pot contributes all its points, and any other entry
    ''' contributes its single point. colPoints is appended to, not cleared.
    ''' </summary>
    Private Sub ExtractPointsFromPots(ByVal colPointsAndPots As Collection, ByRef colPoints As Collection)
        Dim Counter, Counter2 As Integer
        Dim PointPot As clsPointPot3D

        For Counter = 1 To colPointsAndPots.Count
            PointPot = colPointsAndPots(Counter)
            If PointPot.PointPotType3D = ePointPotType3D.Pot Then
                For Counter2 = 1 To PointPot.Points.Count
                    Dim ptA As cls3DCoord = PointPot.Points(Counter2)
                    colPoints.Add(ptA)
                Next
            Else
                Dim ptA As cls3DCoord = PointPot.GetPoint
                colPoints.Add(ptA)
            End If
        Next Counter
    End Sub
    ''' <summary>
    ''' Keeps only the single-point entries and drops the pots. The interior points are added after
    ''' them, before duplicates are removed and the points are sorted.
    ''' </summary>
    Public Sub OrderPointsCorrectly(ByRef colPointsAndPots As Collection, PointsWithinTriangle As ArrayList, ByRef colPoints As Collection)
        Dim Counter As Integer
        Dim PointPot As clsPointPot3D
        Dim TempPoints As New Collection

        For Counter = 1 To colPointsAndPots.Count
            PointPot = colPointsAndPots(Counter)
            If (PointPot.PointPotType3D = ePointPotType3D.Point) Then
                Dim ptA As cls3DCoord = PointPot.GetPoint
                TempPoints.Add(ptA)
            End If
        Next Counter

        For Counter = 0 To PointsWithinTriangle.Count - 1
            Dim ptA As cls3DCoord = DirectCast(PointsWithinTriangle.Item(Counter), cls3DCoord)
            TempPoints.Add(ptA)
        Next Counter

        ' Duplicates are removed before sorting, so fewer orderings have to be tried.
        RemoveDuplicates(TempPoints)
        Sort3DPointsOrder(TempPoints)

        colPoints = TempPoints
    End Sub
    ''' <summary>
    ''' Tries every ordering from GetPermutations and keeps the one with the shortest closed ring by
    ''' Calculate3DPointsDistance. The cost grows with the number of orderings, so point counts must
    ''' stay small. Indices must be 1-based, because Collection.Item is 1-based.
    ''' </summary>
    Private Sub Sort3DPointsOrder(ByRef colPoints As Collection)
        ' Find the minimum distance
        ' The following code finds the 3D points combination with the closest distance between each other

        Dim arrayCombinations As ArrayList = GetPermutations(colPoints.Count) ' will return collections of collections - each collection being a combination of points order
        Dim minimumDistanceIndex As ArrayList = New ArrayList
        ' The starting value is larger than any expected perimeter, so the first ordering always
        ' replaces it.
        Dim minimumDistance As Single = 9.0E+18F, currentDistance As Single
        Dim currentListIndex As Integer = 0
        Dim tempPoints As Collection
        Dim currentOrderList As ArrayList
        ' Iterate through the array list of results and find the distance between the points for
        ' each combination and set the new distance, if less and record the index of the combination
        For Counter As Integer = 0 To arrayCombinations.Count - 1
            currentOrderList = CType(arrayCombinations(Counter), ArrayList)
            tempPoints = New Collection
            For Counter2 As Integer = 0 To currentOrderList.Count - 1
                Dim theIndex As Integer = CInt(currentOrderList(Counter2))
                tempPoints.Add(colPoints.Item(theIndex))
            Next
            currentDistance = Calculate3DPointsDistance(tempPoints)
            If currentDistance < minimumDistance Then
                minimumDistance = currentDistance
                minimumDistanceIndex = CType(currentOrderList, ArrayList).Clone
            End If
            currentListIndex += 1
        Next
        ' Note that a two points only  collection will have a future distance of zero
        Dim colAllPoints As New Collection
        Dim workingPt As cls3DCoord

        For Counter As Integer = 1 To colPoints.Count
            workingPt = CType(colPoints.Item(Counter), cls3DCoord)
            colAllPoints.Add(workingPt)
        Next
        ' The minimum distance index array list index order can be used to return ordered points from colPoints
        colPoints = New Collection
        For Counter As Integer = 1 To colAllPoints.Count
            ' minimumDistanceIndex holds 1-based indices into the original order and is read here
            ' from position Counter - 1.
            colPoints.Add(colAllPoints.Item(minimumDistanceIndex(Counter - 1)))
        Next
    End Sub
    ''' <summary>
    ''' Here "inside" includes lying on the surface. The result is False only when both ends are
    ''' outside and no crossing was found. bPtEndChanged is only ever set to True, so the caller
    ''' must clear it first.
    ''' </summary>
    Public Function GetTruncatedIntersectionLine(ByRef ptStart As cls3DCoord, ByRef ptEnd As cls3DCoord, cPolyhedron As clsPolyhedron, ByRef bPtEndChanged As Boolean) As Boolean
        ' Return true if a line intersects a face within a polyhedron, if so then make the exterior intersecting
        ' point the point that are on the polyhedron line via ptStart, ptEnd
        ' Simplifying cases to deal with are if at least one line point is interior to the polyhedron then do not change the line, otherwise,
        ' if both points are exerior to the polyhedron check each face for a point of intesection, change ptStart or ptEnd appropriately and then
        ' just return true as the line has been truncated
        Dim PtStartInside As Boolean = IsIntersectionPointInsidePolyhedron(cPolyhedron, ptStart)
        Dim PtEndInside As Boolean = IsIntersectionPointInsidePolyhedron(cPolyhedron, ptEnd)

        If PtStartInside And PtEndInside Then
            ' Both points are inside the polyhedron - the line is kept as it is
            Return True
        ElseIf PtStartInside Then
            ' Start inside: the first face triangle crossed becomes the new end. If none is found,
            ' the segment collapses onto its start.
            Dim cFace As clsFace
            Dim FaceIndex, TrianglesIndex As Integer

            For FaceIndex = 0 To cPolyhedron.Faces.Count - 1
                cFace = CType(cPolyhedron.Faces(FaceIndex), clsFace)

                For TrianglesIndex = 0 To cFace.TrianglesList.Count - 1
                    Dim workingTriangle As clsTriangle3D = CType(cFace.TrianglesList(TrianglesIndex), clsTriangle3D)
                    ' Break test into intersection OR within polygon to cope with intersection point
                    ' on a polyhedron face over error
                    Dim ptIntersection As New cls3DCoord

                    ' Loop through the face triangles to find the point - this will be the first returned
                    ' intersection point without converting the line into a single point
                    If IsLineIn3DTriangle(workingTriangle, ptStart, ptEnd, ptIntersection) Then
                        ptEnd = ptIntersection.Clone
                        bPtEndChanged = True
                        Return True
                    End If
                Next
            Next FaceIndex
            ptEnd = ptStart : bPtEndChanged = True
            Return True
        ElseIf PtEndInside Then
            ' End inside: the start moves to the first crossing found, or onto the end if there is
            ' none. bPtEndChanged is left as it was.
            Dim cFace As clsFace
            Dim FaceIndex, TrianglesIndex As Integer

            For FaceIndex = 0 To cPolyhedron.Faces.Count - 1
                cFace = CType(cPolyhedron.Faces(FaceIndex), clsFace)

                For TrianglesIndex = 0 To cFace.TrianglesList.Count - 1
                    Dim workingTriangle As clsTriangle3D = CType(cFace.TrianglesList(TrianglesIndex), clsTriangle3D)
                    ' Break test into intersection OR within polygon to cope with intersection point
                    ' on a polyhedron face over error
                    Dim ptIntersection As New cls3DCoord

                    ' Loop through the face triangles to find the point - this will be the first returned
                    ' intersection point without converting the line into a single point
                    If IsLineIn3DTriangle(workingTriangle, ptStart, ptEnd, ptIntersection) Then
                        ptStart = ptIntersection.Clone
                        Return True
                    End If
                Next
            Next FaceIndex
            ptStart = ptEnd
            Return True
        Else
            ' Both ends outside: up to two crossings are collected. Two crossings become the new
            ' segment, ordered from the original start. A single crossing collapses the segment to
            ' that point. With none, False is returned and the segment is left untouched.
            Dim ptIntersect1 As New cls3DCoord, ptIntersect2 As New cls3DCoord
            Dim bIntersection1, bIntersection2 As Boolean : bIntersection1 = False : bIntersection2 = False
            Dim cFace As clsFace
            Dim FaceIndex, TrianglesIndex As Integer

            For FaceIndex = 0 To cPolyhedron.Faces.Count - 1
                cFace = CType(cPolyhedron.Faces(FaceIndex), clsFace)

                For TrianglesIndex = 0 To cFace.TrianglesList.Count - 1
                    Dim workingTriangle As clsTriangle3D = CType(cFace.TrianglesList(TrianglesIndex), clsTriangle3D)
                    Dim returnCode As GraphicsOperations_ReturnCode
                    Dim ptIntersection As New cls3DCoord

                    returnCode = SegTriInt(workingTriangle, ptStart, ptEnd, ptIntersection)
                    If returnCode = GraphicsOperations_ReturnCode.v_small _
                        OrElse returnCode = GraphicsOperations_ReturnCode.e_small _
                        OrElse returnCode = GraphicsOperations_ReturnCode.f_small Then
                        If bIntersection1 Then
                            ' An edge hit (e_small) within tolerance of the first crossing is the
                            ' same point found again through the neighbouring triangle, and is not
                            ' taken as the second crossing.
                            If ptIntersect1.IsIntersectionToleranceEqual(ptIntersection) And returnCode = GraphicsOperations_ReturnCode.e_small Then
                                ' The same point found again on a shared edge - ignore it
                            Else
                                ptIntersect2 = ptIntersection.Clone() : bIntersection2 = True
                            End If
                        Else
                            ptIntersect1 = ptIntersection.Clone() : bIntersection1 = True
                        End If
                        If bIntersection1 And bIntersection2 Then
                            ' The points should be in order as one is the start point - should determine the
                            ' minimum distance and order the points accordingly
                            If DistanceBetween3DPoints(ptStart, ptIntersect1) > DistanceBetween3DPoints(ptStart, ptIntersect2) Then
                                ' Ordering by distance from the original start keeps the segment's
                                ' direction.
                                ptStart = ptIntersect2 : ptEnd = ptIntersect1
                            Else
                                ptStart = ptIntersect1 : ptEnd = ptIntersect2
                            End If
                            bPtEndChanged = True
                            Return True
                        End If
                    End If
                Next
            Next FaceIndex
            If bIntersection1 Or bIntersection2 Then
                ptStart = ptIntersect1
                ptEnd = ptIntersect1
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Inside, on a vertex, on an edge or on a face all count as inside. When InPolyhedron gives up
    ''' after too many ray attempts, the point is treated as inside. Other exceptions pass through.
    ''' </summary>
    Public Function IsIntersectionPointInsidePolyhedron(cPolyhedron As clsPolyhedron, ByRef pt As cls3DCoord) As Boolean
        Dim ptA As cls3DCoord : ptA = pt.Clone()
        Dim bInOnOut As GraphicsOperations_ReturnCode

        Try
            bInOnOut = cPolyhedron.InPolyhedron(ptA, False)
            Return (bInOnOut = GraphicsOperations_ReturnCode.i Or bInOnOut = GraphicsOperations_ReturnCode.V_BIG Or _
                   bInOnOut = GraphicsOperations_ReturnCode.E_BIG Or bInOnOut = GraphicsOperations_ReturnCode.F_BIG)

        Catch ex As clsRayIntersectionAttemptsExhaustedException
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Only a segment passing through the triangle (v_small, e_small or f_small) counts. An
    ''' endpoint resting on the triangle, or a coplanar segment, does not.
    ''' </summary>
    Private Function IsLineIn3DTriangle(ByVal cTriangle3D As clsTriangle3D, ByVal ptStart As cls3DCoord, ByVal ptEnd As cls3DCoord, ByRef ptIntersect As cls3DCoord) As Boolean
        Dim returnCode As GraphicsOperations_ReturnCode = SegTriInt(cTriangle3D, ptStart, ptEnd, ptIntersect)
        Return (returnCode = GraphicsOperations_ReturnCode.v_small _
                                    OrElse returnCode = GraphicsOperations_ReturnCode.e_small _
                                    OrElse returnCode = GraphicsOperations_ReturnCode.f_small)
    End Function
    Private Function GetPointsWithinTriangle(ByVal cTriangle3D As clsTriangle3D, cPolyhedron As clsPolyhedron) As ArrayList
        Dim cEdgePoints As clsEdgePoints
        Dim ReturnList As New ArrayList
        Dim EdgePointsIndex As Integer
        'Loop round each edge to try to build shell
        For EdgePointsIndex = 0 To cPolyhedron.IntersectionCheckEdges.Count - 1
            cEdgePoints = CType(cPolyhedron.IntersectionCheckEdges(EdgePointsIndex), clsEdgePoints)

            ' Only f_small is kept, so the polyhedron's check edges count only when they cross the
            ' triangle's interior. Crossings at the triangle's edges or vertices are left out.
            Dim ptIntersection As New cls3DCoord
            'Check if intersection within triangle
            If SegTriInt(cTriangle3D, cEdgePoints.StartPoint, cEdgePoints.EndPoint, ptIntersection) = GraphicsOperations_ReturnCode.f_small Then
                ReturnList.Add(ptIntersection)
            End If
        Next

        Return ReturnList
    End Function
    ''' <summary>
    ''' Newell's method over the collection in stored order, closed back to item 1. It gives the
    ''' true area only for a planar polygon listed in boundary order, and a scrambled order gives a
    ''' different value.
    ''' </summary>
    Public Function Calculate3DPointsArea(ByVal colPoints As Collection) As Single

        Dim Counter As Integer
        Dim Area As Single
        Dim x, y, z As Single
        x = 0
        y = 0
        z = 0

        For Counter = 1 To colPoints.Count

            Dim v1, v2 As cls3DCoord
            v1 = CType(colPoints(Counter), cls3DCoord)
            If (Counter = colPoints.Count) Then
                v2 = CType(colPoints(1), cls3DCoord)
            Else
                v2 = CType(colPoints(Counter + 1), cls3DCoord)
            End If

            x = x + (v1.Y * v2.Z - v1.Z * v2.Y) 'sum of X facing area
            y = y + (v1.Z * v2.X - v1.X * v2.Z) 'sum of y-facing area
            z = z + (v1.X * v2.Y - v1.Y * v2.X) 'sum of z-facing area

        Next
        Area = CType(Math.Sqrt(x * x + y * y + z * z) / 2, Single)
        Return Area

    End Function
    ''' <summary>
    ''' Length of the closed ring through the points in stored order. Example: with
    ''' DistanceBetween3DPoints giving 5 between two points, the total is 10, since the segment is
    ''' counted both ways.
    ''' </summary>
    Public Function Calculate3DPointsDistance(ByVal colPoints As Collection) As Single

        Dim workingPt1 As cls3DCoord
        Dim Counter As Integer
        Dim workingPt2 As cls3DCoord
        Dim distance As Single = 0
        ' The three dimensional figure is closed - iterate through all points and start again with 1st point
        ' so that the term 'distance total' is correct
        For Counter = 1 To colPoints.Count - 1

            Dim v1, v2 As cls3DCoord
            v1 = CType(colPoints(Counter), cls3DCoord)
            v2 = CType(colPoints(Counter + 1), cls3DCoord)
            distance = distance + DistanceBetween3DPoints(v1, v2)
        Next
        workingPt2 = CType(colPoints.Item(colPoints.Count), cls3DCoord)
        workingPt1 = CType(colPoints.Item(1), cls3DCoord)
        distance = distance + DistanceBetween3DPoints(workingPt2, workingPt1)
        Return distance
    End Function
    'This procedure will return boolean to show if 2 Faces 3d might intersect

    Public Function PotentiallyIntersectingFaces(ByVal Normal1 As cls3DCoord, ByVal Normal2 As cls3DCoord) As Boolean
        Dim DotProductOfTwoNormal As Single
        Dim Angle As Single

        ' Acos gives the angle only when both normals are unit length. The result is True only
        ' beyond 135 degrees, when the faces point nearly against each other. Example: opposite
        ' normals give pi, about 3.14, and pass, while perpendicular ones give pi/2 and do not. A
        ' dot product pushed past -1 or 1 by rounding makes Acos return NaN, and the result is
        ' then False.
        DotProductOfTwoNormal = DotProduct(Normal1, Normal2)
        'Take arc Cosin of dot product of 2 Normal
        Angle = CType(System.Math.Acos(DotProductOfTwoNormal), Single)

        'Compare the Angle for 2 Normal
        'Return true if two 3D Faces might intersect each other else false
        PotentiallyIntersectingFaces = Angle > FACE_INTERSECTION_MINIMUM_ANGLE_RADIANS

    End Function

    ''' <summary>
    ''' Example: unit normals with a dot product of 0.5 give 60.
    ''' </summary>
    Public Function GetAngleBetweenNormalsInDegrees(ByVal Normal1 As cls3DCoord, ByVal Normal2 As cls3DCoord) As Single
        Dim DotProductOfTwoNormal As Single
        Dim AngleInRadians As Single
        Dim AngleInDegrees As Single

        DotProductOfTwoNormal = DotProduct(Normal1, Normal2)

        AngleInRadians = CType(System.Math.Acos(DotProductOfTwoNormal), Single)

        AngleInDegrees = (180.0# / System.Math.PI) * AngleInRadians

        GetAngleBetweenNormalsInDegrees = AngleInDegrees

    End Function

    Public Function DotProduct(ByVal Vector1 As cls3DCoord, ByVal vector2 As cls3DCoord) As Single

        Dim Result_Renamed As Single = Vector1.X * vector2.X + Vector1.Y * vector2.Y + Vector1.Z * vector2.Z

        Return Result_Renamed

    End Function

    'Passed a list of coplanar points, the eight or fewer points resulting
    'from truncation of the original coplanar set by the four planes are
    'returned.  If fewer than eight points result then eight points are
    'returned with the final points set equal. (If less than three points
    'are passed to a Plane, zeros are passed back.)  The planes are assumed to be
    'in the order xmin, xmax, ymin, ymax.  No plane is assumed to contain the
    'origin, and no plane on the positive side of the plane is affected by
    'truncation by that plane. Thus, the origin is assumed to be within the plane set

    Public Function GetIntersectionOf3Planes(ByVal cPlane1 As clsPlane, ByVal cPlane2 As clsPlane, ByVal cPlane3 As clsPlane) As cls3DCoord
        ' Solves Normal dot P = DistanceFromOrigin for all three planes at once. Negating both
        ' sides in Aug does not change the solution.
        Dim n1_Renamed As cls3DCoord
        Dim n2_Renamed As cls3DCoord
        Dim n3_Renamed As cls3DCoord

        Dim Aug(3)() As Double
        Dim d_Renamed As Double
        Dim x_Renamed(3) As Double

        ' Rows and columns are used 1-based, so row 0 and column 0 stay unused, and column 4 holds
        ' the right-hand side.
        Aug(0) = New Double(4) {}
        Aug(1) = New Double(4) {}
        Aug(2) = New Double(4) {}
        Aug(3) = New Double(4) {}

        n1_Renamed = cPlane1.Normal
        n2_Renamed = cPlane2.Normal
        n3_Renamed = cPlane3.Normal

        'Plane 1
        '
        'Put the points in Aug
        '
        Aug(1)(1) = -n1_Renamed.X
        Aug(1)(2) = -n1_Renamed.Y
        Aug(1)(3) = -n1_Renamed.Z
        Aug(1)(4) = -cPlane1.DistanceFromOrigin
        Aug(2)(1) = -n2_Renamed.X
        Aug(2)(2) = -n2_Renamed.Y
        Aug(2)(3) = -n2_Renamed.Z
        Aug(2)(4) = -cPlane2.DistanceFromOrigin
        Aug(3)(1) = -n3_Renamed.X
        Aug(3)(2) = -n3_Renamed.Y
        Aug(3)(3) = -n3_Renamed.Z
        Aug(3)(4) = -cPlane3.DistanceFromOrigin

        ' If the planes share no single point, for example when two are parallel, the solver stops
        ' with x still zero, and the origin is returned.
        GEMPD_GetIntersectionOf3Planes(Aug, d_Renamed, x_Renamed)

        Dim PointOfIntersection As New cls3DCoord(x_Renamed(1), x_Renamed(2), x_Renamed(3))

        GetIntersectionOf3Planes = PointOfIntersection

    End Function

    '*  GE_MP_Determinant ().  Find the determinant of the square
    '*  matrix a of order Rank by the Gauss-Jordan Deletion method.
    '*  b is a temporary vector which must be of length one greater
    '*  than the Rank of the system.  Returns 0 if a is singular
    '*  and 1 if a is non-singular.  a must be upper triangular
    '*  (all elements below the diagonal zero).  The original matrix
    '*  cannot be recovered and the system will be inconsistent
    '*  (that is, x will not contain the solution of the original
    '*  system of equations).  The determinant is found as a
    '*  by-product of reducing the system to diagonal form.
    Private Sub GEMPD_GetIntersectionOf3Planes(ByVal a()() As Double, ByRef d As Double, _
            ByRef x() As Double)

        ' Gaussian elimination with full pivoting on a 3x3 system stored 1-based in a, with column
        ' 4 holding the right-hand side. a is passed by value, but its rows are the caller's
        ' arrays, so the caller's matrix is overwritten. On return d is the determinant, or 0 if
        ' the matrix is singular, and x(1) to x(3) hold the solution.
        Dim SwapCount As Long = 0
        Dim Pivot As Long = 0
        Dim Pivot_Renamed(3) As Long

        d = 1

        Dim Stage, row, col As Long
        Dim maxval As Double
        Dim Rank As Long = 3
        Dim ColCount As Long = Rank + 1
        Dim temp As Double

        ' Each stage takes the largest remaining element as the pivot. It swaps rows, including
        ' the right-hand side, and swaps columns. Column swaps reorder the unknowns and are undone
        ' after back substitution.
        For Stage = 1 To Rank
            maxval = 0
            For col = Stage To Rank
                For row = Stage To Rank
                    If System.Math.Abs(a(row)(col)) > maxval Then
                        maxval = System.Math.Abs(a(row)(col))
                        Pivot = row
                        Pivot_Renamed(Stage) = col
                    End If
                Next row
            Next col

            ' A zero maximum means the remaining block is all zero, so the matrix is singular and
            ' x is left as it was.
            If maxval = 0 Then
                d = 0
                Exit Sub
            End If

            If Pivot <> Stage Then
                SwapCount = SwapCount + 1

                For col = 1 To ColCount
                    temp = a(Stage)(col)
                    a(Stage)(col) = a(Pivot)(col)
                    a(Pivot)(col) = temp
                Next col

            End If

            If Pivot_Renamed(Stage) <> Stage Then
                SwapCount = SwapCount + 1

                For row = 1 To Rank
                    temp = a(row)(Stage)
                    a(row)(Stage) = a(row)(Pivot_Renamed(Stage))
                    a(row)(Pivot_Renamed(Stage)) = temp
                Next row
            End If

            ' The pivot is folded into d before its row is divided by it, so d ends as the product
            ' of the pivots.
            maxval = a(Stage)(Stage)
            d = d * maxval

            If maxval <> 1 Then

                For col = 1 To ColCount
                    a(Stage)(col) = a(Stage)(col) / maxval
                Next col

            End If

            For row = Stage + 1 To Rank

                maxval = a(row)(Stage)
                If maxval <> 0 Then

                    For col = 1 To ColCount
                        a(row)(col) = a(row)(col) - a(Stage)(col) * maxval
                    Next col

                End If

            Next row

        Next Stage

        ' Back substitution works on the scaled rows, whose diagonal entries are 1.
        For Stage = Rank To 1 Step -1
            x(Stage) = a(Stage)(ColCount)

            For col = Stage + 1 To Rank
                x(Stage) = x(Stage) - a(Stage)(col) * x(col)
            Next col
        Next Stage

        ' Undoes the column swaps in reverse stage order, so each x ends against its original
        ' unknown.
        For Stage = Rank To 1 Step -1
            If Pivot_Renamed(Stage) <> Stage Then
                temp = x(Pivot_Renamed(Stage))
                x(Pivot_Renamed(Stage)) = x(Stage)
                x(Stage) = temp
            End If

        Next Stage

        ' Each row or column swap flips the determinant's sign. Example: three swaps multiply d by
        ' -1.
        d = d * System.Math.Pow(-1, SwapCount)

    End Sub

    ''' <summary>
    ''' Returns the part of the face covered by the union of its external adjacency polygons, in the
    ''' face's 2D surface coordinates. The face and every adjacency polygon go through
    ''' GetPolygon2DPointsWithRespectToSurface with the same polyhedron, so they all share one 2D
    ''' frame. An empty polygon means there is no adjacency polygon or no overlap.
    ''' </summary>
    Public Function Get3DExternalWallsIntersectionAreaGpcPolygon(ByVal cFace As clsFace, ByVal pZone As clsZone, ByVal pFaceIndex As Integer) As GpcWrapper.Polygon
        Dim AreaM2 As Single = 0
        Dim cPolyhedron As clsPolyhedron = pZone.Polyhedron
        Dim ptList As ArrayList = cFace.GetVertices(cPolyhedron) ' Get vertices as 3D space point list as opposed to the
        ' reduced dimensional face space representations for face
        Dim rawPerimeter As Collection = cFace.ExternalAdjacencyPolygons
        Dim col As Collection
        Dim ptArr() As PointF
        Dim ptLst As ArrayList
        Dim tmpVertexLst As VertexList
        Dim tmpPolygon As Polygon
        Dim arrPolygonList As New ArrayList
        Dim arrPointListList As New ArrayList

        ' Rectangle is an initialiser for the zone face
        ' Origin Y is the point of the polyhedron that corresponds to the 2D origin of the GDI+ coordinate system
        ' CalculateAreaByGpc's purpose is to overlap the image of the cFace polygon and the wall polygon defined
        ' above - that is, the space of the cFace object - set the polygon variables appropriately and call the
        ' intersection algorithm code
        ' Firstly convert the PointList to an array of points
        ptArr = cFace.GetPolygon2DPointsWithRespectToSurface(ptList, cPolyhedron)
        'for each possible interior wall excluding the surface face, create a polygon, set its coordinates to be the ptlistW
        'and append the polygon to the arraylist
        tmpVertexLst = New VertexList(ptArr)
        Dim tmpPolygonToClip As New Polygon
        tmpPolygonToClip.AddContour(tmpVertexLst, False)
        ' Add polygons for edge polygons
        For i As Integer = 1 To rawPerimeter.Count
            col = DirectCast(rawPerimeter.Item(i), Collection)
            ' Two points or fewer enclose no area, so such polygons are skipped.
            If col.Count > 2 Then
                ptLst = ConvertCollectionToArraylist(col)
                ptArr = cFace.GetPolygon2DPointsWithRespectToSurface(ptLst, cPolyhedron)
                arrPointListList.Add(ptArr)
                tmpVertexLst = New VertexList(ptArr)
                tmpPolygon = New Polygon
                tmpPolygon.AddContour(tmpVertexLst, False)
                tmpPolygon.ContourIsHole(0) = False
                arrPolygonList.Add(tmpPolygon)
            End If
        Next i

        Dim tmpPolygon1 As Polygon = Nothing
        Dim tmpPolygon2 As Polygon = Nothing

        If arrPolygonList.Count > 0 Then
            tmpPolygon1 = DirectCast(arrPolygonList.Item(0), Polygon)
            For i As Integer = 1 To arrPolygonList.Count - 1
                tmpPolygon2 = DirectCast(arrPolygonList.Item(i), Polygon)
                ' The polygons are united one at a time. An empty running result is replaced by a
                ' copy of the next polygon, since there is nothing to unite with yet.
                If tmpPolygon1.NofContours > 0 Then
                    tmpPolygon1 = tmpPolygon1.Clip(GpcOperation.Union, tmpPolygon2)
                Else
                    tmpPolygon1 = tmpPolygon2.Clone()
                End If
            Next i

            ' Now determine the area of the intersection by using the clip operation on the containing Z space
            If tmpPolygon1.NofContours > 0 Then
                ' Intersecting with the face limits the union to the face's own outline.
                tmpPolygon1 = tmpPolygon1.Clip(GpcOperation.Intersection, tmpPolygonToClip)
            Else
                tmpPolygon1 = New Polygon
            End If

            If tmpPolygon1.NofContours > 0 Then
                ' So as not to write yet more voluminous code for calculating GDI+ polygon bounded areas
                ' Take advantage of the code below to convert the Gpc polygons to Drawing2D graphics path terms

                For i As Integer = 0 To tmpPolygon1.NofContours - 1
                    Dim tmpVertexList1 As VertexList
                    tmpVertexList1 = tmpPolygon1.Contour(i)
                    Using gPath As GraphicsPath = tmpVertexList1.ToGraphicsPath()
                        If Not tmpPolygon1.ContourIsHole(i) Then
                            AreaM2 += GetGeneralAreaInMetres(gPath.PathPoints)
                        Else
                            AreaM2 -= GetGeneralAreaInMetres(gPath.PathPoints)
                        End If
                    End Using
                Next
                Get3DExternalWallsIntersectionAreaGpcPolygon = tmpPolygon1
            Else
                Get3DExternalWallsIntersectionAreaGpcPolygon = New Polygon
            End If

        Else
            Get3DExternalWallsIntersectionAreaGpcPolygon = New Polygon
        End If
    End Function
    ''' <summary>
    ''' colPolygon is a 1-based Collection, hence counter + 1. XY drops Z, XZ drops Y, and any other
    ''' plane keeps Y and Z. An empty collection gives an empty array.
    ''' </summary>
    Public Function Get2DPointsFrom3DPoints(ByVal cFace As clsFace, ByVal colPolygon As Collection, ByVal ProjectionPlane As eProjectionPlane) As PointF()

        Dim counter As Integer
        Dim Points2D(0 To colPolygon.Count - 1) As PointF
        For counter = 0 To colPolygon.Count - 1

            Dim v As cls3DCoord

            v = CType(colPolygon.Item(counter + 1), cls3DCoord)
            If ProjectionPlane = eProjectionPlane.XY Then
                Points2D(counter).X = RoundValueFor2DLibrary(v.X)
                Points2D(counter).Y = RoundValueFor2DLibrary(v.Y)
            ElseIf ProjectionPlane = eProjectionPlane.XZ Then
                Points2D(counter).X = RoundValueFor2DLibrary(v.X)
                Points2D(counter).Y = RoundValueFor2DLibrary(v.Z)
            Else
                Points2D(counter).X = RoundValueFor2DLibrary(v.Y)
                Points2D(counter).Y = RoundValueFor2DLibrary(v.Z)
            End If

        Next
        Get2DPointsFrom3DPoints = Points2D
    End Function
    ''' <summary>
    ''' pArrayList is cleared first, so it ends up holding only these points.
    ''' </summary>
    Public Sub FillPoint2DArrInArrayList(ByVal pPoints() As PointF, ByVal pArrayList As ArrayList)
        pArrayList.Clear()
        If pPoints IsNot Nothing AndAlso pPoints.Length > 0 Then
            For i As Integer = 0 To UBound(pPoints)
                Dim pt As New PointF(pPoints(i).X, pPoints(i).Y)
                pArrayList.Add(pt)
            Next i
        End If
    End Sub
    Public Function GetPoint2DArrInArrayList(ByVal pPoints() As PointF) As ArrayList
        Dim pList As New ArrayList
        FillPoint2DArrInArrayList(pPoints, pList)
        GetPoint2DArrInArrayList = pList
    End Function

    ''' <summary>
    ''' Each axis is checked separately against INTERSECTION_TOLERANCE, inclusively, so the accepted
    ''' region is a square. Example: (0,0) and (0.0001, 0.0001) count as equal.
    ''' </summary>
    Public Function Are2DPointsRoughlyEqual(ByVal pt1 As PointF, ByVal pt2 As PointF) As Boolean

        If System.Math.Abs(pt1.X - pt2.X) <= basGraphics.INTERSECTION_TOLERANCE And _
          System.Math.Abs(pt1.Y - pt2.Y) <= basGraphics.INTERSECTION_TOLERANCE Then

            Are2DPointsRoughlyEqual = True
        Else
            Are2DPointsRoughlyEqual = False
        End If

    End Function

    ''' <summary>
    ''' The same projection onto XY, with the same 3-decimal rounding.
    ''' </summary>
    Public Function GetPointFArrayFrom3DCoordDropZ(ByVal Vertices3D As ArrayList) As PointF()

        Dim ptF As PointF
        Dim Index As Integer
        Dim cCoord3D As cls3DCoord
        Dim ptFList As New ArrayList

        For Index = 0 To Vertices3D.Count - 1
            cCoord3D = CType(Vertices3D(Index), cls3DCoord)
            ptF = New PointF(RoundValueFor2DLibrary(cCoord3D.X), RoundValueFor2DLibrary(cCoord3D.Y))
            ptFList.Add(ptF)
        Next
        Dim ReturnVertices() As PointF

        ReturnVertices = CType(ptFList.ToArray(GetType(PointF)), PointF())
        GetPointFArrayFrom3DCoordDropZ = ReturnVertices

    End Function

    '''==================================================================

    ' Subroutine:   Function Intersect()
    ' Package:      intersection.c

    ' Purpose:      two-space routines

    ' Description:  Returns true iff segments ab and cd intersect, properly or improperly.

    '               Tests truth of the two conditions, IntersectProper and Between, which

    '               correspond to two cases of segment intersection. If either condition is

    '               true, then segments AB and CD intersect.

    '''==================================================================
    Public Function Intersect(ByVal a As PointF, ByVal b As PointF, _
        ByVal c As PointF, ByVal d As PointF) As Boolean

        ' The proper test rejects any touching, so the Between checks add endpoint touches and
        ' collinear overlaps.
        If IntersectProp(a, b, c, d) Then
            Intersect = True
        Else
            Intersect = Between(a, b, c) Or Between(a, b, d) Or _
                        Between(c, d, a) Or Between(c, d, b)

        End If

    End Function

    '''==================================================================

    ' Subroutine:   Function Between()
    ' Package:      intersection.c

    ' Purpose:      three-space routines

    ' Description:  Returns true iff point b lies on the closed

    '               segment ac.  First checks that b is collinear with a and c.

    '''==================================================================
    Public Function Between(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF) As Boolean

        ' The point tested is c, against the closed segment from a to b. Exact collinearity is
        ' required first. The comparison is then along X, or along Y when ab is vertical. Example:
        ' a (0,0), b (0,4) and c (0,4) count as between, since c is an end.
        If Not (Collinear(a, b, c)) Then
            Between = False
        Else
            ' Coordinates not equal, must check for test being in line
            If a.X <> b.X Then
                ' Use 1st coordinate as a radial ordinate
                Between = (a.X <= c.X AndAlso c.X <= b.X) OrElse (a.X >= c.X AndAlso c.X >= b.X)
            Else
                ' Use 2nd coordinate as a radial ordinate
                Between = (a.Y <= c.Y AndAlso c.Y <= b.Y) OrElse (a.Y >= c.Y AndAlso c.Y >= b.Y)
            End If
        End If

    End Function

    '''==================================================================


    ' Subroutine:   Function Collinear()
    ' Package:      predicates.c

    ' Purpose:      two-space routines

    ' Description:  Returns true iff c is collinear with a and b.

    '''==================================================================
    Public Function Collinear(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF) As Boolean

        ' This is an exact zero test on a Single twice-area, so nearly collinear points count as
        ' not collinear.
        Collinear = Area2(a, b, c) = 0

    End Function
    '''==================================================================

    ' Subroutine:   Function IntersectProp()
    ' Package:      intersection.c

    ' Purpose:      two-space routines

    ' Description:  Returns true iff segments ab and cd properly intersect.

    '

    '''==================================================================

    Public Function IntersectProp(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF, ByVal d As PointF) As Boolean

        'eliminate improper cases
        If Collinear(a, b, c) Or Collinear(a, b, d) Or _
            Collinear(c, d, a) Or Collinear(c, d, b) Then

            IntersectProp = False

        Else
            ' With every collinear case already removed, the segments cross properly when c and d
            ' lie on opposite sides of ab and a and b lie on opposite sides of cd.
            IntersectProp = (GetLeft(a, b, c) Xor GetLeft(a, b, d)) And _
                        (GetLeft(c, d, a) Xor GetLeft(c, d, b))

        End If

    End Function

    '''==================================================================

    ' Subroutine:   Function Left()
    ' Package:      predicates.c

    ' Purpose:      two-space routines

    ' Description:  Returns true iff c is strictly to left of the
    '               directed line through a to b.

    '''==================================================================
    Public Function GetLeft(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF) As Boolean

        ' The test is strict, so a point on the line is not to the left.
        GetLeft = Area2(a, b, c) > 0

    End Function

    'The absolute value of area2 is twice the area of the triangle ABC. area2 > 0 than the triangle
    'is counterclockwise oriented
    Public Function Area2(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF) As Single

        ' Example: (0,0), (1,0) and (0,1) give 1, and swapping the last two gives -1.
        Area2 = (b.X - a.X) * (c.Y - a.Y) - (c.X - a.X) * (b.Y - a.Y)

    End Function
    Public Function IsOpeningOnSurface(ByVal cOpening As clsOpening, ByVal SurfacePoints() As PointF) As Boolean
        Return IsObjectBaseOnSurface(cOpening, SurfacePoints)
    End Function
    Public Function IsTSCOnSurfaceOnSurface(ByVal cTSCOnSurface As clsTSCOnSurface, ByVal SurfacePoints() As PointF) As Boolean
        Return IsObjectBaseOnSurface(cTSCOnSurface, SurfacePoints)
    End Function
    ''' <summary>
    ''' If the object lies within the surface, uniting the two adds nothing, so the area of the
    ''' union equals the surface's own area. Holes are subtracted when the contours are summed.
    ''' </summary>
    Private Function IsObjectBaseOnSurface(ByVal cObjectBase As clsObjectBase, ByVal SurfacePoints() As PointF) As Boolean
        Dim SurfaceArea As Single = GetGeneralArea(SurfacePoints) ' The surface area in abstract units
        Dim OverlappingArea As Single = 0 ' Container for area
        Dim CheckPoints() As PointF = cObjectBase.Polygon.GraphicsPathAbstract.PathPoints

        Using SurfacePath As New GraphicsPath
            SurfacePath.AddPolygon(SurfacePoints)
            SurfacePath.Flatten() ' Flatten any curves
            ' Wrap the surface coordinates in a Gpc polygon
            Dim gpcSurface As New Polygon(SurfacePath)
            gpcSurface.ContourIsHole(0) = False
            ' Wrap the cObjectBase's entity points in a Gpc Polygon
            Using CheckPath As New GraphicsPath
                CheckPath.AddPolygon(CheckPoints)
                CheckPath.Flatten() ' Flatten any curves
                Dim gpcCheck As New Polygon(CheckPath)
                gpcCheck.ContourIsHole(0) = False
                ' Find the area of the union of the two polygons
                Dim OverlapGpcPolygonArea As Polygon = gpcSurface.Clip(GpcOperation.Union, gpcCheck)
                ' Calculate the area without using the Z or third axis
                ' by iterating through the contours - holes are subtracted
                If OverlapGpcPolygonArea.NofContours > 0 Then
                    For i As Integer = 0 To OverlapGpcPolygonArea.NofContours - 1
                        Dim tmpGpcVertexList As VertexList = OverlapGpcPolygonArea.Contour(i)
                        Dim gPath As GraphicsPath = tmpGpcVertexList.ToGraphicsPath()
                        Try
                            If OverlapGpcPolygonArea.ContourIsHole(i) Then
                                OverlappingArea -= GetGeneralArea(gPath.PathPoints)
                            Else
                                OverlappingArea += GetGeneralArea(gPath.PathPoints)
                            End If
                        Finally
                            If gPath IsNot Nothing Then
                                DirectCast(gPath, System.IDisposable).Dispose()
                            End If
                        End Try
                    Next
                End If
            End Using
        End Using
        ' The test is relative. Example: a surface area of 100 with a union area of 100.0005
        ' passes, but 100.01 does not. A zero surface area makes the ratio NaN or infinity, and
        ' the result is then False.
        Return (Math.Abs(1 - (OverlappingArea / SurfaceArea)) < 0.00001) ' Percentage overlap calculation - this will do.

    End Function
    ''' <summary>
    ''' Rounds to 3 decimals, so values that round alike become exactly equal for the 2D routines.
    ''' Example: 1.23456 gives 1.235.
    ''' </summary>
    Public Function RoundValueFor2DLibrary(ByVal SingleValue As Single) As Single
        Return CType(System.Math.Round(SingleValue, 3), Single)
    End Function
    Public Sub SetColorRemapTableForPDFPictureImport(pImgAttr As ImageAttributes)
        'Purpose: Before drawing to the graphics the bitmap and or image returned from O2SImage.
        ' In higher versions, essentially window mode pdf pictures, black coloured draw lines
        ' need replacement with a more suitable colour for the viewer's screen. In this case
        ' drawing on a white surface.
        ' The remapping is based on feedback from the screen and is set up prior to painting
        Dim remapTable(0 To 1) As ColorMap

        ' Each pixel is matched once, so the two entries do not chain: black pixels end
        ' DeepSkyBlue and white pixels end black. Only exact colour matches are remapped.
        remapTable(0) = New ColorMap()
        remapTable(0).OldColor = Color.Black
        remapTable(0).NewColor = Color.DeepSkyBlue

        remapTable(1) = New ColorMap
        remapTable(1).OldColor = Color.White
        remapTable(1).NewColor = Color.Black

        pImgAttr.SetRemapTable(remapTable)
    End Sub
End Module
