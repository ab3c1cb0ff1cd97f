Partial Class frmSurface
	Inherits System.Windows.Forms.Form

    Friend WithEvents btnEditThermSettings As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnSep9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnPartsHorizontal As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnPartsVertical As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnPartsNone As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnConstructionPart1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnConstructionPart2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnConstructionSurface As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnPartsLineMove As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuMoveResizeOpenings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMoveSeperationLineMode As System.Windows.Forms.MenuItem
    Friend WithEvents btnPartsLinesSelect As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuSelectLinesParts As System.Windows.Forms.MenuItem
    Friend WithEvents ctxmnuSeperationLine As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuCtxSeperationLineDeleteLine As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCtxSurfacePartCreateHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents ctxmnuSurfacePart As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuCtxSurfacePartSurfaceWhole As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCtxSurfacePartSurfacePart As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCtxSurfacePartCreateVertical As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCtxSurfacePartRemove As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCtxSeperationLineMoveLinePrecisely As System.Windows.Forms.MenuItem
    Friend WithEvents btnStep10 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnTSCSelect As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnTSCRectangular As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnTSCFreehand As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnTSCMove As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuTSCCreateRectangular As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTSCCreateFreehand As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTSCSelect As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTSCMove As System.Windows.Forms.MenuItem
    Friend WithEvents ctxmnuTSConSurface As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuctxTSCOnSurfaceEditTSCOnSurfaceType As System.Windows.Forms.MenuItem
    Friend WithEvents mnuctxTSCOnSurfaceSep As System.Windows.Forms.MenuItem
    Friend WithEvents mnuctxTSCOnSurfaceDeleteTSCOnSurface As System.Windows.Forms.MenuItem
    Friend WithEvents btnSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnTSCPercentage As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuSetTSCPercentage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditWindowAspectRatio As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindowSep As System.Windows.Forms.MenuItem

End Class
