''' <summary>
''' Holds a 3x3 Single matrix built from three cls3DCoord vectors, each stored as one column, so
''' Matrix(component, vector) has its first index picking X, Y or Z. Both constructors size the
''' array to 3x3 and fill it through CreateNewMatrix, and the parameterless one yields the identity.
''' GetInverse builds the adjugate as a new cls3DMatrix, then scales it in place with
''' Multiply(Single) to divide by the determinant. Serialize and Deserialize move only the raw array
''' through a caller-supplied BinaryFormatter, and CleanUp drops it.
''' </summary>
Public Class cls3DMatrix
    '
    ' Local Constants
    '
    ' Public Members
    '
    Public Matrix(,) As Single
    '
    ' Y-Matrix interface
    '
    Public Sub CleanUp()
        ' Once Matrix is Nothing, Multiply and GetInverse raise a NullReferenceException until
        ' Deserialize assigns a new array.
        Matrix = Nothing
    End Sub


    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        '
        ' Write this object's data to the stream using the specified formatter (binary serialization)
        '
        formatter.Serialize(stream, Matrix)
        '
    End Sub

    ''' <summary>
    ''' Reads the next object from the stream, so calls must come in the same order as the Serialize
    ''' calls that wrote them. The CType throws InvalidCastException if that object is not a
    ''' two-dimensional Single array, and the array is taken as stored with no size check.
    ''' </summary>
    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        '
        ' Read in the coordinate data from a previously serialized stream from the specified formatter (binary serialization)
        '
        Matrix = CType(formatter.Deserialize(stream), Single(,))
        '
    End Sub
    '
    ' Private Function
    '
    Private Sub CreateNewMatrix(ByVal Vector1 As cls3DCoord, ByVal Vector2 As cls3DCoord, ByVal Vector3 As cls3DCoord)

        ' Vector1 fills column 0 with its X, Y and Z down the first index, and Vector2 and Vector3
        ' fill columns 1 and 2 the same way. The array must already be 3x3, as both constructors
        ' ensure.
        Matrix(0, 0) = Vector1.X
        Matrix(1, 0) = Vector1.Y
        Matrix(2, 0) = Vector1.Z

        Matrix(0, 1) = Vector2.X
        Matrix(1, 1) = Vector2.Y
        Matrix(2, 1) = Vector2.Z

        Matrix(0, 2) = Vector3.X
        Matrix(1, 2) = Vector3.Y
        Matrix(2, 2) = Vector3.Z

    End Sub
    '
    ' Public Function
    '
    Public Sub New(ByVal Vector1 As cls3DCoord, ByVal Vector2 As cls3DCoord, ByVal Vector3 As cls3DCoord)
        '
        ReDim Matrix(2, 2)
        CreateNewMatrix(Vector1, Vector2, Vector3)
        '
    End Sub
    '
    Public Sub New()
        '
        Dim pVector1 As cls3DCoord
        Dim pVector2 As cls3DCoord
        Dim pVector3 As cls3DCoord
        '
        ReDim Matrix(2, 2)
        '
        pVector1 = New cls3DCoord(1, 0, 0)
        ' With pVector1 above, the unit axes as columns make the identity matrix, so GetInverse on
        ' a default instance returns the identity.
        pVector2 = New cls3DCoord(0, 1, 0)
        pVector3 = New cls3DCoord(0, 0, 1)
        '
        CreateNewMatrix(pVector1, pVector2, pVector3)
        '
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''
    ' This method is unused and has never been tested!
    ''''''''''''''''''''''''''''''''''''''''''''''
    '
    Public Function Multiply(ByVal Vector As cls3DCoord) As cls3DCoord
        '
        Dim pResult As cls3DCoord
        '
        pResult = New cls3DCoord()
        pResult.X = _
           (Matrix(0, 0) * Vector.X) + _
           (Matrix(1, 0) * Vector.Y) + _
           (Matrix(2, 0) * Vector.Z)
        pResult.Y = _
           (Matrix(0, 1) * Vector.X) + _
           (Matrix(1, 1) * Vector.Y) + _
           (Matrix(2, 1) * Vector.Z)
        pResult.Z = _
           (Matrix(0, 2) * Vector.X) + _
           (Matrix(1, 2) * Vector.Y) + _
           (Matrix(2, 2) * Vector.Z)
        '
        Multiply = pResult
        '
    End Function

    ''' <summary>
    ''' Scales all nine entries in place by Multiplier. GetInverse relies on this to turn the
    ''' adjugate into the inverse: multiplying by 0.125, for example, divides every entry by a
    ''' determinant of 8.
    ''' </summary>
    Public Sub Multiply(ByVal Multiplier As Single)
        Matrix(0, 0) = Matrix(0, 0) * Multiplier
        Matrix(1, 0) = Matrix(1, 0) * Multiplier
        Matrix(2, 0) = Matrix(2, 0) * Multiplier
        Matrix(0, 1) = Matrix(0, 1) * Multiplier
        Matrix(1, 1) = Matrix(1, 1) * Multiplier
        Matrix(2, 1) = Matrix(2, 1) * Multiplier
        Matrix(0, 2) = Matrix(0, 2) * Multiplier
        Matrix(1, 2) = Matrix(1, 2) * Multiplier
        Matrix(2, 2) = Matrix(2, 2) * Multiplier
    End Sub
    '
    Public Function GetInverse() As cls3DMatrix
        '
        Dim pResult As cls3DMatrix
        ' Every formula below reads from this local copy of the entries, not from Matrix directly.
        Dim fMatrix(2, 2) As Single
        Dim fDeterminant As Single
        Dim fInvDeterminant As Single
        Dim pVector1 As cls3DCoord
        Dim pVector2 As cls3DCoord
        Dim pVector3 As cls3DCoord
        '
        fMatrix(0, 0) = Matrix(0, 0)
        fMatrix(1, 0) = Matrix(1, 0)
        fMatrix(2, 0) = Matrix(2, 0)
        '
        fMatrix(0, 1) = Matrix(0, 1)
        fMatrix(1, 1) = Matrix(1, 1)
        fMatrix(2, 1) = Matrix(2, 1)
        '
        fMatrix(0, 2) = Matrix(0, 2)
        fMatrix(1, 2) = Matrix(1, 2)
        fMatrix(2, 2) = Matrix(2, 2)
        '
        fDeterminant = _
            fMatrix(0, 0) * (fMatrix(1, 1) * fMatrix(2, 2) - fMatrix(2, 1) * fMatrix(1, 2)) - _
            fMatrix(1, 0) * (fMatrix(0, 1) * fMatrix(2, 2) - fMatrix(2, 1) * fMatrix(0, 2)) + _
            fMatrix(2, 0) * (fMatrix(0, 1) * fMatrix(1, 2) - fMatrix(1, 1) * fMatrix(0, 2))
        '
        If fDeterminant = 0 Then
            ' The determinant above is the cofactor expansion along column 0, the components of
            ' Vector1. Only an exactly zero determinant throws, so a nearly singular matrix passes
            ' and yields very large entries.
            Throw New Exception("Internal Error - Cannot Find Inverse of 3x3 Matrix")
        End If
        '
        fInvDeterminant = 1.0 / fDeterminant
        '
        pVector1 = New cls3DCoord(fMatrix(1, 1) * fMatrix(2, 2) - fMatrix(2, 1) * fMatrix(1, 2), _
                                  fMatrix(2, 0) * fMatrix(1, 2) - fMatrix(1, 0) * fMatrix(2, 2), _
                                  fMatrix(1, 0) * fMatrix(2, 1) - fMatrix(2, 0) * fMatrix(1, 1))
        pVector2 = New cls3DCoord(fMatrix(2, 1) * fMatrix(0, 2) - fMatrix(0, 1) * fMatrix(2, 2), _
                                  fMatrix(0, 0) * fMatrix(2, 2) - fMatrix(2, 0) * fMatrix(0, 2), _
                                  fMatrix(2, 0) * fMatrix(0, 1) - fMatrix(0, 0) * fMatrix(2, 1))
        pVector3 = New cls3DCoord(fMatrix(0, 1) * fMatrix(1, 2) - fMatrix(1, 1) * fMatrix(0, 2), _
                                  fMatrix(1, 0) * fMatrix(0, 2) - fMatrix(0, 0) * fMatrix(1, 2), _
                                  fMatrix(0, 0) * fMatrix(1, 1) - fMatrix(1, 0) * fMatrix(0, 1))
        '
        pResult = New cls3DMatrix(pVector1, pVector2, pVector3)
        ' pVector1, pVector2 and pVector3 hold the cofactors of the X, Y and Z rows (first index
        ' 0, 1, 2). Storing them as columns transposes the cofactor matrix into the adjugate, and
        ' scaling by 1/det then gives the inverse. For 2 times the identity, det is 8 and each
        ' diagonal cofactor is 4, so 4 * 0.125 leaves 0.5 on the diagonal.
        pResult.Multiply(fInvDeterminant)
        GetInverse = pResult
        '
    End Function
End Class
