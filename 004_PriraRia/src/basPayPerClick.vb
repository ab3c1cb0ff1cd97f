''' <summary>
''' Holds the pay-per-click defaults and question results; EPC_BER_Name returns "BER" when
''' IsCalculationForIreland accepts the analysis type, otherwise "EPC".
''' </summary>
Module basPayPerClick
    Public Const DEFAULT_CC_VALIDATION_CODE As String = ""  'Pay Per Click
    Public Enum ePayPerClickGenerateQuestionResult
        Generate_Watermarked = 0
        Generate_Unwatermarked = 1
        Cancel = 2
    End Enum
    Public Function EPC_BER_Name(ByVal pTypeOfAnalysis As String) As String
        Dim lRetVal As String = ""
        If Not IsCalculationForIreland(pTypeOfAnalysis) Then
            lRetVal = "EPC"
        Else
            lRetVal = "BER"
        End If
        EPC_BER_Name = lRetVal
    End Function
End Module
