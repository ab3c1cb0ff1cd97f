Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Web
Imports System.Xml
Imports PriraRia.ApplicationGlobals
Imports PriraRia.CalculationEngine
Imports PriraRia.CalculationEngine.CalcEngine_SAPEngine_FinOberarbeitung
Imports PriraRia.CalculationEngine.CalcEngine_SAPEngine_Results
Imports PriraRia.Containers
Imports PriraRia.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms.Form


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Event Handlers - OnMouse Move "

#Region " Event Handlers - OnMouse Move :  Layer Panel "

    Private Sub pnlLayer_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlLayer.MouseLeave
        Try
            If DisableCriticalEventsCalculationProgressBar("pnlLayer_MouseLeave") Then
                Exit Sub
            End If

            ' Only a freehand outline that exists and is not being drawn right now is switched to
            ' create state. One being drawn is left as it is.
            If m_FreehandZoneConstruction IsNot Nothing And False = m_bCreatingFreehandZoneNow Then
                SetFreehandZoneCreateState(True)
            End If
            ResetOverZone()

            RedrawLayerPanel()
            ' Cleared after the redraw. pnlLayer_MouseMove sets it again on the next move.
            m_bOver2DPanel = False
        Catch ex As Exception
            Call ReportError(ex)
        End Try
    End Sub

    Private Sub pnlLayer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLayer.MouseMove
        Dim ptMouse As PointF
        Dim ptCurrent As PointF
        Dim ptendabs As PointF

        Dim cZone As clsZone

        Dim bNet As Boolean
        Dim bZone As Boolean
        Dim i As Integer
        Dim vLinePoints As PointF
        Try
            If DisableCriticalEventsCalculationProgressBar("pnlLayer_MouseMove") Then
                Exit Sub
            End If

            ' Set before the Updating check, so the hover flag and the coordinate readout stay
            ' current while updating.
            m_bOver2DPanel = True

            ' Cursor.Current is reapplied on every move, because Windows Forms resets it to the
            ' control's cursor on the next mouse message.
            Cursor.Current = m_Cursor

            ptMouse = New PointF(e.X, e.Y)
            Call ShowMouseWorldCoordinates(ptMouse)

            If Updating Then
                Exit Sub
            End If

            If IsRectangularMode() Then
                If (m_bRectangularZoneCreateState = True) Or (m_bRoofCreateState = True) Then
                    m_Cursor = Cursors.Cross
                    Cursor.Current = m_Cursor

                    If m_bZoneCreateDragState = True Then
                        ptCurrent = New PointF(e.X, e.Y)
                        m_drawRubber.SizeBottomLeft(ptCurrent, Me.pnlLayer, Grid, Transforms)
                        Call DrawCreateZoneText(m_drawRubber.GetRectangularZoneCreateText(Transforms))
                    End If
                End If
            Else : If m_CurrentMode = enumMode.modeFreehandZone Then
                    If (m_FreehandZoneConstruction IsNot Nothing) Then
                        ' Snapping is measured from m_ptend, the last point of the outline.
                        ptendabs = Intellisnap(e.X, e.Y, m_ptend)
                        m_FreehandZoneConstruction.RubberLineEnd(Grid, Transforms) = ptendabs
                        Call DrawCreateZoneText(m_FreehandZoneConstruction.GetFreehandZoneText(Transforms))
                        RedrawLayerPanel()
                    End If
                Else : If m_CurrentMode = enumMode.modeSelect Then
                        If Not m_DrawSelectNet Is Nothing Then
                            m_DrawSelectNet.SizeBottomLeft(New PointF(e.X, e.Y), Me.pnlLayer)
                        End If

                        ' Highlight all the zones in which the mouse is hovering over
                        bNet = False
                        bZone = False
                        If CurrentLayer IsNot Nothing Then
                            For i = 0 To CurrentLayer.Zones.Count - 1
                                cZone = CType(CurrentLayer.Zones.Item(i), clsZone)
                                bNet = cZone.HitTest3D(Transforms, New PointF(e.X, e.Y))

                                If bNet = True Then
                                    Call SetOverZone(cZone)
                                    bZone = True
                                End If
                            Next i
                        End If

                        ' The panel is redrawn either way. Hover marks are cleared only when no
                        ' zone is under the pointer.
                        If bZone = True Then ' Re-draw if necessary
                            RedrawLayerPanel()
                        Else
                            Call ResetOverZone()
                            RedrawLayerPanel()
                        End If

                    Else : If m_CurrentMode = enumMode.modeMeasure Then
                            If m_bMeasureInProgress = True Then
                                ' Get the screen point and transform it into model coordinates:
                                m_MeasureCurrentPointAbstract = Intellisnap(e.X, e.Y, m_MeasureStartPointAbstract)
                                ' The axis snap works on screen points, so it runs before the
                                ' conversion to abstract units. The grid snap runs last, so it has
                                ' the final say on the stored point.
                                Transforms.TransformToAbstractFromWorld(m_MeasureCurrentPointAbstract)

                                Call Grid.Snap(Transforms, m_MeasureCurrentPointAbstract)
                                Call RefreshLayerPanel()

                            End If
                        Else : If m_CurrentMode = enumMode.modeZoomPan Then
                                If e.Button = System.Windows.Forms.MouseButtons.Left Then
                                    ' Only the change since the last stored position is panned.
                                    ' Storing the new position straight after keeps the next move
                                    ' from panning the same distance again.
                                    vLinePoints = GetXYZoomPanDifference(ptMouse)
                                    PanMove(vLinePoints.X, vLinePoints.Y)
                                    Call SetZoomPanPosition(ptMouse)
                                ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
                                    ZoomAbsolute(ptMouse)
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' 3D zone drags are serviced whatever the current mode is.
            If CheckDragging(ptMouse) Then
                Exit Sub
            End If

        Catch ex As Exception
            ' Object state is reset before the error is reported.
            Call ResetObjectState()
            Call ReportError(ex)
        End Try
    End Sub

    Private Function Intellisnap(ByVal X As Single, ByVal Y As Single, ByVal PointToSnapTo As PointF) As PointF
        Dim ptAutoSnapStartPoint As PointF
        Dim RetPoint As PointF

        ptAutoSnapStartPoint.X = PointToSnapTo.X
        ptAutoSnapStartPoint.Y = PointToSnapTo.Y
        ' X and Y arrive as panel coordinates. The start point is in abstract units and is
        ' converted the same way before the offsets are taken.
        Call Transforms.TransformToWorldFromAbstract(ptAutoSnapStartPoint)

        ' IntellisnapTolerance is held in metres and is converted to abstract units here.
        Dim SnapTolerance As Single = Transforms.ConvertTransformMetresToAbstract(clsSettings.IntellisnapTolerance)
        Try
            Dim LastYDiff As Single = Y - ptAutoSnapStartPoint.Y
            Dim LastXDiff As Single = X - ptAutoSnapStartPoint.X

            ' Each axis is snapped on its own. If the offset from the start point is non-zero and
            ' below the tolerance, that axis takes the start point's coordinate, which keeps lines
            ' horizontal or vertical. With start (100, 50), mouse (140, 52) and tolerance 5, the
            ' result is (140, 50).
            If (Math.Abs(LastYDiff) > 0) And (Math.Abs(LastYDiff) < SnapTolerance) And clsSettings.IntellisnapOn Then
                RetPoint.Y = ptAutoSnapStartPoint.Y
            Else
                RetPoint.Y = Y
            End If

            If (Math.Abs(LastXDiff) > 0) And (Math.Abs(LastXDiff) < SnapTolerance) And clsSettings.IntellisnapOn Then
                RetPoint.X = ptAutoSnapStartPoint.X
            Else
                RetPoint.X = X
            End If

            ' If an error is reported, the function returns the default PointF (0, 0).
            Intellisnap = RetPoint

        Catch ex As Exception
            Call ReportError(ex)
        End Try
    End Function

    Private Sub DrawCreateZoneText(ByVal sText As String)
        ' Display the actual metres of the zone antext that will be created on the status bar
        statbarpanMain4.Text = sText
    End Sub

    Private Function CheckDragging(ByVal ptMouse As PointF) As Boolean
        Dim bDragging As Boolean = False
        Dim cZone As clsZone

        If CurrentLayer IsNot Nothing Then
            Dim i As Integer
            For i = 0 To CurrentLayer.Zones.Count - 1
                cZone = CType(CurrentLayer.Zones.Item(i), clsZone)

                If (cZone.Is3DDragging) Then
                    Call cZone.Perform3DDrag(Grid, Transforms, ptMouse)

                    Call RedrawLayerPanel()

                    bDragging = True
                End If
            Next
        End If

        CheckDragging = bDragging

    End Function

    Private Sub ShowMouseWorldCoordinates(ByVal pt As PointF)
        Dim Y As Single
        Dim X As Single
        Dim ptScreen As PointF
        ptScreen = GetWorldCoordinateFromScreen(pt)
        X = ptScreen.X
        Y = ptScreen.Y
        ' Y is negated for display, so the readout grows upward while panel Y grows downward.
        ' Three decimals are shown, so 12.5 reads "12.500m".
        statbarMain.Panels.Item(1).Text = "Coords: " & Format(X, "0.000") & "m," & Format(-Y, "0.000") & "m"
    End Sub

    Private Function GetWorldCoordinateFromScreen(ByVal pt As PointF) As PointF
        Dim ptWorld As PointF
        Dim ptAbstract As PointF
        ptAbstract = pt
        Call Transforms.TransformToAbstractFromWorld(ptAbstract)
        ' Each axis is converted to metres after the transform to abstract units.
        ptWorld.X = ConvertAbstractToMetres(ptAbstract.X)
        ptWorld.Y = ConvertAbstractToMetres(ptAbstract.Y)
        GetWorldCoordinateFromScreen = ptWorld
    End Function

