Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tbrMain = New System.Windows.Forms.ToolBar
        Me.btnNew = New System.Windows.Forms.ToolBarButton
        Me.btnOpen = New System.Windows.Forms.ToolBarButton
        Me.btnSave = New System.Windows.Forms.ToolBarButton
        Me.btnSep1 = New System.Windows.Forms.ToolBarButton
        Me.btnProjectSettings = New System.Windows.Forms.ToolBarButton
        Me.btnSep7 = New System.Windows.Forms.ToolBarButton
        Me.btnUndo = New System.Windows.Forms.ToolBarButton
        Me.btnRedo = New System.Windows.Forms.ToolBarButton
        Me.btnSep2 = New System.Windows.Forms.ToolBarButton
        Me.btnCalculate = New System.Windows.Forms.ToolBarButton
        Me.btnShowResults = New System.Windows.Forms.ToolBarButton
        Me.btnSep3 = New System.Windows.Forms.ToolBarButton
        Me.btnEditSurface = New System.Windows.Forms.ToolBarButton
        Me.btnSep14 = New System.Windows.Forms.ToolBarButton
        Me.btnZoomPan = New System.Windows.Forms.ToolBarButton
        Me.btnSelect = New System.Windows.Forms.ToolBarButton
        Me.btnRectangularZone = New System.Windows.Forms.ToolBarButton
        Me.btnFreehandZone = New System.Windows.Forms.ToolBarButton
        Me.btnRoof = New System.Windows.Forms.ToolBarButton
        Me.btnMove = New System.Windows.Forms.ToolBarButton
        Me.btnMeasureDistance = New System.Windows.Forms.ToolBarButton
        Me.GridSeperator = New System.Windows.Forms.ToolBarButton
        Me.btnGrid = New System.Windows.Forms.ToolBarButton
        Me.btnIntellisnap = New System.Windows.Forms.ToolBarButton
        Me.btnSep11 = New System.Windows.Forms.ToolBarButton
        Me.btnDisplayOrigin = New System.Windows.Forms.ToolBarButton
        Me.btnSep4 = New System.Windows.Forms.ToolBarButton
        Me.btnCAD = New System.Windows.Forms.ToolBarButton
        Me.btnPDF = New System.Windows.Forms.ToolBarButton
        Me.btnPicture = New System.Windows.Forms.ToolBarButton
        Me.btnSep10 = New System.Windows.Forms.ToolBarButton
        Me.btnZoomIn = New System.Windows.Forms.ToolBarButton
        Me.btnZoomOut = New System.Windows.Forms.ToolBarButton
        Me.btnZoomExtents = New System.Windows.Forms.ToolBarButton
        Me.btnSep8 = New System.Windows.Forms.ToolBarButton
        Me.btnPanOrigin = New System.Windows.Forms.ToolBarButton
        Me.btnSep9 = New System.Windows.Forms.ToolBarButton
        Me.btnCompass = New System.Windows.Forms.ToolBarButton
        Me.btnSep5 = New System.Windows.Forms.ToolBarButton
        Me.btnUpdateAdjacencies = New System.Windows.Forms.ToolBarButton
        Me.btnSep13 = New System.Windows.Forms.ToolBarButton
        Me.btn3DView = New System.Windows.Forms.ToolBarButton
        Me.btnSep12 = New System.Windows.Forms.ToolBarButton
        Me.btnAbout = New System.Windows.Forms.ToolBarButton
        Me.btnSep6 = New System.Windows.Forms.ToolBarButton
        Me.imglstMain = New System.Windows.Forms.ImageList(Me.components)
        Me.picBackground = New System.Windows.Forms.PictureBox
        Me.statbarMain = New System.Windows.Forms.StatusBar
        Me.statbarpanMain1 = New System.Windows.Forms.StatusBarPanel
        Me.statbarpanMain2 = New System.Windows.Forms.StatusBarPanel
        Me.statbarpanMain3 = New System.Windows.Forms.StatusBarPanel
        Me.statbarpanMain4 = New System.Windows.Forms.StatusBarPanel
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.btnFormCalculate = New System.Windows.Forms.Button
        Me.imgLstFormButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrFade = New System.Windows.Forms.Timer(Me.components)
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.pnlViews = New System.Windows.Forms.Panel
        Me.pnlTreeview = New System.Windows.Forms.Panel
        Me.tvBuilding = New System.Windows.Forms.TreeView
        Me.imglstTreeview = New System.Windows.Forms.ImageList(Me.components)
        Me.frmMainAxOneWay = New AxOneWayX.AxOneWay
        Me.pnl2D = New System.Windows.Forms.Panel
        Me.btnPanRight = New System.Windows.Forms.Button
        Me.imgListButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPanLeft = New System.Windows.Forms.Button
        Me.btnPanUp = New System.Windows.Forms.Button
        Me.btnPanDown = New System.Windows.Forms.Button
        Me.ctxmnuBuilding = New System.Windows.Forms.ContextMenu
        Me.mnuAddLayer = New System.Windows.Forms.MenuItem
        Me.mnuPasteLayer = New System.Windows.Forms.MenuItem
        Me.ctxmnuLayer = New System.Windows.Forms.ContextMenu
        Me.mnuConfigureShadowLayer2 = New System.Windows.Forms.MenuItem
        Me.mnuRemoveLayer = New System.Windows.Forms.MenuItem
        Me.mnuCopyLayer = New System.Windows.Forms.MenuItem
        Me.mnuPasteZone = New System.Windows.Forms.MenuItem
        Me.ctxmnuZone = New System.Windows.Forms.ContextMenu
        Me.mnuEditZoneIn3D = New System.Windows.Forms.MenuItem
        Me.mnuEditZoneViaDimensions = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.mnuEditZone = New System.Windows.Forms.MenuItem
        Me.mnuEditZoneHVACSettings = New System.Windows.Forms.MenuItem
        Me.mnuEditZoneDHWSettings = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnuCopyZone = New System.Windows.Forms.MenuItem
        Me.mnuDeleteZone = New System.Windows.Forms.MenuItem
        Me.mnuRotateZone = New System.Windows.Forms.MenuItem
        Me.mnuMoveZone = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.mnuCopyZoneAttributes = New System.Windows.Forms.MenuItem
        Me.mnuPasteZoneAttributes = New System.Windows.Forms.MenuItem
        Me.mnuMergeSplit = New System.Windows.Forms.MenuItem
        Me.mnuMergeZone = New System.Windows.Forms.MenuItem
        Me.mnuRemoveMerge = New System.Windows.Forms.MenuItem
        Me.mnuPasteZoneOnZoneSep = New System.Windows.Forms.MenuItem
        Me.mnuPasteZoneOnZone = New System.Windows.Forms.MenuItem
        Me.mnuctxZoneSep2 = New System.Windows.Forms.MenuItem
        Me.mnuZoneSurfacesPerimeterLengthToDefault = New System.Windows.Forms.MenuItem
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ctxmnuSurface = New System.Windows.Forms.ContextMenu
        Me.mnuEditSurface = New System.Windows.Forms.MenuItem
        Me.mnuEditSurfaceThickness = New System.Windows.Forms.MenuItem
        Me.mnuEditSurfaceConstructionInformation = New System.Windows.Forms.MenuItem
        Me.mnuManuallyDefineExternalAdjacency = New System.Windows.Forms.MenuItem
        Me.mnuEditFloorHoleAndUnusedArea = New System.Windows.Forms.MenuItem
        Me.mnuEditPerimeterLength = New System.Windows.Forms.MenuItem
        Me.mnuSurfacePerimeterLengthToDefault = New System.Windows.Forms.MenuItem
        Me.mnuSurfaceShowFacePointsDEBUGONLY = New System.Windows.Forms.MenuItem
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.btnEPBDAudit = New System.Windows.Forms.Button
        Me.imglstFormButtons2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnRec = New System.Windows.Forms.Button
        Me.btnConfigZones = New System.Windows.Forms.Button
        Me.btnTestCompliance = New System.Windows.Forms.Button
        Me.btnConfigureRenewables = New System.Windows.Forms.Button
        Me.btnConfigureDHWTypes = New System.Windows.Forms.Button
        Me.btnConfigureCHP = New System.Windows.Forms.Button
        Me.btnBuildingGeometry = New System.Windows.Forms.Button
        Me.btnFormProjectSettings = New System.Windows.Forms.Button
        Me.btnConfigureWallConstructions = New System.Windows.Forms.Button
        Me.btnConfigureHVACTypes = New System.Windows.Forms.Button
        Me.btnConfigureGlassTypes = New System.Windows.Forms.Button
        Me.btnConfigureDoorConstructions = New System.Windows.Forms.Button
        Me.btnConfigureRoofSettings = New System.Windows.Forms.Button
        Me.btnConfigureFloorCeilingConstructions = New System.Windows.Forms.Button
        Me.btnProjectWizard = New System.Windows.Forms.Button
        Me.tmr3D = New System.Windows.Forms.Timer(Me.components)
        Me.ctxmnuMultiZone = New System.Windows.Forms.ContextMenu
        Me.mnuCopyZones = New System.Windows.Forms.MenuItem
        Me.mnuDeleteZones = New System.Windows.Forms.MenuItem
        Me.mnuMoveZones = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.mnuPasteZoneAttributesMulti = New System.Windows.Forms.MenuItem
        Me.mnuPasteZoneOnZoneMultiSep = New System.Windows.Forms.MenuItem
        Me.mnuPasteZoneOnZoneMulti = New System.Windows.Forms.MenuItem
        Me.ctxmnuAdjacency = New System.Windows.Forms.ContextMenu
        Me.mnuEditAdjacency = New System.Windows.Forms.MenuItem
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuitemNew = New System.Windows.Forms.MenuItem
        Me.mnuitemOpen = New System.Windows.Forms.MenuItem
        Me.mnuItemSave = New System.Windows.Forms.MenuItem
        Me.mnuitemSaveAs = New System.Windows.Forms.MenuItem
        Me.mnuitemClose = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.mnuItemRecentFiles = New System.Windows.Forms.MenuItem
        Me.mnuRecent1 = New System.Windows.Forms.MenuItem
        Me.mnuRecent2 = New System.Windows.Forms.MenuItem
        Me.mnuRecent3 = New System.Windows.Forms.MenuItem
        Me.mnuRecent4 = New System.Windows.Forms.MenuItem
        Me.mnuRecent5 = New System.Windows.Forms.MenuItem
        Me.mnuRecent6 = New System.Windows.Forms.MenuItem
        Me.mnuRecent7 = New System.Windows.Forms.MenuItem
        Me.mnuRecent8 = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuItemUndo = New System.Windows.Forms.MenuItem
        Me.mnuItemRedo = New System.Windows.Forms.MenuItem
        Me.mnuProject = New System.Windows.Forms.MenuItem
        Me.mnuProjectWizard = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.mnuProjectSettings = New System.Windows.Forms.MenuItem
        Me.mnuUpdateAdjacencies = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mnuGlobalWindowsSettings = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.mnu3DView = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.mnuItemProjectRecommendations = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.mnuItemProjectEPBDAudit = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.mnuItemProjectViewLog = New System.Windows.Forms.MenuItem
        Me.mnuBuilding = New System.Windows.Forms.MenuItem
        Me.mnuEditWallConstructions = New System.Windows.Forms.MenuItem
        Me.mnuEditFloorCeilingConstructions = New System.Windows.Forms.MenuItem
        Me.mnuEditDoorConstructions = New System.Windows.Forms.MenuItem
        Me.mnuEditRoof = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.mnuEditGlassTypes = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.mnuEditHVACTypes = New System.Windows.Forms.MenuItem
        Me.mnuEditDHWTypes = New System.Windows.Forms.MenuItem
        Me.mnuEditCHP = New System.Windows.Forms.MenuItem
        Me.mnuConfigureZones = New System.Windows.Forms.MenuItem
        Me.mnuRenewables = New System.Windows.Forms.MenuItem
        Me.mnuConfigureSES = New System.Windows.Forms.MenuItem
        Me.mnuConfigurePVS = New System.Windows.Forms.MenuItem
        Me.mnuConfigureWindGen = New System.Windows.Forms.MenuItem
        Me.mnuConfigureSolarCollectors = New System.Windows.Forms.MenuItem
        Me.mnu2DView = New System.Windows.Forms.MenuItem
        Me.mnuPlanView = New System.Windows.Forms.MenuItem
        Me.mnuLeftView = New System.Windows.Forms.MenuItem
        Me.mnuFrontView = New System.Windows.Forms.MenuItem
        Me.mnuRightView = New System.Windows.Forms.MenuItem
        Me.mnuBackview = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.mnuConfigureShadowLayer = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuZoomPanMode = New System.Windows.Forms.MenuItem
        Me.mnuSelectionMode = New System.Windows.Forms.MenuItem
        Me.mnuCreateRectangularZoneMode = New System.Windows.Forms.MenuItem
        Me.mnuCreateFreehandZoneMode = New System.Windows.Forms.MenuItem
        Me.mnuCreateRoofMode = New System.Windows.Forms.MenuItem
        Me.mnuMoveResize = New System.Windows.Forms.MenuItem
        Me.mnuMeasureDistance = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuItemDisplayOrigin = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuItemUseGrid = New System.Windows.Forms.MenuItem
        Me.mnuitemUseIntellisnap = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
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
        Me.mnuItemCalculate = New System.Windows.Forms.MenuItem
        Me.mnuItemTestCompliance = New System.Windows.Forms.MenuItem
        Me.mnuShowHistoricResults = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuItemCompass = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuItemOptions = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.mnuItemLANSettings = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuDisplayHelp = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.mnuitemSFOnTheWeb = New System.Windows.Forms.MenuItem
        Me.mnuItemCCOnTheWeb = New System.Windows.Forms.MenuItem
        Me.mnuItemCCeShop = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.mnuitemAbout = New System.Windows.Forms.MenuItem
        Me.mnuItemTestingSeparator = New System.Windows.Forms.MenuItem
        Me.mnuItemTesting = New System.Windows.Forms.MenuItem
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuCAD = New System.Windows.Forms.MenuItem
        Me.mnuItemAttachCAD = New System.Windows.Forms.MenuItem
        Me.mnuItemDetachCAD = New System.Windows.Forms.MenuItem
        Me.mnuItemViewCADFile = New System.Windows.Forms.MenuItem
        Me.mnuCADOptions = New System.Windows.Forms.MenuItem
        Me.mnuCADTextOn = New System.Windows.Forms.MenuItem
        Me.MenuItem34 = New System.Windows.Forms.MenuItem
        Me.mnuItemAttachPDF = New System.Windows.Forms.MenuItem
        Me.mnuItemDetachPDF = New System.Windows.Forms.MenuItem
        Me.mnuItemViewPDFFile = New System.Windows.Forms.MenuItem
        Me.mnuPDFOptions = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.mnuItemAttachPicture = New System.Windows.Forms.MenuItem
        Me.mnuItemDetachPicture = New System.Windows.Forms.MenuItem
        Me.mnuItemViewPicture = New System.Windows.Forms.MenuItem
        Me.mnuPictureOptions = New System.Windows.Forms.MenuItem
        Me.mnuZone = New System.Windows.Forms.MenuItem
        Me.mnuEditZoneIn3DMain = New System.Windows.Forms.MenuItem
        Me.mnuEditZoneViaDimensionsMain = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.mnuEditZoneMain = New System.Windows.Forms.MenuItem
        Me.mnuEditZoneHVACSettingsMain = New System.Windows.Forms.MenuItem
        Me.mnuEditZoneDHWSettingsMain = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.mnuCopyZoneMain = New System.Windows.Forms.MenuItem
        Me.mnuDeleteZoneMain = New System.Windows.Forms.MenuItem
        Me.mnuPasteZoneMain = New System.Windows.Forms.MenuItem
        Me.mnuMoveZonesMain = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.mnuRotateZoneMain = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.mnuCopyZoneAttributesMain = New System.Windows.Forms.MenuItem
        Me.mnuPasteZoneAttributesMain = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.mnuMergeZoneMain = New System.Windows.Forms.MenuItem
        Me.mnuRemoveMergeMain = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.mnuZoneSurfacesPerimeterLengthToDefaultMain = New System.Windows.Forms.MenuItem
        Me.mnuSurface = New System.Windows.Forms.MenuItem
        Me.mnuEditSurfaceMain = New System.Windows.Forms.MenuItem
        Me.mnuEditSurfaceThicknessMain = New System.Windows.Forms.MenuItem
        Me.mnuEditSurfaceConstructionInformationMain = New System.Windows.Forms.MenuItem
        Me.mnuManuallyDefineExternalAdjacencyMain = New System.Windows.Forms.MenuItem
        Me.mnuEditFloorHoleAndUnusedAreaMain = New System.Windows.Forms.MenuItem
        Me.mnuEditPerimeterLengthMain = New System.Windows.Forms.MenuItem
        Me.mnuSurfacePerimeterLengthToDefaultMain = New System.Windows.Forms.MenuItem
        Me.mnuDoor = New System.Windows.Forms.MenuItem
        Me.mnuEditDoorConstructionMain = New System.Windows.Forms.MenuItem
        Me.mnuEditDoorSettingsMain = New System.Windows.Forms.MenuItem
        Me.mnuEditDoorThermalBMain = New System.Windows.Forms.MenuItem
        Me.mnuDeleteDoorMain = New System.Windows.Forms.MenuItem
        Me.mnuWindow = New System.Windows.Forms.MenuItem
        Me.mnuEditGlassTypeMain = New System.Windows.Forms.MenuItem
        Me.mnuEditWindowSettingsMain = New System.Windows.Forms.MenuItem
        Me.mnuEditWindowAspectRatioMain = New System.Windows.Forms.MenuItem
        Me.mnuEditWindowTHermalBMain = New System.Windows.Forms.MenuItem
        Me.mnuDeleteWindowsMain = New System.Windows.Forms.MenuItem
        Me.mnuItemMaintenance = New System.Windows.Forms.MenuItem
        Me.mnuItemMaintenanceShowExeVersionLastSaved = New System.Windows.Forms.MenuItem
        Me.mnuItemPayPerClickMaintenance = New System.Windows.Forms.MenuItem
        Me.mnuItemPayPerClickMaintenancePayPerClickBackDoor = New System.Windows.Forms.MenuItem
        Me.mnuItemLandMarkMaintenance = New System.Windows.Forms.MenuItem
        Me.mnuItemLandMarkMaintenanceEnvironmentTest = New System.Windows.Forms.MenuItem
        Me.ctxmnuDoor = New System.Windows.Forms.ContextMenu
        Me.mnuEditDoorConstructionType = New System.Windows.Forms.MenuItem
        Me.mnuEditDoorSettings = New System.Windows.Forms.MenuItem
        Me.mnuDoorThermalBridgeSettings = New System.Windows.Forms.MenuItem
        Me.mnuDeleteDoor = New System.Windows.Forms.MenuItem
        Me.ctxmnuWindow = New System.Windows.Forms.ContextMenu
        Me.mnuEditGlassType = New System.Windows.Forms.MenuItem
        Me.mnuEditWindowSettings = New System.Windows.Forms.MenuItem
        Me.mnuEditWindowAspectRatio = New System.Windows.Forms.MenuItem
        Me.mnuWindowEditThermalBridgeSettings = New System.Windows.Forms.MenuItem
        Me.mnuDeleteWindow = New System.Windows.Forms.MenuItem
        Me.pnlProgressBar = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblProgressBarText = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.tmrProgress = New System.Windows.Forms.Timer(Me.components)
        Me.ctxmnuSurfacePart = New System.Windows.Forms.ContextMenu
        Me.mnuEditSurface_SurfacePart = New System.Windows.Forms.MenuItem
        Me.mnuEditSurfaceThickness_SurfacePart = New System.Windows.Forms.MenuItem
        Me.mnuEditSurfaceConstructionInformation_SurfacePart = New System.Windows.Forms.MenuItem
        Me.mnuManuallyDefineExternalAdjacency_SurfacePart = New System.Windows.Forms.MenuItem
        Me.mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfaceWhole = New System.Windows.Forms.MenuItem
        Me.mnuEditPerimeterLength_SurfacePart = New System.Windows.Forms.MenuItem
        Me.mnuSurfacePartPerimeterLengthToDefault = New System.Windows.Forms.MenuItem
        Me.mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfacePartDEBUGONLY = New System.Windows.Forms.MenuItem
        Me.ctxmnuTSCOnSurface = New System.Windows.Forms.ContextMenu()
        Me.mnuctxTSCOnSurfaceEditTSCOnSurfaceType = New System.Windows.Forms.MenuItem()
        Me.mnuctxTSCOnSurfaceSep = New System.Windows.Forms.MenuItem()
        Me.mnuctxTSCOnSurfaceDeleteTSCOnSurface = New System.Windows.Forms.MenuItem()
        Me.pnlRuler = New CustomPanel
        Me.pnlLayer = New CustomPanel
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.statbarpanMain1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.statbarpanMain2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.statbarpanMain3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.statbarpanMain4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.pnlViews.SuspendLayout()
        Me.pnlTreeview.SuspendLayout()
        CType(Me.frmMainAxOneWay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl2D.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.pnlProgressBar.SuspendLayout()
        Me.pnlRuler.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbrMain
        '
        Me.tbrMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbrMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbrMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btnNew, Me.btnOpen, Me.btnSave, Me.btnSep1, Me.btnProjectSettings, Me.btnSep7, Me.btnUndo, Me.btnRedo, Me.btnSep2, Me.btnCalculate, Me.btnShowResults, Me.btnSep3, Me.btnEditSurface, Me.btnSep14, Me.btnZoomPan, Me.btnSelect, Me.btnRectangularZone, Me.btnFreehandZone, Me.btnRoof, Me.btnMove, Me.btnMeasureDistance, Me.GridSeperator, Me.btnGrid, Me.btnIntellisnap, Me.btnSep11, Me.btnDisplayOrigin, Me.btnSep4, Me.btnCAD, Me.btnPDF, Me.btnPicture, Me.btnSep10, Me.btnZoomIn, Me.btnZoomOut, Me.btnZoomExtents, Me.btnSep8, Me.btnPanOrigin, Me.btnSep9, Me.btnCompass, Me.btnSep5, Me.btnUpdateAdjacencies, Me.btnSep13, Me.btn3DView, Me.btnSep12, Me.btnAbout, Me.btnSep6})
        Me.tbrMain.ButtonSize = New System.Drawing.Size(23, 22)
        Me.tbrMain.DropDownArrows = True
        Me.tbrMain.ImageList = Me.imglstMain
        Me.tbrMain.Location = New System.Drawing.Point(0, 0)
        Me.tbrMain.Name = "tbrMain"
        Me.tbrMain.ShowToolTips = True
        Me.tbrMain.Size = New System.Drawing.Size(992, 29)
        Me.tbrMain.TabIndex = 0
        '
        'btnNew
        '
        Me.btnNew.ImageIndex = 0
        Me.btnNew.Name = "btnNew"
        Me.btnNew.ToolTipText = "Create a New Project"
        '
        'btnOpen
        '
        Me.btnOpen.ImageIndex = 1
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.ToolTipText = "Open Existing Project"
        '
        'btnSave
        '
        Me.btnSave.ImageIndex = 2
        Me.btnSave.Name = "btnSave"
        Me.btnSave.ToolTipText = "Save Current Project"
        '
        'btnSep1
        '
        Me.btnSep1.Name = "btnSep1"
        Me.btnSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnProjectSettings
        '
        Me.btnProjectSettings.Enabled = False
        Me.btnProjectSettings.ImageIndex = 13
        Me.btnProjectSettings.Name = "btnProjectSettings"
        Me.btnProjectSettings.ToolTipText = "Project Settings"
        '
        'btnSep7
        '
        Me.btnSep7.Name = "btnSep7"
        Me.btnSep7.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnUndo
        '
        Me.btnUndo.ImageIndex = 5
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.ToolTipText = "Undo"
        '
        'btnRedo
        '
        Me.btnRedo.ImageIndex = 6
        Me.btnRedo.Name = "btnRedo"
        Me.btnRedo.ToolTipText = "Redo"
        '
        'btnSep2
        '
        Me.btnSep2.Name = "btnSep2"
        Me.btnSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnCalculate
        '
        Me.btnCalculate.Enabled = False
        Me.btnCalculate.ImageIndex = 4
        Me.btnCalculate.Name = "btnCalculate"
        Me.btnCalculate.ToolTipText = "Run SBEM"
        '
        'btnShowResults
        '
        Me.btnShowResults.Enabled = False
        Me.btnShowResults.ImageIndex = 31
        Me.btnShowResults.Name = "btnShowResults"
        Me.btnShowResults.ToolTipText = "Show Historic Results"
        '
        'btnSep3
        '
        Me.btnSep3.Name = "btnSep3"
        Me.btnSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnEditSurface
        '
        Me.btnEditSurface.Enabled = False
        Me.btnEditSurface.ImageIndex = 32
        Me.btnEditSurface.Name = "btnEditSurface"
        Me.btnEditSurface.ToolTipText = "Edit Surface"
        '
        'btnSep14
        '
        Me.btnSep14.Name = "btnSep14"
        Me.btnSep14.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnZoomPan
        '
        Me.btnZoomPan.Enabled = False
        Me.btnZoomPan.ImageIndex = 9
        Me.btnZoomPan.Name = "btnZoomPan"
        Me.btnZoomPan.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnZoomPan.ToolTipText = "Zoom/Pan Mode"
        '
        'btnSelect
        '
        Me.btnSelect.Enabled = False
        Me.btnSelect.ImageIndex = 7
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnSelect.ToolTipText = "Selection Mode"
        '
        'btnRectangularZone
        '
        Me.btnRectangularZone.Enabled = False
        Me.btnRectangularZone.ImageIndex = 8
        Me.btnRectangularZone.Name = "btnRectangularZone"
        Me.btnRectangularZone.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnRectangularZone.ToolTipText = "Create Rectangular Zone Mode"
        '
        'btnFreehandZone
        '
        Me.btnFreehandZone.Enabled = False
        Me.btnFreehandZone.ImageIndex = 15
        Me.btnFreehandZone.Name = "btnFreehandZone"
        Me.btnFreehandZone.ToolTipText = "Create Freehand Zone Mode"
        '
        'btnRoof
        '
        Me.btnRoof.Enabled = False
        Me.btnRoof.ImageIndex = 25
        Me.btnRoof.Name = "btnRoof"
        Me.btnRoof.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnRoof.ToolTipText = "Create Roof Type Zone"
        '
        'btnMove
        '
        Me.btnMove.Enabled = False
        Me.btnMove.ImageIndex = 30
        Me.btnMove.Name = "btnMove"
        Me.btnMove.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnMove.ToolTipText = "Move Zone(s)"
        '
        'btnMeasureDistance
        '
        Me.btnMeasureDistance.Enabled = False
        Me.btnMeasureDistance.ImageIndex = 28
        Me.btnMeasureDistance.Name = "btnMeasureDistance"
        Me.btnMeasureDistance.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnMeasureDistance.ToolTipText = "Measure Distance"
        '
        'GridSeperator
        '
        Me.GridSeperator.Name = "GridSeperator"
        Me.GridSeperator.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnGrid
        '
        Me.btnGrid.Enabled = False
        Me.btnGrid.ImageIndex = 14
        Me.btnGrid.Name = "btnGrid"
        Me.btnGrid.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnGrid.ToolTipText = "Grid"
        '
        'btnIntellisnap
        '
        Me.btnIntellisnap.Enabled = False
        Me.btnIntellisnap.ImageIndex = 29
        Me.btnIntellisnap.Name = "btnIntellisnap"
        Me.btnIntellisnap.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnIntellisnap.ToolTipText = "Intelligent Snapping"
        '
        'btnSep11
        '
        Me.btnSep11.Name = "btnSep11"
        Me.btnSep11.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnDisplayOrigin
        '
        Me.btnDisplayOrigin.Enabled = False
        Me.btnDisplayOrigin.ImageIndex = 21
        Me.btnDisplayOrigin.Name = "btnDisplayOrigin"
        Me.btnDisplayOrigin.Pushed = True
        Me.btnDisplayOrigin.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnDisplayOrigin.ToolTipText = "Display Origin"
        '
        'btnSep4
        '
        Me.btnSep4.Name = "btnSep4"
        Me.btnSep4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnCAD
        '
        Me.btnCAD.Enabled = False
        Me.btnCAD.ImageIndex = 19
        Me.btnCAD.Name = "btnCAD"
        Me.btnCAD.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnCAD.ToolTipText = "CAD File"
        '
        'btnPDF
        '
        Me.btnPDF.Enabled = False
        Me.btnPDF.ImageIndex = 33
        Me.btnPDF.Name = "btnPDF"
        Me.btnPDF.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnPDF.ToolTipText = "PDF file"
        '
        'btnPicture
        '
        Me.btnPicture.Enabled = False
        Me.btnPicture.ImageIndex = 34
        Me.btnPicture.Name = "btnPicture"
        Me.btnPicture.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnPicture.ToolTipText = "Picture"
        '
        'btnSep10
        '
        Me.btnSep10.Name = "btnSep10"
        Me.btnSep10.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnZoomIn
        '
        Me.btnZoomIn.Enabled = False
        Me.btnZoomIn.ImageIndex = 10
        Me.btnZoomIn.Name = "btnZoomIn"
        Me.btnZoomIn.ToolTipText = "Zoom In"
        '
        'btnZoomOut
        '
        Me.btnZoomOut.Enabled = False
        Me.btnZoomOut.ImageIndex = 11
        Me.btnZoomOut.Name = "btnZoomOut"
        Me.btnZoomOut.ToolTipText = "Zoom Out"
        '
        'btnZoomExtents
        '
        Me.btnZoomExtents.Enabled = False
        Me.btnZoomExtents.ImageIndex = 16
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
        Me.btnPanOrigin.ImageIndex = 17
        Me.btnPanOrigin.Name = "btnPanOrigin"
        Me.btnPanOrigin.ToolTipText = "Pan Origin"
        '
        'btnSep9
        '
        Me.btnSep9.Name = "btnSep9"
        Me.btnSep9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnCompass
        '
        Me.btnCompass.Enabled = False
        Me.btnCompass.ImageIndex = 18
        Me.btnCompass.Name = "btnCompass"
        Me.btnCompass.ToolTipText = "Compass"
        '
        'btnSep5
        '
        Me.btnSep5.Name = "btnSep5"
        Me.btnSep5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnUpdateAdjacencies
        '
        Me.btnUpdateAdjacencies.Enabled = False
        Me.btnUpdateAdjacencies.ImageIndex = 26
        Me.btnUpdateAdjacencies.Name = "btnUpdateAdjacencies"
        Me.btnUpdateAdjacencies.ToolTipText = "Calculate Adjacencies"
        '
        'btnSep13
        '
        Me.btnSep13.Name = "btnSep13"
        Me.btnSep13.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btn3DView
        '
        Me.btn3DView.Enabled = False
        Me.btn3DView.ImageIndex = 27
        Me.btn3DView.Name = "btn3DView"
        Me.btn3DView.ToolTipText = "3D View"
        '
        'btnSep12
        '
        Me.btnSep12.Name = "btnSep12"
        Me.btnSep12.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnAbout
        '
        Me.btnAbout.ImageIndex = 3
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.ToolTipText = "About Carbon Checker"
        '
        'btnSep6
        '
        Me.btnSep6.Name = "btnSep6"
        Me.btnSep6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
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
        Me.imglstMain.Images.SetKeyName(32, "")
        Me.imglstMain.Images.SetKeyName(33, "PDF.ico")
        Me.imglstMain.Images.SetKeyName(34, "PIC.ico")
        '
        'picBackground
        '
        Me.picBackground.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picBackground.BackColor = System.Drawing.SystemColors.Window
        Me.picBackground.Image = CType(resources.GetObject("picBackground.Image"), System.Drawing.Image)
        Me.picBackground.Location = New System.Drawing.Point(2599, 130)
        Me.picBackground.Name = "picBackground"
        Me.picBackground.Size = New System.Drawing.Size(360, 131)
        Me.picBackground.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picBackground.TabIndex = 2
        Me.picBackground.TabStop = False
        Me.picBackground.Visible = False
        '
        'statbarMain
        '
        Me.statbarMain.Location = New System.Drawing.Point(0, 658)
        Me.statbarMain.Name = "statbarMain"
        Me.statbarMain.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.statbarpanMain1, Me.statbarpanMain2, Me.statbarpanMain3, Me.statbarpanMain4})
        Me.statbarMain.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.statbarMain.ShowPanels = True
        Me.statbarMain.Size = New System.Drawing.Size(992, 16)
        Me.statbarMain.TabIndex = 3
        '
        'statbarpanMain1
        '
        Me.statbarpanMain1.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.statbarpanMain1.Name = "statbarpanMain1"
        Me.statbarpanMain1.Width = 580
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
        Me.statbarpanMain3.Width = 200
        '
        'statbarpanMain4
        '
        Me.statbarpanMain4.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.statbarpanMain4.Name = "statbarpanMain4"
        '
        'btnFormCalculate
        '
        Me.btnFormCalculate.BackColor = System.Drawing.SystemColors.Window
        Me.btnFormCalculate.ImageIndex = 1
        Me.btnFormCalculate.ImageList = Me.imgLstFormButtons
        Me.btnFormCalculate.Location = New System.Drawing.Point(12, 564)
        Me.btnFormCalculate.Name = "btnFormCalculate"
        Me.btnFormCalculate.Size = New System.Drawing.Size(72, 56)
        Me.btnFormCalculate.TabIndex = 14
        Me.btnFormCalculate.UseVisualStyleBackColor = False
        '
        'imgLstFormButtons
        '
        Me.imgLstFormButtons.ImageStream = CType(resources.GetObject("imgLstFormButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLstFormButtons.TransparentColor = System.Drawing.Color.Transparent
        Me.imgLstFormButtons.Images.SetKeyName(0, "")
        Me.imgLstFormButtons.Images.SetKeyName(1, "")
        Me.imgLstFormButtons.Images.SetKeyName(2, "")
        '
        'tmrFade
        '
        Me.tmrFade.Enabled = True
        Me.tmrFade.Interval = 20
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMain.BackColor = System.Drawing.Color.Transparent
        Me.pnlMain.Controls.Add(Me.Splitter1)
        Me.pnlMain.Controls.Add(Me.pnlViews)
        Me.pnlMain.Controls.Add(Me.pnl2D)
        Me.pnlMain.Location = New System.Drawing.Point(96, 32)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(984, 613)
        Me.pnlMain.TabIndex = 5
        Me.pnlMain.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.SystemColors.Control
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Location = New System.Drawing.Point(208, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(8, 613)
        Me.Splitter1.TabIndex = 15
        Me.Splitter1.TabStop = False
        '
        'pnlViews
        '
        Me.pnlViews.BackColor = System.Drawing.SystemColors.Window
        Me.pnlViews.Controls.Add(Me.pnlTreeview)
        Me.pnlViews.Controls.Add(Me.frmMainAxOneWay)
        Me.pnlViews.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlViews.Location = New System.Drawing.Point(0, 0)
        Me.pnlViews.Name = "pnlViews"
        Me.pnlViews.Size = New System.Drawing.Size(208, 613)
        Me.pnlViews.TabIndex = 14
        '
        'pnlTreeview
        '
        Me.pnlTreeview.Controls.Add(Me.tvBuilding)
        Me.pnlTreeview.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTreeview.Location = New System.Drawing.Point(0, 0)
        Me.pnlTreeview.Name = "pnlTreeview"
        Me.pnlTreeview.Size = New System.Drawing.Size(208, 344)
        Me.pnlTreeview.TabIndex = 8
        '
        'tvBuilding
        '
        Me.tvBuilding.CheckBoxes = True
        Me.tvBuilding.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvBuilding.HideSelection = False
        Me.tvBuilding.ImageIndex = 0
        Me.tvBuilding.ImageList = Me.imglstTreeview
        Me.tvBuilding.LabelEdit = True
        Me.tvBuilding.Location = New System.Drawing.Point(0, 0)
        Me.tvBuilding.Name = "tvBuilding"
        Me.tvBuilding.SelectedImageIndex = 0
        Me.tvBuilding.Size = New System.Drawing.Size(208, 344)
        Me.tvBuilding.TabIndex = 0
        '
        'imglstTreeview
        '
        Me.imglstTreeview.ImageStream = CType(resources.GetObject("imglstTreeview.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstTreeview.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstTreeview.Images.SetKeyName(0, "")
        Me.imglstTreeview.Images.SetKeyName(1, "")
        Me.imglstTreeview.Images.SetKeyName(2, "")
        Me.imglstTreeview.Images.SetKeyName(3, "")
        Me.imglstTreeview.Images.SetKeyName(4, "")
        Me.imglstTreeview.Images.SetKeyName(5, "")
        Me.imglstTreeview.Images.SetKeyName(6, "")
        Me.imglstTreeview.Images.SetKeyName(7, "")
        Me.imglstTreeview.Images.SetKeyName(8, "")
        Me.imglstTreeview.Images.SetKeyName(9, "")
        Me.imglstTreeview.Images.SetKeyName(10, "")
        '
        'frmMainAxOneWay
        '
        Me.frmMainAxOneWay.Location = New System.Drawing.Point(72, 496)
        Me.frmMainAxOneWay.Name = "frmMainAxOneWay"
        Me.frmMainAxOneWay.OcxState = CType(resources.GetObject("frmMainAxOneWay.OcxState"), System.Windows.Forms.AxHost.State)
        Me.frmMainAxOneWay.Size = New System.Drawing.Size(40, 32)
        Me.frmMainAxOneWay.TabIndex = 7
        Me.frmMainAxOneWay.Visible = False
        '
        'pnl2D
        '
        Me.pnl2D.BackColor = System.Drawing.Color.White
        Me.pnl2D.Controls.Add(Me.pnlRuler)
        Me.pnl2D.Controls.Add(Me.btnPanRight)
        Me.pnl2D.Controls.Add(Me.btnPanLeft)
        Me.pnl2D.Controls.Add(Me.btnPanUp)
        Me.pnl2D.Controls.Add(Me.btnPanDown)
        Me.pnl2D.Location = New System.Drawing.Point(216, 0)
        Me.pnl2D.Name = "pnl2D"
        Me.pnl2D.Size = New System.Drawing.Size(768, 633)
        Me.pnl2D.TabIndex = 13
        '
        'btnPanRight
        '
        Me.btnPanRight.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnPanRight.ImageIndex = 3
        Me.btnPanRight.ImageList = Me.imgListButtons
        Me.btnPanRight.Location = New System.Drawing.Point(664, 272)
        Me.btnPanRight.Name = "btnPanRight"
        Me.btnPanRight.Size = New System.Drawing.Size(16, 40)
        Me.btnPanRight.TabIndex = 2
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
        Me.btnPanLeft.Location = New System.Drawing.Point(0, 256)
        Me.btnPanLeft.Name = "btnPanLeft"
        Me.btnPanLeft.Size = New System.Drawing.Size(16, 40)
        Me.btnPanLeft.TabIndex = 1
        Me.btnPanLeft.UseVisualStyleBackColor = False
        '
        'btnPanUp
        '
        Me.btnPanUp.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnPanUp.ImageIndex = 0
        Me.btnPanUp.ImageList = Me.imgListButtons
        Me.btnPanUp.Location = New System.Drawing.Point(328, 0)
        Me.btnPanUp.Name = "btnPanUp"
        Me.btnPanUp.Size = New System.Drawing.Size(40, 16)
        Me.btnPanUp.TabIndex = 0
        Me.btnPanUp.UseVisualStyleBackColor = False
        '
        'btnPanDown
        '
        Me.btnPanDown.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnPanDown.ImageIndex = 1
        Me.btnPanDown.ImageList = Me.imgListButtons
        Me.btnPanDown.Location = New System.Drawing.Point(328, 617)
        Me.btnPanDown.Name = "btnPanDown"
        Me.btnPanDown.Size = New System.Drawing.Size(40, 16)
        Me.btnPanDown.TabIndex = 3
        Me.btnPanDown.UseVisualStyleBackColor = False
        '
        'ctxmnuBuilding
        '
        Me.ctxmnuBuilding.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddLayer, Me.mnuPasteLayer})
        '
        'mnuAddLayer
        '
        Me.mnuAddLayer.Index = 0
        Me.mnuAddLayer.Text = "&Add Layer"
        '
        'mnuPasteLayer
        '
        Me.mnuPasteLayer.Index = 1
        Me.mnuPasteLayer.Text = "&Paste Layer"
        '
        'ctxmnuLayer
        '
        Me.ctxmnuLayer.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConfigureShadowLayer2, Me.mnuRemoveLayer, Me.mnuCopyLayer, Me.mnuPasteZone})
        '
        'mnuConfigureShadowLayer2
        '
        Me.mnuConfigureShadowLayer2.Index = 0
        Me.mnuConfigureShadowLayer2.Text = "&Configure Shadow Layer..."
        '
        'mnuRemoveLayer
        '
        Me.mnuRemoveLayer.Index = 1
        Me.mnuRemoveLayer.Text = "&Remove Layer"
        '
        'mnuCopyLayer
        '
        Me.mnuCopyLayer.Index = 2
        Me.mnuCopyLayer.Text = "Copy &Layer"
        '
        'mnuPasteZone
        '
        Me.mnuPasteZone.Index = 3
        Me.mnuPasteZone.Text = "&Paste Zone"
        '
        'ctxmnuZone
        '
        Me.ctxmnuZone.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditZoneIn3D, Me.mnuEditZoneViaDimensions, Me.MenuItem19, Me.mnuEditZone, Me.mnuEditZoneHVACSettings, Me.mnuEditZoneDHWSettings, Me.MenuItem10, Me.mnuCopyZone, Me.mnuDeleteZone, Me.mnuRotateZone, Me.mnuMoveZone, Me.MenuItem21, Me.mnuCopyZoneAttributes, Me.mnuPasteZoneAttributes, Me.mnuMergeSplit, Me.mnuMergeZone, Me.mnuRemoveMerge, Me.mnuPasteZoneOnZoneSep, Me.mnuPasteZoneOnZone, Me.mnuctxZoneSep2, Me.mnuZoneSurfacesPerimeterLengthToDefault})
        '
        'mnuEditZoneIn3D
        '
        Me.mnuEditZoneIn3D.Index = 0
        Me.mnuEditZoneIn3D.Text = "Edit Zone in &3D..."
        '
        'mnuEditZoneViaDimensions
        '
        Me.mnuEditZoneViaDimensions.Index = 1
        Me.mnuEditZoneViaDimensions.Text = "Edit Zone Dimension&s"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 2
        Me.MenuItem19.Text = "-"
        '
        'mnuEditZone
        '
        Me.mnuEditZone.Index = 3
        Me.mnuEditZone.Text = "&Edit Zone Settings..."
        '
        'mnuEditZoneHVACSettings
        '
        Me.mnuEditZoneHVACSettings.Index = 4
        Me.mnuEditZoneHVACSettings.Text = "Edit Zone &HVAC Type..."
        '
        'mnuEditZoneDHWSettings
        '
        Me.mnuEditZoneDHWSettings.Index = 5
        Me.mnuEditZoneDHWSettings.Text = "Edit Zone DH&W Type..."
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 6
        Me.MenuItem10.Text = "-"
        '
        'mnuCopyZone
        '
        Me.mnuCopyZone.Index = 7
        Me.mnuCopyZone.Text = "&Copy Zone"
        '
        'mnuDeleteZone
        '
        Me.mnuDeleteZone.Index = 8
        Me.mnuDeleteZone.Text = "&Delete Zone"
        '
        'mnuRotateZone
        '
        Me.mnuRotateZone.Index = 9
        Me.mnuRotateZone.Text = "&Rotate Zone..."
        '
        'mnuMoveZone
        '
        Me.mnuMoveZone.Index = 10
        Me.mnuMoveZone.Text = "Move Z&one Precisely..."
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 11
        Me.MenuItem21.Text = "-"
        '
        'mnuCopyZoneAttributes
        '
        Me.mnuCopyZoneAttributes.Index = 12
        Me.mnuCopyZoneAttributes.Text = "Copy Zone &Attributes"
        '
        'mnuPasteZoneAttributes
        '
        Me.mnuPasteZoneAttributes.Index = 13
        Me.mnuPasteZoneAttributes.Text = "&Paste Zone Attributes"
        '
        'mnuMergeSplit
        '
        Me.mnuMergeSplit.Index = 14
        Me.mnuMergeSplit.Text = "-"
        '
        'mnuMergeZone
        '
        Me.mnuMergeZone.Index = 15
        Me.mnuMergeZone.Text = "&Merge Zone"
        '
        'mnuRemoveMerge
        '
        Me.mnuRemoveMerge.Index = 16
        Me.mnuRemoveMerge.Text = "Re&move Merge"
        '
        'mnuPasteZoneOnZoneSep
        '
        Me.mnuPasteZoneOnZoneSep.Index = 17
        Me.mnuPasteZoneOnZoneSep.Text = "-"
        '
        'mnuPasteZoneOnZone
        '
        Me.mnuPasteZoneOnZone.Index = 18
        Me.mnuPasteZoneOnZone.Text = "Paste &Zone"
        '
        'mnuctxZoneSep2
        '
        Me.mnuctxZoneSep2.Index = 19
        Me.mnuctxZoneSep2.Text = "-"
        '
        'mnuZoneSurfacesPerimeterLengthToDefault
        '
        Me.mnuZoneSurfacesPerimeterLengthToDefault.Index = 20
        Me.mnuZoneSurfacesPerimeterLengthToDefault.Text = "Set Perimeter &Length of Walls To Use Default"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Text = "Create Freehand Zone Mode"
        '
        'ctxmnuSurface
        '
        Me.ctxmnuSurface.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditSurface, Me.mnuEditSurfaceThickness, Me.mnuEditSurfaceConstructionInformation, Me.mnuManuallyDefineExternalAdjacency, Me.mnuEditFloorHoleAndUnusedArea, Me.mnuEditPerimeterLength, Me.mnuSurfacePerimeterLengthToDefault, Me.mnuSurfaceShowFacePointsDEBUGONLY})
        '
        'mnuEditSurface
        '
        Me.mnuEditSurface.Index = 0
        Me.mnuEditSurface.Text = "&Edit Surface..."
        '
        'mnuEditSurfaceThickness
        '
        Me.mnuEditSurfaceThickness.Index = 1
        Me.mnuEditSurfaceThickness.Text = "Edit Surface &Thickness..."
        '
        'mnuEditSurfaceConstructionInformation
        '
        Me.mnuEditSurfaceConstructionInformation.Index = 2
        Me.mnuEditSurfaceConstructionInformation.Text = "Edit Surface &Construction and Construction Parameters"
        '
        'mnuManuallyDefineExternalAdjacency
        '
        Me.mnuManuallyDefineExternalAdjacency.Index = 3
        Me.mnuManuallyDefineExternalAdjacency.Text = "&Manually Define External Adjacency..."
        '
        'mnuEditFloorHoleAndUnusedArea
        '
        Me.mnuEditFloorHoleAndUnusedArea.Index = 4
        Me.mnuEditFloorHoleAndUnusedArea.Text = "Edit Floor Hole && Unused Area"
        '
        'mnuEditPerimeterLength
        '
        Me.mnuEditPerimeterLength.Index = 5
        Me.mnuEditPerimeterLength.Text = "Edit &Perimeter Length (TEMPORARY!)"
        '
        'mnuSurfacePerimeterLengthToDefault
        '
        Me.mnuSurfacePerimeterLengthToDefault.Index = 6
        Me.mnuSurfacePerimeterLengthToDefault.Text = "Set Perimeter &Length To Use Default"
        '
        'mnuSurfaceShowFacePointsDEBUGONLY
        '
        Me.mnuSurfaceShowFacePointsDEBUGONLY.Index = 7
        Me.mnuSurfaceShowFacePointsDEBUGONLY.Text = "mnuSurfaceShowFacePointsDEBUGONLY"
        '
        'pnlButtons
        '
        Me.pnlButtons.BackColor = System.Drawing.Color.White
        Me.pnlButtons.Controls.Add(Me.btnEPBDAudit)
        Me.pnlButtons.Controls.Add(Me.btnRec)
        Me.pnlButtons.Controls.Add(Me.btnConfigZones)
        Me.pnlButtons.Controls.Add(Me.btnTestCompliance)
        Me.pnlButtons.Controls.Add(Me.btnConfigureRenewables)
        Me.pnlButtons.Controls.Add(Me.btnConfigureDHWTypes)
        Me.pnlButtons.Controls.Add(Me.btnConfigureCHP)
        Me.pnlButtons.Controls.Add(Me.btnFormCalculate)
        Me.pnlButtons.Controls.Add(Me.btnBuildingGeometry)
        Me.pnlButtons.Controls.Add(Me.btnFormProjectSettings)
        Me.pnlButtons.Controls.Add(Me.btnConfigureWallConstructions)
        Me.pnlButtons.Controls.Add(Me.btnConfigureHVACTypes)
        Me.pnlButtons.Controls.Add(Me.btnConfigureGlassTypes)
        Me.pnlButtons.Controls.Add(Me.btnConfigureDoorConstructions)
        Me.pnlButtons.Controls.Add(Me.btnConfigureRoofSettings)
        Me.pnlButtons.Controls.Add(Me.btnConfigureFloorCeilingConstructions)
        Me.pnlButtons.Controls.Add(Me.btnProjectWizard)
        Me.pnlButtons.Location = New System.Drawing.Point(0, 32)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(96, 624)
        Me.pnlButtons.TabIndex = 1
        '
        'btnEPBDAudit
        '
        Me.btnEPBDAudit.BackColor = System.Drawing.SystemColors.Window
        Me.btnEPBDAudit.ImageIndex = 28
        Me.btnEPBDAudit.ImageList = Me.imglstFormButtons2
        Me.btnEPBDAudit.Location = New System.Drawing.Point(4, 498)
        Me.btnEPBDAudit.Name = "btnEPBDAudit"
        Me.btnEPBDAudit.Size = New System.Drawing.Size(88, 30)
        Me.btnEPBDAudit.TabIndex = 16
        Me.btnEPBDAudit.UseVisualStyleBackColor = False
        '
        'imglstFormButtons2
        '
        Me.imglstFormButtons2.ImageStream = CType(resources.GetObject("imglstFormButtons2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstFormButtons2.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstFormButtons2.Images.SetKeyName(0, "")
        Me.imglstFormButtons2.Images.SetKeyName(1, "")
        Me.imglstFormButtons2.Images.SetKeyName(2, "")
        Me.imglstFormButtons2.Images.SetKeyName(3, "")
        Me.imglstFormButtons2.Images.SetKeyName(4, "")
        Me.imglstFormButtons2.Images.SetKeyName(5, "")
        Me.imglstFormButtons2.Images.SetKeyName(6, "")
        Me.imglstFormButtons2.Images.SetKeyName(7, "")
        Me.imglstFormButtons2.Images.SetKeyName(8, "")
        Me.imglstFormButtons2.Images.SetKeyName(9, "")
        Me.imglstFormButtons2.Images.SetKeyName(10, "")
        Me.imglstFormButtons2.Images.SetKeyName(11, "")
        Me.imglstFormButtons2.Images.SetKeyName(12, "")
        Me.imglstFormButtons2.Images.SetKeyName(13, "")
        Me.imglstFormButtons2.Images.SetKeyName(14, "")
        Me.imglstFormButtons2.Images.SetKeyName(15, "")
        Me.imglstFormButtons2.Images.SetKeyName(16, "")
        Me.imglstFormButtons2.Images.SetKeyName(17, "")
        Me.imglstFormButtons2.Images.SetKeyName(18, "")
        Me.imglstFormButtons2.Images.SetKeyName(19, "")
        Me.imglstFormButtons2.Images.SetKeyName(20, "")
        Me.imglstFormButtons2.Images.SetKeyName(21, "")
        Me.imglstFormButtons2.Images.SetKeyName(22, "")
        Me.imglstFormButtons2.Images.SetKeyName(23, "")
        Me.imglstFormButtons2.Images.SetKeyName(24, "")
        Me.imglstFormButtons2.Images.SetKeyName(25, "")
        Me.imglstFormButtons2.Images.SetKeyName(26, "")
        Me.imglstFormButtons2.Images.SetKeyName(27, "")
        Me.imglstFormButtons2.Images.SetKeyName(28, "")
        Me.imglstFormButtons2.Images.SetKeyName(29, "")
        Me.imglstFormButtons2.Images.SetKeyName(30, "")
        '
        'btnRec
        '
        Me.btnRec.BackColor = System.Drawing.SystemColors.Window
        Me.btnRec.ImageIndex = 27
        Me.btnRec.ImageList = Me.imglstFormButtons2
        Me.btnRec.Location = New System.Drawing.Point(4, 466)
        Me.btnRec.Name = "btnRec"
        Me.btnRec.Size = New System.Drawing.Size(88, 30)
        Me.btnRec.TabIndex = 15
        Me.btnRec.UseVisualStyleBackColor = False
        '
        'btnConfigZones
        '
        Me.btnConfigZones.BackColor = System.Drawing.SystemColors.Window
        Me.btnConfigZones.ImageIndex = 23
        Me.btnConfigZones.ImageList = Me.imglstFormButtons2
        Me.btnConfigZones.Location = New System.Drawing.Point(4, 434)
        Me.btnConfigZones.Name = "btnConfigZones"
        Me.btnConfigZones.Size = New System.Drawing.Size(88, 30)
        Me.btnConfigZones.TabIndex = 12
        Me.btnConfigZones.UseVisualStyleBackColor = False
        '
        'btnTestCompliance
        '
        Me.btnTestCompliance.ImageIndex = 25
        Me.btnTestCompliance.ImageList = Me.imglstFormButtons2
        Me.btnTestCompliance.Location = New System.Drawing.Point(4, 530)
        Me.btnTestCompliance.Name = "btnTestCompliance"
        Me.btnTestCompliance.Size = New System.Drawing.Size(88, 32)
        Me.btnTestCompliance.TabIndex = 13
        '
        'btnConfigureRenewables
        '
        Me.btnConfigureRenewables.BackColor = System.Drawing.SystemColors.Window
        Me.btnConfigureRenewables.ImageIndex = 2
        Me.btnConfigureRenewables.ImageList = Me.imglstFormButtons2
        Me.btnConfigureRenewables.Location = New System.Drawing.Point(4, 370)
        Me.btnConfigureRenewables.Name = "btnConfigureRenewables"
        Me.btnConfigureRenewables.Size = New System.Drawing.Size(88, 30)
        Me.btnConfigureRenewables.TabIndex = 10
        Me.btnConfigureRenewables.UseVisualStyleBackColor = False
        '
        'btnConfigureDHWTypes
        '
        Me.btnConfigureDHWTypes.BackColor = System.Drawing.SystemColors.Window
        Me.btnConfigureDHWTypes.ImageIndex = 18
        Me.btnConfigureDHWTypes.ImageList = Me.imglstFormButtons2
        Me.btnConfigureDHWTypes.Location = New System.Drawing.Point(4, 306)
        Me.btnConfigureDHWTypes.Name = "btnConfigureDHWTypes"
        Me.btnConfigureDHWTypes.Size = New System.Drawing.Size(88, 30)
        Me.btnConfigureDHWTypes.TabIndex = 8
        Me.btnConfigureDHWTypes.UseVisualStyleBackColor = False
        '
        'btnConfigureCHP
        '
        Me.btnConfigureCHP.BackColor = System.Drawing.SystemColors.Window
        Me.btnConfigureCHP.ImageIndex = 20
        Me.btnConfigureCHP.ImageList = Me.imglstFormButtons2
        Me.btnConfigureCHP.Location = New System.Drawing.Point(4, 338)
        Me.btnConfigureCHP.Name = "btnConfigureCHP"
        Me.btnConfigureCHP.Size = New System.Drawing.Size(88, 30)
        Me.btnConfigureCHP.TabIndex = 9
        Me.btnConfigureCHP.UseVisualStyleBackColor = False
        '
        'btnBuildingGeometry
        '
        Me.btnBuildingGeometry.BackColor = System.Drawing.SystemColors.Window
        Me.btnBuildingGeometry.ImageIndex = 4
        Me.btnBuildingGeometry.ImageList = Me.imglstFormButtons2
        Me.btnBuildingGeometry.Location = New System.Drawing.Point(4, 402)
        Me.btnBuildingGeometry.Name = "btnBuildingGeometry"
        Me.btnBuildingGeometry.Size = New System.Drawing.Size(88, 30)
        Me.btnBuildingGeometry.TabIndex = 11
        Me.btnBuildingGeometry.UseVisualStyleBackColor = False
        '
        'btnFormProjectSettings
        '
        Me.btnFormProjectSettings.BackColor = System.Drawing.SystemColors.Window
        Me.btnFormProjectSettings.ImageIndex = 0
        Me.btnFormProjectSettings.ImageList = Me.imglstFormButtons2
        Me.btnFormProjectSettings.Location = New System.Drawing.Point(4, 82)
        Me.btnFormProjectSettings.Name = "btnFormProjectSettings"
        Me.btnFormProjectSettings.Size = New System.Drawing.Size(88, 30)
        Me.btnFormProjectSettings.TabIndex = 1
        Me.btnFormProjectSettings.UseVisualStyleBackColor = False
        '
        'btnConfigureWallConstructions
        '
        Me.btnConfigureWallConstructions.BackColor = System.Drawing.SystemColors.Window
        Me.btnConfigureWallConstructions.ImageIndex = 6
        Me.btnConfigureWallConstructions.ImageList = Me.imglstFormButtons2
        Me.btnConfigureWallConstructions.Location = New System.Drawing.Point(4, 114)
        Me.btnConfigureWallConstructions.Name = "btnConfigureWallConstructions"
        Me.btnConfigureWallConstructions.Size = New System.Drawing.Size(88, 30)
        Me.btnConfigureWallConstructions.TabIndex = 2
        Me.btnConfigureWallConstructions.UseVisualStyleBackColor = False
        '
        'btnConfigureHVACTypes
        '
        Me.btnConfigureHVACTypes.BackColor = System.Drawing.SystemColors.Window
        Me.btnConfigureHVACTypes.ImageIndex = 16
        Me.btnConfigureHVACTypes.ImageList = Me.imglstFormButtons2
        Me.btnConfigureHVACTypes.Location = New System.Drawing.Point(4, 274)
        Me.btnConfigureHVACTypes.Name = "btnConfigureHVACTypes"
        Me.btnConfigureHVACTypes.Size = New System.Drawing.Size(88, 30)
        Me.btnConfigureHVACTypes.TabIndex = 7
        Me.btnConfigureHVACTypes.UseVisualStyleBackColor = False
        '
        'btnConfigureGlassTypes
        '
        Me.btnConfigureGlassTypes.BackColor = System.Drawing.SystemColors.Window
        Me.btnConfigureGlassTypes.ImageIndex = 12
        Me.btnConfigureGlassTypes.ImageList = Me.imglstFormButtons2
        Me.btnConfigureGlassTypes.Location = New System.Drawing.Point(4, 242)
        Me.btnConfigureGlassTypes.Name = "btnConfigureGlassTypes"
        Me.btnConfigureGlassTypes.Size = New System.Drawing.Size(88, 30)
        Me.btnConfigureGlassTypes.TabIndex = 6
        Me.btnConfigureGlassTypes.UseVisualStyleBackColor = False
        '
        'btnConfigureDoorConstructions
        '
        Me.btnConfigureDoorConstructions.BackColor = System.Drawing.SystemColors.Window
        Me.btnConfigureDoorConstructions.ImageIndex = 10
        Me.btnConfigureDoorConstructions.ImageList = Me.imglstFormButtons2
        Me.btnConfigureDoorConstructions.Location = New System.Drawing.Point(4, 210)
        Me.btnConfigureDoorConstructions.Name = "btnConfigureDoorConstructions"
        Me.btnConfigureDoorConstructions.Size = New System.Drawing.Size(88, 30)
        Me.btnConfigureDoorConstructions.TabIndex = 5
        Me.btnConfigureDoorConstructions.UseVisualStyleBackColor = False
        '
        'btnConfigureRoofSettings
        '
        Me.btnConfigureRoofSettings.BackColor = System.Drawing.SystemColors.Window
        Me.btnConfigureRoofSettings.ImageIndex = 14
        Me.btnConfigureRoofSettings.ImageList = Me.imglstFormButtons2
        Me.btnConfigureRoofSettings.Location = New System.Drawing.Point(4, 178)
        Me.btnConfigureRoofSettings.Name = "btnConfigureRoofSettings"
        Me.btnConfigureRoofSettings.Size = New System.Drawing.Size(88, 30)
        Me.btnConfigureRoofSettings.TabIndex = 4
        Me.btnConfigureRoofSettings.UseVisualStyleBackColor = False
        '
        'btnConfigureFloorCeilingConstructions
        '
        Me.btnConfigureFloorCeilingConstructions.BackColor = System.Drawing.SystemColors.Window
        Me.btnConfigureFloorCeilingConstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfigureFloorCeilingConstructions.ImageIndex = 8
        Me.btnConfigureFloorCeilingConstructions.ImageList = Me.imglstFormButtons2
        Me.btnConfigureFloorCeilingConstructions.Location = New System.Drawing.Point(4, 146)
        Me.btnConfigureFloorCeilingConstructions.Name = "btnConfigureFloorCeilingConstructions"
        Me.btnConfigureFloorCeilingConstructions.Size = New System.Drawing.Size(88, 30)
        Me.btnConfigureFloorCeilingConstructions.TabIndex = 3
        Me.btnConfigureFloorCeilingConstructions.UseVisualStyleBackColor = False
        '
        'btnProjectWizard
        '
        Me.btnProjectWizard.BackColor = System.Drawing.SystemColors.Window
        Me.btnProjectWizard.Image = CType(resources.GetObject("btnProjectWizard.Image"), System.Drawing.Image)
        Me.btnProjectWizard.Location = New System.Drawing.Point(4, 8)
        Me.btnProjectWizard.Name = "btnProjectWizard"
        Me.btnProjectWizard.Size = New System.Drawing.Size(88, 72)
        Me.btnProjectWizard.TabIndex = 0
        Me.btnProjectWizard.UseVisualStyleBackColor = False
        '
        'tmr3D
        '
        Me.tmr3D.Interval = 40
        '
        'ctxmnuMultiZone
        '
        Me.ctxmnuMultiZone.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCopyZones, Me.mnuDeleteZones, Me.mnuMoveZones, Me.MenuItem20, Me.mnuPasteZoneAttributesMulti, Me.mnuPasteZoneOnZoneMultiSep, Me.mnuPasteZoneOnZoneMulti})
        '
        'mnuCopyZones
        '
        Me.mnuCopyZones.Index = 0
        Me.mnuCopyZones.Text = "Copy Zones..."
        '
        'mnuDeleteZones
        '
        Me.mnuDeleteZones.Index = 1
        Me.mnuDeleteZones.Text = "Delete Zones..."
        '
        'mnuMoveZones
        '
        Me.mnuMoveZones.Index = 2
        Me.mnuMoveZones.Text = "Move Z&ones Precisely..."
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 3
        Me.MenuItem20.Text = "-"
        '
        'mnuPasteZoneAttributesMulti
        '
        Me.mnuPasteZoneAttributesMulti.Index = 4
        Me.mnuPasteZoneAttributesMulti.Text = "&Paste Zone Attributes"
        '
        'mnuPasteZoneOnZoneMultiSep
        '
        Me.mnuPasteZoneOnZoneMultiSep.Index = 5
        Me.mnuPasteZoneOnZoneMultiSep.Text = "-"
        '
        'mnuPasteZoneOnZoneMulti
        '
        Me.mnuPasteZoneOnZoneMulti.Index = 6
        Me.mnuPasteZoneOnZoneMulti.Text = "Paste &Zone"
        '
        'ctxmnuAdjacency
        '
        Me.ctxmnuAdjacency.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditAdjacency})
        '
        'mnuEditAdjacency
        '
        Me.mnuEditAdjacency.Index = 0
        Me.mnuEditAdjacency.Text = "Edit Adjacency..."
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuitemNew, Me.mnuitemOpen, Me.mnuItemSave, Me.mnuitemSaveAs, Me.mnuitemClose, Me.MenuItem17, Me.mnuItemRecentFiles})
        Me.mnuFile.Text = "&File"
        '
        'mnuitemNew
        '
        Me.mnuitemNew.Index = 0
        Me.mnuitemNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnuitemNew.Text = "&New"
        '
        'mnuitemOpen
        '
        Me.mnuitemOpen.Index = 1
        Me.mnuitemOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuitemOpen.Text = "&Open..."
        '
        'mnuItemSave
        '
        Me.mnuItemSave.Index = 2
        Me.mnuItemSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuItemSave.Text = "&Save"
        '
        'mnuitemSaveAs
        '
        Me.mnuitemSaveAs.Index = 3
        Me.mnuitemSaveAs.Text = "Save &As..."
        '
        'mnuitemClose
        '
        Me.mnuitemClose.Index = 4
        Me.mnuitemClose.Text = "&Close"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 5
        Me.MenuItem17.Text = "-"
        '
        'mnuItemRecentFiles
        '
        Me.mnuItemRecentFiles.Index = 6
        Me.mnuItemRecentFiles.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRecent1, Me.mnuRecent2, Me.mnuRecent3, Me.mnuRecent4, Me.mnuRecent5, Me.mnuRecent6, Me.mnuRecent7, Me.mnuRecent8})
        Me.mnuItemRecentFiles.Text = "&Recent Files"
        '
        'mnuRecent1
        '
        Me.mnuRecent1.Index = 0
        Me.mnuRecent1.Text = "1"
        '
        'mnuRecent2
        '
        Me.mnuRecent2.Index = 1
        Me.mnuRecent2.Text = "2"
        '
        'mnuRecent3
        '
        Me.mnuRecent3.Index = 2
        Me.mnuRecent3.Text = "3"
        '
        'mnuRecent4
        '
        Me.mnuRecent4.Index = 3
        Me.mnuRecent4.Text = "4"
        '
        'mnuRecent5
        '
        Me.mnuRecent5.Index = 4
        Me.mnuRecent5.Text = "5"
        '
        'mnuRecent6
        '
        Me.mnuRecent6.Index = 5
        Me.mnuRecent6.Text = "6"
        '
        'mnuRecent7
        '
        Me.mnuRecent7.Index = 6
        Me.mnuRecent7.Text = "7"
        '
        'mnuRecent8
        '
        Me.mnuRecent8.Index = 7
        Me.mnuRecent8.Text = "8"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 2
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
        'mnuProject
        '
        Me.mnuProject.Index = 5
        Me.mnuProject.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuProjectWizard, Me.MenuItem16, Me.mnuProjectSettings, Me.mnuUpdateAdjacencies, Me.MenuItem15, Me.mnuGlobalWindowsSettings, Me.MenuItem22, Me.mnu3DView, Me.MenuItem28, Me.mnuItemProjectRecommendations, Me.MenuItem31, Me.mnuItemProjectEPBDAudit, Me.MenuItem27, Me.mnuItemProjectViewLog})
        Me.mnuProject.Text = "&Project"
        '
        'mnuProjectWizard
        '
        Me.mnuProjectWizard.Index = 0
        Me.mnuProjectWizard.Shortcut = System.Windows.Forms.Shortcut.CtrlW
        Me.mnuProjectWizard.Text = "&Project Wizard"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 1
        Me.MenuItem16.Text = "-"
        '
        'mnuProjectSettings
        '
        Me.mnuProjectSettings.Index = 2
        Me.mnuProjectSettings.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.mnuProjectSettings.Text = "Project &Settings"
        '
        'mnuUpdateAdjacencies
        '
        Me.mnuUpdateAdjacencies.Index = 3
        Me.mnuUpdateAdjacencies.Text = "&Calculate Adjacencies"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 4
        Me.MenuItem15.Text = "-"
        '
        'mnuGlobalWindowsSettings
        '
        Me.mnuGlobalWindowsSettings.Index = 5
        Me.mnuGlobalWindowsSettings.Text = "Global Windows Settings..."
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 6
        Me.MenuItem22.Text = "-"
        '
        'mnu3DView
        '
        Me.mnu3DView.Index = 7
        Me.mnu3DView.Shortcut = System.Windows.Forms.Shortcut.Alt3
        Me.mnu3DView.Text = "&3D View"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 8
        Me.MenuItem28.Text = "-"
        '
        'mnuItemProjectRecommendations
        '
        Me.mnuItemProjectRecommendations.Index = 9
        Me.mnuItemProjectRecommendations.Text = "&Recommendations"
        '
        'MenuItem31
        '
        Me.MenuItem31.Index = 10
        Me.MenuItem31.Text = "-"
        '
        'mnuItemProjectEPBDAudit
        '
        Me.mnuItemProjectEPBDAudit.Index = 11
        Me.mnuItemProjectEPBDAudit.Text = "&EPBD Audit"
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 12
        Me.MenuItem27.Text = "-"
        '
        'mnuItemProjectViewLog
        '
        Me.mnuItemProjectViewLog.Index = 13
        Me.mnuItemProjectViewLog.Text = "&Issues with the current project data"
        '
        'mnuBuilding
        '
        Me.mnuBuilding.Index = 6
        Me.mnuBuilding.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditWallConstructions, Me.mnuEditFloorCeilingConstructions, Me.mnuEditDoorConstructions, Me.mnuEditRoof, Me.MenuItem13, Me.mnuEditGlassTypes, Me.MenuItem12, Me.mnuEditHVACTypes, Me.mnuEditDHWTypes, Me.mnuEditCHP, Me.mnuConfigureZones})
        Me.mnuBuilding.Text = "&Building"
        '
        'mnuEditWallConstructions
        '
        Me.mnuEditWallConstructions.Index = 0
        Me.mnuEditWallConstructions.Text = "&Configure Wall Constructions..."
        '
        'mnuEditFloorCeilingConstructions
        '
        Me.mnuEditFloorCeilingConstructions.Index = 1
        Me.mnuEditFloorCeilingConstructions.Text = "Configure &Floor/Ceiling Constructions"
        '
        'mnuEditDoorConstructions
        '
        Me.mnuEditDoorConstructions.Index = 2
        Me.mnuEditDoorConstructions.Text = "Configure &Door Constructions..."
        '
        'mnuEditRoof
        '
        Me.mnuEditRoof.Index = 3
        Me.mnuEditRoof.Text = "Configure &Roof Constructions..."
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 4
        Me.MenuItem13.Text = "-"
        '
        'mnuEditGlassTypes
        '
        Me.mnuEditGlassTypes.Index = 5
        Me.mnuEditGlassTypes.Text = "Configure &Glass Types..."
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 6
        Me.MenuItem12.Text = "-"
        '
        'mnuEditHVACTypes
        '
        Me.mnuEditHVACTypes.Index = 7
        Me.mnuEditHVACTypes.Text = "Configure &HVAC Types..."
        '
        'mnuEditDHWTypes
        '
        Me.mnuEditDHWTypes.Index = 8
        Me.mnuEditDHWTypes.Text = "Configure DH&W Types..."
        '
        'mnuEditCHP
        '
        Me.mnuEditCHP.Index = 9
        Me.mnuEditCHP.Text = "Configure CH&P..."
        '
        'mnuConfigureZones
        '
        Me.mnuConfigureZones.Index = 10
        Me.mnuConfigureZones.Text = "Configure &Zones"
        '
        'mnuRenewables
        '
        Me.mnuRenewables.Index = 7
        Me.mnuRenewables.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConfigureSES, Me.mnuConfigurePVS, Me.mnuConfigureWindGen, Me.mnuConfigureSolarCollectors})
        Me.mnuRenewables.Text = "&Renewables"
        '
        'mnuConfigureSES
        '
        Me.mnuConfigureSES.Index = 0
        Me.mnuConfigureSES.Text = "Configure &Solar Hot Water Systems..."
        '
        'mnuConfigurePVS
        '
        Me.mnuConfigurePVS.Index = 1
        Me.mnuConfigurePVS.Text = "Configure &Photovoltaic Systems..."
        '
        'mnuConfigureWindGen
        '
        Me.mnuConfigureWindGen.Index = 2
        Me.mnuConfigureWindGen.Text = "Configure &Wind Turbines..."
        '
        'mnuConfigureSolarCollectors
        '
        Me.mnuConfigureSolarCollectors.Index = 3
        Me.mnuConfigureSolarCollectors.Text = "Configure &Solar Collectors..."
        '
        'mnu2DView
        '
        Me.mnu2DView.Index = 3
        Me.mnu2DView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPlanView, Me.mnuLeftView, Me.mnuFrontView, Me.mnuRightView, Me.mnuBackview, Me.MenuItem18, Me.mnuConfigureShadowLayer, Me.MenuItem3, Me.mnuZoomPanMode, Me.mnuSelectionMode, Me.mnuCreateRectangularZoneMode, Me.mnuCreateFreehandZoneMode, Me.mnuCreateRoofMode, Me.mnuMoveResize, Me.mnuMeasureDistance, Me.MenuItem5, Me.mnuItemDisplayOrigin, Me.MenuItem8, Me.mnuItemUseGrid, Me.mnuitemUseIntellisnap, Me.MenuItem2, Me.mnuItemGridDots, Me.mnuItemGridLines, Me.mnuItemGridDashedLines, Me.MenuItem1, Me.mnuZoomIn, Me.mnuZoomOut, Me.mnuZoomExtents, Me.MenuItem4, Me.mnuPanOrigin})
        Me.mnu2DView.Text = "&2D View"
        '
        'mnuPlanView
        '
        Me.mnuPlanView.Index = 0
        Me.mnuPlanView.RadioCheck = True
        Me.mnuPlanView.Shortcut = System.Windows.Forms.Shortcut.Ctrl1
        Me.mnuPlanView.Text = "&1 Plan View"
        '
        'mnuLeftView
        '
        Me.mnuLeftView.Index = 1
        Me.mnuLeftView.RadioCheck = True
        Me.mnuLeftView.Shortcut = System.Windows.Forms.Shortcut.Ctrl2
        Me.mnuLeftView.Text = "&2 View From Left"
        '
        'mnuFrontView
        '
        Me.mnuFrontView.Index = 2
        Me.mnuFrontView.RadioCheck = True
        Me.mnuFrontView.Shortcut = System.Windows.Forms.Shortcut.Ctrl3
        Me.mnuFrontView.Text = "&3 View From Front"
        '
        'mnuRightView
        '
        Me.mnuRightView.Index = 3
        Me.mnuRightView.RadioCheck = True
        Me.mnuRightView.Shortcut = System.Windows.Forms.Shortcut.Ctrl4
        Me.mnuRightView.Text = "&4 View From Right"
        '
        'mnuBackview
        '
        Me.mnuBackview.Index = 4
        Me.mnuBackview.RadioCheck = True
        Me.mnuBackview.Shortcut = System.Windows.Forms.Shortcut.Ctrl5
        Me.mnuBackview.Text = "&5 View From Back"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 5
        Me.MenuItem18.Text = "-"
        '
        'mnuConfigureShadowLayer
        '
        Me.mnuConfigureShadowLayer.Index = 6
        Me.mnuConfigureShadowLayer.Text = "Configure Shado&w Layer..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 7
        Me.MenuItem3.Text = "-"
        '
        'mnuZoomPanMode
        '
        Me.mnuZoomPanMode.Index = 8
        Me.mnuZoomPanMode.Text = "&Zoom/Pan Mode"
        '
        'mnuSelectionMode
        '
        Me.mnuSelectionMode.Index = 9
        Me.mnuSelectionMode.RadioCheck = True
        Me.mnuSelectionMode.Text = "&Selection Mode"
        '
        'mnuCreateRectangularZoneMode
        '
        Me.mnuCreateRectangularZoneMode.Index = 10
        Me.mnuCreateRectangularZoneMode.RadioCheck = True
        Me.mnuCreateRectangularZoneMode.Text = "&Create Rectangular Zone Mode"
        '
        'mnuCreateFreehandZoneMode
        '
        Me.mnuCreateFreehandZoneMode.Index = 11
        Me.mnuCreateFreehandZoneMode.RadioCheck = True
        Me.mnuCreateFreehandZoneMode.Text = "Create &Freehand Zone Mode"
        '
        'mnuCreateRoofMode
        '
        Me.mnuCreateRoofMode.Index = 12
        Me.mnuCreateRoofMode.RadioCheck = True
        Me.mnuCreateRoofMode.Text = "Create &Roof Mode"
        '
        'mnuMoveResize
        '
        Me.mnuMoveResize.Index = 13
        Me.mnuMoveResize.RadioCheck = True
        Me.mnuMoveResize.Text = "&Move Zone Mode"
        '
        'mnuMeasureDistance
        '
        Me.mnuMeasureDistance.Index = 14
        Me.mnuMeasureDistance.Text = "Measure Dis&tance Mode"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 15
        Me.MenuItem5.Text = "-"
        '
        'mnuItemDisplayOrigin
        '
        Me.mnuItemDisplayOrigin.Checked = True
        Me.mnuItemDisplayOrigin.Index = 16
        Me.mnuItemDisplayOrigin.Text = "D&isplay Origin"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 17
        Me.MenuItem8.Text = "-"
        '
        'mnuItemUseGrid
        '
        Me.mnuItemUseGrid.Index = 18
        Me.mnuItemUseGrid.Shortcut = System.Windows.Forms.Shortcut.CtrlG
        Me.mnuItemUseGrid.Text = "&Use Grid"
        '
        'mnuitemUseIntellisnap
        '
        Me.mnuitemUseIntellisnap.Index = 19
        Me.mnuitemUseIntellisnap.Shortcut = System.Windows.Forms.Shortcut.CtrlI
        Me.mnuitemUseIntellisnap.Text = "Use Intelligent Snapping"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 20
        Me.MenuItem2.Text = "-"
        '
        'mnuItemGridDots
        '
        Me.mnuItemGridDots.Index = 21
        Me.mnuItemGridDots.RadioCheck = True
        Me.mnuItemGridDots.Text = "&Grid Dots"
        '
        'mnuItemGridLines
        '
        Me.mnuItemGridLines.Index = 22
        Me.mnuItemGridLines.RadioCheck = True
        Me.mnuItemGridLines.Text = "Grid &Lines"
        '
        'mnuItemGridDashedLines
        '
        Me.mnuItemGridDashedLines.Index = 23
        Me.mnuItemGridDashedLines.RadioCheck = True
        Me.mnuItemGridDashedLines.Text = "Grid &Dashed Lines"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 24
        Me.MenuItem1.Text = "-"
        '
        'mnuZoomIn
        '
        Me.mnuZoomIn.Index = 25
        Me.mnuZoomIn.Text = "Zoom &In"
        '
        'mnuZoomOut
        '
        Me.mnuZoomOut.Index = 26
        Me.mnuZoomOut.Text = "Zoom &Out"
        '
        'mnuZoomExtents
        '
        Me.mnuZoomExtents.Index = 27
        Me.mnuZoomExtents.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftE
        Me.mnuZoomExtents.Text = "Zoom &Extents"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 28
        Me.MenuItem4.Text = "-"
        '
        'mnuPanOrigin
        '
        Me.mnuPanOrigin.Index = 29
        Me.mnuPanOrigin.Text = "&Pan Origin"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 4
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemCalculate, Me.mnuItemTestCompliance, Me.mnuShowHistoricResults, Me.MenuItem6, Me.mnuItemCompass, Me.MenuItem7, Me.mnuItemOptions, Me.MenuItem30, Me.mnuItemLANSettings})
        Me.mnuTools.Shortcut = System.Windows.Forms.Shortcut.None
        Me.mnuTools.Text = "&Tools"
        '
        'mnuItemCalculate
        '
        Me.mnuItemCalculate.Index = 0
        Me.mnuItemCalculate.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Me.mnuItemCalculate.Text = "&Run SBEM"
        '
        'mnuItemTestCompliance
        '
        Me.mnuItemTestCompliance.Index = 1
        Me.mnuItemTestCompliance.Text = "&Quick Check"
        '
        'mnuShowHistoricResults
        '
        Me.mnuShowHistoricResults.Index = 2
        Me.mnuShowHistoricResults.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.mnuShowHistoricResults.Text = "&Show Historic Results"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Text = "-"
        '
        'mnuItemCompass
        '
        Me.mnuItemCompass.Index = 4
        Me.mnuItemCompass.Text = "C&ompass..."
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 5
        Me.MenuItem7.Text = "-"
        '
        'mnuItemOptions
        '
        Me.mnuItemOptions.Index = 6
        Me.mnuItemOptions.Text = "&Options..."
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 7
        Me.MenuItem30.Text = "-"
        '
        'mnuItemLANSettings
        '
        Me.mnuItemLANSettings.Index = 8
        Me.mnuItemLANSettings.Text = "&Local Area Network (LAN) Settings"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 12
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDisplayHelp, Me.MenuItem14, Me.MenuItem23, Me.mnuitemSFOnTheWeb, Me.mnuItemCCOnTheWeb, Me.mnuItemCCeShop, Me.MenuItem26, Me.mnuitemAbout, Me.mnuItemTestingSeparator, Me.mnuItemTesting})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuDisplayHelp
        '
        Me.mnuDisplayHelp.Index = 0
        Me.mnuDisplayHelp.Text = "&Display Help..."
        '
        'MenuItem14
        '
        Me.MenuItem14.Enabled = False
        Me.MenuItem14.Index = 1
        Me.MenuItem14.Text = "(NOTE: Press F1 for help at any time on any screen)"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 2
        Me.MenuItem23.Text = "-"
        '
        'mnuitemSFOnTheWeb
        '
        Me.mnuitemSFOnTheWeb.Index = 3
        Me.mnuitemSFOnTheWeb.Text = "&PrireRel website (main page)"
        '
        'mnuItemCCOnTheWeb
        '
        Me.mnuItemCCOnTheWeb.Index = 4
        Me.mnuItemCCOnTheWeb.Text = "&Carbon Checker web page (including tutorial videos)"
        '
        'mnuItemCCeShop
        '
        Me.mnuItemCCeShop.Index = 5
        Me.mnuItemCCeShop.Text = "Carbon Checker &eShop (licenses  credits)"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 6
        Me.MenuItem26.Text = "-"
        '
        'mnuitemAbout
        '
        Me.mnuitemAbout.Index = 7
        Me.mnuitemAbout.Text = "&About Carbon Checker && Licensing..."
        '
        'mnuItemTestingSeparator
        '
        Me.mnuItemTestingSeparator.Index = 8
        Me.mnuItemTestingSeparator.Text = "-"
        '
        'mnuItemTesting
        '
        Me.mnuItemTesting.Index = 9
        Me.mnuItemTesting.Text = "TESTING"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuCAD, Me.mnuEdit, Me.mnu2DView, Me.mnuTools, Me.mnuProject, Me.mnuBuilding, Me.mnuRenewables, Me.mnuZone, Me.mnuSurface, Me.mnuDoor, Me.mnuWindow, Me.mnuHelp, Me.mnuItemMaintenance, Me.mnuItemPayPerClickMaintenance, Me.mnuItemLandMarkMaintenance})
        '
        'mnuCAD
        '
        Me.mnuCAD.Index = 1
        Me.mnuCAD.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemAttachCAD, Me.mnuItemDetachCAD, Me.mnuItemViewCADFile, Me.mnuCADOptions, Me.mnuCADTextOn, Me.MenuItem34, Me.mnuItemAttachPDF, Me.mnuItemDetachPDF, Me.mnuItemViewPDFFile, Me.mnuPDFOptions, Me.MenuItem35, Me.mnuItemAttachPicture, Me.mnuItemDetachPicture, Me.mnuItemViewPicture, Me.mnuPictureOptions})
        Me.mnuCAD.Text = "&CAD Import"
        '
        'mnuItemAttachCAD
        '
        Me.mnuItemAttachCAD.Index = 0
        Me.mnuItemAttachCAD.Text = "&Attach CAD File for Tracing..."
        '
        'mnuItemDetachCAD
        '
        Me.mnuItemDetachCAD.Enabled = False
        Me.mnuItemDetachCAD.Index = 1
        Me.mnuItemDetachCAD.Text = "&Detach CAD File..."
        '
        'mnuItemViewCADFile
        '
        Me.mnuItemViewCADFile.Index = 2
        Me.mnuItemViewCADFile.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.mnuItemViewCADFile.Text = "&View CAD File"
        '
        'mnuCADOptions
        '
        Me.mnuCADOptions.Index = 3
        Me.mnuCADOptions.Text = "&CAD Options..."
        '
        'mnuCADTextOn
        '
        Me.mnuCADTextOn.Index = 4
        Me.mnuCADTextOn.Shortcut = System.Windows.Forms.Shortcut.CtrlT
        Me.mnuCADTextOn.Text = "CAD &Text On"
        '
        'MenuItem34
        '
        Me.MenuItem34.Index = 5
        Me.MenuItem34.Text = "-"
        '
        'mnuItemAttachPDF
        '
        Me.mnuItemAttachPDF.Index = 6
        Me.mnuItemAttachPDF.Text = "Attach &PDF File for Tracing..."
        '
        'mnuItemDetachPDF
        '
        Me.mnuItemDetachPDF.Index = 7
        Me.mnuItemDetachPDF.Text = "D&etach PDF File..."
        '
        'mnuItemViewPDFFile
        '
        Me.mnuItemViewPDFFile.Index = 8
        Me.mnuItemViewPDFFile.Text = "View PDF File"
        '
        'mnuPDFOptions
        '
        Me.mnuPDFOptions.Index = 9
        Me.mnuPDFOptions.Text = "PDF Options..."
        '
        'MenuItem35
        '
        Me.MenuItem35.Index = 10
        Me.MenuItem35.Text = "-"
        '
        'mnuItemAttachPicture
        '
        Me.mnuItemAttachPicture.Index = 11
        Me.mnuItemAttachPicture.Text = "Attach Picture &for Tracing..."
        '
        'mnuItemDetachPicture
        '
        Me.mnuItemDetachPicture.Enabled = False
        Me.mnuItemDetachPicture.Index = 12
        Me.mnuItemDetachPicture.Text = "&Detach Picture..."
        '
        'mnuItemViewPicture
        '
        Me.mnuItemViewPicture.Index = 13
        Me.mnuItemViewPicture.Text = "View Picture"
        '
        'mnuPictureOptions
        '
        Me.mnuPictureOptions.Index = 14
        Me.mnuPictureOptions.Text = "Picture Options..."
        '
        'mnuZone
        '
        Me.mnuZone.Enabled = False
        Me.mnuZone.Index = 8
        Me.mnuZone.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditZoneIn3DMain, Me.mnuEditZoneViaDimensionsMain, Me.MenuItem25, Me.mnuEditZoneMain, Me.mnuEditZoneHVACSettingsMain, Me.mnuEditZoneDHWSettingsMain, Me.MenuItem29, Me.mnuCopyZoneMain, Me.mnuDeleteZoneMain, Me.mnuPasteZoneMain, Me.mnuMoveZonesMain, Me.MenuItem24, Me.mnuRotateZoneMain, Me.MenuItem33, Me.mnuCopyZoneAttributesMain, Me.mnuPasteZoneAttributesMain, Me.MenuItem36, Me.mnuMergeZoneMain, Me.mnuRemoveMergeMain, Me.MenuItem32, Me.mnuZoneSurfacesPerimeterLengthToDefaultMain})
        Me.mnuZone.Text = "&Zone"
        '
        'mnuEditZoneIn3DMain
        '
        Me.mnuEditZoneIn3DMain.Index = 0
        Me.mnuEditZoneIn3DMain.Shortcut = System.Windows.Forms.Shortcut.CtrlShift3
        Me.mnuEditZoneIn3DMain.Text = "Edit Zone in &3D..."
        '
        'mnuEditZoneViaDimensionsMain
        '
        Me.mnuEditZoneViaDimensionsMain.Index = 1
        Me.mnuEditZoneViaDimensionsMain.Text = "Edit Zone Dimension&s"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 2
        Me.MenuItem25.Text = "-"
        '
        'mnuEditZoneMain
        '
        Me.mnuEditZoneMain.Index = 3
        Me.mnuEditZoneMain.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        Me.mnuEditZoneMain.Text = "&Edit Zone Settings..."
        '
        'mnuEditZoneHVACSettingsMain
        '
        Me.mnuEditZoneHVACSettingsMain.Index = 4
        Me.mnuEditZoneHVACSettingsMain.Shortcut = System.Windows.Forms.Shortcut.CtrlH
        Me.mnuEditZoneHVACSettingsMain.Text = "Edit Zone &HVAC Type..."
        Me.mnuEditZoneHVACSettingsMain.Visible = False
        '
        'mnuEditZoneDHWSettingsMain
        '
        Me.mnuEditZoneDHWSettingsMain.Index = 5
        Me.mnuEditZoneDHWSettingsMain.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        Me.mnuEditZoneDHWSettingsMain.Text = "Edit Zone DH&W Type..."
        Me.mnuEditZoneDHWSettingsMain.Visible = False
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 6
        Me.MenuItem29.Text = "-"
        '
        'mnuCopyZoneMain
        '
        Me.mnuCopyZoneMain.Index = 7
        Me.mnuCopyZoneMain.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.mnuCopyZoneMain.Text = "&Copy Zone(s)"
        '
        'mnuDeleteZoneMain
        '
        Me.mnuDeleteZoneMain.Index = 8
        Me.mnuDeleteZoneMain.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.mnuDeleteZoneMain.Text = "&Delete Zone(s)"
        '
        'mnuPasteZoneMain
        '
        Me.mnuPasteZoneMain.Index = 9
        Me.mnuPasteZoneMain.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.mnuPasteZoneMain.Text = "&Paste Zone(s)"
        '
        'mnuMoveZonesMain
        '
        Me.mnuMoveZonesMain.Index = 10
        Me.mnuMoveZonesMain.Text = "Move Z&ones Precisely..."
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 11
        Me.MenuItem24.Text = "-"
        '
        'mnuRotateZoneMain
        '
        Me.mnuRotateZoneMain.Index = 12
        Me.mnuRotateZoneMain.Text = "&Rotate Zone..."
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 13
        Me.MenuItem33.Text = "-"
        '
        'mnuCopyZoneAttributesMain
        '
        Me.mnuCopyZoneAttributesMain.Index = 14
        Me.mnuCopyZoneAttributesMain.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftC
        Me.mnuCopyZoneAttributesMain.Text = "Copy Zone &Attributes"
        '
        'mnuPasteZoneAttributesMain
        '
        Me.mnuPasteZoneAttributesMain.Index = 15
        Me.mnuPasteZoneAttributesMain.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftV
        Me.mnuPasteZoneAttributesMain.Text = "Paste Zone A&ttributes"
        '
        'MenuItem36
        '
        Me.MenuItem36.Index = 16
        Me.MenuItem36.Text = "-"
        '
        'mnuMergeZoneMain
        '
        Me.mnuMergeZoneMain.Index = 17
        Me.mnuMergeZoneMain.Shortcut = System.Windows.Forms.Shortcut.CtrlM
        Me.mnuMergeZoneMain.Text = "&Merge Zone"
        '
        'mnuRemoveMergeMain
        '
        Me.mnuRemoveMergeMain.Index = 18
        Me.mnuRemoveMergeMain.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.mnuRemoveMergeMain.Text = "Re&move Merge"
        '
        'MenuItem32
        '
        Me.MenuItem32.Index = 19
        Me.MenuItem32.Text = "-"
        '
        'mnuZoneSurfacesPerimeterLengthToDefaultMain
        '
        Me.mnuZoneSurfacesPerimeterLengthToDefaultMain.Index = 20
        Me.mnuZoneSurfacesPerimeterLengthToDefaultMain.Text = "Set Perimeter &Length To Use Default"
        '
        'mnuSurface
        '
        Me.mnuSurface.Enabled = False
        Me.mnuSurface.Index = 9
        Me.mnuSurface.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditSurfaceMain, Me.mnuEditSurfaceThicknessMain, Me.mnuEditSurfaceConstructionInformationMain, Me.mnuManuallyDefineExternalAdjacencyMain, Me.mnuEditFloorHoleAndUnusedAreaMain, Me.mnuEditPerimeterLengthMain, Me.mnuSurfacePerimeterLengthToDefaultMain})
        Me.mnuSurface.Text = "&Surface"
        '
        'mnuEditSurfaceMain
        '
        Me.mnuEditSurfaceMain.Index = 0
        ' The key stays with Zoom Extents, earlier in the menu bar, as on Windows (Mono gives it to the last item naming it).
        'Me.mnuEditSurfaceMain.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftE
        Me.mnuEditSurfaceMain.Text = "&Edit Surface..."
        '
        'mnuEditSurfaceThicknessMain
        '
        Me.mnuEditSurfaceThicknessMain.Index = 1
        ' The key stays with CAD Text, earlier in the menu bar, as on Windows (Mono gives it to the last item naming it).
        'Me.mnuEditSurfaceThicknessMain.Shortcut = System.Windows.Forms.Shortcut.CtrlT
        Me.mnuEditSurfaceThicknessMain.Text = "Edit Surface &Thickness..."
        '
        'mnuEditSurfaceConstructionInformationMain
        '
        Me.mnuEditSurfaceConstructionInformationMain.Index = 2
        ' Ctrl+P opens Project Settings. Windows gives a key to the first menu item that names it, Mono to the last,
        ' so this item, later in the menu bar, would take the key from Project Settings under Mono.
        'Me.mnuEditSurfaceConstructionInformationMain.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.mnuEditSurfaceConstructionInformationMain.Text = "Edit Surface &Construction and Construction Parameters"
        '
        'mnuManuallyDefineExternalAdjacencyMain
        '
        Me.mnuManuallyDefineExternalAdjacencyMain.Index = 3
        Me.mnuManuallyDefineExternalAdjacencyMain.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.mnuManuallyDefineExternalAdjacencyMain.Text = "&Manually Define External Adjacency..."
        '
        'mnuEditFloorHoleAndUnusedAreaMain
        '
        Me.mnuEditFloorHoleAndUnusedAreaMain.Index = 4
        Me.mnuEditFloorHoleAndUnusedAreaMain.Text = "Edit Floor Hole && Unused Area"
        '
        'mnuEditPerimeterLengthMain
        '
        Me.mnuEditPerimeterLengthMain.Index = 5
        Me.mnuEditPerimeterLengthMain.Text = "Edit &Perimeter Length (TEMPORARY!)"
        '
        'mnuSurfacePerimeterLengthToDefaultMain
        '
        Me.mnuSurfacePerimeterLengthToDefaultMain.Index = 6
        Me.mnuSurfacePerimeterLengthToDefaultMain.Text = "Set Perimeter &Length To Use Default"
        '
        'mnuDoor
        '
        Me.mnuDoor.Enabled = False
        Me.mnuDoor.Index = 10
        Me.mnuDoor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditDoorConstructionMain, Me.mnuEditDoorSettingsMain, Me.mnuEditDoorThermalBMain, Me.mnuDeleteDoorMain})
        Me.mnuDoor.Text = "&Door"
        '
        'mnuEditDoorConstructionMain
        '
        Me.mnuEditDoorConstructionMain.Index = 0
        Me.mnuEditDoorConstructionMain.Text = "Edit Door &Construction Type"
        '
        'mnuEditDoorSettingsMain
        '
        Me.mnuEditDoorSettingsMain.Index = 1
        Me.mnuEditDoorSettingsMain.Text = "Edit Door &Settings"
        '
        'mnuEditDoorThermalBMain
        '
        Me.mnuEditDoorThermalBMain.Index = 2
        Me.mnuEditDoorThermalBMain.Text = "Edit Door &Thermal Bridge Settings"
        '
        'mnuDeleteDoorMain
        '
        Me.mnuDeleteDoorMain.Index = 3
        Me.mnuDeleteDoorMain.Text = "&Delete Door"
        '
        'mnuWindow
        '
        Me.mnuWindow.Enabled = False
        Me.mnuWindow.Index = 11
        Me.mnuWindow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditGlassTypeMain, Me.mnuEditWindowSettingsMain, Me.mnuEditWindowAspectRatioMain, Me.mnuEditWindowTHermalBMain, Me.mnuDeleteWindowsMain})
        Me.mnuWindow.Text = "&Window"
        '
        'mnuEditGlassTypeMain
        '
        Me.mnuEditGlassTypeMain.Index = 0
        Me.mnuEditGlassTypeMain.Text = "Edit &Glass Type"
        '
        'mnuEditWindowSettingsMain
        '
        Me.mnuEditWindowSettingsMain.Index = 1
        Me.mnuEditWindowSettingsMain.Text = "Edit Window &Settings"
        '
        'mnuEditWindowAspectRatioMain
        '
        Me.mnuEditWindowAspectRatioMain.Index = 2
        Me.mnuEditWindowAspectRatioMain.Text = "Edit Window &Aspect Ratio"
        '
        'mnuEditWindowTHermalBMain
        '
        Me.mnuEditWindowTHermalBMain.Index = 3
        Me.mnuEditWindowTHermalBMain.Text = "Edit Window &Thermal Bridge Settings"
        '
        'mnuDeleteWindowsMain
        '
        Me.mnuDeleteWindowsMain.Index = 4
        Me.mnuDeleteWindowsMain.Text = "&Delete Window"
        '
        'mnuItemMaintenance
        '
        Me.mnuItemMaintenance.Index = 13
        Me.mnuItemMaintenance.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemMaintenanceShowExeVersionLastSaved})
        Me.mnuItemMaintenance.Text = "MAINTENANCE"
        Me.mnuItemMaintenance.Visible = False
        '
        'mnuItemMaintenanceShowExeVersionLastSaved
        '
        Me.mnuItemMaintenanceShowExeVersionLastSaved.Index = 0
        Me.mnuItemMaintenanceShowExeVersionLastSaved.Text = "Show Version Of Executable Last Saved"
        '
        'mnuItemPayPerClickMaintenance
        '
        Me.mnuItemPayPerClickMaintenance.Index = 14
        Me.mnuItemPayPerClickMaintenance.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemPayPerClickMaintenancePayPerClickBackDoor})
        Me.mnuItemPayPerClickMaintenance.Text = "PAY_PER_CLICK_MAINTENANCE"
        Me.mnuItemPayPerClickMaintenance.Visible = False
        '
        'mnuItemPayPerClickMaintenancePayPerClickBackDoor
        '
        Me.mnuItemPayPerClickMaintenancePayPerClickBackDoor.Index = 0
        Me.mnuItemPayPerClickMaintenancePayPerClickBackDoor.Text = "PAY_PER_CLICK_BACK_DOOR"
        Me.mnuItemPayPerClickMaintenancePayPerClickBackDoor.Visible = False
        '
        'mnuItemLandMarkMaintenance
        '
        Me.mnuItemLandMarkMaintenance.Index = 15
        Me.mnuItemLandMarkMaintenance.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemLandMarkMaintenanceEnvironmentTest})
        Me.mnuItemLandMarkMaintenance.Text = "LANDMARK"
        Me.mnuItemLandMarkMaintenance.Visible = False
        '
        'mnuItemLandMarkMaintenanceEnvironmentTest
        '
        Me.mnuItemLandMarkMaintenanceEnvironmentTest.Index = 0
        Me.mnuItemLandMarkMaintenanceEnvironmentTest.Text = "LANDMARK_ENVIRONMENT_TEST"
        Me.mnuItemLandMarkMaintenanceEnvironmentTest.Visible = False
        '
        'ctxmnuDoor
        '
        Me.ctxmnuDoor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditDoorConstructionType, Me.mnuEditDoorSettings, Me.mnuDoorThermalBridgeSettings, Me.mnuDeleteDoor})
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
        'mnuDeleteDoor
        '
        Me.mnuDeleteDoor.Index = 3
        Me.mnuDeleteDoor.Text = "&Delete Door"
        '
        'ctxmnuWindow
        '
        Me.ctxmnuWindow.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditGlassType, Me.mnuEditWindowSettings, Me.mnuEditWindowAspectRatio, Me.mnuWindowEditThermalBridgeSettings, Me.mnuDeleteWindow})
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
        'mnuDeleteWindow
        '
        Me.mnuDeleteWindow.Index = 4
        Me.mnuDeleteWindow.Text = "&Delete Window"
        '
        'pnlProgressBar
        '
        Me.pnlProgressBar.BackColor = System.Drawing.Color.LightGreen
        Me.pnlProgressBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlProgressBar.Controls.Add(Me.btnCancel)
        Me.pnlProgressBar.Controls.Add(Me.lblProgressBarText)
        Me.pnlProgressBar.Controls.Add(Me.ProgressBar1)
        Me.pnlProgressBar.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlProgressBar.Location = New System.Drawing.Point(160, 340)
        Me.pnlProgressBar.Name = "pnlProgressBar"
        Me.pnlProgressBar.Size = New System.Drawing.Size(680, 50)
        Me.pnlProgressBar.TabIndex = 6
        Me.pnlProgressBar.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(624, 16)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(48, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "STOP"
        '
        'lblProgressBarText
        '
        Me.lblProgressBarText.Location = New System.Drawing.Point(8, 0)
        Me.lblProgressBarText.Name = "lblProgressBarText"
        Me.lblProgressBarText.Size = New System.Drawing.Size(660, 16)
        Me.lblProgressBarText.TabIndex = 2
        Me.lblProgressBarText.Text = "Performing Adjacency Calculation. Please wait...."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 16)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(608, 23)
        Me.ProgressBar1.TabIndex = 1
        '
        'tmrProgress
        '
        '
        'ctxmnuSurfacePart
        '
        Me.ctxmnuSurfacePart.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditSurface_SurfacePart, Me.mnuEditSurfaceThickness_SurfacePart, Me.mnuEditSurfaceConstructionInformation_SurfacePart, Me.mnuManuallyDefineExternalAdjacency_SurfacePart, Me.mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfaceWhole, Me.mnuEditPerimeterLength_SurfacePart, Me.mnuSurfacePartPerimeterLengthToDefault, Me.mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfacePartDEBUGONLY})
        '
        'mnuEditSurface_SurfacePart
        '
        Me.mnuEditSurface_SurfacePart.Index = 0
        Me.mnuEditSurface_SurfacePart.Text = "&Edit Surface..."
        '
        'mnuEditSurfaceThickness_SurfacePart
        '
        Me.mnuEditSurfaceThickness_SurfacePart.Index = 1
        Me.mnuEditSurfaceThickness_SurfacePart.Text = "Edit Surface &Thickness..."
        '
        'mnuEditSurfaceConstructionInformation_SurfacePart
        '
        Me.mnuEditSurfaceConstructionInformation_SurfacePart.Index = 2
        Me.mnuEditSurfaceConstructionInformation_SurfacePart.Text = "Edit Surface &Construction and Construction Parameters For Part X of Surface Y"
        '
        'mnuManuallyDefineExternalAdjacency_SurfacePart
        '
        Me.mnuManuallyDefineExternalAdjacency_SurfacePart.Index = 3
        Me.mnuManuallyDefineExternalAdjacency_SurfacePart.Text = "&Manually Define External Adjacency For Part X of Surface Y..."
        '
        'mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfaceWhole
        '
        Me.mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfaceWhole.Index = 4
        Me.mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfaceWhole.Text = "Edit Floor Hole && Unused Area"
        '
        'mnuEditPerimeterLength_SurfacePart
        '
        Me.mnuEditPerimeterLength_SurfacePart.Index = 5
        Me.mnuEditPerimeterLength_SurfacePart.Text = "Edit &Perimeter Length (TEMPORARY!)"
        '
        'mnuSurfacePartPerimeterLengthToDefault
        '
        Me.mnuSurfacePartPerimeterLengthToDefault.Index = 6
        Me.mnuSurfacePartPerimeterLengthToDefault.Text = "Set Perimeter &Length To Use Default"
        '
        'mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfacePartDEBUGONLY
        '
        Me.mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfacePartDEBUGONLY.Index = 7
        Me.mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfacePartDEBUGONLY.Text = "DEBUG ONLY: Edit Floor Hole && Unused Area For Part X of Surface Y"
        '
        'ctxmnuTSCOnSurface
        '
        Me.ctxmnuTSCOnSurface.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuctxTSCOnSurfaceEditTSCOnSurfaceType, Me.mnuctxTSCOnSurfaceSep, Me.mnuctxTSCOnSurfaceDeleteTSCOnSurface})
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
        'pnlRuler
        '
        Me.pnlRuler.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRuler.BackColor = System.Drawing.Color.White
        Me.pnlRuler.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRuler.Controls.Add(Me.pnlLayer)
        Me.pnlRuler.Location = New System.Drawing.Point(16, 15)
        Me.pnlRuler.Name = "pnlRuler"
        Me.pnlRuler.Size = New System.Drawing.Size(648, 602)
        Me.pnlRuler.TabIndex = 12
        '
        'pnlLayer
        '
        Me.pnlLayer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLayer.BackColor = System.Drawing.Color.Black
        Me.pnlLayer.BackColor2 = System.Drawing.SystemColors.WindowFrame
        Me.pnlLayer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlLayer.Location = New System.Drawing.Point(24, 24)
        Me.pnlLayer.Name = "pnlLayer"
        Me.pnlLayer.Size = New System.Drawing.Size(624, 579)
        Me.pnlLayer.TabIndex = 2
        Me.pnlLayer.TabStop = True
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(992, 674)
        Me.Controls.Add(Me.statbarMain)
        Me.Controls.Add(Me.pnlProgressBar)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.picBackground)
        Me.Controls.Add(Me.tbrMain)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(1000, 720)
        Me.Name = "frmMain"
        Me.Opacity = 0
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.statbarpanMain1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.statbarpanMain2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.statbarpanMain3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.statbarpanMain4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlViews.ResumeLayout(False)
        Me.pnlTreeview.ResumeLayout(False)
        CType(Me.frmMainAxOneWay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl2D.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlProgressBar.ResumeLayout(False)
        Me.pnlRuler.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
