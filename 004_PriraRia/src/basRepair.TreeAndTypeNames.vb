Partial Module basRepair

#Region "'Repair' Actions"

#Region "Repair File Actions (i.e. affecting files from previous versions)"

    ''' <summary>
    ''' Builds a fresh root node through TreeView_RebuildTreeView and returns it in both pRootNode
    ''' and pSelectedNode; the node passed in is replaced, not reused.
    ''' </summary>
    Public Sub RepairFile_RebuildProjectTree(ByVal pLayers As Collection, ByRef pRootNode As TreeNode, ByRef pSelectedNode As TreeNode, ByRef pStringBuilder As System.Text.StringBuilder, ByVal pIncludeMsgRenamingZonesWithInvalidChars As Boolean)
        Dim lTempRootNode As TreeNode = Nothing

        ' Redrawing is suspended while the tree is cleared and refilled. It must be matched by the
        ' EndUpdate below, or redraw stays suspended.
        g_MainForm.tvBuilding.BeginUpdate()

        'Clear tree
        g_MainForm.tvBuilding.Nodes.Clear()

        'Rebuild project tree
        TreeView_RebuildTreeView(lTempRootNode, Not g_bAdjacenciesCalculated)
        pRootNode = lTempRootNode
        ' The selection moves to the new root, since every earlier node was removed by the Clear
        ' above.
        pSelectedNode = lTempRootNode
        g_MainForm.tvBuilding.Nodes.Add(pRootNode)
        pRootNode.Expand()

        g_MainForm.tvBuilding.EndUpdate()

        ' This report starts directly with the heading, without the leading blank line written by
        ' the adjacency-reset routine.
        pStringBuilder.Append("The following actions have been performed:")
        pStringBuilder.Append(vbCrLf.ToString)
        pStringBuilder.Append(vbCrLf.ToString)

        If pIncludeMsgRenamingZonesWithInvalidChars Then
            pStringBuilder.Append("- ")
            pStringBuilder.Append("Affected zones have been renamed")
            pStringBuilder.Append(vbCrLf.ToString)
        End If

        pStringBuilder.Append("- ")
        pStringBuilder.Append("Project tree has been rebuilt")
        pStringBuilder.Append(vbCrLf.ToString)
    End Sub

    ''' <summary>
    ''' Reuses the caller's root node. Its children are cleared, its tag is reset to the project
    ''' type, and layer and zone nodes are created again from pLayers.
    ''' </summary>
    Public Sub RepairFile_RebuildProjectTree(ByVal pLayers As Collection, ByVal pRootNode As TreeNode, ByRef pSelectedNode As TreeNode, ByRef pStringBuilder As System.Text.StringBuilder)
        Dim lLayer As clsLayer
        Dim lLayerNode As TreeNode
        Dim lZoneNode As TreeNode
        Dim lZone As clsZone

        g_MainForm.tvBuilding.BeginUpdate()

        'Clear tree
        g_MainForm.tvBuilding.Nodes.Clear()
        ' Removing the root from the TreeView does not remove its children, so they are cleared
        ' separately before the root is added back.
        pRootNode.Nodes.Clear()

        ' The tag is rewritten so the root is marked as the project node whatever it held before.
        pRootNode.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Project)

        g_MainForm.tvBuilding.Nodes.Add(pRootNode)

        ' pLayers is a VB Collection, which is indexed from 1; a layer's Zones list is indexed
        ' from 0.
        For lLayerIdx = 1 To pLayers.Count
            lLayer = pLayers.Item(lLayerIdx)

            lLayerNode = CreateTreeNode_Layer(lLayer)
            lLayerNode.Checked = True

            pRootNode.Nodes.Add(lLayerNode)

            For lZoneIdx = 0 To lLayer.Zones.Count - 1
                lZone = lLayer.Zones.Item(lZoneIdx)

                ' Every zone and all its faces are made visible in 3D and every node is checked,
                ' so any hidden or unchecked state from before the rebuild is discarded.
                lZone.Viewin3D = True
                lZone.SetViewIn3DForAllFaces(True)

                lZoneNode = CreateTreeNode_Zone(lLayer, lZone)
                lZoneNode.Checked = True

                lLayerNode.Nodes.Add(lZoneNode)

                ' Surface nodes are filled only after the zone node has been attached to its layer
                ' node.
                TreeView_RefreshSurfacesInZoneNode(lZone, True)
            Next
        Next lLayerIdx

        pRootNode.Expand()
        g_MainForm.tvBuilding.EndUpdate()

        ' Runs after EndUpdate, once every layer and zone node exists.
        ShowMergedZonesOnTreeView()

        ' Only a single line is reported here, without the heading and bullet list used by the
        ' other rebuild routines.
        pStringBuilder.Append(vbCrLf.ToString)
        pStringBuilder.Append("Project tree has been rebuilt")

        pStringBuilder.Append(vbCrLf.ToString)
    End Sub

    ''' <summary>
    ''' Same rebuild as the routine above, except that each zone's adjacencies are reset first and
    ''' the adjacency nodes are set back to their defaults afterwards.
    ''' </summary>
    Public Sub RepairFile_ClearAdjacencies_RebuildProjectTree(ByVal pLayers As Collection, ByVal pRootNode As TreeNode, ByRef pSelectedNode As TreeNode, ByRef pStringBuilder As System.Text.StringBuilder, ByVal pIncludeMsgRenamingDuplicateZones As Boolean, ByVal pIncludeMsgUpdateZoneIntersection As Boolean)
        Dim lLayer As clsLayer
        Dim lZone As clsZone
        Dim lLayerNode As TreeNode
        Dim lZoneNode As TreeNode
        Dim lHashTable As Hashtable = Nothing

        ' Built once, before the loop, from basGlobalSettings.Layers rather than pLayers. The same
        ' table is shared by every ResetAdjacencies call.
        lHashTable = GetZoneZoneNameAsKeyHashtable(basGlobalSettings.Layers)

        g_MainForm.tvBuilding.BeginUpdate()

        'Clear tree
        g_MainForm.tvBuilding.Nodes.Clear()
        ' As above, the root keeps its children after leaving the TreeView, so they are cleared
        ' here.
        pRootNode.Nodes.Clear()

        pRootNode.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Project)

        'Add current root node the the treeview
        g_MainForm.tvBuilding.Nodes.Add(pRootNode)

        For lLayerIdx = 1 To pLayers.Count
            lLayer = pLayers.Item(lLayerIdx)

            lLayerNode = CreateTreeNode_Layer(lLayer)
            lLayerNode.Checked = True

            pRootNode.Nodes.Add(lLayerNode)

            For lZoneIdx = 0 To lLayer.Zones.Count - 1
                lZone = lLayer.Zones.Item(lZoneIdx)

                ' Adjacencies are reset before the zone's node and surface nodes are created.
                Call lZone.ResetAdjacencies(lHashTable)

                lZone.Viewin3D = True
                lZone.SetViewIn3DForAllFaces(True)

                lZoneNode = CreateTreeNode_Zone(lLayer, lZone)
                lZoneNode.Checked = True

                lLayerNode.Nodes.Add(lZoneNode)

                TreeView_RefreshSurfacesInZoneNode(lZone, True)
            Next
        Next lLayerIdx

        pRootNode.Expand()
        g_MainForm.tvBuilding.EndUpdate()

        ' Runs after EndUpdate and only after every zone has been reset.
        TreeView_DefaultAdjacencyNodes(True)

        ShowMergedZonesOnTreeView()

        ' This report begins with a blank line, then the heading and a bullet line for each
        ' action.
        pStringBuilder.Append(vbCrLf.ToString)
        pStringBuilder.Append("The following actions have been performed:")
        pStringBuilder.Append(vbCrLf.ToString)
        pStringBuilder.Append(vbCrLf.ToString)

        If pIncludeMsgRenamingDuplicateZones Then
            pStringBuilder.Append("- ")
            pStringBuilder.Append("Affected zones have been renamed")
            pStringBuilder.Append(vbCrLf.ToString)
        End If

        pStringBuilder.Append("- ")
        pStringBuilder.Append("Project tree has been rebuilt")
        pStringBuilder.Append(vbCrLf.ToString)

        pStringBuilder.Append("- ")
        pStringBuilder.Append("Adjacencies have been reset")
        pStringBuilder.Append(vbCrLf.ToString)

        ' This line is only a notice; nothing in this routine updates zone intersections.
        If pIncludeMsgUpdateZoneIntersection Then
            pStringBuilder.Append("- The zone intersections will be updated.")
            pStringBuilder.Append(vbCrLf.ToString)
        End If

    End Sub

    ''' <summary>
    '''   Checks for constructions with duplicate names. Renaming is done if necessary.
    '''   Important: Renaming of the constructions used in surfaces in case of duplicate names has to be done by the caller.
    ''' </summary>
    ''' <param name="pConstructions">Constructions to be checked and (optionally) repaired</param>
    ''' <param name="pConstructionList">Path in global settings to constructions</param>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutErrorsRelevantForCalculationFound">
    '''   Is set to 'true' if error(s) were detected that repairing would have an impact on the calculation outcome
    ''' </param>
    ''' <param name="pOutCorrectionsDone">
    '''   Is set to 'true' if one or more errors were repaired (cumulative; i.e. parameter is only set in case of a repair,
    '''   it is not set to 'false' if no repair was done)
    ''' </param>
    ''' <param name="pOutCorrectionsDoneThisStep">
    '''   Is set to 'true' if one or more errors were repaired in this step (only repairs in the current call are considered; 
    '''   i.e. the parameter is also set to 'false' if no repair was done in the current call (i.e. when the errors where repaired previously)).
    ''' </param>
    ''' <remarks></remarks>
    Private Sub RepairFile_Duplicate_Names_Constructions(ByRef pConstructions As clsConstructions, _
                                                         ByVal pConstructionList As eConstructionsList, _
                                                         ByRef pStringBuilder As System.Text.StringBuilder, _
                                                         ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                         ByRef pOutCorrectionsDone As Boolean, _
                                                         ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim lConstruction As clsConstruction
        Dim lConstructionInfo As clsConstructionRepairInfo
        Dim lConstructionInfoList As ArrayList
        Dim lConstructionInfosWithMultipleObjects As ArrayList
        Dim lMessageSection As String
        Dim lMessageText As String
        Dim lGlobalSettingsList As ArrayList

        ' Reset first so this flag reflects only the current call. The two cumulative flags at the
        ' end are OR-ed and never cleared, so a True from an earlier step survives.
        pOutCorrectionsDoneThisStep = False
        lConstructionInfoList = New ArrayList
        lConstructionInfosWithMultipleObjects = New ArrayList

        ' group constructions by name
        With New Hashtable
            For lConstructionIdx = 0 To pConstructions.Constructions.Count - 1
                lConstruction = pConstructions.Constructions.Item(lConstructionIdx)
                ' Hashtable compares string keys with their default equality, which is ordinal and
                ' case-sensitive. So "Roof A" and "roof a" land in separate groups and are not
                ' treated as duplicates. A Name of Nothing cannot be a Hashtable key and makes
                ' this call throw.
                If Not .ContainsKey(lConstruction.Name) Then
                    lConstructionInfo = New clsConstructionRepairInfo(lConstruction.Name)
                    .Add(lConstruction.Name, lConstructionInfo)
                    lConstructionInfoList.Add(lConstructionInfo)
                Else
                    lConstructionInfo = .Item(lConstruction.Name)
                End If
                lConstructionInfo.ConstructionAdd(lConstruction)
            Next
            .Clear()
        End With

        For lConstructionInfoIdx = 0 To lConstructionInfoList.Count - 1
            lConstructionInfo = lConstructionInfoList.Item(lConstructionInfoIdx)
            ' Groups holding a single object are dropped. Only names shared by two or more objects
            ' are renamed.
            If lConstructionInfo.ConstructionCount > 1 Then
                lConstructionInfosWithMultipleObjects.Add(lConstructionInfo)
            End If
        Next
        lConstructionInfoList.Clear()

        If lConstructionInfosWithMultipleObjects.Count > 0 Then
            ' The section is opened only when at least one name occurs more than once, so a file
            ' without duplicates adds nothing to the report.
            MakeNewSection(pStringBuilder, True)

            lMessageSection = ""
            lMessageText = ""
            lGlobalSettingsList = Nothing

            ' Any eConstructionsList value not listed here leaves the heading and label empty and
            ' the global list Nothing, which is then handed to GetNewObjectNameRepair.
            Select Case pConstructionList
                Case eConstructionsList.eConstructionsList_WallExternalConstructions
                    lMessageSection = "Duplicate names of external wall constructions detected in project file:"
                    lMessageText = "External wall construction"
                    lGlobalSettingsList = basGlobalSettings.WallExternalConstructions.Constructions

                Case eConstructionsList.eConstructionsList_WallInternalConstructions
                    lMessageSection = "Duplicate names of internal wall constructions detected in project file:"
                    lMessageText = "Internal wall construction"
                    lGlobalSettingsList = basGlobalSettings.WallInternalConstructions.Constructions

                Case eConstructionsList.eConstructionsList_RoofExternalConstructions
                    lMessageSection = "Duplicate names of roof constructions detected in project file:"
                    lMessageText = "Roof construction"
                    lGlobalSettingsList = basGlobalSettings.RoofExternalConstructions.Constructions

                Case eConstructionsList.eConstructionsList_FloorCeilingExternalConstructions
                    lMessageSection = "Duplicate names of external floor/ceiling constructions detected in project file:"
                    lMessageText = "External floor/ceiling construction"
                    lGlobalSettingsList = basGlobalSettings.FloorCeilingExternalConstructions.Constructions

                Case eConstructionsList.eConstructionsList_FloorCeilingInternalConstructions
                    lMessageSection = "Duplicate names of internal floor/ceiling constructions detected in project file:"
                    lMessageText = "Internal floor/ceiling construction"
                    lGlobalSettingsList = basGlobalSettings.FloorCeilingInternalConstructions.Constructions

                Case eConstructionsList.eConstructionsList_DoorConstructions
                    lMessageSection = "Duplicate names of door constructions detected in project file:"
                    lMessageText = "Door construction"
                    lGlobalSettingsList = basGlobalSettings.DoorConstructions.Constructions

            End Select

            pStringBuilder.Append(lMessageSection)
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)

            'Rename constructions
            For lConstructionInfoIdx = 0 To lConstructionInfosWithMultipleObjects.Count - 1
                lConstructionInfo = lConstructionInfosWithMultipleObjects.Item(lConstructionInfoIdx)
                ' Every member of a duplicate group is renamed, including the first one found. Its
                ' index within the group (0 for the first-seen object) goes to
                ' GetNewObjectNameRepair together with the global settings list for this kind.
                ' Example: three constructions named "Wall" form one group and give three report
                ' lines, with indices 0, 1 and 2.
                For lConstructionObjectIdx = 0 To lConstructionInfo.ConstructionCount - 1
                    lConstruction = lConstructionInfo.Construction(lConstructionObjectIdx)
                    ' The old name is appended before the rename and the new one after it, so each
                    ' object yields one line such as: External wall construction "Wall" renamed to
                    ' "<new name>".
                    pStringBuilder.Append(lMessageText)
                    pStringBuilder.Append(" ")
                    pStringBuilder.Append(ControlChars.Quote)
                    pStringBuilder.Append(lConstruction.Name)
                    pStringBuilder.Append(ControlChars.Quote)
                    pStringBuilder.Append(" renamed to ")
                    pStringBuilder.Append(ControlChars.Quote)

                    ' Only the Name property changes here. Unlike the invalid-character routines,
                    ' no RenameObjectReferences call follows, so references still carry the old
                    ' name when this returns.
                    lConstruction.Name = GetNewObjectNameRepair(lConstruction.Name, lConstructionObjectIdx, lGlobalSettingsList)

                    pStringBuilder.Append(lConstruction.Name)
                    pStringBuilder.Append(ControlChars.Quote)
                    pStringBuilder.Append(vbCrLf.ToString)
                Next
            Next

            pOutCorrectionsDoneThisStep = True
        End If

        ' Calculation-relevant errors are flagged only when duplicates were renamed in this call.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub

    ''' <summary>
    '''   Checks for constructions with invalid characters in their names. Renaming is done if necessary.
    '''   Important: Renaming of the constructions used in surfaces in case of invalid characters has to be done by the caller.
    ''' </summary>
    ''' <param name="pConstructions">Constructions to be checked and (optionally) repaired</param>
    ''' <param name="pConstructionList">Path in global settings to constructions</param>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutErrorsRelevantForCalculationFound">
    '''   Is set to 'true' if error(s) were detected that repairing would have an impact on the calculation outcome
    ''' </param>
    ''' <param name="pOutCorrectionsDone">
    '''   Is set to 'true' if one or more errors were repaired (cumulative; i.e. parameter is only set in case of a repair,
    '''   it is not set to 'false' if no repair was done)
    ''' </param>
    ''' <param name="pOutCorrectionsDoneThisStep">
    '''   Is set to 'true' if one or more errors were repaired in this step (only repairs in the current call are considered; 
    '''   i.e. the parameter is also set to 'false' if no repair was done in the current call (i.e. when the errors where repaired previously)).
    ''' </param>
    ''' <remarks></remarks>
    Private Sub RepairFile_Invalid_Characters_Constructions(ByRef pConstructions As clsConstructions, _
                                                            ByVal pConstructionList As eConstructionsList, _
                                                            ByRef pStringBuilder As System.Text.StringBuilder, _
                                                            ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                            ByRef pOutCorrectionsDone As Boolean, _
                                                            ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim lConstruction As clsConstruction
        Dim lMessageSection As String
        Dim lMessageText As String
        Dim lGlobalSettingsList As ArrayList = Nothing
        Dim lMessageDefaultText As String
        Dim lExternalInternal As eExternalInternal
        Dim lObjectNameOldRenamed As String
        Dim bInvalidCharacterFound As Boolean

        lMessageSection = ""
        lMessageText = ""
        lGlobalSettingsList = Nothing
        lMessageDefaultText = ""

        pOutCorrectionsDoneThisStep = False

        ' Each case sets five things: the heading, the per-line label, the global list of this
        ' kind, the external/internal value handed to RenameObjectReferences (NOT_DEFINED for
        ' doors), and the fallback name used when repair leaves the name blank.
        Select Case pConstructionList
            Case eConstructionsList.eConstructionsList_WallExternalConstructions
                lMessageSection = "Invalid characters in external wall constructions detected in project file:"
                lMessageText = "External wall construction"
                lGlobalSettingsList = basGlobalSettings.WallExternalConstructions.Constructions
                lExternalInternal = eExternalInternal.External
                lMessageDefaultText = OBJECT_NAME_PREFIX_CONSTRUCTION_WALL_EXTERNAL

            Case eConstructionsList.eConstructionsList_WallInternalConstructions
                lMessageSection = "Invalid characters in internal wall constructions detected in project file:"
                lMessageText = "Internal wall construction"
                lGlobalSettingsList = basGlobalSettings.WallInternalConstructions.Constructions
                lExternalInternal = eExternalInternal.Internal
                lMessageDefaultText = OBJECT_NAME_PREFIX_CONSTRUCTION_WALL_INTERNAL

            Case eConstructionsList.eConstructionsList_RoofExternalConstructions
                lMessageSection = "Invalid characters in roof constructions detected in project file:"
                lMessageText = "Roof construction"
                lGlobalSettingsList = basGlobalSettings.RoofExternalConstructions.Constructions
                lExternalInternal = eExternalInternal.External
                lMessageDefaultText = OBJECT_NAME_PREFIX_CONSTRUCTION_ROOF

            Case eConstructionsList.eConstructionsList_FloorCeilingExternalConstructions
                lMessageSection = "Invalid characters in external floor/ceiling constructions detected in project file:"
                lMessageText = "External floor/ceiling construction"
                lGlobalSettingsList = basGlobalSettings.FloorCeilingExternalConstructions.Constructions
                lExternalInternal = eExternalInternal.External
                lMessageDefaultText = OBJECT_NAME_PREFIX_CONSTRUCTION_FLOOR_CEILING_EXTERNAL

            Case eConstructionsList.eConstructionsList_FloorCeilingInternalConstructions
                lMessageSection = "Invalid characters in internal floor/ceiling constructions detected in project file:"
                lMessageText = "Internal floor/ceiling construction"
                lGlobalSettingsList = basGlobalSettings.FloorCeilingInternalConstructions.Constructions
                lExternalInternal = eExternalInternal.Internal
                lMessageDefaultText = OBJECT_NAME_PREFIX_CONSTRUCTION_FLOOR_CEILING_INTERNAL

            Case eConstructionsList.eConstructionsList_DoorConstructions
                lMessageSection = "Invalid characters in constructions detected in project file:"
                lMessageText = "Door construction"
                lGlobalSettingsList = basGlobalSettings.DoorConstructions.Constructions
                lExternalInternal = eExternalInternal.NOT_DEFINED
                lMessageDefaultText = OBJECT_NAME_PREFIX_CONSTRUCTION_DOOR

        End Select

        'Rename constructions
        Dim lMessageSectionMessages As New Text.StringBuilder

        Dim lObjectNameOld As String = ""
        lObjectNameOldRenamed = ""

        For lConstructionIdx = 0 To pConstructions.Constructions.Count - 1
            lConstruction = pConstructions.Constructions.Item(lConstructionIdx)

            ' Always 0. Each object is renamed on its own, so GetNewObjectNameInvalidCharacters
            ' always receives index 0.
            Dim lConstructionObjectIdx As Integer = 0

            ' The old name is kept because Name is overwritten before RenameObjectReferences runs,
            ' and that call needs the old name to find the references.
            lObjectNameOld = lConstruction.Name

            ' bInvalidCharacterFound is set by GetTextRepaired for this object. It alone decides
            ' whether the object is renamed, reported and counted as a correction.
            lObjectNameOldRenamed = GetTextRepaired(lObjectNameOld, bInvalidCharacterFound)

            ' check for invalid name
            lObjectNameOldRenamed = Trim(lObjectNameOldRenamed)
            If lObjectNameOldRenamed = "" Then
                lObjectNameOldRenamed = lMessageDefaultText
            End If
            pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or bInvalidCharacterFound

            If bInvalidCharacterFound Then
                lMessageSectionMessages.Append(lMessageText)
                lMessageSectionMessages.Append(" ")
                lMessageSectionMessages.Append(ControlChars.Quote)
                lMessageSectionMessages.Append(lConstruction.Name)
                lMessageSectionMessages.Append(ControlChars.Quote)
                lMessageSectionMessages.Append(" renamed to ")
                lMessageSectionMessages.Append(ControlChars.Quote)

                ' The new name must be assigned before RenameObjectReferences, which receives the
                ' object carrying its new name and the old name separately.
                lConstruction.Name = GetNewObjectNameInvalidCharacters(lObjectNameOldRenamed, lConstructionObjectIdx, lGlobalSettingsList)

                ' References are updated here for each renamed construction, using the
                ' external/internal value chosen above.
                RenameObjectReferences(lObjectNameOld, lConstruction, lExternalInternal)
                lMessageSectionMessages.Append(lConstruction.Name)

                lMessageSectionMessages.Append(ControlChars.Quote)
                lMessageSectionMessages.Append(vbCrLf.ToString)
            End If
        Next lConstructionIdx

        ' The heading and MakeNewSection are written only when at least one construction was
        ' renamed in this call.
        If pOutCorrectionsDoneThisStep Then
            MakeNewSection(pStringBuilder, True)

            pStringBuilder.Append(lMessageSection)
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)

            pStringBuilder.Append(lMessageSectionMessages.ToString)
        End If

        ' pOutErrorsRelevantForCalculationFound is left unchanged by this routine; only
        ' pOutCorrectionsDone is accumulated.
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub

    ''' <summary>
    '''  Checks for glass types with duplicate names. Renaming is done if necessary.
    '''  Important: Renaming of the glass types used in surfaces in case of duplicate names has to be done by the caller.
    ''' </summary>
    ''' <param name="pGlassTypes">Glass types to be checked and (optionally) repaired</param>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutErrorsRelevantForCalculationFound">
    '''   Is set to 'true' if error(s) were detected that repairing would have an impact on the calculation outcome
    ''' </param>
    ''' <param name="pOutCorrectionsDone">
    '''   Is set to 'true' if one or more errors were repaired (cumulative; i.e. parameter is only set in case of a repair,
    '''   it is not set to 'false' if no repair was done)
    ''' </param>
    ''' <param name="pOutCorrectionsDoneThisStep">
    '''   Is set to 'true' if one or more errors were repaired in this step (only repairs in the current call are considered; 
    '''   i.e. the parameter is also set to 'false' if no repair was done in the current call (i.e. when the errors where repaired previously)).
    ''' </param>
    ''' <remarks></remarks>
    Private Sub RepairFile_Duplicate_Names_GlassTypes(ByRef pGlassTypes As clsGlassTypes, _
                                                      ByRef pStringBuilder As System.Text.StringBuilder, _
                                                      ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                      ByRef pOutCorrectionsDone As Boolean, _
                                                      ByRef pOutCorrectionsDoneThisStep As Boolean)

        Dim lGlassType As clsGlassType
        Dim lGlassTypeInfo As clsGlassTypeRepairInfo
        Dim lGlassTypeInfoList As ArrayList
        Dim lGlassTypesInfosWithMultipleObjects As ArrayList
        Dim lMessageSection As String
        Dim lMessageText As String
        Dim lGlobalSettingsList As ArrayList

        pOutCorrectionsDoneThisStep = False
        lGlassTypeInfoList = New ArrayList
        lGlassTypesInfosWithMultipleObjects = New ArrayList

        ' group glass types by name
        With New Hashtable
            For lGlassTypeIdx = 0 To pGlassTypes.GlassTypes.Count - 1
                lGlassType = pGlassTypes.GlassTypes.Item(lGlassTypeIdx)
                If Not .ContainsKey(lGlassType.Name) Then
                    lGlassTypeInfo = New clsGlassTypeRepairInfo(lGlassType.Name)
                    .Add(lGlassType.Name, lGlassTypeInfo)
                    lGlassTypeInfoList.Add(lGlassTypeInfo)
                Else
                    lGlassTypeInfo = .Item(lGlassType.Name)
                End If
                lGlassTypeInfo.GlassTypeAdd(lGlassType)
            Next lGlassTypeIdx
            .Clear()
        End With

        For lGlassTypeInfoIdx = 0 To lGlassTypeInfoList.Count - 1
            lGlassTypeInfo = lGlassTypeInfoList.Item(lGlassTypeInfoIdx)
            ' Groups holding a single glass type are dropped; only shared names are renamed.
            If lGlassTypeInfo.GlassTypeCount > 1 Then
                lGlassTypesInfosWithMultipleObjects.Add(lGlassTypeInfo)
            End If
        Next lGlassTypeInfoIdx
        lGlassTypeInfoList.Clear()

        If lGlassTypesInfosWithMultipleObjects.Count > 0 Then
            MakeNewSection(pStringBuilder, True)

            lMessageSection = ""
            lMessageText = ""

            lMessageSection = "Duplicate names of glass types detected in project file:"
            lMessageText = "Glass Type"
            lGlobalSettingsList = basGlobalSettings.GlassTypes.GlassTypes

            pStringBuilder.Append(lMessageSection)
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)

            'Rename glass types
            For lGlassTypeInfoIdx = 0 To lGlassTypesInfosWithMultipleObjects.Count - 1
                lGlassTypeInfo = lGlassTypesInfosWithMultipleObjects.Item(lGlassTypeInfoIdx)
                For lGlassTypeObjectIdx = 0 To lGlassTypeInfo.GlassTypeCount - 1
                    lGlassType = lGlassTypeInfo.GlassType(lGlassTypeObjectIdx)
                    pStringBuilder.Append(lMessageText)
                    pStringBuilder.Append(" ")
                    pStringBuilder.Append(ControlChars.Quote)
                    pStringBuilder.Append(lGlassType.Name)
                    pStringBuilder.Append(ControlChars.Quote)
                    pStringBuilder.Append(" renamed to ")
                    pStringBuilder.Append(ControlChars.Quote)

                    ' Every glass type in a duplicate group is renamed, the first-seen one
                    ' included (index 0). References to the old name are not updated here.
                    lGlassType.Name = GetNewObjectNameRepair(lGlassType.Name, lGlassTypeObjectIdx, lGlobalSettingsList)

                    pStringBuilder.Append(lGlassType.Name)
                    pStringBuilder.Append(ControlChars.Quote)
                    pStringBuilder.Append(vbCrLf.ToString)
                Next lGlassTypeObjectIdx
            Next lGlassTypeInfoIdx

            pOutCorrectionsDoneThisStep = True
        End If

        ' Calculation-relevant errors are flagged only when duplicate glass types were renamed in
        ' this call.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub

    ''' <summary>
    '''  Checks for glass types with invalid characters in their names. Renaming is done if necessary.
    '''  Important: Renaming of the glass types used in surfaces in case of invalid characters has to be done by the caller.
    ''' </summary>
    ''' <param name="pGlassTypes">Glass types to be checked and (optionally) repaired</param>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutErrorsRelevantForCalculationFound">
    '''   Is set to 'true' if error(s) were detected that repairing would have an impact on the calculation outcome
    ''' </param>
    ''' <param name="pOutCorrectionsDone">
    '''   Is set to 'true' if one or more errors were repaired (cumulative; i.e. parameter is only set in case of a repair,
    '''   it is not set to 'false' if no repair was done)
    ''' </param>
    ''' <param name="pOutCorrectionsDoneThisStep">
    '''   Is set to 'true' if one or more errors were repaired in this step (only repairs in the current call are considered; 
    '''   i.e. the parameter is also set to 'false' if no repair was done in the current call (i.e. when the errors where repaired previously)).
    ''' </param>
    ''' <remarks></remarks>
    Private Sub RepairFile_Invalid_Characters_GlassTypes(ByRef pGlassTypes As clsGlassTypes, _
                                                         ByRef pStringBuilder As System.Text.StringBuilder, _
                                                         ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                         ByRef pOutCorrectionsDone As Boolean, _
                                                         ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim lGlassType As clsGlassType
        Dim lGlassTypes As ArrayList
        Dim lMessageSection As String
        Dim lMessageText As String
        Dim lMessageDefaultText As String
        Dim lObjectNameOldRenamed As String
        Dim bInvalidCharacterFound As Boolean

        pOutCorrectionsDoneThisStep = False

        lMessageSection = "Glass types with invalid characters detected in project file:"
        lMessageText = "Glass Type"
        lMessageDefaultText = OBJECT_NAME_PREFIX_GLASS_TYPE
        lObjectNameOldRenamed = ""

        ' The project's own glass type list. It is both iterated and passed to
        ' GetNewObjectNameInvalidCharacters.
        lGlassTypes = pGlassTypes.GlassTypes

        'Rename glass types
        Dim lMessageSectionMessages As New Text.StringBuilder

        Dim lObjectNameOld As String = ""
        For lGlassTypeIdx = 0 To lGlassTypes.Count - 1
            lGlassType = lGlassTypes.Item(lGlassTypeIdx)

            ' Always 0, as in the construction routine; each glass type is renamed on its own.
            Dim lGlassTypeObjectIdx = 0

            lObjectNameOld = lGlassType.Name

            lObjectNameOldRenamed = GetTextRepaired(lObjectNameOld, bInvalidCharacterFound)

            ' check for invalid name
            lObjectNameOldRenamed = Trim(lObjectNameOldRenamed)
            ' A repaired name that trims to nothing falls back to "Glass" before the final name is
            ' chosen.
            If lObjectNameOldRenamed = "" Then
                lObjectNameOldRenamed = lMessageDefaultText
            End If
            pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or bInvalidCharacterFound

            If bInvalidCharacterFound Then
                lMessageSectionMessages.Append(lMessageText)
                lMessageSectionMessages.Append(" ")
                lMessageSectionMessages.Append(ControlChars.Quote)
                lMessageSectionMessages.Append(lGlassType.Name)
                lMessageSectionMessages.Append(ControlChars.Quote)
                lMessageSectionMessages.Append(" renamed to ")
                lMessageSectionMessages.Append(ControlChars.Quote)

                ' Unlike the construction routine, the list passed here is the project's glass
                ' type list, not the global settings list.
                lGlassType.Name = GetNewObjectNameInvalidCharacters(lObjectNameOldRenamed, lGlassTypeObjectIdx, lGlassTypes)

                ' The old name is passed separately because lGlassType.Name already holds the new
                ' name. Glass types always use NOT_DEFINED.
                RenameObjectReferences(lObjectNameOld, lGlassType, eExternalInternal.NOT_DEFINED)
                lMessageSectionMessages.Append(lGlassType.Name)

                lMessageSectionMessages.Append(ControlChars.Quote)
                lMessageSectionMessages.Append(vbCrLf.ToString)
            End If
        Next lGlassTypeIdx

        If pOutCorrectionsDoneThisStep Then
            MakeNewSection(pStringBuilder, True)

            pStringBuilder.Append(lMessageSection)
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)

            pStringBuilder.Append(lMessageSectionMessages.ToString)
        End If

        ' pOutErrorsRelevantForCalculationFound is left unchanged; only pOutCorrectionsDone is
        ' accumulated.
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub

    ''' <summary>
    '''  Checks for HVAC types with duplicate names. Renaming is done if necessary.
    '''  Important: Renaming of the HVAC types used in surfaces in case of duplicate names has to be done by the caller.
    ''' </summary>
    ''' <param name="pHVACTypes">HVAC types to be checked and (optionally) repaired</param>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutErrorsRelevantForCalculationFound">
    '''   Is set to 'true' if error(s) were detected that repairing would have an impact on the calculation outcome
    ''' </param>
    ''' <param name="pOutCorrectionsDone">
    '''   Is set to 'true' if one or more errors were repaired (cumulative; i.e. parameter is only set in case of a repair,
    '''   it is not set to 'false' if no repair was done)
    ''' </param>
    ''' <param name="pOutCorrectionsDoneThisStep">
    '''   Is set to 'true' if one or more errors were repaired in this step (only repairs in the current call are considered; 
    '''   i.e. the parameter is also set to 'false' if no repair was done in the current call (i.e. when the errors where repaired previously)).
    ''' </param>
    ''' <remarks></remarks>
    Private Sub RepairFile_Duplicate_Names_HVAC(ByRef pHVACTypes As clsHVACTypes, _
                                                ByRef pStringBuilder As System.Text.StringBuilder, _
                                                ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                ByRef pOutCorrectionsDone As Boolean, _
                                                ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim lHVACType As clsHVACType
        Dim lHVACTypeInfo As clsHVACTypeRepairInfo
        Dim lHVACTypeInfoList As ArrayList
        Dim lHVACTypesInfosWithMultipleObjects As ArrayList
        Dim lMessageSection As String
        Dim lMessageText As String
        Dim lGlobalSettingsList As ArrayList

        pOutCorrectionsDoneThisStep = False
        lHVACTypeInfoList = New ArrayList
        lHVACTypesInfosWithMultipleObjects = New ArrayList

        ' group HVAC types by name
        With New Hashtable
            For lHVACTypeIdx = 0 To pHVACTypes.HVACTypes.Count - 1
                lHVACType = pHVACTypes.HVACTypes.Item(lHVACTypeIdx)
                If Not .ContainsKey(lHVACType.Name) Then
                    lHVACTypeInfo = New clsHVACTypeRepairInfo(lHVACType.Name)
                    .Add(lHVACType.Name, lHVACTypeInfo)
                    lHVACTypeInfoList.Add(lHVACTypeInfo)
                Else
                    lHVACTypeInfo = .Item(lHVACType.Name)
                End If
                lHVACTypeInfo.HVACTypeAdd(lHVACType)
            Next lHVACTypeIdx
            .Clear()
        End With

        For lHVACTypeInfoIdx = 0 To lHVACTypeInfoList.Count - 1
            lHVACTypeInfo = lHVACTypeInfoList.Item(lHVACTypeInfoIdx)
            If lHVACTypeInfo.HVACTypeCount > 1 Then
                lHVACTypesInfosWithMultipleObjects.Add(lHVACTypeInfo)
            End If
        Next lHVACTypeInfoIdx
        lHVACTypeInfoList.Clear()

        If lHVACTypesInfosWithMultipleObjects.Count > 0 Then
            MakeNewSection(pStringBuilder, True)

            lMessageSection = ""
            lMessageText = ""

            lMessageSection = "Duplicate names of HVAC types detected in project file:"
            lMessageText = "HVAC Type"
            lGlobalSettingsList = basGlobalSettings.HVACTypes.HVACTypes

            pStringBuilder.Append(lMessageSection)
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)

            'Rename HVAC types
            For lHVACTypeInfoIdx = 0 To lHVACTypesInfosWithMultipleObjects.Count - 1
                lHVACTypeInfo = lHVACTypesInfosWithMultipleObjects.Item(lHVACTypeInfoIdx)
                For lHVACTypeObjectIdx = 0 To lHVACTypeInfo.HVACTypeCount - 1
                    lHVACType = lHVACTypeInfo.HVACType(lHVACTypeObjectIdx)
                    pStringBuilder.Append(lMessageText)
                    pStringBuilder.Append(" ")
                    pStringBuilder.Append(ControlChars.Quote)
                    pStringBuilder.Append(lHVACType.Name)
                    pStringBuilder.Append(ControlChars.Quote)
                    pStringBuilder.Append(" renamed to ")
                    pStringBuilder.Append(ControlChars.Quote)

                    ' Every HVAC type in a duplicate group is renamed, the first-seen one included
                    ' (index 0). References to the old name are not updated here.
                    lHVACType.Name = GetNewObjectNameRepair(lHVACType.Name, lHVACTypeObjectIdx, lGlobalSettingsList)

                    pStringBuilder.Append(lHVACType.Name)
                    pStringBuilder.Append(ControlChars.Quote)
                    pStringBuilder.Append(vbCrLf.ToString)
                Next lHVACTypeObjectIdx
            Next lHVACTypeInfoIdx

            pOutCorrectionsDoneThisStep = True
        End If

        ' Calculation-relevant errors are flagged only when duplicate HVAC types were renamed in
        ' this call.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub

    ''' <summary>
    '''  Checks for HVAC types with ivalid characters Renaming is done if necessary.
    '''  Important: Renaming of the HVAC types used in surfaces in case of invalid characters has to be done by the caller.
    ''' </summary>
    ''' <param name="pHVACTypes">HVAC types to be checked and (optionally) repaired</param>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutErrorsRelevantForCalculationFound">
    '''   Is set to 'true' if error(s) were detected that repairing would have an impact on the calculation outcome
    ''' </param>
    ''' <param name="pOutCorrectionsDone">
    '''   Is set to 'true' if one or more errors were repaired (cumulative; i.e. parameter is only set in case of a repair,
    '''   it is not set to 'false' if no repair was done)
    ''' </param>
    ''' <param name="pOutCorrectionsDoneThisStep">
    '''   Is set to 'true' if one or more errors were repaired in this step (only repairs in the current call are considered; 
    '''   i.e. the parameter is also set to 'false' if no repair was done in the current call (i.e. when the errors where repaired previously)).
    ''' </param>
    ''' <remarks></remarks>
    Private Sub RepairFile_Invalid_Characters_HVAC(ByRef pHVACTypes As clsHVACTypes, _
                                                   ByRef pStringBuilder As System.Text.StringBuilder, _
                                                   ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                   ByRef pOutCorrectionsDone As Boolean, _
                                                   ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim lHVACType As clsHVACType
        Dim lMessageSection As String
        Dim lMessageText As String
        Dim lMessageDefaultText As String
        Dim lObjectNameOldRenamed As String
        Dim bInvalidCharacterFound As Boolean

        pOutCorrectionsDoneThisStep = False

        lMessageSection = "HVAC types with invalid characters detected in project file:"
        lMessageText = "HVAC Type"
        lMessageDefaultText = OBJECT_NAME_PREFIX_HVAC_TYPE
        lObjectNameOldRenamed = ""

        Dim lHVACTypes As ArrayList
        ' The project's own HVAC type list. It is both iterated and passed to
        ' GetNewObjectNameInvalidCharacters, not the global settings list.
        lHVACTypes = pHVACTypes.HVACTypes

        'Rename HVAC types
        Dim lMessageSectionMessages As New Text.StringBuilder

        Dim lObjectNameOld As String = ""
        For lHVACTypeIdx = 0 To lHVACTypes.Count - 1
            lHVACType = lHVACTypes.Item(lHVACTypeIdx)

            ' Always 0; each HVAC type is renamed on its own.
            Dim lHVACTypeObjectIdx = 0

            lObjectNameOld = lHVACType.Name

            lObjectNameOldRenamed = GetTextRepaired(lObjectNameOld, bInvalidCharacterFound)

            ' check for invalid name
            lObjectNameOldRenamed = Trim(lObjectNameOldRenamed)
            ' A repaired name that trims to nothing falls back to "HVAC".
            If lObjectNameOldRenamed = "" Then
                lObjectNameOldRenamed = lMessageDefaultText
            End If
            pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or bInvalidCharacterFound

            If bInvalidCharacterFound Then
                lMessageSectionMessages.Append(lMessageText)
                lMessageSectionMessages.Append(" ")
                lMessageSectionMessages.Append(ControlChars.Quote)
                lMessageSectionMessages.Append(lHVACType.Name)
                lMessageSectionMessages.Append(ControlChars.Quote)
                lMessageSectionMessages.Append(" renamed to ")
                lMessageSectionMessages.Append(ControlChars.Quote)

                lHVACType.Name = GetNewObjectNameInvalidCharacters(lObjectNameOldRenamed, lHVACTypeObjectIdx, lHVACTypes)

                ' The old name is passed separately because lHVACType.Name already holds the new
                ' name. HVAC types always use NOT_DEFINED.
                RenameObjectReferences(lObjectNameOld, lHVACType, eExternalInternal.NOT_DEFINED)
                lMessageSectionMessages.Append(lHVACType.Name)

                lMessageSectionMessages.Append(ControlChars.Quote)
                lMessageSectionMessages.Append(vbCrLf.ToString)
            End If
        Next lHVACTypeIdx

        If pOutCorrectionsDoneThisStep Then
            MakeNewSection(pStringBuilder, True)

            pStringBuilder.Append(lMessageSection)
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)

            pStringBuilder.Append(lMessageSectionMessages.ToString)
        End If

        ' pOutErrorsRelevantForCalculationFound is left unchanged; only pOutCorrectionsDone is
        ' accumulated.
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub

    ''' <summary>
    '''  Checks for DHW types with duplicate names. Renaming is done if necessary.
    '''  Important: Renaming of the DHW types used in surfaces in case of duplicate names has to be done by the caller.
    ''' </summary>
    ''' <param name="pDHWTypes">DHW types to be checked and (optionally) repaired</param>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutErrorsRelevantForCalculationFound">
    '''   Is set to 'true' if error(s) were detected that repairing would have an impact on the calculation outcome
    ''' </param>
    ''' <param name="pOutCorrectionsDone">
    '''   Is set to 'true' if one or more errors were repaired (cumulative; i.e. parameter is only set in case of a repair,
    '''   it is not set to 'false' if no repair was done)
    ''' </param>
    ''' <param name="pOutCorrectionsDoneThisStep">
    '''   Is set to 'true' if one or more errors were repaired in this step (only repairs in the current call are considered; 
    '''   i.e. the parameter is also set to 'false' if no repair was done in the current call (i.e. when the errors where repaired previously)).
    ''' </param>
    ''' <remarks></remarks>
    Private Sub RepairFile_Duplicate_Names_DHW(ByRef pDHWTypes As clsDHWTypes, _
                                               ByRef pStringBuilder As System.Text.StringBuilder, _
                                               ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                               ByRef pOutCorrectionsDone As Boolean, _
                                               ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim lDHWType As clsDHWType
        Dim lDHWTypeInfo As clsDHWTypeRepairInfo
        Dim lDHWTypeInfoList As ArrayList
        Dim lDHWTypesInfosWithMultipleObjects As ArrayList
        Dim lMessageSection As String
        Dim lMessageText As String
        Dim lGlobalSettingsList As ArrayList

        pOutCorrectionsDoneThisStep = False
        lDHWTypeInfoList = New ArrayList
        lDHWTypesInfosWithMultipleObjects = New ArrayList

        ' group DHW types by name
        With New Hashtable
            For lDHWTypeIdx = 0 To pDHWTypes.DHWTypes.Count - 1
                lDHWType = pDHWTypes.DHWTypes.Item(lDHWTypeIdx)
                If Not .ContainsKey(lDHWType.Name) Then
                    lDHWTypeInfo = New clsDHWTypeRepairInfo(lDHWType.Name)
                    .Add(lDHWType.Name, lDHWTypeInfo)
                    lDHWTypeInfoList.Add(lDHWTypeInfo)
                Else
                    lDHWTypeInfo = .Item(lDHWType.Name)
                End If
                lDHWTypeInfo.DHWTypeAdd(lDHWType)
            Next lDHWTypeIdx
            .Clear()
        End With

        For lDHWTypeInfoIdx = 0 To lDHWTypeInfoList.Count - 1
            lDHWTypeInfo = lDHWTypeInfoList.Item(lDHWTypeInfoIdx)
            If lDHWTypeInfo.DHWTypeCount > 1 Then
                lDHWTypesInfosWithMultipleObjects.Add(lDHWTypeInfo)
            End If
        Next lDHWTypeInfoIdx
        lDHWTypeInfoList.Clear()

        If lDHWTypesInfosWithMultipleObjects.Count > 0 Then
            MakeNewSection(pStringBuilder, True)

            lMessageSection = ""
            lMessageText = ""

            lMessageSection = "Duplicate names of DHW types detected in project file:"
            ' The report label is the same constant used as the DHW name prefix, so lines read:
            ' DHW Type "x" renamed to "y".
            lMessageText = OBJECT_NAME_PREFIX_DHW_TYPE
            lGlobalSettingsList = basGlobalSettings.DHWTypes.DHWTypes

            pStringBuilder.Append(lMessageSection)
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)

            'Rename DHW types
            For lDHWTypeInfoIdx = 0 To lDHWTypesInfosWithMultipleObjects.Count - 1
                lDHWTypeInfo = lDHWTypesInfosWithMultipleObjects.Item(lDHWTypeInfoIdx)
                For lDHWTypeObjectIdx = 0 To lDHWTypeInfo.DHWTypeCount - 1
                    lDHWType = lDHWTypeInfo.DHWType(lDHWTypeObjectIdx)
                    pStringBuilder.Append(lMessageText)
                    pStringBuilder.Append(" ")
                    pStringBuilder.Append(ControlChars.Quote)
                    pStringBuilder.Append(lDHWType.Name)
                    pStringBuilder.Append(ControlChars.Quote)
                    pStringBuilder.Append(" renamed to ")
                    pStringBuilder.Append(ControlChars.Quote)

                    ' Every DHW type in a duplicate group is renamed, the first-seen one included
                    ' (index 0). References to the old name are not updated here.
                    lDHWType.Name = GetNewObjectNameRepair(lDHWType.Name, lDHWTypeObjectIdx, lGlobalSettingsList)

                    pStringBuilder.Append(lDHWType.Name)
                    pStringBuilder.Append(ControlChars.Quote)
                    pStringBuilder.Append(vbCrLf.ToString)
                Next lDHWTypeObjectIdx
            Next lDHWTypeInfoIdx

            pOutCorrectionsDoneThisStep = True
        End If

        ' Calculation-relevant errors are flagged only when duplicate DHW types were renamed in
        ' this call.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub

#End Region

#End Region

End Module
