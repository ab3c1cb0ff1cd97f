''' <summary>
''' Wraps a high/medium/low/unknown rating so a list entry shows the text
''' TEXT_eRecommendationHighMediumLowUnknown gives for Code.
''' </summary>
Class clsRecCmbEntryHighMediumLowUnknown

    Public Code As eRecommendationHighMediumLowUnknown

    Public Sub New(ByVal pCode As eRecommendationHighMediumLowUnknown)
        Me.Code = pCode
    End Sub

   Public Overrides Function toString() As String
      toString = TEXT_eRecommendationHighMediumLowUnknown(Code)
   End Function

End Class
