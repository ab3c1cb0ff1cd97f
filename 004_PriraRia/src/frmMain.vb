' Declares the main window's controls and the editing state the form keeps between events. Toolbar
' buttons, menus, context menus, panels, timers and dialogs sit beside flags and values for the
' current mode, copied layers and zones, per-view transforms, CAD, PDF and picture display,
' measuring and compliance work. Every control field is WithEvents, so methods of the class can
' attach handlers with Handles clauses, and replacing a field's object moves those handlers to the
' new one. The state fields have no initialisers, so each holds its type's default until code
' assigns it. A declared kernel32 entry point lets the form change its own process's working set.
Option Strict Off
Option Explicit On

Imports System.ComponentModel

Imports Tao.OpenGl
Imports Tao.Platform.Windows

Imports ADOX
Imports ADODB
Imports C1.Win.C1FlexGrid

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Typed as the IContainer interface and starting as Nothing until assigned; disposing a
	''' Container disposes every component that was added to it.
	''' </summary>
	Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public members of a Friend class are reachable from any code in the same assembly but not
    ''' from outside it. Because each control field is WithEvents, VB wraps it in a property.
    ''' Setting it to a new object detaches Handles-clause handlers from the old instance and
    ''' attaches them to the new one, and setting it to Nothing leaves them detached.
    ''' </summary>
    Public WithEvents tbrMain As System.Windows.Forms.ToolBar
    ''' <summary>
    ''' ToolBarButton has no Click event of its own: clicks arrive through the owning ToolBar's
    ''' ButtonClick event, whose arguments carry the button that was pressed, so one handler on
    ''' tbrMain tells the buttons apart.
    ''' </summary>
    Public WithEvents btnNew As System.Windows.Forms.ToolBarButton
    Public WithEvents imglstMain As System.Windows.Forms.ImageList
    Public WithEvents btnOpen As System.Windows.Forms.ToolBarButton
    Public WithEvents btnSave As System.Windows.Forms.ToolBarButton
    Public WithEvents btnSep1 As System.Windows.Forms.ToolBarButton
    Public WithEvents btnAbout As System.Windows.Forms.ToolBarButton
    Public WithEvents picBackground As System.Windows.Forms.PictureBox
    Public WithEvents statbarMain As System.Windows.Forms.StatusBar
    Public WithEvents statbarpanMain1 As System.Windows.Forms.StatusBarPanel
    Public WithEvents statbarpanMain2 As System.Windows.Forms.StatusBarPanel
    Public WithEvents statbarpanMain3 As System.Windows.Forms.StatusBarPanel
    Public WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Public WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents btnSep2 As System.Windows.Forms.ToolBarButton
    Public WithEvents btnCalculate As System.Windows.Forms.ToolBarButton
    Public WithEvents btnUndo As System.Windows.Forms.ToolBarButton
    Public WithEvents btnRedo As System.Windows.Forms.ToolBarButton
    Public WithEvents btnSep3 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch controls
    ''' directly. A slow handler delays later ticks rather than running alongside them.
    ''' </summary>
    Public WithEvents tmrFade As System.Windows.Forms.Timer
    Public WithEvents btnSep4 As System.Windows.Forms.ToolBarButton
    Public WithEvents btnSelect As System.Windows.Forms.ToolBarButton
    Public WithEvents btnMove As System.Windows.Forms.ToolBarButton
    Public WithEvents btnSep5 As System.Windows.Forms.ToolBarButton
    Public WithEvents pnlMain As System.Windows.Forms.Panel
    Public WithEvents tvBuilding As System.Windows.Forms.TreeView
    Public WithEvents imglstTreeview As System.Windows.Forms.ImageList
    ''' <summary>
    ''' A ContextMenu appears only when it is assigned to a control's ContextMenu property or when
    ''' code calls Show with a control and a position. Its Popup event fires before the items are
    ''' displayed, which lets items be enabled or hidden for the clicked object.
    ''' </summary>
    Public WithEvents ctxmnuBuilding As System.Windows.Forms.ContextMenu
    Public WithEvents mnuAddLayer As System.Windows.Forms.MenuItem
    Public WithEvents ctxmnuLayer As System.Windows.Forms.ContextMenu
    Public WithEvents mnuRemoveLayer As System.Windows.Forms.MenuItem
    Public WithEvents ctxmnuZone As System.Windows.Forms.ContextMenu
    Public WithEvents mnuEditZone As System.Windows.Forms.MenuItem
    Public WithEvents btnSep6 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Zoom, grid, compass and similar commands exist both as toolbar buttons and as menu items.
    ''' Each is its own field with its own event source, so one handler serves both only if its
    ''' Handles clause names both, or if one handler calls the other.
    ''' </summary>
    Public WithEvents btnZoomIn As System.Windows.Forms.ToolBarButton
    Public WithEvents btnZoomOut As System.Windows.Forms.ToolBarButton
    Public WithEvents btnProjectSettings As System.Windows.Forms.ToolBarButton
    Public WithEvents btnSep7 As System.Windows.Forms.ToolBarButton
    Public WithEvents btnGrid As System.Windows.Forms.ToolBarButton
    Public WithEvents btnRectangularZone As System.Windows.Forms.ToolBarButton
    Public WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Public WithEvents btnFreehandZone As System.Windows.Forms.ToolBarButton
    Public WithEvents mnuConfigureShadowLayer2 As System.Windows.Forms.MenuItem
    Public WithEvents imgListButtons As System.Windows.Forms.ImageList
    ''' <summary>
    ''' The four pan controls are plain Buttons rather than ToolBarButtons, so each raises its own
    ''' Click event instead of going through tbrMain.
    ''' </summary>
    Public WithEvents btnPanDown As System.Windows.Forms.Button
    Public WithEvents btnSep8 As System.Windows.Forms.ToolBarButton
    Public WithEvents btnCompass As System.Windows.Forms.ToolBarButton
    Public WithEvents btnSep9 As System.Windows.Forms.ToolBarButton
    Public WithEvents mnuCopyLayer As System.Windows.Forms.MenuItem
    Public WithEvents mnuPasteLayer As System.Windows.Forms.MenuItem
    Public WithEvents mnuCopyZone As System.Windows.Forms.MenuItem
    Public WithEvents mnuPasteZone As System.Windows.Forms.MenuItem
    Public WithEvents mnuDeleteZone As System.Windows.Forms.MenuItem
    Public WithEvents btnSep10 As System.Windows.Forms.ToolBarButton
    Public WithEvents btnCAD As System.Windows.Forms.ToolBarButton
    Public WithEvents btnSep11 As System.Windows.Forms.ToolBarButton
    Public WithEvents btnDisplayOrigin As System.Windows.Forms.ToolBarButton
    Public WithEvents statbarpanMain4 As System.Windows.Forms.StatusBarPanel
    Public WithEvents mnuRotateZone As System.Windows.Forms.MenuItem
    Public WithEvents MenuItem10 As System.Windows.Forms.MenuItem
	Public WithEvents pnlButtons As System.Windows.Forms.Panel
    Public WithEvents btnProjectWizard As System.Windows.Forms.Button
    Public WithEvents btnConfigureWallConstructions As System.Windows.Forms.Button
    Public WithEvents btnConfigureHVACTypes As System.Windows.Forms.Button
    Public WithEvents btnConfigureGlassTypes As System.Windows.Forms.Button
    Public WithEvents btnConfigureDoorConstructions As System.Windows.Forms.Button
    Public WithEvents btnConfigureRoofSettings As System.Windows.Forms.Button
    Public WithEvents btnConfigureFloorCeilingConstructions As System.Windows.Forms.Button
    Public WithEvents btnFormProjectSettings As System.Windows.Forms.Button
    Public WithEvents btnFormCalculate As System.Windows.Forms.Button
    Public WithEvents imgLstFormButtons As System.Windows.Forms.ImageList
    Public WithEvents btnBuildingGeometry As System.Windows.Forms.Button
    Public WithEvents btnConfigureCHP As System.Windows.Forms.Button
    Public WithEvents btnConfigureDHWTypes As System.Windows.Forms.Button
    Public WithEvents mnuEditZoneDHWSettings As System.Windows.Forms.MenuItem
    Public WithEvents btnConfigureRenewables As System.Windows.Forms.Button
    Public WithEvents btnPanRight As System.Windows.Forms.Button
    Public WithEvents btnPanLeft As System.Windows.Forms.Button
    Public WithEvents btnPanUp As System.Windows.Forms.Button
    Public WithEvents pnlRuler As CustomPanel
    Public WithEvents pnlLayer As CustomPanel
    Public WithEvents pnl2D As System.Windows.Forms.Panel
    Public WithEvents mnuEditZoneIn3D As System.Windows.Forms.MenuItem
    Public WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Public WithEvents imglstFormButtons2 As System.Windows.Forms.ImageList
    Public WithEvents pnlViews As System.Windows.Forms.Panel
    Public WithEvents Splitter1 As System.Windows.Forms.Splitter
    Public WithEvents pnlTreeview As System.Windows.Forms.Panel
    Public WithEvents btnUpdateAdjacencies As System.Windows.Forms.ToolBarButton
    Public WithEvents tmr3D As System.Windows.Forms.Timer
    Public WithEvents ctxmnuSurface As System.Windows.Forms.ContextMenu
    Public WithEvents mnuEditSurface As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditSurfaceConstructionInformation As System.Windows.Forms.MenuItem
    Public WithEvents ctxmnuMultiZone As System.Windows.Forms.ContextMenu
    Public WithEvents mnuCopyZones As System.Windows.Forms.MenuItem
    Public WithEvents mnuDeleteZones As System.Windows.Forms.MenuItem
    Public WithEvents btnRoof As System.Windows.Forms.ToolBarButton
    Public WithEvents btnSep12 As System.Windows.Forms.ToolBarButton
    Public WithEvents mnuCopyZoneAttributes As System.Windows.Forms.MenuItem
    Public WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Public WithEvents mnuPasteZoneAttributes As System.Windows.Forms.MenuItem
    Public WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Public WithEvents mnuPasteZoneAttributesMulti As System.Windows.Forms.MenuItem
    Public WithEvents ctxmnuAdjacency As System.Windows.Forms.ContextMenu
    Public WithEvents mnuEditAdjacency As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditSurfaceThickness As System.Windows.Forms.MenuItem
    Public WithEvents mnuManuallyDefineExternalAdjacency As System.Windows.Forms.MenuItem
    Public WithEvents mnuMergeSplit As System.Windows.Forms.MenuItem
    Public WithEvents mnuRemoveMerge As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditZoneHVACSettings As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditFloorHoleAndUnusedArea As System.Windows.Forms.MenuItem
    Public WithEvents mnuPasteZoneOnZone As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Unlike the Public items, these Private menu items and separators can be reached only from
    ''' inside this class.
    ''' </summary>
    Private WithEvents mnuPasteZoneOnZoneSep As System.Windows.Forms.MenuItem
    Private WithEvents mnuPasteZoneOnZoneMultiSep As System.Windows.Forms.MenuItem
    Private WithEvents mnuPasteZoneOnZoneMulti As System.Windows.Forms.MenuItem
    Public WithEvents btnMeasureDistance As System.Windows.Forms.ToolBarButton
    Public WithEvents mnuFile As System.Windows.Forms.MenuItem
    Public WithEvents mnuitemNew As System.Windows.Forms.MenuItem
    Public WithEvents mnuitemOpen As System.Windows.Forms.MenuItem
	Public WithEvents mnuItemSave As System.Windows.Forms.MenuItem
    Public WithEvents mnuitemSaveAs As System.Windows.Forms.MenuItem
    Public WithEvents mnuitemClose As System.Windows.Forms.MenuItem
    Public WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemRecentFiles As System.Windows.Forms.MenuItem
    Public WithEvents mnuRecent1 As System.Windows.Forms.MenuItem
    Public WithEvents mnuRecent2 As System.Windows.Forms.MenuItem
    Public WithEvents mnuRecent3 As System.Windows.Forms.MenuItem
    Public WithEvents mnuRecent4 As System.Windows.Forms.MenuItem
    Public WithEvents mnuRecent5 As System.Windows.Forms.MenuItem
    Public WithEvents mnuRecent6 As System.Windows.Forms.MenuItem
    Public WithEvents mnuRecent7 As System.Windows.Forms.MenuItem
    Public WithEvents mnuRecent8 As System.Windows.Forms.MenuItem
    Public WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemUndo As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemRedo As System.Windows.Forms.MenuItem
    Public WithEvents mnuProject As System.Windows.Forms.MenuItem
	Public WithEvents mnuProjectWizard As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Public WithEvents mnuProjectSettings As System.Windows.Forms.MenuItem
    Public WithEvents mnuUpdateAdjacencies As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Public WithEvents mnuGlobalWindowsSettings As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Public WithEvents mnu3DView As System.Windows.Forms.MenuItem
    Public WithEvents mnuBuilding As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditWallConstructions As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditFloorCeilingConstructions As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditDoorConstructions As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditGlassTypes As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditRoof As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditHVACTypes As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditDHWTypes As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditCHP As System.Windows.Forms.MenuItem
    Public WithEvents mnuRenewables As System.Windows.Forms.MenuItem
    Public WithEvents mnuConfigureSES As System.Windows.Forms.MenuItem
    Public WithEvents mnuConfigurePVS As System.Windows.Forms.MenuItem
    Public WithEvents mnuConfigureWindGen As System.Windows.Forms.MenuItem
    Public WithEvents mnu2DView As System.Windows.Forms.MenuItem
    Public WithEvents mnuPlanView As System.Windows.Forms.MenuItem
    Public WithEvents mnuLeftView As System.Windows.Forms.MenuItem
    Public WithEvents mnuFrontView As System.Windows.Forms.MenuItem
    Public WithEvents mnuRightView As System.Windows.Forms.MenuItem
    Public WithEvents mnuBackview As System.Windows.Forms.MenuItem
    Public WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Public WithEvents mnuConfigureShadowLayer As System.Windows.Forms.MenuItem
    Public WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Public WithEvents mnuSelectionMode As System.Windows.Forms.MenuItem
    Public WithEvents mnuCreateRectangularZoneMode As System.Windows.Forms.MenuItem
    Public WithEvents mnuCreateFreehandZoneMode As System.Windows.Forms.MenuItem
    Public WithEvents mnuCreateRoofMode As System.Windows.Forms.MenuItem
    Public WithEvents mnuMoveResize As System.Windows.Forms.MenuItem
    Public WithEvents mnuMeasureDistance As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemDisplayOrigin As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemUseGrid As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemGridDots As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemGridLines As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemGridDashedLines As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Public WithEvents mnuZoomIn As System.Windows.Forms.MenuItem
    Public WithEvents mnuZoomOut As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Public WithEvents mnuTools As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemCalculate As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemCompass As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemOptions As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Public WithEvents mnuitemAbout As System.Windows.Forms.MenuItem
    Public WithEvents mnuitemSFOnTheWeb As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' MainMenu and MenuItem are the older Windows Forms menu classes; a MainMenu is shown only
    ''' once it is assigned to the form's Menu property.
    ''' </summary>
    Public WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Public WithEvents mnuitemUseIntellisnap As System.Windows.Forms.MenuItem
    Public WithEvents btnIntellisnap As System.Windows.Forms.ToolBarButton
    Public WithEvents GridSeperator As System.Windows.Forms.ToolBarButton
    Public WithEvents ctxmnuDoor As System.Windows.Forms.ContextMenu
    Public WithEvents mnuEditDoorConstructionType As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditDoorSettings As System.Windows.Forms.MenuItem
    Public WithEvents mnuDoorThermalBridgeSettings As System.Windows.Forms.MenuItem
    Public WithEvents ctxmnuWindow As System.Windows.Forms.ContextMenu
    Public WithEvents mnuEditGlassType As System.Windows.Forms.MenuItem
	Public WithEvents mnuEditWindowSettings As System.Windows.Forms.MenuItem
	Public WithEvents mnuWindowEditThermalBridgeSettings As System.Windows.Forms.MenuItem
	Public WithEvents mnuZoomPanMode As System.Windows.Forms.MenuItem
    Public WithEvents mnuZoomExtents As System.Windows.Forms.MenuItem
    Public WithEvents mnuPanOrigin As System.Windows.Forms.MenuItem
    Public WithEvents btnShowResults As System.Windows.Forms.ToolBarButton
	Public WithEvents mnuSurface As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditSurfaceMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditSurfaceThicknessMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditSurfaceConstructionInformationMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuManuallyDefineExternalAdjacencyMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditFloorHoleAndUnusedAreaMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditZoneIn3DMain As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditZoneMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditZoneHVACSettingsMain As System.Windows.Forms.MenuItem
    Private WithEvents mnuEditZoneDHWSettingsMain As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    Public WithEvents mnuCopyZoneMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuDeleteZoneMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuRotateZoneMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuCopyZoneAttributesMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuPasteZoneAttributesMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuMergeZoneMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuRemoveMergeMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuZone As System.Windows.Forms.MenuItem
    Public WithEvents mnuMergeZone As System.Windows.Forms.MenuItem
    Public WithEvents btnTestCompliance As System.Windows.Forms.Button
	Public WithEvents btnSep14 As System.Windows.Forms.ToolBarButton
	Public WithEvents btnEditSurface As System.Windows.Forms.ToolBarButton
    Public WithEvents mnuCAD As System.Windows.Forms.MenuItem
    Public WithEvents mnuCADOptions As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemAttachCAD As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemDetachCAD As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemViewCADFile As System.Windows.Forms.MenuItem
	Public WithEvents mnuCADTextOn As System.Windows.Forms.MenuItem
    Public WithEvents mnuPasteZoneMain As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Public WithEvents pnlProgressBar As System.Windows.Forms.Panel
    ''' <summary>
    ''' ProgressBar.Value must stay within Minimum and Maximum inclusive. For example, with the
    ''' range 0 to 100, setting 101 throws ArgumentOutOfRangeException rather than clamping.
    ''' </summary>
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents lblProgressBarText As System.Windows.Forms.Label
    Public WithEvents tmrProgress As System.Windows.Forms.Timer
    Public WithEvents mnuConfigureZones As System.Windows.Forms.MenuItem
    Public WithEvents btnConfigZones As System.Windows.Forms.Button
    Public WithEvents mnuEditGlassTypeMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditWindowSettingsMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditWindowTHermalBMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditDoorConstructionMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditDoorSettingsMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditDoorThermalBMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuWindow As System.Windows.Forms.MenuItem
    Public WithEvents mnuDeleteWindowsMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuDoor As System.Windows.Forms.MenuItem
    Public WithEvents mnuDeleteDoorMain As System.Windows.Forms.MenuItem
    Public WithEvents mnuDeleteDoor As System.Windows.Forms.MenuItem
    Public WithEvents mnuDeleteWindow As System.Windows.Forms.MenuItem
	Private WithEvents mnuShowHistoricResults As MenuItem
	Public WithEvents mnuItemTestCompliance As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Public WithEvents mnuDisplayHelp As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Public WithEvents mnuMoveZone As System.Windows.Forms.MenuItem
    Public WithEvents mnuMoveZones As System.Windows.Forms.MenuItem
    Public WithEvents mnuMoveZonesMain As System.Windows.Forms.MenuItem
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents mnuItemTestingSeparator As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemTesting As System.Windows.Forms.MenuItem
    Public WithEvents mnuSurfaceShowFacePointsDEBUGONLY As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemProjectViewLog As System.Windows.Forms.MenuItem
	
    ''' <summary>
    ''' As a WithEvents field, this control's events can be handled with Handles clauses in the same
    ''' way as those of the Windows Forms controls above.
    ''' </summary>
    Public WithEvents frmMainAxOneWay As AxOneWayX.AxOneWay

    Public WithEvents btnRec As System.Windows.Forms.Button
    Public WithEvents btnEPBDAudit As System.Windows.Forms.Button
    Private WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemProjectEPBDAudit As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemProjectRecommendations As System.Windows.Forms.MenuItem
    Public WithEvents ctxmnuSurfacePart As System.Windows.Forms.ContextMenu
    Public WithEvents mnuEditSurfaceConstructionInformation_SurfacePart As System.Windows.Forms.MenuItem
    Public WithEvents mnuManuallyDefineExternalAdjacency_SurfacePart As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditSurfaceThickness_SurfacePart As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditSurface_SurfacePart As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfacePartDEBUGONLY As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfaceWhole As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditZoneViaDimensions As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditZoneViaDimensionsMain As System.Windows.Forms.MenuItem
    Public WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Public WithEvents mnuItemLANSettings As MenuItem
    Public WithEvents mnuItemMaintenance As MenuItem
    Public WithEvents mnuItemMaintenanceShowExeVersionLastSaved As MenuItem
    Public WithEvents mnuItemCCOnTheWeb As MenuItem
    Public WithEvents mnuItemPayPerClickMaintenance As MenuItem
    Public WithEvents mnuItemPayPerClickMaintenancePayPerClickBackDoor As MenuItem
    Public WithEvents mnuItemCCeShop As MenuItem
	Public WithEvents ctxmnuTSCOnSurface As ContextMenu
	Public WithEvents mnuctxTSCOnSurfaceEditTSCOnSurfaceType As MenuItem
	Private WithEvents mnuctxTSCOnSurfaceSep As MenuItem
	Public WithEvents mnuctxTSCOnSurfaceDeleteTSCOnSurface As MenuItem
	Public WithEvents mnuEditWindowAspectRatioMain As MenuItem
	Public WithEvents mnuEditWindowAspectRatio As MenuItem
	Public WithEvents mnuEditPerimeterLength As MenuItem
	Public WithEvents mnuEditPerimeterLength_SurfacePart As MenuItem
	Public WithEvents mnuEditPerimeterLengthMain As MenuItem
    Private WithEvents mnuctxZoneSep2 As MenuItem
    Private WithEvents mnuZoneSurfacesPerimeterLengthToDefault As MenuItem
    Private WithEvents MenuItem32 As MenuItem
    Public WithEvents mnuZoneSurfacesPerimeterLengthToDefaultMain As MenuItem
    Private WithEvents mnuSurfacePerimeterLengthToDefault As MenuItem
    Public WithEvents mnuSurfacePerimeterLengthToDefaultMain As MenuItem
    Private WithEvents mnuSurfacePartPerimeterLengthToDefault As MenuItem
    Public WithEvents mnuItemLandMarkMaintenance As MenuItem
    Private WithEvents MenuItem34 As MenuItem
    Public WithEvents mnuItemAttachPDF As MenuItem
    Public WithEvents mnuItemDetachPDF As MenuItem
    Public WithEvents mnuItemViewPDFFile As MenuItem
    Public WithEvents mnuPDFOptions As MenuItem
    Private WithEvents MenuItem35 As MenuItem
    Public WithEvents mnuItemAttachPicture As MenuItem
    Public WithEvents mnuItemDetachPicture As MenuItem
    Public WithEvents mnuItemViewPicture As MenuItem
    Public WithEvents mnuPictureOptions As MenuItem
    Public WithEvents btnPDF As ToolBarButton
    Public WithEvents btnPicture As ToolBarButton
	Public WithEvents mnuConfigureSolarCollectors As MenuItem
    Public WithEvents mnuItemLandMarkMaintenanceEnvironmentTest As MenuItem

	''' <summary>
	''' From here on, no field has an initialiser. Booleans start False, numbers 0, enums at the
	''' member valued 0, PointF at (0,0), and strings and object references at Nothing. Code that
	''' reads a field before assigning it sees these defaults.
	''' </summary>
	Private m_bOverTreeView As Boolean
	Private m_bOver2DPanel As Boolean
	''' <summary>
	''' An ArrayList stores its items as Object. With Option Strict Off, code can call members on an
	''' item without a cast, so an item of the wrong type fails only at run time with a cast or
	''' missing-member error. The field starts as Nothing, so Add or Count before a list is assigned
	''' throws NullReferenceException.
	''' </summary>
	Private HPGLExt As ArrayList
	Private m_bCreatingFreehandZoneNow As Boolean
	Private m_bProjectOpen As Boolean
	Private m_bDirty As Boolean
	Private m_bRectangularZoneCreateState As Boolean
	Private m_bRoofCreateState As Boolean
	Private m_bZoneCreateDragState As Boolean
	Private m_drawRubber As clsDrawRectangle
	Private m_DrawSelectNet As clsDrawRectangle
	Private m_FreehandZoneConstruction As clsFreehandZoneConstruction
	''' <summary>
	''' An enum field starts at the underlying value 0. The form's initial mode is therefore
	''' whichever enumMode member is numbered 0, or an unnamed 0 if the enum declares none.
	''' </summary>
	Private m_CurrentMode As enumMode
	Private m_Cursor As Cursor
	Private m_bMovingZone As Boolean
	Private m_CopiedLayer As clsLayer
	''' <summary>
	''' Like HPGLExt, this list holds Object items and starts as Nothing, so emptiness and absence
	''' are different states: Nothing has no Count, while an assigned empty list has Count 0.
	''' </summary>
	Private m_CopiedZones As ArrayList
	''' <summary>
	''' Unlike the other copied-object fields, this one is Public, so any type in the assembly can
	''' read or replace it.
	''' </summary>
	Public m_CopiedZoneForAttributes As clsZone
	''' <summary>
	''' Five separate transform fields, one for each of the plan, left, front, right and back names
	''' used by the view menu items above. Each starts as Nothing until assigned.
	''' </summary>
	Private m_PlanTransforms As clsTransforms
	Private m_LeftTransforms As clsTransforms
	Private m_FrontTransforms As clsTransforms
	Private m_RightTransforms As clsTransforms
	Private m_BackTransforms As clsTransforms
	Private m_Grid As clsGrid
	Private m_UseRuler As Boolean
	Private m_ViewCAD As Boolean
	Private m_ViewPDF As Boolean
	Private m_ViewPicture As Boolean
	''' <summary>
	''' Single keeps about seven significant digits. Near 10000 the gap between adjacent values is
	''' 2^-10, about 0.00098, so 10000.0004 is stored as 10000.0, and sums of many small extents can
	''' drift by that much.
	''' </summary>
	Private m_CADWorldWidthInMetres As Single
	Private m_CADWorldHeightInMetres As Single
	Private m_frectExtentsCAD As CADImport.DRect
	Private m_DisplayOrigin As Boolean
	Private m_bRefreshProjectButtons As Boolean
	Private m_bSelectedZonesCopied As Boolean
	''' <summary>
	''' PointF is a structure, so assignment copies its two coordinates and the field can never be
	''' Nothing. An unset point reads as (0,0), the same as a real point at the origin, so telling
	''' "not yet set" apart needs a separate flag such as m_bCopyAndPastePointSet below rather than
	''' the point's value.
	''' </summary>
	Private m_PastingPanelPoint As PointF
	Private m_KeyPressPastingPanelPoint As PointF
	Private m_CopyPoint As PointF
	Private m_ctxMnuPoint As PointF
	Private m_RecentFileList As clsRecentFileList
	Private m_UndoRedo As clsUndoRedo
	''' <summary>
	''' GraphicsPath implements IDisposable and wraps a native GDI+ path. A path that is replaced
	''' here releases its native memory promptly only if Dispose is called on it; otherwise it waits
	''' for finalisation.
	''' </summary>
	Private m_gPathSelectNetRubberBand As System.Drawing.Drawing2D.GraphicsPath
	Private m_LastSelectedSingleZone As clsZone
	Private m_bEditZoneThroughDoubleClick As Boolean
	Private m_bUpdateRuler As Boolean
	Private m_bMeasureInProgress As Boolean
	''' <summary>
	''' The start and current measuring points are PointF values paired with m_bMeasureInProgress.
	''' Both read (0,0) until assigned, so only the flag shows whether they hold a measurement.
	''' </summary>
	Private m_MeasureStartPointAbstract As PointF
	Private m_MeasureCurrentPointAbstract As PointF
	Private m_ptend As PointF
	Private m_cZone As clsZone
	Private m_TSCOnSurfaceNodeName As String
	Private m_OpeningNodeName As String
	''' <summary>
	''' Starts at 0, which is also the first index of any zero-based collection, so the value alone
	''' does not show whether a surface has been chosen.
	''' </summary>
	Private m_iSurfaceNumber As Integer
	Private m_sZoneName As String
	Private m_Surface As clsSurface
	Private m_Face As clsFace
	Private m_ZoomPanPosition As PointF
	''' <summary>
	''' With Option Strict Off, a Double can be assigned here without a cast. VB rounds to the
	''' nearest integer and sends halves to the even neighbour, so 1.5 is stored as 2 and 2.5 is
	''' also stored as 2; fractional zoom steps are lost.
	''' </summary>
	Private m_CurrentZoomScale As Integer
	Private m_bCopyAndPastePointSet As Boolean
	''' <summary>
	''' VB identifiers are case-insensitive, so this Public field has the same name as its type. It
	''' starts as Nothing, and any code in the assembly can assign or clear it.
	''' </summary>
	Public frmzoneconfig As frmZoneConfig
	Private m_InCalculateComplianceCalculation As clsCounter
	Private m_InUpdateAdjacenciesCalculation As clsCounter
	Private m_NumberOfTicks As Integer
	Private m_bComplianceMode As Boolean
	Private m_sTitle As String
	''' <summary>
	''' As a Const, 12 is substituted wherever the name is used and cannot change at run time. As a
	''' divisor, VB's / gives a Double (6 / 12 = 0.5), while \ truncates to an Integer (6 \ 12 = 0).
	''' </summary>
	Private Const NO_OF_CALCULATE_COMPLIANCE_OPERATIONS As Integer = 12

	''' <summary>
	''' Declare binds this kernel32 function by name when it is first called, so a missing entry
	''' point fails at that call rather than at load. Ansi affects only string arguments, and this
	''' signature has none. Passing -1 for both sizes asks Windows to remove as many pages as it can
	''' from the working set; the pages are not freed and return when touched. A zero result means
	''' failure, and because VB Declare records the last Win32 error, Marshal.GetLastWin32Error can
	''' read the cause.
	''' </summary>
	Private Declare Ansi Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal hProcess As IntPtr, ByVal dwMinimumWorkingSetSize As Integer, ByVal dwMaximumWorkingSetSize As Integer) As Integer
End Class