#End Region

#End Region

#Region " Methods - Tree Views, Layers, Zones "

    Private Sub CreateNewBuilding()

        ' Avoid tree view flicker
        tvBuilding.BeginUpdate()
        Dim nodeProject As System.Windows.Forms.TreeNode

        ' Create a new project node and mark it as Checked
        nodeProject = CreateTreeNode_Project()
        nodeProject.Checked = True

        ' Update the treeview
        tvBuilding.Nodes.Clear()

        ' Create a new collection which will store the various layer objects
        Layers = New Collection

        ' Add it to the treeview
        tvBuilding.Nodes.Add(nodeProject)

        ' Select the root node
        tvBuilding.SelectedNode = nodeProject

        ' Add a new layer to the project!
        Call AddLayer()

        ' Turn treeview updating back on
        tvBuilding.EndUpdate()

    End Sub

    ''' <summary>
    ''' Procedure to select and highlight a zone in the layer development window
    ''' </summary>
    ''' <param name="ZoneNode"></param>
    ''' <remarks></remarks>
    Public Sub SelectZoneOnLayerPlan(ByVal ZoneNode As System.Windows.Forms.TreeNode)
        Dim bFound As Boolean
        Dim i As Integer

        Dim cZone As clsZone = Nothing

        bFound = False
        If CurrentLayer IsNot Nothing Then
            For i = 0 To (CurrentLayer.Zones.Count - 1)
                cZone = CType(CurrentLayer.Zones.Item(i), clsZone)
                ' Zones are matched by the node text against the zone name. Every match is passed
                ' to SelectOnlyThisZone.
                If cZone.Name = ZoneNode.Text Then
                    Call SelectOnlyThisZone(cZone)
                    bFound = True
                End If
            Next i

            If Not bFound Then
                g_ZonesSelected.Remove(cZone)
            End If

        End If

        RedrawLayerPanel()

    End Sub

    Private Sub HideMainFormPanels()
        pnlLayer.Visible = False
        pnlRuler.Visible = False
        btnPanUp.Visible = False
        btnPanDown.Visible = False
        btnPanLeft.Visible = False
        btnPanRight.Visible = False
    End Sub

    Private Sub ShowMainFormPanels()
        pnlLayer.Visible = True
        pnlRuler.Visible = True
        btnPanUp.Visible = True
        btnPanDown.Visible = True
        btnPanLeft.Visible = True
        btnPanRight.Visible = True
        Call RefreshLayerPanel()
    End Sub

    ''' <summary>
    ''' Building Context Menu
    ''' </summary>
    ''' <param name="c">Control</param>
    ''' <param name="pt">Control point</param>
    ''' <remarks></remarks>
    Private Sub BuildingContextMenu(ByVal c As Control, ByVal pt As Point)
        If tvBuilding.SelectedNode Is Nothing Then
            Exit Sub
        End If

        If tvBuilding.SelectedNode.Tag Is Nothing Then
            Exit Sub
        End If

        Dim tagdata As New clsTreeNodeTagData(tvBuilding.SelectedNode)

        Call tagdata.SetReferencedObjects()

        Dim cSurface As clsSurface = tagdata.ReferencedSurface
        Dim cSurfacePart As clsSurfacePart = tagdata.ReferencedSurfacePart
        Dim cFace As clsFace = tagdata.ReferencedFace

        If TreeView_IsProjectNode(tvBuilding.SelectedNode) Then
            If m_CopiedLayer IsNot Nothing Then
                ctxmnuBuilding.Show(c, pt)
            Else
                ' The paste item is taken out only while this menu is open, so it is hidden when
                ' no layer has been copied. Add puts it back at the end of the item list.
                ctxmnuBuilding.MenuItems.Remove(mnuPasteLayer)
                ctxmnuBuilding.Show(c, pt)
                ctxmnuBuilding.MenuItems.Add(mnuPasteLayer)
            End If
        ElseIf tagdata.IsLayerNode Then
            ' True only for the last layer node when there is more than one layer. This matches
            ' RemoveLayer, which always removes the last layer.
            If tvBuilding.SelectedNode.NextNode Is Nothing And tvBuilding.SelectedNode.PrevNode IsNot Nothing Then
                ShowLayerContextMenu(c, pt, True)
            Else
                ShowLayerContextMenu(c, pt, False)
            End If
        ElseIf tagdata.IsZoneNode Then
            Call ShowmnuZone(c, pt)
        ElseIf tagdata.IsSurfaceNodeSurfaceMainOrWhole Then
            ' Adjacency and construction editing for the whole surface are offered only when the
            ' surface has no parts. Surfaces with parts are handled from the part nodes.
            mnuEditFloorHoleAndUnusedArea.Visible = cFace.FaceType = eFaceType.Floor
            mnuManuallyDefineExternalAdjacency.Visible = (cSurface.Parts.Count = 0)
            mnuEditSurfaceConstructionInformation.Visible = (cSurface.Parts.Count = 0)
            mnuSurfaceShowFacePointsDEBUGONLY.Visible = False
            mnuEditPerimeterLength.Visible = IsPerimeterLengthPossibleEdit(cSurface, cFace)
            mnuSurfacePerimeterLengthToDefault.Visible = IsPerimeterLengthPossibleSetToDefault(cSurface, cFace)
            mnuEditPerimeterLength.Text = GetMenuItemTextPerimeterLengthEdit(cSurface, cFace)
            mnuSurfacePerimeterLengthToDefault.Text = GetMenuItemTextPerimeterLengthSetToDefault(cSurface, cFace)

            ctxmnuSurface.Show(c, pt)
        ElseIf tagdata.IsSurfaceNodeSurfacePart Then
            ' SurfaceIdx is shown 1-based. SurfacePartNumber is shown as it stands.
            mnuManuallyDefineExternalAdjacency_SurfacePart.Text = String.Format("&Manually Define External Adjacency For Part {0} of Surface {1}...", tagdata.SurfacePartNumber, tagdata.SurfaceIdx + 1)
            mnuEditSurfaceConstructionInformation_SurfacePart.Text = String.Format("Edit Surface &Construction and Construction Parameters For Part {0} of Surface {1}", tagdata.SurfacePartNumber, tagdata.SurfaceIdx + 1)
            mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfaceWhole.Visible = cFace.FaceType = eFaceType.Floor
            ' "&&" shows a literal ampersand; a single "&" marks the access key.
            mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfacePartDEBUGONLY.Text = String.Format("DEBUG ONLY: Edit Floor Hole && Unused Area For Part {0} of Surface {1}", tagdata.SurfacePartNumber, tagdata.SurfaceIdx + 1)
            mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfacePartDEBUGONLY.Visible = False
            mnuEditPerimeterLength_SurfacePart.Visible = IsPerimeterLengthPossibleEdit(cSurface, cFace, cSurfacePart)
            mnuSurfacePartPerimeterLengthToDefault.Visible = IsPerimeterLengthPossibleSetToDefault(cSurface, cFace, cSurfacePart)
            mnuEditPerimeterLength_SurfacePart.Text = GetMenuItemTextPerimeterLengthEdit(cSurface, cFace, cSurfacePart)
            mnuSurfacePartPerimeterLengthToDefault.Text = GetMenuItemTextPerimeterLengthSetToDefault(cSurface, cFace, cSurfacePart)
            ctxmnuSurfacePart.Show(c, pt)
        ElseIf tagdata.IsAdjacencyNodeAnyType() Then
            Dim show As Boolean = False
            ' An adjacency ID of -1 shows no menu. A whole-surface adjacency shows a menu only
            ' when the surface has no parts.
            If tagdata.AdjacencyUniqueID <> -1 Then
                If tagdata.IsAdjacencyNodeSurfaceWhole Then
                    show = cSurface.Parts.Count = 0
                ElseIf tagdata.IsAdjacencyNodeSurfacePart Then
                    show = True
                End If
            End If

            If show Then
                ctxmnuAdjacency.Show(c, pt)
            End If
        ElseIf tagdata.IsOpeningNodeSurfaceWhole Then
            Call ViewOpeningMenu(c, pt)
        ElseIf tagdata.IsTSCOnSurfaceNodeSurfaceWhole Then
            Call ViewTSCOnSurfaceMenu(c, pt)
        End If
    End Sub

    Private Sub ViewOpeningMenu(ByVal c As Control, ByVal pt As Point)
        ' Node text starting with "Door" picks the door menu. Any other opening gets the window
        ' menu.
        If tvBuilding.SelectedNode.Text Like "Door*" Then
            ctxmnuDoor.Show(c, pt)
        Else
            ctxmnuWindow.Show(c, pt)
        End If
    End Sub

    Private Sub ViewTSCOnSurfaceMenu(ByVal c As Control, ByVal pt As Point)
        ctxmnuTSCOnSurface.Show(c, pt)
    End Sub

    Private Sub ShowmnuZone(ByVal c As Control, ByVal pt As Point)
        ' Keeps the point where the zone menu was opened.
        m_ctxMnuPoint.X = pt.X
        m_ctxMnuPoint.Y = pt.Y

        If m_bSelectedZonesCopied = False Then
            mnuPasteZoneOnZoneSep.Visible = False
            mnuPasteZoneOnZone.Visible = False
            mnuPasteZoneOnZoneMultiSep.Visible = False
            mnuPasteZoneOnZoneMulti.Visible = False
        Else
            mnuPasteZoneOnZoneSep.Visible = True
            mnuPasteZoneOnZone.Visible = True
            mnuPasteZoneOnZoneMultiSep.Visible = True
            mnuPasteZoneOnZoneMulti.Visible = True
        End If
        mnuPasteZoneOnZone.Text = "Paste Zone"
        mnuPasteZoneOnZoneMulti.Text = "Paste Zone"

        If basGeometry.MultiZoneSelected() Then
            If MultipleMergedZones() Then
                'zone is part of a merged zone so only allow the menu items present that allow changes to all zones that have been merged.

                mnuPasteZoneAttributesMulti.Visible = False
                MenuItem20.Visible = False
                'paste defaults
                mnuPasteZoneAttributesMulti.Visible = False
                mnuCopyZones.Visible = False

            Else
                'zone is not part of a merged zone so allow all items.

                mnuPasteZoneAttributesMulti.Visible = True
                MenuItem20.Visible = True

                'paste defaults
                If m_CopiedZoneForAttributes Is Nothing Then
                    MenuItem20.Visible = False
                    mnuPasteZoneAttributesMulti.Visible = False
                Else
                    mnuPasteZoneAttributesMulti.Visible = True
                    MenuItem20.Visible = True
                End If

                mnuCopyZones.Visible = True

            End If

            ctxmnuMultiZone.Show(c, pt)
        Else
            mnuMergeSplit.Visible = True
            ' Outside multi-selection, the first selected zone decides between merge and
            ' remove-merge.
            If basGeometry.GetFirstMultiSelectedZone().ZoneType = eZoneType.NOTMERGED Then
                mnuRemoveMerge.Visible = False
                mnuMergeZone.Visible = True
            Else
                mnuRemoveMerge.Visible = True
                mnuMergeZone.Visible = False
            End If

            mnuEditZone.Visible = True
            mnuEditZoneIn3D.Visible = True
            MenuItem19.Visible = True
            MenuItem10.Visible = True

            Dim currentzone As clsZone = basGeometry.GetFirstMultiSelectedZone() ' use the first zone on the list to work out the menu items for.

            'remove it under sap
            mnuEditZoneHVACSettings.Visible = False
            mnuEditZoneDHWSettings.Visible = False

            mnuCopyZoneAttributes.Visible = True
            'paste attributes
            If m_CopiedZoneForAttributes Is Nothing Then
                mnuPasteZoneAttributes.Visible = False
            Else
                mnuPasteZoneAttributes.Visible = True
            End If
            mnuDeleteZone.Visible = True

            ' Rotation is offered only in plan view.
            If mnuPlanView.Checked Then
                mnuRotateZone.Visible = True
            Else
                mnuRotateZone.Visible = False
            End If

            If g_b3DViewFormOpen Then
                mnuEditZoneIn3D.Enabled = False
            Else
                mnuEditZoneIn3D.Enabled = True
            End If

            MenuItem21.Visible = True

            mnuZoneSurfacesPerimeterLengthToDefault.Visible = True
            mnuZoneSurfacesPerimeterLengthToDefault.Text = basPerimeter.GetMenuItemTextPerimeterLengthSetToDefault(currentzone)

            ctxmnuZone.Show(c, pt)
        End If
    End Sub

#Region " Layers "

    Private Sub AddLayer()
        ' Create a new layer and add it to the collection
        Dim pLayer As clsLayer
        ' New layers are numbered Count + 1 after they are added. With two layers present, the new
        ' layer gets 3. After CreateNewBuilding resets Layers, the first layer gets 1.
        pLayer = New clsLayer(Layers.Count + 1)
        Layers.Add(pLayer, vbNullString, Nothing, Nothing)

        ' Add it to the treeview
        tvBuilding.BeginUpdate()

        ' Create Layer node
        Dim LayerNode As System.Windows.Forms.TreeNode
        LayerNode = CreateTreeNode_Layer(pLayer)

        ' Set this to Checked so we can see its contents
        LayerNode.Checked = True

        ' Add at bottom, regardless of current selection
        tvBuilding.SelectedNode.Nodes.Add(LayerNode)

        ' Turn treeview updating back on
        tvBuilding.EndUpdate()

    End Sub

    Private Sub RemoveLayer()
        Dim lNode As System.Windows.Forms.TreeNode
        Dim lLayerIndex As Integer
        Dim pLayer As clsLayer
        Dim i As Integer
        Dim cZone As clsZone


        lNode = tvBuilding.SelectedNode.Parent
        If lNode Is Nothing Then
            Throw New Exception("Unable to delete layer as it there are no entries in the tree-view! This is an unexpected error. If this problem persists please contact" & GlobalAssemblyInfo.Company)
        End If

        ' The index is the number of layer nodes under the project node, so only the last layer is
        ' removed. With three layers it removes Layers.Item(3), because the collection is 1-based.
        ' It must be read before the layer node is removed below.
        lLayerIndex = lNode.GetNodeCount(False)

        pLayer = CType(Layers.Item(lLayerIndex), clsLayer)

        For i = 0 To pLayer.Zones.Count - 1

            cZone = CType(pLayer.Zones.Item(i), clsZone)

            'check if the zone being deleted belongs to a merged zone
            RemoveMergesForDeletedZone(cZone)

            ' Clean up the merged zones collection (need to clean up each zone first
            ' otherwise zones will fall off the list before it can get to them all!
            cZone.CleanUp()
        Next

        ' The collection entry is removed before the tree node. Adjacency, perimeter defaults and
        ' menus are then recomputed against the remaining layers.
        Layers.Remove(lLayerIndex) ' removes layer from collection

        ' Remove the layer node from the tree view
        tvBuilding.SelectedNode.Remove()
        ' Under Mono removing the selected node selects no other node, so no AfterSelect sets the
        ' current layer: the last layer node left is selected, and AfterSelect makes it current.
        tvBuilding.SelectedNode = lNode.LastNode

        Call UpdateZoneIntersection()

        Call RefreshLayerPanel()

        ' Update the treeview accordingly
        Call basTreeView.TreeView_DefaultAdjacencyNodes()
        Call AdjacentToUpdateAllZones()
        Call CalcPerimeterLengthDefaultsForAllZones()
        Call SetDirty(True, "Remove Layer " & lLayerIndex)

        Call UpdateZoneMenuState()
    End Sub

#End Region

#Region " Zones "

    ''' <summary>
    ''' Add the zone
    ''' </summary>
    ''' <param name="cZone">Clszone</param>
    ''' <remarks></remarks>
    Private Sub AddNewZone(ByVal cZone As clsZone, Optional ByVal bPasting As Boolean = False)
        Dim bGivenName As String = vbNullString
        Dim LayerNode As System.Windows.Forms.TreeNode

        m_drawRubber = Nothing

        ' Generate a new zone name if it doesn't already exist
        If cZone.Name = vbNullString Then
            bGivenName = GetNewZoneName()

            cZone.Name = bGivenName
        End If

        ' Pasted zones skip the surface validity check.
        If Not bPasting Then
            If Not cZone.CheckSurfaceValidity() Then ' zone wasn't valid meaning that it has been deleted so exit this procedure
                Exit Sub
            End If
        End If

        ' Avoid tree view flicker
        tvBuilding.BeginUpdate()

        ' Create Zone node
        Dim ZoneNode As System.Windows.Forms.TreeNode
        ZoneNode = CreateTreeNode_Zone(CurrentLayer, cZone)

        ' Set this to Checked so we can see its contents
        ZoneNode.Checked = True

        ' Add at bottom, regardless of current selection
        LayerNode = TreeView_GetLayerNode(CurrentLayer.LayerNumber)

        'this just adds the zone to the collection and sets the zones parent layer to the layer the zone is in.
        CurrentLayer.AddZone(cZone)
        ' Add the zone to the layer node.
        ' We cannot add it directly to the current arrangement as it is possible
        ' that the user could have deleted the layer node instead of the zone nodes.
        LayerNode.Nodes.Add(ZoneNode)

        ' Ensure the new zone node has all surfaces and present, refreshed for use
        Call TreeView_RefreshSurfacesInZoneNode(cZone) ' note that this will ensure that the new zone node will be set to the zone's state (loop selected or not)

        ' Calculate the enclosure polygon for this zone
        cZone.Enclose()

        cZone.UpdateSurfacePolyForAllSurfaces()

        ' Adjacency and perimeter defaults are recomputed for every zone, not just this one. They
        ' run after the enclosure and surface polygons of this zone are rebuilt.
        Call AdjacentToUpdateAllZones()
        Call CalcPerimeterLengthDefaultsForAllZones()

        If g_bUnheatedZone = True Then
            cZone.ZoneSpaceType = "Unheated adjoining space"  ' Set the zone type to unheated
        End If

        ' When pasting, selection, dirty marking, adjacency nodes and zone intersection are not
        ' done here.
        If bPasting = False Then
            ' Select just the current zone
            Call SelectOnlyThisZone(cZone)
            Call UpdateZoneMenuState()

            ' Set layer to dirty mode
            Call SetLayerDirty("Add Zone " & cZone.Name)


            ' Update the treeview to show adjacency
            Call basTreeView.TreeView_DefaultAdjacencyNodes()

            UpdateZoneIntersection()
        End If

        ' Turn treeview updating back on
        tvBuilding.EndUpdate()

    End Sub

    ''' <summary>
    ''' Get the new zone name
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetNewZoneName() As String
        Dim iCount As Integer = 0
        Dim bGivenName As String = "New Zone"
        Dim bIsNameOkay As Boolean = False

        ' Tries "New Zone", then "New Zone(1)", "New Zone(2)" and so on, until a name is free. If
        ' "New Zone" and "New Zone(1)" exist, the result is "New Zone(2)".
        Do While bIsNameOkay = False

            ' Test that the old zone entry has been deleted
            If IsExistingZoneNameInMemory(bGivenName) Then
                iCount += 1
                bGivenName = "New Zone" & "(" & CStr(iCount) & ")"
            Else
                GetNewZoneName = bGivenName
                bIsNameOkay = True
            End If
        Loop
    End Function

    Private Sub mnuEditZone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditZone.Click
        Try
            Call EditZone()
        Catch ex As Exception
            Call ReportError(ex)
        End Try
    End Sub

    Private Sub EditZone()
        If IsOneZoneSelected() Then
            EditZoneSettings(frmZone.eZoneSettingsTab.TAB_GENERAL_SELECTED, basGeometry.GetFirstMultiSelectedZone())

        End If
    End Sub

    Public Sub EditZoneSettings(ByVal pSelectedZoneTab As frmZone.eZoneSettingsTab)

        If IsOneZoneSelected() Then
            EditZoneSettings(pSelectedZoneTab, CType(basGeometry.GetFirstMultiSelectedZone(), clsZone))
        End If
    End Sub

    ''' <summary>
    ''' Edit Zone Settings
    ''' </summary>
    ''' <param name="pSelectedZoneTab"></param>
    ''' <param name="cZone">Clszone</param>
    ''' <remarks></remarks>
    Public Sub EditZoneSettings(ByVal pSelectedZoneTab As frmZone.eZoneSettingsTab, ByRef cZone As clsZone)
        Dim sOldName As String
        Dim ZoneNode As System.Windows.Forms.TreeNode
        Dim frmT As frmZone = Nothing
        Try
            'create an instance of a zone form
            frmT = New frmZone

            'get the name of the zone before any changes
            sOldName = cZone.Name

            ' Initialise the dialog and its values
            frmT.Initialise(cZone, sOldName, pSelectedZoneTab)

            ' Set dialog title
            frmT.Text = "Zone Settings for " & cZone.Name

            ' Show the dialog box
            Call ShowDialogWithDoEventsAfterwards(frmT, Me)

            ' Adjust zone in the model
            Select Case UCase(frmT.Tag)

                Case "OK"

                    If Not cZone.Name = sOldName Then
                        ' The node is found by UniqueID, because the zone name has already
                        ' changed.
                        ZoneNode = TreeView_FindZoneNodeByZoneUniqueID(TreeView_GetProjectNode, cZone.UniqueID)
                        ZoneNode.Text = cZone.Name

                        Call RenameObjectReferences(sOldName, cZone)
                        Call basTreeView.TreeView_DefaultAdjacencyNodes()

                        cZone.UpdateSurfacePolyForAllSurfaces()

                        'call adjacent to update all zones etc..here!
                        Call AdjacentToUpdateAllZones()
                        Call CalcPerimeterLengthDefaultsForAllZones()

                    End If

                    ' Ensure we now take account that the area may have changed. 
                    cZone.UpdateZoneForModifiedHVAC()

                    'update the areas in the zone status bar.
                    Call UpdateStatusBarZoneInformation()

                    ' The undo label uses the name the zone had before editing.
                    Call SetLayerDirty("Edit Zone Settings for Zone " & sOldName)
            End Select
        Catch ex As Exception
            Call ReportError(ex)
        Finally
            If frmT IsNot Nothing Then
                frmT.Dispose()
            End If
        End Try

    End Sub

    Private Sub ChangeZoneName(ByVal sOldName As String, ByVal sNewName As String)
        Dim cZone As clsZone
        Dim i As Integer
        If Not CurrentLayer Is Nothing Then
            For i = 0 To CurrentLayer.Zones.Count - 1
                cZone = CType(CurrentLayer.Zones.Item(i), clsZone)
                ' Only the first zone with the old name in the current layer is renamed.
                If cZone.Name = sOldName Then
                    cZone.Name = sNewName
                    Call RenameObjectReferences(sOldName, cZone)
                    Call SetLayerDirty("Rename Zone " & sOldName & " to " & sNewName)
                    Exit For
                End If
            Next
        End If

    End Sub
