''' <summary>
''' Wraps a good/fair/poor/unknown rating so a list entry shows the text
''' TEXT_eRecommendationGoodFairPoorUnknown gives for Code.
''' </summary>
Class clsRecCmbEntryGoodFairPoorUnknown

    Public Code As eRecommendationGoodFairPoorUnknown

    Public Sub New(ByVal pCode As eRecommendationGoodFairPoorUnknown)
        Me.Code = pCode
    End Sub

   Public Overrides Function toString() As String
      toString = TEXT_eRecommendationGoodFairPoorUnknown(Code)
   End Function

End Class
