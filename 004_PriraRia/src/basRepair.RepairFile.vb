' Runs a fixed sequence of load-time repair steps over a project's layers, zones, global type
' lists and settings, and collects a readable report of every problem found or corrected in one
' shared StringBuilder. The three steps defined here share one contract: each takes the report
' builder plus ByRef flags, resets its this-step flag, writes a report section only when it acts,
' and ORs its this-step result into the running corrections-done and errors-relevant totals.
' RepairFile calls the steps in order and copies the this-step flag after selected steps to decide
' whether adjacencies must be cleared or the project tree rebuilt. It also accumulates a separate
' result flag across the zone-structure steps. At the end it publishes the report through globals,
' shows it in a report form and, when the version number is below 58, recomputes surface polygons,
' adjacencies and perimeter defaults.
Option Strict Off
Option Explicit On

Imports PriraRia.ProcessCaller
Imports System.IO

Partial Module basRepair

    ''' <summary>
    ''' Reports whether any zone still holds an adjacency that names a zone missing from the current
    ''' layers. It only reports the problem and raises a flag; it removes nothing. The caller uses
    ''' the flag to clear all adjacencies and rebuild the tree in one pass, so no single stale
    ''' adjacency is repaired here.
    ''' </summary>
    Private Sub RepairFile_Adjacencies_Merges_Non_Existing_Zones(ByRef pLayers As Collection, _
                                                  ByRef pStringBuilder As Text.StringBuilder, _
                                                  ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                  ByRef pOutCorrectionsDone As Boolean, _
                                                  ByRef pOutCorrectionsDoneThisStep As Boolean, _
                                                  ByRef pOutClearAdjacenciesRebuildProjectTree As Boolean)

        Dim lAdjacencies As Collection
        Dim lFound As Boolean
        Dim lAdjacency As clsAdjacency
        Dim lAdjacencyValid As Boolean
        ' Used as a set of every zone name in the project. Only the keys are read, and each value
        ' is an empty string.
        Dim lZoneNames As Hashtable
        Dim lLayer As clsLayer
        Dim lZone As clsZone
        ' A flat list of all zones across all layers, so the scan below can stop at the first hit
        ' with a single Exit For.
        Dim lZones As ArrayList
        Dim lLayerIndex As Integer
        Dim lZoneIndex As Integer
        Dim lZoneIndexInner As Integer
        Dim lAdjacencyIndex As Integer

        ' Reset first so that, after the call, this flag reflects only this check and not an
        ' earlier step.
        pOutCorrectionsDoneThisStep = False

        lZoneNames = New Hashtable
        lZones = New ArrayList
        ' pLayers is a VB Collection and is indexed from 1, while each layer's Zones list is
        ' indexed from 0. Changing either loop bound shifts every zone by one.
        For lLayerIndex = 1 To pLayers.Count
            lLayer = pLayers(lLayerIndex)
            For lZoneIndex = 0 To lLayer.Zones.Count - 1
                lZone = lLayer.Zones.Item(lZoneIndex)
                lZones.Add(lZone)
                ' Hashtable.Add throws on a duplicate key, so the guard is needed. Zones that
                ' share a name across layers collapse into one entry, and the name still counts as
                ' existing.
                If lZoneNames.ContainsKey(lZone.Name) = False Then
                    lZoneNames.Add(lZone.Name, "")
                End If
            Next
        Next

        ' lFound becomes True at the first adjacency that refers to an unknown zone. After that,
        ' the remaining lists and zones are skipped.
        lFound = False

        lAdjacencyValid = False
        For lZoneIndexInner = 0 To lZones.Count - 1
            lZone = lZones(lZoneIndexInner)
            ' The two adjacency lists of a zone are checked in turn. The second list is read only
            ' if the first produced no hit.
            If lFound = False Then
                lAdjacencies = lZone.Adjacencies
                ' Zone adjacencies are a 1-based Collection, unlike the 0-based zone list above.
                For lAdjacencyIndex = 1 To lAdjacencies.Count
                    lAdjacency = lAdjacencies.Item(lAdjacencyIndex)
                    lAdjacencyValid = False
                    ' An empty name is ignored rather than treated as missing, so an adjacency
                    ' with a blank side never triggers the clear on its own.
                    If lAdjacency.ThisZoneName <> "" Then
                        ' Despite its name, this flag is True when a referenced zone does NOT
                        ' exist. For example, with zones "A" and "B", an adjacency "A" to "C" sets
                        ' it because "C" is not in the set.
                        lAdjacencyValid = lAdjacencyValid Or Not lZoneNames.ContainsKey(lAdjacency.ThisZoneName)
                    End If
                    If lAdjacency.AdjacentZoneName <> "" Then
                        lAdjacencyValid = lAdjacencyValid Or Not lZoneNames.ContainsKey(lAdjacency.AdjacentZoneName)
                    End If
                    ' The flag is set again for each adjacency, but lFound only ever moves from
                    ' False to True. A later adjacency that resolves cleanly cannot undo an
                    ' earlier hit.
                    If lAdjacencyValid Then
                        lFound = True
                    End If
                Next
            End If
            ' The very-close adjacencies go through the identical missing-name test. A stale
            ' reference in either list leads to the same outcome.
            If lFound = False Then
                lAdjacencies = lZone.VeryCloseAdjacencies
                For lAdjacencyIndex = 1 To lAdjacencies.Count
                    lAdjacency = lAdjacencies.Item(lAdjacencyIndex)
                    lAdjacencyValid = False
                    If lAdjacency.ThisZoneName <> "" Then
                        lAdjacencyValid = lAdjacencyValid Or Not lZoneNames.ContainsKey(lAdjacency.ThisZoneName)
                    End If
                    If lAdjacency.AdjacentZoneName <> "" Then
                        lAdjacencyValid = lAdjacencyValid Or Not lZoneNames.ContainsKey(lAdjacency.AdjacentZoneName)
                    End If
                    If lAdjacencyValid Then
                        lFound = True
                    End If
                Next
            End If
            ' Only the zone loop is left early. Any adjacency loop already started still runs to
            ' the end of its collection before control reaches here.
            If lFound Then
                Exit For
            End If
        Next

        ' One generic message is written no matter how many stale references exist. Which
        ' adjacency or zone triggered it is not recorded.
        If lFound = True Then
            Call MakeNewSection(pStringBuilder, False)
            pStringBuilder.Append("The project contains adjacencies for zones that no longer exist. The adjacencies have to be cleared.")
            pStringBuilder.Append(vbNewLine.ToString)

            pOutCorrectionsDoneThisStep = True
            ' This is only ever set to True, never back to False. The caller passes its
            ' accumulated result flag here, so a True set by an earlier zone step survives this
            ' call.
            pOutClearAdjacenciesRebuildProjectTree = True
        End If

        ' OR-merge keeps the totals from earlier steps. A step that finds nothing cannot clear a
        ' problem that another step reported.
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep

    End Sub

    ''' <summary>
    ''' Finds same-space surfaces of type Wall whose orientation option is Horizontal. It switches
    ''' each one to the degrees-based option in place and reports every change, grouped by layer and
    ''' zone.
    ''' </summary>
    Private Sub RepairFile_SurfacesSameSpace_Walls_No_Horizontal(ByRef pLayers As Collection, _
                                                     ByRef pStringBuilder As Text.StringBuilder, _
                                                     ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                     ByRef pOutCorrectionsDone As Boolean, _
                                                     ByRef pOutCorrectionsDoneThisStep As Boolean)

        ' A new builder is created for each zone, so a layer/zone header is written only for zones
        ' that actually had a surface changed.
        Dim lStringBuilderZoneSpecificSetpoints As Text.StringBuilder
        Dim lSurfaceSameSpaces As ArrayList
        Dim lLayer As clsLayer
        Dim lZone As clsZone
        Dim lSurface As clsSurfaceSameSpace
        Dim lLayerIndex As Integer
        Dim lZoneIndex As Integer
        Dim lSurfaceSameSpaceIndex As Integer
        Dim lStringBuilder As Text.StringBuilder
        Dim lTextLogTab As String

        lSurfaceSameSpaces = New ArrayList

        ' The tab prefix indents each surface line under its zone header in the report.
        lTextLogTab = TEXT_LOG_TAB_STRING

        lStringBuilder = New Text.StringBuilder

        ' Reset so that only corrections made by this check are reported back through the flag.
        pOutCorrectionsDoneThisStep = False

        For lLayerIndex = 1 To pLayers.Count
            lLayer = pLayers(lLayerIndex)
            For lZoneIndex = 0 To lLayer.Zones.Count - 1
                lZone = lLayer.Zones.Item(lZoneIndex)
                lStringBuilderZoneSpecificSetpoints = New Text.StringBuilder
                ' SurfacesSameSpace is indexed from 0 and read through the zone's
                ' SameSpaceSurfaceData.
                For lSurfaceSameSpaceIndex = 0 To lZone.SameSpaceSurfaceData.SurfacesSameSpace.Count - 1
                    lSurface = lZone.SameSpaceSurfaceData.SurfacesSameSpace(lSurfaceSameSpaceIndex)
                    ' Only the Wall plus Horizontal combination is changed. Other surface types
                    ' keep Horizontal, and walls with any other orientation option are left alone.
                    If lSurface.SurfaceType = clsSurfaceSameSpace.eSameSurfaceType.Wall AndAlso _
                        lSurface.OrientationOption = clsSurfaceSameSpace.eOrientationOption.Horizontal Then
                        ' The project data is changed during the scan, before any report is
                        ' written. The report below only describes changes that have already been
                        ' made.
                        lSurface.OrientationOption = clsSurfaceSameSpace.eOrientationOption.OrientationInDegress
                        lStringBuilderZoneSpecificSetpoints.Append(lTextLogTab)
                        lStringBuilderZoneSpecificSetpoints.Append("- Surface inside zone """)
                        lStringBuilderZoneSpecificSetpoints.Append(lSurface.Name)
                        lStringBuilderZoneSpecificSetpoints.Append("""")
                        lStringBuilderZoneSpecificSetpoints.Append(vbNewLine.ToString)
                    End If
                Next
                ' For example, one changed surface "S1" in zone "Office" on layer 2 produces a "-
                ' Layer 2 - Zone "Office":" line, followed by a tab-indented line naming "S1".
                If lStringBuilderZoneSpecificSetpoints.ToString.Length > 0 Then
                    lStringBuilder.Append("- Layer ")
                    lStringBuilder.Append(lLayer.LayerNumber)
                    lStringBuilder.Append(" - Zone """)
                    lStringBuilder.Append(lZone.Name)
                    lStringBuilder.Append(""":")
                    lStringBuilder.Append(vbNewLine.ToString)
                    lStringBuilder.Append(lStringBuilderZoneSpecificSetpoints.ToString)
                End If
            Next
        Next

        ' Text exists here only if at least one surface was changed, so an untouched project adds
        ' nothing to the report.
        If lStringBuilder.ToString.Length > 0 Then

            pOutCorrectionsDoneThisStep = True

            ' The explanation comes first, followed by a blank line and then the per-zone list
            ' built above.
            Call MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("There are zones, which have surfaces inside the zone of type ""Wall"", ")
            pStringBuilder.Append("where the oriention ""Horizontal"" is set, which is not allowed.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("For the affected surfaces inside the zones the option for orientation ")
            pStringBuilder.Append("was changed to ""Degrees from North (°)"".")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("Please check the orientation of the affected surfaces inside the zone ")
            pStringBuilder.Append("and change them if you wish.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append(lStringBuilder.ToString)

            pOutCorrectionsDoneThisStep = True

        End If

        ' The change is counted both as a correction and as an error relevant for calculation,
        ' because orientation takes part in the calculation.
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep

    End Sub
    ''' <summary>
    ''' Public, unlike the other two checks. It clears nothing itself. It writes the notice and
    ''' raises the this-step flag, and RepairFile reads that flag right after the call to decide
    ''' whether to clear adjacencies and rebuild the tree.
    ''' </summary>
    Public Sub RepairFile_Clear_Adjacencies_On_Old_Projects(ByRef pLayers As Collection, _
                                           ByRef pStringBuilder As Text.StringBuilder, _
                                           ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                           ByRef pOutCorrectionsDone As Boolean, _
                                           ByRef pOutCorrectionsDoneThisStep As Boolean)

        pOutCorrectionsDoneThisStep = False

        ' This tests g_VersionNumber, not the original-on-load version used by other gated steps.
        ' RepairFile tests the same threshold of 58 again at the end to recompute adjacencies and
        ' perimeter lengths.
        If g_VersionNumber < 58 Then

            Call MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("The project file was created with a prevous Carbon Checker version.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("The adjacencies have to be cleared.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("Please re-run the adjacency calculation and check the ")
            pStringBuilder.Append("calculated perimeter lengths for walls.")
            pStringBuilder.Append(vbNewLine.ToString)
            pOutCorrectionsDoneThisStep = True
        End If

        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep

    End Sub
    ''' <summary>
    ''' Checks if the project file needs to be repaired, e.g. if objects are not available in the current versions anymore, ...
    ''' </summary>
    Public Sub RepairFile(ByRef pLayers As Collection, _
                          ByRef pRootNode As TreeNode, _
                          ByRef pSelectedNode As TreeNode, _
                          ByVal pHVACTypeNoLongerSupportedList As ArrayList, _
ByRef pOutTreeViewRebuilded As Boolean, _
ByRef pOutUpdateZoneIntersectionsAfterLoad As Boolean, _
ByRef pZoneActivityMapErrors As clsZoneActivityMapErrorList)

        ' The Using block disposes the report form on every exit path, including when the Catch
        ' below rethrows. The same form instance is passed to the county step and later used to
        ' show the report.
        Using lfrmReportInformation As New frmReportInformation 'Report form

            ' The output flags are reset before any step runs, so values left by a previous load
            ' cannot leak into this one.
            pOutTreeViewRebuilded = False
            pOutUpdateZoneIntersectionsAfterLoad = False
            Call ResetProjectRepairInfosAvailable()

            Try
                ' One shared this-step flag is passed to every step in the same position. Whenever
                ' a decision depends on one particular step, its value is copied into an _Any_Step
                ' variable right after that step returns.
                Dim lNeedsRepairErrorsWhichNeedToBeRepaired As Boolean
                Dim lStringBuilder As Text.StringBuilder
                Dim lErrorsRelevantForCalculationFound As Boolean
                Dim lCorrectionsDone As Boolean
                Dim lErrorsRelevantForCalculationFound_Any_Step As Boolean
                Dim lCorrectionsDone_Any_Step As Boolean
                Dim lInvalidCharactersZones_Any_Step As Boolean
                Dim lInvalidCharactersZonesResult As Boolean
                Dim lAccreditationSchemes_Any_Step As Boolean
                Dim lCountys_Any_Step As Boolean
                Dim lClearAdjacenciesRebuildProjectTree_Any_Step As Boolean
                Dim lSurfacesSameSpace_Any_Step As Boolean
                ' Accumulated across the zone duplicate, merge, tree and adjacency steps. In the
                ' shown step it is only ever raised to True. If it ends True, the adjacencies are
                ' cleared and the tree is rebuilt with a full reset.
                Dim lResult As Boolean


                lCorrectionsDone = False
                lErrorsRelevantForCalculationFound = False
                lResult = False
                lNeedsRepairErrorsWhichNeedToBeRepaired = False
                lErrorsRelevantForCalculationFound_Any_Step = False
                lCorrectionsDone_Any_Step = False
                lInvalidCharactersZones_Any_Step = False
                lInvalidCharactersZonesResult = False
                lAccreditationSchemes_Any_Step = False
                lCountys_Any_Step = False
                lClearAdjacenciesRebuildProjectTree_Any_Step = False
                lSurfacesSameSpace_Any_Step = False

                ' All steps append to this one builder, so the order of calls below is also the
                ' order of sections in the report the user sees.
                lStringBuilder = New Text.StringBuilder

                Dim lOrgTypeOfAnalysis As String
                Dim lOrgWeatherZone As String

                ' Snapshots taken before the analysis-type and region steps run. The comparison
                ' after those steps needs the original values to detect a change and to name the
                ' old weather zone.
                lOrgTypeOfAnalysis = g_sTypeOfAnalysis
                lOrgWeatherZone = g_sWeatherZone

                Call RepairFile_EPBD_ASSETT_RATING(lStringBuilder, _
                                lCorrectionsDone, _
                                lErrorsRelevantForCalculationFound, _
                                lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' This step runs only when the current type of analysis is recognised by
                ' IsCalculationForIreland.
                If IsCalculationForIreland(g_sTypeOfAnalysis) Then
                    Call RepairFile_SBEM_v40c_No_Ireland(lStringBuilder, _
                                    lCorrectionsDone, _
                                    lErrorsRelevantForCalculationFound, _
                                    lNeedsRepairErrorsWhichNeedToBeRepaired)

                End If

                Call RepairFile_SBEM_v52d_TypeOfAnalysis_Wales_BuildingRegulations(lStringBuilder, _
                                lCorrectionsDone, _
                                lErrorsRelevantForCalculationFound, _
                                lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_SBEM_v52a_TypeOfAnalysis_No_Scotland(lStringBuilder, _
                                lCorrectionsDone, _
                                lErrorsRelevantForCalculationFound, _
                                lNeedsRepairErrorsWhichNeedToBeRepaired)


                Call RepairFile_No_Northern_Ireland(lStringBuilder, _
                                                        lCorrectionsDone, _
                                                        lErrorsRelevantForCalculationFound, _
                                                        lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' A note is written only when the type of analysis was changed to empty. The user
                ' is then told which weather zone to select again. A change to a non-empty value
                ' adds nothing here.
                If Not g_sTypeOfAnalysis = lOrgTypeOfAnalysis Then
                    If String.IsNullOrEmpty(g_sTypeOfAnalysis) Then
                        Call MakeNewSection(lStringBuilder, True)
                        lStringBuilder.Append(String.Format("The original selected weather zone was '{0}'.", lOrgWeatherZone))
                        lStringBuilder.Append(vbNewLine.ToString)
                        lStringBuilder.Append("Please select this weather zone after selecting the type of analysis if available.")
                        lStringBuilder.Append(vbNewLine.ToString)
                    End If
                End If
                ' The building type is checked after the type-of-analysis steps, so it is checked
                ' against any type of analysis those steps have just changed.
                Call RepairFile_Project_Settings_Invalid_BuildingType(lStringBuilder, _
                             lCorrectionsDone, _
                             lErrorsRelevantForCalculationFound, _
                             lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' Both of the following steps are gated on the version recorded when the file was
                ' loaded, not on the current g_VersionNumber.
                If g_VersionNumber_Original_On_Load < 34 Then
                    Call RepairFile_StageOfAnalysis_Ireland_BER(lStringBuilder, _
                                        lCorrectionsDone, _
                                        lErrorsRelevantForCalculationFound, _
                                        lNeedsRepairErrorsWhichNeedToBeRepaired)

                End If

                If g_VersionNumber_Original_On_Load < 34 Then
                    Call RepairFile_RelatedPartyDisclosure_COMBO(lStringBuilder, _
                                                    lCorrectionsDone, _
                                                    lErrorsRelevantForCalculationFound, _
                                                    lNeedsRepairErrorsWhichNeedToBeRepaired)
                End If

                Call RepairFile_Invalid_Characters_Project_Settings(lStringBuilder, _
                                         lCorrectionsDone, _
                                         lErrorsRelevantForCalculationFound, _
                                         lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Map_AccreditionScheme_SBEM_41c_to_41d(lStringBuilder, _
                                                     lCorrectionsDone, _
                                                     lErrorsRelevantForCalculationFound, _
                                                     lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' Copies the this-step result of the accreditation mapping step just before the
                ' predefined-schemes step runs. That step receives the copy as its extra argument.
                lAccreditationSchemes_Any_Step = lNeedsRepairErrorsWhichNeedToBeRepaired

                Call RepairFile_Predefined_Accreditation_Schemes(lStringBuilder, _
                                                     lCorrectionsDone, _
                                                     lErrorsRelevantForCalculationFound, _
                                                     lNeedsRepairErrorsWhichNeedToBeRepaired, _
                                                     lAccreditationSchemes_Any_Step)

                lCountys_Any_Step = lNeedsRepairErrorsWhichNeedToBeRepaired

                ' The report form is passed into this step as well, unlike the other steps.
                Call RepairFile_Predefined_Countys(lStringBuilder, _
                                                    lCorrectionsDone, _
                                                    lErrorsRelevantForCalculationFound, _
                                                    lNeedsRepairErrorsWhichNeedToBeRepaired, _
                                                    lfrmReportInformation)
                Call RepairFile_Invalid_Characters_Recommendations(lStringBuilder, _
                                                     lCorrectionsDone, _
                                                     lErrorsRelevantForCalculationFound, _
                                                     lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Zones_Risk_Of_Overheating(pLayers, lStringBuilder, _
                                                     lCorrectionsDone, _
                                                     lErrorsRelevantForCalculationFound, _
                                                     lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' Records whether the overheating step changed anything. This copy later forces a
                ' tree rebuild in either branch below, even when no zone names had invalid
                ' characters.
                lCorrectionsDone_Any_Step = lNeedsRepairErrorsWhichNeedToBeRepaired

                Call RepairFile_Zones_Activities(pZoneActivityMapErrors, _
                                                lStringBuilder, _
                                                lCorrectionsDone, _
                                                lErrorsRelevantForCalculationFound, _
                                                lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' This step reads the layers from basGlobalSettings.Layers, not from the pLayers
                ' argument used by the neighbouring steps.
                Call RepairFile_Zones_Activities_Number_Set_Text_Blank(basGlobalSettings.Layers, _
                                                    lStringBuilder, _
                                                    lCorrectionsDone, _
                                                    lErrorsRelevantForCalculationFound, _
                                                    lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Clear_Adjacencies_On_Old_Projects(pLayers, _
                                                            lStringBuilder, _
                                                            lCorrectionsDone, _
                                                            lErrorsRelevantForCalculationFound, _
                                                            lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' Copied immediately after the old-project check, so the value reflects only that
                ' step before the next step overwrites the shared flag.
                lClearAdjacenciesRebuildProjectTree_Any_Step = lNeedsRepairErrorsWhichNeedToBeRepaired

                If lClearAdjacenciesRebuildProjectTree_Any_Step = True Then
                    ' Clears adjacencies and rebuilds the tree right away with both options False.
                    ' This happens before the zone-name checks below inspect the tree and the
                    ' adjacencies.
                    Call RepairFile_ClearAdjacencies_RebuildProjectTree(pLayers, pRootNode, pSelectedNode, lStringBuilder, False, False)
                End If
                ' From here on, lResult is threaded through each zone-structure step. In
                ' RepairFile_Adjacencies_Merges_Non_Existing_Zones it is passed as the
                ' clear-and-rebuild flag, which that step only ever sets to True.
                Call RepairFile_Duplicate_Names_Zones(pLayers, _
                                                       lStringBuilder, _
                                                       lCorrectionsDone, _
                                                       lErrorsRelevantForCalculationFound, _
                                                       lNeedsRepairErrorsWhichNeedToBeRepaired, _
                           lResult)

                ' Records whether the duplicate zone-name step corrected anything. The value is
                ' later passed to the full clear-and-rebuild call.
                lErrorsRelevantForCalculationFound_Any_Step = lNeedsRepairErrorsWhichNeedToBeRepaired

                Call RepairFile_Zones_Merged(pLayers, _
                                       lStringBuilder, _
                                       lCorrectionsDone, _
                                       lErrorsRelevantForCalculationFound, _
                                       lNeedsRepairErrorsWhichNeedToBeRepaired, _
                   lResult)

                Call RepairFile_TreeView_ZoneNodes_For_No_Longer_Existing_Zones(pLayers, pRootNode, lStringBuilder, _
                                                   lCorrectionsDone, _
                                                   lErrorsRelevantForCalculationFound, _
                                                   lNeedsRepairErrorsWhichNeedToBeRepaired, lResult)

                Call RepairFile_Corrupt_TreeView_Not_Enclosed_Zones(lStringBuilder, pLayers, pRootNode, lResult, _
                                                    lCorrectionsDone, _
                                                    lErrorsRelevantForCalculationFound, _
                                                    lNeedsRepairErrorsWhichNeedToBeRepaired, lResult)

                ' Runs after the duplicate, merge and tree checks, so its set of zone names
                ' reflects any renames or removals those steps made.
                Call RepairFile_Adjacencies_Merges_Non_Existing_Zones(pLayers, lStringBuilder, _
                                                        lCorrectionsDone, _
                                                        lErrorsRelevantForCalculationFound, _
                                                        lNeedsRepairErrorsWhichNeedToBeRepaired, _
                                                         lResult)


                ' If any zone-structure step raised lResult, the tree is fully rebuilt first and
                ' the zone names are then checked for invalid characters. Otherwise only the name
                ' check runs.
                If lResult = True Then
                    ' The final True argument distinguishes this full rebuild from the earlier
                    ' old-project rebuild, which passed False.
                    Call RepairFile_ClearAdjacencies_RebuildProjectTree(pLayers, pRootNode, pSelectedNode, lStringBuilder, lErrorsRelevantForCalculationFound_Any_Step, True)
                    pOutTreeViewRebuilded = True

                    ' The name check runs after the rebuild, so it works on the rebuilt tree. A
                    ' second, lighter rebuild follows only if names were changed or the
                    ' overheating step corrected zones.
                    Call RepairFile_Invalid_Characters_Zones(pLayers, lStringBuilder, _
                                        lCorrectionsDone, _
                                        lErrorsRelevantForCalculationFound, _
                                        lNeedsRepairErrorsWhichNeedToBeRepaired, lInvalidCharactersZonesResult)

                    lInvalidCharactersZones_Any_Step = lNeedsRepairErrorsWhichNeedToBeRepaired
                    ' pOutTreeViewRebuilded is already True in this branch, because of the full
                    ' rebuild above.
                    If lInvalidCharactersZones_Any_Step Or lCorrectionsDone_Any_Step Then
                        Call RepairFile_RebuildProjectTree(pLayers, pRootNode, pSelectedNode, lStringBuilder, lInvalidCharactersZones_Any_Step)
                    End If
                Else
                    Call RepairFile_Invalid_Characters_Zones(pLayers, lStringBuilder, _
                                        lCorrectionsDone, _
                                        lErrorsRelevantForCalculationFound, _
                                        lNeedsRepairErrorsWhichNeedToBeRepaired, lInvalidCharactersZonesResult)
                    lInvalidCharactersZones_Any_Step = lNeedsRepairErrorsWhichNeedToBeRepaired
                    ' In this branch the tree counts as rebuilt only if this lighter rebuild
                    ' actually runs.
                    If lInvalidCharactersZones_Any_Step Or lCorrectionsDone_Any_Step Then
                        Call RepairFile_RebuildProjectTree(pLayers, pRootNode, pSelectedNode, lStringBuilder, lInvalidCharactersZones_Any_Step)
                        pOutTreeViewRebuilded = True
                    End If
                End If

                ' These same-space checks run after all zone renames and rebuilds, so they operate
                ' on the final zone set.
                Call RepairFile_Zone_Invalid_SpaceType_SameSpace(pLayers, _
                                                        lStringBuilder, _
                                                        lCorrectionsDone, _
                                                        lErrorsRelevantForCalculationFound, _
                                                        lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_SurfacesSameSpace_Walls_No_Horizontal(pLayers, _
                                                        lStringBuilder, _
                                                        lCorrectionsDone, _
                                                        lErrorsRelevantForCalculationFound, _
                                                        lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' Each construction list is checked on its own. The enum value tells the step
                ' which list it is working on, for use in its report text.
                Call RepairFile_Duplicate_Names_Constructions(basGlobalSettings.WallExternalConstructions, _
                                                       eConstructionsList.eConstructionsList_WallExternalConstructions, _
                                                       lStringBuilder, _
                                                       lCorrectionsDone, _
                                                       lErrorsRelevantForCalculationFound, _
                                                       lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Duplicate_Names_Constructions(basGlobalSettings.WallInternalConstructions, _
                                                       eConstructionsList.eConstructionsList_WallInternalConstructions, _
                                                       lStringBuilder, _
                                                       lCorrectionsDone, _
                                                       lErrorsRelevantForCalculationFound, _
                                                       lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Duplicate_Names_Constructions(basGlobalSettings.FloorCeilingExternalConstructions, _
                                                       eConstructionsList.eConstructionsList_FloorCeilingExternalConstructions, _
                                                       lStringBuilder, _
                                                       lCorrectionsDone, _
                                                       lErrorsRelevantForCalculationFound, _
                                                       lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Duplicate_Names_Constructions(basGlobalSettings.FloorCeilingInternalConstructions, _
                                                       eConstructionsList.eConstructionsList_FloorCeilingInternalConstructions, _
                                                       lStringBuilder, _
                                                       lCorrectionsDone, _
                                                       lErrorsRelevantForCalculationFound, _
                                                       lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Duplicate_Names_Constructions(basGlobalSettings.RoofExternalConstructions, _
                                                       eConstructionsList.eConstructionsList_RoofExternalConstructions, _
                                                       lStringBuilder, _
                                                       lCorrectionsDone, _
                                                       lErrorsRelevantForCalculationFound, _
                                                       lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Duplicate_Names_Constructions(basGlobalSettings.DoorConstructions, _
                                                       eConstructionsList.eConstructionsList_DoorConstructions, _
                                                       lStringBuilder, _
                                                       lCorrectionsDone, _
                                                       lErrorsRelevantForCalculationFound, _
                                                       lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Duplicate_Names_GlassTypes(basGlobalSettings.GlassTypes, _
                                                lStringBuilder, _
                                                lCorrectionsDone, _
                                                lErrorsRelevantForCalculationFound, _
                                                lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Duplicate_Names_HVAC(basGlobalSettings.HVACTypes, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Duplicate_Names_DHW(basGlobalSettings.DHWTypes, _
                                                     lStringBuilder, _
                                                     lCorrectionsDone, _
                                                     lErrorsRelevantForCalculationFound, _
                                                     lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Duplicate_Names_PVS(basGlobalSettings.PVSs, _
                                                     lStringBuilder, _
                                                     lCorrectionsDone, _
                                                     lErrorsRelevantForCalculationFound, _
                                                        lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Duplicate_Names_SES(basGlobalSettings.SESs, _
                                                     lStringBuilder, _
                                                     lCorrectionsDone, _
                                                     lErrorsRelevantForCalculationFound, _
                                                     lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Duplicate_Names_WindGen(basGlobalSettings.WindGens, _
                                                        lStringBuilder, _
                                                        lCorrectionsDone, _
                                                        lErrorsRelevantForCalculationFound, _
                                                        lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' Object references are checked after every duplicate-name step, so references are
                ' resolved against the names as those steps have corrected them.
                Call RepairFile_ObjectReferences(pLayers, _
                                                 lStringBuilder, _
                                                 lCorrectionsDone, _
                                                 lErrorsRelevantForCalculationFound, _
                                                 lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' The invalid-character checks follow the same per-list pattern as the
                ' duplicate-name checks, with the enum identifying each list.
                Call RepairFile_Invalid_Characters_Constructions(basGlobalSettings.WallExternalConstructions, _
                                                      eConstructionsList.eConstructionsList_WallExternalConstructions, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Invalid_Characters_Constructions(basGlobalSettings.WallInternalConstructions, _
                                                      eConstructionsList.eConstructionsList_WallInternalConstructions, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Invalid_Characters_Constructions(basGlobalSettings.FloorCeilingExternalConstructions, _
                                                      eConstructionsList.eConstructionsList_FloorCeilingExternalConstructions, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Invalid_Characters_Constructions(basGlobalSettings.FloorCeilingInternalConstructions, _
                                                      eConstructionsList.eConstructionsList_FloorCeilingInternalConstructions, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Invalid_Characters_Constructions(basGlobalSettings.RoofExternalConstructions, _
                                                      eConstructionsList.eConstructionsList_RoofExternalConstructions, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Invalid_Characters_Constructions(basGlobalSettings.DoorConstructions, _
                                                      eConstructionsList.eConstructionsList_DoorConstructions, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Invalid_Characters_GlassTypes(basGlobalSettings.GlassTypes, _
                                                          lStringBuilder, _
                                                          lCorrectionsDone, _
                                                          lErrorsRelevantForCalculationFound, _
                                                          lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Invalid_Characters_HVAC(basGlobalSettings.HVACTypes, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Invalid_Characters_DHW(basGlobalSettings.DHWTypes, _
                                                     lStringBuilder, _
                                                     lCorrectionsDone, _
                                                     lErrorsRelevantForCalculationFound, _
                                                     lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Invalid_Characters_PVS(basGlobalSettings.PVSs, _
                                                     lStringBuilder, _
                                                     lCorrectionsDone, _
                                                     lErrorsRelevantForCalculationFound, _
                                                        lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Invalid_Characters_SES(basGlobalSettings.SESs, _
                                                     lStringBuilder, _
                                                     lCorrectionsDone, _
                                                     lErrorsRelevantForCalculationFound, _
                                                     lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_Invalid_Characters_WindGen(basGlobalSettings.WindGens, _
                                                        lStringBuilder, _
                                                        lCorrectionsDone, _
                                                        lErrorsRelevantForCalculationFound, _
                                                        lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' The list of HVAC types no longer supported is supplied by the caller and passed
                ' straight through to this step.
                Call RepairFile_HVAC_Types(pHVACTypeNoLongerSupportedList, lStringBuilder, _
                                            lCorrectionsDone, _
                                            lErrorsRelevantForCalculationFound, _
                                            lNeedsRepairErrorsWhichNeedToBeRepaired)


                Call RepairFile_HVAC_Types_CHP_NotAvailable(lStringBuilder, _
                                                                lCorrectionsDone, _
                                                                lErrorsRelevantForCalculationFound, _
                                                                lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_HVAC_Types_Mixed_Mode_NotAvailable(lStringBuilder, _
                                                                lCorrectionsDone, _
                                                                lErrorsRelevantForCalculationFound, _
                                                                lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_HVAC_Types_District_Heating(lStringBuilder, _
                                                                              lCorrectionsDone, _
                                                                              lErrorsRelevantForCalculationFound, _
                                                                              lNeedsRepairErrorsWhichNeedToBeRepaired)

                'First repair the Reference to the DHW or HVAC.. sometime the reference is lost.. so we are repairing it.
                Call RepairFile_Lost_References_DHW_HVAC(lStringBuilder, _
                                                        lCorrectionsDone, _
                                                        lErrorsRelevantForCalculationFound, _
                                                        lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_DHW_SETTINGS(lStringBuilder, _
                                            lCorrectionsDone, _
                                            lErrorsRelevantForCalculationFound, _
                                            lNeedsRepairErrorsWhichNeedToBeRepaired)
                Call RepairFile_DHW_No_Longer_Supported_HeatGenType(lStringBuilder, _
                                            lCorrectionsDone, _
                                            lErrorsRelevantForCalculationFound, _
                                            lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' Checks whether constructions are still defined, one list at a time. This follows
                ' the duplicate-name and invalid-character passes over the same lists.
                Call RepairFile_No_Longer_Defined_Constructions(basGlobalSettings.WallExternalConstructions, _
                                                      eConstructionsList.eConstructionsList_WallExternalConstructions, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_No_Longer_Defined_Constructions(basGlobalSettings.WallInternalConstructions, _
                                                      eConstructionsList.eConstructionsList_WallInternalConstructions, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_No_Longer_Defined_Constructions(basGlobalSettings.FloorCeilingExternalConstructions, _
                                                      eConstructionsList.eConstructionsList_FloorCeilingExternalConstructions, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_No_Longer_Defined_Constructions(basGlobalSettings.FloorCeilingInternalConstructions, _
                                                      eConstructionsList.eConstructionsList_FloorCeilingInternalConstructions, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_No_Longer_Defined_Constructions(basGlobalSettings.RoofExternalConstructions, _
                                                      eConstructionsList.eConstructionsList_RoofExternalConstructions, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_No_Longer_Defined_Constructions(basGlobalSettings.DoorConstructions, _
                                                      eConstructionsList.eConstructionsList_DoorConstructions, _
                                                      lStringBuilder, _
                                                      lCorrectionsDone, _
                                                      lErrorsRelevantForCalculationFound, _
                                                      lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_No_Longer_Defined_GlassTypes(basGlobalSettings.GlassTypes, _
                                                           lStringBuilder, _
                                                           lCorrectionsDone, _
                                                           lErrorsRelevantForCalculationFound, _
                                                           lNeedsRepairErrorsWhichNeedToBeRepaired)

                Call RepairFile_GlassTypes_Transmittance(lStringBuilder, _
                                                    lCorrectionsDone, _
                                                    lErrorsRelevantForCalculationFound, _
                                                    lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' Passes True as an extra final argument that the other steps do not have.
                Call RepairFile_Correct_Manual_Surface_Adjacencies(pLayers, _
                                                    lStringBuilder, _
                                                    lCorrectionsDone, _
                                                    lErrorsRelevantForCalculationFound, _
                                                    lNeedsRepairErrorsWhichNeedToBeRepaired, _
                                                    True)

                Call RepairFile_Zones_SurfacesSameSpace_Pitch_Not_Matching_SurfaceType(pLayers, _
                                                    lStringBuilder, _
                                                    lCorrectionsDone, _
                                                    lErrorsRelevantForCalculationFound, _
                                                    lNeedsRepairErrorsWhichNeedToBeRepaired)

                ' Copies the result of the pitch-versus-surface-type step. Nothing later in this
                ' method reads the copy.
                lSurfacesSameSpace_Any_Step = lNeedsRepairErrorsWhichNeedToBeRepaired

                ' The surface-part polygon rebuild runs only for projects whose version number is
                ' below 41. It reports nothing and changes no flags.
                If g_VersionNumber < 41 Then
                    Call RepairFile_Material_Adjacency_Polygons_For_Surface_Parts(pLayers)
                End If

                ' An OR is used so that any True already in the output is kept. In practice it
                ' becomes True when any zone-structure step raised lResult.
                pOutUpdateZoneIntersectionsAfterLoad = pOutUpdateZoneIntersectionsAfterLoad Or lResult

                ' The closing section is appended only when at least one step counted a
                ' correction, so a report made only of notes does not get it.
                If lCorrectionsDone = True Then
                    Call MakeNewSection(lStringBuilder, True)
                    lStringBuilder.Append(Get_TEXT_ANY_PROBLEMS_MUST_BE_RESOLVED(eReportingOption.RepairFileTextLog))
                    lStringBuilder.Append(vbNewLine.ToString)
                End If

                ' Any text at all, including a note without a correction, publishes the report and
                ' marks the repair log as available.
                If lStringBuilder.Length > 0 Then
                    g_ProjectRepairInfosAvailable = True
                    g_ProjectRepairInfosString = lStringBuilder.ToString
                    ' In debug auto-calc mode the form is not shown, but the globals above are
                    ' still set, so the log stays available.
                    If g_DebugAutoCalcModeQuit = False Then
                        lfrmReportInformation.Display(g_ProjectRepairInfosString, g_MainForm, "Issues with the current project data (original state on loading):", "", True)
                    End If
                End If

                ' These recalculations run after the report has been shown. They pair with the
                ' old-project step, which cleared adjacencies under the same version test.
                If g_VersionNumber < 58 Then
                    Dim lZoneNumberHashTable As Hashtable

                    ' A single lookup table keyed by zone name is built once and shared by both
                    ' the adjacency update and the perimeter-default calculation.
                    lZoneNumberHashTable = GetZoneZoneNameAsKeyHashtable(pLayers)
                    ' Surface polygons are updated first because the adjacency update and the
                    ' perimeter lengths are computed from them.
                    Call UpdateSurfacePolyForAllSurfacesForAllZones(pLayers)
                    Call AdjacentToUpdateAllZones(lZoneNumberHashTable)
                    Call CalcPerimeterLengthDefaultsForAllZones(lZoneNumberHashTable)

                End If

                ' The menu entry for the repair log is enabled only if this run set the
                ' availability flag.
                g_MainForm.mnuItemProjectViewLog.Enabled = g_ProjectRepairInfosAvailable

            Catch ex As Exception
                ' The exception is rethrown with the same message and the original kept as
                ' InnerException. The Using block still disposes the report form.
                Throw New Exception(ex.Message, ex)
            End Try

        End Using

    End Sub

    ''' <summary>
    ''' For each surface that has material adjacencies, recalculates the 3D and 2D polygons of each
    ''' surface part that also has material adjacencies. It then links each of that part's
    ''' adjacencies to a matching surface adjacency. RepairFile calls it only for projects whose
    ''' version number is below 41.
    ''' </summary>
    Private Sub RepairFile_Material_Adjacency_Polygons_For_Surface_Parts(ByVal pLayers As Collection)

        Dim lLayer As clsLayer
        Dim lZone As clsZone
        Dim lFace As clsFace
        Dim lSurface As clsSurface
        Dim lAdjacencyList As clsAdjacencyList
        Dim lAdjacencies As ArrayList
        Dim lAdjacency As clsAdjacency
        Dim lLayerIndex As Integer
        Dim lZoneIndex As Integer
        Dim lFaceIndex As Integer
        Dim lSurfacePart As clsSurfacePart
        Dim lAdjacencyListSurfacePart As clsAdjacencyList
        Dim lAdjacenciesSurfacePart As ArrayList
        Dim lAdjacencySurfacePart As clsAdjacency
        Dim lAdjacencySurface As clsAdjacency
        Dim lAdjacencyBetweenSurfaceAndSurfacePartIndy As Integer
        Dim lUseAdjacency As clsAdjacency
        Dim lIndy As Integer
        Dim lSurfacePartIndy As Integer
        Dim lIndyLoop As Integer
        Dim lIndyInnerLoop As Integer

        For lLayerIndex = 1 To pLayers.Count
            lLayer = pLayers(lLayerIndex)
            For lZoneIndex = 0 To lLayer.Zones.Count - 1
                lZone = lLayer.Zones(lZoneIndex)
                ' Face i of the zone's polyhedron is paired with surface i of the zone. The method
                ' relies on the Faces and Surfaces lists being in the same order and the same
                ' length.
                For lFaceIndex = 0 To lZone.Polyhedron.Faces.Count - 1
                    lFace = lZone.Polyhedron.Faces.Item(lFaceIndex)
                    lSurface = lZone.Surfaces.Item(lFaceIndex)
                    ' Only the material adjacencies of the surface are kept here. Any other
                    ' adjacency on the surface is ignored for the rest of the method.
                    lAdjacencyList = lSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra
                    lAdjacencies = New ArrayList
                    For lIndy = 0 To lAdjacencyList.Count - 1
                        lAdjacency = lAdjacencyList.Item(lIndy)
                        If lAdjacency.IsMaterialAdjacency() = True Then
                            lAdjacencies.Add(lAdjacency)
                        End If
                    Next
                    ' Without a surface material adjacency no part can be matched, so the parts of
                    ' that surface are skipped entirely.
                    If lAdjacencies.Count > 0 Then
                        For lSurfacePartIndy = 0 To lSurface.Parts.Count - 1
                            lSurfacePart = lSurface.Parts.Item(lSurfacePartIndy)
                            lAdjacencyListSurfacePart = lSurfacePart.AdjacenciesForThisSurfacePart
                            lAdjacenciesSurfacePart = New ArrayList
                            For lIndyLoop = 0 To lAdjacencyListSurfacePart.Count - 1
                                lAdjacencySurfacePart = lAdjacencyListSurfacePart.Item(lIndyLoop)
                                If lAdjacencySurfacePart.IsMaterialAdjacency() = True Then
                                    lAdjacenciesSurfacePart.Add(lAdjacencySurfacePart)
                                End If
                            Next
                            ' Part polygons are recalculated only for parts that have a material
                            ' adjacency of their own, and before matching, so that the set call
                            ' below works on fresh geometry.
                            If lAdjacenciesSurfacePart.Count > 0 Then
                                ' calculate the 3d and 2d polygon.

                                Call lSurfacePart.ConvertPartTo3DAndTo2DWithRepectToSurface(lZone, lFaceIndex, lFace, lSurface)
                                'Find the according adjacency to the surface.
                                For lAdjacencyBetweenSurfaceAndSurfacePartIndy = 0 To lAdjacenciesSurfacePart.Count - 1
                                    ' Each material adjacency of the part is matched separately
                                    ' against the surface's material adjacencies.
                                    lAdjacencySurfacePart = lAdjacenciesSurfacePart.Item(lAdjacencyBetweenSurfaceAndSurfacePartIndy)
                                    lUseAdjacency = Nothing
                                    ' The search does not stop at the first match. If several
                                    ' surface adjacencies match, the last one in the list wins.
                                    For lIndyInnerLoop = 0 To lAdjacencies.Count - 1
                                        lAdjacencySurface = lAdjacencies.Item(lIndyInnerLoop)
                                        If lAdjacencySurfacePart.IsAdjacencyOfSurfacePartBasedOnSurfaceAdjacency(lAdjacencySurface) = True Then
                                            lUseAdjacency = lAdjacencySurface
                                        End If
                                    Next
                                    ' A part adjacency with no matching surface adjacency is left
                                    ' as it is. Nothing is set for it and nothing is reported.
                                    If lUseAdjacency IsNot Nothing Then
                                        ' Links the part's adjacency to the matched surface
                                        ' adjacency, passing the face index and the face so the
                                        ' result matches the geometry computed above.
                                        Call lSurface.SetMaterialAdjacencyForSurfacePart(lZone, lFace, lFaceIndex, lSurfacePart, lUseAdjacency, lAdjacencySurfacePart, False)
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            Next
        Next

    End Sub

End Module
