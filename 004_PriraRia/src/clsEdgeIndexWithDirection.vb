' Refers to an edge by its index together with a direction flag, and writes and reads that pair
' through a caller-supplied BinaryFormatter in a fixed order.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class clsEdgeIndexWithDirection
    Public Forward As Boolean
    Public EdgeIndex As Integer

    Public Sub New(ByVal iEdgeIndex As Integer, ByVal bForward As Boolean)
        EdgeIndex = iEdgeIndex
        Forward = bForward
    End Sub
    Public Sub New()
    End Sub

    ''' <summary>
    ''' EdgeIndex is written before Forward; Deserialize must read in this same order, even though
    ''' DumpToString lists Forward first.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        formatter.Serialize(stream, Me.EdgeIndex)
        formatter.Serialize(stream, Me.Forward)
    End Sub

    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        Me.EdgeIndex = formatter.Deserialize(stream)
        Me.Forward = formatter.Deserialize(stream)
    End Sub

    Public Function DumpToString(Optional ByVal pTabCount As Integer = 0) As String
        Return Strings.Space(pTabCount * 2) & "====== clsEdgeIndexWithDirection ============" & vbNewLine & _
                Strings.Space(pTabCount * 2) & "Forward = " & Me.Forward & vbNewLine & _
                Strings.Space(pTabCount * 2) & "EdgeIndex = " & Me.EdgeIndex & vbNewLine & _
                Strings.Space(pTabCount * 2) & "================================="
    End Function
    Public Function IsEqual(ByVal pOther As clsEdgeIndexWithDirection) As Boolean
        ' Both fields must match; with Boolean operands And gives the same result as AndAlso but
        ' always evaluates both comparisons.
        Return Me.Forward = pOther.Forward And Me.EdgeIndex = pOther.EdgeIndex
    End Function
End Class
