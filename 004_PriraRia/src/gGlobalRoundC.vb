''--this class is build primaryly for input/output purpose where
''--the roundprecision is a property to be reflected and not a fixed value
Public Class gGlobalRoundC
    Implements gGlobalRoundInterfaceC
#Region "members and properties"
    Private Const MAX_NACHKOMMA As Integer = 5
    Private _roundPrecision As Integer = MAX_NACHKOMMA
    Public Property RoundPrecision() As Integer Implements gGlobalRoundInterfaceC.RoundPrecision
        Get
            Return _roundPrecision
        End Get
        Set(ByVal Value As Integer)
            _roundPrecision = Value
        End Set
    End Property
#End Region

    Public Function Clone() As gGlobalRoundInterfaceC Implements gGlobalRoundInterfaceC.Clone
        Dim mClone As gGlobalRoundInterfaceC
        mClone = New gGlobalRoundC
        mClone.RoundPrecision = Me.RoundPrecision
        Clone = mClone
    End Function


    ''-- the round function rounds the number to the number
    ''-- of post-comma digits according to Me.RoundPrecision
    Public Function Round(ByVal pValue As Double) As Double Implements gGlobalRoundInterfaceC.Round
        Round = RoundMathAuto(pValue, _roundPrecision)
    End Function
    ''' <summary>
    ''' Precision above MAX_NACHKOMMA is capped at 5. A negative precision leaves Power10 at 1, so
    ''' the value is rounded to a whole number.
    ''' </summary>
    Private Function RoundMathAuto(ByVal pNumber As Double, ByVal pNachkomma As Integer) As Double

        If pNachkomma > MAX_NACHKOMMA Then
            pNachkomma = MAX_NACHKOMMA
        End If


        ' Int floors, so adding 0.5 rounds halves toward plus infinity: 2.5 gives Int(3.0) = 3,
        ' but -2.5 gives Int(-2.0) = -2.
        Dim NewNumber As Double = Int(pNumber * Power10(pNachkomma) + 0.5)
        Dim Divider As Double = Power10(pNachkomma)
        Dim mResult As Double = NewNumber / Divider

        RoundMathAuto = mResult
    End Function

    Private Function Power10(ByVal pPotenz As Integer) As Double
        Dim i As Long
        Dim mResult As Double = 1

        ' A zero or negative power skips the loop and returns 1.
        For i = 1 To pPotenz
            mResult = mResult * 10
        Next

        Power10 = mResult
    End Function
End Class
