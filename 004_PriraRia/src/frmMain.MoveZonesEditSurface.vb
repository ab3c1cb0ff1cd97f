' Partial main form code that gates zone configuration, moves the selected zones by exact offsets,
' opens the construction, recommendation and audit editors, edits the surface picked in the
' building tree, and writes adjacency data to text files. Menu and button handlers wrap a worker
' method in Try/Catch and send any exception to ReportError as a message box. Most workers follow
' the same pattern: resolve the selected tree node through clsTreeNodeTagData, show a modal
' dialog, and act only if the dialog's Tag reads "OK". On "OK" they rebuild the affected geometry
' and adjacency data, then record a dirty state with a description of the edit.
Imports PriraRia.basDialogs
Imports PriraRia.basGeometry
Imports PriraRia.basGeometrySupport

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Constants"
#End Region

#Region "Variables"

#End Region

#Region "Events"
    ''' <summary>
    ''' Routes any exception from the zone-configuration checks or dialog into the shared
    ''' message-box error report instead of letting it escape the event.
    ''' </summary>
    Private Sub btnConfigZones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigZones.Click
        Try
            configzones()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Every check runs even after one fails, so the user sees all missing prerequisites at once.
    ''' For example, with no project settings and no zones, two Chr(13)-separated lines are reported
    ''' and the dialog does not open.
    ''' </summary>
    Private Sub configzones()
        Dim lstrMissing As String
        lstrMissing = ""

        If Not (CheckProjectSettingsValidity()) Then
            lstrMissing = "Project Settings Must be Set" & Chr(13)
        End If

        If TotalNumberofZones() = 0 Then
            lstrMissing = lstrMissing & "There Are No Zones in the current project" & Chr(13)
        End If

        ' Not binds more loosely than =, so this reads Not (result = ""). The DHW line is added
        ' whenever CheckDHWAnyExisting returns a non-empty string.
        If Not (CheckDHWAnyExisting()) = "" Then
            lstrMissing = lstrMissing & "DHW Must be set" & Chr(13)
        End If

        If Not (CheckHVACTypesValidity()) Then
            lstrMissing = lstrMissing & "HVAC Must be set" & Chr(13)
        End If

        ' An empty accumulator means every check passed. Only then is the zone configuration
        ' dialog created and shown modally against this form.
        If lstrMissing = "" Then
            frmzoneconfig = New frmZoneConfig
            ShowDialogWithDoEventsAfterwards(frmzoneconfig, Me)
        Else
            ReportError(lstrMissing)
        End If
    End Sub

    Private Sub mnuItemTestCompliance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemTestCompliance.Click

        Try

            ' The global test flag is set before CalculateCompliance runs, and this handler leaves
            ' it set afterwards.
            g_bTestCalc = True

            Call CalculateCompliance()

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub mnuDisplayHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplayHelp.Click
        Try

            ' Opens the help page named here, with this form passed as the help owner.
            Call ShowHelp(Me, "introduction.htm")

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Three menu items share the same precise-move workflow. This handler, mnuMoveZone_Click and
    ''' mnuMoveZonesMain_Click differ only in which item raised them.
    ''' </summary>
    Private Sub mnuMoveZones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveZones.Click
        Try

            Call MoveZonesPrecisely()

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub mnuMoveZone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveZone.Click
        Try

            Call MoveZonesPrecisely()

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub mnuMoveZonesMain_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMoveZonesMain.Click
        Try

            Call MoveZonesPrecisely()

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the offset dialog and, on "OK", shifts every zone in g_ZonesSelected by the entered
    ''' X/Y/Z amounts. Derived data is then rebuilt in a fixed order: zone intersections, default
    ''' adjacency tree nodes, each moved zone's surface polygons, adjacencies for all zones, and
    ''' perimeter length defaults. The geometry-dependent steps follow the vertex shift so that they
    ''' work from the moved coordinates.
    ''' </summary>
    Private Sub MoveZonesPrecisely()

        Using lForm As New frmMoveZonesPrecisely
            ShowDialogWithDoEventsAfterwards(lForm, Me)


            ' UCase makes the Tag test case-insensitive, so "ok" and "Ok" are also accepted. Any
            ' other Tag leaves every zone untouched.
            If UCase(lForm.Tag) = "OK" Then

                Dim iZone As clsZone
                Dim iZoneCount As Integer
                Dim iSurfaceCount As Integer

                For iZoneCount = 0 To g_ZonesSelected.Count - 1
                    iZone = g_ZonesSelected(iZoneCount)
                    ' The Y offset is passed negated. An entry of X=1, Y=2, Z=0 moves the vertices
                    ' by (1, -2, 0).
                    iZone.AdjustVerticesPrecisely(lForm.nudXCoordinateShift.Value, -lForm.nudYCoordinateShift.Value, lForm.nudZCoordinateShift.Value)
                Next

                ' Intersections are recomputed once, after all selected zones have moved, so each
                ' pair is tested at its final position.
                UpdateZoneIntersection()

                TreeView_DefaultAdjacencyNodes(True)

                ' Only the moved zones get their surface polygons rebuilt. The adjacency and
                ' perimeter steps that follow cover all zones, because a moved zone can gain or
                ' lose contact with a zone that stayed put.
                For iZoneCount = 0 To g_ZonesSelected.Count - 1
                    iZone = g_ZonesSelected(iZoneCount)
                    iZone.UpdateSurfacePolyForAllSurfaces()
                Next

                AdjacentToUpdateAllZones(Nothing)

                CalcPerimeterLengthDefaultsForAllZones(Nothing)


                ' Marks the layer dirty with a description of the move. This runs only on the "OK"
                ' path.
                SetLayerDirty("Move Zone(s) Precisely")

            End If

        End Using

    End Sub

