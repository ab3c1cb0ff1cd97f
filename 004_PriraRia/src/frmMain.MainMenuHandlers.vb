' Handles the main form's menu, keyboard, mouse-wheel and progress-bar events, together with the
' measuring, zoom-to-extents and zone-menu logic behind them. Measuring keeps its start and
' current points in abstract units: DisplayMeasure turns them into world points for drawing, and
' FinishMeasure snaps the end point before reporting the total. ZoomExtents builds a bounding box
' from GetTopLeftOfBuildingInMetres and GetBottomRightOfBuildingInMetres, pans to its centre, then
' steps the zoom against GetScreenWidthAndHeightInMetres until the building fits. The progress bar
' has two modes: a timer mode that polls g_CurrentZoneAdjacencyPosition, and explicitly stepped
' modes, each set up by an Initialise call before any update. Each event handler passes exceptions
' to ReportError, except that KeyUp rethrows progress-bar cancellations.
#Region "Imports"

Imports System.Xml.XPath
Imports Microsoft.Win32
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Imports VB = Microsoft.VisualBasic

#End Region

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Event Handlers"

#Region "Main Menu"

#Region "Edit Menu"

#Region "Measure"

    ''' <summary>
    ''' Draws the measuring line from m_MeasureStartPointAbstract to m_MeasureCurrentPointAbstract
    ''' and shows the live distance in status panel 4. The line is drawn from world copies of the
    ''' two points. The distance is taken from the abstract points themselves, so it does not depend
    ''' on the current zoom or pan.
    ''' </summary>
    Private Sub DisplayMeasure(ByVal g As Graphics)
        Using MeasurePen As New Pen(MEASURE_LINE_COLOUR, 1.0F)
            MeasurePen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDotDot
            Dim DistanceInMetres As Single
            Dim CurrentPointWorld, StartPointWorld As PointF

            ' Copy the fields into locals before transforming, so the fields stay in abstract
            ' units for the distance calculation below.
            StartPointWorld = New PointF()
            StartPointWorld.X = m_MeasureStartPointAbstract.X
            StartPointWorld.Y = m_MeasureStartPointAbstract.Y
            Me.Transforms.TransformToWorldFromAbstract(StartPointWorld)

            CurrentPointWorld = New PointF()
            CurrentPointWorld.X = m_MeasureCurrentPointAbstract.X
            CurrentPointWorld.Y = m_MeasureCurrentPointAbstract.Y
            Me.Transforms.TransformToWorldFromAbstract(CurrentPointWorld)

            g.DrawLine(MeasurePen, StartPointWorld, CurrentPointWorld)

            ' "0.####" gives at most four decimals and no trailing zeros, so 2.5 shows as "2.5m"
            ' and 1.23456 as "1.2346m".
            DistanceInMetres = basGeometry.ConvertAbstractToMetres(DistanceBetweenPoints(m_MeasureStartPointAbstract, m_MeasureCurrentPointAbstract))
            statbarpanMain4.Text = "Distance Measured = " & Format(DistanceInMetres, "0.####") & "m"
        End Using
    End Sub

    ''' <summary>
    ''' Receives the end point in world coordinates. It converts the point to abstract and snaps it
    ''' to the grid, so the reported total is measured to a snapped point. The parameter is ByVal,
    ''' so these changes affect only this local copy.
    ''' </summary>
    Private Sub FinishMeasure(ByVal MeasureEndPointAbstract As PointF)
        Me.Transforms.TransformToAbstractFromWorld(MeasureEndPointAbstract)
        Grid.Snap(Me.Transforms, MeasureEndPointAbstract)

        Dim DistanceInMetres As Single = basGeometry.ConvertAbstractToMetres(DistanceBetweenPoints(m_MeasureStartPointAbstract, MeasureEndPointAbstract))
        ReportInformation("Total Distance Measured = " & Format(DistanceInMetres, "0.####") & "m", Nothing)
    End Sub

#End Region

#End Region

#Region "View Menu"

#Region "Use Intellisnap"
    ''' <summary>
    ''' Delegates to IntellisnapSelectedThroughMenu; any failure is shown as a message box.
    ''' </summary>
    Private Sub mnuitemUseIntellisnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuitemUseIntellisnap.Click
        Try
            IntellisnapSelectedThroughMenu()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
#End Region

#Region "CAD Options"

#End Region

#End Region

#Region "Zoom/Pan Menu"

