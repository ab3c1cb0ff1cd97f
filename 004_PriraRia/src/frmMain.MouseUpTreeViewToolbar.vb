Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Layer Panel - Mouse Up"

    ''' <summary>
    ''' Ends what MouseDown started: a zone drag, a rectangle or roof outline, the selection net or
    ''' a click; in measure mode the first click starts the measurement and the second ends it.
    ''' </summary>
    Private Sub pnlLayer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLayer.MouseUp

        Dim ptMouse As PointF
        Dim sMoveComment As String
        Dim bCheckValid As Boolean

        Try
            If DisableCriticalEventsCalculationProgressBar("pnlLayer_MouseUp") Then
                Exit Sub
            End If

            ptMouse = New PointF(e.X, e.Y)

            If Updating = True Then Exit Sub

            If m_bMovingZone Then
                pnlLayer.Capture = False
                sMoveComment = CheckEndMovement(e, m_bMovingZone, bCheckValid)
                ' The moved zones' surfaces are already rebuilt; intersections, adjacencies and
                ' perimeters follow as after a precise move.
                If sMoveComment <> "" Then
                    UpdateZoneIntersection()
                    TreeView_DefaultAdjacencyNodes(True)
                    AdjacentToUpdateAllZones(Nothing)
                    CalcPerimeterLengthDefaultsForAllZones(Nothing)
                    SetLayerDirty(sMoveComment)
                    UpdateStatusBarZoneInformation()
                End If

            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then

                If IsRectangularMode() Then
                    If m_bZoneCreateDragState And m_drawRubber IsNot Nothing Then
                        m_bZoneCreateDragState = False
                        ' A click without a drag leaves an empty rectangle, which makes no zone.
                        If m_drawRubber.ValidZoneRectangle() Then
                            If m_bRectangularZoneCreateState Then
                                CreateRectangularZone()
                            ElseIf m_bRoofCreateState Then
                                CreateRoofZone()
                            End If
                        End If
                        ResetObjectState()
                        RefreshLayerPanel()
                        UpdateStatusBarZoneInformation()
                    End If

                ElseIf m_CurrentMode = enumMode.modeSelect Then
                    ' Ctrl on a selected zone takes it out of the selection. Otherwise a net
                    ' selects the zones it touches when the panel next paints, and a click the
                    ' zones under the pointer.
                    If Not DeSelectZone() Then
                        If m_DrawSelectNet IsNot Nothing AndAlso m_DrawSelectNet.ValidZoneRectangle() Then
                            If m_gPathSelectNetRubberBand IsNot Nothing Then m_gPathSelectNetRubberBand.Dispose()
                            m_gPathSelectNetRubberBand = New System.Drawing.Drawing2D.GraphicsPath
                            m_gPathSelectNetRubberBand.AddRectangle(m_DrawSelectNet.getRectangleF)
                        ElseIf CurrentLayer IsNot Nothing Then
                            Dim cZone As clsZone
                            For i As Integer = 0 To CurrentLayer.Zones.Count - 1
                                cZone = CType(CurrentLayer.Zones.Item(i), clsZone)
                                If Not cZone.IsZoneSelected() AndAlso cZone.HitTest3D(Transforms, ptMouse) Then
                                    g_ZonesSelected.Add(cZone)
                                    m_LastSelectedSingleZone = cZone
                                End If
                            Next
                        End If
                    End If
                    m_DrawSelectNet = Nothing
                    RedrawLayerPanel()

                ElseIf m_CurrentMode = enumMode.modeMeasure Then
                    If Not m_bMeasureInProgress Then
                        m_MeasureStartPointAbstract = ptMouse
                        Transforms.TransformToAbstractFromWorld(m_MeasureStartPointAbstract)
                        Grid.Snap(Transforms, m_MeasureStartPointAbstract)
                        m_MeasureCurrentPointAbstract = m_MeasureStartPointAbstract
                        m_bMeasureInProgress = True
                        RefreshLayerPanel()
                    Else
                        ' Cleared before the total is shown, so the line is gone behind the message.
                        m_bMeasureInProgress = False
                        RefreshLayerPanel()
                        FinishMeasure(Intellisnap(e.X, e.Y, m_MeasureStartPointAbstract))
                    End If
                End If

            End If

        Catch ex As Exception
            Updating = False
            ResetObjectState()
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' The depth dialog may change the rectangle's size before the zone is made from it.
    ''' </summary>
    Private Sub CreateRectangularZone()
        Dim sZoneName As String = ""
        Dim cZone As clsZone

        If SetZoneDepthWithReturnCode(True, sZoneName) Then
            cZone = m_drawRubber.GetZonePolygonFromRectangle(Transforms, CurrentLayerNumber)
            cZone.Name = sZoneName
            AddNewZone(cZone, False)
        End If
    End Sub

    Private Sub CreateRoofZone()
        Dim sZoneName As String = ""
        Dim sngStartPoint As Single
        Dim sngApexHeight As Single
        Dim sngApexDistanceFromWall As Single
        Dim bHorizontalApex As Boolean
        Dim cZone As clsZone

        If GetRoofSettingsWithReturnCode(sngStartPoint, sngApexHeight, sngApexDistanceFromWall, bHorizontalApex, sZoneName) Then
            cZone = m_drawRubber.GetZonePolygonFromRectangle(Transforms, CurrentLayerNumber, sngStartPoint, sngApexHeight, CSng(bHorizontalApex), sngApexDistanceFromWall)
            cZone.Name = sZoneName
            AddNewZone(cZone, False)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the press point and the zoom level at that moment, from which zoom/pan mode measures
    ''' its drags.
    ''' </summary>
    Private Sub SetZoomPanPosition(ByVal ptPosition As PointF)
        m_ZoomPanPosition = ptPosition
        m_CurrentZoomScale = Transforms.ScaleLevel
    End Sub

    Private Shared Function IsCTRLKeyPressed() As Boolean
        IsCTRLKeyPressed = ((ModifierKeys And Keys.Control) = Keys.Control)
    End Function

#End Region

#Region "Tree View Display"

    ''' <summary>
    ''' How far the building tree is opened: down to the zones, or down to their surfaces.
    ''' </summary>
    Private Enum eTreeViewOptions
        ShowZones = 0
        ShowSurfaces = 1
    End Enum

    Private g_eTreeViewOptions As eTreeViewOptions = eTreeViewOptions.ShowZones

    ''' <summary>
    ''' Redisplays the zone nodes: their merge icons, and the nodes under their surfaces, with or
    ''' without the placeholders for adjacencies not yet calculated.
    ''' </summary>
    Private Sub DisplayZoneNodes(ByVal pShowMergedZones As Boolean, ByVal pRefreshSurfaceNodes As Boolean, ByVal pAddNoAdjacencyNodes As Boolean)
        If tvBuilding.Nodes.Count = 0 Then Exit Sub
        If pShowMergedZones Then ShowMergedZonesOnTreeView()
        If pRefreshSurfaceNodes Then TreeView_RefreshSurfaceChildNodes(pAddNoAdjacencyNodes, True)
    End Sub

    ''' <summary>
    ''' Opens every layer node, and with ShowSurfaces every zone node too; nodes the user opened
    ''' stay open.
    ''' </summary>
    Private Sub SetTreeViewOption(ByVal pTreeViewOption As eTreeViewOptions)
        g_eTreeViewOptions = pTreeViewOption
        If tvBuilding.Nodes.Count = 0 Then Exit Sub

        TreeView_GetProjectNode().Expand()
        For Each nodeLayer As TreeNode In TreeView_GetProjectNode().Nodes
            nodeLayer.Expand()
            If pTreeViewOption = eTreeViewOptions.ShowSurfaces Then
                For Each nodeZone As TreeNode In nodeLayer.Nodes
                    nodeZone.Expand()
                Next
            End If
        Next
    End Sub

