' Handles the main form's commands for setting up project-wide types, opening recent files,
' switching 2D views and editing a single selected zone, either through a dimensions dialog or a
' 3D editor. Most handlers follow one pattern: call an editor, and if it returns True, call
' SetDirty with a label for the edit, while any exception goes to ReportError instead of leaving
' the event. The two zone-edit paths share one ordered rebuild sequence: replace the zone by name,
' refresh the 3D view and intersections, the tree nodes and surface polygons, then adjacencies and
' perimeter defaults, and finally reselect the zone and refresh the layer panel. The recent-file
' menu and its click handler rely on the same numbering, in which item 1 is the last entry of
' m_RecentFileList.
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices
Imports C1.C1Zip
Imports CI = CADImport

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'Recent File List

    Private Sub btnProjectWizard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProjectWizard.Click
        ' Every handler wraps its work in Try so that a failure is shown through ReportError
        ' rather than escaping the event handler.
        Try
            ProjectWizard()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The editor returns True only when something was changed, so SetDirty is called only then,
    ''' with a label naming the kind of edit.
    ''' </summary>
    Private Sub btnConfigureWallConstructions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigureWallConstructions.Click
        Try
            If (EditConstructions(clsConstruction.eConstructionVariant.Wall, "Wall", Me)) Then SetDirty(True, "Edit Wall Constructions", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub btnConfigureFloorCeilingConstructions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigureFloorCeilingConstructions.Click
        Try
            If (EditConstructions(clsConstruction.eConstructionVariant.FloorCeiling, "Floor/Ceiling", Me)) Then SetDirty(True, "Edit Floor/Ceiling Constructions", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub btnConfigureDoorConstructions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigureDoorConstructions.Click
        Try
            If (EditConstructions(clsConstruction.eConstructionVariant.Door, "Door", Me)) Then SetDirty(True, "Edit Door Constructions", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub btnConfigureGlassTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigureGlassTypes.Click
        Try
            If (EditGlassTypes(Me)) Then SetDirty(True, "Edit Glass Types", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub btnConfigureHVACTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigureHVACTypes.Click
        Try
            If (EditHVACTypes(Me)) Then SetDirty(True, "Edit HVAC Types", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the button panel only while a project is open, and resets the interaction mode to
    ''' zoom/pan on both open and close. It also reapplies the current View2D so the drawing matches
    ''' the new state.
    ''' </summary>
    Private Sub SetProjectOpen(ByVal bOpen As Boolean)
        m_bProjectOpen = bOpen
        pnlButtons.Visible = bOpen
        SetMode(enumMode.modeZoomPan)
        Set2DViewMode(View2D)
        If bOpen Then
            ' Keystrokes typed before the project opened are discarded here so they do not act on
            ' the newly opened project; the version is then worked out only on open.
            SendKeys.Flush() 'Clear keys pressed before project started
            'Determine file version
            SetCurrentVersion()
        End If
    End Sub
    Private Sub btnFormProjectSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFormProjectSettings.Click
        Try
            ProjectSettings()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub btnFormCalculate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFormCalculate.Click
        Try
            ' The global g_bTestCalc flag is cleared before every calculation started from this
            ' button, so a value left by another caller does not carry into this run.
            g_bTestCalc = False
            CalculateCompliance()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub btnBuildingGeometry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuildingGeometry.Click
        Try
            ' An empty string means no issues were found. Otherwise the text lists the problems
            ' and is shown in a log window with a heading.
            Dim sIssues As String = CheckBuildingGeometryValidity()
            If sIssues = "" Then
                ReportInformation("No problems with Building Geometry.")
            Else
                ReportInformationLog("The following problems exist with the Building Geometry:" & vbCrLf & vbCrLf & sIssues, Me, "Issues with Building Geometry")
            End If
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the caption from the product text and the file name alone, adding " (Unsaved)" when
    ''' bDirty is True. For example, with a file name of Site.xyz and a dirty project, the caption
    ''' ends in "- Site.xyz (Unsaved)".
    ''' </summary>
    Private Sub UpdateTitleBar(ByVal bDirty As Boolean)
        If bDirty Then
            Me.Text = GetProductNameVersionForTitleBar() & " - " & GetFileName(g_sFileNameWithPath) & " (Unsaved)"
        Else
            Me.Text = GetProductNameVersionForTitleBar() & " - " & GetFileName(g_sFileNameWithPath)
        End If
    End Sub

    Private Sub RevertToValid()
        ' The message quotes the undo tooltip before Undo runs, so it names the operation that is
        ' about to be reverted.
        ReportError("2 or more Vertices are in the same position for the same Zone/Hole. " & vbCrLf & "This is not permitted, therefore the previous operation:" & vbCrLf & m_UndoRedo.GetUndoToolTip & vbCrLf & "will be undone." & vbCrLf & vbCrLf & "Note: You may have seen or see other error messages associated with this problem, e.g. ""Out of memory"" or similar." & vbCrLf & "They should go away once the change is automatically undone for you.")
        Undo(False)
    End Sub
    ''' <summary>
    ''' Hides all eight items first, so entries left over from a longer earlier list never stay
    ''' visible. The newest file is the last list entry and becomes item 1. For example, with Count
    ''' = 5, item 1 shows index 4 and item 5 shows index 0. Only the last eight entries can ever be
    ''' shown.
    ''' </summary>
    Private Sub UpdateRecentFileMenu()
        Dim iPos As Integer
        mnuRecent1.Visible = False
        mnuRecent2.Visible = False
        mnuRecent3.Visible = False
        mnuRecent4.Visible = False
        mnuRecent5.Visible = False
        mnuRecent6.Visible = False
        mnuRecent7.Visible = False
        mnuRecent8.Visible = False
        ' iPos starts at the last index and goes down by one for each item filled. Each If tests
        ' the count before indexing, so iPos never goes below zero.
        iPos = m_RecentFileList.Count - 1
        If m_RecentFileList.Count > 0 Then
            mnuRecent1.Text = "&1 " & m_RecentFileList.Item(iPos)
            mnuRecent1.Visible = True
            iPos -= 1
        End If
        If m_RecentFileList.Count > 1 Then
            mnuRecent2.Text = "&2 " & m_RecentFileList.Item(iPos)
            mnuRecent2.Visible = True
            iPos -= 1
        End If
        If m_RecentFileList.Count > 2 Then
            mnuRecent3.Text = "&3 " & m_RecentFileList.Item(iPos)
            mnuRecent3.Visible = True
            iPos -= 1
        End If
        If m_RecentFileList.Count > 3 Then
            mnuRecent4.Text = "&4 " & m_RecentFileList.Item(iPos)
            mnuRecent4.Visible = True
            iPos -= 1
        End If
        If m_RecentFileList.Count > 4 Then
            mnuRecent5.Text = "&5 " & m_RecentFileList.Item(iPos)
            mnuRecent5.Visible = True
            iPos -= 1
        End If
        If m_RecentFileList.Count > 5 Then
            mnuRecent6.Text = "&6 " & m_RecentFileList.Item(iPos)
            mnuRecent6.Visible = True
            iPos -= 1
        End If
        If m_RecentFileList.Count > 6 Then
            mnuRecent7.Text = "&7 " & m_RecentFileList.Item(iPos)
            mnuRecent7.Visible = True
            iPos -= 1
        End If
        If m_RecentFileList.Count > 7 Then
            mnuRecent8.Text = "&8 " & m_RecentFileList.Item(iPos)
            mnuRecent8.Visible = True
            iPos -= 1
        End If
        ' The Recent Files submenu is disabled when the list is empty, because every item is
        ' hidden in that case.
        mnuItemRecentFiles.Enabled = m_RecentFileList.Count > 0
    End Sub
    ''' <summary>
    ''' One handler serves all eight items. It skips the load if CheckSave returns False.
    ''' </summary>
    Private Sub mnuRecent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRecent1.Click, mnuRecent2.Click, mnuRecent3.Click, mnuRecent4.Click, mnuRecent5.Click, mnuRecent6.Click, mnuRecent7.Click, mnuRecent8.Click
        Try
            If CheckSave() Then
                Updating = True
                Dim mnuThis As MenuItem = DirectCast(sender, MenuItem)
                ' Reads the digit after the "&" in the caption set by UpdateRecentFileMenu and
                ' maps it back to an index counted from the end of the list. For example, with
                ' Count = 5, "&3 ..." gives Count - 3 = 2, the same index item 3 was filled from.
                ' This only works while the list is not changed between building the menu and the
                ' click.
                Dim sFileNameWithPath As String = m_RecentFileList.Item(m_RecentFileList.Count - CInt(CStr(mnuThis.Text.Chars(1))))
                LoadFileNameZippedOrUnzippedProject(sFileNameWithPath)
            End If
        Catch ex As Exception
            ReportError(ex)
        Finally
            ' Updating is reset in Finally, so it goes back to False even when CheckSave declines
            ' or the load throws.
            Updating = False
        End Try
    End Sub

    ''' <summary>
    ''' Shifts point by pos scaled by direction, so 1 adds the offset and -1 removes it. For
    ''' example, point (1,2,3) with pos (10,0,5) and direction -1 becomes (-9,2,-2). Because point
    ''' is ByRef, the caller sees the moved coordinates.
    ''' </summary>
    Private Shared Sub MoveToPosition(ByRef point As CI.DPoint, ByVal pos As CI.DPoint, ByVal direction As Integer)
        point.X = point.X + direction * pos.X
        point.Y = point.Y + direction * pos.Y
        point.Z = point.Z + direction * pos.Z
    End Sub


    ''' <summary>
    ''' The button and the CHP menu item below run the same code, so both mark the project dirty the
    ''' same way.
    ''' </summary>
    Private Sub btnConfigureCHP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigureCHP.Click
        Try
            If (EditCHP(Me)) Then SetDirty(True, "Edit CHP", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub mnuEditCHP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditCHP.Click
        Try
            If (EditCHP(Me)) Then SetDirty(True, "Edit CHP", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub mnuEditDHWTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditDHWTypes.Click
        Try
            If (EditDHWTypes(Me)) Then SetDirty(True, "Edit DHW Types", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub btnConfigureDHWTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigureDHWTypes.Click
        Try
            If (EditDHWTypes(Me)) Then SetDirty(True, "Edit DHW Types", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub mnuEditZoneDHWSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditZoneDHWSettings.Click
        Try
            ' Opens the zone settings directly on the DHW tab rather than on the default tab.
            EditZoneSettings(frmZone.eZoneSettingsTab.Tab_3_DHWSettings)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The Building and Renewables menus are enabled together, following whether a project is open.
    ''' </summary>
    Private Sub SetBuildingMenuItems(ByVal bProjectOpen As Boolean)
        mnuBuilding.Enabled = bProjectOpen
        mnuRenewables.Enabled = bProjectOpen
    End Sub
    Private Sub mnuConfigureSES_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConfigureSES.Click
        Try
            If (EditSESs(Me)) Then SetDirty(True, "Edit Solar Hot Water Systems", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub mnuConfigurePVS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConfigurePVS.Click
        Try
            If (EditPVSs(Me)) Then SetDirty(True, "Edit Photovoltaic Systems", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub mnuConfigureWindGen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConfigureWindGen.Click
        Try
            If (EditWindGens(Me)) Then SetDirty(True, "Edit Wind Turbines", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub mnuConfigureSolarCollectors_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConfigureSolarCollectors.Click
        Try
            If (EditSCs(Me)) Then SetDirty(True, "Edit Solar Collectors", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' EditRenewables returns no result, so this handler marks the project dirty every time the
    ''' dialog is shown, unlike the other configure handlers.
    ''' </summary>
    Private Sub btnConfigureRenewables_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigureRenewables.Click
        Try
            EditRenewables()
            SetDirty(True, "Edit Renewables", True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Shared Sub EditRenewables()
        Dim FRenewables As New frmRenewables
        ' The Using block disposes the dialog after ShowDialogWithDoEventsAfterwards returns.
        Using FRenewables
            FRenewables.Initialise()
            ShowDialogWithDoEventsAfterwards(FRenewables, Nothing)
        End Using
    End Sub

    Private Sub OfferProjectWizard()
        If YesNoDialog("Do you wish to start the Project Wizard?") Then ProjectWizard()
    End Sub

    Private Sub mnuEditLayerSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub pnlLayer_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlLayer.DoubleClick
        Try
            ' When this check returns True, the double-click is ignored entirely.
            If DisableCriticalEventsCalculationProgressBar("pnlLayer_DoubleClick") Then Exit Sub
            ' The double-click only sets m_bEditZoneThroughDoubleClick and does not start an edit
            ' itself. While a freehand zone is being drawn, no flag is set.
            If m_FreehandZoneConstruction Is Nothing Then
                'During _MouseDown the selected zone is selected/deselected
                'But this does not work in double-click (2nd click not being registered) - therefore it is done here
                m_bEditZoneThroughDoubleClick = True
            End If
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub mnuEditZoneIn3D_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditZoneIn3D.Click
        Try
            EditZoneIn3D()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The context menu item and the main menu item both lead to the same EditZoneViaDimensions
    ''' routine.
    ''' </summary>
    Private Sub mnuEditZoneViaDimensions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditZoneViaDimensions.Click
        Try
            EditZoneViaDimensions()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub mnuEditZoneViaDimensionsMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditZoneViaDimensionsMain.Click
        Try
            EditZoneViaDimensions()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Allows a dimensions edit only when exactly one zone is selected. It refuses zones with an
    ''' UNDEFINED creation type, zones whose creation view differs from the current View2D, and
    ''' zones already edited in 3D. The checks run in that order, so the first failing one supplies
    ''' the message shown.
    ''' </summary>
    Private Sub EditZoneViaDimensions()

        Dim tempZone As clsZone = Nothing
        Dim zoneClone As clsZone
        Dim bChangedThroughFreehand As Boolean
        Dim nLayerNumber As Integer
        Dim sWarning As String = ""


        If Not IsOneZoneSelected() Then
            ReportInformation("You can only edit a zone via dimensions if only one zone is selected")
        Else
            ' The layer number is captured before any dialog opens, and the same value is passed
            ' to whichever editor is chosen.
            nLayerNumber = CurrentLayerNumber
            tempZone = GetFirstMultiSelectedZone()
            If tempZone.ZoneCreationType = eZoneCreationType.UNDEFINED Then
                sWarning = String.Format("The selected zone '{0}' was created with an outdated version of Carbon Checker.{1}Therefore the zone cannot be edited via dimensions.{1}Please use the function 'Edit Zone in &3D...' for editing the zone dimensions.", tempZone.Name, vbCrLf)
                ' Freehand, roof and rectangular zones are tied to the 2D view they were drawn in,
                ' so their dimensions can only be edited in that same view.
                ReportInformation(sWarning)
            ElseIf (tempZone.ZoneCreationType = eZoneCreationType.Freehand Or tempZone.ZoneCreationType = eZoneCreationType.Roof Or tempZone.ZoneCreationType = eZoneCreationType.Rectangular) AndAlso (View2D <> tempZone.ZoneView2DOnCreation) Then

                Dim sZoneCreationType As String = GetTextForEnum_eZoneCreationType(tempZone.ZoneCreationType, False)
                Dim sView2DNow As String = GetTextForEnum_eView2D(View2D, False)
                Dim sView2DAtCreation As String = GetTextForEnum_eView2D(tempZone.ZoneView2DOnCreation, False)

                sWarning = String.Format("The selected zone '{0}' was created in {1}.{2}The current view '{3}' does not match the view '{4}', which was used for creation of this zone. {2}Please switch the view to '{5}' for editing the zone dimensions.", tempZone.Name, sZoneCreationType, vbCrLf, sView2DNow, sView2DAtCreation, sView2DAtCreation)
                ReportInformation(sWarning)
            ElseIf tempZone.ZoneEditedIn3D Then
                sWarning = String.Format("The selected zone '{0}' was edited before with 3D Zone Edit.{1}Therefore the zone cannot be edited via dimensions.{1}Please use the function 'Edit Zone in &3D...' for editing the zone dimensions.", tempZone.Name, vbCrLf)
                ReportInformation(sWarning)
            Else
                ' If the user does not accept the adjacency warning, the routine leaves before any
                ' dialog opens and before anything changes.
                If Not AdjacencyWarningIgnored(Me) Then Exit Sub
                bChangedThroughFreehand = False
                zoneClone = Nothing

                'Show Dialog
                Select Case tempZone.ZoneCreationType
                    Case eZoneCreationType.UNDEFINED
                        'do nothing
                    Case eZoneCreationType.Rectangular, eZoneCreationType.Freehand
                        Dim frmZone As New frmZoneSettings
                        Using frmZone
                            frmZone.Initialize(tempZone, Me.Transforms, View2D, nLayerNumber)
                            ShowDialogWithDoEventsAfterwards(frmZone, Me)
                            ' The dialog's Tag is "OK" only when the user confirmed. The edited
                            ' copy is taken from the dialog's Zone before the Using block disposes
                            ' the form.
                            If frmZone.Tag = "OK" Then
                                bChangedThroughFreehand = True
                                zoneClone = frmZone.Zone
                            End If
                        End Using
                    Case eZoneCreationType.Roof
                        Dim frmRoofOptions As New frmRoofOptions
                        Using frmRoofOptions
                            frmRoofOptions.Initialize(tempZone, Me.Transforms, View2D, nLayerNumber)
                            ShowDialogWithDoEventsAfterwards(frmRoofOptions, Me)
                            If frmRoofOptions.Tag = "OK" Then
                                bChangedThroughFreehand = True
                                zoneClone = frmRoofOptions.Zone
                            End If
                        End Using
                End Select

                'If OK then replace the zone
                If bChangedThroughFreehand Then
                    If (Not tempZone Is Nothing) Then
                        'Delete all surfaces and windows in zone
                        tempZone.CleanUp()
                    End If

                    ' From here on, tempZone refers to the zone returned by SetZone, so all the
                    ' refresh steps below work on the new zone.
                    tempZone = SetZone(tempZone.Name, zoneClone)

                    Update3DView()
                    tempZone.Refresh3DAndUpdateIntersections()
                    TreeView_RefreshSurfacesInZoneNode(tempZone, True)
                    TreeView_DefaultAdjacencyNodes(True)
                    tempZone.UpdateSurfacePolyForAllSurfaces()
                    Dim hshAllReverseAdjacencyIntLines As Hashtable = Nothing
                    ' Adjacencies are recomputed for every zone, not just this one, because
                    ' changing one zone's shape can change its neighbours' shared surfaces.
                    AdjacentToUpdateAllZones(hshAllReverseAdjacencyIntLines)
                    ' The table is reset to Nothing before the perimeter defaults are calculated,
                    ' so that call never gets whatever the adjacency pass left in it.
                    hshAllReverseAdjacencyIntLines = Nothing
                    CalcPerimeterLengthDefaultsForAllZones(hshAllReverseAdjacencyIntLines)
                    SelectOnlyThisZone(tempZone)
                    RefreshLayerPanel()
                    SetDirty(True, "Edit Zone Dimensions " & tempZone.Name, True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' FZone is created before the Try, so the Finally block can always read its Tag and then close
    ''' and dispose it. This holds even on early exits, such as when more than one zone is selected.
    ''' </summary>
    Private Sub EditZoneIn3D()

        Dim FZone As New frm3DZone
        Dim Zone As clsZone

        Try
            If Not IsOneZoneSelected() Then
                ReportInformation("You can only edit a zone in 3D if only one zone is selected")
            ElseIf AdjacencyWarningIgnored(Me) Then
                FZone.Initialise(Me.Transforms, CurrentLayerNumber)
                ShowDialogWithDoEventsAfterwards(FZone, Me)
            End If
        Catch eExc As ObjectDisposedException
            'If User closes form then must terminate routine - error below, as object has disappeared
            Exit Sub
        Catch ex As Exception
            ReportError(ex)
        Finally
            Try
                ' Changes are applied only when the 3D dialog set Tag to "OK". If it was never
                ' shown, no changes are applied.
                If FZone.Tag = "OK" Then
                    Dim sName As String = GetFirstMultiSelectedZone.Name
                    ' The edited geometry is read from the shared frm3DZone.Zone member, not from
                    ' the FZone instance. It replaces the first selected zone under that zone's
                    ' existing name.
                    Zone = SetZone(sName, frm3DZone.Zone)

                    Dim sMessage As String = ""
                    ' SetFaceTypes returns True when it has changed face types. Its message is
                    ' then shown in a log window before the views are refreshed.
                    If Zone.Polyhedron.SetFaceTypes(Zone, sMessage, True) Then
                        ReportInformationLog(sMessage, Me, "Changed face types")
                    End If

                    Update3DView()
                    Zone.Refresh3DAndUpdateIntersections()

                    TreeView_RefreshSurfacesInZoneNode(Zone, True)
                    TreeView_DefaultAdjacencyNodes(True)

                    ' This rebuild follows the same steps in the same order as the dimensions
                    ' edit, including the adjacency update for all zones and the reset of the
                    ' table before the perimeter defaults.
                    Zone.UpdateSurfacePolyForAllSurfaces()
                    Dim hshAllReverseAdjacencyIntLines As Hashtable = Nothing
                    AdjacentToUpdateAllZones(hshAllReverseAdjacencyIntLines)
                    hshAllReverseAdjacencyIntLines = Nothing
                    CalcPerimeterLengthDefaultsForAllZones(hshAllReverseAdjacencyIntLines)
                    SelectOnlyThisZone(Zone)
                    RefreshLayerPanel()
                    SetDirty(True, "Edit Zone " & Zone.Name & " in 3D", True)
                End If
            Catch ex As Exception
                ReportError(ex)
            Finally
                ' Close and Dispose sit in the inner Finally, so the form is released even if
                ' applying the 3D changes throws.
                FZone.Close()
                FZone.Dispose()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Moving the splitter recalculates the layout of the form's controls through ResizeControls.
    ''' </summary>
    Private Sub Splitter1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved
        Try
            ResizeControls()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub Splitter2_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        Try
            ResizeControls()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each view menu item passes a fixed eView2D value to Set2DViewMode. A dimensions edit is then
    ''' only allowed for zones created in the view selected here.
    ''' </summary>
    Private Sub mnuPlanView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPlanView.Click
        Try
            Set2DViewMode(eView2D.Plan)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub mnuLeftView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLeftView.Click
        Try
            Set2DViewMode(eView2D.Left)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub mnuFrontView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFrontView.Click
        Try
            Set2DViewMode(eView2D.Front)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub mnuRightView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRightView.Click
        Try
            Set2DViewMode(eView2D.Right)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub mnuBackview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackview.Click
        Try
            Set2DViewMode(eView2D.Back)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the adjacency nodes in the tree to their defaults. The method is Shared and uses no
    ''' state of the form instance.
    ''' </summary>
    Private Shared Sub ResetAdjacencies()
        TreeView_DefaultAdjacencyNodes(True)
    End Sub

End Class
