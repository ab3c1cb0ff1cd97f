''' <summary>
''' Describes a plane by a normal vector and its distance from the origin; the constructor stores
''' what the given normal's Clone returns rather than the passed object. After CleanUp sets Normal
''' to Nothing, DumpToString raises a NullReferenceException because it calls Normal.DumpToString.
''' </summary>
Public Class clsPlane
    Public Normal As cls3DCoord
    Public DistanceFromOrigin As Single

    Public Sub CleanUp()
        Me.Normal = Nothing
    End Sub


    Public Sub New(ByVal pNormal As cls3DCoord, ByVal pDistanceFromOrigin As Single)
        Me.Normal = pNormal.Clone
        Me.DistanceFromOrigin = pDistanceFromOrigin
    End Sub


    Public Function DumpToString(Optional ByVal pTabCount As Integer = 0) As String
        Return Strings.Space(pTabCount * 2) & "====== clsPlane ============" & vbNewLine & _
                Strings.Space(pTabCount * 2) & "Normal = " & Me.Normal.DumpToString(0) & vbNewLine & _
                Strings.Space(pTabCount * 2) & "DistanceFromOrigin = " & Me.DistanceFromOrigin.ToString & vbNewLine & _
                Strings.Space(pTabCount * 2) & "================================="
    End Function
End Class
