' Loads one surface of a zone into an editable working copy and drives the surface editor's setup,
' toolbar, menus, OK/Cancel and undo/redo state. Initialise must run first: it stores the zone and
' surface number, and SetupSurface then clones the zone's surface into m_Surface and builds the
' transforms, 2D points, screen polygon and zoom from it. Edits call SetDirty, which records an
' undo snapshot and refreshes the undo/redo controls. On OK the working copy is validated, its
' openings, extra thermal bridge settings and TSC are distributed to its parts, and a fresh clone
' replaces the zone's surface before adjacencies are redistributed. CleanUp releases the helper
' objects the form owns.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Partial Public Class frmSurface
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True if surface parts were entered, changed or removed since setup; SetupSurface and
    ''' Initialise clear all three flags, so only edits made in this dialog session count.
    ''' </summary>
    Private Function AreAdjacenciesToBeCleared() As Boolean

        AreAdjacenciesToBeCleared = m_CurrentSurface_Parts_Entered Or _
                                     m_CurrentSurface_Parts_Changed Or _
                                     m_CurrentSurface_Parts_Removed

    End Function

    ''' <summary>
    ''' Set to True only in btnOK_Click, once the user has accepted the adjacency warning; the
    ''' caller can read it after the form is hidden to learn that part changes will clear
    ''' adjacencies.
    ''' </summary>
    Public ReadOnly Property AdjacenciesToBeClearedSurfacePartChanges As Boolean
        Get
            AdjacenciesToBeClearedSurfacePartChanges = m_AdjacenciesToBeClearedSurfacePartChanges
        End Get
    End Property

    ''' <summary>
    ''' Calls CleanUp on each owned helper that has one before dropping the reference. m_Zone and
    ''' m_Face are only released, not cleaned, because they come from the caller's zone. After this,
    ''' m_UndoRedo is Nothing, so SetDirty, SetUndoRedoControls and ResetUndoRedoState cannot run on
    ''' this instance.
    ''' </summary>
    Public Sub CleanUp()

        If Not m_UndoRedo Is Nothing Then
            m_UndoRedo.CleanUp()
        End If
        m_UndoRedo = Nothing
        m_drawRubber = Nothing
        If Not m_FreehandOpeningConstruction Is Nothing Then
            m_FreehandOpeningConstruction.CleanUp()
        End If
        m_FreehandOpeningConstruction = Nothing
        If Not m_FreehandTSCConstruction Is Nothing Then
            m_FreehandTSCConstruction.CleanUp()
        End If
        m_FreehandTSCConstruction = Nothing
        If Not SurfaceTransforms Is Nothing Then
            SurfaceTransforms.CleanUp()
        End If
        SurfaceTransforms = Nothing
        m_Grid = Nothing
        m_Zone = Nothing
        If Not m_Surface Is Nothing Then
            m_Surface.CleanUp()
        End If
        m_Surface = Nothing
        m_Face = Nothing
        If Not m_PolygonSurface Is Nothing Then
            m_PolygonSurface.CleanUp()
        End If
        m_PolygonSurface = Nothing
        m_SurfacePoints = Nothing
        If Not m_CopiedOpening Is Nothing Then
            m_CopiedOpening.CleanUp()
        End If
        m_CopiedOpening = Nothing
        m_SelectedSeperationLine = Nothing
        m_SelectedSurfacePart = Nothing

    End Sub

    Public ReadOnly Property Grid() As clsGrid
        Get
            Grid = m_Grid
        End Get
    End Property

    ''' <summary>
    ''' SetDefaults replaces SurfaceTransforms with a new instance on every setup, so a reference
    ''' taken before that no longer points to the transforms in use.
    ''' </summary>
    Public ReadOnly Property Transforms() As clsTransforms
        Get
            Transforms = SurfaceTransforms
        End Get
    End Property

	''' <summary>
	''' Order matters: m_Zone and m_SurfaceNumber must be set before SetupSurface reads them, and
	''' the undo history is reset only after setup, so its first snapshot holds the freshly cloned
	''' surface. m_UndoRedo must already exist, since ResetUndoRedoState calls into it.
	''' </summary>
	Public Sub Initialise(ByVal iSurfaceNumber As Integer, ByRef pZone As clsZone)

        m_Zone = pZone
        m_SurfaceNumber = iSurfaceNumber

        SetupSurface()

        ResetUndoRedoState()

        ' The toolbar button's pushed state and the menu check mark mirror the stored grid
        ' setting, so both controls agree with Grid.UseGrid.
        Grid.UseGrid = clsSettings.UsefrmSurfaceGrid
        If clsSettings.UsefrmSurfaceGrid = True Then
            btnGrid.Pushed = True
            mnuItemUseGrid.Checked = True
        Else
            btnGrid.Pushed = False
            mnuItemUseGrid.Checked = False
        End If
        Grid.GridX = clsSettings.frmSurfaceGridXSpacing
        Grid.GridY = clsSettings.frmSurfaceGridYSpacing

        ' The part-change flags are cleared again after SetSurfacePartsButtons, so the dialog
        ' opens with no recorded part changes.
        SetSurfacePartsButtons()
        m_CurrentSurface_Parts_Entered = False
        m_CurrentSurface_Parts_Changed = False
        m_CurrentSurface_Parts_Removed = False
    End Sub

    ''' <summary>
    ''' Works on a clone of the zone's surface, so nothing in the zone changes until UpdateSurface
    ''' copies the result back on OK.
    ''' </summary>
    Private Sub SetupSurface()

        m_Surface = CloneSurface(Transforms, CType(m_Zone.Surfaces.Item(m_SurfaceNumber), clsSurface))
        m_Face = CType(m_Zone.Polyhedron.Faces(m_SurfaceNumber), clsFace)
        ' Records whether the surface already had parts before any editing took place.
        m_OriginalSurface_Surface_Parts_Existing = ((m_Surface.Parts.Count > 0))
        m_CurrentSurface_Parts_Entered = False
        m_CurrentSurface_Parts_Changed = False
        m_CurrentSurface_Parts_Removed = False

        ' m_Surface and m_Face are assigned above because SetDefaults reaches SetMenuMode, which
        ' reads both of them.
        SetDefaults(True)

        Dim iOrientation As Integer

        iOrientation = m_Face.GetOrientationInDegrees
        ' The 2D points must be loaded before the size is measured and the screen polygon is
        ' built, because both steps read m_SurfacePoints.
        m_SurfacePoints = m_Zone.GetSurface2DPoints(m_SurfaceNumber)
        GetSurface2DHeightAndWidth(m_HeightInMetres, m_WidthInMetres)
        CreateScreenSurface()

        ' Bounds are updated only after CreateScreenSurface has built m_PolygonSurface, and the
        ' zoom fit below relies on that polygon.
        m_Surface.UpdateBounds(m_PolygonSurface)

        SetOptimumZoomLevelForSurface()

        UpdateStatusBarPercentage()

        m_UpdateValidity = True

        Dim sOrientation As String

        sOrientation = MapOrientationToOrientationSBEMString(iOrientation)
        ' An orientation of -1 shows only the general direction. Any other value shows both, e.g.
        ' 90 gives "Surface direction (degrees from North) = 90, General Direction = " followed by
        ' the mapped string.
        If iOrientation = -1 Then
            statbarMain.Panels(0).Text = "Surface General Direction = " & sOrientation
        Else
            statbarMain.Panels(0).Text = "Surface direction (degrees from North) = " & CStr(iOrientation) & ", General Direction = " & sOrientation
        End If

    End Sub


    ''' <summary>
    ''' Shows frmEditType modally for a surface or a surface part. The heading is returned as the
    ''' undo title whatever the outcome, but pOutOK is True and the names change only when the
    ''' dialog's Tag equals "OK" (case-insensitive). Surface numbers are shown one-based, so index 0
    ''' appears as "Surface 1".
    ''' </summary>
    Private Sub EditConstructionInformation(ByVal pExtIntObj As IExternalInternalConstructionNames, _
                                            ByRef pOutUndoTitle As String, _
                                                  ByRef pOutOK As Boolean)

        Dim iPart As Integer
        Dim CheckBoxUseSettingForPart As CheckBox

        Using frmED As New frmEditType
            Call frmED.Initialise(m_Face.FaceType, pExtIntObj)

            Dim sHeading As String

            sHeading = ""
            If TypeOf (pExtIntObj) Is clsSurface Then
                sHeading = "Edit Surface Construction information for Surface " & CStr(m_SurfaceNumber + 1)
            Else
                sHeading = "Edit Surface Construction information for " & pExtIntObj.Name & " of Surface " & CStr(m_SurfaceNumber + 1)
            End If

            frmED.Text = sHeading
            pOutUndoTitle = sHeading

            ShowDialogWithDoEventsAfterwards(frmED, Me)

            pOutOK = False
            Select Case UCase(frmED.Tag)

                Case "OK"

                    pOutOK = True

                    pExtIntObj.InternalConstructionName = frmED.EditINTERNALType
                    pExtIntObj.ExternalConstructionName = frmED.EditEXTERNALType

                    ' Only when the whole surface is edited are its construction settings pushed
                    ' to the parts whose checkboxes are ticked. Each checkbox carries its part in
                    ' Tag; entries that are Nothing or tagged with anything else are skipped.
                    If TypeOf (pExtIntObj) Is clsSurface Then
                        Dim pSurface As clsSurface = CType(pExtIntObj, clsSurface)

                        ' Copy Construction Information in to those Surface Parts Checked ...
                        Dim pSurfacePart As clsSurfacePart
                        For iPart = 0 To frmED.CheckBoxUseSettingForPartList.Count - 1 Step 1

                            CheckBoxUseSettingForPart = CType(frmED.CheckBoxUseSettingForPartList.Item(iPart), CheckBox)
                            If CheckBoxUseSettingForPart IsNot Nothing Then
                                If TypeOf (CheckBoxUseSettingForPart.Tag) Is clsSurfacePart Then

                                    pSurfacePart = CType(CheckBoxUseSettingForPart.Tag, clsSurfacePart)
                                    ' Check if copy needs to take place ...
                                    If CheckBoxUseSettingForPart.Checked Then

                                        pSurface.CopyConstructionInformationToPart(pSurfacePart)

                                    End If

                                End If

                            End If

                        Next iPart

                    End If

            End Select

        End Using

    End Sub

    ''' <summary>
    ''' An undo step is recorded only when the dialog was accepted, and it uses the dialog heading
    ''' as its title.
    ''' </summary>
    Private Sub EditConstructionInformationSurface()

        Dim sEditUndoRedoComment As String
        Dim bOK As Boolean

        sEditUndoRedoComment = ""
        bOK = False

        EditConstructionInformation(m_Surface, sEditUndoRedoComment, bOK)

        If bOK Then
            SetDirty(sEditUndoRedoComment, True)
        End If

    End Sub

    ''' <summary>
    ''' PartForPartNumber returns Nothing when part 1 does not exist, so the button then does
    ''' nothing and no undo step is added.
    ''' </summary>
    Private Sub EditConstructionInformationPart1()
        Dim CurrentSurfacePart As clsSurfacePart

        CurrentSurfacePart = m_Surface.PartForPartNumber(1)
        If CurrentSurfacePart IsNot Nothing Then

            Dim sEditUndoRedoComment As String
            Dim bOK As Boolean

            sEditUndoRedoComment = ""
            bOK = False

            EditConstructionInformation(CurrentSurfacePart, sEditUndoRedoComment, bOK)

            If bOK Then

                SetDirty(sEditUndoRedoComment, True)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same as part 1, but for part number 2.
    ''' </summary>
    Private Sub EditConstructionInformationPart2()
        Dim CurrentSurfacePart As clsSurfacePart

        CurrentSurfacePart = m_Surface.PartForPartNumber(2)
        If CurrentSurfacePart IsNot Nothing Then

            Dim sEditUndoRedoComment As String
            Dim bOK As Boolean

            sEditUndoRedoComment = ""
            bOK = False

            EditConstructionInformation(CurrentSurfacePart, sEditUndoRedoComment, bOK)

            If bOK Then

                SetDirty(sEditUndoRedoComment, True)

            End If

        End If

    End Sub

	''' <summary>
	''' Measures the axis-aligned bounding box of the surface polygon in abstract units and converts
	''' it to metres. For a non-rectangular surface these are the box extents, not edge lengths;
	''' m_SurfacePoints must already be loaded.
	''' </summary>
	Private Sub GetSurface2DHeightAndWidth(ByRef Height As Single, ByRef Width As Single)
        Using pGraphicsPath As New Drawing2D.GraphicsPath

            pGraphicsPath.AddPolygon(m_SurfacePoints)

            Dim oBounds As RectangleF

            oBounds = pGraphicsPath.GetBounds

            Height = ConvertAbstractToMetres(oBounds.Height)
            Width = ConvertAbstractToMetres(oBounds.Width)
        End Using
	End Sub

	Public Sub CreateScreenSurface()

		Dim pPoints() As PointF

		' TransformPoints modifies its array in place, so the points are cloned first to keep
		' m_SurfacePoints in untransformed 2D coordinates.
		pPoints = CType(m_SurfacePoints.Clone, PointF())
		Transforms.InverseOriginMatrix.TransformPoints(pPoints)

		m_PolygonSurface = New clsPolygonSurface(Transforms, pPoints, True)

	End Sub

    ''' <summary>
    ''' The adjacency warning comes first so the user can back out before anything is validated or
    ''' written. The form is hidden rather than closed, so the caller can still read Tag and
    ''' AdjacenciesToBeClearedSurfacePartChanges; any exception is reported and leaves the form
    ''' open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            If AreAdjacenciesToBeCleared() Then

                If Not AdjacencyWarningIgnoredForSurfaceDialogOKButtonClick(Me) Then
                    Exit Sub
                End If

                m_AdjacenciesToBeClearedSurfacePartChanges = True

            End If

            ' If validation fails the dialog stays open, and neither Tag nor the zone is changed.
            If CheckValidity() = False Then Exit Sub

            Me.Tag = "OK"
            UpdateSurface()
            Me.Hide()

        Catch e1 As Exception

            ReportError(e1, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    ''' <summary>
    ''' CheckSurfaceValidity returns an empty string for a valid surface; any other text is shown to
    ''' the user and blocks OK.
    ''' </summary>
    Private Function CheckValidity() As Boolean

        Dim sMessage As String = CheckSurfaceValidity(m_Surface, m_Face, m_Zone.Polyhedron)
        If sMessage.Length > 0 Then
            ReportError(sMessage)
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Runs the distribution steps on the working copy first, then cleans up the zone's old surface
    ''' and stores a new clone. The zone therefore never shares an object with m_Surface, which
    ''' CleanUp later disposes of. Adjacencies are redistributed last, over the updated surfaces.
    ''' </summary>
    Private Sub UpdateSurface()

        m_Surface.DistributeOpeningsToParts(m_Zone, m_Face, m_SurfaceNumber, Nothing)
        m_Surface.DistributeSurfaceExtraThermalBridgeSettingsToSurfaceParts(m_Zone, m_Face, m_SurfaceNumber)
        m_Surface.DistributeTSCOnSurfaceToParts(m_Zone, m_Face, m_SurfaceNumber)

        CType(m_Zone.Surfaces(m_SurfaceNumber), clsSurface).CleanUp()
        m_Zone.Surfaces(m_SurfaceNumber) = CloneSurface(Transforms, m_Surface)

        m_Zone.DistributeAdjacenciesToSurfaces()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            ' Tag is set before the confirmation, so it still reads "Cancel" if the user declines
            ' and keeps editing; a later OK overwrites it.
            Me.Tag = "Cancel"

            If CheckYouAreSure() = False Then Exit Sub

            Me.Hide()

        Catch e1 As Exception

            ReportError(e1, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    ''' <summary>
    ''' Does nothing while Updating is True, and a False argument never clears the flag. Each
    ''' accepted call adds one undo snapshot labelled with strComment, then refreshes the undo/redo
    ''' buttons and menu items.
    ''' </summary>
    Public Sub SetDirty(ByVal strComment As String, Optional ByVal bDirty As Boolean = True)

        Try

            If Updating Then Exit Sub

            If bDirty Then
                m_bDirty = bDirty
                AddUndo(strComment, 0)
                SetUndoRedoControls()
            End If

        Catch e1 As Exception

            ReportError(e1, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Public Function IsDirty() As Boolean
        IsDirty = m_bDirty
    End Function


    Private Sub tbrMain_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbrMain.ButtonClick

        Try

            ' Three independent If chains cover openings and view, surface parts, and TSC. Each
            ' compares the clicked button by reference, so a click triggers at most one action.
            If e.Button Is btnUndo Then
                Call Undo(True)
            ElseIf e.Button Is btnRedo Then
                Call Redo()
            ElseIf e.Button Is btnGlazingPercentage Then
                Call SetGlazingPercentage()
            ElseIf e.Button Is btnSelect Then
                Call SetMode(enumMode.modeSelectOpening)
            ElseIf e.Button Is btnRectangularWindow Then
                Call SetMode(enumMode.modeRectangularWindow)
            ElseIf e.Button Is btnFreehandWindow Then
                Call SetMode(enumMode.modeFreehandWindow)
            ElseIf e.Button Is btnRectangularDoor Then
                Call SetMode(enumMode.modeRectangularDoor)
            ElseIf e.Button Is btnFreehandDoor Then
                Call SetMode(enumMode.modeFreehandDoor)
            ElseIf e.Button Is btnMove Then
                Call SetMode(enumMode.modeMoveOpening)
            ElseIf e.Button Is btnGrid Then
                Call GridSelectedThroughMenu()
            ElseIf e.Button Is btnZoomIn Then
                Call ZoomIn()
            ElseIf e.Button Is btnZoomOut Then
                Call ZoomOut()
            ElseIf e.Button Is btnZoomExtents Then
                Call ZoomExtents()
            ElseIf e.Button Is btnPanOrigin Then
                Call PanOrigin()
            ElseIf e.Button Is btnEditThermSettings Then
                Call EditExtraThermalBridgeSettings()
            End If

            If e.Button Is btnPartsHorizontal Then
                Call PartsHorizontal()
            ElseIf e.Button Is btnPartsVertical Then
                Call PartsVertical()
            ElseIf e.Button Is btnPartsNone Then
                Call PartsNone()
            ElseIf e.Button Is btnPartsLineMove Then
                Call PartsMoveLine()
            ElseIf e.Button Is btnConstructionPart1 Then
                EditConstructionInformationPart1()
            ElseIf e.Button Is btnConstructionPart2 Then
                EditConstructionInformationPart2()
            ElseIf e.Button Is btnConstructionSurface Then
                EditConstructionInformationSurface()
            ElseIf e.Button Is btnPartsLinesSelect Then
                SetMode(enumMode.modeSelectSeperationLinesParts)
            End If

            If e.Button Is btnTSCSelect Then
                Call TSCSelect()
            ElseIf e.Button Is btnTSCRectangular Then
                Call TSCCreateRectangular()
            ElseIf e.Button Is btnTSCFreehand Then
                Call TSCCreateFreehand()
            ElseIf e.Button Is btnTSCMove Then
                Call TSCMove()
            ElseIf e.Button Is btnTSCPercentage Then
                Call SetTSCOnSurfacePercentage()
            End If


        Catch e1 As Exception

            ReportError(e1, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    ''' <summary>
    ''' Creating new transforms discards any zoom or pan, so SetOrigins is called afterwards to
    ''' recompute origins for the new instance. The cursor is reset only on request.
    ''' </summary>
    Private Sub SetDefaults(ByVal bResetCursor As Boolean)

        SurfaceTransforms = New clsTransforms

        ShowMainControls(True)
        SetUndoRedoControls()
        SetOrigins()
        m_drawRubber = Nothing

        If bResetCursor Then
            m_Cursor = System.Windows.Forms.Cursors.Default
        End If

    End Sub

    Private Sub ShowMainControls(Optional ByVal bShow As Boolean = True)

        pnlMain.Visible = bShow
        SetMenuMode(bShow)
        SetGridMode(Grid.GridType)

    End Sub

    ''' <summary>
    ''' Opening tools need draw mode and a surface whose glazing is not overridden. Separation-line
    ''' tools need at least one part. TSC tools appear only for walls: select and move need an
    ''' existing TSC, create needs none, and move and create also require no TSC override. Zoom in
    ''' and out follow the limits of the current transforms.
    ''' </summary>
    Private Sub SetMenuMode(ByVal bDrawMode As Boolean)

        mnuSurface.Enabled = bDrawMode
        mnuItemGridDots.Enabled = Grid.UseGrid
        mnuItemGridLines.Enabled = Grid.UseGrid
        mnuItemGridDashedLines.Enabled = Grid.UseGrid
        btnSelect.Enabled = bDrawMode
        btnRectangularWindow.Enabled = bDrawMode And (m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride)
        mnuCreateRectangularWindowMode.Enabled = bDrawMode And (m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride)
        btnFreehandWindow.Enabled = bDrawMode And (m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride)
        mnuCreateFreehandWindowMode.Enabled = bDrawMode And (m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride)
        btnRectangularDoor.Enabled = bDrawMode And (m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride)
        mnuCreateRectangularDoorMode.Enabled = bDrawMode And (m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride)
        btnFreehandDoor.Enabled = bDrawMode And (m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride)
        mnuCreateFreehandDoorMode.Enabled = bDrawMode And (m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride)
        btnMove.Enabled = bDrawMode And (m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride)
        mnuMoveResizeOpenings.Enabled = bDrawMode And (m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride)
        mnuSelectLinesParts.Enabled = bDrawMode And (m_Surface.Parts.Count > 0)
        mnuMoveSeperationLineMode.Enabled = bDrawMode And (m_Surface.Parts.Count > 0)

        Dim bAllowTSC As Boolean

        bAllowTSC = bDrawMode And (m_Face.FaceType = eFaceType.Wall)
        btnTSCSelect.Enabled = bAllowTSC And Not m_Surface.TSCOnSurface Is Nothing
        mnuTSCSelect.Enabled = bAllowTSC And Not m_Surface.TSCOnSurface Is Nothing
        btnTSCMove.Enabled = bAllowTSC And Not m_Surface.TSCOnSurface Is Nothing And (m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride)
        mnuTSCMove.Enabled = bAllowTSC And Not m_Surface.TSCOnSurface Is Nothing And (m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride)
        btnTSCRectangular.Enabled = bAllowTSC And m_Surface.TSCOnSurface Is Nothing And (m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride)
        mnuTSCCreateRectangular.Enabled = bAllowTSC And m_Surface.TSCOnSurface Is Nothing And (m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride)
        btnTSCFreehand.Enabled = bAllowTSC And m_Surface.TSCOnSurface Is Nothing And (m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride)
        mnuTSCCreateFreehand.Enabled = bAllowTSC And m_Surface.TSCOnSurface Is Nothing And (m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride)

        btnGrid.Enabled = bDrawMode

        btnZoomIn.Enabled = bDrawMode And SurfaceTransforms.CanZoomIn
        mnuZoomIn.Enabled = bDrawMode And SurfaceTransforms.CanZoomIn
        btnZoomOut.Enabled = bDrawMode And SurfaceTransforms.CanZoomOut
        mnuZoomOut.Enabled = bDrawMode And SurfaceTransforms.CanZoomOut
        btnZoomExtents.Enabled = bDrawMode
        mnuZoomExtents.Enabled = bDrawMode
        btnPanOrigin.Enabled = bDrawMode
        mnuPanOrigin.Enabled = bDrawMode

    End Sub

    Private Sub mnuItemUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemUndo.Click

        Try

            Call Undo(True)

        Catch e1 As Exception

            ReportError(e1, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub mnuItemRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemRedo.Click

        Try

            Call Redo()

        Catch e1 As Exception

            ReportError(e1, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

	''' <summary>
	''' Clears the history, then records the current surface as the first entry, labelled "Initial
	''' State".
	''' </summary>
	Private Sub ResetUndoRedoState()

		m_UndoRedo.ResetUndoRedo()
		AddUndo("Initial State", 0)

	End Sub

    Private Sub SetUndoRedoControls()

        mnuItemUndo.Enabled = m_UndoRedo.CanUndo
        btnUndo.Enabled = m_UndoRedo.CanUndo
        ' An empty tooltip from the history means no labelled step is available, so the fixed
        ' "Cannot" text is shown instead.
        If Not m_UndoRedo.GetUndoToolTip = "" Then
            btnUndo.ToolTipText = "Undo " & m_UndoRedo.GetUndoToolTip
        Else
            btnUndo.ToolTipText = "Cannot Undo"
        End If
        mnuItemRedo.Enabled = m_UndoRedo.CanRedo
        btnRedo.Enabled = m_UndoRedo.CanRedo
        If Not m_UndoRedo.GetRedoToolTip = "" Then
            btnRedo.ToolTipText = "Redo " & m_UndoRedo.GetRedoToolTip
        Else
            btnRedo.ToolTipText = "Cannot Redo"
        End If

    End Sub


    ''' <summary>
    ''' Origins are recomputed for the new client size before the panning buttons are moved and the
    ''' panel is repainted.
    ''' </summary>
    Private Sub frmSurface_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Try

            SetOrigins()
            PositionPanningButtons()

            RefreshSurfacePanel()

        Catch e1 As Exception

            ReportError(e1, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

	''' <summary>
	''' Centres the up and down buttons on the ruler panel horizontally and the left and right
	''' buttons vertically, e.g. ruler Left 10, Width 400 and button Width 20 give 10 + 200 - 10 =
	''' 200. Down sits just below the ruler and Right just past its right edge; btnPanUp.Top and
	''' btnPanLeft.Left are not set here. With Option Strict Off the Double result is implicitly
	''' rounded to an Integer.
	''' </summary>
	Private Sub PositionPanningButtons()

        btnPanUp.Left = pnlRuler.Left + (pnlRuler.Width / 2) - (btnPanUp.Width / 2)
		btnPanDown.Left = pnlRuler.Left + (pnlRuler.Width / 2) - (btnPanDown.Width / 2)
		btnPanDown.Top = pnlRuler.Top + pnlRuler.Height

		btnPanLeft.Top = pnlRuler.Top + (pnlRuler.Height / 2) - (btnPanLeft.Height / 2)
		btnPanRight.Top = pnlRuler.Top + (pnlRuler.Height / 2) - (btnPanRight.Height / 2)
		btnPanRight.Left = pnlRuler.Left + pnlRuler.Width

	End Sub

End Class
