' Drives the 2D layer panel of the main form. It switches the editing mode and its toolbar button,
' menu check and cursor, and it sets the 2D view and the grid style. It paints the zones and
' overlays, and it turns mouse presses into zone creation, selection or movement. The mouse
' handlers only set up shared state (m_CurrentMode, m_drawRubber, m_FreehandZoneConstruction,
' m_gPathSelectNetRubberBand, m_LastSelectedSingleZone and several Boolean flags) and then request
' a redraw. The paint handler draws that state and then consumes the one-shot parts: it disposes
' the selection path, clears the last single selection, and acts on the double-click, ruler and
' project-button flags. A freehand zone is built vertex by vertex on left clicks and undone on
' right clicks. FinishFreehandZone then asks for the depth in a dialog and adds the finished zone.
Imports System.Threading
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports ProcessCaller
Imports System.Text
Imports Microsoft.VisualBasic.ApplicationServices
Imports C1.Win.C1FlexGrid
Imports Tao.OpenGl
Imports Tao.Platform.Windows
Imports System.Windows.Forms.Form
Imports ColDetWrapper
Imports PriraRia.ColDetWrapper.ColDetWrapper
Imports System.Runtime.InteropServices

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Redraws the panel, stores the new mode, clears every mode button and menu check, then pushes
    ''' the one matching the mode and picks its cursor. For a mode not listed below, m_CurrentMode
    ''' still changes, but the buttons keep their state and m_Cursor keeps its previous value.
    ''' </summary>
    Private Sub SetMode(ByVal eMode As enumMode)

        ' 2011-02-25 - Layer Image Panel is always ON at this point in time
        RedrawLayerPanel()

        ' Stored before the Select so that IsRectangularMode and the mouse handlers already see
        ' the new mode.
        m_CurrentMode = eMode

        Select Case eMode

            Case enumMode.modeZoomPan
                ResetModeMenus()
                Me.btnZoomPan.Pushed = True
                Me.mnuZoomPanMode.Checked = True
                Me.m_Cursor = Cursors.Hand

            Case enumMode.modeSelect
                ResetModeMenus()
                Me.btnSELECT.Pushed = True
                Me.mnuSelectionMode.Checked = True
                Me.m_Cursor = Cursors.Default

            Case enumMode.modeMove
                ResetModeMenus()
                Me.btnMove.Pushed = True
                Me.mnuMoveResize.Checked = True
                Me.m_Cursor = Cursors.SizeAll

            Case enumMode.modeRectangularZone
                ResetModeMenus()
                Me.btnRectangularZone.Pushed = True
                Me.mnuCreateRectangularZoneMode.Checked = True
                Me.m_Cursor = Cursors.Cross

            Case enumMode.modeFreehandZone
                ResetModeMenus()
                Me.btnFreehandZone.Pushed = True
                Me.mnuCreateFreehandZoneMode.Checked = True
                Me.m_Cursor = Cursors.Cross

            Case enumMode.modeRoof
                ResetModeMenus()
                Me.btnRoof.Pushed = True
                Me.mnuCreateRoofMode.Checked = True
                Me.m_Cursor = Cursors.Cross

            Case enumMode.modeMeasure
                ResetModeMenus()
                Me.btnMeasureDistance.Pushed = True
                Me.mnuMeasureDistance.Checked = True
                Me.m_Cursor = Cursors.Cross

        End Select
        ' Applies the chosen cursor at once; m_Cursor keeps it in a field as well.
        Cursor.Current = m_Cursor
    End Sub

    ''' <summary>
    ''' Stores the view in the global settings, checks exactly one view menu and enables roof tools
    ''' only for Plan. It then refreshes the ruler, the panel and the status bar, so those read the
    ''' new view. Disabling roof tools can itself switch the mode to select through
    ''' SetRoofMenuSettings.
    ''' </summary>
    Private Sub Set2DViewMode(ByVal View2DMode As eView2D)
        basGlobalSettings.View2D = View2DMode
        Reset2DViewMenus()
        Select Case View2DMode

            Case eView2D.Plan
                Me.mnuPlanView.Checked = True
                ' Plan is the only view in which the roof button and menu stay enabled.
                SetRoofMenuSettings(True)

            Case eView2D.Left
                Me.mnuLeftView.Checked = True
                SetRoofMenuSettings(False)

            Case eView2D.Front
                Me.mnuFrontView.Checked = True
                SetRoofMenuSettings(False)

            Case eView2D.Right
                Me.mnuRightView.Checked = True
                SetRoofMenuSettings(False)

            Case eView2D.Back
                Me.mnuBackview.Checked = True
                SetRoofMenuSettings(False)

        End Select

        'redraw the layer (2D) panel
        RefreshRulerPanel()
        ' DrawMainFormCompass tests mnuPlanView.Checked, so this redraw comes after the menu
        ' checks are set and the compass appears or disappears with the view.
        RedrawLayerPanel()
        UpdateStatusBarViewText()
    End Sub

    Private Sub SetRoofMenuSettings(ByVal bEnabled As Boolean)
        'disable / enable roof editing in 2D mode (roofs can only be edited in plan view)
        Me.mnuCreateRoofMode.Enabled = bEnabled
        Me.btnRoof.Enabled = bEnabled
        ' When roof tools are disabled while roof mode is active, the mode falls back to select,
        ' so the user is not left in a mode whose button is disabled. Enabling never changes the
        ' mode.
        If bEnabled = False And m_CurrentMode = enumMode.modeRoof Then
            'switch to select mode
            SetMode(enumMode.modeSelect)
        End If
    End Sub


    ''' <summary>
    ''' Clears all seven mode buttons and their menu items so SetMode can mark exactly one. It also
    ''' forces pnlLayer visible whenever a mode is chosen.
    ''' </summary>
    Private Sub ResetModeMenus()

        'make sure plmlayer is visible if a mode button is pushed
        pnlLayer.Visible = True

        'reset all buttons to non pushed images
        Me.btnZoomPan.Pushed = False
        Me.mnuZoomPanMode.Checked = False
        Me.btnSELECT.Pushed = False
        Me.mnuSelectionMode.Checked = False
        Me.btnMove.Pushed = False
        Me.mnuMoveResize.Checked = False
        Me.btnRectangularZone.Pushed = False
        Me.mnuCreateRectangularZoneMode.Checked = False
        Me.btnFreehandZone.Pushed = False
        Me.mnuCreateFreehandZoneMode.Checked = False
        Me.btnRoof.Pushed = False
        Me.mnuCreateRoofMode.Checked = False
        Me.btnMeasureDistance.Pushed = False
        Me.mnuMeasureDistance.Checked = False

    End Sub


    ''' <summary>
    ''' Called before Set2DViewMode checks a single view item, so only one view is ever shown as
    ''' checked.
    ''' </summary>
    Private Sub Reset2DViewMenus()
        Me.mnuPlanView.Checked = False
        Me.mnuLeftView.Checked = False
        Me.mnuFrontView.Checked = False
        Me.mnuRightView.Checked = False
        Me.mnuBackview.Checked = False
    End Sub

    ''' <summary>
    ''' Stores the grid style on Grid and checks the one matching menu item: GridDots checks
    ''' mnuItemGridDots, GridCrissCross checks mnuItemGridLines, and GridCrissCrossDashed checks
    ''' mnuItemGridDashedLines. Any other value leaves the menus untouched. The panel is redrawn
    ''' afterwards.
    ''' </summary>
    Private Sub SetGridMode(ByVal GridType As clsGrid.eGridType)

        Grid.GridType = GridType
        Select Case GridType
            Case clsGrid.eGridType.GridDots
                Me.mnuItemGridDots.Checked = True
                Me.mnuItemGridLines.Checked = False
                Me.mnuItemGridDashedLines.Checked = False
            Case clsGrid.eGridType.GridCrissCross
                Me.mnuItemGridDots.Checked = False
                Me.mnuItemGridLines.Checked = True
                Me.mnuItemGridDashedLines.Checked = False
            Case clsGrid.eGridType.GridCrissCrossDashed
                Me.mnuItemGridDots.Checked = False
                Me.mnuItemGridLines.Checked = False
                Me.mnuItemGridDashedLines.Checked = True
        End Select
        RedrawLayerPanel()
    End Sub


    ''' <summary>
    ''' Paints in a fixed back-to-front order: black background, CAD, PDF and picture layers, grid,
    ''' shadow zones, zones by type, selected zones, intersecting zones, then the overlays (rubber
    ''' band, freehand outline, select net, hover, compass, origin, measure, selected face).
    ''' Afterwards it acts on the one-shot flags set by the mouse and menu code. Any exception is
    ''' shown in a message box rather than rethrown.
    ''' </summary>
    Private Sub pnlLayer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLayer.Paint

        Try

            ' 2011-03-28
            ' Sometimes the timer coninuously calls DrawProject() when it should only call every 1 second
            ' This prevenets continuous calls to the function each second rom saving several projects in a folder
            If DisableCriticalEventsCalculationProgressBar("pnlLayer_Paint") Then
                ' While the guard reports true, only the black background is painted and none of
                ' the state below is touched or consumed.
                e.Graphics.Clear(Color.Black)
                Exit Sub
            End If

            Dim bhighlightover As Boolean = False
            Dim zone As clsZone
            Dim intZone As Integer
            Dim boolSelected As Boolean
            Dim zoneEditSubject As clsZone

            ' Cleared before drawing and tested near the end. Only code that runs during this
            ' paint between those two points can make the selected-surface polygon appear.
            g_SelectedWorldFace = Nothing

            e.Graphics.Clear(Color.Black)

            'draw selected image layers if selected not visible and rendered image loaded
            If g_CADImage IsNot Nothing And m_ViewCAD = True Then
                ' Background images are painted right after clearing, so the grid and zones land
                ' on top of them.
                DrawCADImage(e.Graphics)
            End If

            If IsPDFDocumentAttached() = True And m_ViewPDF = True Then
                DrawPDFImage(e.Graphics)
            End If

            If IsPictureAttached() = True And m_ViewPicture = True Then
                DrawPicture(e.Graphics)
            End If

            'draw grid
            If Grid.UseGrid Then DrawGrid(e.Graphics)

            ' Draw shadow layer if it exists
            If CurrentLayer IsNot Nothing Then
                If CurrentLayer.ShadowLayer Then
                    If ShadowLayer IsNot Nothing Then
                        ' Shadow-layer zones are drawn before any zone of the current layer, so
                        ' they sit underneath. This happens only when the current layer asks for a
                        ' shadow and a shadow layer exists.
                        For intZone = 0 To ShadowLayer.Zones.Count - 1
                            zone = CType(ShadowLayer.Zones.Item(intZone), clsZone)
                            zone.Draw(Transforms, e.Graphics, True, Nothing)
                        Next
                    End If
                End If
            End If

            ' Captured before m_LastSelectedSingleZone is cleared further down, so the tree-node
            ' selection after drawing still knows a single-click selection happened during this
            ' cycle.
            boolSelected = (m_LastSelectedSingleZone IsNot Nothing)
            'draw zones
            'draw zones which are selected last, so they appear on top

            DrawZones(e.Graphics, bhighlightover, eZoneType.NOTMERGED)
            ' Each call draws only the non-intersecting zones of one type. Later calls paint over
            ' earlier ones, so masters end up above slaves, which end up above unmerged zones.
            DrawZones(e.Graphics, bhighlightover, eZoneType.SLAVE)
            DrawZones(e.Graphics, bhighlightover, eZoneType.MASTER)

            ' 2008-04-29 - Re-draw so it is on top to see which zones are over each other
            DrawZones(e.Graphics, bhighlightover, eZoneType.NOTMERGED)
            DrawZones(e.Graphics, bhighlightover, eZoneType.SLAVE)
            DrawZones(e.Graphics, bhighlightover, eZoneType.MASTER)

            ' Selected zones are drawn once more after every type pass so they stay visible above
            ' overlapping zones; intersecting zones then go over them.
            DrawSelectedZones(e.Graphics)

            'Draw Intersecting Zones
            DrawIntersectingZones(e.Graphics, bhighlightover)


            ' The zone menus and status bar are refreshed only when a net or single-click
            ' selection happened since the last paint.
            If m_gPathSelectNetRubberBand IsNot Nothing Or m_LastSelectedSingleZone IsNot Nothing Then
                UpdateZoneMenuState()
                UpdateStatusBarZoneInformation()
            End If

            ' The select-net path is consumed here. It is handed to zone.Draw only during this one
            ' paint and is then disposed and dropped, so the next paint draws zones without it.
            If m_gPathSelectNetRubberBand IsNot Nothing Then
                m_gPathSelectNetRubberBand.Dispose()
            End If
            m_gPathSelectNetRubberBand = Nothing

            m_LastSelectedSingleZone = Nothing

            ' When a single click selected exactly one zone, the tree node carrying that zone's
            ' name is selected to match.
            If (boolSelected = True AndAlso IsOneZoneSelected()) Then
                zone = GetFirstMultiSelectedZone()
                SelectNode(zone.Name)
            End If

            'draw rubber band if it exists
            If m_drawRubber IsNot Nothing Then m_drawRubber.DrawDotted(e.Graphics)
            'end rubber band drawing

            If m_FreehandZoneConstruction IsNot Nothing Then
                ' The freehand outline under construction is drawn after the zones so its edges
                ' are not hidden by existing zones.
                m_FreehandZoneConstruction.Draw(Transforms, e.Graphics, Nothing)
            End If

            If m_DrawSelectNet IsNot Nothing Then
                m_DrawSelectNet.DrawDotted(e.Graphics)
            End If

            ' bhighlightover was set by DrawZones or DrawIntersectingZones only if OverZone was
            ' among the drawn zones. The hover outline is drawn after all zones so it sits on top.
            If (bhighlightover) Then
                'need to highlight over
                HighlightOver(e.Graphics)
            End If

            ' Drawn after the zones so the compass is never covered. It appears only in plan view.
            DrawMainFormCompass(e.Graphics)

            'end drawing stuff
            'draw projects origin if chosen
            If m_DisplayOrigin = True Then
                If CurrentLayer IsNot Nothing Then
                    CurrentLayer.DrawOrigin(Transforms, e.Graphics)
                End If
            End If

            If m_bMeasureInProgress = True Then
                DisplayMeasure(e.Graphics)
            End If


            ' The pen is five times the line thickness; for example, a thickness of 2 pixels gives
            ' a 10-pixel outline. CInt rounds, so 1.5 × 5 = 7.5 becomes 8.
            If g_SelectedWorldFace IsNot Nothing Then
                ' Draw the Selected Surface Polygon
                Dim pen As New Pen(SELECTED_SURFACE_COLOUR, CInt(clsSettings.LineThicknessInPixels * 5))
                Try
                    e.Graphics.DrawPolygon(pen, g_SelectedWorldFace.PathPoints)
                Finally
                    ' The pen is released in Finally, so it is disposed even when DrawPolygon
                    ' throws.
                    If pen IsNot Nothing Then DirectCast(pen, IDisposable).Dispose()
                End Try
            End If

            ' 2011-03-13
            If m_bRefreshProjectButtons Then
                ' Refresh Project Buttons
                ' When Mode = Design
                ' When Roofs are added than both the Design and Review Mode buttons should have the Added 
                ' roof Activity Iamges
                RefreshProjectButtonsOnDraw()
                ' Cleared after use so the project buttons are rebuilt once per request, not on
                ' every paint.
                m_bRefreshProjectButtons = False
            End If

            'been double clicked
            If m_bEditZoneThroughDoubleClick = True Then

                ' Cleared before the edit starts. If a paint runs while the edit is open, it will
                ' not start the same edit again.
                m_bEditZoneThroughDoubleClick = False

                If IsOneZoneSelected() = True Then

                    zoneEditSubject = GetFirstMultiSelectedZone()

                    ' An unmerged zone opens its settings dialog on the factors-from-surface tab.
                    ' A merged zone instead has its whole group selected through its master. For a
                    ' slave, the master is looked up by the name held in MasterZone, so clicking
                    ' either kind of member selects the same group.
                    If zoneEditSubject.ZoneType = eZoneType.NOTMERGED Then
                        EditZoneSettings(frmZone.eZoneSettingsTab.FactorsFromSurface, GetFirstMultiSelectedZone)
                    Else

                        'ungroup zone
                        DeSelectAllZones()
                        'find master zone and slave zones to disconnect zones
                        If zoneEditSubject.ZoneType = eZoneType.MASTER Then
                            SelectMergedZone(zoneEditSubject)
                        Else
                            Dim zoneMaster As clsZone = FindZone(zoneEditSubject.MasterZone)
                            SelectMergedZone(zoneMaster)
                        End If

                    End If

                End If

            End If

            ' 2008-04-18 update ruler
            If (m_bUpdateRuler) Then
                ' The ruler is refreshed once per request and the flag is then cleared.
                RefreshRulerPanel()
                m_bUpdateRuler = False
            End If

        Catch ex As Exception
            ' Errors during painting are reported in a message box and not rethrown, so a single
            ' failing zone does not stop the form.
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Draws the current layer's zones of one type, skipping intersecting ones, which
    ''' DrawIntersectingZones handles. The select-net path, when present, is passed to each zone's
    ''' Draw. bhighlightover is set to True by reference when OverZone is drawn and is never reset
    ''' here, so a True from any earlier pass survives.
    ''' </summary>
    Private Sub DrawZones(ByVal pnl_graphics As Graphics, ByRef bhighlightover As Boolean, ByVal ZoneType As eZoneType)

        Dim zone As clsZone
        Dim intZone As Integer

        If CurrentLayer IsNot Nothing Then
            For intZone = 0 To CurrentLayer.Zones.Count - 1
                zone = CType(CurrentLayer.Zones.Item(intZone), clsZone)
                ' Intersecting zones are excluded so each zone is drawn by only one of the type
                ' passes or the intersecting pass.
                If (zone.ZoneType = ZoneType And zone.Intersect = False) Then

                    If m_gPathSelectNetRubberBand IsNot Nothing Then
                        zone.Draw(Transforms, pnl_graphics, False, m_gPathSelectNetRubberBand)
                    Else
                        zone.Draw(Transforms, pnl_graphics, False, Nothing)
                    End If
                    If zone Is OverZone Then
                        'ensure over zone not drawn twice
                        bhighlightover = True
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same as DrawZones but only for zones flagged Intersect, whatever their type. This also
    ''' guards against a layer whose Zones list is Nothing. It can raise the same highlight flag.
    ''' </summary>
    Private Sub DrawIntersectingZones(ByVal pnlGraphics As Graphics, ByRef bHighlightOver As Boolean)

        Dim zone As clsZone
        Dim intZone As Integer

        If CurrentLayer IsNot Nothing Then
            If CurrentLayer.Zones IsNot Nothing Then
                For intZone = 0 To CurrentLayer.Zones.Count - 1
                    zone = CType(CurrentLayer.Zones.Item(intZone), clsZone)
                    If zone.Intersect = True Then
                        If Not m_gPathSelectNetRubberBand Is Nothing Then
                            zone.Draw(Transforms, pnlGraphics, False, m_gPathSelectNetRubberBand)
                        Else
                            zone.Draw(Transforms, pnlGraphics, False, Nothing)
                        End If

                        If zone Is OverZone Then
                            bHighlightOver = True
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ' 2008-04-18 - Draw Selected Zones
    Private Sub DrawSelectedZones(ByVal pnlGraphics As Graphics)
        ' Draws every selected zone of the current layer again, always without the select-net
        ' path, so selections stay on top after the type passes.
        Dim zone As clsZone
        Dim intZone As Integer

        If CurrentLayer IsNot Nothing Then
            If CurrentLayer.Zones IsNot Nothing Then
                For intZone = 0 To CurrentLayer.Zones.Count - 1
                    zone = CType(CurrentLayer.Zones.Item(intZone), clsZone)
                    If (zone.IsZoneSelected()) Then
                        zone.Draw(Transforms, pnlGraphics, False, Nothing)
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub HighlightOver(ByVal g As Graphics)
        ' Does nothing when the mouse is over no zone.
        If Not OverZone Is Nothing Then OverZone.DrawOverZone(Transforms, g)
    End Sub

    ''' <summary>
    ''' Places the small compass near the bottom-right corner, shifted by the quadrant of the north
    ''' direction. Example with SMALL_COMPASS_SIZE 40 on an 800×600 panel: north 45° gives the
    ''' centre (800 − 76, 600 − 20) = (724, 580). Negative angles and angles above 270 fall to the
    ''' Else branch. The compass is drawn only when plan view is checked.
    ''' </summary>
    Private Sub DrawMainFormCompass(ByVal g As Graphics)
        Dim centrept As System.Drawing.PointF

        If g_NorthDirectionInDegrees >= 0 And g_NorthDirectionInDegrees <= 90 Then
            centrept = New PointF(CSng(pnlLayer.Width - SMALL_COMPASS_SIZE * 1.9), CSng(pnlLayer.Height - SMALL_COMPASS_SIZE * 0.5))
        ElseIf g_NorthDirectionInDegrees > 90 And g_NorthDirectionInDegrees <= 180 Then
            centrept = New PointF(CSng(pnlLayer.Width - SMALL_COMPASS_SIZE * 1.9), CSng(pnlLayer.Height - SMALL_COMPASS_SIZE * 1.9))
        ElseIf g_NorthDirectionInDegrees > 180 And g_NorthDirectionInDegrees <= 270 Then
            centrept = New PointF(CSng(pnlLayer.Width - SMALL_COMPASS_SIZE * 0.5), CSng(pnlLayer.Height - SMALL_COMPASS_SIZE * 1.9))
        Else
            centrept = New PointF(CSng(pnlLayer.Width - SMALL_COMPASS_SIZE * 0.5), CSng(pnlLayer.Height - SMALL_COMPASS_SIZE * 0.5))
        End If

        If mnuPlanView.Checked = True Then DrawCompass(g, centrept, SMALL_COMPASS_SIZE, g_NorthDirectionInDegrees, SMALL_COMPASS_COLOUR, COMPASS_SMALL_TEXT_SIZE, Me.Font.Name, COMPASS_SMALL_TEXT_COLOUR, COMPASS_SMALL_THICKNESS)
    End Sub


    ''' <summary>
    ''' Roof creation uses the same rectangular rubber band as a rectangular zone, so both modes
    ''' share the press handling below.
    ''' </summary>
    Private Function IsRectangularMode() As Boolean
        IsRectangularMode = ((m_CurrentMode = enumMode.modeRectangularZone) Or (m_CurrentMode = enumMode.modeRoof))
    End Function

    ''' <summary>
    ''' Routes a press by mode. Zoom/pan recentres the view for any button. A left press starts a
    ''' rectangle or roof rubber band, adds a freehand vertex, begins a move or starts a select net.
    ''' A right press in freehand mode undoes the last vertex. On error the creation state is reset.
    ''' </summary>
    Private Sub pnlLayer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLayer.MouseDown

        Dim ptMouse As PointF
        Dim ptIntellisnap As PointF
        Dim dblFacelength As Single
        Dim strWarning As String

        Try
            ' 2011-03-28
            ' Sometimes the timer coninuously calls DrawProject() when it should only call every 1 second
            ' This prevenets continuous calls to the function each second rom saving several projects in a folder
            If DisableCriticalEventsCalculationProgressBar("pnlLayer_MouseDown") Then
                Exit Sub
            End If

            ' Panel pixel coordinates of the press, used for rubber bands, hit tests and drags.
            ptMouse = New PointF(e.X, e.Y)

            ' A press during an update is ignored, after the progress-bar guard has been checked.
            If Updating = True Then Exit Sub

            'ensure zone turns back to red if selected and mouse taken over it (but not selected)
            RedrawLayerPanel()

            ' Zoom/pan is tested before the button, so left, right or middle clicks all recentre
            ' in this mode.
            If m_CurrentMode = enumMode.modeZoomPan Then
                SetZoomPanPosition(ptMouse)

            ElseIf (e.Button = Windows.Forms.MouseButtons.Left) Then
                ' Left Button Pressed
                If IsRectangularMode() = True Then
                    'custom zone on left click
                    If AdjacencyWarningIgnored(Me) Then

                        ' A band is created only if none exists, so a second press during a drag
                        ' does not restart it. The state flags record whether a zone or a roof is
                        ' being drawn.
                        If m_drawRubber Is Nothing Then

                            ' The rectangle gets Grid and Transforms; the select net below is
                            ' created with Nothing for both.
                            m_drawRubber = New clsDrawRectangle(ptMouse, Grid, Transforms)

                            If m_CurrentMode = enumMode.modeRectangularZone Then
                                m_bRectangularZoneCreateState = True
                            Else
                                m_bRoofCreateState = True
                            End If

                            ' Set for both rectangular zones and roofs, marking that a drag is in
                            ' progress.
                            m_bZoneCreateDragState = True

                        End If
                    End If
                ElseIf m_CurrentMode = enumMode.modeFreehandZone Then
                    'NB intellisnap calculated in World abstract coordinates
                    ptIntellisnap = Intellisnap(e.X, e.Y, m_ptend)
                    ' The previous m_ptend is passed to Intellisnap and then replaced by the
                    ' snapped point. m_ptend is converted to abstract coordinates in place, while
                    ' ptIntellisnap keeps the value before conversion for the vertex calls below.
                    m_ptend.X = ptIntellisnap.X
                    m_ptend.Y = ptIntellisnap.Y
                    Transforms.TransformToAbstractFromWorld(m_ptend)

                    If AdjacencyWarningIgnored(Me) Then
                        If m_FreehandZoneConstruction Is Nothing Then

                            ' The first left click creates the construction with the snapped point
                            ' as its first vertex.
                            m_FreehandZoneConstruction = New clsFreehandZoneConstruction(Grid, Transforms, ptIntellisnap.X, ptIntellisnap.Y, CurrentLayerNumber, OBJECT_COLOUR)

                        Else
                            'continuing freehand zone -
                            ' check that vertices are spaced properly
                            strWarning = ""
                            ' The click is accepted only if this length reaches the minimum face
                            ' length. For example, with a minimum of 0.5 m, a 0.3 m segment is
                            ' rejected with a warning that shows both lengths.
                            dblFacelength = m_FreehandZoneConstruction.GetRubberLineLengthInMeters(Transforms)
                            strWarning = m_FreehandZoneConstruction.GetRubberLineLengthInMetersAsString(Transforms)

                            If dblFacelength >= clsSettings.MinimumZoneFaceLengthInMeters Then
                                'check the vertex is unique

                                If Not m_FreehandZoneConstruction.CheckforDups(Transforms, ptIntellisnap.X, ptIntellisnap.Y) Then

                                    ' A False return is ignored: no message is shown and the
                                    ' construction stays as it was.
                                    If (Not m_FreehandZoneConstruction.AppendNewVertex(Grid, Transforms, ptIntellisnap.X, ptIntellisnap.Y)) Then
                                        'form cannot be created as the form crosses over itself
                                    End If

                                Else
                                    ReportError("Duplicate Vertex")
                                End If

                            Else
                                'minimum facelength not satisfied
                                strWarning = "The current line length " & strWarning & " is below the the minimum line length of " & clsSettings.MinimumZoneFaceLengthInMetersAsString & ". This point will be ignored."
                                ReportError(strWarning)
                            End If

                        End If
                    End If
                ElseIf m_CurrentMode = enumMode.modeMove Then
                    ' In move mode the press either starts dragging the selection or changes it,
                    ' as decided in CheckBeginMovement.
                    If AdjacencyWarningIgnored(Me) Then
                        If Not CurrentLayer Is Nothing Then
                            'seelct zones to drag
                            CheckBeginMovement(CurrentLayer.Zones, e, ptMouse, m_bMovingZone)
                        End If
                    End If
                ElseIf m_CurrentMode = enumMode.modeSelect Then
                    'IsCTRLKeyPressed - is necessary for when an object has been previously selected with the Edit Select
                    'mode active and the control key pressed to add to the existing items selected - if the Ctrl key is not
                    'pressed down then you can only add to the existing items by selecting from the treeview
                    If (Not IsCTRLKeyPressed()) Then DeSelectAllZones()

                    ' Any previous select-net path is disposed before a new net is anchored at the
                    ' press point, so only one path exists at a time.
                    If (Not m_gPathSelectNetRubberBand Is Nothing) Then m_gPathSelectNetRubberBand.Dispose()
                    m_gPathSelectNetRubberBand = Nothing
                    m_DrawSelectNet = New clsDrawRectangle(ptMouse, Nothing, Nothing)

                End If
            ElseIf (e.Button = Windows.Forms.MouseButtons.Right) Then

                ' Right Button Pressed
                ''''''''''''''''''''''''''''''''''''''
                ' FREEHAND Mode
                ''''''''''''''''''''''''''''''''''''''
                If (m_CurrentMode = enumMode.modeFreehandZone) Then
                    '------------------------------------------------------
                    ' Execute Undo Operation
                    'Remove the last 2D vertex and its corresponding 3D vertex (of one level up)
                    'from the array of vertices
                    '------------------------------------------------------
                    If AdjacencyWarningIgnored(Me) = True Then
                        ' A right click removes the last vertex, and m_ptend is reset to the new
                        ' last point so the next snap starts from the remaining outline.
                        If Not m_FreehandZoneConstruction Is Nothing Then
                            m_FreehandZoneConstruction.RemoveVertex(Transforms)
                            ' 20080331
                            ' - Fix for the Freehand Zone Mode Problem
                            ' - Right Click undo's the last point, but then double click creates an invalid zone
                            m_ptend = m_FreehandZoneConstruction.ptLastLayerPoint(Grid, Transforms)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' After a failure, Updating and all creation state are cleared so the panel is not
            ' left stuck mid-operation.
            Updating = False
            ResetObjectState()
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Needs at least three vertices and a valid end point, otherwise it does nothing and the
    ''' construction stays open. With enough points it asks for the depth. On OK it orders the
    ''' vertices clockwise, builds the polyhedron and surfaces and adds the zone; on cancel it calls
    ''' CancelOperations. Both outcomes drop the construction and leave freehand state.
    ''' </summary>
    Private Sub FinishFreehandZone()

        Try
            '---------------------------------------------------
            ' Execute operation only if at least 3 vertices have been defined
            ' by the user
            '----------------------------------------------------
            If Not m_FreehandZoneConstruction Is Nothing Then
                If m_FreehandZoneConstruction.Zone.VertexCount2D > 2 Then
                    If m_FreehandZoneConstruction.IsEndPointValid Then
                        'draw freehand zone
                        '''''''''''''''''''''''''''''''''''''
                        ' STEP #1 Get the depth value
                        ''''''''''''''''''''''''''''''''''''
                        m_bCreatingFreehandZoneNow = True

                        ' The zone's Name property is passed ByRef, so Visual Basic copies the
                        ' name returned from the dialog back into the zone.
                        If SetZoneDepthWithReturnCode(False, m_FreehandZoneConstruction.Zone.Name) Then

                            ' The vertex order is corrected before the polyhedron and surfaces are
                            ' built from it.
                            m_FreehandZoneConstruction.CorrectClockwiseOrientation()
                            'create surface and polyhedron here
                            m_FreehandZoneConstruction.Zone.SetPolyhedronAndSurfaces()

                            '''''''''''''''''''''''''''''''''''''
                            ' STEP 2 -
                            ''''''''''''''''''''''''''''''''''''
                            AddNewZone(m_FreehandZoneConstruction.Zone, False)
                        Else
                            'cancel the operation if the Depth is not valid or not set
                            CancelOperations()
                        End If
                        ' Cleared on both the OK and the cancel path, so the next left click
                        ' starts a fresh zone.
                        m_FreehandZoneConstruction = Nothing
                        SetFreehandZoneCreateState(False)
                        m_bCreatingFreehandZoneNow = False

                    End If
                End If
            End If
        Catch ex As Exception
            ' Rethrown with the original as inner exception; the Finally below clears the creation
            ' flag either way.
            Throw New Exception(ex.Message, ex)
        Finally
            m_bCreatingFreehandZoneNow = False
        End Try
    End Sub

    ''' <summary>
    ''' Updates the freehand-related menus. When leaving freehand creation it also re-enables the
    ''' general menus through SetMenuMode(True).
    ''' </summary>
    Private Sub SetFreehandZoneCreateState(ByVal bFreehandZoneCreateState As Boolean)
        SetFreehandCreationMenuSettingsMode(bFreehandZoneCreateState)

        If Not (bFreehandZoneCreateState) Then
            'allow 2d operations to take place
            SetMenuMode(True)
        End If
    End Sub

    ''' <summary>
    ''' Generates a new zone name and opens the zone settings dialog modally. For rectangles it
    ''' passes the rubber band's width and height; for freehand it passes zeros. It returns True
    ''' only when the dialog's Tag is "OK" in any letter case. Only then are the depth, start point
    ''' and name read back and, for rectangles, the width and height converted back onto the band.
    ''' sZoneName receives the generated name even when the dialog is cancelled.
    ''' </summary>
    Private Function SetZoneDepthWithReturnCode(ByVal bRectangle As Boolean, ByRef sZoneName As String) As Boolean

        Dim bSuccess As Boolean
        bSuccess = Nothing
        Using frmZoneSettings As New frmZoneSettings
            'change zone name generation strategy
            sZoneName = GetNewZoneName()

            If bRectangle Then
                ' The rectangle path reads m_drawRubber, so it must exist whenever bRectangle is
                ' True.
                frmZoneSettings.Initialize(sZoneName, Me.Transforms, bRectangle, basGlobalSettings.View2D, m_drawRubber.Width, m_drawRubber.Height)
            Else
                frmZoneSettings.Initialize(sZoneName, Me.Transforms, bRectangle, basGlobalSettings.View2D, 0, 0)
            End If

            ShowDialogWithDoEventsAfterwards(frmZoneSettings, Me)

            If UCase(frmZoneSettings.Tag) = "OK" Then
                ' Zone_Depth and Zone_Start change only on OK, so a cancelled dialog leaves their
                ' previous values.
                Zone_Depth = SafeCSng(frmZoneSettings.nudDepth.Text, False)
                Zone_Start = SafeCSng(frmZoneSettings.nudStartpoint.Text, False)
                sZoneName = frmZoneSettings.txtZoneName.Text
                If bRectangle Then
                    ' Sizes typed in metres are converted back to abstract units so the band, and
                    ' the zone built from it, match the dialog.
                    m_drawRubber.Width = Transforms.ConvertTransformMetresToAbstract(SafeCSng(frmZoneSettings.nudWidth.Text, False))
                    m_drawRubber.Height = Transforms.ConvertTransformMetresToAbstract(SafeCSng(frmZoneSettings.nudHeight.Text, False))
                End If

                bSuccess = True
            End If
        End Using
        SetZoneDepthWithReturnCode = bSuccess
    End Function

    ' 2011-03-07
    Private Function GetRoofSettingsWithReturnCode(ByRef StartPoint As Single, ByRef ApexHeight As Single, ByRef ApexDistanceFromWall As Single, ByRef bHorizontalApex As Boolean, ByRef sZoneName As String) As Boolean

        ' 2011-03-07
        Dim bSuccess As Boolean = False

        ' Copy Settings from formzone settings form to frmRoofOptions
        Using frm As New frmRoofOptions

            ' 2011-03-09 - Messed up Handling of Roof Rectangular Width and Height
            g_PolygonWidth = Me.Transforms.ConvertTransformAbstractToMetres(m_drawRubber.Width)
            ' The band's size goes to the roof dialog in metres through the globals g_PolygonWidth
            ' and g_PolygonHeight, because Initialize takes only the zone name.
            g_PolygonHeight = Me.Transforms.ConvertTransformAbstractToMetres(m_drawRubber.Height)

            'change zone name generation strategy
            sZoneName = GetNewZoneName()

            frm.Initialize(sZoneName)


            ShowDialogWithDoEventsAfterwards(frm, Me)

            If UCase(frm.Tag) = "OK" Then
                ' On OK, the roof values are read from globals rather than from the dialog's
                ' controls; only the name is taken from the form's text box.
                StartPoint = g_ZonePlane
                ApexHeight = g_ZoneDepth
                ApexDistanceFromWall = g_RoofApexDistanceFromWalls
                bHorizontalApex = g_bHorizontalRoofApex
                sZoneName = frm.txtZoneName.Text
                ' The possibly edited width and height are converted back to abstract units onto
                ' the band.
                m_drawRubber.Width = Me.Transforms.ConvertTransformMetresToAbstract(g_PolygonWidth)
                m_drawRubber.Height = Me.Transforms.ConvertTransformMetresToAbstract(g_PolygonHeight)
                bSuccess = True
            End If
        End Using

        ' False on any result other than OK. In that case the ByRef roof values are left
        ' unchanged, while sZoneName already holds the generated name.
        Return bSuccess

    End Function

    ''' <summary>
    ''' Hit-tests every zone at the press point. If a selected zone is hit, every selected zone
    ''' starts a 3D drag, not only the one under the pointer. If only unselected zones are hit, any
    ''' drag in progress is cancelled, the selection is cleared unless Ctrl is held, and all hit
    ''' zones are selected. A press on empty space changes nothing.
    ''' </summary>
    Private Sub CheckBeginMovement(ByVal ZoneArrayList As ArrayList, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal ptMouse As PointF, ByRef bMovingZone As Boolean)


        Dim blnSelectedZone As Boolean = False

        Dim blnUnselectedZone As Boolean = False

        Dim zone As clsZone

        Dim intZone As Integer

        Dim alZones As New ArrayList

        'determine if within selected zone

        For intZone = 0 To ZoneArrayList.Count - 1

            zone = CType(ZoneArrayList.Item(intZone), clsZone)

            If (zone.IsZoneSelected) Then

                If zone.HitTest3D(Transforms, New PointF(e.X, e.Y)) Then
                    blnSelectedZone = True
                End If

            Else

                If zone.HitTest3D(Transforms, New PointF(e.X, e.Y)) Then
                    blnUnselectedZone = True
                    alZones.Add(zone)
                End If

            End If

        Next intZone


        If (blnSelectedZone = False) Then

            If (blnUnselectedZone = True) Then
                'end previous selection
                CancelEndMovement()

                If (Not IsCTRLKeyPressed()) Then DeSelectAllZones()

                'select newly selected 
                For intZone = 0 To alZones.Count - 1
                    zone = CType(alZones.Item(intZone), clsZone)
                    ' Every unselected zone under the point is added, so overlapping zones are
                    ' selected together.
                    g_ZonesSelected.Add(zone)
                Next

                'obtain name of zone just selected
                If IsOneZoneSelected() = True Then
                    zone = GetFirstMultiSelectedZone()
                    SelectNode(zone.Name)
                End If

            End If

        Else
            'Compare the reader with the rectangle to see if it is inside the region

            For intZone = 0 To ZoneArrayList.Count - 1
                zone = CType(ZoneArrayList.Item(intZone), clsZone)
                If (zone.IsZoneSelected()) Then
                    ' Capturing the mouse keeps move events coming to the panel while dragging,
                    ' even outside its bounds.
                    pnlLayer.Capture = True 'captures all mouse events, until mouse button released, for this control only
                    zone.Begin3DDrag(Grid, Transforms, ptMouse)
                    ' Written back through the ByRef argument so the caller's moving flag reflects
                    ' the started drag.
                    bMovingZone = True
                End If
            Next
            'end comparison
        End If
        alZones.Clear()
        alZones = Nothing

    End Sub

    ''' <summary>
    ''' Drops the rubber band and freehand construction and clears every creation and drag flag,
    ''' returning the panel to an idle state. It also restores the menus by leaving freehand state.
    ''' </summary>
    Private Sub ResetObjectState()
        'set the rubber band to null to prevent any flash gordon mess ups
        m_drawRubber = Nothing
        'refresh the windows
        SetFreehandZoneCreateState(False)
        m_FreehandZoneConstruction = Nothing
        m_bRectangularZoneCreateState = False
        m_bRoofCreateState = False
        m_bZoneCreateDragState = False

    End Sub

    ''' <summary>
    ''' Returns True only when Ctrl is held and the hovered zone is already selected; that zone is
    ''' then deselected and redrawn. Otherwise it returns the default False.
    ''' </summary>
    Private Function DeSelectZone() As Boolean
        'deselect the zone under the mouse if it is selected and the Ctrl key is pressed
        If (Not OverZone Is Nothing AndAlso OverZone.IsZoneSelected()) And IsCTRLKeyPressed() Then
            OverZone.DeselectZone()
            RedrawLayerPanel()
            DeSelectZone = True
        End If
    End Function

    ''' <summary>
    ''' On a left-button release, ends the drag of every dragging zone and refreshes its surface
    ''' polygons. It returns a line per moved zone, each starting with a line break; zones A and B
    ''' give CRLF "Move Zone A" CRLF "Move Zone B". Other buttons return an empty string. The panel
    ''' and 3D view are refreshed in every case.
    ''' </summary>
    Private Function CheckEndMovement(ByVal e As System.Windows.Forms.MouseEventArgs, ByRef bMovingZone As Boolean, ByRef bCheckValid As Boolean) As String

        Dim zone As clsZone
        Dim intZone As Integer
        Dim sbMessage As New StringBuilder

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If CurrentLayer IsNot Nothing Then
                For intZone = 0 To CurrentLayer.Zones.Count - 1
                    zone = CType(CurrentLayer.Zones.Item(intZone), clsZone)
                    If zone.Is3DDragging() Then
                        zone.End3DDrag(Grid, Transforms)
                        bMovingZone = False
                        sbMessage.Append(vbCrLf.ToString())
                        sbMessage.Append("Move Zone ")
                        sbMessage.Append(zone.Name)
                        ' Surface polygons are rebuilt after the drag has fixed the zone's final
                        ' position.
                        zone.UpdateSurfacePolyForAllSurfaces()
                    End If
                Next
            End If
        End If

        RefreshLayerPanel()
        Update3DView()
        CheckEndMovement = sbMessage.ToString()
    End Function

    ''' <summary>
    ''' Cancels the 3D drag of every zone still dragging, then refreshes both the panel and the 3D
    ''' view.
    ''' </summary>
    Private Sub CancelEndMovement()

        Dim zone As clsZone
        Dim intZone As Integer

        If CurrentLayer IsNot Nothing Then
            For intZone = 0 To CurrentLayer.Zones.Count - 1
                zone = CType(CurrentLayer.Zones.Item(intZone), clsZone)
                If zone.Is3DDragging() Then
                    zone.Cancel3DDrag(Grid, Transforms)
                End If
            Next
        End If

        RefreshLayerPanel()
        Update3DView()
    End Sub

    ''' <summary>
    ''' Marks the project dirty for the current layer, using layer number 0 when no layer is
    ''' current.
    ''' </summary>
    Private Sub SetLayerDirty(ByVal strComment As String)
        If CurrentLayer IsNot Nothing Then
            SetDirty(True, strComment, True, CurrentLayer.LayerNumber)
        Else
            SetDirty(True, strComment, True, 0)
        End If
    End Sub

    ''' <summary>
    ''' Shows nothing for no selection, a zone summary for one, and a count for several. Areas and
    ''' heights use up to three decimals: a zone Z1 with area 12.34567 and height 2.4 shows as "Z1,
    ''' Area = 12.346m² , Height = 2.4m, Activity = …". An empty activity is shown as NO ACTIVITY
    ''' SELECTED.
    ''' </summary>
    Public Sub UpdateStatusBarZoneInformation()

        Dim strActivity As String
        Dim intZonesSelected As Integer = NumberOfZonesSelected()

        strActivity = ""

        If intZonesSelected = 0 Then
            statbarpanMain4.Text = ""
        ElseIf intZonesSelected = 1 Then
            Dim zone As clsZone = GetFirstMultiSelectedZone()
            Dim sngArea As Single = zone.GetFloorAreaInMetres()
            Dim sngHeight As Single = zone.GetHeightInMetres()

            If zone.ZoneActivity <> "" Then
                strActivity = zone.ZoneActivity
            Else
                strActivity = "NO ACTIVITY SELECTED"
            End If

            statbarpanMain4.Text = zone.Name & ", Area = " & Format(sngArea, "0.###") & "m² , Height = " & Format(sngHeight, "0.###") & "m, Activity = " & strActivity
        Else
            statbarpanMain4.Text = "Number of Zones Selected = " & CStr(intZonesSelected)
        End If
    End Sub


    ''' <summary>
    ''' On entry the panel takes the focus, the hover zone is reset and the panel is redrawn;
    ''' m_bOver2DPanel then records that the pointer is over the plan.
    ''' </summary>
    Private Sub pnlLayer_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlLayer.MouseEnter
        Try
            ' 2011-03-28
            ' Sometimes the timer coninuously calls DrawProject() when it should only call every 1 second
            ' This prevenets continuous calls to the function each second rom saving several projects in a folder
            If DisableCriticalEventsCalculationProgressBar("pnlLayer_MouseEnter") Then
                Exit Sub
            End If

            ' As the tree does on entry: the wheel goes to the focused control, so the plan takes
            ' the focus for mouse-wheel zoom.
            Me.pnlLayer.Focus()

            ' Clears the hover state left from before the pointer left, so the redraw below shows
            ' no stale highlight.
            ResetOverZone()

            RedrawLayerPanel()

            m_bOver2DPanel = True

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub


End Class
