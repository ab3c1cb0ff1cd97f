' Holds an edge as an ordered pair of integer vertex indices, written to and read back from a
' stream through a caller-supplied BinaryFormatter, with a text dump and an equality test.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class clsEdge
    Public Vertex1Index As Integer
    Public Vertex2Index As Integer


    Public Sub New(ByVal NewVertex1Index As Integer, ByVal NewVertex2Index As Integer)
        Vertex1Index = NewVertex1Index
        Vertex2Index = NewVertex2Index
    End Sub
    Public Sub New()
    End Sub

    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        formatter.Serialize(stream, Me.Vertex1Index)
        formatter.Serialize(stream, Me.Vertex2Index)
    End Sub

    ''' <summary>
    ''' Reads the two values in the order Serialize wrote them; swapping either order silently
    ''' exchanges the vertex indices.
    ''' </summary>
    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        Me.Vertex1Index = formatter.Deserialize(stream)
        Me.Vertex2Index = formatter.Deserialize(stream)
    End Sub

    ''' <summary>
    ''' Indents every line by two spaces per tab level, so pTabCount 3 gives six leading spaces.
    ''' </summary>
    Public Function DumpToString(Optional ByVal pTabCount As Integer = 0) As String
        Return Strings.Space(pTabCount * 2) & "====== clsEdge ============" & vbNewLine & _
                Strings.Space(pTabCount * 2) & "Vertex1Index = " & Me.Vertex1Index & vbNewLine & _
                Strings.Space(pTabCount * 2) & "Vertex2Index = " & Me.Vertex2Index & vbNewLine & _
                Strings.Space(pTabCount * 2) & "================================="
    End Function
    ''' <summary>
    ''' Order matters: edge (1,2) is not equal to (2,1). Passing Nothing raises a
    ''' NullReferenceException.
    ''' </summary>
    Public Function IsEqual(ByVal pOther As clsEdge) As Boolean
        Return Me.Vertex1Index = pOther.Vertex1Index AndAlso Me.Vertex2Index = pOther.Vertex2Index
    End Function


End Class