#Region "Zoom/Pan Mode"
    ''' <summary>
    ''' Centres and fits the view on the zones that GetTopLeftOfBuildingInMetres and
    ''' GetBottomRightOfBuildingInMetres accept. Example: a top-left of (2, 10) and a bottom-right
    ''' of (12, 4) give a width of 10 and a height of 6. The X offset is then -(2 + 5) = -7 and the
    ''' Y offset is 4 + 3 = 7. Both offsets are converted to abstract units before the pan.
    ''' </summary>
    Private Sub ZoomExtents()
        Dim BottomRightOfBuildingInMetres, TopLeftOfBuildingInMetres As PointF
        Dim WidthOfBuilding As Single
        Dim HeightOfBuilding As Single
        Dim XToolbarOffset As Single
        Dim YToolbarOffset As Single
        Dim ActualScreenWidthInMetres As Single
        Dim ActualScreenHeightInMetres As Single

        ' Reset the pan first, so the PanMove below is measured from the origin rather than from
        ' wherever the view was left.
        Me.Transforms.PanOrigin()

        TopLeftOfBuildingInMetres = GetTopLeftOfBuildingInMetres(True)
        BottomRightOfBuildingInMetres = GetBottomRightOfBuildingInMetres(True)

        WidthOfBuilding = (BottomRightOfBuildingInMetres.X - TopLeftOfBuildingInMetres.X)
        HeightOfBuilding = TopLeftOfBuildingInMetres.Y - BottomRightOfBuildingInMetres.Y

        'These values are in the world coordinate system, so slightly uncertain as to usage.
        XToolbarOffset = -(TopLeftOfBuildingInMetres.X + WidthOfBuilding / 2)
        YToolbarOffset = (BottomRightOfBuildingInMetres.Y + HeightOfBuilding / 2)


        'Perform the actual pan here.
        Me.Transforms.PanMove(Me.Transforms.ConvertTransformMetresToAbstract(XToolbarOffset), Me.Transforms.ConvertTransformMetresToAbstract(YToolbarOffset))

        ' Both sizes are zero when there is no layer, no zones or no wanted zones, since both
        ' corner helpers then return (0, 0). In that case there is nothing to fit, so the default
        ' zoom is restored.
        If WidthOfBuilding = 0 And HeightOfBuilding = 0 Then
            'This just sets the zoom back to default
            Transforms.ZoomAbsolute(1)
        Else
            'Now work out whether we need add any zooming out
            GetScreenWidthAndHeightInMetres(ActualScreenWidthInMetres, ActualScreenHeightInMetres)

            ' The building overflows the screen in at least one dimension, so zoom out until it
            ' fits or the zoom-out limit is reached, then take one extra step as a margin.
            If WidthOfBuilding > ActualScreenWidthInMetres Or _
                HeightOfBuilding > ActualScreenHeightInMetres Then

                While (WidthOfBuilding > ActualScreenWidthInMetres Or _
                HeightOfBuilding > ActualScreenHeightInMetres) And Me.Transforms.CanZoomOut
                    ZoomOut()
                    ' Re-measure after every step, because the visible extent in metres changes
                    ' with each zoom.
                    GetScreenWidthAndHeightInMetres(ActualScreenWidthInMetres, ActualScreenHeightInMetres)
                End While
                'ZoomExtents just zooms out one step.
                ZoomOut()
            Else
                ' The building fits, so zoom in while both dimensions are still smaller than the
                ' screen. The loop ends only after a zoom-in has brought a dimension up to the
                ' screen size, or the zoom-in limit is hit. That is why two steps out follow here
                ' instead of one.
                While WidthOfBuilding < ActualScreenWidthInMetres And _
                HeightOfBuilding < ActualScreenHeightInMetres And Me.Transforms.CanZoomIn
                    ZoomIn()
                    GetScreenWidthAndHeightInMetres(ActualScreenWidthInMetres, ActualScreenHeightInMetres)
                End While
                'ZoomExtents just zooms out two steps.
                ZoomOut()
                ZoomOut()
            End If
        End If

        ' Applies the new view; PanMove and ZoomAbsolute finish with the same pair of calls.
        ViewAdjustment()
        SetDirty(False, "Zoom Normal", True, 0)
    End Sub

    ''' <summary>
    ''' Returns the minimum horizontal and maximum vertical coordinate over all vertices of the
    ''' current layer's zones, projected for the current 2D view and converted to metres. When the
    ''' flag is True, only zones with Viewin3D set count. Here RunningBottomRight accumulates the
    ''' minimum X and maximum Y. Example in Plan view: vertices (2, -10) and (12, -4) give (2, 10)
    ''' before conversion.
    ''' </summary>
    Private Shared Function GetTopLeftOfBuildingInMetres(ByVal bOnlyCalculateForCheckedInTreeView As Boolean) As PointF
        ' Seeds of +1e9 for X and -1e9 for Y make the first vertex replace both values. A wanted
        ' zone with no vertices leaves the seeds unchanged.
        Dim RunningBottomRight As New PointF(1000000000.0!, -1000000000.0!)
        Dim Zone As clsZone
        Dim Vertex As cls3DCoord
        Dim iCountZones, iZoneIndex, iCountVertices As Integer
        Dim Wanted As Boolean

        ' With no layer or no zones the result is the origin, which ZoomExtents treats as an empty
        ' building.
        If CurrentLayer Is Nothing Then Return New PointF(0.0!, 0.0!)

        'Before starting, check whether there are any zones at all
        If CurrentLayer.Zones.Count = 0 Then Return New PointF(0.0!, 0.0!)

        iCountZones = 0
        'First work out current top left of building
        For iZoneIndex = 0 To CurrentLayer.Zones.Count - 1
            Zone = CType(CurrentLayer.Zones.Item(iZoneIndex), clsZone)

            'First determine if the zone is on.
            Wanted = True
            ' With the flag False every zone counts; with it True only zones marked Viewin3D
            ' count.
            If bOnlyCalculateForCheckedInTreeView Then
                If Zone.Viewin3D Then
                    Wanted = True
                Else
                    Wanted = False
                End If
            End If


            If Wanted Then
                iCountZones = iCountZones + 1
                For iCountVertices = 0 To Zone.Polyhedron.Vertices.Count - 1
                    Vertex = CType(Zone.Polyhedron.Vertices.Item(iCountVertices), cls3DCoord)

                    ' The view axes are Plan (X, -Y), Left (Y, Z), Front (X, Z), Right (-Y, Z),
                    ' and any other view (-X, Z). GetBottomRightOfBuildingInMetres must use the
                    ' same mapping, or the width and height in ZoomExtents are wrong.
                    If basGlobalSettings.View2D = eView2D.Plan Then
                        If RunningBottomRight.X > Vertex.X Then
                            RunningBottomRight.X = Vertex.X
                        End If
                        If RunningBottomRight.Y < -Vertex.Y Then
                            RunningBottomRight.Y = -Vertex.Y
                        End If
                    ElseIf basGlobalSettings.View2D = eView2D.Left Then
                        If RunningBottomRight.X > Vertex.Y Then
                            RunningBottomRight.X = Vertex.Y
                        End If
                        If RunningBottomRight.Y < Vertex.Z Then
                            RunningBottomRight.Y = Vertex.Z
                        End If
                    ElseIf basGlobalSettings.View2D = eView2D.Front Then
                        If RunningBottomRight.X > Vertex.X Then
                            RunningBottomRight.X = Vertex.X
                        End If
                        If RunningBottomRight.Y < Vertex.Z Then
                            RunningBottomRight.Y = Vertex.Z
                        End If
                    ElseIf basGlobalSettings.View2D = eView2D.Right Then
                        If RunningBottomRight.X > -Vertex.Y Then
                            RunningBottomRight.X = -Vertex.Y
                        End If
                        If RunningBottomRight.Y < Vertex.Z Then
                            RunningBottomRight.Y = Vertex.Z
                        End If
                    Else
                        If RunningBottomRight.X > -Vertex.X Then
                            RunningBottomRight.X = -Vertex.X
                        End If
                        If RunningBottomRight.Y < Vertex.Z Then
                            RunningBottomRight.Y = Vertex.Z
                        End If
                    End If
                Next
            End If
        Next

        ' If every zone was filtered out, return the origin rather than converting the untouched
        ' seeds.
        If iCountZones = 0 Then
            Return New PointF(0.0!, 0.0!)
        Else
            Return New PointF(basGeometry.ConvertAbstractToMetres(RunningBottomRight.X), basGeometry.ConvertAbstractToMetres(RunningBottomRight.Y))
        End If
    End Function
    ''' <summary>
    ''' Mirror of GetTopLeftOfBuildingInMetres: it keeps the maximum horizontal and minimum vertical
    ''' coordinate. For the same Plan vertices (2, -10) and (12, -4) it gives (12, 4), so
    ''' ZoomExtents sees a width of 10 and a height of 6.
    ''' </summary>
    Private Shared Function GetBottomRightOfBuildingInMetres(ByVal bOnlyCalculateForCheckedInTreeView As Boolean) As PointF
        ' The seeds are the reverse of the top-left search: -1e9 for X, so any vertex is larger,
        ' and +1e9 for Y, so any vertex is smaller.
        Dim RunningBottomRight As New PointF(-1000000000.0!, 1000000000.0!)
        Dim Zone As clsZone
        Dim Vertex As cls3DCoord
        Dim iCountZones, iZoneIndex, iCountVertices As Integer
        Dim Wanted As Boolean

        If CurrentLayer Is Nothing Then Return New PointF(0.0!, 0.0!)


        'Before starting, check whether there are any zones at all
        If CurrentLayer.Zones.Count = 0 Then Return New PointF(0.0!, 0.0!)

        iCountZones = 0
        'First work out current bottom right of building
        For iZoneIndex = 0 To CurrentLayer.Zones.Count - 1
            Zone = CType(CurrentLayer.Zones.Item(iZoneIndex), clsZone)

            'First determine if the zone is on.
            Wanted = True
            If bOnlyCalculateForCheckedInTreeView Then
                If Zone.Viewin3D Then
                    Wanted = True
                Else
                    Wanted = False
                End If
            End If


            If Wanted Then
                iCountZones = iCountZones + 1
                For iCountVertices = 0 To Zone.Polyhedron.Vertices.Count - 1
                    Vertex = CType(Zone.Polyhedron.Vertices.Item(iCountVertices), cls3DCoord)

                    ' Uses the same axis mapping per view as the top-left search; the two must
                    ' stay in step.
                    If basGlobalSettings.View2D = eView2D.Plan Then
                        If RunningBottomRight.X < Vertex.X Then
                            RunningBottomRight.X = Vertex.X
                        End If
                        If RunningBottomRight.Y > -Vertex.Y Then
                            RunningBottomRight.Y = -Vertex.Y
                        End If
                    ElseIf basGlobalSettings.View2D = eView2D.Left Then
                        If RunningBottomRight.X < Vertex.Y Then
                            RunningBottomRight.X = Vertex.Y
                        End If
                        If RunningBottomRight.Y > Vertex.Z Then
                            RunningBottomRight.Y = Vertex.Z
                        End If
                    ElseIf basGlobalSettings.View2D = eView2D.Front Then
                        If RunningBottomRight.X < Vertex.X Then
                            RunningBottomRight.X = Vertex.X
                        End If
                        If RunningBottomRight.Y > Vertex.Z Then
                            RunningBottomRight.Y = Vertex.Z
                        End If
                    ElseIf basGlobalSettings.View2D = eView2D.Right Then
                        If RunningBottomRight.X < -Vertex.Y Then
                            RunningBottomRight.X = -Vertex.Y
                        End If
                        If RunningBottomRight.Y > Vertex.Z Then
                            RunningBottomRight.Y = Vertex.Z
                        End If
                    Else
                        If RunningBottomRight.X < -Vertex.X Then
                            RunningBottomRight.X = -Vertex.X
                        End If
                        If RunningBottomRight.Y > Vertex.Z Then
                            RunningBottomRight.Y = Vertex.Z
                        End If
                    End If
                Next
            End If
        Next

        ' If no zone passed the filter, return the origin, as the top-left search does.
        If iCountZones = 0 Then
            Return New PointF(0.0!, 0.0!)
        Else
            Return New PointF(basGeometry.ConvertAbstractToMetres(RunningBottomRight.X), basGeometry.ConvertAbstractToMetres(RunningBottomRight.Y))
        End If
    End Function

