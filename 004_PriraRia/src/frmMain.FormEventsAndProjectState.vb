Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ''' <summary>
    ''' A project file is either the compressed .ccz or the older uncompressed .ccp.
    ''' </summary>
    Private Enum eLoadFromFile
        ProjectFileUnzipped
        ProjectFileZipped
    End Enum

    ''' <summary>
    ''' Set when the main window is made; AboutBox reads the reference tables through it.
    ''' </summary>
    Friend Shared mobjInfoChecker As clsInfoChecker

#End Region

#Region "Windows Form Designer generated code "

    ''' <summary>
    ''' The five view transforms, the grid and the two calculation counters are made before
    ''' InitializeComponent, because the Resize and Paint handlers that the designer's layout
    ''' already raises read them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        m_PlanTransforms = New clsTransforms
        m_LeftTransforms = New clsTransforms
        m_FrontTransforms = New clsTransforms
        m_RightTransforms = New clsTransforms
        m_BackTransforms = New clsTransforms
        m_Grid = New clsGrid
        m_InCalculateComplianceCalculation = New clsCounter("CalculateCompliance")
        m_InUpdateAdjacenciesCalculation = New clsCounter("UpdateAdjacencies")
        m_UseRuler = True
        mobjInfoChecker = New clsInfoChecker
        m_Cursor = System.Windows.Forms.Cursors.Default

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Menus and toolbar start in the no-project state; the recent files come from the registry
    ''' and the undo stack starts empty. Only then is the start dialog shown, or the command line
    ''' obeyed.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            m_RecentFileList = New clsRecentFileList
            UpdateRecentFileMenu()

            m_UndoRedo = New clsUndoRedo
            SetUndoRedoControls()

            InitialiseOptionSettings()
            m_DisplayOrigin = mnuItemDisplayOrigin.Checked

            SetProjectOpen(False)
            ShowMainControls(False, True)
            Me.Text = GetProductNameVersionForTitleBar()

            StartUpScreenOrCheckCommandAndLoadIfNecessary()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the save question keeps the program open. Otherwise the recent files and the
    ''' window layout are stored for the next start.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If Not CheckSave() Then
                e.Cancel = True
                Exit Sub
            End If

            m_RecentFileList.StoreInRegistry()

            clsSettings.WindowState = Me.WindowState
            ' A maximised or minimised window keeps the size and place it had when last normal.
            If Me.WindowState = FormWindowState.Normal Then
                clsSettings.FormHeight = Me.Height
                clsSettings.FormWidth = Me.Width
                clsSettings.FormLocationX = Me.Location.X
                clsSettings.FormLocationY = Me.Location.Y
            End If
            clsSettings.SplitterLocationX = Me.pnlViews.Width
            clsSettings.UseGrid = Grid.UseGrid

            m_UndoRedo.CleanUp()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' The designer starts the form fully transparent; each tick makes it a little more opaque
    ''' until it is solid.
    ''' </summary>
    Private Sub tmrFade_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrFade.Tick
        Try
            If Me.Opacity < 1 Then
                Me.Opacity = System.Math.Min(1.0#, Me.Opacity + 0.1#)
            Else
                tmrFade.Enabled = False
            End If
        Catch ex As Exception
            tmrFade.Enabled = False
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property Grid() As clsGrid
        Get
            Grid = m_Grid
        End Get
    End Property

    ''' <summary>
    ''' Each 2D view keeps its own zoom and pan; this is the one of the view now shown.
    ''' </summary>
    Public ReadOnly Property Transforms() As clsTransforms
        Get
            Select Case basGlobalSettings.View2D
                Case eView2D.Left
                    Transforms = m_LeftTransforms
                Case eView2D.Front
                    Transforms = m_FrontTransforms
                Case eView2D.Right
                    Transforms = m_RightTransforms
                Case eView2D.Back
                    Transforms = m_BackTransforms
                Case Else
                    Transforms = m_PlanTransforms
            End Select
        End Get
    End Property

#End Region

