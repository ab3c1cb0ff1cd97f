' Tracks the mouse over the surface drawing panel and handles zoom, pan and grid display for a
' form that edits one surface's openings, its TSC and its separation lines and parts.
' pnlSurface_MouseMove picks its work from m_CurrentMode: creation modes update a rubber band or
' freehand construction and status panel 3, while other modes show hover text and, in move modes,
' drag the item or set the cursor. Every zoom or pan changes Transforms and then calls
' ViewAdjustment, which recomputes cached world coordinates, redraws the surface and ruler and
' refreshes the menus. DrawGrid turns the grid's abstract spacing into pixels with the current
' zoom. m_Cursor, m_Surface, Grid and Transforms are shared by all of these routines.
#Region " Imports "

Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Printing
Imports System.Math
Imports System.Drawing.Drawing2D
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.PDFnet2
Imports System.Windows.Forms.Keys
Imports ConstructionCollections

#End Region 'Imports

Partial Public Class frmSurface

    Inherits Form

#Region " Windows Form Designer generated code "

#End Region

    ' ********************************************************************************************
    ' *************************************** Mouse Input Handling
    ' ********************************************************************************************
#Region " Mouse Input Handling "

    ''' <summary>
    ''' Runs on every mouse move, so all work here is per event. Branches that drag something redraw
    ''' and return at once, which skips the cursor tests that follow.
    ''' </summary>
    Private Sub pnlSurface_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlSurface.MouseMove
        Dim cOpening As clsOpening
        Dim newCursor As Cursor
        Dim DoorNumber As Integer
        Dim WindowNumber As Integer
        Dim sStatus As String
        Dim bDraggingOpeningOrSide As Boolean
        Dim ptWorld As PointF
        Dim ptGrid As PointF
        Dim sStatusBarText As String
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim bOverVertex As Boolean
        Dim bOverSide As Boolean
        Dim m As Integer
        Dim cSeperationLine As clsSurfaceSeperationLine
        Dim ptAbstract As PointF
        Dim ptAbs As PointF
        Dim bDraggingLine As Boolean
        Dim cSurfacePart As clsSurfacePart
        Dim j1 As Integer
        Dim ptMetre As PointF
        Dim bFound As Boolean

        Try
            ' m_Cursor holds the cursor chosen by an earlier event. It is applied again first, so
            ' it stays on screen until this event picks another.
            System.Windows.Forms.Cursor.Current = m_Cursor

            newCursor = Cursors.Default

            ' Get the world coordinates for the MouseMove event.
            ptWorld = New PointF(e.X, e.Y)

            ' Doors and windows are counted separately in list order. If the third opening is the
            ' second door, its label is "Door 2".
            DoorNumber = 1
            WindowNumber = 1

            sStatusBarText = ""
            ' ptGrid and ptWorld both hold the raw panel position. ptGrid is used for hover hit
            ' tests and ptWorld for dragging and cursor tests.
            ptGrid.X = e.X
            ptGrid.Y = e.Y

            ' The coordinates are written before the Updating check, so the status bar follows the
            ' mouse even while an update is in progress.
            ShowMouseWorldCoordinates(ptWorld)

            ' While Updating is True, no mode handling, dragging or cursor change takes place.
            If Updating = True Then
                Exit Sub
            End If

            ' In rectangular creation the cross cursor appears only once the create state is set.
            ' The rubber band is resized only while a drag is in progress. Outside the create
            ' state, status panel 3 is cleared.
            If m_CurrentMode = frmSurface.enumMode.modeRectangularWindow Or m_CurrentMode = frmSurface.enumMode.modeRectangularDoor Then

                If m_bRectangularOpeningCreateState = True Then
                    m_Cursor = Cursors.Cross
                    System.Windows.Forms.Cursor.Current = m_Cursor
                    If m_bOpeningCreateDragState = True Then
                        ' we're dragging a rectangular opening
                        m_drawRubber.SizeBottomLeft(New PointF(e.X, e.Y), pnlSurface, Grid, Transforms)
                        ' update the rubber band

                        If m_CurrentMode = frmSurface.enumMode.modeRectangularWindow Then
                            ' The label passed in becomes part of the size text shown in status
                            ' panel 3.
                            DrawCreateOpeningText(m_drawRubber.GetRectangularOpeningCreateText(Transforms, "Window"))
                        Else
                            DrawCreateOpeningText(m_drawRubber.GetRectangularOpeningCreateText(Transforms, "Door"))
                        End If
                    End If
                Else

                    DrawCreateOpeningText("")

                End If

            ElseIf m_CurrentMode = frmSurface.enumMode.modeFreehandWindow Or m_CurrentMode = frmSurface.enumMode.modeFreehandDoor Then

                ' RubberLineEnd is a property that takes Grid and Transforms as arguments, and
                ' setting it moves the free end of the rubber line to the mouse. The panel is
                ' refreshed on every move because that line changes each time.
                If Not m_FreehandOpeningConstruction Is Nothing Then
                    m_FreehandOpeningConstruction.RubberLineEnd(Grid, Transforms) = New PointF(e.X, e.Y)

                    If m_CurrentMode = frmSurface.enumMode.modeFreehandWindow Then
                        ' Freehand creation passes upper-case labels, while rectangular creation
                        ' passes "Window" and "Door".
                        DrawFreehandText(m_FreehandOpeningConstruction.GetFreehandOpeningText(Transforms, "WINDOW"))
                    Else
                        DrawFreehandText(m_FreehandOpeningConstruction.GetFreehandOpeningText(Transforms, "DOOR"))
                    End If

                    RefreshSurfacePanel()
                Else
                    DrawCreateOpeningText("")
                End If

            ElseIf m_CurrentMode = frmSurface.enumMode.modeTSCRectangular Then

                ' Follows the same create-state and drag-state rules as rectangular openings, but
                ' writes TSC text to status panel 3.
                If m_bRectangularTSCCreateState = True Then
                    m_Cursor = Cursors.Cross
                    System.Windows.Forms.Cursor.Current = m_Cursor
                    If m_bTSCCreateDragState = True Then
                        ' we're dragging a rectangular TSC
                        m_drawRubber.SizeBottomLeft(New PointF(e.X, e.Y), pnlSurface, Grid, Transforms)
                        ' update the rubber band

                        DrawCreateTSCOnSurfaceText(m_drawRubber.GetRectangularTSCOnSurfaceCreateText(Transforms))
                    End If
                Else

                    DrawCreateTSCOnSurfaceText("")

                End If

            ElseIf m_CurrentMode = frmSurface.enumMode.modeTSCFreehand Then

                ' With no freehand TSC construction started, status panel 3 is cleared through the
                ' TSC text routine.
                If Not m_FreehandTSCConstruction Is Nothing Then
                    m_FreehandTSCConstruction.RubberLineEnd(Grid, Transforms) = New PointF(e.X, e.Y)

                    DrawFreehandText(m_FreehandTSCConstruction.GetFreehandTSCOnSurfaceText(Transforms))

                    RefreshSurfacePanel()
                Else
                    DrawCreateTSCOnSurfaceText("")
                End If

            Else

                ' Are we positively over an opening on this surface ?
                ' Must find the last positive HitTest

                sStatusBarText = ""
                ' sStatus is rebuilt for every opening of either type, even when it is not hit, so
                ' that each opening's number matches its position among its own type.
                sStatus = ""

                ' Every opening is tested and no loop exits early, so when openings overlap, the
                ' last one hit in list order sets the text.
                For i = 0 To m_Surface.Openings.Count - 1
                    cOpening = DirectCast(m_Surface.Openings.Item(i), clsOpening)

                    If cOpening.OpeningType = clsOpening.eOpeningType.Door Then
                        sStatus = "Door " & DoorNumber & ",  Area = " & cOpening.GetArea & "m²"
                        DoorNumber += 1
                    ElseIf cOpening.OpeningType = clsOpening.eOpeningType.Window Then
                        sStatus = "Window " & WindowNumber & ",  Area = " & cOpening.GetArea & "m²"
                        WindowNumber += 1
                    End If
                    If cOpening.HitTest(ptGrid) = True Then
                        sStatusBarText = sStatus
                    End If

                Next i

                ' The TSC is tested after the openings, so its text replaces any opening text when
                ' both contain the point.
                If Not m_Surface.TSCOnSurface Is Nothing Then
                    If m_Surface.TSCOnSurface.HitTest(ptGrid) = True Then
                        sStatus = "Solar Collector, Area = " & m_Surface.TSCOnSurface.GetArea & "m²"
                        sStatusBarText = sStatus
                    End If
                End If

                ' The flag is OR-ed over every opening and the TSC. It is True if any of them is
                ' dragging or moving a side.
                bDraggingOpeningOrSide = False
                For j = 0 To m_Surface.Openings.Count - 1
                    cOpening = DirectCast(m_Surface.Openings.Item(j), clsOpening)
                    ' If any opening is dragging or moving a side then set the flag

                    bDraggingOpeningOrSide = bDraggingOpeningOrSide Or cOpening.IsDragging()
                    bDraggingOpeningOrSide = bDraggingOpeningOrSide Or cOpening.IsMovingSide()
                Next j
                If Not m_Surface.TSCOnSurface Is Nothing Then
                    bDraggingOpeningOrSide = bDraggingOpeningOrSide Or m_Surface.TSCOnSurface.IsDragging()
                    bDraggingOpeningOrSide = bDraggingOpeningOrSide Or m_Surface.TSCOnSurface.IsMovingSide()
                End If

                If m_CurrentMode = frmSurface.enumMode.modeMoveSeperationLine Then
                    ' Moving a separation line counts as a drag, so hover labels never replace the
                    ' coordinates in this mode.
                    bDraggingOpeningOrSide = True
                End If

                ' if no window is being dragged, display the window name
                ' if a window is being dragged, display the drag co-ordinates
                ' on the status bar

                If bDraggingOpeningOrSide = False Then
                    ' Panel 1 is the panel ShowMouseWorldCoordinates just wrote. A hover label
                    ' replaces the coordinates only when nothing is being dragged and something
                    ' was hit; otherwise the coordinates stay.
                    If Not sStatusBarText = "" Then
                        statbarMain.Panels(1).Text = sStatusBarText
                    End If
                End If

                ' ****************************************************************************************
                ' m_SelectionMode::modeMoveOpening
                ' ****************************************************************************************
                If m_CurrentMode = frmSurface.enumMode.modeMoveOpening Then

                    ' If there's an opening being dragged
                    ' or we're over a resize vertex
                    ' then change the cursor

                    For k = 0 To m_Surface.Openings.Count - 1
                        ' The first opening found dragging or moving a side is updated with the
                        ' raw mouse point. The handler then returns, so later openings and the
                        ' cursor tests are skipped for this event.
                        cOpening = DirectCast(m_Surface.Openings.Item(k), clsOpening)
                        ' A whole-opening drag is checked before a side move for each opening.
                        If cOpening.IsDragging() = True Then
                            ' Drag the opening
                            Call cOpening.Drag(Grid, Transforms, ptWorld)
                            RedrawSurfacePanel()
                            Exit Sub
                        End If
                        If cOpening.IsMovingSide() Then
                            ' Drag the opening side
                            cOpening.MoveSide(Grid, Transforms, ptWorld)
                            RedrawSurfacePanel()
                            Exit Sub
                        End If
                    Next k

                    ' Test if we're over a resize node or opening with the mouse
                    ' and change the cursor if we are
                    ' We're in the move mode, so only check if we should change
                    ' the cursor if we're NOT dragging or moving a side

                    If m_bMovingOpening = False And m_bMovingSide = False Then
                        ' Cursor shapes are tested only when neither the whole-opening move flag
                        ' nor the side move flag is set.
                        If m_CurrentMode = frmSurface.enumMode.modeMoveOpening Then

                            ' Only change the cursor if we're NOT over a drag vertex
                            ' of a selected opening
                            For l = 0 To m_Surface.Openings.Count - 1
                                ' For each opening the vertex test runs before the side test. The
                                ' first test that reports a hit supplies the cursor in newCursor
                                ' and ends the handler.
                                cOpening = DirectCast(m_Surface.Openings.Item(l), clsOpening)
                                bOverVertex = cOpening.OverVertexTest(ptWorld, newCursor)
                                If bOverVertex = True Then
                                    m_Cursor = newCursor
                                    System.Windows.Forms.Cursor.Current = m_Cursor
                                    Exit Sub
                                End If
                                bOverSide = cOpening.OverSideTestCursor(ptWorld, newCursor)
                                If bOverSide = True Then
                                    m_Cursor = newCursor
                                    System.Windows.Forms.Cursor.Current = m_Cursor
                                    Exit Sub
                                End If
                            Next l
                            ' We're not over any kind of opening activated vertex, so
                            ' set the cursor to the move pointer
                            m_Cursor = Cursors.SizeAll
                            ' This point is reached only when no opening reported a vertex or side
                            ' under the mouse.
                            System.Windows.Forms.Cursor.Current = m_Cursor
                        End If
                    End If

                ElseIf m_CurrentMode = frmSurface.enumMode.modeMoveSeperationLine Or m_CurrentMode = frmSurface.enumMode.modeSelectSeperationLinesParts Then

                    ' bHasHitALine stays True once any line is hit. Lines tested later then do not
                    ' clear the position text that the hit line wrote.
                    Dim bDraggingALine As Boolean
                    bDraggingALine = False
                    Dim bHasHitALine As Boolean
                    bHasHitALine = False

                    ' Every line is visited, including after a hit, so any line already in a drag
                    ' is still moved in this event.
                    For m = 0 To m_Surface.Lines.Count - 1
                        cSeperationLine = DirectCast(m_Surface.Lines.Item(m), clsSurfaceSeperationLine)

                        ' mouse move position world
                        ptAbstract = New PointF(e.X, e.Y)
                        ' Only the move mode snaps the point to the grid. Selection mode tests
                        ' lines against the raw mouse position.
                        If m_CurrentMode = frmSurface.enumMode.modeMoveSeperationLine Then
                            m_Grid.SnapWorld(Transforms, ptAbstract)
                            ptAbs = New PointF(ptAbstract.X, ptAbstract.Y)
                            SurfaceTransforms.TransformToAbstractFromWorld(ptAbs)
                            ' The panel is redrawn once per line while in move mode, so a surface
                            ' with N lines redraws at least N times per mouse move.
                            Call RedrawSurfacePanel()
                        Else
                            ' nothing, don't bother snapping to the grid
                        End If

                        ' Separation lines and parts are tested with SurfaceTransforms, whereas
                        ' openings and the TSC are dragged with Transforms.
                        If cSeperationLine.HitTest(ptAbstract, pnlSurface, SurfaceTransforms, newCursor) = True Then
                            m_Cursor = newCursor
                            System.Windows.Forms.Cursor.Current = m_Cursor
                            bHasHitALine = True
                            ShowStatusBarPanel3Text(cSeperationLine.GetSurfaceLinePosText())
                        ElseIf bHasHitALine = False Then
                            ShowStatusBarPanel3Text("")
                        End If

                        If m_CurrentMode = frmSurface.enumMode.modeMoveSeperationLine Then
                            ' A line that is dragging takes the snapped point and shows its new
                            ' position in status panel 3.
                            If cSeperationLine.IsDragging = True Then
                                bDraggingALine = True
                                cSeperationLine.PerformDrag(ptAbstract, SurfaceTransforms)
                                ShowStatusBarPanel3Text(cSeperationLine.GetSurfaceLinePosText())
                            Else
                                Call RedrawSurfacePanel()
                            End If
                        End If

                    Next m

                    ' Parts are tested only when no line is under the mouse. The first part hit
                    ' wins, and its area is shown to at most three decimals, so 2.5 shows as
                    ' "2.5m²".
                    If bHasHitALine = False Then
                        Dim bHasHit As Boolean
                        bHasHit = False
                        For j1 = 0 To m_Surface.Parts.Count - 1
                            cSurfacePart = DirectCast(m_Surface.Parts.Item(j1), clsSurfacePart)

                            ' mouse move position world
                            ptMetre = New PointF(e.X, e.Y)

                            If cSurfacePart.HitTest(ptMetre, pnlSurface, SurfaceTransforms) = True Then
                                bHasHit = True
                                ShowStatusBarPanel3Text("Surface Part Area = " & Strings.Format(cSurfacePart.GetAreaInMetres(), "0.###") & "m²")
                                Exit For
                            End If
                        Next j1

                        ' If neither a line nor a part is under the mouse, status panel 3 is
                        ' cleared.
                        If bHasHit = False Then
                            ShowStatusBarPanel3Text("")
                        End If
                    End If

                    ' The move cursor is used when no line is being dragged and none is under the
                    ' mouse. A hit line keeps the cursor its HitTest supplied.
                    If bDraggingALine = False And bHasHitALine = False Then
                        m_Cursor = Cursors.SizeAll
                        System.Windows.Forms.Cursor.Current = m_Cursor
                    End If

                ElseIf m_CurrentMode = frmSurface.enumMode.modeTSCMove Then

                    ' Works like the opening branch but with a single TSC. A drag is checked
                    ' before a side move, and either one redraws and returns.
                    If Not m_Surface.TSCOnSurface Is Nothing Then
                        If m_Surface.TSCOnSurface.IsDragging() = True Then
                            ' Drag the TSC
                            Call m_Surface.TSCOnSurface.Drag(Grid, Transforms, ptWorld)
                            RedrawSurfacePanel()
                            Exit Sub
                        End If
                        If m_Surface.TSCOnSurface.IsMovingSide() Then
                            ' Drag the TSC side
                            m_Surface.TSCOnSurface.MoveSide(Grid, Transforms, ptWorld)
                            RedrawSurfacePanel()
                            Exit Sub
                        End If
                    End If

                    ' Test if we're over a resize node or TSC with the mouse
                    ' and change the cursor if we are
                    ' We're in the move mode, so only check if we should change
                    ' the cursor if we're NOT dragging or moving a side

                    If m_bMovingTSC = False And m_bMovingTSCSide = False Then
                        ' The TSC's vertex test runs before its side test. With no TSC, or when
                        ' neither test hits, the cursor becomes the move cursor.
                        If m_CurrentMode = frmSurface.enumMode.modeTSCMove Then

                            ' Only change the cursor if we're NOT over a drag vertex
                            ' of the TSC
                            If Not m_Surface.TSCOnSurface Is Nothing Then
                                bOverVertex = m_Surface.TSCOnSurface.OverVertexTest(ptWorld, newCursor)
                                If bOverVertex = True Then
                                    m_Cursor = newCursor
                                    System.Windows.Forms.Cursor.Current = m_Cursor
                                    Exit Sub
                                End If
                                bOverSide = m_Surface.TSCOnSurface.OverSideTestCursor(ptWorld, newCursor)
                                If bOverSide = True Then
                                    m_Cursor = newCursor
                                    System.Windows.Forms.Cursor.Current = m_Cursor
                                    Exit Sub
                                End If
                            End If
                            ' We're not over any kind of TSC activated vertex, so
                            ' set the cursor to the move pointer
                            m_Cursor = Cursors.SizeAll
                            System.Windows.Forms.Cursor.Current = m_Cursor
                        End If
                    End If

                End If

            End If

        Catch ex As Exception

            ' Exceptions are caught and shown in a message box, so an error does not leave the
            ' event handler.
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    ''' <summary>
    ''' Writes to the same status panel as DrawCreateTSCOnSurfaceText and ShowStatusBarPanel3Text,
    ''' so the most recent call decides what is shown.
    ''' </summary>
    Private Sub DrawCreateOpeningText(ByVal sText As String)
        statbarpanMain3.Text = sText
    End Sub

    ''' <summary>
    ''' Shares status panel 3 with the opening creation text. Passing "" clears it.
    ''' </summary>
    Private Sub DrawCreateTSCOnSurfaceText(ByVal sText As String)
        statbarpanMain3.Text = sText
    End Sub

    ''' <summary>
    ''' PointF is a structure passed by value, so the transform changes only this copy and the
    ''' caller's point is left as it was.
    ''' </summary>
    Private Sub ShowMouseWorldCoordinates(ByVal pt As PointF)
        ' The parameter is in screen pixel co-ordinates at 
        ' 100% zoom adjusted for the Origin. It must be transformed
        ' into metres adjusted for the Origin. 
        Dim panel As StatusBarPanel
        Call SurfaceTransforms.TransformToAbstractFromWorld(pt)
        panel = statbarMain.Panels(1)
        ' Each axis is converted to metres and shown with three decimals, giving text such as
        ' "Coordinates: 1.250m,0.400m".
        panel.Text = "Coordinates: " & Strings.Format(ConvertAbstractToMetres(pt.X), "0.000") & "m," & Strings.Format(ConvertAbstractToMetres(pt.Y), "0.000") & "m"
    End Sub

    ''' <summary>
    ''' The steps run in this order: clear the rubber band, pick the type, add the opening to the
    ''' surface, enclose its points, give it a new unique id, then redistribute the surface's
    ''' openings to its parts. The opening is added before redistribution, so the new opening is
    ''' included.
    ''' </summary>
    Private Sub AddNewOpening(ByVal cOpening As clsOpening, Optional ByVal bSetDirty As Boolean = True, Optional ByVal bForceOpeningType As Boolean = False)
        ' When bForceOpeningType is False, the opening type (Window or Door)
        ' is taken from the current mode.

        m_drawRubber = Nothing
        ' Only the two window creation modes give Window. Every other mode, including any mode
        ' that is not a creation mode, gives Door.
        If bForceOpeningType = False Then
            If m_CurrentMode = frmSurface.enumMode.modeRectangularWindow Or m_CurrentMode = frmSurface.enumMode.modeFreehandWindow Then
                cOpening.OpeningType = clsOpening.eOpeningType.Window
            Else
                cOpening.OpeningType = clsOpening.eOpeningType.Door
            End If
        End If

        m_Surface.AddOpening(cOpening)

        ' Now, resize the opening correctly to enclose all points
        cOpening.Enclose()

        cOpening.UniqueID = UNIQUEID_GetNext_OPENING()
        ' -1 is stored as this opening's link id from the whole surface base.
        cOpening.UniqueIDFromWholeSurfaceBase = -1

        m_Surface.DistributeOpeningsToParts(m_Zone, m_Face, m_SurfaceNumber, Nothing)
        m_UpdateValidity = True
        If bSetDirty Then
            SetDirty("Add Opening", True)
        End If
    End Sub

    ''' <summary>
    ''' TSCOnSurface holds one TSC, so setting it replaces any TSC the surface already had.
    ''' </summary>
    Private Sub AddNewTSC(ByVal pTSCOnSurface As clsTSCOnSurface, Optional ByVal bSetDirty As Boolean = True)

        m_drawRubber = Nothing

        m_Surface.TSCOnSurface = pTSCOnSurface

        ' Now, resize the TSC correctly to enclose all points
        pTSCOnSurface.Enclose()

        ' The validity update flag is raised whether or not the change is marked dirty.
        m_UpdateValidity = True
        If bSetDirty Then
            SetDirty("Set Solar Collector", True)
        End If
    End Sub

    ''' <summary>
    ''' The selection is stored on the surface as the opening's number.
    ''' </summary>
    Private Sub SelectOpening(ByVal cOpening As clsOpening, ByVal colZone As Color, ByVal iOpeningNumber As Integer)
        m_Surface.SelectedOpeningNumber = iOpeningNumber
    End Sub

    ''' <summary>
    ''' The selection is stored on the surface as a reference to the given TSC.
    ''' </summary>
    Private Sub SelectTSCOnSurface(ByVal pTSCOnSurface As clsTSCOnSurface, ByVal colZone As Color)
        m_Surface.TSCOnSurfaceSelected = pTSCOnSurface
    End Sub

    ''' <summary>
    ''' Acts only in opening selection mode when an opening is selected. A door opens the door
    ''' settings, and any other type opens the window settings only when glazing is not overridden;
    ''' otherwise nothing happens.
    ''' </summary>
    Private Sub pnlSurface_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlSurface.DoubleClick
        Try


            ' double-click lets you get to the window dialog
            ' if you are in Select mode, and one or more openings are Selected.

            If m_CurrentMode = frmSurface.enumMode.modeSelectOpening Then
                If m_Surface.IsThereASelectedOpening() Then
                    If m_Surface.SelectedOpening.OpeningType = clsOpening.eOpeningType.Door Then
                        EditDoorSettings()
                    Else
                        If m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride Then
                            EditWindowSettings(m_Surface.SelectedOpening)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

#End Region 'Mouse Input Handling

#Region " Zoom and Pan "
    ''' <summary>
    ''' Each zoom step does a full ViewAdjustment, so any loop that zooms repeatedly redraws on
    ''' every step.
    ''' </summary>
    Private Sub ZoomIn()
        'Increases the zoom

        Transforms.ZoomIn()
        ViewAdjustment()
    End Sub

    Private Sub ZoomOut()
        'Decreases the zoom

        Transforms.ZoomOut()
        ViewAdjustment()
    End Sub

    ''' <summary>
    ''' Panning to the origin comes first, so the screen size measured in
    ''' SetOptimumZoomLevelForSurface reflects the panned view.
    ''' </summary>
    Private Sub ZoomExtents()

        PanOrigin()
        SetOptimumZoomLevelForSurface()
        ViewAdjustment()

    End Sub

    ''' <summary>
    ''' Resets the pan in Transforms and refreshes the view.
    ''' </summary>
    Private Sub PanOrigin()
        Transforms.PanOrigin()
        ViewAdjustment()
    End Sub

    ''' <summary>
    ''' Increases the zoom by one step.
    ''' </summary>
    Private Sub mnuZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoomIn.Click

        Try


            ' Increases the zoom

            ZoomIn()

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    ''' <summary>
    ''' Decreases the zoom by one step.
    ''' </summary>
    Private Sub mnuZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoomOut.Click

        Try


            ' Decreases the zoom

            ZoomOut()

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    ''' <summary>
    ''' Switches to opening selection mode, which is the mode the double-click handler needs.
    ''' </summary>
    Private Sub mnuSelectMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectionMode.Click
        Try


            SetMode(frmSurface.enumMode.modeSelectOpening)

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try

    End Sub


    ''' <summary>
    ''' Switches to the move and resize mode used by the opening drag branch of
    ''' pnlSurface_MouseMove.
    ''' </summary>
    Private Sub mnuMoveResize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveResizeOpenings.Click
        Try


            SetMode(frmSurface.enumMode.modeMoveOpening)

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

#End Region 'Zoom and Pan

#Region " Grid, Ruler and Origin"

    ''' <summary>
    ''' World coordinates are cached on the polygon, the openings and the TSC. They must be
    ''' recomputed from Transforms after any zoom, pan or rubber change, or the redraw would use
    ''' stale positions.
    ''' </summary>
    Private Sub RefreshSurfacePanel()

        If Not m_PolygonSurface Is Nothing Then
            Call m_PolygonSurface.RecalculateWorld(Transforms)
        End If
        If Not m_Surface Is Nothing Then
            For i As Integer = 0 To m_Surface.Openings.Count - 1
                Dim cOpening As clsOpening
                cOpening = DirectCast(m_Surface.Openings.Item(i), clsOpening)
                cOpening.RefreshWorld(Transforms)
            Next i
            If Not m_Surface.TSCOnSurface Is Nothing Then
                m_Surface.TSCOnSurface.RefreshWorld(Transforms)
            End If
        End If

        m_UpdateValidity = True

        RedrawSurfacePanel()

    End Sub

    ''' <summary>
    ''' Invalidating the ruler panel makes it repaint through pnlRuler_Paint.
    ''' </summary>
    Private Sub RefreshRulerPanel()

        pnlRuler.Invalidate()

    End Sub

    ''' <summary>
    ''' Draws in raw panel pixels. Screen spacing equals the abstract grid spacing times the zoom,
    ''' so a spacing of 100 at zoom 0.5 gives 50 pixels.
    ''' </summary>
    Private Sub DrawGrid(ByVal g As System.Drawing.Graphics)

        ' The g Graphics object has NO tricks applied to it.

        ' using the current zoom level

        Dim GridScreenX, GridScreenY As Single
        Dim sngX, sngY As Single

        GridScreenX = GetScreenGridX()
        GridScreenY = GetScreenGridY()

        ' we must not try to draw a grid which you can't really see
        If GridScreenX < GRID_DRAW_GRANULARITY_LIMIT Or GridScreenY < GRID_DRAW_GRANULARITY_LIMIT Then
            Exit Sub
        End If

        ' we must work out all the lines in term of the same co-ordinate system
        Dim ScreenPt As PointF
        ScreenPt = New PointF(1, 1)
        ' Pixel (1,1) is snapped to the next grid point down and to the right, so the first line
        ' or dot lies on the grid at or inside the panel's top-left corner.
        Grid.SnapWorldForceBottomRight(Transforms, ScreenPt)

        Using myPen As New Pen(SURFACE_GRID_COLOUR)

            ' Start of offsets at origin replaced with pan + zoom values
            sngY = ScreenPt.Y
            sngX = ScreenPt.X

            ' Dots are drawn column by column, and the row position is reset for each column. Each
            ' dot is a 1×1 rectangle.
            If Grid.GridType = clsGrid.eGridType.GridDots Then

                Using mySolidBrush As New SolidBrush(SURFACE_GRID_COLOUR)
                    ' loop through drawing dots until we exceed the width of the drawing area
                    Do While sngX < pnlSurface.Width
                        ' loop through drawing the rows until we exceed the height of the drawing area
                        sngY = ScreenPt.Y
                        Do While sngY < pnlSurface.Height

                            g.FillRectangle(mySolidBrush, sngX, sngY, 1, 1)

                            '  move down to the next row
                            sngY = sngY + GridScreenY

                        Loop
                        '  move across to the next column
                        sngX = sngX + GridScreenX

                    Loop
                End Using
            Else
                ' CrissCross or dashed CrissCross

                If Grid.GridType = clsGrid.eGridType.GridCrissCrossDashed Then
                    ' The dash style is set on the pen, which is disposed when the Using block
                    ' ends.
                    myPen.DashStyle = Drawing.Drawing2D.DashStyle.Dash
                End If

                ' With a start of 20, a spacing of 50 and a width of 400, vertical lines fall at
                ' 20, 70 and so on up to 370. The horizontal lines then start from the same
                ' snapped Y.
                Do While sngX < pnlSurface.Width
                    g.DrawLine(myPen, sngX, 0, sngX, pnlSurface.Height)
                    sngX = sngX + GridScreenX
                Loop

                Do While sngY < pnlSurface.Height
                    g.DrawLine(myPen, 0, sngY, pnlSurface.Width, sngY)
                    sngY = sngY + GridScreenY
                Loop

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Switches the grid to dots.
    ''' </summary>
    Private Sub mnuItemGridDots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemGridDots.Click
        Try


            SetGridMode(clsGrid.eGridType.GridDots)

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    ''' <summary>
    ''' Switches the grid to solid crossing lines.
    ''' </summary>
    Private Sub mnuItemGridLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemGridLines.Click
        Try
            SetGridMode(clsGrid.eGridType.GridCrissCross)

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    ''' <summary>
    ''' Switches the grid to dashed crossing lines.
    ''' </summary>
    Private Sub mnuItemGridDashedLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemGridDashedLines.Click
        Try
            SetGridMode(clsGrid.eGridType.GridCrissCrossDashed)

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    ''' <summary>
    ''' Reads the button's pushed state and copies it to Grid.UseGrid and the menu check. Unlike the
    ''' menu path, it does not write clsSettings.
    ''' </summary>
    Private Sub GridSelectedThroughButton()
        If btnGrid.Pushed = True Then
            Grid.UseGrid = True
            mnuItemUseGrid.Checked = True
        Else
            Grid.UseGrid = False
            mnuItemUseGrid.Checked = False
        End If
        SetMenuMode(True)
        RedrawSurfacePanel()
    End Sub

    ''' <summary>
    ''' The menu check is read as the old state and flipped. Grid.UseGrid, the toolbar button and
    ''' the stored setting are all set to match.
    ''' </summary>
    Private Sub GridSelectedThroughMenu()
        ' Selecting the Grid from the Menu
        ' Must change the Using the Grid Property
        ' Must Toggle the Toolbar PushButton
        ' Must set the Settings
        If mnuItemUseGrid.Checked = True Then
            Grid.UseGrid = False
            btnGrid.Pushed = False
            mnuItemUseGrid.Checked = False
            clsSettings.UsefrmSurfaceGrid = False
        Else
            Grid.UseGrid = True
            btnGrid.Pushed = True
            mnuItemUseGrid.Checked = True
            clsSettings.UsefrmSurfaceGrid = True
        End If
        SetMenuMode(True)
        RedrawSurfacePanel()
    End Sub

    ''' <summary>
    ''' Centres the origin on the panel, so an 800×600 panel gives an origin of (400, 300).
    ''' </summary>
    Private Sub SetOrigins()
        ' Place the Origin in the centre of the Canvas
        Transforms.OriginX = pnlSurface.Width / 2
        Transforms.OriginY = pnlSurface.Height / 2
    End Sub

    ''' <summary>
    ''' Converts the abstract grid spacing to screen pixels for DrawGrid's granularity test and line
    ''' spacing.
    ''' </summary>
    Private Function GetScreenGridX() As Single
        ' Grid.GridX is in mm
        ' The Transforms Zoom value is in mm
        Dim sng As Single
        sng = Grid.GetAbstractGridX * Transforms.ZoomValue
        Return sng
    End Function

    ''' <summary>
    ''' Same as GetScreenGridX, but for the vertical spacing.
    ''' </summary>
    Private Function GetScreenGridY() As Single

        ' Grid.GridY is in mm
        ' The Transforms Zoom value is in mm
        Dim sng As Single
        sng = Grid.GetAbstractGridY * Transforms.ZoomValue
        Return sng

    End Function

    ''' <summary>
    ''' When m_UseRuler is False the ruler is left unpainted. Otherwise it is drawn with
    ''' SurfaceTransforms and pnlSurface's size.
    ''' </summary>
    Private Sub pnlRuler_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlRuler.Paint
        If m_UseRuler = False Then
            Exit Sub
        End If

        DrawRuler(e.Graphics, SurfaceTransforms, pnlSurface)

    End Sub

    Private Sub mnuItemOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItemOptions.Click
        Try


            Using frmSurfaceOptions As New frmSurfaceOptions
                frmSurfaceOptions.Initialise(Grid)
                ShowDialogWithDoEventsAfterwards(frmSurfaceOptions, Me)
                ' The dialog reports OK through its Tag, compared case-insensitively. On OK, the X
                ' and Y spacings are stored both in clsSettings and on Grid.
                If UCase(frmSurfaceOptions.Tag) = "OK" Then
                    Call RefreshSurfacePanel()
                    clsSettings.frmSurfaceGridXSpacing = frmSurfaceOptions.nudXAxisGridSpacing.Value
                    clsSettings.frmSurfaceGridYSpacing = frmSurfaceOptions.nudYAxisGridSpacing.Value
                    Grid.GridX = frmSurfaceOptions.nudXAxisGridSpacing.Value
                    Grid.GridY = frmSurfaceOptions.nudYAxisGridSpacing.Value
                End If
            End Using

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Each pan button moves Transforms by one step and then refreshes the whole view through
    ''' ViewAdjustment.
    ''' </summary>
    Private Sub btnPanUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanUp.Click

        Try
            Transforms.PanUp()
            ViewAdjustment()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnPanDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanDown.Click

        Try
            Transforms.PanDown()
            ViewAdjustment()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnPanLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanLeft.Click

        Try
            Transforms.PanLeft()
            ViewAdjustment()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnPanRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanRight.Click

        Try
            Transforms.PanRight()
            ViewAdjustment()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Pans to the origin and then fits the surface on screen.
    ''' </summary>
    Private Sub mnuZoomExtents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoomExtents.Click

        Try
            ZoomExtents()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Moves the view back to the origin without changing the zoom.
    ''' </summary>
    Private Sub mnuPanOrigin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPanOrigin.Click

        Try
            PanOrigin()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' The freehand opening construction also caches world coordinates, so it is refreshed before
    ''' the surface panel redraws. The ruler and menu states follow.
    ''' </summary>
    Private Sub ViewAdjustment()

        If Not m_FreehandOpeningConstruction Is Nothing Then
            Call m_FreehandOpeningConstruction.RefreshWorld(Transforms)
        End If
        RefreshSurfacePanel()
        RefreshRulerPanel()
        SetMenuMode(True)

    End Sub

    ''' <summary>
    ''' Toggles grid use from the menu, along with the toolbar button and the saved setting.
    ''' </summary>
    Private Sub mnuItemUseGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemUseGrid.Click

        GridSelectedThroughMenu()

    End Sub

    ''' <summary>
    ''' If a 12 m wide surface appears on a screen showing 10 m, zooming out repeats until it fits
    ''' and then goes one step further. If it already fits, zooming in repeats until either side
    ''' overflows, and then two steps out undo that overflow and leave a margin.
    ''' </summary>
    Private Sub SetOptimumZoomLevelForSurface()
        Dim ScreenHeightINMetres As Single
        Dim ScreenWidthInMetres As Single
        GetScreenWidthAndHeightInMetres(ScreenWidthInMetres, ScreenHeightINMetres)
        If m_WidthInMetres > ScreenWidthInMetres Or m_HeightInMetres > ScreenHeightINMetres Then
            ' Zoom out until they will fit
            Do While m_WidthInMetres > ScreenWidthInMetres Or m_HeightInMetres > ScreenHeightINMetres
                ZoomOut()
                GetScreenWidthAndHeightInMetres(ScreenWidthInMetres, ScreenHeightINMetres)
            Loop
            ' And then zoom out one more time to get them in nicely
            ZoomOut()
        Else
            ' Zoom in until they will NOT fit
            Do While m_WidthInMetres < ScreenWidthInMetres And m_HeightInMetres < ScreenHeightINMetres
                ZoomIn()
                GetScreenWidthAndHeightInMetres(ScreenWidthInMetres, ScreenHeightINMetres)
            Loop
            ' And then zoom out two times to get them in nicely
            ZoomOut()
            ZoomOut()
        End If
    End Sub

    ''' <summary>
    ''' Measures from pixel (1,1) to (Width, Height) with Transforms, converts both ends to metres
    ''' and takes the differences as the visible width and height.
    ''' </summary>
    Public Sub GetScreenWidthAndHeightInMetres(ByRef ScreenWidthInMetres As Single, ByRef ScreenHeightInMetres As Single)

        Dim pMinWorld As PointF
        Dim pMaxWorld As PointF
        pMinWorld = New PointF(1, 1)
        pMaxWorld = New PointF(pnlSurface.Width, pnlSurface.Height)
        Transforms.TransformToAbstractFromWorld(pMinWorld)
        Transforms.TransformToAbstractFromWorld(pMaxWorld)
        ScreenWidthInMetres = ConvertAbstractToMetres(pMaxWorld.X) - ConvertAbstractToMetres(pMinWorld.X)
        ScreenHeightInMetres = ConvertAbstractToMetres(pMaxWorld.Y) - ConvertAbstractToMetres(pMinWorld.Y)

    End Sub

#End Region 'Grid, Ruler and Origin

#Region " Edit "

    ''' <summary>
    ''' Switches to rectangular window creation mode.
    ''' </summary>
    Private Sub mnuCreateRectangularWindowMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateRectangularWindowMode.Click

        ' Set Create Window Mode

        Try

            SetMode(frmSurface.enumMode.modeRectangularWindow)

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    ''' <summary>
    ''' Switches to freehand window creation mode.
    ''' </summary>
    Private Sub mnuCreateFreehandWindowMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateFreehandWindowMode.Click

        'Start Freehand Opening mode

        Try

            SetMode(frmSurface.enumMode.modeFreehandWindow)

        Catch ex As Exception

            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

#End Region 'Edit

End Class
