''' <summary>
''' Represents a triangle as a three-element array of 3D coordinates (indices 0 to 2), which both
''' constructors size. Clone, Serialize, Deserialize and DumpToString each work vertex by vertex in
''' index order, so a stream written by Serialize is read back by Deserialize in the same 0, 1, 2
''' order. CleanUp sets the array to Nothing, so the other methods need a fresh instance afterwards.
''' </summary>
Public Class clsTriangle3D
    Public Vertices3D() As cls3DCoord
    Public Sub CleanUp()
        Vertices3D = Nothing
    End Sub
    Public Sub New(ByVal Coord1 As cls3DCoord, ByVal Coord2 As cls3DCoord, ByVal Coord3 As cls3DCoord)
        ReDim Vertices3D(2)
        Vertices3D(0) = Coord1
        Vertices3D(1) = Coord2
        Vertices3D(2) = Coord3
    End Sub
    Public Sub New()
        ' ReDim with upper bound 2 gives three empty slots, indices 0 to 2, which Clone and
        ' Deserialize fill by index.
        ReDim Vertices3D(2)
    End Sub
    Public Function Clone() As clsTriangle3D
        Dim T As New clsTriangle3D
        T.Vertices3D(0) = Vertices3D(0).Clone
        T.Vertices3D(1) = Vertices3D(1).Clone
        T.Vertices3D(2) = Vertices3D(2).Clone

        Return T
    End Function
    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        Vertices3D(0).Serialize(formatter, stream)
        Vertices3D(1).Serialize(formatter, stream)
        Vertices3D(2).Serialize(formatter, stream)
    End Sub
    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        ' New coordinate objects replace the current vertices before reading, so the read values
        ' never change coordinate objects this triangle held before.
        Vertices3D(0) = New cls3DCoord
        Vertices3D(1) = New cls3DCoord
        Vertices3D(2) = New cls3DCoord
        Vertices3D(0).Deserialize(formatter, stream)
        Vertices3D(1).Deserialize(formatter, stream)
        Vertices3D(2).Deserialize(formatter, stream)
    End Sub
    Function DumpToString(Optional ByVal pTabCount As Integer = 0) As String
        Dim str As String

        str = Space(pTabCount * 2) & "====== clsTriangle3D ============" & vbNewLine
        str = str & Space(pTabCount * 2) & "Vertices3D(0) = " & Vertices3D(0).DumpToString() & vbNewLine
        str = str & Space(pTabCount * 2) & "Vertices3D(1) = " & Vertices3D(1).DumpToString() & vbNewLine
        str = str & Space(pTabCount * 2) & "Vertices3D(2) = " & Vertices3D(2).DumpToString() & vbNewLine
        str = str & Space(pTabCount * 2) & "================================="

        DumpToString = str
    End Function
End Class