#Region "New / Close Project"

    ''' <summary>
    ''' Builds an empty building with its first layer and selects that layer, so drawing can
    ''' start at once. The new project counts as unchanged until the first edit.
    ''' </summary>
    Private Sub CreateNewProject()
        If Not CheckSave() Then Exit Sub

        Updating = True
        Try
            ClearSettings(True, True)
            CreateNewBuilding()
            SetProjectOpen(True)
            ClearLogo()
            PopulateMainControls()
            RefreshProjectButtons()
            ShowMainControls(True, False)
            ResetUndoRedoState(True)
            m_bDirty = False
        Finally
            Updating = False
        End Try

        tvBuilding.SelectedNode = TreeView_GetProjectNode().Nodes.Item(0)
        UpdateTitleBar(False)
        SetUndoRedoControls()
        RefreshLayerPanel()

        OfferProjectWizard()
    End Sub

    Private Sub CloseProject()
        If CheckSave() Then
            CloseProject_ERRORHANDLING()
        End If
    End Sub

    ''' <summary>
    ''' Closes without asking to save; a failed load uses it to leave no half-loaded project.
    ''' </summary>
    Private Sub CloseProject_ERRORHANDLING()
        Updating = True
        Try
            ClearSettings(True, True)
            tvBuilding.Nodes.Clear()
            m_bDirty = False
            SetProjectOpen(False)
            ShowMainControls(False, True)
            ResetUndoRedoState(False)
        Finally
            Updating = False
        End Try

        SetUndoRedoControls()
        UpdateZoneMenuState()
        Me.Text = GetProductNameVersionForTitleBar()
        statbarpanMain4.Text = ""
        RefreshLayerPanel()
    End Sub

    ''' <summary>
    ''' Returns False only when the user cancels, or when the save asked for does not happen.
    ''' </summary>
    Private Function CheckSave() As Boolean
        Dim bContinue As Boolean = True

        If m_bProjectOpen AndAlso m_bDirty Then
            Select Case MsgBox("The current project has been changed." & vbNewLine & "Do you want to save the changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                Case MsgBoxResult.Yes
                    If g_sFileNameWithPath = "" Then
                        bContinue = SaveFileZippedProject(True)
                    Else
                        bContinue = SaveFileZippedProject()
                    End If
                Case MsgBoxResult.No
                    bContinue = True
                Case Else
                    bContinue = False
            End Select
        End If

        CheckSave = bContinue
    End Function

    ''' <summary>
    ''' True when the file just written holds exactly the bytes of the stream it was written from.
    ''' </summary>
    Private Shared Function CompareFiles(ByVal pStream As System.IO.MemoryStream, ByVal pFile As System.IO.FileStream) As Boolean
        Dim bEqual As Boolean = False

        Try
            If pStream IsNot Nothing AndAlso pFile IsNot Nothing Then
                If pStream.Length = pFile.Length Then
                    Dim abStream() As Byte = pStream.ToArray()
                    Dim abFile(abStream.Length - 1) As Byte
                    Dim iRead As Integer = 0
                    Dim iCount As Integer

                    pFile.Seek(0, System.IO.SeekOrigin.Begin)
                    Do While iRead < abFile.Length
                        iCount = pFile.Read(abFile, iRead, abFile.Length - iRead)
                        If iCount <= 0 Then Exit Do
                        iRead += iCount
                    Loop

                    If iRead = abFile.Length Then
                        bEqual = True
                        For i As Integer = 0 To abFile.Length - 1
                            If abFile(i) <> abStream(i) Then
                                bEqual = False
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            bEqual = False
        End Try

        CompareFiles = bEqual
    End Function

#End Region

#Region "Dirty State, Undo, Title"

    ''' <summary>
    ''' bAddUndo is True for changes to the model, which get an undo entry named by strComment;
    ''' view changes such as zoom and pan pass False. bDirty False marks the project as saved.
    ''' Nothing is recorded while the project is being built or restored.
    ''' </summary>
    Public Sub SetDirty(ByVal bAddUndo As Boolean, ByVal strComment As String, Optional ByVal bDirty As Boolean = True, Optional ByVal iLayerNumber As Integer = 0)
        Try
            If Updating Then Exit Sub

            m_bDirty = bDirty
            If bAddUndo And bDirty Then
                AddUndo(strComment, iLayerNumber)
                RefreshProjectButtons()
            End If

            SetUndoRedoControls()
            UpdateTitleBar(m_bDirty)
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Each entry holds a full snapshot of the project, the tree and its selected node, which Undo
    ''' and Redo load back.
    ''' </summary>
    Private Sub AddUndo(ByVal strComment As String, ByVal LayerNumber As Integer)

        Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim stream As System.IO.Stream = Nothing
        Dim entry As clsUndoRedoEntry = Nothing
        Dim eUndoRedoEntryType As clsUndoRedoEntry.eUndoRedoEntryType = clsUndoRedoEntry.GetUndoRedoEntryType(clsSettings.CompressionUndoRedoMain)

        entry = m_UndoRedo.GetNewUndoEntry(eUndoRedoEntryType, strComment, LayerNumber)

        stream = entry.Create
        SaveSerialize(formatter, stream, Layers, TreeView_GetProjectNode(), tvBuilding.SelectedNode, True)
        entry.Close()
        stream = Nothing

        m_UndoRedo.AddUndoEntry(entry, Me, True)

    End Sub

    ''' <summary>
    ''' The project node shows the project name; the title shows the file and the unsaved mark.
    ''' </summary>
    Private Sub UpdateProjectName()
        If tvBuilding.Nodes.Count > 0 Then
            TreeView_GetProjectNode().Text = "Project: " & g_sProjectName
        End If
        UpdateTitleBar(m_bDirty)
    End Sub

    Private Function GetProductNameVersionForTitleBar() As String
        GetProductNameVersionForTitleBar = GlobalAssemblyInfo.Product_Version_Major_Minor_Revision
    End Function

    Private Sub About()
        Using frmAboutCC As New frmAbout
            ShowDialogWithDoEventsAfterwards(frmAboutCC, Me)
        End Using
    End Sub

#End Region

#Region "Main Controls and Menus"

    ''' <summary>
    ''' With a project the tree, the plan and the side buttons are shown; without one only the
    ''' logo, when bShowLogo asks for it.
    ''' </summary>
    Private Sub ShowMainControls(ByVal bShow As Boolean, ByVal bShowLogo As Boolean)
        pnlMain.Visible = bShow
        pnlButtons.Visible = bShow
        picBackground.Visible = bShowLogo
        If bShow Then
            ShowMainFormPanels()
        Else
            HideMainFormPanels()
        End If
        SetMenuMode(bShow)
        SetGridMode(Grid.GridType)
        ResizeControls()
    End Sub

    Private Sub ClearLogo()
        picBackground.Visible = False
    End Sub

    ''' <summary>
    ''' Project-wide commands follow whether a project is open. The drawing tools also need a
    ''' layer: the tree passes False while its project node is selected.
    ''' </summary>
    Public Sub SetMenuMode(ByVal bDrawMode As Boolean)
        Dim bDraw As Boolean = bDrawMode And m_bProjectOpen

        mnuItemSave.Enabled = m_bProjectOpen
        mnuitemSaveAs.Enabled = m_bProjectOpen
        mnuitemClose.Enabled = m_bProjectOpen
        btnSave.Enabled = m_bProjectOpen
        mnuCAD.Enabled = m_bProjectOpen
        mnu2DView.Enabled = m_bProjectOpen
        mnuProject.Enabled = m_bProjectOpen
        SetBuildingMenuItems(m_bProjectOpen)
        mnuItemCalculate.Enabled = m_bProjectOpen
        mnuItemTestCompliance.Enabled = m_bProjectOpen
        mnuShowHistoricResults.Enabled = m_bProjectOpen
        mnuItemCompass.Enabled = m_bProjectOpen
        btnProjectSettings.Enabled = m_bProjectOpen
        btnCalculate.Enabled = m_bProjectOpen
        btnShowResults.Enabled = m_bProjectOpen
        btnCompass.Enabled = m_bProjectOpen
        btnUpdateAdjacencies.Enabled = m_bProjectOpen
        Set3DVisibility()

        btnEditSurface.Enabled = bDraw
        btnZoomPan.Enabled = bDraw
        mnuZoomPanMode.Enabled = bDraw
        btnSelect.Enabled = bDraw
        mnuSelectionMode.Enabled = bDraw
        btnRectangularZone.Enabled = bDraw
        mnuCreateRectangularZoneMode.Enabled = bDraw
        btnFreehandZone.Enabled = bDraw
        mnuCreateFreehandZoneMode.Enabled = bDraw
        ' Roofs can only be drawn in plan view.
        btnRoof.Enabled = bDraw And (basGlobalSettings.View2D = eView2D.Plan)
        mnuCreateRoofMode.Enabled = bDraw And (basGlobalSettings.View2D = eView2D.Plan)
        btnMove.Enabled = bDraw
        mnuMoveResize.Enabled = bDraw
        btnMeasureDistance.Enabled = bDraw
        mnuMeasureDistance.Enabled = bDraw
        mnuConfigureShadowLayer.Enabled = bDraw

        btnGrid.Enabled = bDraw
        mnuItemUseGrid.Enabled = bDraw
        mnuItemGridDots.Enabled = bDraw And Grid.UseGrid
        mnuItemGridLines.Enabled = bDraw And Grid.UseGrid
        mnuItemGridDashedLines.Enabled = bDraw And Grid.UseGrid
        btnIntellisnap.Enabled = bDraw
        mnuitemUseIntellisnap.Enabled = bDraw
        btnDisplayOrigin.Enabled = bDraw
        mnuItemDisplayOrigin.Enabled = bDraw

        btnCAD.Enabled = bDraw
        btnPDF.Enabled = bDraw
        btnPicture.Enabled = bDraw

        UpdateZoomAndPanMenuItems(bDraw)
    End Sub

    ''' <summary>
    ''' Zoom in and out also stop at the limits of the current view's zoom range.
    ''' </summary>
    Private Sub UpdateZoomAndPanMenuItems(ByVal bDrawMode As Boolean)
        btnZoomIn.Enabled = bDrawMode And Transforms.CanZoomIn
        mnuZoomIn.Enabled = bDrawMode And Transforms.CanZoomIn
        btnZoomOut.Enabled = bDrawMode And Transforms.CanZoomOut
        mnuZoomOut.Enabled = bDrawMode And Transforms.CanZoomOut
        btnZoomExtents.Enabled = bDrawMode
        mnuZoomExtents.Enabled = bDrawMode
        btnPanOrigin.Enabled = bDrawMode
        mnuPanOrigin.Enabled = bDrawMode
        btnPanUp.Enabled = bDrawMode
        btnPanDown.Enabled = bDrawMode
        btnPanLeft.Enabled = bDrawMode
        btnPanRight.Enabled = bDrawMode
    End Sub

    ''' <summary>
    ''' The 3D view can be opened whenever a project is open.
    ''' </summary>
    Private Sub Set3DVisibility()
        btn3DView.Enabled = m_bProjectOpen
        mnu3DView.Enabled = m_bProjectOpen
    End Sub

    ''' <summary>
    ''' While a freehand outline waits to be finished, only zoom, pan, the keys and the panel
    ''' itself stay usable. SetFreehandZoneCreateState re-enables the drawing tools through
    ''' SetMenuMode afterwards.
    ''' </summary>
    Private Sub SetFreehandCreationMenuSettingsMode(ByVal bFreehandZoneCreateState As Boolean)
        Dim bEnabled As Boolean = Not bFreehandZoneCreateState

        mnuFile.Enabled = bEnabled
        mnuEdit.Enabled = bEnabled
        mnuTools.Enabled = bEnabled
        pnlButtons.Enabled = bEnabled
        tvBuilding.Enabled = bEnabled
        btnNew.Enabled = bEnabled
        btnOpen.Enabled = bEnabled

        If bFreehandZoneCreateState Then
            mnuCAD.Enabled = False
            mnuProject.Enabled = False
            SetBuildingMenuItems(False)
            mnuPlanView.Enabled = False
            mnuLeftView.Enabled = False
            mnuFrontView.Enabled = False
            mnuRightView.Enabled = False
            mnuBackview.Enabled = False
            btnSave.Enabled = False
            btnProjectSettings.Enabled = False
            btnCalculate.Enabled = False
            btnShowResults.Enabled = False
            btnEditSurface.Enabled = False
            btnSelect.Enabled = False
            mnuSelectionMode.Enabled = False
            btnRectangularZone.Enabled = False
            mnuCreateRectangularZoneMode.Enabled = False
            btnRoof.Enabled = False
            mnuCreateRoofMode.Enabled = False
            btnMove.Enabled = False
            mnuMoveResize.Enabled = False
            btnMeasureDistance.Enabled = False
            mnuMeasureDistance.Enabled = False
            btnCompass.Enabled = False
            btnUpdateAdjacencies.Enabled = False
            btn3DView.Enabled = False
        Else
            mnuPlanView.Enabled = True
            mnuLeftView.Enabled = True
            mnuFrontView.Enabled = True
            mnuRightView.Enabled = True
            mnuBackview.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' After a load or an undo: the view, the project name, the zoom buttons and the zone menu
    ''' follow the project data now in memory.
    ''' </summary>
    Private Sub PopulateMainControls()
        Set2DViewMode(basGlobalSettings.View2D)
        UpdateProjectName()
        UpdateZoomAndPanMenuItems(m_bProjectOpen)
        UpdateZoneMenuState()
    End Sub

    Private Sub RefreshAllProjectSettings()
        UpdateProjectName()
    End Sub

#End Region

#Region "Tree View"

    ''' <summary>
    ''' Remove is offered only for the last layer, the one RemoveLayer removes; Paste Zone only
    ''' once zones have been copied.
    ''' </summary>
    Private Sub ShowLayerContextMenu(ByVal c As Control, ByVal pt As Point, ByVal bRemoveLayerAllowed As Boolean)
        mnuRemoveLayer.Visible = bRemoveLayerAllowed
        mnuPasteZone.Visible = m_bSelectedZonesCopied
        ctxmnuLayer.Show(c, pt)
    End Sub

#End Region

#Region "Background Images"

    Private Shared Sub CleanUpPDF()
        If g_PDFDocumentMemoryStream IsNot Nothing Then g_PDFDocumentMemoryStream.Close()
        g_PDFDocumentMemoryStream = Nothing
        If g_PDFDocumentSelectedPageImage IsNot Nothing Then g_PDFDocumentSelectedPageImage.Dispose()
        g_PDFDocumentSelectedPageImage = Nothing
        g_PDFDocumentFileName = ""
        g_PDFDocumentSelectedPageNumber = -1
        g_PDFDocumentSelectedPageScaleFactor = 1.0#
        g_PDFDocumentMeasureDone = False
        g_PDFDocumentMeasureUnitLengthInMetres = 0
    End Sub

    Private Shared Sub CleanUpPicture()
        If g_Picture IsNot Nothing Then g_Picture.Dispose()
        g_Picture = Nothing
        If g_PictureMemoryStream IsNot Nothing Then g_PictureMemoryStream.Close()
        g_PictureMemoryStream = Nothing
        g_PictureFileName = ""
        g_PictureScaleFactor = 1.0#
        g_PictureMeasureDone = False
        g_PictureMeasureUnitLengthInMetres = 0
    End Sub

#End Region

#Region "Calculation State"

    ''' <summary>
    ''' True while a compliance or an adjacency calculation runs; the panel and tree handlers then
    ''' do nothing.
    ''' </summary>
    Private Function DisableCriticalEventsCalculationProgressBar(ByVal pEventName As String) As Boolean
        Dim bDisable As Boolean

        bDisable = Not (m_InCalculateComplianceCalculation.IsZero() AndAlso m_InUpdateAdjacenciesCalculation.IsZero())
        If bDisable Then
            debug_print(pEventName & " ignored during calculation")
        End If

        DisableCriticalEventsCalculationProgressBar = bDisable
    End Function

#End Region

End Class
