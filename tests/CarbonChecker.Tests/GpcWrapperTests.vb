' Rules of the project's polygon wrapper (GpcWrapper.Polygon): clip results, the serialised form
' that is part of the project file, and the orientation of a surface.
Public Class GpcWrapperTests

    Private Shared Function Square(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single) As PriraRia.GpcWrapper.VertexList
        Return New PriraRia.GpcWrapper.VertexList(New System.Drawing.PointF() { _
            New System.Drawing.PointF(x, y), New System.Drawing.PointF(x + w, y), _
            New System.Drawing.PointF(x + w, y + h), New System.Drawing.PointF(x, y + h)})
    End Function

    Private Shared Function Poly(ByVal ParamArray contours() As PriraRia.GpcWrapper.VertexList) As PriraRia.GpcWrapper.Polygon
        Dim p As New PriraRia.GpcWrapper.Polygon
        For Each c In contours
            p.AddContour(c, False)
        Next
        Return p
    End Function

    <Fact>
    Public Sub ClipOfSquareWithHole()
        ' 10 x 10 square with a 4 x 4 hole at (3,3): 100 - 16 = 84.
        Dim holed = Poly(Square(0, 0, 10, 10), Square(3, 3, 4, 4))
        Dim leftHalf = Poly(Square(0, 0, 5, 10))
        Dim bottomHalf = Poly(Square(0, 0, 10, 5))
        Dim bar = Poly(Square(4, -5, 2, 20))

        ' Left half 50 less the 2 x 4 part of the hole.
        Assert.Equal(42.0, holed.Clip(PriraRia.GpcWrapper.GpcOperation.Intersection, leftHalf).GetArea(), 3)
        ' Top half 50 less the 4 x 2 part of the hole.
        Assert.Equal(42.0, holed.Clip(PriraRia.GpcWrapper.GpcOperation.Difference, bottomHalf).GetArea(), 3)
        ' The bar adds 2 x 5 above and below and splits the hole into two 1 x 4 holes: 100 + 20 - 8.
        Dim union = holed.Clip(PriraRia.GpcWrapper.GpcOperation.Union, bar)
        Assert.Equal(112.0, union.GetArea(), 3)
        Dim holes As Integer = 0
        For i As Integer = 0 To union.NofContours - 1
            If union.ContourIsHole(i) Then holes += 1
        Next
        Assert.Equal(2, holes)
    End Sub

    <Fact>
    Public Sub SerialisedPolygonReadsBackEqual()
        Dim original = Poly(Square(0.5F, 1.25F, 10, 10), Square(3, 3, 4, 4))
        original.ContourIsHole(1) = True
        Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Using stream As New System.IO.MemoryStream
            original.Serialize(formatter, stream)
            formatter.Serialize(stream, "next item")
            stream.Seek(0, System.IO.SeekOrigin.Begin)

            Dim copy As New PriraRia.GpcWrapper.Polygon
            copy.Deserialize(formatter, stream)

            Assert.Equal("next item", formatter.Deserialize(stream))
            Assert.Equal(original.ToString, copy.ToString)
            Assert.Equal(original.NofContours, copy.NofContours)
            For i As Integer = 0 To original.NofContours - 1
                Assert.Equal(original.ContourIsHole(i), copy.ContourIsHole(i))
                Assert.Equal(original.Contour(i).ToPoints, copy.Contour(i).ToPoints)
            Next
            Assert.Equal(84.0, copy.GetArea(), 3)
        End Using
    End Sub

    <Fact>
    Public Sub OrientationFollowsTheLongerSide()
        Assert.Equal(PriraRia.GpcWrapper.Polygon.ePolygonOrientation.x, Poly(Square(0, 0, 20, 5)).GetPolygonOrientation())
        Assert.Equal(PriraRia.GpcWrapper.Polygon.ePolygonOrientation.y, Poly(Square(0, 0, 5, 20)).GetPolygonOrientation())
    End Sub

End Class