#End Region

#Region "Toolbar"

    ''' <summary>
    ''' Each button does what its menu item does.
    ''' </summary>
    Private Sub tbrMain_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbrMain.ButtonClick

        Try

            If e.Button Is btnNew Then
                Call CreateNewProject()
            ElseIf e.Button Is btnOpen Then
                Call LoadFileZippedOrUnzippedProject()
            ElseIf e.Button Is btnSave Then
                If g_sFileNameWithPath = "" Then
                    Call SaveFileZippedProject(True)
                Else
                    Call SaveFileZippedProject()
                End If
            ElseIf e.Button Is btnProjectSettings Then
                Call ProjectSettings()
            ElseIf e.Button Is btnUndo Then
                Call Undo(True)
            ElseIf e.Button Is btnRedo Then
                Call Redo()
            ElseIf e.Button Is btnCalculate Then
                g_bTestCalc = True
                Call CalculateCompliance()
            ElseIf e.Button Is btnShowResults Then
                Call ShowResults()
            ElseIf e.Button Is btnEditSurface Then
                Call EditSurface()
            End If

            If e.Button Is btnZoomPan Then
                Call SetMode(enumMode.modeZoomPan)
            ElseIf e.Button Is btnSelect Then
                Call SetMode(enumMode.modeSelect)
            ElseIf e.Button Is btnRectangularZone Then
                Call SetMode(enumMode.modeRectangularZone)
            ElseIf e.Button Is btnFreehandZone Then
                Call SetMode(enumMode.modeFreehandZone)
            ElseIf e.Button Is btnRoof Then
                Call SetMode(enumMode.modeRoof)
            ElseIf e.Button Is btnMove Then
                Call SetMode(enumMode.modeMove)
            ElseIf e.Button Is btnMeasureDistance Then
                Call SetMode(enumMode.modeMeasure)
            ElseIf e.Button Is btnGrid Then
                Call GridSelectedThroughButton()
            ElseIf e.Button Is btnIntellisnap Then
                Call IntellisnapSelectedThroughButton()
            ElseIf e.Button Is btnDisplayOrigin Then
                Call SelectDisplayOriginThroughButton()
            ElseIf e.Button Is btnCAD Then
                Call CADSelectedThroughButton()
            ElseIf e.Button Is btnPDF Then
                Call PDFSelectedThroughButton()
            ElseIf e.Button Is btnPicture Then
                Call PictureSelectedThroughButton()
            End If

            If e.Button Is btnZoomIn Then
                Call ZoomIn()
            ElseIf e.Button Is btnZoomOut Then
                Call ZoomOut()
            ElseIf e.Button Is btnZoomExtents Then
                Call ZoomExtents()
                Call SetDirty(False, "Zoom Normal", True, 0)
            ElseIf e.Button Is btnPanOrigin Then
                Call PanOrigin()
                Call SetDirty(False, "Pan Normal", True, 0)
            ElseIf e.Button Is btnCompass Then
                Call ShowCompass()
            ElseIf e.Button Is btnUpdateAdjacencies Then
                Call UpdateAdjacencies(True, True, True)
            ElseIf e.Button Is btn3DView Then
                Call View3D()
            ElseIf e.Button Is btnAbout Then
                Call About()
            End If

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

#End Region

End Class
