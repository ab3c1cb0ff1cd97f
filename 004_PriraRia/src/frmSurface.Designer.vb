Partial Public Class frmSurface
    Inherits System.Windows.Forms.Form


    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoomIn As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoomOut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSelectionMode As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemGridLines As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemGridDashedLines As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents btnGrid As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents pnlRuler As CustomPanel
    Friend WithEvents imgListButtons As System.Windows.Forms.ImageList
    Friend WithEvents btnPanRight As System.Windows.Forms.Button
    Friend WithEvents btnPanLeft As System.Windows.Forms.Button
    Friend WithEvents btnPanDown As System.Windows.Forms.Button
    Friend WithEvents btnPanUp As System.Windows.Forms.Button
    Friend WithEvents btnZoomExtents As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuZoomExtents As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPanOrigin As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents btnPanOrigin As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnSep8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuSurface As System.Windows.Forms.MenuItem
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pnlSurface As CustomPanel
    Friend WithEvents mnuItemGridDots As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemUseGrid As System.Windows.Forms.MenuItem
    Friend WithEvents btnRectangularWindow As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnFreehandWindow As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnRectangularDoor As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnFreehandDoor As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuCreateRectangularWindowMode As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCreateFreehandWindowMode As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCreateRectangularDoorMode As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCreateFreehandDoorMode As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSetGlazingPercentage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents btnGlazingPercentage As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnSep5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuEditGlassType As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditWindowSettings As System.Windows.Forms.MenuItem
    Friend WithEvents ctxmnuWindow As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuDeleteWindow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyWindow As System.Windows.Forms.MenuItem
    Friend WithEvents ctxmnuDoor As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuEditDoorConstructionType As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeleteDoor As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditDoorSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyDoor As System.Windows.Forms.MenuItem
    Friend WithEvents ctxmnuSurface As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindowEditThermalBridgeSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDoorThermalBridgeSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditThermalBridgeSettings As System.Windows.Forms.MenuItem

End Class