#End Region

#Region "Events (editing)"
    Private Sub mnuEditWallConstructions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditWallConstructions.Click
        Try
            ' EditConstructions returns True only when the wall construction list was accepted. A
            ' cancelled edit leaves the project's dirty state unchanged.
            If EditConstructions(clsConstruction.eConstructionVariant.Wall, "Wall", Me) Then
                SetDirty(True, "Edit Wall Constructions", True, 0)
            End If

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    Private Sub mnuEditRoof_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRoof.Click
        Try
            ' Same pattern as the wall editor, with the Roof variant and label.
            If EditConstructions(clsConstruction.eConstructionVariant.Roof, "Roof", Me) Then
                SetDirty(True, "Edit Roof Constructions", True, 0)
            End If

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)

        End Try
    End Sub

    Private Sub mnuSurfaceShowFacePointsDEBUGONLY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSurfaceShowFacePointsDEBUGONLY.Click
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Passes the Cancel button press to the progress bar logic, which owns any running
        ' operation's cancel state.
        Call SetProgressBarCancelPressed()
    End Sub

    Private Sub mnuItemTesting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemTesting.Click

        'Put code here if you want to test something
    End Sub

#Region "Enable / Disable (to prevent entry during Dialog and Control Operations)"

    ''' <summary>
    ''' Disabling a WinForms form also blocks input to all of its child controls. This lets callers
    ''' lock the main window while a dialog or long operation runs.
    ''' </summary>
    Public Sub EnableForm(ByVal pEnabled As Boolean)
        Me.Enabled = pEnabled
    End Sub

#End Region


#End Region

