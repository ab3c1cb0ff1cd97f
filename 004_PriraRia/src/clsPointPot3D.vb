''' <summary>
''' Holds 3 coordinates or multiple 3 coordinates.
''' </summary>
''' <remarks></remarks>
Public Class clsPointPot3D
    Public PointPotType3D As ePointPotType3D
    ''' <summary>
    ''' This is a VB Collection, so indexing starts at 1. CleanUp sets it to Nothing, after which
    ''' AddPoint and GetPoint fail.
    ''' </summary>
    Public Points As New Collection
    Public Sub CleanUp()
        Points = Nothing
    End Sub
    Public Sub New()
        PointPotType3D = ePointPotType3D.Pot
    End Sub
    Public Sub New(ByVal pt As cls3DCoord)
        PointPotType3D = ePointPotType3D.Point
        Points.Add(pt)
    End Sub

    Public Function GetPoint() As cls3DCoord
        If PointPotType3D = ePointPotType3D.Pot Then
            Throw New Exception("Internal Error: Attempt to access a 3D pot as a point.")
        End If
        ' A point-type instance holds one item from construction, but Points is public, so the
        ' count is checked as well.
        If Points.Count <> 1 Then
            Throw New Exception("Internal Error: Attempt to access a 3D point when the pot does not contain exactly one point.")
        End If
        Return CType(Points.Item(1), cls3DCoord)
    End Function

    ''' <summary>
    ''' Only pot-type instances, made by the parameterless constructor, accept further points.
    ''' </summary>
    Public Sub AddPoint(ByVal pt As cls3DCoord)
        If PointPotType3D = ePointPotType3D.Point Then
            Throw New Exception("Internal Error: Attempt to add a point to a point type pointpot.")
        End If
        Points.Add(pt)
    End Sub

End Class
