' Caches normal vectors keyed by an orientation angle in degrees, so callers can look one up
' before storing a new one. Lookups scan in insertion order with exact Single equality, so 45.0
' and 45.0001 are separate keys.
Option Strict Off
Option Explicit On

Public Class clsNormalDirection
    Public Normal(2) As Single
    Public OrientationInDegrees As Single
    Public Function OrientationInDegreesEquals(pOrientationInDegrees As Single) As Boolean
        OrientationInDegreesEquals = (pOrientationInDegrees = OrientationInDegrees)
    End Function
    Public Sub CleanUp()
        Erase Normal
    End Sub
End Class

Public Class clsNormalDirections
    Dim m_NormalDirections As New System.Collections.ArrayList

    Public Sub CleanUp()

        If Not m_NormalDirections Is Nothing Then
            m_NormalDirections.Clear()
        End If
        m_NormalDirections = Nothing
    End Sub

    Public Function IsInArrayList(OrientationInDegrees As Single, ByRef Normal() As Single) As Boolean
        Dim pNormalDirections As clsNormalDirection
        Dim i As Integer
        ' With no match the function returns its default False and leaves Normal unchanged.
        For i = 0 To m_NormalDirections.Count - 1
            pNormalDirections = m_NormalDirections(i)
            If pNormalDirections.OrientationInDegreesEquals(OrientationInDegrees) Then
                ' The cached array is returned by reference, so changing it in the caller changes
                ' the cache.
                Normal = pNormalDirections.Normal
                IsInArrayList = True
                Exit For
            End If
        Next
    End Function

    Public Sub AddToArrayList(OrientationInDegrees As Single, ByRef Normal() As Single)
        Dim pNormalDirections As New clsNormalDirection
        With pNormalDirections
            .OrientationInDegrees = OrientationInDegrees
            .Normal = Normal
        End With
        ' Duplicates are kept, and lookups return the first one added.
        m_NormalDirections.Add(pNormalDirections)
    End Sub

    Public Sub Clear()
        m_NormalDirections.Clear()
    End Sub

End Class
