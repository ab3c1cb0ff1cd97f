''' <summary>
''' Shared definitions of the value controls (ctlNumericUpDown, gGlobalValidatedTextBoxCntrl).
''' </summary>
Public Module gGlobalValueCntrlM

    ''' <summary>
    ''' The kind of message a value control shows next to its value. Cleared means none.
    ''' </summary>
    Public Enum egGlobalMessageKind
        Cleared = 0
        Warning = 1
        [Error] = 2
    End Enum

End Module
