Option Explicit On

Imports System.Drawing.Drawing2D 'Used to change point array Into integer array
Imports ColDetWrapper
Imports O2S.Components.PDFView4NET
Imports System.Drawing.Printing

Partial Public Class frmSurface
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer components placed in this container are disposed together in Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach with Handles clauses. Assigning a new object to one of these
    ''' fields moves those handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents tbrMain As System.Windows.Forms.ToolBar
    Friend WithEvents imglstMain As System.Windows.Forms.ImageList
    Friend WithEvents picBackground As System.Windows.Forms.PictureBox
    Friend WithEvents statbarMain As System.Windows.Forms.StatusBar
    Friend WithEvents statbarpanMain1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents statbarpanMain2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents statbarpanMain3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents btnSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuItemUndo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemRedo As System.Windows.Forms.MenuItem
    Friend WithEvents btnUndo As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnRedo As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnSep4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnSelect As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnMove As System.Windows.Forms.ToolBarButton
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents btnZoomIn As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnZoomOut As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem

#Region "Class Level Variables"
    Dim m_bDirty As Boolean = False 'Boolean True if modifications have been made
    ''' <summary>
    ''' Each form instance has its own undo and redo history, so history from one surface editor
    ''' does not carry into another.
    ''' </summary>
    Dim m_UndoRedo As New clsUndoRedo

    'Booleans which determine Create Opening States
    Dim m_bRectangularOpeningCreateState As Boolean = False
    Dim m_bFreehandOpeningCreateState As Boolean = False

    ''' <summary>
    ''' This is kept apart from the rectangular and freehand create states above, which say which
    ''' kind of shape is being drawn.
    ''' </summary>
    Dim m_bOpeningCreateDragState As Boolean = False

    'Booleans which determine Create TSCOnSurface States
    Dim m_bRectangularTSCCreateState As Boolean = False
    Dim m_bFreehandTSCCreateState As Boolean = False

    ''' <summary>
    ''' This is the drag flag for TSC creation. It is separate from the opening drag flag, so the
    ''' two creation flows do not share state.
    ''' </summary>
    Dim m_bTSCCreateDragState As Boolean = False

    Dim m_drawRubber As clsDrawRectangle

    'Freehand opening creation-related declarations...
    Dim m_FreehandOpeningConstruction As clsFreehandOpeningConstruction

    'Freehand TSCOnSurface creation-related declarations...
    Dim m_FreehandTSCConstruction As clsFreehandTSCConstruction

    ''' <summary>
    ''' Until it is assigned, this holds Selection, the first enum member with value 0.
    ''' </summary>
    Dim m_CurrentMode As enumMode


    Dim m_Cursor As System.Windows.Forms.Cursor

    Dim m_pointMouseVertex As PointF
    ''' <summary>
    ''' Each kind of opening drag (vertex, side or whole opening) has its own flag. All three start
    ''' False.
    ''' </summary>
    Dim m_bMovingVertex As Boolean = False
    Dim m_bMovingSide As Boolean = False
    Dim m_bMovingOpening As Boolean = False


    ''' <summary>
    ''' TSCs have their own set of move flags, parallel to the opening flags, so a TSC drag and an
    ''' opening drag are tracked separately.
    ''' </summary>
    Dim m_bMovingTSCVertex As Boolean = False
    Dim m_bMovingTSCSide As Boolean = False
    Dim m_bMovingTSC As Boolean = False


    ''' <summary>
    ''' The form owns this instance and disposes it in Dispose.
    ''' </summary>
    Private SurfaceTransforms As New clsTransforms 'transforms and zooming

    Dim m_Grid As New clsGrid
    ''' <summary>
    ''' This is public and defaults to True, so the ruler is on unless code outside this form turns
    ''' it off.
    ''' </summary>
    Public m_UseRuler As Boolean = True

    Dim m_Zone As clsZone 'Current Zone object being edited
    Dim m_Surface As clsSurface
    Dim m_Face As clsFace

    Dim m_SurfaceNumber As Integer

    ''' <summary>
    ''' Both sizes are in metres, held as Single.
    ''' </summary>
    Private m_HeightInMetres As Single
    Private m_WidthInMetres As Single

    ''' <summary>
    ''' The form owns this polygon and disposes it in Dispose. It is Nothing until it is assigned.
    ''' </summary>
    Private m_PolygonSurface As clsPolygonSurface

    ''' <summary>
    ''' This holds Nothing until the surface is loaded, so any code reading it before then must
    ''' check for Nothing.
    ''' </summary>
    Private m_SurfacePoints() As PointF 'Array of Points defining the surface

    'This Boolean variable declared to override the error encounted when
    ' UpdateValidity is called from inside the method Load_Opening_Into_ListSurface().
    'To discover the resposible statement, comment out the statements in the frmMain_Load() method.
    Private m_UpdateValidity As Boolean = False 'Boolean to hold the setting of the variable g_Project.bValidation 

    'Clipboard to store Opening object that is copied
    Private m_CopiedOpening As clsOpening = Nothing

    'Point to hold coordinates of pasting location
    Dim m_PastingPanelPoint As PointF

    'Variables to store the dragging state and the Selected Seperation Line
    Dim m_IsDraggingLine As Boolean = False
    ''' <summary>
    ''' Nothing means that no separation line is currently selected.
    ''' </summary>
    Dim m_SelectedSeperationLine As clsSurfaceSeperationLine = Nothing

    'Variable to store selected SurfacePart when the SurfacePartMove mode is enabled
    Dim m_SelectedSurfacePart As clsSurfacePart = Nothing

    ''' <summary>
    ''' All of these surface part flags start False for each new editor instance.
    ''' </summary>
    Dim m_OriginalSurface_Surface_Parts_Existing As Boolean = False
    Dim m_CurrentSurface_Parts_Entered As Boolean = False
    Dim m_CurrentSurface_Parts_Changed As Boolean = False
    Dim m_CurrentSurface_Parts_Removed As Boolean = False
    Dim m_AdjacenciesToBeClearedSurfacePartChanges As Boolean = False


#End Region

#Region "Windows Form Designer generated code"
    ''' <summary>
    ''' The order matters: controls are built first, then help is wired up, then Initialise loads
    ''' the zone and surface. Initialise can therefore rely on every designer control already
    ''' existing.
    ''' </summary>
    Public Sub New(ByVal iSurfaceNumber As Integer, ByRef pZone As clsZone)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' HelpProvider1 is created inside InitializeComponent, so this line must stay after that
        ' call or it will fail on a Nothing reference.
        HelpProvider1.HelpNamespace = GetHelpNamespace()

        'Call Initialise() rather than frmMenu_Load as this is a child form
        Initialise(iSurfaceNumber, pZone)

    End Sub

    ''' <summary>
    ''' Dispose(True) also releases the transforms and polygon surface objects this form owns. Both
    ''' references are set to Nothing afterwards, so a second Dispose call finds Nothing and skips
    ''' them.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()

                If SurfaceTransforms Is Nothing = False Then
                    SurfaceTransforms.Dispose()
                End If
                ' Clearing the reference means a repeated Dispose never calls Dispose on the same
                ' transforms object twice.
                SurfaceTransforms = Nothing

                If Not (m_PolygonSurface Is Nothing) Then
                    m_PolygonSurface.Dispose()
                End If
                m_PolygonSurface = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region
End Class
