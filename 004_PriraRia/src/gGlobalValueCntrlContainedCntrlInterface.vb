''' <summary>
''' The control that a gGlobalValueCntrl shows its value in (ctlNumericUpDown or
''' gGlobalValidatedTextBoxCntrl): both show and clear a message the same way.
''' </summary>
Public Interface gGlobalValueCntrlContainedCntrlInterface
    Sub SetMessage(ByVal pMessageKind As gGlobalValueCntrlM.egGlobalMessageKind, ByVal pMessage As String)
    Sub ClearMessage()
    Function GetIconForDesignTime() As System.Drawing.Icon
End Interface