#End Region

#Region " Plan View Zoom and Pan "

    Private Sub ZoomIn()
        Call Transforms.ZoomIn()
        Call ViewAdjustment()
        ' View changes pass False to SetDirty, while model edits pass True. PanOrigin does not
        ' call SetDirty.
        Call SetDirty(False, "Zoom In")
    End Sub

    Private Sub ZoomOut()
        Call Transforms.ZoomOut()
        Call ViewAdjustment()
        Call SetDirty(False, "Zoom Out")
    End Sub

    Private Sub PanOrigin()
        Call Transforms.PanOrigin()
        Call ViewAdjustment()
    End Sub

    Private Sub mnuZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoomIn.Click
        Try
            Call ZoomIn()
        Catch ex As Exception
            Call ReportError(ex)
        End Try
    End Sub

    Private Sub mnuZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoomOut.Click
        Try
            Call ZoomOut()
        Catch ex As Exception
            Call ReportError(ex)
        End Try
    End Sub

#End Region

#End Region

#Region " Methods- Mode Changes "

    Private Sub mnuSelectMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectionMode.Click
        Try
            Call SetMode(enumMode.modeSelect)
        Catch ex As Exception
            Call ReportError(ex)
        End Try
    End Sub

    Private Sub mnuCreateRectangularZoneMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateRectangularZoneMode.Click
        Try
            Call SetMode(enumMode.modeRectangularZone)
        Catch ex As Exception
            Call ReportError(ex)
        End Try
    End Sub

    Private Sub mnuMoveResize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMoveResize.Click
        Try
            Call SetMode(enumMode.modeMove)
        Catch ex As Exception
            Call ReportError(ex)
        End Try
    End Sub

