' Provides building-wide helpers that walk the shared one-based Layers collection and each layer's
' zero-based Zones list, either passing one operation on to every zone or adding up a value over
' all zones. Orientation helpers convert between compass degrees, the eOrientationSBEM enum, its
' display strings and combo-box entries. Other routines read and change the global selection list
' g_ZonesSelected, work out building height, floor area and volume, apply glazing settings surface
' by surface, and look up zones, layers and HVAC types. The adjacency and perimeter passes accept
' a name-keyed zone table, so a caller that has already built one can share it instead of having
' it rebuilt.
Option Strict Off
Option Explicit On
Imports CH = PriraRia.clsHotSpots.eZoneCoordinateHorizontal
Imports CV = PriraRia.clsHotSpots.eZoneCoordinateVertical
Imports PriraRia.clsOpening

Module basGeometry

    ''' <summary>
    ''' Compass orientations plus a Horizontal value for flat surfaces. UNDEFINED is first, so it is
    ''' the enum's default (0) and is what an unset variable or an empty combo selection reports.
    ''' </summary>
    Enum eOrientationSBEM
        UNDEFINED
        South
        South_East
        East
        North_East
        North
        North_West
        West
        South_West
        Horizontal ' NEW value added for SBEM
    End Enum

    ''' <summary>
    ''' Display strings returned by MapOrientationSBEMToString; each enum value except UNDEFINED
    ''' maps to exactly one of these constants.
    ''' </summary>
    Public Const ORIENTATION_SBEM_STRING_SOUTH As String = "South"
    Public Const ORIENTATION_SBEM_STRING_SOUTH_EAST As String = "South-East"
    Public Const ORIENTATION_SBEM_STRING_EAST As String = "East"
    Public Const ORIENTATION_SBEM_STRING_NORTH_EAST As String = "North-East"
    Public Const ORIENTATION_SBEM_STRING_NORTH As String = "North"
    Public Const ORIENTATION_SBEM_STRING_NORTH_WEST As String = "North-West"
    Public Const ORIENTATION_SBEM_STRING_WEST As String = "West"
    Public Const ORIENTATION_SBEM_STRING_SOUTH_WEST As String = "South-West"
    Public Const ORIENTATION_SBEM_STRING_HORIZONTAL As String = "Horizontal"

#Region "Adjacencies"

    ''' <summary>
    ''' Visits every zone on every layer and calls AdjacentToReset on it. Layers is indexed from 1
    ''' and Zones from 0, which is why the two loops start differently.
    ''' </summary>
    Public Sub AdjacentToResetAllZones()

        For iLayerNumber = 1 To Layers.Count
            Dim cLayer As clsLayer = Layers.Item(iLayerNumber)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                Dim cZone As clsZone = cLayer.Zones.Item(iZoneNumber)
                cZone.AdjacentToReset()
            Next
        Next

    End Sub

    ''' <summary>
    ''' Builds the name-to-zone table only when the caller does not supply one. The same table is
    ''' then passed to AdjacentToUpdate for every zone, so each zone can resolve neighbours by name
    ''' without a rescan.
    ''' </summary>
    Public Sub AdjacentToUpdateAllZones(Optional ByRef pZoneHashTable As Hashtable = Nothing)

        Dim useZoneHashTable As Hashtable = Nothing
        If pZoneHashTable Is Nothing Then
            ' Building the table throws clsZoneNameDuplicateException if two zones share a name,
            ' so no zone is updated in that case.
            useZoneHashTable = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            useZoneHashTable = pZoneHashTable
        End If

        For iLayerNumber = 1 To Layers.Count
            Dim cLayer As clsLayer = Layers.Item(iLayerNumber)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                Dim cZone As clsZone = cLayer.Zones.Item(iZoneNumber)
                cZone.AdjacentToUpdate(useZoneHashTable)
            Next
        Next

    End Sub

#End Region

#Region "Perimeter Length"

    ''' <summary>
    ''' Uses the same table-or-build pattern as AdjacentToUpdateAllZones and hands one shared name
    ''' lookup to CalcPerimeterLengthDefaults on each zone.
    ''' </summary>
    Public Sub CalcPerimeterLengthDefaultsForAllZones(Optional ByRef pZoneHashTable As Hashtable = Nothing)
        Dim useZoneHashTable As Hashtable = Nothing
        If pZoneHashTable Is Nothing Then
            useZoneHashTable = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            useZoneHashTable = pZoneHashTable
        End If

        For iLayerNumber = 1 To Layers.Count
            Dim cLayer As clsLayer = Layers.Item(iLayerNumber)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                Dim cZone As clsZone = cLayer.Zones.Item(iZoneNumber)
                cZone.CalcPerimeterLengthDefaults(useZoneHashTable)
            Next
        Next

    End Sub

#End Region

#Region "Orientation And Polygon Set And Update"

    ''' <summary>
    ''' Unlike the adjacency passes, this and the following pass-through routines take the layer
    ''' collection as a parameter rather than reading the global Layers.
    ''' </summary>
    Public Sub UpdateSurfaceOrientationForAllSurfacesForAllZones(ByRef pLayers As Collection)

        For iLayerNumber = 1 To pLayers.Count
            Dim cLayer As clsLayer = pLayers.Item(iLayerNumber)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                Dim cZone As clsZone = cLayer.Zones.Item(iZoneNumber)
                cZone.UpdateSurfaceOrientationForAllSurfaces()
            Next
        Next

    End Sub

    ''' <summary>
    ''' Asks each zone in the given layers to rebuild the polygons of all its surfaces.
    ''' </summary>
    Public Sub UpdateSurfacePolyForAllSurfacesForAllZones(ByRef pLayers As Collection)

        For iLayerNumber = 1 To pLayers.Count
            Dim cLayer As clsLayer = pLayers.Item(iLayerNumber)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                Dim cZone As clsZone = cLayer.Zones.Item(iZoneNumber)
                cZone.UpdateSurfacePolyForAllSurfaces()
            Next
        Next

    End Sub

#End Region

#Region "Adjacencies Surface Assignment"

    ''' <summary>
    ''' Asks each zone in the given layers to assign its adjacencies to the individual surfaces.
    ''' </summary>
    Public Sub DistributeAdjacenciesToSurfacesForAllSurfaces(ByRef pLayers As Collection)

        For iLayerNumber = 1 To pLayers.Count
            Dim cLayer As clsLayer = pLayers.Item(iLayerNumber)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                Dim cZone As clsZone = cLayer.Zones.Item(iZoneNumber)
                cZone.DistributeAdjacenciesToSurfaces()
            Next
        Next

    End Sub

#End Region

#Region "Zone Handling"

    ''' <summary>
    ''' Returns a Hashtable keyed by zone name. A Nothing collection gives an empty table. Layers
    ''' with no Zones list and zones that are Nothing or have no name are skipped rather than
    ''' reported.
    ''' </summary>
    Public Function GetZoneZoneNameAsKeyHashtable(ByRef pLayers As Collection) As Hashtable

        Dim result As New Hashtable

        If Not pLayers Is Nothing Then
            For iLayerNumber = 1 To pLayers.Count
                Dim cLayer As clsLayer = pLayers.Item(iLayerNumber)
                If Not cLayer Is Nothing AndAlso Not cLayer.Zones Is Nothing Then
                    For iZoneNumber = 0 To cLayer.Zones.Count - 1
                        Dim cZone As clsZone = cLayer.Zones.Item(iZoneNumber)
                        If Not cZone Is Nothing AndAlso Not cZone.Name Is Nothing Then
                            ' Keys use the default string equality, which is case-sensitive, so
                            ' "Office" and "office" are stored as separate entries and do not
                            ' count as duplicates.
                            If Not result.ContainsKey(cZone.Name) Then
                                result.Add(cZone.Name, cZone)
                            Else
                                ' A repeated name aborts the whole build, so callers never receive
                                ' a table in which one zone silently shadows another.
                                Throw New clsZoneNameDuplicateException(cZone.Name)
                            End If
                        End If
                    Next
                End If
            Next
        End If

        Return result

    End Function

#End Region