#Region "Dump Adjacency / Adjustment Information"

    ''' <summary>
    ''' Appends one record per adjacency in pAdjacencies, a 1-based VB Collection, to pSb. Text mode
    ''' writes a bracketed path line built from prefix, layer, zone and surface numbers. If
    ''' pIncludeTriangles is set, it also lists each 2D area polygon with its point count and X/Y
    ''' points. CSV mode writes the same eight fields, each double-quoted and separated by
    ''' semicolons, and ignores the triangle option.
    ''' </summary>
    Private Shared Sub DumpAdjacenciesWithPathForZone(ByRef pSb As System.Text.StringBuilder, ByVal pLayerC As clsLayer, ByVal pZoneC As clsZone, ByVal pAdjacencies As Collection, ByVal pPrefix As String, ByVal pIncludeTriangles As Boolean, ByVal pCSV As Boolean)
        Dim AdjCount As Integer
        Dim ThisAdj As clsAdjacency
        For AdjCount = 1 To pAdjacencies.Count
            ThisAdj = pAdjacencies(AdjCount)
            If pCSV = False Then
                pSb.Append("[" & pPrefix & "]/[" & pLayerC.LayerNumber & "]/[" & pZoneC.Name & "]/" & "[ADJ]/Area[" & ThisAdj.AreaInMetres & "]/ThisZ[" & ThisAdj.ThisZoneName & "]/ThisS[" & ThisAdj.ThisSurfaceNumber & "]/AdjZ[" & ThisAdj.AdjacentZoneName & "]/AdjS[" & ThisAdj.AdjacentSurfaceNumber & "]" & vbNewLine.ToString)
                If pIncludeTriangles Then
                    ' An adjacency with no area polygons still gets a marker line, so it stays
                    ' visible in the dump.
                    If ThisAdj.AreaPolygons2D.Count = 0 Then
                        pSb.Append("---> no triangles")
                        pSb.Append(vbNewLine.ToString)
                    Else
                        pSb.Append("---> adjacency triangles: " & ThisAdj.AreaPolygons2D.Count)
                        pSb.Append(vbNewLine.ToString)
                        Dim ThisTriangle As PointF()
                        Dim ThisTriangleCount As Integer
                        For ThisTriangleCount = 0 To ThisAdj.AreaPolygons2D.Count - 1
                            ThisTriangle = ThisAdj.AreaPolygons2D(ThisTriangleCount)
                            pSb.Append("---------> triangle #" & ThisTriangleCount)
                            pSb.Append(vbNewLine.ToString)
                            pSb.Append("--------------> triangle points = " & ThisTriangle.Length)
                            pSb.Append(vbNewLine.ToString)
                            Dim ThisPointCount As Integer
                            ' LBound/UBound walk the whole PointF array whatever its length, so
                            ' polygons with more or fewer than three points are printed in full.
                            For ThisPointCount = LBound(ThisTriangle) To UBound(ThisTriangle)
                                pSb.Append("------------------> " & ThisTriangle(ThisPointCount).X & " / " & ThisTriangle(ThisPointCount).Y)
                                pSb.Append(vbNewLine.ToString)
                            Next ThisPointCount
                        Next ThisTriangleCount
                    End If
                End If
            Else
                ' The field order here must match the header row written by
                ' DumpAdjacenciesWithPass.
                pSb.Append("""" & pPrefix & """;""" & pLayerC.LayerNumber & """;""" & pZoneC.Name & """;""" & ThisAdj.AreaInMetres & """;""" & ThisAdj.ThisZoneName & """;""" & ThisAdj.ThisSurfaceNumber & """;""" & ThisAdj.AdjacentZoneName & """;""" & ThisAdj.AdjacentSurfaceNumber & """" & vbNewLine.ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes every zone's adjacencies across all layers into one file. For each zone, the normal
    ''' Adjacencies list is written with prefix "A" and the VeryCloseAdjacencies list with "V". The
    ''' file name is the current project stub plus "_ADJ_" plus pPassDescription plus ".txt". The
    ''' header row is added only in CSV mode.
    ''' </summary>
    Private Sub DumpAdjacenciesWithPass(ByVal pPassDescription As String, ByVal pIncludeTriangles As Boolean, ByVal pCSV As Boolean)
        Dim loSb As New System.Text.StringBuilder
        If pCSV Then
            loSb.Append("""Prefix"";""LayerNumber"";""ZoneName"";""AreaInMetres"";""ThisZoneName"";""ThisSurfaceNumber"";""AdjacentZoneName"";""AdjacentSurfaceNumber""" & vbNewLine.ToString)
        End If
        Dim LayerCount As Integer
        Dim ZoneCount As Integer
        Dim ThisLayer As clsLayer
        Dim ThisZone As clsZone
        ' Layers is walked 1-based while each layer's Zones list is walked 0-based.
        For LayerCount = 1 To Layers.Count
            ThisLayer = Layers(LayerCount)
            For ZoneCount = 0 To ThisLayer.Zones.Count - 1
                ThisZone = ThisLayer.Zones(ZoneCount)
                DumpAdjacenciesWithPathForZone(loSb, ThisLayer, ThisZone, ThisZone.Adjacencies, "A", pIncludeTriangles, pCSV)
                DumpAdjacenciesWithPathForZone(loSb, ThisLayer, ThisZone, ThisZone.VeryCloseAdjacencies, "V", pIncludeTriangles, pCSV)
            Next
        Next
        Dim e As System.Text.Encoding
        e = System.Text.Encoding.Default
        Dim loFileName As String = GetCurrentFileNameAndFolderStub() & "_ADJ_" & pPassDescription & ".txt"
        ' Append is False, so a dump with the same pass description replaces the earlier file. The
        ' text uses the system default encoding.
        Using sw As New System.IO.StreamWriter(loFileName, False, e)
            sw.Write(loSb.ToString)
            sw.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Writes caller-supplied text using the same "_ADJ_" file naming as the adjacency dump.
    ''' Passing the same description to both methods makes the later call overwrite the earlier
    ''' file.
    ''' </summary>
    Private Shared Sub DumpAdjustmentsToFile(ByVal pPassDescription As String, ByVal pText As String)
        Dim e As System.Text.Encoding
        e = System.Text.Encoding.Default

        Dim loFileName As String = GetCurrentFileNameAndFolderStub() & "_ADJ_" & pPassDescription & ".txt"
        Using sw As New System.IO.StreamWriter(loFileName, False, e)
            sw.Write(pText)
            sw.Close()
        End Using
    End Sub


