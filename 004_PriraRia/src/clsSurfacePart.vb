' Holds one polygonal region of a parent surface as a GraphicsPath in abstract 2D coordinates,
' together with its adjacencies, openings, extra thermal bridge settings, face data and an
' optional TSC object. Assigning Path rebuilds SurfacePartPoly, forces every contour to be a
' non-hole, and passes that polygon to the adjacency list, so geometry and adjacencies change
' together. ConvertPartTo3DAndTo2DWithRepectToSurface maps each path contour through the face into
' 3D and then into surface-relative 2D lists, which Serialize writes out with everything else.
' Serialize and Deserialize must keep the same field order, and Deserialize skips some blocks for
' lower values of g_VersionNumber. CleanUp cleans up the child objects and sets the collections to
' Nothing.
Imports PriraRia.GpcWrapper
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports PriraRia.CHECKLIBRARY

''' <summary>
''' Implements IDisposable for the GraphicsPath it owns. It implements the construction-names
''' interface by forwarding both names to SurfacePartFaceData.
''' </summary>
Public Class clsSurfacePart
    Implements System.IDisposable
    Implements IExternalInternalConstructionNames


    ''' <summary>
    ''' Set only by the constructors and cleared by CleanUp; PartBitmap reads its PartsCreationMode,
    ''' so it must not be Nothing when that property is used.
    ''' </summary>
    Private m_Parent As clsSurface = Nothing
    ''' <summary>
    ''' Stays -1 unless the three-argument constructor or Deserialize sets it; Name formats it and
    ''' GetOpeningAspectRatioDataOnSurfaceParts copies it into each record.
    ''' </summary>
    Private m_PartNumber As Integer = -1
    ''' <summary>
    ''' Backing field for Path, holding the outline in abstract (unscaled) units; it is disposed by
    ''' Dispose and by CleanUpPath.
    ''' </summary>
    Private m_Path As New System.Drawing.Drawing2D.GraphicsPath()
    ''' <summary>
    ''' One ArrayList of cls3DCoord per path contour, in the same order as the contours; Serialize
    ''' writes it point by point through cls3DCoord.Serialize.
    ''' </summary>
    Public PolygonVertex3DList As New ArrayList
    ''' <summary>
    ''' Kept in step with PolygonVertex3DList: entry i holds the PointF array for contour i, in
    ''' coordinates relative to the surface; it is serialized as a single object graph.
    ''' </summary>
    Public PolygonVertex2DListWithRespectToSurface As New ArrayList
    Public AdjacenciesForThisSurfacePart As New clsAdjacencyList
    ''' <summary>
    ''' clsOpening items; each carries UniqueIDFromWholeSurfaceBase, which links it back to the
    ''' opening it came from on the whole surface.
    ''' </summary>
    Public OpeningsForThisSurfacePart As New ArrayList
    Public ExtraThermalBridgeSettingsArraylistForThisSurfacePart As New ArrayList 'of clsExtraThermalBridgeSetting
    ''' <summary>
    ''' Optional; Serialize writes a presence flag before its data so Deserialize knows whether to
    ''' read it.
    ''' </summary>
    Public TSCOnSurfaceForThisSurfacePart As clsTSCOnSurface = Nothing
    Public SurfacePartFaceData As New clsSurfacePartFaceData
    ''' <summary>
    ''' Keeps its default until UpdateSurfaceOrientation runs, or until Deserialize reads it from a
    ''' stream of version 56 or later.
    ''' </summary>
    Public SurfacePolyOrientation As Polygon.ePolygonOrientation = Polygon.ePolygonOrientation.x


    ''' <summary>
    ''' Rebuilt only by UpdateSurfacePartPoly, which the Path setter calls; changing the points of
    ''' the existing path object in place does not refresh it.
    ''' </summary>
    Public SurfacePartPoly As Polygon = New Polygon

    ' <summary>
    ' To detect redundant calls
    ' </summary>
    Private disposedValue As Boolean = False

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the first call does any work; the flag is set even when disposing is False, so a
        ' later call with True will not dispose the path.
        If Not Me.disposedValue Then
            If disposing Then
                ' Dispose managed resources.
                If Not (m_Path Is Nothing) Then
                    m_Path.Dispose()
                End If
                ' Free other state (managed objects).
                m_Path = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' No finalizer work remains after an explicit Dispose, so finalization is suppressed.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Divides the hole area stored in face data by the geometric area, e.g. 2 m² of holes on an 8
    ''' m² part gives 0.25; a part with no contours has area 0, so the Single division yields
    ''' infinity or NaN rather than an exception.
    ''' </summary>
    Public Function GetRatioFloorHoleAreaSurfacePart() As Single
        Dim pRatioFloorHoleAreaParents As Single = Me.SurfacePartFaceData.FloorHoleAreaSurfacePart / Me.GetAreaInMetres()
        Return pRatioFloorHoleAreaParents
    End Function

    ''' <summary>
    ''' Same calculation as the hole ratio, using the unused floor area; for example, 3 m² unused on
    ''' 12 m² gives 0.25.
    ''' </summary>
    Public Function GetRatioFloorUnusedAreaSurfacePart() As Single
        Dim pRatioFloorUnusedAreaSemantic As Single = Me.SurfacePartFaceData.FloorUnusedAreaSurfacePart / Me.GetAreaInMetres()
        Return pRatioFloorUnusedAreaSemantic
    End Function

    Public Sub AdjacentToReset()
        Me.AdjacenciesForThisSurfacePart.AdjacentToReset()
    End Sub

    Public Sub AdjacentToSetAreaInMetresOriginal()
        Me.AdjacenciesForThisSurfacePart.AdjacentToSetAreaInMetresOriginal()
    End Sub

    ''' <summary>
    ''' When the caller passes Nothing, a zone-name-keyed table is rebuilt from Layers on every
    ''' call; passing a prebuilt table avoids that cost when many parts are updated. The ByRef
    ''' argument is never reassigned, so the caller's variable is left unchanged.
    ''' </summary>
    Public Sub AdjacentToUpdate(ByRef pZoneHashTable As Hashtable, _
    ByVal pZone As clsZone, ByVal pFace As clsFace, ByVal pSurface As clsSurface)
        Dim pZoneHashTableLocal As Hashtable = Nothing
        If pZoneHashTable Is Nothing Then
            pZoneHashTableLocal = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            pZoneHashTableLocal = pZoneHashTable
        End If
        Me.AdjacenciesForThisSurfacePart.AdjacentToUpdateData(pZoneHashTableLocal, pZone, pFace, pSurface, Me)
    End Sub

    ''' <summary>
    ''' The getter returns the owned instance rather than a copy; the setter does not dispose the
    ''' previous path, so callers such as CleanUpPath dispose it first.
    ''' </summary>
    Public Property Path() As System.Drawing.Drawing2D.GraphicsPath
        Get
            Return m_Path
        End Get
        Set(ByVal Value As System.Drawing.Drawing2D.GraphicsPath)
            m_Path = Value
            UpdateSurfacePartPoly()
        End Set
    End Property

    ''' <summary>
    ''' Contours are all marked non-hole so the whole outline counts as filled area. The adjacency
    ''' list then receives this new polygon, which keeps the polygon data in the adjacencies in line
    ''' with Path.
    ''' </summary>
    Sub UpdateSurfacePartPoly()
        Me.SurfacePartPoly = New Polygon(Path)
        For index As Integer = 0 To SurfacePartPoly.NofContours - 1
            SurfacePartPoly.ContourIsHole(index) = False
        Next
        Me.AdjacenciesForThisSurfacePart.UpdateSurfaceOrSurfacePartPoly(SurfacePartPoly)
    End Sub

    ''' <summary>
    ''' Sets this part's orientation first, then pushes the same value to every opening on the part,
    ''' so the part and its openings share one orientation.
    ''' </summary>
    Public Sub UpdateSurfaceOrientation(ByVal pSurfaceOrientation As Polygon.ePolygonOrientation)
        Me.SurfacePolyOrientation = pSurfaceOrientation

        Dim pOpening As clsOpening = Nothing

        For pPartOpeningIndex As Integer = 0 To Me.OpeningsForThisSurfacePart.Count - 1
            pOpening = Me.OpeningsForThisSurfacePart.Item(pPartOpeningIndex)
            pOpening.UpdateSurfaceOrientation(pSurfaceOrientation)
        Next
    End Sub

    ''' <summary>
    ''' Uses the same Nothing-means-rebuild rule for the zone table as AdjacentToUpdate, then lets
    ''' the adjacency list reset its perimeter lengths.
    ''' </summary>
    Public Sub SetPerimeterLengthToDefaults(ByRef pZoneHashTable As Hashtable)
        Dim pZoneHashTableLocal As Hashtable = Nothing
        If pZoneHashTable Is Nothing Then
            pZoneHashTableLocal = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            pZoneHashTableLocal = pZoneHashTable
        End If
        Me.AdjacenciesForThisSurfacePart.SetPerimeterLengthToDefaults(pZoneHashTableLocal)
    End Sub

    ''' <summary>
    ''' The five perimeter sums start at zero and are passed to the adjacency list along with the
    ''' zone table; they are locals, so nothing outside this method reads them after the call.
    ''' </summary>
    Public Sub CalcPerimeterLengthDefaults(ByRef pZoneHashTable As Hashtable)
        Dim pSumOfFloorPerimeterInMOfSurfacePart As Single = 0
        Dim pSumOfExposedFloorPerimeterInMOfSurfacePart As Single = 0
        Dim pSumOfWallPerimeterInMOfSurfacePart As Single = 0
        Dim pSumOfExposedWallPerimeterInMOfSurfacePart As Single = 0
        Dim pSumOfRoofPerimeterInMOfSurfacePart As Single = 0

        Dim pZoneHashTableLocal As Hashtable = Nothing
        If pZoneHashTable Is Nothing Then
            pZoneHashTableLocal = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            pZoneHashTableLocal = pZoneHashTable
        End If

        AdjacenciesForThisSurfacePart.CalcPerimeterLengthDefaults(pZoneHashTableLocal, pSumOfFloorPerimeterInMOfSurfacePart, pSumOfExposedFloorPerimeterInMOfSurfacePart, pSumOfWallPerimeterInMOfSurfacePart, pSumOfExposedWallPerimeterInMOfSurfacePart, pSumOfRoofPerimeterInMOfSurfacePart)

    End Sub

    ''' <summary>
    ''' Returns a new list that is never Nothing; -1 is treated as "no whole-surface opening" and
    ''' gives an empty list. Each opening on this part whose whole-surface ID matches becomes a
    ''' (this part, opening) tuple, so several matches give several tuples.
    ''' </summary>
    Public Function GetOpeningsOnSurfacePartsBasedOnOpening(ByVal pUniqueIDOpeningWholeSurface As Long) As clsSurfacePartOpeningTupleList

        Dim pSurfacePartOpeningTupleList As New clsSurfacePartOpeningTupleList

        If pUniqueIDOpeningWholeSurface <> -1 Then
            Dim pOpeningOnSurfacePartOnSurfacePart As clsOpening = Nothing
            For pPartOpeningIndex As Integer = 0 To Me.OpeningsForThisSurfacePart.Count - 1
                pOpeningOnSurfacePartOnSurfacePart = CType(Me.OpeningsForThisSurfacePart.Item(pPartOpeningIndex), clsOpening)
                If pOpeningOnSurfacePartOnSurfacePart.UniqueIDFromWholeSurfaceBase = pUniqueIDOpeningWholeSurface Then
                    pSurfacePartOpeningTupleList.Add(New clsSurfacePartOpeningTuple(Me, pOpeningOnSurfacePartOnSurfacePart))
                End If
            Next
        End If

        Return pSurfacePartOpeningTupleList
    End Function

    ''' <summary>
    ''' Matches on the whole-surface opening's own UniqueID, which the openings on each part store
    ''' as UniqueIDFromWholeSurfaceBase.
    ''' </summary>
    Public Function GetOpeningsOnSurfacePartsBasedOnOpening(ByVal pOpeningWholeSurface As clsOpening) As clsSurfacePartOpeningTupleList
        Dim pSurfacePartOpeningTupleList As clsSurfacePartOpeningTupleList = GetOpeningsOnSurfacePartsBasedOnOpening(pOpeningWholeSurface.UniqueID)
        Return pSurfacePartOpeningTupleList
    End Function

    ''' <summary>
    ''' Builds one record per opening, in list order, carrying this part's number, the opening's own
    ''' ID and whole-surface ID, and its default-flag and user aspect ratio values.
    ''' </summary>
    Public Function GetOpeningAspectRatioDataOnSurfaceParts() As clsSurfacePartNumberWindowAspectRatioDataList
        Dim pSurfacePartWindowAspectRatio As New clsSurfacePartNumberWindowAspectRatioDataList

        Dim pOpeningOnSurfacePartOnSurfacePart As clsOpening = Nothing
        For pPartOpeningIndex As Integer = 0 To Me.OpeningsForThisSurfacePart.Count - 1
            pOpeningOnSurfacePartOnSurfacePart = CType(Me.OpeningsForThisSurfacePart.Item(pPartOpeningIndex), clsOpening)
            pSurfacePartWindowAspectRatio.Add(New clsSurfacePartNumberWindowAspectRatioData(Me.PartNumber, pOpeningOnSurfacePartOnSurfacePart.UniqueID, pOpeningOnSurfacePartOnSurfacePart.UniqueIDFromWholeSurfaceBase, pOpeningOnSurfacePartOnSurfacePart.AspectRatioUseDefault, pOpeningOnSurfacePartOnSurfacePart.AspectRatioUserInput))
        Next

        Return pSurfacePartWindowAspectRatio
    End Function

    ''' <summary>
    ''' Linear search that skips Nothing entries and stops at the first ID match; it returns Nothing
    ''' when no entry matches.
    ''' </summary>
    Public Function GetAdjacencyByAdjacencyUniqueID(ByVal pAdjacencyUniqueID As Long) As clsAdjacency
        Dim pAdjacency As clsAdjacency = Nothing
        Dim pSurfacePartAdjacencyLooped As clsAdjacency = Nothing
        For pAdjacencyIndex As Integer = 0 To Me.AdjacenciesForThisSurfacePart.Count - 1
            pSurfacePartAdjacencyLooped = Me.AdjacenciesForThisSurfacePart.Item(pAdjacencyIndex)
            If pSurfacePartAdjacencyLooped IsNot Nothing AndAlso pSurfacePartAdjacencyLooped.UniqueID = pAdjacencyUniqueID Then
                pAdjacency = pSurfacePartAdjacencyLooped
                Exit For
            End If
        Next
        Return pAdjacency
    End Function

    ''' <summary>
    ''' Drops the parent link, disposes the path, and sets the vertex lists to Nothing, then cleans
    ''' each child collection. Afterwards every collection field is Nothing, so methods that loop
    ''' over them cannot run until the fields are assigned again.
    ''' </summary>
    Public Sub CleanUp()
        m_Parent = Nothing
        Me.CleanUpPath()
        Me.PolygonVertex3DList = Nothing
        Me.PolygonVertex2DListWithRespectToSurface = Nothing
        Me.CleanUpAdjacenciesForThisSurfacePart()
        CleanUpOpeningsForThisSurfacePart()
        CleanUpExtraThermalBridgeSettingsArraylistForThisSurfacePart()
        CleanUpSurfacePartFaceData()
        CleanUpTSCOnSurfaceForThisSurfacePart()
    End Sub

    ' ------------------------------------------------------------------------------
    Public Sub CleanUpTSCOnSurfaceForThisSurfacePart()
        ' Lets the TSC object release its own state before the reference is dropped.
        If Me.TSCOnSurfaceForThisSurfacePart IsNot Nothing Then
            Me.TSCOnSurfaceForThisSurfacePart.CleanUp()
        End If
        Me.TSCOnSurfaceForThisSurfacePart = Nothing
    End Sub

    ' ------------------------------------------------------------------------------
    Public Sub CleanUpPath(Optional ByVal pCreateNewEmptyPath As Boolean = False)
        If Not (Me.Path Is Nothing) Then
            Me.Path.Dispose()
        End If
        Me.Path = Nothing

        If pCreateNewEmptyPath Then
            Me.Path = New System.Drawing.Drawing2D.GraphicsPath()
        End If
    End Sub

    ' ------------------------------------------------------------------------------
    Public Sub ResetAdjacencies()
        Dim pAdjacency As clsAdjacency = Nothing
        For pAdjacencyIndex As Integer = 0 To Me.AdjacenciesForThisSurfacePart.Count - 1
            pAdjacency = Me.AdjacenciesForThisSurfacePart.Item(pAdjacencyIndex)
            If pAdjacency IsNot Nothing Then
                pAdjacency.CleanUp()
            End If
        Next
        Me.AdjacenciesForThisSurfacePart.Clear()
    End Sub

    ' ------------------------------------------------------------------------------
    Private Sub CleanUpAdjacenciesForThisSurfacePart(Optional ByVal pCreateNewEmptyCollection As Boolean = False)
        If Me.AdjacenciesForThisSurfacePart IsNot Nothing Then
            Me.ResetAdjacencies()
        End If
        If pCreateNewEmptyCollection Then
            Me.AdjacenciesForThisSurfacePart = Nothing

        Else
            If Me.AdjacenciesForThisSurfacePart IsNot Nothing Then
                Me.AdjacenciesForThisSurfacePart.CleanUp()
            End If
            Me.AdjacenciesForThisSurfacePart = Nothing
        End If
    End Sub

    ' ------------------------------------------------------------------------------
    Public Sub CleanUpOpeningsForThisSurfacePart(Optional ByVal pCreateNewEmptyCollection As Boolean = False)
        ' Each opening releases its own state before the list is cleared; Nothing entries are
        ' skipped.
        If Me.OpeningsForThisSurfacePart IsNot Nothing Then

            Dim pOpening As clsOpening = Nothing
            For pOpeningIndex As Integer = 0 To Me.OpeningsForThisSurfacePart.Count - 1
                pOpening = CType(Me.OpeningsForThisSurfacePart.Item(pOpeningIndex), clsOpening)
                If pOpening IsNot Nothing Then
                    pOpening.CleanUp()
                End If
            Next
            Me.OpeningsForThisSurfacePart.Clear()
        End If
        Me.OpeningsForThisSurfacePart = Nothing

        ' A fresh empty list is created only on request, so later Add calls have a list to use.
        If pCreateNewEmptyCollection Then
            Me.OpeningsForThisSurfacePart = New ArrayList
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the openings: clean each setting, clear the list, set the field
    ''' to Nothing, and create a new empty list only if asked.
    ''' </summary>
    Public Sub CleanUpExtraThermalBridgeSettingsArraylistForThisSurfacePart(Optional ByVal pCreateNewEmptyCollection As Boolean = False)
        If Me.ExtraThermalBridgeSettingsArraylistForThisSurfacePart IsNot Nothing Then

            Dim pExtraThermalBridgeSetting As clsExtraThermalBridgeSetting = Nothing
            For pIndex As Integer = 0 To Me.ExtraThermalBridgeSettingsArraylistForThisSurfacePart.Count - 1
                pExtraThermalBridgeSetting = CType(Me.ExtraThermalBridgeSettingsArraylistForThisSurfacePart.Item(pIndex), clsExtraThermalBridgeSetting)
                If pExtraThermalBridgeSetting IsNot Nothing Then
                    pExtraThermalBridgeSetting.CleanUp()
                End If
            Next
            Me.ExtraThermalBridgeSettingsArraylistForThisSurfacePart.Clear()
        End If
        Me.ExtraThermalBridgeSettingsArraylistForThisSurfacePart = Nothing

        If pCreateNewEmptyCollection Then
            Me.ExtraThermalBridgeSettingsArraylistForThisSurfacePart = New ArrayList
        End If
    End Sub

    ' ------------------------------------------------------------------------------
    Public Sub CleanUpSurfacePartFaceData(Optional ByVal pCreateNewEmptyCollection As Boolean = False)

        ' The face data cleans itself up first; a fresh instance is created only when requested,
        ' and the construction-name properties read through that instance.
        If Not (Me.SurfacePartFaceData Is Nothing) Then
            Me.SurfacePartFaceData.CleanUp()
        End If
        Me.SurfacePartFaceData = Nothing

        If pCreateNewEmptyCollection Then
            Me.SurfacePartFaceData = New clsSurfacePartFaceData
        End If

    End Sub

#Region " Areas "

    ' ------------------------------------------------------------------------------
    ' Gets the area of the SurfacePart.
    ' ------------------------------------------------------------------------------
    Public Function GetAreaInMetres() As Single
        Dim pAreaInM2 As Single = 0.0
        ' Built from Path rather than from SurfacePartPoly, so the result reflects the current
        ' path even if its points were changed in place.
        Dim pPolygonPart As New Polygon(Path)

        If pPolygonPart.NofContours > 0 Then
            ' Set the hole state.
            For pContourIndex As Integer = 0 To pPolygonPart.NofContours - 1
                ' Forcing non-hole status means no contour is treated as a hole when the area is
                ' taken.
                pPolygonPart.ContourIsHole(pContourIndex) = False
            Next

            ' Return the area.
            pAreaInM2 = pPolygonPart.GetArea / (ABSTRACT_SPACE_SCALING * ABSTRACT_SPACE_SCALING)
        End If

        Return pAreaInM2
    End Function

#End Region

#Region " Parts and Geometry "


    Public Sub ConvertPartTo3DAndTo2DWithRepectToSurface(ByVal pZone As clsZone, ByVal pFaceIndex As Integer, ByVal pFace As clsFace, ByVal pSurface As clsSurface)
        Dim pPolyhedron As clsPolyhedron = pZone.Polyhedron
        ' Called on the zone's polyhedron before any contour is converted, ahead of the 3D and
        ' surface-relative conversions in the loop below.
        pFace.GetSurface2DPoints(pPolyhedron)

        ' Both lists are rebuilt from scratch, so after this call index i in each list refers to
        ' contour i of the current path; an empty path leaves both lists empty.
        Me.PolygonVertex3DList.Clear()
        Me.PolygonVertex2DListWithRespectToSurface.Clear()
        If Me.Path.PathPoints.Length > 0 Then

            Dim pPolygonPart As New Polygon(Me.Path)

            Dim pVertexList As VertexList
            Dim pVerticesPF() As System.Drawing.PointF
            Dim pOutputVertexPoint2DWithRespectToFace() As System.Drawing.PointF
            Dim pOutputVertexPoint3D As System.Collections.ArrayList
            For pIndex As Integer = 0 To pPolygonPart.NofContours - 1
                pVertexList = pPolygonPart.Contour(pIndex)
                pVerticesPF = pVertexList.ToPoints()
                ' Each contour's 2D points are lifted onto the face in 3D, and those 3D points are
                ' then projected into 2D relative to the surface.
                pOutputVertexPoint3D = pFace.GetSurface3DPoints(pVerticesPF)
                pOutputVertexPoint2DWithRespectToFace = pFace.GetPolygon2DPointsWithRespectToSurface(pOutputVertexPoint3D, pPolyhedron)
                Me.PolygonVertex3DList.Add(pOutputVertexPoint3D)
                Me.PolygonVertex2DListWithRespectToSurface.Add(pOutputVertexPoint2DWithRespectToFace)
            Next
        End If

    End Sub

#End Region

#Region " Serialization "

    ''' <summary>
    ''' Write order: part number, path points and types, 3D contour count then per-contour count and
    ''' points, the 2D list, adjacency list header, adjacency count and items, openings, thermal
    ''' bridge settings, face data, TSC flag and data, and orientation. Deserialize reads in exactly
    ''' this order, so any change must be made in both.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        formatter.Serialize(stream, Me.m_PartNumber)
        ' Points and types together let Deserialize rebuild the exact GraphicsPath, including
        ' figure starts and closures, through its (points, types) constructor.
        formatter.Serialize(stream, Me.Path.PathPoints)
        formatter.Serialize(stream, Me.Path.PathTypes)
        formatter.Serialize(stream, Me.PolygonVertex3DList.Count)
        Dim pPolygon3List As System.Collections.ArrayList = Nothing
        Dim pPoint3D As cls3DCoord = Nothing
        For pPolygonIndex As Integer = 0 To Me.PolygonVertex3DList.Count - 1
            pPolygon3List = Me.PolygonVertex3DList.Item(pPolygonIndex)
            formatter.Serialize(stream, pPolygon3List.Count)
            For pPointIndex As Integer = 0 To pPolygon3List.Count - 1
                pPoint3D = pPolygon3List.Item(pPointIndex)
                pPoint3D.Serialize(formatter, stream)
            Next
        Next
        formatter.Serialize(stream, Me.PolygonVertex2DListWithRespectToSurface)

        Me.AdjacenciesForThisSurfacePart.SerializeWithoutAdjacencies(formatter, stream)
        formatter.Serialize(stream, Me.AdjacenciesForThisSurfacePart.Count)
        For pAdjacencyIndex As Integer = 0 To Me.AdjacenciesForThisSurfacePart.Count - 1
            Dim pSurfaceAdjacency As clsAdjacency = Me.AdjacenciesForThisSurfacePart.Item(pAdjacencyIndex)
            pSurfaceAdjacency.Serialize(formatter, stream)
        Next
        formatter.Serialize(stream, Me.OpeningsForThisSurfacePart.Count)
        For pSurfacePartOpeningIndex As Integer = 0 To Me.OpeningsForThisSurfacePart.Count - 1
            Dim pOpeningOnSurfacePart As clsOpening = Me.OpeningsForThisSurfacePart.Item(pSurfacePartOpeningIndex)
            pOpeningOnSurfacePart.Serialize(formatter, stream)
        Next

        formatter.Serialize(stream, Me.ExtraThermalBridgeSettingsArraylistForThisSurfacePart.Count)
        For pSurfacePartExtraThermalBridgeSettingsIndex As Integer = 0 To Me.ExtraThermalBridgeSettingsArraylistForThisSurfacePart.Count - 1
            Dim pExtraThermalBridgeSetting As clsExtraThermalBridgeSetting = Me.ExtraThermalBridgeSettingsArraylistForThisSurfacePart.Item(pSurfacePartExtraThermalBridgeSettingsIndex)
            pExtraThermalBridgeSetting.Serialize(formatter, stream)
        Next

        Me.SurfacePartFaceData.Serialize(formatter, stream)
        ' The presence flag tells Deserialize whether TSC data follows; without it the reader
        ' could not tell the next value apart from TSC fields.
        formatter.Serialize(stream, Not (Me.TSCOnSurfaceForThisSurfacePart Is Nothing))

        If Me.TSCOnSurfaceForThisSurfacePart IsNot Nothing Then
            Me.TSCOnSurfaceForThisSurfacePart.Serialize(formatter, stream)
        End If
        formatter.Serialize(stream, Me.SurfacePolyOrientation)
    End Sub

    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)

        Dim pCount As Integer = 0
        ' Values are read back in Serialize's order; a mismatch would shift every later read and
        ' fail the casts.
        m_PartNumber = formatter.Deserialize(stream)
        Dim pPathPoints() As System.Drawing.PointF = CType(formatter.Deserialize(stream), System.Drawing.PointF())
        Dim pPathTypes() As Byte = CType(formatter.Deserialize(stream), Byte())
        ' The old path is disposed before it is replaced, and assigning Path rebuilds
        ' SurfacePartPoly from the restored outline.
        Me.CleanUpPath(False)
        Me.Path = New System.Drawing.Drawing2D.GraphicsPath(pPathPoints, pPathTypes)

        Me.PolygonVertex3DList.Clear()
        Dim pCountOfPointLists As Integer = formatter.Deserialize(stream)
        Dim pPolygon3List As System.Collections.ArrayList = Nothing
        Dim pCountOfPoints As Integer = 0
        Dim pPoint3D As cls3DCoord = Nothing
        For pPolygonIndex As Integer = 0 To pCountOfPointLists - 1
            pPolygon3List = New System.Collections.ArrayList
            pCountOfPoints = formatter.Deserialize(stream)
            For pPointIndex As Integer = 0 To pCountOfPoints - 1
                pPoint3D = New cls3DCoord
                pPoint3D.Deserialize(formatter, stream)
                pPolygon3List.Add(pPoint3D)
            Next
            Me.PolygonVertex3DList.Add(pPolygon3List)
        Next

        ' Replaces the list object wholesale with the deserialized ArrayList, rather than
        ' refilling the existing one.
        Me.PolygonVertex2DListWithRespectToSurface = CType(formatter.Deserialize(stream), ArrayList)

        Me.AdjacenciesForThisSurfacePart = New clsAdjacencyList
        ' Streams older than version 49 carry no adjacency list header, so reading it there would
        ' consume the adjacency count instead.
        If g_VersionNumber >= 49 Then
            Me.AdjacenciesForThisSurfacePart.DeserializeWithoutAdjacencies(formatter, stream)
        End If

        pCount = formatter.Deserialize(stream)
        Dim pSurfaceAdjacency As clsAdjacency = Nothing
        For pAdjacencyIndex As Integer = 0 To pCount - 1
            pSurfaceAdjacency = New clsAdjacency
            pSurfaceAdjacency.Deserialize(formatter, stream)
            Me.AdjacenciesForThisSurfacePart.Add(pSurfaceAdjacency)
        Next
        Me.OpeningsForThisSurfacePart.Clear()
        pCount = formatter.Deserialize(stream)
        Dim pOpeningOnSurfacePart As clsOpening = Nothing
        For pSurfacePartOpeningIndex As Integer = 0 To pCount - 1
            ' Created with placeholder arguments; the opening's own Deserialize then fills it,
            ' using the main form's transforms.
            pOpeningOnSurfacePart = New clsOpening(eFaceType.Wall, False)
            pOpeningOnSurfacePart.Deserialize(g_MainForm.Transforms, formatter, stream)
            Me.OpeningsForThisSurfacePart.Add(pOpeningOnSurfacePart)
        Next

        Me.ExtraThermalBridgeSettingsArraylistForThisSurfacePart.Clear()
        pCount = formatter.Deserialize(stream)
        Dim pExtraThermalBridgeSettingArraylist As clsExtraThermalBridgeSetting = Nothing
        For pSurfacePartExtraThermalBridgeSettingsIndex As Integer = 0 To pCount - 1
            pExtraThermalBridgeSettingArraylist = New clsExtraThermalBridgeSetting
            pExtraThermalBridgeSettingArraylist.Deserialize(formatter, stream)
            Me.ExtraThermalBridgeSettingsArraylistForThisSurfacePart.Add(pExtraThermalBridgeSettingArraylist)
        Next

        Me.SurfacePartFaceData.Deserialize(formatter, stream)


        ' Reset first so that an old stream, or a False presence flag, leaves no TSC object from
        ' before.
        Me.TSCOnSurfaceForThisSurfacePart = Nothing
        If g_VersionNumber >= 43 Then
            Dim pTSCOnSurfaceExists As Boolean = formatter.Deserialize(stream)
            If pTSCOnSurfaceExists Then
                Me.TSCOnSurfaceForThisSurfacePart = New clsTSCOnSurface(False)
                Me.TSCOnSurfaceForThisSurfacePart.Deserialize(g_MainForm.Transforms, formatter, stream)
            End If
        End If


        ' Streams older than version 56 have no orientation, so the current value is kept.
        If g_VersionNumber >= 56 Then
            Me.SurfacePolyOrientation = formatter.Deserialize(stream)
        End If

    End Sub

