' Polygon holds a general polygon as two parallel lists, one of contours and one of hole flags,
' kept in step by AddContour and CleanUp. A polygon can be built from a GraphicsPath, by adding
' contours, or by reading them back with Deserialize. Clip hands the contours to Clipper2 and
' rebuilds a new polygon from its output. The area, size and orientation methods walk the vertices
' directly. Results come in abstract units, or in metres by dividing by
' basConst.ABSTRACT_SPACE_SCALING.
#Region " Polygon Class "
Namespace GpcWrapper

    '''------------------------------------------------------------------------------
    ''' TITLE	 : Polygon
    ''' A general polygon: any number of contours, each an outline or a hole. Clip works out the
    ''' difference, intersection or union of two polygons through the Clipper2 library; a point
    ''' counts as inside when it lies inside an odd number of contours.
    Public Class Polygon

        ''' <summary>Along which axis of its plane the polygon is longer (x when width and height are equal).</summary>
        Public Enum ePolygonOrientation
            x
            y
        End Enum

        ' Decimal places kept by Clipper2, which works on whole numbers internally.
        Private Const CLIP_PRECISION As Integer = 6

        ' Fields
        Private m_Contours As New List(Of VertexList)
        ''' <summary>
        ''' m_IsHole(i) belongs to m_Contours(i); the two lists always have the same count.
        ''' </summary>
        Private m_IsHole As New List(Of Boolean)

        ' Constructors
        Public Sub New()
        End Sub

        ''' <summary>Each figure of the path (curves flattened) becomes one contour, not a hole; no path gives an empty polygon.</summary>
        Public Sub New(ByVal path As Drawing2D.GraphicsPath)
            If path Is Nothing Then Exit Sub
            ' Flattening works on a clone, so the caller's path keeps its curves.
            Using flat As Drawing2D.GraphicsPath = CType(path.Clone, Drawing2D.GraphicsPath)
                flat.Flatten()
                If flat.PointCount = 0 Then
                    Exit Sub
                End If
                Dim points() As PointF = flat.PathPoints
                Dim types() As Byte = flat.PathTypes
                Dim figure As New List(Of PointF)
                For i As Integer = 0 To points.Length - 1
                    ' The mask strips flags such as CloseSubpath, leaving only the point type. A
                    ' Start point closes the figure gathered so far and opens a new one.
                    If (types(i) And CByte(Drawing2D.PathPointType.PathTypeMask)) = CByte(Drawing2D.PathPointType.Start) AndAlso figure.Count > 0 Then
                        AddContour(New VertexList(figure.ToArray), False)
                        figure.Clear()
                    End If
                    figure.Add(points(i))
                Next
                ' PointCount is above zero here, so the last figure holds at least one point and
                ' is added.
                AddContour(New VertexList(figure.ToArray), False)
            End Using
        End Sub

        ' Properties
        Public ReadOnly Property NofContours() As Integer
            Get
                Return m_Contours.Count
            End Get
        End Property

        Public ReadOnly Property Contour(ByVal index As Integer) As VertexList
            Get
                Return m_Contours(index)
            End Get
        End Property

        ''' <summary>
        ''' The flag changes only the sign GetArea gives the contour. Clip, ToPaths and
        ''' ToGraphicsPath never read it.
        ''' </summary>
        Public Property ContourIsHole(ByVal index As Integer) As Boolean
            Get
                Return m_IsHole(index)
            End Get
            Set(ByVal value As Boolean)
                m_IsHole(index) = value
            End Set
        End Property

        ' Methods
        Public Sub AddContour(ByVal contour As VertexList, ByVal isHole As Boolean)
            m_Contours.Add(contour)
            m_IsHole.Add(isHole)
        End Sub

        ''' <summary>
        ''' This polygon less, within or together with the other. In the result the outlines run
        ''' anticlockwise and the holes clockwise, and ContourIsHole tells them apart.
        ''' </summary>
        Public Function Clip(ByVal operation As GpcOperation, ByVal other As Polygon) As Polygon
            Dim clipType As Clipper2Lib.ClipType
            Select Case operation
                Case GpcOperation.Difference
                    clipType = Clipper2Lib.ClipType.Difference
                Case GpcOperation.Intersection
                    clipType = Clipper2Lib.ClipType.Intersection
                ' Any operation other than Difference or Intersection is treated as Union.
                Case Else
                    clipType = Clipper2Lib.ClipType.Union
            End Select

            ' Hole flags are not passed on. Under EvenOdd a point is inside when an odd number of
            ' contours of either polygon enclose it, whatever their direction.
            Dim solution As Clipper2Lib.PathsD = Clipper2Lib.Clipper.BooleanOp(clipType, Me.ToPaths, other.ToPaths, _
                                                                               Clipper2Lib.FillRule.EvenOdd, CLIP_PRECISION)
            Dim result As New Polygon
            For Each path As Clipper2Lib.PathD In solution
                Dim contour As New VertexList
                For Each p As Clipper2Lib.PointD In path
                    contour.AppendVertex(New Vertex(p.x, p.y))
                Next
                ' IsPositive is false for a path with clockwise winding, so such a path is flagged
                ' as a hole.
                result.AddContour(contour, Not Clipper2Lib.Clipper.IsPositive(path))
            Next
            Return result
        End Function

        Private Function ToPaths() As Clipper2Lib.PathsD
            Dim paths As New Clipper2Lib.PathsD
            For Each contour As VertexList In m_Contours
                ' The capacity is set to the vertex count, so the list need not grow while points
                ' are added.
                Dim path As New Clipper2Lib.PathD(contour.NofVertices)
                For i As Integer = 0 To contour.NofVertices - 1
                    path.Add(New Clipper2Lib.PointD(contour.Vertex(i).X, contour.Vertex(i).Y))
                Next
                paths.Add(path)
            Next
            Return paths
        End Function

        ''' <summary>All contours as figures of one path; its alternate fill leaves the holes empty.</summary>
        Public Function ToGraphicsPath() As Drawing2D.GraphicsPath
            Dim path As New Drawing2D.GraphicsPath
            For Each contour As VertexList In m_Contours
                Using figure As Drawing2D.GraphicsPath = contour.ToGraphicsPath
                    ' Passing False keeps each contour a separate figure rather than joining it to
                    ' the previous one. The figure is disposed once it has been copied in.
                    path.AddPath(figure, False)
                End Using
            Next
            Return path
        End Function

        Public Function Clone() As Polygon
            Dim copy As New Polygon
            For i As Integer = 0 To m_Contours.Count - 1
                ' Each contour goes through VertexList.Clone, so appending to the copy's contours
                ' leaves this polygon unchanged.
                copy.AddContour(m_Contours(i).Clone, m_IsHole(i))
            Next
            Return copy
        End Function

        ''' <summary>Area in abstract units: the outlines' areas less the holes' areas.</summary>
        Public Function GetArea() As Double
            Dim area As Double = 0
            For i As Integer = 0 To m_Contours.Count - 1
                Dim contour As VertexList = m_Contours(i)
                Dim twiceArea As Double = 0
                ' This is the shoelace sum, with the last vertex wrapping to the first. For the
                ' square (0,0),(2,0),(2,2),(0,2) the terms are 0, 4, 4 and 0, so the sum is 8 and
                ' the area 4. A contour with no vertices skips the loop and adds 0.
                For k As Integer = 0 To contour.NofVertices - 1
                    Dim a As Vertex = contour.Vertex(k)
                    Dim b As Vertex = contour.Vertex((k + 1) Mod contour.NofVertices)
                    twiceArea += a.X * b.Y - b.X * a.Y
                Next
                ' The absolute value drops the winding, so only the hole flag decides whether the
                ' area is added or subtracted.
                If m_IsHole(i) Then
                    area -= Math.Abs(twiceArea) / 2
                Else
                    area += Math.Abs(twiceArea) / 2
                End If
            Next
            Return area
        End Function

        Public Function GetAreaInMetres() As Single
            ' The area is divided by 80 × 80 = 6400, so 6400 square abstract units make 1 m².
            Return CSng(GetArea() / (basConst.ABSTRACT_SPACE_SCALING * basConst.ABSTRACT_SPACE_SCALING))
        End Function

        Public Function GetWidthInMetres() As Single
            ' With 80 abstract units per metre, a width of 160 gives 2 m.
            Return CSng(GetBoundingAbstractRectangle.Width / basConst.ABSTRACT_SPACE_SCALING)
        End Function

        Public Function GetHeightInMetres() As Single
            Return CSng(GetBoundingAbstractRectangle.Height / basConst.ABSTRACT_SPACE_SCALING)
        End Function

        ''' <summary>The smallest rectangle holding every vertex (empty when there is none).</summary>
        Public Function GetBoundingAbstractRectangle() As RectangleF
            ' The extremes start reversed, so the first vertex sets all four.
            Dim minX As Double = Double.MaxValue, minY As Double = Double.MaxValue
            Dim maxX As Double = Double.MinValue, maxY As Double = Double.MinValue
            For Each contour As VertexList In m_Contours
                For k As Integer = 0 To contour.NofVertices - 1
                    Dim v As Vertex = contour.Vertex(k)
                    minX = Math.Min(minX, v.X) : maxX = Math.Max(maxX, v.X)
                    minY = Math.Min(minY, v.Y) : maxY = Math.Max(maxY, v.Y)
                Next
            Next
            ' This holds only when no contour has a vertex.
            If minX > maxX Then
                Return RectangleF.Empty
            End If
            Return New RectangleF(CSng(minX), CSng(minY), CSng(maxX - minX), CSng(maxY - minY))
        End Function

        Public Function GetPolygonOrientation() As ePolygonOrientation
            Dim bounds As RectangleF = GetBoundingAbstractRectangle()
            ' Equal sides fall through to x, and so does an empty polygon, whose bounds are 0 by
            ' 0.
            If bounds.Height > bounds.Width Then
                Return ePolygonOrientation.y
            End If
            Return ePolygonOrientation.x
        End Function

        Public Sub CleanUp()
            m_Contours.Clear()
            m_IsHole.Clear()
        End Sub

        ''' <summary>
        ''' Writes the number of contours, then for each its hole flag and its vertices as one array
        ''' of doubles (x0, y0, x1, y1, ...). Deserialize reads the same back.
        ''' </summary>
        Public Sub Serialize(ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As IO.Stream)
            formatter.Serialize(stream, m_Contours.Count)
            For i As Integer = 0 To m_Contours.Count - 1
                Dim contour As VertexList = m_Contours(i)
                ' A contour with no vertices gives an empty array.
                Dim coordinates(2 * contour.NofVertices - 1) As Double
                For k As Integer = 0 To contour.NofVertices - 1
                    coordinates(2 * k) = contour.Vertex(k).X
                    coordinates(2 * k + 1) = contour.Vertex(k).Y
                Next
                formatter.Serialize(stream, m_IsHole(i))
                formatter.Serialize(stream, coordinates)
            Next
        End Sub

        Public Sub Deserialize(ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As IO.Stream)
            ' Contours already held are dropped, so the polygon ends up holding exactly what the
            ' stream carries. The reads must follow the order Serialize writes: count, then a flag
            ' and an array for each contour.
            CleanUp()
            Dim count As Integer = CInt(formatter.Deserialize(stream))
            For i As Integer = 0 To count - 1
                Dim isHole As Boolean = CBool(formatter.Deserialize(stream))
                Dim coordinates() As Double = CType(formatter.Deserialize(stream), Double())
                Dim contour As New VertexList
                ' Integer division pairs the values; an odd last value would be ignored.
                For k As Integer = 0 To coordinates.Length \ 2 - 1
                    contour.AppendVertex(New Vertex(coordinates(2 * k), coordinates(2 * k + 1)))
                Next
                AddContour(contour, isHole)
            Next
        End Sub

        Public Overrides Function ToString() As String
            Dim text As New System.Text.StringBuilder
            For i As Integer = 0 To m_Contours.Count - 1
                ' IIf returns Object, hence the ToString before concatenation.
                text.Append("Contour " & i & IIf(m_IsHole(i), " (hole)", "").ToString & ": ")
                For k As Integer = 0 To m_Contours(i).NofVertices - 1
                    text.Append(m_Contours(i).Vertex(k).ToString)
                Next
                text.AppendLine()
            Next
            Return text.ToString
        End Function

    End Class

End Namespace

#End Region
