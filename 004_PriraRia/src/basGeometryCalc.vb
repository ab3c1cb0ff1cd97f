Module basGeometryCalc

    ''' <summary>
    ''' Needs at least three vertices, because fewer fails when indexing the list. Only the first
    ''' three usable vertices set the normal, so a non-planar polygon is judged by its start.
    ''' </summary>
    Public Function DetermineProjectionPlane(ByVal Vertices3D As System.Collections.ArrayList) As PriraRia.eProjectionPlane

        'use normal to determine plane that has the largest projected area
        Dim VIntersection1 As cls3DCoord
        Dim VIntersection2 As cls3DCoord
        Dim VIntersection3 As cls3DCoord

        Dim VNormal As cls3DCoord
        Dim VNormalX As Single
        Dim VNormalY As Single
        Dim VNormalZ As Single
        Dim VProjectionPlane As eProjectionPlane

        'get the intersection points
        If Vertices3D.Count > 3 Then
            Dim CurrentVertex As cls3DCoord
            Dim PrevVertex As cls3DCoord
            Dim ArrayListIntersectionVertices1 As New System.Collections.ArrayList
            Dim Vi As Integer

            For Vi = 0 To Vertices3D.Count - 1

                If Vi = 0 Then
                    CurrentVertex = CType(Vertices3D(0), cls3DCoord)
                    PrevVertex = CType(Vertices3D(Vertices3D.Count - 1), cls3DCoord)
                    ' The closing edge from the last vertex back to the first uses a 1m gap, while
                    ' every other edge uses 0.1m.
                    If DistanceBetween3DPoints(CurrentVertex, PrevVertex) > 1 Then
                        'use this point to create a normal if > 1m from final point - necessary if two pts next to this point are on the same line (ie vec lengths zero)
                        ArrayListIntersectionVertices1.Add(CurrentVertex)
                    End If
                Else
                    CurrentVertex = CType(Vertices3D(Vi), cls3DCoord)
                    PrevVertex = CType(Vertices3D(Vi - 1), cls3DCoord)
                    If DistanceBetween3DPoints(CurrentVertex, PrevVertex) > 0.1 Then
                        'use this point to create a normal if > 0.1m from prev point in list - necessary if two pts next to this point are on the same line (ie vec lengths zero)
                        ArrayListIntersectionVertices1.Add(CurrentVertex)
                    End If
                End If

            Next Vi

            ' If fewer than three vertices survive the distance filter, fall back to the first
            ' three raw vertices, even if they are collinear.
            If ArrayListIntersectionVertices1.Count >= 3 Then
                'use intersecting vertices to initialise
                VIntersection1 = CType(ArrayListIntersectionVertices1(0), cls3DCoord)
                VIntersection2 = CType(ArrayListIntersectionVertices1(1), cls3DCoord)
                VIntersection3 = CType(ArrayListIntersectionVertices1(2), cls3DCoord)
            Else
                VIntersection1 = CType(Vertices3D(0), cls3DCoord)
                VIntersection2 = CType(Vertices3D(1), cls3DCoord)
                VIntersection3 = CType(Vertices3D(2), cls3DCoord)
            End If
        Else
            VIntersection1 = CType(Vertices3D(0), cls3DCoord)
            VIntersection2 = CType(Vertices3D(1), cls3DCoord)
            VIntersection3 = CType(Vertices3D(2), cls3DCoord)
        End If

        VNormal = basGraphics.NormalVec(VIntersection1, VIntersection2, VIntersection3)

        VNormalX = System.Math.Abs(VNormal.X)
        VNormalY = System.Math.Abs(VNormal.Y)
        VNormalZ = System.Math.Abs(VNormal.Z)

        ' On a tie, X wins over Y and Z. Y is chosen only when it is strictly largest, and a Y–Z
        ' tie falls to XY.
        If VNormalX >= VNormalY And VNormalX >= VNormalZ Then
            'normal has largest x component so project the polygon onto the YZ plane
            VProjectionPlane = eProjectionPlane.YZ
        ElseIf VNormalY > VNormalX And VNormalY > VNormalZ Then
            'normal has largest y component so project the polygon onto the XZ plane
            VProjectionPlane = eProjectionPlane.XZ
        Else
            'normal has largest z component so project the polygon onto the XY plane
            VProjectionPlane = eProjectionPlane.XY
        End If

        Return VProjectionPlane

    End Function

    Public Function CalculateCombinedGlazingAndFrameUValue(ByVal GlazingUValue As Single, ByVal FrameUValue As Single) As Single

        Dim VSpacerWidth As Single
        Dim VLnk As Double
        Dim VCombinedUValue As Single
        Dim VReturnVal As Single

        'modified spacer width
        VSpacerWidth = 0.03 '10mm = 0.01,    20mm = 0.02,     30mm = 0.03

        'create combined u value and take area into account
        VLnk = 7.484 * VSpacerWidth
        ' The 0.77 and 0.23 weights sum to 1. For example, glazing 1.2 and frame 1.8 give 0.1234 +
        ' 0.924 + 0.414 ≈ 1.46.
        VCombinedUValue = (VLnk / 1.82) + (0.77 * GlazingUValue) + (0.23 * FrameUValue)

        VReturnVal = VCombinedUValue

        Return VReturnVal

    End Function

End Module
