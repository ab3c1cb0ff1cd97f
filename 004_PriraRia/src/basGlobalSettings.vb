' Holds the application-wide model and session state as module-level fields: the layer collection,
' six construction libraries, glass, HVAC, DHW, CHP and renewables lists, recommendations, TSCs
' and the EPBD audit, plus UI selection and DXF/view settings. Callers reach this state through
' thin properties whose setters only swap the reference. Each CleanUp* routine calls CleanUp on
' the current object, sets the field to Nothing and, when asked, puts a fresh empty instance in
' its place. Each Clear* routine pairs that with a forced re-creation. InitGlobalSettings must run
' before RecommendationsDefault is used and before RecCategories holds initialised content.
Option Strict Off
Option Explicit On

Module basGlobalSettings
    Private m_bUpdating As Boolean
    Public g_ADJACENCY_MaximumSurfaceThickness As Single ' cm -> Walls thicker than that not considered
    Private m_AssemblyInfo As AssemblyInfo = New AssemblyInfo 'global object holding the overall assembly information
    Private m_CurrentLayerNumber As Integer = 1 'updated when a new layer is added; starts from 1
    ''' <summary>
    ''' VB Collection of clsLayer objects, indexed from 1; every loop over it here runs 1 To Count.
    ''' </summary>
    Private m_Layers As New Collection
    ''' <summary>
    ''' Declared before the two clsOpening fields because their initialisers pass it in; module
    ''' fields initialise in textual order, so moving this below them would hand those constructors
    ''' Nothing.
    ''' </summary>
    Private m_TempTransforms As New clsTransforms

    Private m_WallInternalConstructions As New clsConstructions(clsConstruction.eConstructionVariant.Wall)
    Private m_WallExternalConstructions As New clsConstructions(clsConstruction.eConstructionVariant.Wall)
    Private m_RoofExternalConstructions As New clsConstructions(clsConstruction.eConstructionVariant.Roof)
    Private m_FloorCeilingInternalConstructions As New clsConstructions(clsConstruction.eConstructionVariant.FloorCeiling)
    Private m_FloorCeilingExternalConstructions As New clsConstructions(clsConstruction.eConstructionVariant.FloorCeiling)
    Private m_DoorConstructions As New clsConstructions(clsConstruction.eConstructionVariant.Door)

    Private m_GlassTypes As New clsGlassTypes
    Private m_GlobalGlassTypeAbsolutePercentageChange As String = ""
    ''' <summary>
    ''' Template opening for the global absolute/percentage window change, built on the shared
    ''' TempTransforms; it is a separate instance from the SetGlazingAndWindowSettings template, so
    ''' editing one leaves the other untouched.
    ''' </summary>
    Private m_GlobalWindowAbsolutePercentageChange As clsOpening = New clsOpening(m_TempTransforms, 0.0, 0.0, 1, 1, eFaceType.Wall)

    Private m_GlobalGlassTypeSetGlazingAndWindowSettings As String = ""
    Private m_GlobalWindowSetGlazingAndWindowSettings As clsOpening = New clsOpening(m_TempTransforms, 0.0, 0.0, 1, 1, eFaceType.Wall)

    Private m_HVACTypes As New clsHVACTypes
    Private m_DHWTypes As New clsDHWTypes
    Private m_CHP As New clsCHP

    Private m_SESs As New clsRenewablesArraylist
    Private m_PVSs As New clsRenewablesArraylist
    Private m_WindGens As New clsRenewablesArraylist

    Private m_Recommendations As New clsRecommendations
    ''' <summary>
    ''' Left Nothing until InitGlobalSettings or CleanUpRecommendationsDefault(True) creates and
    ''' initialises it.
    ''' </summary>
    Private m_RecommendationsDefault As clsRecommendations
    ''' <summary>
    ''' Created here without Init; InitGlobalSettings replaces it with an initialised instance.
    ''' </summary>
    Private m_RecCategories As New clsRecCategories

    Private m_TSCs As New clsTSCs

    Private g_bDXFUseSetColour As Boolean = False

    ''' <summary>
    ''' Written only through SetOverZone and ResetOverZone and read through OverZone, so outside
    ''' code cannot assign it directly.
    ''' </summary>
    Private g_OverZone As clsZone

    Public ReadOnly Property OverZone() As clsZone
        Get
            OverZone = g_OverZone
        End Get
    End Property

    Public Sub SetOverZone(ByVal cZone As clsZone)
        g_OverZone = cZone
    End Sub

    Public Sub ResetOverZone()
        SetOverZone(Nothing)
    End Sub

    ''' <summary>
    ''' Public, and not cleared by any Clear or CleanUp routine in this module.
    ''' </summary>
    Public g_ZonesSelected As New ArrayList

    ''' <summary>
    ''' IsFaceSelected compares against this by reference, not by value.
    ''' </summary>
    Public g_FaceSelected As clsFace = Nothing
    Public g_SelectedWorldFace As Drawing2D.GraphicsPath = Nothing

    ''' <summary>
    ''' Until assigned this holds the default Color value (Color.Empty); DXFUseSetColour starts
    ''' False.
    ''' </summary>
    Private g_DXFSetColour As Drawing.Color

    Private g_View2D As eView2D = eView2D.Plan

    Private g_EPBDAudit As New clsEPBDAudit

    ''' <summary>
    ''' This and the other read-write properties below only replace the stored reference; the setter
    ''' never calls CleanUp on the object it replaces.
    ''' </summary>
    Public Property EPBDAudit() As clsEPBDAudit
        Get
            EPBDAudit = g_EPBDAudit
        End Get
        Set(ByVal value As clsEPBDAudit)
            g_EPBDAudit = value
        End Set
    End Property

    Public Property RecommendationsDefault() As clsRecommendations
        Get
            RecommendationsDefault = m_RecommendationsDefault
        End Get
        Set(value As clsRecommendations)
            m_RecommendationsDefault = value
        End Set
    End Property

    Public Property RecCategories() As clsRecCategories
        Get
            RecCategories = m_RecCategories
        End Get
        Set(value As clsRecCategories)
            m_RecCategories = value
        End Set
    End Property

    Public Property Recommendations() As clsRecommendations
        Get
            Recommendations = m_Recommendations
        End Get
        Set(value As clsRecommendations)
            m_Recommendations = value
        End Set
    End Property

    Public Property TSCs() As clsTSCs
        Get
            TSCs = m_TSCs
        End Get
        Set(value As clsTSCs)
            m_TSCs = value
        End Set
    End Property

    Public Property DXFUseSetColour() As Boolean
        Get
            DXFUseSetColour = g_bDXFUseSetColour
        End Get
        Set(ByVal value As Boolean)
            g_bDXFUseSetColour = value
        End Set
    End Property

    Public Property DXFSetColour() As Drawing.Color
        Get
            DXFSetColour = g_DXFSetColour
        End Get
        Set(ByVal value As Drawing.Color)
            g_DXFSetColour = value
        End Set
    End Property

    Public Property View2D() As eView2D
        Get
            View2D = g_View2D
        End Get
        Set(ByVal value As eView2D)
            g_View2D = value
        End Set
    End Property

    Public Property SESs() As clsRenewablesArraylist
        Get
            SESs = m_SESs
        End Get
        Set(value As clsRenewablesArraylist)
            m_SESs = value
        End Set
    End Property

    Public Property PVSs() As clsRenewablesArraylist
        Get
            PVSs = m_PVSs
        End Get
        Set(value As clsRenewablesArraylist)
            m_PVSs = value
        End Set
    End Property

    Public Property WindGens() As clsRenewablesArraylist
        Get
            WindGens = m_WindGens
        End Get
        Set(value As clsRenewablesArraylist)
            m_WindGens = value
        End Set
    End Property
    '
    Public Property GlobalAssemblyInfo() As AssemblyInfo 'global object holding the overall assembly information
        Get
            GlobalAssemblyInfo = m_AssemblyInfo
        End Get
        Set(value As AssemblyInfo)
            m_AssemblyInfo = value
        End Set
    End Property

    Public Property CurrentLayerNumber() As Integer
        Get
            CurrentLayerNumber = m_CurrentLayerNumber
        End Get
        Set(value As Integer)
            m_CurrentLayerNumber = value
        End Set
    End Property

    Public Property Updating() As Boolean
        Get
            Updating = m_bUpdating
        End Get
        Set(value As Boolean)
            m_bUpdating = value
        End Set
    End Property


    Public Property Layers() As Collection
        Get
            Layers = m_Layers
        End Get
        Set(value As Collection)
            m_Layers = value
        End Set
    End Property

    ''' <summary>
    ''' Linear scan from item 1 that skips Nothing entries and returns the first layer whose
    ''' LayerNumber matches. If two layers share a number, the lower index wins, and Nothing is
    ''' returned when none matches or the collection is empty. For example, with layers numbered 1,
    ''' 2, 2, asking for 2 returns the second item.
    ''' </summary>
    Public Function GetLayerByLayerNumber(ByVal pLayerNumber As Integer) As clsLayer
        Dim retLayer As clsLayer = Nothing
        Dim curLayer As clsLayer

        For i As Integer = 1 To m_Layers.Count
            curLayer = m_Layers.Item(i)
            If Not curLayer Is Nothing Then
                If curLayer.LayerNumber = pLayerNumber Then
                    retLayer = curLayer
                    Exit For
                End If
            End If
        Next i

        GetLayerByLayerNumber = retLayer
    End Function

    ''' <summary>
    ''' Applies the distribution to the module's own layer collection by delegating to the overload
    ''' below.
    ''' </summary>
    Public Sub DistributeAdjacenciesToSurfacesForAllLayers()
        DistributeAdjacenciesToSurfacesForAllLayers(m_Layers)
    End Sub

    ''' <summary>
    ''' Calls DistributeAdjacenciesToSurfacesForAllZones on each layer in index order. Unlike
    ''' GetLayerByLayerNumber there is no Nothing check, so every item must be a clsLayer instance.
    ''' The ByRef collection is only read, never reassigned.
    ''' </summary>
    Public Sub DistributeAdjacenciesToSurfacesForAllLayers(ByRef pLayers As Collection)
        Dim curLayer As clsLayer

        For i As Integer = 1 To pLayers.Count
            curLayer = pLayers.Item(i)
            curLayer.DistributeAdjacenciesToSurfacesForAllZones()
        Next i
    End Sub

    ''' <summary>
    ''' Read-only: the same clsTransforms instance lives for the whole process and is shared by the
    ''' template openings above.
    ''' </summary>
    Public ReadOnly Property TempTransforms() As clsTransforms
        Get
            TempTransforms = m_TempTransforms
        End Get
    End Property

    ''' <summary>
    ''' Internal and external wall lists both use the Wall variant; the two are told apart only by
    ''' which field holds them.
    ''' </summary>
    Public Property WallInternalConstructions() As clsConstructions
        Get
            WallInternalConstructions = m_WallInternalConstructions
        End Get
        Set(value As clsConstructions)
            m_WallInternalConstructions = value
        End Set
    End Property

    Public Property WallExternalConstructions() As clsConstructions
        Get
            WallExternalConstructions = m_WallExternalConstructions
        End Get
        Set(value As clsConstructions)
            m_WallExternalConstructions = value
        End Set
    End Property

    Public Property FloorCeilingInternalConstructions() As clsConstructions
        Get
            FloorCeilingInternalConstructions = m_FloorCeilingInternalConstructions
        End Get
        Set(value As clsConstructions)
            m_FloorCeilingInternalConstructions = value
        End Set
    End Property

    Public Property FloorCeilingExternalConstructions() As clsConstructions
        Get
            FloorCeilingExternalConstructions = m_FloorCeilingExternalConstructions
        End Get
        Set(value As clsConstructions)
            m_FloorCeilingExternalConstructions = value
        End Set
    End Property

    Public Property RoofExternalConstructions() As clsConstructions
        Get
            RoofExternalConstructions = m_RoofExternalConstructions
        End Get
        Set(value As clsConstructions)
            m_RoofExternalConstructions = value
        End Set
    End Property

    Public Property DoorConstructions() As clsConstructions
        Get
            DoorConstructions = m_DoorConstructions
        End Get
        Set(value As clsConstructions)
            m_DoorConstructions = value
        End Set
    End Property

    Public Property GlassTypes() As clsGlassTypes
        Get
            GlassTypes = m_GlassTypes
        End Get
        Set(value As clsGlassTypes)
            m_GlassTypes = value
        End Set
    End Property

    Public Property GlobalGlassTypeAbsolutePercentageChange() As String
        Get
            GlobalGlassTypeAbsolutePercentageChange = m_GlobalGlassTypeAbsolutePercentageChange
        End Get
        Set(value As String)
            m_GlobalGlassTypeAbsolutePercentageChange = value
        End Set
    End Property
    Public Property GlobalWindowAbsolutePercentageChange() As clsOpening
        Get
            GlobalWindowAbsolutePercentageChange = m_GlobalWindowAbsolutePercentageChange
        End Get
        Set(value As clsOpening)
            m_GlobalWindowAbsolutePercentageChange = value
        End Set
    End Property

    Public Property GlobalGlassTypeSetGlazingAndWindowSettings() As String
        Get
            GlobalGlassTypeSetGlazingAndWindowSettings = m_GlobalGlassTypeSetGlazingAndWindowSettings
        End Get
        Set(value As String)
            m_GlobalGlassTypeSetGlazingAndWindowSettings = value
        End Set
    End Property
    Public Property GlobalWindowSetGlazingAndWindowSettings() As clsOpening
        Get
            GlobalWindowSetGlazingAndWindowSettings = m_GlobalWindowSetGlazingAndWindowSettings
        End Get
        Set(value As clsOpening)
            m_GlobalWindowSetGlazingAndWindowSettings = value
        End Set
    End Property

    Public Property HVACTypes() As clsHVACTypes
        Get
            HVACTypes = m_HVACTypes
        End Get
        Set(value As clsHVACTypes)
            m_HVACTypes = value
        End Set
    End Property

    ''' <summary>
    ''' No setter; this list is replaced only through ClearDHWTypes or CleanUpDHWTypes.
    ''' </summary>
    Public ReadOnly Property DHWTypes() As clsDHWTypes
        Get
            DHWTypes = m_DHWTypes
        End Get
    End Property

    ''' <summary>
    ''' No setter; replaced only through CleanUpCHP.
    ''' </summary>
    Public ReadOnly Property CHP() As clsCHP
        Get
            CHP = m_CHP
        End Get
    End Property

    ''' <summary>
    ''' Same effect as CleanUpLayers(True): layers are cleaned up and an empty collection takes
    ''' their place. m_CurrentLayerNumber is not reset here.
    ''' </summary>
    Public Sub ClearLayersAndZones()

        CleanUpLayers(False)
        m_Layers = New Collection
    End Sub

    ''' <summary>
    ''' All six libraries are cleaned first and then re-created with the same variants as their
    ''' declarations, so after this call none of them is Nothing.
    ''' </summary>
    Public Sub ClearConstructions()
        CleanUpWallExternalConstructions(False)
        CleanUpWallInternalConstructions(False)
        CleanUpRoofExternalConstructions(False)
        CleanUpFloorCeilingExternalConstructions(False)
        CleanUpFloorCeilingInternalConstructions(False)
        CleanUpDoorConstructions(False)
        m_WallInternalConstructions = New clsConstructions(clsConstruction.eConstructionVariant.Wall)
        m_WallExternalConstructions = New clsConstructions(clsConstruction.eConstructionVariant.Wall)
        m_RoofExternalConstructions = New clsConstructions(clsConstruction.eConstructionVariant.Roof)
        m_FloorCeilingInternalConstructions = New clsConstructions(clsConstruction.eConstructionVariant.FloorCeiling)
        m_FloorCeilingExternalConstructions = New clsConstructions(clsConstruction.eConstructionVariant.FloorCeiling)
        m_DoorConstructions = New clsConstructions(clsConstruction.eConstructionVariant.Door)
    End Sub

    ''' <summary>
    ''' Cleans up the current glass types, then guarantees a new empty list.
    ''' </summary>
    Public Sub ClearGlassTypes()

        CleanUpGlassTypes(False)

        m_GlassTypes = New clsGlassTypes
    End Sub


    ''' <summary>
    ''' Cleans up the current HVAC types, then guarantees a new empty list.
    ''' </summary>
    Public Sub ClearHVACTypes()

        CleanUpHVACTypes(False)

        m_HVACTypes = New clsHVACTypes
    End Sub

    ''' <summary>
    ''' Unlike the other Clear routines, the list is not left empty: a default generator is inserted
    ''' at once. That insertion also adds recommendations, so Recommendations must not be Nothing
    ''' when this runs.
    ''' </summary>
    Public Sub ClearDHWTypes()

        CleanUpDHWTypes(False)

        m_DHWTypes = New clsDHWTypes

        Dim newDHW As clsDHWType = Nothing
        ' The ByRef result is received into a local and discarded; only the side effects on the
        ' lists matter here.
        Call InsertDefaultDHW(newDHW)

    End Sub

    ''' <summary>
    ''' Cleans up the current recommendations, then guarantees a new empty list.
    ''' </summary>
    Public Sub ClearRecommendations()

        CleanUpRecommendations(False)

        m_Recommendations = New clsRecommendations
    End Sub

    ''' <summary>
    ''' CleanUp pattern shared by the routines below: release the current object if any, drop the
    ''' reference, and with True create an empty replacement; with False the field is left Nothing
    ''' until something assigns it.
    ''' </summary>
    Public Sub CleanUpTSCs(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_TSCs Is Nothing Then m_TSCs.CleanUp()
        m_TSCs = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_TSCs = New clsTSCs
        End If
    End Sub

    ''' <summary>
    ''' Equivalent to CleanUpTSCs(True).
    ''' </summary>
    Public Sub ClearTSCs()

        CleanUpTSCs(False)
        m_TSCs = New clsTSCs
    End Sub


    ''' <summary>
    ''' Builds a default DHW generator and places it at index 0 so it comes before any existing
    ''' entries. It adds its NCM recommendations and hands the new object back through the ByRef
    ''' parameter. Calling it twice inserts two defaults.
    ''' </summary>
    Public Sub InsertDefaultDHW(ByRef pOutDefaultDHW As clsDHWType)

        Dim newDHW As New clsDHWType
        newDHW.HeatGenPost98 = False
        newDHW.Name = "Default DHW generator"
        ' Efficiency is stored as text, not as a number.
        newDHW.DefaultEfficiency = "0.65"
        '
        m_DHWTypes.DHWTypes.Insert(0, newDHW)
        '
        Recommendations.AddRecsForDHWNCM(newDHW)
        '
        pOutDefaultDHW = newDHW
    End Sub

    ''' <summary>
    ''' Resets all three renewables lists (SES, PVS, wind) together and leaves each one empty, not
    ''' Nothing.
    ''' </summary>
    Public Sub ClearRESTypes()
        CleanUpSES(False)
        CleanUpPVS(False)
        CleanUpWindGens(False)

        m_SESs = New clsRenewablesArraylist
        m_PVSs = New clsRenewablesArraylist
        m_WindGens = New clsRenewablesArraylist
    End Sub


    ''' <summary>
    ''' True only when cFace is the very object held in g_FaceSelected. A Nothing argument returns
    ''' False even when no face is selected, which a plain Is test would report as True because
    ''' Nothing Is Nothing.
    ''' </summary>
    Public Function IsFaceSelected(ByVal cFace As clsFace) As Boolean
        If (Not cFace Is Nothing) Then
            IsFaceSelected = (cFace Is g_FaceSelected)
        Else
            IsFaceSelected = False
        End If
    End Function


    ''' <summary>
    ''' Must run at start-up: it is the only routine here, besides the CleanUp*(True) variants, that
    ''' creates RecommendationsDefault. It replaces both objects without cleaning up their
    ''' predecessors.
    ''' </summary>
    Public Sub InitGlobalSettings()

        RecommendationsDefault = New clsRecommendations
        RecommendationsDefault.InitRecommendationsDefault()

        RecCategories = New clsRecCategories
        RecCategories.Init()
    End Sub

    ''' <summary>
    ''' With True the replacement is also initialised through Init, unlike the empty replacements
    ''' made by most CleanUp routines.
    ''' </summary>
    Public Sub CleanUpRecCategories(ByVal pCreateNewEmptyCollection As Boolean)

        If Not RecCategories Is Nothing Then RecCategories.CleanUp()
        RecCategories = Nothing
        If (pCreateNewEmptyCollection = True) Then
            RecCategories = New clsRecCategories
            RecCategories.Init()
        End If

    End Sub

    ''' <summary>
    ''' With True the replacement is filled through InitRecommendationsDefault, not left empty.
    ''' </summary>
    Public Sub CleanUpRecommendationsDefault(ByVal pCreateNewEmptyCollection As Boolean)

        If Not RecommendationsDefault Is Nothing Then RecommendationsDefault.CleanUp()
        RecommendationsDefault = Nothing
        If (pCreateNewEmptyCollection = True) Then
            RecommendationsDefault = New clsRecommendations
            RecommendationsDefault.InitRecommendationsDefault()
        End If
    End Sub

    ''' <summary>
    ''' Each non-Nothing layer is cleaned up before the collection reference is dropped; when
    ''' m_Layers is already Nothing the loop is skipped.
    ''' </summary>
    Public Sub CleanUpLayers(ByVal pCreateNewEmptyCollection As Boolean)
        Dim curLayer As clsLayer
        If Not m_Layers Is Nothing Then
            For i As Integer = 1 To m_Layers.Count
                curLayer = m_Layers.Item(i)
                If Not curLayer Is Nothing Then
                    curLayer.CleanUp()
                End If
            Next i
        End If

        m_Layers = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_Layers = New Collection
        End If
    End Sub

    ''' <summary>
    ''' With True the new list keeps the Wall variant, matching the declaration.
    ''' </summary>
    Public Sub CleanUpWallInternalConstructions(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_WallInternalConstructions Is Nothing Then m_WallInternalConstructions.CleanUp()
        m_WallInternalConstructions = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_WallInternalConstructions = New clsConstructions(clsConstruction.eConstructionVariant.Wall)
        End If
    End Sub

    Public Sub CleanUpWallExternalConstructions(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_WallExternalConstructions Is Nothing Then m_WallExternalConstructions.CleanUp()
        m_WallExternalConstructions = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_WallExternalConstructions = New clsConstructions(clsConstruction.eConstructionVariant.Wall)
        End If
    End Sub

    ''' <summary>
    ''' With True the replacement uses the Roof variant.
    ''' </summary>
    Public Sub CleanUpRoofExternalConstructions(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_RoofExternalConstructions Is Nothing Then m_RoofExternalConstructions.CleanUp()
        m_RoofExternalConstructions = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_RoofExternalConstructions = New clsConstructions(clsConstruction.eConstructionVariant.Roof)
        End If
    End Sub

    ''' <summary>
    ''' With True the replacement uses the FloorCeiling variant.
    ''' </summary>
    Public Sub CleanUpFloorCeilingInternalConstructions(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_FloorCeilingInternalConstructions Is Nothing Then m_FloorCeilingInternalConstructions.CleanUp()
        m_FloorCeilingInternalConstructions = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_FloorCeilingInternalConstructions = New clsConstructions(clsConstruction.eConstructionVariant.FloorCeiling)
        End If
    End Sub

    Public Sub CleanUpFloorCeilingExternalConstructions(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_FloorCeilingExternalConstructions Is Nothing Then m_FloorCeilingExternalConstructions.CleanUp()
        m_FloorCeilingExternalConstructions = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_FloorCeilingExternalConstructions = New clsConstructions(clsConstruction.eConstructionVariant.FloorCeiling)
        End If
    End Sub

    ''' <summary>
    ''' With True the replacement uses the Door variant.
    ''' </summary>
    Public Sub CleanUpDoorConstructions(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_DoorConstructions Is Nothing Then m_DoorConstructions.CleanUp()
        m_DoorConstructions = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_DoorConstructions = New clsConstructions(clsConstruction.eConstructionVariant.Door)
        End If
    End Sub

    Public Sub CleanUpGlassTypes(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_GlassTypes Is Nothing Then m_GlassTypes.CleanUp()
        m_GlassTypes = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_GlassTypes = New clsGlassTypes
        End If
    End Sub


    Public Sub CleanUpHVACTypes(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_HVACTypes Is Nothing Then m_HVACTypes.CleanUp()
        m_HVACTypes = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_HVACTypes = New clsHVACTypes
        End If
    End Sub

    ''' <summary>
    ''' Unlike ClearDHWTypes, this inserts no default generator, so with True the list really is
    ''' empty.
    ''' </summary>
    Public Sub CleanUpDHWTypes(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_DHWTypes Is Nothing Then m_DHWTypes.CleanUp()
        m_DHWTypes = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_DHWTypes = New clsDHWTypes
        End If
    End Sub

    ''' <summary>
    ''' Only way to swap the CHP object, since its property is read-only.
    ''' </summary>
    Public Sub CleanUpCHP(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_CHP Is Nothing Then m_CHP.CleanUp()
        m_CHP = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_CHP = New clsCHP
        End If
    End Sub

    ''' <summary>
    ''' With False, SESs returns Nothing until it is re-created.
    ''' </summary>
    Public Sub CleanUpSES(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_SESs Is Nothing Then m_SESs.CleanUp()
        m_SESs = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_SESs = New clsRenewablesArraylist
        End If
    End Sub
    Public Sub CleanUpPVS(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_PVSs Is Nothing Then m_PVSs.CleanUp()
        m_PVSs = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_PVSs = New clsRenewablesArraylist
        End If
    End Sub
    Public Sub CleanUpWindGens(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_WindGens Is Nothing Then m_WindGens.CleanUp()
        m_WindGens = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_WindGens = New clsRenewablesArraylist
        End If
    End Sub



    ''' <summary>
    ''' With False, Recommendations becomes Nothing, and InsertDefaultDHW cannot run until it is
    ''' re-created.
    ''' </summary>
    Public Sub CleanUpRecommendations(ByVal pCreateNewEmptyCollection As Boolean)

        If Not m_Recommendations Is Nothing Then m_Recommendations.CleanUp()
        m_Recommendations = Nothing
        If (pCreateNewEmptyCollection = True) Then
            m_Recommendations = New clsRecommendations
        End If


    End Sub

    ''' <summary>
    ''' With False, EPBDAudit returns Nothing until a new object is assigned through its setter or
    ''' this is called with True.
    ''' </summary>
    Public Sub CleanUpEPBDAudit(ByVal pCreateNewEmptyCollection As Boolean)


        If Not g_EPBDAudit Is Nothing Then g_EPBDAudit.CleanUp()
        g_EPBDAudit = Nothing
        If (pCreateNewEmptyCollection = True) Then
            g_EPBDAudit = New clsEPBDAudit
        End If

    End Sub


End Module
