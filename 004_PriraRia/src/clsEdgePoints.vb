''' <summary>
''' Stores the start and end 3D coordinates of an edge and writes or reads them as a pair on a
''' binary stream, start first and then end, so Serialize and Deserialize must keep the same order.
''' Deserialize creates both coordinates itself, so it works on an instance made with the empty
''' constructor.
''' </summary>
Public Class clsEdgePoints
    Public StartPoint As cls3DCoord
    Public EndPoint As cls3DCoord
    Public Sub CleanUp()
        StartPoint = Nothing
        EndPoint = Nothing
    End Sub
    Public Sub New(pt1 As cls3DCoord, pt2 As cls3DCoord)
        StartPoint = pt1
        EndPoint = pt2
    End Sub

    Public Sub New()

    End Sub
    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        StartPoint.Serialize(formatter, stream)
        EndPoint.Serialize(formatter, stream)
    End Sub
    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        StartPoint = New cls3DCoord
        EndPoint = New cls3DCoord
        StartPoint.Deserialize(formatter, stream)
        EndPoint.Deserialize(formatter, stream)
    End Sub
    Function DumpToString(Optional ByVal pTabCount As Integer = 0) As String
        Dim str As String

        ' Each tab level indents by two spaces, so pTabCount 3 puts six spaces before every line;
        ' the point dumps themselves are given no indent.
        str = Space(pTabCount * 2) & "====== clsEdgePoints ============" & vbNewLine
        str = str & Space(pTabCount * 2) & "StartPoint = " & StartPoint.DumpToString() & vbNewLine
        str = str & Space(pTabCount * 2) & "EndPoint = " & EndPoint.DumpToString() & vbNewLine
        str = str & Space(pTabCount * 2) & "================================="

        DumpToString = str
    End Function
End Class
