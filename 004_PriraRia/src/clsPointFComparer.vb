' Orders boxed PointF values by a single coordinate, X or Y, for non-generic sorts such as
' ArrayList.Sort. Any pair that is not two non-null PointF values compares as equal. A pair
' involving NaN also compares as equal, because every comparison fails and the result stays 0.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.Collections
''' <summary>
''' An IComparer class for sorting PointF points.
''' </summary>
''' <remarks></remarks>
Public Class clsPointFComparer
    Implements IComparer
    Public Enum eCompareValue As Integer
        X
        Y
    End Enum
    ''' <summary>
    ''' The only constructor always overwrites this initializer, but the field is public and can be
    ''' switched between sorts.
    ''' </summary>
    Public CompareValue As eCompareValue = eCompareValue.X
    Public Sub New(ByVal pCompareValue As eCompareValue)
        CompareValue = pCompareValue
    End Sub
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim f1 As PointF
        Dim f2 As PointF
        Dim pRes As Integer = 0
        If Not x Is Nothing And Not y Is Nothing Then
            If TypeOf x Is PointF And TypeOf y Is PointF Then
                PointFAssign(f1, CType(x, PointF))
                PointFAssign(f2, CType(y, PointF))
                ' Only the chosen axis counts: (1,5) against (2,0) gives -1 by X and 1 by Y, and
                ' points that share an X value compare equal whatever their Y.
                Select Case CompareValue
                    Case clsPointFComparer.eCompareValue.X
                        If f1.X < f2.X Then
                            pRes = -1
                        ElseIf f1.X = f2.X Then
                            pRes = 0
                        ElseIf f1.X > f2.X Then
                            pRes = 1
                        End If
                    Case clsPointFComparer.eCompareValue.Y
                        If f1.Y < f2.Y Then
                            pRes = -1
                        ElseIf f1.Y = f2.Y Then
                            pRes = 0
                        ElseIf f1.Y > f2.Y Then
                            pRes = 1
                        End If
                End Select
            End If
        End If
        Compare = pRes
    End Function

End Class