#End Region

#Region "Edit Recommendations"
    Private Sub EditRecommendations()
        Using lForm As New frmRecommendations
            ' Display returns True when the recommendations were accepted, and only that case
            ' marks the project dirty.
            If lForm.Display(Me) Then
                SetDirty(True, "Edit Recommendations", True, 0)
            End If
            ' Pending window messages are processed before the dialog is disposed at End Using.
            System.Windows.Forms.Application.DoEvents()
        End Using
    End Sub
    Private Sub EditEPBDAudit()
        Using lForm As New frmEPBDAudit
            ' The shared EPBDAudit object goes to the dialog. A True result marks the project
            ' dirty under the audit description.
            If lForm.Display(Me, EPBDAudit) Then
                SetDirty(True, "Edit EPBD Audit", True, 0)
            End If
            System.Windows.Forms.Application.DoEvents()
        End Using
    End Sub
    Private Sub mnuItemProjectRecommendations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemProjectRecommendations.Click
        Try
            ' The menu item and btnRec share EditRecommendations, and both report failures the
            ' same way.
            EditRecommendations()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    Private Sub btnRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRec.Click
        Try
            EditRecommendations()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnEPBDAudit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEPBDAudit.Click
        Try
            ' The button and mnuItemProjectEPBDAudit share EditEPBDAudit, and both report failures
            ' the same way.
            EditEPBDAudit()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub mnuItemProjectEPBDAudit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemProjectEPBDAudit.Click
        Try
            EditEPBDAudit()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region


