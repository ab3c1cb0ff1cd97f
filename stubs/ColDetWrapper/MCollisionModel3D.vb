' Stand-in for ColDetWrapper.MCollisionModel3D, the .NET wrapper of the ColDet collision detection
' library: a model made of triangles, and a test whether any triangle of one model meets any
' triangle of another. The triangle-triangle test is a separating axis test written for this
' stand-in.
Namespace ColDetWrapper

    Public Class MCollisionModel3D

        ' Three corners of a triangle, and its bounding box.
        Private Class Triangle
            Public P(2) As Vector
            Public Min As Vector
            Public Max As Vector
        End Class

        Private Structure Vector
            Public X As Double
            Public Y As Double
            Public Z As Double

            Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
                Me.X = x
                Me.Y = y
                Me.Z = z
            End Sub

            Public Shared Function Minus(ByVal a As Vector, ByVal b As Vector) As Vector
                Return New Vector(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
            End Function

            Public Shared Function Cross(ByVal a As Vector, ByVal b As Vector) As Vector
                Return New Vector(a.Y * b.Z - a.Z * b.Y, a.Z * b.X - a.X * b.Z, a.X * b.Y - a.Y * b.X)
            End Function

            Public Shared Function Dot(ByVal a As Vector, ByVal b As Vector) As Double
                Return a.X * b.X + a.Y * b.Y + a.Z * b.Z
            End Function
        End Structure

        Private m_Triangles As New List(Of Triangle)
        Private m_Min As Vector
        Private m_Max As Vector
        Private m_Finalized As Boolean

        Public Sub New()
        End Sub

        ''' <summary>Empties the model so that new triangles can be added.</summary>
        Public Sub NewCollissionModel()
            m_Triangles = New List(Of Triangle)
            m_Finalized = False
        End Sub

        Public Sub AddTriangle(ByVal x1 As Single, ByVal y1 As Single, ByVal z1 As Single, _
                               ByVal x2 As Single, ByVal y2 As Single, ByVal z2 As Single, _
                               ByVal x3 As Single, ByVal y3 As Single, ByVal z3 As Single)
            Dim t As New Triangle
            t.P(0) = New Vector(x1, y1, z1)
            t.P(1) = New Vector(x2, y2, z2)
            t.P(2) = New Vector(x3, y3, z3)
            t.Min = New Vector(Math.Min(x1, Math.Min(x2, x3)), Math.Min(y1, Math.Min(y2, y3)), Math.Min(z1, Math.Min(z2, z3)))
            t.Max = New Vector(Math.Max(x1, Math.Max(x2, x3)), Math.Max(y1, Math.Max(y2, y3)), Math.Max(z1, Math.Max(z2, z3)))
            m_Triangles.Add(t)
        End Sub

        ''' <summary>Ends the adding of triangles and works out the model's bounding box.</summary>
        Public Sub FinalizeCollisionModel()
            m_Finalized = True
            If m_Triangles.Count = 0 Then
                Return
            End If
            m_Min = m_Triangles(0).Min
            m_Max = m_Triangles(0).Max
            For Each t As Triangle In m_Triangles
                m_Min = New Vector(Math.Min(m_Min.X, t.Min.X), Math.Min(m_Min.Y, t.Min.Y), Math.Min(m_Min.Z, t.Min.Z))
                m_Max = New Vector(Math.Max(m_Max.X, t.Max.X), Math.Max(m_Max.Y, t.Max.Y), Math.Max(m_Max.Z, t.Max.Z))
            Next
        End Sub

        Public Sub DeleteCollisionModel()
            m_Triangles = New List(Of Triangle)
            m_Finalized = False
        End Sub

        ''' <summary>
        ''' True when a triangle of this model meets a triangle of the other (touching counts).
        ''' Both models must be finalized. The test is always exact, so accuracyDepth is not needed,
        ''' and it runs to its end whatever maxProcessingTime says.
        ''' </summary>
        Public Function Collision(ByVal other As MCollisionModel3D, Optional ByVal accuracyDepth As Integer = -1, _
                                  Optional ByVal maxProcessingTime As Integer = 0) As Boolean
            If Not m_Finalized OrElse Not other.m_Finalized Then
                Throw New InvalidOperationException("Both collision models must be finalized first.")
            End If
            If m_Triangles.Count = 0 OrElse other.m_Triangles.Count = 0 Then
                Return False
            End If
            If Not BoxesOverlap(m_Min, m_Max, other.m_Min, other.m_Max) Then
                Return False
            End If
            For Each a As Triangle In m_Triangles
                If BoxesOverlap(a.Min, a.Max, other.m_Min, other.m_Max) Then
                    For Each b As Triangle In other.m_Triangles
                        If BoxesOverlap(a.Min, a.Max, b.Min, b.Max) AndAlso TrianglesIntersect(a, b) Then
                            Return True
                        End If
                    Next
                End If
            Next
            Return False
        End Function

        Private Shared Function BoxesOverlap(ByVal min1 As Vector, ByVal max1 As Vector, ByVal min2 As Vector, ByVal max2 As Vector) As Boolean
            Return Not (min1.X > max2.X OrElse min2.X > max1.X OrElse _
                        min1.Y > max2.Y OrElse min2.Y > max1.Y OrElse _
                        min1.Z > max2.Z OrElse min2.Z > max1.Z)
        End Function

        ' Two convex shapes are apart exactly when some axis exists on which their projections do
        ' not overlap. For two triangles it is enough to try: both plane normals, the cross products
        ' of every edge of one with every edge of the other, and (for triangles in one plane) each
        ' edge crossed with the plane normal. An axis of length zero (parallel edges, a degenerate
        ' triangle) separates nothing and is skipped.
        Private Shared Function TrianglesIntersect(ByVal a As Triangle, ByVal b As Triangle) As Boolean
            Dim edgesA() As Vector = {Vector.Minus(a.P(1), a.P(0)), Vector.Minus(a.P(2), a.P(1)), Vector.Minus(a.P(0), a.P(2))}
            Dim edgesB() As Vector = {Vector.Minus(b.P(1), b.P(0)), Vector.Minus(b.P(2), b.P(1)), Vector.Minus(b.P(0), b.P(2))}
            Dim normalA As Vector = Vector.Cross(edgesA(0), edgesA(1))
            Dim normalB As Vector = Vector.Cross(edgesB(0), edgesB(1))

            If Separates(normalA, a, b) OrElse Separates(normalB, a, b) Then
                Return False
            End If
            For i As Integer = 0 To 2
                For j As Integer = 0 To 2
                    If Separates(Vector.Cross(edgesA(i), edgesB(j)), a, b) Then
                        Return False
                    End If
                Next
            Next
            For i As Integer = 0 To 2
                If Separates(Vector.Cross(normalA, edgesA(i)), a, b) OrElse _
                   Separates(Vector.Cross(normalB, edgesB(i)), a, b) Then
                    Return False
                End If
            Next
            Return True
        End Function

        Private Shared Function Separates(ByVal axis As Vector, ByVal a As Triangle, ByVal b As Triangle) As Boolean
            Dim lengthSquared As Double = Vector.Dot(axis, axis)
            If lengthSquared <= 1.0E-20 Then
                Return False
            End If
            Dim minA As Double = Double.MaxValue, maxA As Double = Double.MinValue
            Dim minB As Double = Double.MaxValue, maxB As Double = Double.MinValue
            For k As Integer = 0 To 2
                Dim pa As Double = Vector.Dot(axis, a.P(k))
                Dim pb As Double = Vector.Dot(axis, b.P(k))
                minA = Math.Min(minA, pa) : maxA = Math.Max(maxA, pa)
                minB = Math.Min(minB, pb) : maxB = Math.Max(maxB, pb)
            Next
            Return maxA < minB OrElse maxB < minA
        End Function

    End Class

End Namespace
