''--the rounding of a value (gGlobalValueC.RoundC): the number of post-comma digits
''--and the round function that applies it
Public Interface gGlobalRoundInterfaceC
    Property RoundPrecision() As Integer
    Function Clone() As gGlobalRoundInterfaceC
    Function Round(ByVal pValue As Double) As Double
End Interface
