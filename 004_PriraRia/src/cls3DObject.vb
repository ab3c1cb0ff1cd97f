' Computes an axis-aligned bounding box for a list of vertices and stores it as two cls3DCoord
' corners: m_Bounding3DBoxStart takes the smallest X, Y and Z, and m_Bounding3DBoxEnd takes the
' largest. The corners are created in the constructor and SetBounding3DBox overwrites their fields
' in place, so SetBounding3DBox must not run after CleanUp has set them to Nothing.
Option Explicit On

Public Class cls3DObject

    Protected m_Bounding3DBoxStart As cls3DCoord
    Protected m_Bounding3DBoxEnd As cls3DCoord


    Public Sub New()
        m_Bounding3DBoxStart = New cls3DCoord
        m_Bounding3DBoxEnd = New cls3DCoord
    End Sub


    Public Sub CleanUp()
        m_Bounding3DBoxStart = Nothing
        m_Bounding3DBoxEnd = Nothing
    End Sub


    Public Sub SetBounding3DBox(ByVal Vertices As ArrayList)
        Dim CurrVertex As cls3DCoord
        Dim i As Integer
        Dim LowestX, LowestY, LowestZ As Single
        Dim HighestX, HighestY, HighestZ As Single

        ' Vertices must hold at least one element, because the first vertex seeds both extremes.
        ' Seeding this way lets one ElseIf per axis suffice, since a value below the running low
        ' can never also be above the running high. For example, X values 2, 5 and 1 give LowestX
        ' 1 and HighestX 5.
        LowestX = Vertices(0).X
        LowestY = Vertices(0).Y
        LowestZ = Vertices(0).Z
        HighestX = Vertices(0).X
        HighestY = Vertices(0).Y
        HighestZ = Vertices(0).Z

        For i = 0 To Vertices.Count - 1
            CurrVertex = CType(Vertices(i), cls3DCoord)
            If CurrVertex.X < LowestX Then
                LowestX = CurrVertex.X
            ElseIf CurrVertex.X > HighestX Then
                HighestX = CurrVertex.X
            End If
            If CurrVertex.Y < LowestY Then
                LowestY = CurrVertex.Y
            ElseIf CurrVertex.Y > HighestY Then
                HighestY = CurrVertex.Y
            End If
            If CurrVertex.Z < LowestZ Then
                LowestZ = CurrVertex.Z
            ElseIf CurrVertex.Z > HighestZ Then
                HighestZ = CurrVertex.Z
            End If
        Next i

        m_Bounding3DBoxStart.X = LowestX
        m_Bounding3DBoxStart.Y = LowestY
        m_Bounding3DBoxStart.Z = LowestZ
        m_Bounding3DBoxEnd.X = HighestX
        m_Bounding3DBoxEnd.Y = HighestY
        m_Bounding3DBoxEnd.Z = HighestZ
    End Sub

End Class
