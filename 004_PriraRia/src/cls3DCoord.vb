Public Class cls3DCoord
    '
    ' Local constants
    '
    Private Const INTERSECION_POINT_TOLERANCE As Single = 0.0001    '.1 mm (very small)
    '
    ' Y-Matrix interface
    '
    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        '
        ' Write this object's data to the stream using the specified formatter (binary serialization)
        '
        formatter.Serialize(stream, X)
        formatter.Serialize(stream, Y)
        formatter.Serialize(stream, Z)
        '
    End Sub

    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        '
        ' Read in the coordinate data from a previously serialized stream from the specified formatter (binary serialization)
        '
        X = CSng(formatter.Deserialize(stream))
        Y = CSng(formatter.Deserialize(stream))
        Z = CSng(formatter.Deserialize(stream))
        '
    End Sub

    '
    ' Construction
    '
    Public Sub New(ByVal xCoord As Single, ByVal yCoord As Single, ByVal zCoord As Single)
        X = xCoord
        Y = yCoord
        Z = zCoord
    End Sub
    '
    Public Sub New(ByVal pOther As cls3DCoord)
        X = pOther.X
        Y = pOther.Y
        Z = pOther.Z
    End Sub
    '
    Public Sub New()
        ' Uninitialized.
    End Sub
    '
    ' Public data coordinates
    '
    Public X As Single
    Public Y As Single
    Public Z As Single

    Default Public Property Coord(ByVal iIndex As Integer) As Single
        Get
            Select Case iIndex
                Case 0 : Return X
                Case 1 : Return Y
                Case Else : Return Z
            End Select
        End Get

        Set(ByVal value As Single)
            Select Case iIndex
                Case 0 : X = value
                Case 1 : Y = value
                Case Else : Z = value
            End Select
        End Set
    End Property
    '
    ' Public operations
    '
    Public Function Clone() As cls3DCoord
        Dim result As New cls3DCoord(X, Y, Z)
        Return result
    End Function

    Public Sub CopyTo(ByVal pOther As cls3DCoord)
        pOther.X = X
        pOther.Y = Y
        pOther.Z = Z
    End Sub
    '
    Public Sub Multiply(ByVal Value As Single)
        X = X * Value
        Y = Y * Value
        Z = Z * Value
    End Sub
    '
    Public Sub Add(ByVal Value As cls3DCoord)
        X = X + Value.X
        Y = Y + Value.Y
        Z = Z + Value.Z
    End Sub

    ' This method is needed to get around the limited precision of the
    ' floating point values used for cls3DCoord.X, .Y, and .Z above.  These variables are
    ' SINGLE-precision, with seven or so decimal places, and are thus too imprecise to be
    ' used by the 3D intersection method for certain situations.  Instead of
    ' increasing the cls3DCoord vars to double precision, and affecting the speed of all
    ' cls3DCoord calculations, use this one-off method to "round off" the cls3DCoord
    ' values to finer precision when these values are needed as intermediate calculations
    ' or final outputs (e.g., in the ComponentInfo.Endpoints list).  This is a variation
    ' of the Add() method directly above--instead of adding ANOTHER cls3DCoord, just add
    ' the "precision corrections" here.
    Public Sub AddAdjustmenstsForIntersection()
        X = X + 0.0005434F   ' 0.5 mm.  Set to max val that does NOT adversely affect stick-in-roof removal.
        Y = Y + 0.0003723F   ' 3/8 mm (arbitrary)
        Z = Z + 0.0004812F   ' 1/2 mm (arbitrary)
    End Sub

    Public Sub Subtract(ByVal Value As cls3DCoord)
        X = X - Value.X
        Y = Y - Value.Y
        Z = Z - Value.Z
    End Sub

Public Function IsEqual(ByVal ptCompare As cls3DCoord) As Boolean
        '
        ' Added on 04/11/2012
        ' Function checks if the x/y/z are equal with the compare point
        '
        Dim bEq As Integer

        If X <> ptCompare.X Then bEq = 0 : Exit Function
        If Y <> ptCompare.Y Then bEq = 0 : Exit Function
        If Z <> ptCompare.Z Then bEq = 0 : Exit Function
        bEq = 1

        IsEqual = bEq = 1
        '
    End Function

    Public Function IsIntersectionToleranceEqual(ByVal ptCompare As cls3DCoord) As Boolean
        '
        ' Added on 04/15/2012
        ' This is a "tolerance" compare created for Geometry Intersections (such as polygon clipping)
        '
        Dim bEq As Integer
        '
        If Not (Math.Abs(X - ptCompare.X) < INTERSECION_POINT_TOLERANCE) Then bEq = 0 : Exit Function
        If Not (Math.Abs(Y - ptCompare.Y) < INTERSECION_POINT_TOLERANCE) Then bEq = 0 : Exit Function
        If Not (Math.Abs(Z - ptCompare.Z) < INTERSECION_POINT_TOLERANCE) Then bEq = 0 : Exit Function
        bEq = 1
        '
        IsIntersectionToleranceEqual = bEq = 1
        '
    End Function

    Public Function DotProduct(ByVal Vector As cls3DCoord) As Single
        '
        Dim fProduct As Single
        '
        fProduct = 0
        fProduct += X * Vector.X
        fProduct += Y * Vector.Y
        fProduct += Z * Vector.Z
        DotProduct = fProduct
        '
    End Function

    Public Function CrossProduct(ByVal Vector As cls3DCoord) As cls3DCoord
        CrossProduct = New cls3DCoord((Y * Vector.Z) - (Z * Vector.Y),
                                      (Z * Vector.X) - (X * Vector.Z),
                                      (X * Vector.Y) - (Y * Vector.X))
    End Function

    Public Function ReduceToUnit(Optional ByVal Factor As Single = 1.0) As cls3DCoord
        '
        Dim ptResult As cls3DCoord
        Dim fVectorLength As Single

        ptResult = Clone()

        fVectorLength = Math.Sqrt((ptResult.X * ptResult.X) + (ptResult.Y * ptResult.Y) + (ptResult.Z * ptResult.Z))
        If fVectorLength = 0 Then fVectorLength = 1

        With ptResult
            .X /= fVectorLength
            .Y /= fVectorLength
            .Z /= fVectorLength

            If Factor <> 1 Then
                .X *= Factor
                .Y *= Factor
                .Z *= Factor
            End If

        End With
        '
        ReduceToUnit = ptResult
        '
    End Function
    '
    Public Sub Reverse()
        '
        ' Simply reverse the direction of this point
        '
        X = X * -1
        Y = Y * -1
        Z = Z * -1
        '
    End Sub

    '
    ' Debugging
    '
    Public Function DumpToString(Optional ByVal pTabCount As Integer = 0) As String
        '
        Dim pTempString As String
        '
        pTempString = ""
        pTempString += Space(pTabCount * 2) & "cls3DCoord: X[" & X.ToString & "] Y[" & Y.ToString & "] Z[" & Z.ToString & "]"
        DumpToString = pTempString
        '
    End Function
    '
End Class
