''' <summary>
''' Wraps a clsDHWType for a list entry: ToString shows the type's Name and UniqueID gives its id,
''' while an entry holding Nothing shows "NO FILTER DEFINED" and reports -1.
''' </summary>
Class clsRecCmbEntryDHW

    Public DHW As clsDHWType = Nothing

    Public Sub New(ByVal pDHW As clsDHWType)
        Me.DHW = pDHW
    End Sub

    Public Overrides Function ToString() As String
        Dim sRet As String

        sRet = "NO FILTER DEFINED"
        If Not (Me.DHW Is Nothing) Then
            sRet = DHW.Name()
        End If

        ToString = sRet
    End Function

    Public ReadOnly Property UniqueID() As Integer
        Get
            UniqueID = -1

            If Not (Me.DHW Is Nothing) Then
                UniqueID = DHW.UniqueID
            End If
        End Get
    End Property

End Class
