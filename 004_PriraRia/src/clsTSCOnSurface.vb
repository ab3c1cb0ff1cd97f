Imports System.Drawing.Drawing2D
Imports PriraRia.GpcWrapper
''' <summary>
''' A class to represent a TSCOnSurface
''' This could be a single window or door on the surface 
''' or multiple TSCs on it
''' </summary>
Public Class clsTSCOnSurface
    Inherits clsObjectBase

#Region "Declarations"
    Private m_TSCType As String = ""
    Public TSCOnSurfaceSettings As clsTSCOnSurfaceSettings = Nothing
    Protected m_bOffSurface As Boolean = False

    Private m_TSC3DTrianglesFor3DViewer As ArrayList = New ArrayList
    Private m_TSC3DVerticesFor3DViewer As ArrayList = New ArrayList

    Private m_bOverrideTSC As Boolean = False
    Private m_OverrideTSCAreaForSurfacePart As Single = 0 ' this only makes sense if the window is 
    ' a surface part and it this is true then the Area of the polygon for the window is taken as this value
    Private m_TSCOnSurfaceObjectType As eTSCOnSurfaceObjectType
    Private m_GpcPolygon As Polygon = New Polygon ' the polygon for this window
    Public NameOfTSCOnSurfaceOnPart As String = ""
#End Region
    Public Function IsOverrideTSC() As Boolean
        Return m_bOverrideTSC
    End Function

    Public ReadOnly Property OverrideTSCAreaForSurfacePart() As Single
        Get
            Return m_OverrideTSCAreaForSurfacePart
        End Get
    End Property

    Public Overloads Sub CleanUp()
        MyBase.CleanUp()
        Me.m_TSCType = Nothing

        If Not Me.TSCOnSurfaceSettings Is Nothing Then Me.TSCOnSurfaceSettings.CleanUp()
        Me.TSCOnSurfaceSettings = Nothing

        If Not Me.m_TSC3DTrianglesFor3DViewer Is Nothing Then Me.m_TSC3DTrianglesFor3DViewer.Clear()
        Me.m_TSC3DTrianglesFor3DViewer = Nothing

        If Not Me.m_TSC3DVerticesFor3DViewer Is Nothing Then Me.m_TSC3DVerticesFor3DViewer.Clear()
        Me.m_TSC3DVerticesFor3DViewer = Nothing

        If Not Me.m_GpcPolygon Is Nothing Then Me.m_GpcPolygon.CleanUp()
        Me.m_GpcPolygon = Nothing

    End Sub
    '----------------------------------------------------- End of CleanUp
    Public ReadOnly Property GpcPolygon() As Polygon
        Get
            Return m_GpcPolygon
        End Get
    End Property

    Public ReadOnly Property TSCOnSurfaceObjectType() As eTSCOnSurfaceObjectType
        Get
            Return m_TSCOnSurfaceObjectType
        End Get
    End Property

    Overloads Function GetArea() As Single

        Dim AreaForCheckingAgainstMaximumNumberOfPanels As Single = 0
        If TSCOnSurfaceObjectType = eTSCOnSurfaceObjectType.WholeSurfaceTSC Then
            AreaForCheckingAgainstMaximumNumberOfPanels = MyBase.GetArea()
        ElseIf TSCOnSurfaceObjectType = eTSCOnSurfaceObjectType.SurfacePartTSC Then
            If IsOverrideTSC() = False Then
                AreaForCheckingAgainstMaximumNumberOfPanels = CSng(m_GpcPolygon.GetArea() / (ABSTRACT_SPACE_SCALING * ABSTRACT_SPACE_SCALING))
            Else
                ' WITH RUN PARAMETER SURFACEAREA
                AreaForCheckingAgainstMaximumNumberOfPanels = m_OverrideTSCAreaForSurfacePart
            End If
        End If

        Return AreaForCheckingAgainstMaximumNumberOfPanels
    End Function

    Public Sub SetTSCOnSurfaceToPartMode(ByVal pGpcPolygon As Polygon)
        m_TSCOnSurfaceObjectType = eTSCOnSurfaceObjectType.SurfacePartTSC
        If pGpcPolygon Is Nothing Then
            m_GpcPolygon = New Polygon
        Else
            m_GpcPolygon = pGpcPolygon.Clone
        End If

        Dim WorldPoints() As PointF = {New PointF(0, 0)}
        If Not m_Polygon Is Nothing AndAlso TypeOf m_Polygon Is clsPolygonTSCOnSurface Then
            CType(m_Polygon, clsPolygonTSCOnSurface).CleanUp()
            m_Polygon = Nothing

        End If
        m_Polygon = New clsPolygonTSCOnSurface(g_MainForm.Transforms, WorldPoints, True)

    End Sub

    Public Sub SetTSCOnSurfaceToPartModeOverrideTSCOnSurface(ByVal pGpcPolygon As Polygon, ByVal pOverrideTSCSurfaceArea As Single)
        m_OverrideTSCAreaForSurfacePart = pOverrideTSCSurfaceArea
        m_bOverrideTSC = True

        SetTSCOnSurfaceToPartMode(pGpcPolygon)
    End Sub

    Public Property OverrideTSC() As Boolean
        Get
            Return m_bOverrideTSC
        End Get
        Set(ByVal Value As Boolean)
            m_bOverrideTSC = Value
        End Set
    End Property
    Public Function IsEndPointValid() As Boolean
        Return m_Polygon.IsEndPointValid()
    End Function

    Public ReadOnly Property TSC3DTrianglesFor3DViewer() As ArrayList
        Get
            Return Me.m_TSC3DTrianglesFor3DViewer
        End Get
    End Property

    Public ReadOnly Property TSC3DVerticesFor3DViewer() As ArrayList
        Get
            Return Me.m_TSC3DVerticesFor3DViewer
        End Get
    End Property

    Public Sub AddTSCOnSurface3DTrianglesFor3DViewer(ByVal Vertex1 As cls3DCoord, ByVal Vertex2 As cls3DCoord, ByVal Vertex3 As cls3DCoord, _
                ByVal Vertex4 As cls3DCoord, ByVal Vertex5 As cls3DCoord, ByVal Vertex6 As cls3DCoord)
        m_TSC3DTrianglesFor3DViewer.Add(Vertex1)
        m_TSC3DTrianglesFor3DViewer.Add(Vertex2)
        m_TSC3DTrianglesFor3DViewer.Add(Vertex3)
        m_TSC3DTrianglesFor3DViewer.Add(Vertex4)
        m_TSC3DTrianglesFor3DViewer.Add(Vertex5)
        m_TSC3DTrianglesFor3DViewer.Add(Vertex6)
    End Sub

    Public Sub AddWindowsAndDoors3DVerticesFor3DViewer(ByVal Vertices3D As ArrayList)
        Me.m_TSC3DVerticesFor3DViewer = New ArrayList
        Dim Vertex3D As cls3DCoord

        Dim I As Integer
        For I = 0 To Vertices3D.Count - 1
            Vertex3D = CType(Vertices3D(I), cls3DCoord)
            m_TSC3DVerticesFor3DViewer.Add(Vertex3D)
        Next
    End Sub
    Public Sub Clear3DFor3DViewer()
        If Not Me.m_TSC3DTrianglesFor3DViewer Is Nothing Then Me.m_TSC3DTrianglesFor3DViewer.Clear()
        Me.m_TSC3DTrianglesFor3DViewer = Nothing
        Me.m_TSC3DTrianglesFor3DViewer = New ArrayList

        If Not Me.m_TSC3DVerticesFor3DViewer Is Nothing Then Me.m_TSC3DVerticesFor3DViewer.Clear()
        Me.m_TSC3DVerticesFor3DViewer = Nothing
        Me.m_TSC3DVerticesFor3DViewer = New ArrayList

    End Sub
    Public Property TSCType() As String
        Get
            Return Me.m_TSCType
        End Get
        Set(ByVal Value As String)
            Me.m_TSCType = Value
        End Set
    End Property

    Public Property OffSurface() As Boolean
        Get
            Return Me.m_bOffSurface
        End Get
        Set(ByVal Value As Boolean)
            Me.m_bOffSurface = Value
        End Set
    End Property

    Public ReadOnly Property TSCOnSurfacePolygon() As clsPolygonBase
        Get
            Return Me.m_Polygon
        End Get
    End Property

    Public Enum eTSCOnSurfaceObjectType
        WholeSurfaceTSC = 0
        SurfacePartTSC = 1
    End Enum

    Public Sub New(Optional ByVal bOverrideTSC As Boolean = False)

        Try
            Me.TSCOnSurfaceSettings = New clsTSCOnSurfaceSettings()
            m_bOverrideTSC = bOverrideTSC
            Me.m_TSCOnSurfaceObjectType = eTSCOnSurfaceObjectType.WholeSurfaceTSC

        Catch excep As Exception
            ReportError(excep, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    '----------------------------------------------------- End of New
    '  Overloaded constructor
    '  <param name="X">Point to start creating rectangle as a PointF</param>
    '  <param name="Y">Point to start creating rectangle as a PointF</param>
    '  <param name="Width">Width of rectangle in metres</param>
    '  <param name="Height">Height of rectangle in metres</param>
    Public Sub New(ByVal Transforms As clsTransforms, ByVal x As Single, ByVal y As Single, _
                ByVal width As Single, ByVal height As Single)

        Dim WorldPoints(3) As PointF

        CreateRectangle(x, y, width, height, WorldPoints)
        MyBase.m_Polygon = New clsPolygonTSCOnSurface(Transforms, WorldPoints, True)
        Me.TSCOnSurfaceSettings = New clsTSCOnSurfaceSettings()
        Me.m_TSCOnSurfaceObjectType = eTSCOnSurfaceObjectType.WholeSurfaceTSC
    End Sub
    '----------------------------------------------------- End of New
    '  Overloaded constructor
    '  <param name="Transforms">Transforms being used</param>
    '  <param name="pt">Point empty as PointF to initialise the window TSCOnSurface</param>
    '  <remarks>Note we have to use array to initialise it</remarks>
    Public Sub New(ByVal Transforms As clsTransforms, ByVal pt As PointF)

        Dim Points() As PointF = {pt}

        MyBase.m_Polygon = New clsPolygonTSCOnSurface(Transforms, Points, True)
        Me.TSCOnSurfaceSettings = New clsTSCOnSurfaceSettings()
        Me.m_TSCOnSurfaceObjectType = eTSCOnSurfaceObjectType.WholeSurfaceTSC
    End Sub
    '----------------------------------------------------- End of New
    '  Sets the points for the polygon (in world coords)
    Public Shadows Sub SetPolygonFromPoints(ByVal pTransforms As clsTransforms, ByVal pts As PointF(), ByVal pFraction As Single)

        Using GraphicsPath As New GraphicsPath
            GraphicsPath.AddPolygon(pts)
            pFraction = CSng(Math.Sqrt(pFraction))
            Using s As New Drawing2D.Matrix

                s.Scale(pFraction, pFraction)
                GraphicsPath.Transform(pTransforms.ZoomMatrix)
                GraphicsPath.Transform(s)
                GraphicsPath.Transform(pTransforms.InverseOriginMatrix)

                m_Polygon = New clsPolygonTSCOnSurface(pTransforms, GraphicsPath.PathPoints, True)
            End Using
        End Using

        m_bEnclosed = True
        m_bCanBeDisplayed = IsTSCOnSurfaceOnSurface(Me, pts)
    End Sub

    '  Serialise a window settings
    '  <param name="formatter">Serialisation formatter</param>
    '  <param name="stream">Serialisation stream</param>
    Public Overrides Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)


        MyBase.Serialize(formatter, stream)
        formatter.Serialize(stream, Me.m_bOffSurface)
        formatter.Serialize(stream, Me.m_TSCType)
        formatter.Serialize(stream, Me.m_bOverrideTSC)
        Me.m_Polygon.Serialize(formatter, stream)

        formatter.Serialize(stream, Me.m_TSCOnSurfaceObjectType)
        Me.m_GpcPolygon.Serialize(formatter, stream)
        formatter.Serialize(stream, Me.NameOfTSCOnSurfaceOnPart)
        Me.TSCOnSurfaceSettings.Serialize(formatter, stream)
        formatter.Serialize(stream, Me.m_OverrideTSCAreaForSurfacePart)
    End Sub
    '----------------------------------------------------- End of Serialize

    '  Deserialise a window settings
    '  <param name="Transforms">Transforms being used</param>
    '  <param name="formatter">Serialisation formatter</param>
    '  <param name="stream">Serialisation stream</param>
    Public Overloads Sub Deserialize(ByVal Transforms As clsTransforms, ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)

        Me.Deserialize(formatter, stream)
        Me.m_bOffSurface = CType(formatter.Deserialize(stream), Boolean)
        Me.m_TSCType = CType(formatter.Deserialize(stream), String)
        Me.m_bOverrideTSC = CType(formatter.Deserialize(stream), Boolean)

        Me.m_Polygon = New clsPolygonTSCOnSurface
        Me.m_Polygon.Deserialize(Transforms, formatter, stream)

        Me.m_TSCOnSurfaceObjectType = CType(formatter.Deserialize(stream), eTSCOnSurfaceObjectType)
        Me.m_GpcPolygon = New Polygon
        Me.m_GpcPolygon.Deserialize(formatter, stream)
        Me.NameOfTSCOnSurfaceOnPart = CType(formatter.Deserialize(stream), String)


        Me.TSCOnSurfaceSettings.Deserialize(formatter, stream)
        Me.m_OverrideTSCAreaForSurfacePart = CType(formatter.Deserialize(stream), Single)

    End Sub
    '----------------------------------------------------- End of Deserialize

    '  Draws the window (i.e. the polygon with its fill colour)
    '  i.e. being a 2d polygon ASSUMES ALL IN THE same PLANE !!!!!! !!
    '  (and that this plane is projected to the x,y UI plane)
    '  <param name="g">Graphics object to draw to</param>
    '  <param name="Surface">The surface that the TSCOnSurface sits on</param>
    '  <param name="bFill">Fill the TSCOnSurface or not</param>
    Public Sub Draw(ByVal g As Graphics, ByVal pSurface As clsSurface, _
                    ByVal PolygonSurface As clsPolygonSurface, ByVal bCheckValid As Boolean, ByVal bFill As Boolean)

        Dim brush As SolidBrush = Nothing
        Try
            If TSCOnSurfaceOverlapsAnOpening(g, pSurface.Openings) Then
                brush = New SolidBrush(OVERLAP_COLOUR)
                Me.m_bOverlap = True
            ElseIf TSCOnSurfaceIsOffSurface(g, PolygonSurface) Then
                brush = New SolidBrush(OFFTHESURFACE_SURFACEVIEW_COLOUR)
                m_bOffSurface = True
            Else
                brush = New SolidBrush(m_Polygon.Colour)
                Me.m_bOverlap = False
                m_bOffSurface = False
            End If

            If bFill Then
                g.FillPath(brush, m_Polygon.GraphicsPathWorld)
            End If

            If m_Polygon.GraphicsPathWorld.PointCount > 1 Then
                '4.2.0 #3855 While you don't have a full polygon, keep the surfacepart polygon in proxy forms
                If m_bEnclosed Then
                    Using pen As New Pen(OBJECT_COLOUR, CSng(clsSettings.LineThicknessInPixels))
                        g.DrawPolygon(pen, m_Polygon.GraphicsPathWorld.PathPoints)
                    End Using

                    If m_Polygon.HasRubberBanded Then

                        Using Pen As New Pen(OBJECT_COLOUR, CSng(clsSettings.LineThicknessInPixels))
                            Pen.DashStyle = DashStyle.Dash
                            g.DrawPolygon(Pen, m_Polygon.GraphicsPathWorldDrag.PathPoints)
                        End Using
                    End If

                Else
                    Using Pen As New Pen(OBJECT_COLOUR, CSng(clsSettings.LineThicknessInPixels))
                        g.DrawPath(Pen, m_Polygon.GraphicsPathWorld)
                    End Using
                End If
            End If

        Catch excep As Exception
            ReportError(excep, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub
    '----------------------------------------------------- End of Draw

    ''  Checks whether the TSCOnSurface overlaps an opening
    ''  i.e generates an OVERLAP condition error
    '  <param name="Openings">ArrayList of the opening to check.....</param>
    '  <remarks>TSCOnSurfaces should not overlap doors or windows</remarks>
    Private Function TSCOnSurfaceOverlapsAnOpening(ByVal g As Graphics, ByVal Openings As ArrayList) As Boolean
        Dim bOverlapsAnOpening As Boolean = False
        Dim Opening As clsOpening
        Dim i As Integer

        For i = 0 To Openings.Count - 1
            Opening = CType(Openings(i), clsOpening)
            '#4859 under 4.2 if has been used in override then you can have it anywhere on the surface
            If Opening.OverrideWindow = False And OverrideTSC = False Then
                If (RegionsIntersect(Me.Polygon.Region, Opening.Polygon.Region, g) = True) Then
                    bOverlapsAnOpening = True
                End If
            End If
        Next
        m_bOverlap = bOverlapsAnOpening
        Return m_bOverlap
    End Function

    '  '  check the the TSCOnSurface is off surface
    '  '  i.e. TSCOnSurface is not IN the surface.
    '  <param name="PolygonSurface">The surface polygon to check against the TSCOnSurface</param>
    '  <returns>True if the TSCOnSurface is off surface, false if not</returns>
    Public Function TSCOnSurfaceIsOffSurface(ByVal g As Graphics, ByVal PolygonSurface As clsPolygonSurface) As Boolean

        If Region2ContainsRegion1(Me.Polygon.Region, PolygonSurface.Region, g) Then
            Me.m_bOffSurface = False
        Else
            Me.m_bOffSurface = True
        End If
        Return Me.m_bOffSurface

    End Function
    '----------------------------------------------------- End of TSCOnSurfaceIsOffSurface

End Class
'========================================================= End of clsTSCOnSurface

'  Class representing a collection of TSCs
Public Class clsTSCs
    Private m_TSCs As ArrayList
    Private m_TSCsDefault As Integer = -1
    Public Sub New()
        m_TSCs = New ArrayList
    End Sub
    Public Sub CleanUp()
        CleanUpTSCs(False)
    End Sub
    Public Sub CleanUpTSCs(ByVal pCreateNewEmptyCollection As Boolean)
        If Not (m_TSCs Is Nothing) Then

            Dim TSC As clsTSC
            Dim i As Integer
            For i = 0 To m_TSCs.Count - 1
                TSC = CType(m_TSCs(i), clsTSC)
                If Not TSC Is Nothing Then TSC.CleanUp()
            Next
            m_TSCs.Clear()

        End If
        m_TSCs = Nothing
        If pCreateNewEmptyCollection Then
            m_TSCs = New ArrayList
        End If
    End Sub
    '----------------------------------------------------- End of CleanUp
    Public Property TSCs() As ArrayList
        Get
            Return m_TSCs
        End Get
        Set(ByVal Value As ArrayList)
            m_TSCs = Value
        End Set
    End Property

    Public Property TSCsDefaultInteger() As Integer
        Get
            Return Me.m_TSCsDefault
        End Get
        Set(ByVal Value As Integer)
            Me.m_TSCsDefault = Value
        End Set
    End Property

    Public ReadOnly Property TSCsDefault() As clsTSC
        Get
            If Me.m_TSCsDefault = -1 Then
                'There's only one record default value no need to search
                Return Nothing
            Else
                Return CType(Me.m_TSCs.Item(Me.m_TSCsDefault), clsTSC)
            End If
        End Get
    End Property
    '----------------------------------------------- End of TSC
    Default Public ReadOnly Property TSCForUniqueID(ByVal pUniqueID As Long) As clsTSC
        Get
            ' actually a search
            Dim pTSCForUniqueID As clsTSC = Nothing
            Dim i As Integer
            For i = 0 To m_TSCs.Count - 1
                If CType(m_TSCs(i), clsTSC).UniqueID = pUniqueID Then
                    pTSCForUniqueID = CType(m_TSCs(i), clsTSC)
                End If
            Next i
            Return pTSCForUniqueID
        End Get
    End Property
    '----------------------------------------------------- End of TSC
    '  Gets the name of the default TSC
    '  <returns>The name of the default TSC</returns>
    Public Function GetDefaultName() As String
        If Me.m_TSCsDefault = -1 Then
            Throw New Exception("Could not get Solar Collector Default")
        End If
        Return CType(Me.m_TSCs.Item(Me.m_TSCsDefault), clsTSC).Name
    End Function

    '  Makes a duplicate of the TSCs object
    '  <returns>The duplicate TSCs object</returns>
    Public Function Clone() As clsTSCs
        Return basClone.CloneTSCs(Me)
    End Function

    '  Serialise a TSC settings
    '  <param name="formatter">Serialisation formatter</param>
    '  <param name="stream">Serialisation stream</param>
    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        Dim I As Integer
        formatter.Serialize(stream, Me.m_TSCsDefault)

        formatter.Serialize(stream, Me.m_TSCs.Count)
        For I = 0 To Me.m_TSCs.Count - 1
            CType(Me.m_TSCs.Item(I), clsTSC).Serialize(formatter, stream)
        Next
    End Sub
    'ur#452
    '  Deserialise a TSC settings
    '  <param name="formatter">Serialisation formatter</param>
    '  <param name="stream">Serialisation stream</param>
    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        Dim I As Integer
        Dim TSC As clsTSC

        Me.m_TSCsDefault = CType(formatter.Deserialize(stream), Integer)

        Dim length As Integer = CType(formatter.Deserialize(stream), Integer)

        Me.m_TSCs.Clear()
        For I = 0 To length - 1
            TSC = New clsTSC
            TSC.Deserialize(formatter, stream)
            Me.m_TSCs.Add(TSC)
        Next

    End Sub
    '----------------------------------------------------- End of Deserialize

    '  Gets the TSC name for the TSC name string retrieved from the Project
    '  database TSC table.
    '  <param name="sName">Solar Collector string from the database</param>
    '  <returns>The actual Solar Collectorname</returns>
    Public Function GetOutputTSCName(ByVal sName As String) As String
        If sName = "" Then
            If Me.m_TSCsDefault = -1 Then
                Throw New Exception("Could not get Solar Collector Default")
            End If


            Return CType(Me.m_TSCs.Item(Me.m_TSCsDefault), clsTSC).Name
        Else
            Return sName
        End If
    End Function

    '  Removes a TSC from the array list
    '  <param name="TSC">The TSC to remove</param>
    Public Sub DeleteTSC(ByVal cTSC As clsTSC)
        Dim iRemoved As Integer = m_TSCs.IndexOf(cTSC)
        m_TSCs.Remove(cTSC)
        If iRemoved >= 0 AndAlso iRemoved < m_TSCsDefault Then
            m_TSCsDefault -= 1
        End If
        If m_TSCsDefault > m_TSCs.Count - 1 Then
            m_TSCsDefault = m_TSCs.Count - 1
        End If
    End Sub
    '----------------------------------------------------- End of DeleteTSC

End Class
'======================================================== End of clsTSCs
