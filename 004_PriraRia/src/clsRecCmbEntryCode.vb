''' <summary>
''' Wraps a recommendation code so ToString returns its SBEM string as mapped by clsRecommendation.
''' </summary>
Class clsRecCmbEntryCode
    Public Code As basConst.eRecommendationCode
    Public Sub New(ByVal pCode As basConst.eRecommendationCode)
        Code = pCode
    End Sub
    Public Overrides Function ToString() As String
        Return clsRecommendation.MapCodeEnumToSBEMString(Code)
    End Function
End Class
