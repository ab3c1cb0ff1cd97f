' Copies, pastes and deletes zones and whole layers on the main form, and decides at startup
' whether to load a project named on the command line or show the start dialog. Pasting clones
' what was copied, gives the clones fresh unique IDs, adds tree nodes for them and then reruns the
' shared adjacency, perimeter and intersection updates. Deleting works from a snapshot of the
' global selection, clears merge links that name the deleted zones and then reruns the same
' updates. These routines share module state: the global selection list, the current layer, the
' copied layer and zone buffers, and the copy and paste points.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ' Point where last mouse click in surface window, needed for pasting as a mouse click is done before menu operations
    'Point where last mouse press in surface window, needed for pasting as a mouse click is done before menu operations
    'Bad hack. Because for example the LayerContextMenuStrip has no mousepoint some other appropriate search point is needed

    Private Shared Function GetAbstractTopLeftOfSelectedZones() As PointF
        ' Get top left of the zones in abstract co-ords
        Dim TopLeft As New PointF(1000000000.0#, 1000000000.0#)
        ' Starts at a large sentinel and takes the per-axis minimum over every vertex of every
        ' selected zone, so with no selected zones the sentinel itself comes back.
        Dim zZone As clsZone
        Dim vVertex As cls3DCoord
        Dim i As Integer, j As Integer

        ' An empty or missing current layer short-circuits to the origin, even though the loop
        ' below walks the selection and not the layer.
        If CurrentLayer Is Nothing Then
            Return New PointF(0, 0)
        ElseIf CurrentLayer.Zones.Count = 0 Then
            Return New PointF(0, 0)
        End If

        For i = 0 To g_ZonesSelected.Count - 1
            zZone = g_ZonesSelected(i)
            For j = 0 To zZone.Polyhedron.Vertices.Count - 1
                vVertex = zZone.Polyhedron.Vertices(j)

                'plan
                If View2D = eView2D.Plan Then
                    If TopLeft.X > vVertex.X Then TopLeft.X = vVertex.X
                    If vVertex.Y < TopLeft.Y Then TopLeft.Y = vVertex.Y
                ElseIf View2D = eView2D.Left Then
                    If TopLeft.X > vVertex.Y Then TopLeft.X = vVertex.Y
                    If TopLeft.Y > -vVertex.Z Then TopLeft.Y = -vVertex.Z 'plan with inversion
                ElseIf View2D = eView2D.Front Then
                    If TopLeft.X > vVertex.X Then TopLeft.X = vVertex.X
                    If TopLeft.Y > -vVertex.Z Then TopLeft.Y = -vVertex.Z 'plan with inversion
                ElseIf View2D = eView2D.Right Then
                    If TopLeft.X > -vVertex.Y Then TopLeft.X = -vVertex.Y
                    If TopLeft.Y > -vVertex.Z Then TopLeft.Y = -vVertex.Z 'plan with inversion
                Else '3D
                    If TopLeft.X > -vVertex.X Then TopLeft.X = -vVertex.X
                    If TopLeft.Y > -vVertex.Z Then TopLeft.Y = -vVertex.Z 'plan with inversion
                End If
            Next
        Next i
        Return New PointF(TopLeft.X, TopLeft.Y)
    End Function

    ''' <summary>
    ''' Counts MASTER zones in the selection. Two masters and one slave give a count of 2 and return
    ''' True, and a single master gives False.
    ''' </summary>
    Private Shared Function MultipleMergedZones() As Boolean
        Dim zZone As clsZone
        Dim i As Integer, NumberZones As Integer

        NumberZones = 0
        For i = 0 To g_ZonesSelected.Count - 1
            zZone = g_ZonesSelected(i)
            If zZone.ZoneType = eZoneType.MASTER Then NumberZones = NumberZones + 1
        Next i
        If NumberZones > 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub CopyZoneAttributes(Optional ByVal sZoneName As String = "") '"" : Copies attributes from first selected zone, lyrnum = current layer
        Dim zZone As clsZone

        ' These selection checks apply only when no name is given. A named zone is looked up
        ' directly, whatever is selected.
        If MultiZoneSelected() And sZoneName = "" Then
            ReportInformation("Cannot copy attributes from multiple zones", Nothing)
            Exit Sub
        ElseIf IsOneZoneSelected() = False And sZoneName = "" Then
            ReportInformation("No zone selected", Nothing)
            Exit Sub
        End If

        If sZoneName <> "" Then
            zZone = FindZone(sZoneName)
        Else
            zZone = GetFirstMultiSelectedZone()
        End If

        ' Cleans up the earlier attribute copy before replacing it, so only one copied zone is
        ' held at a time.
        If m_CopiedZoneForAttributes IsNot Nothing Then
            m_CopiedZoneForAttributes.CleanUp()
        End If
        m_CopiedZoneForAttributes = Nothing
        ' The clone is tied to the current layer number rather than the source zone's layer.
        m_CopiedZoneForAttributes = CloneZone(Transforms, zZone, CurrentLayerNumber)
    End Sub

    Private Sub PasteLayer()
        Dim PastedLayer As clsLayer
        Dim pZone As clsZone
        Dim ZonesNode As TreeNode

        Dim x As Integer
        Dim y As Integer
        Dim z As Integer

        tvBuilding.BeginUpdate()

        ' The new layer number is computed before the Add. With 3 layers it is 4, matching the
        ' Layers.Count used in the dirty message at the end.
        PastedLayer = CloneLayer(Transforms, m_CopiedLayer, Layers.Count + 1)
        Layers.Add(PastedLayer)

        ' Get uniqueIDs for new zones in pasted layer an renumber all ids referring to names in new layer
        ' This has to be done after the layer with zones has been added, so that zonenames can be concatenated
        ' with the layer name. i.e. rename references to reflect zone name increment
        For x = 0 To PastedLayer.Zones.Count - 1
            pZone = CType(PastedLayer.Zones(x), clsZone)
            pZone.UniqueID = UNIQUEID_GetNext_ZONE()
        Next

        For y = 0 To PastedLayer.Zones.Count - 1
            pZone = CType(PastedLayer.Zones(y), clsZone)
            UNIQUEID_REPAIR_Renumber_UniqueIDs_Openings_Zone(pZone)
        Next

        UpdateZoneIntersection()

        ' Update Treeview
        ZonesNode = CreateTreeNode_Layer(PastedLayer)
        ZonesNode.Checked = True

        TreeView_GetProjectNode().Nodes.Add(ZonesNode)

        For z = 0 To PastedLayer.Zones.Count - 1
            pZone = CType(PastedLayer.Zones(z), clsZone)
            pZone.Viewin3D = True
            pZone.SetViewIn3DForAllFaces(True)
            ' Also renames each zone and gives it another unique ID. False is passed for the dirty
            ' flag because one SetDirty call below covers the whole paste.
            AddExistingCopiedZoneTreeNode(PastedLayer, pZone, False)

            pZone.UpdateSurfacePolyForAllSurfaces()
        Next

        ' BeginUpdate at the start of this method holds off tree redraws until here, so many node
        ' additions repaint once.
        tvBuilding.EndUpdate()
        RefreshLayerPanel()
        TreeView_DefaultAdjacencyNodes(True)
        UpdateZoneMenuState()

        AdjacentToUpdateAllZones(Nothing)
        CalcPerimeterLengthDefaultsForAllZones(Nothing)
        ' Recalculates adjacency and perimeter defaults across all zones only after every pasted
        ' zone has its surfaces rebuilt.
        SetDirty(True, "Pasted Layer " & (Layers.Count), True, 0)
    End Sub
    Private Sub PasteZones()
        Try
            Dim pZone As clsZone
            Dim pZoneCloned As clsZone
            Dim PastedNodes As ArrayList
            Dim x As Integer
            Dim y As Integer
            Dim NumberPasted As Integer
            Dim NumberToPaste As Integer
            Dim NewMasterName As String
            Dim AdjustDepth As Single

            ' A copy buffer that was never filled is reported and nothing else happens.
            If m_CopiedZones Is Nothing Then
                'This may be because a command line maintenance function loaded
                'a project then quit and the user clicked on the copy zones toolbar
                'After first changing layers.
                ReportInformation("There are currently no zones to paste", Nothing)

            Else


                ' If the adjacency warning is not accepted, nothing is pasted, but
                ' ShowMergedZonesOnTreeView still runs below.
                If AdjacencyWarningIgnored(Me) Then
                    Using frm As frmPasteDepthChange = New frmPasteDepthChange
                        ShowDialogWithDoEventsAfterwards(frm)
                        ' The depth offset comes from the dialog's spinner. A value of 0 skips the
                        ' vertex adjustment later on.
                        AdjustDepth = frm.nudDepth.Value

                        InitialiseProgressBar("Pasting Zones. Please wait.", m_CopiedZones.Count)
                        TurnProgressBarOn(False, False)
                        NumberToPaste = m_CopiedZones.Count
                        NumberPasted = 1
                        NewMasterName = ""

                        PastedNodes = New ArrayList
                        ' The selection is cleared first and each clone is added to it, so the
                        ' pasted zones end up as the only selected zones.
                        DeSelectAllZones()
                        For y = 0 To m_CopiedZones.Count - 1
                            'make a copy of the defnitions for zones copied - otherwise we would be pointing to the existing ones
                            pZone = m_CopiedZones.Item(y)
                            ' Cloning onto the current layer means zones copied from another layer
                            ' are pasted into the one now active.
                            pZoneCloned = CloneZone(Transforms, pZone, CurrentLayer.LayerNumber)

                            ' The name is cleared before AddNewZone. The master name read just
                            ' below is whatever AddNewZone leaves on the clone.
                            pZoneCloned.Name = ""

                            pZoneCloned.UniqueID = UNIQUEID_GetNext_ZONE()
                            UNIQUEID_REPAIR_Renumber_UniqueIDs_Openings_Zone(pZoneCloned)

                            pZoneCloned.Viewin3D = True
                            pZoneCloned.SetViewIn3DForAllFaces(True)
                            AddNewZone(pZoneCloned, True)

                            If pZoneCloned.ZoneType = eZoneType.MASTER Then
                                ' Only the last MASTER in the copied list is kept. If no master
                                ' was copied this stays "", and every pasted slave's MasterZone is
                                ' set to that.
                                NewMasterName = pZoneCloned.Name
                            End If

                            ' With no paste point set (for example a keyboard paste), the target
                            ' is the copy point moved 30 world units right and down. It goes to
                            ' world coordinates for the offset and back to abstract coordinates
                            ' for Move.
                            If Not m_bCopyAndPastePointSet Then
                                m_KeyPressPastingPanelPoint = m_CopyPoint
                                Transforms.TransformToWorldFromAbstract(m_KeyPressPastingPanelPoint)
                                m_KeyPressPastingPanelPoint.X += 30
                                m_KeyPressPastingPanelPoint.Y += 30
                                Transforms.TransformToAbstractFromWorld(m_KeyPressPastingPanelPoint)
                                pZoneCloned.Move(Grid, Transforms, m_CopyPoint, m_KeyPressPastingPanelPoint, True)
                            Else

                                ' Otherwise the zone moves by the vector from the copy point to
                                ' the recorded panel paste point.
                                pZoneCloned.Move(Grid, Transforms, m_CopyPoint, m_PastingPanelPoint, True)
                            End If
                            If AdjustDepth <> 0 Then
                                pZoneCloned.AdjustVertices(AdjustDepth)
                            End If

                            UpdateProgressBarGeneral("Pasting Zones. Please wait... Pasting Zone " + NumberPasted.ToString + " of " + NumberToPaste.ToString)
                            ' The counter starts at 1, so the first update reads "1 of N".
                            NumberPasted += 1
                            PastedNodes.Add(pZoneCloned)
                            g_ZonesSelected.Add(pZoneCloned)

                        Next y


                        ' Slaves are relinked in a second pass because the new master's name is
                        ' only known once every clone has been added.
                        For x = 0 To PastedNodes.Count - 1
                            pZoneCloned = PastedNodes.Item(x)
                            If pZoneCloned.ZoneType = eZoneType.SLAVE Then pZoneCloned.MasterZone = NewMasterName

                            pZoneCloned.UpdateSurfacePolyForAllSurfaces()
                        Next x

                        AdjacentToUpdateAllZones(Nothing)
                        CalcPerimeterLengthDefaultsForAllZones(Nothing)

                        UpdateZoneIntersection()

                        TreeView_DefaultAdjacencyNodes(True)
                        ' Singular or plural wording for the layer's dirty message.
                        If m_CopiedZones.Count > 0 Then
                            If m_CopiedZones.Count > 1 Then
                                SetLayerDirty("Pasted Zones")
                            Else
                                SetLayerDirty("Pasted Zone")
                            End If
                        End If

                        ' Also turned off in Finally, so the bar is cleared when an exception
                        ' leaves the loop early.
                        TurnProgressBarOff(False)
                    End Using

                End If

                ShowMergedZonesOnTreeView()

            End If

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        Finally
            TurnProgressBarOff(False)
        End Try
    End Sub

    Private Sub mnuPasteLayer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPasteLayer.Click
        Try
            PasteLayer()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the zone a new name and unique ID, then attaches its node under the layer's existing
    ''' tree node.
    ''' </summary>
    Private Sub AddExistingCopiedZoneTreeNode(ByVal pLayer As clsLayer, ByVal pZone As clsZone, Optional ByVal bSetDirty As Boolean = True)
        Dim ZoneNode As TreeNode
        Dim layernode As TreeNode
        Dim NewZoneName As String

        tvBuilding.BeginUpdate()

        NewZoneName = ""
        NewZoneName = GetNewZoneName()
        pZone.Name = NewZoneName
        pZone.UniqueID = UNIQUEID_GetNext_ZONE()

        ZoneNode = CreateTreeNode_Zone(pLayer, pZone)

        ' The layer node is found by layer number, so the layer must already be in the tree.
        layernode = TreeView_FindLayerNode(TreeView_GetProjectNode(), pLayer.LayerNumber)
        layernode.Checked = True
        layernode.Nodes.Add(ZoneNode)
        ZoneNode.Checked = True
        tvBuilding.EndUpdate()

        ' Runs after EndUpdate so the surface child nodes are built on the visible zone node.
        TreeView_RefreshSurfacesInZoneNode(pZone, True)

    End Sub

    ''' <summary>
    ''' Walks every zone in every layer (Layers is indexed from 1). Any zone whose MasterZone equals
    ''' the deleted zone's name is reset to NOTMERGED with an empty master.
    ''' </summary>
    Private Shared Sub RemoveMergesForDeletedZone(ByRef pZone As clsZone)
        Dim pOtherZone As clsZone
        Dim pLayer As clsLayer
        Dim x As Integer
        Dim y As Integer

        If pZone Is Nothing Then Return

        'remove merge names
        For x = 1 To Layers.Count
            pLayer = Layers.Item(x)
            For y = 0 To pLayer.Zones.Count - 1
                pOtherZone = CType(pLayer.Zones.Item(y), clsZone)
                If pOtherZone IsNot Nothing Then
                    If pZone.Name = pOtherZone.MasterZone Then
                        pOtherZone.MasterZone = ""
                        pOtherZone.ZoneType = eZoneType.NOTMERGED
                    End If
                End If
            Next
        Next

    End Sub

    Private Sub DeleteZone()
        Dim pZone As clsZone
        Dim sOldZoneName As String
        Dim sDeletedZones As String
        Dim pTreeNodeSelected As TreeNode
        Dim folderNode As TreeNode
        Dim zonesCopy As ArrayList

        ' Deleting stops unless the adjacency warning is accepted.
        If AdjacencyWarningIgnored(Me) = False Then Exit Sub
        sOldZoneName = ""
        sDeletedZones = ""
        pTreeNodeSelected = Nothing

        zonesCopy = New ArrayList
        If g_ZonesSelected IsNot Nothing Then
            ' Loops over a snapshot so later changes to the global selection do not affect this
            ' loop.
            zonesCopy.AddRange(g_ZonesSelected) ' A copy of the collection
        End If

        For i As Integer = 0 To zonesCopy.Count - 1

            pZone = CType(zonesCopy.Item(i), clsZone)

            sOldZoneName = pZone.Name

            sDeletedZones = sDeletedZones + sOldZoneName + ", "
            ' Only selected zones found in the current layer are removed from the layer, the merge
            ' links and the tree. CleanUp below runs for every selected zone.
            If FindZoneInLayer(CurrentLayer, pZone) IsNot Nothing Then
                CurrentLayer.Zones.Remove(pZone)
                RemoveMergesForDeletedZone(pZone)

                folderNode = TreeView_FindZoneNodeByZoneUniqueID(TreeView_GetProjectNode(), pZone.UniqueID)
                If folderNode IsNot Nothing Then
                    ' Keeps the parent of the last removed node so the tree selection lands on its
                    ' layer afterwards.
                    pTreeNodeSelected = folderNode.Parent
                    folderNode.Remove()
                End If
            End If

            pZone.CleanUp()
        Next i

        ' Falls back to the project node when no zone node was removed.
        If pTreeNodeSelected IsNot Nothing Then
            tvBuilding.SelectedNode = pTreeNodeSelected
        Else
            tvBuilding.SelectedNode = TreeView_GetProjectNode()
        End If

        zonesCopy.Clear()
        zonesCopy = Nothing

        DeSelectAllZones()
        UpdateZoneIntersection()

        'trim off the last comma and space
        sDeletedZones = sDeletedZones.Remove(sDeletedZones.Length - 2, 2)
        RefreshLayerPanel()
        TreeView_DefaultAdjacencyNodes(True)
        AdjacentToUpdateAllZones(Nothing)
        CalcPerimeterLengthDefaultsForAllZones(Nothing)
        ' The layer is marked dirty after the adjacency and perimeter recalculation, with the list
        ' of deleted names.
        SetLayerDirty("Deleted Zone " + sDeletedZones)

        UpdateZoneMenuState()
    End Sub

    ''' <summary>
    ''' Both single and plural copy menu items share this handler. Any exception is shown in a
    ''' message box rather than propagated.
    ''' </summary>
    Private Sub mnuCopyZone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCopyZone.Click, mnuCopyZones.Click
        Try
            CopyZones()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub mnuPasteZone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPasteZone.Click
        Try
            PasteZones()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    ''' <summary>
    ''' A second menu entry that runs the same paste as mnuPasteZone.
    ''' </summary>
    Private Sub mnuPasteZoneMain_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPasteZoneMain.Click
        Try
            PasteZones()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Both delete menu items route through DeleteZone, with exceptions shown in a message box.
    ''' </summary>
    Private Sub mnuDeleteZone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDeleteZone.Click, mnuDeleteZones.Click
        Try
            DeleteZone()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    Private Sub UpdateStatusBarViewText()
        Dim sView As String
        sView = GetTextForEnum_eView2D(View2D, True)
        ' Writes to the third status bar panel (index 2).
        statbarMain.Panels(2).Text = "View = " & sView & ",   Layer = " & CStr(CurrentLayerNumber)
    End Sub

    Private Sub StartUpScreenOrCheckCommandAndLoadIfNecessary()
        Dim s As String = Command()
        Dim pParser As clsCmdLineParser = New clsCmdLineParser()

        Dim sFileName As String = ""
        ' Parses the raw command-line text. Only a successful parse supplies a project file name
        ' or turns on maintenance menus.
        pParser.Parse(s)

        If pParser.ParseSuccess Then
            sFileName = pParser.ProjectFileName

            If pParser.IsMaintenanceMode Then
                SetupMaintenanceMode()
            End If

            If pParser.IsPayPerClickMaintenanceMode Then
                SetupPayPerClickMaintenanceMode()
            End If

            ' Set to False in both branches, so startup never leaves the quit flag on.
            g_DebugAutoCalcModeQuit = False


        Else
            g_DebugAutoCalcModeQuit = False
        End If


        ' A file name from the command line is loaded directly and the start dialog is skipped.
        If sFileName <> "" Then
            LoadFileNameZippedOrUnzippedProject(sFileName)
        Else
            Using pDialog As frmStartDialog = New frmStartDialog()
                pDialog.Initialise(m_RecentFileList)
                ShowDialogWithDoEventsAfterwards(pDialog, Me)
                ' The dialog reports its choice through Tag. Any value other than the three fixed
                ' strings is treated as a project file name to load, such as a recent file.
                If pDialog.Tag = "CreateNew" Then
                    CreateNewProject()

                ElseIf pDialog.Tag = "OpenExisting" Then

                    LoadFileZippedOrUnzippedProject()
                ElseIf pDialog.Tag = "Cancel" Then
                    Exit Sub
                Else
                    sFileName = CStr(pDialog.Tag)
                    LoadFileNameZippedOrUnzippedProject(sFileName)
                End If
            End Using
        End If

    End Sub

    Private Sub SetupMaintenanceMode()
        mnuItemMaintenance.Visible = True
    End Sub

    ''' <summary>
    ''' Shows two extra menu items and sets the global flag that other code reads for this mode.
    ''' </summary>
    Private Sub SetupPayPerClickMaintenanceMode()
        mnuItemPayPerClickMaintenance.Visible = True
        mnuItemPayPerClickMaintenancePayPerClickBackDoor.Visible = True

        g_PayPerClickMaintenanceMode = True
    End Sub

    Private Sub mnuItemProjectViewLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemProjectViewLog.Click
        ' Shows the repair notes collected when the project was loaded.
        ReportInformationLog(g_ProjectRepairInfosString, Me, "Issues with the current project data (original state on loading):", "")
    End Sub
End Class
