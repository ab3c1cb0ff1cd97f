Public Class clsTriangleStructure
    Private m_VertexIndices() As Integer

    Default Public Property Vertex(ByVal i As Integer) As Integer
        Get
            Return m_VertexIndices(i)
        End Get
        Set(ByVal Value As Integer)
            m_VertexIndices(i) = Value
        End Set
    End Property

    Public Sub New(ByVal i0 As Integer, ByVal i1 As Integer, ByVal i2 As Integer)
        ReDim m_VertexIndices(2)

        m_VertexIndices(0) = i0
        m_VertexIndices(1) = i1
        m_VertexIndices(2) = i2

    End Sub

    Public Sub CleanUp()
        m_VertexIndices = Nothing
    End Sub


End Class

Public Class clsVertexStructure
    Public Vertex As PointF         '// One vertex of the polygon we are triangulating
    Public VertexIndex As Integer   '// Its index in the vertex list
    Public Ear As Boolean = False   '// True if this vertex is the tip of an ear

    '// For our purposes here we don't store a polygon number

    ' Constructor

    Public Sub New(ByVal pt As PointF, ByVal iVertexIndex As Integer)
        MyBase.New()

        Me.Vertex = pt
        Me.VertexIndex = iVertexIndex
    End Sub


End Class

Public Class clsTriangulation
    '///////////////////////////////////////////
    '// Some utility global helper functions

    Private m_VertexStructures As ArrayList     ' This will be a vector of tVertex structs, each of 
    '// which represents a yet-to-be-clipped vertex


    Public Sub CleanUp()
        If (m_VertexStructures IsNot Nothing) Then
            m_VertexStructures.Clear()
        End If
        m_VertexStructures = Nothing
    End Sub

    Private Function GetPreviousVertexNumber(ByVal i As Integer) As Integer
        '' // The index of the vertex before vertex i
        GetPreviousVertexNumber = If(i = 0, m_VertexStructures.Count - 1, i - 1)
    End Function

    Private Function GetNextVertexNumber(ByVal i As Integer) As Integer
        '// The index of the vertex after vertex i
        GetNextVertexNumber = If(i = m_VertexStructures.Count - 1, 0, i + 1)
    End Function

    Private Shared Function LeftOn(ByVal a As PointF, ByVal b As PointF, ByVal c As PointF) As Boolean
        '// Returns TRUE iff c is to the left of or on the directed
        '// line through a to b.
        LeftOn = (Area2(a, b, c) >= 0.0)
    End Function

    Private Function Diagonalie(ByVal a As PointF, ByVal b As PointF) As Boolean
        '// Returns true if ab is a proper internal *or* external
        '// diagonal.
        Dim pi0, pi1 As PointF

        For i As Integer = 0 To m_VertexStructures.Count - 1

            pi0 = CType(m_VertexStructures(i), clsVertexStructure).Vertex
            pi1 = CType(m_VertexStructures(If(i = m_VertexStructures.Count - 1, 0, i + 1)), clsVertexStructure).Vertex

            If (Not pi0.Equals(a) And _
                Not pi1.Equals(a) And _
                Not pi0.Equals(b) And _
                Not pi1.Equals(b) And _
                Intersect(a, b, pi0, pi1)) Then
                Return False
            End If


        Next

        Return True
    End Function

    Private Function InCone(ByVal iVertexA As Integer, ByVal b As PointF) As Boolean
        '// Returns TRUE if the diagonal ab is strictly internal to the 
        '// polygon in the neighborhood of the i endpoint.
        Dim pVertexA, pVertexA_Before, pVertexA_After As PointF

        Dim I_Size As Integer = m_VertexStructures.Count - 1
        pVertexA = CType(m_VertexStructures(iVertexA), clsVertexStructure).Vertex
        pVertexA_Before = CType(m_VertexStructures(If(iVertexA = 0, I_Size, iVertexA - 1)), clsVertexStructure).Vertex
        pVertexA_After = CType(m_VertexStructures(If(iVertexA = I_Size, 0, iVertexA + 1)), clsVertexStructure).Vertex

        If (LeftOn(pVertexA, pVertexA_After, pVertexA_Before)) Then
            Return (GetLeft(pVertexA, b, pVertexA_Before) And GetLeft(b, pVertexA, pVertexA_After))
        End If


        Return Not (LeftOn(pVertexA, b, pVertexA_After) And LeftOn(b, pVertexA, pVertexA_Before))


    End Function

    Private Function Diagonal(ByVal iVertexA As Integer, ByVal iVertexB As Integer) As Boolean
        '// Returns true if the diagonal (i,j) is strictly internal to the 
        '// polygon in the neighborhood of the i endpoint.
        Return (InCone(iVertexA, CType(m_VertexStructures(iVertexB), clsVertexStructure).Vertex) And _
                InCone(iVertexB, CType(m_VertexStructures(iVertexA), clsVertexStructure).Vertex) And _
                Diagonalie(CType(m_VertexStructures(iVertexA), clsVertexStructure).Vertex, CType(m_VertexStructures(iVertexB), clsVertexStructure).Vertex))
    End Function

    Private Sub CreateNew(ByVal pts As PointF())

        m_VertexStructures = New ArrayList

        Dim pClsVertexStructure As clsVertexStructure
        For i As Integer = LBound(pts) To UBound(pts)
            Dim ptLocal As PointF = pts(i)
            pClsVertexStructure = New clsVertexStructure(ptLocal, i)
            m_VertexStructures.Add(pClsVertexStructure)

        Next

        '// If area is clockwise we need to reverse since assume anticlockwise
        If GetGeneralAreaSignedInMetresNoRounding(pts) < 0 Then
            m_VertexStructures.Reverse()
        End If

    End Sub
    Public Sub New(ByVal PointList As ArrayList)

        Dim pts() As PointF = CType(PointList.ToArray(GetType(PointF)), PointF())

        CreateNew(pts)

    End Sub

    Public Sub New(ByVal pts As PointF())

        CreateNew(pts)

    End Sub

    Private Function EarInit() As Integer
        '// Initialize the ear status of each vertex.

        Dim EarCount As Integer = 0
        Dim iVertexA As Integer
        Dim iVertexC As Integer

        Dim bIsEar As Boolean

        For i As Integer = 0 To m_VertexStructures.Count - 1

            With CType(m_VertexStructures(i), clsVertexStructure)
                iVertexA = If(i = 0, m_VertexStructures.Count - 1, i - 1)
                iVertexC = If(i = m_VertexStructures.Count - 1, 0, i + 1)

                .Ear = Diagonal(iVertexA, iVertexC)

                bIsEar = Diagonal(iVertexA, iVertexC)
                If bIsEar Then
                    EarCount += 1
                End If
                .Ear = bIsEar
            End With


        Next

        EarInit = EarCount
    End Function

    Public Function GetConvexityVertexPointsList() As ArrayList
        '//Angles between (-180 phi, +180 phi)
        '//These are the neg angles between the interval (-180 phi, 0 phi)
        '//positive angles between the interval (0 phi, 180 phi).

        Dim ept_Before As PointF
        Dim ept_Centre As PointF
        Dim ept_After As PointF
        Dim vectorlist_rtn As New ArrayList

        Dim I_Size As Integer = m_VertexStructures.Count - 1

        For i As Integer = 0 To m_VertexStructures.Count - 1

            ept_Centre = CType(m_VertexStructures(i), clsVertexStructure).Vertex
            ept_Before = CType(m_VertexStructures(If(i = 0, I_Size, i - 1)), clsVertexStructure).Vertex
            ept_After = CType(m_VertexStructures(If(i = I_Size, 0, i + 1)), clsVertexStructure).Vertex

            Dim b_Convex As Boolean

            If LeftOn(ept_Before, ept_Centre, ept_After) Then
                '//convex..negative angle
                b_Convex = True
            Else
                b_Convex = False
            End If

            vectorlist_rtn.Add(b_Convex)

        Next

        Return vectorlist_rtn

    End Function

    Public Function Triangulate(ByRef pOutTriangulateSuccess As Boolean) As ArrayList

        '// Make a working copy of the vertex structures
        Dim vectorVertexStructures_Save As ArrayList
        vectorVertexStructures_Save = CType(m_VertexStructures.Clone(), ArrayList)

        pOutTriangulateSuccess = True

        Try

            Dim pArrayList As New ArrayList

            Dim i2, i1, i0, i, a As Integer
            Dim bIsEar, bWasEar, bIsNowEar, bWasNowEar As Boolean

            Dim pVertexStructure0, pVertexStructure1, pVertexStructure2 As clsVertexStructure
            Dim n As Integer = m_VertexStructures.Count
            Dim EarCount As Integer = EarInit()

            '// While there are still unprocessed vertices, we loop

            '//Step 3. If the polygon has more than 3 sides
            While n > 3

                '// Look for an ear starting from the first vertex
                '// of the polygon.
                i2 = 0

                '// As long as it has not gotten back
                '// to the first vertex, we attempt to cut off another ear.
                Do

                    pVertexStructure1 = CType(m_VertexStructures(i2), clsVertexStructure)

                    If pVertexStructure1.Ear = True Then
                        '// We've found an ear. We generate a triangle and clip off the vertex that is the 
                        '// tip of the ear.

                        '// Initialize our triangle.
                        i1 = GetNextVertexNumber(i2)
                        i0 = GetNextVertexNumber(i1)
                        i = GetPreviousVertexNumber(i2)
                        a = GetPreviousVertexNumber(i)
                        pVertexStructure0 = CType(m_VertexStructures(i), clsVertexStructure)
                        pVertexStructure1 = CType(m_VertexStructures(i2), clsVertexStructure)
                        pVertexStructure2 = CType(m_VertexStructures(i1), clsVertexStructure)
                        Dim triangle As New clsTriangleStructure(pVertexStructure0.VertexIndex, pVertexStructure1.VertexIndex, pVertexStructure2.VertexIndex)

                        ' // Append the triangle to our output set of triangles and clip the ear off.
                        pArrayList.Add(triangle)

                        ' // For iVertexStructureB to become an ear, iVertexStructureC's angle must be
                        ' // greater than 180, *and* the line between iVertexStructureA and iVertexStructureC
                        ' // must be inside the polygon. The first condition is satisfied by definition
                        ' // (iVertexStructureC is a reflex angle). To test the second
                        ' // we just have to see if the line from iVertexStructureA to iVertexStructureC lies within the cone
                        ' // of iVertexStructureB. If it does, then so does the line from iVertexStructureC to iVertexStructureB, which ensures
                        ' // that they don't intersect the polygon. In fact, we only need to check the
                        ' // cone of iVertexStructureB, since a line from iVertexStructureB to iVertexStructureC may already intersect
                        ' // the polygon even though the line from iVertexStructureA to iVertexStructureC does not.

                        '            // See if removing i2 causes i and i1 to become ears or vice-versa
                        bIsEar = pVertexStructure0.Ear

                        bIsNowEar = Diagonal(a, i1)

                        '//overall we 2 triangle states, missing a triangle or gaining a triangle
                        'Gaining a triangle is the case.

                        ' //We same one was there anyway..
                        If (Not bIsEar) And bIsNowEar = True Then
                            ' //Next use dont need to test.
                            EarCount = EarCount + 1
                        ElseIf (bIsEar) And bIsNowEar = False Then
                            EarCount = EarCount - 1
                        End If

                        pVertexStructure0.Ear = bIsNowEar

                        bWasNowEar = pVertexStructure2.Ear
                        bWasEar = Diagonal(i, i0)

                        If Not bWasNowEar And bWasEar Then
                            EarCount = EarCount + 1
                        ElseIf (bWasNowEar And Not bWasEar) Then
                            EarCount = EarCount - 1
                        End If

                        pVertexStructure2.Ear = bWasEar

                        ' //Removing one triangle from m_vertysistructs.
                        m_VertexStructures.RemoveAt(i2)
                        '          // We could check for a convex 5-gon,
                        ' //         // but it's overkill.

                        n = n - 1
                        EarCount = EarCount - 1

                        Exit Do


                    End If

                    i2 = GetNextVertexNumber(i2)
                Loop While (i2 <> 0)

                '//Break out of loop if n>3..not theree ears.

                If (EarCount = 0 And n > 3) Then
                    pOutTriangulateSuccess = False
                    Exit While
                End If

            End While

            '//Last triangle
            If pOutTriangulateSuccess Then
                pVertexStructure0 = CType(m_VertexStructures(0), clsVertexStructure)
                pVertexStructure1 = CType(m_VertexStructures(1), clsVertexStructure)
                pVertexStructure2 = CType(m_VertexStructures(2), clsVertexStructure)

                Dim triangle As New clsTriangleStructure(pVertexStructure0.VertexIndex, pVertexStructure1.VertexIndex, pVertexStructure2.VertexIndex)

                pArrayList.Add(triangle)
            End If


            Return pArrayList

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            m_VertexStructures = CType(vectorVertexStructures_Save.Clone(), ArrayList)
        End Try


    End Function

End Class
