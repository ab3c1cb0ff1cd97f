Imports System.Math
Imports System.Type
Imports System.Text
Imports System.Drawing.Drawing2D

Public Class clsPolyhedron
    Inherits cls3DObject

    Public Vertices As ArrayList
    Public ExternalVertices As ArrayList
    Public Edges As ArrayList
    Public Faces As ArrayList

    Private m_bZonePolyhedron As Boolean
    Public IntersectionCheckEdges As ArrayList

    Public Sub SetViewIn3DForAllFaces(ByVal pViewIn3D As Boolean)
        Dim cFace As clsFace
        Dim z As Integer        'loop counters

        'loop thru faces
        For z = 0 To Faces.Count - 1
            cFace = Faces.Item(z)
            cFace.ViewIn3D = pViewIn3D
        Next z
    End Sub

    Public Sub CleanUp()

        Call MyBase.CleanUp()

        Call CleanUpVertices(False)
        Call CleanUpExternalVertices(False)
        Call CleanUpEdges(False)
        Call CleanUpFaces(False)
        Call CleanUpIntersectionCheckEdges(False)

    End Sub
    Public Sub CleanUpVertices(ByVal pCreateNewEmptyCollection As Boolean)

        If (Me.Vertices IsNot Nothing) Then

            Me.Vertices.Clear()

        End If

        Me.Vertices = Nothing

        If (pCreateNewEmptyCollection) Then
            Me.Vertices = New ArrayList
        End If

    End Sub
    Public Sub CleanUpExternalVertices(ByVal pCreateNewEmptyCollection As Boolean)

        If (Me.ExternalVertices IsNot Nothing) Then

            Me.ExternalVertices.Clear()

        End If

        Me.ExternalVertices = Nothing

        If (pCreateNewEmptyCollection) Then
            Me.ExternalVertices = New ArrayList
        End If

    End Sub
    Public Sub CleanUpEdges(ByVal pCreateNewEmptyCollection As Boolean)

        If (Me.Edges IsNot Nothing) Then

            Me.Edges.Clear()

        End If

        Me.Edges = Nothing

        If (pCreateNewEmptyCollection) Then
            Me.Edges = New ArrayList
        End If

    End Sub
    Public Sub CleanUpFaces(ByVal pCreateNewEmptyCollection As Boolean)
        Dim i As Integer
        Dim iFace As clsFace

        If (Me.Faces IsNot Nothing) Then

            For i = 0 To Faces.Count - 1
                iFace = Faces.Item(i)
                If (Not (iFace Is Nothing)) Then
                    Call iFace.CleanUp()
                End If
            Next i

            Me.Faces.Clear()
        End If

        Me.Faces = Nothing

        If (pCreateNewEmptyCollection) Then
            Me.Faces = New ArrayList
        End If

    End Sub
    Public Sub CleanUpIntersectionCheckEdges(ByVal pCreateNewEmptyCollection As Boolean)
        Dim z As Integer
        Dim iEdgePoints As clsEdgePoints

        If (Me.IntersectionCheckEdges IsNot Nothing) Then

            For z = 0 To IntersectionCheckEdges.Count() - 1

                iEdgePoints = IntersectionCheckEdges.Item(z)

                If (Not (iEdgePoints Is Nothing)) Then
                    Call iEdgePoints.CleanUp()
                End If

            Next z

            Me.IntersectionCheckEdges.Clear()

        End If

        Me.IntersectionCheckEdges = Nothing

        If (pCreateNewEmptyCollection) Then
            Me.IntersectionCheckEdges = New ArrayList
        End If

    End Sub
    Public Function DumpToString(Optional ByVal pTabCount As Integer = 0) As String
        Dim DumpString As String = ""
        Dim z As Integer
        Dim iCoord As cls3DCoord
        Dim iEdgeCoord As clsEdge
        Dim iFace As clsFace
        Dim iEdge As clsEdgePoints

        DumpString = DumpString & Space(pTabCount * 2) & "====== clsFace ============" & vbNewLine
        DumpString = DumpString & Space(pTabCount * 2) & "Vertices = "
        For z = 0 To Vertices.Count() - 1
            iCoord = Vertices.Item(z)
            DumpString = DumpString & Space((pTabCount + 1) * 2) & "Vertices[" & CStr(z) & "] = " & iCoord.DumpToString() & vbNewLine
        Next z
        DumpString = DumpString & Space(pTabCount * 2) & "ExternalVertices = "
        For z = 0 To If(ExternalVertices Is Nothing, 0, ExternalVertices.Count()) - 1
            iCoord = ExternalVertices.Item(z)
            DumpString = DumpString & Space((pTabCount + 1) * 2) & "ExternalVertices[" & CStr(z) & "] = " & iCoord.DumpToString() & vbNewLine
        Next z
        DumpString = DumpString & Space(pTabCount * 2) & "Edges = "
        For z = 0 To Edges.Count() - 1
            iEdgeCoord = Edges.Item(z)
            DumpString = DumpString & Space((pTabCount + 1) * 2) & "Edges[" & CStr(z) & "] = " & iEdgeCoord.DumpToString() & vbNewLine
        Next z
        DumpString = DumpString & Space(pTabCount * 2) & "Faces = "
        For z = 0 To Faces.Count() - 1
            iFace = Faces.Item(z)
            DumpString = DumpString & Space((pTabCount + 1) * 2) & "Face[" & CStr(z) & "] = " & vbNewLine
            DumpString = DumpString & iFace.DumpToString(pTabCount + 2) & vbNewLine
        Next z
        DumpString = DumpString & Space(pTabCount * 2) & "IntersectionCheckEdges = "
        For z = 0 To IntersectionCheckEdges.Count() - 1
            iEdge = IntersectionCheckEdges.Item(z)
            DumpString = DumpString & Space((pTabCount + 1) * 2) & "IntersectionCheckEdges[" & CStr(z) & "] = " & iEdge.DumpToString() & vbNewLine
        Next z
        DumpString = DumpString & Space(pTabCount * 2) & "================================="

        Return DumpString

    End Function
    Public Sub CalculateAreas()
        'sets the area of every face
        Dim cFace As clsFace
        Dim z As Integer        'loop counters

        'loop thru faces
        For z = 0 To Faces.Count - 1
            cFace = Faces.Item(z)


            cFace.CalculateArea(Me)
        Next z

    End Sub
    Public Sub New(ByVal cZone As clsZone, ByVal InitialZoneHeight As Single, ByVal InitialZonePlaneStart As Single)
        'called to create the boxes for new zones
        'uses graphic path points to construct polyhedron

        IntersectionCheckEdges = New ArrayList
        m_bZonePolyhedron = True

        InitialZoneHeight = ConvertMetresToAbstract(InitialZoneHeight)
        InitialZonePlaneStart = ConvertMetresToAbstract(InitialZonePlaneStart)

        'create standard box configuration
        Call CreateNewZone3DSettings(cZone, InitialZoneHeight, InitialZonePlaneStart)

    End Sub
    Public Sub New(ByVal pZone As clsZone, ByVal pView2D As eView2D, ByVal pPolygonPoints2D As PointF(), _
                    ByVal pInitialZoneHeight As Single, ByVal pInitialZonePlaneStart As Single)

        IntersectionCheckEdges = New ArrayList
        m_bZonePolyhedron = True

        'create standard box configuration
        Call SetupPolyhedronVerticesEdgesFacesAreas_Zones_Rect_Freehand(pZone, pView2D, pPolygonPoints2D, pInitialZoneHeight, pInitialZonePlaneStart)

    End Sub
    Public Sub New(ByVal cZone As clsZone, ByVal InitialZoneHeight As Single, ByVal InitialZonePlaneStart As Single, _
                   ByVal bHorizontalApex As Single, ByVal Apex1 As PointF, ByVal Apex2 As PointF, ByVal bIsApexFlushToWalls As Boolean, ByVal pApexDistanceFromWalls As Single)
        'called to create the boxes for new zones
        'uses graphic path points to construct polyhedron

        IntersectionCheckEdges = New ArrayList
        m_bZonePolyhedron = True

        InitialZoneHeight = ConvertMetresToAbstract(InitialZoneHeight)
        InitialZonePlaneStart = ConvertMetresToAbstract(InitialZonePlaneStart)

        'create standard box configuration
        Call CreateNewRoof3DSettings(cZone, InitialZoneHeight, InitialZonePlaneStart, CBool(bHorizontalApex), Apex1, Apex2, bIsApexFlushToWalls, pApexDistanceFromWalls)

    End Sub
    Public Sub New(ByVal pZone As clsZone, ByVal pView2D As eView2D, ByVal pPolygonPoints2D As PointF(), _
                   ByVal pInitialZoneHeight As Single, ByVal pInitialZonePlaneStart As Single, _
                   ByVal pIsHorizontalApex As Single, ByVal pApex1 As PointF, ByVal pApex2 As PointF, ByVal pIsApexFlushToWalls As Boolean, ByVal pApexDistanceFromWalls As Single)

        IntersectionCheckEdges = New ArrayList
        m_bZonePolyhedron = True

        Call SetupPolyhedronVerticesEdgesFacesAreas_Zones_Roof(pZone, pView2D, pPolygonPoints2D, pInitialZoneHeight, pInitialZonePlaneStart, CBool(pIsHorizontalApex), pApex1, pApex2, pIsApexFlushToWalls, pApexDistanceFromWalls)

    End Sub
    Public Sub New(ByVal cTriangle3D As clsTriangle3D, ByVal UnitNormal As cls3DCoord, ByVal AbstractSurfaceThickness As Single, ByVal bSameZone As Boolean, ByVal bWallBack As Boolean)

        IntersectionCheckEdges = New ArrayList
        m_bZonePolyhedron = False

        Call CreateNewIntersectionCheck3DSettings(cTriangle3D, UnitNormal, AbstractSurfaceThickness, bSameZone, bWallBack)

    End Sub
    Public Sub New()

    End Sub
    Public Function GetPointJustInsidePolyhedron() As cls3DCoord
        Dim cFace As clsFace
        Dim cTriangle As clsTriangle3D
        Dim cCoord As cls3DCoord

        cFace = Faces.Item(0)
        cTriangle = cFace.TrianglesList.Item(0)

        cCoord = clsFace.GetPointJustInsideFace(cTriangle, Me)

        Return cCoord

    End Function

    Private Sub CreateNewZone3DSettings(ByVal cZone As clsZone, ByVal InitialZoneHeight As Single, ByVal InitialZonePlaneStart As Single)
        'called to create the boxes for new zones

        Dim Point2D As PointF()
        Dim View2D As eView2D

        Point2D = cZone.Polygon.GraphicsPathAbstract.PathPoints

        View2D = basGlobalSettings.View2D

        Call SetupPolyhedronVerticesEdgesFacesAreas_Zones_Rect_Freehand(cZone, View2D, Point2D, InitialZoneHeight, InitialZonePlaneStart)

    End Sub
    Public Sub FillPoint2DArrInArrayListForFreehandPolygon(ByVal pZone As clsZone, ByRef pList As ArrayList)
        Dim z As Integer
        Dim iPoint2D As PointF
        Dim iCoord As cls3DCoord
        Dim iNumberOfVertices As Integer

        pList.Clear()
        iPoint2D = New PointF

        iNumberOfVertices = Me.Vertices.Count / 2

        'get polygon itself first
        For z = 0 To iNumberOfVertices - 1
            iCoord = Vertices.Item(z)

            Select Case pZone.ZoneView2DOnCreation

                Case eView2D.Plan
                    iPoint2D.X = iCoord.X
                    iPoint2D.Y = iCoord.Y

                Case eView2D.Left
                    iPoint2D.X = iCoord.Y
                    iPoint2D.Y = -iCoord.Z

                Case eView2D.Front
                    iPoint2D.X = iCoord.X
                    iPoint2D.Y = -iCoord.Z

                Case eView2D.Right
                    iPoint2D.X = -iCoord.Y
                    iPoint2D.Y = -iCoord.Z

                Case eView2D.Back
                    iPoint2D.X = -iCoord.X
                    iPoint2D.Y = -iCoord.Z

            End Select

            pList.Add(New PointF(iPoint2D.X, iPoint2D.Y))

        Next z

    End Sub
    Private Sub SetupPolyhedronVerticesEdgesFacesAreas_Zones_Rect_Freehand(ByVal pZone As clsZone, ByVal pView2D As eView2D, ByVal pPolygonPoints2D As PointF(), _
                                                                           ByVal pInitialZoneHeight As Single, ByVal pInitialZonePlaneStart As Single)
        Dim z As Integer
        Dim x As Single
        Dim SpanX As Single
        Dim SpanY As Single
        Dim ErrorMessage As String
        Dim iPoint As PointF
        Dim iCoord As cls3DCoord

        If pView2D = eView2D.Front Or pView2D = eView2D.Back Then
            pInitialZonePlaneStart = -pInitialZonePlaneStart
        End If

        If (pView2D = eView2D.Right) Or (pView2D = eView2D.Front) Then
            x = pInitialZonePlaneStart - pInitialZoneHeight
        Else
            x = pInitialZonePlaneStart + pInitialZoneHeight
        End If

        Vertices = New ArrayList

        'get polygon itself first
        Call GetSpanDeltaXYFromPointFArr(pPolygonPoints2D, SpanX, SpanY)

        Select Case pView2D

            Case eView2D.Plan
                pZone.ZoneAbstractDimX = SpanX
                pZone.ZoneAbstractDimY = SpanY
                pZone.ZoneAbstractDimZ = pInitialZoneHeight

            Case eView2D.Left
                pZone.ZoneAbstractDimX = pInitialZoneHeight
                pZone.ZoneAbstractDimY = SpanX
                pZone.ZoneAbstractDimZ = SpanY

            Case eView2D.Front
                pZone.ZoneAbstractDimX = SpanX
                pZone.ZoneAbstractDimY = pInitialZoneHeight
                pZone.ZoneAbstractDimZ = SpanY

            Case eView2D.Right
                pZone.ZoneAbstractDimX = pInitialZoneHeight
                pZone.ZoneAbstractDimY = SpanX
                pZone.ZoneAbstractDimZ = SpanY

            Case eView2D.Back
                pZone.ZoneAbstractDimX = SpanX
                pZone.ZoneAbstractDimY = pInitialZoneHeight
                pZone.ZoneAbstractDimZ = SpanY

        End Select

        Call FillPoint2DArrInArrayList(pPolygonPoints2D, pZone.ZoneAbstractPoints2DFromZonePolygon)

        For z = 0 To UBound(pPolygonPoints2D)
            iPoint = pPolygonPoints2D(z)
            ' adds on initial plane start, so for back and front on the x plane you must work with neg x
            If pView2D = eView2D.Plan Then
                iCoord = New cls3DCoord(iPoint.X, iPoint.Y, pInitialZonePlaneStart)
                Vertices.Add(iCoord)
            ElseIf pView2D = eView2D.Left Then
                iCoord = New cls3DCoord(pInitialZonePlaneStart, iPoint.X, -iPoint.Y)
                Vertices.Add(iCoord)
            ElseIf pView2D = eView2D.Front Then
                iCoord = New cls3DCoord(iPoint.X, pInitialZonePlaneStart, -iPoint.Y)
                Vertices.Add(iCoord)
            ElseIf pView2D = eView2D.Right Then
                iCoord = New cls3DCoord(pInitialZonePlaneStart, -iPoint.X, -iPoint.Y)
                Vertices.Add(iCoord)
            ElseIf pView2D = eView2D.Back Then
                iCoord = New cls3DCoord(-iPoint.X, pInitialZonePlaneStart, -iPoint.Y)
                Vertices.Add(iCoord)
            End If
        Next z

        For z = 0 To UBound(pPolygonPoints2D)
            iPoint = pPolygonPoints2D(z)
            ' adds of height
            If pView2D = eView2D.Plan Then
                iCoord = New cls3DCoord(iPoint.X, iPoint.Y, x)
                Vertices.Add(iCoord)
            ElseIf pView2D = eView2D.Left Then
                iCoord = New cls3DCoord(x, iPoint.X, -iPoint.Y)
                Vertices.Add(iCoord)
            ElseIf pView2D = eView2D.Front Then
                iCoord = New cls3DCoord(iPoint.X, x, -iPoint.Y)
                Vertices.Add(iCoord)
            ElseIf pView2D = eView2D.Right Then
                iCoord = New cls3DCoord(x, -iPoint.X, -iPoint.Y)
                Vertices.Add(iCoord)
            ElseIf pView2D = eView2D.Back Then
                iCoord = New cls3DCoord(-iPoint.X, x, -iPoint.Y)
                Vertices.Add(iCoord)
            End If
        Next z

        Call CreateNewEdges()
        Call CreateNewFaces()
        Call CalculateAreas()

        ErrorMessage = ""
        Call SetFaceTypes(pZone, ErrorMessage, False)

    End Sub
    Private Sub CreateNewRoof3DSettings(ByVal cZone As clsZone, ByVal InitialZoneHeight As Single, ByVal InitialZonePlaneStart As Single, ByVal bHorizontalApex As Boolean, ByVal Apex1 As PointF, ByVal Apex2 As PointF, ByVal bIsApexFlushToWalls As Boolean, ByVal pApexDistanceFromWalls As Single)
        'called to create the boxes for new zones

        Dim Point2D As PointF()
        Dim View2D As eView2D

        Point2D = cZone.Polygon.GraphicsPathAbstract.PathPoints

        View2D = basGlobalSettings.View2D

        Call SetupPolyhedronVerticesEdgesFacesAreas_Zones_Roof(cZone, View2D, Point2D, InitialZoneHeight, InitialZonePlaneStart, bHorizontalApex, Apex1, Apex2, bIsApexFlushToWalls, pApexDistanceFromWalls)

    End Sub
    Public Sub SetupPolyhedronVerticesEdgesFacesAreas_Zones_Roof(ByVal pZone As clsZone, ByVal pView2D As eView2D, ByVal pPolygonPoints2D As PointF(), _
                                                                 ByVal pApexHeight As Single, ByVal pInitialZonePlaneStart As Single, ByVal pIsHorizontalApex As Boolean, _
                                                                 ByVal pApex1 As PointF, ByVal pApex2 As PointF, ByVal pIsApexFlushToWalls As Boolean, ByVal pApexDistanceFromWall As Single)

        Dim cCoord As cls3DCoord
        Dim cApex1 As cls3DCoord
        Dim cApex2 As cls3DCoord
        Dim z As Integer
        Dim SpanX As Single
        Dim SpanY As Single
        Dim ErrorMessage As String
        Dim iPoint As PointF
        Vertices = New ArrayList

        'get polygon self
        Call GetSpanDeltaXYFromPointFArr(pPolygonPoints2D, SpanX, SpanY)

        If Not (pView2D = eView2D.Plan) Then
            Throw New Exception("Cannot create Roof Zone like this in non-plan view.")
        End If

        pZone.ZoneAbstractDimX = SpanX
        pZone.ZoneAbstractDimY = SpanY
        pZone.ZoneAbstractDimZ = pApexHeight
        pZone.ZoneAbstractDimRoofApexFromWall = pApexDistanceFromWall

        For z = 0 To UBound(pPolygonPoints2D)
            iPoint = pPolygonPoints2D(z)
            cCoord = New cls3DCoord(iPoint.X, iPoint.Y, pInitialZonePlaneStart)
            Vertices.Add(cCoord)
        Next z

        cApex1 = New cls3DCoord(pApex1.X, pApex1.Y, pApexHeight + pInitialZonePlaneStart)
        Vertices.Add(cApex1)
        cApex2 = New cls3DCoord(pApex2.X, pApex2.Y, pApexHeight + pInitialZonePlaneStart)
        Vertices.Add(cApex2)

        Call CreateNewRoofEdges(pIsHorizontalApex)
        Call CreateNewRoofFaces(pIsHorizontalApex, pIsApexFlushToWalls)
        Call CalculateAreas()

        ErrorMessage = ""

        Call SetFaceTypes(pZone, ErrorMessage, False)

    End Sub
    Public Function SetFaceTypes(ByRef pZoneForThisPolyhedron As clsZone, ByRef pOutMessage As String, ByVal pCreateMessage As Boolean) As Boolean
        Dim cZone As clsZone
        Dim cFace As clsFace
        Dim z As Integer
        Dim CreateMessage As Boolean
        Dim ErrorMessageConstructs As String
        Dim LogOutputForConstructs As String
        Dim LogOutputForAdjacency As String
        Dim iAdjacencyPercentagesChanged As Boolean
        Dim bAtLeastOneSurfaceTypeChanged As Boolean
        Dim sbTempTotalLog As StringBuilder
        Dim sbTempAdjacencyLog As StringBuilder

        cZone = pZoneForThisPolyhedron
        CreateMessage = pCreateMessage And Not (cZone.Polyhedron Is Nothing)

        ErrorMessageConstructs = "At least one of the Surface types " & _
                                         "for this zone have changed due to its orientation changing due to your modifications. " & vbCrLf & vbCrLf & _
                                         "It may be worth you checking that the surfaces are correct in this respect before continuing. " & vbCrLf & _
                                         "This can be checked in the tree-view and modified through the ""Edit Surface Constructions""dialog accessible " & _
                                         "in the treeview by right-clicking on the surface of the zone." & vbCrLf & vbCrLf & _
                                         "Additionally it may be worth you checking the percentage values for " & _
                                         "external surface adjacent to Ground, Strongly Ventilated Space, Conditioned Space, Unheaded Space." & vbCrLf & _
                                         "This can be checked in the tree-view and modified through the ""Manually Edit Surface Adjacencies"" dialog accessible " & _
                                         "in the treeview by right-clicking on the surface of the zone." & vbCrLf & vbCrLf
        LogOutputForConstructs = "For the below listed surfaces the surface constructions were reset to use the default constructions for internal and external." & vbCrLf & vbCrLf

        LogOutputForAdjacency = "For the below listed surfaces the percentage values for external surface adjacent to Ground, Strongly Ventilated Space, Conditioned Space, Unheaded Space were changed." & vbCrLf & vbCrLf

        sbTempAdjacencyLog = New StringBuilder
        sbTempTotalLog = New StringBuilder

        iAdjacencyPercentagesChanged = False
        bAtLeastOneSurfaceTypeChanged = False

        For z = 0 To Me.Faces.Count - 1
            Dim iFaceTypeOriginal As eFaceType
            Dim iDegrees As Single
            Dim iGroundOriginal As Single
            Dim iConditionedOriginal As Single
            Dim iUnheatedOriginal As Single
            Dim iStrongVentOriginal As Single
            Dim cSurfaceToChange As clsSurface
            Dim iIndentString As String


            cFace = Me.Faces.Item(z)

            'set face type by degrees
            iFaceTypeOriginal = cFace.FaceType
            iGroundOriginal = cFace.GroundPercentage
            iConditionedOriginal = cFace.ConditionedPercentage
            iUnheatedOriginal = cFace.UnheatedPercentage
            iStrongVentOriginal = cFace.StrongVentilationPercentage
            iDegrees = cFace.GetDegreesFromHorizontal()
            If iDegrees >= 70 And iDegrees <= 110 Then
                cFace.FaceType = eFaceType.Wall
            ElseIf iDegrees <= 10 Or iDegrees >= 170 Then     'these two are the same as we can have flat ceiling shapes
                If cFace.UnitNormal.Z <= 0 Then
                    cFace.FaceType = eFaceType.RooforCeiling
                Else
                    cFace.FaceType = eFaceType.Floor
                End If
            Else           'sloping face
                If cFace.UnitNormal.Z <= 0 Then
                    cFace.FaceType = eFaceType.RooforCeiling
                Else
                    cFace.FaceType = eFaceType.Floor
                End If
            End If

            'if the facetype changed - reset the surface constructions to use the system defaults AND reset adjacencies 
            'to like slatewall case - this is because positioning/span/lenght/width may have changed and we no longer want
            'to re-assign old constructions to now different surface.
            '(old SC has a specification in m2 for windows or doors so if the surface span changes then that specification
            'must also change)

            If iFaceTypeOriginal <> cFace.FaceType Then

                'set construction
                cSurfaceToChange = Nothing

                If z >= 0 And z < cZone.Surfaces.Count Then
                    cSurfaceToChange = pZoneForThisPolyhedron.Surfaces.Item(z)
                End If

                If Not cSurfaceToChange Is Nothing Then
                    cSurfaceToChange.ResetConstructionsToDefaultAll()
                End If

                'now set Default Surface Adjacencies. As face basically indicates new surface, this should be set like slatewall case
                'this also adjusts the Strongly vented instances.
                'NB SetManualAdjacencyDefaults also calls GetSurface2DPoints
                cFace.SetManualAdjacencyDefaults(cFace.FaceType)

                iIndentString = New String(" "c, 4)

                If CreateMessage Then

                    sbTempTotalLog.Append("- " & GetSurfaceText(cZone, cFace, z + 1, False))
                    sbTempTotalLog.Append(vbCrLf)
                    sbTempTotalLog.Append(iIndentString)
                    sbTempTotalLog.Append("- Reset surfaces constructions to use default external and internal constructions")
                    sbTempTotalLog.Append(vbCrLf)

                    SetFaceTypesAddPercentageOriginalChangedToLogIfChanged(sbTempTotalLog, "Percentage of External Surface Directly Adjacent to Ground", iGroundOriginal, cFace.GroundPercentage, iAdjacencyPercentagesChanged)
                    SetFaceTypesAddPercentageOriginalChangedToLogIfChanged(sbTempTotalLog, "Percentage of External Surface Directly Adjacent to Strongly Ventilated Space", iStrongVentOriginal, cFace.StrongVentilationPercentage, iAdjacencyPercentagesChanged)
                    SetFaceTypesAddPercentageOriginalChangedToLogIfChanged(sbTempTotalLog, "Percentage of External Surface Adjacent to Conditioned Space", iConditionedOriginal, cFace.ConditionedPercentage, iAdjacencyPercentagesChanged)
                    SetFaceTypesAddPercentageOriginalChangedToLogIfChanged(sbTempTotalLog, "Percentage of External Surface Adjacent to Unheated Space", iUnheatedOriginal, cFace.UnheatedPercentage, iAdjacencyPercentagesChanged)

                End If

                bAtLeastOneSurfaceTypeChanged = True

            End If

        Next z

        If bAtLeastOneSurfaceTypeChanged Then

            If CreateMessage Then

                sbTempAdjacencyLog.Append(ErrorMessageConstructs)
                sbTempAdjacencyLog.Append(LogOutputForConstructs)

                If (iAdjacencyPercentagesChanged) Then
                    sbTempAdjacencyLog.Append(LogOutputForAdjacency)
                End If

                sbTempAdjacencyLog.Append(sbTempTotalLog.ToString())

                pOutMessage = sbTempAdjacencyLog.ToString()

            End If
        End If


        Return bAtLeastOneSurfaceTypeChanged

    End Function

    Private Shared Sub SetFaceTypesAddPercentageOriginalChangedToLogIfChanged(ByRef pSB As StringBuilder, ByVal pPercentageName As String, ByVal pPercentageOriginal As Single, ByVal pPercentageChanged As Single, ByRef pInOutPercentageValuesChanged As Boolean)

        Dim iIndentString As String
        Dim decPlaces As String

        iIndentString = New String(" "c, 4)
        decPlaces = "0.0000"

        If (pPercentageOriginal <> pPercentageChanged) Then

            pSB.Append(iIndentString)
            pSB.Append("- Changed " & pPercentageName)
            pSB.Append(vbCrLf)

            pSB.Append(iIndentString)
            pSB.Append(iIndentString)
            pSB.Append("- Original value: ")
            pSB.Append(Format(pPercentageOriginal, decPlaces))
            pSB.Append(vbCrLf)

            pSB.Append(iIndentString)
            pSB.Append(iIndentString)
            pSB.Append("- Changed value: ")
            pSB.Append(Format(pPercentageChanged, decPlaces))
            pSB.Append(vbCrLf)

            pInOutPercentageValuesChanged = True

        End If

    End Sub

    Private Sub CreateNewIntersectionCheck3DSettings(ByVal cTriangle3D As clsTriangle3D, ByVal UnitNormal As cls3DCoord, ByVal AbstractSurfaceThickness As Single, ByVal bSameZone As Boolean, ByVal bWallBack As Boolean)

        Dim EdgePoints1 As clsEdgePoints
        Dim EdgePoints2 As clsEdgePoints
        Dim EdgePoints3 As clsEdgePoints
        Dim EdgePoints4 As clsEdgePoints
        Dim EdgePoints5 As clsEdgePoints
        Dim EdgePoints6 As clsEdgePoints
        Dim EdgePoints7 As clsEdgePoints
        Dim EdgePoints8 As clsEdgePoints
        Dim EdgePoints9 As clsEdgePoints
        'This function creates the points and edge points needed for intersection testing only
        'AbstractSurfaceThickness is CONSIDERABLY bigger than that used to draw the object - this is so that any zone object that 'sticks through'(not embedded into) and otherwise perfectly placed zone can be seen to intersect
        'Bear in mind that the ACTUAL thickness of a surface is frequently bigger than 0.41 not only due to adjacent surface thickness(if the adjacent surface is on the left of the surface then half of the left split will protrude into the surface area in 2D) 
        'To see what i mean, set the thickness in SBEM to be 0.41 and then look at a 3D view which isnt drawn in wall fill. Clearly the default surface is way way bigger than 0.41 - it's 1.5, so half is a little bigger than 0.75. Therefore for back walls we split the difference at roughly 0.375. For other walls this is an issue, as the actual 'thickness' of a default external will be 0.41+0.375+0.375, so in 2D a perfectly placed wall and zone will look like they intersect!
        'WallBack - this uses the Absolute abstract size of the guaranteed smallest value, splitting it evenly INWARDS (The WallBack must always be an inwards facing Zone)
        Dim UsedSurfThickness As Single = -AbstractSurfaceThickness

        Dim iScaleCoord1 As cls3DCoord
        Dim iScaleCoord2 As cls3DCoord

        'scaled vector - this represents the smallest possible surface thickness(to the abstract units) divided by 2
        iScaleCoord1 = UnitNormal.Clone()
        iScaleCoord2 = UnitNormal.Clone()

        If bSameZone Then
            'To go through the CURRENT zone completely, we need to go the WHOLE way thru the other zone - it is no longer relevant that we only go half way
            iScaleCoord1.Multiply(UsedSurfThickness)
            iScaleCoord2.Multiply(-0.001)
        Else
            'To go through the OTHER zone completely, we need to go a little too far as given that the surrounding zone can be slightly ANGLED, occasionally we wont go far enough.
            iScaleCoord1.Multiply(UsedSurfThickness - 0.004364)
            If bWallBack Then
                'If we use the zero value as the BOUNDARY of the outer zone, then if the Wallbacks have a 45 degree angle between them, we need to be sure we hit the boundary surface.
                'Absolutely the easiest way of doing this is to base it on the surface thickness(because genuine surface thickness tends to be centred) - we know that a 45 degree angle between zones has this height where the two zones meet.
                iScaleCoord2.Multiply(-0.004364 + basConst.WALL_BACK_INTO_ZONE_ABSTRACT_VALUE)
            Else
                iScaleCoord2.Multiply(0.004364)
            End If
        End If

        'set coordinates - Bear in mind a surface's 'thickness' should not be spread completely on one side and none on the other - otherwise a plane placed against a wall should have no thickness spread on the outside...For external walls, where one surface's adjacent surface is its mirror image, if the area of the spread is 0-0.41, then on the otherside it must be 0.41-0.
        Dim cTVertex1 As cls3DCoord
        Dim cTVertex2 As cls3DCoord
        Dim cTVertex3 As cls3DCoord
        Dim cTVertexOther1 As cls3DCoord
        Dim cTVertexOther2 As cls3DCoord
        Dim cTVertexOther3 As cls3DCoord

        cTVertex1 = cTriangle3D.Vertices3D(0).Clone()
        cTVertex1 = AddVec(cTVertex1, iScaleCoord2)

        cTVertex2 = cTriangle3D.Vertices3D(1).Clone()
        cTVertex2 = AddVec(cTVertex2, iScaleCoord2)

        cTVertex3 = cTriangle3D.Vertices3D(2).Clone()
        cTVertex3 = AddVec(cTVertex3, iScaleCoord2)

        cTVertexOther1 = cTriangle3D.Vertices3D(0).Clone()
        cTVertexOther1 = AddVec(cTVertexOther1, iScaleCoord1)

        cTVertexOther2 = cTriangle3D.Vertices3D(1).Clone()
        cTVertexOther2 = AddVec(cTVertexOther2, iScaleCoord1)

        cTVertexOther3 = cTriangle3D.Vertices3D(2).Clone()
        cTVertexOther3 = AddVec(cTVertexOther3, iScaleCoord1)

        'Setup edge points
        EdgePoints1 = New clsEdgePoints(cTVertex1, cTVertex2)
        EdgePoints2 = New clsEdgePoints(cTVertex2, cTVertex3)
        EdgePoints3 = New clsEdgePoints(cTVertex3, cTVertex1)
        EdgePoints4 = New clsEdgePoints(cTVertexOther1, cTVertexOther2)
        EdgePoints5 = New clsEdgePoints(cTVertexOther2, cTVertexOther3)
        EdgePoints6 = New clsEdgePoints(cTVertexOther3, cTVertexOther1)
        EdgePoints7 = New clsEdgePoints(cTVertex1, cTVertexOther1)
        EdgePoints8 = New clsEdgePoints(cTVertex2, cTVertexOther2)
        EdgePoints9 = New clsEdgePoints(cTVertex3, cTVertexOther3)

        IntersectionCheckEdges.Add(EdgePoints1)
        IntersectionCheckEdges.Add(EdgePoints2)
        IntersectionCheckEdges.Add(EdgePoints3)
        IntersectionCheckEdges.Add(EdgePoints4)
        IntersectionCheckEdges.Add(EdgePoints5)
        IntersectionCheckEdges.Add(EdgePoints6)
        IntersectionCheckEdges.Add(EdgePoints7)
        IntersectionCheckEdges.Add(EdgePoints8)
        IntersectionCheckEdges.Add(EdgePoints9)

        Me.Vertices = New ArrayList
        Vertices.Add(cTVertex1)
        Vertices.Add(cTVertex2)
        Vertices.Add(cTVertex3)
        Vertices.Add(cTVertexOther1)
        Vertices.Add(cTVertexOther2)
        Vertices.Add(cTVertexOther3)

        'Create the non-key parts
        Call CreateNewEdges()
        Call CreateNewFaces()

    End Sub

    Private Sub CreateNewEdges()

        Dim z As Integer
        Dim Edge As clsEdge
        Dim NumberOfVertices As Integer

        'Creates edges for shoebox
        NumberOfVertices = Me.Vertices.Count / 2
        Edges = New ArrayList

        For z = 0 To NumberOfVertices - 2
            Edge = New clsEdge(z, z + 1)
            Edges.Add(Edge)
        Next z

        Dim InitialZoneLeftTopRightBottomIndexes As clsEdge
        InitialZoneLeftTopRightBottomIndexes = New clsEdge(NumberOfVertices - 1, 0)
        Edges.Add(InitialZoneLeftTopRightBottomIndexes)

        Dim InitialZoneHeightLeftTopRightBottomIndexes As clsEdge
        InitialZoneHeightLeftTopRightBottomIndexes = New clsEdge(NumberOfVertices, Vertices.Count - 1)
        Edges.Add(InitialZoneHeightLeftTopRightBottomIndexes)

        For z = Vertices.Count - 1 To NumberOfVertices + 1 Step -1
            Edge = New clsEdge(z, z - 1)
            Edges.Add(Edge)
        Next z

        For z = 0 To NumberOfVertices - 1
            Edge = New clsEdge(z, z + NumberOfVertices)
            Edges.Add(Edge)
        Next z

    End Sub
    Private Sub CreateNewRoofEdges(ByVal bHorizontal As Boolean)

        Dim z As Integer
        Dim Edge As clsEdge
        Dim NumberOfVertices As Integer
        Dim InitialZoneHFLeftTopRightBottomIndexes As clsEdge
        Dim Edge1 As clsEdge
        Dim Edge2 As clsEdge
        Dim Edge3 As clsEdge
        Dim Edge4 As clsEdge
        Dim Edge5 As clsEdge
        Dim Edge6 As clsEdge
        Dim Edge7 As clsEdge
        Dim Edge8 As clsEdge
        Dim Edge9 As clsEdge

        'Creates edges for shoebox
        NumberOfVertices = Me.Vertices.Count - 2
        Edges = New ArrayList

        For z = 0 To NumberOfVertices - 2
            Edge = New clsEdge(z, z + 1)
            Edges.Add(Edge)
        Next z

        InitialZoneHFLeftTopRightBottomIndexes = New clsEdge(NumberOfVertices - 1, 0)
        Edges.Add(InitialZoneHFLeftTopRightBottomIndexes)

        Edge9 = New clsEdge(4, 5)
        Edges.Add(Edge9)

        If bHorizontal Then

            Edge1 = New clsEdge(0, 4)
            Edges.Add(Edge1)
            Edge2 = New clsEdge(4, 3)
            Edges.Add(Edge2)
            Edge3 = New clsEdge(2, 5)
            Edges.Add(Edge3)
            Edge4 = New clsEdge(5, 1)
            Edges.Add(Edge4)
        Else
            Edge5 = New clsEdge(1, 4)
            Edges.Add(Edge5)
            Edge6 = New clsEdge(4, 0)
            Edges.Add(Edge6)
            Edge7 = New clsEdge(3, 5)
            Edges.Add(Edge7)
            Edge8 = New clsEdge(5, 2)
            Edges.Add(Edge8)

        End If

    End Sub

    Private Sub CreateNewFaces()
        Dim z As Integer
        Dim Face As ArrayList
        Dim NumberOfVertices As Integer
        Dim iEdgeIndexWithDirection As clsEdgeIndexWithDirection
        Dim InitialZoneLDispOfIndexesFrom As clsEdgeIndexWithDirection
        Dim FaceFloor As clsFace
        Dim WallFace1 As clsFace
        Dim WallFace2 As clsFace

        'Creates faces for shoebox
        NumberOfVertices = Me.Vertices.Count / 2
        Face = New ArrayList
        Faces = New ArrayList
        'Floor first
        Face = New ArrayList
        For z = 0 To NumberOfVertices - 1
            iEdgeIndexWithDirection = New clsEdgeIndexWithDirection(z, True)
            Face.Add(iEdgeIndexWithDirection)
        Next z

        FaceFloor = New clsFace(Face, eFaceType.Floor)
        Faces.Add(FaceFloor)

        'Now roof
        Face = New ArrayList
        For z = NumberOfVertices To Vertices.Count - 1
            iEdgeIndexWithDirection = New clsEdgeIndexWithDirection(z, True)
            Face.Add(iEdgeIndexWithDirection)
        Next z

        WallFace1 = New clsFace(Face, eFaceType.RooforCeiling)
        Faces.Add(WallFace1)

        'now the walls
        For z = 0 To FaceFloor.EdgesList.Count - 1
            Face = New ArrayList
            'Vertex 1
            InitialZoneLDispOfIndexesFrom = New clsEdgeIndexWithDirection(z + Vertices.Count, True)
            Face.Add(InitialZoneLDispOfIndexesFrom)

            'Vertex 2
            iEdgeIndexWithDirection = New clsEdgeIndexWithDirection(Vertices.Count - 1 - z, False)
            Face.Add(iEdgeIndexWithDirection)

            'Vertex 3

            If z = FaceFloor.EdgesList.Count - 1 Then
                iEdgeIndexWithDirection = New clsEdgeIndexWithDirection(Vertices.Count, False)
                Face.Add(iEdgeIndexWithDirection)
            Else
                iEdgeIndexWithDirection = New clsEdgeIndexWithDirection(z + Vertices.Count + 1, False)
                Face.Add(iEdgeIndexWithDirection)
            End If

            'Vertex 4
            iEdgeIndexWithDirection = New clsEdgeIndexWithDirection(z, False)
            Face.Add(iEdgeIndexWithDirection)

            WallFace2 = New clsFace(Face, eFaceType.Wall)
            Me.Faces.Add(WallFace2)
        Next z

        RefreshSettings()

    End Sub
    Private Sub CreateNewRoofFaces(ByVal bHorizontal As Boolean, ByVal bIsApexFlushToWalls As Boolean)
        Dim z As Integer
        Dim Face As ArrayList
        Dim NumberOfVertices As Integer
        Dim iEdgeIndexWithDirection As clsEdgeIndexWithDirection
        Dim FaceFloor As clsFace
        Dim RoofFace1 As clsFace
        Dim RoofFace2 As clsFace
        Dim RoofFace3 As clsFace
        Dim WallFace4 As clsFace
        Dim iVertex1 As clsEdgeIndexWithDirection
        Dim iVertex2 As clsEdgeIndexWithDirection
        Dim iVertex3 As clsEdgeIndexWithDirection
        Dim iVertex4 As clsEdgeIndexWithDirection

        'Creates faces for shoebox
        NumberOfVertices = Me.Vertices.Count - 2
        Face = New ArrayList
        Faces = New ArrayList
        'Floor first
        Face = New ArrayList
        For z = 0 To NumberOfVertices - 1
            iEdgeIndexWithDirection = New clsEdgeIndexWithDirection(z, True)
            Face.Add(iEdgeIndexWithDirection)
        Next z

        FaceFloor = New clsFace(Face, eFaceType.Floor)
        Faces.Add(FaceFloor)

        'Now roof
        If bHorizontal Then
            'Roof face 1
            Face = New ArrayList

            iVertex1 = New clsEdgeIndexWithDirection(3, True)
            Face.Add(iVertex1)
            iVertex2 = New clsEdgeIndexWithDirection(5, True)
            Face.Add(iVertex2)
            iVertex3 = New clsEdgeIndexWithDirection(6, True)
            Face.Add(iVertex3)

            If bIsApexFlushToWalls Then
                WallFace4 = New clsFace(Face, eFaceType.Wall)
                Me.Faces.Add(WallFace4)
            Else
                RoofFace1 = New clsFace(Face, eFaceType.RooforCeiling)
                Me.Faces.Add(RoofFace1)
            End If

            'Roof face 2
            Face = New ArrayList

            iVertex1 = New clsEdgeIndexWithDirection(0, True)
            Face.Add(iVertex1)
            iVertex2 = New clsEdgeIndexWithDirection(8, False)
            Face.Add(iVertex2)
            iVertex3 = New clsEdgeIndexWithDirection(4, False)
            Face.Add(iVertex3)
            iVertex4 = New clsEdgeIndexWithDirection(5, False)
            Face.Add(iVertex4)

            RoofFace1 = New clsFace(Face, eFaceType.RooforCeiling)
            Me.Faces.Add(RoofFace1)

            'Roof face 3
            Face = New ArrayList

            iVertex1 = New clsEdgeIndexWithDirection(1, True)
            Face.Add(iVertex1)
            iVertex2 = New clsEdgeIndexWithDirection(7, True)
            Face.Add(iVertex2)
            iVertex3 = New clsEdgeIndexWithDirection(8, True)
            Face.Add(iVertex3)

            If bIsApexFlushToWalls Then
                WallFace4 = New clsFace(Face, eFaceType.Wall)
                Me.Faces.Add(WallFace4)
            Else
                RoofFace3 = New clsFace(Face, eFaceType.RooforCeiling)
                Me.Faces.Add(RoofFace3)

            End If

            'Roof face 4
            Face = New ArrayList

            iVertex1 = New clsEdgeIndexWithDirection(2, True)
            Face.Add(iVertex1)
            iVertex2 = New clsEdgeIndexWithDirection(6, False)
            Face.Add(iVertex2)
            iVertex3 = New clsEdgeIndexWithDirection(4, True)
            Face.Add(iVertex3)
            iVertex4 = New clsEdgeIndexWithDirection(7, False)
            Face.Add(iVertex4)

            RoofFace2 = New clsFace(Face, eFaceType.RooforCeiling)
            Me.Faces.Add(RoofFace2)


        Else

            'Roof face 1
            Face = New ArrayList

            iVertex1 = New clsEdgeIndexWithDirection(0, True)
            Face.Add(iVertex1)
            iVertex2 = New clsEdgeIndexWithDirection(5, True)
            Face.Add(iVertex2)
            iVertex3 = New clsEdgeIndexWithDirection(6, True)
            Face.Add(iVertex3)

            If bIsApexFlushToWalls Then
                WallFace4 = New clsFace(Face, eFaceType.Wall)
                Me.Faces.Add(WallFace4)
            Else
                RoofFace2 = New clsFace(Face, eFaceType.RooforCeiling)
                Me.Faces.Add(RoofFace2)
            End If

            'Roof face 2
            Face = New ArrayList

            iVertex1 = New clsEdgeIndexWithDirection(1, True)
            Face.Add(iVertex1)
            iVertex2 = New clsEdgeIndexWithDirection(8, False)
            Face.Add(iVertex2)
            iVertex3 = New clsEdgeIndexWithDirection(4, False)
            Face.Add(iVertex3)
            iVertex4 = New clsEdgeIndexWithDirection(5, False)
            Face.Add(iVertex4)

            RoofFace1 = New clsFace(Face, eFaceType.RooforCeiling)
            Me.Faces.Add(RoofFace1)

            'Roof face 3
            Face = New ArrayList

            iVertex1 = New clsEdgeIndexWithDirection(2, True)
            Face.Add(iVertex1)
            iVertex2 = New clsEdgeIndexWithDirection(7, True)
            Face.Add(iVertex2)
            iVertex3 = New clsEdgeIndexWithDirection(8, True)
            Face.Add(iVertex3)

            If bIsApexFlushToWalls Then
                WallFace4 = New clsFace(Face, eFaceType.Wall)
                Me.Faces.Add(WallFace4)
            Else
                RoofFace3 = New clsFace(Face, eFaceType.RooforCeiling)
                Me.Faces.Add(RoofFace3)

            End If

            'Roof face 4
            Face = New ArrayList

            iVertex1 = New clsEdgeIndexWithDirection(3, True)
            Face.Add(iVertex1)
            iVertex2 = New clsEdgeIndexWithDirection(6, False)
            Face.Add(iVertex2)
            iVertex3 = New clsEdgeIndexWithDirection(4, True)
            Face.Add(iVertex3)
            iVertex4 = New clsEdgeIndexWithDirection(7, False)
            Face.Add(iVertex4)

            RoofFace2 = New clsFace(Face, eFaceType.RooforCeiling)
            Me.Faces.Add(RoofFace2)

        End If

        RefreshSettings()
    End Sub

    Public Function CheckValidity(ByVal pZone As clsZone, ByVal pOwner As System.Windows.Forms.IWin32Window) As Boolean
        Dim z As Integer
        Dim cFace As clsFace
        Dim ErrorMessage As String
        Dim ErrorInfo As StringBuilder 'To ReportVerticesOfFace
        Dim cReportVerticesOfFace As frmReportVerticesOfFace
        Dim ReportTitle As String

        For z = 0 To Faces.Count - 1

            cFace = Me.Faces.Item(z)
            If Not FacePointsAreAllCoplanar(cFace, Me) Then
                ErrorInfo = New StringBuilder
                ErrorInfo.Append("Surface " & z + 1 & " is not valid - its points are not all in the same plane.")
                cReportVerticesOfFace = New frmReportVerticesOfFace
                Try
                    ReportTitle = pZone.Name & " - Surface " & z + 1
                    cReportVerticesOfFace.Display(ReportTitle, ErrorInfo.ToString(), cFace, Me, pOwner)
                    ErrorInfo = Nothing
                Finally
                    If (cReportVerticesOfFace IsNot Nothing) Then
                        CType(cReportVerticesOfFace, IDisposable).Dispose()
                    End If
                End Try

                Return False
            End If

            ErrorMessage = cFace.CheckFaceIsValid(Me)

            If ErrorMessage <> "" Then

                ErrorInfo = New StringBuilder
                ErrorInfo.Append("Surface " & z + 1 & " is not valid - " & ErrorMessage)

                cReportVerticesOfFace = New frmReportVerticesOfFace
                Try
                    ReportTitle = pZone.Name & " - Surface " & z + 1
                    cReportVerticesOfFace.Display(ReportTitle, ErrorInfo.ToString(), cFace, Me, pOwner)
                    ErrorInfo = Nothing
                Finally
                    If (cReportVerticesOfFace IsNot Nothing) Then
                        CType(cReportVerticesOfFace, IDisposable).Dispose()
                    End If
                End Try

                Return False
            End If

        Next z

        Return True

    End Function
    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        Dim z As Integer
        Dim iCoordItem As cls3DCoord
        Dim iEdgeItem As clsEdge
        Dim iFaceItem As clsFace
        Dim iEdgePointsIntersectionItem As clsEdgePoints


        'vertices
        formatter.Serialize(stream, Me.Vertices.Count)
        For z = 0 To Me.Vertices.Count - 1
            iCoordItem = Me.Vertices.Item(z)
            iCoordItem.Serialize(formatter, stream)
        Next z

        'edges
        formatter.Serialize(stream, Me.Edges.Count)
        For z = 0 To Me.Edges.Count - 1
            iEdgeItem = Me.Edges.Item(z)
            iEdgeItem.Serialize(formatter, stream)
        Next z

        'faces
        formatter.Serialize(stream, Me.Faces.Count)
        For z = 0 To Me.Faces.Count - 1
            iFaceItem = Me.Faces.Item(z)
            iFaceItem.Serialize(formatter, stream)
        Next z

        'intersection check lines
        formatter.Serialize(stream, Me.IntersectionCheckEdges.Count)
        For z = 0 To Me.IntersectionCheckEdges.Count - 1
            iEdgePointsIntersectionItem = Me.IntersectionCheckEdges.Item(z)
            iEdgePointsIntersectionItem.Serialize(formatter, stream)
        Next z



        'bounding box
        m_Bounding3DBoxStart.Serialize(formatter, stream)
        m_Bounding3DBoxEnd.Serialize(formatter, stream)

        'zone polyhedron
        'MESSY - kinda forced
        formatter.Serialize(stream, m_bZonePolyhedron)

    End Sub
    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        Dim z As Integer
        Dim iCount As Integer
        Dim iCoordItem As cls3DCoord
        Dim iEdgeItem As clsEdge
        Dim iFaceItem As clsFace
        Dim iEdgePointsIntersectionItem As clsEdgePoints

        'vertices
        iCount = CInt(formatter.Deserialize(stream))
        Me.Vertices = New ArrayList
        For z = 0 To iCount - 1
            iCoordItem = New cls3DCoord
            iCoordItem.Deserialize(formatter, stream)
            Me.Vertices.Add(iCoordItem)
        Next z

        'edges
        iCount = CInt(formatter.Deserialize(stream))
        Me.Edges = New ArrayList
        For z = 0 To iCount - 1
            iEdgeItem = New clsEdge
            iEdgeItem.Deserialize(formatter, stream)
            Me.Edges.Add(iEdgeItem)
        Next z

        'faces
        iCount = CInt(formatter.Deserialize(stream))
        Me.Faces = New ArrayList
        For z = 0 To iCount - 1
            iFaceItem = New clsFace
            iFaceItem.Deserialize(formatter, stream)
            Me.Faces.Add(iFaceItem)
        Next z

        'intersection check lines
        iCount = CInt(formatter.Deserialize(stream))
        Me.IntersectionCheckEdges = New ArrayList
        For z = 0 To iCount - 1
            iEdgePointsIntersectionItem = New clsEdgePoints
            iEdgePointsIntersectionItem.Deserialize(formatter, stream)
            Me.IntersectionCheckEdges.Add(iEdgePointsIntersectionItem)
        Next z


        'bounding box
        m_Bounding3DBoxStart.Deserialize(formatter, stream)
        m_Bounding3DBoxEnd.Deserialize(formatter, stream)

        'zone polyhedron
        'MESSY - kinda forced
        m_bZonePolyhedron = CBool(formatter.Deserialize(stream))

        'do a small refresh of necessary items after deserialization
        Call CalculateAreas()

    End Sub

    Public Sub CopyVertices(ByVal SrcPolyhedron As clsPolyhedron)
        Dim z As Integer
        Dim iCoord As cls3DCoord

        Vertices = New ArrayList

        For z = 0 To SrcPolyhedron.Vertices.Count - 1

            iCoord = SrcPolyhedron.Vertices.Item(z)
            Vertices.Add(iCoord.Clone)

        Next z

    End Sub

    Public Sub DragOrMove(ByVal pGrid As clsGrid, ByVal pTransforms As clsTransforms, ByVal pPointDrag As PointF, ByVal cZone As clsZone, _
                          Optional ByVal bAbsolute As Boolean = False, Optional ByVal bDoNotAdjustZoom As Boolean = False)
        Dim pt1 As PointF


        'creates the required translation matrix, and transforms it to the correct 'zoomed' values
        'bAbsolute means that we are moving the object only to a point NOT dragging it,
        'if bDoNotAdjustZoom is true then we are moving the object to a exact point and we do not then want to adjust the zoom

        Using cMatr As New Matrix

            'reset
            cMatr.Reset()

            If bAbsolute Then

                'transform the point given (if moving precisely instead of dragging)
                'reverse transform it, to REMOVE the origin(used on screen settings but not raw abstract representation) and the zoom
                TransformPoint(pTransforms.OriginMatrix, pPointDrag)
                TransformPoint(pTransforms.InverseZoomMatrix, pPointDrag)

                'set it relative to the first point in the coordinate, rather than zero
                If View2D = eView2D.Plan Then

                    pPointDrag.X = pPointDrag.X - Vertices.Item(0).X
                    pPointDrag.Y = pPointDrag.Y - Vertices.Item(0).Y

                ElseIf View2D = eView2D.Left Then

                    pPointDrag.X = pPointDrag.X - Vertices.Item(0).Y
                    pPointDrag.Y = pPointDrag.Y - Vertices.Item(0).Z

                ElseIf View2D = eView2D.Front Then

                    pPointDrag.X = pPointDrag.X - Vertices.Item(0).X
                    pPointDrag.Y = pPointDrag.Y - Vertices.Item(0).Z

                ElseIf View2D = eView2D.Right Then

                    pPointDrag.X = pPointDrag.X - Vertices.Item(0).Y
                    pPointDrag.Y = pPointDrag.Y - Vertices.Item(0).Z

                ElseIf View2D = eView2D.Back Then

                    pPointDrag.X = pPointDrag.X - Vertices.Item(0).X
                    pPointDrag.Y = pPointDrag.Y - Vertices.Item(0).Z

                End If

            Else

                'if it is not absolute then is purely dragged - so we only need to readjust for zoom
                If Not bDoNotAdjustZoom Then
                    TransformPoint(pTransforms.InverseZoomMatrix, pPointDrag)
                End If

            End If

            cMatr.Translate(pPointDrag.X, pPointDrag.Y)

            'move the configuration using one of the translation matrices
            TransformVertices(cMatr)

            'set point for adjusting based on snap
            If Not MultiZoneSelected() Or (cZone Is GetFirstMultiSelectedZone()) Then

                If View2D = eView2D.Plan Then
                    pt1.X = Vertices.Item(0).X  'to get grid position adjust thus
                    pt1.Y = Vertices.Item(0).Y
                ElseIf View2D = eView2D.Left Then
                    pt1.X = Vertices.Item(0).Y  'to get grid position adjust thus
                    pt1.Y = Vertices.Item(0).Z
                ElseIf View2D = eView2D.Front Then
                    pt1.X = Vertices.Item(0).X  'to get grid position adjust thus
                    pt1.Y = Vertices.Item(0).Z
                ElseIf View2D = eView2D.Right Then
                    pt1.X = Vertices.Item(0).Y  'to get grid position adjust thus
                    pt1.Y = Vertices.Item(0).Z
                ElseIf View2D = eView2D.Back Then
                    pt1.X = Vertices.Item(0).X  'to get grid position adjust thus
                    pt1.Y = Vertices.Item(0).Z
                End If

                If (g_SnapAdjustmentMatrix IsNot Nothing) Then
                    g_SnapAdjustmentMatrix.Dispose()
                    g_SnapAdjustmentMatrix = Nothing
                End If

                g_SnapAdjustmentMatrix = pGrid.GetGridCoordinateAdjustmentMatrix(pt1, False)

            End If
            If Not g_SnapAdjustmentMatrix.IsIdentity Then
                TransformVertices(g_SnapAdjustmentMatrix)
            End If

        End Using

    End Sub

    Public Sub AdjustVertices(ByVal DepthChangeInMetres As Single)
        Dim cCoord As cls3DCoord
        Dim DisplaceX As Single
        Dim DisplaceY As Single
        Dim DisplaceZ As Single
        Dim z As Integer

        'Function to move the whole polyhedron by the change in depth(must not be
        'used on zones or anything absolutely sized)

        'We need to get the percentage that the given depth changes the polyhedron for
        'the current view, then move/resize all the 3D coordinates by this percentage.


        'set the displacements
        DisplaceX = 0
        DisplaceY = 0
        DisplaceZ = 0

        If View2D = eView2D.Plan Then            'positive
            DisplaceZ = ConvertMetresToAbstract(DepthChangeInMetres)
        ElseIf View2D = eView2D.Left Then        'positive
            DisplaceX = ConvertMetresToAbstract(DepthChangeInMetres)
        ElseIf View2D = eView2D.Front Then       'positive
            DisplaceY = ConvertMetresToAbstract(DepthChangeInMetres)
        ElseIf View2D = eView2D.Right Then       'negative
            DisplaceX = -ConvertMetresToAbstract(DepthChangeInMetres)
        ElseIf View2D = eView2D.Back Then      'negative
            DisplaceY = -ConvertMetresToAbstract(DepthChangeInMetres)
        End If

        For z = 0 To Vertices.Count - 1
            cCoord = Vertices.Item(z)
            cCoord.X += DisplaceX
            cCoord.Y += DisplaceY
            cCoord.Z += DisplaceZ
        Next z

        'refresh settings after adjustment of vertices
        RefreshSettings()

    End Sub

    Public Sub AdjustVerticesPrecisely(ByVal XAdjustInMetres As Single, ByVal YAdjustInMetres As Single, ByVal ZAdjustInMetres As Single)
        'Function to move the whole polyhedron by the change in depth(must not be
        'used on zones or anything absolutely sized)

        Dim cCoord As cls3DCoord
        Dim DisplaceX As Single
        Dim DisplaceY As Single
        Dim DisplaceZ As Single
        Dim z As Integer

        'set the displacements
        DisplaceX = 0
        DisplaceY = 0
        DisplaceZ = 0

        DisplaceX = ConvertMetresToAbstract(XAdjustInMetres)
        DisplaceY = ConvertMetresToAbstract(YAdjustInMetres)
        DisplaceZ = ConvertMetresToAbstract(ZAdjustInMetres)

        For z = 0 To Vertices.Count - 1
            cCoord = Vertices.Item(z)
            cCoord.X += DisplaceX
            cCoord.Y += DisplaceY
            cCoord.Z += DisplaceZ
        Next z

        'refresh settings after adjustment of vertices
        RefreshSettings()

    End Sub

    Private Sub TransformVertices(ByVal TransformMatrix As Matrix)
        Dim z As Integer
        Dim cCoord As cls3DCoord
        Dim ptCoord2D As PointF

        'Transforms the vertices by the given matrix

        If View2D = eView2D.Plan Then

            For z = 0 To Vertices.Count - 1
                cCoord = Vertices.Item(z)

                ptCoord2D = New PointF(cCoord.X, cCoord.Y)
                TransformPoint(TransformMatrix, ptCoord2D)
                cCoord.X = ptCoord2D.X
                cCoord.Y = ptCoord2D.Y

            Next z

        ElseIf View2D = eView2D.Left Then

            For z = 0 To Vertices.Count - 1
                cCoord = Vertices.Item(z)
                ptCoord2D = New PointF(cCoord.Y, cCoord.Z)
                TransformPoint(TransformMatrix, ptCoord2D)
                cCoord.Y = ptCoord2D.X
                cCoord.Z = ptCoord2D.Y
            Next z

        ElseIf View2D = eView2D.Front Then

            For z = 0 To Vertices.Count - 1
                cCoord = Vertices.Item(z)
                ptCoord2D = New PointF(cCoord.X, cCoord.Z)
                TransformPoint(TransformMatrix, ptCoord2D)
                cCoord.X = ptCoord2D.X
                cCoord.Z = ptCoord2D.Y
            Next z

        ElseIf View2D = eView2D.Right Then

            For z = 0 To Vertices.Count - 1
                cCoord = Vertices.Item(z)
                ptCoord2D = New PointF(cCoord.Y, cCoord.Z)
                TransformPoint(TransformMatrix, ptCoord2D)
                cCoord.Y = ptCoord2D.X
                cCoord.Z = ptCoord2D.Y
            Next z

        ElseIf View2D = eView2D.Back Then

            For z = 0 To Vertices.Count - 1
                cCoord = Vertices.Item(z)
                ptCoord2D = New PointF(cCoord.X, cCoord.Z)
                TransformPoint(TransformMatrix, ptCoord2D)
                cCoord.X = ptCoord2D.X
                cCoord.Z = ptCoord2D.Y
            Next z

        End If

    End Sub
    ''' <summary>
    ''' The face as the current 2D view (plan, left, front, right, back) shows it, in abstract
    ''' units: the inverse of the mapping that builds a zone drawn in that view.
    ''' </summary>
    Public Function Get2DAbstractRepresentation(ByVal cFace As clsFace, ByVal bCloseFigure As Boolean) As GraphicsPath
        Dim z As Integer
        Dim cCoord As cls3DCoord
        Dim lVertices As ArrayList = cFace.GetVertices(Me)
        Dim lPoints(lVertices.Count - 1) As PointF

        For z = 0 To lVertices.Count - 1
            cCoord = lVertices.Item(z)
            Select Case basGlobalSettings.View2D
                Case eView2D.Plan
                    lPoints(z) = New PointF(cCoord.X, cCoord.Y)
                Case eView2D.Left
                    lPoints(z) = New PointF(cCoord.Y, -cCoord.Z)
                Case eView2D.Front
                    lPoints(z) = New PointF(cCoord.X, -cCoord.Z)
                Case eView2D.Right
                    lPoints(z) = New PointF(-cCoord.Y, -cCoord.Z)
                Case eView2D.Back
                    lPoints(z) = New PointF(-cCoord.X, -cCoord.Z)
            End Select
        Next z

        Dim lPath As New GraphicsPath
        If lPoints.Length > 1 Then
            lPath.AddLines(lPoints)
        End If
        If bCloseFigure Then
            lPath.CloseFigure()
        End If
        Return lPath
    End Function

    ''' <summary>
    ''' The centre of the plan extent, about which RotateClockwise turns the zone.
    ''' </summary>
    Public Function GetRotationPoint() As PointF
        Dim cMax As cls3DCoord = Nothing
        Dim cMin As cls3DCoord = Nothing
        Get3DMaxAndMinPoints(cMax, cMin)
        Return New PointF((cMax.X + cMin.X) / 2, (cMax.Y + cMin.Y) / 2)
    End Function

    Public Sub RotateClockwise(ByVal pTransforms As clsTransforms, ByVal pDegrees As Single, ByVal pPtShift As PointF)
        Dim z As Integer
        Dim cCoord As cls3DCoord
        Dim pOtherDimension As PointF

        'ensures that the origin of the polygon is translated to zero, then performs the turn, then moves it back again
        Using cMatr As New Matrix, cMatTemp2 As New Matrix, cMatrTemp1 As New Matrix
            cMatTemp2.Translate(-pPtShift.X, -pPtShift.Y)
            cMatr.Rotate(pDegrees)
            cMatrTemp1.Translate(pPtShift.X, pPtShift.Y)

            'transforms them all
            For z = 0 To Vertices.Count - 1
                cCoord = Vertices.Item(z)
                pOtherDimension = New PointF(cCoord.X, cCoord.Y)

                TransformPoint(cMatTemp2, pOtherDimension)
                TransformPoint(cMatr, pOtherDimension)
                TransformPoint(cMatrTemp1, pOtherDimension)

                cCoord.X = pOtherDimension.X
                cCoord.Y = pOtherDimension.Y

            Next z
        End Using

        RefreshSettings()

    End Sub
    Public Sub RefreshSettings()
        Dim z As Integer
        Dim iFace As clsFace

        'This sets the 3d bounding box
        Call SetBounding3DBox(Vertices)

        'tris first
        For z = 0 To Faces.Count - 1
            iFace = Faces.Item(z)
            iFace.RefreshTriangles(Me)
        Next z

        'then create normals(which depends on tris), faces uses tri normals(cn)
        If m_bZonePolyhedron Then

            For z = 0 To Faces.Count - 1
                iFace = Faces.Item(z)
                iFace.RefreshNormalsAndCollisionTriangles(Me)
                iFace.GetSurface2DPoints(Me)
            Next z

        End If

    End Sub


    Public Function InPolyhedron(ByVal Point3DToTest As cls3DCoord, ByVal bZoneIntersectionCheck As Boolean) As GraphicsOperations_ReturnCode
        'returns gtrue if inside the polyhedron - returns gfalse if outside polyhedron

        Dim z As Integer                                'face loop counter
        Dim z2 As Integer                               'triangle loop counter
        Dim intersectioncount As Integer                'ray/face intersection Count
        Dim iEdgeface As clsFace
        Dim iTriangle As clsTriangle3D
        Dim z1 As Integer               'attempt loop counter
        Dim iHitlessSuccesses As Integer
        Dim ints As cls3DCoord
        Dim RayLength As Single

        If Not InBounding3DBox(Point3DToTest) Then
            Return GraphicsOperations_ReturnCode.o
        End If

        'Generate random rays, which are guaranteed to go outside the bounding box
        RayLength = 2 * Max3Single((m_Bounding3DBoxEnd.X - m_Bounding3DBoxStart.X), (m_Bounding3DBoxEnd.Y - m_Bounding3DBoxStart.Y), (m_Bounding3DBoxEnd.Z - m_Bounding3DBoxStart.Z))

        'try up to 10 times to analyse this and get the right result
        For z1 = 1 To 10

            'reset
            intersectioncount = 0

            Dim RayPoint As cls3DCoord
            Dim RayCoord As cls3DCoord

            RayCoord = RandomRay(RayLength)

            RayPoint = AddVec(Point3DToTest, RayCoord)

            'set intersection point
            ints = New cls3DCoord

            'loop thru faces, and call SegTriInt(direction is p to r = r - p)
            Dim bIntersectionWithFaceFound As Boolean
            bIntersectionWithFaceFound = False

            iHitlessSuccesses = 0

            For z = 0 To Me.Faces.Count - 1

                iEdgeface = Me.Faces.Item(z)


                'loop thru triangles
                For z2 = 0 To iEdgeface.TrianglesList.Count - 1

                    'set triangle
                    iTriangle = iEdgeface.TrianglesList.Item(z2)

                    Dim temp3 As GraphicsOperations_ReturnCode
                    temp3 = GraphicsOperations_ReturnCode.QuestionMark
                    If BoxTest(iTriangle, Point3DToTest, RayPoint) = False Then
                        temp3 = GraphicsOperations_ReturnCode.zero
                    Else
                        temp3 = SegTriInt(iTriangle, Point3DToTest, RayPoint, ints)
                    End If

                    If temp3 = GraphicsOperations_ReturnCode.p _
                       Or temp3 = GraphicsOperations_ReturnCode.v_small Or temp3 = GraphicsOperations_ReturnCode.e_small Then

                        'Note - returns POINT int ONLY - Besides, whether a point is in another PV board is completely dependent on roving rays - i think if the point is ANYR=WHERE in another board, we should register an INSIDE another board regardless of what its settings are - after all, we are going to do them individually - a point cannot be IN TWO BOARDS, and yet on a face of one board and inside of a blue board, which is legit
                        bIntersectionWithFaceFound = True
                        Exit For
                    End If

                    If temp3 = GraphicsOperations_ReturnCode.f_small Then
                        intersectioncount = intersectioncount + 1
                    ElseIf temp3 = GraphicsOperations_ReturnCode.V_BIG Or temp3 = GraphicsOperations_ReturnCode.E_BIG Or temp3 = GraphicsOperations_ReturnCode.F_BIG Then
                        'THIS IS ONLY USED FOR WALL BACK AND ROOF INTERSECTING 
                        'RETURN IMMEDIATELY WITHOUT ROVING RAY ON THIS
                        Return temp3
                    ElseIf temp3 = GraphicsOperations_ReturnCode.zero Then
                        'out of bounds so no intersection
                        Continue For
                    Else
                        Throw New Exception("Invalid Ray Intersection Detected!")
                    End If

                Next z2

                'the ray hit a point, vertex or edge - try another ray
                If bIntersectionWithFaceFound Then
                    Exit For
                End If

                'the ray did not hit a point, vertex or edge of this face, so count it as a success
                iHitlessSuccesses = iHitlessSuccesses + 1

            Next z

            'every face was passed cleanly, so the result of this ray can be used
            If iHitlessSuccesses >= Me.Faces.Count() Then
                Exit For
            End If

        Next z1

        'Even if we have failed to hit this point, if it is a zone intersection where all else has failed
        If z1 > 10 Then
            If bZoneIntersectionCheck Then
                Return GraphicsOperations_ReturnCode.o
            Else
                Throw New clsRayIntersectionAttemptsExhaustedException
            End If
        ElseIf intersectioncount Mod 2 = 1 Then
            Return GraphicsOperations_ReturnCode.i
        Else
            Return GraphicsOperations_ReturnCode.o
        End If

    End Function

    Private Shared Function BoxTest(ByVal cTriangle As clsTriangle3D, ByVal Point3DToTest As cls3DCoord, ByVal RayPoint As cls3DCoord) As Boolean
        Dim MaximumX As Single
        Dim MaximumY As Single
        Dim MaximumZ As Single
        Dim MinimumX As Single
        Dim MinimumY As Single
        Dim MinimumZ As Single


        MaximumX = Max3Single(cTriangle.Vertices3D(0).X, cTriangle.Vertices3D(1).X, cTriangle.Vertices3D(2).X)
        MaximumY = Max3Single(cTriangle.Vertices3D(0).Y, cTriangle.Vertices3D(1).Y, cTriangle.Vertices3D(2).Y)
        MaximumZ = Max3Single(cTriangle.Vertices3D(0).Z, cTriangle.Vertices3D(1).Z, cTriangle.Vertices3D(2).Z)
        MinimumX = Min3Single(cTriangle.Vertices3D(0).X, cTriangle.Vertices3D(1).X, cTriangle.Vertices3D(2).X)
        MinimumY = Min3Single(cTriangle.Vertices3D(0).Y, cTriangle.Vertices3D(1).Y, cTriangle.Vertices3D(2).Y)
        MinimumZ = Min3Single(cTriangle.Vertices3D(0).Z, cTriangle.Vertices3D(1).Z, cTriangle.Vertices3D(2).Z)

        If (Point3DToTest.X > MaximumX) And (RayPoint.X > MaximumX) Then
            Return False
        ElseIf (Point3DToTest.Y > MaximumY) And (RayPoint.Y > MaximumY) Then
            Return False
        ElseIf (Point3DToTest.Z > MaximumZ) And (RayPoint.Z > MaximumZ) Then
            Return False
        ElseIf (Point3DToTest.X < MinimumX) And (RayPoint.X < MinimumX) Then
            Return False
        ElseIf (Point3DToTest.Y < MinimumY) And (RayPoint.Y < MinimumY) Then
            Return False
        ElseIf (Point3DToTest.Z < MinimumZ) And (RayPoint.Z < MinimumZ) Then
            Return False
        End If

        Return True

    End Function

    Public Function InBounding3DBox(ByVal Point3DToTest As cls3DCoord, Optional ByVal Adjustment As Single = 0) As Boolean
        'add adjustment to max size, minus adjustment from min size

        'Returns whether the point is inside the box or not
        If Point3DToTest.X < m_Bounding3DBoxStart.X - Adjustment _
           Or Point3DToTest.Y < m_Bounding3DBoxStart.Y - Adjustment _
           Or Point3DToTest.Z < m_Bounding3DBoxStart.Z - Adjustment _
           Or Point3DToTest.X > m_Bounding3DBoxEnd.X + Adjustment _
           Or Point3DToTest.Y > m_Bounding3DBoxEnd.Y + Adjustment _
           Or Point3DToTest.Z > m_Bounding3DBoxEnd.Z + Adjustment Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Function ArePolyhedronsWorthComparingForAdjacency(ByVal cPolyhedron As clsPolyhedron) As Boolean
        'this function exists to lessen the early work for the adjacency calculator
        'it checks whether any part of either polyhedron is in the bounding box of the other's polyhedron
        Dim SmallestDimensionInMetres As Single
        Dim AdjustmentInAbstract As Single
        Dim OutOfBoundsPoint As Integer
        Dim iCoord As cls3DCoord

        SmallestDimensionInMetres = g_ADJACENCY_MaximumSurfaceThickness
        AdjustmentInAbstract = ConvertMetresToAbstract(SmallestDimensionInMetres) * 2

        For OutOfBoundsPoint = 0 To cPolyhedron.Vertices.Count - 1
            iCoord = cPolyhedron.Vertices.Item(OutOfBoundsPoint)
            If InBounding3DBox(iCoord, AdjustmentInAbstract) Then
                Return True
            End If
        Next OutOfBoundsPoint

        For OutOfBoundsPoint = 0 To Vertices.Count - 1
            iCoord = Vertices.Item(OutOfBoundsPoint)
            If cPolyhedron.InBounding3DBox(iCoord, AdjustmentInAbstract) Then
                Return True
            End If
        Next OutOfBoundsPoint

        Return False

    End Function

    Public Function PlanesNumberArrayList() As ArrayList
        'This function creates an array index for planes in this polyhedron
        'Each vertex will join three planes, so we wil return a list which, for each vertex, will have 
        'three plane numbers . . . Like the face list,  these numbers starts from 1, so that zero can be seen
        'as a null return.

        Dim cFace As clsFace
        Dim z As Integer
        Dim y As Integer
        Dim z1 As Integer
        Dim iEdgeIndexWithDirection As clsEdgeIndexWithDirection
        Dim iEdge As clsEdge
        Dim PlanesForThisVertex As ArrayList
        Dim PlanesNumberArray As New ArrayList

        'For every vertex
        For z = 0 To Vertices.Count - 1

            'reset list of the three planes on which each point sits
            PlanesForThisVertex = New ArrayList
            'For every face in this polyhedron
            For y = 0 To Faces.Count - 1
                cFace = Faces.Item(y)
                'Scan the array of edges in this face
                For z1 = 0 To cFace.EdgesList.Count - 1
                    iEdgeIndexWithDirection = cFace.EdgesList.Item(z1)
                    iEdge = Edges.Item(iEdgeIndexWithDirection.EdgeIndex)

                    ' Check wether any of these three edges are located at the point of interest
                    ' we are making sure that the three planes that intersect at a single vertex are all different.
                    ' Otherwise, a single plane could intersect twice or even three times on that point
                    ' Making sure that the planes identified by the vertices are indeed different
                    ' Otherwise we might be calculating the intersection of a plane with itself!
                    If (iEdge.Vertex1Index = z Or iEdge.Vertex2Index = z) Then
                        'Fine - there is a match so we can cope with it
                        If ArraylistContains(PlanesForThisVertex, y) = False Then
                            PlanesForThisVertex.Add(y)
                        End If
                    End If

                Next z1 'edge in face

            Next y   'y face in polyhedron

            PlanesNumberArray.Add(PlanesForThisVertex)
        Next z   'end of vertex

        'now we know which three planes intersect at a given point

        Return PlanesNumberArray

    End Function
    Public Sub SetExternalVertexPoints(ByVal cTestFace As clsFace)
        Dim cFace As clsFace
        Dim z As Integer
        Dim ICount As Integer

        Dim cInnerFacesPlanes As New ArrayList
        Dim PlanesNumberArray As ArrayList 'Collections returned for each vertex
        Dim FacePerVertexArray As ArrayList

        Dim iEdge As clsEdge
        Dim iEdgeIndexWithDirection As clsEdgeIndexWithDirection
        Dim iPlane As clsPlane
        Dim iConstant As Single
        Dim ExternalFaceCoord As cls3DCoord
        Dim iCoordinate As cls3DCoord
        Dim bIntersected As Boolean
        Dim cTriangle As clsTriangle3D
        Dim iPlaneNormal As cls3DCoord

        Dim iCount1 As Integer
        Dim IntersectionVertices As ArrayList
        Dim iVertex1 As cls3DCoord
        Dim iVertex2 As cls3DCoord
        Dim iDistance As Integer
        Dim ZoneIntersectionPoint As cls3DCoord

        'Get an array of the three intersecting planes
        'Reason being that when you add the external surface depth for a point on all surfaces containing a point,
        'you sometimes get a surface which is well far away from the five surfaces which define a point
        'this is a correction to the error because it guarantees that at most 3 planes IN THAT DIRECTION will
        'contribute to the definition of a point

        'This function assigns THREE VERTICES to each of three planes (in the PlanesNumberArray)-
        'The purpose is to showintersection coordinates for each of the points
        'in the polyhedron, which belongs to three planes not necessarily at any corner


        PlanesNumberArray = PlanesNumberArrayList()

        For z = 0 To Faces.Count - 1

            cFace = Faces.Item(z)

            'this bit sets the array of three INNER coordinates from 
            'which the plane to test against is MADE
            iEdgeIndexWithDirection = cFace.EdgesList.Item(0)
            iEdge = Edges.Item(iEdgeIndexWithDirection.EdgeIndex)
            ExternalFaceCoord = Vertices.Item(iEdge.Vertex1Index).Clone

            If Not (cFace Is cTestFace) Then
                cTriangle = cFace.TrianglesList.Item(0).clone

                'add unique face thickness to normal(e.g. as with intersection check method) and reduce face to a coord point
                iPlaneNormal = cFace.UnitNormal.Clone()
                iPlaneNormal.Multiply(-cFace.SurfaceThickness)

                '3 verts MUST be added for the intersection testing method - YES THIS MATTERS
                cTriangle.Vertices3D(0).Add(iPlaneNormal)
                cTriangle.Vertices3D(1).Add(iPlaneNormal)
                cTriangle.Vertices3D(2).Add(iPlaneNormal)

                'make sure cTestFace is not going to intersect this face - in which case we should not add the thickness
                IntersectionVertices = cTestFace.GetVertices(Me)

                bIntersected = False

                For iCount1 = 0 To IntersectionVertices.Count - 2

                    iVertex1 = IntersectionVertices.Item(iCount1)
                    iVertex2 = IntersectionVertices.Item(iCount1 + 1)
                    ZoneIntersectionPoint = New cls3DCoord

                    '***************This is a waste of valuable processing time as we do not add the 3D face's thickness in this case - if the two parts are going to intersect, the only way they will not register as intersecting is if it is PRECISELY on the face - i think it may be time to go back to old school multiple edgepoint intersection testing to achieve intersections protruding less than 1/1000000th of an inch>>>
                    'ACTUALLY, there is little point accounting for ACTUAL size with Rotating angles. Yes, we may actually be hitting a surface quite badly inside, but the other surface is NEVER going to protrude through by ten times the intersection size, which during rotation is the amount leftover that could catch it, so actually adding thickness with rotate is less safe than nt adding it
                    '***************
                    If SegPlaneInt(cTriangle, iVertex1, iVertex2, ZoneIntersectionPoint, iDistance) <> GraphicsOperations_ReturnCode.zero Then
                        bIntersected = True
                        Exit For
                    End If

                Next

                If Not bIntersected Then 'add the surface thickness
                    ExternalFaceCoord.Add(iPlaneNormal)
                End If
            End If

            iConstant = cFace.UnitNormal.X * ExternalFaceCoord.X _
                      + cFace.UnitNormal.Y * ExternalFaceCoord.Y _
                      + cFace.UnitNormal.Z * ExternalFaceCoord.Z

            iPlane = New clsPlane(cFace.UnitNormal, iConstant)

            cInnerFacesPlanes.Add(iPlane)
        Next

        ExternalVertices = New ArrayList
        For ICount = 0 To PlanesNumberArray.Count - 1
            FacePerVertexArray = PlanesNumberArray.Item(ICount)
            iCoordinate = GetIntersectionOf3Planes(cInnerFacesPlanes.Item(FacePerVertexArray.Item(0)), cInnerFacesPlanes.Item(FacePerVertexArray.Item(1)), cInnerFacesPlanes.Item(FacePerVertexArray.Item(2)))
            ExternalVertices.Add(iCoordinate)
        Next

    End Sub


    Public Sub Get3DMaxAndMinPoints(ByRef MaxCoord As cls3DCoord, ByRef MinCoord As cls3DCoord, Optional ByVal bUpdateBoundingBox As Boolean = True)
        'This function finds the 3D maximum point and the 3D minimum point of the surface.

        'This function is called by
        '1 - Perimeter calculation routine for an abstract plant, i.e. a ceiling in a room.


        If bUpdateBoundingBox Then
            SetBounding3DBox(Vertices)
        End If

        MinCoord = m_Bounding3DBoxStart
        MaxCoord = m_Bounding3DBoxEnd

    End Sub


End Class
