Public Class clsPolygonSurface
    Inherits clsPolygonBase

    Public Sub CleanUp()
        MyBase.CleanUp()
    End Sub

    Public Overrides Sub Deserialize(ByVal Transforms As clsTransforms, ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        MyBase.Deserialize(Transforms, formatter, stream)
    End Sub

    Public Sub New(ByVal Transforms As clsTransforms, ByVal pointFArrayStart() As PointF, Optional ByVal bCloseFigure As Boolean = True)
        PolygonType = ePolygonType.Window
        Me.m_GraphicsPathAbstractAndSides = New clsGraphicsPathAndSides
        Me.CreateNew(Transforms, pointFArrayStart, bCloseFigure)
    End Sub

    Public Sub New()
        PolygonType = ePolygonType.Window
        Me.m_GraphicsPathAbstractAndSides = New clsGraphicsPathAndSides
        Me.CreateNew()
    End Sub

    ''' <summary>
    ''' Returns the percentage window (partner) in world co ordinates. This may be higher or 
    ''' lower depending on the percentage submitted
    ''' </summary>
    Public Function GetPercentageWindowWorld(ByVal Transforms As clsTransforms, ByVal Percentage As Single) As System.Drawing.Drawing2D.GraphicsPath
        Using ScaleMatrix As New System.Drawing.Drawing2D.Matrix

            ScaleMatrix.Scale(1, Percentage / 100)

            ' clone the world window
            Dim OldCent2 As System.Drawing.Drawing2D.GraphicsPath
            OldCent2 = CType(Me.GraphicsPathWorld.Clone, System.Drawing.Drawing2D.GraphicsPath)

            ' get the new world window
            ' this code is the only way to ensure that the current window does not change with rounding errors
            ' it also doesn't reduce the size of the window from the maximum boundaries
            ' and it starts off as a scaled centroid so that the partner follows the main window
            ' just multiplying the x and y co-ords by the percentage will 
            ' start off the new window larger or smaller than the main window and
            ' the maximum boundary will then be too far up and/or away from the dimension
            OldCent2.Transform(Transforms.OriginMatrix)
            OldCent2.Transform(Transforms.InverseZoomMatrix)
            OldCent2.Transform(Transforms.InversePanningMatrix)
            OldCent2.Transform(ScaleMatrix)
            OldCent2.Transform(Transforms.PanningMatrix)
            OldCent2.Transform(Transforms.ZoomMatrix)
            OldCent2.Transform(Transforms.InverseOriginMatrix)

            Return OldCent2
        End Using

    End Function

    Public Sub UpdateBounds(ByRef pOutMinX As Single, ByRef pOutMinY As Single, ByRef pOutMaxX As Single, ByRef pOutMaxY As Single)
        Dim i As Integer
        Dim pPoint As Drawing.PointF
        Dim Points() As Drawing.PointF

        Points = GraphicsPathAbstract.PathPoints

        pOutMinX = 0
        pOutMinY = 0
        pOutMaxX = 0
        pOutMaxY = 0

        If Not Points Is Nothing Then
            If Points.Length > 0 Then
                pOutMinX = Points(0).X
                pOutMinY = Points(0).Y
                pOutMaxX = Points(0).X
                pOutMaxY = Points(0).Y
            End If

            For i = 1 To Points.Length - 1
                pPoint = Points(i)

                If pPoint.X < pOutMinX Then
                    pOutMinX = pPoint.X
                End If
                If pPoint.Y < pOutMinY Then
                    pOutMinY = pPoint.Y
                End If
                If pPoint.X > pOutMaxX Then
                    pOutMaxX = pPoint.X
                End If
                If pPoint.Y > pOutMaxY Then
                    pOutMaxY = pPoint.Y
                End If
            Next i
        End If
    End Sub
End Class
