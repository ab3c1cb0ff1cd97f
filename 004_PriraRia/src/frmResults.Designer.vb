Partial Class frmResults
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnDataReflectionNotional As System.Windows.Forms.Button
    Friend WithEvents btnComplianceDocument As System.Windows.Forms.Button
    Friend WithEvents tabAssetRating As System.Windows.Forms.TabPage
    Friend WithEvents GridAssetRatings As FlexCell.Grid
    Friend WithEvents GridC02Emmisions As FlexCell.Grid
    Friend WithEvents lblAssetRatingBuilding As System.Windows.Forms.Label
    Friend WithEvents lblAssetRatingCO2Emission As System.Windows.Forms.Label
    Friend WithEvents lblPartLNote As System.Windows.Forms.Label
    Friend WithEvents lblCurrentAndPrevious As System.Windows.Forms.Label
    Friend WithEvents lblRule As System.Windows.Forms.Label
    Friend WithEvents btnEPC As System.Windows.Forms.Button
    Friend WithEvents btnEPC_REC As System.Windows.Forms.Button
    Friend WithEvents tabPageGraphicalAssettRating As System.Windows.Forms.TabPage
    Friend WithEvents ctlGraphicalAssettRating As PriraRia.ctlGraphicalAssettRating
    Friend WithEvents lblGraphicalAssettRatingHint As System.Windows.Forms.Label
    Friend WithEvents btnEPC_SREC As System.Windows.Forms.Button
    Friend WithEvents TabPageOverheatingRisk As System.Windows.Forms.TabPage
    Friend WithEvents flexOverheating As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblOverheatingRiskNoResult As System.Windows.Forms.Label
    Friend WithEvents lblOverheatingRiskHeadLine As System.Windows.Forms.Label
    Friend WithEvents btnComplianceDocumentAdditional As System.Windows.Forms.Button
    Friend WithEvents btnDataReflectionActualPDF As System.Windows.Forms.Button
    Friend WithEvents lblOverheatingRiskHistoric As System.Windows.Forms.Label
End Class
