' Checks a loaded project's merged zones, zone activities, construction and glass type definitions
' and zone unique IDs. Where it can, it repairs the data in place, and it appends a user-facing
' report section to the shared StringBuilder when it finds something. Each repair step first
' clears its per-step flag and finally ORs that flag into the cumulative flags passed by
' reference. A caller running several steps in a row therefore keeps any True it has already
' collected. The merged-zone step also sets the flag asking the caller to clear adjacencies and
' rebuild the project tree. The last method is a small formatting helper that writes a name and
' value pair into a report.
Option Strict Off
Option Explicit On


Partial Module basRepair

    ''' <summary>
    ''' Finds slave zones whose master zone name matches no zone on any layer. It groups them by
    ''' that missing name and rebuilds each group as a merge headed by its first member. It works in
    ''' two passes: it first indexes every zone by name, then classifies each zone against that
    ''' index. The report is built in a local StringBuilder and copied into pStringBuilder only when
    ''' something was repaired.
    ''' </summary>
    Private Sub RepairFile_Zones_Merged(ByRef pLayers As Collection, _
                                        ByRef pStringBuilder As System.Text.StringBuilder, _
                                        ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                        ByRef pOutCorrectionsDone As Boolean, _
                                        ByRef pOutCorrectionsDoneThisStep As Boolean, _
                                        ByRef pOutClearAdjacenciesRebuildProjectTree As Boolean)

        Dim myLayer As clsLayer = Nothing
        Dim myZone As clsZone = Nothing

        Dim myZoneRepairInfoLayerZone As clsZoneRepairInfoLayerZone = Nothing
        Dim myMasterZoneRepairInfoLayerZone As clsZoneRepairInfoLayerZone = Nothing
        Dim myZoneRepairInfo As clsZoneRepairInfo = Nothing

        ' Reset so that the ORs at the end reflect only what this call repaired, not a value left
        ' over from an earlier step.
        pOutCorrectionsDoneThisStep = False

        ' Four-space indent placed before each group member in the report.
        Dim mySpace As String = New String(" ", 4)
        '--------------------------------   
        '1. clean up merge mess
        Dim myZonesMerged_Master As ArrayList
        Dim myZonesMerged_Slave As ArrayList
        Dim myZonesMerged_SlaveNoMaster As ArrayList
        Dim myZonesMerged_StartAndNoLongerExisting As ArrayList
        Dim myZonesMerged_NoLongerExistingZonesSB As System.Text.StringBuilder

        ' Collects only the missing-master section; its length later decides whether anything is
        ' written to pStringBuilder.
        myZonesMerged_NoLongerExistingZonesSB = New System.Text.StringBuilder()

        ' Keyed by zone name across all layers, with a layer/zone pair as the value. Despite its
        ' name, it ends up holding every zone, not only missing ones.
        Dim myZonesMerged_NoLongerExistingZones_HT As Hashtable = New Hashtable

        '------------------------
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer = 0
        'Erste Phase: Baue das Kompletten hash aller zones auf.
        For i = 1 To pLayers.Count
            ' pLayers is a VB Collection and so is indexed from 1, while each layer's Zones list
            ' is indexed from 0.
            myLayer = CType(pLayers.Item(i), clsLayer)
            For j = 0 To myLayer.Zones.Count - 1
                myZone = DirectCast(myLayer.Zones.Item(j), clsZone)
                myZoneRepairInfoLayerZone = New clsZoneRepairInfoLayerZone(myLayer, myZone)
                ' Hashtable.Add throws on a duplicate key, so two zones with the same name make
                ' this step fail rather than pick one of them. This holds even when the two zones
                ' are on different layers.
                myZonesMerged_NoLongerExistingZones_HT.Add(myZone.Name, myZoneRepairInfoLayerZone)
            Next
        Next

        myZonesMerged_Master = New ArrayList()
        myZonesMerged_Slave = New ArrayList()
        myZonesMerged_SlaveNoMaster = New ArrayList()
        ' Keyed by the missing master name. Slaves sharing the same missing master land in one
        ' group, so each missing name is reported once and gets exactly one new master.
        Dim myZonesMergedAllHT As Hashtable = New Hashtable
        myZonesMerged_StartAndNoLongerExisting = New ArrayList()

        'Zweite Phase: Baue das Kompletten hash aller zones nach möglichen no longer exisitng Zones durch.
        For i = 1 To pLayers.Count
            ' Phase two runs only after the full index exists. Because of that, a master defined
            ' on a later layer than its slave is still found.
            myLayer = CType(pLayers.Item(i), clsLayer)

            For j = 0 To myLayer.Zones.Count - 1
                myZone = DirectCast(myLayer.Zones.Item(j), clsZone)

                ' Only the SLAVE case below changes anything; the other two cases merely collect
                ' zones that carry a master name.
                Select Case myZone.ZoneType
                    Case eZoneType.NOTMERGED

                        'fehler 
                        '1. hat keine Master zone gesetzt, alle ok
                        '2. Master zone hat gesetzt, aber es ist eine not merged zone 
                        '   -> d.h. ich habe eine nicht mergte zone die eine master zone hat, komisch, aber ok.
                        If myZone.MasterZone <> "" Then
                            ' Phase one indexed every zone, so looking up the zone's own name
                            ' finds its layer/zone pair.
                            If myZonesMerged_NoLongerExistingZones_HT.ContainsKey(myZone.Name) Then
                                myZoneRepairInfoLayerZone = DirectCast(myZonesMerged_NoLongerExistingZones_HT(myZone.Name), clsZoneRepairInfoLayerZone)
                                'diese müsste darin sein.
                                myZonesMerged_Master.Add(myZoneRepairInfoLayerZone)

                            End If
                        End If

                    Case eZoneType.MASTER
                        '1. hat keine Master zone gesetzt, alle ok
                        '2. Master zone hat gesetzt, aber es ist eine master zone 
                        '   -> d.h. ich habe eine mastezone die eine master zone hat, komisch, aber ok.
                        If myZone.MasterZone <> "" Then
                            If myZonesMerged_NoLongerExistingZones_HT.ContainsKey(myZone.Name) Then
                                myZoneRepairInfoLayerZone = DirectCast(myZonesMerged_NoLongerExistingZones_HT(myZone.Name), clsZoneRepairInfoLayerZone)
                                'diese müsste darin sein.
                                myZonesMerged_Slave.Add(myZoneRepairInfoLayerZone)
                            End If
                        End If

                    Case eZoneType.SLAVE
                        ' A slave whose master name is in the index is consistent and left alone.
                        ' Only slaves pointing at a name that exists on no layer are grouped for
                        ' repair.
                        If myZone.MasterZone <> "" Then
                            If myZonesMerged_NoLongerExistingZones_HT.ContainsKey(myZone.MasterZone) Then
                                'alles ok
                            Else
                                ' The first slave seen for a given missing name creates the group
                                ' and registers it both in the lookup table and in the ordered
                                ' list used for output.
                                If Not myZonesMergedAllHT.ContainsKey(myZone.MasterZone) Then
                                    'meine master zone exisitert nicht, und ich habe diesen fall noch nicht
                                    If myZonesMerged_NoLongerExistingZones_HT.ContainsKey(myZone.Name) Then
                                        myZoneRepairInfoLayerZone = DirectCast(myZonesMerged_NoLongerExistingZones_HT(myZone.Name), clsZoneRepairInfoLayerZone)
                                        'diese müsste darin sein.

                                        myZoneRepairInfo = New clsZoneRepairInfo(myZone.MasterZone)

                                        myZonesMergedAllHT.Add(myZone.MasterZone, myZoneRepairInfo)
                                        myZonesMerged_StartAndNoLongerExisting.Add(myZoneRepairInfo)
                                        myZoneRepairInfo.ZoneLayerInfoAdd(myZoneRepairInfoLayerZone)
                                    End If
                                Else
                                    'diese zone kommt wahrscheinlcih von der gleichen zone
                                    myZoneRepairInfo = DirectCast(myZonesMergedAllHT(myZone.MasterZone), clsZoneRepairInfo)
                                    If myZonesMerged_NoLongerExistingZones_HT.ContainsKey(myZone.Name) Then
                                        myZoneRepairInfoLayerZone = DirectCast(myZonesMerged_NoLongerExistingZones_HT(myZone.Name), clsZoneRepairInfoLayerZone)
                                        myZoneRepairInfo.ZoneLayerInfoAdd(myZoneRepairInfoLayerZone)
                                    End If
                                End If

                            End If
                        Else
                            ' A slave with no master name at all is only collected here; this
                            ' method does not repair it.
                            If myZonesMerged_NoLongerExistingZones_HT.ContainsKey(myZone.Name) Then
                                myZoneRepairInfoLayerZone = DirectCast(myZonesMerged_NoLongerExistingZones_HT(myZone.Name), clsZoneRepairInfoLayerZone)
                                myZonesMerged_SlaveNoMaster.Add(myZoneRepairInfoLayerZone)
                            End If
                        End If

                End Select

            Next
        Next

        ' The lookup table is needed only while grouping. The groups themselves survive in
        ' myZonesMerged_StartAndNoLongerExisting.
        myZonesMergedAllHT.Clear()
        myZonesMergedAllHT = Nothing

        ' Example: slaves A (layer 1), B and C (layer 2) all name a missing zone "X". The report
        ' lists them under "X". A becomes a MASTER with an empty master name, and B and C become
        ' SLAVEs with MasterZone "A".
        If myZonesMerged_StartAndNoLongerExisting.Count > 0 Then
            '1. ausgabe der no longer existing zones die als startzone gesetzt wurden
            '   aus der alle no longer zones manuell dastehen diese rauworfen, der rest bleibt als master.
            '   der zweite möglichche fehler ist dass ein no longer existing zones als master zone gesetzt ist.
            '   d.h. 
            '   - also manuelles problem für alle merged zones, welche no longer exitierten
            '   - no longer existring zones die eine Manster setzten sind here ok. werden von der routine zuvor bearbeitet

            Call MakeNewSection(myZonesMerged_NoLongerExistingZonesSB, False)
            myZonesMerged_NoLongerExistingZonesSB.Append("The following zones are set to be merged with a no longer existing zone.")
            myZonesMerged_NoLongerExistingZonesSB.Append(vbNewLine.ToString())
            myZonesMerged_NoLongerExistingZonesSB.Append("The remaining existing zones will be kept in the merge and the no longer existing zone will be removed from the merge.")
            myZonesMerged_NoLongerExistingZonesSB.Append(vbNewLine.ToString())
            myZonesMerged_NoLongerExistingZonesSB.Append(vbNewLine.ToString())

            For k = 0 To myZonesMerged_StartAndNoLongerExisting.Count - 1
                myZoneRepairInfo = DirectCast(myZonesMerged_StartAndNoLongerExisting.Item(k), clsZoneRepairInfo)
                ' Each group is created together with its first member, so every group here has at
                ' least one member.
                If myZoneRepairInfo.ZoneLayerInfoCount >= 1 Then
                    myZonesMerged_NoLongerExistingZonesSB.Append("- No longer existing zone ")
                    myZonesMerged_NoLongerExistingZonesSB.Append("""")
                    myZonesMerged_NoLongerExistingZonesSB.Append(myZoneRepairInfo.ZoneName)
                    myZonesMerged_NoLongerExistingZonesSB.Append("""")
                    myZonesMerged_NoLongerExistingZonesSB.Append(vbNewLine.ToString())

                    'erste layerinfo setzen
                    myMasterZoneRepairInfoLayerZone = myZoneRepairInfo(0)

                    myMasterZoneRepairInfoLayerZone.Zone.ZoneType = eZoneType.MASTER
                    ' Clearing the master name makes the promoted zone a standalone master instead
                    ' of one still pointing at the missing zone.
                    myMasterZoneRepairInfoLayerZone.Zone.MasterZone = ""
                    If Not myMasterZoneRepairInfoLayerZone Is Nothing Then
                        ' Lists every member, including the new master at j = 0. Only members
                        ' after the first are re-pointed.
                        For j = 0 To myZoneRepairInfo.ZoneLayerInfoCount - 1
                            myZoneRepairInfoLayerZone = myZoneRepairInfo(j)
                            myZonesMerged_NoLongerExistingZonesSB.Append(mySpace.ToString())
                            myZonesMerged_NoLongerExistingZonesSB.Append("- ")

                            myZonesMerged_NoLongerExistingZonesSB.Append(myZoneRepairInfoLayerZone.ToString())

                            If j > 0 Then
                                myZoneRepairInfoLayerZone.Zone.ZoneType = eZoneType.SLAVE
                                ' Builds a string equal to the new master's name. Each remaining
                                ' member now refers to a zone that exists, so it passes the
                                ' phase-two check on a later run.
                                myZoneRepairInfoLayerZone.Zone.MasterZone = New String(CType(myMasterZoneRepairInfoLayerZone.Zone.Name, Char()))
                            End If

                            myZonesMerged_NoLongerExistingZonesSB.Append(vbNewLine.ToString())
                        Next
                    End If
                End If
            Next

            myZonesMerged_NoLongerExistingZonesSB.Append(vbNewLine.ToString())
            myZonesMerged_NoLongerExistingZonesSB.Append("Please review the merged zones in your project, whether they are merged with the correct zones after this correction.")
            myZonesMerged_NoLongerExistingZonesSB.Append(vbNewLine.ToString())
            myZonesMerged_NoLongerExistingZonesSB.Append(vbNewLine.ToString())
        End If

        ' This builder is non-empty only when the block above ran, since nothing else writes to
        ' it.
        If myZonesMerged_NoLongerExistingZonesSB.ToString().Length > 0 Then
            Call MakeNewSection(pStringBuilder, False)
            pStringBuilder.Append(myZonesMerged_NoLongerExistingZonesSB.ToString())
            pStringBuilder.Append(vbNewLine.ToString())
            pStringBuilder.Append("Please review all merged zones in your project, if they are merged with the correct zones.")
            pStringBuilder.Append(vbNewLine.ToString())

            ' The step counts as a correction only when at least one group was rebuilt.
            pOutCorrectionsDoneThisStep = True
        End If

        ' Merge membership changed, so a repair here also requests clearing adjacencies and
        ' rebuilding the project tree. The ORs keep any True already set by earlier steps.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
        pOutClearAdjacenciesRebuildProjectTree = pOutClearAdjacenciesRebuildProjectTree Or pOutCorrectionsDoneThisStep
    End Sub


    ''' <summary>
    ''' Reports zone-activity mapping errors collected elsewhere and does not change any zone
    ''' itself. Only entries with non-empty activity text are listed, each with its layer, zone,
    ''' original building type and activity. A new building type is added when the type changed.
    ''' </summary>
    Private Sub RepairFile_Zones_Activities(ByRef pZoneActivityMapErrors As clsZoneActivityMapErrorList, _
                                            ByRef pStringBuilder As System.Text.StringBuilder, _
                                            ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                            ByRef pOutCorrectionsDone As Boolean, _
                                            ByRef pOutCorrectionsDoneThisStep As Boolean)

        Dim myBuildingTypeHasChanged As Boolean = False
        ' Becomes True once at least one entry is listed. It decides whether a section is written
        ' and whether the step flag is set.
        Dim myZoneActivityError_Notified As Boolean = False

        Dim myZoneActivityMapError As clsZoneActivityMapError
        Dim myZoneActivityErrors As System.Text.StringBuilder

        Dim mySpace As String = New String(" ", 4)

        myBuildingTypeHasChanged = False
        myZoneActivityError_Notified = False
        ' Collects the per-zone lines so the section header can be written above them only when at
        ' least one entry qualifies.
        myZoneActivityErrors = New System.Text.StringBuilder()

        pOutCorrectionsDoneThisStep = False

        If pZoneActivityMapErrors.Count > 0 Then
            '1. find out if a building type change was enforced
            '2. create the error list, separating buildingtype changes and zoneactivity wrong messages

            For i As Integer = 0 To pZoneActivityMapErrors.Count - 1
                myZoneActivityMapError = pZoneActivityMapErrors.Item(i)

                'only output zones and related errors for zones which have an zone activity number (from previous SBEM Version)
                If myZoneActivityMapError.ZoneActivity <> "" Then
                    myZoneActivityError_Notified = True

                    myZoneActivityErrors.Append("Layer ")
                    ' The entry supplies the layer number and zone name directly; no layer or zone
                    ' objects are consulted.
                    myZoneActivityErrors.Append(myZoneActivityMapError.LayerNumber)
                    myZoneActivityErrors.Append(" - Zone """)
                    myZoneActivityErrors.Append(myZoneActivityMapError.ZoneName)
                    myZoneActivityErrors.Append(""":")
                    myZoneActivityErrors.Append(vbNewLine.ToString())

                    myZoneActivityErrors.Append(mySpace)
                    myZoneActivityErrors.Append("Original Building Type: """)
                    myZoneActivityErrors.Append(myZoneActivityMapError.ZoneBuildingType)
                    myZoneActivityErrors.Append("""")
                    myZoneActivityErrors.Append(vbNewLine.ToString())

                    myZoneActivityErrors.Append(mySpace)
                    myZoneActivityErrors.Append("Original Zone Activity:""")
                    myZoneActivityErrors.Append(myZoneActivityMapError.ZoneActivity)
                    myZoneActivityErrors.Append("""")
                    myZoneActivityErrors.Append(vbNewLine.ToString())
                    ' A building type change counts only when both the old and new types are
                    ' non-empty and differ. A blank on either side adds no line. Example: old "A",
                    ' new "B" adds a "New Building Type" line and switches the closing sentence.
                    If myZoneActivityMapError.ZoneBuildingType <> "" AndAlso _
                       myZoneActivityMapError.ZoneBuildingTypeNew <> "" AndAlso _
                       myZoneActivityMapError.ZoneBuildingType <> myZoneActivityMapError.ZoneBuildingTypeNew Then

                        myBuildingTypeHasChanged = True

                        myZoneActivityErrors.Append(mySpace)
                        myZoneActivityErrors.Append("New Building Type: """)
                        myZoneActivityErrors.Append(myZoneActivityMapError.ZoneBuildingTypeNew)
                        myZoneActivityErrors.Append("""")
                        myZoneActivityErrors.Append(vbNewLine.ToString())
                    End If

                End If
            Next


            If myZoneActivityError_Notified Then
                '1. if warning has to be given output pStringBuilder for the error message
                pOutCorrectionsDoneThisStep = True

                ' MakeNewSection is called on pStringBuilder only after it is known that at least
                ' one entry will be listed.
                Call MakeNewSection(pStringBuilder, True)
                pStringBuilder.Append("In the following zones the entered zone activities are no longer defined or an error occured during mapping from an old to the current SBEM version:")

                pStringBuilder.Append(vbNewLine.ToString())
                pStringBuilder.Append(vbNewLine.ToString())

                pStringBuilder.Append(myZoneActivityErrors.ToString())

                pStringBuilder.Append(vbNewLine.ToString())

                ' The closing sentence is chosen once for the whole list. If any listed zone
                ' changed building type, the sentence also mentions building types.
                If myBuildingTypeHasChanged = False Then
                    pStringBuilder.Append("In these zones the Zone Activity was reset to blank.")
                Else
                    pStringBuilder.Append("In these zones the Zone Activity was reset to blank and Zone Building Types were changed.")
                End If
                pStringBuilder.Append(vbNewLine.ToString())
                pStringBuilder.Append("For a successfull calculation you have to select a suitable zone activity.")
                pStringBuilder.Append(vbNewLine.ToString())

            End If
        End If

        ' This step does not touch the adjacency flag, since no zone geometry or merge data is
        ' changed.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub

    ''' <summary>
    ''' Finds zones whose activity number is set while the activity text is blank, lists them, and
    ''' resets both fields. All layers are scanned first and resets happen only while writing the
    ''' list. The list therefore reflects the zones' state before any change.
    ''' </summary>
    Private Sub RepairFile_Zones_Activities_Number_Set_Text_Blank(ByRef pLayers As Collection, _
                                                   ByRef pStringBuilder As System.Text.StringBuilder, _
                                                   ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                   ByRef pOutCorrectionsDone As Boolean, _
                                                   ByRef pOutCorrectionsDoneThisStep As Boolean)

        Dim myLayer As clsLayer
        Dim myZone As clsZone

        Dim myZoneRepairInfoLayerZone As clsZoneRepairInfoLayerZone
        Dim myZoneRepairInfoLayerZoneAll As ArrayList
        Dim myZoneRepairInfoLayerZoneFound As clsZoneRepairInfoLayerZone

        pOutCorrectionsDoneThisStep = False

        ' Holds layer/zone pairs so each report line can show the layer number next to the zone
        ' name.
        myZoneRepairInfoLayerZoneAll = New ArrayList()
        For i As Integer = 1 To pLayers.Count
            myLayer = CType(pLayers.Item(i), clsLayer)

            For j As Integer = 0 To myLayer.Zones.Count - 1
                myZone = DirectCast(myLayer.Zones.Item(j), clsZone)

                ' Which zones qualify is decided entirely by the zone's own property; this method
                ' only acts on the result.
                If myZone.IsZoneActivity_Number_Defined_Text_Blank Then
                    myZoneRepairInfoLayerZone = New clsZoneRepairInfoLayerZone(myLayer, myZone)
                    myZoneRepairInfoLayerZoneAll.Add(myZoneRepairInfoLayerZone)
                End If
            Next
        Next

        If myZoneRepairInfoLayerZoneAll.Count > 0 Then
            'Szenario 1: Zone activity number is set but text blank.

            '1. if warning has to be given output pStringBuilder for the error message
            Call MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("In the following zones the entered zone activities are corrupt:")
            pStringBuilder.Append(vbNewLine.ToString())
            pStringBuilder.Append(vbNewLine.ToString())

            For i As Integer = 0 To myZoneRepairInfoLayerZoneAll.Count - 1
                myZoneRepairInfoLayerZoneFound = DirectCast(myZoneRepairInfoLayerZoneAll.Item(i), clsZoneRepairInfoLayerZone)
                pStringBuilder.Append("Layer ")
                pStringBuilder.Append(myZoneRepairInfoLayerZoneFound.Layer.LayerNumber)
                pStringBuilder.Append(" - Zone """)
                pStringBuilder.Append(myZoneRepairInfoLayerZoneFound.Zone.Name)
                pStringBuilder.Append("""")
                pStringBuilder.Append(vbNewLine.ToString())

                ' Text and number are cleared together so both fields agree on an empty activity,
                ' which the report asks the user to choose again.
                myZoneRepairInfoLayerZoneFound.Zone.ZoneActivity = ""
                myZoneRepairInfoLayerZoneFound.Zone.ZoneActivityNumber = 0

            Next

            pStringBuilder.Append(vbNewLine.ToString())
            pStringBuilder.Append("In these zones the Zone Activity will be reset to blank.")
            pStringBuilder.Append(vbNewLine.ToString())
            pStringBuilder.Append("For a successfull calculation you have to select a suitable zone activity.")
            pStringBuilder.Append(vbNewLine.ToString())

            ' Set only when at least one zone was reset; an empty scan leaves the caller's flags
            ' as they were.
            pOutCorrectionsDoneThisStep = True
        End If

        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub

    ''' <summary>
    ''' Checks each construction in the global settings list chosen by pConstructionList for
    ''' properties whose definitions no longer exist. It lists the construction with each missing
    ''' value and switches it to manual data entry. Findings go into a local StringBuilder, so the
    ''' header is written only when at least one construction is affected.
    ''' </summary>
    Private Sub RepairFile_No_Longer_Defined_Constructions(ByRef pConstructions As clsConstructions, _
                                       ByVal pConstructionList As basConst.eConstructionsList, _
                                       ByRef pStringBuilder As System.Text.StringBuilder, _
                                       ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                       ByRef pOutCorrectionsDone As Boolean, _
                                       ByRef pOutCorrectionsDoneThisStep As Boolean)

        Dim myConstruction As clsConstruction
        Dim myConstructionHeader As String = ""
        Dim myConstructionName As String = ""
        Dim myConstructionItems As ArrayList = Nothing
        Dim myErrorListSB As System.Text.StringBuilder
        Dim mySpace As String = New String(" ", 4)

        pOutCorrectionsDoneThisStep = False

        ' pConstructionList must be one of the six handled values. Any other value leaves
        ' myConstructionItems as Nothing, and the loop below then fails on Count.
        Select Case pConstructionList
            Case eConstructionsList.eConstructionsList_WallExternalConstructions
                myConstructionHeader = "No longer defined external wall constructions detected in project file:"
                myConstructionName = "External wall construction"
                myConstructionItems = basGlobalSettings.WallExternalConstructions.Constructions

            Case eConstructionsList.eConstructionsList_WallInternalConstructions
                myConstructionHeader = "No longer defined internal wall constructions detected in project file:"
                myConstructionName = "Internal wall construction"
                myConstructionItems = basGlobalSettings.WallInternalConstructions.Constructions

            Case eConstructionsList.eConstructionsList_RoofExternalConstructions
                myConstructionHeader = "No longer defined roof constructions detected in project file:"
                myConstructionName = "Roof construction"
                myConstructionItems = basGlobalSettings.RoofExternalConstructions.Constructions

            Case eConstructionsList.eConstructionsList_FloorCeilingExternalConstructions
                myConstructionHeader = "No longer defined external floor/ceiling constructions detected in project file:"
                myConstructionName = "External floor/ceiling construction"
                myConstructionItems = basGlobalSettings.FloorCeilingExternalConstructions.Constructions

            Case eConstructionsList.eConstructionsList_FloorCeilingInternalConstructions
                myConstructionHeader = "No longer defined internal floor/ceiling constructions detected in project file:"
                myConstructionName = "Internal floor/ceiling construction"
                myConstructionItems = basGlobalSettings.FloorCeilingInternalConstructions.Constructions

            Case eConstructionsList.eConstructionsList_DoorConstructions
                myConstructionHeader = "No longer defined door constructions detected in project file:"
                myConstructionName = "Door construction"
                myConstructionItems = basGlobalSettings.DoorConstructions.Constructions

        End Select


        myErrorListSB = New System.Text.StringBuilder()
        ' Iterates the list taken from basGlobalSettings above, not the pConstructions argument.
        For i As Integer = 0 To myConstructionItems.Count - 1
            myConstruction = CType(myConstructionItems.Item(i), clsConstruction)

            Dim myAnyDefinitionRemoved As Boolean = False

            ' Each check is read once into a local. The same value then decides both whether the
            ' construction is listed and which detail lines appear.
            Dim myCategory_IsStillDefined As Boolean = myConstruction.Category_IsStillDefined
            Dim myLibrary_IsStillDefined As Boolean = myConstruction.Library_IsStillDefined
            Dim mySector_IsStillDefined As Boolean = myConstruction.Sector_IsStillDefined
            Dim myConstructionDate_IsStillDefined As Boolean = myConstruction.ConstructionDate_IsStillDefined
            Dim myConstructionType_IsStillDefined As Boolean = myConstruction.ConstructionType_IsStillDefined

            ' The ORs make any single False mark the construction. Example: only the sector is
            ' undefined, so the construction is listed with just the "Sector" line.
            myAnyDefinitionRemoved = myAnyDefinitionRemoved Or myCategory_IsStillDefined = False
            myAnyDefinitionRemoved = myAnyDefinitionRemoved Or myLibrary_IsStillDefined = False
            myAnyDefinitionRemoved = myAnyDefinitionRemoved Or mySector_IsStillDefined = False
            myAnyDefinitionRemoved = myAnyDefinitionRemoved Or myConstructionDate_IsStillDefined = False
            myAnyDefinitionRemoved = myAnyDefinitionRemoved Or myConstructionType_IsStillDefined = False

            If myAnyDefinitionRemoved Then

                'settings are changed therefore we tell it to user so he can check why and eventually reset some settings which have become invalid/not-available.
                myErrorListSB.Append(myConstructionName)
                myErrorListSB.Append(" """)
                myErrorListSB.Append(myConstruction.Name)
                myErrorListSB.Append("""")
                myErrorListSB.Append(vbNewLine.ToString())

                If myCategory_IsStillDefined = False Then
                    myErrorListSB.Append(mySpace.ToString())
                    myErrorListSB.Append("- No longer defined Category: """)
                    myErrorListSB.Append(myConstruction.Category)
                    myErrorListSB.Append("""")
                    myErrorListSB.Append(vbNewLine.ToString())
                End If

                If myLibrary_IsStillDefined = False Then
                    myErrorListSB.Append(mySpace.ToString())
                    myErrorListSB.Append("- No longer defined Library: """)
                    myErrorListSB.Append(myConstruction.Library)
                    myErrorListSB.Append("""")
                    myErrorListSB.Append(vbNewLine.ToString())
                End If

                If mySector_IsStillDefined = False Then
                    myErrorListSB.Append(mySpace.ToString())
                    myErrorListSB.Append("- No longer defined Sector: """)
                    myErrorListSB.Append(myConstruction.Sector)
                    myErrorListSB.Append("""")
                    myErrorListSB.Append(vbNewLine.ToString())
                End If

                If myConstructionDate_IsStillDefined = False Then
                    myErrorListSB.Append(mySpace.ToString())
                    myErrorListSB.Append("- No longer defined Date: """)
                    myErrorListSB.Append(myConstruction.ConstructionDate)
                    myErrorListSB.Append("""")
                    myErrorListSB.Append(vbNewLine.ToString())
                End If

                If myConstructionType_IsStillDefined = False Then
                    myErrorListSB.Append(mySpace.ToString())
                    myErrorListSB.Append("- No longer defined Construction Type: """)
                    myErrorListSB.Append(myConstruction.ConstructionType)
                    myErrorListSB.Append("""")
                    myErrorListSB.Append(vbNewLine.ToString())
                End If

                'in either case, if entry mode was related to one of the properties removed, we should set user input in manual mode
                If myConstruction.DataEntryMode <> eConstructionOrGlassEntry.Manually Then
                    myConstruction.DataEntryMode = eConstructionOrGlassEntry.Manually
                End If
            End If
        Next


        ' Written as a warning only: execution continues, and the section appears only when at
        ' least one construction was listed.
        If myErrorListSB.ToString().Length > 0 Then
            'only output warning message and not stop excecution.
            Call MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append(myConstructionHeader)
            pStringBuilder.Append(vbNewLine.ToString())
            pStringBuilder.Append("For these constructions the entry mode will be changed to ""Enter Manually"".")
            pStringBuilder.Append(vbNewLine.ToString())
            pStringBuilder.Append(vbNewLine.ToString())
            pStringBuilder.Append(myErrorListSB.ToString())

            pStringBuilder.Append(vbNewLine.ToString())
            pStringBuilder.Append("Please select new settings for the no-longer defined items listed above.")
            pStringBuilder.Append(vbNewLine.ToString())

        End If

        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub


    ''' <summary>
    ''' Does for glass types what the construction step does for constructions. It works on the
    ''' fixed global list basGlobalSettings.GlassTypes.GlassTypes and checks seven properties
    ''' instead of five.
    ''' </summary>
    Private Sub RepairFile_No_Longer_Defined_GlassTypes(ByRef pGlassTypes As clsGlassTypes, _
                                           ByRef pStringBuilder As System.Text.StringBuilder, _
                                           ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                           ByRef pOutCorrectionsDone As Boolean, _
                                           ByRef pOutCorrectionsDoneThisStep As Boolean)

        Dim myGlassType As clsGlassType
        Dim myGlassHeader As String = ""
        Dim myGlassTypeName As String = ""
        Dim myGlassTypeItems As ArrayList = Nothing
        Dim myErrorListSB As System.Text.StringBuilder
        Dim mySpace As String = New String(" ", 4)

        pOutCorrectionsDoneThisStep = False

        myGlassHeader = "No longer defined glass types detected in project file:"
        myGlassTypeName = "Glass Type"
        myGlassTypeItems = basGlobalSettings.GlassTypes.GlassTypes


        myErrorListSB = New System.Text.StringBuilder()
        For i As Integer = 0 To myGlassTypeItems.Count - 1
            myGlassType = CType(myGlassTypeItems.Item(i), clsGlassType)

            Dim myAnyDefinitionRemoved As Boolean = False

            ' Each check is read once, so the listing decision and the detail lines use the same
            ' value.
            Dim myGlazing_IsStillDefined As Boolean = myGlassType.Glazing_IsStillDefined
            Dim myFrameMaterial_IsStillDefined As Boolean = myGlassType.FrameMaterial_IsStillDefined
            Dim myFrame_IsStillDefined As Boolean = myGlassType.Frame_IsStillDefined
            Dim myGlazingDate_IsStillDefined As Boolean = myGlassType.GlazingDate_IsStillDefined
            Dim myPanes_IsStillDefined As Boolean = myGlassType.Panes_IsStillDefined
            Dim myCoating_IsStillDefined As Boolean = myGlassType.Coating_IsStillDefined
            Dim myMaterial_IsStillDefined As Boolean = myGlassType.Material_IsStillDefined

            ' Any single undefined property marks the glass type. Example: only the coating is
            ' undefined, so one "Coating" line is written under the glass type's name.
            myAnyDefinitionRemoved = myAnyDefinitionRemoved Or myGlazing_IsStillDefined = False
            myAnyDefinitionRemoved = myAnyDefinitionRemoved Or myFrameMaterial_IsStillDefined = False
            myAnyDefinitionRemoved = myAnyDefinitionRemoved Or myFrame_IsStillDefined = False
            myAnyDefinitionRemoved = myAnyDefinitionRemoved Or myGlazingDate_IsStillDefined = False
            myAnyDefinitionRemoved = myAnyDefinitionRemoved Or myPanes_IsStillDefined = False
            myAnyDefinitionRemoved = myAnyDefinitionRemoved Or myCoating_IsStillDefined = False
            myAnyDefinitionRemoved = myAnyDefinitionRemoved Or myMaterial_IsStillDefined = False

            If myAnyDefinitionRemoved Then
                'settings are changed therefore we tell it to user so he can check why and eventually reset some settings which have become invalid/not-available.
                myErrorListSB.Append(myGlassTypeName)
                myErrorListSB.Append(" """)
                myErrorListSB.Append(myGlassType.Name)
                myErrorListSB.Append("""")
                myErrorListSB.Append(vbNewLine.ToString())

                If myGlazing_IsStillDefined = False Then
                    myErrorListSB.Append(mySpace.ToString())
                    myErrorListSB.Append("- No longer defined Glazing: """)
                    myErrorListSB.Append(myGlassType.Glazing)
                    myErrorListSB.Append("""")
                    myErrorListSB.Append(vbNewLine.ToString())
                End If

                If myFrameMaterial_IsStillDefined = False Then
                    myErrorListSB.Append(mySpace.ToString())
                    myErrorListSB.Append("- No longer defined Frame Material: """)
                    myErrorListSB.Append(myGlassType.FrameMaterial)
                    myErrorListSB.Append("""")
                    myErrorListSB.Append(vbNewLine.ToString())
                End If

                If myFrame_IsStillDefined = False Then
                    myErrorListSB.Append(mySpace.ToString())
                    myErrorListSB.Append("- No longer defined Frame: """)
                    myErrorListSB.Append(myGlassType.Frame)
                    myErrorListSB.Append("""")
                    myErrorListSB.Append(vbNewLine.ToString())
                End If

                If myGlazingDate_IsStillDefined = False Then
                    myErrorListSB.Append(mySpace.ToString())
                    myErrorListSB.Append("- No longer defined Date: """)
                    myErrorListSB.Append(myGlassType.GlazingDate)
                    myErrorListSB.Append("""")
                    myErrorListSB.Append(vbNewLine.ToString())
                End If

                If myPanes_IsStillDefined = False Then
                    myErrorListSB.Append(mySpace.ToString())
                    myErrorListSB.Append("- No longer defined Panes: """)
                    myErrorListSB.Append(myGlassType.Panes)
                    myErrorListSB.Append("""")
                    myErrorListSB.Append(vbNewLine.ToString())
                End If

                If myCoating_IsStillDefined = False Then
                    myErrorListSB.Append(mySpace.ToString())
                    myErrorListSB.Append("- No longer defined Coating: """)
                    myErrorListSB.Append(myGlassType.Coating)
                    myErrorListSB.Append("""")
                    myErrorListSB.Append(vbNewLine.ToString())
                End If

                If myMaterial_IsStillDefined = False Then
                    myErrorListSB.Append(mySpace.ToString())
                    myErrorListSB.Append("- No longer defined Material: """)
                    myErrorListSB.Append(myGlassType.Material)
                    myErrorListSB.Append("""")
                    myErrorListSB.Append(vbNewLine.ToString())
                End If

                ' Only glass types with at least one missing definition switch to manual entry;
                ' the rest keep their mode.
                If myGlassType.DataEntryMode <> eConstructionOrGlassEntry.Manually Then
                    myGlassType.DataEntryMode = eConstructionOrGlassEntry.Manually
                End If
            End If
        Next


        ' A section is added only when at least one glass type was listed.
        If myErrorListSB.ToString().Length > 0 Then
            'If one of the items is not defined any longer, inform user and show message that he must recheck his input.
            Call MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append(myGlassHeader)
            pStringBuilder.Append(vbNewLine.ToString())
            pStringBuilder.Append("For these glass types the entry mode will be changed to ""Enter Manually"".")
            pStringBuilder.Append(vbNewLine.ToString())
            pStringBuilder.Append(vbNewLine.ToString())
            pStringBuilder.Append(myErrorListSB.ToString())

            pStringBuilder.Append(vbNewLine.ToString())
            pStringBuilder.Append("Please select new settings for the no-longer defined items listed above.")
            pStringBuilder.Append(vbNewLine.ToString())
        End If

        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub

    ''' <summary>
    ''' Checks the zone unique IDs across all layers for duplicates or values below 999. If either
    ''' is found, all zones are renumbered and the global next-zone-ID counter is reset. The report
    ''' then asks for a new calculation.
    ''' </summary>
    Private Sub RepairFile_Zones_Risk_Of_Overheating(ByRef pLayers As Collection, _
                                                    ByRef pStringBuilder As System.Text.StringBuilder, _
                                                    ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                    ByRef pOutCorrectionsDone As Boolean, _
                                                    ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim myZoneId As Integer
        ' Starts True and is only ever ANDed, so one low ID anywhere keeps it False.
        Dim myZoneId_OK As Boolean = True
        Dim myZoneId_NOTUNIQUE_FOUND As Boolean = False

        pOutCorrectionsDoneThisStep = False

        'check if all zoneids are ok
        Dim myUniqueZoneIDHT As Hashtable = New Hashtable

        For i As Integer = 1 To pLayers.Count
            Dim myLayer As clsLayer

            myLayer = CType(pLayers.Item(i), clsLayer)

            For j As Integer = 0 To myLayer.Zones.Count - 1
                Dim myZone As clsZone

                myZone = CType(myLayer.Zones.Item(j), clsZone)

                myZoneId = myZone.UniqueID

                ' The first occurrence of an ID is recorded, and any later one flags a duplicate.
                ' The scan continues so the lower bound is still checked on every zone.
                If Not myUniqueZoneIDHT.ContainsKey(myZoneId) Then
                    myUniqueZoneIDHT.Add(myZoneId, "")
                Else
                    myZoneId_NOTUNIQUE_FOUND = True
                End If

                ' Example: IDs 1000, 1002 and 500 leave no duplicate but make this False. IDs 1000
                ' and 1000 pass this check but set the duplicate flag.
                myZoneId_OK = myZoneId_OK And myZone.UniqueID >= 999
            Next
        Next

        ' Either problem alone triggers the renumbering of every zone, not just the offending
        ' ones.
        If myZoneId_OK = False Or myZoneId_NOTUNIQUE_FOUND = True Then
            'repair IDs (sort is not necessary for ROOH, but no IDs stay the same.
            basGlobal.UNIQUEID_REPAIR_Renumber_UniqueIDs_Zones_NEW_RiskOfOverheating(pLayers)
            ' Must run after renumbering, because the next ID is derived from the renumbered
            ' layers.
            basGlobal.g_GlobalNumberID_ZONE = basGlobal.UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_Zones(pLayers)

            pOutCorrectionsDoneThisStep = True

            Call MakeNewSection(pStringBuilder, True)
            ' Only the rerun advice is written; the affected zones and their old IDs are not
            ' listed.
            pStringBuilder.Append("Please run a new SBEM calculation to get correct results for overheating risk.")
            pStringBuilder.Append(vbNewLine.ToString())

        End If

        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub
    ''' <summary>
    ''' Writes two report lines: the value name at a 12-space indent and the value at a 16-space
    ''' indent. The value is formatted with exactly four decimals and printed as passed, without
    ''' scaling. Example: 0.25 becomes "0.2500" and 12.5 becomes "12.5000".
    ''' </summary>
    Private Sub RepairFile_Correct_Manual_Surface_Adjacencies_OutputPercentageValue(ByRef pStringBuilder As System.Text.StringBuilder, _
                                                                                    ByVal pValueName As String, _
                                                                                    ByVal pValueValue As Single)

        Dim myFormat As String = "0.0000"
        ' Indent unit: three copies precede the name line and four precede the value line, nesting
        ' the value under its name.
        Dim space4 As String = New String(" "c, 4)

        pStringBuilder.Append(space4)
        pStringBuilder.Append(space4)
        pStringBuilder.Append(space4)
        pStringBuilder.Append("- ")
        pStringBuilder.Append(pValueName)
        pStringBuilder.Append(vbNewLine.ToString())

        pStringBuilder.Append(space4)
        pStringBuilder.Append(space4)
        pStringBuilder.Append(space4)
        pStringBuilder.Append(space4)
        pStringBuilder.Append("- Original entered value: ")
        pStringBuilder.Append(Format(pValueValue, myFormat))
        pStringBuilder.Append(vbNewLine.ToString())
    End Sub

End Module
