Option Strict Off
Option Explicit On


'''<summary>Freehand construciton helper classes</summary>
Public MustInherit Class clsFreehandConstruction
    ''=============================================================================================================
    ''Properties
    ''=============================================================================================================
    Protected m_RubberLineStartPointF As PointF
    Protected m_RubberLineEndPointF As PointF
    Protected m_Colour As Color = OBJECT_COLOUR
    Protected m_cObject As Object

    ''=============================================================================================================
    ''Method to cleanup all referecnes
    ''=============================================================================================================
    Public Sub CleanUp()
        m_Colour = Nothing
        m_cObject = Nothing
    End Sub

    ''=============================================================================================================
    ''Freehand object access
    ''=============================================================================================================
    Default Public Property RubberLineStart(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms) As PointF
        Get
            Return m_RubberLineStartPointF
        End Get
        Set(ByVal value As PointF)
            Grid.SnapWorld(Transforms, value)
            Transforms.TransformToAbstractFromWorld(value)
            m_RubberLineStartPointF = value
        End Set
    End Property

    Public Property RubberLineEnd(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms) As PointF
        Get
            Return m_RubberLineEndPointF
        End Get
        Set(ByVal Value As PointF)
            Grid.SnapWorld(Transforms, Value)
            Transforms.TransformToAbstractFromWorld(Value)
            m_RubberLineEndPointF = Value
        End Set
    End Property

    ''=============================================================================================================
    ''Freehand object methods
    ''=============================================================================================================
    '''<summary>Draws a dotted line between two abstract dorde r, converting them to world co-oridanes</summary>
    Protected Sub DrawDottedLine(ByVal g As Graphics, ByVal Transforms As clsTransforms)
        Using p As New Pen(m_Colour, 1.0F)

            p.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
            Dim wldStartPoint As New PointF(m_RubberLineStartPointF.X, m_RubberLineStartPointF.Y)
            Dim wldEndPoint As New PointF(m_RubberLineEndPointF.X, m_RubberLineEndPointF.Y)

            Transforms.TransformToWorldFromAbstract(wldStartPoint)
            Transforms.TransformToWorldFromAbstract(wldEndPoint)
            Try
                g.DrawLine(p, wldStartPoint, wldEndPoint)
            Catch exOverflow As OverflowException
            End Try
        End Using
    End Sub

    Public Function AppendNewVertex(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal x As Single, ByVal y As Single) As Boolean
        Dim ptfNewVertexAbs As PointF = New PointF(x, y)
        Dim bValidLastVertex As Boolean

        ' Make sure this point is snapped to the grid - note snap fn assumes world coordinates
        ' so convert mouse from screen to world coordinates.
        Grid.SnapWorld(Transforms, ptfNewVertexAbs)

        bValidLastVertex = CBool(m_cObject.AppendNewVertex(Transforms, ptfNewVertexAbs))

        If bValidLastVertex Then
            Me.RubberLineStart(Grid, Transforms) = ptfNewVertexAbs
            Me.RubberLineEnd(Grid, Transforms) = ptfNewVertexAbs
            AppendNewVertex = True
        End If

    End Function

    ''''<summary>Removes the last vertex entered.</summary>
    ''''<remarks>Note that  the GetLastVertex method on the PolygonSurface , the object which is at the centre of the creation
    ''''of all objects which can be draw freehand in this system, will revert to returning the actual last vextex added 
    ''''if called after a subsequent call to RemovetVertex. This because of the need to maintain the concept of the last vertex
    ''''added as different from the start point of the rubber line, a position indicated only by the mouse cursor by definition.
    ''''Therefore if user appends a vertex, then removes it, then moves the start point of the puuberline with the mouse, then
    ''''appends a new vertex, the result will be that the removed vertex is added back in.</remarks>
    Public Sub RemoveVertex(ByVal Transforms As clsTransforms)
        Call m_cObject.RemoveVertex(Transforms)

        ' Do not revert to the last vertex removed as the start of the rubber line, the GetLastVertex
        ' method always returns the true last vertex of the particular polygon.
        Me.m_RubberLineStartPointF = m_cObject.GetLastVertex
    End Sub

    ''''<summary>Returns whether the last vextex added is not the same as the start of the puuberline, as indicating the
    ''''end of the rubber line by the moouse cursor.</summary>
    Public Function IsEndPointValid() As Boolean
        Return CBool(m_cObject.IsEndPointValid)
    End Function

    ''''<summary>Corrects the clockwise orientation of the primary polygon in a polygon surface.</summary>
    '''<remarks>It does this, because we don't know which way the polygon will be drawn by the user.</remarks>
    Public Sub CorrectClockwiseOrientation()
        Call m_cObject.CorrectClockwiseOrientation()
    End Sub

End Class

Public Class clsFreehandOpeningConstruction
    Inherits clsFreehandConstruction

    Public Sub CleanUp()
        MyBase.CleanUp()
    End Sub

    Public ReadOnly Property Opening() As clsOpening
        Get
            Return CType(m_cObject, clsOpening)
        End Get
    End Property

    Public Sub New(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal x As Single, ByVal y As Single, ByVal WindowColour As Color, ByVal FaceType As eFaceType)

        ' Make sure this point is snapped to the grid - note snap fn assumes world coordinates
        ' so convert mouse from screen to world coordinates.
        Dim AbsPoint As New PointF(x, y)

        Grid.SnapWorld(Transforms, AbsPoint)
        Me.RubberLineStart(Grid, Transforms) = AbsPoint
        Me.RubberLineEnd(Grid, Transforms) = AbsPoint


        ' We also want to set the colour of the rubber line to the window colour.
        m_Colour = WindowColour


        m_cObject = New clsOpening(Transforms, AbsPoint, FaceType)
    End Sub

    Public Sub Draw(ByVal g As Graphics, ByVal pSurface As clsSurface, ByVal PolygonSurface As clsPolygonSurface, ByVal Transforms As clsTransforms)
        Call DrawDottedLine(g, Transforms)
        m_cObject.Draw(g, pSurface, PolygonSurface, False, False)
        DrawPolygonStartPoint(g)
    End Sub

    Private Sub DrawPolygonStartPoint(ByVal g As Graphics)
        ' Draws a red dot on the drawing (on top of the surface colours) to enable users to 
        ' see where to close the polygon.
        Dim ptf As PointF
        Dim rad As Single

        If Not m_cObject Is Nothing Then
            If TypeOf (m_cObject) Is clsOpening Then
                With CType(m_cObject, clsOpening)
                    If .Polygon IsNot Nothing Then
                        If Not .IsEnclosed Then
                            With .Polygon.GraphicsPathWorld
                                If .PointCount > 0 Then
                                    ptf = New PointF(.PathPoints(0).X, .PathPoints(0).Y)
                                    rad = 2.5
                                    Using br As New SolidBrush(Color.Red)
                                        g.FillEllipse(br, ptf.X - rad, ptf.Y - rad, 2 * rad, 2 * rad)
                                    End Using
                                End If
                            End With
                        End If
                    End If
                End With
            End If
        End If


    End Sub
    Public Function GetFreehandOpeningText(ByVal Transforms As clsTransforms, ByVal sOpeningType As String) As String

        Dim ptAbs1, ptAbs2 As PointF
        Dim strLength As String
        ptAbs1 = New PointF
        ptAbs2 = New PointF

        ' Set up PointF variables for both ends of the PointF
        ptAbs1.X = m_RubberLineStartPointF.X
        ptAbs1.Y = m_RubberLineStartPointF.Y
        ptAbs2.X = m_RubberLineEndPointF.X
        ptAbs2.Y = m_RubberLineEndPointF.Y
        ' find out length of object in metres
        strLength = Format(basGeometry.ConvertAbstractToMetres(basMaths.DistanceBetweenPoints(ptAbs1, ptAbs2)), "0.###")

        ' Show current length
        GetFreehandOpeningText = "PRESS 'C' OR 'ENTER' TO CLOSE " + sOpeningType + ".   Current Line Length = " + strLength + "m"
    End Function
    Public Sub RefreshWorld(ByVal Transforms As clsTransforms)
        m_cObject.RefreshWorld(Transforms)
    End Sub
End Class
Public Class clsFreehandTSCConstruction
    Inherits clsFreehandConstruction

    Public Sub CleanUp()
        MyBase.CleanUp()
    End Sub

    Public ReadOnly Property TSCOnSurface() As clsTSCOnSurface
        Get
            Return CType(m_cObject, clsTSCOnSurface)
        End Get
    End Property

    Public Sub New(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal x As Single, ByVal y As Single, ByVal pTSCColour As Color)

        ' Make sure this point is snapped to the grid - note snap fn assumes world coordinates
        ' so convert mouse from screen to world coordinates.
        Dim AbsPoint As New PointF(x, y)
        Grid.SnapWorld(Transforms, AbsPoint)
        Me.RubberLineStart(Grid, Transforms) = AbsPoint
        Me.RubberLineEnd(Grid, Transforms) = AbsPoint
        m_Colour = pTSCColour
        m_cObject = New clsTSCOnSurface(Transforms, AbsPoint)
    End Sub

    Public Sub Draw(ByVal g As Graphics, ByVal pSurface As clsSurface, ByVal PolygonSurface As clsPolygonSurface, ByVal Transforms As clsTransforms)
        Call DrawDottedLine(g, Transforms)
        m_cObject.Draw(g, pSurface, PolygonSurface, False, False)
        DrawPolygonStartPoint(g)
    End Sub

    Private Sub DrawPolygonStartPoint(ByVal g As Graphics)
        ' Draws a red dot on the drawing (on top of the surface colours) to enable users to 
        ' see where to close the polygon.
        Dim ptf As PointF
        Dim rad As Single

        If Not m_cObject Is Nothing Then
            If TypeOf (m_cObject) Is clsTSCOnSurface Then
                With CType(m_cObject, clsTSCOnSurface)
                    If .Polygon IsNot Nothing Then
                        If Not .IsEnclosed Then
                            With .Polygon.GraphicsPathWorld
                                If .PointCount > 0 Then
                                    ptf = New PointF(.PathPoints(0).X, .PathPoints(0).Y)
                                    rad = 2.5
                                    Using br As New SolidBrush(Color.Red)
                                        g.FillEllipse(br, ptf.X - rad, ptf.Y - rad, 2 * rad, 2 * rad)
                                    End Using
                                End If
                            End With
                        End If
                    End If
                End With
            End If
        End If
    End Sub

    Public Function GetFreehandTSCOnSurfaceText(ByVal Transforms As clsTransforms) As String
        Dim ptAbs1, ptAbs2 As PointF    'screen points
        Dim strLength As String = ""

        ptAbs1 = New PointF
        ptAbs2 = New PointF

        ' Set up PointF variables for both ends of the PointF
        ptAbs1.X = m_RubberLineStartPointF.X
        ptAbs1.Y = m_RubberLineStartPointF.Y
        ptAbs2.X = m_RubberLineEndPointF.X
        ptAbs2.Y = m_RubberLineEndPointF.Y

        ' find out length of object in metres
        strLength = Format(basGeometry.ConvertAbstractToMetres(basMaths.DistanceBetweenPoints(ptAbs1, ptAbs2)), "0.###")

        ' Show current length
        GetFreehandTSCOnSurfaceText = "PRESS 'C' OR 'ENTER' TO CLOSE Solar Collector.   Current Line Length = " + strLength + "m"

    End Function
    Public Sub RefreshWorld(ByVal Transforms As clsTransforms)
        m_cObject.RefreshWorld(Transforms)
    End Sub
End Class

Public Class clsFreehandZoneConstruction
    Inherits clsFreehandConstruction

    Public Sub CleanUp()
        MyBase.CleanUp()
    End Sub

    Public ReadOnly Property Zone() As clsZone
        Get
            Return CType(m_cObject, clsZone)
        End Get
    End Property

    '''<summary>The zone's last vertex on its layer (abstract), where the rubber line starts.</summary>
    Public Function ptLastLayerPoint(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms) As PointF
        Return Me.RubberLineStart(Grid, Transforms)
    End Function

    Public Sub New(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal x As Single, ByVal y As Single, ByVal iLayerNumber As Integer, ByVal ZoneColour As Color)

        ' This constructor is called only when a user performs the first "OnMouseDown" for a freehand zone.
        '
        ' Thus the rubber line needs both of its ends initialised. We also create the new freehand object
        ' and add a vertex to it under the current coordinate of the mouse.

        Dim AbsPoint As PointF = New PointF(x, y)
        Grid.SnapWorld(Transforms, AbsPoint)
        Me.RubberLineStart(Grid, Transforms) = AbsPoint
        Me.RubberLineEnd(Grid, Transforms) = AbsPoint

        ' We also want to set the colour of the rubber line to the zone colour.
        m_Colour = ZoneColour

        ' Create the object which will hold all the new freehand points and 
        ' initialise it with the mouse click.
        m_cObject = New clsZone(Transforms, AbsPoint, iLayerNumber)

    End Sub

    Public Sub Draw(ByVal Transforms As clsTransforms, ByVal g As Graphics, ByVal gpath As Drawing2D.GraphicsPath)
        Call DrawDottedLine(g, Transforms)
        m_cObject.Draw(Transforms, g, False, gpath)
        DrawPolygonStartPoint(g)
    End Sub

    Private Sub DrawPolygonStartPoint(ByVal g As Graphics)
        ' Draws a red dot on the drawing (on top of the surface colours) to enable users to 
        ' see where to close the polygon.
        Dim ptf As PointF
        Dim rad As Single

        If Not m_cObject Is Nothing Then

            If TypeOf (m_cObject) Is clsZone Then

                With CType(m_cObject, clsZone)
                    If .Polygon IsNot Nothing Then
                        If Not .IsEnclosed Then
                            With .Polygon.GraphicsPathWorld
                                If .PointCount > 0 Then
                                    ptf = New PointF(.PathPoints(0).X, .PathPoints(0).Y)
                                    rad = 2.5
                                    Using br As New SolidBrush(Color.Red)
                                        g.FillEllipse(br, ptf.X - rad, ptf.Y - rad, 2 * rad, 2 * rad)
                                    End Using
                                End If
                            End With
                        End If
                    End If
                End With

            End If

        End If

    End Sub


    Public Function CheckforDups(ByVal Transforms As clsTransforms, ByVal x As Single, ByVal y As Single) As Boolean
        Dim ptNewVertex As PointF = New PointF(x, y)
        CheckforDups = CBool(m_cObject.CheckforDups(Transforms, ptNewVertex))
    End Function

    Public Function GetRubberLineLengthInMeters(ByVal Transforms As clsTransforms) As Single

        Dim ptAbs1, ptAbs2 As PointF
        Dim sngLength As Single

        ptAbs1 = New PointF
        ptAbs2 = New PointF

        ' Set up PointF variables for both ends of the PointF
        ptAbs1.X = m_RubberLineStartPointF.X
        ptAbs1.Y = m_RubberLineStartPointF.Y
        ptAbs2.X = m_RubberLineEndPointF.X
        ptAbs2.Y = m_RubberLineEndPointF.Y
        ' find out length of object in metres
        sngLength = basGeometry.ConvertAbstractToMetres(basMaths.DistanceBetweenPoints(ptAbs1, ptAbs2))

        Return sngLength

    End Function

    Public Function GetRubberLineLengthInMetersAsString(ByVal Transforms As clsTransforms) As String

        Dim sngLength As String = Format(GetRubberLineLengthInMeters(Transforms), "0.###") & "m"

        Return sngLength

    End Function

    Public Function GetFreehandZoneText(ByVal Transforms As clsTransforms) As String
        Dim sngLength As String = GetRubberLineLengthInMetersAsString(Transforms)
        GetFreehandZoneText = "PRESS 'C' OR 'ENTER' TO CLOSE ZONE.   Current Line Length = " & sngLength
    End Function

    Public Sub RecalculateWorld(ByVal Transforms As clsTransforms)
        m_cObject.RecalculateWorld(Transforms)
    End Sub

End Class