#Region "Edit Surface, Edit Surface Thickness, Edit Surface Construction Information (for Whole and Part), Manually Define Surface Adjacency (for Whole and Part)"
    ''' <summary>
    ''' Opens the full surface editor for the selected surface, surface-part or surface-whole node,
    ''' and throws if another kind of node is selected. On "OK" it refreshes the layer panel, 3D
    ''' view and tree, rebuilds the zone's surface polygons and adjacent-to data, then marks the
    ''' layer dirty.
    ''' </summary>
    Private Sub EditSurface()
        If Not (TreeView_IsSurfaceNodeSurfaceAnyType(tvBuilding.SelectedNode)) Then Throw New Exception("No Surface Node Selected")

        Dim lNodeData As New clsTreeNodeTagData(tvBuilding.SelectedNode)
        lNodeData.SetReferencedObjects()
        Dim lZone As clsZone = lNodeData.ReferencedZone
        Dim lFace As clsFace = lNodeData.ReferencedFace
        Dim lSurfaceNumber As Integer = lNodeData.SurfaceIdx

        ' Floor faces need an explicit Yes from the user before the editor opens. Answering No
        ' returns with nothing changed.
        If lFace.FaceType = eFaceType.Floor Then
            If Not (YesNoDialog("You are attempting to edit a floor surface, it is not normal to add windows or doors to a floor surface or to use more than one construction. Are you sure you wish to proceed?", Nothing)) Then
                Exit Sub
            End If
        End If

        Dim loNodeForExpansion As System.Windows.Forms.TreeNode = Nothing
        ' A Surface node is re-expanded itself, while part and whole nodes expand their parent
        ' surface. Any other node type leaves this Nothing, and no expansion happens.
        Select Case lNodeData.NodeType
            Case eTreeNodeType.Surface
                loNodeForExpansion = tvBuilding.SelectedNode
            Case eTreeNodeType.Surface_Part
                loNodeForExpansion = tvBuilding.SelectedNode.Parent
            Case eTreeNodeType.Surface_Whole
                loNodeForExpansion = tvBuilding.SelectedNode.Parent
        End Select
        ' Unlike the other editors here, frmSurface receives the raw 0-based SurfaceIdx, without
        ' the +1 used for display.
        Using lSurfaceForm As New frmSurface(lSurfaceNumber, lZone)
            'Display current Surface Definition in Title
            lSurfaceForm.UpdateTitle(lFace.GetAreaInMetres(lZone.Polyhedron))

            ShowDialogWithDoEventsAfterwards(lSurfaceForm, Me)

            If UCase(lSurfaceForm.Tag) = "OK" Then

                'must clear out any dirty flag in case user makes changes then cancels then clicks OK (whole surface)
                'there is no point in testing for a change, as any load will make the bAdjacenciesEdited flag dirty
                If lSurfaceForm.AdjacenciesToBeClearedSurfacePartChanges Then
                    g_bAdjacenciesEdited = False
                End If
                RefreshLayerPanel()
                Update3DView()

                ' Tree updates are batched between BeginUpdate and EndUpdate to avoid redrawing on
                ' every node change.
                tvBuilding.BeginUpdate()
                ' When part changes keep the adjacencies, only the surface child nodes are
                ' refreshed, with the first argument True when adjacencies have not been
                ' calculated. Otherwise the adjacency nodes fall back to their defaults.
                If Not (lSurfaceForm.AdjacenciesToBeClearedSurfacePartChanges) Then
                    TreeView_RefreshSurfaceChildNodes(Not (g_bAdjacenciesCalculated), False)
                Else
                    'maybe also need to recalculate the whole building here
                    TreeView_DefaultAdjacencyNodes(False)
                End If

                lZone.UpdateSurfacePolyForAllSurfaces()


                ' Adjacent-to data is rebuilt only for this zone, using a lookup keyed by zone
                ' name and built from all layers.
                lZone.AdjacentToUpdate(GetZoneZoneNameAsKeyHashtable(Layers))


                If Not (loNodeForExpansion Is Nothing) Then loNodeForExpansion.ExpandAll()

                tvBuilding.EndUpdate()

                SetLayerDirty("Edit Surface Settings for Zone " & lZone.Name)
            End If
        End Using

    End Sub
    ''' <summary>
    ''' Edits one face's thickness. The stored abstract value is converted to metres for the dialog
    ''' and back again on save. The change is applied only if the dialog returns "OK" and the user
    ''' accepts the adjacency warning.
    ''' </summary>
    Private Sub EditSurfaceThickness()
        Dim lSelectedNode As System.Windows.Forms.TreeNode = tvBuilding.SelectedNode
        Dim lNodeData As clsTreeNodeTagData = New clsTreeNodeTagData(lSelectedNode)
        If Not (TreeView_IsSurfaceNodeSurfaceAnyType(tvBuilding.SelectedNode)) Then Throw New Exception("No Surface Node Selected")
        lNodeData.SetReferencedObjects()
        Dim lZone As clsZone = lNodeData.ReferencedZone
        Dim lFace As clsFace = lNodeData.ReferencedFace
        Dim lSurfaceNumber As Integer = lNodeData.SurfaceIdx + 1 'for display purposes

        Using lForm As New frmEditSurfaceThickness
            lForm.nudThickness.Value = ConvertAbstractToMetres(lFace.SurfaceThickness)
            ShowDialogWithDoEventsAfterwards(lForm, Nothing)

            ' This Tag test is case-sensitive, unlike the UCase tests used by other editors in
            ' this file.
            If lForm.Tag = "OK" Then
                If AdjacencyWarningIgnored(Me) Then
                    ' The conversion only happens after AdjacencyWarningIgnored returns True.
                    ' Declining the warning discards the entered value.
                    lFace.SurfaceThickness = ConvertMetresToAbstract(CSng(lForm.nudThickness.Value))

                    'Update adjacency data
                    TreeView_DefaultAdjacencyNodes(True)
                    ' Thickness changes the face geometry, so adjacencies and perimeter defaults
                    ' are rebuilt for all zones, not just this one.
                    lZone.UpdateSurfacePolyForAllSurfaces()
                    AdjacentToUpdateAllZones(Nothing)
                    CalcPerimeterLengthDefaultsForAllZones(Nothing)


                    SetDirty(True, "Adjust Surface Thickness for Surface " & lSurfaceNumber & " in Zone " & lZone.Name, True, 0)
                End If
            End If
        End Using
    End Sub


    Private Sub EditSurfaceConstructionInformationForSurfaceWhole()
        'NOTE IF YOU CHANGE THIS THEN TO COPY FROM THE PART LEVEL ON TO SURFACE LEVEL THEN YOU SHOULD MODIFY THE CODE USED IN THE ADD SURFACE TO BOUNDARY WITH ADJACENCY AND ADD SURFACE TO BOUNDARY WITH PARTIAL WALL EVENTS AS WELL
        'THIS IS BECAUSE THE DEFAULT MODIFIES THE YESNOCHECKBOX TO YES IF THE TEXT IS CHANGED ON THE DIALOG, AND THE PART LEVEL CAN OVERRIDE THE EXISTING SURFACE SETTINGS

        Using lFrmSubs As New frmEditType
            ' Only a main surface node or a surface-whole node is accepted. Part nodes go through
            ' EditSurfaceConstructionInformationForSurfacePart.
            If Not (TreeView_IsSurfaceNodeSurfaceMainOrWhole(tvBuilding.SelectedNode)) Then Throw New Exception("No Surface Node Selected")

            Dim lNodeData As New clsTreeNodeTagData(tvBuilding.SelectedNode)
            lNodeData.SetReferencedObjects()
            Dim lZone As clsZone = lNodeData.ReferencedZone

            'get all the current settings in case cancel is pressed
            Dim lSurfaceC As clsSurface = CloneSurface(Transforms, CType(lZone.Surfaces(lNodeData.SurfaceIdx), clsSurface))


            Dim lFaceC As clsFace = lNodeData.ReferencedFace
            Dim lSurfaceNumber As Integer = lNodeData.SurfaceIdx + 1 'for display purposes

            ' The dialog works on the cloned surface, so a cancel leaves the zone's own surface
            ' untouched.
            lFrmSubs.Initialise(lFaceC.FaceType, lSurfaceC)
            lFrmSubs.Text = "Edit Surface Construction information for Surface " & lSurfaceNumber

            ShowDialogWithDoEventsAfterwards(lFrmSubs, Me)

            If UCase(lFrmSubs.Tag) = "OK" Then

                lSurfaceC.InternalConstructionName = lFrmSubs.EditINTERNALType
                lSurfaceC.ExternalConstructionName = lFrmSubs.EditEXTERNALType
                ' FaceType is written straight to the referenced face, not to the clone.
                lFaceC.FaceType = lFrmSubs.ConstructionType

                'now do the custom / specific / user displays
                Dim PartCbCount As Integer
                Dim ThisCb As CheckBox
                Dim SurfacePartC As clsSurfacePart
                ' A part receives the surface's construction names only if its checkbox is ticked
                ' and its Tag holds a clsSurfacePart. Null entries and other tags are skipped.
                For PartCbCount = 0 To lFrmSubs.CheckBoxUseSettingForPartList.Count - 1
                    ThisCb = lFrmSubs.CheckBoxUseSettingForPartList(PartCbCount)
                    If Not (ThisCb Is Nothing) Then
                        If TypeOf (ThisCb.Tag) Is clsSurfacePart Then
                            SurfacePartC = ThisCb.Tag
                            If ThisCb.Checked Then
                                lSurfaceC.CopyConstructionInformationToPart(SurfacePartC)
                            End If
                        End If
                    End If
                Next

                'NOTE THERE IS NO POINT ADJUSTING THE ADJACENCY DATA BECAUSE IT HASN'T CHANGED

                lZone.Surfaces(lNodeData.SurfaceIdx) = CloneSurface(Transforms, lSurfaceC)
                ' This runs after the list entry has been replaced with a fresh clone of the
                ' edited surface, so adjacencies are redistributed onto the new object.
                lZone.DistributeAdjacenciesToSurfaces()

                SetDirty(True, "Edit Surface Construction information for Surface " & lSurfaceNumber & " in Zone " & lZone.Name, True, 0)

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Edits construction names directly on the selected surface part, with no clone. Nothing is
    ''' written unless the dialog returns "OK".
    ''' </summary>
    Private Sub EditSurfaceConstructionInformationForSurfacePart()
        Using lForm As New frmEditType

            Dim lNodeData As New clsTreeNodeTagData(tvBuilding.SelectedNode)
            lNodeData.SetReferencedObjects()

            Dim lZone As clsZone = lNodeData.ReferencedZone
            Dim lFace As clsFace = lNodeData.ReferencedFace
            Dim lSurfacePart As clsSurfacePart = lNodeData.ReferencedSurfacePart
            Dim lSurfaceNumber As Integer = lNodeData.SurfaceIdx + 1 'for display purposes
            Dim lSurfacePartNumber = lNodeData.SurfacePartNumber

            If lSurfacePart Is Nothing Then
                Throw New Exception("No Surface Part Node Selected")
            End If
            ' Only part numbers 1 and 2 are accepted. Any other number, for example 3, throws
            ' before the dialog opens.
            If lSurfacePartNumber <> 1 And lSurfacePartNumber <> 2 Then
                Throw New Exception("Surface Construction information can only be edited for Part 1 and Part 2")
            End If

            lForm.Initialise(lFace.FaceType, lSurfacePart)
            lForm.Text = "Edit Surface Construction information for " & lSurfacePart.Name & " of Surface " & lSurfaceNumber

            ShowDialogWithDoEventsAfterwards(lForm, Me)

            If UCase(lForm.Tag) = "OK" Then

                lSurfacePart.InternalConstructionName = lForm.EditINTERNALType
                lSurfacePart.ExternalConstructionName = lForm.EditEXTERNALType
                ' Even when the edit targets one part, the chosen construction type is applied to
                ' the whole face.
                lFace.FaceType = lForm.ConstructionType


                'NOTE THERE IS NO POINT ADJUSTING THE ADJACENCY DATA BECAUSE IT HASN'T CHANGED

                lZone.DistributeAdjacenciesToSurfaces()

                SetDirty(True, "Edit Surface Construction information for Surface " & lSurfaceNumber & " in Zone " & lZone.Name, True, 0)

            End If
        End Using

    End Sub

    ''' <summary>
    ''' Shows the manual external adjacency dialog for a main or whole surface node. On "OK" it
    ''' rebuilds this zone's surface polygons and adjacent-to data, then refreshes the project
    ''' buttons and marks the project dirty. Only the edited zone is updated here.
    ''' </summary>
    Private Sub ManuallyDefineExternalAdjacencyForSurfaceWhole()
        Using lForm As New frmEditManualSurfaceAdjacency
            Dim lNodeData As New clsTreeNodeTagData(tvBuilding.SelectedNode)

            ' The node-type check runs on the tag data before SetReferencedObjects, so a wrong
            ' selection throws before any objects are resolved.
            If Not (lNodeData.IsSurfaceNodeSurfaceMainOrWhole()) Then Throw New Exception("No Surface Node Selected")

            lNodeData.SetReferencedObjects()

            Dim lZone As clsZone = lNodeData.ReferencedZone
            Dim lFaceC As clsFace = lNodeData.ReferencedFace
            Dim lSurfaceC As clsSurface = lNodeData.ReferencedSurface
            Dim lSurfaceNumber As Integer = lNodeData.SurfaceIdx + 1 'for display purposes

            lForm.Initialise(lFaceC, lSurfaceC)

            ShowDialogWithDoEventsAfterwards(lForm, Nothing)

            ' This Tag test is case-sensitive, so only "OK" applies the follow-up updates.
            If lForm.Tag = "OK" Then

                lZone.UpdateSurfacePolyForAllSurfaces()

                lZone.AdjacentToUpdate(GetZoneZoneNameAsKeyHashtable(Layers))

                RefreshProjectButtonsOnDraw()
                SetDirty(True, "Edit Manual Surface Adjacency for Surface " & lSurfaceNumber & " in Zone " & lZone.Name, True, 0)


            End If
        End Using
    End Sub

    ''' <summary>
    ''' Part-level counterpart of the whole-surface method. The dialog receives only the surface
    ''' part, and the dirty description names both the part and the surface number.
    ''' </summary>
    Private Sub ManuallyDefineExternalAdjacencyForSurfaceSurfacePart()


        Using lForm As New frmEditManualSurfaceAdjacency

            Dim lNodeData As New clsTreeNodeTagData(tvBuilding.SelectedNode)

            ' Main and whole surface nodes are rejected here and must use
            ' ManuallyDefineExternalAdjacencyForSurfaceWhole.
            If Not (lNodeData.IsSurfaceNodeSurfacePart()) Then Throw New Exception("No Surface Part Node Selected")

            lNodeData.SetReferencedObjects()

            Dim lZone As clsZone = lNodeData.ReferencedZone
            Dim lSurfacePart As clsSurfacePart = lNodeData.ReferencedSurfacePart
            Dim lSurfaceNumber As Integer = lNodeData.SurfaceIdx + 1 'for display purposes

            lForm.Initialise(lSurfacePart)

            ShowDialogWithDoEventsAfterwards(lForm, Nothing)

            If lForm.Tag = "OK" Then

                ' The same per-zone rebuild as the whole-surface path: surface polygons first,
                ' then adjacent-to data through the zone-name lookup.
                lZone.UpdateSurfacePolyForAllSurfaces()

                lZone.AdjacentToUpdate(GetZoneZoneNameAsKeyHashtable(Layers))

                RefreshProjectButtonsOnDraw()
                SetDirty(True, "Edit Manual Surface Adjacency for Part " & lNodeData.SurfacePartNumber & " of Surface " & lSurfaceNumber & " in Zone " & lZone.Name, True, 0)

            End If
        End Using
    End Sub

#End Region

End Class
