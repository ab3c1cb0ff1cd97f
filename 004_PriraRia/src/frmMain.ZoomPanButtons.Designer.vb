Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnZoomPan As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnZoomExtents As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnPanOrigin As System.Windows.Forms.ToolBarButton
End Class