''' <summary>
''' Reports the visible extent of pnlLayer in metres through the two ByRef arguments. The panel's
''' corner points are taken back from world to abstract coordinates, converted to metres, and
''' subtracted. ZoomExtents calls it again after every zoom step.
''' </summary>
Public Sub GetScreenWidthAndHeightInMetres(ByRef ScreenWidthInMetres As Single, ByRef ScreenHeightInMetres As Single)
        Dim TopLeftOfScreenInMetres, BottomRightOfScreenInMetres As PointF


        'This code may or may not be correct - if it gives problems, this could be the cause
        TopLeftOfScreenInMetres = New PointF(1.0, 1.0)

        ' Uses the panel's client size as the far corner, and (1, 1) rather than (0, 0) as the
        ' near corner.
        BottomRightOfScreenInMetres = New PointF(Me.pnlLayer.Width, Me.pnlLayer.Height)

        Me.Transforms.TransformToAbstractFromWorld(TopLeftOfScreenInMetres)
        Me.Transforms.TransformToAbstractFromWorld(BottomRightOfScreenInMetres)

        ScreenWidthInMetres = ConvertAbstractToMetres(BottomRightOfScreenInMetres.X) - ConvertAbstractToMetres(TopLeftOfScreenInMetres.X)
        ScreenHeightInMetres = ConvertAbstractToMetres(BottomRightOfScreenInMetres.Y) - ConvertAbstractToMetres(TopLeftOfScreenInMetres.Y)
    End Sub

    ''' <summary>
    ''' Switches the form into zoom/pan interaction mode.
    ''' </summary>
    Private Sub mnuZoomPanMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoomPanMode.Click
        Try
            SetMode(enumMode.modeZoomPan)

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a pan offset straight to Transforms, then refreshes the view as ZoomExtents does.
    ''' </summary>
    Private Sub PanMove(ByVal x As Single, ByVal y As Single)
        Me.Transforms.PanMove(x, y)
        ViewAdjustment()
        SetDirty(False, "Pan Move", True, 0)
    End Sub

    ''' <summary>
    ''' Returns the offset of ptPosition from the stored anchor m_ZoomPanPosition. Example: an
    ''' anchor of (100, 50) and a position of (130, 40) give (30, -10).
    ''' </summary>
    Private Function GetXYZoomPanDifference(ByVal ptPosition As PointF) As PointF
        Dim XDifference, YDifference As Single
        Dim ReturnPoint As PointF

        XDifference = ptPosition.X - m_ZoomPanPosition.X
        YDifference = ptPosition.Y - m_ZoomPanPosition.Y

        ReturnPoint = New PointF(XDifference, YDifference)

        GetXYZoomPanDifference = ReturnPoint
    End Function

    ''' <summary>
    ''' Sets an absolute zoom level from the vertical mouse travel since the anchor; horizontal
    ''' movement is ignored. With reverse off, a scale of 5, an anchor Y of 100, a position Y of 60
    ''' and a granularity of 20, the level is CInt(5 - 40 / 20) = 3. CInt rounds halves to even.
    ''' </summary>
    Private Sub ZoomAbsolute(ByVal ptPosition As PointF)
        Dim iZoomFactorDifference As Integer

        'Note only one of these has the ypos value, thus forcing a zoom by moving up and down.
        If g_bReverseZoomScrollDirection Then
            iZoomFactorDifference = CInt(m_CurrentZoomScale + (m_ZoomPanPosition.Y - ptPosition.Y) / ZOOM_MOUSE_GRANULARITY)
        Else
            iZoomFactorDifference = CInt(m_CurrentZoomScale - (m_ZoomPanPosition.Y - ptPosition.Y) / ZOOM_MOUSE_GRANULARITY)
        End If
        Transforms.ZoomAbsolute(iZoomFactorDifference)

        ViewAdjustment()
        SetDirty(False, "Zoom Move", True, 0)
    End Sub

    ''' <summary>
    ''' A positive delta, meaning the wheel is turned away from the user, zooms out by default. A
    ''' negative delta zooms in. g_bReverseZoomScrollDirection swaps the two, and a zero delta does
    ''' nothing. Each step is taken only if Transforms allows it.
    ''' </summary>
    Private Sub pnlLayer_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLayer.MouseWheel
        Try
            ' Wheel zooming is ignored whenever DisableCriticalEventsCalculationProgressBar
            ' returns True.
            If DisableCriticalEventsCalculationProgressBar("pnlLayer_MouseWheel") Then Exit Sub

            If e.Delta > 0 Then
                If g_bReverseZoomScrollDirection Then
                    If Me.Transforms.CanZoomIn Then
                        ZoomIn()
                    End If
                Else
                    If Me.Transforms.CanZoomOut Then
                        ZoomOut()
                    End If
                End If
            ElseIf e.Delta < 0 Then
                If g_bReverseZoomScrollDirection Then
                    If Me.Transforms.CanZoomOut Then
                        ZoomOut()
                    End If
                Else
                    If Me.Transforms.CanZoomIn Then
                        ZoomIn()
                    End If
                End If
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

#End Region

#End Region

#Region "Keyboard"

    ''' <summary>
    ''' C or Return finishes a freehand zone, but only when one exists and is not still being drawn.
    ''' Escape either cancels the interactive operations or, while the progress bar is showing,
    ''' requests cancellation of the running calculation. F1 shows context help.
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' The Or inside the brackets is evaluated first, so either key qualifies before the
            ' two freehand-state checks are applied.
            If (e.KeyCode = Keys.C Or e.KeyCode = Keys.Return) And Not m_FreehandZoneConstruction Is Nothing And Not m_bCreatingFreehandZoneNow Then
                FinishFreehandZone()
                UpdateStatusBarZoneInformation()
            ElseIf e.KeyCode = Keys.Escape Then
                If m_bProjectOpen Then
                    If Not g_ProgressBarOn Then
                        CancelOperations()
                    Else
                        SetProgressBarCancelPressed()
                    End If
                End If
            ElseIf e.KeyCode = Keys.F1 Then
                ShowMainFormHelp()
            End If
        Catch ex As clsProgressBarCancelException
            Throw New clsProgressBarCancelException(ex.Message, ex)
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses a help topic by where the pointer is: the tree view first, then the 2D panel, then
    ''' the main screen. In the tree view the topic follows the selected node's kind, and unknown
    ''' kinds fall back to the overview.
    ''' </summary>
    Private Sub ShowMainFormHelp()
        If m_bOverTreeView Then
            Dim SelectedNode As TreeNode = tvBuilding.SelectedNode
            Dim TagData As New clsTreeNodeTagData(SelectedNode)

            If TagData.IsProjectNode() Then
                ShowHelp(Me, "Treeview_project_node.htm")
            ElseIf TagData.IsLayerNode() Then
                ShowHelp(Me, "Treeview_layer_node.htm")
            ElseIf TagData.IsZoneNode() Then
                ShowHelp(Me, "Treeview_zone_node.htm")
            ElseIf TagData.IsSurfaceNodeSurfaceAnyType() Then
                ShowHelp(Me, "Treeview_surface_node.htm")
            ElseIf TagData.IsOpeningNodeSurfaceWhole() Then
                ' Opening nodes share one kind, so windows are told apart by a node text beginning
                ' with "Window"; every other opening gets the door topic.
                If tvBuilding.SelectedNode.Text Like "Window*" Then
                    ShowHelp(Me, "Treeview_window_nodes.htm")
                Else
                    ShowHelp(Me, "Treeview_door_nodes.htm")
                End If
            ElseIf TagData.IsAdjacencyNodeAnyType() Then
                ShowHelp(Me, "Treeview_adj_node.htm")
            Else
                ShowHelp(Me, "Treeview_overview.htm")
            End If
        ElseIf m_bOver2DPanel Then
            ShowHelp(Me, "2D_View.htm")
        Else
            ShowHelp(Me, "main_screen.htm")
        End If
    End Sub

    ''' <summary>
    ''' Clears all in-progress interactive state: the freehand zone, rectangular creation, drag
    ''' creation, the rubber band and measuring. It then ends any pending movement.
    ''' </summary>
    Private Sub CancelOperations()
        m_FreehandZoneConstruction = Nothing
        SetFreehandZoneCreateState(False)
        m_bRectangularZoneCreateState = False
        m_bZoneCreateDragState = False
        m_drawRubber = Nothing
        m_bMeasureInProgress = False
        CancelEndMovement()
    End Sub

