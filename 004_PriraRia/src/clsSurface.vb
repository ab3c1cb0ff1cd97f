' Represents one surface of a zone face and everything placed on it: its openings (windows and
' doors), an optional solar collector (TSC), extra thermal bridge settings, external and internal
' construction names, a 2D polygon with its bounds, and an optional split into numbered parts by a
' horizontal or vertical separation line. The whole surface holds the source data, and the
' Distribute methods copy openings, the collector, thermal bridges and adjacencies onto each part,
' clipping or scaling them to the part's area, so they must be re-run after the parts or the
' source data change. An override window or collector is sized as a fraction of the surface, and
' the override window is kept at index 0 of Openings. Serialize and Deserialize write and read the
' fields in one fixed order, and Deserialize uses g_VersionNumber to decide which fields are
' present. CleanUp releases owned objects and leaves most collections Nothing.
Option Explicit On

Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Drawing.Drawing2D
Imports PriraRia.GpcWrapper

#Region "clsSurface"
''' <summary>
''' Implements IExternalInternalConstructionNames so a surface and its parts can be handled alike
''' when construction names are read, renamed or reset.
''' </summary>
Public Class clsSurface
    Implements IExternalInternalConstructionNames
    ''' <summary>
    ''' Resets the surface's own adjacency list first, then each part's. Parts must not be Nothing
    ''' here, as they are after CleanUp or CleanUpParts(False).
    ''' </summary>
    Public Sub AdjacentToReset()
        AdjacenciesForThisSurfaceFromZoneNotSavedExtra.AdjacentToReset()

        'if there are parts divided by the user into parts
        Dim pSurfacePart As clsSurfacePart
        For i As Integer = 0 To Parts.Count() - 1
            pSurfacePart = CType(Parts(i), clsSurfacePart)
            pSurfacePart.AdjacentToReset()
        Next
    End Sub
    ''' <summary>
    ''' Updates adjacency data for the whole surface and then for every part. Passing Nothing for
    ''' pZoneHashTable makes the method build a zone-name-keyed table from Layers for the surface's
    ''' own update.
    ''' </summary>
    Public Sub AdjacentToUpdate(ByRef pZoneHashTable As Hashtable, _
                                ByVal pZone As clsZone, _
                                ByVal pFace As clsFace)
        Dim hash As Hashtable = Nothing
        ' The zone table is needed by the adjacency list. Building it from Layers costs a pass
        ' over the layers, so callers that update many surfaces can build it once and pass it in.
        If (pZoneHashTable Is Nothing) Then
            hash = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            hash = pZoneHashTable
        End If
        AdjacenciesForThisSurfaceFromZoneNotSavedExtra.AdjacentToUpdateData(hash, pZone, pFace, Me)

        'if there are parts divided by the user into parts
        Dim pSurfacePart As clsSurfacePart
        For i As Integer = 0 To Parts.Count() - 1
            pSurfacePart = CType(Parts(i), clsSurfacePart)
            ' Parts receive the caller's pZoneHashTable as given, which may be Nothing, not the
            ' table chosen above. A part then has to handle a Nothing table on its own side.
            pSurfacePart.AdjacentToUpdate(pZoneHashTable, pZone, pFace, Me)
        Next
    End Sub
    ''' <summary>
    ''' Asks the surface's adjacency list, and then each part, to record their current areas as the
    ''' original ones. Only the order is handled here; the values are computed inside the adjacency
    ''' list and parts.
    ''' </summary>
    Public Sub AdjacentToSetAreaInMetresOriginal()
        AdjacenciesForThisSurfaceFromZoneNotSavedExtra.AdjacentToSetAreaInMetresOriginal()

        'if there are parts divided by the user into parts
        Dim pSurfacePart As clsSurfacePart
        For i As Integer = 0 To Parts.Count() - 1
            pSurfacePart = CType(Parts(i), clsSurfacePart)
            pSurfacePart.AdjacentToSetAreaInMetresOriginal()
        Next
    End Sub
    ''' <summary>
    ''' Pushes one orientation value to every part. It is called from UpdateSurfaceOrientation after
    ''' SurfacePolyOrientation has been set.
    ''' </summary>
    Public Sub UpdateSurfaceOrientationForAllSurfaceParts(ByVal pSurfaceOrientation As GpcWrapper.Polygon.ePolygonOrientation)
        Dim pSurfacePart As clsSurfacePart
        For i As Integer = 0 To Parts.Count() - 1
            pSurfacePart = CType(Parts(i), clsSurfacePart)
            pSurfacePart.UpdateSurfaceOrientation(pSurfaceOrientation)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds SurfacePoly from the 2D points the zone returns for face index pFaceIdx, then
    ''' propagates it. The adjacency list gets the new polygon, every part updates its own polygon,
    ''' and finally the orientation is recomputed.
    ''' </summary>
    Public Sub UpdateSurfacePoly(ByRef pZone As clsZone, _
                                 ByRef pPolyhedron As clsPolyhedron, _
                                 ByRef pFace As clsFace, _
                                 ByRef pFaceIdx As Integer)
        Dim pSurface2DPoints() As PointF = Nothing
        Dim pVertexList As GpcWrapper.VertexList = Nothing
        pSurface2DPoints = pZone.GetSurface2DPoints(pFaceIdx)
        pVertexList = New GpcWrapper.VertexList(pSurface2DPoints)
        Me.SurfacePoly = New GpcWrapper.Polygon
        Me.SurfacePoly.AddContour(pVertexList, False)
        ' The order matters: UpdateSurfaceOrientation reads SurfacePoly for non-wall faces, so the
        ' polygon must be replaced before that call.
        Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.UpdateSurfaceOrSurfacePartPoly(Me.SurfacePoly)
        Me.UpdateSurfacePartPolyForAllSurfaceParts()
        Me.UpdateSurfaceOrientation(pZone, pPolyhedron, pFace, pFaceIdx)
    End Sub
    ''' <summary>
    ''' Sets SurfacePolyOrientation and copies it to every opening on the whole surface and then to
    ''' every part, so all three levels agree.
    ''' </summary>
    Public Sub UpdateSurfaceOrientation(ByRef pZone As clsZone, _
                             ByRef pPolyhedron As clsPolyhedron, _
                             ByRef pFace As clsFace, _
                             ByRef pFaceIdx As Integer)
        ' Walls always get the fixed orientation x. Any other face type takes the orientation
        ' computed from the current SurfacePoly.
        If (pFace.FaceType = eFaceType.Wall) Then
            Me.SurfacePolyOrientation = Polygon.ePolygonOrientation.x
        Else
            Me.SurfacePolyOrientation = Me.SurfacePoly.GetPolygonOrientation()
        End If

        Dim pOpening As clsOpening
        For i As Integer = 0 To Me.Openings.Count() - 1
            pOpening = CType(Me.Openings(i), clsOpening)
            pOpening.UpdateSurfaceOrientation(Me.SurfacePolyOrientation)
        Next
        Me.UpdateSurfaceOrientationForAllSurfaceParts(Me.SurfacePolyOrientation)
    End Sub
    Public Sub UpdateSurfacePartPolyForAllSurfaceParts()
        Dim pSurfacePart As clsSurfacePart
        For i As Integer = 0 To Parts.Count() - 1
            pSurfacePart = CType(Parts(i), clsSurfacePart)
            pSurfacePart.UpdateSurfacePartPoly()
        Next
    End Sub
    ''' <summary>
    ''' Resets perimeter lengths to defaults on the whole surface's adjacency list and then on each
    ''' part.
    ''' </summary>
    Public Sub SetPerimeterLengthToDefaults(ByRef pZoneHashTable As Hashtable)
        Dim hash As Hashtable = Nothing
        If (pZoneHashTable Is Nothing) Then
            hash = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            hash = pZoneHashTable
        End If
        Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.SetPerimeterLengthToDefaults(hash)
        ' Passes the caller's table on unchanged. When it is Nothing,
        ' SetPerimeterLengthToDefaultsForAllSufaceParts builds its own table from Layers.
        Me.SetPerimeterLengthToDefaultsForAllSufaceParts(pZoneHashTable)
    End Sub
    Public Sub SetPerimeterLengthToDefaultsForAllSufaceParts(ByRef pZoneHashTable As Hashtable)
        Dim hash As Hashtable = Nothing
        If (pZoneHashTable Is Nothing) Then
            hash = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            hash = pZoneHashTable
        End If

        Dim pSurfacePart As clsSurfacePart
        For i As Integer = 0 To Parts.Count() - 1
            pSurfacePart = CType(Parts(i), clsSurfacePart)
            pSurfacePart.SetPerimeterLengthToDefaults(hash)
        Next
    End Sub
    ''' <summary>
    ''' Computes default perimeter lengths on the surface's adjacency list and then on every part.
    ''' The five Single locals start at 0 and are handed to the adjacency list's
    ''' CalcPerimeterLengthDefaults, whose signature receives five values.
    ''' </summary>
    Public Sub CalcPerimeterLengthDefaults(ByRef pZoneHashTable As Hashtable)
        Dim sigPerimeterLength1 As Single = 0
        Dim sigPerimeterLength2 As Single = 0
        Dim sigPerimeterLength3 As Single = 0
        Dim sigPerimeterLength4 As Single = 0
        Dim sigPerimeterLength5 As Single = 0
        Dim pHash As Hashtable = Nothing
        If (pZoneHashTable Is Nothing) Then
            pHash = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            pHash = pZoneHashTable
        End If
        Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.CalcPerimeterLengthDefaults(pHash, _
                                                                                       sigPerimeterLength1, _
                                                                                       sigPerimeterLength2, _
                                                                                       sigPerimeterLength3, _
                                                                                       sigPerimeterLength4, _
                                                                                       sigPerimeterLength5)
        ' Unlike SetPerimeterLengthToDefaults, this passes the resolved pHash, so the parts never
        ' need to rebuild the table from Layers.
        Me.CalcPerimeterLengthDefaultsForAllSurfaceParts(pHash)
    End Sub
    Public Sub CalcPerimeterLengthDefaultsForAllSurfaceParts(ByRef pZoneHashTable As Hashtable)
        Dim hash As Hashtable = Nothing
        If (pZoneHashTable Is Nothing) Then
            hash = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            hash = pZoneHashTable
        End If

        Dim pSurfacePart As clsSurfacePart
        For i As Integer = 0 To Parts.Count() - 1
            pSurfacePart = CType(Parts(i), clsSurfacePart)
            pSurfacePart.CalcPerimeterLengthDefaults(hash)
        Next
    End Sub
    ''' <summary>
    ''' Returns the first opening that is a window and has OverrideWindow set, or Nothing.
    ''' UpdateOverrideWindow keeps such a window at index 0, so the loop normally stops on the first
    ''' item.
    ''' </summary>
    Public Function GetOverrideWindow() As clsOpening
        Dim retOpening As clsOpening = Nothing
        Dim o As clsOpening
        For i As Integer = 0 To Me.Openings.Count() - 1
            o = CType(Me.Openings(i), clsOpening)
            If (o.OpeningType = clsOpening.eOpeningType.Window) AndAlso (o.OverrideWindow = True) Then
                retOpening = o
                Exit For
            End If
        Next
        Return retOpening
    End Function
    ''' <summary>
    ''' Searches the whole-surface openings first and then each part's openings in part order. It
    ''' returns the first opening whose UniqueID matches, or Nothing if none does.
    ''' </summary>
    Public Function GetOpeningByUnqiueID(ByVal pUniqueID As Long) As clsOpening
        Dim pRetOpening As clsOpening = Nothing
        Dim pOpening As clsOpening
        For i As Integer = 0 To Me.Openings.Count() - 1
            pOpening = CType(Me.Openings(i), clsOpening)
            If (pOpening.UniqueID = pUniqueID) Then
                pRetOpening = pOpening
                Exit For
            End If
        Next
        ' Part openings are searched only when the whole surface has no match. The outer loop
        ' exits as soon as a part yields one, so the first match in part order wins.
        If (pRetOpening Is Nothing) Then
            Dim pSurfacePart As clsSurfacePart
            For j As Integer = 0 To Me.Parts.Count() - 1
                pSurfacePart = CType(Me.Parts(j), clsSurfacePart)
                If (pRetOpening Is Nothing) Then
                    For k As Integer = 0 To pSurfacePart.OpeningsForThisSurfacePart.Count() - 1
                        pOpening = CType(pSurfacePart.OpeningsForThisSurfacePart(k), clsOpening)
                        If (pOpening.UniqueID = pUniqueID) Then
                            pRetOpening = pOpening
                            Exit For
                        End If
                    Next
                End If
                If (pRetOpening IsNot Nothing) Then
                    Exit For
                End If
            Next
        End If
        Return pRetOpening
    End Function
    ''' <summary>
    ''' Collects every part opening that was cloned from the whole-surface opening with the given
    ''' ID, as (part, opening) tuples. The result is always a list, possibly empty.
    ''' </summary>
    Public Function GetOpeningsOnSurfacePartsBasedOnOpening(ByVal pUniqueIDOpeningWholeSurface As Long) As clsSurfacePartOpeningTupleList
        Dim pRetSurfacePartOpeningTupleList As clsSurfacePartOpeningTupleList = New clsSurfacePartOpeningTupleList()
        ' -1 is the value DistributeOpeningsToParts writes into UniqueIDFromWholeSurfaceBase of
        ' whole-surface openings. A request for -1 therefore returns an empty list instead of
        ' matching those.
        If (pUniqueIDOpeningWholeSurface <> -1) Then
            Dim pSurfacePart As clsSurfacePart
            Dim pOpening As clsOpening
            For i As Integer = 0 To Me.Parts.Count() - 1
                pSurfacePart = CType(Me.Parts(i), clsSurfacePart)
                For ii As Integer = 0 To pSurfacePart.OpeningsForThisSurfacePart.Count() - 1
                    pOpening = CType(pSurfacePart.OpeningsForThisSurfacePart(ii), clsOpening)
                    If (pOpening.UniqueIDFromWholeSurfaceBase = pUniqueIDOpeningWholeSurface) Then
                        pRetSurfacePartOpeningTupleList.Add(New clsSurfacePartOpeningTuple(pSurfacePart, pOpening))
                    End If
                Next
            Next
        End If
        Return pRetSurfacePartOpeningTupleList
    End Function
    ''' <summary>
    ''' Convenience overload that matches on the opening's UniqueID. pOpeningWholeSurface must not
    ''' be Nothing.
    ''' </summary>
    Public Function GetOpeningsOnSurfacePartsBasedOnOpening(ByVal pOpeningWholeSurface As clsOpening) _
                                                   As clsSurfacePartOpeningTupleList
        Dim pRetSurfacePartOpeningTupleList As clsSurfacePartOpeningTupleList = _
            GetOpeningsOnSurfacePartsBasedOnOpening(pOpeningWholeSurface.UniqueID)
        Return pRetSurfacePartOpeningTupleList
    End Function
    ''' <summary>
    ''' Takes a snapshot of the aspect-ratio settings of every opening on every part. Each entry
    ''' holds the part number, the opening's own ID, the whole-surface opening ID it came from, and
    ''' the default/user aspect ratio. DistributeOpeningsToParts matches on part number and
    ''' whole-surface ID when given such a list, so the settings survive a redistribution that
    ''' replaces the part openings.
    ''' </summary>
    Public Function GetOpeningAspectRatioDataOnSurfaceParts() _
                     As clsSurfacePartNumberWindowAspectRatioDataList
        Dim pRetOpeningAspectRatioOnSurfaceParts As clsSurfacePartNumberWindowAspectRatioDataList
        pRetOpeningAspectRatioOnSurfaceParts = New clsSurfacePartNumberWindowAspectRatioDataList()

        Dim pSurfacePart As clsSurfacePart
        Dim pOpening As clsOpening
        For i As Integer = 0 To Me.Parts.Count() - 1
            pSurfacePart = CType(Me.Parts(i), clsSurfacePart)
            For ii As Integer = 0 To pSurfacePart.OpeningsForThisSurfacePart.Count() - 1
                pOpening = CType(pSurfacePart.OpeningsForThisSurfacePart(ii), clsOpening)
                pRetOpeningAspectRatioOnSurfaceParts.Add(New clsSurfacePartNumberWindowAspectRatioData _
                                                         (pSurfacePart.PartNumber, _
                                                          pOpening.UniqueID, _
                                                          pOpening.UniqueIDFromWholeSurfaceBase, _
                                                          pOpening.AspectRatioUseDefault, _
                                                          pOpening.AspectRatioUserInput))
            Next
        Next
        Return pRetOpeningAspectRatioOnSurfaceParts
    End Function
    ''' <summary>
    ''' Returns TSCOnSurface only when it exists and reports itself as an override collector;
    ''' otherwise it returns Nothing.
    ''' </summary>
    Public Function GetOverrideTSCOnSurface() As clsTSCOnSurface
        Dim pRetOverrideTSCOnSurface As clsTSCOnSurface = Nothing
        If (Me.TSCOnSurface IsNot Nothing) AndAlso (Me.TSCOnSurface.IsOverrideTSC()) Then
            pRetOverrideTSCOnSurface = Me.TSCOnSurface
        End If
        Return pRetOverrideTSCOnSurface
    End Function
    ''' <summary>
    ''' Releases everything the surface owns. Openings, thermal bridge settings, Lines, Parts and
    ''' the adjacency list end up Nothing, so methods that loop over them must not be called on this
    ''' instance afterwards.
    ''' </summary>
    Public Sub CleanUp()
        'clean up openings
        CleanUpOpenings(False)

        m_GlassType = Nothing

        m_ExternalConstructionName = Nothing
        m_InternalConstructionName = Nothing

        'clean up extra thermal bridge settings
        CleanUpExtraThermalBridgeSettingsArraylist(False)

        CleanUpLines(False)
        CleanUpParts(False)
        CleanUpAdjacenciesForThisSurfaceFromZoneNotSavedExtra(False)

        If (TSCOnSurface IsNot Nothing) Then
            TSCOnSurface.CleanUp()
        End If
        TSCOnSurface = Nothing

        ' SurfacePoly is the one member recreated empty (True), so code that reads it after
        ' CleanUp still finds a Polygon.
        CleanUpSurfacePoly(True)
    End Sub
    ''' <summary>
    ''' Calls CleanUp on each non-null opening, empties the list and drops it. With
    ''' pCreateNewEmptyCollections True a fresh empty list replaces it, so AddOpening and the loops
    ''' keep working.
    ''' </summary>
    Public Sub CleanUpOpenings(ByVal pCreateNewEmptyCollections As Boolean)
        If (m_Openings IsNot Nothing) Then
            Dim pOpening As clsOpening
            For i As Integer = 0 To m_Openings.Count() - 1
                pOpening = CType(m_Openings(i), clsOpening)
                If (pOpening IsNot Nothing) Then
                    pOpening.CleanUp()
                End If
            Next

            m_Openings.Clear()
        End If

        ' Set to Nothing in both branches; the flag below decides whether a new list follows.
        m_Openings = Nothing

        If (pCreateNewEmptyCollections) Then
            m_Openings = New ArrayList
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as CleanUpOpenings for the extra thermal bridge settings.
    ''' AddThermalBridgeSetting and Serialize both need the list, so pass True unless the surface is
    ''' being discarded.
    ''' </summary>
    Public Sub CleanUpExtraThermalBridgeSettingsArraylist(ByVal pCreateNewEmptyCollection As Boolean)
        If (m_ExtraThermalBridgeSettingsArraylist IsNot Nothing) Then
            Dim pExtraThermalBridgeSetting As clsExtraThermalBridgeSetting
            For i As Integer = 0 To m_ExtraThermalBridgeSettingsArraylist.Count() - 1
                pExtraThermalBridgeSetting = _
                    CType(m_ExtraThermalBridgeSettingsArraylist(i), clsExtraThermalBridgeSetting)
                If (pExtraThermalBridgeSetting IsNot Nothing) Then
                    pExtraThermalBridgeSetting.CleanUp()
                End If
            Next
            m_ExtraThermalBridgeSettingsArraylist.Clear()
        End If

        m_ExtraThermalBridgeSettingsArraylist = Nothing

        If (pCreateNewEmptyCollection) Then
            m_ExtraThermalBridgeSettingsArraylist = New ArrayList
        End If
    End Sub
    ''' <summary>
    ''' Cleans up each separation line and then replaces the Lines reference; the old list itself is
    ''' not cleared. Pass True to leave an empty list behind.
    ''' </summary>
    Public Sub CleanUpLines(ByVal pCreateNewEmptyCollection As Boolean)
        If (Me.Lines IsNot Nothing) Then
            Dim pLine As clsSurfaceSeperationLine
            For i As Integer = 0 To Me.Lines.Count() - 1
                pLine = CType(Me.Lines(i), clsSurfaceSeperationLine)
                If (pLine IsNot Nothing) Then
                    pLine.CleanUp()
                End If
            Next
        End If
        Me.Lines = Nothing
        If (pCreateNewEmptyCollection) Then
            Me.Lines = New ArrayList
        End If
    End Sub
    ''' <summary>
    ''' Cleans up each part and drops the Parts list. MakePartsSeperationLine calls this with True
    ''' before rebuilding parts, since the split methods add to Me.Parts.
    ''' </summary>
    Public Sub CleanUpParts(ByVal pCreateNewEmptyCollection As Boolean)
        If (Me.Parts IsNot Nothing) Then
            Dim pPart As clsSurfacePart
            For i As Integer = 0 To Me.Parts.Count() - 1
                pPart = CType(Me.Parts(i), clsSurfacePart)
                If (pPart IsNot Nothing) Then
                    pPart.CleanUp()
                End If
            Next
        End If
        Me.Parts = Nothing
        If (pCreateNewEmptyCollection) Then
            Me.Parts = New ArrayList
        End If
    End Sub
    ''' <summary>
    ''' Empties the surface's adjacency list while keeping the same instance, then resets each
    ''' part's adjacencies. DistributeAdjacenciesToParts resets parts per part as well.
    ''' </summary>
    Public Sub ResetAdjacencies()
        Me.CleanUpAdjacenciesForThisSurfaceFromZoneNotSavedExtra(True)

        Dim pSurfacePart As clsSurfacePart
        For i As Integer = 0 To Me.Parts.Count() - 1
            pSurfacePart = CType(Me.Parts(i), clsSurfacePart)
            pSurfacePart.ResetAdjacencies()
        Next
    End Sub
    ''' <summary>
    ''' With True the list is only cleared and stays usable. With False it is cleared, cleaned up
    ''' and set to Nothing, which is the CleanUp path.
    ''' </summary>
    Private Sub CleanUpAdjacenciesForThisSurfaceFromZoneNotSavedExtra(ByVal pCreateNewEmptyCollection As Boolean)
        If (Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra IsNot Nothing) Then
            Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.Clear()
        End If
        If (pCreateNewEmptyCollection) Then
            'do nothing here
        Else
            If (Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra IsNot Nothing) Then
                Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.CleanUp()
            End If
            Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Cleans up the current polygon before dropping it. With True an empty Polygon takes its
    ''' place.
    ''' </summary>
    Public Sub CleanUpSurfacePoly(ByVal pCreateNewEmptyCollection As Boolean)
        If (Me.SurfacePoly IsNot Nothing) Then
            Me.SurfacePoly.CleanUp()
        End If
        Me.SurfacePoly = Nothing
        If (pCreateNewEmptyCollection) Then
            Me.SurfacePoly = New Polygon
        End If
    End Sub
    ''' <summary>
    ''' Hands the four bound fields to the given polygon surface's UpdateBounds, so this surface's
    ''' MinX/MinY/MaxX/MaxY come from that polygon.
    ''' </summary>
    Public Sub UpdateBounds(ByVal pPolygonSurface As clsPolygonSurface)
        pPolygonSurface.UpdateBounds(Me.MinX, Me.MinY, Me.MaxX, Me.MaxY)
    End Sub
    ''' <summary>
    ''' Midpoint of the bounding box on X: with MinX = 2 and MaxX = 10 this returns 6. It is only
    ''' meaningful after the bounds have been set.
    ''' </summary>
    Public ReadOnly Property CenterX() As Single
        Get
            Return ((Me.MinX + Me.MaxX) / 2)
        End Get
    End Property
    Public ReadOnly Property CenterY() As Single
        Get
            Return ((Me.MinY + Me.MaxY) / 2)
        End Get
    End Property
    ''' <summary>
    ''' Copies the surface's construction names to the part with that number. Nothing happens if
    ''' PartForPartNumber finds no such part.
    ''' </summary>
    Public Sub CopyConstructionInformationToPart(ByVal pPartNumber As Integer)
        Dim pSurfacePart As clsSurfacePart = Me.PartForPartNumber(pPartNumber)
        If (pSurfacePart IsNot Nothing) Then
            pSurfacePart.ExternalConstructionName = Me.ExternalConstructionName
            pSurfacePart.InternalConstructionName = Me.InternalConstructionName
        End If
    End Sub
    Public Sub CopyConstructionInformationToPart(ByVal pSurfacePart As clsSurfacePart)
        If (pSurfacePart IsNot Nothing) Then
            pSurfacePart.ExternalConstructionName = Me.ExternalConstructionName
            pSurfacePart.InternalConstructionName = Me.InternalConstructionName
        End If
    End Sub
    Public Property ExtraThermalBridgeSettingsArraylist() As ArrayList
        Get
            Return m_ExtraThermalBridgeSettingsArraylist
        End Get
        Set(ByVal value As ArrayList)
            m_ExtraThermalBridgeSettingsArraylist = value
        End Set
    End Property
    ''' <summary>
    ''' Appends to the list, so the list must exist (it is created in New and by the cleanup with
    ''' True).
    ''' </summary>
    Public Sub AddThermalBridgeSetting(ByVal ExtraThermalBridgeSetting As clsExtraThermalBridgeSetting)
        m_ExtraThermalBridgeSettingsArraylist.Add(ExtraThermalBridgeSetting)
    End Sub
    ''' <summary>
    ''' ArrayListNumber is 1-based: 1 removes the first entry. A value of 0 or above the count makes
    ''' ArrayList.RemoveAt throw.
    ''' </summary>
    Public Sub RemoveExtraThermalBridgeSetting(ByVal ArrayListNumber As Integer)
        m_ExtraThermalBridgeSettingsArraylist.RemoveAt(ArrayListNumber - 1)
    End Sub
    ''' <summary>
    ''' Fixed label for the interface, used to tell a surface apart from other holders of
    ''' construction names.
    ''' </summary>
    Public ReadOnly Property Name() As String Implements IExternalInternalConstructionNames.Name
        Get
            Return "Surface"
        End Get
    End Property
    Public Property ExternalConstructionName() As String Implements IExternalInternalConstructionNames.ExternalConstructionName
        Get
            Return m_ExternalConstructionName
        End Get
        Set(ByVal value As String)
            m_ExternalConstructionName = value
        End Set
    End Property
    Public Property InternalConstructionName() As String Implements IExternalInternalConstructionNames.InternalConstructionName
        Get
            Return m_InternalConstructionName
        End Get
        Set(ByVal value As String)
            m_InternalConstructionName = value
        End Set
    End Property
    Public Property GlassType() As String
        Get
            Return m_GlassType
        End Get
        Set(ByVal Value As String)
            m_GlassType = Value
        End Set
    End Property
    Public Property GlazingPercentage() As Single
        Get
            Return m_GlazingPercentage
        End Get
        Set(ByVal Value As Single)
            m_GlazingPercentage = Value
        End Set
    End Property
    Public Property GlazingOverride() As eGlazingOverride
        Get
            Return m_GlazingOverride
        End Get
        Set(ByVal Value As eGlazingOverride)
            m_GlazingOverride = Value
        End Set
    End Property
    Public Property GlazingSurfaceArea() As Single
        Get
            Return m_GlazingSurfaceArea
        End Get
        Set(ByVal Value As Single)
            m_GlazingSurfaceArea = Value
        End Set
    End Property
    Public Property GlazingAspectRatio() As Double
        Get
            Return m_GlazingAspectRatio
        End Get
        Set(ByVal Value As Double)
            m_GlazingAspectRatio = Value
        End Set
    End Property
    Public Property TSCType() As String
        Get
            Return m_TSCType
        End Get
        Set(ByVal Value As String)
            m_TSCType = Value
        End Set
    End Property
    Public Property TSCOnSurfacePercentage() As Single
        Get
            Return m_TSCOnSurfacePercentage
        End Get
        Set(ByVal Value As Single)
            m_TSCOnSurfacePercentage = Value
        End Set
    End Property
    ''' <summary>
    ''' The backing field is typed eGlazingOverride, and values are cast between the two enums by
    ''' their underlying numbers. The members used as counterparts (DoNotOverride, Percentage,
    ''' SurfaceArea) must keep matching values in both enums.
    ''' </summary>
    Public Property TSCOnSurfaceOverride() As eTSCOnSurfaceOverride
        Get
            Return CType(m_TSCOnSurfaceOverride, eTSCOnSurfaceOverride)
        End Get
        Set(ByVal Value As eTSCOnSurfaceOverride)
            m_TSCOnSurfaceOverride = CType(Value, eGlazingOverride)
        End Set
    End Property
    Public Property TSCOnSurfaceSurfaceArea() As Single
        Get
            Return m_TSCOnSurfaceSurfaceArea
        End Get
        Set(ByVal Value As Single)
            m_TSCOnSurfaceSurfaceArea = Value
        End Set
    End Property
    ''' <summary>
    ''' Read-only reference to the live list: callers can add or remove items but cannot replace the
    ''' list. Remove methods in this class replace it internally.
    ''' </summary>
    Public ReadOnly Property Openings() As ArrayList
        Get
            Return m_Openings
        End Get
    End Property
    Public Property TSCOnSurface() As clsTSCOnSurface
        Get
            Return m_TSCOnSurface
        End Get
        Set(ByVal Value As clsTSCOnSurface)
            m_TSCOnSurface = Value
        End Set
    End Property
    Public Property TSCOnSurfaceSelected() As clsTSCOnSurface
        Get
            Return m_TSCOnSurfaceSelected
        End Get
        Set(ByVal Value As clsTSCOnSurface)
            m_TSCOnSurfaceSelected = Value
        End Set
    End Property
    ''' <summary>
    ''' Appends at the end. The override window is expected at index 0, which UpdateOverrideWindow
    ''' maintains by inserting there.
    ''' </summary>
    Public Sub AddOpening(ByVal cOpening As clsOpening)
        Me.Openings.Add(cOpening)
    End Sub
    ''' <summary>
    ''' 1-based selection index; 0 means nothing selected, as set by DeselectOpenings.
    ''' </summary>
    Public Property SelectedOpeningNumber() As Integer
        Get
            Return (m_iSelectedOpening)
        End Get
        Set(ByVal Value As Integer)
            m_iSelectedOpening = Value
        End Set
    End Property
    ''' <summary>
    ''' Converts the 1-based selection to an ArrayList index. Call only when IsThereASelectedOpening
    ''' is True; with 0 the index is -1 and ArrayList throws.
    ''' </summary>
    Public ReadOnly Property SelectedOpening() As clsOpening
        Get
            Return (CType(m_Openings(m_iSelectedOpening - 1), clsOpening))
        End Get
    End Property
    Public Sub DeselectOpenings()
        m_iSelectedOpening = 0
    End Sub
    Public Sub DeselectTSCOnSurface()
        m_TSCOnSurfaceSelected = Nothing
    End Sub
    Public Function IsThereASelectedOpening() As Boolean
        Return (m_iSelectedOpening > 0)
    End Function
    Public Function IsThereASelectedTSCOnSurface() As Boolean
        Return Not (m_TSCOnSurfaceSelected Is Nothing)
    End Function
    ''' <summary>
    ''' Creates every collection and the adjacency list and polygon, so the loops in this class work
    ''' on a fresh surface. Numeric settings start at 0, names at "", PartsCreationMode at UNDEFINED
    ''' and the orientation at x.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        m_Openings = New ArrayList
        m_GlassType = ""
        m_GlazingPercentage = 0
        m_GlazingSurfaceArea = 0
        m_GlazingAspectRatio = 0

        m_TSCOnSurface = Nothing
        m_TSCOnSurfaceSelected = Nothing
        m_TSCType = ""
        m_TSCOnSurfacePercentage = 0
        m_TSCOnSurfaceSurfaceArea = 0

        m_ExternalConstructionName = ""
        m_InternalConstructionName = ""

        m_ExtraThermalBridgeSettingsArraylist = New ArrayList

        Me.Lines = New ArrayList
        Me.Parts = New ArrayList
        Me.PartsCreationMode = ePartsCreationMode.UNDEFINED
        Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra = New clsAdjacencyList
        Me.SurfacePolyOrientation = Polygon.ePolygonOrientation.x
        Me.SurfacePoly = New Polygon
        Try
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new list holding the result of Clone for each setting.
    ''' DistributeSurfaceExtraThermalBridgeSettingsToSurfaceParts scales the lengths in this
    ''' returned list, not in the surface's own list.
    ''' </summary>
    Public Function GetClonedExtraThermalBridgeSettings() As ArrayList
        Dim pRetExtraThermalBridgeSettingsArraylist As ArrayList = New ArrayList
        For i As Integer = 0 To m_ExtraThermalBridgeSettingsArraylist.Count() - 1
            Dim pExtraThermalBridgeSetting As clsExtraThermalBridgeSetting
            pExtraThermalBridgeSetting = CType(m_ExtraThermalBridgeSettingsArraylist(i), clsExtraThermalBridgeSetting)
            Dim pExtraThermalBridgeSettingCloned As clsExtraThermalBridgeSetting
            pExtraThermalBridgeSettingCloned = pExtraThermalBridgeSetting.Clone()
            pRetExtraThermalBridgeSettingsArraylist.Add(pExtraThermalBridgeSettingCloned)
        Next
        Return pRetExtraThermalBridgeSettingsArraylist
    End Function
    ''' <summary>
    ''' Writes the surface in a fixed order that Deserialize reads back in the same order. Any field
    ''' added, removed or moved here must be matched there, guarded by a g_VersionNumber check.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As BinaryFormatter, _
   ByVal stream As Stream)
        formatter.Serialize(stream, m_GlassType)
        formatter.Serialize(stream, m_GlazingOverride)
        formatter.Serialize(stream, m_GlazingPercentage)
        formatter.Serialize(stream, m_GlazingSurfaceArea)

        formatter.Serialize(stream, m_ExternalConstructionName)
        formatter.Serialize(stream, m_InternalConstructionName)

        ' Each collection is written as a count followed by its items, so the reader knows how
        ' many items to read.
        formatter.Serialize(stream, m_Openings.Count)
        For i As Integer = 0 To m_Openings.Count - 1
            DirectCast(m_Openings(i), clsOpening).Serialize(formatter, stream)
        Next

        'serialize extra thermal bridge settings
        Dim iExtraThermalBridgeSettingsArraylistCount As Integer = m_ExtraThermalBridgeSettingsArraylist.Count()
        formatter.Serialize(stream, iExtraThermalBridgeSettingsArraylistCount)
        Dim pExtraThermalBridgeSetting As clsExtraThermalBridgeSetting
        For i As Integer = 0 To m_ExtraThermalBridgeSettingsArraylist.Count() - 1
            pExtraThermalBridgeSetting = _
                CType(m_ExtraThermalBridgeSettingsArraylist(i), clsExtraThermalBridgeSetting)
            pExtraThermalBridgeSetting.Serialize(formatter, stream)
        Next

        ' Bounds are written as MinX, MaxX, MinY, MaxY, an order that differs from the MinX, MinY,
        ' MaxX, MaxY order UpdateBounds uses.
        formatter.Serialize(stream, Me.MinX)
        formatter.Serialize(stream, Me.MaxX)
        formatter.Serialize(stream, Me.MinY)
        formatter.Serialize(stream, Me.MaxY)

        formatter.Serialize(stream, Me.Lines.Count)
        For i As Integer = 0 To Me.Lines.Count() - 1
            Dim pLine As clsSurfaceSeperationLine
            pLine = CType(Me.Lines(i), clsSurfaceSeperationLine)
            pLine.Serialize(formatter, stream)
        Next

        formatter.Serialize(stream, Me.Parts.Count)
        For i As Integer = 0 To Me.Parts.Count() - 1
            Dim pPart As clsSurfacePart
            pPart = CType(Me.Parts(i), clsSurfacePart)
            pPart.Serialize(formatter, stream)
        Next

        ' PartsCreationMode is written after the parts, the last item of the block Deserialize
        ' reads only when g_VersionNumber is at least 24.
        formatter.Serialize(stream, Me.PartsCreationMode)

        'serialize TSC on surface
        Dim lNull As Boolean = Not (Me.TSCOnSurface Is Nothing)
        ' The Boolean is True when a collector exists, and the collector's data follows only in
        ' that case, so the reader must check it before reading.
        formatter.Serialize(stream, lNull)
        If (Me.TSCOnSurface IsNot Nothing) Then
            Me.TSCOnSurface.Serialize(formatter, stream)
        End If

        formatter.Serialize(stream, m_TSCType)
        formatter.Serialize(stream, m_TSCOnSurfaceOverride)
        formatter.Serialize(stream, m_TSCOnSurfacePercentage)
        formatter.Serialize(stream, m_TSCOnSurfaceSurfaceArea)


        'serialize surface aspect ratio
        formatter.Serialize(stream, m_GlazingAspectRatio)

        ' The adjacency list writes only its non-adjacency data; the adjacencies themselves are
        ' recomputed and not stored.
        Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.SerializeWithoutAdjacencies(formatter, stream)

        'serialize SurfacePoly 
        Me.SurfacePoly.Serialize(formatter, stream)

        'serialize Me.SurfacePolyOrientation
        formatter.Serialize(stream, Me.SurfacePolyOrientation)
    End Sub
    ''' <summary>
    ''' Reads fields in the order Serialize writes them. Each g_VersionNumber check skips fields the
    ''' stream does not contain and sets a default instead. Openings are recreated as wall openings
    ''' and then overwritten by their own Deserialize.
    ''' </summary>
    Public Sub Deserialize(ByVal Transforms As clsTransforms, _
                           ByVal formatter As BinaryFormatter, _
                            ByVal stream As Stream)
        m_GlassType = CType(formatter.Deserialize(stream), String)
        m_GlazingOverride = CType(formatter.Deserialize(stream), eGlazingOverride)
        m_GlazingPercentage = CType(formatter.Deserialize(stream), Single)
        m_GlazingSurfaceArea = CType(formatter.Deserialize(stream), Single)

        m_ExternalConstructionName = CType(formatter.Deserialize(stream), String)
        m_InternalConstructionName = CType(formatter.Deserialize(stream), String)

        Dim iCount As Integer = CType(formatter.Deserialize(stream), Integer)

        ' Openings, Lines and Parts are cleared before reading. Thermal bridge settings are
        ' appended to the existing list, which is empty on a newly constructed surface.
        m_Openings.Clear()
        For i As Integer = 0 To iCount - 1
            Dim cOpening As clsOpening = New clsOpening(eFaceType.Wall, False)
            cOpening.Deserialize(Transforms, formatter, stream)
            m_Openings.Add(cOpening)
        Next

        'deserialize extra thermal bridge settings
        Dim iExtraThermalBridgeSettingsArraylistCount As Integer = CType(formatter.Deserialize(stream), Integer)
        For i As Integer = 0 To iExtraThermalBridgeSettingsArraylistCount - 1
            Dim pExtraThermalBridgeSetting As clsExtraThermalBridgeSetting = New clsExtraThermalBridgeSetting
            pExtraThermalBridgeSetting.Deserialize(formatter, stream)
            m_ExtraThermalBridgeSettingsArraylist.Add(pExtraThermalBridgeSetting)
        Next

        ' When g_VersionNumber is 1 the stream holds three extra values (a flag and two Singles).
        ' They are read only to move past them and are then discarded.
        If (g_VersionNumber = 1) Then
            Dim lNull As Boolean = CType(formatter.Deserialize(stream), Boolean)
            Dim sigFractionOfSurfaceAreaForOverrideWindow As Single = CType(formatter.Deserialize(stream), Single)
            Dim sigGlazingSurfaceAreaOverrideWindow As Single = CType(formatter.Deserialize(stream), Single)
        End If

        Me.Lines.Clear()
        Me.Parts.Clear()

        ' Bounds, lines, parts and PartsCreationMode are read only when g_VersionNumber is at
        ' least 24. Otherwise the surface keeps no lines or parts and the mode is UNDEFINED.
        If (g_VersionNumber >= 24) Then
            Me.MinX = CType(formatter.Deserialize(stream), Single)
            Me.MaxX = CType(formatter.Deserialize(stream), Single)
            Me.MinY = CType(formatter.Deserialize(stream), Single)
            Me.MaxY = CType(formatter.Deserialize(stream), Single)

            iCount = CType(formatter.Deserialize(stream), Integer)
            For i As Integer = 0 To iCount - 1
                Dim pLine As clsSurfaceSeperationLine = New clsSurfaceSeperationLine(Me)
                pLine.Deserialize(formatter, stream)
                Me.Lines.Add(pLine)
            Next

            iCount = CType(formatter.Deserialize(stream), Integer)
            For i As Integer = 0 To iCount - 1
                Dim pPart As clsSurfacePart = New clsSurfacePart(Me)
                pPart.Deserialize(formatter, stream)
                Me.Parts.Add(pPart)
            Next

            Me.PartsCreationMode = CType(formatter.Deserialize(stream), ePartsCreationMode)
        Else
            Me.PartsCreationMode = ePartsCreationMode.UNDEFINED
        End If

        'deserialize TSC on surface
        Me.TSCOnSurface = Nothing
        ' The collector fields are reset to defaults first, so a stream without them leaves no
        ' stale collector or percentages.
        Me.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride
        Me.TSCOnSurfacePercentage = 0
        Me.TSCOnSurfaceSurfaceArea = 0
        Me.TSCType = ""
        ' When g_VersionNumber is at least 43 a presence flag is read, followed by the collector
        ' when the flag is True. The type, override mode, percentage and area follow only when
        ' g_VersionNumber is at least 44. For 43 the loaded collector is marked as not an
        ' override.
        If (g_VersionNumber >= 43) Then
            Dim lNull As Boolean = CType(formatter.Deserialize(stream), Boolean)
            If (lNull) Then
                Me.TSCOnSurface = New clsTSCOnSurface(False)
                Me.TSCOnSurface.Deserialize(Transforms, formatter, stream)
            End If
            If (g_VersionNumber >= 44) Then
                m_TSCType = CType(formatter.Deserialize(stream), String)
                m_TSCOnSurfaceOverride = CType(formatter.Deserialize(stream), eGlazingOverride)
                m_TSCOnSurfacePercentage = CType(formatter.Deserialize(stream), Single)
                m_TSCOnSurfaceSurfaceArea = CType(formatter.Deserialize(stream), Single)
            Else
                Me.SetTSCOnSurfaceToNotBeOverride()
            End If
        End If
        ' The aspect ratio exists only when g_VersionNumber is at least 45; otherwise it is 0.
        If (g_VersionNumber >= 45) Then
            m_GlazingAspectRatio = CType(formatter.Deserialize(stream), Double)
        Else
            m_GlazingAspectRatio = 0
        End If

        ' When g_VersionNumber is at least 49 the adjacency list reads its own data. Otherwise the
        ' current entries are copied into a brand new list instance, so nothing is read from the
        ' stream.
        If (g_VersionNumber >= 49) Then
            Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.DeserializeWithoutAdjacencies(formatter, stream)
        Else
            Dim pAdjacencyList As clsAdjacencyList = New clsAdjacencyList
            pAdjacencyList.AddRange(Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra)
            Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra = New clsAdjacencyList
            Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.AddRange(pAdjacencyList)
        End If

        ' A fresh polygon is assigned first, so a stream without polygon data (g_VersionNumber
        ' below 50) leaves SurfacePoly empty rather than Nothing.
        Me.SurfacePoly = New GpcWrapper.Polygon
        If (g_VersionNumber >= 50) Then
            Me.SurfacePoly.Deserialize(formatter, stream)
        End If

        ' The orientation is read only when g_VersionNumber is at least 56; otherwise the current
        ' value stays (x on a fresh surface).
        If (g_VersionNumber >= 56) Then
            Me.SurfacePolyOrientation = _
                CType(formatter.Deserialize(stream), Polygon.ePolygonOrientation)
        End If
    End Sub
    ''' <summary>
    ''' Fills in the 3D endpoints of every segment of pSurface's separation lines by mapping the 2D
    ''' endpoints through pFace. It works on the lines of the pSurface argument, not necessarily on
    ''' Me.
    ''' </summary>
    Public Sub Set3DSeperationLinesFor3DViewer(ByVal pFace As clsFace, ByVal pSurface As clsSurface, ByVal pPolyhedron As clsPolyhedron)
        Dim pSurface2DPoints() As PointF = _
            pFace.GetSurface2DPoints(pPolyhedron)
        Dim pLine As clsSurfaceSeperationLine

        For i As Integer = 0 To pSurface.Lines.Count() - 1
            pLine = CType(pSurface.Lines(i), clsSurfaceSeperationLine)
            Dim pLineData As clsSurfaceSeperationLineData = pLine.LineData
            For ii As Integer = 0 To pLineData.LineSegments.Count - 1
                Dim pLineDataSegment As clsSurfaceSeperationLineDataSegment = _
                    CType(pLineData.LineSegments(ii), clsSurfaceSeperationLineDataSegment)
                ' A two-element array (indexes 0 and 1) holds one segment's endpoints.
                ' GetSurface3DPoints is expected to return the 3D points in the same order, so
                ' ar(0) goes to P13D and ar(1) to P23D.
                Dim p2DPointsArray(1) As PointF
                PointFAssign(p2DPointsArray(0), pLineDataSegment.P12D)
                PointFAssign(p2DPointsArray(1), pLineDataSegment.P22D)
                Dim ar As ArrayList = _
                    pFace.GetSurface3DPoints(p2DPointsArray)
                CType(ar(0), cls3DCoord).CopyTo(pLineDataSegment.P13D)
                CType(ar(1), cls3DCoord).CopyTo(pLineDataSegment.P23D)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Builds the 3D viewer mesh for every opening. The opening polygon is triangulated in 2D, its
    ''' points are mapped onto the face in 3D, and two layers are written, one shifted against the
    ''' face normal and one along it. Each opening's previous 3D data is cleared first.
    ''' </summary>
    Public Sub Set3DOpeningsFor3DViewer(ByVal cFace As clsFace, ByVal cPolyhedron As clsPolyhedron)
        Dim Surface2DPoints() As PointF

        Surface2DPoints = cFace.GetSurface2DPoints(cPolyhedron)

        For I As Integer = 0 To Openings.Count - 1
            Dim cOpening As clsOpening = Openings.Item(I)
            cOpening.Clear3DFor3DViewer()

            Dim cUnitOffsetToRemoveZFighting As cls3DCoord = New cls3DCoord

            ' The triangle indices from Triangulate refer to positions in this same point array,
            ' which is why they can index cVertexArrayList after the 3D mapping.
            Dim PointsArray() As PointF = cOpening.OpeningPolygon.GraphicsPathAbstract.PathPoints
            Dim cTriangulation As clsTriangulation = New clsTriangulation(PointsArray)
            Dim bReversed As Boolean
            Dim TrianglesArrayList As ArrayList
            TrianglesArrayList = cTriangulation.Triangulate(bReversed)

            Dim cVertexArrayList As ArrayList
            cVertexArrayList = cFace.GetSurface3DPoints(PointsArray)

            'Add all the points twice
            Dim cVertexArrayListAllPoints As ArrayList
            Dim fZFighting As Single
            cVertexArrayListAllPoints = New ArrayList
            ' Both opening types use an offset of 0.001 along the unit normal.
            If cOpening.OpeningType = clsOpening.eOpeningType.Window Then
                fZFighting = 0.001
            Else
                fZFighting = 0.001
            End If
            ' First copy of every vertex, shifted by -0.001 times the normal. Each coordinate is
            ' divided by 400 and Y is negated before the shift. Example with normal (0,0,1): the
            ' point (400, 800, 0) becomes (1, -2, -0.001).
            For K As Integer = 0 To cVertexArrayList.Count - 1
                Dim cVertex As cls3DCoord
                Dim cVertexAway As cls3DCoord
                cVertex = cVertexArrayList(K)
                cVertexAway = cVertex.Clone
                cUnitOffsetToRemoveZFighting.X = cFace.UnitNormal.X * -fZFighting
                cUnitOffsetToRemoveZFighting.Y = cFace.UnitNormal.Y * -fZFighting
                cUnitOffsetToRemoveZFighting.Z = cFace.UnitNormal.Z * -fZFighting
                cVertexAway.X = cVertexAway.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                cVertexAway.Y = -cVertexAway.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                cVertexAway.Z = cVertexAway.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z 'move closer to the camera
                cVertexArrayListAllPoints.Add(cVertexAway)
            Next
            ' Second copy, shifted the other way: the same point becomes (1, -2, 0.001). The
            ' vertex list therefore holds the back layer first and the front layer second, each as
            ' long as cVertexArrayList.
            For K As Integer = 0 To cVertexArrayList.Count - 1
                Dim cVertex As cls3DCoord
                Dim cVertexAway As cls3DCoord
                cVertex = cVertexArrayList(K)
                cVertexAway = cVertex.Clone
                cUnitOffsetToRemoveZFighting.X = cFace.UnitNormal.X * fZFighting
                cUnitOffsetToRemoveZFighting.Y = cFace.UnitNormal.Y * fZFighting
                cUnitOffsetToRemoveZFighting.Z = cFace.UnitNormal.Z * fZFighting
                cVertexAway.X = cVertexAway.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                cVertexAway.Y = -cVertexAway.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                cVertexAway.Z = cVertexAway.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z 'move closer to the camera
                cVertexArrayListAllPoints.Add(cVertexAway)
            Next
            cOpening.AddWindowsAndDoors3DVerticesFor3DViewer(cVertexArrayListAllPoints)

            'Add all the triangles twice
            For J As Integer = 0 To TrianglesArrayList.Count - 1
                Dim cTriangle As clsTriangleStructure
                cTriangle = TrianglesArrayList(J)

                ' Each triangle is emitted twice with the same divide-by-400, negate-Y transform
                ' as the vertices: first with the -0.001 offset, then with the +0.001 offset. The
                ' two triangles share index order, so both layers keep the same winding.
                cUnitOffsetToRemoveZFighting.X = cFace.UnitNormal.X * -fZFighting
                cUnitOffsetToRemoveZFighting.Y = cFace.UnitNormal.Y * -fZFighting
                cUnitOffsetToRemoveZFighting.Z = cFace.UnitNormal.Z * -fZFighting
                'Face away from the camera
                Dim T1V1 As cls3DCoord = cVertexArrayList(cTriangle(0)).Clone
                T1V1.X = T1V1.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                T1V1.Y = -T1V1.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                T1V1.Z = T1V1.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z 'move closer to the camera
                Dim T1V2 As cls3DCoord = cVertexArrayList(cTriangle(1)).Clone
                T1V2.X = T1V2.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                T1V2.Y = -T1V2.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                T1V2.Z = T1V2.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z
                Dim T1V3 As cls3DCoord = cVertexArrayList(cTriangle(2)).Clone
                T1V3.X = T1V3.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                T1V3.Y = -T1V3.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                T1V3.Z = T1V3.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z

                cUnitOffsetToRemoveZFighting.X = cFace.UnitNormal.X * fZFighting
                cUnitOffsetToRemoveZFighting.Y = cFace.UnitNormal.Y * fZFighting
                cUnitOffsetToRemoveZFighting.Z = cFace.UnitNormal.Z * fZFighting
                'Face the camera
                Dim T2V1 As cls3DCoord = cVertexArrayList(cTriangle(0)).Clone
                T2V1.X = T2V1.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                T2V1.Y = -T2V1.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                T2V1.Z = T2V1.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z 'move closer to the screen
                Dim T2V2 As cls3DCoord = cVertexArrayList(cTriangle(1)).Clone
                T2V2.X = T2V2.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                T2V2.Y = -T2V2.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                T2V2.Z = T2V2.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z
                Dim T2V3 As cls3DCoord = cVertexArrayList(cTriangle(2)).Clone
                T2V3.X = T2V3.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                T2V3.Y = -T2V3.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                T2V3.Z = T2V3.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z

                ' Hands over both copies of the triangle together: the back one first (T1) and the
                ' front one second (T2).
                cOpening.AddWindowsAndDoors3DTrianglesFor3DViewer(T1V1, T1V2, T1V3, T2V1, T2V2, T2V3)
            Next
        Next I
    End Sub
    ''' <summary>
    ''' Same two-layer mesh as Set3DOpeningsFor3DViewer, but for the single solar collector polygon.
    ''' Nothing is done when the surface has no collector.
    ''' </summary>
    Public Sub Set3DTscOnSurfaceFor3DViewer(ByVal cFace As clsFace, ByVal cPolyhedron As clsPolyhedron)
        Dim Surface2DPoints() As PointF

        Surface2DPoints = cFace.GetSurface2DPoints(cPolyhedron)

        If (Me.TSCOnSurface IsNot Nothing) Then
            Me.TSCOnSurface.Clear3DFor3DViewer()

            Dim cUnitOffsetToRemoveZFighting As cls3DCoord = New cls3DCoord

            Dim PointsArray() As PointF = Me.TSCOnSurface.TSCOnSurfacePolygon.GraphicsPathAbstract.PathPoints
            Dim cTriangulation As clsTriangulation = New clsTriangulation(PointsArray)
            Dim bReversed As Boolean
            Dim TrianglesArrayList As ArrayList
            TrianglesArrayList = cTriangulation.Triangulate(bReversed)

            Dim cVertexArrayList As ArrayList
            cVertexArrayList = cFace.GetSurface3DPoints(PointsArray)

            'Add all the points twice
            Dim cVertexArrayListAllPoints As ArrayList
            Dim fZFighting As Single
            cVertexArrayListAllPoints = New ArrayList

            fZFighting = 0.001

            For K As Integer = 0 To cVertexArrayList.Count - 1
                Dim cVertex As cls3DCoord
                Dim cVertexAway As cls3DCoord
                cVertex = cVertexArrayList(K)
                cVertexAway = cVertex.Clone
                cUnitOffsetToRemoveZFighting.X = cFace.UnitNormal.X * -fZFighting
                cUnitOffsetToRemoveZFighting.Y = cFace.UnitNormal.Y * -fZFighting
                cUnitOffsetToRemoveZFighting.Z = cFace.UnitNormal.Z * -fZFighting
                cVertexAway.X = cVertexAway.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                cVertexAway.Y = -cVertexAway.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                cVertexAway.Z = cVertexAway.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z 'move closer to the camera
                cVertexArrayListAllPoints.Add(cVertexAway)
            Next
            For K As Integer = 0 To cVertexArrayList.Count - 1
                Dim cVertex As cls3DCoord
                Dim cVertexAway As cls3DCoord
                cVertex = cVertexArrayList(K)
                cVertexAway = cVertex.Clone
                cUnitOffsetToRemoveZFighting.X = cFace.UnitNormal.X * fZFighting
                cUnitOffsetToRemoveZFighting.Y = cFace.UnitNormal.Y * fZFighting
                cUnitOffsetToRemoveZFighting.Z = cFace.UnitNormal.Z * fZFighting
                cVertexAway.X = cVertexAway.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                cVertexAway.Y = -cVertexAway.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                cVertexAway.Z = cVertexAway.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z 'move closer to the camera
                cVertexArrayListAllPoints.Add(cVertexAway)
            Next
            ' The collector reuses the opening-named vertex method of its own class. Its triangles
            ' go through AddTSCOnSurface3DTrianglesFor3DViewer below.
            Me.TSCOnSurface.AddWindowsAndDoors3DVerticesFor3DViewer(cVertexArrayListAllPoints)

            'Add all the triangles twice
            For J As Integer = 0 To TrianglesArrayList.Count - 1
                Dim cTriangle As clsTriangleStructure
                cTriangle = TrianglesArrayList(J)

                cUnitOffsetToRemoveZFighting.X = cFace.UnitNormal.X * -fZFighting
                cUnitOffsetToRemoveZFighting.Y = cFace.UnitNormal.Y * -fZFighting
                cUnitOffsetToRemoveZFighting.Z = cFace.UnitNormal.Z * -fZFighting
                'Face away from the camera
                Dim T1V1 As cls3DCoord = cVertexArrayList(cTriangle(0)).Clone
                T1V1.X = T1V1.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                T1V1.Y = -T1V1.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                T1V1.Z = T1V1.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z 'move closer to the camera
                Dim T1V2 As cls3DCoord = cVertexArrayList(cTriangle(1)).Clone
                T1V2.X = T1V2.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                T1V2.Y = -T1V2.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                T1V2.Z = T1V2.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z
                Dim T1V3 As cls3DCoord = cVertexArrayList(cTriangle(2)).Clone
                T1V3.X = T1V3.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                T1V3.Y = -T1V3.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                T1V3.Z = T1V3.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z

                cUnitOffsetToRemoveZFighting.X = cFace.UnitNormal.X * fZFighting
                cUnitOffsetToRemoveZFighting.Y = cFace.UnitNormal.Y * fZFighting
                cUnitOffsetToRemoveZFighting.Z = cFace.UnitNormal.Z * fZFighting
                'Face the camera
                Dim T2V1 As cls3DCoord = cVertexArrayList(cTriangle(0)).Clone
                T2V1.X = T2V1.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                T2V1.Y = -T2V1.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                T2V1.Z = T2V1.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z 'move closer to the screen
                Dim T2V2 As cls3DCoord = cVertexArrayList(cTriangle(1)).Clone
                T2V2.X = T2V2.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                T2V2.Y = -T2V2.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                T2V2.Z = T2V2.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z
                Dim T2V3 As cls3DCoord = cVertexArrayList(cTriangle(2)).Clone
                T2V3.X = T2V3.X / 400.0 + cUnitOffsetToRemoveZFighting.X
                T2V3.Y = -T2V3.Y / 400.0 + cUnitOffsetToRemoveZFighting.Y
                T2V3.Z = T2V3.Z / 400.0 + cUnitOffsetToRemoveZFighting.Z

                Me.TSCOnSurface.AddTSCOnSurface3DTrianglesFor3DViewer(T1V1, T1V2, T1V3, T2V1, T2V2, T2V3)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces the openings list with an empty one and switches glazing back to DoNotOverride. The
    ''' old openings are not cleaned up here, and part openings are left untouched until the next
    ''' DistributeOpeningsToParts.
    ''' </summary>
    Public Sub RemoveOpenings()
        m_Openings = New ArrayList
        m_GlazingOverride = eGlazingOverride.DoNotOverride
    End Sub
    ''' <summary>
    ''' Keeps every non-window opening in its original order, plus exactly one window placed at
    ''' index 0. The kept window is the last window in the list. Example: [W1, D1, W2] becomes [W2,
    ''' D1].
    ''' </summary>
    Public Sub RemoveAllWindowsExceptOne()
        Dim cAllWindowsArrayList As ArrayList
        Dim cWindow As clsOpening
        Dim cOverrideWindow As clsOpening

        cAllWindowsArrayList = New ArrayList
        cWindow = Nothing
        cOverrideWindow = Nothing

        For i As Integer = 0 To m_Openings.Count - 1
            cWindow = DirectCast(m_Openings(i), clsOpening)

            If cWindow.OpeningType = clsOpening.eOpeningType.Window Then
                cOverrideWindow = cWindow
            Else
                cAllWindowsArrayList.Add(cWindow)
            End If
        Next
        ' With no window at all, the list holds only the other openings and UpdateOverrideWindow
        ' then creates a new window.
        If cOverrideWindow IsNot Nothing Then
            cAllWindowsArrayList.Insert(0, cOverrideWindow)
        End If
        m_Openings = cAllWindowsArrayList
    End Sub
    ''' <summary>
    ''' Keeps only openings whose type is Door; every other type is dropped.
    ''' </summary>
    Public Sub RemoveAllWindows()
        Dim cOpeningsArrayList As ArrayList
        Dim cOpening As clsOpening

        cOpeningsArrayList = New ArrayList
        For i As Integer = 0 To m_Openings.Count - 1
            cOpening = DirectCast(m_Openings(i), clsOpening)
            If cOpening.OpeningType = clsOpening.eOpeningType.Door Then
                cOpeningsArrayList.Add(cOpening)
            End If
        Next

        m_Openings = cOpeningsArrayList
    End Sub
    Public Sub RemoveTSCOnSurface()
        Me.TSCOnSurface = Nothing
        Me.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride
    End Sub
    ''' <summary>
    ''' Applies a glazing fraction of the surface as a single override window. At 0 all windows are
    ''' removed and the override is cleared. Otherwise the window at index 0 is reused or created,
    ''' sized to the fraction via SetPolygonFromPoints, and the openings are redistributed to the
    ''' parts.
    ''' </summary>
    Public Sub UpdateOverrideWindow(ByVal Transforms As clsTransforms, _
                                    ByVal SurfacePoints() As PointF, _
                                    ByVal FractionOfSurface As Single, _
                                    ByVal cWindowWithSettingsToUse As clsOpening, _
                                    ByVal sGlassType As String, _
                                    ByVal pFace As clsFace, _
                                    ByVal pZone As clsZone, _
                                    ByVal pFaceIdx As Integer)
        ' The exact comparison with 0 is intended: any non-zero fraction, however small, keeps or
        ' creates a window.
        If (FractionOfSurface = 0) Then
            Me.RemoveAllWindows()
            m_GlazingOverride = eGlazingOverride.DoNotOverride
            Me.DistributeOpeningsToParts(pZone, pFace, pFaceIdx, Nothing)
        Else
            ' After this call at most one window remains, at index 0, so the check below finds it
            ' there when it exists.
            RemoveAllWindowsExceptOne()

            Dim cOverrideWindow As clsOpening = Nothing

            'find out if there is an override window already, and update it
            'if not there is, create a new cOverrideWindow

            If (m_Openings.Count > 0) Then
                If (m_Openings.Item(0).OpeningType = clsOpening.eOpeningType.Window) Then
                    cOverrideWindow = m_Openings.Item(0)
                End If
            End If

            ' The glass type is set only when a new window is created; a reused window keeps the
            ' current m_GlassType.
            If cOverrideWindow Is Nothing Then
                If cWindowWithSettingsToUse IsNot Nothing Then
                    cOverrideWindow = CloneOpening(Transforms, cWindowWithSettingsToUse, eFaceType.Wall)
                    m_GlassType = sGlassType
                Else
                    cOverrideWindow = New clsOpening(eFaceType.Wall, True)
                    m_GlassType = sGlassType
                End If
                m_Openings.Insert(0, cOverrideWindow)
            End If

            ' The fraction is stored as a percentage: 0.3 becomes 30. DistributeOpeningsToParts
            ' later divides this by 100 to size each part's window.
            m_GlazingOverride = eGlazingOverride.Percentage
            m_GlazingPercentage = FractionOfSurface * 100

            cOverrideWindow.SetPolygonFromPoints(Transforms, SurfacePoints, FractionOfSurface, clsOpening.eOpeningType.Window)
            cOverrideWindow.OverrideWindow = True ' This will be used as the source for all other windows.

            cOverrideWindow.AspectRatioUseDefault = False
            cOverrideWindow.AspectRatioUserInput = Me.GlazingAspectRatio

            ' The parts are redistributed after the whole-surface window is updated, since the
            ' part copies are cloned from it.
            Me.DistributeOpeningsToParts(pZone, pFace, pFaceIdx, Nothing)
            Dim pSurfacePart As clsSurfacePart
            For i As Integer = 0 To Me.Parts.Count() - 1
                pSurfacePart = CType(Me.Parts(i), clsSurfacePart)
                Dim pOpening As clsOpening
                For ii As Integer = 0 To pSurfacePart.OpeningsForThisSurfacePart.Count() - 1
                    pOpening = CType(pSurfacePart.OpeningsForThisSurfacePart(ii), clsOpening)
                    ' Each part's override window takes its aspect ratio from the part's own face
                    ' data, replacing what DistributeOpeningsToParts copied from the previous part
                    ' openings.
                    If (pOpening.OverrideWindow = True) Then
                        pOpening.OverrideWindow = True
                        pOpening.AspectRatioUseDefault = False
                        pOpening.AspectRatioUserInput = pSurfacePart.SurfacePartFaceData.GlazingAspectRatio
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Collector counterpart of UpdateOverrideWindow. A fraction of 0 removes the collector.
    ''' Otherwise the existing collector is reused, or a new one is cloned from the template or
    ''' created, then sized to the fraction and distributed to the parts.
    ''' </summary>
    Public Sub UpdateOverrideTSCOnSurface(ByVal Transforms As clsTransforms, _
                                        ByVal SurfacePoints() As PointF, _
                                        ByVal FractionOfSurface As Single, _
                                        ByVal cTSCOnSurfaceWithSettingsToUse As clsTSCOnSurface, _
                                        ByVal sTSCOnSurfaceType As String, _
                                        ByVal pFace As clsFace, _
                                        ByVal pZone As clsZone, _
                                        ByVal pFaceIdx As Integer)
        ' RemoveTSCOnSurface already sets DoNotOverride through the property; the field is then
        ' set again directly with the equivalent eGlazingOverride value.
        If (FractionOfSurface = 0) Then
            Me.RemoveTSCOnSurface()
            m_TSCOnSurfaceOverride = eGlazingOverride.DoNotOverride
            Me.DistributeTSCOnSurfaceToParts(pZone, pFace, pFaceIdx)
        Else
            'find out if there is an override collector already, and update it
            'if not there is, create a new one

            If Me.TSCOnSurface Is Nothing Then
                If cTSCOnSurfaceWithSettingsToUse IsNot Nothing Then
                    Me.TSCOnSurface = CloneTSCOnSurface(Transforms, cTSCOnSurfaceWithSettingsToUse)
                    Me.m_TSCType = sTSCOnSurfaceType
                Else
                    Me.TSCOnSurface = New clsTSCOnSurface(True)
                    Me.m_TSCType = sTSCOnSurfaceType
                End If
            End If

            ' Stored as a percentage, the same way as the glazing: 0.25 becomes 25.
            m_TSCOnSurfaceOverride = eGlazingOverride.Percentage
            m_TSCOnSurfacePercentage = FractionOfSurface * 100

            Me.TSCOnSurface.SetPolygonFromPoints(Transforms, SurfacePoints, FractionOfSurface)
            Me.TSCOnSurface.OverrideTSC = True

            Me.DistributeTSCOnSurfaceToParts(pZone, pFace, pFaceIdx)
        End If
    End Sub
    ''' <summary>
    ''' Counts the openings whose type is Window; returns 0 when the list is Nothing or empty.
    ''' </summary>
    Public Function GetNumberOfWindows() As Integer
        If m_Openings IsNot Nothing AndAlso m_Openings.Count > 0 Then
            Dim iWindowCount As Integer = 0
            For j As Integer = 0 To m_Openings.Count - 1
                Select Case (CType(m_Openings(j), clsOpening).OpeningType)
                    Case clsOpening.eOpeningType.Window
                        iWindowCount += 1
                    Case Else
                        'do nothing here
                End Select
            Next
            Return (iWindowCount)
        End If
        Return (0)
    End Function
    ''' <summary>
    ''' Checks only the first opening, relying on UpdateOverrideWindow keeping the override window
    ''' at index 0. When there are no windows it returns False without looking.
    ''' </summary>
    Public Function IsGlazingOverrideSet() As Boolean
        If (GetNumberOfWindows() = 0) Then
            Return False
        End If
        Dim pOverrideWindow As clsOpening = CType(m_Openings(0), clsOpening)
        Return (pOverrideWindow.OverrideWindow)
    End Function
    Public Function IsTSCOnSurfaceOverrideSet() As Boolean
        If (Me.TSCOnSurface Is Nothing) Then
            Return False
        End If
        Return (Me.TSCOnSurface.OverrideTSC)
    End Function
    ''' <summary>
    ''' Turns every window back into an ordinary one: each loses OverrideWindow and uses the default
    ''' aspect ratio. A window that was the override takes the surface's GlassType as its glass name
    ''' before the flag is cleared.
    ''' </summary>
    Public Sub SetAllWindowsToNotBeOverride()
        Dim pOpeningForSurface As clsOpening
        For j As Integer = 0 To m_Openings.Count - 1
            pOpeningForSurface = CType(m_Openings(j), clsOpening)
            Select Case pOpeningForSurface.OpeningType()
                Case clsOpening.eOpeningType.Window
                    If (pOpeningForSurface.OverrideWindow) Then
                        pOpeningForSurface.ConstructionOrGlassName = Me.GlassType
                    End If
                    pOpeningForSurface.OverrideWindow = False
                    pOpeningForSurface.AspectRatioUseDefault = True
                Case Else
                    'do nothing here
            End Select
        Next j
    End Sub
    ''' <summary>
    ''' Copies the surface's TSCType onto the collector only when it was an override, then clears
    ''' the override flag. No collector means nothing happens.
    ''' </summary>
    Public Sub SetTSCOnSurfaceToNotBeOverride()
        If (Me.TSCOnSurface IsNot Nothing) Then
            If (Me.TSCOnSurface.OverrideTSC) Then
                Me.TSCOnSurface.TSCType = Me.TSCType
            End If
            Me.TSCOnSurface.OverrideTSC = False
        End If
    End Sub
    ''' <summary>
    ''' Sum of the window areas from GetArea divided by the face area from GetAreaInMetres. A face
    ''' area of 0 gives Infinity or NaN under Single division.
    ''' </summary>
    Public Function GetCurrentGlazingFraction(ByVal cFace As clsFace, ByVal Polyhedron As clsPolyhedron) As Single
        Dim cWindow As clsOpening
        Dim AreaOfFace As Single
        Dim AreaOfWindows As Single
        Dim dCurrentGlazingFraction As Single

        AreaOfFace = cFace.GetAreaInMetres(Polyhedron)
        AreaOfWindows = 0

        For i As Integer = 0 To m_Openings.Count - 1
            cWindow = DirectCast(m_Openings(i), clsOpening)
            If cWindow.OpeningType = clsOpening.eOpeningType.Window Then
                AreaOfWindows = AreaOfWindows + cWindow.GetArea()
            End If
        Next
        dCurrentGlazingFraction = AreaOfWindows / AreaOfFace

        Return (dCurrentGlazingFraction)
    End Function
    ''' <summary>
    ''' Collector area divided by face area, or 0 when there is no collector and the face area is
    ''' non-zero.
    ''' </summary>
    Public Function GetCurrentTSCOnSurfaceFraction(ByVal cFace As clsFace, ByVal Polyhedron As clsPolyhedron) As Single
        Dim AreaOfFace As Single = cFace.GetAreaInMetres(Polyhedron)
        Dim AreaOfTSC As Single = 0

        If (Me.TSCOnSurface IsNot Nothing) Then
            AreaOfTSC = Me.TSCOnSurface.GetArea()
        End If

        Dim dCurrentTSCOnSurfaceFraction As Single = AreaOfTSC / AreaOfFace
        Return (dCurrentTSCOnSurfaceFraction)
    End Function
    ''' <summary>
    ''' One minus the share of the face taken by doors. Example: a 20 m² face with doors totalling 2
    ''' gives 1 - 2/20 = 0.9.
    ''' </summary>
    Public Function FractionOfSurfaceWithoutDoors(ByVal cFace As clsFace, ByVal Polyhedron As clsPolyhedron) As Single
        Dim cDoor As clsOpening
        Dim AreaOfFace As Single
        Dim AreaOfDoors As Single
        Dim dFractionOfSurfaceWithoutDoors As Single

        AreaOfFace = cFace.GetAreaInMetres(Polyhedron)
        AreaOfDoors = 0
        For i As Integer = 0 To m_Openings.Count - 1
            cDoor = DirectCast(m_Openings(i), clsOpening)

            If cDoor.OpeningType = clsOpening.eOpeningType.Door Then
                AreaOfDoors = AreaOfDoors + cDoor.GetArea()
            End If
        Next
        dFractionOfSurfaceWithoutDoors = 1 - AreaOfDoors / AreaOfFace

        Return (dFractionOfSurfaceWithoutDoors)
    End Function
    ''' <summary>
    ''' Rebuilds the segments of a separation line as the pieces that lie inside the polygon. The
    ''' line is extended 100 beyond the bounds, intersected with every polygon edge, the hits are
    ''' sorted along the line, and consecutive hits are paired into segments.
    ''' </summary>
    Private Sub CreateLineSegments(ByVal pLine As clsSurfaceSeperationLine, ByVal pPolyPoints() As PointF)
        pLine.LineData.LineSegments.Clear()

        ' The segments were cleared above, so a missing or degenerate polygon (fewer than 3
        ' points) leaves the line with no segments.
        If (pPolyPoints Is Nothing) OrElse (pPolyPoints.Length <= 2) Then
            Exit Sub
        End If

        Dim pF As PointF
        Dim pG As PointF
        Dim pH As PointF
        Dim pK As PointF
        Dim pI As PointF

        Dim pPolyPointsLocal() As PointF = pPolyPoints
        Dim pCompare As clsPointFComparer.eCompareValue = clsPointFComparer.eCompareValue.X

        ' The horizontal line runs at LineData.Y from MinX-100 to MaxX+100 and its hits are sorted
        ' by X. The vertical line runs at LineData.X and its hits are sorted by Y. The extra 100
        ' ensures the test segment reaches past every edge.
        Select Case pLine.Type
            Case eSurfaceSeperationLineType.Horizontal
                PointFAssign(pF, Me.MinX - (100), pLine.LineData.Y)
                PointFAssign(pG, Me.MaxX + (100), pLine.LineData.Y)
                pCompare = clsPointFComparer.eCompareValue.X
            Case eSurfaceSeperationLineType.Vertical
                PointFAssign(pF, pLine.LineData.X, Me.MinY - (100))
                PointFAssign(pG, pLine.LineData.X, Me.MaxY + (100))
                pCompare = clsPointFComparer.eCompareValue.Y
        End Select

        Dim rc As GraphicsOperations_ReturnCode
        rc = GraphicsOperations_ReturnCode.zero
        Dim pAL As ArrayList = New ArrayList
        ' The last point is paired with point 0, so the closing edge of the polygon is tested as
        ' well.
        For ii As Integer = 0 To pPolyPointsLocal.Length - 1
            If (ii < pPolyPointsLocal.Length - 1) Then
                PointFAssign(pH, pPolyPointsLocal(ii))
                PointFAssign(pK, pPolyPointsLocal(ii + 1))
            Else
                'if we are at the last point
                PointFAssign(pH, pPolyPointsLocal(ii))
                PointFAssign(pK, pPolyPointsLocal(0))
            End If

            ' Only a single-point intersection adds a hit; the v_small case and every other return
            ' code add nothing.
            rc = SegSegInt(pH, pK, pF, pG, pI)
            Select Case (rc)
                Case GraphicsOperations_ReturnCode.v_small
                Case GraphicsOperations_ReturnCode.one
                    pAL.Add(New PointF(pI.X, pI.Y))
                Case Else
                    'do nothing here
            End Select
        Next

        ' After sorting, hits alternate between entering and leaving the polygon along the line.
        ' This is what makes pairing them two by two valid.
        pAL.Sort(New clsPointFComparer(pCompare))

        If (pAL.Count > 0) Then
            Dim pAL2 As ArrayList = New ArrayList
            Dim pPointF As PointF
            For ii As Integer = 0 To pAL.Count - 1
                pPointF = CType(pAL(ii), PointF)
                PointFAssign(pI, pPointF)

                ' Exact duplicates are dropped, for example when the line passes through a vertex
                ' shared by two edges and both report the same point.
                If (Not PointFInArrayList(pAL2, pI)) Then
                    pAL2.Add(pI)
                End If
            Next

            Dim pSeg As clsSurfaceSeperationLineDataSegment
            ' Pairs hits (0,1), (2,3) and so on into segments. A rectangle crossed once gives 2
            ' hits and 1 segment, and a U-shape crossed through both arms gives 4 hits and 2
            ' segments. A trailing unpaired hit adds nothing.
            For ii As Integer = 0 To pAL2.Count - 1 Step 2
                pSeg = New clsSurfaceSeperationLineDataSegment

                If (ii + 1 < pAL2.Count) Then
                    PointFAssign(pSeg.P12D, CType(pAL2(ii), PointF))
                    PointFAssign(pSeg.P22D, CType(pAL2(ii + 1), PointF))
                    pLine.LineData.LineSegments.Add(pSeg)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Splits the surface at a horizontal line into up to two parts. Part 1 is the surface clipped
    ''' to the band from MinY to the line's Y, and part 2 is the band from the line's Y to MaxY.
    ''' Example: with MinY 0, MaxY 10 and Y 4 the bands are 4 and 6 high.
    ''' </summary>
    Private Sub MakePartsSeperationLineHorizontalLine(ByVal pLine As clsSurfaceSeperationLine, _
                                          ByVal pTransforms As clsTransforms, _
                                          ByVal pSurfacePolygon As clsPolygonSurface)
        Dim pSurfacePoints() As PointF = pSurfacePolygon.GraphicsPathAbstract.PathPoints

        Dim pPolygonA As Polygon
        Dim pPolygonB As Polygon
        Dim pPolygonC As Polygon
        Dim pPolygonD As Polygon
        Dim pPolygonE As Polygon

        Dim rectF As RectangleF
        Dim CutHeightF As Single

        CutHeightF = 0

        Me.Parts.Clear()

        If (pLine Is Nothing) Then
            Exit Sub
        End If

        pLine.ClearLineSegments()

        ' A line on or outside the bounds produces no parts; Parts has already been cleared.
        If (pLine.LineData.Y <= Me.MinY Or pLine.LineData.Y >= Me.MaxY) Then
            Exit Sub
        End If

        CreateLineSegments(pLine, pSurfacePoints)
        ' The surface outline becomes a Polygon for clipping. The GraphicsPath is disposed once
        ' the Polygon is built.
        Using pPolygonD_GraphicsPath = New GraphicsPath
            pPolygonD_GraphicsPath.AddPolygon(pSurfacePoints)
            pPolygonD = New Polygon(pPolygonD_GraphicsPath)
        End Using

        Using pPolygonB_GraphicsPath = New GraphicsPath
            Using pPolygonA_GraphicsPath = New GraphicsPath
                'wholesurface
                CutHeightF = pLine.LineData.Y - Me.MinY
                ' When the band height is 0 only a line is added. Its path has fewer than 3
                ' points, so the PointCount check below skips clipping and that part stays empty.
                If (CutHeightF <> 0) Then
                    rectF = New RectangleF(Me.MinX, Me.MinY, Me.MaxX - Me.MinX, CutHeightF)
                    pPolygonB_GraphicsPath.AddRectangle(rectF)
                Else
                    pPolygonB_GraphicsPath.AddLine(New PointF(Me.MinX, Me.MinY), New PointF(Me.MaxX, Me.MinY))
                End If
                pPolygonE = New Polygon(pPolygonB_GraphicsPath)

                'remainingsurface
                CutHeightF = Me.MaxY - pLine.LineData.Y
                If (CutHeightF <> 0) Then
                    rectF = New RectangleF(Me.MinX, pLine.LineData.Y, Me.MaxX - Me.MinX, CutHeightF)
                    pPolygonA_GraphicsPath.AddRectangle(rectF)
                Else
                    pPolygonA_GraphicsPath.AddLine(New PointF(Me.MinX, pLine.LineData.Y), New PointF(Me.MaxX, pLine.LineData.Y))
                End If
                pPolygonA = New Polygon(pPolygonA_GraphicsPath)

                ' Part 1 is the intersection of the lower band with the surface, and part 2 the
                ' intersection of the upper band with the surface. pPolygonB is reused for the
                ' upper result, which the code below adds as part 2.
                If (pPolygonB_GraphicsPath.PointCount() > 2) Then
                    pPolygonC = pPolygonE.Clip(GpcOperation.Intersection, pPolygonD)
                Else
                    pPolygonC = New Polygon
                End If
                If (pPolygonA_GraphicsPath.PointCount() > 2) Then
                    pPolygonB = pPolygonA.Clip(GpcOperation.Intersection, pPolygonD)
                Else
                    pPolygonB = New Polygon
                End If
            End Using
        End Using

        Dim pGraphicsPath As GraphicsPath

        ' A part is added only when its clip produced at least one contour, so a surface may end
        ' up with just one part.
        If (pPolygonC.NofContours > 0) Then
            pGraphicsPath = pPolygonC.ToGraphicsPath
            Me.Parts.Add(New clsSurfacePart(Me, pGraphicsPath, 1))
        End If

        If (pPolygonB.NofContours > 0) Then
            pGraphicsPath = pPolygonB.ToGraphicsPath
            Me.Parts.Add(New clsSurfacePart(Me, pGraphicsPath, 2))
        End If

        ' Each new part builds its own polygon from its path.
        Me.UpdateSurfacePartPolyForAllSurfaceParts()
    End Sub
    ''' <summary>
    ''' Vertical counterpart of the horizontal split. Part 1 is the surface clipped to the band from
    ''' MinX to the line's X, and part 2 the band from the line's X to MaxX.
    ''' </summary>
    Private Sub MakePartsSeperationLineVerticalLine(ByVal pLine As clsSurfaceSeperationLine, _
                                          ByVal pTransforms As clsTransforms, _
                                          ByVal pSurfacePolygon As clsPolygonSurface)
        Dim pSurfacePoints() As PointF = pSurfacePolygon.GraphicsPathAbstract.PathPoints

        Dim pPolygonA As Polygon
        Dim pPolygonB As Polygon
        Dim pPolygonC As Polygon
        Dim pPolygonD As Polygon
        Dim pPolygonE As Polygon

        Dim rectF As RectangleF
        Dim CutWidthF As Single

        CutWidthF = 0

        Me.Parts.Clear()

        If (pLine Is Nothing) Then
            Exit Sub
        End If

        pLine.ClearLineSegments()

        ' As in the horizontal case, a line at or beyond the X bounds leaves Parts empty.
        If (pLine.LineData.X <= Me.MinX Or pLine.LineData.X >= Me.MaxX) Then
            Exit Sub
        End If

        CreateLineSegments(pLine, pSurfacePoints)
        Using pPolygonD_GraphicsPath = New GraphicsPath
            pPolygonD_GraphicsPath.AddPolygon(pSurfacePoints)
            pPolygonD = New Polygon(pPolygonD_GraphicsPath)
        End Using

        Using pPolygonA_GraphicsPath = New GraphicsPath
            Using pPolygonB_GraphicsPath = New GraphicsPath
                'wholesurface
                CutWidthF = pLine.LineData.X - Me.MinX
                If (CutWidthF <> 0) Then
                    rectF = New RectangleF(Me.MinX, Me.MinY, CutWidthF, Me.MaxY - Me.MinY)
                    pPolygonA_GraphicsPath.AddRectangle(rectF)
                Else
                    pPolygonA_GraphicsPath.AddLine(New PointF(Me.MinX, Me.MinY), New PointF(Me.MinX, Me.MaxY))
                End If
                pPolygonA = New Polygon(pPolygonA_GraphicsPath)

                'remainingsurface
                CutWidthF = Me.MaxX - pLine.LineData.X
                If (CutWidthF <> 0) Then
                    rectF = New RectangleF(pLine.LineData.X, Me.MinY, CutWidthF, Me.MaxY - Me.MinY)
                    pPolygonB_GraphicsPath.AddRectangle(rectF)
                Else
                    pPolygonB_GraphicsPath.AddLine(New PointF(pLine.LineData.X, Me.MinY), New PointF(pLine.LineData.X, Me.MaxY))
                End If
                pPolygonE = New Polygon(pPolygonB_GraphicsPath)

                If (pPolygonA_GraphicsPath.PointCount() > 2) Then
                    pPolygonB = pPolygonA.Clip(GpcOperation.Intersection, pPolygonD)
                Else
                    pPolygonB = New Polygon
                End If
                If (pPolygonB_GraphicsPath.PointCount() > 2) Then
                    pPolygonC = pPolygonE.Clip(GpcOperation.Intersection, pPolygonD)
                Else
                    pPolygonC = New Polygon
                End If
            End Using
        End Using

        Dim pGraphicsPath As GraphicsPath

        ' Here pPolygonB holds the left band's clip (part 1) and pPolygonC the right band's (part
        ' 2), the reverse of the horizontal method's naming.
        If (pPolygonB.NofContours > 0) Then
            pGraphicsPath = pPolygonB.ToGraphicsPath
            Me.Parts.Add(New clsSurfacePart(Me, pGraphicsPath, 1))
        End If

        If (pPolygonC.NofContours > 0) Then
            pGraphicsPath = pPolygonC.ToGraphicsPath
            Me.Parts.Add(New clsSurfacePart(Me, pGraphicsPath, 2))
        End If

        Me.UpdateSurfacePartPolyForAllSurfaceParts()
    End Sub
    ''' <summary>
    ''' Rebuilds the parts from a separation line. If parts already existed, their face data is
    ''' carried over by part number and the floor areas are recomputed for the new shapes. Otherwise
    ''' the new parts are seeded from the face and the surface's construction names. A Nothing line
    ''' removes all parts.
    ''' </summary>
    Public Sub MakePartsSeperationLine(ByVal pLine As clsSurfaceSeperationLine, _
                                          ByVal pTransforms As clsTransforms, _
                                          ByVal pSurfacePolygon As clsPolygonSurface, _
                                          ByVal pFace As clsFace, _
                                          ByVal pZone As clsZone)
        ' Read before CleanUpParts empties the list; it decides below between restoring old data
        ' and seeding from the face.
        Dim lSurfacePartExists As Boolean = (Me.Parts.Count() > 0)

        Dim pSurfacePartFaceDataOriginal As clsSurfacePartFaceData = Nothing
        Dim pSurfacePartFaceDataOriginalHash As Hashtable = Nothing

        ' The old face data is cloned, so it outlives the parts being cleaned up. If two old parts
        ' share a number, the first one is kept.
        If (pLine IsNot Nothing) AndAlso (Me.Parts.Count() > 0) Then
            pSurfacePartFaceDataOriginalHash = New Hashtable

            Dim pSurfacePart As clsSurfacePart
            Dim iKey As Integer

            For j As Integer = 0 To Me.Parts.Count() - 1
                pSurfacePart = CType(Me.Parts(j), clsSurfacePart)
                iKey = pSurfacePart.PartNumber
                pSurfacePartFaceDataOriginal = pSurfacePart.SurfacePartFaceData.Clone
                If (Not pSurfacePartFaceDataOriginalHash.ContainsKey(iKey)) Then
                    pSurfacePartFaceDataOriginalHash.Add(iKey, pSurfacePartFaceDataOriginal)
                End If
            Next
        End If

        ' Parts are always cleared here, so passing Nothing for pLine deletes every part. Lines
        ' are left untouched.
        CleanUpParts(True)

        If (pLine Is Nothing) Then
            Exit Sub
        Else
            Select Case pLine.Type
                Case eSurfaceSeperationLineType.Horizontal
                    MakePartsSeperationLineHorizontalLine(pLine, pTransforms, pSurfacePolygon)
                Case eSurfaceSeperationLineType.Vertical
                    MakePartsSeperationLineVerticalLine(pLine, pTransforms, pSurfacePolygon)
            End Select
            Me.PartsCreationMode = ePartsCreationMode.SeperationLine

            ' Old data is applied to the new part with the same number. Floor hole and unused
            ' areas are rescaled from the stored percentages; for example 25% of a 12 m² part
            ' gives 3 m².
            If (lSurfacePartExists) Then
                If (pSurfacePartFaceDataOriginalHash IsNot Nothing) Then
                    'if there is a previous surface part that exists
                    Dim pSurfacePart As clsSurfacePart
                    Dim iKey As Integer
                    Dim sigAreaSurfacePart As Single

                    For j As Integer = 0 To Me.Parts.Count() - 1
                        pSurfacePart = CType(Me.Parts(j), clsSurfacePart)
                        iKey = pSurfacePart.PartNumber
                        sigAreaSurfacePart = pSurfacePart.GetAreaInMetres()
                        If (pSurfacePartFaceDataOriginalHash.ContainsKey(iKey)) Then
                            pSurfacePart.CleanUpSurfacePartFaceData(False)
                            pSurfacePart.SurfacePartFaceData = _
                                CType(pSurfacePartFaceDataOriginalHash(iKey), clsSurfacePartFaceData)

                            pSurfacePart.SurfacePartFaceData.FloorHoleAreaSurfacePart = _
                                pSurfacePart.SurfacePartFaceData.FloorHolePercentageSurfacePart / 100 * sigAreaSurfacePart

                            pSurfacePart.SurfacePartFaceData.FloorUnusedAreaSurfacePart = _
                                pSurfacePart.SurfacePartFaceData.FloorUnusedPercentageSurfacePart / 100 * sigAreaSurfacePart
                        End If
                    Next
                End If
            Else
                'if this is the first time
                Dim pSurfacePart As clsSurfacePart
                Dim sigAreaSurfacePart As Single

                Dim fFloorHoleRatioForSurfacePart As Single
                Dim fFloorUnusedRatioForSurfacePart As Single

                ' On a first split each part takes the face's percentages directly. Floor hole and
                ' unused areas are the face's ratio times the part area; for example a ratio of
                ' 0.1 on a 20 m² part gives 2 m².
                For j As Integer = 0 To Me.Parts.Count() - 1
                    pSurfacePart = CType(Me.Parts(j), clsSurfacePart)
                    sigAreaSurfacePart = pSurfacePart.GetAreaInMetres()

                    pSurfacePart.SurfacePartFaceData.ConditionedPercentageSurfacePart = _
                        pFace.ConditionedPercentage

                    pSurfacePart.SurfacePartFaceData.GroundPercentageSurfacePart = _
                        pFace.GroundPercentage

                    pSurfacePart.SurfacePartFaceData.StrongVentilationPercentageSurfacePart = _
                        pFace.StrongVentilationPercentage

                    pSurfacePart.SurfacePartFaceData.UnheatedPercentageSurfacePart = _
                        pFace.UnheatedPercentage

                    'Floor part
                    fFloorHoleRatioForSurfacePart = pFace.GetRatioFloorHoleArea(pZone.Polyhedron)
                    fFloorUnusedRatioForSurfacePart = pFace.GetRatioFloorUnusedArea(pZone.Polyhedron)
                    pSurfacePart.SurfacePartFaceData.FloorHoleAreaSurfacePart = _
                        fFloorHoleRatioForSurfacePart * sigAreaSurfacePart
                    pSurfacePart.SurfacePartFaceData.FloorUnusedAreaSurfacePart = _
                        fFloorUnusedRatioForSurfacePart * sigAreaSurfacePart

                    pSurfacePart.ExternalConstructionName = Me.ExternalConstructionName
                    pSurfacePart.InternalConstructionName = Me.InternalConstructionName
                Next
            End If

            Me.UpdateSurfacePartPolyForAllSurfaceParts()
        End If
    End Sub
    ''' <summary>
    ''' Leaves empty Lines and Parts lists in place, so later loops over them still work.
    ''' </summary>
    Public Sub RemoveAllSurfacePartsAndLines()
        CleanUpLines(True)
        CleanUpParts(True)
    End Sub
    ''' <summary>
    ''' Linear search for a non-null part with that number. Returns False when Parts is Nothing or
    ''' empty.
    ''' </summary>
    Private Function PartNumberExists(ByVal pPartNumber As Integer) _
                     As Boolean
        Dim pRetPartNumberExists As Boolean = False
        If (Me.Parts IsNot Nothing) AndAlso _
           (Me.Parts.Count() > 0) Then

            Dim pSurfacePart As clsSurfacePart
            For i As Integer = 0 To Me.Parts.Count() - 1
                pSurfacePart = CType(Me.Parts(i), clsSurfacePart)
                If (pSurfacePart IsNot Nothing) AndAlso _
                   (pSurfacePart.PartNumber = pPartNumber) Then
                    pRetPartNumberExists = True
                    Exit For
                End If
            Next
        End If
        Return pRetPartNumberExists
    End Function
    ''' <summary>
    ''' Returns the first part with the given number, or Nothing when there is none or Parts is
    ''' Nothing.
    ''' </summary>
    Public Function PartForPartNumber(ByVal pPartNumber As Integer) _
                                      As clsSurfacePart
        Dim pRetSurfacePart As clsSurfacePart = Nothing
        If (Me.Parts IsNot Nothing) AndAlso _
           (Me.Parts.Count() > 0) Then

            Dim pSurfacePart As clsSurfacePart
            For i As Integer = 0 To Me.Parts.Count() - 1
                pSurfacePart = CType(Me.Parts(i), clsSurfacePart)
                If (pSurfacePart IsNot Nothing) AndAlso _
                   (pSurfacePart.PartNumber = pPartNumber) Then
                    pRetSurfacePart = pSurfacePart
                    Exit For
                End If
            Next
        End If
        Return pRetSurfacePart
    End Function
    ''' <summary>
    ''' Part numbers 1 and 2 are the ones the separation-line split assigns.
    ''' </summary>
    Public ReadOnly Property Part1Exists() As Boolean
        Get
            Dim pPart1Exists As Boolean = False
            pPart1Exists = Me.PartNumberExists(1)
            Return pPart1Exists
        End Get
    End Property
    Public ReadOnly Property Part2Exists() As Boolean
        Get
            Dim pPart2Exists As Boolean = False
            pPart2Exists = Me.PartNumberExists(2)
            Return pPart2Exists
        End Get
    End Property
    ''' <summary>
    ''' Renames an external construction on the surface and on every part. Only non-empty names
    ''' equal to pOldName change, so an empty name is never turned into pNewName even when pOldName
    ''' is empty.
    ''' </summary>
    Public Sub HandleRenamingConstructionsExternal(ByVal pOldName As String, _
                                                   ByVal pNewName As String)
        'change top level
        If (Me.ExternalConstructionName IsNot Nothing) AndAlso _
           (Not Me.ExternalConstructionName = "") AndAlso _
           (Me.ExternalConstructionName = pOldName) Then
            Me.ExternalConstructionName = pNewName
        End If
        'change parts
        Dim pSurfacePart As clsSurfacePart
        For i As Integer = 0 To Me.Parts.Count() - 1
            pSurfacePart = CType(Me.Parts(i), clsSurfacePart)
            If (pSurfacePart.ExternalConstructionName IsNot Nothing) AndAlso _
                (Not pSurfacePart.ExternalConstructionName = "") AndAlso _
                (pSurfacePart.ExternalConstructionName = pOldName) Then
                pSurfacePart.ExternalConstructionName = pNewName
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same rule as the external rename, applied to internal construction names.
    ''' </summary>
    Public Sub HandleRenamingConstructionsInternal(ByVal pOldName As String, _
                                                   ByVal pNewName As String)
        'change top level
        If (Me.InternalConstructionName IsNot Nothing) AndAlso _
           (Not Me.InternalConstructionName = "") AndAlso _
           (Me.InternalConstructionName = pOldName) Then
            Me.InternalConstructionName = pNewName
        End If
        'change parts
        Dim pSurfacePart As clsSurfacePart
        For i As Integer = 0 To Me.Parts.Count() - 1
            pSurfacePart = CType(Me.Parts(i), clsSurfacePart)
            If (pSurfacePart.InternalConstructionName IsNot Nothing) AndAlso _
                (Not pSurfacePart.InternalConstructionName = "") AndAlso _
                (pSurfacePart.InternalConstructionName = pOldName) Then
                pSurfacePart.InternalConstructionName = pNewName
            End If
        Next
    End Sub
    ''' <summary>
    ''' Blanks the construction names on the surface and on every part at once.
    ''' </summary>
    Public Sub ResetConstructionsToDefaultAll()
        Me.ExternalConstructionName = ""
        Me.InternalConstructionName = ""
        'reset parts
        Dim pSurfacePart As clsSurfacePart
        For i As Integer = 0 To Me.Parts.Count() - 1
            pSurfacePart = CType(Me.Parts(i), clsSurfacePart)
            pSurfacePart.ExternalConstructionName = ""
            pSurfacePart.InternalConstructionName = ""
        Next
    End Sub
    ''' <summary>
    ''' For every part, each whole-surface adjacency is copied into a new adjacency clipped to the
    ''' part's outline. Only copies whose resulting area is greater than 0 are kept. The part's 2D
    ''' outline relative to the surface is refreshed first, since the clipping uses it.
    ''' </summary>
    Public Sub DistributeAdjacenciesToParts(ByVal pZone As clsZone, _
                                            ByVal pFace As clsFace, _
                                            ByVal pFaceIndex As Integer)
        Dim pSurfacePart As clsSurfacePart
        Dim pAdjacencyForThisSurface As clsAdjacency
        Dim pAdjacencyForSurfacePart As clsAdjacency

        For iSurfacePart As Integer = 0 To Me.Parts.Count - 1
            pSurfacePart = CType(Me.Parts(iSurfacePart), clsSurfacePart)
            ' Refreshes the part's 2D outline relative to the surface, which the
            ' Set...AdjacencyForSurfacePart calls read.
            pSurfacePart.ConvertPartTo3DAndTo2DWithRepectToSurface(pZone, _
                                                                   pFaceIndex, _
                                                                   pFace, _
                                                                   Me)
            pSurfacePart.ResetAdjacencies()
            For iAdjacencyThisSurface As Integer = 0 To Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.Count() - 1
                '1st step: get the Adjacency as defined in the surface
                pAdjacencyForThisSurface = Me.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.Item(iAdjacencyThisSurface)

                '2nd step: make a new Adjacency
                pAdjacencyForSurfacePart = New clsAdjacency
                ' The copy keeps the surface and zone identities of the original but starts with
                ' no area or geometry, and records which part it belongs to.
                pAdjacencyForSurfacePart.AdjacentSurfaceNumber = pAdjacencyForThisSurface.AdjacentSurfaceNumber
                pAdjacencyForSurfacePart.AdjacentZoneName = pAdjacencyForThisSurface.AdjacentZoneName
                pAdjacencyForSurfacePart.AreaInMetres = 0
                pAdjacencyForSurfacePart.MaterialAdjacencyGpcPolygon = New Polygon
                pAdjacencyForSurfacePart.AreaPolygons2D.Clear()
                pAdjacencyForSurfacePart.ThisSurfaceNumber = pAdjacencyForThisSurface.ThisSurfaceNumber
                pAdjacencyForSurfacePart.ThisZoneName = pAdjacencyForThisSurface.ThisZoneName
                ' Each copy takes the current global counter as its ID and the counter is then
                ' incremented, so IDs stay distinct across parts and calls.
                pAdjacencyForSurfacePart.UniqueID = g_GlobalAdjacencyNumberID
                pAdjacencyForSurfacePart.ThisSurfacePartNumber = pSurfacePart.PartNumber

                g_GlobalAdjacencyNumberID += 1

                '3rd step: set the non material or material adjacency and save the area in metres
                If (Not pAdjacencyForThisSurface.IsMaterialAdjacency) Then
                    ' Non-material adjacencies carry 2D area polygons and material ones carry a
                    ' GPC polygon. Each kind is clipped to the part by its own method.
                    Me.SetNonMaterialAdjacencyForSurfacePart(pZone, _
                                                             pFace, _
                                                             pFaceIndex, _
                                                             pSurfacePart, _
                                                             pAdjacencyForThisSurface, _
                                                             pAdjacencyForSurfacePart, _
                                                             True)
                Else
                    Me.SetMaterialAdjacencyForSurfacePart(pZone, _
                                                             pFace, _
                                                             pFaceIndex, _
                                                             pSurfacePart, _
                                                             pAdjacencyForThisSurface, _
                                                             pAdjacencyForSurfacePart, _
                                                             True)
                End If

                '4th step: add only if the area is bigger than zero
                If (pAdjacencyForSurfacePart.AreaInMetres > 0) Then
                    ' Adjacencies that do not reach this part (area 0) are left out of the part's
                    ' list.
                    pSurfacePart.AdjacenciesForThisSurfacePart.Add(pAdjacencyForSurfacePart)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Intersects every 2D area polygon of the whole-surface adjacency with every 2D polygon of the
    ''' part. Each resulting contour is stored on the part's adjacency, and its area is summed in
    ''' square metres when pOverwriteAreaInMetres is True.
    ''' </summary>
    Public Shared Sub SetNonMaterialAdjacencyForSurfacePart(ByVal pZone As clsZone, _
                                                   ByVal pFace As clsFace, _
                                                   ByVal pFaceIndex As Integer, _
                                                   ByVal pPart As clsSurfacePart, _
                                                   ByVal pAdjacencyWholeSurface As clsAdjacency, _
                                                   ByVal pAdjacencyForSurfacePart As clsAdjacency, _
                                                   ByVal pOverwriteAreaInMetres As Boolean)
        pAdjacencyForSurfacePart.AreaPolygons2D.Clear()
        ' With False the existing AreaInMetres is kept and only the polygons are rebuilt.
        If (pOverwriteAreaInMetres) Then
            pAdjacencyForSurfacePart.AreaInMetres = 0
        End If

        Dim pAdjacencyWholeSurfaceAreaPolygon2D As PointF()
        Dim pPartPolygonVertex2DWithRespectToSurface As PointF()
        Dim pVertexList1 As VertexList
        Dim pVertexList2 As VertexList
        Dim pPolygon1 As Polygon
        Dim pPolygon2 As Polygon
        Dim pPolygon3 As Polygon

        ' The nested loops cover every pair of (adjacency polygon, part polygon). Two area
        ' polygons crossing one part polygon can yield two or more contours.
        For i As Integer = 0 To pAdjacencyWholeSurface.AreaPolygons2D.Count - 1
            pAdjacencyWholeSurfaceAreaPolygon2D = _
                CType(pAdjacencyWholeSurface.AreaPolygons2D(i), PointF())
            pVertexList1 = New VertexList(pAdjacencyWholeSurfaceAreaPolygon2D)
            pPolygon1 = New Polygon
            pPolygon1.AddContour(pVertexList1, False)
            For j As Integer = 0 To pPart.PolygonVertex2DListWithRespectToSurface.Count - 1
                pPartPolygonVertex2DWithRespectToSurface = _
                    CType(pPart.PolygonVertex2DListWithRespectToSurface(j), PointF())
                pVertexList2 = New VertexList(pPartPolygonVertex2DWithRespectToSurface)
                pPolygon2 = New Polygon
                pPolygon2.AddContour(pVertexList2, False)
                ' Each contour's area is computed in abstract units and converted to square metres
                ' before it is added.
                pPolygon3 = pPolygon2.Clip(GpcOperation.Intersection, pPolygon1)
                If (pPolygon3.NofContours() > 0) Then
                    Dim pVertexList3 As VertexList
                    Dim pPoints() As PointF
                    Dim sigAreaAbstractSquared As Single
                    Dim sigAreaMetresSquared As Single
                    For q As Integer = 0 To pPolygon3.NofContours - 1
                        pVertexList3 = pPolygon3.Contour(q)
                        pPoints = pVertexList3.ToPoints()

                        pAdjacencyForSurfacePart.AreaPolygons2D.Add(pPoints)

                        sigAreaAbstractSquared = GetGeneralArea(pPoints)
                        sigAreaMetresSquared = ConvertAbstractSquaredToMetresSquared(sigAreaAbstractSquared)
                        If (pOverwriteAreaInMetres) Then
                            pAdjacencyForSurfacePart.AreaInMetres += sigAreaMetresSquared
                        End If
                    Next
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Clips the whole-surface material adjacency polygon to each of the part's polygons and unions
    ''' the results into one polygon. Its area becomes the part adjacency's AreaInMetres, and a
    ''' clone of it is stored.
    ''' </summary>
    Public Sub SetMaterialAdjacencyForSurfacePart(ByVal pZone As clsZone, _
                                                  ByVal pFace As clsFace, _
                                                  ByVal pFaceIndex As Integer, _
                                                  ByVal pPart As clsSurfacePart, _
                                                  ByVal pAdjacencyWholeSurface As clsAdjacency, _
                                                  ByVal pAdjacencyForSurfacePart As clsAdjacency, _
                                                  ByVal pOverwriteAreaInMetres As Boolean)
        Dim pPolygon5 As Polygon = New Polygon

        Dim pPartPolygonVertex2DWithRespectToSurface() As PointF
        Dim pVertexList As VertexList
        Dim pPolygon1 As Polygon
        Dim pPolygon2 As Polygon
        Dim pPolygon3 As Polygon
        For j As Integer = 0 To pPart.PolygonVertex2DListWithRespectToSurface.Count - 1
            pPartPolygonVertex2DWithRespectToSurface = _
                CType(pPart.PolygonVertex2DListWithRespectToSurface(j), PointF())
            pVertexList = New VertexList(pPartPolygonVertex2DWithRespectToSurface)
            pPolygon1 = New Polygon
            pPolygon1.AddContour(pVertexList, False)
            pPolygon2 = pAdjacencyWholeSurface.MaterialAdjacencyGpcPolygon
            ' An empty material polygon gives an empty intersection, so the part's adjacency ends
            ' with area 0 and is dropped by DistributeAdjacenciesToParts.
            If (pPolygon2.NofContours > 0) Then
                pPolygon3 = pPolygon2.Clip(GpcOperation.Intersection, pPolygon1)
            Else
                pPolygon3 = New Polygon
            End If

            ' The first non-empty result is cloned as the start, and later results are unioned in,
            ' so overlapping pieces are not counted twice.
            If (pPolygon5.NofContours = 0) Then
                pPolygon5 = pPolygon3.Clone
            Else
                pPolygon5 = pPolygon5.Clip(GpcOperation.Union, pPolygon3)
            End If
        Next

        If (pOverwriteAreaInMetres) Then
            ' The GPC area is in abstract units and is divided by ABSTRACT_SPACE_SCALING_M2 to
            ' give square metres.
            pAdjacencyForSurfacePart.AreaInMetres = CType(pPolygon5.GetArea / basConst.ABSTRACT_SPACE_SCALING_M2, Single)
        End If
        pAdjacencyForSurfacePart.MaterialAdjacencyGpcPolygon = pPolygon5.Clone
    End Sub
    ''' <summary>
    ''' Rebuilds each part's openings from the whole-surface openings. Each one is cloned with a
    ''' fresh ID linked back to its source, named per part, clipped or scaled to the part, and kept
    ''' only when its area exceeds 0.001. Aspect ratios come from the part's previous copies, or
    ''' from pListPrevOpeningAspectRatio when one is given.
    ''' </summary>
    Public Sub DistributeOpeningsToParts(ByVal pZone As clsZone, _
                                         ByVal pFace As clsFace, _
                                         ByVal pFaceIndex As Integer, _
                                         Optional ByVal pListPrevOpeningAspectRatio As clsSurfacePartNumberWindowAspectRatioDataList = Nothing)
        Dim pPolyhedron As clsPolyhedron = pZone.Polyhedron

        Dim fSurfaceArea As Single
        fSurfaceArea = pFace.GetAreaInMetres(pPolyhedron)

        Dim pSurfacePart As clsSurfacePart
        Dim mcOpeningArrayList As ArrayList

        Dim iWindowCount As Integer
        Dim iDoorCount As Integer
        Dim pOpening As clsOpening
        Dim pOpeningD As clsOpening
        Dim pOpeningP As clsPolygonOpening
        Dim sigPartArea As Single
        Dim sigOpeningArea As Single
        Dim bUseDefault As Boolean
        Dim sigRatio As Single

        For i As Integer = 0 To Me.Parts.Count - 1
            pSurfacePart = CType(Me.Parts(i), clsSurfacePart)
            mcOpeningArrayList = New ArrayList
            ' Numbering restarts for each part, so names read "Window 1 on Part 2", "Door 1 on
            ' Part 2" and so on.
            iWindowCount = 1
            iDoorCount = 1

            For iM As Integer = 0 To Me.Openings.Count - 1
                pOpeningD = CType(Me.Openings(iM), clsOpening)
                pOpeningP = CType(pOpeningD.OpeningPolygon, clsPolygonOpening)
                sigOpeningArea = pOpeningD.GetArea()

                ' The source's link is set to -1, marking it as a whole-surface opening. The clone
                ' gets a new ID and records the source's ID, which is the link
                ' GetOpeningsOnSurfacePartsBasedOnOpening follows.
                pOpening = CloneOpening(g_MainForm.Transforms, pOpeningD, pFace.FaceType)
                pOpeningD.UniqueIDFromWholeSurfaceBase = -1

                pOpening.UniqueID = UNIQUEID_GetNext_OPENING()
                pOpening.UniqueIDFromWholeSurfaceBase = pOpeningD.UniqueID

                bUseDefault = True
                sigRatio = 0
                ' Without a list, the aspect settings come from the part's current copies of this
                ' source opening, read before the part's openings are replaced at the end. If
                ' several copies match, the last one wins. With no match the default (use default,
                ' ratio 0) stays.
                If (pListPrevOpeningAspectRatio Is Nothing) Then
                    'get the prev openingRatio
                    Dim pPrevOpening As clsOpening = Nothing
                    Dim pSurfacePartOpeningTupleList As clsSurfacePartOpeningTupleList
                    pSurfacePartOpeningTupleList = pSurfacePart.GetOpeningsOnSurfacePartsBasedOnOpening(pOpeningD)
                    For iSP As Integer = 0 To pSurfacePartOpeningTupleList.Count() - 1
                        Dim pOpeningSP As clsOpening
                        pOpeningSP = CType(pSurfacePartOpeningTupleList.Item(iSP).Opening, clsOpening)
                        If (pOpeningSP.UniqueIDFromWholeSurfaceBase = pOpeningD.UniqueID) Then
                            pPrevOpening = pOpeningSP
                            bUseDefault = pPrevOpening.AspectRatioUseDefault
                            sigRatio = pPrevOpening.AspectRatioUserInput
                        End If
                    Next iSP
                Else
                    Dim pTempAspect As clsSurfacePartNumberWindowAspectRatioData = Nothing
                    Dim pTempAspect2 As clsSurfacePartNumberWindowAspectRatioData = Nothing
                    ' With a list, entries are matched on part number and source opening ID; the
                    ' last match wins.
                    For iR As Integer = 0 To pListPrevOpeningAspectRatio.Count - 1
                        pTempAspect = pListPrevOpeningAspectRatio.Item(iR)
                        If (pTempAspect.PartNumber = pSurfacePart.PartNumber And _
                            pTempAspect.OpeningUniqueIDFromWholeSurfaceBase = pOpeningD.UniqueID) Then
                            pTempAspect2 = pTempAspect
                            bUseDefault = pTempAspect2.OpeningAspectRatioUseDefault
                            sigRatio = pTempAspect2.OpeningAspectRatioUserInput
                        End If
                    Next iR
                End If

                pOpening.AspectRatioUseDefault = bUseDefault
                pOpening.AspectRatioUserInput = sigRatio

                Select Case (pOpeningD.OpeningType)
                    Case clsOpening.eOpeningType.Window
                        pOpening.NameOfOpeningOnPart = "Window " & iWindowCount & " on Part " & pSurfacePart.PartNumber
                        iWindowCount += 1
                    Case clsOpening.eOpeningType.Door
                        pOpening.NameOfOpeningOnPart = "Door " & iDoorCount & " on Part " & pSurfacePart.PartNumber
                        iDoorCount += 1
                End Select

                ' An ordinary opening is clipped to the part's outline, so an opening straddling
                ' the separation line is split between the parts. An opening with no contour gives
                ' an empty polygon.
                If Not pOpening.IsOverrideWindow() Then
                    Dim pPointF() As PointF = pOpeningP.GraphicsPathAbstract.PathPoints
                    Dim pVertexList As GpcWrapper.VertexList
                    pVertexList = New GpcWrapper.VertexList(pPointF)
                    Dim pPolygonA As GpcWrapper.Polygon
                    pPolygonA = New GpcWrapper.Polygon
                    pPolygonA.AddContour(pVertexList, False)
                    Dim pPolygonB As GpcWrapper.Polygon
                    pPolygonB = New GpcWrapper.Polygon(pSurfacePart.Path)
                    Dim pPolygonC As GpcWrapper.Polygon
                    If (pPolygonA.NofContours > 0) Then
                        pPolygonC = pPolygonA.Clip(GpcWrapper.GpcOperation.Intersection, pPolygonB)
                    Else
                        pPolygonC = New GpcWrapper.Polygon
                    End If
                    pOpening.SetOpeningToPartMode(pPolygonC)
                    pPolygonC = Nothing
                Else
                    ' An override window is sized from the glazing setting. Percentage gives
                    ' percent/100, SurfaceArea gives the glazing area divided by the face area,
                    ' and any other value leaves a ratio of 1.
                    Dim fGlazingRatio As Single = 1
                    Select Case GlazingOverride
                        Case eGlazingOverride.Percentage
                            fGlazingRatio = GlazingPercentage / 100
                        Case eGlazingOverride.SurfaceArea
                            fGlazingRatio = Div(GlazingSurfaceArea, fSurfaceArea)
                    End Select
                    Dim fPartAreaM As Single = pSurfacePart.GetAreaInMetres() * fGlazingRatio
                    If (fPartAreaM > 0) Then
                        Using pMatrix As Drawing2D.Matrix = New Drawing2D.Matrix
                            Using pGraphicsPath As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath(pSurfacePart.Path.PathPoints, pSurfacePart.Path.PathTypes)
                                'scale the matrix from 1 to no of percentage
                                fGlazingRatio = CType(Math.Sqrt(fGlazingRatio), Single)
                                ' The part outline is scaled by the square root of the ratio in
                                ' both directions, so its area scales by the ratio: 36% gives a
                                ' factor of 0.6, and 0.6 × 0.6 = 0.36. Matrix.Scale scales about
                                ' the coordinate origin.
                                pMatrix.Scale(fGlazingRatio, fGlazingRatio)
                                pGraphicsPath.Transform(pMatrix)

                                Dim pPolygonA As GpcWrapper.Polygon
                                pPolygonA = New GpcWrapper.Polygon(pGraphicsPath)

                                pOpening.SetOpeningToPartModeOverrideWindow(pPolygonA, fPartAreaM, pSurfacePart.SurfacePartFaceData.GlazingAspectRatio)
                            End Using
                        End Using
                    End If
                End If

                sigPartArea = pOpening.GetArea()
                ' Openings smaller than 0.001 are treated as not on this part. A kept opening has
                ' its thermal bridge lengths scaled by part area over source area; for example
                ' with 1 of 4 on the part, a length of 10 becomes 2.5.
                If (sigPartArea > CType(0.001, Single)) Then
                    'Create window extrabridges in part window
                    For p As Integer = 0 To pOpening.ExtraThermalBridgeSettingsArraylist.Count() - 1
                        Dim pExtraThermalBridgeSetting As clsExtraThermalBridgeSetting _
                        = CType(pOpening.ExtraThermalBridgeSettingsArraylist(p), clsExtraThermalBridgeSetting)
                        'Ratio of new partarea to whole surface area remultiplied with original length
                        pExtraThermalBridgeSetting.Length *= Div(sigPartArea, sigOpeningArea)
                    Next
                    mcOpeningArrayList.Add(pOpening)
                End If
            Next

            ' The part's openings are replaced as a whole, after the aspect-ratio lookup above has
            ' read the old ones.
            pSurfacePart.CleanUpOpeningsForThisSurfacePart(True)
            pSurfacePart.OpeningsForThisSurfacePart.AddRange(mcOpeningArrayList)
        Next
    End Sub

    ''' <summary>
    ''' Gives each part its own clone of the surface's collector. The clone is clipped to the part,
    ''' or scaled when it is an override, and kept only when its area exceeds 0.001.
    ''' </summary>
    Public Sub DistributeTSCOnSurfaceToParts(ByVal pZone As clsZone, _
                                             ByVal pFace As clsFace, _
                                             ByVal pFaceIndex As Integer)
        Dim pPolyhedron As clsPolyhedron = pZone.Polyhedron

        Dim fSurfaceArea As Single
        fSurfaceArea = pFace.GetAreaInMetres(pPolyhedron)

        Dim pSurfacePart As clsSurfacePart
        Dim pTSCOnSurfaceWholeSurface As clsTSCOnSurface
        Dim pPolygonTSCOnSurface As clsPolygonTSCOnSurface
        Dim sigPartArea As Single

        For i As Integer = 0 To Me.Parts.Count - 1
            pSurfacePart = CType(Me.Parts(i), clsSurfacePart)
            ' Each part's collector is cleared first, so when the surface has none, or the part's
            ' piece is too small, the part ends up without one.
            pSurfacePart.CleanUpTSCOnSurfaceForThisSurfacePart()

            If (Me.TSCOnSurface IsNot Nothing) Then
                pPolygonTSCOnSurface = CType(Me.TSCOnSurface.TSCOnSurfacePolygon, clsPolygonTSCOnSurface)

                pTSCOnSurfaceWholeSurface = CloneTSCOnSurface(g_MainForm.Transforms, Me.TSCOnSurface)

                pTSCOnSurfaceWholeSurface.NameOfTSCOnSurfaceOnPart = "Solar Collector on Part " & pSurfacePart.PartNumber

                ' The clipping and scaling follow the opening case. A non-override collector is
                ' intersected with the part outline. An override is the part outline scaled by the
                ' square root of the collector ratio, from the percentage or the area over the
                ' face area.
                If Not pTSCOnSurfaceWholeSurface.IsOverrideTSC Then
                    Dim pPointF() As PointF = pPolygonTSCOnSurface.GraphicsPathAbstract.PathPoints
                    Dim pVertexList As GpcWrapper.VertexList
                    pVertexList = New GpcWrapper.VertexList(pPointF)
                    Dim pPolygonA As GpcWrapper.Polygon
                    pPolygonA = New GpcWrapper.Polygon
                    pPolygonA.AddContour(pVertexList, False)
                    Dim pPolygon As GpcWrapper.Polygon
                    pPolygon = New GpcWrapper.Polygon(pSurfacePart.Path)
                    Dim pPolygonC As GpcWrapper.Polygon
                    If (pPolygonA.NofContours > 0) Then
                        pPolygonC = pPolygonA.Clip(GpcOperation.Intersection, pPolygon)
                    Else
                        pPolygonC = New GpcWrapper.Polygon
                    End If
                    pTSCOnSurfaceWholeSurface.SetTSCOnSurfaceToPartMode(pPolygonC)
                    pPolygonC = Nothing
                Else
                    Dim fGlazingRatio As Single = 1
                    Select Case Me.TSCOnSurfaceOverride
                        Case eTSCOnSurfaceOverride.Percentage
                            fGlazingRatio = Me.TSCOnSurfacePercentage / 100
                        Case eTSCOnSurfaceOverride.SurfaceArea
                            fGlazingRatio = Div(Me.TSCOnSurfaceSurfaceArea, fSurfaceArea)
                    End Select
                    Dim fPartAreaM As Single = pSurfacePart.GetAreaInMetres() * fGlazingRatio
                    If (fPartAreaM > 0) Then
                        Using pMatrix As Drawing2D.Matrix = New Drawing2D.Matrix
                            Using pGraphicsPath As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath(pSurfacePart.Path.PathPoints, pSurfacePart.Path.PathTypes)

                                'scale the matrix from 1 to no of percentage
                                fGlazingRatio = CType(Math.Sqrt(fGlazingRatio), Single)
                                pMatrix.Scale(fGlazingRatio, fGlazingRatio)
                                pGraphicsPath.Transform(pMatrix)

                                Dim pPolygonA As GpcWrapper.Polygon
                                pPolygonA = New GpcWrapper.Polygon(pGraphicsPath)

                                pTSCOnSurfaceWholeSurface.SetTSCOnSurfaceToPartModeOverrideTSCOnSurface(pPolygonA, fPartAreaM)
                            End Using

                        End Using
                    End If
                End If

                sigPartArea = pTSCOnSurfaceWholeSurface.GetArea()
                ' Pieces of 0.001 or less are discarded, the same threshold openings use.
                If (sigPartArea > CType(0.001, Single)) Then
                    pSurfacePart.TSCOnSurfaceForThisSurfacePart = pTSCOnSurfaceWholeSurface
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Gives each part the Clone results of the surface's extra thermal bridge settings, with
    ''' lengths scaled by part area over face area. Example: 10 with a 6 m² part of a 15 m² face
    ''' becomes 4.
    ''' </summary>
    Public Sub DistributeSurfaceExtraThermalBridgeSettingsToSurfaceParts(ByVal pZone As clsZone, _
                                         ByVal pFace As clsFace, _
                                         ByVal pFaceIndex As Integer)
        Dim pPolyhedron As clsPolyhedron = pZone.Polyhedron
        Dim fSurfaceArea As Single
        fSurfaceArea = pFace.GetAreaInMetres(pPolyhedron)

        Dim pSurfacePart As clsSurfacePart
        Dim mcOpeningArrayList As ArrayList
        Dim pSurfacePartArea As Single

        For i As Integer = 0 To Me.Parts.Count - 1
            pSurfacePart = CType(Me.Parts(i), clsSurfacePart)
            pSurfacePartArea = pSurfacePart.GetAreaInMetres()
            mcOpeningArrayList = Me.GetClonedExtraThermalBridgeSettings()

            Dim pExtraThermalBridgeSetting As clsExtraThermalBridgeSetting
            Dim lenghtExtraThermalBridgeSetting As Single
            For ii As Integer = 0 To mcOpeningArrayList.Count() - 1
                pExtraThermalBridgeSetting = CType(mcOpeningArrayList(ii), clsExtraThermalBridgeSetting)
                lenghtExtraThermalBridgeSetting = pExtraThermalBridgeSetting.Length
                ' Each part gets its own cloned list, and the scaling is applied to that list.
                pExtraThermalBridgeSetting.Length = lenghtExtraThermalBridgeSetting * Div(pSurfacePartArea, fSurfaceArea)
            Next
            pSurfacePart.ExtraThermalBridgeSettingsArraylistForThisSurfacePart = mcOpeningArrayList
        Next
    End Sub
#Region "Define Instance Variables"
    ''' <summary>
    ''' Whole-surface openings. When an override window exists it is at index 0.
    ''' </summary>
    Private m_Openings As ArrayList
    ''' <summary>
    ''' 1-based index into m_Openings; 0 means no selection.
    ''' </summary>
    Private m_iSelectedOpening As Integer
    Private m_GlassType As String
    ''' <summary>
    ''' Chooses how an override window is sized: DistributeOpeningsToParts reads Percentage and
    ''' SurfaceArea, and UpdateOverrideWindow writes Percentage or DoNotOverride.
    ''' </summary>
    Private m_GlazingOverride As eGlazingOverride
    Private m_GlazingPercentage As Single
    Private m_GlazingSurfaceArea As Single
    Private m_GlazingAspectRatio As Double

    Private m_TSCOnSurface As clsTSCOnSurface
    Private m_TSCOnSurfaceSelected As clsTSCOnSurface
    Private m_TSCType As String
    ''' <summary>
    ''' Typed as eGlazingOverride while the public property exposes eTSCOnSurfaceOverride; values
    ''' pass between them as their underlying numbers.
    ''' </summary>
    Private m_TSCOnSurfaceOverride As eGlazingOverride
    Private m_TSCOnSurfacePercentage As Single
    Private m_TSCOnSurfaceSurfaceArea As Single

    'Construction
    Private m_ExternalConstructionName As String
    Private m_InternalConstructionName As String

    ''' <summary>
    ''' Whole-surface extra thermal bridge settings, copied to parts with scaled lengths by
    ''' DistributeSurfaceExtraThermalBridgeSettingsToSurfaceParts.
    ''' </summary>
    Private m_ExtraThermalBridgeSettingsArraylist As ArrayList

    ''' <summary>
    ''' Bounding box of the surface in its 2D space. The separation-line split and CenterX/CenterY
    ''' read it, UpdateBounds fills it, and it is serialized.
    ''' </summary>
    Public MinX As Single
    Public MaxX As Single
    Public MinY As Single
    Public MaxY As Single

    ''' <summary>
    ''' Separation lines (clsSurfaceSeperationLine); their segments are rebuilt by
    ''' CreateLineSegments.
    ''' </summary>
    Public Lines As ArrayList
    ''' <summary>
    ''' Surface parts (clsSurfacePart); the separation-line split numbers them 1 and 2.
    ''' </summary>
    Public Parts As ArrayList
    ''' <summary>
    ''' How the current parts were made; SeperationLine is set by MakePartsSeperationLine, and
    ''' UNDEFINED is the default.
    ''' </summary>
    Public PartsCreationMode As ePartsCreationMode
    Public Enum ePartsCreationMode
        UNDEFINED = 0
        SeperationLine = 1
    End Enum

    ''' <summary>
    ''' Whole-surface adjacencies; Serialize stores only their non-adjacency data, and
    ''' DistributeAdjacenciesToParts copies them onto the parts.
    ''' </summary>
    Public AdjacenciesForThisSurfaceFromZoneNotSavedExtra As clsAdjacencyList

    'Base Surface
    Public SurfacePolyOrientation As Polygon.ePolygonOrientation
    ''' <summary>
    ''' 2D polygon of the whole surface, rebuilt by UpdateSurfacePoly. Non-wall faces take their
    ''' orientation from it.
    ''' </summary>
    Public SurfacePoly As Polygon

#End Region
End Class
#End Region