#Region "Orientation Translation"

    ''' <summary>
    ''' Converts an enum value to its display constant. Any value without a case, such as UNDEFINED,
    ''' returns the empty string.
    ''' </summary>
    Public Function MapOrientationSBEMToString(ByVal pOrientationSBEM As eOrientationSBEM) As String

        Dim sResult As String = ""

        Select Case pOrientationSBEM
            Case eOrientationSBEM.South
                sResult = ORIENTATION_SBEM_STRING_SOUTH
            Case eOrientationSBEM.South_East
                sResult = ORIENTATION_SBEM_STRING_SOUTH_EAST
            Case eOrientationSBEM.East
                sResult = ORIENTATION_SBEM_STRING_EAST
            Case eOrientationSBEM.North_East
                sResult = ORIENTATION_SBEM_STRING_NORTH_EAST
            Case eOrientationSBEM.North
                sResult = ORIENTATION_SBEM_STRING_NORTH
            Case eOrientationSBEM.North_West
                sResult = ORIENTATION_SBEM_STRING_NORTH_WEST
            Case eOrientationSBEM.West
                sResult = ORIENTATION_SBEM_STRING_WEST
            Case eOrientationSBEM.South_West
                sResult = ORIENTATION_SBEM_STRING_SOUTH_WEST
            Case eOrientationSBEM.Horizontal
                sResult = ORIENTATION_SBEM_STRING_HORIZONTAL
        End Select

        Return sResult

    End Function

    ''' <summary>
    ''' Gives the compass bearing for each enum value, clockwise from North = 0 (for example
    ''' South_West is 225). Horizontal maps to -1, the same marker that
    ''' MapOrientationToOrientationSBEM reads back as Horizontal.
    ''' </summary>
    Public Function MapOrientationSBEMToDegrees(ByVal pOrientationSBEM As eOrientationSBEM) As Single

        Dim sResult As String = ""

        ' The result is built in a String variable and turned back into a Single by CSng on
        ' return.
        Select Case pOrientationSBEM
            Case eOrientationSBEM.North
                sResult = 0
            Case eOrientationSBEM.North_East
                sResult = 45
            Case eOrientationSBEM.East
                sResult = 90
            Case eOrientationSBEM.South_East
                sResult = 135
            Case eOrientationSBEM.South
                sResult = 180
            Case eOrientationSBEM.South_West
                sResult = 225
            Case eOrientationSBEM.West
                sResult = 270
            Case eOrientationSBEM.North_West
                sResult = 315
            Case eOrientationSBEM.Horizontal
                sResult = -1
        End Select

        Return CSng(sResult)

    End Function

    ''' <summary>
    ''' Sorts a bearing into one of eight 45-degree sectors centred on the compass points. For
    ''' example 100 falls in 67.5 to 112.5 and gives East, and 350 is at least 337.5 and gives
    ''' North.
    ''' </summary>
    Public Function MapOrientationToOrientationSBEM(ByVal OrientationInDegrees As Single) As eOrientationSBEM

        Dim result As eOrientationSBEM

        ' Exactly -1 is the Horizontal marker. It is tested first because the next test would
        ' otherwise put it in North.
        If OrientationInDegrees = -1 Then
            result = eOrientationSBEM.Horizontal
        ElseIf OrientationInDegrees < 22.5 Or OrientationInDegrees >= 337.5 Then
            result = eOrientationSBEM.North
        ElseIf OrientationInDegrees < 67.5 And OrientationInDegrees >= 22.5 Then
            result = eOrientationSBEM.North_East
        ElseIf OrientationInDegrees < 112.5 And OrientationInDegrees >= 67.5 Then
            result = eOrientationSBEM.East
        ElseIf OrientationInDegrees < 157.5 And OrientationInDegrees >= 112.5 Then
            result = eOrientationSBEM.South_East
        ElseIf OrientationInDegrees < 202.5 And OrientationInDegrees >= 157.5 Then
            result = eOrientationSBEM.South
        ElseIf OrientationInDegrees < 247.5 And OrientationInDegrees >= 202.5 Then
            result = eOrientationSBEM.South_West
        ElseIf OrientationInDegrees < 292.5 And OrientationInDegrees >= 247.5 Then
            result = eOrientationSBEM.West
        ElseIf OrientationInDegrees < 337.5 And OrientationInDegrees >= 292.5 Then
            result = eOrientationSBEM.North_West
        Else
            Throw New Exception("Unknown Orientation: " & CStr(OrientationInDegrees) & " degrees")
        End If

        Return result

    End Function

    ''' <summary>
    ''' Chains the degree-to-enum and enum-to-string conversions. For example 200 gives South and
    ''' then "South". It passes on the exception that MapOrientationToOrientationSBEM throws.
    ''' </summary>
    Public Function MapOrientationToOrientationSBEMString(ByVal OrientationInDegrees As Single) As String

        Dim eOrientationSBEM As eOrientationSBEM = eOrientationSBEM.UNDEFINED
        Dim sResult As String = ""

        eOrientationSBEM = MapOrientationToOrientationSBEM(OrientationInDegrees)
        sResult = MapOrientationSBEMToString(eOrientationSBEM)

        Return sResult

    End Function

    ''' <summary>
    ''' Clears the combo and refills it with clsOrientationSBEMComboEntry items, the eight compass
    ''' points first from South clockwise, then Horizontal last if requested. If both flags are
    ''' False the combo is left empty.
    ''' </summary>
    Public Sub OrientationSBEMComboPopulate(ByRef pCmb As ComboBox, ByVal pIncludeHorizontal As Boolean, ByVal pIncludeOtherThanHorizontal As Boolean)

        pCmb.Items.Clear()

        If pIncludeOtherThanHorizontal Then
            pCmb.Items.Add(New clsOrientationSBEMComboEntry(eOrientationSBEM.South))
            pCmb.Items.Add(New clsOrientationSBEMComboEntry(eOrientationSBEM.South_East))
            pCmb.Items.Add(New clsOrientationSBEMComboEntry(eOrientationSBEM.East))
            pCmb.Items.Add(New clsOrientationSBEMComboEntry(eOrientationSBEM.North_East))
            pCmb.Items.Add(New clsOrientationSBEMComboEntry(eOrientationSBEM.North))
            pCmb.Items.Add(New clsOrientationSBEMComboEntry(eOrientationSBEM.North_West))
            pCmb.Items.Add(New clsOrientationSBEMComboEntry(eOrientationSBEM.West))
            pCmb.Items.Add(New clsOrientationSBEMComboEntry(eOrientationSBEM.South_West))
        End If
        If pIncludeHorizontal Then
            pCmb.Items.Add(New clsOrientationSBEMComboEntry(eOrientationSBEM.Horizontal))
        End If

    End Sub

    ''' <summary>
    ''' Selects the first entry whose OrientationSBEM matches. If none matches, SelectedItem is set
    ''' to Nothing, which clears any earlier selection. Every item must be a
    ''' clsOrientationSBEMComboEntry for the cast to succeed.
    ''' </summary>
    Public Sub OrientationSBEMComboSelect(ByRef pCmb As ComboBox, ByVal pOrientationSBEM As eOrientationSBEM)

        Dim clsOrientationSBEMComboEntry As clsOrientationSBEMComboEntry = Nothing
        For i = 0 To pCmb.Items.Count - 1
            Dim clsOrientationSBEMComboEntryCurrent As clsOrientationSBEMComboEntry = CType(pCmb.Items(i), clsOrientationSBEMComboEntry)
            If clsOrientationSBEMComboEntryCurrent.OrientationSBEM = pOrientationSBEM Then
                clsOrientationSBEMComboEntry = clsOrientationSBEMComboEntryCurrent
                Exit For
            End If
        Next
        pCmb.SelectedItem = clsOrientationSBEMComboEntry

    End Sub

    ''' <summary>
    ''' Reads the enum back from the selected entry. With nothing selected it returns UNDEFINED,
    ''' which callers can use to detect "no choice".
    ''' </summary>
    Public Function OrientationSBEMComboGetSelected(ByRef pCmb As ComboBox) As eOrientationSBEM

        Dim result As eOrientationSBEM = eOrientationSBEM.UNDEFINED
        If Not pCmb.SelectedItem Is Nothing Then
            result = CType(pCmb.SelectedItem, clsOrientationSBEMComboEntry).OrientationSBEM
        End If

        Return result

    End Function

#End Region

#Region "Surface Type"

    ''' <summary>
    ''' Decides whether a construction fits a surface shared within a space. Only two combinations
    ''' return True: a Wall surface with an internal Wall construction, and a FloorOrCeiling surface
    ''' with an internal FloorCeiling construction. Every other combination, including enum values
    ''' with no case here, keeps the initial False.
    ''' </summary>
    Public Function MatchesSurfaceSameSpaceTypeToConstructionVariant(ByVal pSurfaceSameSpaceType As clsSurfaceSameSpace.eSameSurfaceType, ByVal pConstructionVariant As clsConstruction.eConstructionVariant, ByVal pExternalInternal As basRenaming.eExternalInternal) As Boolean

        Dim result As Boolean = False

        Select Case pSurfaceSameSpaceType
            Case clsSurfaceSameSpace.eSameSurfaceType.Wall
                Select Case pConstructionVariant
                    Case clsConstruction.eConstructionVariant.Wall
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = True
                        End Select
                    Case clsConstruction.eConstructionVariant.Roof
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                    Case clsConstruction.eConstructionVariant.FloorCeiling
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                    Case clsConstruction.eConstructionVariant.Door
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                End Select
            Case clsSurfaceSameSpace.eSameSurfaceType.FloorOrCeiling
                Select Case pConstructionVariant
                    Case clsConstruction.eConstructionVariant.Wall
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                    Case clsConstruction.eConstructionVariant.Roof
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                    Case clsConstruction.eConstructionVariant.FloorCeiling
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = True
                        End Select
                    Case clsConstruction.eConstructionVariant.Door
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                End Select
        End Select

        Return result

    End Function

    ''' <summary>
    ''' Decides whether a construction variant may be used on a face type. True combinations are:
    ''' Wall with Wall (external or internal); RooforCeiling with an internal FloorCeiling or an
    ''' external Roof; and Floor with FloorCeiling (external or internal). Door never matches, and
    ''' unlisted values fall through to False.
    ''' </summary>
    Public Function MatchesFaceTypeToConstructionVariant(ByVal pFaceType As eFaceType, ByVal pConstructionVariant As clsConstruction.eConstructionVariant, ByVal pExternalInternal As basRenaming.eExternalInternal) As Boolean

        Dim result As Boolean = False

        Select Case pFaceType
            Case eFaceType.Wall
                Select Case pConstructionVariant
                    Case clsConstruction.eConstructionVariant.Wall
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = True
                            Case basRenaming.eExternalInternal.Internal
                                result = True
                        End Select
                    Case clsConstruction.eConstructionVariant.Roof
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                    Case clsConstruction.eConstructionVariant.FloorCeiling
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                    Case clsConstruction.eConstructionVariant.Door
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                End Select
            Case eFaceType.RooforCeiling
                Select Case pConstructionVariant
                    Case clsConstruction.eConstructionVariant.Wall
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                    ' Here a roof-or-ceiling face accepts a floor/ceiling construction only as
                    ' internal, while an external one must be a Roof. This mirrors how
                    ' GetConstructionsIntExt pairs the lists for RooforCeiling.
                    Case clsConstruction.eConstructionVariant.FloorCeiling
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = True
                        End Select
                    Case clsConstruction.eConstructionVariant.Roof
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = True
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                    Case clsConstruction.eConstructionVariant.Door
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                End Select
            Case eFaceType.Floor
                Select Case pConstructionVariant
                    Case clsConstruction.eConstructionVariant.Wall
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                    Case clsConstruction.eConstructionVariant.FloorCeiling
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = True
                            Case basRenaming.eExternalInternal.Internal
                                result = True
                        End Select
                    Case clsConstruction.eConstructionVariant.Roof
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                    Case clsConstruction.eConstructionVariant.Door
                        Select Case pExternalInternal
                            Case basRenaming.eExternalInternal.External
                                result = False
                            Case basRenaming.eExternalInternal.Internal
                                result = False
                        End Select
                End Select
        End Select
        Return result
    End Function

#End Region

#Region "Calculate Roof Settings"

    ''' <summary>
    ''' Places the two ends of a roof ridge inside a DimX by DimY footprint, using only the first
    ''' point as the origin. For origin (0,0), DimX 10, DimY 6 and distance 2: the horizontal case
    ''' gives (2,3) and (8,3); the vertical case gives (5,2) and (5,4).
    ''' </summary>
    Public Sub CalcRoofSettings(ByVal pPoints2DAbstract() As PointF, ByVal pRoofApexDistanceFromWallAbstract As Single, ByVal pIsHorizontalApex As Single, ByVal pDimXAbstract As Single, ByVal pDimYAbstract As Single, ByRef pOutApex1 As PointF, ByRef pOutApex2 As PointF, ByRef pOutIsApexFlushToWalls As Boolean)

        Dim Apex1XAbstractTmp As Single
        Dim Apex1YAbstractTmp As Single
        Dim Apex2XAbstractTmp As Single
        Dim Apex2YAbstractTmp As Single

        ' The horizontal flag arrives as a Single, so any nonzero value selects a ridge along X;
        ' only exactly 0 selects a ridge along Y.
        If pIsHorizontalApex <> 0 Then
            'This is horizontal apex (Along the X axis)
            Apex1XAbstractTmp = pPoints2DAbstract(0).X + pRoofApexDistanceFromWallAbstract
            Apex1YAbstractTmp = pPoints2DAbstract(0).Y + pDimYAbstract / 2
            Apex2XAbstractTmp = pPoints2DAbstract(0).X + pDimXAbstract - pRoofApexDistanceFromWallAbstract
            Apex2YAbstractTmp = pPoints2DAbstract(0).Y + pDimYAbstract / 2
        Else
            'This is vertical apex (Along the Y axis)
            Apex1XAbstractTmp = pPoints2DAbstract(0).X + pDimXAbstract / 2
            Apex1YAbstractTmp = pPoints2DAbstract(0).Y + pRoofApexDistanceFromWallAbstract
            Apex2XAbstractTmp = pPoints2DAbstract(0).X + pDimXAbstract / 2
            Apex2YAbstractTmp = pPoints2DAbstract(0).Y + pDimYAbstract - pRoofApexDistanceFromWallAbstract
        End If

        pOutApex1.X = Apex1XAbstractTmp
        pOutApex1.Y = Apex1YAbstractTmp
        pOutApex2.X = Apex2XAbstractTmp
        pOutApex2.Y = Apex2YAbstractTmp
        ' The ridge is flagged as flush only when the inset distance is exactly 0, meaning both
        ' ends touch the walls.
        pOutIsApexFlushToWalls = (pRoofApexDistanceFromWallAbstract = 0)

    End Sub

#End Region

#Region "Zone Information"

    ''' <summary>
    ''' Counts entries in the global selection list. It does not check that the list exists, so
    ''' DeSelectAllZones or SelectOnlyThisZone must have created it first.
    ''' </summary>
    Public Function NumberOfZonesSelected() As Integer

        ' Returns the number of zones selected on current layer

        NumberOfZonesSelected = basGlobalSettings.g_ZonesSelected.Count

    End Function

    ''' <summary>
    ''' Adds up zone counts over every layer by looping, so the result equals the sum of each
    ''' layer's Zones.Count.
    ''' </summary>
    Public Function TotalNumberofZones() As Integer

        ' Returns the total number of zones, all layers

        Dim iCount As Integer
        Dim cLayer As clsLayer

        iCount = 0
        For Each cLayer In basGlobalSettings.Layers
            For pZoneNumber = 0 To cLayer.Zones.Count - 1
                iCount = iCount + 1
            Next
        Next

        TotalNumberofZones = iCount

    End Function

#End Region

#Region "Multiselect zone"

    ''' <summary>
    ''' True only for two or more selected zones.
    ''' </summary>
    Public Function MultiZoneSelected() As Boolean

        ' Returns true if more than one zone selected on current layer

        If basGlobalSettings.g_ZonesSelected.Count > 1 Then
            MultiZoneSelected = True
        Else
            MultiZoneSelected = False
        End If

    End Function

    ''' <summary>
    ''' True for one or more selected zones.
    ''' </summary>
    Public Function IsAtLeastOneZoneSelected() As Boolean

        ' Returns true if at least one zone selected on current layer

        If basGlobalSettings.g_ZonesSelected.Count > 0 Then
            IsAtLeastOneZoneSelected = True
        Else
            IsAtLeastOneZoneSelected = False
        End If

    End Function

    ''' <summary>
    ''' True only when exactly one zone is selected.
    ''' </summary>
    Public Function IsOneZoneSelected() As Boolean


        If basGlobalSettings.g_ZonesSelected.Count = 1 Then
            IsOneZoneSelected = True
        Else
            IsOneZoneSelected = False
        End If

    End Function

    ''' <summary>
    ''' Returns the zone at index 0 of the selection list, which is the earliest one added. It
    ''' returns Nothing when the list is missing or empty.
    ''' </summary>
    Public Function GetFirstMultiSelectedZone() As clsZone

        ' Returns the first zone selected on current layer

        Dim cReturnZone As clsZone = Nothing

        If Not g_ZonesSelected Is Nothing Then
            If g_ZonesSelected.Count > 0 Then
                cReturnZone = g_ZonesSelected.Item(0)
            End If
        End If

        GetFirstMultiSelectedZone = cReturnZone

    End Function

    ''' <summary>
    ''' Empties the existing list and then replaces it with a new ArrayList. Afterwards
    ''' g_ZonesSelected is never Nothing, and anyone still holding the old list sees it emptied.
    ''' </summary>
    Public Sub DeSelectAllZones()

        If Not g_ZonesSelected Is Nothing Then
            g_ZonesSelected.Clear()
        End If

        g_ZonesSelected = Nothing

        g_ZonesSelected = New ArrayList

    End Sub

    ''' <summary>
    ''' Relies on DeSelectAllZones having created a fresh list, so the Add cannot hit a Nothing
    ''' list, and the zone ends up as the only entry.
    ''' </summary>
    Public Sub SelectOnlyThisZone(ByVal cZone As clsZone)

        DeSelectAllZones()
        g_ZonesSelected.Add(cZone)

    End Sub

    ''' <summary>
    ''' Sets each zone's Intersect flag by testing it against every other zone on every layer, which
    ''' takes n*(n-1) ZonesIntersect calls for n zones. A progress bar is shown for large models,
    ''' and cleanup runs whether or not the check fails.
    ''' </summary>
    Public Sub UpdateZoneIntersection()

        ' The progress text is refreshed only when there are more than this many zones; the bar
        ' itself is switched on by the same threshold of 50.
        Const PROGRESS_INFO_UPDATE_EVERY_X_ITERATIONS = 50

        Dim cZone1 As clsZone
        Dim cZone2 As clsZone
        Dim cLayer1 As clsLayer
        Dim cLayer2 As clsLayer

        ' Initialising with Nothing gives 0 for an Integer, so the progress count starts at zero.
        Dim iNumZonesProcessed As Integer = Nothing
        Try

            Dim CollisionModel3DZone1 As MCollisionModel3D
            Dim CollisionModel3DZone2 As MCollisionModel3D

            CollisionModel3DZone1 = New MCollisionModel3D
            CollisionModel3DZone2 = New MCollisionModel3D

            Dim num As Integer
            Dim iStep As Integer

            ' work out how may iterations

            num = 0
            For iLayerNumber1 = 1 To Layers.Count
                ' cycle through all Layers
                cLayer1 = Layers.Item(iLayerNumber1)
                For iZoneNumber1 = 0 To cLayer1.Zones.Count - 1
                    cZone1 = cLayer1.Zones.Item(iZoneNumber1)
                    cZone1.Intersect = False
                    ' Refreshes each polyhedron's bounding box from its vertices before any pair
                    ' is compared in the second pass.
                    cZone1.Polyhedron.SetBounding3DBox(cZone1.Polyhedron.Vertices) ' for rotate
                    num = num + 1
                Next
            Next

            If num > 50 Then
                Call TurnProgressBarOn(False, False)
                g_MainForm.InitialiseProgressBar("Updating Zone Intersections. Please Wait.", num)
            End If

            Dim MaxZone1 As cls3DCoord = Nothing
            Dim MinZone1 As cls3DCoord = Nothing
            Dim MaxZone2 As cls3DCoord = Nothing
            Dim MinZone2 As cls3DCoord = Nothing

            For iLayerNumber1 = 1 To Layers.Count
                ' cycle through all Layers
                cLayer1 = Layers.Item(iLayerNumber1)
                For iZoneNumber1 = 0 To cLayer1.Zones.Count - 1
                    cZone1 = cLayer1.Zones.Item(iZoneNumber1)

                    'notice - always the before time for zone 1
                    cZone1.Polyhedron.Get3DMaxAndMinPoints(MaxZone1, MinZone1, False)

                    For iLayerNumber2 = 1 To Layers.Count
                        ' cycle through all Layers
                        cLayer2 = Layers.Item(iLayerNumber2)
                        For iZoneNumber2 = 0 To cLayer2.Zones.Count - 1
                            cZone2 = cLayer2.Zones.Item(iZoneNumber2)

                            cZone2.Polyhedron.Get3DMaxAndMinPoints(MaxZone2, MinZone2, False)

                            ' A zone is skipped against itself by reference, not by name, so it
                            ' can never mark itself as intersecting.
                            If cZone1 Is cZone2 Then
                                'same zone: no check - every zone intersects with itself, don't test here
                            Else
                                'notice - now must be the before parameter (zone1 not moved)!!!
                                cZone1.Intersect = cZone1.Intersect Or ZonesIntersect(cZone1, cZone2, MinZone1, MaxZone1, MinZone2, MaxZone2, CollisionModel3DZone1, CollisionModel3DZone2)
                            End If
                        Next
                    Next


                    'update progress info
                    If num > PROGRESS_INFO_UPDATE_EVERY_X_ITERATIONS Then
                        ' The percentage is taken before the counter is incremented, so the first
                        ' zone reports 0%. With 200 zones, the report after 100 zones reads 50%.
                        iStep = CInt((iNumZonesProcessed / num) * 100)
                        g_MainForm.UpdateProgressBarGeneral("Updating Zone Intersections. Please Wait. Performing Check " & CStr(iStep) & "% Complete")
                        iNumZonesProcessed = iNumZonesProcessed + 1
                    End If
                Next
            Next

        Catch ex As Exception
            ' Wraps the error in a new exception with the same message and keeps the original as
            ' the inner exception.
            Throw New Exception(ex.Message, ex)
        Finally
            ' Runs on success and on failure, so the progress bar is switched off and a garbage
            ' collection is forced even when the check throws.
            TurnProgressBarOff(False)
            GC.Collect()
        End Try

    End Sub

#End Region

#Region "Layer Functions"

    ''' <summary>
    ''' Returns the layer at CurrentLayerNumber when it lies within 1 to Layers.Count. Otherwise, or
    ''' if any exception occurs, it returns Nothing instead of throwing.
    ''' </summary>
    Public ReadOnly Property CurrentLayer() As clsLayer
        Get

            Try
                Dim cLayerReturn As clsLayer = Nothing

                If CurrentLayerNumber >= 1 And CurrentLayerNumber <= Layers.Count Then
                    cLayerReturn = Layers(CurrentLayerNumber)
                End If

                CurrentLayer = cLayerReturn
            Catch ex As Exception
                CurrentLayer = Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Finds the current layer's shadow layer by its ShadowLayerNumber position. It returns Nothing
    ''' only when that number is greater than the layer count; other failures are not caught here.
    ''' </summary>
    Public ReadOnly Property ShadowLayer() As clsLayer
        Get
            Dim cCurrentLayer As clsLayer
            Dim cShadowLayer As clsLayer

            cCurrentLayer = Layers.Item(CurrentLayerNumber)

            If Layers.Count >= cCurrentLayer.ShadowLayerNumber Then
                cShadowLayer = Layers.Item(cCurrentLayer.ShadowLayerNumber)
            Else
                cShadowLayer = Nothing
            End If

            ShadowLayer = cShadowLayer
        End Get
    End Property

#End Region

#Region "Transform Point Stuff"

    ''' <summary>
    ''' Matrix.TransformPoints works on arrays, so the point is copied into a one-element array,
    ''' transformed, and written back through the ByRef parameter.
    ''' </summary>
    Public Sub TransformPoint(ByVal TransformMatrix As System.Drawing.Drawing2D.Matrix, ByRef pt As PointF)

        ' This function converts a drawing point in world coords into
        ' screen coords, given a scaling to match, the Pageunit and
        ' the Transform matrix - used mainly just before redraw.

        Dim p(0) As PointF
        With pt
            p(0).X = .X
            p(0).Y = .Y
        End With

        TransformMatrix.TransformPoints(p)

        pt.X = p(0).X
        pt.Y = p(0).Y

    End Sub

#End Region

#Region "Scaling Stuff"

    ''' <summary>
    ''' Converts one length from abstract drawing units to metres by dividing by the shared scaling
    ''' constant; ConvertMetresToAbstract multiplies by the same constant and undoes it.
    ''' </summary>
    Public Function ConvertAbstractToMetres(ByVal Value As Single) As Single

        Dim convert As Single

        convert = Value / ABSTRACT_SPACE_SCALING
        Return convert

    End Function


    ''' <summary>
    ''' An area carries the scale in both dimensions, so it is divided by the scaling constant
    ''' twice.
    ''' </summary>
    Public Function ConvertAbstractSquaredToMetresSquared(ByVal Value As Single) As Single

        Dim convert As Single

        convert = Value / (basConst.ABSTRACT_SPACE_SCALING * basConst.ABSTRACT_SPACE_SCALING)
        Return convert

    End Function


    Public Function ConvertMetresToAbstract(ByVal Value As Single) As Single

        ConvertMetresToAbstract = Value * basConst.ABSTRACT_SPACE_SCALING

    End Function

#End Region

#Region "Finding Stuff"

    ''' <summary>
    ''' Checks whether this exact object (by reference) is in the layer and returns it. Otherwise it
    ''' returns Nothing, so the result works as a membership test.
    ''' </summary>
    Public Function FindZoneInLayer(ByVal pLayer As clsLayer, ByVal pZone As clsZone) As clsZone

        For iZoneNumber = 0 To pLayer.Zones.Count - 1
            Dim cZone = CType(pLayer.Zones.Item(iZoneNumber), clsZone)
            If cZone Is pZone Then
                FindZoneInLayer = cZone
                Exit Function
            End If
        Next

        FindZoneInLayer = Nothing

    End Function

    ''' <summary>
    ''' Matches on each layer's LayerNumber property rather than its position in Layers, and returns
    ''' the first match or Nothing.
    ''' </summary>
    Public Function FindLayer(ByVal pLayerNumber As Integer) As clsLayer

        Dim layerReturned As clsLayer = Nothing
        For iLayerNumber = 1 To Layers.Count
            Dim pLayer As clsLayer = CType(Layers.Item(iLayerNumber), clsLayer)
            If pLayer.LayerNumber = pLayerNumber Then
                layerReturned = pLayer
                Exit For
            End If
        Next

        FindLayer = layerReturned

    End Function

    ''' <summary>
    ''' Uses String.Equals, an ordinal case-sensitive comparison. The first matching zone in layer
    ''' order wins, and Nothing means no zone has that name.
    ''' </summary>
    Public Function FindZone(ByVal sZoneName As String) As clsZone

        ' Returns a zone object given the zone name across all Layers

        For iLayerNumber = 1 To Layers.Count
            Dim pLayer = CType(Layers.Item(iLayerNumber), clsLayer)
            For iZoneNumber = 0 To pLayer.Zones.Count - 1
                Dim pZone = CType(pLayer.Zones.Item(iZoneNumber), clsZone)
                If String.Equals(pZone.Name, sZoneName) Then
                    FindZone = pZone
                    Exit Function
                End If
            Next
        Next

        FindZone = Nothing

    End Function

    ''' <summary>
    ''' Compares the zone GUID's text form with the given string exactly, so the caller's string
    ''' must use the same format and letter case.
    ''' </summary>
    Public Function FindZoneByGUID(ByVal pGUIDString As String) As clsZone

        For iLayerNumber = 1 To Layers.Count
            Dim pLayer = CType(Layers.Item(iLayerNumber), clsLayer)
            For iZoneNumber = 0 To pLayer.Zones.Count - 1
                Dim pZone = CType(pLayer.Zones.Item(iZoneNumber), clsZone)
                If pZone.ZoneGUID.ToString.Equals(pGUIDString) Then
                    FindZoneByGUID = pZone
                    Exit Function
                End If
            Next
        Next

        FindZoneByGUID = Nothing

    End Function

    ''' <summary>
    ''' Searches the global HVAC type list by name and returns the first match or Nothing.
    ''' </summary>
    Function FindHVAC(ByVal sHVACName As String) As clsHVACType

        ' Returns an HVAC object given the HVAC name

        For pZoneHVACNumber = 0 To basGlobalSettings.HVACTypes.HVACTypes.Count - 1
            Dim pHVAC = CType(basGlobalSettings.HVACTypes.HVACTypes.Item(pZoneHVACNumber), clsHVACType)
            If pHVAC.Name = sHVACName Then
                FindHVAC = pHVAC
                Exit Function
            End If
        Next

        FindHVAC = Nothing

    End Function

#End Region

#Region "Get Building Size"

    ''' <summary>
    ''' Height is the top of the highest zone minus the bottom of the lowest, in metres. With no
    ''' zones the sentinel extremes would still be in place, so the zone count is checked and 0 is
    ''' returned instead.
    ''' </summary>
    Public Function GetBuildingHeightInMetres() As Single

        Dim currentBottom As Single
        Dim currentTop As Single
        Dim iNumberOfZones As Integer

        GetTopAndBottomOfBuildingInMetres(currentBottom, currentTop, iNumberOfZones)

        If iNumberOfZones > 0 Then
            GetBuildingHeightInMetres = currentTop - currentBottom
        Else
            GetBuildingHeightInMetres = 0
        End If

    End Function

    ''' <summary>
    ''' Starts with sentinels of plus and minus one billion so the first zone's bottom and top
    ''' replace them through Min and Max. It also returns how many zones were seen, so callers can
    ''' tell whether the sentinels are still there.
    ''' </summary>
    Public Sub GetTopAndBottomOfBuildingInMetres(ByRef CurrentBottomInMetres As Single, ByRef CurrentTopInMetres As Single, ByRef iNumberOfZones As Integer)

        ' This function retrieves the current building height for all Layers

        Dim cZone As clsZone
        Dim cLayer As clsLayer
        Dim bottomZ, topZ As Single

        CurrentBottomInMetres = 1000000000
        CurrentTopInMetres = -1000000000
        iNumberOfZones = 0

        'go through all zones and find global min and max
        For iLayerNumber = 1 To Layers.Count
            cLayer = CType(Layers.Item(iLayerNumber), clsLayer)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                cZone = CType(cLayer.Zones.Item(iZoneNumber), clsZone)

                'Get Top and Bottom of this zone
                cZone.GetTopAndBottomInMetres(bottomZ, topZ)

                'update minBottom and MaxTop
                CurrentBottomInMetres = Math.Min(CurrentBottomInMetres, bottomZ)
                CurrentTopInMetres = Math.Max(CurrentTopInMetres, topZ)

                iNumberOfZones = iNumberOfZones + 1

            Next
        Next

    End Sub

    ''' <summary>
    ''' Adds up floor area over all non-placeholder zones; placeholders contribute nothing. The
    ''' total is kept as a Single.
    ''' </summary>
    Public Function GetBuildingFloorAreaInMetres() As Single

        'sums the floor area of all zones of all Layers
        Dim dFloorAreaTotal As Single = 0

        For iLayerNumber = 1 To Layers.Count
            Dim cLayer As clsLayer = CType(Layers.Item(iLayerNumber), clsLayer)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                Dim cZone As clsZone = CType(cLayer.Zones.Item(iZoneNumber), clsZone)
                'exclude placeholders
                If Not cZone.IsZonePlaceholder Then
                    dFloorAreaTotal = dFloorAreaTotal + cZone.GetFloorAreaInMetres()
                End If

            Next
        Next

        GetBuildingFloorAreaInMetres = dFloorAreaTotal

    End Function

    ''' <summary>
    ''' Accumulates directly into the function's implicit return variable, which starts at 0. A zone
    ''' with OverrideZoneVolume set adds its override value in place of the computed volume, and
    ''' placeholders are skipped.
    ''' </summary>
    Public Function GetBuildingVolumeInMetres() As Single
        For iLayerNumber = 1 To Layers.Count
            Dim cLayer As clsLayer = CType(Layers.Item(iLayerNumber), clsLayer)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                Dim cZone As clsZone = CType(cLayer.Zones.Item(iZoneNumber), clsZone)
                'exclude placeholders
                If Not cZone.IsZonePlaceholder Then
                    If cZone.OverrideZoneVolume Then
                        GetBuildingVolumeInMetres = GetBuildingVolumeInMetres + cZone.OverrideZoneVolumeValue
                    Else
                        GetBuildingVolumeInMetres = GetBuildingVolumeInMetres + cZone.GetVolumeInMetres()
                    End If
                End If
            Next
        Next
    End Function

#End Region

#Region "Update Zone"

    ''' <summary>
    ''' Finds the first selected zone in the given layer, refreshes the 3D settings of the zone
    ''' passed in, and replaces that list slot with a clone built by CloneZone. Only one slot is
    ''' replaced, and nothing changes if no zone in the layer is selected.
    ''' </summary>
    Public Sub SetSelected3DZone(ByVal Transforms As clsTransforms, ByVal cZone As clsZone, ByVal iLayerNumber As Integer)
        For ZoneNumber = 0 To CType(Layers.Item(iLayerNumber), clsLayer).Zones.Count - 1
            If CType(Layers.Item(iLayerNumber), clsLayer).Zones(ZoneNumber).IsZoneSelected Then
                cZone.Refresh3DSettings()

                'update zone = update at both 3D object and the zone list in Layers
                CType(Layers.Item(iLayerNumber), clsLayer).Zones(ZoneNumber) = CloneZone(Transforms, cZone, iLayerNumber)
                Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Replaces the first zone whose name equals sZoneName with the given record and returns the
    ''' stored object. It returns Nothing if no zone matches. Matching by the old name lets the new
    ''' record carry a different name.
    ''' </summary>
    Public Function SetZone(ByVal sZoneName As String, ByVal cZoneToSetItTo As clsZone) As clsZone

        ' Sets the zone information given the new zone record being passed
        ' passed zonename should allow for object name change

        Dim cZone As clsZone
        Dim iLayerToSetItOn As Integer

        ' This counter moves in step with iLayerNumber, so it always names the layer in which the
        ' match was found.
        iLayerToSetItOn = 1
        For iLayerNumber = 1 To Layers.Count
            Dim pLayer = CType(Layers.Item(iLayerNumber), clsLayer)
            For iZoneNumber = 0 To pLayer.Zones.Count - 1
                cZone = CType(pLayer.Zones.Item(iZoneNumber), clsZone)
                If cZone.Name = sZoneName Then
                    ' set collection Layers item zone object
                    CType(Layers.Item(iLayerToSetItOn), clsLayer).Zones(iZoneNumber) = cZoneToSetItTo
                    SetZone = CType(CType(Layers.Item(iLayerToSetItOn), clsLayer).Zones(iZoneNumber), clsZone)
                    Exit Function
                End If
            Next iZoneNumber
            iLayerToSetItOn = iLayerToSetItOn + 1
        Next iLayerNumber

        SetZone = Nothing

    End Function

#End Region

#Region "Thicknesses"

    ''' <summary>
    ''' Scans every face of every zone for the largest SurfaceThickness. Starting from 0 means a
    ''' model with no faces, or only non-positive thicknesses, returns 0.
    ''' </summary>
    Function GetMaximumSurfaceThickness() As Single

        'returns the maximum surfacethickness (of all surfaces of all zones of all Layers)

        Dim cFace As clsFace
        Dim cLayder As clsLayer
        Dim cZone As clsZone
        Dim CurrentMax As Single

        CurrentMax = 0

        For iLayerNumber = 1 To Layers.Count
            cLayder = CType(Layers.Item(iLayerNumber), clsLayer)
            For iZoneNumber = 0 To cLayder.Zones.Count - 1
                cZone = CType(cLayder.Zones.Item(iZoneNumber), clsZone)
                For iFaceNumber = 0 To cZone.Polyhedron.Faces.Count - 1
                    cFace = CType(cZone.Polyhedron.Faces.Item(iFaceNumber), clsFace)
                    If cFace.SurfaceThickness > CurrentMax Then
                        CurrentMax = cFace.SurfaceThickness
                    End If
                Next
            Next
        Next

        GetMaximumSurfaceThickness = CurrentMax

    End Function

#End Region

#Region "Setting Surface parameters globally (menu function)"

    ''' <summary>
    ''' Sets every selected external surface to the same window percentage, ignoring existing
    ''' glazing. Surfaces and Polyhedron.Faces are indexed in parallel from 0, and the Using block
    ''' disposes the shared transforms object at the end.
    ''' </summary>
    Public Sub SetGlobalGlazingAbsolute(ByVal Percentage As Single, ByVal bIncludeWalls As Boolean, ByVal bIncludeRoofs As Boolean, ByVal bIncludeNorth As Boolean, ByVal bIncludeSouth As Boolean, ByVal bIncludeEast As Boolean, ByVal bIncludeWest As Boolean, ByVal bIncludeNorthWest As Boolean, ByVal bIncludeNorthEast As Boolean, ByVal bIncludeSouthWest As Boolean, ByVal bIncludeSouthEast As Boolean, ByVal bIncludeFlat As Boolean)

        Dim cLayer As clsLayer
        Dim cZone As clsZone

        Using clsTransforms As New clsTransforms

            ' entering a global glazing % - not interested in the previous value.  Thus make sure Opening
            ' is starting from 0 by deleting all the openings.

            For iLayerNumber = 1 To Layers.Count
                'cycle through all Layers
                cLayer = CType(Layers.Item(iLayerNumber), clsLayer)
                For iZoneNumber = 0 To cLayer.Zones.Count - 1
                    cZone = CType(cLayer.Zones.Item(iZoneNumber), clsZone)

                    ' Only apply to non-placeholder zones
                    If Not cZone.IsZonePlaceholder Then
                        ' Modify elements
                        For iFaceNumber = 0 To cZone.Surfaces.Count - 1

                            ' SurfaceHasAdjacencies takes a one-based surface number, so 1 is
                            ' added to the zero-based loop index. Surfaces that touch another zone
                            ' are left unglazed.
                            If Not cZone.SurfaceHasAdjacencies(iFaceNumber + 1) Then

                                Dim cSurface = CType(cZone.Surfaces.Item(iFaceNumber), clsSurface)
                                Dim cFace = CType(cZone.Polyhedron.Faces.Item(iFaceNumber), clsFace)

                                ' Include applies the wall/roof and orientation filters chosen by
                                ' the caller; faces that fail it keep their current openings.
                                If cFace.Include(bIncludeWalls, bIncludeRoofs, bIncludeNorth, bIncludeSouth, bIncludeEast, bIncludeWest, bIncludeNorthWest, bIncludeNorthEast, bIncludeSouthWest, bIncludeSouthEast, bIncludeFlat) Then
                                    'add a window and set the percentage
                                    Dim surfacePoints As PointF() = cZone.GetSurface2DPoints(iFaceNumber)
                                    ' Existing windows are removed first so the new percentage is
                                    ' measured from an empty surface rather than added to what was
                                    ' there.
                                    cSurface.RemoveAllWindows()

                                    ' The percentage is passed as a fraction, for example 30
                                    ' becomes 0.3. The window and glass type come from the global
                                    ' absolute-change settings.
                                    cSurface.UpdateOverrideWindow(clsTransforms, surfacePoints, Percentage / 100, _
                                                                  basGlobalSettings.GlobalWindowAbsolutePercentageChange, _
                                                                  basGlobalSettings.GlobalGlassTypeAbsolutePercentageChange, cFace, _
                                                                  cZone, iFaceNumber)

                                    'clean up geometry after adding window
                                    cSurface.DistributeOpeningsToParts(cZone, cFace, iFaceNumber, Nothing)
                                End If

                            End If

                        Next
                    End If
                Next
            Next

        End Using

    End Sub

    ''' <summary>
    ''' Scales each selected external surface's current glazing fraction up or down by a percentage
    ''' instead of setting an absolute value. The result is capped at the fraction of the surface
    ''' not taken by doors.
    ''' </summary>
    Public Sub ChangeGlobalGlazing(ByVal PercentageChange As Single, ByVal bIncludeWalls As Boolean, ByVal bIncludeRoofs As Boolean, ByVal bIncludeNorth As Boolean, ByVal bIncludeSouth As Boolean, ByVal bIncludeEast As Boolean, ByVal bIncludeWest As Boolean, ByVal bIncludeNorthWest As Boolean, ByVal bIncludeNorthEast As Boolean, ByVal bIncludeSouthWest As Boolean, ByVal bIncludeSouthEast As Boolean, ByVal bIncludeFlat As Boolean, ByVal bIncrease As Boolean)

        ' Allows global Opening increase by selected factor or percentage.
        ' either increase or decrease by 0-100%

        Dim cLayer As clsLayer
        Dim cZone As clsZone

        Using clsTransforms As New clsTransforms

            For iLayerNumber = 1 To Layers.Count
                ' cycle through all Layers
                cLayer = CType(Layers.Item(iLayerNumber), clsLayer)
                For iZoneNumber = 0 To cLayer.Zones.Count - 1

                    cZone = CType(cLayer.Zones.Item(iZoneNumber), clsZone)

                    ' Only apply to non-placeholder zones
                    If Not cZone.IsZonePlaceholder Then
                        ' Modify elements
                        For iFaceNumber = 0 To cZone.Surfaces.Count - 1

                            If Not cZone.SurfaceHasAdjacencies(iFaceNumber + 1) Then

                                ' get Surface and its Opening being considered currently
                                Dim cSurface = CType(cZone.Surfaces.Item(iFaceNumber), clsSurface)
                                Dim cFace = CType(cZone.Polyhedron.Faces.Item(iFaceNumber), clsFace)

                                If cFace.Include(bIncludeWalls, bIncludeRoofs, bIncludeNorth, bIncludeSouth, bIncludeEast, bIncludeWest, bIncludeNorthWest, bIncludeNorthEast, bIncludeSouthWest, bIncludeSouthEast, bIncludeFlat) Then
                                    Dim surfacePoints As PointF() = cZone.GetSurface2DPoints(iFaceNumber)
                                    Dim CurrentGlazing As Single = cSurface.GetCurrentGlazingFraction(cFace, cZone.Polyhedron)
                                    Dim NewGlazing As Single
                                    Dim CurrentMaxGlazing As Single

                                    ' get new glazing value
                                    If bIncrease Then
                                        ' For example, a current fraction of 0.2 with a 50%
                                        ' increase becomes 0.3, and with a 50% decrease becomes
                                        ' 0.1.
                                        NewGlazing = CurrentGlazing * (1 + PercentageChange / 100)
                                    Else
                                        NewGlazing = CurrentGlazing * (1 - PercentageChange / 100)
                                    End If

                                    ' Now find out what current max glazing is possible
                                    CurrentMaxGlazing = cSurface.FractionOfSurfaceWithoutDoors(cFace, cZone.Polyhedron)
                                    If NewGlazing > CurrentMaxGlazing Then
                                        NewGlazing = CurrentMaxGlazing
                                    End If

                                    ' Do we have any glazing left to place
                                    If NewGlazing > 0 Then
                                        'change to new percentage
                                        cSurface.UpdateOverrideWindow(clsTransforms, surfacePoints, NewGlazing, Nothing, _
                                                                      "", cFace, cZone, iFaceNumber)
                                        'clean up geometry after adding window
                                        cSurface.DistributeOpeningsToParts(cZone, cFace, iFaceNumber, Nothing)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Applies the global glass type and window settings to every face that passes the filters, on
    ''' non-placeholder zones. This routine does not skip surfaces that have adjacencies.
    ''' </summary>
    Sub SetGlazingAndWindowSettings(ByVal bIncludeWalls As Boolean, _
                                    ByVal bIncludeRoofs As Boolean, _
                                    ByVal bIncludeNorth As Boolean, _
                                    ByVal bIncludeSouth As Boolean, _
                                    ByVal bIncludeEast As Boolean, _
                                    ByVal bIncludeWest As Boolean, _
                                    ByVal bIncludeNorthWest As Boolean, _
                                    ByVal bIncludeNorthEast As Boolean, _
                                    ByVal bIncludeSouthWest As Boolean, _
                                    ByVal bIncludeSouthEast As Boolean, _
                                    ByVal bIncludeFlat As Boolean)

        Dim cLayer As clsLayer
        Dim cZone As clsZone
        Dim cSurface As clsSurface
        Dim cFace As clsFace
        Dim cOpening As clsOpening

        Using pTransforms As New clsTransforms

            For iLayerNumber = 1 To Layers.Count
                ' cycle through all Layers
                cLayer = CType(Layers.Item(iLayerNumber), clsLayer)
                For iZoneNumber = 0 To cLayer.Zones.Count - 1
                    ' cycle through all zones on current layer
                    cZone = CType(cLayer.Zones.Item(iZoneNumber), clsZone)

                    ' Only apply to non-placeholder zones
                    If Not cZone.IsZonePlaceholder Then

                        ' Modify elements
                        For iFaceNumber = 0 To cZone.Surfaces.Count - 1
                            ' cycle through all faces in zone

                            cSurface = CType(cZone.Surfaces.Item(iFaceNumber), clsSurface)
                            cFace = CType(cZone.Polyhedron.Faces.Item(iFaceNumber), clsFace)

                            If cFace.Include(bIncludeWalls, bIncludeRoofs, bIncludeNorth, bIncludeSouth, bIncludeEast, bIncludeWest, bIncludeNorthWest, bIncludeNorthEast, bIncludeSouthWest, bIncludeSouthEast, bIncludeFlat) Then

                                ' update glazing settings
                                cSurface.GlassType = basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings

                                ' Now update any Openings within this zone
                                For iOpeningNumber = 0 To cSurface.Openings.Count - 1
                                    cOpening = CType(cSurface.Openings.Item(iOpeningNumber), clsOpening)
                                    ' Only openings of type Window are changed; doors and other
                                    ' opening types keep their settings.
                                    If cOpening.OpeningType = clsOpening.eOpeningType.Window Then

                                        cOpening.ConstructionOrGlassName = basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings
                                        ' Copies the global window's opening settings except for
                                        ' thermal bridges, which each opening keeps.
                                        cOpening.OpeningSettings.TransferOpeningSettingsFromOtherWithoutThermalBridges(basGlobalSettings.GlobalWindowSetGlazingAndWindowSettings.OpeningSettings)
                                    End If
                                Next

                                'clean up geometry after updating windows
                                cSurface.DistributeOpeningsToParts(cZone, cFace, iFaceNumber, Nothing)
                            End If
                        Next
                    End If
                Next
            Next
        End Using

    End Sub

#End Region

#Region "MergeSetting"

    ''' <summary>
    ''' Adds the zone and every zone on the current layer whose MasterZone equals its name. The
    ''' Contains checks keep the selection list free of duplicates when this is called repeatedly.
    ''' </summary>
    Public Sub SelectMergedZone(ByVal cZone As clsZone)

        ' Select a zone and all zones merged with it

        Dim cZoneTemp As clsZone

        If Not g_ZonesSelected.Contains(cZone) Then
            g_ZonesSelected.Add(cZone)
        End If

        ' Only the current layer is scanned for merged zones, and CurrentLayer is re-read on each
        ' pass of the loop.
        For iZoneNumber = 0 To CurrentLayer.Zones.Count - 1

            cZoneTemp = CType(CurrentLayer.Zones(iZoneNumber), clsZone)
            If String.Equals(cZoneTemp.MasterZone, cZone.Name) AndAlso Not g_ZonesSelected.Contains(cZoneTemp) Then
                g_ZonesSelected.Add(cZoneTemp)
            End If

        Next

    End Sub

#End Region

#Region "Message Boxes"

    ''' <summary>
    ''' Returns True straight away when adjacencies have not been hand-edited. Otherwise it asks the
    ''' user and, on acceptance, clears g_bAdjacenciesEdited so the warning is not shown again until
    ''' the next manual edit.
    ''' </summary>
    Public Function AdjacencyWarningIgnored(ByVal frm As Form) As Boolean

        If Not g_bAdjacenciesEdited Then
            Return True
        Else
            If DisplayWarning("You have made manual changes to the Adjacencies for this project. The selected action will reset the adjacencies. Are you sure you want to continue?", _
                              "AdjacencyWarning", frm, False) Then
                g_bAdjacenciesEdited = False
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Unlike AdjacencyWarningIgnored, this leaves g_bAdjacenciesEdited set on acceptance, so the
    ''' OK-button variant can still warn again later.
    ''' </summary>
    Public Function AdjacencyWarningIgnoredForSurfaceDialogToolbarButtonClick(ByVal pSurfaceDialog As frmSurface) As Boolean

        If Not g_bAdjacenciesEdited Then
            Return True
        Else
            If DisplayWarning("You have made manual changes to the Adjacencies for this project. The selected action will reset the adjacencies, if you accept the changes by closing the surface dialog by pressing the OK button. Are you sure you want to continue?", _
                              "AdjacencyWarningIgnoredForSurfaceDialogToolbarButtonClick", pSurfaceDialog, False) Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Same behaviour as the toolbar variant with a different warning key. The edited flag is not
    ''' cleared here either.
    ''' </summary>
    Public Function AdjacencyWarningIgnoredForSurfaceDialogOKButtonClick(ByVal pSurfaceDialog As frmSurface) As Boolean

        If Not g_bAdjacenciesEdited Then
            Return True
        Else
            If DisplayWarning("You have made manual changes to the Adjacencies for this project. The selected action will reset the adjacencies, if you accept the changes by closing the surface dialog by pressing the OK button. Are you sure you want to continue?", _
                              "AdjacencyWarningIgnoredForSurfaceDialogOKButtonClick", pSurfaceDialog, False) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns whatever DisplayWarning returns for this message and key, True meaning the user
    ''' chose to continue.
    ''' </summary>
    Public Function EditZoneIn3DNoLongerEditZoneDimensionsWarningsIgnored(ByVal pCallerForm As Form) As Boolean

        Dim sTextMain As String
        Dim sFullText As String
        Dim bResult As Boolean

        sTextMain = "If you make this modification, the zone dimensions can no longer be edited. For resizing the zone only the function ""Edit Zone in 3D..."" can be used afterwards."

        sFullText = sTextMain & vbCrLf & vbCrLf & "Are you sure you want to continue?"
        bResult = DisplayWarning(sFullText, "WARNING_DISABLED_EditZoneIn3DNoLongerEditZoneViaDimensions", pCallerForm, False)

        EditZoneIn3DNoLongerEditZoneDimensionsWarningsIgnored = bResult

    End Function

    ''' <summary>
    ''' Uses the same confirmation pattern as the previous function, with its own message and
    ''' warning key.
    ''' </summary>
    Public Function OpeningsSurfacePartsTSCOnSurfaceWarningsIgnoredForEditingZoneDimensions(ByVal pCallerForm As Form) As Boolean

        Dim sTextMain As String
        Dim sFullText As String
        Dim bResult As Boolean

        sTextMain = "If you make this modification, any windows/doors, surface separations and solar collectors on any surfaces will be removed."

        sFullText = sTextMain & vbCrLf & vbCrLf & "Are you sure you want to continue?"
        bResult = DisplayWarning(sFullText, "WARNING_DISABLED_EditZoneViaDimensionsRemoveSurfacePartsOpenings", pCallerForm, False)

        OpeningsSurfacePartsTSCOnSurfaceWarningsIgnoredForEditingZoneDimensions = bResult

    End Function

    ''' <summary>
    ''' Compares zone types and master names. Master with master is False. Master with slave is True
    ''' when the slave's MasterZone is the master's name. Two slaves are True when they name the
    ''' same master, for example both naming "Z1".
    ''' </summary>
    Public Function AreZonesMerged(ByVal cZone1 As clsZone, ByVal cZone2 As clsZone) As Boolean

        ' Returns true if two zones are merged

        If cZone1.ZoneType = eZoneType.NOTMERGED Or cZone2.ZoneType = eZoneType.NOTMERGED Then
            ' One or both not master or slave zone
        ElseIf cZone1.ZoneType = eZoneType.MASTER And cZone2.ZoneType = eZoneType.MASTER Then
            ' They cannot be merged if they are both the master zone
            AreZonesMerged = False
        ElseIf cZone1.ZoneType = eZoneType.MASTER Then
            ' If the slave thinks that the mater is zone1 then true
            AreZonesMerged = (cZone2.MasterZone = cZone1.Name)
        ElseIf cZone2.ZoneType = eZoneType.MASTER Then
            ' If the slave thinks that the mater is zone2 then true
            AreZonesMerged = (cZone1.MasterZone = cZone2.Name)
        ElseIf cZone1.MasterZone = cZone2.MasterZone Then
            ' If the slave thinks that the mater is the same then true
            AreZonesMerged = True
        Else
            ' Else false
            AreZonesMerged = False
        End If

    End Function

#End Region

#Region "HVAC"

    ' Update the zone HVAC information for the zone whose HVAC data have been modified in the undo/redo list
    Public Sub UpdateZonesForModifiedHVAC(ByVal cHVACType As clsHVACType)
        ' Matches zones to the HVAC type by name, so every zone using that name is updated,
        ' whatever its layer.
        For iLayerNumber = 1 To Layers.Count
            Dim cLayer As clsLayer = CType(Layers.Item(iLayerNumber), clsLayer)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                Dim cZone As clsZone = CType(cLayer.Zones.Item(iZoneNumber), clsZone)
                If cZone.GetHVACName = cHVACType.Name Then
                    cZone.UpdateZoneForModifiedHVAC()
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Uses the same ordinal, case-sensitive search as FindZone but returns only whether a match
    ''' exists.
    ''' </summary>
    Public Function IsExistingZoneNameInMemory(ByVal sZoneName As String) As Boolean

        For iLayerNumber = 1 To Layers.Count
            Dim pLayer = CType(Layers.Item(iLayerNumber), clsLayer)
            For iZoneNumber = 0 To pLayer.Zones.Count - 1
                Dim pZone = CType(pLayer.Zones.Item(iZoneNumber), clsZone)
                If String.Equals(pZone.Name, sZoneName) Then
                    IsExistingZoneNameInMemory = True
                    Exit Function
                End If
            Next
        Next

        IsExistingZoneNameInMemory = False

    End Function

    ''' <summary>
    ''' Reports True if any zone has zone-level TSCs, any surface carries a TSC, or any surface
    ''' overrides TSC by percentage or by area. The scan does not stop at the first hit, but once
    ''' set the flag is never cleared.
    ''' </summary>
    Public Function IsTSCUsed() As Boolean

        ' Returns true if TSC are used anywhere, false otherwise

        Dim cLayer As clsLayer
        Dim cZone As clsZone
        Dim TSCUsed As Boolean = False

        For iLayerNumber = 1 To Layers.Count
            cLayer = CType(Layers.Item(iLayerNumber), clsLayer)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                cZone = CType(cLayer.Zones.Item(iZoneNumber), clsZone)

                ' Cycle through all the zones all the layers checking if there are TSCs
                If cZone.ZoneTSCData.ZoneTSCs.Count > 0 Then
                    TSCUsed = True
                End If

                'check: zone surfaces used as TSC?
                Dim cSurface As clsSurface
                ' Counts faces but indexes Surfaces, relying on the two lists having matching
                ' order and length.
                For iFaceNumber = 0 To cZone.Polyhedron.Faces.Count - 1
                    ' cycle through all surfaces in a zone checking use of TSCs
                    cSurface = CType(cZone.Surfaces.Item(iFaceNumber), clsSurface)
                    'check if shall be used as TSC
                    If Not cSurface.TSCOnSurface Is Nothing Then
                        TSCUsed = True
                    End If

                    'or from schedule
                    Select Case cSurface.TSCOnSurfaceOverride
                        ' DoNotOverride leaves the flag as it was, so only the two override modes
                        ' can set it here.
                        Case eTSCOnSurfaceOverride.DoNotOverride
                            '-------------------UNCHANGED--------------------------
                            ' Do nothing here

                        Case eTSCOnSurfaceOverride.Percentage
                            '-------------------MODIFIED---------------------------
                            TSCUsed = True

                        Case eTSCOnSurfaceOverride.SurfaceArea
                            '-------------------MODIFIED---------------------------
                            ' Do the modification
                            TSCUsed = True
                    End Select

                Next
            Next
        Next

        IsTSCUsed = TSCUsed

    End Function

    ''' <summary>
    ''' Returns the internal and external construction collections for a face type. A
    ''' roof-or-ceiling face pairs internal floor/ceiling constructions with external roof
    ''' constructions. A face type with no case leaves both outputs unchanged.
    ''' </summary>
    Public Sub GetConstructionsIntExt(ByVal pFaceType As eFaceType, ByRef pOutConstructionsExt As clsConstructions, ByRef pOutConstructionsInt As clsConstructions)

        Select Case pFaceType
            Case eFaceType.Wall
                pOutConstructionsInt = WallInternalConstructions
                pOutConstructionsExt = WallExternalConstructions
            Case eFaceType.Floor
                pOutConstructionsInt = FloorCeilingInternalConstructions
                pOutConstructionsExt = FloorCeilingExternalConstructions
            Case eFaceType.RooforCeiling
                pOutConstructionsInt = FloorCeilingInternalConstructions
                pOutConstructionsExt = RoofExternalConstructions
        End Select

    End Sub

    ''' <summary>
    ''' Returns list identifiers instead of the collections themselves, using the same face-type
    ''' pairing as the overload above.
    ''' </summary>
    Public Sub GetConstructionsIntExt(ByVal pFaceType As eFaceType, ByRef pOutConstructionsListExt As eConstructionsList, ByRef pOutConstructionsListInt As eConstructionsList)

        ' 06 Nov 2012, replaces old direct constructions access 

        Select Case pFaceType
            Case eFaceType.Wall
                pOutConstructionsListInt = eConstructionsList.eConstructionsList_WallInternalConstructions
                pOutConstructionsListExt = eConstructionsList.eConstructionsList_WallExternalConstructions
            Case eFaceType.Floor
                pOutConstructionsListInt = eConstructionsList.eConstructionsList_FloorCeilingInternalConstructions
                pOutConstructionsListExt = eConstructionsList.eConstructionsList_FloorCeilingExternalConstructions
            Case eFaceType.RooforCeiling
                pOutConstructionsListInt = eConstructionsList.eConstructionsList_FloorCeilingInternalConstructions
                pOutConstructionsListExt = eConstructionsList.eConstructionsList_RoofExternalConstructions
        End Select

    End Sub

    ''' <summary>
    ''' Calls the collection overload and then exposes the underlying Constructions ArrayLists, so
    ''' the caller gets the same list objects those collections hold.
    ''' </summary>
    Public Sub GetConstructionsIntExt(ByVal pFaceType As eFaceType, ByRef pOutConstructionsExtList As ArrayList, ByRef pOutConstructionsIntList As ArrayList)

        Dim outConstructionsExt As clsConstructions = Nothing
        Dim outConstructionsInt As clsConstructions = Nothing
        GetConstructionsIntExt(pFaceType, outConstructionsExt, outConstructionsInt)

        pOutConstructionsExtList = outConstructionsExt.Constructions
        pOutConstructionsIntList = outConstructionsInt.Constructions

    End Sub

#End Region

#Region "Opening and Surface Parts and TSCs"

    ''' <summary>
    ''' Asks each zone in the given layers to distribute its openings into surface parts for all of
    ''' its surfaces.
    ''' </summary>
    Public Sub DistributeOpeningsToPartsForAllZones(ByRef pLayers As Collection)

        For iLayerNumber = 1 To pLayers.Count
            Dim cLayer As clsLayer = pLayers.Item(iLayerNumber)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                Dim cZone As clsZone = cLayer.Zones.Item(iZoneNumber)
                cZone.DistributeOpeningsToPartsForAllSurfaces()
            Next
        Next

    End Sub

    ''' <summary>
    ''' Asks each zone in the given layers to distribute its TSCs into surface parts for all of its
    ''' surfaces.
    ''' </summary>
    Public Sub DistributeTSCToPartsForAllZones(ByRef pLayers As Collection)

        For iLayerNumber = 1 To pLayers.Count
            Dim cLayer As clsLayer = pLayers.Item(iLayerNumber)
            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                Dim cZone As clsZone = cLayer.Zones.Item(iZoneNumber)
                cZone.DistributeTSCToPartsForAllSurfaces()
            Next
        Next

    End Sub

#End Region

End Module
