Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn3DView As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnSep13 As System.Windows.Forms.ToolBarButton
End Class
