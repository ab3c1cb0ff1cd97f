''' <summary>
''' Small stateless helpers: ConvertDateToDDMMYYYYHHMMSS drops the sub-second part of a DateTime,
''' GetFileTimeLastModified uses it so returned file times carry whole seconds only, and overloaded
''' Max and Min pick one of two values of the same numeric type.
''' </summary>
Module basTools

    Public g_DebugAutoCalcModeQuit As Boolean = False


    Public Function ConvertDateToDDMMYYYYHHMMSS(ByVal pDate As System.DateTime) As System.DateTime
        Dim vReturn As System.DateTime

        ' Rebuilding from six fields drops milliseconds and ticks and gives Kind Unspecified, e.g.
        ' 10:15:30.750 becomes 10:15:30.
        vReturn = New System.DateTime(pDate.Year, pDate.Month, pDate.Day, pDate.Hour, pDate.Minute, pDate.Second)

        Return vReturn
    End Function


    Public Function GetFileTimeLastModified(ByVal pFileName As System.String) As System.DateTime
        Dim vFileTime As System.DateTime
        Dim vFileTimeCleaned As System.DateTime

        ' A missing file yields 1 January 1900 rather than an exception; LastWriteTime is local
        ' time.
        vFileTimeCleaned = New System.DateTime(1900, 1, 1)

        If System.IO.File.Exists(pFileName) Then
            With New System.IO.FileInfo(pFileName)
                vFileTime = .LastWriteTime
            End With
            vFileTimeCleaned = ConvertDateToDDMMYYYYHHMMSS(vFileTime)
        End If

        Return vFileTimeCleaned
    End Function


    'Tools
    Public Function Max(ByVal pA As Byte, ByVal pB As Byte) As Byte
        ' IIf evaluates both arguments and returns Object, hence the cast; on a tie, or for Double
        ' and Single when either value is NaN, the second argument is returned, and the Min
        ' overloads behave the same way.
        Return CByte(IIf(pA > pB, pA, pB))
    End Function

    Public Function Max(ByVal pX1 As Integer, ByVal pX2 As Integer) As Integer
        Dim vMaximum As Integer

        vMaximum = 0
        vMaximum = CInt(IIf(pX1 > pX2, pX1, pX2))

        Return vMaximum
    End Function

    Public Function Max(ByVal pA As Double, ByVal pB As Double) As Double
        Return CDbl(IIf(pA > pB, pA, pB))
    End Function

    Public Function Max(ByVal pA As Single, ByVal pB As Single) As Single
        Return CSng(IIf(pA > pB, pA, pB))
    End Function

    Public Function Min(ByVal pA As Byte, ByVal pB As Byte) As Byte
        Return CByte(IIf(pA < pB, pA, pB))
    End Function

    Public Function Min(ByVal pA As Integer, ByVal pB As Integer) As Integer
        Return CInt(IIf(pA < pB, pA, pB))
    End Function

    Public Function Min(ByVal pA As Double, ByVal pB As Double) As Double
        Return CDbl(IIf(pA < pB, pA, pB))
    End Function

    Public Function Min(ByVal pA As Single, ByVal pB As Single) As Single
        Return CSng(IIf(pA < pB, pA, pB))
    End Function

End Module
