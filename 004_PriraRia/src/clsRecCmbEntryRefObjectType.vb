''' <summary>
''' Wraps a reference object type so a list entry shows its GUI text from
''' MapRefObjectTypeEnumToSBEMString_GUI while Code keeps the enum.
''' </summary>
Class clsRecCmbEntryRefObjectType

    Public Code As eRecommendationRefObjectType

    Public Sub New(ByVal pCode As eRecommendationRefObjectType)
        Me.Code = pCode
    End Sub

    Public Overrides Function ToString() As String
        Return clsRecommendation.MapRefObjectTypeEnumToSBEMString_GUI(Me.Code)
    End Function

End Class
