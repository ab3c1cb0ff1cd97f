' Checks every name reference in the project against the catalogs held in basGlobalSettings and
' repairs the ones whose name is not found there. The checked references are glass types, door and
' wall/floor/roof constructions, solar collectors (TSC), HVAC types and DHW types. The single
' routine first builds one name set per catalog. It then walks layers, zones, same-space surfaces,
' surfaces, surface parts, openings and finally the SESs, logging each unknown name in a per-kind
' table before clearing or replacing it. Tables that gained entries are written as report sections
' into the shared StringBuilder, followed by the HVAC/DHW name updates from the recommendations
' object, and ByRef flags tell the caller whether anything changed.
Option Strict Off
Option Explicit On

Partial Module basRepair
#Region "Properties & Fields - Non-Public"

#Region "Methods - Non-Public"
    ''' <summary>
    ''' Repairs dangling object references for all layers in pLayers, a VB Collection of clsLayer,
    ''' and appends a readable report to pStringBuilder. pOutCorrectionsDoneThisStep describes only
    ''' this call. pOutCorrectionsDone and pOutErrorsRelevantForCalculationFound are only ever ORed
    ''' here, never cleared, so the caller must initialise them and a True from an earlier step
    ''' survives.
    ''' </summary>
    Private Sub RepairFile_ObjectReferences(ByVal pLayers As Collection, ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim lHVACType As clsHVACType
        Dim lDHWType As clsDHWType
        Dim lTSC As clsTSC
        Dim lGlassType As clsGlassType
        Dim lDoorConstruction As clsConstruction
        Dim lWallExternalConstruction As clsConstruction
        Dim lWallInternalConstruction As clsConstruction
        Dim lFloorCeilingExternalConstruction As clsConstruction
        Dim lFloorCeilingInternalConstruction As clsConstruction
        Dim lRoofExternalConstruction As clsConstruction
        Dim lSES As clsSES
        Dim lTSCs As System.Collections.ArrayList
        Dim lGlassTypes As System.Collections.ArrayList
        Dim lDoorConstructions As System.Collections.ArrayList
        Dim lLayer As clsLayer
        Dim lZone As clsZone
        Dim lFace As clsFace
        Dim lSurface As clsSurface
        Dim lSurfaceSameSpace As clsSurfaceSameSpace
        Dim lWallExternalConstructions As clsConstructions
        Dim lWallInternalConstructions As clsConstructions
        Dim lFloorInternalConstructions As clsConstructions
        Dim lFloorExternalConstructions As clsConstructions
        Dim lRoofExternalConstructions As clsConstructions
        Dim lWallExternalConstructionsList As System.Collections.ArrayList
        Dim lWallInternalConstructionsList As System.Collections.ArrayList
        Dim lFloorInternalConstructionsList As System.Collections.ArrayList
        Dim lFloorExternalConstructionsList As System.Collections.ArrayList
        Dim lRoofExternalConstructionsList As System.Collections.ArrayList
        Dim lHVACTypes As System.Collections.ArrayList
        Dim lDHWTypes As System.Collections.ArrayList
        Dim lHVACTypeDict As System.Collections.Hashtable
        Dim lDHWTypeDict As System.Collections.Hashtable
        Dim lTSCInfo As clsConstructionGlassTypeLogInfoTable
        Dim lGlassTypeInfo As clsConstructionGlassTypeLogInfoTable
        Dim lDoorConstructionInfo As clsConstructionGlassTypeLogInfoTable
        Dim lWallExternalConstructionInfo As clsConstructionGlassTypeLogInfoTable
        Dim lWallInternalConstructionInfo As clsConstructionGlassTypeLogInfoTable
        Dim lFloorCeilingExternalConstructionInfo As clsConstructionGlassTypeLogInfoTable
        Dim lFloorCeilingInternalConstructionInfo As clsConstructionGlassTypeLogInfoTable
        Dim lRoofExternalConstructionInfo As clsConstructionGlassTypeLogInfoTable
        Dim lTempGlassTypeInfo As clsConstructionGlassTypeLogInfo
        Dim lSurfaceInfo As clsConstructionGlassTypeLogInfoSurface
        Dim lErrorKind As eConstructionGlassTypeLogInfoSurfaceEntryKind
        Dim lTSCNames As New System.Collections.Hashtable
        Dim lGlassTypeNames As System.Collections.Hashtable
        Dim lDoorConstructionNames As System.Collections.Hashtable
        Dim lWallExternalConstructionNames As System.Collections.Hashtable
        Dim lWallInternalConstructionNames As System.Collections.Hashtable
        Dim lFloorCeilingExternalConstructionNames As System.Collections.Hashtable
        Dim lFloorCeilingInternalConstructionNames As System.Collections.Hashtable
        Dim lRoofExternalConstructionNames As System.Collections.Hashtable
        ' h walks the 1-based layer Collection. z walks zones and later the SESs. i walks surfaces
        ' and the construction catalogs. j is reused in turn for same-space surfaces, surface
        ' parts and openings.
        Dim i, j, z, h As Integer
        Dim lOpening As clsOpening
        Dim lConstructionName As String
        Dim lConstructionNamesDict As System.Collections.Hashtable
        Dim lInternalConstructionNamesDict As System.Collections.Hashtable
        Dim lAssociatedInfo As clsConstructionGlassTypeLogInfoTable
        Dim lHVACRepairTable As clsHVACandDHWRepairTable
        Dim lDHWRepairTable As clsHVACandDHWRepairTable
        Dim lHVACRepairEntry As clsHVACandDHWRepairTableEntry
        Dim lDHWRepairEntry As clsHVACandDHWRepairTableEntry
        Dim lExternalConstructionsList, lInternalConstructionsList As basConst.eConstructionsList
        ' Per-surface running numbers handed to the opening log entries. lSurfaceWholeIndex counts
        ' windows and lSurfacePartIndex counts doors, each starting at 1 on every surface.
        Dim lSurfaceWholeIndex, lSurfacePartIndex As Integer
        Dim lSurfacePart As clsSurfacePart
        Dim lSecondaryString As System.Text.StringBuilder
        Dim lMainString As System.Text.StringBuilder
        Dim lIgnoreCheck As Boolean

        lIgnoreCheck = False
        ' Reset first so that only report sections written by this call can raise it; the end of
        ' the routine derives the other two outputs from it.
        pOutCorrectionsDoneThisStep = False
        lTSC = Nothing
        lTSCs = Nothing
        lGlassTypeNames = New System.Collections.Hashtable
        lDoorConstructionNames = New System.Collections.Hashtable
        lWallExternalConstructionNames = New System.Collections.Hashtable
        lWallInternalConstructionNames = New System.Collections.Hashtable
        lFloorCeilingExternalConstructionNames = New System.Collections.Hashtable
        lFloorCeilingInternalConstructionNames = New System.Collections.Hashtable
        lRoofExternalConstructionNames = New System.Collections.Hashtable
        lConstructionNamesDict = Nothing
        lInternalConstructionNamesDict = Nothing
        lAssociatedInfo = Nothing
        lConstructionName = ""

        ' Each catalog's names go into a Hashtable used purely as a set: only ContainsKey is
        ' consulted later and the stored values are never read. Keys use default string equality,
        ' so a lookup is case-sensitive and differently cased names count as missing.
        lTSCs = basGlobalSettings.TSCs.TSCs
        For z = 0 To lTSCs.Count - 1
            lTSC = lTSCs(z)
            ' The ContainsKey guard lets a catalog contain duplicate names, since Hashtable.Add
            ' throws ArgumentException on a repeated key. A Nothing name would fail here, both on
            ' ContainsKey and on ToCharArray.
            If Not lTSCNames.ContainsKey(lTSC.Name) Then
                lTSCNames.Add(New String(lTSC.Name.ToCharArray), New String(lTSC.Name.ToCharArray))
            End If
        Next z

        lGlassTypes = basGlobalSettings.GlassTypes.GlassTypes
        For z = 0 To lGlassTypes.Count - 1
            lGlassType = lGlassTypes(z)
            If Not lGlassTypeNames.ContainsKey(lGlassType.Name) Then
                lGlassTypeNames.Add(New String(lGlassType.Name.ToCharArray), New String(lGlassType.Name.ToCharArray))
            End If
        Next z

        lDoorConstructions = basGlobalSettings.DoorConstructions.Constructions
        For z = 0 To lDoorConstructions.Count - 1
            lDoorConstruction = lDoorConstructions(z)
            If Not lDoorConstructionNames.ContainsKey(lDoorConstruction.Name) Then
                lDoorConstructionNames.Add(New String(lDoorConstruction.Name.ToCharArray), New String(lDoorConstruction.Name.ToCharArray))
            End If
        Next z

        ' The five wall, floor/ceiling and roof catalogs follow the same pattern, each read
        ' through the Constructions list of its collection object. Later, per surface, the face
        ' type chooses which of these sets a name is checked against.
        lWallExternalConstructions = basGlobalSettings.WallExternalConstructions
        lWallExternalConstructionsList = lWallExternalConstructions.Constructions
        For i = 0 To lWallExternalConstructionsList.Count - 1
            lWallExternalConstruction = lWallExternalConstructionsList(i)
            If Not lWallExternalConstructionNames.ContainsKey(lWallExternalConstruction.Name) Then
                lWallExternalConstructionNames.Add(New String(lWallExternalConstruction.Name.ToCharArray), New String(lWallExternalConstruction.Name.ToCharArray))
            End If
        Next i
        lWallInternalConstructions = basGlobalSettings.WallInternalConstructions
        lWallInternalConstructionsList = lWallInternalConstructions.Constructions
        For i = 0 To lWallInternalConstructionsList.Count - 1
            lWallInternalConstruction = lWallInternalConstructionsList(i)
            If Not lWallInternalConstructionNames.ContainsKey(lWallInternalConstruction.Name) Then
                lWallInternalConstructionNames.Add(New String(lWallInternalConstruction.Name.ToCharArray), New String(lWallInternalConstruction.Name.ToCharArray))
            End If
        Next i
        lFloorExternalConstructions = basGlobalSettings.FloorCeilingExternalConstructions
        lFloorExternalConstructionsList = lFloorExternalConstructions.Constructions
        For i = 0 To lFloorExternalConstructionsList.Count - 1
            lFloorCeilingExternalConstruction = lFloorExternalConstructionsList(i)
            If Not lFloorCeilingExternalConstructionNames.ContainsKey(lFloorCeilingExternalConstruction.Name) Then
                lFloorCeilingExternalConstructionNames.Add(New String(lFloorCeilingExternalConstruction.Name.ToCharArray), New String(lFloorCeilingExternalConstruction.Name.ToCharArray))
            End If
        Next i
        lFloorInternalConstructions = basGlobalSettings.FloorCeilingInternalConstructions
        lFloorInternalConstructionsList = lFloorInternalConstructions.Constructions
        For i = 0 To lFloorInternalConstructionsList.Count - 1
            lFloorCeilingInternalConstruction = lFloorInternalConstructionsList(i)
            If Not lFloorCeilingInternalConstructionNames.ContainsKey(lFloorCeilingInternalConstruction.Name) Then
                lFloorCeilingInternalConstructionNames.Add(New String(lFloorCeilingInternalConstruction.Name.ToCharArray), New String(lFloorCeilingInternalConstruction.Name.ToCharArray))
            End If
        Next i
        lRoofExternalConstructions = basGlobalSettings.RoofExternalConstructions
        lRoofExternalConstructionsList = lRoofExternalConstructions.Constructions
        For i = 0 To lRoofExternalConstructionsList.Count - 1
            lRoofExternalConstruction = lRoofExternalConstructionsList(i)
            If Not lRoofExternalConstructionNames.ContainsKey(lRoofExternalConstruction.Name) Then
                lRoofExternalConstructionNames.Add(New String(lRoofExternalConstruction.Name.ToCharArray), New String(lRoofExternalConstruction.Name.ToCharArray))
            End If
        Next i

        ' The HVAC and DHW sets are built the same way. Each repair table collects, per missing
        ' type name, the zones (and for DHW also the SESs) that referred to it.
        lHVACTypeDict = New System.Collections.Hashtable
        lHVACRepairTable = New clsHVACandDHWRepairTable(eHVACandDHWRepairInfoKind.HVAC)
        lHVACTypes = basGlobalSettings.HVACTypes.HVACTypes
        For i = 0 To lHVACTypes.Count - 1
            lHVACType = lHVACTypes.Item(i)
            If Not lHVACTypeDict.ContainsKey(lHVACType.Name) Then
                lHVACTypeDict.Add(New String(lHVACType.Name.ToCharArray), New String(lHVACType.Name.ToCharArray))
            End If
        Next i

        lDHWTypeDict = New System.Collections.Hashtable
        lDHWRepairTable = New clsHVACandDHWRepairTable(eHVACandDHWRepairInfoKind.DHW)
        lDHWTypes = basGlobalSettings.DHWTypes.DHWTypes
        For i = 0 To lDHWTypes.Count - 1
            lDHWType = lDHWTypes.Item(i)
            If Not lDHWTypeDict.ContainsKey(lDHWType.Name) Then
                lDHWTypeDict.Add(New String(lDHWType.Name.ToCharArray), New String(lDHWType.Name.ToCharArray))
            End If
        Next i

        ' One empty log table per reference kind. Each surface with a missing name gets an entry
        ' in the matching table, and only tables whose EntryCount ends above zero trigger a report
        ' section below.
        lTSCInfo = New clsConstructionGlassTypeLogInfoTable(eRepairConstructionGlassTypeInfoKind.TSC)

        lGlassTypeInfo = New clsConstructionGlassTypeLogInfoTable(eRepairConstructionGlassTypeInfoKind.GlassType)
        lDoorConstructionInfo = New clsConstructionGlassTypeLogInfoTable(eRepairConstructionGlassTypeInfoKind.DoorConstruction)
        lWallExternalConstructionInfo = New clsConstructionGlassTypeLogInfoTable(eRepairConstructionGlassTypeInfoKind.WallExternalConstruction)
        lWallInternalConstructionInfo = New clsConstructionGlassTypeLogInfoTable(eRepairConstructionGlassTypeInfoKind.WallInternalConstruction)
        lFloorCeilingExternalConstructionInfo = New clsConstructionGlassTypeLogInfoTable(eRepairConstructionGlassTypeInfoKind.FloorCeilingExternalConstruction)
        lFloorCeilingInternalConstructionInfo = New clsConstructionGlassTypeLogInfoTable(eRepairConstructionGlassTypeInfoKind.FloorCeilingInternalConstruction)
        lRoofExternalConstructionInfo = New clsConstructionGlassTypeLogInfoTable(eRepairConstructionGlassTypeInfoKind.RoofExternalConstruction)

        lTempGlassTypeInfo = Nothing
        ' The two global window glass-type settings are checked before the walk. IsNullOrEmpty
        ' skips an unset value. An unknown name is logged with a flag telling which setting used
        ' it, and the setting is then cleared so it no longer points at the missing type.
        If Not String.IsNullOrEmpty(basGlobalSettings.GlobalGlassTypeAbsolutePercentageChange) Then
            If Not lGlassTypeNames.ContainsKey(basGlobalSettings.GlobalGlassTypeAbsolutePercentageChange) Then
                lTempGlassTypeInfo = lGlassTypeInfo.AddNewOrGetExistingConstructionGlassTypeInfo(basGlobalSettings.GlobalGlassTypeAbsolutePercentageChange)
                lTempGlassTypeInfo.UsedForGlobalWindowsGlassTypeAbsolutePercentageChange = True
                basGlobalSettings.GlobalGlassTypeAbsolutePercentageChange = ""
            End If
        End If
        ' If both settings name the same missing glass type, both go through
        ' AddNewOrGetExistingConstructionGlassTypeInfo with that name. Each sets its own flag on
        ' the object that call returns.
        If Not String.IsNullOrEmpty(basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings) Then
            If Not lGlassTypeNames.ContainsKey(basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings) Then
                lTempGlassTypeInfo = lGlassTypeInfo.AddNewOrGetExistingConstructionGlassTypeInfo(basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings)
                lTempGlassTypeInfo.UsedForGlobalWindowsGlassTypeSetGlazingAndWindowSettings = True
                basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings = ""
            End If
        End If

        ' pLayers is a VB Collection and therefore 1-based, hence 1 To Count. The zone, surface,
        ' part and opening lists walked below are indexed from 0.
        For h = 1 To pLayers.Count
            lLayer = pLayers.Item(h)
            For z = 0 To lLayer.Zones.Count - 1
                lZone = lLayer.Zones.Item(z)

                'Surfaces same space
                For j = 0 To lZone.SameSpaceSurfaceData.SurfacesSameSpace.Count - 1
                    lSurfaceSameSpace = lZone.SameSpaceSurfaceData.SurfacesSameSpace.Item(j)
                    ' Same-space surfaces only have an internal construction. Their type chooses
                    ' between the wall-internal and the floor/ceiling-internal catalog, together
                    ' with the matching error kind and log table.
                    Select Case lSurfaceSameSpace.SurfaceType
                        Case clsSurfaceSameSpace.eSameSurfaceType.Wall
                            lInternalConstructionNamesDict = lWallInternalConstructionNames
                            lErrorKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.WallInternalConstructionNotExistingOnSurface
                            lAssociatedInfo = lWallInternalConstructionInfo
                        Case clsSurfaceSameSpace.eSameSurfaceType.FloorOrCeiling
                            lInternalConstructionNamesDict = lFloorCeilingInternalConstructionNames
                            lErrorKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.FloorCeilingInternalConstructionNotExistingOnSurface
                            lAssociatedInfo = lFloorCeilingInternalConstructionInfo
                    End Select
                    ' An empty name means no reference and is not checked. An unknown name is
                    ' logged against the zone with the same-space index j and the surface's name.
                    ' No surface or face is passed (Nothing, Nothing, -1), and the name is then
                    ' cleared.
                    If lSurfaceSameSpace.InternalConstructionName <> "" Then
                        lConstructionName = lSurfaceSameSpace.InternalConstructionName
                        If Not lInternalConstructionNamesDict.ContainsKey(lConstructionName) Then
                            ' The log entry is fetched using the old name before the property is
                            ' blanked; the reverse order would key the entry under an empty name.
                            lSurfaceInfo = lAssociatedInfo.AddNewOrGetExistingSurfaceInfo(lConstructionName, lLayer, lZone, Nothing, Nothing, -1)
                            lSurfaceSameSpace.InternalConstructionName = ""
                            lSurfaceInfo.AddEntryConstructionNotExisting(lErrorKind, eConstructionGlassTypeLogInfoSurfaceOrSurfacePart.SurfaceSameSpace, j, lSurfaceSameSpace.Name)
                        End If
                    End If
                Next j

                'zones
                If lZone.HVACTypeName <> "" Then
                    ' An unknown HVAC type is logged with its layer and zone, and the zone's HVAC
                    ' name is then cleared. The name is read for the log before it is blanked.
                    If Not lHVACTypeDict.ContainsKey(lZone.HVACTypeName) Then
                        lHVACRepairEntry = lHVACRepairTable.AddNewOrGetExistingHVACorDHWRepairInfo(lZone.HVACTypeName)
                        lHVACRepairEntry.AddNewLayerZoneEntry(lLayer, lZone)
                        lZone.HVACTypeName = ""
                    End If
                End If
                If lZone.DHWTypeName <> "" Then
                    ' An unknown DHW type is logged the same way, but the zone is pointed at the
                    ' literal "Default DHW generator" instead of being cleared. This is the same
                    ' text the DHW report section names further down.
                    If Not lDHWTypeDict.ContainsKey(lZone.DHWTypeName) Then
                        lDHWRepairEntry = lDHWRepairTable.AddNewOrGetExistingHVACorDHWRepairInfo(lZone.DHWTypeName)
                        lDHWRepairEntry.AddNewLayerZoneEntry(lLayer, lZone)
                        lZone.DHWTypeName = "Default DHW generator"
                    End If
                End If

                For i = 0 To lZone.Surfaces.Count - 1
                    lSurface = lZone.Surfaces.Item(i)
                    ' The face is taken at the same index as the surface, so Surfaces and
                    ' Polyhedron.Faces must stay in step. A Faces list shorter than Surfaces fails
                    ' here.
                    lFace = lZone.Polyhedron.Faces.Item(i)

                    'Surface
                    If lSurface.GlassType <> "" Then
                        ' Surface-level glass type and TSC overrides are logged against layer,
                        ' zone, surface, face and index i, then cleared. The entry method takes no
                        ' name, so the surface info fetched with the old name must be obtained
                        ' before the property is cleared.
                        If Not lGlassTypeNames.ContainsKey(lSurface.GlassType) Then
                            lSurfaceInfo = lGlassTypeInfo.AddNewOrGetExistingSurfaceInfo(lSurface.GlassType, lLayer, lZone, lSurface, lFace, i)
                            lSurface.GlassType = ""
                            lSurfaceInfo.AddEntryGlassTypeOverideNotExisting()
                        End If
                    End If
                    If lSurface.TSCType <> "" Then
                        If Not lTSCNames.ContainsKey(lSurface.TSCType) Then
                            lSurfaceInfo = lTSCInfo.AddNewOrGetExistingSurfaceInfo(lSurface.TSCType, lLayer, lZone, lSurface, lFace, i)
                            lSurface.TSCType = ""
                            lSurfaceInfo.AddEntryTSCTypeOverrideNotExisting()
                        End If
                    End If
                    ' The counters restart for every surface and advance for each window or door
                    ' whether or not it was repaired. Example: openings Window, Door, Window, Door
                    ' give windows 1 and 2 through lSurfaceWholeIndex and doors 1 and 2 through
                    ' lSurfacePartIndex. Other opening types advance neither counter.
                    lSurfaceWholeIndex = 1
                    lSurfacePartIndex = 1

                    'Surface & Parts external
                    basGeometry.GetConstructionsIntExt(lFace.FaceType, lExternalConstructionsList, lInternalConstructionsList)
                    ' GetConstructionsIntExt returns through its ByRef arguments which catalog
                    ' applies to the outer and which to the inner side of this face type. This
                    ' Select turns the outer choice into a name set, an error kind and a log
                    ' table. For example, a face mapped to wall-external checks
                    ' ExternalConstructionName against the wall external names.
                    Select Case lExternalConstructionsList
                        Case basConst.eConstructionsList.eConstructionsList_WallExternalConstructions
                            lConstructionNamesDict = lWallExternalConstructionNames
                            lErrorKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.WallExternalConstructionNotExistingOnSurface
                            lAssociatedInfo = lWallExternalConstructionInfo
                        Case basConst.eConstructionsList.eConstructionsList_WallInternalConstructions
                            lConstructionNamesDict = lWallInternalConstructionNames
                            lErrorKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.WallInternalConstructionNotExistingOnSurface
                            lAssociatedInfo = lWallInternalConstructionInfo
                        Case basConst.eConstructionsList.eConstructionsList_FloorCeilingExternalConstructions
                            lConstructionNamesDict = lFloorCeilingExternalConstructionNames
                            lErrorKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.FloorCeilingExternalConstructionNotExistingOnSurface
                            lAssociatedInfo = lFloorCeilingExternalConstructionInfo
                        Case basConst.eConstructionsList.eConstructionsList_FloorCeilingInternalConstructions
                            lConstructionNamesDict = lFloorCeilingInternalConstructionNames
                            lErrorKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.FloorCeilingInternalConstructionNotExistingOnSurface
                            lAssociatedInfo = lFloorCeilingInternalConstructionInfo
                        Case basConst.eConstructionsList.eConstructionsList_RoofExternalConstructions
                            lConstructionNamesDict = lRoofExternalConstructionNames
                            lErrorKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.RoofExternalConstructionNotExistingOnSurface
                            lAssociatedInfo = lRoofExternalConstructionInfo
                    End Select
                    ' The whole surface is logged as SurfaceWhole with part -1, and each part as
                    ' SurfacePart with its PartNumber. Both go through
                    ' AddNewOrGetExistingSurfaceInfo with identical surface arguments, so a part
                    ' is filed under its parent surface. Parts use the catalog chosen for the
                    ' face, not one of their own.
                    If lSurface.ExternalConstructionName <> "" Then
                        lConstructionName = lSurface.ExternalConstructionName
                        If Not lConstructionNamesDict.ContainsKey(lConstructionName) Then
                            lSurfaceInfo = lAssociatedInfo.AddNewOrGetExistingSurfaceInfo(lConstructionName, lLayer, lZone, lSurface, lFace, i)
                            lSurface.ExternalConstructionName = ""
                            lSurfaceInfo.AddEntryConstructionNotExisting(lErrorKind, eConstructionGlassTypeLogInfoSurfaceOrSurfacePart.SurfaceWhole, -1)
                        End If
                    End If
                    If lSurface.Parts.Count > 0 Then
                        For j = 0 To lSurface.Parts.Count - 1
                            lSurfacePart = lSurface.Parts.Item(j)
                            If lSurfacePart.ExternalConstructionName <> "" Then
                                lConstructionName = lSurfacePart.ExternalConstructionName
                                If Not lConstructionNamesDict.ContainsKey(lConstructionName) Then
                                    lSurfaceInfo = lAssociatedInfo.AddNewOrGetExistingSurfaceInfo(lConstructionName, lLayer, lZone, lSurface, lFace, i)
                                    lSurfacePart.ExternalConstructionName = ""
                                    lSurfaceInfo.AddEntryConstructionNotExisting(lErrorKind, eConstructionGlassTypeLogInfoSurfaceOrSurfacePart.SurfacePart, lSurfacePart.PartNumber)
                                End If
                            End If
                        Next j
                    End If

                    'Surface & Parts internal
                    Select Case lInternalConstructionsList
                        Case basConst.eConstructionsList.eConstructionsList_WallExternalConstructions
                            lInternalConstructionNamesDict = lWallExternalConstructionNames
                            lErrorKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.WallExternalConstructionNotExistingOnSurface
                            lAssociatedInfo = lWallExternalConstructionInfo
                        Case basConst.eConstructionsList.eConstructionsList_WallInternalConstructions
                            lInternalConstructionNamesDict = lWallInternalConstructionNames
                            lErrorKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.WallInternalConstructionNotExistingOnSurface
                            lAssociatedInfo = lWallInternalConstructionInfo
                        Case basConst.eConstructionsList.eConstructionsList_FloorCeilingExternalConstructions
                            lInternalConstructionNamesDict = lFloorCeilingExternalConstructionNames
                            lErrorKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.FloorCeilingExternalConstructionNotExistingOnSurface
                            lAssociatedInfo = lFloorCeilingExternalConstructionInfo
                        Case basConst.eConstructionsList.eConstructionsList_FloorCeilingInternalConstructions
                            lInternalConstructionNamesDict = lFloorCeilingInternalConstructionNames
                            lErrorKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.FloorCeilingInternalConstructionNotExistingOnSurface
                            lAssociatedInfo = lFloorCeilingInternalConstructionInfo
                        Case basConst.eConstructionsList.eConstructionsList_RoofExternalConstructions
                            lInternalConstructionNamesDict = lRoofExternalConstructionNames
                            lErrorKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.RoofExternalConstructionNotExistingOnSurface
                            lAssociatedInfo = lRoofExternalConstructionInfo
                    End Select
                    ' The inner side repeats the outer-side logic with the catalog chosen by
                    ' lInternalConstructionsList. lInternalConstructionNamesDict was last set in
                    ' the same-space loop, and the Select above reassigns it for every listed case
                    ' before it is used here.
                    If lSurface.InternalConstructionName <> "" Then
                        lConstructionName = lSurface.InternalConstructionName
                        If Not lInternalConstructionNamesDict.ContainsKey(lConstructionName) Then
                            lSurfaceInfo = lAssociatedInfo.AddNewOrGetExistingSurfaceInfo(lConstructionName, lLayer, lZone, lSurface, lFace, i)
                            lSurface.InternalConstructionName = ""
                            lSurfaceInfo.AddEntryConstructionNotExisting(lErrorKind, eConstructionGlassTypeLogInfoSurfaceOrSurfacePart.SurfaceWhole, -1)
                        End If
                    End If
                    If lSurface.Parts.Count > 0 Then
                        For j = 0 To lSurface.Parts.Count - 1
                            lSurfacePart = lSurface.Parts.Item(j)
                            If lSurfacePart.InternalConstructionName <> "" Then
                                lConstructionName = lSurfacePart.InternalConstructionName
                                If Not lInternalConstructionNamesDict.ContainsKey(lConstructionName) Then
                                    lSurfaceInfo = lAssociatedInfo.AddNewOrGetExistingSurfaceInfo(lConstructionName, lLayer, lZone, lSurface, lFace, i)
                                    lSurfacePart.InternalConstructionName = ""
                                    lSurfaceInfo.AddEntryConstructionNotExisting(lErrorKind, eConstructionGlassTypeLogInfoSurfaceOrSurfacePart.SurfacePart, lSurfacePart.PartNumber)
                                End If
                            End If
                        Next j
                    End If

                    'Openings
                    For j = 0 To lSurface.Openings.Count - 1
                        ' Windows are checked against glass type names and doors against door
                        ' construction names. The log entry is added while the opening still
                        ' carries its old name, and only then is ConstructionOrGlassName cleared.
                        lOpening = lSurface.Openings(j)
                        If lOpening.OpeningType = clsOpening.eOpeningType.Window Then
                            If lOpening.ConstructionOrGlassName <> "" Then
                                If Not lGlassTypeNames.ContainsKey(lOpening.ConstructionOrGlassName) Then
                                    lSurfaceInfo = lGlassTypeInfo.AddNewOrGetExistingSurfaceInfo(lOpening.ConstructionOrGlassName, lLayer, lZone, lSurface, lFace, i)
                                    lSurfaceInfo.AddEntryGlassDoorNotExisting(lOpening, lSurfaceWholeIndex)
                                    lOpening.ConstructionOrGlassName = ""
                                End If
                            End If
                            ' This increment sits outside the name checks, so the window count
                            ' also covers windows with no name or a valid one. The door counter
                            ' below works the same way.
                            lSurfaceWholeIndex = lSurfaceWholeIndex + 1
                        ElseIf lOpening.OpeningType = clsOpening.eOpeningType.Door Then
                            If lOpening.ConstructionOrGlassName <> "" Then
                                If Not lDoorConstructionNames.ContainsKey(lOpening.ConstructionOrGlassName) Then
                                    lSurfaceInfo = lDoorConstructionInfo.AddNewOrGetExistingSurfaceInfo(lOpening.ConstructionOrGlassName, lLayer, lZone, lSurface, lFace, i)
                                    lSurfaceInfo.AddEntryGlassDoorNotExisting(lOpening, lSurfacePartIndex)
                                    lOpening.ConstructionOrGlassName = ""
                                End If
                            End If
                            lSurfacePartIndex = lSurfacePartIndex + 1
                        End If
                    Next j

                Next i
            Next z
        Next h

        'SESs
        For z = 0 To basGlobalSettings.SESs.Count - 1
            ' DHW generator names on SESs skip empty and "<Unassigned>". And evaluates both
            ' comparisons, then AndAlso skips the catalog lookup for those two values. Example:
            ' "<Unassigned>" is left as it is, while a name absent from the DHW catalog is logged
            ' against the SES and replaced with "Default DHW generator".
            lSES = basGlobalSettings.SESs.Item(z)
            If lSES.DHWGen <> "" And lSES.DHWGen <> "<Unassigned>" AndAlso Not lDHWTypeDict.ContainsKey(lSES.DHWGen) Then
                lDHWRepairEntry = lDHWRepairTable.AddNewOrGetExistingHVACorDHWRepairInfo(lSES.DHWGen)
                lDHWRepairEntry.AddNewSESEntry(lSES)
                lSES.DHWGen = "Default DHW generator"
            End If
        Next z

        'Health check
        If lGlassTypeInfo.EntryCount > 0 _
                Or lDoorConstructionInfo.EntryCount > 0 _
                Or lWallInternalConstructionInfo.EntryCount > 0 _
                Or lWallExternalConstructionInfo.EntryCount > 0 _
                Or lFloorCeilingExternalConstructionInfo.EntryCount > 0 _
                Or lFloorCeilingInternalConstructionInfo.EntryCount > 0 _
                Or lRoofExternalConstructionInfo.EntryCount > 0 Then
            ' One combined section covers all glass-type and construction tables; the TSC table is
            ' excluded here and gets its own section. Every table is passed to the output routine
            ' twice, first with False and then with True after the reset notice, whether or not it
            ' has entries. What an empty table prints is decided inside
            ' OutputConstructionGlassTypeTable.
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("The project contains references to some glass types or constructions that no longer exist. These are listed below.")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)
            OutputConstructionGlassTypeTable(lGlassTypeInfo, pStringBuilder, False)
            OutputConstructionGlassTypeTable(lDoorConstructionInfo, pStringBuilder, False)
            OutputConstructionGlassTypeTable(lWallExternalConstructionInfo, pStringBuilder, False)
            OutputConstructionGlassTypeTable(lWallInternalConstructionInfo, pStringBuilder, False)
            OutputConstructionGlassTypeTable(lFloorCeilingExternalConstructionInfo, pStringBuilder, False)
            OutputConstructionGlassTypeTable(lFloorCeilingInternalConstructionInfo, pStringBuilder, False)
            OutputConstructionGlassTypeTable(lRoofExternalConstructionInfo, pStringBuilder, False)
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append("These references were reset to use the default glass type or construction.")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append("Please review these cases to check if a different glass type or constructions should be used.")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)
            OutputConstructionGlassTypeTable(lGlassTypeInfo, pStringBuilder, True)
            OutputConstructionGlassTypeTable(lDoorConstructionInfo, pStringBuilder, True)
            OutputConstructionGlassTypeTable(lWallExternalConstructionInfo, pStringBuilder, True)
            OutputConstructionGlassTypeTable(lWallInternalConstructionInfo, pStringBuilder, True)
            OutputConstructionGlassTypeTable(lFloorCeilingExternalConstructionInfo, pStringBuilder, True)
            OutputConstructionGlassTypeTable(lFloorCeilingInternalConstructionInfo, pStringBuilder, True)
            OutputConstructionGlassTypeTable(lRoofExternalConstructionInfo, pStringBuilder, True)
            ' Writing any section marks this step as having corrected something. Each section
            ' below sets the same flag independently.
            pOutCorrectionsDoneThisStep = True
        End If

        'Tsc correction
        If lTSCInfo.EntryCount > 0 Then
            ' Solar collector references get the same two-pass report as constructions, built only
            ' from the TSC log table.
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("The project contains references to some solar collectors that no longer exist. These are listed below.")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)
            OutputConstructionGlassTypeTable(lTSCInfo, pStringBuilder, False)
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append("These references were reset to use the default solar collector.")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append("Please review these cases to check if a different solar collector should be used.")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)
            OutputConstructionGlassTypeTable(lTSCInfo, pStringBuilder, True)
            pOutCorrectionsDoneThisStep = True
        End If

        'Hvac correction
        If lHVACRepairTable.EntryCount > 0 Then
            ' HVAC repairs are rendered through OutputHVACorDHWTable in the same False-then-True
            ' two-pass layout, listing the zones collected per missing type name.
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("The project contains references to some HVAC types that no longer exist. These are listed below.")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)
            OutputHVACorDHWTable(lHVACRepairTable, pStringBuilder, False)
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append("These references were reset to use the default HVAC type.")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append("Please review these cases to check if a different HVAC type should be used.")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)
            OutputHVACorDHWTable(lHVACRepairTable, pStringBuilder, True)
            pOutCorrectionsDoneThisStep = True
        End If

        'Dhw correction
        If lDHWRepairTable.EntryCount > 0 Then
            ' The DHW table holds both zone entries and SES entries, since both loops above write
            ' into it.
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("The project contains references to some DHW types that no longer exist. These are listed below.")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)
            OutputHVACorDHWTable(lDHWRepairTable, pStringBuilder, False)
            pStringBuilder.Append(vbCrLf.ToString)
            ' The quoted name is the same literal assigned to zones and SESs above; if one
            ' changes, the others must change too or the report will name the wrong type.
            pStringBuilder.Append(String.Format("These references were reset to use the default DHW type ""{0}"".", "Default DHW generator"))
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append("Please review these cases to check if a different DHW type should be used.")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)
            OutputHVACorDHWTable(lDHWRepairTable, pStringBuilder, True)
            pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or lIgnoreCheck
            pOutCorrectionsDoneThisStep = True
        End If

        'Hvac & dhw name corrections
        lSecondaryString = New System.Text.StringBuilder
        ' The recommendations object updates its HVAC and DHW name references and reports into two
        ' separate builders. Each non-empty builder becomes its own section, with the secondary
        ' text written before the main text.
        lMainString = New System.Text.StringBuilder
        basGlobalSettings.Recommendations.UpdateReferenceHVACandDHWNames(lSecondaryString, lMainString)
        If lSecondaryString.ToString.Length > 0 Then
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append(lSecondaryString.ToString)
        End If
        If lMainString.ToString.Length > 0 Then
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append(lMainString.ToString)
        End If
        ' Any text from the recommendations update counts as a correction, just like a report
        ' section written above.
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or (lSecondaryString.ToString.Length > 0)
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or (lMainString.ToString.Length > 0)

        ' Every correction in this step is also reported as an error relevant for calculation.
        ' Both outputs are ORed, so a True set before this call is kept.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub
#End Region

#End Region

#Region "Properties & Fields - Friend"

#End Region

End Module
