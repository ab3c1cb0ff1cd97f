' Two repair steps check a loaded building model, fix what they can and append a plain-text
' account of each fix to a shared report StringBuilder. The first compares the saved project tree
' with the layer and zone data model in both directions, and deletes zones that are not enclosed.
' The second resets surfaces inside zones whose stored type disagrees with the type implied by
' their pitch. Both reset pOutCorrectionsDoneThisStep on entry and OR it into the caller's running
' pOutCorrectionsDone and pOutErrorsRelevantForCalculationFound flags, so they can run in sequence
' against the same flags. Each step opens its report section with MakeNewSection only when it
' finds something.
Option Strict Off
Option Explicit On

Partial Module basRepair

    ''' <summary>
    ''' Tree checks are skipped when pTreeViewAlreadySetToBeRebuilded is True, but the enclosure
    ''' scan and zone deletion run on every call. The tree comparison reads basGlobalSettings.Layers
    ''' and FindLayer rather than the pLayers argument. pOutClearAdjacenciesRebuildProjectTree is
    ''' only ever set to True here, so a False passed in stays False when nothing is found.
    ''' </summary>
    Sub RepairFile_Corrupt_TreeView_Not_Enclosed_Zones(ByRef pStringBuilder As System.Text.StringBuilder, ByRef pLayers As Collection, ByRef pRootNode As System.Windows.Forms.TreeNode, ByVal pTreeViewAlreadySetToBeRebuilded As Boolean, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean, ByRef pOutClearAdjacenciesRebuildProjectTree As Boolean)

        Dim iIndex As Integer
        Dim iLayerIndex As Integer
        Dim iLayerNumber As Integer
        Dim pLayer As clsLayer
        Dim pLayerNode As System.Windows.Forms.TreeNode
        Dim iZoneIndex As Integer
        Dim pZoneNode As System.Windows.Forms.TreeNode
        Dim sZoneName As String
        Dim pZone As clsZone
        Dim listOfLayerNumbersNotInDataModel As ArrayList
        Dim listOfZoneNameNotInDataModel As ArrayList
        Dim listOfLayersNotFoundInTree As ArrayList
        Dim listOfZonesNotFoundInTree As ArrayList
        Dim bCorruptTreeViewFound As Boolean
        Dim bErrorsFound As Boolean
        Dim listZonesNotEnclosed As ArrayList
        Dim RepairInfoLayerZone As clsZoneRepairInfoLayerZone
        Dim nLayer As Integer
        Dim nZone As Integer

        ' This flag is reset for each call, and the caller's cumulative flags are only ORed with
        ' it at the end.
        pOutCorrectionsDoneThisStep = False

        ' The four mismatch lists are only counted, never reported item by item, and any non-empty
        ' list marks the tree as corrupt.
        listOfLayerNumbersNotInDataModel = New ArrayList
        listOfZoneNameNotInDataModel = New ArrayList
        listOfLayersNotFoundInTree = New ArrayList
        listOfZonesNotFoundInTree = New ArrayList
        listZonesNotEnclosed = New ArrayList

        ' Do not build the treeview if we have that state already.
        If pTreeViewAlreadySetToBeRebuilded = False Then

            'Check the tree view to the data model
            'Check the project has the same number of layers and zones as the data model
            For iIndex = 0 To pRootNode.Nodes.Count - 1

                ' Top-level nodes are treated as layers and their children as zones, and the layer
                ' number is parsed from the node text.
                pLayerNode = pRootNode.Nodes.Item(iIndex)

                'gets the layer number from the treenode name
                iLayerNumber = ConvertTags_GetLayerNumberFromNode(pLayerNode.Text)

                pLayer = FindLayer(iLayerNumber)

                ' A tree layer with no matching model layer skips its zone check, because there is
                ' no layer to search.
                If pLayer Is Nothing Then
                    'Layer not in data model! Add to list of shame
                    listOfLayerNumbersNotInDataModel.Add(iLayerNumber)
                Else
                    'Now check the zones
                    For iZoneIndex = 0 To pLayerNode.Nodes.Count - 1

                        pZoneNode = pLayerNode.Nodes.Item(iZoneIndex)
                        sZoneName = pZoneNode.Text

                        ' Zone nodes are matched by their displayed text against zone names in
                        ' that layer only, so a zone under the wrong layer node counts as missing.
                        pZone = pLayer.FindZoneByName(sZoneName)
                        If pZone Is Nothing Then
                            'Zone not in data model! Add to list of shame
                            listOfZoneNameNotInDataModel.Add(sZoneName)
                        End If

                    Next iZoneIndex
                End If

            Next iIndex


            ' Check the data model against the project tree
            ' If the data model has a layer that the tree doesn't, then the tree is wrong
            For iLayerIndex = 1 To basGlobalSettings.Layers.Count

                ' Layers is a Collection, so this loop runs from 1, while Zones below is indexed
                ' from 0.
                pLayer = basGlobalSettings.Layers.Item(iLayerIndex)

                ' Find the treenode that represents this layer
                pLayerNode = TreeView_GetLayerNodeForLayerNumber(pRootNode, pLayer.LayerNumber)

                ' This direction catches model layers and zones that the saved tree lacks, which
                ' is the reverse of the loop above.
                If pLayerNode Is Nothing Then
                    'Layer not found in tree! Add to list of shame
                    listOfLayersNotFoundInTree.Add(pLayer)
                End If

                ' Repeat the same but for all zones this time.

                For iZoneIndex = 0 To pLayer.Zones.Count - 1

                    pZone = pLayer.Zones(iZoneIndex)
                    sZoneName = pZone.Name

                    pZoneNode = TreeView_GetZoneNodeForZoneNameInLayerNode(pLayerNode, sZoneName)

                    If pZoneNode Is Nothing Then
                        'Zone not found in tree! Add to list of shame
                        listOfZonesNotFoundInTree.Add(pZone)
                    End If
                Next iZoneIndex

            Next iLayerIndex
        End If

        ' Check for zones not enclosed.
        For nLayer = 1 To basGlobalSettings.Layers.Count
            ' Unenclosed zones are only collected here and deleted later, so this nZone loop never
            ' walks a Zones list that is shrinking under it.
            pLayer = basGlobalSettings.Layers.Item(nLayer)
            For nZone = 0 To pLayer.Zones.Count - 1
                pZone = pLayer.Zones.Item(nZone)
                If pZone.IsEnclosed = False Then
                    ' The layer is stored with the zone so the later deletion knows which Zones
                    ' list to remove it from.
                    RepairInfoLayerZone = New clsZoneRepairInfoLayerZone(pLayer, pZone)
                    listZonesNotEnclosed.Add(RepairInfoLayerZone)
                End If
            Next nZone
        Next nLayer

        ' Each OR adds one kind of mismatch, and a single entry in any of the four lists is enough
        ' to have the tree rebuilt.
        bCorruptTreeViewFound = False
        bCorruptTreeViewFound = bCorruptTreeViewFound Or listOfLayerNumbersNotInDataModel.Count > 0
        bCorruptTreeViewFound = bCorruptTreeViewFound Or listOfZoneNameNotInDataModel.Count > 0
        bCorruptTreeViewFound = bCorruptTreeViewFound Or listOfLayersNotFoundInTree.Count > 0
        bCorruptTreeViewFound = bCorruptTreeViewFound Or listOfZonesNotFoundInTree.Count > 0

        ' Either a tree mismatch or at least one unenclosed zone opens the report section, and
        ' both may be reported together.
        bErrorsFound = listZonesNotEnclosed.Count > 0 Or bCorruptTreeViewFound
        ' Prepare a new section for the error report.
        If (bErrorsFound = True) Then

            MakeNewSection(pStringBuilder, True)

            ' Any finding requests an adjacency clear and tree rebuild, even when the only finding
            ' is an unenclosed zone and the tree matches.
            pOutCorrectionsDoneThisStep = True
            pOutClearAdjacenciesRebuildProjectTree = True

            ' Let the user know what this correction is doing
            If bCorruptTreeViewFound Then
                pStringBuilder.Append("For this project the saved treeview does not match the data model of the building.")
                pStringBuilder.Append("" & vbNewLine)
                pStringBuilder.Append("The treeview will be rebuilded and the adjacencies will be cleared.")
                pStringBuilder.Append("" & vbNewLine)
            End If

            ' Find all zones that are not enclosed
            If listZonesNotEnclosed.Count > 0 Then
                ' A blank line separates this message from the treeview message only when both are
                ' written.
                If bCorruptTreeViewFound Then
                    pStringBuilder.Append("" & vbNewLine)
                End If
                pStringBuilder.Append("This project contains unfinished zones, which have to be deleted.")
                pStringBuilder.Append("" & vbNewLine)
                pStringBuilder.Append("" & vbNewLine)
                pStringBuilder.Append("The following zones are affected:")
                pStringBuilder.Append("" & vbNewLine)
                For iIndex = 0 To listZonesNotEnclosed.Count - 1
                    RepairInfoLayerZone = listZonesNotEnclosed.Item(iIndex)
                    If RepairInfoLayerZone IsNot Nothing Then
                        If RepairInfoLayerZone.Layer IsNot Nothing Then
                            If RepairInfoLayerZone.Zone IsNot Nothing Then
                                ' Each entry reads like Layer 2 - Zone "Office", with the name
                                ' wrapped in double quotes by Chr(34). The zone is removed from
                                ' its layer right after it is listed.
                                pStringBuilder.Append("Layer " & RepairInfoLayerZone.Layer.LayerNumber & " - Zone " & Chr(34) & RepairInfoLayerZone.Zone.Name & Chr(34))
                                pStringBuilder.Append("" & vbNewLine)
                                ' Delete the invalid zone
                                RepairInfoLayerZone.Layer.Zones.Remove(RepairInfoLayerZone.Zone)
                            End If
                        End If
                    End If
                Next iIndex
                pStringBuilder.Append("" & vbNewLine)
            End If
        End If

        ' The outputs accumulate through OR, so a True from an earlier step is never cleared by
        ' this one.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub

    ''' <summary>
    ''' This step walks the pLayers argument. A surface's type counts as wrong whenever it differs
    ''' from the type GetSameSpaceSurfaceTypeFromPitch derives from its pitch. The pitch is kept and
    ''' the type is made to follow it.
    ''' </summary>
    Private Sub RepairFile_Zones_SurfacesSameSpace_Pitch_Not_Matching_SurfaceType(ByRef pLayers As Collection,
                                                                         ByRef pStringBuilder As System.Text.StringBuilder,
                                                                         ByRef pOutErrorsRelevantForCalculationFound As Boolean,
                                                                         ByRef pOutCorrectionsDone As Boolean,
                                                                         ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim iLayerIndex As Integer
        Dim pLayer As clsLayer
        Dim iZoneIndex As Integer
        Dim pZone As clsZone
        ' Four spaces indent each surface line under its zone in the report.
        Dim sSpaceName As String = New String(" "c, 4)
        Dim fPitch As Single
        Dim eSameSpaceSurfaceOuterType As clsSurfaceSameSpace.eSameSurfaceType
        Dim eSameSpaceSurfaceInnerType As clsSurfaceSameSpace.eSameSurfaceType
        Dim pSurfacesSameSpace As ArrayList
        Dim pSurfaceSameSpace As clsSurfaceSameSpace
        Dim iSurfaceIndex As Integer
        Dim pSurfacesSameSpaceRepairInfo As clsZoneSurfacesSameSpaceRepairInfo
        Dim listOfZoneSurfacesSameSpaceRepairInfo As ArrayList
        Dim pSurfaceSameSpaceRepairInfo As clsSurfaceSameSpace
        Dim iSurfaceSameSpaceRepairIndex As Integer
        Dim iIndex As Integer

        Dim pStr As New System.Text.StringBuilder

        ' These starting values are overwritten for every surface before they are used.
        eSameSpaceSurfaceOuterType = clsSurfaceSameSpace.eSameSurfaceType.UNDEFINED
        eSameSpaceSurfaceInnerType = clsSurfaceSameSpace.eSameSurfaceType.UNDEFINED
        fPitch = 0

        listOfZoneSurfacesSameSpaceRepairInfo = New ArrayList

        pOutCorrectionsDoneThisStep = False

        For iLayerIndex = 1 To pLayers.Count
            pLayer = pLayers.Item(iLayerIndex)
            For iZoneIndex = 0 To pLayer.Zones.Count - 1
                pZone = pLayer.Zones.Item(iZoneIndex)

                pSurfacesSameSpace = pZone.SameSpaceSurfaceData.SurfacesSameSpace

                ' One repair-info object per zone collects that zone's changed surfaces, and it is
                ' kept only if at least one surface was changed.
                pSurfacesSameSpaceRepairInfo = New clsZoneSurfacesSameSpaceRepairInfo(pLayer, pZone)

                For iSurfaceIndex = 0 To pSurfacesSameSpace.Count - 1
                    pSurfaceSameSpace = pSurfacesSameSpace(iSurfaceIndex)

                    fPitch = pSurfaceSameSpace.Pitch
                    eSameSpaceSurfaceInnerType = pSurfaceSameSpace.SurfaceType
                    eSameSpaceSurfaceOuterType = clsSurfaceSameSpace.GetSameSpaceSurfaceTypeFromPitch(fPitch)

                    ' A mismatch is fixed in place on the model surface: the construction name is
                    ' cleared, which the report text describes as a reset to default, and the type
                    ' is set from the pitch.
                    If eSameSpaceSurfaceInnerType <> eSameSpaceSurfaceOuterType Then
                        'The pitch entered does not match the actual surface type
                        pSurfaceSameSpace.InternalConstructionName = ""
                        pSurfaceSameSpace.SurfaceType = eSameSpaceSurfaceOuterType
                        ' The surface is added after it has been changed, so the report lists the
                        ' corrected object.
                        pSurfacesSameSpaceRepairInfo.AddSurfaceSameSpace(pSurfaceSameSpace)
                        pOutCorrectionsDoneThisStep = True
                    End If
                Next iSurfaceIndex

                If pSurfacesSameSpaceRepairInfo.SurfaceSameSpaceCount > 0 Then
                    listOfZoneSurfacesSameSpaceRepairInfo.Add(pSurfacesSameSpaceRepairInfo)
                Else
                    'Not needed no corrections done on this zone surface data
                    pSurfacesSameSpaceRepairInfo.CleanUp()
                    pSurfacesSameSpaceRepairInfo = Nothing
                End If
            Next iZoneIndex
        Next iLayerIndex

        ' This flag is True only if at least one surface changed, which also means the list holds
        ' at least one zone.
        If pOutCorrectionsDoneThisStep = True Then
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("For surfaces inside zone the entered pitch ")
            pStringBuilder.Append("did not match the surface type.")
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("The surface type has been corrected and the used construction type " & _
                                  "has been reset to default.")
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("Please correct the used construction types if needed.")
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("The following surfaces inside zones are affected:")
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("" & vbNewLine)
            For iIndex = 0 To listOfZoneSurfacesSameSpaceRepairInfo.Count - 1
                pSurfacesSameSpaceRepairInfo = listOfZoneSurfacesSameSpaceRepairInfo.Item(iIndex)
                ' The zone line comes from the repair info's ToString, and each changed surface
                ' follows on its own indented line with its name in double quotes.
                pStringBuilder.Append("- " & pSurfacesSameSpaceRepairInfo.ToString)
                pStringBuilder.Append("" & vbNewLine)
                For iSurfaceSameSpaceRepairIndex = 0 To pSurfacesSameSpaceRepairInfo.SurfaceSameSpaceCount - 1
                    pSurfaceSameSpaceRepairInfo = pSurfacesSameSpaceRepairInfo.SurfaceSameSpace(iSurfaceSameSpaceRepairIndex)
                    pStringBuilder.Append(sSpaceName)
                    pStringBuilder.Append("- Surface inside zone " & Chr(34) & pSurfaceSameSpaceRepairInfo.Name & Chr(34))
                    pStringBuilder.Append("" & vbNewLine)
                Next iSurfaceSameSpaceRepairIndex
            Next iIndex
        End If

        ' The outputs accumulate through OR, so earlier True values survive this step.
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep

    End Sub

End Module
