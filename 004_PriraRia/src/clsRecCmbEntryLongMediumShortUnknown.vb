''' <summary>
''' Wraps a long/medium/short/unknown rating so a list entry shows the text
''' TEXT_eRecommendationLongMediumShortUnknown gives for Code.
''' </summary>
Class clsRecCmbEntryLongMediumShortUnknown

    Public Code As eRecommendationLongMediumShortUnknown

    Public Sub New(ByVal pCode As eRecommendationLongMediumShortUnknown)
        Me.Code = pCode
    End Sub

   Public Overrides Function toString() As String
      toString = TEXT_eRecommendationLongMediumShortUnknown(Code)
   End Function

End Class