#End Region

#Region " Methods -  Redraw Help window plan view, ruler display "

    Private Sub RefreshLayerPanel()
        Call RedrawLayerPanel()
    End Sub

    Public Sub RedrawLayerPanel()
        ' Invalidate only queues a repaint. The 3D view is updated on every call, including each
        ' hover move in selection mode.
        pnlLayer.Invalidate()

        ' Call Update3DView since the color of the zones and shading etc .. might have changed
        Call Update3DView()
    End Sub

    Private Sub RefreshRulerPanel()
        pnlRuler.Invalidate()
    End Sub

#End Region


#Region "Project Settings"

    Private Sub mnuProjectSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProjectSettings.Click
        Try
            Call ProjectSettings()
        Catch ex As Exception
            Call ReportError(ex)
        End Try
    End Sub

    Private Sub ProjectSettings()
        'create an instance of a project settings form
        Using frmP As New frmProjectSettings

            ' Show the dialog box
            Call ShowDialogWithDoEventsAfterwards(frmP, Me)

            ' The Using block disposes the settings form once its result is read.
            Select Case UCase(frmP.Tag)

                Case "OK"

                    Call UpdateProjectName()
                    Call SetDirty(True, "Modify Project Settings")

            End Select

        End Using
    End Sub

    Private Sub mnuItemCalculate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItemCalculate.Click
        Try
            ' g_bTestCalc is set before the calculation starts and is not reset here.
            g_bTestCalc = True
            CalculateCompliance()
        Catch ex As Exception
            Call ReportError(ex)
        End Try
    End Sub

#End Region

End Class
