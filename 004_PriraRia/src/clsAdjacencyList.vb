''' <summary>
''' Holds the adjacencies of one surface or surface part and turns them into per-type areas,
''' adjacency flags and five perimeter lengths: exterior, strongly ventilated, unheated, conditioned
''' and underground. AdjacentToUpdateData copies the face or part percentages into mirrors, then
''' RecalcValues sums adjacency areas by adjacent zone type, spreads any material adjacency, takes
''' the rest of the outline area as exterior, and sets the flags and the forced user-input state.
''' The perimeter objects raise events that this class answers with width-based defaults from
''' CalcPerimeterLengthDefaults and with zero-value checks, which Validate gathers. Its state apart
''' from the adjacency items is copied through an ordered binary stream.
''' </summary>
Public Class clsAdjacencyList
    Inherits CollectionBase

    '22/09/09 Task 7482 Initial Version - Represents a list of adjacencies for one surface

    '13/10/09 Task 7482 Add PerimeterLengthConditioned
    '13/10/09 Task 7482 Add UserInputPerimeters and move PerimeterLengthExterior, PerimeterLengthStronglyVentilated, PerimeterLengthUnheated to this
    '13/10/09 Task 7482 Add ContainsAdjacencyEditedManually, HasAdjacentZonesWithStronglyVentilated, HasAdjacentZonesWithUnheated, HasAdjacentZonesWithConditioned
    '13/10/09 Task 7482 Add IsAdjacentToStronglyVentilated, IsAdjacentToUnheated, IsAdjacentToConditioned
    '13/10/09 Task 7482 Add AdjacencyAreaStronglyVentilatedInMetres, AdjacencyAreaUnheatedInMetres, AdjacencyAreaConditionedInMetres, AdjacencyAreaExternalInMetres
    '----------------------------------------------------------------------------------------------
    '08/04/10 Task 7865 Bug - No adjacency info initially so all walls are assumed to be exposed to exterior (cheaper)
    '08/04/10 Task 7865 Bug - When you join a wall to a conditioned space via a window in it so that there are no adjacencies to exterior, perimeter length is not applied.
    '----------------------------------------------------------------------------------------------
    '01/09/10 Task 7868 Bug - pre 1.5 has part walls created adjacent to the vertical parts of other walls used to infer underground or conditioned perimeter walls
    '01/09/10 Task 7868 Bug - extended this for volume calculation to all walls but the calculation (in clsSurface) had to be made much cleverer and so is far more complex.
    '----------------------------------------------------------------------------------------------
    '14/01/11 Task 8083 Bug - Underground Adjacencies are Ignored
    '----------------------------------------------------------------------------------------------
    '06/06/11 Task 8450 Added PerimeterLengthUnderground
    '----------------------------------------------------------------------------------------------
    Private Const PERIMETER_LENGTH_NAME_EXTERIOR As String = "Perimeter length for Exterior (m)"
    ''' <summary>
    ''' Display names passed to each perimeter value object in every constructor, and again through
    ''' SetPropertiesFixed after deserialization.
    ''' </summary>
    Private Const PERIMETER_LENGTH_NAME_STRONGLY_VENTILATED As String = "Perimeter length for Strongly Ventilated (m)"
    Private Const PERIMETER_LENGTH_NAME_UNHEATED As String = "Perimeter length for Unheated (m)"
    Private Const PERIMETER_LENGTH_NAME_CONDITIONED As String = "Perimeter length for Conditioned (m)"
    Private Const PERIMETER_LENGTH_NAME_UNDERGROUND As String = "Perimeter length for Underground (m)"
    ''' <summary>
    ''' Shared by all five perimeter lengths: values are kept to three decimal places within the
    ''' range 0 to 1.0E+10 metres.
    ''' </summary>
    Private Const PERIMETER_LENGTH_DECIMAL_PLACES As Integer = 3
    Private Const PERIMETER_LENGTH_MIN_VALUE As Single = 0.0
    Private Const PERIMETER_LENGTH_MAX_VALUE As Single = 1.0E+10
    '11/05/11 Task 8347 Perimeters don't work with Textures so make the objects WithEvents
    Private WithEvents m_PerimeterLengthExterior As clsValueWithUserInput
    ''' <summary>
    ''' The five perimeter lengths are declared WithEvents so that the GetValueDefault and
    ''' ValidateEvent handlers at the end of this class answer for them. Assigning a new object to
    ''' one of these fields moves the handlers onto that object.
    ''' </summary>
    Private WithEvents m_PerimeterLengthStronglyVentilated As clsValueWithUserInput
    Private WithEvents m_PerimeterLengthUnheated As clsValueWithUserInput
    Private WithEvents m_PerimeterLengthConditioned As clsValueWithUserInput
    Private WithEvents m_PerimeterLengthUnderground As clsValueWithUserInput

    ''' <summary>
    ''' Set by RecalcValues when any adjacency is marked as edited manually. On a wall this forces
    ''' the perimeter lengths to user input.
    ''' </summary>
    Private m_ContainsAdjacencyEditedManually As Boolean
    '04/04/11 Task 8307 Bug - if an adjacency is added to a window or door then don't copy the perimeters to the corresponding face (wall)
    Private m_ContainsAdjacencyCorrectedCalc As Boolean
    ''' <summary>
    ''' These flags, and the underground one, are set when any adjacency names a known adjacent zone
    ''' of that space type. They are set before the same-zone and merged checks, so they can be True
    ''' while the matching area stays zero.
    ''' </summary>
    Private m_HasAdjacentZonesWithStronglyVentilated As Boolean
    Private m_HasAdjacentZonesWithUnheated As Boolean
    Private m_HasAdjacentZonesWithConditioned As Boolean
    '06/06/11 Task 8450 Added PerimeterLengthUnderground
    Private m_HasAdjacentZonesWithUnderground As Boolean
    ''' <summary>
    ''' Set at the end of RecalcValues only when the final area of that type exceeds 0.0001 square
    ''' metres. The validate handlers use these flags to demand a non-zero user length.
    ''' </summary>
    Private m_IsAdjacentToExterior As Boolean
    Private m_IsAdjacentToStronglyVentilated As Boolean
    Private m_IsAdjacentToUnheated As Boolean
    Private m_IsAdjacentToConditioned As Boolean
    Private m_IsAdjacentToUnderground As Boolean
    '19/05/11 Task 8090 Needed to add a Surface Poly to the Adjacency Edit List
    '08/06/11 Task 8501 Rename SurfacePoly to SurfaceOrSurfacePartPoly
    Public SurfaceOrSurfacePartPoly As GpcWrapper.Polygon

    '23/02/11 Task 8091 Adjacency Percentage Fix
    '01/03/11 Task 8091 Adjacency Percentage Fix 2
    Private m_GroundPercentageMirror As Single
    ''' <summary>
    ''' Percentages out of 100, copied from the face or surface part by AdjacentToUpdateData.
    ''' RecalcValues moves that share of the remaining exterior area into each type.
    ''' </summary>
    Private m_ConditionedPercentageMirror As Single
    Private m_UnheatedPercentageMirror As Single
    Private m_StrongVentilatedPercentageMirror As Single

    ''' <summary>
    ''' Per-type adjacency areas in square metres, including underground and external. All of them
    ''' are rebuilt from zero on every RecalcValues.
    ''' </summary>
    Private m_StronglyVentilatedAdjacencyAreaInMetres As Single
    Private m_UnheatedAdjacencyAreaInMetres As Single
    Private m_ConditionedAdjacencyAreaInMetres As Single
    '06/06/11 Task 8450 Added PerimeterLengthUnderground
    Private m_UndergroundAdjacencyAreaInMetres As Single
    Private m_ExternalAdjacencyAreaInMetres As Single
    ''' <summary>
    ''' Area of adjacencies to zones merged with this zone. It goes into no type total but is still
    ''' subtracted from the outline area before the exterior is worked out.
    ''' </summary>
    Private m_IgnoredAdjacencyAreaInMetres As Single
    ''' <summary>
    ''' Area of adjacencies whose adjacent zone is the very zone object of this adjacency. Like the
    ''' ignored area, it is subtracted from the exterior but counted in no type.
    ''' </summary>
    Private m_AdjacencyToOwnMaterial As Single
    ''' <summary>
    ''' Sum of the four internal type areas after the material adjacency has been spread. The
    ''' exterior is the polygon area minus this sum, the ignored area and the own-zone area.
    ''' </summary>
    Private m_InternalAndMaterialAdjacencyAreaInMetres As Single
    ''' <summary>
    ''' True when at least one adjacency is a material adjacency. If there are several, only the
    ''' last one found is spread across the types.
    ''' </summary>
    Private m_HasMaterialAdjacency As Boolean
    ''' <summary>
    ''' Set on walls when there are mirror percentages, manual edits or calculation corrections. It
    ''' switches every perimeter type the surface touches to forced user input.
    ''' </summary>
    Private m_ForcePerimeterLengthUserInput As Boolean

    ''' <summary>
    ''' Releases the previous outline through CleanUp, stores what Clone returns for the given
    ''' polygon, and then clears the hole flag on every contour.
    ''' </summary>
    Public Sub UpdateSurfaceOrSurfacePartPoly(ByRef pSurfaceSurfacePartPoly As GpcWrapper.Polygon)

        '08/06/11 Task 8501 Rename SurfacePoly to SurfaceOrSurfacePartPoly
        If Not SurfaceOrSurfacePartPoly Is Nothing Then
            ' Frees the old polygon before its reference is dropped. This is skipped when the
            ' field is Nothing.
            SurfaceOrSurfacePartPoly.CleanUp()
        End If
        SurfaceOrSurfacePartPoly = Nothing
        SurfaceOrSurfacePartPoly = pSurfaceSurfacePartPoly.Clone

        Dim intContourIndex As Integer
        ' Marks every contour as not a hole, so that later area and width reads do not treat any
        ' contour of this outline as a hole. The same loop runs again in AdjacentToResetInternal
        ' and RecalcValues.
        For intContourIndex = 0 To SurfaceOrSurfacePartPoly.NofContours - 1
            SurfaceOrSurfacePartPoly.ContourIsHole(intContourIndex) = False
        Next

    End Sub

    ''' <summary>
    ''' Drops the five perimeter objects, which also unhooks their event handlers. Afterwards the
    ''' perimeter properties return Nothing, so methods that use them need
    ''' DeserializeWithoutAdjacencies to create new objects first.
    ''' </summary>
    Public Sub CleanUp()

        '01/02/12 Handle Clean Up
        m_PerimeterLengthExterior = Nothing
        m_PerimeterLengthStronglyVentilated = Nothing
        m_PerimeterLengthUnheated = Nothing
        m_PerimeterLengthConditioned = Nothing
        m_PerimeterLengthUnderground = Nothing

    End Sub
    Public Function CloneWithoutAdjacencies() As clsAdjacencyList
        CloneWithoutAdjacencies = basClone.CloneAdjacencyListWithoutAdjacencies(Me)
    End Function

    ''' <summary>
    ''' Copies all non-adjacency state from pOther into this list. pOther is written with
    ''' SerializeWithoutAdjacencies into a memory stream, which is then read back with
    ''' DeserializeWithoutAdjacencies. The adjacency items of both lists are left as they are.
    ''' </summary>
    Public Sub CopyPropertiesWithoutAdjacenciesFrom(ByRef pOther As clsAdjacencyList)

        '11/05/11 Task 8347 Perimeters don't work with Textures so make the objects WithEvents

        '20/01/11 Task 8165 Better Clone by Serialization
        Using thisMemoryStream As New System.IO.MemoryStream
            Dim thisStreamingContext1 As System.Runtime.Serialization.StreamingContext
            Dim thisFormatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' The formatter is given a Clone streaming context and no surrogate selector. Any
            ' custom serialization that inspects its context sees a clone operation.
            thisStreamingContext1 = New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
            thisFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, thisStreamingContext1)
            pOther.SerializeWithoutAdjacencies(thisFormatter, thisMemoryStream)
            ' Rewinds to the start so reading begins with the first value written. Without this,
            ' Deserialize would start at the end of the stream and find no data.
            thisMemoryStream.Seek(0, IO.SeekOrigin.Begin)
            Me.DeserializeWithoutAdjacencies(thisFormatter, thisMemoryStream)
        End Using

    End Sub

    ''' <summary>
    ''' Inverse of CopyPropertiesWithoutAdjacenciesFrom: pOther pulls this list's state, and pOther
    ''' keeps its own adjacency items.
    ''' </summary>
    Public Sub CopyPropertiesWithoutAdjacenciesTo(ByRef pOther As clsAdjacencyList)

        '20/01/11 Task 8165 Better Clone by Serialization
        pOther.CopyPropertiesWithoutAdjacenciesFrom(Me)

    End Sub

    ''' <summary>
    ''' Writes, in a fixed order, the five perimeter objects, the flags, the outline polygon, the
    ''' mirror percentages and areas, and lastly the corrected-calculation flag.
    ''' DeserializeWithoutAdjacencies reads them back in exactly this order, so a field added here
    ''' must be read there at the same position.
    ''' </summary>
    Public Sub SerializeWithoutAdjacencies(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)

        '11/05/11 Task 8347 Perimeters don't work with Textures so make the objects WithEvents

        m_PerimeterLengthExterior.Serialize(formatter, stream)
        m_PerimeterLengthStronglyVentilated.Serialize(formatter, stream)
        m_PerimeterLengthUnheated.Serialize(formatter, stream)
        m_PerimeterLengthConditioned.Serialize(formatter, stream)
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_PerimeterLengthUnderground.Serialize(formatter, stream)
        ' Flags are written one by one as boxed Boolean values. The reader casts them back with
        ' CBool in this same order.
        formatter.Serialize(stream, m_ContainsAdjacencyEditedManually)
        formatter.Serialize(stream, m_HasAdjacentZonesWithStronglyVentilated)
        formatter.Serialize(stream, m_HasAdjacentZonesWithUnheated)
        formatter.Serialize(stream, m_HasAdjacentZonesWithConditioned)
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        formatter.Serialize(stream, m_HasAdjacentZonesWithUnderground)
        formatter.Serialize(stream, m_IsAdjacentToExterior)
        formatter.Serialize(stream, m_IsAdjacentToStronglyVentilated)
        formatter.Serialize(stream, m_IsAdjacentToUnheated)
        formatter.Serialize(stream, m_IsAdjacentToConditioned)
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        formatter.Serialize(stream, m_IsAdjacentToUnderground)
        '19/05/11 Task 8090 Needed to add a Surface Poly to the Adjacency Edit List
        SurfaceOrSurfacePartPoly.Serialize(formatter, stream)

        '23/02/11 Task 8091 Adjacency Percentage Fix
        formatter.Serialize(stream, m_GroundPercentageMirror)
        ' The mirror percentages and the area block that follows are read back only when
        ' g_VersionNumber is at least 52.
        formatter.Serialize(stream, m_ConditionedPercentageMirror)
        formatter.Serialize(stream, m_UnheatedPercentageMirror)
        formatter.Serialize(stream, m_StrongVentilatedPercentageMirror)
        formatter.Serialize(stream, m_StronglyVentilatedAdjacencyAreaInMetres)
        formatter.Serialize(stream, m_UnheatedAdjacencyAreaInMetres)
        formatter.Serialize(stream, m_ConditionedAdjacencyAreaInMetres)
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        formatter.Serialize(stream, m_UndergroundAdjacencyAreaInMetres)
        formatter.Serialize(stream, m_ExternalAdjacencyAreaInMetres)
        '01/03/11 Task 8091 Adjacency Percentage Fix 2
        formatter.Serialize(stream, m_IgnoredAdjacencyAreaInMetres)
        formatter.Serialize(stream, m_AdjacencyToOwnMaterial)
        formatter.Serialize(stream, m_InternalAndMaterialAdjacencyAreaInMetres)
        formatter.Serialize(stream, m_HasMaterialAdjacency)
        formatter.Serialize(stream, m_ForcePerimeterLengthUserInput)

        '04/04/11 Task 8307 Bug - if an adjacency is added to a window or door then don't copy the perimeters to the corresponding face (wall)
        formatter.Serialize(stream, m_ContainsAdjacencyCorrectedCalc)

    End Sub

    ''' <summary>
    ''' Rebuilds the non-adjacency state from a stream written by SerializeWithoutAdjacencies. Some
    ''' blocks are read only when g_VersionNumber is high enough; otherwise they take the same
    ''' defaults the constructors give.
    ''' </summary>
    Public Sub DeserializeWithoutAdjacencies(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)

        '01/02/12 Handle Clean Up
        m_PerimeterLengthExterior = Nothing
        ' Releasing the old objects first unhooks this class's handlers from them. The new objects
        ' created next are then hooked, so each event reaches exactly one live object.
        m_PerimeterLengthStronglyVentilated = Nothing
        m_PerimeterLengthUnheated = Nothing
        m_PerimeterLengthConditioned = Nothing
        m_PerimeterLengthUnderground = Nothing

        '11/05/11 Task 8347 Perimeters don't work with Textures so make the objects WithEvents
        m_PerimeterLengthExterior = New clsValueWithUserInput
        m_PerimeterLengthStronglyVentilated = New clsValueWithUserInput
        m_PerimeterLengthUnheated = New clsValueWithUserInput
        m_PerimeterLengthConditioned = New clsValueWithUserInput
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_PerimeterLengthUnderground = New clsValueWithUserInput

        ' Each perimeter object reads its own stored state. It then gets its name, decimal places
        ' and range from this class's constants through SetPropertiesFixed.
        m_PerimeterLengthExterior.Deserialize(formatter, stream)
        '11/05/11 Task 8347 Perimeters don't work with Textures so make the objects WithEvents
        m_PerimeterLengthExterior.SetPropertiesFixed(PERIMETER_LENGTH_NAME_EXTERIOR, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthStronglyVentilated.Deserialize(formatter, stream)
        '11/05/11 Task 8347 Perimeters don't work with Textures so make the objects WithEvents
        m_PerimeterLengthStronglyVentilated.SetPropertiesFixed(PERIMETER_LENGTH_NAME_STRONGLY_VENTILATED, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthUnheated.Deserialize(formatter, stream)
        '11/05/11 Task 8347 Perimeters don't work with Textures so make the objects WithEvents
        m_PerimeterLengthUnheated.SetPropertiesFixed(PERIMETER_LENGTH_NAME_UNHEATED, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthConditioned.Deserialize(formatter, stream)
        '11/05/11 Task 8347 Perimeters don't work with Textures so make the objects WithEvents
        m_PerimeterLengthConditioned.SetPropertiesFixed(PERIMETER_LENGTH_NAME_CONDITIONED, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_PerimeterLengthUnderground.Deserialize(formatter, stream)
        '11/05/11 Task 8347 Perimeters don't work with Textures so make the objects WithEvents
        m_PerimeterLengthUnderground.SetPropertiesFixed(PERIMETER_LENGTH_NAME_UNDERGROUND, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)

        ' Flags come back in the same order they were written, and CBool converts each boxed
        ' value.
        m_ContainsAdjacencyEditedManually = CBool(formatter.Deserialize(stream))
        m_HasAdjacentZonesWithStronglyVentilated = CBool(formatter.Deserialize(stream))
        m_HasAdjacentZonesWithUnheated = CBool(formatter.Deserialize(stream))
        m_HasAdjacentZonesWithConditioned = CBool(formatter.Deserialize(stream))
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_HasAdjacentZonesWithUnderground = CBool(formatter.Deserialize(stream))
        m_IsAdjacentToExterior = CBool(formatter.Deserialize(stream))
        m_IsAdjacentToStronglyVentilated = CBool(formatter.Deserialize(stream))
        m_IsAdjacentToUnheated = CBool(formatter.Deserialize(stream))
        m_IsAdjacentToConditioned = CBool(formatter.Deserialize(stream))
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_IsAdjacentToUnderground = CBool(formatter.Deserialize(stream))
        '19/05/11 Task 8090 Needed to add a Surface Poly to the Adjacency Edit List
        SurfaceOrSurfacePartPoly = New GpcWrapper.Polygon
        ' The outline polygon is read only when g_VersionNumber is 51 or more. Otherwise the field
        ' keeps the newly created polygon from the line above.
        If g_VersionNumber >= 51 Then
            SurfaceOrSurfacePartPoly.Deserialize(formatter, stream)
        End If

        '23/02/11 Task 8091 Adjacency Percentage Fix
        '01/03/11 Task 8091 Adjacency Percentage Fix 2
        If g_VersionNumber >= 52 Then
            ' Read only when g_VersionNumber is 52 or more: the mirror percentages, the type
            ' areas, the own-zone and internal sums, and the material and forced-input flags, in
            ' the write order.
            m_GroundPercentageMirror = CSng(formatter.Deserialize(stream))
            m_ConditionedPercentageMirror = CSng(formatter.Deserialize(stream))
            m_UnheatedPercentageMirror = CSng(formatter.Deserialize(stream))
            m_StrongVentilatedPercentageMirror = CSng(formatter.Deserialize(stream))
            m_StronglyVentilatedAdjacencyAreaInMetres = CSng(formatter.Deserialize(stream))
            m_UnheatedAdjacencyAreaInMetres = CSng(formatter.Deserialize(stream))
            m_ConditionedAdjacencyAreaInMetres = CSng(formatter.Deserialize(stream))
            '06/06/11 Task 8450 Added PerimeterLengthUnderground
            m_UndergroundAdjacencyAreaInMetres = CSng(formatter.Deserialize(stream))
            m_ExternalAdjacencyAreaInMetres = CSng(formatter.Deserialize(stream))
            '01/03/11 Task 8091 Adjacency Percentage Fix 2
            m_IgnoredAdjacencyAreaInMetres = CSng(formatter.Deserialize(stream))
            m_AdjacencyToOwnMaterial = CSng(formatter.Deserialize(stream))
            m_InternalAndMaterialAdjacencyAreaInMetres = CSng(formatter.Deserialize(stream))
            m_HasMaterialAdjacency = CBool(formatter.Deserialize(stream))
            m_ForcePerimeterLengthUserInput = CBool(formatter.Deserialize(stream))
        Else
            ' Below 52 none of these values are in the stream, so they fall back to zero and False
            ' as in the constructors. The next RecalcValues rebuilds the areas.
            m_GroundPercentageMirror = 0.0
            m_ConditionedPercentageMirror = 0.0
            m_UnheatedPercentageMirror = 0.0
            m_StrongVentilatedPercentageMirror = 0.0
            m_StronglyVentilatedAdjacencyAreaInMetres = 0.0
            m_UnheatedAdjacencyAreaInMetres = 0.0
            m_ConditionedAdjacencyAreaInMetres = 0.0
            '06/06/11 Task 8450 Added PerimeterLengthUnderground
            m_UndergroundAdjacencyAreaInMetres = 0.0
            m_ExternalAdjacencyAreaInMetres = 0.0
            '01/03/11 Task 8091 Adjacency Percentage Fix 2
            m_IgnoredAdjacencyAreaInMetres = 0.0
            m_AdjacencyToOwnMaterial = 0.0
            m_InternalAndMaterialAdjacencyAreaInMetres = 0.0
            m_HasMaterialAdjacency = False
            m_ForcePerimeterLengthUserInput = False
        End If

        '04/04/11 Task 8307 Bug - if an adjacency is added to a window or door then don't copy the perimeters to the corresponding face (wall)
        If g_VersionNumber >= 54 Then
            ' The corrected-calculation flag, the last value written, is read only when
            ' g_VersionNumber is 54 or more. Otherwise it stays False.
            m_ContainsAdjacencyCorrectedCalc = CBool(formatter.Deserialize(stream))
        Else
            m_ContainsAdjacencyCorrectedCalc = False
        End If

    End Sub
    ''' <summary>
    ''' Asks every adjacency to copy its calculated area into its original area. An empty list does
    ''' nothing.
    ''' </summary>
    Public Sub AdjacentToSetAreaInMetresOriginal()

        '02/12/11 Task 8428 Add Area Calcs in AdjacencyView
        'Sets the original area to the calculated
        Dim thisAdjacent As clsAdjacency
        Dim intIndex As Integer
        For intIndex = 0 To Count - 1
            thisAdjacent = Item(intIndex)
            thisAdjacent.AreaInMetresSetOriginalToCalculated()
        Next

    End Sub


    ''' <summary>
    ''' Public reset: clears every adjacency flag and also switches all five perimeter lengths back
    ''' to their default values.
    ''' </summary>
    Public Sub AdjacentToReset()
        AdjacentToResetInternal(True)
    End Sub

    ''' <summary>
    ''' RecalcValues and Clear call this with pResetToUseDefault False, which keeps the user's
    ''' choice between default and entered perimeter values. In all cases the area totals are not
    ''' touched here.
    ''' </summary>
    Private Sub AdjacentToResetInternal(ByVal pResetToUseDefault As Boolean)

        ' Clears every state flag that RecalcValues rebuilds, including the material and
        ' forced-input flags.
        m_ContainsAdjacencyEditedManually = False
        '04/04/11 Task 8307 Bug - if an adjacency is added to a window or door then don't copy the perimeters to the corresponding face (wall)
        m_ContainsAdjacencyCorrectedCalc = False
        m_HasAdjacentZonesWithStronglyVentilated = False
        m_HasAdjacentZonesWithUnheated = False
        m_HasAdjacentZonesWithConditioned = False
        m_HasAdjacentZonesWithUnderground = False
        m_IsAdjacentToExterior = False
        m_IsAdjacentToStronglyVentilated = False
        m_IsAdjacentToUnheated = False
        m_IsAdjacentToConditioned = False
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_IsAdjacentToUnderground = False
        m_HasMaterialAdjacency = False
        m_ForcePerimeterLengthUserInput = False

        '07/04/10 Task 7865 Bug in Version 4 - Spatial - No adjacency info initially so all walls are assumed to be exposed to exterior (cheaper)
        If pResetToUseDefault Then m_PerimeterLengthConditioned.ValueUseDefault = True
        ' The forced flag is cleared whatever the argument is. For a wall that still needs user
        ' input, the next RecalcValues must set it again.
        m_PerimeterLengthConditioned.ValueUseDefaultOrUserInputForced = False
        If pResetToUseDefault Then m_PerimeterLengthExterior.ValueUseDefault = True
        m_PerimeterLengthExterior.ValueUseDefaultOrUserInputForced = False
        If pResetToUseDefault Then m_PerimeterLengthStronglyVentilated.ValueUseDefault = True
        m_PerimeterLengthStronglyVentilated.ValueUseDefaultOrUserInputForced = False
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        If pResetToUseDefault Then m_PerimeterLengthUnderground.ValueUseDefault = True
        m_PerimeterLengthUnderground.ValueUseDefaultOrUserInputForced = False
        If pResetToUseDefault Then m_PerimeterLengthUnheated.ValueUseDefault = True
        m_PerimeterLengthUnheated.ValueUseDefaultOrUserInputForced = False

        '08/04/11 Task 8501 Rename to remove workings (used before recalc)
        '17/01/11 Task 8077 Bug - Adjacency List Surface does not always store outer surface
        If Not SurfaceOrSurfacePartPoly Is Nothing Then
            ' Same hole clearing as in UpdateSurfaceOrSurfacePartPoly, guarded here against a
            ' missing polygon.
            Dim intContourIndex As Integer
            '23/02/11 Task 8091 Adjacency Percentage Fix
            For intContourIndex = 0 To SurfaceOrSurfacePartPoly.NofContours - 1
                SurfaceOrSurfacePartPoly.ContourIsHole(intContourIndex) = False
            Next
        End If

    End Sub

    ''' <summary>
    ''' Face-level update: copies the face's four adjacency percentages into the mirrors and
    ''' recalculates without a surface part. pFace must not be Nothing, because both this method and
    ''' RecalcValues read it.
    ''' </summary>
    Public Sub AdjacentToUpdateData(ByRef pZoneHashTable As System.Collections.Hashtable, ByVal pZone As clsZone, ByVal pFace As clsFace, ByVal pSurface As clsSurface)

        '23/02/11 Task 8091 Adjacency Percentage Fix
        m_ConditionedPercentageMirror = pFace.ConditionedPercentage
        m_GroundPercentageMirror = pFace.GroundPercentage
        m_StrongVentilatedPercentageMirror = pFace.StrongVentilationPercentage
        m_UnheatedPercentageMirror = pFace.UnheatedPercentage

        RecalcValues(pZoneHashTable, pZone, pFace, pSurface, Nothing)

    End Sub

    ''' <summary>
    ''' Surface-part update: works like the face overload, but the mirrors come from the part's
    ''' SurfacePartFaceData percentages. pFace is still required, because RecalcValues reads its
    ''' face type.
    ''' </summary>
    Public Sub AdjacentToUpdateData(ByRef pZoneHashTable As System.Collections.Hashtable, ByVal pZone As clsZone, ByVal pFace As clsFace, ByVal pSurface As clsSurface, ByVal pSurfacePart As clsSurfacePart)

        '23/02/11 Task 8091 Adjacency Percentage Fix
        m_ConditionedPercentageMirror = pSurfacePart.SurfacePartFaceData.ConditionedPercentageSurfacePart
        m_GroundPercentageMirror = pSurfacePart.SurfacePartFaceData.GroundPercentageSurfacePart
        m_StrongVentilatedPercentageMirror = pSurfacePart.SurfacePartFaceData.StrongVentilationPercentageSurfacePart
        m_UnheatedPercentageMirror = pSurfacePart.SurfacePartFaceData.UnheatedPercentageSurfacePart

        RecalcValues(pZoneHashTable, pZone, pFace, pSurface, pSurfacePart)

    End Sub

    ''' <summary>
    ''' Absorbs a tiny exterior remainder into the internal types. The exterior is left alone when
    ''' it is 0.01 square metres or less, negative values included. It is also left alone when it is
    ''' at least 0.1 percent of the surface area. Only otherwise is it shared out in proportion to
    ''' the existing internal areas and set to zero.
    ''' </summary>
    Private Sub AdjustExternalToCompensate(ByRef pExternalAdjacencyAreaInMetres As Single, ByRef pUndergroundAdjacencyAreaInMetres As Single, ByRef pConditionedAdjacencyAreaInMetres As Single, ByRef pUnheatedAdjacencyAreaInMetres As Single, ByRef pStronglyVentilatedAdjacencyAreaInMetres As Single, ByVal pSurfaceAreaInMetres As Single)

        '23/02/11 Task 8091 Adjacency Percentage Fix

        If pExternalAdjacencyAreaInMetres <= 0.01 Then
            'Do nothing - don't care about a small number of square metres external
            Exit Sub
        ElseIf pExternalAdjacencyAreaInMetres / pSurfaceAreaInMetres < 0.001 Then
            Dim existingGround As Single
            Dim existingUnheated As Single
            Dim existingConditioned As Single
            Dim existingStronglyVentilated As Single
            ' Example: surface 100 and exterior 0.05 give 0.05 / 100 = 0.0005, which is below
            ' 0.001. With conditioned 60 and unheated 40 the total is 100, so conditioned gains
            ' 0.03, unheated gains 0.02 and the exterior becomes 0.
            Dim thistotal = pUndergroundAdjacencyAreaInMetres + pConditionedAdjacencyAreaInMetres + pUnheatedAdjacencyAreaInMetres + pStronglyVentilatedAdjacencyAreaInMetres
            ' With no internal area there are no proportions to scale by, so the remainder stays
            ' exterior. This exit also keeps the divisions below from dividing by zero.
            If thistotal = 0 Then Exit Sub
            existingGround = pUndergroundAdjacencyAreaInMetres / thistotal
            existingConditioned = pConditionedAdjacencyAreaInMetres / thistotal
            existingUnheated = pUnheatedAdjacencyAreaInMetres / thistotal
            existingStronglyVentilated = pStronglyVentilatedAdjacencyAreaInMetres / thistotal
            pUndergroundAdjacencyAreaInMetres += pExternalAdjacencyAreaInMetres * existingGround
            pConditionedAdjacencyAreaInMetres += pExternalAdjacencyAreaInMetres * existingConditioned
            pUnheatedAdjacencyAreaInMetres += pExternalAdjacencyAreaInMetres * existingUnheated
            pStronglyVentilatedAdjacencyAreaInMetres += pExternalAdjacencyAreaInMetres * existingStronglyVentilated
            ' The four shares add up to the whole remainder, so the surface total is unchanged
            ' apart from float rounding.
            pExternalAdjacencyAreaInMetres = 0
        End If

    End Sub

    ''' <summary>
    ''' Recomputes all areas and flags from the current adjacency items. The order matters: reset
    ''' flags and areas, then sum each adjacency by adjacent zone type, then spread the material
    ''' adjacency. Next, take the rest of the outline area as exterior, absorb a tiny remainder and
    ''' move the mirror percentages of the exterior into the types. Finally, set the flags by
    ''' threshold and decide whether a wall's perimeters must be user input.
    ''' </summary>
    Private Sub RecalcValues(ByRef pZoneHashTable As System.Collections.Hashtable, ByRef pZone As clsZone, ByRef pFace As clsFace, ByRef pSurface As clsSurface, ByRef pSurfacePart As clsSurfacePart)

        '11/05/11 Task 8347 Perimeters don't work with Textures so make the objects WithEvents

        '07/04/10 Task 7865 Bug in Version 4 - Spatial - No adjacency info initially so all walls are assumed to be exposed to exterior (cheaper)
        Dim pClsThisZone As clsZone = Nothing
        Dim pClsThatZone As clsZone = Nothing
        Dim pMaterialAdjacency As clsAdjacency = Nothing

        Dim pZoneHashTableActual As System.Collections.Hashtable = Nothing
        Dim pThisAdjacency As clsAdjacency
        Dim intIndex As Integer

        '23/02/11 Task 8091 Adjacency Percentage Fix
        Dim pThisPercAreaInMetres As Single
        Dim pConditionedPercAreaInMetres As Single
        Dim pGroundPercAreaInMetres As Single
        Dim pUnheatedPercAreaInMetres As Single
        Dim pStrongVentilatedPercAreaInMetres As Single
        Dim pSumThisPercAreaInMetres As Single
        Dim intContourIndex As Integer

        '07/04/11 Task 8347
        PerimeterLengthConditioned.ValueUseDefaultOrUserInputForced = False
        ' Forced flags are cleared first, so a surface that no longer qualifies returns to its
        ' normal default or user choice.
        PerimeterLengthExterior.ValueUseDefaultOrUserInputForced = False
        PerimeterLengthStronglyVentilated.ValueUseDefaultOrUserInputForced = False
        PerimeterLengthUnderground.ValueUseDefaultOrUserInputForced = False
        PerimeterLengthUnheated.ValueUseDefaultOrUserInputForced = False

        ' Passing False keeps each perimeter's ValueUseDefault choice, while the state flags are
        ' cleared for the loop below to rebuild.
        AdjacentToResetInternal(False)
        m_ForcePerimeterLengthUserInput = False

        'Reset the areas
        m_StronglyVentilatedAdjacencyAreaInMetres = 0
        ' The areas are zeroed here because the loop and the later steps only add to them.
        m_UnheatedAdjacencyAreaInMetres = 0
        m_ConditionedAdjacencyAreaInMetres = 0
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_UndergroundAdjacencyAreaInMetres = 0
        m_ExternalAdjacencyAreaInMetres = 0

        '01/03/11 Task 8091 Adjacency Percentage Fix 2
        m_IgnoredAdjacencyAreaInMetres = 0
        ' m_InternalAndMaterialAdjacencyAreaInMetres is later increased with +=, so this reset is
        ' what makes it a fresh sum on each recalculation.
        m_AdjacencyToOwnMaterial = 0
        m_InternalAndMaterialAdjacencyAreaInMetres = 0
        m_HasMaterialAdjacency = False
        m_ContainsAdjacencyEditedManually = False
        '04/04/11 Task 8307 Bug - if an adjacency is added to a window or door then don't copy the perimeters to the corresponding face (wall)
        m_ContainsAdjacencyCorrectedCalc = False

        'Recalculate the states
        If Count > 0 Then

            ' When no table is passed, zones are looked up in one built by
            ' GetZoneZoneNameAsKeyHashtable(Layers). The lookups by ThisZoneName and
            ' AdjacentZoneName below show that its keys are zone names.
            If pZoneHashTable Is Nothing Then
                'Set a local pointer to our collection
                pZoneHashTableActual = GetZoneZoneNameAsKeyHashtable(Layers)
            Else
                'Set a local pointer to our collection
                pZoneHashTableActual = pZoneHashTable
            End If

            ' Each adjacency is classified once. An adjacency whose adjacent zone name is missing
            ' from the table adds to no area, so its area ends up in the exterior remainder.
            For intIndex = 0 To Count - 1

                pThisAdjacency = Item(intIndex)

                '22/12/13 Task 9175 RevitTextureVisible on Edit (but not auto corrected)
                If pThisAdjacency.IsEditedManually Then m_ContainsAdjacencyEditedManually = True
                ' Either of these flags later forces wall perimeters to user input.
                If pThisAdjacency.IsCorrectedDuringCalc Then m_ContainsAdjacencyCorrectedCalc = True

                ' Cleared for each item, so a zone found for an earlier adjacency is not reused
                ' when this item's name is missing.
                pClsThisZone = Nothing
                pClsThatZone = Nothing
                'hashtable, 0 based index
                If pZoneHashTableActual.ContainsKey(pThisAdjacency.ThisZoneName) Then
                    ' If this zone's name is not in the table, pClsThisZone stays Nothing and so
                    ' differs from any adjacent zone that is found.
                    pClsThisZone = pZoneHashTableActual.Item(pThisAdjacency.ThisZoneName)
                End If
                ' Material adjacencies are not summed in the loop. The last one seen is kept and
                ' spread across the type totals afterwards.
                If pThisAdjacency.IsMaterialAdjacency Then
                    pMaterialAdjacency = pThisAdjacency
                    m_HasMaterialAdjacency = True
                ElseIf pZoneHashTableActual.ContainsKey(pThisAdjacency.AdjacentZoneName) Then

                    pClsThatZone = pZoneHashTableActual.Item(pThisAdjacency.AdjacentZoneName)

                    ' This first Select only records which zone types appear. It runs before the
                    ' same-zone and merged checks, so these flags can be set by adjacencies that
                    ' add no area.
                    Select Case pClsThatZone.ZoneSpaceTypeAsEnum
                        Case clsZone.eZoneSpaceType.Strongly_ventilated_spaces
                            m_HasAdjacentZonesWithStronglyVentilated = True
                        Case clsZone.eZoneSpaceType.Unheated_adjoining_space
                            m_HasAdjacentZonesWithUnheated = True
                        Case clsZone.eZoneSpaceType.Conditioned_adjoining_space
                            m_HasAdjacentZonesWithConditioned = True
                            '06/06/11 Task 8450 Added PerimeterLengthUnderground
                        Case clsZone.eZoneSpaceType.Underground
                            m_HasAdjacentZonesWithUnderground = True
                        Case Else
                            ' Any space type other than the four handled here stops the
                            ' recalculation with an exception, leaving the areas partly summed.
                            Throw New Exception("Unknown Adjacent Space Type")
                    End Select

                    ' An adjacency to a different zone adds to its type total unless the two zones
                    ' are merged. An adjacency back to this same zone object adds to
                    ' m_AdjacencyToOwnMaterial instead.
                    If pClsThatZone IsNot pClsThisZone Then

                        '09/08/11 Ignore if merged
                        '20/01/14 Task 9219 Bug - Perimeter Lengths - ignore zones merged from each other (delta)
                        If AreZonesMerged(pClsThisZone, pClsThatZone) Then
                            ' Merged zones count as ignored area: subtracted from the surface, but
                            ' in no type and not exterior.
                            m_IgnoredAdjacencyAreaInMetres += pThisAdjacency.AreaInMetres
                        Else
                            Select Case pClsThatZone.ZoneSpaceTypeAsEnum
                                Case clsZone.eZoneSpaceType.Strongly_ventilated_spaces
                                    m_StronglyVentilatedAdjacencyAreaInMetres += pThisAdjacency.AreaInMetres
                                Case clsZone.eZoneSpaceType.Unheated_adjoining_space
                                    m_UnheatedAdjacencyAreaInMetres += pThisAdjacency.AreaInMetres
                                Case clsZone.eZoneSpaceType.Conditioned_adjoining_space
                                    m_ConditionedAdjacencyAreaInMetres += pThisAdjacency.AreaInMetres
                                    '06/06/11 Task 8450 Added PerimeterLengthUnderground
                                Case clsZone.eZoneSpaceType.Underground
                                    m_UndergroundAdjacencyAreaInMetres += pThisAdjacency.AreaInMetres
                                Case Else
                                    Throw New Exception("Unknown Adjacent Space Type")
                            End Select
                        End If

                    Else
                        '31/05/11 Bug Task 8501
                        '20/01/14 Task 9219 Bug - Perimeter Lengths - ignore zones merged from each other (delta)
                        m_AdjacencyToOwnMaterial += pThisAdjacency.AreaInMetres
                    End If

                End If

            Next

            ' The material adjacency's area is shared out in the same proportions as the areas
            ' summed so far, including ignored and own-zone area. Example: strongly ventilated 2,
            ' conditioned 6 and own-zone 2 give a total of 10. A material adjacency of 5 then adds
            ' 1, 3 and 1 to those.
            If Not pMaterialAdjacency Is Nothing Then

                '01/03/11 Task 8091 Adjacency Percentage Fix 2
                Dim pThisTotalAreaInMetres = m_StronglyVentilatedAdjacencyAreaInMetres + m_UnheatedAdjacencyAreaInMetres + m_ConditionedAdjacencyAreaInMetres + m_UndergroundAdjacencyAreaInMetres + m_IgnoredAdjacencyAreaInMetres + m_AdjacencyToOwnMaterial
                ' If nothing has been summed there are no proportions. The material area then goes
                ' into no total and falls into the exterior remainder.
                If pThisTotalAreaInMetres > 0 Then

                    ' The properties read here return the fields being updated. Every share is
                    ' computed before any total changes, so the proportions are not skewed by
                    ' earlier additions.
                    pStrongVentilatedPercAreaInMetres = StronglyVentilatedAdjacencyAreaInMetres / pThisTotalAreaInMetres
                    pUnheatedPercAreaInMetres = UnheatedAdjacencyAreaInMetres / pThisTotalAreaInMetres
                    pConditionedPercAreaInMetres = ConditionedAdjacencyAreaInMetres / pThisTotalAreaInMetres
                    '06/06/11 Task 8450 Added PerimeterLengthUnderground
                    pGroundPercAreaInMetres = UndergroundAdjacencyAreaInMetres / pThisTotalAreaInMetres
                    pThisPercAreaInMetres = IgnoredAdjacencyAreaInMetres / pThisTotalAreaInMetres
                    pSumThisPercAreaInMetres = AdjacencyToOwnMaterial / pThisTotalAreaInMetres

                    '01/03/11 Task 8091 Adjacency Percentage Fix 2
                    'Add to the adjacency area
                    m_StronglyVentilatedAdjacencyAreaInMetres += pStrongVentilatedPercAreaInMetres * pMaterialAdjacency.AreaInMetres
                    m_UnheatedAdjacencyAreaInMetres += pUnheatedPercAreaInMetres * pMaterialAdjacency.AreaInMetres
                    m_ConditionedAdjacencyAreaInMetres += pConditionedPercAreaInMetres * pMaterialAdjacency.AreaInMetres
                    '06/06/11 Task 8450 Added PerimeterLengthUnderground
                    m_UndergroundAdjacencyAreaInMetres += pGroundPercAreaInMetres * pMaterialAdjacency.AreaInMetres
                    m_IgnoredAdjacencyAreaInMetres += pThisPercAreaInMetres * pMaterialAdjacency.AreaInMetres
                    m_AdjacencyToOwnMaterial += pSumThisPercAreaInMetres * pMaterialAdjacency.AreaInMetres

                End If

            End If

        End If

        ' Hole flags are cleared again before the area is read, whatever state the polygon was
        ' deserialized or edited into.
        For intContourIndex = 0 To SurfaceOrSurfacePartPoly.NofContours - 1
            SurfaceOrSurfacePartPoly.ContourIsHole(intContourIndex) = False
        Next

        'Calculate the Remaining Exterior
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        '01/03/11 Task 8091 Adjacency Percentage Fix 2
        m_InternalAndMaterialAdjacencyAreaInMetres += m_UndergroundAdjacencyAreaInMetres + m_ConditionedAdjacencyAreaInMetres + m_UnheatedAdjacencyAreaInMetres + m_StronglyVentilatedAdjacencyAreaInMetres
        ' The exterior is whatever the adjacencies do not cover. Example: polygon area 20,
        ' internal types 12, ignored 1 and own-zone 2 give an exterior of 20 - 12 - 1 - 2 = 5. If
        ' the covered areas exceed the polygon area, the result is negative;
        ' AdjustExternalToCompensate leaves that untouched, and it keeps IsAdjacentToExterior
        ' False.
        m_ExternalAdjacencyAreaInMetres = SurfaceOrSurfacePartPoly.GetAreaInMetres - m_InternalAndMaterialAdjacencyAreaInMetres - m_IgnoredAdjacencyAreaInMetres - m_AdjacencyToOwnMaterial

        '23/02/11 Task 8091 Adjacency Percentage Fix
        AdjustExternalToCompensate(m_ExternalAdjacencyAreaInMetres, m_UndergroundAdjacencyAreaInMetres, m_ConditionedAdjacencyAreaInMetres, m_UnheatedAdjacencyAreaInMetres, m_StronglyVentilatedAdjacencyAreaInMetres, SurfaceOrSurfacePartPoly.GetAreaInMetres)

        ' Each mirror percentage takes its share of the exterior left after compensation. Example:
        ' exterior 5 with conditioned 40 and ground 20 moves 2 to conditioned and 1 to
        ' underground, leaving 2 exterior. Percentages that sum above 100 leave a negative
        ' exterior.
        pGroundPercAreaInMetres = m_ExternalAdjacencyAreaInMetres * (m_GroundPercentageMirror / 100.0)
        pConditionedPercAreaInMetres = m_ExternalAdjacencyAreaInMetres * (m_ConditionedPercentageMirror / 100.0)
        pUnheatedPercAreaInMetres = m_ExternalAdjacencyAreaInMetres * (m_UnheatedPercentageMirror / 100.0)
        pStrongVentilatedPercAreaInMetres = m_ExternalAdjacencyAreaInMetres * (m_StrongVentilatedPercentageMirror / 100.0)
        m_UndergroundAdjacencyAreaInMetres += pGroundPercAreaInMetres
        m_ConditionedAdjacencyAreaInMetres += pConditionedPercAreaInMetres
        m_UnheatedAdjacencyAreaInMetres += pUnheatedPercAreaInMetres
        m_StronglyVentilatedAdjacencyAreaInMetres += pStrongVentilatedPercAreaInMetres
        m_ExternalAdjacencyAreaInMetres -= pGroundPercAreaInMetres + pConditionedPercAreaInMetres + pUnheatedPercAreaInMetres + pStrongVentilatedPercAreaInMetres

        ' Areas at or below 0.0001 square metres count as no adjacency, so float residue left by
        ' the subtractions above does not set a flag.
        m_IsAdjacentToExterior = m_ExternalAdjacencyAreaInMetres > 0.0001
        m_IsAdjacentToConditioned = m_ConditionedAdjacencyAreaInMetres > 0.0001
        m_IsAdjacentToStronglyVentilated = m_StronglyVentilatedAdjacencyAreaInMetres > 0.0001
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_IsAdjacentToUnderground = m_UndergroundAdjacencyAreaInMetres > 0.0001
        m_IsAdjacentToUnheated = m_UnheatedAdjacencyAreaInMetres > 0.0001

        '03/04/11 Task 8347
        If pFace.FaceType = eFaceType.Wall Then
            ' Only walls can have forced perimeter input. The force starts False and is raised by
            ' any non-zero mirror percentage, any manually edited adjacency or any adjacency
            ' corrected during calculation.
            m_ForcePerimeterLengthUserInput = False
            '04/04/11 Task 8307 Bug - if an adjacency is added to a window or door then don't copy the perimeters to the corresponding face (wall)
            '23/02/11 Task 8091 Adjacency Percentage Fix
            If m_GroundPercentageMirror > 0.0 Or m_ConditionedPercentageMirror > 0.0 Or m_UnheatedPercentageMirror > 0.0 Or m_StrongVentilatedPercentageMirror > 0.0 Then
                m_ForcePerimeterLengthUserInput = True
            End If
            '30/06/11 Task 8567 Recalc bug - problem with geom check when the adjacency for sliding openings was incorrect
            '18/01/13 task 9016 - diamond lift opening
            If m_ContainsAdjacencyEditedManually Then m_ForcePerimeterLengthUserInput = True
            '04/04/11 Task 8307 Bug - if an adjacency is added to a window or door then don't copy the perimeters to the corresponding face (wall)
            If m_ContainsAdjacencyCorrectedCalc Then m_ForcePerimeterLengthUserInput = True
            '28/04/11 Task 8347
            If m_ForcePerimeterLengthUserInput And m_IsAdjacentToConditioned Then
                ' Forcing switches the default off and marks the value as forced, so
                ' SetPerimeterLengthToDefaults leaves it alone. Only types the wall actually
                ' touches are forced.
                PerimeterLengthConditioned.ValueUseDefault = False
                PerimeterLengthConditioned.ValueUseDefaultOrUserInputForced = True
            Else
                ' Types the wall does not touch are unforced but keep their ValueUseDefault
                ' choice.
                PerimeterLengthConditioned.ValueUseDefaultOrUserInputForced = False
            End If
            If m_ForcePerimeterLengthUserInput And m_IsAdjacentToExterior Then
                PerimeterLengthExterior.ValueUseDefault = False
                PerimeterLengthExterior.ValueUseDefaultOrUserInputForced = True
            Else
                PerimeterLengthExterior.ValueUseDefaultOrUserInputForced = False
            End If
            If m_ForcePerimeterLengthUserInput And m_IsAdjacentToStronglyVentilated Then
                PerimeterLengthStronglyVentilated.ValueUseDefault = False
                PerimeterLengthStronglyVentilated.ValueUseDefaultOrUserInputForced = True
            Else
                PerimeterLengthStronglyVentilated.ValueUseDefaultOrUserInputForced = False
            End If
            '06/06/11 Task 8450 Added PerimeterLengthUnderground
            If m_ForcePerimeterLengthUserInput And m_IsAdjacentToUnderground Then
                PerimeterLengthUnderground.ValueUseDefault = False
                PerimeterLengthUnderground.ValueUseDefaultOrUserInputForced = True
            Else
                PerimeterLengthUnderground.ValueUseDefaultOrUserInputForced = False
            End If
            If m_ForcePerimeterLengthUserInput And m_IsAdjacentToUnheated Then
                PerimeterLengthUnheated.ValueUseDefault = False
                PerimeterLengthUnheated.ValueUseDefaultOrUserInputForced = True
            Else
                PerimeterLengthUnheated.ValueUseDefaultOrUserInputForced = False
            End If
            '28/04/11 Task 8347
        Else
            ' Non-wall faces never force user input, and their ValueUseDefault settings stay as
            ' they were.
            PerimeterLengthConditioned.ValueUseDefaultOrUserInputForced = False
            PerimeterLengthExterior.ValueUseDefaultOrUserInputForced = False
            PerimeterLengthStronglyVentilated.ValueUseDefaultOrUserInputForced = False
            '06/06/11 Task 8450 Added PerimeterLengthUnderground
            PerimeterLengthUnderground.ValueUseDefaultOrUserInputForced = False
            PerimeterLengthUnheated.ValueUseDefaultOrUserInputForced = False
        End If

    End Sub
    ''' <summary>
    ''' Switches every unforced perimeter length back to its default and recomputes all defaults;
    ''' forced ones keep their user input. The local outputs are discarded, because
    ''' CalcPerimeterLengthDefaults also stores them as each object's ValueDefault.
    ''' </summary>
    Public Sub SetPerimeterLengthToDefaults(ByRef pZoneHashTable As System.Collections.Hashtable)

        Dim pOutPerimeterLengthStronglyVentilated As Single = 0
        Dim pOutPerimeterLengthUnheated As Single = 0
        Dim pOutPerimeterLengthConditioned As Single = 0
        Dim pOutPerimeterLengthUnderground As Single = 0
        Dim pOutPerimeterLengthExterior As Single = 0

        Dim pZoneHashTableActual As System.Collections.Hashtable = Nothing

        ' The table is resolved here and passed on, so CalcPerimeterLengthDefaults does not
        ' rebuild it.
        If pZoneHashTable Is Nothing Then
            'Set a local pointer to our collection
            pZoneHashTableActual = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            'Set a local pointer to our collection
            pZoneHashTableActual = pZoneHashTable
        End If

        If Not PerimeterLengthStronglyVentilated.ValueUseDefaultOrUserInputForced Then
            PerimeterLengthStronglyVentilated.ValueUseDefault = True
        End If
        If Not PerimeterLengthUnheated.ValueUseDefaultOrUserInputForced Then
            PerimeterLengthUnheated.ValueUseDefault = True
        End If
        If Not PerimeterLengthConditioned.ValueUseDefaultOrUserInputForced Then
            PerimeterLengthConditioned.ValueUseDefault = True
        End If
        If Not PerimeterLengthUnderground.ValueUseDefaultOrUserInputForced Then
            PerimeterLengthUnderground.ValueUseDefault = True
        End If
        If Not PerimeterLengthExterior.ValueUseDefaultOrUserInputForced Then
            PerimeterLengthExterior.ValueUseDefault = True
        End If

        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        CalcPerimeterLengthDefaults(pZoneHashTableActual, pOutPerimeterLengthStronglyVentilated, pOutPerimeterLengthUnheated, pOutPerimeterLengthConditioned, pOutPerimeterLengthUnderground, pOutPerimeterLengthExterior)

    End Sub

    ''' <summary>
    ''' Computes default perimeter lengths from the outline width and the widths of the adjacencies.
    ''' It returns them through the ByRef outputs and also stores them as each perimeter's
    ''' ValueDefault. The event handlers call it with one real output and literal zeros for the
    ''' others.
    ''' </summary>
    Public Sub CalcPerimeterLengthDefaults(ByRef pZoneHashTable As System.Collections.Hashtable, ByRef pOutPerimeterLengthStronglyVentilated As Single, ByRef pOutPerimeterLengthUnheated As Single, ByRef pOutPerimeterLengthConditioned As Single, ByRef pOutPerimeterLengthUnderground As Single, ByRef pOutPerimeterLengthExterior As Single)

        Dim pThisWidth As Single
        Dim pZoneHashTableActual As System.Collections.Hashtable = Nothing

        If pZoneHashTable Is Nothing Then
            'Set a local pointer to our collection
            pZoneHashTableActual = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            'Set a local pointer to our collection
            pZoneHashTableActual = pZoneHashTable
        End If

        'Can base this on the length not the area so as not dependant on area calc.
        pThisWidth = SurfaceOrSurfacePartPoly.GetWidthInMetres

        ' When there are adjacencies, each internal type gets the summed widths of adjacencies to
        ' zones of that type, and the exterior gets the width that remains.
        If Count > 0 Then

            pOutPerimeterLengthStronglyVentilated = CalcPerimeterLength(clsZone.eZoneSpaceType.Strongly_ventilated_spaces, pZoneHashTableActual)
            pOutPerimeterLengthUnheated = CalcPerimeterLength(clsZone.eZoneSpaceType.Unheated_adjoining_space, pZoneHashTableActual)
            pOutPerimeterLengthConditioned = CalcPerimeterLength(clsZone.eZoneSpaceType.Conditioned_adjoining_space, pZoneHashTableActual)
            pOutPerimeterLengthUnderground = CalcPerimeterLength(clsZone.eZoneSpaceType.Underground, pZoneHashTableActual)
            ' Example: width 10 with conditioned 3 and unheated 2 gives an exterior of 10 - 3 - 2
            ' = 5.
            pOutPerimeterLengthExterior = pThisWidth - pOutPerimeterLengthStronglyVentilated - pOutPerimeterLengthUnheated - pOutPerimeterLengthConditioned - pOutPerimeterLengthUnderground

            ' If the internal widths exceed the outline width, the exterior is clamped to 0; the
            ' internal values are not scaled down.
            pOutPerimeterLengthExterior = Max(pOutPerimeterLengthExterior, 0.0F)

        Else
            'The other perimeters to 0 and the rest to exterior
            pOutPerimeterLengthStronglyVentilated = 0
            pOutPerimeterLengthUnheated = 0
            pOutPerimeterLengthConditioned = 0
            pOutPerimeterLengthUnderground = 0
            ' An empty list counts as fully exterior, so the whole outline width goes to the
            ' exterior perimeter.
            pOutPerimeterLengthExterior = pThisWidth
        End If

        '28/04/11 Task 8347
        PerimeterLengthStronglyVentilated.ValueDefault = pOutPerimeterLengthStronglyVentilated
        ' Because the defaults are stored on every object, any single handler call refreshes all
        ' five defaults.
        PerimeterLengthUnheated.ValueDefault = pOutPerimeterLengthUnheated
        PerimeterLengthConditioned.ValueDefault = pOutPerimeterLengthConditioned
        PerimeterLengthUnderground.ValueDefault = pOutPerimeterLengthUnderground
        PerimeterLengthExterior.ValueDefault = pOutPerimeterLengthExterior

    End Sub

    ''' <summary>
    ''' Sums GetWidthInMetres over every non-material adjacency whose adjacent zone is in the table
    ''' and has the requested space type. Unknown zone names are skipped, and an empty list gives 0.
    ''' </summary>
    Private Function CalcPerimeterLength(ByVal pZoneSpaceType As clsZone.eZoneSpaceType, ByVal pZoneHashTable As System.Collections.Hashtable) As Single

        Dim pThisAdjacency As clsAdjacency
        Dim intIndex As Integer
        Dim pClsThatZone As clsZone
        Dim pZoneHashTableActual As System.Collections.Hashtable = Nothing

        CalcPerimeterLength = 0
        If pZoneHashTable Is Nothing Then
            'Set a local pointer to our collection
            pZoneHashTableActual = GetZoneZoneNameAsKeyHashtable(Layers)
        Else
            'Set a local pointer to our collection
            pZoneHashTableActual = pZoneHashTable
        End If

        pClsThatZone = Nothing
        For intIndex = 0 To Count - 1
            pThisAdjacency = Item(intIndex)
            If Not pThisAdjacency.IsMaterialAdjacency AndAlso pZoneHashTableActual.ContainsKey(pThisAdjacency.AdjacentZoneName) Then
                pClsThatZone = pZoneHashTableActual.Item(pThisAdjacency.AdjacentZoneName)
                If pClsThatZone.ZoneSpaceTypeAsEnum = pZoneSpaceType Then
                    CalcPerimeterLength += pThisAdjacency.GetWidthInMetres
                End If
            End If
        Next

    End Function

    ''' <summary>
    ''' Runs the validation of the five perimeter values and gathers every failure into one message.
    ''' It returns True only when all five pass. pOutMsg holds one line per failure, each starting
    ''' with pMsgPrefix.
    ''' </summary>
    Public Function Validate(ByRef pMsgPrefix As String, ByRef pOutMsg As String) As Boolean

        Validate = True

        '11/10/09 Task 7657 Comment - Code review - check results of validate function
        Dim pIsValid As Boolean = True
        Dim pMsgPart As String = ""
        Dim pSb As New System.Text.StringBuilder

        'PerimeterLengthExterior
        pIsValid = m_PerimeterLengthExterior.Validate(pMsgPart)
        ' ValidatePart appends the message only on failure and ANDs the part's result into
        ' Validate, so a later pass cannot undo an earlier failure.
        ValidatePart(pSb, pMsgPrefix, pMsgPart, pIsValid, Validate)

        'PerimeterLengthStronglyVentilated
        pIsValid = m_PerimeterLengthStronglyVentilated.Validate(pMsgPart)
        ValidatePart(pSb, pMsgPrefix, pMsgPart, pIsValid, Validate)

        'PerimeterLengthUnheated
        pIsValid = m_PerimeterLengthUnheated.Validate(pMsgPart)
        ValidatePart(pSb, pMsgPrefix, pMsgPart, pIsValid, Validate)

        'PerimeterLengthConditioned
        pIsValid = m_PerimeterLengthConditioned.Validate(pMsgPart)
        ValidatePart(pSb, pMsgPrefix, pMsgPart, pIsValid, Validate)

        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        'PerimeterLengthUnderground
        pIsValid = m_PerimeterLengthUnderground.Validate(pMsgPart)
        ValidatePart(pSb, pMsgPrefix, pMsgPart, pIsValid, Validate)

        pOutMsg = pSb.ToString
        '24/11/09 Task 7673 Return the validity value
        Return Validate

    End Function

    ''' <summary>
    ''' For a failed part, appends prefix, message and a line break, then folds the part's result
    ''' into pIsValidAll. A passing part adds no text.
    ''' </summary>
    Private Sub ValidatePart(ByVal pSb As System.Text.StringBuilder, ByVal pMsgPrefix As String, ByVal pMsgPart As String, ByVal pIsValidPart As Boolean, ByRef pIsValidAll As Boolean)

        If Not pIsValidPart Then
            pSb.Append(pMsgPrefix.ToString)
            pSb.Append(pMsgPart.ToString)
            pSb.Append(vbCrLf.ToString)
        End If
        pIsValidAll = pIsValidAll And pIsValidPart

    End Sub

    ''' <summary>
    ''' Supplies the strongly ventilated default on request by running the full default calculation
    ''' with a table built from Layers. The literal zeros take the other outputs, and as a side
    ''' effect every object's ValueDefault is refreshed.
    ''' </summary>
    Private Sub m_PerimeterLengthStronglyVentilated_GetValueDefault(ByRef pDefaultValue As Single) Handles m_PerimeterLengthStronglyVentilated.GetValueDefault
        '06/06/11 Task 8450 Added PerimeterLengthUnderground

        CalcPerimeterLengthDefaults(Nothing, pDefaultValue, 0, 0, 0, 0)

    End Sub
    ''' <summary>
    ''' Fails only when three things hold: the value is on user input, the surface is adjacent to
    ''' strongly ventilated space, and the entered length is exactly 0. On default, or when not
    ''' adjacent, any value passes.
    ''' </summary>
    Private Sub m_PerimeterLengthStronglyVentilated_ValidateEvent(ByRef pOutMsg As String, ByRef pIsValid As Boolean) Handles m_PerimeterLengthStronglyVentilated.ValidateEvent

        pIsValid = True
        pOutMsg = ""
        If m_PerimeterLengthStronglyVentilated.ValueUseDefault = False Then
            If m_IsAdjacentToStronglyVentilated AndAlso m_PerimeterLengthStronglyVentilated.ValueUserInput = 0 Then
                pOutMsg = "You have to enter the Perimeter length for Strongly Ventilated (m)"
                pIsValid = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Works like the strongly ventilated default handler, with the result returned through the
    ''' unheated output.
    ''' </summary>
    Private Sub m_PerimeterLengthUnheated_GetValueDefault(ByRef pDefaultValue As Single) Handles m_PerimeterLengthUnheated.GetValueDefault
        '06/06/11 Task 8450 Added PerimeterLengthUnderground

        CalcPerimeterLengthDefaults(Nothing, 0, pDefaultValue, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Same rule as the strongly ventilated check, using the unheated flag and value.
    ''' </summary>
    Private Sub m_PerimeterLengthUnheated_ValidateEvent(ByRef pOutMsg As String, ByRef pIsValid As Boolean) Handles m_PerimeterLengthUnheated.ValidateEvent

        pIsValid = True
        pOutMsg = ""
        If m_PerimeterLengthUnheated.ValueUseDefault = False Then
            If m_IsAdjacentToUnheated AndAlso m_PerimeterLengthUnheated.ValueUserInput = 0 Then
                pOutMsg = "You have to enter the Perimeter length for Unheated (m)"
                pIsValid = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Works like the strongly ventilated default handler, with the result returned through the
    ''' conditioned output.
    ''' </summary>
    Private Sub m_PerimeterLengthConditioned_GetValueDefault(ByRef pDefaultValue As System.Single) Handles m_PerimeterLengthConditioned.GetValueDefault
        '06/06/11 Task 8450 Added PerimeterLengthUnderground

        CalcPerimeterLengthDefaults(Nothing, 0, 0, pDefaultValue, 0, 0)

    End Sub

    ''' <summary>
    ''' Same rule as the strongly ventilated check, using the conditioned flag and value.
    ''' </summary>
    Private Sub m_PerimeterLengthConditioned_ValidateEvent(ByRef pOutMsg As String, ByRef pIsValid As Boolean) Handles m_PerimeterLengthConditioned.ValidateEvent

        pIsValid = True
        pOutMsg = ""
        If m_PerimeterLengthConditioned.ValueUseDefault = False Then
            If m_IsAdjacentToConditioned AndAlso m_PerimeterLengthConditioned.ValueUserInput = 0 Then
                pOutMsg = "You have to enter the Perimeter length for Conditioned (m)"
                pIsValid = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Works like the strongly ventilated default handler, with the result returned through the
    ''' underground output.
    ''' </summary>
    Private Sub m_PerimeterLengthUnderground_GetValueDefault(ByRef pDefaultValue As System.Single) Handles m_PerimeterLengthUnderground.GetValueDefault
        '06/06/11 Task 8450 Added PerimeterLengthUnderground

        CalcPerimeterLengthDefaults(Nothing, 0, 0, 0, pDefaultValue, 0)

    End Sub

    ''' <summary>
    ''' Same rule as the strongly ventilated check, using the underground flag and value.
    ''' </summary>
    Private Sub m_PerimeterLengthUnderground_ValidateEvent(ByRef pOutMsg As String, ByRef pIsValid As Boolean) Handles m_PerimeterLengthUnderground.ValidateEvent

        pIsValid = True
        pOutMsg = ""
        If m_PerimeterLengthUnderground.ValueUseDefault = False Then
            If m_IsAdjacentToUnderground AndAlso m_PerimeterLengthUnderground.ValueUserInput = 0 Then
                pOutMsg = "You have to enter the Perimeter length for Underground (m)"
                pIsValid = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Works like the strongly ventilated default handler, with the result returned through the
    ''' exterior output.
    ''' </summary>
    Private Sub m_PerimeterLengthExterior_GetValueDefault(ByRef pDefaultValue As Single) Handles m_PerimeterLengthExterior.GetValueDefault
        '06/06/11 Task 8450 Added PerimeterLengthUnderground

        CalcPerimeterLengthDefaults(Nothing, 0, 0, 0, 0, pDefaultValue)

    End Sub
    ''' <summary>
    ''' Same rule as the strongly ventilated check, using the exterior flag and value.
    ''' </summary>
    Private Sub m_PerimeterLengthExterior_ValidateEvent(ByRef pOutMsg As String, ByRef pIsValid As Boolean) Handles m_PerimeterLengthExterior.ValidateEvent

        pIsValid = True
        pOutMsg = ""
        If m_PerimeterLengthExterior.ValueUseDefault = False Then
            If m_IsAdjacentToExterior AndAlso m_PerimeterLengthExterior.ValueUserInput = 0 Then
                pOutMsg = "You have to enter the Perimeter length for Exterior (m)"
                pIsValid = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' These read-only views return the state from the last RecalcValues, reset or deserialization;
    ''' nothing is recomputed on read.
    ''' </summary>
    Public ReadOnly Property ContainsAdjacencyEditedManually() As Boolean
        Get
            ContainsAdjacencyEditedManually = m_ContainsAdjacencyEditedManually
        End Get
    End Property
    Public ReadOnly Property ContainsAdjacencyCorrectedCalc() As Boolean
        Get
            ContainsAdjacencyCorrectedCalc = m_ContainsAdjacencyCorrectedCalc
        End Get
    End Property
    Public ReadOnly Property HasAdjacentZonesWithStronglyVentilated() As Boolean
        Get
            HasAdjacentZonesWithStronglyVentilated = m_HasAdjacentZonesWithStronglyVentilated
        End Get
    End Property
    Public ReadOnly Property HasAdjacentZonesWithUnheated() As Boolean
        Get
            HasAdjacentZonesWithUnheated = m_HasAdjacentZonesWithUnheated
        End Get
    End Property
    Public ReadOnly Property HasAdjacentZonesWithConditioned() As Boolean
        Get
            HasAdjacentZonesWithConditioned = m_HasAdjacentZonesWithConditioned
        End Get
    End Property
    '06/06/11 Task 8450 Added PerimeterLengthUnderground
    Public ReadOnly Property HasAdjacentZonesWithUnderground() As Boolean
        Get
            HasAdjacentZonesWithUnderground = m_HasAdjacentZonesWithUnderground
        End Get
    End Property

    ''' <summary>
    ''' The IsAdjacentTo properties reflect the 0.0001 square metre threshold applied to the final
    ''' areas, not merely whether a matching adjacency exists.
    ''' </summary>
    Public ReadOnly Property IsAdjacentToExterior() As Boolean
        Get
            IsAdjacentToExterior = m_IsAdjacentToExterior
        End Get
    End Property
    Public ReadOnly Property IsAdjacentToStronglyVentilated() As Boolean
        Get
            IsAdjacentToStronglyVentilated = m_IsAdjacentToStronglyVentilated
        End Get
    End Property
    Public ReadOnly Property IsAdjacentToUnheated() As Boolean
        Get
            IsAdjacentToUnheated = m_IsAdjacentToUnheated
        End Get
    End Property
    Public ReadOnly Property IsAdjacentToConditioned() As Boolean
        Get
            IsAdjacentToConditioned = m_IsAdjacentToConditioned
        End Get
    End Property
    '06/06/11 Task 8450 Added PerimeterLengthUnderground
    Public ReadOnly Property IsAdjacentToUnderground() As Boolean
        Get
            IsAdjacentToUnderground = m_IsAdjacentToUnderground
        End Get
    End Property
    ''' <summary>
    ''' Returns the live perimeter object, so callers change its default or user choice directly. It
    ''' returns Nothing after CleanUp.
    ''' </summary>
    Public ReadOnly Property PerimeterLengthExterior() As clsValueWithUserInput
        Get
            PerimeterLengthExterior = m_PerimeterLengthExterior
        End Get
    End Property
    Public ReadOnly Property PerimeterLengthStronglyVentilated() As clsValueWithUserInput
        Get
            PerimeterLengthStronglyVentilated = m_PerimeterLengthStronglyVentilated
        End Get
    End Property
    Public ReadOnly Property PerimeterLengthUnheated() As clsValueWithUserInput
        Get
            PerimeterLengthUnheated = m_PerimeterLengthUnheated
        End Get
    End Property
    Public ReadOnly Property PerimeterLengthConditioned() As clsValueWithUserInput
        Get
            PerimeterLengthConditioned = m_PerimeterLengthConditioned
        End Get
    End Property
    '06/06/11 Task 8450 Added PerimeterLengthUnderground
    Public ReadOnly Property PerimeterLengthUnderground() As clsValueWithUserInput
        Get
            PerimeterLengthUnderground = m_PerimeterLengthUnderground
        End Get
    End Property

    '23/02/11 Task 8091 Adjacency Percentage Fix
    Public ReadOnly Property GroundPercentageMirror() As Single
        Get
            GroundPercentageMirror = m_GroundPercentageMirror
        End Get
    End Property
    Public ReadOnly Property ConditionedPercentageMirror() As Single
        Get
            ConditionedPercentageMirror = m_ConditionedPercentageMirror
        End Get
    End Property
    Public ReadOnly Property UnheatedPercentageMirror() As Single
        Get
            UnheatedPercentageMirror = m_UnheatedPercentageMirror
        End Get
    End Property
    Public ReadOnly Property StrongVentilatedPercentageMirror() As Single
        Get
            StrongVentilatedPercentageMirror = m_StrongVentilatedPercentageMirror
        End Get
    End Property
    ''' <summary>
    ''' Areas in square metres as left by RecalcValues, after material spreading, compensation and
    ''' the mirror shares.
    ''' </summary>
    Public ReadOnly Property StronglyVentilatedAdjacencyAreaInMetres() As Single
        Get
            StronglyVentilatedAdjacencyAreaInMetres = m_StronglyVentilatedAdjacencyAreaInMetres
        End Get
    End Property
    Public ReadOnly Property UnheatedAdjacencyAreaInMetres() As Single
        Get
            UnheatedAdjacencyAreaInMetres = m_UnheatedAdjacencyAreaInMetres
        End Get
    End Property
    Public ReadOnly Property ConditionedAdjacencyAreaInMetres() As Single
        Get
            ConditionedAdjacencyAreaInMetres = m_ConditionedAdjacencyAreaInMetres
        End Get
    End Property
    '06/06/11 Task 8450 Added PerimeterLengthUnderground
    Public ReadOnly Property UndergroundAdjacencyAreaInMetres() As Single
        Get
            UndergroundAdjacencyAreaInMetres = m_UndergroundAdjacencyAreaInMetres
        End Get
    End Property
    ''' <summary>
    ''' Can be negative when the covered areas or the mirror percentages exceed the surface, as
    ''' traced in RecalcValues.
    ''' </summary>
    Public ReadOnly Property ExternalAdjacencyAreaInMetres() As Single
        Get
            ExternalAdjacencyAreaInMetres = m_ExternalAdjacencyAreaInMetres
        End Get
    End Property
    '01/03/11 Task 8091 Adjacency Percentage Fix 2
    Public ReadOnly Property IgnoredAdjacencyAreaInMetres() As Single
        Get
            IgnoredAdjacencyAreaInMetres = m_IgnoredAdjacencyAreaInMetres
        End Get
    End Property
    Public ReadOnly Property AdjacencyToOwnMaterial() As Single
        Get
            AdjacencyToOwnMaterial = m_AdjacencyToOwnMaterial
        End Get
    End Property

    ''' <summary>
    ''' Sum of the four internal areas as they stood before AdjustExternalToCompensate and the
    ''' mirror shares changed them.
    ''' </summary>
    Public ReadOnly Property InternalAndMaterialAdjacencyAreaInMetres() As Single
        Get
            InternalAndMaterialAdjacencyAreaInMetres = m_InternalAndMaterialAdjacencyAreaInMetres
        End Get
    End Property

    'Added by helper class generator

    Public Overloads Sub Clear()
        ' Empties the adjacency items, clears the flags while keeping each perimeter's default
        ' choice, and recomputes the defaults. With no items left, the whole outline width goes to
        ' the exterior perimeter. It is declared Overloads, so a call through a CollectionBase
        ' reference runs only the base clear.
        MyBase.Clear()

        '06/06/11 Task 8450 Added PerimeterLengthUnderground

        Dim pOutPerimeterLengthStronglyVentilated As Single = 0
        Dim pOutPerimeterLengthUnheated As Single = 0
        Dim pOutPerimeterLengthConditioned As Single = 0
        Dim pOutPerimeterLengthUnderground As Single = 0
        Dim pOutPerimeterLengthExterior As Single = 0

        ' The area totals are not reset here; they keep their last values until the next
        ' RecalcValues.
        AdjacentToResetInternal(False)
        CalcPerimeterLengthDefaults(Nothing, pOutPerimeterLengthStronglyVentilated, pOutPerimeterLengthUnheated, pOutPerimeterLengthConditioned, pOutPerimeterLengthUnderground, pOutPerimeterLengthExterior)

    End Sub

    'constructors
    Public Sub New()
        ' Creates the five perimeter objects from the constants and a new outline polygon, and
        ' zeroes every flag, percentage and area. The other two constructors repeat this same
        ' setup before adding items.
        MyBase.New()
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_PerimeterLengthExterior = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_EXTERIOR, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthStronglyVentilated = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_STRONGLY_VENTILATED, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthUnheated = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_UNHEATED, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthConditioned = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_CONDITIONED, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthUnderground = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_UNDERGROUND, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_ContainsAdjacencyEditedManually = False
        '04/04/11 Task 8307 Bug - if an adjacency is added to a window or door then don't copy the perimeters to the corresponding face (wall)
        m_ContainsAdjacencyCorrectedCalc = False
        m_HasAdjacentZonesWithStronglyVentilated = False
        m_HasAdjacentZonesWithUnheated = False
        m_HasAdjacentZonesWithConditioned = False
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_HasAdjacentZonesWithUnderground = False
        m_IsAdjacentToExterior = False
        m_IsAdjacentToStronglyVentilated = False
        m_IsAdjacentToUnheated = False
        m_IsAdjacentToConditioned = False
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_IsAdjacentToUnderground = False
        '19/05/11 Task 8090 Needed to add a Surface Poly to the Adjacency Edit List
        SurfaceOrSurfacePartPoly = New GpcWrapper.Polygon

        '23/02/11 Task 8091 Adjacency Percentage Fix
        '01/03/11 Task 8091 Adjacency Percentage Fix 2
        m_GroundPercentageMirror = 0.0
        m_ConditionedPercentageMirror = 0.0
        m_UnheatedPercentageMirror = 0.0
        m_StrongVentilatedPercentageMirror = 0.0
        m_StronglyVentilatedAdjacencyAreaInMetres = 0.0
        m_UnheatedAdjacencyAreaInMetres = 0.0
        m_ConditionedAdjacencyAreaInMetres = 0.0
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_UndergroundAdjacencyAreaInMetres = 0.0
        m_ExternalAdjacencyAreaInMetres = 0.0
        '01/03/11 Task 8091 Adjacency Percentage Fix 2
        m_IgnoredAdjacencyAreaInMetres = 0.0
        m_AdjacencyToOwnMaterial = 0.0
        m_InternalAndMaterialAdjacencyAreaInMetres = 0.0
        m_HasMaterialAdjacency = False
        m_ForcePerimeterLengthUserInput = False

    End Sub
    ''' <summary>
    ''' After the usual setup, holds the same clsAdjacency references as clsValue. It takes none of
    ''' clsValue's perimeter values, flags, areas or polygon.
    ''' </summary>
    Public Sub New(ByVal clsValue As clsAdjacencyList)
        MyBase.New()
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_PerimeterLengthExterior = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_EXTERIOR, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthStronglyVentilated = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_STRONGLY_VENTILATED, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthUnheated = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_UNHEATED, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthConditioned = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_CONDITIONED, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthUnderground = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_UNDERGROUND, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_ContainsAdjacencyEditedManually = False
        '04/04/11 Task 8307 Bug - if an adjacency is added to a window or door then don't copy the perimeters to the corresponding face (wall)
        m_ContainsAdjacencyCorrectedCalc = False
        m_HasAdjacentZonesWithStronglyVentilated = False
        m_HasAdjacentZonesWithUnheated = False
        m_HasAdjacentZonesWithConditioned = False
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_HasAdjacentZonesWithUnderground = False
        m_IsAdjacentToExterior = False
        m_IsAdjacentToStronglyVentilated = False
        m_IsAdjacentToUnheated = False
        m_IsAdjacentToConditioned = False
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_IsAdjacentToUnderground = False
        '19/05/11 Task 8090 Needed to add a Surface Poly to the Adjacency Edit List
        SurfaceOrSurfacePartPoly = New GpcWrapper.Polygon

        '23/02/11 Task 8091 Adjacency Percentage Fix
        '01/03/11 Task 8091 Adjacency Percentage Fix 2
        m_GroundPercentageMirror = 0.0
        m_ConditionedPercentageMirror = 0.0
        m_UnheatedPercentageMirror = 0.0
        m_StrongVentilatedPercentageMirror = 0.0
        m_StronglyVentilatedAdjacencyAreaInMetres = 0.0
        m_UnheatedAdjacencyAreaInMetres = 0.0
        m_ConditionedAdjacencyAreaInMetres = 0.0
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_UndergroundAdjacencyAreaInMetres = 0.0
        m_ExternalAdjacencyAreaInMetres = 0.0
        '01/03/11 Task 8091 Adjacency Percentage Fix 2
        m_IgnoredAdjacencyAreaInMetres = 0.0
        m_AdjacencyToOwnMaterial = 0.0
        m_InternalAndMaterialAdjacencyAreaInMetres = 0.0
        m_HasMaterialAdjacency = False
        m_ForcePerimeterLengthUserInput = False


        AddRange(clsValue)
    End Sub

    ''' <summary>
    ''' Appends every item of clsValue in index order. Duplicates are allowed, because Add makes no
    ''' check.
    ''' </summary>
    Public Sub AddRange(ByVal clsValue As clsAdjacencyList)
        'Add all elements of clsValue to current collection
        Dim Element As Integer
        For Element = 0 To clsValue.Count - 1
            Me.Add(clsValue.Item(Element))
        Next
    End Sub

    ''' <summary>
    ''' Same setup as the parameterless constructor, after which the array's items are appended in
    ''' order.
    ''' </summary>
    Public Sub New(ByVal clsValue() As clsAdjacency)
        MyBase.New()
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_PerimeterLengthExterior = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_EXTERIOR, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthStronglyVentilated = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_STRONGLY_VENTILATED, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthUnheated = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_UNHEATED, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthConditioned = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_CONDITIONED, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_PerimeterLengthUnderground = New clsValueWithUserInput(PERIMETER_LENGTH_NAME_UNDERGROUND, PERIMETER_LENGTH_DECIMAL_PLACES, PERIMETER_LENGTH_MIN_VALUE, PERIMETER_LENGTH_MAX_VALUE)
        m_ContainsAdjacencyEditedManually = False
        '04/04/11 Task 8307 Bug - if an adjacency is added to a window or door then don't copy the perimeters to the corresponding face (wall)
        m_ContainsAdjacencyCorrectedCalc = False
        m_HasAdjacentZonesWithStronglyVentilated = False
        m_HasAdjacentZonesWithUnheated = False
        m_HasAdjacentZonesWithConditioned = False
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_HasAdjacentZonesWithUnderground = False
        m_IsAdjacentToExterior = False
        m_IsAdjacentToStronglyVentilated = False
        m_IsAdjacentToUnheated = False
        m_IsAdjacentToConditioned = False
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_IsAdjacentToUnderground = False
        '19/05/11 Task 8090 Needed to add a Surface Poly to the Adjacency Edit List
        SurfaceOrSurfacePartPoly = New GpcWrapper.Polygon

        '23/02/11 Task 8091 Adjacency Percentage Fix
        '01/03/11 Task 8091 Adjacency Percentage Fix 2
        m_GroundPercentageMirror = 0.0
        m_ConditionedPercentageMirror = 0.0
        m_UnheatedPercentageMirror = 0.0
        m_StrongVentilatedPercentageMirror = 0.0
        m_StronglyVentilatedAdjacencyAreaInMetres = 0.0
        m_UnheatedAdjacencyAreaInMetres = 0.0
        m_ConditionedAdjacencyAreaInMetres = 0.0
        '06/06/11 Task 8450 Added PerimeterLengthUnderground
        m_UndergroundAdjacencyAreaInMetres = 0.0
        m_ExternalAdjacencyAreaInMetres = 0.0
        '01/03/11 Task 8091 Adjacency Percentage Fix 2
        m_IgnoredAdjacencyAreaInMetres = 0.0
        m_AdjacencyToOwnMaterial = 0.0
        m_InternalAndMaterialAdjacencyAreaInMetres = 0.0
        m_HasMaterialAdjacency = False
        m_ForcePerimeterLengthUserInput = False

        AddRange(clsValue)
    End Sub

    Public Sub AddRange(ByVal clsValue() As clsAdjacency)
        'Add all elements of clsValue to current collection
        Dim Element As Integer
        For Element = 0 To clsValue.Length - 1
            Me.Add(clsValue(Element))
        Next
    End Sub

    ''' <summary>
    ''' Typed access to the underlying list: the getter casts, and the setter replaces the reference
    ''' at that index. An index outside 0 to Count - 1 throws from the underlying list.
    ''' </summary>
    Default Public Property Item(ByVal intIndex As Integer) As clsAdjacency
        Get
            Item = CType(List.Item(intIndex), clsAdjacency)
        End Get
        Set(ByVal Value As clsAdjacency)
            'make it a ref collection
            List.Item(intIndex) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the index at which the item was stored, which equals the Count before the call.
    ''' </summary>
    Public Function Add(ByVal clsValue As clsAdjacency) As Integer
        'Add clsValue to current collection
        Add = List.Add(clsValue)
    End Function

    ''' <summary>
    ''' Contains, IndexOf and Remove match items using the underlying list's Equals comparison.
    ''' </summary>
    Public Function Contains(ByVal clsValue As clsAdjacency) As Boolean
        'Return true if clsValue is in current collection
        Contains = List.Contains(clsValue)
    End Function

    Public Sub CopyTo(ByVal clsArray() As clsAdjacency, ByVal intIndex As Integer)
        'Copy the current collection starting at intIndex to clsArray
        List.CopyTo(clsArray, intIndex)
    End Sub

    Public Function IndexOf(ByVal clsValue As clsAdjacency) As Integer
        'Return the index of clsValue
        IndexOf = List.IndexOf(clsValue)
    End Function

    Public Sub Insert(ByVal intIndex As Integer, ByVal clsValue As clsAdjacency)
        'Insert clsValue into current collection at intIndex
        List.Insert(intIndex, clsValue)
    End Sub

    ''' <summary>
    ''' An item that is not in the list makes the underlying remove throw an ArgumentException.
    ''' </summary>
    Public Sub Remove(ByVal clsValue As clsAdjacency)
        'Remove clsValue from current collection
        List.Remove(clsValue)
    End Sub

    ''' <summary>
    ''' The collection hooks are left empty, so set, insert, clear, remove and validate all proceed
    ''' with no checks or side effects.
    ''' </summary>
    Protected Overrides Sub OnSet(ByVal intIndex As Integer, ByVal objOldValue As Object, ByVal objNewValue As Object)
        'Validate Set action
        'make it a ref collection
    End Sub
    Protected Overrides Sub OnInsert(ByVal intIndex As Integer, ByVal objValue As Object)
        'Validate Insert action
        'make it a ref collection
    End Sub
    Protected Overrides Sub OnClear()
        'Validate Clear action
    End Sub
    Protected Overrides Sub OnRemove(ByVal intIndex As Integer, ByVal objValue As Object)
        'Validate Remove action
        'make it a ref collection
    End Sub
    Protected Overrides Sub OnValidate(ByVal objValue As Object)
        'All values must be of type clsAdjacency
        'make it a ref collection
    End Sub

    ''' <summary>
    ''' Returns the typed enumerator below, so For Each over this list gets clsAdjacency items from
    ''' Current.
    ''' </summary>
    Public Function GetEnumerator() As clsAdjacencyEnumerator
        GetEnumerator = New clsAdjacencyEnumerator(Me)
    End Function

    ''' <summary>
    ''' Wraps the base collection's enumerator. The public MoveNext, Reset and typed Current serve
    ''' direct callers, and the interface members serve untyped ones; both move the same underlying
    ''' position.
    ''' </summary>
    Public Class clsAdjacencyEnumerator
        Implements System.Collections.IEnumerator

        Private iEnBaseEnumerator As System.Collections.IEnumerator

        Public Sub New(ByVal clsMappings As clsAdjacencyList)
            ' Uses CollectionBase's IEnumerable implementation, so items are walked in index order
            ' under that enumerator's rules.
            iEnBaseEnumerator = CType(clsMappings, System.Collections.IEnumerable).GetEnumerator()
        End Sub
        Public ReadOnly Property Current() As clsAdjacency
            Get
                Return CType(iEnBaseEnumerator.Current, clsAdjacency)
            End Get
        End Property
        ReadOnly Property System_Collections_IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return iEnBaseEnumerator.Current
            End Get
        End Property
        Public Function MoveNext() As Boolean
            Return iEnBaseEnumerator.MoveNext
        End Function
        Public Function IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Return iEnBaseEnumerator.MoveNext
        End Function
        Public Sub Reset()
            iEnBaseEnumerator.Reset()
        End Sub
        Public Sub IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            iEnBaseEnumerator.Reset()
        End Sub
    End Class

End Class
