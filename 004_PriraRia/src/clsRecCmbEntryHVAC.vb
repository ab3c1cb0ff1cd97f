''' <summary>
''' Wraps a clsHVACType for a list entry: ToString shows the type's Name and UniqueID gives its id,
''' while an entry holding Nothing shows "NO FILTER DEFINED" and reports -1 as its id.
''' </summary>
Class clsRecCmbEntryHVAC

    Public HVAC As clsHVACType = Nothing

    Public Sub New(ByVal pHVAC As clsHVACType)
        Me.HVAC = pHVAC
    End Sub

    Public Overrides Function ToString() As String
        Dim sRet As String

        sRet = "NO FILTER DEFINED"
        If Not (Me.HVAC Is Nothing) Then
            sRet = HVAC.Name()
        End If

        ToString = sRet
    End Function

    Public ReadOnly Property UniqueID() As Integer
        Get
            UniqueID = -1

            If Not (Me.HVAC Is Nothing) Then
                UniqueID = HVAC.UniqueID
            End If
        End Get
    End Property

End Class