#End Region

#Region " Properties "

    ReadOnly Property Name() As String Implements IExternalInternalConstructionNames.Name
        Get
            ' Str puts a leading space before non-negative numbers and Trim removes it, so part 2
            ' gives "Part 2"; an unset part gives "Part -1".
            Dim pNameLocal As String = "Part " & Trim(Str(m_PartNumber))
            Return pNameLocal
        End Get
    End Property

    ReadOnly Property Parent() As clsSurface
        Get
            Return m_Parent
        End Get
    End Property

    ReadOnly Property PartNumber() As Integer
        Get
            Return m_PartNumber
        End Get
    End Property

    ReadOnly Property PartBitmap() As System.Drawing.Bitmap
        Get

            ' The generic bitmap is the default. It is replaced only for separation-line parts
            ' numbered 1 or 2; any other mode or number keeps it.
            Dim pBitmapName As String = "PriraRia.bmpSurfacePartN.bmp"
            Select Case Me.Parent.PartsCreationMode
                Case clsSurface.ePartsCreationMode.SeperationLine
                    Select Case Me.PartNumber
                        Case 1
                            pBitmapName = "PriraRia.bmpSurfacePart1.bmp"
                        Case 2
                            pBitmapName = "PriraRia.bmpSurfacePart2.bmp"
                        Case Else
                            'unknown part number
                    End Select
                Case clsSurface.ePartsCreationMode.UNDEFINED
                    pBitmapName = "PriraRia.bmpSurfacePartN.bmp"
            End Select

            ' The image is read from a resource embedded in this assembly, and each call returns a
            ' newly created Bitmap.
            Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim myStream As System.IO.Stream = myAssembly.GetManifestResourceStream(pBitmapName)
            Dim pImage As System.Drawing.Bitmap = System.Drawing.Bitmap.FromStream(myStream)
            Return pImage
        End Get
    End Property

