' Turns mouse presses and releases on the surface panel into editing actions for openings,
' separation lines and the surface's solar collector (TSC). On mouse-down, m_CurrentMode decides
' the action: start a rubber-band rectangle, add a freehand vertex, or begin a vertex, side or
' whole-object move. Each action is recorded in form fields such as m_drawRubber, the construction
' objects and the m_bMoving flags, and the panel captures the mouse. On mouse-up, those fields and
' the objects' own dragging state decide how to finish. Finishing can mean asking for a size
' through a dialog, ending the move and redistributing openings and collectors to surface parts,
' reverting invalid vertices, or showing a context menu. Freehand shapes are committed separately
' by the two Finish routines, which need more than two vertices and a valid end point.
Option Strict Off
Option Explicit On 

Imports System.Xml.Serialization
Imports System.Drawing.Imaging

Partial Public Class frmSurface
    Inherits System.Windows.Forms.Form

    '--- opening sizing

    '---solar collector sizing

    Private Sub pnlSurface_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlSurface.MouseDown
        ' Only a left press does any work: it is dispatched on m_CurrentMode. Each branch only
        ' starts an interaction and leaves its state in form fields, and the matching branch of
        ' pnlSurface_MouseUp completes it.
        Dim acOpening As clsOpening
        ' Starts as the default cursor and is handed to each hit test. Whatever it holds when a
        ' test succeeds becomes m_Cursor and the current cursor, so the pointer can show the
        ' vertex or side being moved.
        Dim TempCursor As System.Windows.Forms.Cursor
        Dim ptPoint As PointF
        Dim I As Integer

        'for perpendicular seperation lines
        Dim I2 As Integer
        Dim Pos As System.Drawing.PointF
        Dim SelectedSeperationLine As clsSurfaceSeperationLine
        Dim CurrentSeperationLine As clsSurfaceSeperationLine

        Dim CursorPos2 As PointF

        Try
            TempCursor = System.Windows.Forms.Cursors.Default

            ptPoint = New System.Drawing.PointF(e.X, e.Y)
            ' The Updating check comes before any redraw, so while Updating is set the press is
            ' ignored completely.
            If Updating Then Exit Sub

            ' Every press that passes the Updating check redraws the panel before any mode
            ' handling.
            RedrawSurfacePanel()
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                ' A rubber rectangle is only started when none exists, so a second press while one
                ' is pending keeps the first anchor. m_bOpeningCreateDragState is the flag MouseUp
                ' tests to open the opening size dialog.
                If m_CurrentMode = frmSurface.enumMode.modeRectangularWindow Or m_CurrentMode = frmSurface.enumMode.modeRectangularDoor Then
                    If m_drawRubber Is Nothing Then
                        m_drawRubber = New clsDrawRectangle(ptPoint, Grid, Transforms)
                        m_bRectangularOpeningCreateState = True
                        m_bOpeningCreateDragState = True
                    End If
                ElseIf m_CurrentMode = frmSurface.enumMode.modeFreehandWindow Or m_CurrentMode = frmSurface.enumMode.modeFreehandDoor Then
                    'do not change state only the shape is added
                    If m_FreehandOpeningConstruction Is Nothing Then
                        ' The first click creates the construction with its first vertex, and
                        ' every later click appends one. The shape is only added to the surface by
                        ' FinishFreehandOpening.
                        m_FreehandOpeningConstruction = New clsFreehandOpeningConstruction(Grid, Transforms, e.X, e.Y, OBJECT_COLOUR, m_Face.FaceType)
                        m_bFreehandOpeningCreateState = True
                    Else
                        m_FreehandOpeningConstruction.AppendNewVertex(Grid, Transforms, e.X, e.Y)
                    End If

                ElseIf m_CurrentMode = frmSurface.enumMode.modeMoveOpening Then
                    'Test vertices and sides only if an opening is theirs
                    For I = 0 To m_Surface.Openings.Count - 1
                        acOpening = CType(m_Surface.Openings(I), clsOpening)

                        ' VB's And does not short-circuit, so OverVertexTest is evaluated for
                        ' every opening regardless of the button test.
                        If e.Button = System.Windows.Forms.MouseButtons.Left And acOpening.OverVertexTest(ptPoint, TempCursor) Then
                            m_Cursor = TempCursor
                            System.Windows.Forms.Cursor.Current = m_Cursor
                            ' Capturing the mouse keeps sending mouse events to pnlSurface even if
                            ' the pointer leaves the panel mid-drag, so the MouseUp branch that
                            ' ends the move still runs.
                            pnlSurface.Capture = True
                            acOpening.BeginMoveVertex()
                            m_bMovingVertex = True
                        End If
                    Next I

                    ' m_bMovingVertex is a form field that this method never resets. It is cleared
                    ' in MouseUp when an opening ends its vertex move.
                    If Not m_bMovingVertex Then
                        For I = 0 To m_Surface.Openings.Count - 1
                            acOpening = CType(m_Surface.Openings(I), clsOpening)

                            If e.Button = System.Windows.Forms.MouseButtons.Left And acOpening.OverSideTestCursor(ptPoint, TempCursor) Then
                                m_Cursor = TempCursor
                                System.Windows.Forms.Cursor.Current = m_Cursor
                                pnlSurface.Capture = True
                                acOpening.BeginMoveSide()
                                m_bMovingSide = True
                            End If
                        Next I
                    End If

                    If Not m_bMovingVertex Then
                        If Not m_bMovingSide Then
                            For I = 0 To m_Surface.Openings.Count - 1
                                acOpening = CType(m_Surface.Openings(I), clsOpening)

                                ' BeginDrag receives the press point together with Grid and
                                ' Transforms. MouseUp later calls EndDrag with the same Grid and
                                ' Transforms.
                                If acOpening.HitTest(ptPoint) Then
                                    pnlSurface.Capture = True
                                    acOpening.BeginDrag(Grid, Transforms, ptPoint)
                                    m_bMovingOpening = True
                                End If
                            Next I
                        End If
                    End If
                ElseIf m_CurrentMode = enumMode.modeMoveSeperationLine Then
                    Pos = New System.Drawing.PointF(e.X, e.Y)
                    If e.Button = System.Windows.Forms.MouseButtons.Left Then
                        SelectedSeperationLine = Nothing
                        ' Separation lines are hit-tested against the panel using
                        ' SurfaceTransforms, not Transforms. The loop stops at the first line hit,
                        ' so at most one line starts dragging per press.
                        For I2 = 0 To m_Surface.Lines.Count - 1 Step 1
                            CurrentSeperationLine = CType(m_Surface.Lines.Item(I2), clsSurfaceSeperationLine)
                            CursorPos2 = New System.Drawing.PointF(e.X, e.Y)

                            If CurrentSeperationLine.HitTest(CursorPos2, pnlSurface, SurfaceTransforms, TempCursor) Then
                                'Tag the line the mouse is over, and store the current mouse coordinates of the line
                                m_Cursor = TempCursor
                                SelectedSeperationLine = CurrentSeperationLine
                                System.Windows.Forms.Cursor.Current = m_Cursor
                                pnlSurface.Capture = True
                                Exit For
                            End If
                        Next I2

                        ' m_IsDraggingLine stays set until MouseUp has called EndDrag on the
                        ' dragging line and rebuilt the parts.
                        If Not IsNothing(SelectedSeperationLine) Then
                            SelectedSeperationLine.BeginDrag(New System.Drawing.PointF(e.X, e.Y))
                            m_IsDraggingLine = True
                        End If
                    End If

                ElseIf m_CurrentMode = frmSurface.enumMode.modeTSCRectangular Then

                    ' This is the same rubber-rectangle start as for openings, but the TSC flags
                    ' set here route MouseUp to the solar collector size dialog instead.
                    If m_drawRubber Is Nothing Then
                        m_drawRubber = New clsDrawRectangle(ptPoint, Grid, Transforms)
                        m_bRectangularTSCCreateState = True
                        m_bTSCCreateDragState = True
                    End If

                ElseIf m_CurrentMode = frmSurface.enumMode.modeTSCFreehand Then

                    'do not change state only the shape is added
                    If m_FreehandTSCConstruction Is Nothing Then
                        ' Unlike the opening construction, the collector construction is not given
                        ' the face type. Vertices are appended the same way, and the shape is
                        ' committed by FinishFreehandTSC.
                        m_FreehandTSCConstruction = New clsFreehandTSCConstruction(Grid, Transforms, e.X, e.Y, OBJECT_COLOUR)
                        m_bFreehandTSCCreateState = True
                    Else
                        m_FreehandTSCConstruction.AppendNewVertex(Grid, Transforms, e.X, e.Y)
                    End If

                ElseIf m_CurrentMode = frmSurface.enumMode.modeTSCMove Then

                    ' A surface holds a single collector in TSCOnSurface, and it may be Nothing,
                    ' so every test is guarded. The vertex, then side, then body priority matches
                    ' the opening branch.
                    If Not (m_Surface.TSCOnSurface Is Nothing) Then
                        If e.Button = System.Windows.Forms.MouseButtons.Left And m_Surface.TSCOnSurface.OverVertexTest(ptPoint, TempCursor) Then
                            m_Cursor = TempCursor
                            System.Windows.Forms.Cursor.Current = m_Cursor
                            pnlSurface.Capture = True
                            m_Surface.TSCOnSurface.BeginMoveVertex()
                            m_bMovingTSCVertex = True
                        End If
                    End If

                    If Not m_bMovingTSCVertex Then
                        If Not (m_Surface.TSCOnSurface Is Nothing) Then
                            If e.Button = System.Windows.Forms.MouseButtons.Left And m_Surface.TSCOnSurface.OverSideTestCursor(ptPoint, TempCursor) Then
                                m_Cursor = TempCursor
                                System.Windows.Forms.Cursor.Current = m_Cursor
                                pnlSurface.Capture = True
                                m_Surface.TSCOnSurface.BeginMoveSide()
                                m_bMovingTSCSide = True
                            End If
                        End If
                    End If

                    If Not m_bMovingTSCVertex Then
                        If Not m_bMovingTSCSide Then
                            If Not (m_Surface.TSCOnSurface Is Nothing) Then
                                If m_Surface.TSCOnSurface.HitTest(ptPoint) Then
                                    pnlSurface.Capture = True
                                    m_Surface.TSCOnSurface.BeginDrag(Grid, Transforms, ptPoint)
                                    m_bMovingTSC = True
                                End If
                            End If
                        End If
                    End If
                End If

            ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
                If (m_CurrentMode = frmSurface.enumMode.modeFreehandDoor Or m_CurrentMode = frmSurface.enumMode.modeFreehandWindow) Then
                    If m_FreehandOpeningConstruction Is Nothing Then
                        'uninterested, may be trying to move freehand points
                    End If
                End If
            End If

        Catch ex As Exception
            ' Exceptions are passed to ReportError instead of escaping the event handler.
            ReportError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Acts only in freehand window or door mode. If the shape cannot be completed yet, the
    ''' construction and its create-state are kept so more vertices can be added. The panel refresh
    ''' and ClearFreehandText run in either case.
    ''' </summary>
    Private Sub FinishFreehandOpening()
        If m_CurrentMode = enumMode.modeFreehandWindow Or m_CurrentMode = enumMode.modeFreehandDoor Then
            'user has right clicked - this means try to complete freehand opening construction if it exists
            If Not m_FreehandOpeningConstruction Is Nothing Then
                ' Example: after three clicks VertexCount is 3, so the shape is added if the end
                ' point is valid; with two vertices nothing happens. IsEndPointValid is evaluated
                ' even when the count test fails, because And does not short-circuit.
                If m_FreehandOpeningConstruction.Opening.VertexCount > 2 And m_FreehandOpeningConstruction.IsEndPointValid Then
                    ' Uses the same AddNewOpening arguments as the rectangle path in MouseUp.
                    ' Clearing the construction afterwards lets the next left click start a new
                    ' shape.
                    AddNewOpening(m_FreehandOpeningConstruction.Opening, True, False)
                    m_FreehandOpeningConstruction = Nothing
                    m_bFreehandOpeningCreateState = False
                End If
            End If
            RefreshSurfacePanel()
            ClearFreehandText()
        End If
    End Sub

    ''' <summary>
    ''' This is the collector counterpart of FinishFreehandOpening. It also calls SetMenuMode(True)
    ''' whenever the mode is TSC freehand, even if the collector was not completed.
    ''' </summary>
    Private Sub FinishFreehandTSC()
        If m_CurrentMode = enumMode.modeTSCFreehand Then
            'user has right clicked - this means try to complete freehand solar collector construction if it exists
            If Not m_FreehandTSCConstruction Is Nothing Then
                If m_FreehandTSCConstruction.TSCOnSurface.VertexCount > 2 And m_FreehandTSCConstruction.IsEndPointValid Then
                    Call AddNewTSC(m_FreehandTSCConstruction.TSCOnSurface, True)
                    m_FreehandTSCConstruction = Nothing
                    m_bFreehandTSCCreateState = False
                End If
            End If
            RefreshSurfacePanel()
            ClearFreehandText()
            SetMenuMode(True)
        End If
    End Sub

    ''' <summary>
    ''' Shows frmOpeningSettings seeded with the dragged size and returns the results through ByRef.
    ''' Width and height are overwritten with the dialog values even on cancel, so callers must
    ''' check pOutOKPressed first. The values are read after the dialog closes but before the Using
    ''' block disposes it.
    ''' </summary>
    Private Sub SetOpeningWidthAndHeight(ByRef OpeningWidth As Single, ByRef OpeningHeight As Single, ByRef pOutOKPressed As Boolean)
        Using dlg As New frmOpeningSettings
            dlg.Initialize(OpeningWidth, OpeningHeight)
            ShowDialogWithDoEventsAfterwards(dlg, Me)

            OpeningWidth = CSng(dlg.nudWidth.Value)
            OpeningHeight = CSng(dlg.nudHeight.Value)
            pOutOKPressed = dlg.OKPressed
        End Using
    End Sub

    ''' <summary>
    ''' Same pattern for the collector size dialog. Width and height are always overwritten, and
    ''' pOutOKPressed tells whether they were confirmed.
    ''' </summary>
    Private Sub SetTSCWidthAndHeight(ByRef TSCOnSurfaceWidth As Single, ByRef TSCOnSurfaceHeight As Single, ByRef pOutOKPressed As Boolean)
        Using dlg As New frmTSCOnSurfaceSettings
            dlg.Initialize(TSCOnSurfaceWidth, TSCOnSurfaceHeight)
            ShowDialogWithDoEventsAfterwards(dlg, Me)

            TSCOnSurfaceWidth = CSng(dlg.nudWidth.Value)
            TSCOnSurfaceHeight = CSng(dlg.nudHeight.Value)
            pOutOKPressed = dlg.OKPressed
        End Using
    End Sub

    Private Sub ShowStatusBarPanel3Text(ByVal pText As String)
        statbarpanMain3.Text = pText
    End Sub

    Private Sub ClearStatusBarPanel3Text()
        statbarpanMain3.Text = ""
    End Sub

    ''' <summary>
    ''' Finishes what MouseDown started, tested in a fixed order. A pending rectangle opening comes
    ''' first, then a pending rectangle collector, then the branch for m_CurrentMode. The
    ''' create-drag flags therefore take precedence over the mode.
    ''' </summary>
    Private Sub pnlSurface_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pnlSurface.MouseUp
        Dim OpeningCancelled, TSCOnSurfaceCancelled As Boolean
        Dim Opening As clsOpening
        Dim Counter As Integer
        Dim OpeningSelected As Boolean
        Dim OpeningWidth, OpeningHeight As Single
        Dim TSCOnSurfaceWidth, TSCOnSurfaceHeight As Single
        Dim OutOKPressed As Boolean
        Dim InsideTheOpeningCounter As Integer

        'for perpendicular seperation lines
        Dim CurrentPartAspectRatioDataList As clsSurfacePartNumberWindowAspectRatioDataList
        Dim Cursor As System.Windows.Forms.Cursor
        Dim I2, I3 As Integer
        Dim CurrentPos As System.Drawing.PointF
        Dim SS_CurrentSeperationLine As clsSurfaceSeperationLine
        Dim Selected_Part As clsSurfacePart
        Dim CurrentPart As clsSurfacePart
        Dim Selected_SS_CurrentSeperationLine As clsSurfaceSeperationLine

        Dim TSCOnSurfaceSelected As Boolean

        Try
            ' Counter2 runs one ahead of Counter and is passed to SelectOpening as a 1-based
            ' position.
            Dim Counter2 As Integer = 1

            OpeningCancelled = False
            If Updating Then Exit Sub

            ' The selected line and part are cleared on every release that passes the Updating
            ' check, so only the right-click branch below can set them again.
            m_SelectedSeperationLine = Nothing
            m_SelectedSurfacePart = Nothing

            If m_bOpeningCreateDragState Then
                ' Both flags are cleared before the dialog, so a later release does not reopen it
                ' whatever the user chooses.
                m_bOpeningCreateDragState = False
                m_bRectangularOpeningCreateState = False

                ' The dragged size is converted to metres to seed the dialog. The confirmed values
                ' are written back before the polygon is built, so the opening takes the typed
                ' size rather than the dragged one.
                OpeningWidth = m_drawRubber.GetWidthInMetres(Transforms)
                OpeningHeight = m_drawRubber.GetHeightInMetres(Transforms)
                OutOKPressed = False
                SetOpeningWidthAndHeight(OpeningWidth, OpeningHeight, OutOKPressed)

                If OutOKPressed Then
                    m_drawRubber.SetWidthInMetres(Transforms, OpeningWidth)
                    m_drawRubber.SetHeightInMetres(Transforms, OpeningHeight)

                    ' A rectangle that fails ValidZoneRectangle is reported as having a zero
                    ' height or width and is discarded.
                    If m_drawRubber.ValidZoneRectangle Then
                        AddNewOpening(m_drawRubber.GetOpeningPolygonFromRectangle(Transforms, m_Face.FaceType), True, False)
                    Else
                        ReportError("Opening height or width must be greater than zero")
                        m_drawRubber = Nothing
                    End If
                    RedrawSurfacePanel()
                Else
                    ' Discarding the rectangle on cancel matters, because MouseDown only starts a
                    ' new rubber rectangle when m_drawRubber is Nothing.
                    m_drawRubber = Nothing
                    RedrawSurfacePanel()
                End If

                'TSC On Surface
            ElseIf m_bTSCCreateDragState Then
                m_bTSCCreateDragState = False
                m_bRectangularTSCCreateState = False

                TSCOnSurfaceWidth = m_drawRubber.GetWidthInMetres(Transforms)
                TSCOnSurfaceHeight = m_drawRubber.GetHeightInMetres(Transforms)
                OutOKPressed = False
                ' Same size-dialog flow as for openings, but the polygon is built without the face
                ' type and added through AddNewTSC.
                SetTSCWidthAndHeight(TSCOnSurfaceWidth, TSCOnSurfaceHeight, OutOKPressed)

                If OutOKPressed Then
                    m_drawRubber.SetWidthInMetres(Transforms, TSCOnSurfaceWidth)
                    m_drawRubber.SetHeightInMetres(Transforms, TSCOnSurfaceHeight)

                    If m_drawRubber.ValidZoneRectangle Then
                        AddNewTSC(m_drawRubber.GetTSCOnSurfacePolygonFromRectangle(Transforms), True)
                    Else
                        ReportError("Solar Collector height or width must be greater than zero")
                        m_drawRubber = Nothing
                    End If
                    RedrawSurfacePanel()
                Else
                    m_drawRubber = Nothing
                    RedrawSurfacePanel()
                End If
                ' Runs after every rectangle-collector outcome: added, rejected or cancelled.
                SetMenuMode(True)

            ElseIf m_CurrentMode = enumMode.modeSelectOpening Then
                ' A left click keeps scanning, so every opening under the point is passed to
                ' SelectOpening. A right click stops at the first hit. Example: the third opening
                ' is hit with Counter at 2, so Counter2 is 3. If nothing is hit, all openings are
                ' deselected.
                OpeningSelected = False
                For Counter = 0 To m_Surface.Openings.Count - 1
                    Opening = CType(m_Surface.Openings(Counter), clsOpening)

                    If Opening.HitTest(New System.Drawing.PointF(eventArgs.X, eventArgs.Y)) Then

                        SelectOpening(Opening, SELECTED_OPENING_COLOUR, Counter2)
                        OpeningSelected = True
                        ' OpeningCancelled actually marks a right click on an opening, which
                        ' routes below to the opening context menu instead of the surface menu.
                        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
                            OpeningCancelled = True
                            Exit For
                        End If
                    End If
                    Counter2 = Counter2 + 1
                Next Counter
                If Not OpeningSelected Then
                    m_Surface.DeselectOpenings()
                End If
                RedrawSurfacePanel()
                If OpeningCancelled Then
                    ShowOpeningContextMenu(eventSender, eventArgs)
                Else
                    ' A right click that misses every opening shows the surface context menu
                    ' instead.
                    If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
                        ShowSurfaceContextMenu(pnlSurface, New System.Drawing.Point(eventArgs.X, eventArgs.Y))
                        Exit Sub
                    End If
                End If

            ElseIf m_CurrentMode = enumMode.modeMoveOpening Then
                ' What to end is decided by each opening's own IsDragging, IsMovingSide and
                ' IsMovingVertex state, not by the form flags. After each ended move the openings
                ' are redistributed to surface parts and the form is marked dirty. Invalid
                ' vertices after a side or vertex move trigger RevertToValidOpenings and exit, so
                ' remaining openings are not visited.
                If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
                    For InsideTheOpeningCounter = 0 To m_Surface.Openings.Count - 1
                        Opening = CType(m_Surface.Openings(InsideTheOpeningCounter), clsOpening)

                        If Opening.IsDragging Then
                            Opening.EndDrag(Grid, Transforms)
                            m_bMovingOpening = False
                            m_UpdateValidity = True
                            RefreshSurfacePanel()
                            ' No aspect-ratio data is passed here. The separation-line branch
                            ' passes a list taken before the parts are rebuilt.
                            m_Surface.DistributeOpeningsToParts(m_Zone, m_Face, m_SurfaceNumber, Nothing)
                            SetDirty("Move Opening", True)
                        End If
                        If Opening.IsMovingSide Then
                            Opening.EndMoveSide()
                            m_bMovingSide = False
                            m_UpdateValidity = True
                            RefreshSurfacePanel()
                            m_Surface.DistributeOpeningsToParts(m_Zone, m_Face, m_SurfaceNumber, Nothing)
                            SetDirty("Move Side for Opening", True)
                            If Not Opening.AreVerticesValid Then
                                RevertToValidOpenings()
                                Exit Sub
                            End If
                        End If
                        If Opening.IsMovingVertex Then
                            Opening.EndMoveVertex()
                            m_bMovingVertex = False
                            m_UpdateValidity = True
                            RefreshSurfacePanel()
                            m_Surface.DistributeOpeningsToParts(m_Zone, m_Face, m_SurfaceNumber, Nothing)
                            SetDirty("Move Vertex for Opening", True)
                            If Not Opening.AreVerticesValid Then
                                RevertToValidOpenings()
                                Exit Sub
                            End If
                        End If
                    Next InsideTheOpeningCounter
                End If
            ElseIf m_CurrentMode = enumMode.modeMoveSeperationLine Then
                ' Every line still dragging, not just the first, is ended, and the surface parts
                ' are rebuilt around it. The panel is redrawn before and after the loop.
                If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
                    RedrawSurfacePanel()
                    'Loop over all seperation lines, and find out which ones need to be redrawn
                    For I3 = 0 To m_Surface.Lines.Count - 1
                        SS_CurrentSeperationLine = CType(m_Surface.Lines.Item(I3), clsSurfaceSeperationLine)

                        If SS_CurrentSeperationLine.IsDragging Then

                            SS_CurrentSeperationLine.EndDrag(SurfaceTransforms)
                            m_CurrentSurface_Parts_Changed = True
                            'Record the Aspect Ratios and window types BEFORE the new line is made
                            CurrentPartAspectRatioDataList = m_Surface.GetOpeningAspectRatioDataOnSurfaceParts

                            ' The parts are rebuilt around the moved line first. Openings are then
                            ' redistributed using the snapshot, and the collector after them,
                            ' because both depend on the new parts.
                            m_Surface.MakePartsSeperationLine(SS_CurrentSeperationLine, SurfaceTransforms, m_PolygonSurface, m_Face, m_Zone)
                            m_Surface.DistributeOpeningsToParts(m_Zone, m_Face, m_SurfaceNumber, CurrentPartAspectRatioDataList)
                            m_Surface.DistributeTSCOnSurfaceToParts(m_Zone, m_Face, m_SurfaceNumber)
                            SetDirty("Moved surface separation line", True)
                            m_IsDraggingLine = False
                        End If
                    Next I3

                    RedrawSurfacePanel()
                    ' Restores the form's default cursor once the line drags have ended.
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End If
            ElseIf m_CurrentMode = enumMode.modeSelectSeperationLinesParts Then
                ' Only a right click does anything here. A separation line under the point wins
                ' over a surface part, and within each list the first hit is taken.
                If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
                    'If right clicked, find the most relevant seperation line to show the context menu for
                    CurrentPos = New System.Drawing.PointF(eventArgs.X, eventArgs.Y)
                    Cursor = System.Windows.Forms.Cursors.Default
                    Selected_SS_CurrentSeperationLine = Nothing
                    Selected_Part = Nothing

                    For I2 = 0 To m_Surface.Lines.Count - 1 Step 1
                        SS_CurrentSeperationLine = CType(m_Surface.Lines.Item(I2), clsSurfaceSeperationLine)

                        If SS_CurrentSeperationLine.HitTest(CurrentPos, pnlSurface, SurfaceTransforms, Cursor) Then
                            'Tag the line the mouse is over
                            Selected_SS_CurrentSeperationLine = SS_CurrentSeperationLine
                            Exit For

                        End If
                    Next I2

                    'If a separation line is found, select it
                    If Not (Selected_SS_CurrentSeperationLine Is Nothing) Then
                        m_SelectedSeperationLine = Selected_SS_CurrentSeperationLine
                        ' The selected line is stored in m_SelectedSeperationLine before its
                        ' context menu is shown.
                        ShowSeperationLineContextMenu(pnlSurface, CurrentPos)
                    Else

                        For I2 = 0 To m_Surface.Parts.Count - 1 Step 1
                            CurrentPart = CType(m_Surface.Parts.Item(I2), clsSurfacePart)

                            If CurrentPart.HitTest(CurrentPos, pnlSurface, SurfaceTransforms) Then
                                'Tag the part the mouse is over
                                Selected_Part = CurrentPart
                                Exit For
                            End If
                        Next I2

                        ' Both outcomes call the same menu routine and differ only in
                        ' m_SelectedSurfacePart: Nothing means the click hit no part.
                        If Not (Selected_Part Is Nothing) Then
                            m_SelectedSurfacePart = Selected_Part
                            ShowSurfaceOrSurfacePartContextMenu(pnlSurface, CurrentPos)
                        Else
                            m_SelectedSurfacePart = Nothing
                            ShowSurfaceOrSurfacePartContextMenu(pnlSurface, CurrentPos)
                        End If
                    End If
                End If
            ElseIf m_CurrentMode = enumMode.modeTSCSelect Then
                ' With a single collector, a hit selects it, and a right click on it sets
                ' TSCOnSurfaceCancelled to show the collector menu. That local is False at the
                ' start of each call because VB initialises Dim locals.
                TSCOnSurfaceSelected = False

                If Not m_Surface.TSCOnSurface Is Nothing Then
                    If m_Surface.TSCOnSurface.HitTest(New System.Drawing.PointF(eventArgs.X, eventArgs.Y)) Then
                        SelectTSCOnSurface(m_Surface.TSCOnSurface, SELECTED_TSC_ON_SURFACE_COLOUR)
                        TSCOnSurfaceSelected = True
                        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
                            TSCOnSurfaceCancelled = True
                        End If
                    End If
                End If
                If Not TSCOnSurfaceSelected Then
                    m_Surface.DeselectTSCOnSurface()
                End If
                RedrawSurfacePanel()
                ' As with openings, a right click off the collector falls through to the surface
                ' context menu.
                If TSCOnSurfaceCancelled Then
                    ShowTSCOnSurfaceContextMenu(eventSender, eventArgs)
                Else
                    If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
                        ShowSurfaceContextMenu(pnlSurface, New System.Drawing.Point(eventArgs.X, eventArgs.Y))
                        Exit Sub
                    End If
                End If

            ElseIf m_CurrentMode = enumMode.modeTSCMove Then
                ' Mirrors the opening branch: the collector's own state decides what to end, it is
                ' redistributed to the parts and the form is marked dirty. Invalid vertices after
                ' a side or vertex move are reverted with RevertToValidTSCOnSurface, and the
                ' handler exits.
                If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
                    If Not (m_Surface.TSCOnSurface Is Nothing) Then
                        If m_Surface.TSCOnSurface.IsDragging Then
                            m_Surface.TSCOnSurface.EndDrag(Grid, Transforms)
                            m_bMovingTSC = False
                            m_UpdateValidity = True
                            RefreshSurfacePanel()
                            m_Surface.DistributeTSCOnSurfaceToParts(m_Zone, m_Face, m_SurfaceNumber)
                            SetDirty("Move Solar Collector", True)
                        End If

                        If m_Surface.TSCOnSurface.IsMovingSide Then
                            m_Surface.TSCOnSurface.EndMoveSide()
                            m_bMovingTSCSide = False
                            m_UpdateValidity = True
                            RefreshSurfacePanel()
                            m_Surface.DistributeTSCOnSurfaceToParts(m_Zone, m_Face, m_SurfaceNumber)
                            SetDirty("Move Side for Solar Collector", True)
                            If Not m_Surface.TSCOnSurface.AreVerticesValid Then
                                RevertToValidTSCOnSurface()
                                Exit Sub
                            End If
                        End If

                        If m_Surface.TSCOnSurface.IsMovingVertex Then
                            m_Surface.TSCOnSurface.EndMoveVertex()
                            m_bMovingTSCVertex = False
                            m_UpdateValidity = True
                            RefreshSurfacePanel()
                            m_Surface.DistributeTSCOnSurfaceToParts(m_Zone, m_Face, m_SurfaceNumber)
                            SetDirty("Move Vertex for Solar Collector", True)
                            If Not m_Surface.TSCOnSurface.AreVerticesValid Then
                                RevertToValidTSCOnSurface()
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception during release handling is reported rather than propagated out of the
            ' event.
            ReportError(ex)
        End Try

    End Sub

End Class