#End Region

#Region "Zone Menu"

    ''' <summary>
    ''' Recomputes the Zone menu from the selection and the copy buffers. Paste depends only on
    ''' m_CopiedZones, so it is set before the selection check. With nothing selected the whole menu
    ''' is disabled and the other items keep their previous states.
    ''' </summary>
    Private Sub UpdateZoneMenuState()
        If Not m_CopiedZones Is Nothing AndAlso m_CopiedZones.Count > 0 Then
            Me.mnuPasteZoneMain.Enabled = True
        Else
            Me.mnuPasteZoneMain.Enabled = False
        End If

        If Not IsAtLeastOneZoneSelected() Then
            Me.mnuZone.Enabled = False
            Exit Sub
        Else
            Me.mnuZone.Enabled = True
        End If

        ' With several zones selected, the single-zone items are turned off. Copying and pasting
        ' attributes stay available unless merged zones are among the selection.
        If MultiZoneSelected() Then
            'NB Copy and Multimerge is a "Feature"
            SetMainZoneMenuItems(False)
            If MultipleMergedZones() Then
                Me.mnuPasteZoneAttributesMain.Enabled = False
                Me.mnuCopyZoneMain.Enabled = False
            Else
                If m_CopiedZoneForAttributes Is Nothing Then
                    Me.mnuPasteZoneAttributesMain.Enabled = False
                Else
                    Me.mnuPasteZoneAttributesMain.Enabled = True
                End If
                Me.mnuCopyZoneMain.Enabled = True
            End If

        Else
            ' Exactly one zone is selected from here on. Remove Merge is offered only when that
            ' zone's type is not NOTMERGED.
            Me.mnuMergeZoneMain.Enabled = True
            If GetFirstMultiSelectedZone.ZoneType = eZoneType.NOTMERGED Then
                Me.mnuRemoveMergeMain.Enabled = False
            Else
                Me.mnuRemoveMergeMain.Enabled = True
            End If
            Me.mnuEditZoneMain.Enabled = True
            Me.mnuEditZoneIn3DMain.Enabled = True

            Dim Zone As clsZone = GetFirstMultiSelectedZone()   ' in the case of the zone menu, it is really the first one selected which is the only one
            ' HVAC settings are shown only for heated zones that are not placeholders; DHW
            ' settings are shown for any zone that is not a placeholder.
            Me.mnuEditZoneHVACSettingsMain.Visible = Not Zone.IsZoneUnheated() And Not Zone.IsZonePlaceholder
            Me.mnuEditZoneDHWSettingsMain.Visible = Not Zone.IsZonePlaceholder
            Me.mnuEditZoneHVACSettingsMain.Enabled = True
            Me.mnuEditZoneDHWSettingsMain.Enabled = True

            'NB Copy and Paste "Feature"
            Me.mnuCopyZoneAttributesMain.Enabled = True
            If m_CopiedZoneForAttributes Is Nothing Then
                Me.mnuPasteZoneAttributesMain.Enabled = False
            Else
                Me.mnuPasteZoneAttributesMain.Enabled = True
            End If
            Me.mnuDeleteZoneMain.Enabled = True
            Me.mnuCopyZoneMain.Enabled = True
            ' Rotation is offered only in plan view.
            If Me.mnuPlanView.Checked Then
                Me.mnuRotateZoneMain.Enabled = True
            Else
                Me.mnuRotateZoneMain.Enabled = False
            End If
            ' This decides the final state of Edit In 3D, overriding the earlier enable: it is off
            ' while the 3D view form is open.
            If g_b3DViewFormOpen Then
                Me.mnuEditZoneIn3DMain.Enabled = False
            Else
                Me.mnuEditZoneIn3DMain.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables together the eight items that act on a single zone. Delete, Copy Zone
    ''' and Paste Attributes are left for the caller to set.
    ''' </summary>
    Private Sub SetMainZoneMenuItems(ByVal bEnabled As Boolean)
        Me.mnuEditZoneIn3DMain.Enabled = bEnabled
        Me.mnuEditZoneMain.Enabled = bEnabled
        Me.mnuEditZoneHVACSettingsMain.Enabled = bEnabled
        Me.mnuEditZoneDHWSettingsMain.Enabled = bEnabled
        Me.mnuRotateZoneMain.Enabled = bEnabled
        Me.mnuCopyZoneAttributesMain.Enabled = bEnabled
        Me.mnuMergeZoneMain.Enabled = bEnabled
        Me.mnuRemoveMergeMain.Enabled = bEnabled
    End Sub

    Private Sub mnuEditZoneIn3DMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditZoneIn3DMain.Click
        Try
            EditZoneIn3D()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub mnuEditZoneMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditZoneMain.Click
        Try
            EditZone()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the zone settings dialog on the HVAC tab.
    ''' </summary>
    Private Sub mnuEditZoneHVACSettingsMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditZoneHVACSettingsMain.Click
        Try
            EditZoneSettings(frmZone.eZoneSettingsTab.Tab_2_HVACSettings)

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the zone settings dialog on the DHW tab.
    ''' </summary>
    Private Sub mnuEditZoneDHWSettingsMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditZoneDHWSettingsMain.Click
        Try
            EditZoneSettings(frmZone.eZoneSettingsTab.Tab_3_DHWSettings)

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    Private Sub mnuCopyZoneMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyZoneMain.Click
        Try
            CopyZones()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    Private Sub mnuDeleteZoneMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteZoneMain.Click
        Try
            DeleteZone()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub mnuRotateZoneMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRotateZoneMain.Click
        Try
            RotateZone()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    Private Sub mnuCopyZoneAttributesMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyZoneAttributesMain.Click
        Try
            CopyZoneAttributes("")

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    Private Sub mnuPasteZoneAttributesMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPasteZoneAttributesMain.Click
        Try
            PasteZoneAttributes()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    Private Sub mnuMergeZoneMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMergeZoneMain.Click
        Try
            MergeZone()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    Private Sub mnuRemoveMergeMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemoveMergeMain.Click
        Try
            RemoveMerge()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region

#Region "Tools Menu"

    Private Sub mnuShowHistoricResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowHistoricResults.Click
        Try
            ShowResults()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the global g_bTestCalc flag before running the compliance calculation; this handler
    ''' does not reset it.
    ''' </summary>
    Private Sub btnTestCompliance_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestCompliance.Click
        Try
            g_bTestCalc = True
            CalculateCompliance()


        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region

#Region "Options Menu"

    Private Sub mnuCADOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCADOptions.Click
        Try
            ShowCADOptions()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub
    ''' <summary>
    ''' Returns True only if the user accepted the dialog and SetCADInitialAdjustmentZoom succeeded.
    ''' If the zoom is invalid, the CAD data is detached and False is returned. A cancelled dialog
    ''' returns False without redrawing.
    ''' </summary>
    Private Function ShowCADOptions() As Boolean
        Dim bAcceptedChanges As Boolean = False

        Using frmCADOptions1 As New frmCADOptions
            bAcceptedChanges = frmCADOptions1.MyDisplay(Me)

            If bAcceptedChanges Then
                If Not SetCADInitialAdjustmentZoom() Then
                    'Detach the CAD data and CAD image if the zoom is invalid
                    DetachCAD(True)
                    Return False
                End If
                ' Keep the CAD Text menu tick in line with the image's text setting, which the
                ' options dialog may have changed.
                mnuCADTextOn.Checked = g_CADImage.TextVisible
                RedrawLayerPanel()
            Else
                Return False
            End If
        End Using

        Return True 'this is valid
    End Function

    ''' <summary>
    ''' Redraws the layer panel whether or not the user accepted, and returns the dialog's accepted
    ''' flag.
    ''' </summary>
    Private Function ShowPDFOptions() As Boolean
        Dim bAcceptedChanges As Boolean = False

        Using frmPDFOptionsPicBoxMeasure1 As New frmPDFOptionsPicBoxMeasure
            bAcceptedChanges = frmPDFOptionsPicBoxMeasure1.MyDisplay(Me)
        End Using

        RedrawLayerPanel()
        Return bAcceptedChanges
    End Function
    ''' <summary>
    ''' Same pattern as ShowPDFOptions: it always redraws and returns whether the user accepted.
    ''' </summary>
    Private Function ShowPictureOptions() As Boolean
        Dim bAcceptedChanges As Boolean = False

        Using frmPictureOptions1 As New frmPictureOptions
            bAcceptedChanges = frmPictureOptions1.MyDisplay(Me)
        End Using

        RedrawLayerPanel()
        Return bAcceptedChanges
    End Function

    ''' <summary>
    ''' Toggles the menu tick, copies it to g_CADImage.TextVisible, and refreshes rather than fully
    ''' redraws the layer panel.
    ''' </summary>
    Private Sub mnuCADTextOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCADTextOn.Click
        Try
            If mnuCADTextOn.Checked Then
                mnuCADTextOn.Checked = False
            Else
                mnuCADTextOn.Checked = True
            End If
            g_CADImage.TextVisible = mnuCADTextOn.Checked
            RefreshLayerPanel()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region

#End Region

#Region "Progress Bar"
    ''' <summary>
    ''' Puts the bar into timer mode. With m_bComplianceMode False, each tmrProgress tick reads
    ''' g_CurrentZoneAdjacencyPosition against m_NumberOfTicks. m_sTitle is kept so that each tick
    ''' can rebuild the percentage text.
    ''' </summary>
    Private Sub InitialiseAdjacencyCalc(ByVal sTitle As String, ByVal iNumberOfTicks As Integer)

        ProgressBar1.Minimum = 0
        m_bComplianceMode = False
        tmrProgress.Enabled = True
        m_NumberOfTicks = iNumberOfTicks
        ProgressBar1.Maximum = m_NumberOfTicks
        m_sTitle = sTitle
        SetProgressBarText(m_sTitle)
        ProgressBar1.Value = 0
    End Sub
    ''' <summary>
    ''' Compliance mode with the timer off. The bar runs to NO_OF_CALCULATE_COMPLIANCE_OPERATIONS
    ''' and is advanced one step per UpdateComplianceProgressBar call.
    ''' </summary>
    Public Sub InitialiseProgressBar()

        ProgressBar1.Minimum = 0
        m_bComplianceMode = True
        tmrProgress.Enabled = False
        ProgressBar1.Maximum = NO_OF_CALCULATE_COMPLIANCE_OPERATIONS
        SetProgressBarText("Performing Compliance Calculation. Please wait.")
        ProgressBar1.Value = 0
    End Sub
    ''' <summary>
    ''' Same as the compliance setup but with the caller's title and maximum; it is meant for
    ''' stepping with UpdateProgressBarGeneral.
    ''' </summary>
    Public Sub InitialiseProgressBar(ByVal sTitle As String, ByVal iMax As Integer)

        ProgressBar1.Minimum = 0
        m_bComplianceMode = True
        tmrProgress.Enabled = False
        ProgressBar1.Maximum = iMax
        SetProgressBarText(sTitle)
        ProgressBar1.Value = 0
    End Sub
    ''' <summary>
    ''' Only stops the timer; the bar's value and text are left as they are.
    ''' </summary>
    Public Sub DeinitialiseProgressBar()
        tmrProgress.Enabled = False
    End Sub

    ''' <summary>
    ''' In timer mode, shows the percentage done. Example: position 30 of 120 ticks gives 25. The
    ''' title is joined directly, so "Adjacencies " becomes "Adjacencies 25% complete". DoEvents
    ''' runs in both modes so the form stays responsive.
    ''' </summary>
    Private Sub tmrProgress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrProgress.Tick
        Try
            Dim iZCP As Integer

            If Not m_bComplianceMode Then
                iZCP = 0
                'Note this method is used both for initialise costing and for adjacencies.
                If m_NumberOfTicks > 0 Then iZCP = CInt((g_CurrentZoneAdjacencyPosition / m_NumberOfTicks) * 100.0#)

                SetProgressBarText(m_sTitle & iZCP & "% complete")
                ' A position outside the bar's range would make the Value assignment throw, so the
                ' bar is left alone while the text is still updated.
                If g_CurrentZoneAdjacencyPosition >= ProgressBar1.Minimum And g_CurrentZoneAdjacencyPosition <= ProgressBar1.Maximum Then
                    ProgressBar1.Value = g_CurrentZoneAdjacencyPosition
                End If
            End If
            Application.DoEvents()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    ''' <summary>
    ''' Advances the compliance bar one step per call, with the title appended to the fixed message.
    ''' The step is capped at both NO_OF_CALCULATE_COMPLIANCE_OPERATIONS and Maximum, so surplus
    ''' calls leave the bar full rather than throwing. Cancel is then enabled or disabled as
    ''' requested.
    ''' </summary>
    Public Sub UpdateComplianceProgressBar(ByVal sTitle As String, ByVal pEnableCancel As Boolean)
        SetProgressBarText("Performing Compliance Calculation. Please wait.   " & sTitle & "....")

        If ProgressBar1.Value < NO_OF_CALCULATE_COMPLIANCE_OPERATIONS Then
            If ProgressBar1.Value < ProgressBar1.Maximum Then
                ProgressBar1.Value += 1
            End If
        End If

        UpdateProgressBarCancelEnabled(pEnableCancel, True)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Advances the bar one step, capped at Maximum, and replaces the text only when sTitle is
    ''' non-empty. sTitle must not be Nothing, because .Length is read. DoEvents runs only through
    ''' SetProgressBarText, that is, when a title is given.
    ''' </summary>
    Public Sub UpdateProgressBarGeneral(Optional ByVal sTitle As String = "")
        If sTitle.Length > 0 Then
            SetProgressBarText(sTitle)
        End If
        If ProgressBar1.Value < ProgressBar1.Maximum Then
            ProgressBar1.Value += 1
        End If
    End Sub

    ''' <summary>
    ''' DoEvents lets the label repaint while long calculations hold the UI thread.
    ''' </summary>
    Public Sub SetProgressBarText(ByVal sText As String)
        lblProgressBarText.Text = sText
        Application.DoEvents()
    End Sub


#End Region

#Region "Zone Configure Dialog - called after CAD/PDF/Picture load"

    ''' <summary>
    ''' Opens the zone configuration dialog; any failure is shown as a message box.
    ''' </summary>
    Private Sub mnuConfigureZones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfigureZones.Click
        Try
            configzones()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

#End Region


#End Region

End Class
