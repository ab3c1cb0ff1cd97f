''' <summary>
''' Wraps a recommendation category so a list entry shows its SBEM string while Code keeps the enum.
''' </summary>
Class clsRecCmbEntryCategory

    Public Code As eRecommendationCategory

    Public Sub New(ByVal pCode As eRecommendationCategory)
        Me.Code = pCode
    End Sub

    Public Overrides Function ToString() As String
        Return clsRecommendation.MapCategoryEnumToSBEMString(Me.Code)
    End Function

End Class
