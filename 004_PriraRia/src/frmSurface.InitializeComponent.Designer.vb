Partial Public Class frmSurface
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSurface))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuItemUndo = New System.Windows.Forms.MenuItem
        Me.mnuItemRedo = New System.Windows.Forms.MenuItem
        Me.mnuSurface = New System.Windows.Forms.MenuItem
        Me.mnuSetGlazingPercentage = New System.Windows.Forms.MenuItem
        Me.mnuSetTSCPercentage = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuSelectionMode = New System.Windows.Forms.MenuItem
        Me.mnuCreateRectangularWindowMode = New System.Windows.Forms.MenuItem
        Me.mnuCreateFreehandWindowMode = New System.Windows.Forms.MenuItem
        Me.mnuCreateRectangularDoorMode = New System.Windows.Forms.MenuItem
        Me.mnuCreateFreehandDoorMode = New System.Windows.Forms.MenuItem
        Me.mnuMoveResizeOpenings = New System.Windows.Forms.MenuItem
        Me.mnuSelectLinesParts = New System.Windows.Forms.MenuItem
        Me.mnuMoveSeperationLineMode = New System.Windows.Forms.MenuItem
        Me.mnuTSCSelect = New System.Windows.Forms.MenuItem
        Me.mnuTSCCreateRectangular = New System.Windows.Forms.MenuItem
        Me.mnuTSCCreateFreehand = New System.Windows.Forms.MenuItem
        Me.mnuTSCMove = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuItemUseGrid = New System.Windows.Forms.MenuItem
        Me.mnuItemGridDots = New System.Windows.Forms.MenuItem
        Me.mnuItemGridLines = New System.Windows.Forms.MenuItem
        Me.mnuItemGridDashedLines = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuZoomIn = New System.Windows.Forms.MenuItem
        Me.mnuZoomOut = New System.Windows.Forms.MenuItem
        Me.mnuZoomExtents = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuPanOrigin = New System.Windows.Forms.MenuItem
        Me.mnuTools = New System.Windows.Forms.MenuItem
        Me.mnuItemOptions = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuEditThermalBridgeSettings = New System.Windows.Forms.MenuItem
        Me.tbrMain = New System.Windows.Forms.ToolBar
        Me.btnUndo = New System.Windows.Forms.ToolBarButton
        Me.btnRedo = New System.Windows.Forms.ToolBarButton
        Me.btnSep2 = New System.Windows.Forms.ToolBarButton
        Me.btnGlazingPercentage = New System.Windows.Forms.ToolBarButton
        Me.btnSelect = New System.Windows.Forms.ToolBarButton
        Me.btnRectangularWindow = New System.Windows.Forms.ToolBarButton
        Me.btnFreehandWindow = New System.Windows.Forms.ToolBarButton
        Me.btnRectangularDoor = New System.Windows.Forms.ToolBarButton
        Me.btnFreehandDoor = New System.Windows.Forms.ToolBarButton
        Me.btnMove = New System.Windows.Forms.ToolBarButton
        Me.btnSep3 = New System.Windows.Forms.ToolBarButton
        Me.btnGrid = New System.Windows.Forms.ToolBarButton
        Me.btnSep4 = New System.Windows.Forms.ToolBarButton
        Me.btnZoomIn = New System.Windows.Forms.ToolBarButton
        Me.btnZoomOut = New System.Windows.Forms.ToolBarButton
        Me.btnZoomExtents = New System.Windows.Forms.ToolBarButton
        Me.btnSep8 = New System.Windows.Forms.ToolBarButton
        Me.btnPanOrigin = New System.Windows.Forms.ToolBarButton
        Me.btnSep5 = New System.Windows.Forms.ToolBarButton
        Me.btnEditThermSettings = New System.Windows.Forms.ToolBarButton
        Me.btnSep9 = New System.Windows.Forms.ToolBarButton
        Me.btnPartsLinesSelect = New System.Windows.Forms.ToolBarButton
        Me.btnPartsLineMove = New System.Windows.Forms.ToolBarButton
        Me.btnPartsHorizontal = New System.Windows.Forms.ToolBarButton
        Me.btnPartsVertical = New System.Windows.Forms.ToolBarButton
        Me.btnPartsNone = New System.Windows.Forms.ToolBarButton
        Me.btnConstructionSurface = New System.Windows.Forms.ToolBarButton
        Me.btnConstructionPart1 = New System.Windows.Forms.ToolBarButton
        Me.btnConstructionPart2 = New System.Windows.Forms.ToolBarButton
        Me.btnStep10 = New System.Windows.Forms.ToolBarButton
        Me.btnTSCPercentage = New System.Windows.Forms.ToolBarButton
        Me.btnTSCSelect = New System.Windows.Forms.ToolBarButton
        Me.btnTSCRectangular = New System.Windows.Forms.ToolBarButton
        Me.btnTSCFreehand = New System.Windows.Forms.ToolBarButton
        Me.btnTSCMove = New System.Windows.Forms.ToolBarButton
        Me.imglstMain = New System.Windows.Forms.ImageList(Me.components)
        Me.picBackground = New System.Windows.Forms.PictureBox
        Me.statbarMain = New System.Windows.Forms.StatusBar
        Me.statbarpanMain1 = New System.Windows.Forms.StatusBarPanel
        Me.statbarpanMain2 = New System.Windows.Forms.StatusBarPanel
        Me.statbarpanMain3 = New System.Windows.Forms.StatusBarPanel
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.btnPanRight = New System.Windows.Forms.Button
        Me.imgListButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPanLeft = New System.Windows.Forms.Button
        Me.btnPanDown = New System.Windows.Forms.Button
        Me.btnPanUp = New System.Windows.Forms.Button
        Me.pnlRuler = New PriraRia.CustomPanel
        Me.pnlSurface = New PriraRia.CustomPanel
        Me.ctxmnuWindow = New System.Windows.Forms.ContextMenu
        Me.mnuEditGlassType = New System.Windows.Forms.MenuItem
        Me.mnuEditWindowSettings = New System.Windows.Forms.MenuItem
        Me.mnuEditWindowAspectRatio = New System.Windows.Forms.MenuItem
        Me.mnuWindowEditThermalBridgeSettings = New System.Windows.Forms.MenuItem
        Me.mnuWindowSep = New System.Windows.Forms.MenuItem
        Me.mnuCopyWindow = New System.Windows.Forms.MenuItem
        Me.mnuDeleteWindow = New System.Windows.Forms.MenuItem
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.ctxmnuDoor = New System.Windows.Forms.ContextMenu
        Me.mnuEditDoorConstructionType = New System.Windows.Forms.MenuItem
        Me.mnuEditDoorSettings = New System.Windows.Forms.MenuItem
        Me.mnuDoorThermalBridgeSettings = New System.Windows.Forms.MenuItem
        Me.mnuSeparator = New System.Windows.Forms.MenuItem
        Me.mnuCopyDoor = New System.Windows.Forms.MenuItem
        Me.mnuDeleteDoor = New System.Windows.Forms.MenuItem
        Me.ctxmnuSurface = New System.Windows.Forms.ContextMenu
        Me.mnuPaste = New System.Windows.Forms.MenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ctxmnuSeperationLine = New System.Windows.Forms.ContextMenu
        Me.mnuCtxSeperationLineMoveLinePrecisely = New System.Windows.Forms.MenuItem
        Me.mnuCtxSeperationLineDeleteLine = New System.Windows.Forms.MenuItem
        Me.ctxmnuSurfacePart = New System.Windows.Forms.ContextMenu
        Me.mnuCtxSurfacePartSurfaceWhole = New System.Windows.Forms.MenuItem
        Me.mnuCtxSurfacePartSurfacePart = New System.Windows.Forms.MenuItem
        Me.mnuCtxSurfacePartCreateHorizontal = New System.Windows.Forms.MenuItem
        Me.mnuCtxSurfacePartCreateVertical = New System.Windows.Forms.MenuItem
        Me.mnuCtxSurfacePartRemove = New System.Windows.Forms.MenuItem
        Me.ctxmnuTSConSurface = New System.Windows.Forms.ContextMenu
        Me.mnuctxTSCOnSurfaceEditTSCOnSurfaceType = New System.Windows.Forms.MenuItem
        Me.mnuctxTSCOnSurfaceSep = New System.Windows.Forms.MenuItem
        Me.mnuctxTSCOnSurfaceDeleteTSCOnSurface = New System.Windows.Forms.MenuItem
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.statbarpanMain1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.statbarpanMain2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.statbarpanMain3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.pnlRuler.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEdit, Me.mnuSurface, Me.mnuTools, Me.MenuItem6})
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 0
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemUndo, Me.mnuItemRedo})
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuItemUndo
        '
        Me.mnuItemUndo.Index = 0
        Me.mnuItemUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.mnuItemUndo.Text = "&Undo"
        '
        'mnuItemRedo
        '
        Me.mnuItemRedo.Index = 1
        Me.mnuItemRedo.Shortcut = System.Windows.Forms.Shortcut.CtrlY
        Me.mnuItemRedo.Text = "&Redo"
        '
        'mnuSurface
        '
        Me.mnuSurface.Index = 1
        Me.mnuSurface.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSetGlazingPercentage, Me.mnuSetTSCPercentage, Me.MenuItem3, Me.mnuSelectionMode, Me.mnuCreateRectangularWindowMode, Me.mnuCreateFreehandWindowMode, Me.mnuCreateRectangularDoorMode, Me.mnuCreateFreehandDoorMode, Me.mnuMoveResizeOpenings, Me.mnuSelectLinesParts, Me.mnuMoveSeperationLineMode, Me.mnuTSCSelect, Me.mnuTSCCreateRectangular, Me.mnuTSCCreateFreehand, Me.mnuTSCMove, Me.MenuItem5, Me.mnuItemUseGrid, Me.mnuItemGridDots, Me.mnuItemGridLines, Me.mnuItemGridDashedLines, Me.MenuItem1, Me.mnuZoomIn, Me.mnuZoomOut, Me.mnuZoomExtents, Me.MenuItem4, Me.mnuPanOrigin})
        Me.mnuSurface.Text = "&Surface"
        '
        'mnuSetGlazingPercentage
        '
        Me.mnuSetGlazingPercentage.Index = 0
        Me.mnuSetGlazingPercentage.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuSetGlazingPercentage.Text = "Set Gl&azing Override..."
        '
        'mnuSetTSCPercentage
        '
        Me.mnuSetTSCPercentage.Index = 1
        Me.mnuSetTSCPercentage.Text = "Set Solar Collector Override... (only available for Walls)"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'mnuSelectionMode
        '
        Me.mnuSelectionMode.Index = 3
        Me.mnuSelectionMode.RadioCheck = True
        Me.mnuSelectionMode.Text = "&Select Openings Mode"
        '
        'mnuCreateRectangularWindowMode
        '
        Me.mnuCreateRectangularWindowMode.Index = 4
        Me.mnuCreateRectangularWindowMode.RadioCheck = True
        Me.mnuCreateRectangularWindowMode.Text = "&Create Rectangular Window Mode"
        '
        'mnuCreateFreehandWindowMode
        '
        Me.mnuCreateFreehandWindowMode.Index = 5
        Me.mnuCreateFreehandWindowMode.RadioCheck = True
        Me.mnuCreateFreehandWindowMode.Text = "Create &Freehand Window Mode"
        '
        'mnuCreateRectangularDoorMode
        '
        Me.mnuCreateRectangularDoorMode.Index = 6
        Me.mnuCreateRectangularDoorMode.RadioCheck = True
        Me.mnuCreateRectangularDoorMode.Text = "Create Rectangular Door &Mode"
        '
        'mnuCreateFreehandDoorMode
        '
        Me.mnuCreateFreehandDoorMode.Index = 7
        Me.mnuCreateFreehandDoorMode.RadioCheck = True
        Me.mnuCreateFreehandDoorMode.Text = "Create Freehand Door Mod&e"
        '
        'mnuMoveResizeOpenings
        '
        Me.mnuMoveResizeOpenings.Index = 8
        Me.mnuMoveResizeOpenings.RadioCheck = True
        Me.mnuMoveResizeOpenings.Text = "&Move/Resize Openings Mode"
        '
        'mnuSelectLinesParts
        '
        Me.mnuSelectLinesParts.Index = 9
        Me.mnuSelectLinesParts.RadioCheck = True
        Me.mnuSelectLinesParts.Text = "Select Separation Lines Or Surface Parts Mode"
        '
        'mnuMoveSeperationLineMode
        '
        Me.mnuMoveSeperationLineMode.Index = 10
        Me.mnuMoveSeperationLineMode.RadioCheck = True
        Me.mnuMoveSeperationLineMode.Text = "Move S&eparation Line Mode"
        '
        'mnuTSCSelect
        '
        Me.mnuTSCSelect.Index = 11
        Me.mnuTSCSelect.RadioCheck = True
        Me.mnuTSCSelect.Text = "Select Solar Collector Mode (only available for Walls)"
        '
        'mnuTSCCreateRectangular
        '
        Me.mnuTSCCreateRectangular.Index = 12
        Me.mnuTSCCreateRectangular.RadioCheck = True
        Me.mnuTSCCreateRectangular.Text = "Create &Rectangular Solar Collector Mode (only available for Walls)"
        '
        'mnuTSCCreateFreehand
        '
        Me.mnuTSCCreateFreehand.Index = 13
        Me.mnuTSCCreateFreehand.RadioCheck = True
        Me.mnuTSCCreateFreehand.Text = "Create Freehand Solar Collector Mode (only available for Walls)"
        '
        'mnuTSCMove
        '
        Me.mnuTSCMove.Index = 14
        Me.mnuTSCMove.RadioCheck = True
        Me.mnuTSCMove.Text = "Move/Resize &Solar Collector Mode (only available for Walls)"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 15
        Me.MenuItem5.Text = "-"
        '
        'mnuItemUseGrid
        '
        Me.mnuItemUseGrid.Index = 16
        Me.mnuItemUseGrid.RadioCheck = True
        Me.mnuItemUseGrid.Shortcut = System.Windows.Forms.Shortcut.CtrlG
        Me.mnuItemUseGrid.Text = "&Use Grid"
        '
        'mnuItemGridDots
        '
        Me.mnuItemGridDots.Index = 17
        Me.mnuItemGridDots.RadioCheck = True
        Me.mnuItemGridDots.Text = "&Grid Dots"
        '
        'mnuItemGridLines
        '
        Me.mnuItemGridLines.Index = 18
        Me.mnuItemGridLines.RadioCheck = True
        Me.mnuItemGridLines.Text = "Grid &Lines"
        '
        'mnuItemGridDashedLines
        '
        Me.mnuItemGridDashedLines.Index = 19
        Me.mnuItemGridDashedLines.RadioCheck = True
        Me.mnuItemGridDashedLines.Text = "Grid &Dashed Lines"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 20
        Me.MenuItem1.Text = "-"
        '
        'mnuZoomIn
        '
        Me.mnuZoomIn.Index = 21
        Me.mnuZoomIn.Text = "&Zoom In"
        '
        'mnuZoomOut
        '
        Me.mnuZoomOut.Index = 22
        Me.mnuZoomOut.Text = "Zoom &Out"
        '
        'mnuZoomExtents
        '
        Me.mnuZoomExtents.Index = 23
        Me.mnuZoomExtents.Text = "Zoom &Normal"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 24
        Me.MenuItem4.Text = "-"
        '
        'mnuPanOrigin
        '
        Me.mnuPanOrigin.Index = 25
        Me.mnuPanOrigin.Text = "&Pan Origin"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 2
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemOptions})
        Me.mnuTools.Text = "&Tools"
        '
        'mnuItemOptions
        '
        Me.mnuItemOptions.Index = 0
        Me.mnuItemOptions.Text = "&Options"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditThermalBridgeSettings})
        Me.MenuItem6.Text = "Thermal Bridges"
        '
        'mnuEditThermalBridgeSettings
        '
        Me.mnuEditThermalBridgeSettings.Index = 0
        Me.mnuEditThermalBridgeSettings.Shortcut = System.Windows.Forms.Shortcut.CtrlT
        Me.mnuEditThermalBridgeSettings.Text = "&Edit Surface Thermal Bridge Settings"
        '
        'tbrMain
        '
        Me.tbrMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbrMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbrMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btnUndo, Me.btnRedo, Me.btnSep2, Me.btnGlazingPercentage, Me.btnSelect, Me.btnRectangularWindow, Me.btnFreehandWindow, Me.btnRectangularDoor, Me.btnFreehandDoor, Me.btnMove, Me.btnSep3, Me.btnGrid, Me.btnSep4, Me.btnZoomIn, Me.btnZoomOut, Me.btnZoomExtents, Me.btnSep8, Me.btnPanOrigin, Me.btnSep5, Me.btnEditThermSettings, Me.btnSep9, Me.btnPartsLinesSelect, Me.btnPartsLineMove, Me.btnPartsHorizontal, Me.btnPartsVertical, Me.btnPartsNone, Me.btnConstructionSurface, Me.btnConstructionPart1, Me.btnConstructionPart2, Me.btnStep10, Me.btnTSCPercentage, Me.btnTSCSelect, Me.btnTSCRectangular, Me.btnTSCFreehand, Me.btnTSCMove})
        Me.tbrMain.ButtonSize = New System.Drawing.Size(23, 22)
        Me.tbrMain.DropDownArrows = True
        Me.tbrMain.ImageList = Me.imglstMain
        Me.tbrMain.Location = New System.Drawing.Point(0, 0)
        Me.tbrMain.Name = "tbrMain"
        Me.tbrMain.ShowToolTips = True
        Me.tbrMain.Size = New System.Drawing.Size(1010, 29)
        Me.tbrMain.TabIndex = 0
        '
        'btnUndo
        '
        Me.btnUndo.ImageIndex = 0
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.ToolTipText = "Undo"
        '
        'btnRedo
        '
        Me.btnRedo.ImageIndex = 1
        Me.btnRedo.Name = "btnRedo"
        Me.btnRedo.ToolTipText = "Redo"
        '
        'btnSep2
        '
        Me.btnSep2.Name = "btnSep2"
        Me.btnSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnGlazingPercentage
        '
        Me.btnGlazingPercentage.ImageIndex = 14
        Me.btnGlazingPercentage.Name = "btnGlazingPercentage"
        Me.btnGlazingPercentage.ToolTipText = "Glazing Override"
        '
        'btnSelect
        '
        Me.btnSelect.Enabled = False
        Me.btnSelect.ImageIndex = 2
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnSelect.ToolTipText = "Selection Openings"
        '
        'btnRectangularWindow
        '
        Me.btnRectangularWindow.Enabled = False
        Me.btnRectangularWindow.ImageIndex = 10
        Me.btnRectangularWindow.Name = "btnRectangularWindow"
        Me.btnRectangularWindow.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnRectangularWindow.ToolTipText = "Create Rectangular Window Mode"
        '
        'btnFreehandWindow
        '
        Me.btnFreehandWindow.Enabled = False
        Me.btnFreehandWindow.ImageIndex = 12
        Me.btnFreehandWindow.Name = "btnFreehandWindow"
        Me.btnFreehandWindow.ToolTipText = "Create Freehand Window Mode"
        '
        'btnRectangularDoor
        '
        Me.btnRectangularDoor.Enabled = False
        Me.btnRectangularDoor.ImageIndex = 11
        Me.btnRectangularDoor.Name = "btnRectangularDoor"
        Me.btnRectangularDoor.ToolTipText = "Create Rectangular Door Mode"
        '
        'btnFreehandDoor
        '
        Me.btnFreehandDoor.Enabled = False
        Me.btnFreehandDoor.ImageIndex = 13
        Me.btnFreehandDoor.Name = "btnFreehandDoor"
        Me.btnFreehandDoor.ToolTipText = "Create Freehand Door Mode"
        '
        'btnMove
        '
        Me.btnMove.Enabled = False
        Me.btnMove.ImageIndex = 3
        Me.btnMove.Name = "btnMove"
        Me.btnMove.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnMove.ToolTipText = "Move/Resize Opening"
        '
        'btnSep3
        '
        Me.btnSep3.Name = "btnSep3"
        Me.btnSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnGrid
        '
        Me.btnGrid.Enabled = False
        Me.btnGrid.ImageIndex = 6
        Me.btnGrid.Name = "btnGrid"
        Me.btnGrid.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnGrid.ToolTipText = "Grid"
        '
        'btnSep4
        '
        Me.btnSep4.Name = "btnSep4"
        Me.btnSep4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnZoomIn
        '
        Me.btnZoomIn.Enabled = False
        Me.btnZoomIn.ImageIndex = 4
        Me.btnZoomIn.Name = "btnZoomIn"
        Me.btnZoomIn.ToolTipText = "Zoom In"
        '
        'btnZoomOut
        '
        Me.btnZoomOut.Enabled = False
        Me.btnZoomOut.ImageIndex = 5
        Me.btnZoomOut.Name = "btnZoomOut"
        Me.btnZoomOut.ToolTipText = "Zoom Out"
        '
        'btnZoomExtents
        '
        Me.btnZoomExtents.Enabled = False
        Me.btnZoomExtents.ImageIndex = 7
        Me.btnZoomExtents.Name = "btnZoomExtents"
        Me.btnZoomExtents.ToolTipText = "Zoom Extents"
        '
        'btnSep8
        '
        Me.btnSep8.Name = "btnSep8"
        Me.btnSep8.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnPanOrigin
        '
        Me.btnPanOrigin.Enabled = False
        Me.btnPanOrigin.ImageIndex = 8
        Me.btnPanOrigin.Name = "btnPanOrigin"
        Me.btnPanOrigin.ToolTipText = "Pan Origin"
        '
        'btnSep5
        '
        Me.btnSep5.Name = "btnSep5"
        Me.btnSep5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnEditThermSettings
        '
        Me.btnEditThermSettings.ImageIndex = 17
        Me.btnEditThermSettings.Name = "btnEditThermSettings"
        Me.btnEditThermSettings.ToolTipText = "Edit Thermal Bridge Settings"
        '
        'btnSep9
        '
        Me.btnSep9.Name = "btnSep9"
        Me.btnSep9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnPartsLinesSelect
        '
        Me.btnPartsLinesSelect.ImageIndex = 28
        Me.btnPartsLinesSelect.Name = "btnPartsLinesSelect"
        Me.btnPartsLinesSelect.ToolTipText = "Select Surface Parts Or Separation Line"
        '
        'btnPartsLineMove
        '
        Me.btnPartsLineMove.ImageIndex = 29
        Me.btnPartsLineMove.Name = "btnPartsLineMove"
        Me.btnPartsLineMove.ToolTipText = "Move Separation Line"
        '
        'btnPartsHorizontal
        '
        Me.btnPartsHorizontal.ImageIndex = 19
        Me.btnPartsHorizontal.Name = "btnPartsHorizontal"
        Me.btnPartsHorizontal.ToolTipText = "Create Horizontal Separation"
        '
        'btnPartsVertical
        '
        Me.btnPartsVertical.ImageIndex = 20
        Me.btnPartsVertical.Name = "btnPartsVertical"
        Me.btnPartsVertical.ToolTipText = "Create Vertical Separation"
        '
        'btnPartsNone
        '
        Me.btnPartsNone.ImageIndex = 21
        Me.btnPartsNone.Name = "btnPartsNone"
        Me.btnPartsNone.ToolTipText = "Remove Separation"
        '
        'btnConstructionSurface
        '
        Me.btnConstructionSurface.ImageIndex = 24
        Me.btnConstructionSurface.Name = "btnConstructionSurface"
        Me.btnConstructionSurface.ToolTipText = "Edit constructions for whole Surface"
        '
        'btnConstructionPart1
        '
        Me.btnConstructionPart1.ImageIndex = 22
        Me.btnConstructionPart1.Name = "btnConstructionPart1"
        Me.btnConstructionPart1.ToolTipText = "Edit Constructions for Part 1"
        '
        'btnConstructionPart2
        '
        Me.btnConstructionPart2.ImageIndex = 23
        Me.btnConstructionPart2.Name = "btnConstructionPart2"
        Me.btnConstructionPart2.ToolTipText = "Edit Constructions For Part 2"
        '
        'btnStep10
        '
        Me.btnStep10.Name = "btnStep10"
        Me.btnStep10.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnTSCPercentage
        '
        Me.btnTSCPercentage.ImageIndex = 14
        Me.btnTSCPercentage.Name = "btnTSCPercentage"
        Me.btnTSCPercentage.ToolTipText = "Solar Collector Override (only available for Walls)"
        '
        'btnTSCSelect
        '
        Me.btnTSCSelect.ImageIndex = 2
        Me.btnTSCSelect.Name = "btnTSCSelect"
        Me.btnTSCSelect.ToolTipText = "Selection Solar Collector (only available for Walls)"
        '
        'btnTSCRectangular
        '
        Me.btnTSCRectangular.ImageIndex = 30
        Me.btnTSCRectangular.Name = "btnTSCRectangular"
        Me.btnTSCRectangular.ToolTipText = "Create Rectangular Solar Collector (only available for Walls)"
        '
        'btnTSCFreehand
        '
        Me.btnTSCFreehand.ImageIndex = 31
        Me.btnTSCFreehand.Name = "btnTSCFreehand"
        Me.btnTSCFreehand.ToolTipText = "Create Freehand Solar Collector Mode  (only available for Walls)"
        '
        'btnTSCMove
        '
        Me.btnTSCMove.ImageIndex = 3
        Me.btnTSCMove.Name = "btnTSCMove"
        Me.btnTSCMove.ToolTipText = "Move/Resize Solar Collector  (only available for Walls)"
        '
        'imglstMain
        '
        Me.imglstMain.ImageStream = CType(resources.GetObject("imglstMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstMain.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstMain.Images.SetKeyName(0, "")
        Me.imglstMain.Images.SetKeyName(1, "")
        Me.imglstMain.Images.SetKeyName(2, "")
        Me.imglstMain.Images.SetKeyName(3, "")
        Me.imglstMain.Images.SetKeyName(4, "")
        Me.imglstMain.Images.SetKeyName(5, "")
        Me.imglstMain.Images.SetKeyName(6, "")
        Me.imglstMain.Images.SetKeyName(7, "")
        Me.imglstMain.Images.SetKeyName(8, "")
        Me.imglstMain.Images.SetKeyName(9, "")
        Me.imglstMain.Images.SetKeyName(10, "")
        Me.imglstMain.Images.SetKeyName(11, "")
        Me.imglstMain.Images.SetKeyName(12, "")
        Me.imglstMain.Images.SetKeyName(13, "")
        Me.imglstMain.Images.SetKeyName(14, "")
        Me.imglstMain.Images.SetKeyName(15, "")
        Me.imglstMain.Images.SetKeyName(16, "")
        Me.imglstMain.Images.SetKeyName(17, "")
        Me.imglstMain.Images.SetKeyName(18, "")
        Me.imglstMain.Images.SetKeyName(19, "")
        Me.imglstMain.Images.SetKeyName(20, "")
        Me.imglstMain.Images.SetKeyName(21, "")
        Me.imglstMain.Images.SetKeyName(22, "")
        Me.imglstMain.Images.SetKeyName(23, "")
        Me.imglstMain.Images.SetKeyName(24, "")
        Me.imglstMain.Images.SetKeyName(25, "")
        Me.imglstMain.Images.SetKeyName(26, "")
        Me.imglstMain.Images.SetKeyName(27, "")
        Me.imglstMain.Images.SetKeyName(28, "")
        Me.imglstMain.Images.SetKeyName(29, "")
        Me.imglstMain.Images.SetKeyName(30, "")
        Me.imglstMain.Images.SetKeyName(31, "")
        '
        'picBackground
        '
        Me.picBackground.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picBackground.BackColor = System.Drawing.SystemColors.Window
        Me.picBackground.Image = CType(resources.GetObject("picBackground.Image"), System.Drawing.Image)
        Me.picBackground.Location = New System.Drawing.Point(2607, -395)
        Me.picBackground.Name = "picBackground"
        Me.picBackground.Size = New System.Drawing.Size(744, 180)
        Me.picBackground.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBackground.TabIndex = 2
        Me.picBackground.TabStop = False
        Me.picBackground.Visible = False
        '
        'statbarMain
        '
        Me.statbarMain.Location = New System.Drawing.Point(0, 686)
        Me.statbarMain.Name = "statbarMain"
        Me.statbarMain.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.statbarpanMain1, Me.statbarpanMain2, Me.statbarpanMain3})
        Me.statbarMain.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.statbarMain.ShowPanels = True
        Me.statbarMain.Size = New System.Drawing.Size(1010, 16)
        Me.statbarMain.TabIndex = 3
        '
        'statbarpanMain1
        '
        Me.statbarpanMain1.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.statbarpanMain1.Name = "statbarpanMain1"
        Me.statbarpanMain1.Width = 350
        '
        'statbarpanMain2
        '
        Me.statbarpanMain2.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.statbarpanMain2.Name = "statbarpanMain2"
        Me.statbarpanMain2.Width = 200
        '
        'statbarpanMain3
        '
        Me.statbarpanMain3.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.statbarpanMain3.Name = "statbarpanMain3"
        Me.statbarpanMain3.Width = 460
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMain.Controls.Add(Me.btnPanRight)
        Me.pnlMain.Controls.Add(Me.btnPanLeft)
        Me.pnlMain.Controls.Add(Me.btnPanDown)
        Me.pnlMain.Controls.Add(Me.btnPanUp)
        Me.pnlMain.Controls.Add(Me.pnlRuler)
        Me.pnlMain.Location = New System.Drawing.Point(0, 32)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1008, 618)
        Me.pnlMain.TabIndex = 5
        Me.pnlMain.Visible = False
        '
        'btnPanRight
        '
        Me.btnPanRight.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnPanRight.ImageIndex = 3
        Me.btnPanRight.ImageList = Me.imgListButtons
        Me.btnPanRight.Location = New System.Drawing.Point(984, 264)
        Me.btnPanRight.Name = "btnPanRight"
        Me.btnPanRight.Size = New System.Drawing.Size(16, 75)
        Me.btnPanRight.TabIndex = 11
        Me.btnPanRight.UseVisualStyleBackColor = False
        '
        'imgListButtons
        '
        Me.imgListButtons.ImageStream = CType(resources.GetObject("imgListButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListButtons.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListButtons.Images.SetKeyName(0, "")
        Me.imgListButtons.Images.SetKeyName(1, "")
        Me.imgListButtons.Images.SetKeyName(2, "")
        Me.imgListButtons.Images.SetKeyName(3, "")
        '
        'btnPanLeft
        '
        Me.btnPanLeft.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnPanLeft.ImageIndex = 2
        Me.btnPanLeft.ImageList = Me.imgListButtons
        Me.btnPanLeft.Location = New System.Drawing.Point(8, 264)
        Me.btnPanLeft.Name = "btnPanLeft"
        Me.btnPanLeft.Size = New System.Drawing.Size(16, 75)
        Me.btnPanLeft.TabIndex = 10
        Me.btnPanLeft.UseVisualStyleBackColor = False
        '
        'btnPanDown
        '
        Me.btnPanDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPanDown.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnPanDown.ImageIndex = 1
        Me.btnPanDown.ImageList = Me.imgListButtons
        Me.btnPanDown.Location = New System.Drawing.Point(467, 602)
        Me.btnPanDown.Name = "btnPanDown"
        Me.btnPanDown.Size = New System.Drawing.Size(75, 16)
        Me.btnPanDown.TabIndex = 9
        Me.btnPanDown.UseVisualStyleBackColor = False
        '
        'btnPanUp
        '
        Me.btnPanUp.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnPanUp.ImageIndex = 0
        Me.btnPanUp.ImageList = Me.imgListButtons
        Me.btnPanUp.Location = New System.Drawing.Point(467, 8)
        Me.btnPanUp.Name = "btnPanUp"
        Me.btnPanUp.Size = New System.Drawing.Size(75, 16)
        Me.btnPanUp.TabIndex = 8
        Me.btnPanUp.UseVisualStyleBackColor = False
        '
        'pnlRuler
        '
        Me.pnlRuler.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRuler.BackColor = System.Drawing.Color.White
        Me.pnlRuler.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRuler.Controls.Add(Me.pnlSurface)
        Me.pnlRuler.Location = New System.Drawing.Point(24, 24)
        Me.pnlRuler.Name = "pnlRuler"
        Me.pnlRuler.Size = New System.Drawing.Size(960, 578)
        Me.pnlRuler.TabIndex = 7
        '
        'pnlSurface
        '
        Me.pnlSurface.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSurface.BackColor = System.Drawing.Color.Black
        Me.pnlSurface.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSurface.Location = New System.Drawing.Point(24, 24)
        Me.pnlSurface.Name = "pnlSurface"
        Me.pnlSurface.Size = New System.Drawing.Size(936, 553)
        Me.pnlSurface.TabIndex = 8
        '
        'ctxmnuWindow
        '
        Me.ctxmnuWindow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditGlassType, Me.mnuEditWindowSettings, Me.mnuEditWindowAspectRatio, Me.mnuWindowEditThermalBridgeSettings, Me.mnuWindowSep, Me.mnuCopyWindow, Me.mnuDeleteWindow})
        '
        'mnuEditGlassType
        '
        Me.mnuEditGlassType.Index = 0
        Me.mnuEditGlassType.Text = "Edit &Glass Type..."
        '
        'mnuEditWindowSettings
        '
        Me.mnuEditWindowSettings.Index = 1
        Me.mnuEditWindowSettings.Text = "Edit &Window Settings..."
        '
        'mnuEditWindowAspectRatio
        '
        Me.mnuEditWindowAspectRatio.Index = 2
        Me.mnuEditWindowAspectRatio.Text = "Edit Window &Aspect Ratio..."
        '
        'mnuWindowEditThermalBridgeSettings
        '
        Me.mnuWindowEditThermalBridgeSettings.Index = 3
        Me.mnuWindowEditThermalBridgeSettings.Text = "Edit Window &Thermal Bridge Settings"
        '
        'mnuWindowSep
        '
        Me.mnuWindowSep.Index = 4
        Me.mnuWindowSep.Text = "-"
        '
        'mnuCopyWindow
        '
        Me.mnuCopyWindow.Index = 5
        Me.mnuCopyWindow.Text = "&Copy Window"
        '
        'mnuDeleteWindow
        '
        Me.mnuDeleteWindow.Index = 6
        Me.mnuDeleteWindow.Text = "&Delete Window"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Text = "Create Freehand Zone Mode"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(513, 656)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 27
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(401, 656)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 26
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'ctxmnuDoor
        '
        Me.ctxmnuDoor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditDoorConstructionType, Me.mnuEditDoorSettings, Me.mnuDoorThermalBridgeSettings, Me.mnuSeparator, Me.mnuCopyDoor, Me.mnuDeleteDoor})
        '
        'mnuEditDoorConstructionType
        '
        Me.mnuEditDoorConstructionType.Index = 0
        Me.mnuEditDoorConstructionType.Text = "Edit &Door Construction Type..."
        '
        'mnuEditDoorSettings
        '
        Me.mnuEditDoorSettings.Index = 1
        Me.mnuEditDoorSettings.Text = "Edit Door &Settings..."
        '
        'mnuDoorThermalBridgeSettings
        '
        Me.mnuDoorThermalBridgeSettings.Index = 2
        Me.mnuDoorThermalBridgeSettings.Text = "Edit Door &Thermal Bridge Settings"
        '
        'mnuSeparator
        '
        Me.mnuSeparator.Index = 3
        Me.mnuSeparator.Text = "-"
        '
        'mnuCopyDoor
        '
        Me.mnuCopyDoor.Index = 4
        Me.mnuCopyDoor.Text = "&Copy Door"
        '
        'mnuDeleteDoor
        '
        Me.mnuDeleteDoor.Index = 5
        Me.mnuDeleteDoor.Text = "&Delete Door"
        '
        'ctxmnuSurface
        '
        Me.ctxmnuSurface.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPaste})
        '
        'mnuPaste
        '
        Me.mnuPaste.Index = 0
        Me.mnuPaste.Text = "&Paste"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'ctxmnuSeperationLine
        '
        Me.ctxmnuSeperationLine.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCtxSeperationLineMoveLinePrecisely, Me.mnuCtxSeperationLineDeleteLine})
        '
        'mnuCtxSeperationLineMoveLinePrecisely
        '
        Me.mnuCtxSeperationLineMoveLinePrecisely.Index = 0
        Me.mnuCtxSeperationLineMoveLinePrecisely.Text = "&Move Separation Line Precisely"
        '
        'mnuCtxSeperationLineDeleteLine
        '
        Me.mnuCtxSeperationLineDeleteLine.Index = 1
        Me.mnuCtxSeperationLineDeleteLine.Text = "&Remove Separation Line"
        '
        'ctxmnuSurfacePart
        '
        Me.ctxmnuSurfacePart.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCtxSurfacePartSurfaceWhole, Me.mnuCtxSurfacePartSurfacePart, Me.mnuCtxSurfacePartCreateHorizontal, Me.mnuCtxSurfacePartCreateVertical, Me.mnuCtxSurfacePartRemove})
        '
        'mnuCtxSurfacePartSurfaceWhole
        '
        Me.mnuCtxSurfacePartSurfaceWhole.Index = 0
        Me.mnuCtxSurfacePartSurfaceWhole.Text = "Edit Surface Construction Information For Whole &Surface"
        '
        'mnuCtxSurfacePartSurfacePart
        '
        Me.mnuCtxSurfacePartSurfacePart.Index = 1
        Me.mnuCtxSurfacePartSurfacePart.Text = "Edit Surface Construction Information For Surface Part"
        '
        'mnuCtxSurfacePartCreateHorizontal
        '
        Me.mnuCtxSurfacePartCreateHorizontal.Index = 2
        Me.mnuCtxSurfacePartCreateHorizontal.Text = "Create &Horizontal Separation"
        '
        'mnuCtxSurfacePartCreateVertical
        '
        Me.mnuCtxSurfacePartCreateVertical.Index = 3
        Me.mnuCtxSurfacePartCreateVertical.Text = "Create &Vertical Separation"
        '
        'mnuCtxSurfacePartRemove
        '
        Me.mnuCtxSurfacePartRemove.Index = 4
        Me.mnuCtxSurfacePartRemove.Text = "&Remove Separation"
        '
        'ctxmnuTSConSurface
        '
        Me.ctxmnuTSConSurface.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuctxTSCOnSurfaceEditTSCOnSurfaceType, Me.mnuctxTSCOnSurfaceSep, Me.mnuctxTSCOnSurfaceDeleteTSCOnSurface})
        '
        'mnuctxTSCOnSurfaceEditTSCOnSurfaceType
        '
        Me.mnuctxTSCOnSurfaceEditTSCOnSurfaceType.Index = 0
        Me.mnuctxTSCOnSurfaceEditTSCOnSurfaceType.Text = "Edit Solar Collector &Type"
        '
        'mnuctxTSCOnSurfaceSep
        '
        Me.mnuctxTSCOnSurfaceSep.Index = 1
        Me.mnuctxTSCOnSurfaceSep.Text = "-"
        '
        'mnuctxTSCOnSurfaceDeleteTSCOnSurface
        '
        Me.mnuctxTSCOnSurfaceDeleteTSCOnSurface.Index = 2
        Me.mnuctxTSCOnSurfaceDeleteTSCOnSurface.Text = "&Delete Solar Collector"
        '
        'frmSurface
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(1010, 702)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.statbarMain)
        Me.Controls.Add(Me.picBackground)
        Me.Controls.Add(Me.tbrMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpKeyword(Me, "Surfaces_edit.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1016, 600)
        Me.Name = "frmSurface"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "width ="
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.statbarpanMain1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.statbarpanMain2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.statbarpanMain3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlRuler.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