#End Region

    Public Sub New(ByVal pParent As clsSurface, ByVal pPath As System.Drawing.Drawing2D.GraphicsPath, ByVal pPartNumber As Integer)

        ' Disposes the empty path made by the field initializer, unless the caller passed that
        ' same object.
        If m_Path IsNot Nothing AndAlso m_Path IsNot pPath Then
            m_Path.Dispose()
        End If
        ' The Path setter already runs UpdateSurfacePartPoly, so the next line builds the polygon
        ' a second time; the parent and part number are set only after both calls.
        Me.Path = pPath
        Me.UpdateSurfacePartPoly()

        m_Parent = pParent
        m_PartNumber = pPartNumber

    End Sub

    Public Sub New(ByVal pParent As clsSurface)
        ' Keeps the initializer's empty path and leaves the part number at -1, so the polygon is
        ' built from an empty outline.
        m_Parent = pParent
        Me.UpdateSurfacePartPoly()
    End Sub

    Property ExternalConstructionName() As String Implements IExternalInternalConstructionNames.ExternalConstructionName
        Get
            ' Reads through SurfacePartFaceData, so it depends on that object not being Nothing
            ' after CleanUpSurfacePartFaceData.
            Return Me.SurfacePartFaceData.ExternalConstructionName
        End Get
        Set(ByVal value As String)
            Me.SurfacePartFaceData.ExternalConstructionName = value
        End Set
    End Property

    Property InternalConstructionName() As String Implements IExternalInternalConstructionNames.InternalConstructionName
        Get
            Return Me.SurfacePartFaceData.InternalConstructionName
        End Get
        Set(ByVal value As String)
            Me.SurfacePartFaceData.InternalConstructionName = value
        End Set
    End Property

    Public Function HitTest(ByVal pPoint As System.Drawing.PointF, ByVal pPanel As System.Windows.Forms.Panel, ByVal pTransforms As clsTransforms) As Boolean
        Dim pHit As Boolean = False

        Dim pGraphicsPath As System.Drawing.Drawing2D.GraphicsPath
        ' A transformed copy of the path is tested, so pPoint is expected in world coordinates.
        ' The copy is disposed here, while Path itself is left unchanged.
        pGraphicsPath = TransformGraphicsPathToWorldFromAbstract(Me.Path, pTransforms)
        pHit = pGraphicsPath.IsVisible(pPoint)
        pGraphicsPath.Dispose()
        pGraphicsPath = Nothing

        Return pHit
    End Function

End Class
