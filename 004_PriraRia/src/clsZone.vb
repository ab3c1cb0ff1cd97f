Option Explicit On

Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports PriraRia.GpcWrapper


Public Class clsZone
    Inherits SYTAREXBaseObject
    Implements IDisposable, basRenaming.ICCBaseObject

    ''' <summary>
    ''' Taken from a global counter whenever an instance is created, so each new zone gets the next
    ''' number. Deserialize replaces it with the saved value for files of version 4 and later, and
    ''' the UniqueID property setter can also overwrite it.
    ''' </summary>
    Private m_UniqueID As Integer = basGlobal.UNIQUEID_GetNext_ZONE() 'Take from parent layer
    ''' <summary>
    ''' A new Guid for every instance. Serialize writes it and Deserialize reads it only when the
    ''' include-GUID flag is True, so both sides must pass the same flag or every later field is
    ''' read out of step. CleanUp resets it to Guid.Empty.
    ''' </summary>
    Private m_ZoneGUID As Guid = Guid.NewGuid()                'GUID used for 'Find using IES to ensure a unique zone is found
    ''' <summary>
    ''' Face i of this polyhedron and entry i of m_Surfaces describe the same side of the zone;
    ''' almost every loop below relies on that pairing. It stays Nothing after the freehand
    ''' constructor and after CleanUp, and every method here that walks the faces needs it to be
    ''' set.
    ''' </summary>
    Public Polyhedron As clsPolyhedron                        'Polyhedron for zone object - note unlike other types of object the Polyhedron is made Public so that the botton number allocation (by storey) can be carried out outside this module
    ''' <summary>
    ''' Working copy created by Begin3DDrag. Perform3DDrag moves this copy and DrawZone draws it
    ''' when asked for the drag outline, while the real Polyhedron stays unchanged until End3DDrag.
    ''' </summary>
    Private m_PolyhedronDrag As clsPolyhedron

    ''' <summary>
    ''' True from Begin3DDrag until End3DDrag or Cancel3DDrag, and both of those do nothing unless
    ''' it is set.
    ''' </summary>
    Private m_b3DDragging As Boolean = False
    ''' <summary>
    ''' While True, Draw paints the drag outline over the normal zone outline.
    ''' </summary>
    Private m_bHasRubberBanded As Boolean = False
    'Polygon for zone used during creation and display of zone in 2D
    Public m_Polygon As clsPolygonZone

    'Zone status
    Private m_bEnclosed As Boolean = False
    ''' <summary>
    ''' Set from outside through the Intersect property. While True, Draw uses the intersect colour,
    ''' DrawZone keeps the selected colour off, and CheckZoneGeometryValidity reports the zone.
    ''' </summary>
    Private m_bIntersect As Boolean = False
    ''' <summary>
    ''' Set by the constructors only after the geometry is built, so it still holds 0 while the
    ''' polyhedron is created. Deserialize reads the saved value but then replaces it with its
    ''' iLayerNumber argument.
    ''' </summary>
    Private m_LayerNumber As Integer

    'Drag coordinates
    Private m_dragFromPoint As PointF
    ''' <summary>
    ''' m_dragFromPoint holds the point where Begin3DDrag started. m_dragToPoint holds the
    ''' view-adjusted offset from CreateDestPointforView, not an absolute position.
    ''' </summary>
    Private m_dragToPoint As PointF

    'Variables for all views
    Private m_bViewIn3D As Boolean = True
    ''' <summary>
    ''' A VB Collection, so items are indexed from 1. Each clsAdjacency has a 1-based
    ''' ThisSurfaceNumber that ties it to face ThisSurfaceNumber-1. It is filled by
    ''' GetZoneAdjacenciesPass1 and Pass3 and trimmed by Pass2 and TidyUpAdjacencies.
    ''' </summary>
    Private m_Adjacencies As New Collection
    ''' <summary>
    ''' Filled in Pass1 from the second triangle search, the one called with True as its second
    ''' argument. GetVeryCloseAdjacentZones reads the zone names from it, and it is saved and loaded
    ''' separately from m_Adjacencies.
    ''' </summary>
    Private m_VeryCloseAdjacencies As New Collection                'not included from zone calcs - but used in many cases to display amalgamate zones
    ''' <summary>
    ''' Holds one clsSurface for each polyhedron face, at the same index. AddSurfaces rebuilds it
    ''' from the face count, and Deserialize rebuilds it from the saved count.
    ''' </summary>
    Private m_Surfaces As New ArrayList
    ''' <summary>
    ''' The 3D view rotation and depth are stored, saved and restored as plain numbers; nothing in
    ''' this class applies them.
    ''' </summary>
    Private m_View3DXrot As Single = -80
    Private m_View3DYrot As Single = 0
    Private m_View3DZrot As Single = 45
    Private m_View3dZ As Single = -3

    'General settings variables
    Private m_MasterZoneName As String = ""
    ''' <summary>
    ''' Stored as an Integer and cast to eZoneType by the ZoneType property. MASTER and SLAVE change
    ''' which colour Draw uses and let GetFloorAreaInMetres subtract area shared with other members
    ''' of the merge group.
    ''' </summary>
    Private m_ZoneType As Integer = eZoneType.NOTMERGED

    'Results
    Private m_RiskOfOverheating As String = "Not calculated yet"
    ''' <summary>
    ''' Exposed as Name. Adjacency filtering in DistributeAdjacenciesToSurfaces and Pass3 compares
    ''' ThisZoneName with this value, and FindZone and GetMySlaves look zones up by name, so the
    ''' text must stay in step with what the adjacencies hold.
    ''' </summary>
    Private m_ZoneName As String = ""
    ''' <summary>
    ''' The override flag and its value are saved, loaded and exposed as properties;
    ''' GetVolumeInMetres does not read either of them.
    ''' </summary>
    Private m_bOverrideZoneVolume As Boolean = False
    Private m_OverrideZoneVolumeValue As Single = 0.0F

''' <summary>
''' Runs the shared disposal path with disposing set to True, then suppresses finalization for this
''' instance.
''' </summary>
Public Sub Dispose() Implements IDisposable.Dispose
	Dispose(True)
	GC.SuppressFinalize(Me)
End Sub

''' <summary>
''' Only the 2D polygon is disposed here; the polyhedron, surfaces and adjacencies are released by
''' CleanUp. disposedValue is set even when disposing is False, so any later call does nothing.
''' </summary>
Protected Overridable Sub Dispose(ByVal disposing As Boolean)
	If Not disposedValue Then
		If disposing Then
			If Not m_Polygon Is Nothing Then
				m_Polygon.Dispose()
			End If
			m_Polygon = Nothing
		End If
	End If
	disposedValue = True
End Sub

#Region " IDisposable Support "
	' Do not change or add Overridable to these methods.
	' Put cleanup code in Dispose(ByVal disposing As Boolean).
	Private disposedValue As Boolean = False        ' To detect redundant calls
#End Region


    ''' <summary>
    ''' Rotated together with the geometry in RotateClockwise and in both RecreatePolyhedron
    ''' methods. Each Deserialize cleans the old instance and puts a new one in its place.
    ''' </summary>
    Private m_SameSpaceSurfaceData As New clsZoneSameSpaceSurfaceData
    Public Property SameSpaceSurfaceData() As clsZoneSameSpaceSurfaceData
        Get
            Return m_SameSpaceSurfaceData
        End Get
        Set(ByVal value As clsZoneSameSpaceSurfaceData)
            m_SameSpaceSurfaceData = value
        End Set
    End Property

    ''' <summary>
    ''' Written near the end of Serialize. Deserialize cleans the old instance, then reads a new one
    ''' for files of version 39 or later; for older files it starts empty.
    ''' </summary>
    Private m_ZoneTSCData As New clsZoneTSCData
    Public Property ZoneTSCData() As clsZoneTSCData
        Get
            Return m_ZoneTSCData
        End Get
        Set(ByVal value As clsZoneTSCData)
            m_ZoneTSCData = value
        End Set
    End Property


    ''' <summary>
    ''' Numeric form of the space-type display strings. GetZoneSpaceTypeAsEnum is the only
    ''' text-to-value mapping shown, and any text it does not recognise becomes UNDEFINED.
    ''' </summary>
    Public Enum eZoneSpaceType
		UNDEFINED = 0

		Exterior = 1
		Strongly_ventilated_spaces = 2
		Unheated_adjoining_space = 3
		Conditioned_adjoining_space = 4
        Underground = 5

        SameSpace = 6
    End Enum

    ''' <summary>
    ''' Exact, case-sensitive match on the display strings. For example, "Unheated adjoining space"
    ''' gives Unheated_adjoining_space, but "unheated adjoining space" or an empty string falls
    ''' through to the UNDEFINED value set on the first line.
    ''' </summary>
    Public Shared Function GetZoneSpaceTypeAsEnum(ByVal pZoneSpaceType As String) As eZoneSpaceType
        GetZoneSpaceTypeAsEnum = eZoneSpaceType.UNDEFINED

        Select Case pZoneSpaceType
            Case "Conditioned adjoining space"
                GetZoneSpaceTypeAsEnum = eZoneSpaceType.Conditioned_adjoining_space
            
            Case "Exterior"
                GetZoneSpaceTypeAsEnum = eZoneSpaceType.Exterior
            
            Case "Strongly ventilated spaces"
                GetZoneSpaceTypeAsEnum = eZoneSpaceType.Strongly_ventilated_spaces
            
            Case "Underground"
                GetZoneSpaceTypeAsEnum = eZoneSpaceType.Underground
            
            Case "Unheated adjoining space"
                GetZoneSpaceTypeAsEnum = eZoneSpaceType.Unheated_adjoining_space
            
            Case "Same space"
                GetZoneSpaceTypeAsEnum = eZoneSpaceType.SameSpace
        End Select

    End Function

	#Region "Interface_CotainsEnumsForUI"

    ''' <summary>
    ''' Records how the zone was built: Rectangular, Roof or Freehand, set by the matching
    ''' constructor. The abstract size and apex fields below are plain stored values that are saved,
    ''' and Deserialize sets them to -1 for files older than version 26.
    ''' </summary>
    Private m_ZoneCreationType As eZoneCreationType = eZoneCreationType.UNDEFINED
    Private m_ZoneEditedIn3D As Boolean = False
    Private m_ZoneAbstractDimX As Single = 0.0F
    Private m_ZoneAbstractDimY As Single = 0.0F
    Private m_ZoneAbstractDimZ As Single = 0.0F
    Private m_ZoneAbstractDimRoofApexFromWall As Single = 0.0F
    Private m_ZoneRoofApexOrientation As eZoneRoofApexOrientation = eZoneRoofApexOrientation.UNDEFINED
    ''' <summary>
    ''' Captured from the global 2D view when the instance is created. Afterwards only Deserialize
    ''' changes it, using Plan for files older than version 26.
    ''' </summary>
    Private m_ZoneView2DOnCreation As eView2D = basGlobalSettings.View2D
    Private m_ZoneAbstractPoints2DFromZonePolygon As New ArrayList
    Private m_ConstantIlluminanceControl As Boolean = False
    ''' <summary>
    ''' Declared WithEvents so that m_ZoneHeight_ValidateEvent and m_ZoneHeight_GetValueDefault
    ''' below answer its events. Deserialize reapplies these same constructor arguments through
    ''' SetPropertiesFixed after loading.
    ''' </summary>
    Private WithEvents m_ZoneHeight As New clsValueWithUserInput("Height (m)", 3, 0, 999999)
    Private m_ZoneShellAndCoreIsFitoutArea As Boolean = False
    ''' <summary>
    ''' Kept as display text. Validation converts it with GetZoneSpaceTypeAsEnum, so it only
    ''' triggers a space-type rule if it matches one of those strings exactly.
    ''' </summary>
    Private m_sZoneSpaceType As String = "Conditioned adjoining space"
    Private m_bIsZonePlaceholder As Boolean = False
    ''' <summary>
    ''' Copied from the project-wide building type when the instance is created, so later changes to
    ''' the project value do not reach existing zones.
    ''' </summary>
    Private m_sZoneBuildingType As String = basProjectVariables.g_sBuildingType
    Private m_sZoneActivity As String = ""
    ''' <summary>
    ''' 0 means no activity. IsZoneActivity_Number_CorrectlyDefined and CheckZoneGeneralValidity
    ''' treat 0 as missing, and Deserialize sets it to 0 when an activity cannot be mapped or found.
    ''' </summary>
    Private m_ZoneActivityNumber As Integer = 0
    ''' <summary>
    ''' PasteZoneAttributes gives this zone its own clone of the source zone's thermal bridge, so
    ''' the two zones never share the object.
    ''' </summary>
    Private m_ThermalBridge As New clsThermalBridge
    Private m_bThermalBridgeDefault As Boolean = True  'Moved to zone level
    Private m_bUseGlobalAirPerm As Boolean = True
    ''' <summary>
    ''' Starts from the project-wide manual value. For version-1 files, Deserialize sets
    ''' m_bUseGlobalAirPerm by comparing this value with the current global value.
    ''' </summary>
    Private m_AirPermeabilityManual As Single = basProjectVariables.g_AirPermeabilityGlobalManual
    ''' <summary>
    ''' When False, CheckZoneGeneralValidity requires a heat recovery setting.
    ''' UpdateZoneForModifiedHVAC sets it back to True whenever zonal settings are disabled for the
    ''' zone.
    ''' </summary>
    Private m_bZoneVentilationTypeNatural As Boolean = True
    Private m_bMechanicalExhaust As Boolean = False 'Mechanic Exhaust auditing facility Migrated from UI to Zone
    Private m_bDestratificationFansInZone As Boolean = False
    Private m_bHepaFilters As Boolean = False
    Private m_bHepaFiltersUseDefault As Boolean = True
    Private m_bSSFPUseDefault As Boolean = True
    Private m_SSFPDefault As Single = 1.5F
    Private m_SSFPManual As Single = 0.5F
    ''' <summary>
    ''' Deserialize uses this text to look up the seasonal efficiency default when converting files
    ''' older than version 4. It is therefore read from the stream before that conversion.
    ''' </summary>
    Private m_HeatRecovery As String = "No heat recovery"
    Private m_bHeatRecoveryVariableEfficiency As Boolean = False
    Private m_sHeatRecoverySEFF_UseDefault As Boolean = True
    Private m_sHeatRecoverySEFF_Default As Single = 0
    Private m_sHeatRecoverySEFF_UserInput As Single = 0
    Private m_sMechExhaustType As String = "Fan within zone"
    Private m_MechanicalExhaustValue As Single = 0.8F
    Private m_bESFPUseDefault As Boolean = True   'Added Version V1.19
    Private m_ESFPDefault As Single = 1.5F         'Added Version V1.19
    Private m_ESFPManual As Single = 0.5F          'Added Version V1.19
    Private m_bNightCooling As Boolean = False          'Added Version V40
    Private m_NightCoolingMaxHours As Single = 200           'Added Version V40
    Private m_NightCoolingMaxFlowRate As Single = 1         'Added Version V40
    Private m_NightCoolingSFPUseDefault As Boolean = True       'Added Version V40
    Private m_NightCoolingSFPDefault As Single = 2.5F         'Added Version V40
    Private m_NightCoolingSFPUserInput As Single = 0        'Added Version V40
    Private m_bSFP_TU_UseDefault As Boolean = True   'Added Version V1.38
    Private m_SFP_TU_Default As Single = 0.8F         'Added Version V1.38
    Private m_SFP_TU_UserInput As Single = 0         'Added Version V1.39
    Private m_sDemandContVentType As String = "No demand-controlled ventilation"         'Added V 1.37 Move to zone level
    Private m_sDemandContVentFlowRegType As String = "Damper control"         'Added V 1.37 Move to zone level
    ''' <summary>
    ''' Saved, loaded and pasted as plain text; nothing in this class interprets it.
    ''' </summary>
    Private m_sLightCase As String = "UNKNOWN"
    Private m_LightActWatt As Single = 0
    Private m_DesignIlluminance As Single = 0
    Private m_DesignIlluminanceUseDefault As Boolean = True
    Private m_LampBallastEFF As Single = 0
    Private m_LightOutputRatio As Single = 0.25F     'Added V39
    ''' <summary>
    ''' CheckZoneGeneralValidity reports an empty value here. Empty is also what Deserialize assigns
    ''' to old lamp names it cannot map.
    ''' </summary>
    Private m_sLightType As String = "T8 Fluorescent - halophosphate - low frequency ballast"
    Private m_EfficientLampsSelected As Boolean = False
    Private m_EfficientLampsValue As Single = 0
    Private m_AirExtractingLuminaires As Boolean = False
    Private m_LocalManualSwitching As Boolean = True
    Private m_Photoelectric As Boolean = False
    Private m_bAutomaticDaylightZoning As Boolean = True
    Private m_AutomaticDaylightZoningNoAreaPercentage As Single = 0
    Private m_TimeSwitching As Boolean = False
    Private m_DifferentSensor As Boolean = False
    Private m_Switching As Boolean = True
    Private m_sPhotoelectricType As String = "Stand alone sensors"
    Private m_OccupancySensingType As String = "NONE"
    Private m_ParasiticPowerManual As Single = 0
    ''' <summary>
    ''' Deserialize recomputes this value from the photoelectric type for files older than version
    ''' 71, which replaces the value read from the stream.
    ''' </summary>
    Private m_ParasiticPowerDefault As Single = 0.3F
    Private m_bUseParasiticDefault As Boolean = True          'Added Version V1.23
    Private m_ParasiticPowerOccupancySensingManual As Single = 0        'Added V28
    Private m_ParasiticPowerOccupancySensingDefault As Single = 0.3F  'Added V28
    Private m_bUseParasiticOccupancySensingDefault As Boolean = False  'Added V28
    Private m_bUseHVAC As Boolean = True   ' Added 1.18
    ''' <summary>
    ''' An empty string means the zone uses the project's default HVAC (see IsDefaultHVAC and
    ''' GetHVACName).
    ''' </summary>
    Private m_HVACTypeName As String = ""        'String version of properties on HVACType instance used by this zone - needs to be saved to XML file
    ''' <summary>
    ''' Version-1 files that stored "&lt;None&gt;" are converted to this default name on load.
    ''' </summary>
    Private m_DHWTypeName As String = "Default DHW generator"
    Private m_DHWPipeLength As Single = 0   'DHW specific setting - length of pipework run for this zone in m

	#End Region

	#Region "Interface_Has_GetValueDefault_TriggerAndValidateEvent_Interface"

    ''' <summary>
    ''' Written as the very last field of Serialize. Files older than version 64 load it as False.
    ''' </summary>
    Public Property ConstantIlluminanceControl() As Boolean
        Get
            Return Me.m_ConstantIlluminanceControl
        End Get

        Set(ByVal Value As Boolean)
            Me.m_ConstantIlluminanceControl = Value
        End Set
    End Property

    Public Property ZoneShellAndCoreIsFitoutArea() As Boolean
        Get
            Return m_ZoneShellAndCoreIsFitoutArea
        End Get
        Set(ByVal value As Boolean)
            m_ZoneShellAndCoreIsFitoutArea = value
        End Set
    End Property

    #End Region

    ''' <summary>
    ''' Read-only from outside; only the constructors and Deserialize change the underlying field.
    ''' </summary>
    Public ReadOnly Property ZoneCreationType() As eZoneCreationType
        Get
            ZoneCreationType = Me.m_ZoneCreationType
        End Get
    End Property

    Public Property ZoneEditedIn3D() As Boolean
        Get
            Return Me.m_ZoneEditedIn3D
        End Get
        Set(ByVal value As Boolean)
            Me.m_ZoneEditedIn3D = value
        End Set
    End Property

    Public Property ZoneAbstractDimX() As Single
        Get
            Return Me.m_ZoneAbstractDimX
        End Get
        Set(ByVal Value As Single)
            Me.m_ZoneAbstractDimX = Value
        End Set
    End Property

    Public Property ZoneAbstractDimY() As Single
        Get
            Return Me.m_ZoneAbstractDimY
        End Get
        Set(ByVal Value As Single)
            Me.m_ZoneAbstractDimY = Value
        End Set
    End Property


    Public Property ZoneAbstractDimZ() As Single
        Get
            Return Me.m_ZoneAbstractDimZ
        End Get
        Set(ByVal Value As Single)
            Me.m_ZoneAbstractDimZ = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the same field as ZoneView2DOnCreation below.
    ''' </summary>
    Public ReadOnly Property View2DOnCreation() As eView2D
        Get
            Return m_ZoneView2DOnCreation
        End Get
    End Property

    Public Property ZoneAbstractDimRoofApexFromWall() As Single
        Get
            Return Me.m_ZoneAbstractDimRoofApexFromWall
        End Get
        Set(ByVal Value As Single)
            Me.m_ZoneAbstractDimRoofApexFromWall = Value
        End Set
    End Property

    Public Property ZoneRoofApexOrientation() As eZoneRoofApexOrientation
        Get
            Return Me.m_ZoneRoofApexOrientation
        End Get
        Set(ByVal Value As eZoneRoofApexOrientation)
            Me.m_ZoneRoofApexOrientation = Value
        End Set
    End Property


    Public ReadOnly Property ZoneView2DOnCreation() As eView2D
        Get
            Return Me.m_ZoneView2DOnCreation
        End Get
    End Property


    ''' <summary>
    ''' Returns the live list rather than a copy. Points a caller adds are written by Serialize as
    ''' PointF values and rebuilt by Deserialize for files of version 26 or later.
    ''' </summary>
    Public ReadOnly Property ZoneAbstractPoints2DFromZonePolygon() As ArrayList
        Get
            Return Me.m_ZoneAbstractPoints2DFromZonePolygon
        End Get
    End Property


    ''' <summary>
    ''' When the caller passes Nothing, a name-keyed zone table is built from every layer; passing a
    ''' table built once avoids rebuilding it for each zone. The loop runs over the face count and
    ''' indexes Surfaces with the same number, so Surfaces must have at least as many entries as
    ''' there are faces.
    ''' </summary>
    Public Sub SetPerimeterLengthToDefaultsForAllSurfaces(ByRef pZoneHashTable As Hashtable)
        Dim lClsSurface As clsSurface
        Dim iSurfaceNumber As Integer
        Dim lZoneHashTable As Hashtable = Nothing

        If pZoneHashTable Is Nothing Then
            lZoneHashTable = basGeometry.GetZoneZoneNameAsKeyHashtable(basGlobalSettings.Layers)
        Else
            lZoneHashTable = pZoneHashTable
        End If

        For iSurfaceNumber = 0 To Me.Polyhedron.Faces.Count - 1
            lClsSurface = CType(Me.Surfaces(iSurfaceNumber), clsSurface)
            lClsSurface.SetPerimeterLengthToDefaults(lZoneHashTable)
        Next iSurfaceNumber
    End Sub

    ''' <summary>
    ''' Asks each surface that pairs with a face to clear its adjacent-to data. AdjacentToUpdate and
    ''' ResetAdjacencies fill that data in again.
    ''' </summary>
    Public Sub AdjacentToReset()
        Dim iSurfaceNumber As Integer
        Dim lClsSurface As clsSurface

        For iSurfaceNumber = 0 To Me.Polyhedron.Faces.Count - 1
            lClsSurface = CType(Me.Surfaces(iSurfaceNumber), clsSurface)
            lClsSurface.AdjacentToReset()
        Next iSurfaceNumber
    End Sub

    ''' <summary>
    ''' Builds the zone table from every layer if none is passed. It then hands each surface its
    ''' matching face and this zone, so the surface can work out what it is adjacent to.
    ''' </summary>
    Public Sub AdjacentToUpdate(ByRef pZoneHashTable As Hashtable)
        Dim lClsFace As clsFace
        Dim lClsSurface As clsSurface
        Dim iSurfaceNumber As Integer
        Dim lZoneHashTable As Hashtable = Nothing

        If pZoneHashTable Is Nothing Then
            lZoneHashTable = basGeometry.GetZoneZoneNameAsKeyHashtable(basGlobalSettings.Layers)
        Else
            lZoneHashTable = pZoneHashTable
        End If


        For iSurfaceNumber = 0 To Me.Polyhedron.Faces.Count - 1
            lClsFace = CType(Me.Polyhedron.Faces.Item(iSurfaceNumber), clsFace)
            lClsSurface = CType(Me.Surfaces(iSurfaceNumber), clsSurface)
            lClsSurface.AdjacentToUpdate(lZoneHashTable, Me, lClsFace)
        Next iSurfaceNumber
    End Sub

    ''' <summary>
    ''' Asks each surface to record its current adjacency areas as the original values, one surface
    ''' per face.
    ''' </summary>
    Public Sub AdjacentToSetAreaInMetresOriginal()
        Dim iSurfaceNumber As Integer
        Dim lClsSurface As clsSurface

        For iSurfaceNumber = 0 To Me.Polyhedron.Faces.Count - 1
            lClsSurface = CType(Me.Surfaces(iSurfaceNumber), clsSurface)
            lClsSurface.AdjacentToSetAreaInMetresOriginal()
        Next iSurfaceNumber
    End Sub


    ''' <summary>
    ''' Rebuilds each surface's outline from the face at the same index, passing the index as well.
    ''' SetPolyhedronAndSurfaces calls this right after AddSurfaces, so every surface exists before
    ''' it runs.
    ''' </summary>
    Public Sub UpdateSurfacePolyForAllSurfaces()
        Dim iSurfaceNumber As Integer
        Dim lClsSurface As clsSurface
        Dim lClsFace As clsFace

        For iSurfaceNumber = 0 To Me.Polyhedron.Faces.Count - 1
            lClsFace = CType(Me.Polyhedron.Faces(iSurfaceNumber), clsFace)
            lClsSurface = CType(Me.Surfaces(iSurfaceNumber), clsSurface)
            lClsSurface.UpdateSurfacePoly(Me, Me.Polyhedron, lClsFace, iSurfaceNumber)
        Next
    End Sub

    ''' <summary>
    ''' Same face-and-surface pairing as UpdateSurfacePolyForAllSurfaces, but it refreshes each
    ''' surface's orientation instead of its outline.
    ''' </summary>
    Public Sub UpdateSurfaceOrientationForAllSurfaces()
        Dim iSurfaceNumber As Integer
        Dim lClsSurface As clsSurface
        Dim lClsFace As clsFace

        For iSurfaceNumber = 0 To Me.Polyhedron.Faces.Count - 1
            lClsFace = CType(Me.Polyhedron.Faces(iSurfaceNumber), clsFace)
            lClsSurface = CType(Me.Surfaces(iSurfaceNumber), clsSurface)
            lClsSurface.UpdateSurfaceOrientation(Me, Me.Polyhedron, lClsFace, iSurfaceNumber)
        Next
    End Sub

    ''' <summary>
    ''' Same table handling as SetPerimeterLengthToDefaultsForAllSurfaces; it asks each surface to
    ''' calculate its default perimeter lengths.
    ''' </summary>
    Public Sub CalcPerimeterLengthDefaults(ByRef pZoneHashTable As Hashtable)
        Dim lClsSurface As clsSurface
        Dim iSurfaceNumber As Integer
        Dim lZoneHashTable As Hashtable = Nothing

        If pZoneHashTable Is Nothing Then
            lZoneHashTable = basGeometry.GetZoneZoneNameAsKeyHashtable(basGlobalSettings.Layers)
        Else
            lZoneHashTable = pZoneHashTable
        End If


        For iSurfaceNumber = 0 To Me.Polyhedron.Faces.Count - 1
            lClsSurface = CType(Me.Surfaces(iSurfaceNumber), clsSurface)
            lClsSurface.CalcPerimeterLengthDefaults(lZoneHashTable)
        Next iSurfaceNumber
    End Sub

    ''' <summary>
    ''' Passes the visibility flag straight to the polyhedron, which applies it to every face.
    ''' </summary>
    Public Sub SetViewIn3DForAllFaces(ByVal pViewIn3D As Boolean)
        Me.Polyhedron.SetViewIn3DForAllFaces(pViewIn3D)
    End Sub

    ''' <summary>
    ''' Exact string comparison, so it gives the same answer as testing ZoneSpaceTypeAsEnum against
    ''' Unheated_adjoining_space.
    ''' </summary>
    Public Function IsZoneUnheated() As Boolean
        If Me.ZoneSpaceType = "Unheated adjoining space" Then
            IsZoneUnheated = True
        Else
            IsZoneUnheated = False
        End If
    End Function

    ''' <summary>
    ''' Linear search of the 1-based adjacency collection that returns the first entry whose
    ''' UniqueID matches. Entries that are Nothing are skipped, and the result is Nothing when there
    ''' is no match or the collection is empty.
    ''' </summary>
    Public Function GetAdjacencyByAdjacencyUniqueID(ByVal pAdjacencyUniqueID As Long) As clsAdjacency
		Dim lClsAdjacency As clsAdjacency = Nothing
		Dim iIndx As Integer
		Dim lClsAdjacencyFound As clsAdjacency


		For iIndx = 1 To m_Adjacencies.Count
			lClsAdjacencyFound = CType(m_Adjacencies.Item(iIndx), clsAdjacency)

			If Not lClsAdjacencyFound Is Nothing Then

				If lClsAdjacencyFound.UniqueID = pAdjacencyUniqueID Then
					lClsAdjacency = lClsAdjacencyFound
					Exit For
				End If
			End If

		Next iIndx
		GetAdjacencyByAdjacencyUniqueID = lClsAdjacency
	End Function

	''' <summary>
	''' Appends human-readable problems to pSB rather than returning them, so one StringBuilder can
	''' collect problems from many zones. It reports zone intersection first, then each adjacency
	''' list that fails clsAdjacencyList.Validate.
	''' </summary>
	Public Sub CheckZoneGeometryValidity(ByVal iLayerNumber As Integer, ByRef pZoneHashTable As Hashtable, ByRef pSB As System.Text.StringBuilder)
		Dim lErrorText As String = ""
		Dim lErrorMsg As String
		Dim lClsAdjacencyList As clsAdjacencyList
		Dim lbOK As Boolean
		Dim lStrErrorPrepend As String
		Dim lClsSurface As clsSurface
		Dim iSurfaceNumber As Integer
		Dim lClsSurfacePart As clsSurfacePart
		Dim iPartNumber As Integer


		' The intersect message is added to the same StringBuilder before any surface checks run.
		If Intersect Then
			pSB.Append("Zone " & Name & " on Layer " & CStr(iLayerNumber) & " intersects with another zone.")
			pSB.Append(Chr(13) & Chr(10).ToString)
		End If

		lErrorMsg = ""
		lbOK = False

		lClsAdjacencyList = Nothing

		lStrErrorPrepend = ""

		' Surface numbers in the messages are 1-based, so face index 2 is reported as "Surface 3".
		For iSurfaceNumber = 0 To Me.Polyhedron.Faces.Count - 1
			lClsSurface = CType(Me.Surfaces(iSurfaceNumber), clsSurface)
			' A surface without parts is validated on its whole-surface adjacency list. A surface
			' with parts validates only each part's own list, and its whole-surface list is not
			' checked.
			If lClsSurface.Parts.Count = 0 Then
				lClsAdjacencyList = lClsSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra
				lStrErrorPrepend = "Zone " & Me.Name & " on Layer " & CStr(iLayerNumber) & " - Surface " & CStr(iSurfaceNumber + 1) & ": "

				lbOK = lClsAdjacencyList.Validate(lStrErrorPrepend, lErrorMsg)
				If lbOK = False Then
					pSB.Append(lErrorMsg.ToString)
				End If
			Else
				For iPartNumber = 0 To lClsSurface.Parts.Count - 1
					lClsSurfacePart = CType(lClsSurface.Parts(iPartNumber), clsSurfacePart)
					lClsAdjacencyList = lClsSurfacePart.AdjacenciesForThisSurfacePart
					' Example prefix for a part: "Zone Office on Layer 2 - Surface 3 - Part 1: "
					' when face index 2 has a part numbered 1.
					lStrErrorPrepend = "Zone " & Me.Name & " on Layer " & CStr(iLayerNumber) & " - Surface " & CStr(iSurfaceNumber + 1) & _
										" - Part " & CStr(lClsSurfacePart.PartNumber) & ": "

					lbOK = lClsAdjacencyList.Validate(lStrErrorPrepend, lErrorMsg)
					If lbOK = False Then
						pSB.Append(lErrorMsg.ToString)
					End If
				Next iPartNumber
			End If
		Next iSurfaceNumber
	End Sub

	''' <summary>
	''' Returns all general problems as one CRLF-separated string, which is empty when everything
	''' passes. Placeholder zones skip the activity, light-type and heat-recovery checks, but the
	''' HVAC/space-type rule always runs.
	''' </summary>
	Public Function CheckZoneGeneralValidity(Optional ByVal iLayerNumber As Integer = 0) As String
		Dim sbErrorMsg As New System.Text.StringBuilder

		Dim lErrorText As String = ""

		If Me.IsZonePlaceholder = False Then
			' An activity counts as missing if either the number is 0 or the text is empty, so a
			' number without text still fails.
			If Me.ZoneActivityNumber = 0 Or Me.ZoneActivity = "" Then
				' Layer number 0 means no layer is known, and the message then leaves out the " on
				' Layer n" text.
				If iLayerNumber = 0 Then
					sbErrorMsg.Append("No Activity selected for Zone " + Me.Name + "." & Chr(13) & Chr(10))
				Else
					sbErrorMsg.Append("No Activity selected for Zone " + Me.Name + " on Layer " & CStr(iLayerNumber) & "." & Chr(13) & Chr(10))
				End If
			End If

			If m_sLightType = "" Then
				sbErrorMsg.Append("No Light Type defined for Zone " + Me.Name + "." & Chr(13) & Chr(10))
			End If


			' Heat recovery is only required for mechanically ventilated zones whose zonal
			' settings are enabled for their HVAC, and only when the setting is an empty string.
			If (Not m_bZoneVentilationTypeNatural) Then
				If basDatabase.GetZonalSettingsEnabled(Me) Then
					Dim DisabledSettingsInfo As String = "NOTE: If there are no settings to select, you need to associate an HVAC with this Zone first."
					If m_HeatRecovery = "" Then
						sbErrorMsg.Append("You must select a Heat Recovery Setting for Zone " + Me.Name + ". " + DisabledSettingsInfo + Chr(13) & Chr(10))
					End If
				End If
			End If

		End If
		' Runs for placeholders as well, using the shared rule table below.
		lErrorText = CheckZoneHVACValidity(m_ZoneName, m_sZoneSpaceType, m_bUseHVAC, m_bIsZonePlaceholder, iLayerNumber)

		If lErrorText <> "" Then
			sbErrorMsg.Append(lErrorText)
		End If

		CheckZoneGeneralValidity = sbErrorMsg.ToString()
	End Function

	''' <summary>
	''' Instance shortcut that feeds this zone's own name, space type, HVAC flag and placeholder
	''' flag into the shared rule check.
	''' </summary>
	Public Function CheckZoneHVACValidity(ByVal iLayerNumber As Integer) As String
		Dim lErrorText As String
		lErrorText = CheckZoneHVACValidity(m_ZoneName, m_sZoneSpaceType, m_bUseHVAC, m_bIsZonePlaceholder, iLayerNumber)
		Return lErrorText
	End Function

	''' <summary>
	''' Static rule table for space type against HVAC use, so callers can check settings without a
	''' zone object. It returns an empty string when the combination is allowed, or a multi-line
	''' message when it is not.
	''' </summary>
	Public Shared Function CheckZoneHVACValidity(ByVal pZoneName As String, ByVal pZoneSpaceTypeString As String, ByVal pZoneUseHVAC As Boolean, ByVal pZoneIsPlaceHolder As Boolean, ByVal iLayerNumber As Integer) As String
		Dim lErrorText As String = ""
		Dim lZoneUseHVAC As Boolean
		Dim lZonePlaceholder As Boolean
		Dim lZoneValid As Boolean
		Dim lExplanation As String
		Dim lZoneSpaceType As clsZone.eZoneSpaceType

		lZoneSpaceType = GetZoneSpaceTypeAsEnum(pZoneSpaceTypeString)
		lZoneUseHVAC = pZoneUseHVAC
		lZonePlaceholder = pZoneIsPlaceHolder
		lZoneValid = True
		lExplanation = ""


		' Outcome by space type: strongly ventilated spaces are always allowed. Unheated adjoining
		' space and Underground fail when HVAC is used. Conditioned adjoining space fails when
		' HVAC is not used. In every branch the placeholder flag leaves the outcome unchanged and
		' only appears in the message.
		Select Case lZoneSpaceType
			Case clsZone.eZoneSpaceType.Strongly_ventilated_spaces
				' Allowed state 1
				If lZoneUseHVAC = True And lZonePlaceholder = True Then
					lZoneValid = True
					lExplanation = ""

					' Allowed state 2
				ElseIf lZoneUseHVAC = True And lZonePlaceholder = False Then
					lZoneValid = True
					lExplanation = ""

				ElseIf lZoneUseHVAC = False And lZonePlaceholder = True Then
					lZoneValid = True
					lExplanation = ""

				ElseIf lZoneUseHVAC = False And lZonePlaceholder = False Then
					lZoneValid = True
					lExplanation = ""

				End If
			Case clsZone.eZoneSpaceType.Unheated_adjoining_space
				' Not allowed state 3
				If lZoneUseHVAC = True And lZonePlaceholder = True Then
					lZoneValid = False
					lExplanation = "Unheated adjoining space does not allow an HVAC to be used."

				ElseIf lZoneUseHVAC = True And lZonePlaceholder = False Then
					lZoneValid = False
					lExplanation = "Unheated adjoining space does not allow an HVAC to be used."

				ElseIf lZoneUseHVAC = False And lZonePlaceholder = True Then
					lZoneValid = True
					lExplanation = ""

				ElseIf lZoneUseHVAC = False And lZonePlaceholder = False Then
					lZoneValid = True
					lExplanation = ""

				End If
			Case clsZone.eZoneSpaceType.Conditioned_adjoining_space
				If lZoneUseHVAC = True And lZonePlaceholder = True Then
					lZoneValid = True
					lExplanation = ""

				ElseIf lZoneUseHVAC = True And lZonePlaceholder = False Then
					lZoneValid = True
					lExplanation = ""

				ElseIf lZoneUseHVAC = False And lZonePlaceholder = True Then
					lZoneValid = False
					lExplanation = "Conditioned adjoining space requires the use of an HVAC."

				ElseIf lZoneUseHVAC = False And lZonePlaceholder = False Then
					lZoneValid = False
					lExplanation = "Conditioned adjoining space requires the use of an HVAC."

				End If
			Case clsZone.eZoneSpaceType.Underground
				If lZoneUseHVAC = True And lZonePlaceholder = True Then
					lZoneValid = False
					lExplanation = "Zones with space type underground cannot use an HVAC."

				ElseIf lZoneUseHVAC = True And lZonePlaceholder = False Then
					lZoneValid = False
					lExplanation = "Zones with space type underground cannot use an HVAC."

				ElseIf lZoneUseHVAC = False And lZonePlaceholder = True Then
					lZoneValid = True

				ElseIf lZoneUseHVAC = False And lZonePlaceholder = False Then
					lZoneValid = True

				End If
			' Exterior, Same space, and any unrecognised text (UNDEFINED) leave lZoneValid True,
			' so they always pass.
			Case Else
		End Select

		' Example for an unheated zone "Store" on layer 2 using HVAC: the first line reads Zone
		' "Store" on Layer 2: Illegal combination of zone settings:, followed by a line listing
		' the space type and YES/NO flags, then "- Explanation: Unheated adjoining space does not
		' allow an HVAC to be used."
		If lZoneValid = False Then
			Dim SBErr As New System.Text.StringBuilder
			SBErr.Append("Zone """)
			SBErr.Append(pZoneName)
			SBErr.Append("""")
			' A layer number of 0 leaves out the layer text, which matches
			' CheckZoneGeneralValidity.
			If iLayerNumber <> 0 Then
				SBErr.Append(" on Layer ")
				SBErr.Append(iLayerNumber.ToString().Trim())
			End If
			SBErr.Append(": ")
			SBErr.Append("Illegal combination of zone settings: ")
			SBErr.Append(vbCrLf.ToString)
			SBErr.Append("- ")
			SBErr.Append("Space type """)
			SBErr.Append(pZoneSpaceTypeString)
			SBErr.Append(""", ")
			SBErr.Append("Use HVAC for this Zone """)
			SBErr.Append(IIf(lZoneUseHVAC, "YES", "NO"))
			SBErr.Append(""", ")
			SBErr.Append("Zone is Placeholder only """)
			SBErr.Append(IIf(lZonePlaceholder, "YES", "NO"))
			SBErr.Append("""")
			SBErr.Append(vbCrLf.ToString)

			If lExplanation <> "" Then
				SBErr.Append("- Explanation: ")
				SBErr.Append(lExplanation)
				SBErr.Append(vbCrLf.ToString)
			End If
			lErrorText = SBErr.ToString()
		End If


		Return lErrorText
  End Function


  ''' <summary>
  ''' An empty HVAC type name is what marks the zone as using the project's default HVAC.
  ''' </summary>
  Public Function IsDefaultHVAC() As Boolean
	  IsDefaultHVAC = Me.m_HVACTypeName = ""
  End Function

  ''' <summary>
  ''' For a default-HVAC zone, returns the global default HVAC's name only when the global HVAC list
  ''' exists and has at least one entry; otherwise it returns "". A zone with a named HVAC returns
  ''' that name unchanged.
  ''' </summary>
  Public Function GetHVACName() As String
	  If Me.IsDefaultHVAC() Then
		  If Not basGlobalSettings.HVACTypes Is Nothing Then
			  If (Not basGlobalSettings.HVACTypes.HVACTypes Is Nothing) AndAlso basGlobalSettings.HVACTypes.HVACTypes.Count > 0 Then

				  GetHVACName = basGlobalSettings.HVACTypes.HVACTypesDefault.Name
			  Else
				  GetHVACName = ""
			  End If
		  Else
			  GetHVACName = ""
		  End If

	  Else
		  GetHVACName = HVACTypeName
	  End If
  End Function

  ''' <summary>
  ''' True only when the activity text is neither Nothing nor empty.
  ''' </summary>
  Public Function IsZoneActivity_Text_CorrectlyDefined() As Boolean
	  Dim lbZoneActivityCorrect As Boolean = True
	  Dim iIsActivityTextDefined As Integer

	  If m_sZoneActivity Is Nothing OrElse m_sZoneActivity = "" Then
		  iIsActivityTextDefined = 0
	  Else
		  iIsActivityTextDefined = 1
	  End If
	  lbZoneActivityCorrect = iIsActivityTextDefined = 1

	  Return lbZoneActivityCorrect
  End Function

  ''' <summary>
  ''' True only when the activity number is not 0.
  ''' </summary>
  Public Function IsZoneActivity_Number_CorrectlyDefined() As Boolean
	  Dim lbZoneActivityCorrect As Boolean = True

	  lbZoneActivityCorrect = Not (m_ZoneActivityNumber = 0)

	  Return lbZoneActivityCorrect
  End Function

  ''' <summary>
  ''' True only when both the text and the number are set.
  ''' </summary>
  Public Function IsZoneActivity_CorrectlyDefined() As Boolean
	  Dim lbZoneActivityCorrect As Boolean
	  Dim lbIsActivityTextDefined As Boolean
	  Dim lbIsActivityNumberDefined As Boolean

	  lbIsActivityTextDefined = IsZoneActivity_Text_CorrectlyDefined()
	  lbIsActivityNumberDefined = IsZoneActivity_Number_CorrectlyDefined()
	  lbZoneActivityCorrect = lbIsActivityTextDefined And lbIsActivityNumberDefined

	  Return lbZoneActivityCorrect
  End Function

  ''' <summary>
  ''' True only when neither the text nor the number is set. A half-set activity is neither blank
  ''' nor correctly defined.
  ''' </summary>
  Public Function IsZoneActivity_Blank() As Boolean
	  Dim lbZoneActivityBlank As Boolean
	  Dim lbIsActivityTextDefined As Boolean
	  Dim lbIsActivityNumberDefined As Boolean

	  lbIsActivityTextDefined = IsZoneActivity_Text_CorrectlyDefined()
	  lbIsActivityNumberDefined = IsZoneActivity_Number_CorrectlyDefined()
	  lbZoneActivityBlank = (Not lbIsActivityTextDefined) And (Not lbIsActivityNumberDefined)

	  Return lbZoneActivityBlank
  End Function

  ''' <summary>
  ''' Picks out the half-set case where a number exists but the text is empty.
  ''' </summary>
  Public Function IsZoneActivity_Number_Defined_Text_Blank() As Boolean
	  Dim lbZoneActivityBlank As Boolean
	  Dim lbIsActivityTextDefined As Boolean
	  Dim lbIsActivityNumberDefined As Boolean

	  lbIsActivityTextDefined = IsZoneActivity_Text_CorrectlyDefined()
	  lbIsActivityNumberDefined = IsZoneActivity_Number_CorrectlyDefined()
	  lbZoneActivityBlank = (Not lbIsActivityTextDefined) And (lbIsActivityNumberDefined)

	  Return lbZoneActivityBlank
  End Function

    ''' <summary>
    ''' Builds a zone with no outline and no polyhedron. Deserialize later supplies both, and until
    ''' then any method that walks Polyhedron.Faces cannot be used.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Formats twelve monthly values as "{ a, b, ..., l }" using indexes 1 to 12, so index 0 is
    ''' never printed. For example, an input of 13 values 0..12 gives "{ 1, 2, ..., 12 }".
    ''' </summary>
    Public Shared Function GetMonthlyOutput(ByVal dSettings As Decimal()) As String
        Try
            ' ReDim Preserve resizes the local array to 13 elements, which copies the values. A
            ' shorter input therefore prints 0 for the missing months, and extra elements beyond
            ' index 12 are dropped.
            ReDim Preserve dSettings(12)

            Dim sReturn As String = "{ "
            Dim lMonth As Long

            For lMonth = 1 To 12
                If (lMonth = 12) Then
                    sReturn &= CStr(dSettings(lMonth)) & " }"

                Else
                    sReturn &= CStr(dSettings(lMonth)) & ", "

                End If
            Next
            GetMonthlyOutput = sReturn

        Catch ex As Exception

            ' Any failure is reported to the user and the method returns an empty string instead
            ' of rethrowing.
            basDialogs.ReportError(ex)
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' Rectangular zone: four corner points become the outline, then the polyhedron and surfaces
    ''' are built from it using the global zone depth and start.
    ''' </summary>
    Public Sub New(ByVal Transforms As clsTransforms, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByVal iLayerNumber As Integer)
        MyBase.New()

        m_ZoneCreationType = eZoneCreationType.Rectangular
        Dim aPoints(3) As PointF
        ' CreateRectangle fills the four-element aPoints array passed to it.
        basGraphics.CreateRectangle(x, y, width, height, aPoints)
        m_Polygon = New clsPolygonZone(Transforms, aPoints, iLayerNumber, True)

        ' Must run after m_Polygon is assigned, because the new polyhedron is built from this
        ' zone.
        SetPolyhedronAndSurfaces()
        m_LayerNumber = iLayerNumber
    End Sub


    ''' <summary>
    ''' Pitched-roof zone: a rectangular outline plus two ridge points placed inside it.
    ''' bHorizontalApex arrives as a Single, and any non-zero value means a horizontal ridge.
    ''' </summary>
    Public Sub New(ByVal Transforms As clsTransforms, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByVal iLayerNumber As Integer, ByVal StartPoint As Single, ByVal ApexHeight As Single, ByVal bHorizontalApex As Single, ByVal RoofApexDistanceFromWall As Single)
        MyBase.New()

        m_ZoneCreationType = eZoneCreationType.Roof
        Dim aPoints(3) As PointF

        Call basGraphics.CreateRectangle(x, y, width, height, aPoints)
        m_Polygon = New clsPolygonZone(Transforms, aPoints, iLayerNumber, True)

        'Convert RoofApexDistanceFromWall from Metres to Abstract units
        RoofApexDistanceFromWall = basGeometry.ConvertMetresToAbstract(RoofApexDistanceFromWall)

        ' Width and height are adjusted for zoom so that they are in the same abstract units as
        ' aPoints and the converted apex distance.
        Dim lAbstractHeight As Single = Transforms.AdjustForZoom(height)
        Dim lAbstractWidth As Single = Transforms.AdjustForZoom(width)
        Dim lApexPt1 As PointF, lApexPt2 As PointF

        ' For a horizontal ridge, both apex points sit at half height, inset by the wall distance
        ' from each end. For example, with width 10, height 6 and distance 2, the points are at
        ' x0+2 and x0+8, both at y0+3. Otherwise the ridge runs vertically at half width, inset
        ' from the top and bottom.
        If bHorizontalApex <> 0 Then
            lApexPt1 = New PointF(aPoints(0).X + RoofApexDistanceFromWall, aPoints(0).Y + (lAbstractHeight / 2))
            lApexPt2 = New PointF(aPoints(0).X + lAbstractWidth - RoofApexDistanceFromWall, aPoints(0).Y + (lAbstractHeight / 2))
        Else
            lApexPt1 = New PointF(aPoints(0).X + (lAbstractWidth / 2), aPoints(0).Y + RoofApexDistanceFromWall)
            lApexPt2 = New PointF(aPoints(0).X + (lAbstractWidth / 2), aPoints(0).Y + lAbstractHeight - RoofApexDistanceFromWall)
        End If
        Dim lbIsApexFlushToWalls As Boolean

        ' Only an exact zero distance counts as flush, and it is tested after the unit conversion.
        lbIsApexFlushToWalls = (RoofApexDistanceFromWall = 0)

        ' The Boolean form of the flag goes to the polyhedron overload, which converts it back to
        ' a Single.
        SetPolyhedronAndSurfaces(StartPoint, ApexHeight, lApexPt1, lApexPt2, (bHorizontalApex <> 0), lbIsApexFlushToWalls, RoofApexDistanceFromWall)
        m_LayerNumber = iLayerNumber
    End Sub

    ''' <summary>
    ''' Freehand zone: the outline starts with one point, and vertices are added later through
    ''' AppendNewVertex. No polyhedron is made here.
    ''' </summary>
    Public Sub New(ByVal Transforms As clsTransforms, ByVal pt As PointF, ByVal iLayerNumber As Integer)
        MyBase.New()

        m_ZoneCreationType = eZoneCreationType.Freehand
        Dim aPoints(0) As PointF

        aPoints(0) = pt
        m_Polygon = New clsPolygonZone(Transforms, aPoints, iLayerNumber, True)

        m_LayerNumber = iLayerNumber
    End Sub

    ''' <summary>
    ''' The polyhedron is created from this zone's outline using the global default depth and start.
    ''' AddSurfaces must follow it because it counts the new faces, and the outline update must
    ''' follow that because it indexes the new surfaces.
    ''' </summary>
    Public Overloads Sub SetPolyhedronAndSurfaces()
        Me.Polyhedron = New clsPolyhedron(Me, basGlobal.Zone_Depth, basGlobal.Zone_Start)        '3D Zone Depth for new zones
        Me.AddSurfaces()

        Me.UpdateSurfacePolyForAllSurfaces()
    End Sub

	''' <summary>
	''' Returns the index of the first face that IsFlat reports as not flat, or -1 when there is
	''' none, including when the polyhedron has no faces.
	''' </summary>
	Private Function GetIndexFirstNotFlat() As Integer
		Dim lClsFace As clsFace
		Dim iIndxFace As Integer
		Dim iIndxFirstNotFlat As Integer

		iIndxFirstNotFlat = -1
		For iIndxFace = 0 To Me.Polyhedron.Faces.Count - 1
			lClsFace = CType(Me.Polyhedron.Faces.Item(iIndxFace), clsFace)
			If Not lClsFace.IsFlat() Then
				iIndxFirstNotFlat = iIndxFace
				Exit For
			End If
		Next iIndxFace

		GetIndexFirstNotFlat = iIndxFirstNotFlat
	End Function

  ''' <summary>
  ''' Rebuilds the polyhedron from new 2D points and then turns the same-space data by however much
  ''' the first non-flat face turned. Only the polyhedron and the same-space data change; m_Surfaces
  ''' is left as it was.
  ''' </summary>
  Public Sub RecreatePolyhedron_Rectangular_Freehand(ByVal pView2D As eView2D, ByVal pPolygonPoints2D() As PointF, ByVal pInitialZoneHeight As Single, ByVal pInitialZonePlaneStart As Single)
    Dim iIndxFirstNonFlat As Integer
    Dim FirstfaceOrientationBefore As Single
    Dim FirstfaceOrientationAfter As Single
    Dim NewNorthDiff As Single
    Dim lClsFace As clsFace

    ' The index is taken from the old polyhedron and reused on the new one, so the rotation
    ' compares whichever faces sit at that index before and after.
    iIndxFirstNonFlat = GetIndexFirstNotFlat()

    FirstfaceOrientationBefore = -1
    FirstfaceOrientationAfter = -1
    NewNorthDiff = -1

    ' When no face is non-flat, the index is -1, no orientation is read, and no rotation is
    ' applied later.
    If (iIndxFirstNonFlat >= 0) And (iIndxFirstNonFlat < Me.Polyhedron.Faces.Count) Then
      lClsFace = CType(Me.Polyhedron.Faces.Item(iIndxFirstNonFlat), clsFace)
      FirstfaceOrientationBefore = lClsFace.GetOrientationInDegrees()
    End If

    'Deallocate polyhedron
    Me.Polyhedron.CleanUp()
    ' CleanUp has already run on the old polyhedron, so it is dropped before the replacement is
    ' built.
    Me.Polyhedron = Nothing
    Me.Polyhedron = New clsPolyhedron(Me, pView2D, pPolygonPoints2D, pInitialZoneHeight, pInitialZonePlaneStart)

    ' The bound check is repeated against the new face count, because the rebuilt shape may have
    ' fewer faces.
    If (iIndxFirstNonFlat >= 0) And (iIndxFirstNonFlat < Me.Polyhedron.Faces.Count) Then
      lClsFace = CType(Me.Polyhedron.Faces.Item(iIndxFirstNonFlat), clsFace)
      FirstfaceOrientationAfter = lClsFace.GetOrientationInDegrees()

      ' Example: if the face read 90 degrees before and 135 after, the same-space data is rotated
      ' clockwise by 45. From 350 to 10 it gets -340, which is the same turn.
      NewNorthDiff = FirstfaceOrientationAfter - FirstfaceOrientationBefore

      m_SameSpaceSurfaceData.RotateClockwise(NewNorthDiff)
    End If
  End Sub

  ''' <summary>
  ''' Same orientation-preserving rebuild as RecreatePolyhedron_Rectangular_Freehand, but it uses
  ''' the roof constructor with the ridge points and wall distance.
  ''' </summary>
  Public Sub RecreatePolyhedron_Roof(ByVal pView2D As eView2D, ByVal pPolygonPoints2D() As PointF, ByVal pInitialZoneHeight As Single, ByVal pInitialZonePlaneStart As Single, ByVal pIsHorizontalApex As Single, ByVal pApex1 As PointF, ByVal pApex2 As PointF, ByVal pIsApexFlushToWalls As Boolean, ByVal pApexDistanceFromWall As Single)
    Dim iIndxFirstNonFlat As Integer
    Dim FirstfaceOrientationBefore As Single
    Dim FirstfaceOrientationAfter As Single
    Dim NewNorthDiff As Single
    Dim lClsFace As clsFace

    iIndxFirstNonFlat = GetIndexFirstNotFlat()

    FirstfaceOrientationBefore = -1
    FirstfaceOrientationAfter = -1
    NewNorthDiff = -1

    If (iIndxFirstNonFlat >= 0) And (iIndxFirstNonFlat < Me.Polyhedron.Faces.Count) Then
      lClsFace = CType(Me.Polyhedron.Faces.Item(iIndxFirstNonFlat), clsFace)
      FirstfaceOrientationBefore = lClsFace.GetOrientationInDegrees()
    End If

    'Deallocate polyhedron
    Me.Polyhedron.CleanUp()
    Me.Polyhedron = Nothing
    Me.Polyhedron = New clsPolyhedron(Me, pView2D, pPolygonPoints2D, pInitialZoneHeight, pInitialZonePlaneStart, pIsHorizontalApex, pApex1, pApex2, pIsApexFlushToWalls, pApexDistanceFromWall)

    If (iIndxFirstNonFlat >= 0) And (iIndxFirstNonFlat < Me.Polyhedron.Faces.Count) Then
      lClsFace = CType(Me.Polyhedron.Faces.Item(iIndxFirstNonFlat), clsFace)
      FirstfaceOrientationAfter = lClsFace.GetOrientationInDegrees()

      NewNorthDiff = FirstfaceOrientationAfter - FirstfaceOrientationBefore

      m_SameSpaceSurfaceData.RotateClockwise(NewNorthDiff)
    End If
  End Sub


  ''' <summary>
  ''' Roof version of SetPolyhedronAndSurfaces. The Boolean ridge flag is converted with CSng, so
  ''' True is passed as -1 and False as 0, followed by the same surface creation and outline update
  ''' order.
  ''' </summary>
  Public Overloads Sub SetPolyhedronAndSurfaces(ByVal StartPoint As Single, ByVal ApexHeight As Single, ByVal Apex1 As PointF, ByVal Apex2 As PointF, ByVal bHorizontalApex As Boolean, ByVal bIsApexFlushToWalls As Boolean, ByVal pApexDistanceFromWalls As Single)
    Me.Polyhedron = New clsPolyhedron(Me, ApexHeight, StartPoint, CSng(bHorizontalApex), Apex1, Apex2, bIsApexFlushToWalls, pApexDistanceFromWalls)
    Me.AddSurfaces()

    Me.UpdateSurfacePolyForAllSurfaces()
  End Sub

    ''' <summary>
    ''' Clears each surface of its openings, its parts and lines, and its TSC data, leaving one
    ''' empty surface per face.
    ''' </summary>
    Public Sub RemoveOpeningsAndSurfacePartsAndTSCOnSurface()
        Dim iIndx As Integer
        Dim clsSurface As clsSurface

        For iIndx = 0 To Surfaces.Count - 1
            clsSurface = CType(Surfaces.Item(iIndx), clsSurface)
            clsSurface.RemoveOpenings()
            clsSurface.RemoveAllSurfacePartsAndLines()
            clsSurface.RemoveTSCOnSurface()
        Next iIndx

    End Sub

    ''' <summary>
    ''' Replaces the list with one new, empty clsSurface per face. Anything attached to the previous
    ''' surfaces is lost, so callers that need openings or parts have to redistribute them
    ''' afterwards.
    ''' </summary>
    Public Sub AddSurfaces()
        Dim iSurfaceNumber As Integer
        Dim clsSurface As clsSurface

        m_Surfaces = New ArrayList

        For iSurfaceNumber = 1 To Polyhedron.Faces.Count
            clsSurface = New clsSurface
            m_Surfaces.Add(clsSurface)
        Next

    End Sub

    ''' <summary>
    ''' Writes every field in one fixed order, and Deserialize reads them back in exactly that
    ''' order. A new field has to be added at the same place in both methods and gated by a version
    ''' number on the read side. Counts are always written as Int32 before their lists.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream, ByVal pIncludeZoneGUID As Boolean)
        Dim iSurfaceNumber As Integer
        Dim iAdjacencyIndex As Integer
        Dim iVeryCloseAdjacencyIndex As Integer
        Dim clsSurface As clsSurface
        Dim lClsAdjacency As clsAdjacency
        Dim lClsAdjacencyNn As clsAdjacency
        Dim lZoneAbstractPtsNumber As Integer
        Dim lZoneAbstractPts As PointF

    'Parameters added V1.9.8
    formatter.Serialize(stream, Me.m_sZoneBuildingType)
    ' The first five values are read back before anything else, so Deserialize can map building
    ' types and activities early.
    formatter.Serialize(stream, Me.m_sZoneActivity)
    formatter.Serialize(stream, Me.m_ZoneActivityNumber)
    formatter.Serialize(stream, Me.m_AirPermeabilityManual)
    formatter.Serialize(stream, Me.m_sZoneSpaceType)

    ' Optional GUID. The reader must pass the same pIncludeZoneGUID value, or every field after
    ' this point is shifted.
    If pIncludeZoneGUID Then
      formatter.Serialize(stream, Me.m_ZoneGUID)
    End If
    ' The placeholder flag is always written, while Deserialize reads it only for file versions
    ' above 1.
    formatter.Serialize(stream, Me.m_ZoneName)
    formatter.Serialize(stream, Me.m_bIsZonePlaceholder)        'NOTE PLACEHOLDER DOES NOT EXIST FOR VERSION 1 Of XML FILE - NEED TO CATER FOR THIS



    formatter.Serialize(stream, m_bViewIn3D)
    formatter.Serialize(stream, m_bEnclosed)
    formatter.Serialize(stream, m_bIntersect)
    ' The layer number is saved, but Deserialize replaces it with the layer it is loading into.
    formatter.Serialize(stream, m_LayerNumber)
    formatter.Serialize(stream, CType(Me.m_bZoneVentilationTypeNatural, Boolean))
    formatter.Serialize(stream, Me.m_bSSFPUseDefault)
    formatter.Serialize(stream, Me.m_SSFPDefault)
    formatter.Serialize(stream, Me.m_SSFPManual)
    formatter.Serialize(stream, Me.m_bESFPUseDefault)
    formatter.Serialize(stream, Me.m_ESFPDefault)
    formatter.Serialize(stream, Me.m_ESFPManual)
    formatter.Serialize(stream, Me.m_HeatRecovery)
    formatter.Serialize(stream, CType(Me.m_bHepaFilters, Boolean))
    formatter.Serialize(stream, Me.m_sHeatRecoverySEFF_UseDefault)
    formatter.Serialize(stream, Me.m_sHeatRecoverySEFF_Default)
    formatter.Serialize(stream, Me.m_sHeatRecoverySEFF_UserInput)
    formatter.Serialize(stream, Me.m_sMechExhaustType)
    formatter.Serialize(stream, Me.m_bMechanicalExhaust)
    formatter.Serialize(stream, Me.m_MechanicalExhaustValue)
    formatter.Serialize(stream, Me.m_bDestratificationFansInZone)
    formatter.Serialize(stream, Me.m_sLightCase)
    formatter.Serialize(stream, Me.m_sLightType)
    formatter.Serialize(stream, Me.m_LightActWatt)
    formatter.Serialize(stream, Me.m_DesignIlluminance)
    formatter.Serialize(stream, Me.m_DesignIlluminanceUseDefault)
    formatter.Serialize(stream, Me.m_LampBallastEFF)
    formatter.Serialize(stream, Me.m_EfficientLampsSelected)
    formatter.Serialize(stream, Me.m_EfficientLampsValue)
    formatter.Serialize(stream, Me.m_AirExtractingLuminaires)
    formatter.Serialize(stream, Me.m_LocalManualSwitching)
    formatter.Serialize(stream, Me.m_Photoelectric)
    formatter.Serialize(stream, Me.m_ParasiticPowerManual)
    formatter.Serialize(stream, Me.m_bUseParasiticDefault)
    formatter.Serialize(stream, Me.m_ParasiticPowerDefault)
    formatter.Serialize(stream, Me.m_sPhotoelectricType)
    formatter.Serialize(stream, Me.m_Switching)
    formatter.Serialize(stream, Me.m_DifferentSensor)
    formatter.Serialize(stream, m_OccupancySensingType)
    formatter.Serialize(stream, Me.m_TimeSwitching)
    formatter.Serialize(stream, Me.m_bUseHVAC)
    formatter.Serialize(stream, Me.m_HVACTypeName)
    formatter.Serialize(stream, Me.m_DHWTypeName)
    formatter.Serialize(stream, Me.m_DHWPipeLength)

    ' Surface count, then each surface serialises itself, in face order.
    formatter.Serialize(stream, CInt(m_Surfaces.Count))
    For iSurfaceNumber = 0 To m_Surfaces.Count - 1
      clsSurface = CType(m_Surfaces.Item(iSurfaceNumber), clsSurface)
      clsSurface.Serialize(formatter, stream)
    Next
    ' Adjacency count, then each adjacency, walking the collection from 1.
    formatter.Serialize(stream, CInt(m_Adjacencies.Count))
    For iAdjacencyIndex = 1 To m_Adjacencies.Count
      lClsAdjacency = CType(m_Adjacencies.Item(iAdjacencyIndex), clsAdjacency)
      lClsAdjacency.Serialize(formatter, stream)
    Next

    'Write list of adjacencies not from walls
    formatter.Serialize(stream, CInt(m_VeryCloseAdjacencies.Count))
    ' The very-close list follows the same count-then-items layout as the main adjacency list.
    For iVeryCloseAdjacencyIndex = 1 To m_VeryCloseAdjacencies.Count
      lClsAdjacencyNn = CType(m_VeryCloseAdjacencies.Item(iVeryCloseAdjacencyIndex), clsAdjacency)
      lClsAdjacencyNn.Serialize(formatter, stream)
    Next

    ' Geometry objects write their own data in this order: polyhedron, outline, thermal bridge.
    Me.Polyhedron.Serialize(formatter, stream)
    m_Polygon.Serialize(formatter, stream)
    m_ThermalBridge.Serialize(formatter, stream)

    formatter.Serialize(stream, CStr(m_MasterZoneName))
    formatter.Serialize(stream, CInt(m_ZoneType))
    formatter.Serialize(stream, m_bThermalBridgeDefault)
    formatter.Serialize(stream, m_bUseGlobalAirPerm)
    formatter.Serialize(stream, m_View3DXrot)
    formatter.Serialize(stream, m_View3DYrot)
    formatter.Serialize(stream, m_View3DZrot)
    formatter.Serialize(stream, m_View3dZ)
    formatter.Serialize(stream, m_bAutomaticDaylightZoning)
    formatter.Serialize(stream, m_AutomaticDaylightZoningNoAreaPercentage)

    ' Written after the view settings; Deserialize reads it back only for versions 4 and later.
    formatter.Serialize(stream, m_UniqueID)

    'Added Version V1.21
    formatter.Serialize(stream, m_bOverrideZoneVolume)
    formatter.Serialize(stream, m_OverrideZoneVolumeValue)

    'Added Version V1.22
    formatter.Serialize(stream, m_ZoneCreationType)

    'Added Version V1.25
    formatter.Serialize(stream, CBool(Me.m_ZoneEditedIn3D))

    'Added Version V1.25
    formatter.Serialize(stream, m_ZoneAbstractDimX)
    formatter.Serialize(stream, m_ZoneAbstractDimY)
    formatter.Serialize(stream, m_ZoneAbstractDimZ)

    formatter.Serialize(stream, m_ZoneAbstractDimRoofApexFromWall)
    formatter.Serialize(stream, Me.m_ZoneRoofApexOrientation)


    formatter.Serialize(stream, m_ZoneView2DOnCreation)
    ' Point count, then each point as a PointF. Deserialize reads this block only for versions 26
    ' and later.
    formatter.Serialize(stream, CInt(Me.m_ZoneAbstractPoints2DFromZonePolygon.Count))
    For lZoneAbstractPtsNumber = 0 To m_ZoneAbstractPoints2DFromZonePolygon.Count - 1
        lZoneAbstractPts = CType(m_ZoneAbstractPoints2DFromZonePolygon(lZoneAbstractPtsNumber), PointF)

        formatter.Serialize(stream, CType(lZoneAbstractPts, PointF))
    Next

    'Save ParasiticOccupancySensing Manual and Default Settings
    formatter.Serialize(stream, m_ParasiticPowerOccupancySensingManual)
    formatter.Serialize(stream, m_ParasiticPowerOccupancySensingDefault)
    formatter.Serialize(stream, CBool(m_bUseParasiticOccupancySensingDefault))

    formatter.Serialize(stream, CBool(m_bHepaFiltersUseDefault))

    formatter.Serialize(stream, Me.m_ZoneShellAndCoreIsFitoutArea)              'Added Version 39

    formatter.Serialize(stream, Me.m_bSFP_TU_UseDefault) 'Added Version 39
    formatter.Serialize(stream, Me.m_SFP_TU_Default) 'Added Version 39
    formatter.Serialize(stream, Me.m_SFP_TU_UserInput)  'Added Version 39
    formatter.Serialize(stream, Me.m_sDemandContVentType) 'Added Version 39
    formatter.Serialize(stream, Me.m_sDemandContVentFlowRegType) 'Added Version 39
    formatter.Serialize(stream, Me.m_LightOutputRatio) 'Added Version 39


    ' Nested objects write their own data at this point; Deserialize reads them only for versions
    ' 36 and 39 respectively.
    Me.m_SameSpaceSurfaceData.Serialize(formatter, stream)      'Added Version 36

    Me.m_ZoneTSCData.Serialize(formatter, stream)          'Added V39


    formatter.Serialize(stream, Me.m_bHeatRecoveryVariableEfficiency)

    formatter.Serialize(stream, Me.m_bNightCooling)
    formatter.Serialize(stream, Me.m_NightCoolingMaxHours)
    formatter.Serialize(stream, Me.m_NightCoolingMaxFlowRate)
    formatter.Serialize(stream, Me.m_NightCoolingSFPUseDefault)
    formatter.Serialize(stream, Me.m_NightCoolingSFPDefault)
    formatter.Serialize(stream, Me.m_NightCoolingSFPUserInput)        'Added VErsion 40

    ' The height object writes its own fields, and Deserialize reads them back for versions 55 and
    ' later.
    Me.m_ZoneHeight.Serialize(formatter, stream)		'Added Version 55


    formatter.Serialize(stream, Me.m_ConstantIlluminanceControl)


  End Sub

  ''' <summary>
  ''' Reads the layout written by Serialize, gated on the global version number, which must already
  ''' hold the version of the stream being read. Fields missing from older versions get defaults,
  ''' and old values are converted to current names. Activity problems are added to
  ''' pZoneActivityMapErrors when it is not Nothing.
  ''' </summary>
  Public Sub Deserialize(ByVal Transforms As clsTransforms, ByVal formatter As BinaryFormatter, ByVal stream As Stream, ByVal iLayerNumber As Integer, pIncludeZoneGUID As Boolean, ByRef pZoneActivityMapErrors As clsZoneActivityMapErrorList)
    Dim iSurfaceNum As Integer
    Dim iSurfaceNumber As Integer
    Dim iListItem As Integer
    Dim clsSurface As clsSurface
    Dim lClsAdjacency As clsAdjacency
    Dim lClsVeryCloseAdjacency As clsAdjacency
    Dim bUpdateZoneActivityDefs As Boolean
    Dim lObsoleteString As String

    Dim lZoneAbsPtsNumber As Integer

    Dim lNewZoneActivityMapError As clsZoneActivityMapError
    Dim lZoneActivityNotDefined As clsZoneActivityMapError

        ' bOK is never set to False, so the activity mapping block below always runs for files
        ' older than version 39.
        Dim bOK As Boolean = True

    ' The building type is read first, because the activity mapping below depends on it.
    m_sZoneBuildingType = CStr(formatter.Deserialize(stream))

        ' Version-1 files may contain this misspelt building type, which is corrected before any
        ' mapping looks it up.
        If (basSerialize.g_VersionNumber = 1) AndAlso m_sZoneBuildingType = "PRIMARY HELATH CARE BUILDINGS" Then

            m_sZoneBuildingType = "PRIMARY HEALTH CARE BUILDINGS"
        End If

        ' Files older than version 4 use older building type names, which are converted to the
        ' names the later mapping expects.
        If basSerialize.g_VersionNumber < 4 Then
            m_sZoneBuildingType = basSerialize.MapBuildingTypesFromSBEMv20xToSBEMv30b(m_sZoneBuildingType)
        End If

        m_sZoneActivity = CStr(formatter.Deserialize(stream))
        m_ZoneActivityNumber = CInt(formatter.Deserialize(stream))
        m_AirPermeabilityManual = CSng(formatter.Deserialize(stream))
        m_sZoneSpaceType = CStr(formatter.Deserialize(stream))

        ' Must match the flag used when the stream was written.
        If pIncludeZoneGUID Then
            m_ZoneGUID = CType(formatter.Deserialize(stream), System.Guid)
        End If
        m_ZoneName = CStr(formatter.Deserialize(stream))

        If bOK Then

            ' Files older than version 39 hold activities from an older numbering. A recognised
            ' activity is translated through the mapping table to the new number, text and
            ' building type.
            If basSerialize.g_VersionNumber < 39 Then


                Dim lOldZoneActivityInfo As clsZoneActivityInfoForOldSBEMList = basGlobal.g_ZoneActivityInfo_SBEM_35a

                ' The lookup uses number, building type and text together. If any of them does not
                ' match the old activity list, the activity is treated as unmappable.
                If lOldZoneActivityInfo.IsActivityDefined(Me.m_ZoneActivityNumber, Me.m_sZoneBuildingType, Me.m_sZoneActivity) Then

                    Dim lZoneActivityMapTable_35a_to_40c As clsZoneActivityMapTable = basGlobal.g_ZoneActivityMapTable_35a_to_40c
                    Dim lZoneActivityInfo40c As clsZoneActivityInfoForOldSBEMList = basGlobal.g_ZoneActivityInfo_SBEM_40c

                    Dim lOldBuildingActivityNr As Integer = Me.m_ZoneActivityNumber

                    ' Only the number goes through the mapping table; the new text and building
                    ' type are then taken from the entry for the new number.
                    Dim lNewBuildingActivityNr As Integer = lZoneActivityMapTable_35a_to_40c.GetNewActivityNr(lOldBuildingActivityNr)

                    Dim lNewZoneActivityInfo As clsZoneActivityInfoForOldSBEM = lZoneActivityInfo40c.GetActivityInfo(lNewBuildingActivityNr)

                    Me.m_sZoneActivity = lNewZoneActivityInfo.Activity
                    Me.m_ZoneActivityNumber = lNewZoneActivityInfo.ActivityNumber
                    Me.m_sZoneBuildingType = lNewZoneActivityInfo.BuildingType
                    bUpdateZoneActivityDefs = True

                Else

                    ' An unmappable activity is recorded as a MapError together with the building
                    ' type under the newer naming. The zone keeps that building type, and its
                    ' activity is cleared to "" and 0.
                    Dim lZoneBuildingType_V4 As String = basSerialize.MapBuildingTypesFromSBEMv30xToSBEMv40a(Me.m_sZoneBuildingType)
                    lNewZoneActivityMapError = New clsZoneActivityMapError(clsZoneActivityMapError.eErrorKind.MapError, iLayerNumber, Me.m_ZoneName, Me.m_sZoneBuildingType, Me.m_sZoneActivity, CStr(Me.m_ZoneActivityNumber), lZoneBuildingType_V4)
                    ' With no error list passed, the problem is silently dropped, but the activity
                    ' is still cleared.
                    If Not pZoneActivityMapErrors Is Nothing Then
                        pZoneActivityMapErrors.Add(lNewZoneActivityMapError)
                    End If
                    Me.m_sZoneBuildingType = lZoneBuildingType_V4
                    Me.m_sZoneActivity = ""
                    Me.m_ZoneActivityNumber = 0
                    bUpdateZoneActivityDefs = False

                End If
            End If
        End If

            ' This check runs for every version: an activity the database does not know is
            ' recorded as NotDefinedError and cleared. A cleared activity (number 0) then shows up
            ' in CheckZoneGeneralValidity.
            If Not basDatabase.IsZoneActivityDefined(Me.m_sZoneBuildingType, Me.m_sZoneActivity, Me.m_ZoneActivityNumber) Then

                lZoneActivityNotDefined = New clsZoneActivityMapError(clsZoneActivityMapError.eErrorKind.NotDefinedError, iLayerNumber, Me.m_ZoneName, Me.m_sZoneBuildingType, Me.m_sZoneActivity, CStr(Me.m_ZoneActivityNumber))
                If Not pZoneActivityMapErrors Is Nothing Then
                    pZoneActivityMapErrors.Add(lZoneActivityNotDefined)
                End If
                Me.m_sZoneActivity = ""
                Me.m_ZoneActivityNumber = 0
            End If

            'Version 2 and later
            If basSerialize.g_VersionNumber > 1 Then
                ' Version-1 files have no placeholder flag, so the field keeps its default of
                ' False.
                m_bIsZonePlaceholder = CBool(formatter.Deserialize(stream))
            End If

            m_bViewIn3D = CBool(formatter.Deserialize(stream))
            m_bEnclosed = CBool(formatter.Deserialize(stream))
            m_bIntersect = CBool(formatter.Deserialize(stream))
            ' This stored layer is overwritten further down by the iLayerNumber argument.
            m_LayerNumber = CInt(formatter.Deserialize(stream))
            m_bZoneVentilationTypeNatural = CBool(formatter.Deserialize(stream))
            m_bSSFPUseDefault = CBool(formatter.Deserialize(stream))
            m_SSFPDefault = CSng(formatter.Deserialize(stream))
            m_SSFPManual = CSng(formatter.Deserialize(stream))
            ' Version-1 files have no exhaust SFP triple, so the field defaults are kept.
            If basSerialize.g_VersionNumber > 1 Then
                m_bESFPUseDefault = CBool(formatter.Deserialize(stream))
                m_ESFPDefault = CSng(formatter.Deserialize(stream))
                m_ESFPManual = CSng(formatter.Deserialize(stream))
            End If

            m_HeatRecovery = CStr(formatter.Deserialize(stream))
            ' Version-1 and version-2 files stop after the heat recovery text and go straight to
            ' the exhaust flags.
            If (basSerialize.g_VersionNumber > 2) Then       'fet hepa filter attributes from file.
                m_bHepaFilters = CBool(formatter.Deserialize(stream))
                ' From version 4, the seasonal efficiency is stored as a use-default flag, a
                ' default value and a user value.
                If 4 <= basSerialize.g_VersionNumber Then ' if version 4 or more
                    m_sHeatRecoverySEFF_UseDefault = CBool(formatter.Deserialize(stream))
                    m_sHeatRecoverySEFF_Default = CSng(formatter.Deserialize(stream))
                    m_sHeatRecoverySEFF_UserInput = CSng(formatter.Deserialize(stream))
                Else
                    'less than version 4, must convert Double to SEFF settings
                    Dim HeatRecoveryOldSEFF As Single

                    ' Older files store one number, which is kept as the user value.
                    HeatRecoveryOldSEFF = CSng(formatter.Deserialize(stream))

                    m_sHeatRecoverySEFF_UseDefault = False      'as we do not know exactly what the default setting was at the point in time when the zone settings file was saved, then the current default may be and not apply to this file version. Take old value aand Set to the state where it is user-specified and tothe value we know was set.
                    ' The default is looked up from the heat recovery text read a few fields
                    ' earlier. This is why m_HeatRecovery has to be read before this point.
                    m_sHeatRecoverySEFF_Default = FetchVentilationSeasonalEfficiencyCombo(m_HeatRecovery)

                    m_sHeatRecoverySEFF_UserInput = HeatRecoveryOldSEFF
                End If

                ' From version 64 the stored text is used unchanged.
                If basSerialize.g_VersionNumber >= 64 Then
                    m_sMechExhaustType = CStr(formatter.Deserialize(stream))
                Else
                    ' Older extract-system names are mapped to the two current choices. "Extract
                    ' system serving multiple spaces" becomes "Fan remote from zone", and every
                    ' other value, including unknown text, becomes "Fan within zone".
                    m_sMechExhaustType = CStr(formatter.Deserialize(stream))
                    If m_sMechExhaustType = "Extract system serving multiple spaces" Then
                        m_sMechExhaustType = "Fan remote from zone"
                    ElseIf m_sMechExhaustType = "Extract system serving a single room" Then
                        m_sMechExhaustType = "Fan within zone"
                    Else
                        m_sMechExhaustType = "Fan within zone"
                    End If

                End If
            End If
            ' Version-1 files hold an extra string at this point, which is read only to keep the
            ' stream aligned and is then discarded.
            If basSerialize.g_VersionNumber = 1 Then


                lObsoleteString = CStr(formatter.Deserialize(stream))
            End If
            m_bMechanicalExhaust = CBool(formatter.Deserialize(stream))
            m_MechanicalExhaustValue = CSng(formatter.Deserialize(stream))
            m_bDestratificationFansInZone = CBool(formatter.Deserialize(stream))


            m_sLightCase = CStr(formatter.Deserialize(stream))


            m_sLightType = CStr(formatter.Deserialize(stream))

            ' Files older than version 39 use older lamp names, which are mapped to current ones.
            If basSerialize.g_VersionNumber < 39 Then


                Select Case m_sLightType

                    Case "Compact fluorescent"
                        m_sLightType = "Fluorescent - compact"

                    Case "Don't know"
                        m_sLightType = ""

                    Case "Fluorescent (No details)"
                        m_sLightType = "Fluorescent (no details) "

                    Case "High pressure mercury"
                        m_sLightType = "High Pressure Mercury"

                    Case "High pressure sodium"
                        m_sLightType = "High Pressure Sodium"

                    Case "Metal halide"
                        m_sLightType = "Metal Halide"

                    Case "T12 (37mm diameter) halophosphate coated fluorescent tube"
                        m_sLightType = "T12 Fluorescent - halophosphate - low frequency ballast"

                    Case "T5 (16 mm diameter) triphosphor coated fluorescent tube, high frequency ballast"
                        m_sLightType = "T5 Fluorescent - triphosphor-coated - high frequency ballast"

                    Case "T8 (25 mm diameter)  triphosphor coated fluorescent tube, high frequency ballast"
                        m_sLightType = "T8 Fluorescent - triphosphor - high frequency ballast"

                    Case "T8 (25 mm diameter) halophosphate coated fluorescent tube, high frequency ballast"
                        m_sLightType = "T8 Fluorescent - halophosphate - high frequency ballast"

                    Case "T8 (25 mm diameter) halophosphate coated fluorescent tube, standard ballast"
                        m_sLightType = "T8 Fluorescent - halophosphate - low frequency ballast"

                    Case "Tungsten lamp"
                        m_sLightType = "Tungsten or Halogen"

                    ' Unrecognised old names, and "Don't know", become an empty string, which
                    ' CheckZoneGeneralValidity then reports as no light type.
                    Case Else
                        m_sLightType = ""


                End Select

            End If
            m_LightActWatt = CSng(formatter.Deserialize(stream))
            ' Version-1 files have no design illuminance, so the default of 0 is kept.
            If basSerialize.g_VersionNumber > 1 Then
                m_DesignIlluminance = CSng(formatter.Deserialize(stream))
            End If
            ' Before version 73 no use-default flag was stored, and the saved illuminance is
            ' treated as a user value.
            If basSerialize.g_VersionNumber >= 73 Then
                m_DesignIlluminanceUseDefault = CBool(formatter.Deserialize(stream))
            Else
                m_DesignIlluminanceUseDefault = False
            End If

            m_LampBallastEFF = CSng(formatter.Deserialize(stream))
            m_EfficientLampsSelected = CBool(formatter.Deserialize(stream))
            m_EfficientLampsValue = CSng(formatter.Deserialize(stream))
            m_AirExtractingLuminaires = CBool(formatter.Deserialize(stream))
            m_LocalManualSwitching = CBool(formatter.Deserialize(stream))
            m_Photoelectric = CBool(formatter.Deserialize(stream))
                m_ParasiticPowerManual = CSng(formatter.Deserialize(stream))

            ' From version 2 the parasitic power default and the photoelectric type are stored.
            ' For version 1 they are inferred from the manual value.
            If basSerialize.g_VersionNumber > 1 Then
                m_bUseParasiticDefault = CBool(formatter.Deserialize(stream))
                m_ParasiticPowerDefault = CSng(formatter.Deserialize(stream))
                m_sPhotoelectricType = CStr(formatter.Deserialize(stream))
            ElseIf (m_ParasiticPowerManual = 0.3F) Or (m_ParasiticPowerManual = 0) Then
                m_bUseParasiticDefault = True
                m_ParasiticPowerDefault = 0.3F
                m_sPhotoelectricType = "Stand alone sensors"
            ElseIf (m_ParasiticPowerManual = 0.57F) Then
                m_bUseParasiticDefault = True
                m_ParasiticPowerDefault = 0.57F
                m_sPhotoelectricType = "Addressable systems"
            Else
                m_bUseParasiticDefault = False
                m_ParasiticPowerDefault = 0.3F
                m_sPhotoelectricType = "Stand alone sensors"
            End If

            m_Switching = CBool(formatter.Deserialize(stream))
            m_DifferentSensor = CBool(formatter.Deserialize(stream))
            m_OccupancySensingType = CStr(formatter.Deserialize(stream))
            ' Files older than version 39 store time switching as text followed by two parasitic
            ' values that are no longer used. All three are read to stay aligned, but only the
            ' text is used.
            If basSerialize.g_VersionNumber < 39 Then

                Dim lTimeSwitchString As String
                Dim lParasiticPowerManual As Single
                Dim lParasiticPowerDefaultValue As Single


                lTimeSwitchString = CStr(formatter.Deserialize(stream))
                lParasiticPowerManual = CSng(formatter.Deserialize(stream))
                lParasiticPowerDefaultValue = CSng(formatter.Deserialize(stream))

                ' Matching ignores surrounding spaces and case, so " dimming " counts as DIMMING
                ' and gives True. Only NONE gives False, and anything else gives True.
                Select Case UCase(Trim(lTimeSwitchString))
                    Case "SWITCHING"
                        m_TimeSwitching = True

                    Case "DIMMING"
                        m_TimeSwitching = True

                    Case "NONE"
                        m_TimeSwitching = False

                    Case Else
                        m_TimeSwitching = True
                End Select

            Else

                m_TimeSwitching = CBool(formatter.Deserialize(stream))

            End If

            'Added V 1.18 onwards
            m_bUseHVAC = CBool(formatter.Deserialize(stream))
            m_HVACTypeName = CStr(formatter.Deserialize(stream))

            m_DHWTypeName = CStr(formatter.Deserialize(stream))

            ' In version-1 files, "<None>" means the default DHW generator.
            If (basSerialize.g_VersionNumber = 1 AndAlso m_DHWTypeName = "<None>") Then
                m_DHWTypeName = "Default DHW generator"
            End If

            m_DHWPipeLength = CSng(formatter.Deserialize(stream))

            ' The same counter variable is reused for the surface, adjacency and very-close counts
            ' that follow.
            iSurfaceNum = CInt(formatter.Deserialize(stream))

            ' Surfaces are rebuilt in saved order, so index i again pairs with face i of the
            ' polyhedron loaded below.
            m_Surfaces = New ArrayList
            For iSurfaceNumber = 0 To iSurfaceNum - 1
                ' For Each Surface in Zone
                clsSurface = New clsSurface
                clsSurface.Deserialize(Transforms, formatter, stream)
                m_Surfaces.Add(clsSurface)
            Next

            ' A fresh Collection replaces the old one, so adjacencies from before the load are not
            ' kept.
            iSurfaceNum = CInt(formatter.Deserialize(stream))
            m_Adjacencies = New Collection

            For iListItem = 1 To iSurfaceNum
                lClsAdjacency = New clsAdjacency
                lClsAdjacency.Deserialize(formatter, stream)
                m_Adjacencies.Add(lClsAdjacency)
            Next

            iSurfaceNum = CInt(formatter.Deserialize(stream))
            m_VeryCloseAdjacencies = New Collection

            For iListItem = 1 To iSurfaceNum
                lClsVeryCloseAdjacency = New clsAdjacency
                lClsVeryCloseAdjacency.Deserialize(formatter, stream)
                m_VeryCloseAdjacencies.Add(lClsVeryCloseAdjacency)
            Next

            ' The polyhedron must be loaded before DistributeAdjacenciesToSurfaces runs further
            ' down, because that method walks its faces.
            Polyhedron = New clsPolyhedron
            Polyhedron.Deserialize(formatter, stream)
            m_Polygon = New clsPolygonZone
            m_Polygon.Deserialize(Transforms, formatter, stream, iLayerNumber)

            m_ThermalBridge.Deserialize(formatter, stream)

            ' The layer passed by the caller wins over the saved value.
            m_LayerNumber = iLayerNumber


            m_MasterZoneName = CStr(formatter.Deserialize(stream))
            m_ZoneType = CInt(formatter.Deserialize(stream))
            m_bThermalBridgeDefault = CBool(formatter.Deserialize(stream))


            ' Version-1 files have no global-permeability flag. The zone is treated as using the
            ' global value if its manual value equals the current project global.
            If basSerialize.g_VersionNumber = 1 Then
                m_bUseGlobalAirPerm = (m_AirPermeabilityManual = basProjectVariables.g_AirPermeabilityGlobalManual)
            Else
                m_bUseGlobalAirPerm = CBool(formatter.Deserialize(stream))
            End If

            m_View3DXrot = CSng(formatter.Deserialize(stream))
            m_View3DYrot = CSng(formatter.Deserialize(stream))
            m_View3DZrot = CSng(formatter.Deserialize(stream))
            m_View3dZ = CSng(formatter.Deserialize(stream))

            ' Before version 4: daylight zoning on, with 0% no-area.
            If basSerialize.g_VersionNumber >= 4 Then
                m_bAutomaticDaylightZoning = CBool(formatter.Deserialize(stream))
                m_AutomaticDaylightZoningNoAreaPercentage = CSng(formatter.Deserialize(stream))
            Else
                m_bAutomaticDaylightZoning = True
                m_AutomaticDaylightZoningNoAreaPercentage = 0.0F
            End If

            ' Before version 4, the unique ID allocated when this instance was created is kept.
            If basSerialize.g_VersionNumber >= 4 Then
                m_UniqueID = CInt(formatter.Deserialize(stream))
            End If


            ' Before version 18, no volume override is stored, so it is turned off.
            If basSerialize.g_VersionNumber >= 18 Then
                m_bOverrideZoneVolume = CBool(formatter.Deserialize(stream))
                m_OverrideZoneVolumeValue = CSng(formatter.Deserialize(stream))
            Else
                m_bOverrideZoneVolume = False
                m_OverrideZoneVolumeValue = 0.0F
            End If

            ' From version 26, the creation details are stored. Older files get -1 dimensions,
            ' UNDEFINED creation and apex orientation, Plan as the creation view, and no abstract
            ' points.
            If basSerialize.g_VersionNumber >= 26 Then
                m_ZoneCreationType = CType(formatter.Deserialize(stream), eZoneCreationType)
                m_ZoneEditedIn3D = CBool(formatter.Deserialize(stream))
                m_ZoneAbstractDimX = CSng(formatter.Deserialize(stream))
                m_ZoneAbstractDimY = CSng(formatter.Deserialize(stream))
                m_ZoneAbstractDimZ = CSng(formatter.Deserialize(stream))
                m_ZoneAbstractDimRoofApexFromWall = CSng(formatter.Deserialize(stream))
                m_ZoneRoofApexOrientation = CType(formatter.Deserialize(stream), eZoneRoofApexOrientation)
                m_ZoneView2DOnCreation = CType(formatter.Deserialize(stream), eView2D)

                Dim lClsPointF As PointF
                Me.m_ZoneAbstractPoints2DFromZonePolygon = New ArrayList
                ' The point count is read from the stream once, when the For loop starts, and then
                ' that many PointF values follow.
                For lZoneAbsPtsNumber = 0 To CInt(formatter.Deserialize(stream)) - 1
                    lClsPointF = CType(formatter.Deserialize(stream), PointF)
                    m_ZoneAbstractPoints2DFromZonePolygon.Add(lClsPointF)
                Next lZoneAbsPtsNumber
            Else
                Me.m_ZoneCreationType = eZoneCreationType.UNDEFINED
                Me.m_ZoneEditedIn3D = False
                Me.m_ZoneAbstractDimX = -1
                Me.m_ZoneAbstractDimY = -1
                Me.m_ZoneAbstractDimZ = -1
                Me.m_ZoneAbstractDimRoofApexFromWall = -1
                Me.m_ZoneRoofApexOrientation = eZoneRoofApexOrientation.UNDEFINED
                Me.m_ZoneView2DOnCreation = eView2D.Plan
                Me.m_ZoneAbstractPoints2DFromZonePolygon = New ArrayList
            End If

            ' Before version 28: occupancy-sensing parasitic power uses the default of 0.3 with a
            ' manual value of 0.
            If basSerialize.g_VersionNumber >= 28 Then
                m_ParasiticPowerOccupancySensingManual = CSng(formatter.Deserialize(stream))
                m_ParasiticPowerOccupancySensingDefault = CSng(formatter.Deserialize(stream))
                m_bUseParasiticOccupancySensingDefault = CBool(formatter.Deserialize(stream))
            Else
                m_ParasiticPowerOccupancySensingManual = 0.0F
                m_ParasiticPowerOccupancySensingDefault = 0.3F
                m_bUseParasiticOccupancySensingDefault = True
            End If

            ' Versions 28 to 30 hold an extra Boolean that is no longer used; it is read and
            ' discarded to keep the stream aligned.
            If basSerialize.g_VersionNumber >= 28 Then
                If basSerialize.g_VersionNumber < 31 Then
                    'no need to read this out - variable is obsolete. It was itneneded to upgrade hte zoneby zone HVAC flow rates to a value per zone
                    Dim lHalfSFDNotSFP As Boolean
                    lHalfSFDNotSFP = CBool(formatter.Deserialize(stream))
                End If
            End If

            ' Before version 32, the HEPA filter use-default flag loads as False.
            If basSerialize.g_VersionNumber >= 32 Then
                m_bHepaFiltersUseDefault = CBool(formatter.Deserialize(stream))
            Else
                m_bHepaFiltersUseDefault = False
            End If

            ' Rebuilds each surface's adjacency list from the loaded Adjacencies collection. It
            ' needs Polyhedron, Surfaces and Adjacencies all loaded, which is why it runs here.
            DistributeAdjacenciesToSurfaces()

            ' These fields are stored from version 39; older files get the same values as the
            ' field initialisers.
            If basSerialize.g_VersionNumber >= 39 Then
                m_ZoneShellAndCoreIsFitoutArea = CBool(formatter.Deserialize(stream))
                m_bSFP_TU_UseDefault = CBool(formatter.Deserialize(stream))
                m_SFP_TU_Default = CSng(formatter.Deserialize(stream))
                m_SFP_TU_UserInput = CSng(formatter.Deserialize(stream))
                m_sDemandContVentType = CStr(formatter.Deserialize(stream))
                m_sDemandContVentFlowRegType = CStr(formatter.Deserialize(stream))
                m_LightOutputRatio = CSng(formatter.Deserialize(stream))
            Else
                m_ZoneShellAndCoreIsFitoutArea = False
                m_bSFP_TU_UseDefault = True
                m_SFP_TU_Default = 0.8F
                m_SFP_TU_UserInput = 0.0F
                m_sDemandContVentType = "No demand-controlled ventilation"
                m_sDemandContVentFlowRegType = "Damper control"
                m_LightOutputRatio = 0.25F
            End If

            ' The existing same-space data is cleaned before being replaced, whether or not the
            ' file contains new data.
            If Not m_SameSpaceSurfaceData Is Nothing Then
                Me.m_SameSpaceSurfaceData.CleanUp()
                Me.m_SameSpaceSurfaceData = Nothing
            End If
            If basSerialize.g_VersionNumber >= 36 Then
                m_SameSpaceSurfaceData = New clsZoneSameSpaceSurfaceData
                m_SameSpaceSurfaceData.Deserialize(formatter, stream)

            Else
                m_SameSpaceSurfaceData = New clsZoneSameSpaceSurfaceData
            End If

            ' The TSC data is handled the same way: cleaned, then replaced by a loaded or an empty
            ' instance.
            If Not m_ZoneTSCData Is Nothing Then
                Me.m_ZoneTSCData.CleanUp()
                Me.m_ZoneTSCData = Nothing
            End If
            If basSerialize.g_VersionNumber >= 39 Then
                Me.m_ZoneTSCData = New clsZoneTSCData
                m_ZoneTSCData.Deserialize(formatter, stream)
            Else
                Me.m_ZoneTSCData = New clsZoneTSCData
            End If

            ' Files older than version 40 get the field-initialiser values for variable-efficiency
            ' heat recovery and night cooling.
            If basSerialize.g_VersionNumber >= 40 Then
                m_bHeatRecoveryVariableEfficiency = CBool(formatter.Deserialize(stream))

                m_bNightCooling = CBool(formatter.Deserialize(stream))
                m_NightCoolingMaxHours = CSng(formatter.Deserialize(stream))
                m_NightCoolingMaxFlowRate = CSng(formatter.Deserialize(stream))
                m_NightCoolingSFPUseDefault = CBool(formatter.Deserialize(stream))
                m_NightCoolingSFPDefault = CSng(formatter.Deserialize(stream))
                m_NightCoolingSFPUserInput = CSng(formatter.Deserialize(stream))
            Else
                m_bHeatRecoveryVariableEfficiency = False

                m_bNightCooling = False
                m_NightCoolingMaxHours = 200
                m_NightCoolingMaxFlowRate = 1
                m_NightCoolingSFPUseDefault = True
                m_NightCoolingSFPDefault = 2.5F
                m_NightCoolingSFPUserInput = 0
            End If


            ' Before version 55 no height object is stored. It is set to use the default, taken
            ' from the loaded polyhedron's height, which is why this comes after
            ' Polyhedron.Deserialize.
            If basSerialize.g_VersionNumber >= 55 Then
                m_ZoneHeight.Deserialize(formatter, stream)
            Else
                m_ZoneHeight.ValueUserInput = 0
                m_ZoneHeight.ValueUseDefault = True
                m_ZoneHeight.ValueDefault = GetHeightInMetres()
            End If
            ' Reapplies the label and the three fixed arguments after loading, so those come from
            ' this code rather than from the file.
            Me.m_ZoneHeight.SetPropertiesFixed("Height (m)", 3, 0, 999999)

            If basSerialize.g_VersionNumber >= 64 Then
                Me.m_ConstantIlluminanceControl = CBool(formatter.Deserialize(stream))
            Else
                Me.m_ConstantIlluminanceControl = False
            End If


            ' Files older than version 71 get their parasitic default recomputed from the
            ' photoelectric type that has just been loaded.
            If basSerialize.g_VersionNumber < 71 Then
                Me.m_ParasiticPowerDefault = basConst.GetZoneLightParasPWDefaultValue(Me.PhotoelectricType)
            End If


    End Sub

    ''' <summary>
    ''' Chooses one colour for the zone and draws it in one of three ways: as a shadow, as an
    ''' enclosed 3D outline, or as the open polyline still being drawn. An OverflowException from
    ''' DrawPath is ignored, and any other exception is reported without being rethrown.
    ''' </summary>
    Public Sub Draw(ByVal Transforms As clsTransforms, ByVal g As Graphics, ByVal bShadow As Boolean, ByVal SelectNetGPath As Drawing2D.GraphicsPath)
    'Called from draw_Object
    Try


      Dim lColor As Color


      ' Hidden zones draw nothing at all.
      If Not Me.m_bViewIn3D Then
        Exit Sub
      End If

      ' Colour priority: intersect first, then zone type. An unmerged zone uses its outline's own
      ' colour, while slave and master zones use their fixed colours.
      If m_bIntersect Then
        lColor = INTERSECT_COLOUR
      ElseIf ZoneType = eZoneType.NOTMERGED Then
        lColor = m_Polygon.Colour
      ElseIf ZoneType = eZoneType.SLAVE Then
        lColor = SLAVEZONE_COLOUR
      ElseIf ZoneType = eZoneType.MASTER Then
        lColor = MASTERZONE_COLOUR
      End If


      ' The shadow is drawn in the shadow colour without a selection path, so drawing a shadow
      ' never selects the zone.
      If bShadow Then
        DrawZone(Transforms, g, SHADOW_COLOUR, False, Nothing)

      ElseIf m_bEnclosed Then 'and an enclosed polygon
        ' An enclosed zone is drawn face by face, and it can join the selection when
        ' SelectNetGPath is given.
        DrawZone(Transforms, g, lColor, False, SelectNetGPath)

        ' During a drag, the dragged copy is drawn as well, using the drag colour.
        If m_bHasRubberBanded Then 'Dragging
          DrawZone(Transforms, g, lColor, True, SelectNetGPath)
        End If
      Else 'draw as a polyline
        Try
          ' An open zone has no polyhedron yet, so its in-progress outline path is drawn directly.
          Using mypen As New Pen(lColor, clsSettings.LineThicknessInPixels)

            'If the zone is not enclosed then the graphics path is the simple path when initially creating the zone
            g.DrawPath(mypen, m_Polygon.GraphicsPathWorld)
          End Using
        Catch ex As OverflowException

            End Try
      End If
    Catch ex As Exception
      basDialogs.ReportError(ex)
      Exit Sub
    End Try

  End Sub

	''' <summary>
	''' Draws the hover highlight using the same face drawing as the normal outline, without a
	''' selection path.
	''' </summary>
	Public Sub DrawOverZone(ByVal Transforms As clsTransforms, ByVal g As Graphics)
		DrawZone(Transforms, g, OVER_OBJECT_COLOUR, False, Nothing)
	End Sub

	''' <summary>
	''' For each face, gets the 2D path from the drag copy or the real polyhedron, converts it to
	''' world coordinates and draws it. Along the way it records the selected face, and it can add
	''' the zone to the selection when the selection path overlaps a face.
	''' </summary>
	Public Sub DrawZone(ByVal Transforms As clsTransforms, ByVal g As Graphics, ByVal col As Color, ByVal bDragging As Boolean, ByVal GPathSelectNet As Drawing2D.GraphicsPath)
    Dim iIndxFace As Integer
    Dim lClsFace As clsFace
    Dim lWorldGPath As Drawing2D.GraphicsPath
    Dim lAbstractGPath As Drawing2D.GraphicsPath

    If Not  Me.m_bViewIn3D Then
      Exit Sub
    End If

    Using mypen As New Pen(col, clsSettings.LineThicknessInPixels)
      ' The drag colour replaces the requested colour for the whole call, unless the selected
      ' colour overrides it below.
      If bDragging Then
        mypen.Color = DRAG_COLOUR
      End If

      For iIndxFace = 0 To Polyhedron.Faces.Count - 1
        lClsFace = CType(Polyhedron.Faces.Item(iIndxFace), clsFace)
        lAbstractGPath = Nothing

        ' While dragging, the outline comes from m_PolyhedronDrag, but the face objects used to
        ' read it come from the real Polyhedron at the same index.
        If bDragging Then
          lAbstractGPath = m_PolyhedronDrag.Get2DAbstractRepresentation(lClsFace, True)

        Else
          lAbstractGPath = Polyhedron.Get2DAbstractRepresentation(lClsFace, True)
        End If

        lWorldGPath = basGraphics.TransformToWorld(lAbstractGPath, Transforms)

        ' The world path of the selected face is stored globally, so it must not be disposed at
        ' the end of this iteration (see below).
        If basGlobalSettings.IsFaceSelected(lClsFace) Then
          basGlobalSettings.g_SelectedWorldFace = lWorldGPath
        End If

        ' A selected zone that is not intersecting, and is not the zone under the mouse, switches
        ' the pen to the selected colour. The change stays for every later face in this call.
        If Me.IsZoneSelected() And (Me.Intersect = False) And (Not Me Is OverZone) Then
          mypen.Color = SELECTED_OBJECT_COLOUR
        End If
        Try
          g.DrawPolygon(mypen, lWorldGPath.PathPoints)
        Catch ex As OverflowException
        End Try


        ' Once a face's region overlaps the selection path, the zone joins the selection. Later
        ' faces then skip this test and get the selected colour and vertex markers instead.
        If (GPathSelectNet IsNot Nothing) And (Not Me.IsZoneSelected()) Then
          CreateZoneSelected(GPathSelectNet, g, lWorldGPath)
        End If


        ' Every vertex of a selected zone's face gets a small filled square.
        If Me.IsZoneSelected() Then
          Dim lPtWorld As PointF
          Dim iIndxWorldGPath As Integer

          For iIndxWorldGPath = 0 To lWorldGPath.PathPoints.Length - 1
            lPtWorld = lWorldGPath.PathPoints(iIndxWorldGPath)
            HighlightVertex(g, lPtWorld.X, lPtWorld.Y, SELECTED_OBJECT_COLOUR)
          Next
        End If

        ' Disposes every world path except the one stored globally as the selected face.
        If Not basGlobalSettings.IsFaceSelected(lClsFace) Then
          lWorldGPath.Dispose()
        End If
      Next iIndxFace
    End Using
  End Sub


    ''' <summary>
    ''' Turns both paths into regions and adds this zone to the global selection when
    ''' RegionsIntersect reports overlap. Both regions are disposed when the method ends.
    ''' </summary>
    Private Sub CreateZoneSelected(ByVal GPathSelectNet As Drawing2D.GraphicsPath, ByVal g As Graphics, ByVal GpathZone As Drawing2D.GraphicsPath)
        Using myZoneRegion As New Region(GpathZone)

            Using SelectNetRegion As New Region(GPathSelectNet)
                If RegionsIntersect(myZoneRegion, SelectNetRegion, g) Then
                    basGlobalSettings.g_ZonesSelected.Add(Me)
                End If
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Selection is defined purely by membership in the global selected-zone list.
    ''' </summary>
    Public Function IsZoneSelected() As Boolean
        Return basGlobalSettings.g_ZonesSelected.Contains(Me)
    End Function

    Public Sub DeselectZone()
        basGlobalSettings.g_ZonesSelected.Remove(Me)
    End Sub

    ''' <summary>
    ''' Returns True as soon as any face's world-coordinate outline contains the point. Hidden zones
    ''' always return False.
    ''' </summary>
    Public Function HitTest3D(ByVal Transforms As clsTransforms, ByVal pt As PointF) As Boolean
        Dim lClsFace As clsFace

        Dim lAbsoluteRepresentationGP As Drawing2D.GraphicsPath
        Dim lAbsoluteRepresentationGPAdjustedForZoom As Drawing2D.GraphicsPath
        Dim iIndxFace As Integer

        If Not Me.m_bViewIn3D Then
            'hitTest returns false 
            Return False
        End If

        For iIndxFace = 0 To Polyhedron.Faces.Count - 1
            lClsFace = CType(Polyhedron.Faces.Item(iIndxFace), clsFace)

            lAbsoluteRepresentationGP = Polyhedron.Get2DAbstractRepresentation(lClsFace, True)

            ' The nested Finally blocks dispose both paths even when the method returns early from
            ' inside the loop.
            Try
                lAbsoluteRepresentationGPAdjustedForZoom = TransformToWorld(lAbsoluteRepresentationGP, Transforms)

                Try
                    If lAbsoluteRepresentationGPAdjustedForZoom.IsVisible(pt) Then
                        Return True
                    End If
                Finally
                    If lAbsoluteRepresentationGPAdjustedForZoom IsNot Nothing Then
                        lAbsoluteRepresentationGPAdjustedForZoom.Dispose()
                    End If
                End Try
            Finally
                If lAbsoluteRepresentationGP IsNot Nothing Then
                    lAbsoluteRepresentationGP.Dispose()
                End If
            End Try
        Next iIndxFace

        Return False
    End Function


	''' <summary>
	''' Fills a square centred on the point. For example, with a width of 6 at (100,50), it covers
	''' (97,47) to (103,53). Overflow from extreme coordinates is ignored.
	''' </summary>
	Public Shared Sub HighlightVertex(ByVal g As Graphics, ByVal x As Single, ByVal y As Single, ByVal col As Color)
		Try
			Using SolidBrush As New SolidBrush(col)

				g.FillRectangle(SolidBrush, (x - VERTEX_HIGHLIGHT_WIDTH_IN_PIXELS / 2), (y - VERTEX_HIGHLIGHT_WIDTH_IN_PIXELS / 2), VERTEX_HIGHLIGHT_WIDTH_IN_PIXELS, VERTEX_HIGHLIGHT_WIDTH_IN_PIXELS)
			End Using
        Catch ex As OverflowException
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes adjacency data from scratch. Both adjacency collections are cleaned and replaced
    ''' with empty ones, then each surface is reset, its adjacent-to data is rebuilt, and its
    ''' perimeter defaults are recalculated.
    ''' </summary>
    Public Sub ResetAdjacencies(ByRef pZoneHashTable As Hashtable)
		Dim lZoneHashTable As Hashtable = Nothing
		Dim lClsFace As clsFace
		Dim lClsSurface As clsSurface
		Dim iSurfaceNumber As Integer

		' Builds the name-keyed zone table from every layer when none is passed.
		If pZoneHashTable Is Nothing Then
			lZoneHashTable = basGeometry.GetZoneZoneNameAsKeyHashtable(basGlobalSettings.Layers)
		Else
			lZoneHashTable = pZoneHashTable
		End If

		'Called from modFileRead
		Call CleanUpAdjacencies(True)
		' Every old adjacency has CleanUp called on it before the collections are replaced, so
		' references held elsewhere should not be used afterwards.
		Call CleanUpVeryCloseAdjacencies(True)

		'V1.2 Developing code for splitting wall adjacency into multiple parts
		For iSurfaceNumber = 0 To Surfaces.Count - 1
			lClsSurface = CType(Surfaces.Item(iSurfaceNumber), clsSurface)

			' Surfaces and faces are paired by index; this loop runs over the surface count.
			lClsFace = CType(Polyhedron.Faces.Item(iSurfaceNumber), clsFace)

            ' The order matters: the surface's adjacency state is cleared first, then its
            ' adjacent-to data is rebuilt against the current zones, and only then are the
            ' perimeter defaults calculated.
            lClsSurface.ResetAdjacencies()
            lClsSurface.AdjacentToReset()
            lClsSurface.AdjacentToUpdate(lZoneHashTable, Me, lClsFace)
            lClsSurface.CalcPerimeterLengthDefaults(lZoneHashTable)

        Next iSurfaceNumber
    End Sub


    ''' <summary>
    ''' Compares this zone's faces with every face of every zone on every layer. Overlaps with other
    ''' zones go into Adjacencies and VeryCloseAdjacencies, while any real overlap between two faces
    ''' of this zone throws clsZoneIsAdjacentToItself. Results are appended without clearing the
    ''' collections first; ResetAdjacencies is what empties them. Returns False with pCancelPressed
    ''' set when cancel is pressed.
    ''' </summary>
    Public Function GetZoneAdjacenciesPass1(ByVal bUseAdjacencyWithMaterial As Boolean, ByRef pCancelPressed As Boolean) As Boolean

    Dim lClsLayer As clsLayer
    Dim iLayerNumber As Integer
    Dim iIndxZone As Integer
    Dim lClsZone As clsZone
    Dim iThisZoneFaceIndx As Integer
    Dim iOtherZoneFaceIndx As Integer
    Dim lThisClsFace As clsFace
    Dim lOtherClsFace As clsFace
    Dim lAdjArea As Single
    Dim lAdjacentTrianglesList As ArrayList
    Dim lAdjArea2 As Single
    Dim lAdjacentTrianglesList2 As ArrayList
    Dim lClsAdjacency As clsAdjacency
    Dim lClsVeryCloseAdjacency As clsAdjacency
    Dim lbOk As Boolean


    ' Layers are a 1-based collection and zones within a layer are 0-based, so the indexes differ
    ' on purpose.
    For iLayerNumber = 1 To basGlobalSettings.Layers.Count

      lClsLayer = CType(basGlobalSettings.Layers.Item(iLayerNumber), clsLayer)

      For iIndxZone = 0 To lClsLayer.Zones.Count - 1
        lClsZone = CType(lClsLayer.Zones.Item(iIndxZone), clsZone)

        ' The cancel flag is checked once per zone compared, before any work on that zone.
        If basProgressBar.g_ProgressBarCancelPressed Then
          'Cancel pressed
          pCancelPressed = True
          Return False
        End If

        ' Comparing the zone with itself only looks for overlapping faces and never records an
        ' adjacency.
        If lClsZone Is Me Then
          ' Face numbers here are 1-based and converted with -1 when indexing Faces; the same
          ' 1-based numbers go into clsAdjacency.
          For iThisZoneFaceIndx = 1 To Me.Polyhedron.Faces.Count
            lThisClsFace = CType(Me.Polyhedron.Faces.Item(iThisZoneFaceIndx - 1), clsFace)

            For iOtherZoneFaceIndx = 1 To lClsZone.Polyhedron.Faces.Count
              If iThisZoneFaceIndx <> iOtherZoneFaceIndx Then
                lOtherClsFace = CType(lClsZone.Polyhedron.Faces.Item(iOtherZoneFaceIndx - 1), clsFace)
                If lThisClsFace IsNot lOtherClsFace Then

                  lAdjArea = 0

                  lAdjacentTrianglesList = lThisClsFace.GetAdjacencyAreaTriangles(lOtherClsFace, False, True, Me.Polyhedron, lAdjArea)

                  If lAdjacentTrianglesList.Count > 0 And lAdjArea > 0 Then   'There has to be a small amount of oberlap, otherwise the two faces are touching together and not adjacent to one another
                    Throw New clsZoneIsAdjacentToItself(lClsZone.Name)

                  End If
                End If
              End If
            Next iOtherZoneFaceIndx
          Next iThisZoneFaceIndx
        Else

          ' Zones whose polyhedrons are not worth comparing, as
          ' ArePolyhedronsWorthComparingForAdjacency decides, are skipped entirely; only the
          ' progress bar advances for them.
          If lClsZone.Polyhedron.ArePolyhedronsWorthComparingForAdjacency(Me.Polyhedron) = True Then
            For iThisZoneFaceIndx = 1 To Me.Polyhedron.Faces.Count
              lThisClsFace = CType(Me.Polyhedron.Faces.Item(iThisZoneFaceIndx - 1), clsFace)

              For iOtherZoneFaceIndx = 1 To lClsZone.Polyhedron.Faces.Count
                lOtherClsFace = CType(lClsZone.Polyhedron.Faces.Item(iOtherZoneFaceIndx - 1), clsFace)
                lAdjArea = 0
                lAdjArea2 = 0

                ' Two searches per face pair: with False for ordinary adjacency and with True for
                ' very-close adjacency. Each fills its own area variable.
                lAdjacentTrianglesList = lThisClsFace.GetAdjacencyAreaTriangles(lOtherClsFace, False, False, Me.Polyhedron, lAdjArea)
                lAdjacentTrianglesList2 = lThisClsFace.GetAdjacencyAreaTriangles(lOtherClsFace, True, False, Me.Polyhedron, lAdjArea2)

                If lAdjacentTrianglesList.Count > 0 Then

                  ' The -1 passed as the last argument is also used when Pass3 creates its
                  ' adjacencies.
                  lClsAdjacency = New clsAdjacency(Me, lClsZone, iThisZoneFaceIndx, iOtherZoneFaceIndx, lAdjacentTrianglesList, lAdjArea, -1)

                  'Check Validity of Adjacency 1
                  'NB Validation of type 1 adjacencies (adjacencies from wall to wall) is carried out at a later pass.
                  lbOk = lClsAdjacency.IsValidAdjacency()

                  If lbOk Then
                    ' With material adjacency on, the other zone's external triangles are
                    ' refreshed. A refresh failure throws
                    ' clsZoneExternalTrianglesCannotBeRefreshedException, and on success this
                    ' face's adjacency area including walls is set.
                    If bUseAdjacencyWithMaterial Then
                      lClsZone.Polyhedron.SetExternalVertexPoints(lOtherClsFace)
                      lOtherClsFace.RefreshExternalTriangles(lClsZone.Polyhedron, lbOk)
                      If lbOk = False Then
                        Throw New clsZoneExternalTrianglesCannotBeRefreshedException(lClsZone.Name)
                      End If
                      lThisClsFace.SetAdjacencyAreaIncludingWalls(lOtherClsFace, Me)

                    End If
                    ' Only adjacencies that pass IsValidAdjacency are kept.
                    Me.Adjacencies.Add(lClsAdjacency)

                  End If


                End If
                ' The very-close adjacency is judged on its own triangle list, whether or not the
                ' ordinary one was found.
                If lAdjacentTrianglesList2.Count > 0 Then

                  lClsVeryCloseAdjacency = New clsAdjacency(Me, lClsZone, iThisZoneFaceIndx, iOtherZoneFaceIndx, lAdjacentTrianglesList2, lAdjArea2, -1)

                  'Check Validity of Adjacency 2
                  'NB Validation of type 1 adjacencies (adjacencies from wall to wall) is carried out at a later pass.
                  lbOk = lClsVeryCloseAdjacency.IsValidAdjacency()

                  If lbOk Then

                    Me.VeryCloseAdjacencies.Add(lClsVeryCloseAdjacency)

                  End If
                End If

              Next iOtherZoneFaceIndx
            Next iThisZoneFaceIndx
          End If
        End If


        'Increment progress bar
        Call basGlobal.IncrementZoneAdjacencyProgressBarPosition()
      Next iIndxZone
    Next iLayerNumber
  End Function


  ''' <summary>
  ''' Removes area claimed twice on one surface. For each surface with more than one adjacency, the
  ''' adjacencies are ordered by angle; the first keeps its whole area, and each later one is
  ''' clipped to the part not already covered, with its AreaPolygons2D and AreaInMetres replaced.
  ''' Returns False with pCancelPressed set when cancel is pressed.
  ''' </summary>
  Public Function GetZoneAdjacenciesPass2(ByRef pCancelPressed As Boolean) As Boolean
    'This sub occurs sequentially after processing adjacent zones.
    'It removes double adjacencies between two surfaces.

    Dim lClsAdjacency As clsAdjacency
    ' Sized to Surfaces.Count + 1 so it can be indexed by the 1-based ThisSurfaceNumber; element 0
    ' is never used.
    Dim SurfaceListArr(Surfaces.Count) As ArrayList
    Dim iSurfaceNumber As Integer
    Dim lClsFace As clsFace
    Dim iIndxFace As Integer
    Dim lNewArraySrtAdj As SortedList
    Dim PrevAngle As Single
    Dim lThisNormal As cls3DCoord
    Dim lThisNormalReverse As cls3DCoord
    Dim lClsZoneAdjacent As clsZone
    Dim lClsFaceAdjacent As clsFace
    Dim lOtherNormal As cls3DCoord
    Dim lGPCPoly4 As GpcWrapper.Polygon
    Dim lAdjacencyPoly As GpcWrapper.Polygon
    Dim iAdjCounter As Integer
    Dim lVL As VertexList
    Dim lPoints() As PointF
    Dim k As Integer
    Dim lAdjustAreaByThisSurface As Single
    Dim ilCount As Integer
    Dim lGpcVertexList As VertexList
    Dim lGPath As Drawing2D.GraphicsPath
    Dim lPointList As ArrayList
    Dim ilPoints As Integer
    Dim lPointFs() As PointF


    'Store adjacency for each surface in a seperate array list
    For iSurfaceNumber = 1 To Surfaces.Count
      SurfaceListArr(iSurfaceNumber) = New ArrayList
    Next

    'Store adjacencies for each surfcae in their own sorted arraylists
    For iIndxFace = 1 To Adjacencies.Count
      ' Each adjacency goes into the list for its own surface number.
      lClsAdjacency = CType(Adjacencies.Item(iIndxFace), clsAdjacency)
      SurfaceListArr(lClsAdjacency.ThisSurfaceNumber).Add(lClsAdjacency)
    Next

    'Sort Arrays in seperate list for each surface and remove double adjacencies
    For iSurfaceNumber = 1 To Surfaces.Count

      ' The cancel flag is checked once per surface.
      If basProgressBar.g_ProgressBarCancelPressed Then
        'Cancel pressed
        pCancelPressed = True
        Return False
      End If

      'Create a SortedList so we have a list of adjacencies sorted by the angle between the 2 normals
      lNewArraySrtAdj = New SortedList

      ' A surface with at most one adjacency has nothing to clip and is left unchanged.
      If SurfaceListArr(iSurfaceNumber).Count > 1 Then
        For Each lClsAdjacency In SurfaceListArr(iSurfaceNumber)

          'Get PrevAngle - this is the angle from the start surface normal to the end surface normal of the adjacency
          lClsZoneAdjacent = FindZone(lClsAdjacency.AdjacentZoneName)
          ' The angle uses this face's normal reversed and the adjacent face's normal, after
          ' looking the adjacent zone up by name.
          lClsFace = CType(Polyhedron.Faces.Item(lClsAdjacency.ThisSurfaceNumber - 1), clsFace)
          lThisNormal = lClsFace.UnitNormal
          lThisNormalReverse = lThisNormal.Clone()
          lThisNormalReverse.Reverse()
          lClsFaceAdjacent = CType(lClsZoneAdjacent.Polyhedron.Faces.Item(lClsAdjacency.AdjacentSurfaceNumber - 1), clsFace)
          lOtherNormal = lClsFaceAdjacent.UnitNormal

          PrevAngle = GetAngleBetweenNormalsInDegrees(lThisNormalReverse, lOtherNormal)

          'This will slightly change the angle value so if 2 values are the same then we can still store both.
          Do While lNewArraySrtAdj.ContainsKey(PrevAngle)
            ' Angle ties are broken by adding 0.0001 until the key is unique. For example, two
            ' adjacencies at 180 get the keys 180 and 180.0001, so both are kept and the earlier
            ' one comes first.
            PrevAngle = PrevAngle + 0.0001
          Loop

          ' A SortedList returns its Values in ascending key order, so the adjacency with the
          ' smallest angle is handled first and keeps its full area.
          lNewArraySrtAdj.Add(PrevAngle, lClsAdjacency)

        Next lClsAdjacency

        'First adjacency = the greatest angle away from the current surface.
        'Next one, the smaller the angle, working from largest to smallest.
        'We need to check for double adjacency by following this procedure:
        lGPCPoly4 = New GpcWrapper.Polygon          'we willadd the following adjacency polygons to  this Gpc Polygon list

        ' The counter is 1 for the adjacency being handled first, which is never clipped.
        iAdjCounter = 1             'We will add adjacent areas fromt he front, so the counter will start at 1
        For Each lClsAdjacency In lNewArraySrtAdj.Values


          'For the first adjacency, create a region
          lAdjacencyPoly = Nothing
          ' All of the adjacency's 2D area outlines are gathered into one GPC polygon, with one
          ' contour per outline.
          For k = 0 To lClsAdjacency.AreaPolygons2D.Count - 1

            lPoints = CType(lClsAdjacency.AreaPolygons2D(k), PointF())

            lVL = New VertexList(lPoints)

            If lAdjacencyPoly Is Nothing Then
              lAdjacencyPoly = New GpcWrapper.Polygon
            End If
            lAdjacencyPoly.AddContour(lVL, False)

          Next k

          ' From the second adjacency on, the area already covered (lGPCPoly4) is removed from
          ' this one.
          If iAdjCounter > 1 Then            'When we get to the 2nd Adjacency and onwards
            Dim lNewPolyGon As GpcWrapper.Polygon

            lNewPolyGon = New GpcWrapper.Polygon

            If lGPCPoly4.NofContours > 0 Then

              ' Example: the first adjacency covers 10 m², and the second covers 6 m², 4 m² of
              ' which overlaps the first. The second is cut down to the remaining 2 m², and the
              ' covered union grows to 12 m² for the next adjacency.
              lNewPolyGon = lAdjacencyPoly.Clip(GpcWrapper.GpcOperation.Difference, lGPCPoly4)
              lAdjustAreaByThisSurface = 0.0

              ' The old outlines are cleared and rebuilt from the clipped result. If nothing
              ' remains, the adjacency ends with no outlines and an area of 0.
              lClsAdjacency.AreaPolygons2D.Clear()       'Remove the AreaPolygons2d as we have to recreate it2
              If lNewPolyGon.NofContours > 0 Then

                For ilCount = 0 To lNewPolyGon.NofContours - 1
                  lGpcVertexList = lNewPolyGon.Contour(ilCount)
                  lGPath = lGpcVertexList.ToGraphicsPath
                  ' Area of a hole contour is subtracted and area of an outer contour is added.
                  ' For example, a 5 m² outline with a 1 m² hole counts as 4 m².
                  If lNewPolyGon.ContourIsHole(ilCount) Then
                    lAdjustAreaByThisSurface = lAdjustAreaByThisSurface - basGraphics.GetGeneralAreaInMetres(lGPath.PathPoints)
                  Else
                    lAdjustAreaByThisSurface = lAdjustAreaByThisSurface + basGraphics.GetGeneralAreaInMetres(lGPath.PathPoints)
                  End If
                  lPointList = New ArrayList
                  For ilPoints = 0 To lGPath.PathPoints.Length - 1
                    lPointList.Add(New PointF(lGPath.PathPoints(ilPoints).X, lGPath.PathPoints(ilPoints).Y))

                  Next ilPoints

                  If lPointList.Count > 0 Then
                    lPointFs = CType(lPointList.ToArray(GetType(PointF)), PointF())
                    lClsAdjacency.AreaPolygons2D.Add(lPointFs)
                  End If


                Next ilCount


              End If
              lClsAdjacency.AreaInMetres = lAdjustAreaByThisSurface
            End If
          End If

          ' The first adjacency's polygon starts the covered area; each later one is merged into
          ' it by union.
          If lGPCPoly4.NofContours = 0 Then   'When using the first Adjacency

            lGPCPoly4 = lAdjacencyPoly.Clone()

          Else

            'When we get to the 2nd Adjacency and onwards
            lGPCPoly4 = lGPCPoly4.Clip(GpcWrapper.GpcOperation.Union, lAdjacencyPoly)

          End If
          lAdjacencyPoly = Nothing
          iAdjCounter = iAdjCounter + 1

        Next lClsAdjacency
      End If


    Next iSurfaceNumber
  End Function

    ''' <summary>
    ''' With material adjacency on, for every face that has external adjacency polygons, the area
    ''' inside the external-walls polygon but outside the adjacencies already found for that face is
    ''' recorded as a new adjacency without a second zone. Both adjacency collections are then
    ''' tidied of invalid entries, whether or not material adjacency is used.
    ''' </summary>
    Public Function GetZoneAdjacenciesPass3(ByVal bUseAdjacencyWithMaterial As Boolean, ByRef pCancelPressed As Boolean) As Boolean
        Dim iSurfaceIndex As Integer
        Dim lClsFace As clsFace
        Dim lGPWalls As GpcWrapper.Polygon
        Dim lGPAdj As GpcWrapper.Polygon
    Dim lGPAdjLessWallsPoly As GpcWrapper.Polygon
        Dim lAdjArea As Single
        Dim lClsAdjacency As clsAdjacency
        Dim iAdjCount As Integer
        Dim lVL As VertexList
        Dim lPoints() As PointF
        Dim k As Integer
        Dim lGPCexception1 As Exception
        Dim lGPCexception2 As Exception
        Dim lTxt As String
        Dim lGPLessWall As GpcWrapper.Polygon
        Dim lGPListWalls As GpcWrapper.Polygon
        Dim iClp As Integer
        Dim lGpcVertexList As VertexList
        Dim lGPath As Drawing2D.GraphicsPath
        Dim lNewAdjacency As clsAdjacency

        If bUseAdjacencyWithMaterial Then
            For iSurfaceIndex = 1 To Me.Polyhedron.Faces.Count
                lClsFace = CType(Me.Polyhedron.Faces.Item(iSurfaceIndex - 1), clsFace)
                ' Faces without external adjacency polygons get no extra adjacency.
                If lClsFace.ExternalAdjacencyPolygons.Count > 0 Then


                    lGPWalls = New GpcWrapper.Polygon
                    lGPAdj = New GpcWrapper.Polygon

          'Gets area from wall polygon up to the length of Polyhedron
                    lGPWalls = basGraphics.Get3DExternalWallsIntersectionAreaGpcPolygon(lClsFace, Me, iSurfaceIndex - 1)


                    For iAdjCount = 1 To Me.Adjacencies.Count
                        lClsAdjacency = CType(Me.Adjacencies.Item(iAdjCount), clsAdjacency)

                        ' Only this zone's adjacencies on this face (1-based number) are combined
                        ' into the area to subtract.
                        If lClsAdjacency.ThisZoneName = Me.Name And lClsAdjacency.ThisSurfaceNumber = iSurfaceIndex Then

                            For k = 0 To lClsAdjacency.AreaPolygons2D.Count - 1
                                lPoints = CType(lClsAdjacency.AreaPolygons2D.Item(k), PointF())

                                lVL = New VertexList(lPoints)
                                ' Contours with fewer than three vertices enclose no area and are
                                ' left out of the polygon.
                                If lVL.NofVertices > 2 Then
                                    lGPAdj.AddContour(lVL, False)
                                End If


                            Next k
                        End If
                    Next iAdjCount

                    lGPAdjLessWallsPoly = New GpcWrapper.Polygon          'Polygon to store adjacent area with walls section removed

                    Try
                        lGPAdjLessWallsPoly = lGPWalls.Clip(GpcWrapper.GpcOperation.Difference, lGPAdj)       'Reversed Operations 06/04/2005 - In an attmept ot fix clipping library error
                    Catch lGPCexception1

                        ' The log lists the zone name, the 0-based face number and both polygons
                        ' involved, then the original clipping exception is rethrown. At that
                        ' point the result polygon is still the empty one created just before the
                        ' clip.
                        lTxt = ""
                        lTxt = "ERROR - GetZoneAdjacenciesPass3 - GPC.Clip" & Chr(13) & Chr(10).ToString
                        lTxt = lTxt & "ZONE_NAME: " & Me.Name & Chr(13) & Chr(10).ToString
                        lTxt = lTxt & "Face Number: " & CStr(iSurfaceIndex - 1) & Chr(13) & Chr(10).ToString
                        lGPLessWall = lGPAdjLessWallsPoly
                        lGPListWalls = lGPAdj
                        lTxt = lTxt & "lPolyA is " & IIf(lGPLessWall Is Nothing, "NOTHING", "not nothing") & Chr(13) & Chr(10).ToString
                        If Not lGPLessWall Is Nothing Then
                            lTxt = lTxt & lGPLessWall.ToString & Chr(13) & Chr(10).ToString
                        End If
                        lTxt = lTxt & "lPolyB is " & IIf(lGPListWalls Is Nothing, "NOTHING", "not nothing") & Chr(13) & Chr(10).ToString
                        If Not lGPListWalls Is Nothing Then
                            lTxt = lTxt & lGPListWalls.ToString & Chr(13) & Chr(10).ToString
                        End If

                        lTxt = lTxt & lGPCexception1.Message & Chr(13) & Chr(10).ToString

                        lGPCexception2 = New Exception(lTxt, lGPCexception1)

                        Call basDialogs.ReportInformationLog(lTxt, basMain.g_MainForm)

                        Throw lGPCexception1
                    End Try

                    lAdjArea = 0.0


                      ' Adds up the area of the leftover wall, subtracting holes as in Pass2. For
                      ' example, 20 m² of wall with 12 m² already covered leaves 8 m², which
                      ' becomes the new adjacency.
                      For iClp = 0 To lGPAdjLessWallsPoly.NofContours - 1
                        lGpcVertexList = lGPAdjLessWallsPoly.Contour(iClp)

                        lGPath = lGpcVertexList.ToGraphicsPath

                        If lGPAdjLessWallsPoly.ContourIsHole(iClp) = False Then
                            lAdjArea = (basGraphics.GetGeneralAreaInMetres(lGPath.PathPoints)) + lAdjArea
                        Else
                            lAdjArea = (-basGraphics.GetGeneralAreaInMetres(lGPath.PathPoints)) + lAdjArea
                        End If


                    Next iClp

                    ' A zero or negative leftover adds nothing.
                    If lAdjArea > 0 Then
                        lNewAdjacency = New clsAdjacency(Me, iSurfaceIndex, lAdjArea, lGPAdjLessWallsPoly, -1)
                        Me.Adjacencies.Add(lNewAdjacency)

                    End If

                End If
            Next iSurfaceIndex

        End If
        ' Runs whether or not material adjacency is used, so invalid entries left by Pass1 and
        ' Pass2 are also removed here.
        Call TidyUpAdjacencies(Me.Adjacencies)
        Call TidyUpAdjacencies(Me.VeryCloseAdjacencies)

    End Function

    ''' <summary>
    ''' Rebuilds each surface's list from Adjacencies, taking only entries that belong to this zone
    ''' (by name) and to that surface. Surface index i matches ThisSurfaceNumber i+1. Each surface's
    ''' list is cleared first, so calling this again does not duplicate entries.
    ''' </summary>
    Public Sub DistributeAdjacenciesToSurfaces()
    Dim lClsSurface As clsSurface
    Dim iSurface As Integer
    Dim iCount As Integer
    Dim lClsAdjacency As clsAdjacency


    For iSurface = 0 To Me.Polyhedron.Faces.Count - 1
      lClsSurface = CType(Me.Surfaces(iSurface), clsSurface)
      lClsSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.Clear()

      For iCount = 1 To Me.Adjacencies.Count

        lClsAdjacency = CType(Me.Adjacencies.Item(iCount), clsAdjacency)
        If (lClsAdjacency.ThisZoneName = Me.Name) AndAlso (lClsAdjacency.ThisSurfaceNumber = (iSurface + 1)) Then
          lClsSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.Add(lClsAdjacency)
        End If

      Next iCount
    Next iSurface

  End Sub


    ''' <summary>
    ''' Lets each surface split its adjacencies among its parts, passing the matching face and its
    ''' 0-based index.
    ''' </summary>
    Public Sub DistributeAdjacenciesToPartsForAllSurfaces()
        Dim iFaceNr As Integer
        Dim lClsFace As clsFace
        Dim lClsSurface As clsSurface


        For iFaceNr = 0 To Me.Polyhedron.Faces.Count - 1
            lClsSurface = CType(Me.Surfaces.Item(iFaceNr), clsSurface)
            lClsFace = CType(Me.Polyhedron.Faces.Item(iFaceNr), clsFace)

            lClsSurface.DistributeAdjacenciesToParts(Me, lClsFace, iFaceNr)

        Next iFaceNr

    End Sub

    ''' <summary>
    ''' Same per-surface delegation for openings. It loops over the surface count and passes Nothing
    ''' as the last argument.
    ''' </summary>
    Public Sub DistributeOpeningsToPartsForAllSurfaces()
        Dim iFaceNr As Integer
        Dim lClsFace As clsFace
        Dim lClsSurface As clsSurface

        For iFaceNr = 0 To Me.Surfaces.Count - 1
            lClsSurface = CType(Me.Surfaces.Item(iFaceNr), clsSurface)
            lClsFace = CType(Me.Polyhedron.Faces.Item(iFaceNr), clsFace)

            lClsSurface.DistributeOpeningsToParts(Me, lClsFace, iFaceNr, Nothing)

        Next iFaceNr
    End Sub

    ''' <summary>
    ''' Same per-surface delegation for the TSC data on each surface.
    ''' </summary>
    Public Sub DistributeTSCToPartsForAllSurfaces()
        Dim lClsSurface As clsSurface
        Dim lClsFace As clsFace
        Dim iSurfaceIndx As Integer

        For iSurfaceIndx = 0 To Me.Surfaces.Count - 1
            lClsSurface = CType(Me.Surfaces.Item(iSurfaceIndx), clsSurface)
            lClsFace = CType(Me.Polyhedron.Faces.Item(iSurfaceIndx), clsFace)

            lClsSurface.DistributeTSCOnSurfaceToParts(Me, lClsFace, iSurfaceIndx)
        Next iSurfaceIndx

    End Sub

	''' <summary>
	''' Same per-surface delegation for the surface-level thermal bridge settings.
	''' </summary>
	Public Sub DistributeSurfaceExtraThermalBridgeSettingsToSurfacePartsForAllSurfaces()
		Dim lClsSurface As clsSurface
		Dim lClsFace As clsFace
		Dim iSurfaceIndx As Integer

		For iSurfaceIndx = 0 To Me.Surfaces.Count - 1
			lClsSurface = CType(Me.Surfaces.Item(iSurfaceIndx), clsSurface)
			lClsFace = CType(Me.Polyhedron.Faces.Item(iSurfaceIndx), clsFace)

			lClsSurface.DistributeSurfaceExtraThermalBridgeSettingsToSurfaceParts(Me, lClsFace, iSurfaceIndx)
		Next iSurfaceIndx


	End Sub

	''' <summary>
	''' Final adjacency pass. Adjacencies go to surfaces first, then to parts, then every surface's
	''' adjacent-to data is rebuilt; if pZoneHashTable is Nothing, AdjacentToUpdate builds the zone
	''' table itself.
	''' </summary>
	Public Function GetZoneAdjacenciesPass4(ByRef pCancelPressed As Boolean, ByVal pTransforms As clsTransforms, ByVal pZoneHashTable As Hashtable) As Boolean

		DistributeAdjacenciesToSurfaces()
        DistributeAdjacenciesToPartsForAllSurfaces()

        Call AdjacentToUpdate(pZoneHashTable)
	End Function

	''' <summary>
	''' Removes every adjacency that fails IsValidAdjacency. After each removal the scan starts
	''' again from item 1, because removing an item shifts the indexes of the 1-based Collection. It
	''' stops after a full pass with no removals; an empty collection finishes at once.
	''' </summary>
	Private Shared Sub TidyUpAdjacencies(ByRef TheAdjacencies As Collection)

		Dim bFinishedTidy As Boolean
		Dim lClsAdjacency As clsAdjacency
		Dim iIndx As Integer
		Dim lbOK As Boolean

		bFinishedTidy = False

		Do While bFinishedTidy = False
			bFinishedTidy = True

			For iIndx = 1 To TheAdjacencies.Count
				lClsAdjacency = CType(TheAdjacencies.Item(iIndx), clsAdjacency)
				lbOK = lClsAdjacency.IsValidAdjacency()
				If Not lbOK Then
					TheAdjacencies.Remove(iIndx)
					bFinishedTidy = False
					Exit For
				End If
			Next iIndx

		Loop
	End Sub


    ''' <summary>
    ''' Returns the outline's abstract-coordinate path directly, without copying it.
    ''' </summary>
    Public Function GraphicsPathAbstract() As Drawing2D.GraphicsPath
        Return Me.m_Polygon.GraphicsPathAbstract
    End Function


    ''' <summary>
    ''' Records the drag start, turns on the drag outline, and clones the current polyhedron into
    ''' the working copy that Perform3DDrag moves.
    ''' </summary>
    Public Sub Begin3DDrag(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal pt As PointF)
        m_dragFromPoint.X = pt.X
        m_dragFromPoint.Y = pt.Y
        m_bHasRubberBanded = True

        m_PolyhedronDrag = ClonePolyhedron(Me.Polyhedron)

        m_b3DDragging = True


    End Sub


    ''' <summary>
    ''' Each call first resets the working copy to the real polyhedron's vertices and then moves it
    ''' by the full offset from the drag start. Movement is measured from where the drag started,
    ''' not added to the previous step.
    ''' </summary>
    Public Sub Perform3DDrag(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal pt As PointF)

        ' The offset is converted for the current 2D view before it is applied; see
        ' CreateDestPointforView.
        m_dragToPoint = CreateDestPointforView(pt, m_dragFromPoint)
        m_PolyhedronDrag.CopyVertices(Me.Polyhedron)
        m_PolyhedronDrag.DragOrMove(Grid, Transforms, m_dragToPoint, Me, False)


    End Sub

    ''' <summary>
    ''' Applies the last offset from Perform3DDrag to the real polyhedron, refreshes its settings
    ''' and ends the drag. If Perform3DDrag was never called, m_dragToPoint is still the empty
    ''' PointF.
    ''' </summary>
    Public Sub End3DDrag(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms)

        If m_b3DDragging Then

            m_bHasRubberBanded = False
            Me.Polyhedron.DragOrMove(Grid, Transforms, m_dragToPoint, Me, False)

            Me.Polyhedron.RefreshSettings()
            m_b3DDragging = False
            ' Assigning Nothing to a PointF resets it to (0,0).
            m_dragToPoint = Nothing
        End If


    End Sub

    ''' <summary>
    ''' Ends the drag without moving the real polyhedron, which leaves the zone where it was before
    ''' the drag started.
    ''' </summary>
    Public Sub Cancel3DDrag(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms)
        If m_b3DDragging Then
            m_bHasRubberBanded = False
            Me.Polyhedron.RefreshSettings()
            m_b3DDragging = False
            m_dragToPoint = Nothing

        End If
    End Sub


    ''' <summary>
    ''' Moves the zone by the view-adjusted difference between the two points and refreshes the 3D
    ''' settings. The intersection update is skipped while pasting.
    ''' </summary>
    Public Sub Move(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal ptFromPoint As PointF, ByVal ptDestPoint As PointF, Optional ByVal bPasting As Boolean = False)
        Dim ptClip As PointF

        ptClip = CreateDestPointforView(ptDestPoint, ptFromPoint)
        Me.Polyhedron.DragOrMove(Grid, Transforms, ptClip, Me, False, True)


        Me.Polyhedron.RefreshSettings()
        If bPasting = False Then
            Call UpdateZoneIntersection()
        End If

    End Sub

    Public Sub AdjustVertices(ByVal DepthChangeInMetres As Single)
        Me.Polyhedron.AdjustVertices(DepthChangeInMetres)
    End Sub

    Public Sub AdjustVerticesPrecisely(ByVal XAdjustInMetres As Single, ByVal YAdjustInMetres As Single, ByVal ZAdjustInMetres As Single)
        Me.Polyhedron.AdjustVerticesPrecisely(XAdjustInMetres, YAdjustInMetres, ZAdjustInMetres)
    End Sub


    Public Function Is3DDragging() As Boolean
        Return Me.m_b3DDragging
    End Function


    ''' <summary>
    ''' Turns screen movement into a model offset for the current 2D view by flipping signs per
    ''' view. In Plan, from (10,10) to (15,7) gives (5,-3). In Right, the same move gives (-5,3). In
    ''' Left and Front it gives (5,3). If the view is none of the five listed, the result stays
    ''' (0,0).
    ''' </summary>
    Private Shared Function CreateDestPointforView(ByVal ToPoint As PointF, ByVal FromPoint As PointF) As PointF
        If basGlobalSettings.View2D = eView2D.Plan Then
            CreateDestPointforView.X = ToPoint.X - FromPoint.X
        ElseIf basGlobalSettings.View2D = eView2D.Left Then
            CreateDestPointforView.X = ToPoint.X - FromPoint.X
        ElseIf basGlobalSettings.View2D = eView2D.Front Then
            CreateDestPointforView.X = ToPoint.X - FromPoint.X
        ElseIf basGlobalSettings.View2D = eView2D.Right Then
            CreateDestPointforView.X = FromPoint.X - ToPoint.X
        ElseIf basGlobalSettings.View2D = eView2D.Back Then
            CreateDestPointforView.X = FromPoint.X - ToPoint.X
        End If

        If basGlobalSettings.View2D = eView2D.Plan Then
            CreateDestPointforView.Y = ToPoint.Y - FromPoint.Y
        ElseIf basGlobalSettings.View2D = eView2D.Left Then
            CreateDestPointforView.Y = FromPoint.Y - ToPoint.Y
        ElseIf basGlobalSettings.View2D = eView2D.Front Then
            CreateDestPointforView.Y = FromPoint.Y - ToPoint.Y
        ElseIf basGlobalSettings.View2D = eView2D.Right Then
            CreateDestPointforView.Y = FromPoint.Y - ToPoint.Y
        ElseIf basGlobalSettings.View2D = eView2D.Back Then
            CreateDestPointforView.Y = FromPoint.Y - ToPoint.Y
        End If
    End Function

    ''' <summary>
    ''' Counts the points in the 2D outline path, not the polyhedron vertices.
    ''' </summary>
    Public Function VertexCount2D() As Integer
        Return Me.m_Polygon.GraphicsPathAbstract.PointCount
    End Function


    ''' <summary>
    ''' Moves the zone to an absolute position. The final True selects absolute placement, after
    ''' which the 3D settings and the intersections of all zones are refreshed.
    ''' </summary>
    Public Sub MoveAbsolute(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal pt As PointF)

        Me.Polyhedron.DragOrMove(Grid, Transforms, pt, Me, True)       'Last word is to specify that 3D Movement is Absolute

        Me.Polyhedron.RefreshSettings()
        basGeometry.UpdateZoneIntersection()

    End Sub

    ''' <summary>
    ''' Marks the outline as closed. From then on, Draw draws the polyhedron faces instead of the
    ''' open polyline.
    ''' </summary>
    Public Sub Enclose()
        m_bEnclosed = True
    End Sub

    Public Function IsEnclosed() As Boolean
        Return m_bEnclosed
    End Function

    ''' <summary>
    ''' This method and the outline helpers below pass straight through to m_Polygon, so they only
    ''' work while the outline exists.
    ''' </summary>
    Public Function AppendNewVertex(ByVal Transforms As clsTransforms, ByVal pt As PointF) As Boolean
        AppendNewVertex = m_Polygon.AppendNewVertex(Transforms, pt)
    End Function

    Public Sub RemoveVertex(ByVal Transforms As clsTransforms)
        Call m_Polygon.RemoveVertex(Transforms)
    End Sub

    Public Function GetFirstVertex() As PointF
        GetFirstVertex = m_Polygon.GetFirstVertex()
    End Function

    Public Function GetLastVertex() As PointF
        GetLastVertex = m_Polygon.GetLastVertex()
    End Function

    Public Function CheckforDups(ByVal Transforms As clsTransforms, ByVal pt As PointF) As Boolean
        CheckforDups = m_Polygon.CheckforDups(Transforms, pt)
    End Function

    Public Function IsEndPointValid() As Boolean
        IsEndPointValid = m_Polygon.IsEndPointValid()
    End Function

    Public Sub CorrectClockwiseOrientation()
        m_Polygon.CorrectClockwiseOrientation()
    End Sub

    ''' <summary>
    ''' The polyhedron and the same-space data are rotated by the same number of degrees so they
    ''' stay aligned, and intersections are then recomputed.
    ''' </summary>
    Public Sub RotateClockwise(ByVal Transforms As clsTransforms, ByVal pDegrees As Single, ByVal ptShift As PointF)

        Me.Polyhedron.RotateClockwise(Transforms, pDegrees, ptShift)
        Me.m_SameSpaceSurfaceData.RotateClockwise(pDegrees)
        basGeometry.UpdateZoneIntersection()
    End Sub

    Public Function GetRotationPoint() As PointF
        GetRotationPoint = Polyhedron.GetRotationPoint()
    End Function

    Public Sub Refresh3DSettings()
        Me.Polyhedron.RefreshSettings()
    End Sub

    ''' <summary>
    ''' Refreshes the 3D settings first, so the intersection check sees the current geometry.
    ''' </summary>
    Public Sub Refresh3DAndUpdateIntersections()
        Call Refresh3DSettings()
        Call basGeometry.UpdateZoneIntersection()
    End Sub

    ''' <summary>
    ''' Takes a 0-based face index, unlike the 1-based surface numbers stored in adjacencies.
    ''' </summary>
    Public Function GetSurface2DPoints(ByVal iSurfaceNumber As Integer) As PointF()
        Dim lClsFace As clsFace
        Dim laSurfaceWorldPointsF As PointF()

        lClsFace = CType(Me.Polyhedron.Faces.Item(iSurfaceNumber), clsFace)
        laSurfaceWorldPointsF = lClsFace.GetSurface2DPoints(Polyhedron)

        Return laSurfaceWorldPointsF
    End Function

	''' <summary>
	''' Reads the polyhedron's highest and lowest points and converts only their Z values from
	''' abstract units to metres.
	''' </summary>
	Public Sub GetTopAndBottomInMetres(ByRef ZoneBottomInMetres As Single, ByRef ZoneTopInMetres As Single)
		Dim lClsZoneTop3DCoord As cls3DCoord = Nothing
		Dim lClsZoneBottom3DCoord As cls3DCoord = Nothing
		Me.Polyhedron.Get3DMaxAndMinPoints(lClsZoneTop3DCoord, lClsZoneBottom3DCoord, True)
		ZoneBottomInMetres = ConvertAbstractToMetres(lClsZoneBottom3DCoord.Z)
		ZoneTopInMetres = ConvertAbstractToMetres(lClsZoneTop3DCoord.Z)
	End Sub

    ''' <summary>
    ''' Floor area is the sum, over floor faces, of the face area minus holes and unused area.
    ''' Merged zones also subtract area shared with their own merge group. Small results are rounded
    ''' down to 0.
    ''' </summary>
    Public Function GetFloorAreaInMetres() As Single
        Dim lClsFace As clsFace
        Dim lfAreaInMetres As Single = 0
        Dim lRValue As Single
        ' Starts at 1 and goes up once per face, so it always equals the 1-based surface number of
        ' the current face, which is what adjacencies use.
        Dim lIAdjacencyNo As Integer = 1
        Dim lFLoorTotalArea As Single = 0


        For iFaceNumber As Integer = 0 To Polyhedron.Faces.Count - 1
            lClsFace = CType(Polyhedron.Faces.Item(iFaceNumber), clsFace)
            If lClsFace.FaceType = eFaceType.Floor Then
                Dim lAreaSingle As Single = lClsFace.GetAreaInMetres(Polyhedron)
                lFLoorTotalArea += lAreaSingle
                lfAreaInMetres += lAreaSingle - lClsFace.FloorHoleArea - lClsFace.FloorUnusedArea
                Dim lZoneTotalAdjacencyArea As Single = 0
                Dim lZoneTotalAdjacencyAreaWithMaterial As Single = 0
                Dim lZoneTotalAdjacencyAreaWithMaterialToRemove As Single = 0
                ' Adjacency area on this floor is split into material and non-material totals.
                For iindxAdjacency As Integer = 1 To Adjacencies.Count
                    Dim lClsAdjacency As clsAdjacency = CType(Adjacencies.Item(iindxAdjacency), clsAdjacency)
                    If lClsAdjacency.ThisSurfaceNumber = lIAdjacencyNo Then
                        If lClsAdjacency.IsMaterialAdjacency Then
                            lZoneTotalAdjacencyAreaWithMaterial += lClsAdjacency.AreaInMetres
                        Else
                            lZoneTotalAdjacencyArea += lClsAdjacency.AreaInMetres
                        End If

                        ' For master and slave zones, adjacency area to another member of the same
                        ' merge group is collected for removal, whether or not it is a material
                        ' adjacency.
                        If ZoneType <> eZoneType.NOTMERGED Then
                            Dim lAdjacentZone As clsZone = basGeometry.FindZone(lClsAdjacency.AdjacentZoneName)
                            Dim lSlaveZonesList As ArrayList
                            If ZoneType = eZoneType.MASTER Then
                                lSlaveZonesList = GetMySlaves()
                            Else
                                ' For a slave, the group is the master's slaves plus the master
                                ' itself. GetMySlaves returns a new list on every call, so adding
                                ' the master here changes nothing else.
                                Dim lMasterZone As clsZone = basGeometry.FindZone(MasterZone)
                                lSlaveZonesList = lMasterZone.GetMySlaves()
                                lSlaveZonesList.Add(lMasterZone)
                            End If

                            If lSlaveZonesList.Contains(lAdjacentZone) Then
                                lZoneTotalAdjacencyAreaWithMaterialToRemove += lClsAdjacency.AreaInMetres
                            End If
                        End If
                    End If
                Next

                If lZoneTotalAdjacencyAreaWithMaterialToRemove > 0 And lZoneTotalAdjacencyArea > 0 Then
                    ' Material area is removed in proportion. For example, a 100 m² floor with 40
                    ' m² non-material adjacency, 20 m² of it to the group, and 10 m² material
                    ' adjacency removes 20 + 20/40 × 10 = 25, leaving 75.
                    lZoneTotalAdjacencyAreaWithMaterialToRemove += lZoneTotalAdjacencyAreaWithMaterialToRemove / lZoneTotalAdjacencyArea * lZoneTotalAdjacencyAreaWithMaterial
                    lfAreaInMetres -= lZoneTotalAdjacencyAreaWithMaterialToRemove
                End If
            End If
            lIAdjacencyNo += 1
        Next


        ' Results below 0, below 0.01 m², or below 1% of the total floor-face area become 0. For
        ' example, 1.5 m² left out of 200 m² gives 0.
        If lfAreaInMetres < 0 Then
            lRValue = 0
        ElseIf lfAreaInMetres < 0.01F Then
            lRValue = 0
        ElseIf lfAreaInMetres < lFLoorTotalArea / 100 Then
            lRValue = 0
        Else
            lRValue = lfAreaInMetres
        End If

        Return lRValue
    End Function


	Public Function GetVolumeInMetres() As Single
        Dim lRValue As Single = GetVolumeInMetres_Simple_Approximation()
        Return lRValue
	End Function

    ''' <summary>
    ''' Volume is floor area times the height from GetHeightInMetres. The height is the distance
    ''' between the polyhedron's lowest and highest points, so any shape is treated as a prism.
    ''' </summary>
    Public Function GetVolumeInMetres_Simple_Approximation() As Single
        Dim lSingleFloorArea As Single = 0
        Dim lSingleHeight As Single = 0
        Dim lRValue As Single = 0
        lSingleFloorArea = GetFloorAreaInMetres()
        lSingleHeight = GetHeightInMetres()
        lRValue = lSingleFloorArea * lSingleHeight
        Return lRValue
    End Function

	''' <summary>
	''' Height is top Z minus bottom Z, converted to metres. For example, abstract Z values of 12
	''' and 2 give the metres equivalent of 10 units.
	''' </summary>
	Public Function GetHeightInMetres() As Single
		Dim lZoneTop3DCoord As cls3DCoord = Nothing
		Dim lZoneBottom3DCoord As cls3DCoord = Nothing
		Dim lSingleHeight As Single
		Me.Polyhedron.Get3DMaxAndMinPoints(lZoneTop3DCoord, lZoneBottom3DCoord, True)


		lSingleHeight = ConvertAbstractToMetres(lZoneTop3DCoord.Z - lZoneBottom3DCoord.Z)
		Return lSingleHeight
	End Function

    Public ReadOnly Property ZoneHeight() As clsValueWithUserInput
        Get
            Return Me.m_ZoneHeight
        End Get
    End Property

    ''' <summary>
    ''' The height is only valid-checked when the user has opted out of the default. Comparing a
    ''' Single with Nothing compares it with 0, so an entered height of 0 counts as missing.
    ''' </summary>
    Private Sub m_ZoneHeight_ValidateEvent(ByRef pOutMsg As String, ByRef pIsValid As Boolean) Handles m_ZoneHeight.ValidateEvent
        pIsValid = True
        pOutMsg = ""

        If m_ZoneHeight.ValueUseDefault = False Then
            If m_ZoneHeight.ValueUserInput = Nothing Then
                pOutMsg = "You have to enter the Height (m)."
                pIsValid = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The default height is always the current geometric height, so it follows edits to the
    ''' polyhedron.
    ''' </summary>
    Private Sub m_ZoneHeight_GetValueDefault(ByRef pValueDefault As Single) Handles m_ZoneHeight.GetValueDefault
        pValueDefault = Me.GetHeightInMetres()
    End Sub

    ''' <summary>
    ''' Scans every zone on every layer for SLAVE zones whose MasterZone text equals this zone's
    ''' name exactly. Returns a new list on each call, which is empty for a zone that has no slaves.
    ''' </summary>
    Public Function GetMySlaves() As ArrayList
        Dim lColSlavesCol As New ArrayList
        Dim iLayerNumber As Integer
        Dim iZoneIndx As Integer
        Dim lClsZone As clsZone

        For iLayerNumber = 1 To basGlobalSettings.Layers.Count
            Dim lClsLayer As clsLayer = CType(basGlobalSettings.Layers.Item(iLayerNumber), clsLayer)

            For iZoneIndx = 0 To lClsLayer.Zones.Count - 1
                lClsZone = CType(lClsLayer.Zones.Item(iZoneIndx), clsZone)

                If (lClsZone.ZoneType = eZoneType.SLAVE) And (lClsZone.MasterZone = Me.Name) Then
                    lColSlavesCol.Add(lClsZone)
                End If
            Next iZoneIndx
        Next iLayerNumber

        'Return collection of lClsSlave as type "Slave"
        Return lColSlavesCol
    End Function

	''' <summary>
	''' Bit flags, so several groups can be combined. For example, General_Settings +
	''' Lighting_Settings = 9, and ALL_SETTINGS is 63.
	''' </summary>
	<Flags()>
	Public Enum eZonePasteAttribSel
		NONE = 0

		General_Settings = 1
		Fabric_Performance_Thermal_Bridges = 2
		Ventilation_Exhaust_Settings = 4
		Lighting_Settings = 8
		HVAC_Settings = 16
		DHW_Settings = 32

		ALL_SETTINGS = General_Settings + Fabric_Performance_Thermal_Bridges + Ventilation_Exhaust_Settings + Lighting_Settings + HVAC_Settings + DHW_Settings
	End Enum


	''' <summary>
	''' Copies each selected group of settings from cZone into this zone by testing its bit.
	''' Geometry, name and adjacencies are never copied. Zonal settings are rechecked at the end.
	''' </summary>
	Public Sub PasteZoneAttributes(ByVal cZone As clsZone, ByVal pZoneAttribPasteSel As eZonePasteAttribSel)


		If (pZoneAttribPasteSel And eZonePasteAttribSel.General_Settings) <> 0 Then
			Me.m_sZoneSpaceType = cZone.ZoneSpaceType
			Me.m_bIsZonePlaceholder = cZone.IsZonePlaceholder
			Me.m_sZoneBuildingType = cZone.ZoneBuildingType
			Me.m_sZoneActivity = cZone.ZoneActivity
			Me.m_ZoneActivityNumber = cZone.ZoneActivityNumber

		End If

		If (pZoneAttribPasteSel And eZonePasteAttribSel.Fabric_Performance_Thermal_Bridges) <> 0 Then
			' The thermal bridge is cloned, so the two zones never share one object.
			Me.m_ThermalBridge = CloneThermalBridge(cZone.ThermalBridge)
			Me.m_bThermalBridgeDefault = cZone.ThermalBridgeDefault
			Me.m_bUseGlobalAirPerm = cZone.UseGlobalAirPerm        'If parsing version 1 this will be set incorrectly, but will be fixed when user reselects activity
			Me.m_AirPermeabilityManual = cZone.AirPermeabilityManual

		End If

		If (pZoneAttribPasteSel And eZonePasteAttribSel.Ventilation_Exhaust_Settings) <> 0 Then
			Me.m_bZoneVentilationTypeNatural = cZone.ZoneVentilationTypeNatural
			Me.m_bMechanicalExhaust = cZone.MechanicalExhaust
			Me.m_bDestratificationFansInZone = cZone.DestratificationFansInZone
			Me.m_bHepaFilters = cZone.HepaFilters
			Me.m_bHepaFiltersUseDefault = cZone.HepaFiltersUseDefault
			Me.m_bSSFPUseDefault = cZone.SSFPUseDefault
			Me.m_SSFPDefault = CSng(cZone.SSFPDefault)
			Me.m_SSFPManual = cZone.SSFPManual
			Me.m_HeatRecovery = cZone.HeatRecovery
			Me.m_sHeatRecoverySEFF_Default = cZone.HeatRecoverySEFF_Default

			' The source exposes these flags as Singles, and any non-zero value becomes True.
			Me.m_sHeatRecoverySEFF_UseDefault = (cZone.HeatRecoverySEFF_UseDefault <> 0)
			Me.m_sHeatRecoverySEFF_UserInput = cZone.HeatRecoverySEFF_UserInput

			Me.m_sMechExhaustType = cZone.MechExhaustType
			Me.m_MechanicalExhaustValue = cZone.MechanicalExhaustValue
			Me.m_bESFPUseDefault = cZone.ESFPUseDefault
			Me.m_ESFPDefault = CSng(cZone.ESFPDefault)
			Me.m_ESFPManual = cZone.ESFPManual
			Me.m_bSFP_TU_UseDefault = cZone.SFP_TU_UseDefault
			Me.m_SFP_TU_Default = cZone.SFP_TU_Default
			Me.m_SFP_TU_UserInput = cZone.SFP_TU_UserInput
			Me.m_sDemandContVentType = cZone.DemandContVentType
			Me.m_sDemandContVentFlowRegType = cZone.DemandContVentFlowRegType
			Me.m_bHeatRecoveryVariableEfficiency = cZone.HeatRecoveryVariableEfficiency


			Me.m_bNightCooling = cZone.NightCooling
			Me.m_NightCoolingMaxHours = cZone.NightCoolingMaxHours
			Me.m_NightCoolingMaxFlowRate = cZone.NightCoolingMaxFlowRate
			Me.m_NightCoolingSFPUseDefault = (cZone.NightCoolingSFPUseDefault <> 0)
			Me.m_NightCoolingSFPDefault = cZone.NightCoolingSFPDefault
			Me.m_NightCoolingSFPUserInput = cZone.NightCoolingSFPUserInput

		End If

		If (pZoneAttribPasteSel And eZonePasteAttribSel.Lighting_Settings) <> 0 Then
			Me.m_sLightCase = cZone.LightCase
			Me.m_LightActWatt = cZone.LightActWatt
			Me.m_DesignIlluminance = cZone.DesignIlluminance
			Me.m_DesignIlluminanceUseDefault = cZone.DesignIlluminanceUseDefault
			Me.m_LampBallastEFF = cZone.LampBallastEFF
			Me.m_sLightType = cZone.LightType
			Me.m_EfficientLampsSelected = cZone.EfficientLampsSelected
			Me.m_EfficientLampsValue = cZone.EfficientLampsValue
			Me.m_AirExtractingLuminaires = cZone.AirExtractingLuminaires
			Me.m_LocalManualSwitching = cZone.LocalManualSwitching
			Me.m_Photoelectric = cZone.Photoelectric
			Me.m_bAutomaticDaylightZoning = cZone.AutomaticDaylightZoning
			Me.m_AutomaticDaylightZoningNoAreaPercentage = cZone.AutomaticDaylightZoningNoAreaPercentage
			Me.m_TimeSwitching = cZone.TimeSwitching
			Me.m_DifferentSensor = cZone.DifferentSensor
			Me.m_Switching = cZone.Switching
			Me.m_sPhotoelectricType = cZone.PhotoelectricType
			Me.m_OccupancySensingType = cZone.OccupancySensingType
			Me.m_ParasiticPowerManual = cZone.ParasiticPowerManual
			Me.m_ParasiticPowerDefault = cZone.ParasiticPowerDefault
			Me.m_bUseParasiticDefault = cZone.UseParasiticDefault
			Me.m_ParasiticPowerOccupancySensingManual = cZone.ParasiticPowerOccupancySensingManual
			Me.m_ParasiticPowerOccupancySensingDefault = cZone.ParasiticPowerOccupancySensingDefault
			Me.m_bUseParasiticOccupancySensingDefault = cZone.UseParasiticOccupancySensingDefault
			Me.m_LightOutputRatio = cZone.LightOutputRatio
			Me.m_ConstantIlluminanceControl = cZone.ConstantIlluminanceControl

		End If

		If (pZoneAttribPasteSel And eZonePasteAttribSel.HVAC_Settings) <> 0 Then
			Me.m_bUseHVAC = cZone.UseHVAC
			Me.m_HVACTypeName = cZone.HVACTypeName

		End If

		If (pZoneAttribPasteSel And eZonePasteAttribSel.DHW_Settings) <> 0 Then
			Me.m_DHWTypeName = cZone.DHWTypeName
			Me.m_DHWPipeLength = cZone.DHWPipeLength

		End If

		' Runs even when no HVAC settings were pasted. If the new settings disable zonal settings,
		' ventilation is forced back to natural.
		UpdateZoneForModifiedHVAC()
	End Sub

	''' <summary>
	''' Takes a 1-based surface number, matching ThisSurfaceNumber on each adjacency.
	''' </summary>
	Public Function SurfaceHasAdjacencies(ByVal iSurfaceNumber As Integer) As Boolean

		Dim iIndx As Integer
		Dim lClsAdjacency As clsAdjacency

		For iIndx = 1 To Me.m_Adjacencies.Count
			lClsAdjacency = CType(Me.m_Adjacencies.Item(iIndx), clsAdjacency)
			If lClsAdjacency.ThisSurfaceNumber = iSurfaceNumber Then
				Return True
			End If
		Next iIndx
		Return False
	End Function


    ''' <summary>
    ''' Returns the distinct names of zones this zone is very close to, in the order first seen. An
    ''' empty collection gives an empty list.
    ''' </summary>
    Public Function GetVeryCloseAdjacentZones() As ArrayList
        Dim lColZoneTempAdjacentZoneList As New ArrayList
        Dim lClsAdjacency As clsAdjacency
        Dim lStrAdjacentZoneName As String
        Dim iCounter As Integer


        For iCounter = 1 To Me.m_VeryCloseAdjacencies.Count
            lClsAdjacency = CType(Me.m_VeryCloseAdjacencies.Item(iCounter), clsAdjacency)
            lStrAdjacentZoneName = lClsAdjacency.AdjacentZoneName

            If lColZoneTempAdjacentZoneList.Contains(lStrAdjacentZoneName) Then
                'AlreadyExists so don't do anything
            Else
                lColZoneTempAdjacentZoneList.Add(lStrAdjacentZoneName)
            End If

        Next iCounter

        Return lColZoneTempAdjacentZoneList
    End Function

	''' <summary>
	''' For each surface, and then each of its parts, adds up the adjacency areas. When the total is
	''' more than 1% above the real area, every adjacency is scaled down by the same factor and a
	''' line is added to the returned report. An empty string means nothing was changed.
	''' </summary>
	Public Function EnsureAdjacenciesAreValid() As String
		Dim lClsAdjacency As clsAdjacency
		Dim lfAdjCalcAdjustmentFactor As Single
		Dim lStrRetVal As String
		Dim iSurfaceNumber As Integer
		Dim SngTotalCalculatedAdjacencyArea As Single
		Dim SngTotalFaceArea As Single
		Dim lbErroneousAdjacencyDetected As Boolean
		Dim lfRoundedArea As Single
		Dim iSurfacePartNumber As Integer

		SngTotalCalculatedAdjacencyArea = 0
		SngTotalFaceArea = 0
		lfAdjCalcAdjustmentFactor = 0

		Dim sbOUT As New System.Text.StringBuilder
		lbErroneousAdjacencyDetected = False

		For iSurfaceNumber = 1 To Me.Polyhedron.Faces.Count
			Dim lClsFace As clsFace = CType(Me.Polyhedron.Faces.Item(iSurfaceNumber - 1), clsFace)
			Dim lClsSurface As clsSurface = CType(Me.Surfaces(iSurfaceNumber - 1), clsSurface)
			Dim iadjacencyCounter As Integer
			Dim lClsSurfacePart As clsSurfacePart
			SngTotalCalculatedAdjacencyArea = 0

			For iadjacencyCounter = 0 To lClsSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.Count - 1
				lClsAdjacency = lClsSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra(iadjacencyCounter)
				SngTotalCalculatedAdjacencyArea = SngTotalCalculatedAdjacencyArea + lClsAdjacency.AreaInMetres
				' The corrected flag is reset for every adjacency before checking, so only
				' adjacencies changed in this call end up marked.
				lClsAdjacency.AreaInMetresCalcCorrected = False
			Next iadjacencyCounter

			SngTotalFaceArea = lClsFace.GetAreaInMetres(Me.Polyhedron)
			lbErroneousAdjacencyDetected = False

			' Example: a 50 m² face with adjacencies of 30 and 30 m² gives a factor of 1.2. Both
			' become 25 m² and are marked corrected. A total of 50.4 m² (factor 1.008) is left
			' alone.
			If SngTotalCalculatedAdjacencyArea > SngTotalFaceArea Then
				lfAdjCalcAdjustmentFactor = SngTotalCalculatedAdjacencyArea / SngTotalFaceArea
				lbErroneousAdjacencyDetected = False

				If (lfAdjCalcAdjustmentFactor - 1) > 0.01 Then
					'Only recalculate if we have a large value 

					sbOUT.Append("Zone ")
					sbOUT.Append(Me.Name)
					sbOUT.Append(", Surface ")
					sbOUT.Append(CStr(iSurfaceNumber))
					sbOUT.Append(", Total Calculated Adjacency was ")
					sbOUT.Append(Format(SngTotalCalculatedAdjacencyArea, "0.###"))
					sbOUT.Append("m², Total Surface Area = ")
					sbOUT.Append(Format(SngTotalFaceArea, "0.###"))
					sbOUT.Append("m²")
					sbOUT.Append(Chr(13) & Chr(10))
					lbErroneousAdjacencyDetected = True

				End If


				If lbErroneousAdjacencyDetected Then
					For iadjacencyCounter = 0 To lClsSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.Count - 1
						lClsAdjacency = lClsSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra(iadjacencyCounter)
						' A face area of 0 with any positive total gives an infinite factor, which
						' scales every adjacency to 0.
						lfRoundedArea = lClsAdjacency.AreaInMetres / lfAdjCalcAdjustmentFactor
						lClsAdjacency.AreaInMetres = lfRoundedArea
						lClsAdjacency.AreaInMetresCalcValueOriginal = lfRoundedArea
						lClsAdjacency.AreaInMetresCalcCorrected = True
					Next iadjacencyCounter
				End If

			End If

			' Parts are checked on their own lists after the whole-surface check, using each
			' part's own area.
			For iSurfacePartNumber = 0 To lClsSurface.Parts.Count - 1
				lClsSurfacePart = CType(lClsSurface.Parts(iSurfacePartNumber), clsSurfacePart)

				SngTotalCalculatedAdjacencyArea = 0

				For iadjacencyCounter = 0 To lClsSurfacePart.AdjacenciesForThisSurfacePart.Count - 1
					lClsAdjacency = lClsSurfacePart.AdjacenciesForThisSurfacePart(iadjacencyCounter)
					SngTotalCalculatedAdjacencyArea = SngTotalCalculatedAdjacencyArea + lClsAdjacency.AreaInMetres
					lClsAdjacency.AreaInMetresCalcCorrected = False
				Next iadjacencyCounter

				SngTotalFaceArea = lClsSurfacePart.GetAreaInMetres
				lbErroneousAdjacencyDetected = False

				If SngTotalCalculatedAdjacencyArea > SngTotalFaceArea Then
					lfAdjCalcAdjustmentFactor = SngTotalCalculatedAdjacencyArea / SngTotalFaceArea
					lbErroneousAdjacencyDetected = False

					If (lfAdjCalcAdjustmentFactor - 1) > 0.01 Then
						'Only recalculate if we have a large value 
						sbOUT.Append("Zone ")
						sbOUT.Append(Me.Name)
						sbOUT.Append(", Surface ")
						sbOUT.Append(CStr(iSurfaceNumber))
						sbOUT.Append(", Part ")
						sbOUT.Append(CStr(lClsSurfacePart.PartNumber))
						sbOUT.Append(", Total Calculated Adjacency was ")
						sbOUT.Append(Format(SngTotalCalculatedAdjacencyArea, "0.###"))
						sbOUT.Append("m², Total Surface Area = ")
						sbOUT.Append(Format(SngTotalFaceArea, "0.###"))
						sbOUT.Append("m²")
						sbOUT.Append(Chr(13) & Chr(10))
						lbErroneousAdjacencyDetected = True

					End If


					If lbErroneousAdjacencyDetected Then
						For iadjacencyCounter = 0 To lClsSurfacePart.AdjacenciesForThisSurfacePart.Count - 1
							lClsAdjacency = lClsSurfacePart.AdjacenciesForThisSurfacePart(iadjacencyCounter)
							lfRoundedArea = lClsAdjacency.AreaInMetres / lfAdjCalcAdjustmentFactor
							lClsAdjacency.AreaInMetres = lfRoundedArea
							lClsAdjacency.AreaInMetresCalcValueOriginal = lfRoundedArea
							lClsAdjacency.AreaInMetresCalcCorrected = True
						Next iadjacencyCounter
					End If

				End If
			Next iSurfacePartNumber
		Next iSurfaceNumber

		lStrRetVal = sbOUT.ToString

		Return lStrRetVal

	End Function


    ''' <summary>
    ''' Recomputes the outline's world coordinates from the given transforms.
    ''' </summary>
    Public Sub RecalculateWorld(ByVal Transforms As clsTransforms)
        m_Polygon.RecalculateWorld(Transforms)

    End Sub

    ''' <summary>
    ''' Any zone whose HVAC no longer allows zonal settings is switched back to natural ventilation.
    ''' </summary>
    Public Sub UpdateZoneForModifiedHVAC()
        If basDatabase.GetZonalSettingsEnabled(Me) = False Then
            Me.ZoneVentilationTypeNatural = True
        End If
    End Sub

    ''' <summary>
    ''' Lists faces of 0.01 m² or less and, if there are any, asks the user whether to keep the
    ''' change. It returns the answer, or True without asking when every face is larger.
    ''' </summary>
    Public Function CheckSurfaceValidity() As Boolean
        Dim lClsFace As clsFace
        Dim lStrResult As String
        Dim iSurfaceNumber As Integer

        lStrResult = ""
        iSurfaceNumber = 1

        For iSurfaceNumber = 0 To Me.Polyhedron.Faces.Count - 1
            lClsFace = CType(Me.Polyhedron.Faces.Item(iSurfaceNumber), clsFace)

            ' Surfaces in the message are 1-based; face index 0 is shown as "Surface 1".
            If lClsFace.GetAreaInMetres(Me.Polyhedron) <= 0.01F Then
                lStrResult = lStrResult & "Surface " & CStr(iSurfaceNumber + 1) & " has an area <= " & CStr(0.01F) & "m" & vbCrLf
            End If

        Next iSurfaceNumber
        If lStrResult <> "" Then

            Dim lStrAllValidation As String
            lStrAllValidation = "There are the following potential problems with the size of surface(s) in zone " & Me.Name & _
                vbCrLf & vbCrLf & lStrResult & _
                vbCrLf & "Surfaces this small are not recommended. " & _
                          "Do you wish to confirm the action just made?" & vbCrLf & _
                "If you select 'Yes' then the action will go ahead. If you select 'No' then the change performed will be undone."

            If YesNoDialog(lStrAllValidation) Then
                CheckSurfaceValidity = True
            Else
                CheckSurfaceValidity = False
            End If
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Releases the nested geometry, adjacency and surface objects by calling their CleanUp
    ''' methods, then clears the references and strings. The adjacency and surface collections are
    ''' left as Nothing, so the zone cannot be used afterwards.
    ''' </summary>
    Public Sub CleanUp() Implements basRenaming.ICCBaseObject.CleanUp
        m_ZoneName = Nothing
        m_ZoneGUID = Nothing
        m_HVACTypeName = Nothing
        m_DHWTypeName = Nothing
        If Me.Polyhedron IsNot Nothing Then
            Me.Polyhedron.CleanUp()
        End If
        Polyhedron = Nothing
        If Me.m_PolyhedronDrag IsNot Nothing Then
            Me.m_PolyhedronDrag.CleanUp()
        End If
        m_PolyhedronDrag = Nothing
        m_ThermalBridge = Nothing
        If Me.m_Polygon IsNot Nothing Then
            Me.m_Polygon.CleanUp()
        End If
        m_Polygon = Nothing

        ' Nothing is passed for the Boolean argument and converts to False, so no empty
        ' collections are created.
        CleanUpAdjacencies(Nothing)
        CleanUpVeryCloseAdjacencies(Nothing)
        CleanUpSurfaces(Nothing)

        m_HeatRecovery = Nothing
        m_MasterZoneName = Nothing
        m_RiskOfOverheating = Nothing
        m_MasterZoneName = Nothing
        m_RiskOfOverheating = Nothing
        m_sZoneBuildingType = Nothing
        m_sZoneActivity = Nothing
        m_sZoneSpaceType = Nothing
        m_sLightType = Nothing
        m_sLightCase = Nothing
        m_sPhotoelectricType = Nothing
        m_OccupancySensingType = Nothing

        If Not Me.m_SameSpaceSurfaceData Is Nothing Then
            Me.m_SameSpaceSurfaceData.CleanUp()
        End If
        m_SameSpaceSurfaceData = Nothing

    End Sub

    ''' <summary>
    ''' Calls CleanUp on every adjacency, then drops the collection. It is replaced with an empty
    ''' one only when asked. A Nothing collection is handled, and Nothing entries are skipped.
    ''' </summary>
    Public Sub CleanUpAdjacencies(ByVal pCreateNewEmptyCollection As Boolean)
    Dim iIndx As Integer
    Dim lClsAdjacency As clsAdjacency

    If Not Me.m_Adjacencies Is Nothing Then
      For iIndx = 1 To Me.m_Adjacencies.Count
        lClsAdjacency = CType(m_Adjacencies.Item(iIndx), clsAdjacency)
        If Not lClsAdjacency Is Nothing Then
          lClsAdjacency.CleanUp()
        End If

      Next iIndx
    End If
    m_Adjacencies = Nothing
    If (pCreateNewEmptyCollection) Then
      m_Adjacencies = New Collection
    End If
  End Sub

  ''' <summary>
  ''' Same clean-up and optional replacement for the very-close adjacency collection.
  ''' </summary>
  Public Sub CleanUpVeryCloseAdjacencies(ByVal pCreateNewEmptyCollection As Boolean)
    Dim iIndx As Integer
    Dim lClsAdjacency As clsAdjacency

    If Not Me.m_VeryCloseAdjacencies Is Nothing Then
      For iIndx = 1 To Me.m_VeryCloseAdjacencies.Count
        lClsAdjacency = CType(m_VeryCloseAdjacencies.Item(iIndx), clsAdjacency)
        If Not lClsAdjacency Is Nothing Then
          lClsAdjacency.CleanUp()
        End If

      Next iIndx
    End If
    m_VeryCloseAdjacencies = Nothing
    If (pCreateNewEmptyCollection) Then
      m_VeryCloseAdjacencies = New Collection
    End If
  End Sub

    ''' <summary>
    ''' Cleans every surface and clears the list, then sets it to Nothing or to a new empty list, as
    ''' asked.
    ''' </summary>
    Public Sub CleanUpSurfaces(ByVal pCreateNewEmptyCollection As Boolean)
        Dim iIndx As Integer
        Dim lClsSurface As clsSurface

        If Not m_Surfaces Is Nothing Then
            For iIndx = 0 To Me.m_Surfaces.Count - 1
                lClsSurface = CType(Me.m_Surfaces.Item(iIndx), clsSurface)
                If Not lClsSurface Is Nothing Then
                    lClsSurface.CleanUp()
                End If

            Next iIndx
            m_Surfaces.Clear()
        End If


        m_Surfaces = Nothing

        If (pCreateNewEmptyCollection) Then
            m_Surfaces = New ArrayList
        End If

    End Sub

    Public Property ParasiticPowerOccupancySensingManual() As Single
        Get
            Return m_ParasiticPowerOccupancySensingManual
        End Get
        Set(ByVal Value As Single)
            m_ParasiticPowerOccupancySensingManual = Value
        End Set
    End Property


    Public Property ParasiticPowerOccupancySensingDefault() As Single
        Get
            Return m_ParasiticPowerOccupancySensingDefault
        End Get
        Set(ByVal Value As Single)
            m_ParasiticPowerOccupancySensingDefault = Value
        End Set
    End Property


    Public Property UseParasiticOccupancySensingDefault() As Boolean   'Added 28
        Get
            Return m_bUseParasiticOccupancySensingDefault
        End Get
        Set(ByVal Value As Boolean)
            m_bUseParasiticOccupancySensingDefault = Value
        End Set
    End Property


  Public Property OverrideZoneVolume() As Boolean
    Get
      Return m_bOverrideZoneVolume
    End Get
    Set(ByVal Value As Boolean)
      m_bOverrideZoneVolume = Value
    End Set
  End Property

  Public Property OverrideZoneVolumeValue() As Single
    Get
      Return m_OverrideZoneVolumeValue
    End Get
    Set(ByVal Value As Single)
      m_OverrideZoneVolumeValue = Value
    End Set
  End Property

  Public Property RiskOfOverheating() As String
    Get
      Return Me.m_RiskOfOverheating
    End Get
    Set(ByVal Value As String)
      m_RiskOfOverheating = Value
    End Set
  End Property

  Public Property AutomaticDaylightZoning() As Boolean
    Get
      Return Me.m_bAutomaticDaylightZoning
    End Get
    Set(ByVal Value As Boolean)
      Me.m_bAutomaticDaylightZoning = Value
    End Set
  End Property

  ''' <summary>
  ''' Computed on each read from the local manual switching and photoelectric flags; it is not
  ''' stored.
  ''' </summary>
  Public ReadOnly Property AutomaticDaylightZoningAvailable() As Boolean


    Get
      Return basGlobal.GetAutomaticDaylightZoningAvailable(Me.LocalManualSwitching, Me.Photoelectric)
    End Get

  End Property

  Public Property AutomaticDaylightZoningNoAreaPercentage() As Single
    Get
      Return m_AutomaticDaylightZoningNoAreaPercentage
    End Get
    Set(ByVal Value As Single)
      m_AutomaticDaylightZoningNoAreaPercentage = Value
    End Set
  End Property


  Public Property UniqueID() As Integer
    Get
      Return m_UniqueID
    End Get
    Set(ByVal Value As Integer)
      m_UniqueID = Value
    End Set
  End Property


    ''' <summary>
    ''' Stored as an Integer; the getter casts it to eZoneType and the setter casts it back.
    ''' </summary>
    Public Property ZoneType() As eZoneType
		Get
			Return CType(Me.m_ZoneType, eZoneType)
		End Get
        Set(ByVal Value As eZoneType)
            Me.m_ZoneType = CType(Value, Integer)
        End Set
    End Property

  Public Property View3DXrot() As Single
    Get
      Return Me.m_View3DXrot
    End Get
    Set(ByVal Value As Single)
      m_View3DXrot = Value
    End Set
  End Property


  Public Property View3DYrot() As Single
    Get
     Return Me.m_View3DYrot

    End Get
    Set(ByVal Value As Single)
      m_View3DYrot = Value
    End Set
  End Property

  Public Property View3DZrot() As Single
    Get
      Return Me.m_View3DZrot
    End Get
    Set(ByVal Value As Single)
      m_View3DZrot = Value
    End Set
  End Property
  Public Property View3dZ() As Single
    Get
      Return Me.m_View3dZ
    End Get
    Set(ByVal Value As Single)
      m_View3dZ = Value
    End Set
  End Property

  Public Property Viewin3D() As Boolean
    Get
      'This returns if a shape is visible.
      'It should always be true apart from storeys etc
      Return Me.m_bViewIn3D
    End Get
    Set(ByVal Value As Boolean)
      m_bViewIn3D = Value
    End Set
  End Property

  'Object properties
    Public Property MasterZone() As String
        Get
            Return Me.m_MasterZoneName
        End Get
        Set(ByVal Value As String)
            Me.m_MasterZoneName = Value
        End Set
    End Property


    Public Property HeatRecovery() As String
        Get
            Return m_HeatRecovery
        End Get
        Set(ByVal Value As String)
            m_HeatRecovery = Value
        End Set
    End Property


	Public Property HeatRecoveryVariableEfficiency() As Boolean
		Get
			Return m_bHeatRecoveryVariableEfficiency
		End Get
		Set(ByVal Value As Boolean)
			m_bHeatRecoveryVariableEfficiency = Value
		End Set
	End Property



    Public Property HepaFilters() As Boolean
        Get
            Return m_bHepaFilters
        End Get
        Set(ByVal Value As Boolean)
            m_bHepaFilters = Value
        End Set
    End Property

    Public Property HepaFiltersUseDefault() As Boolean
        Get
            Return m_bHepaFiltersUseDefault
        End Get
        Set(ByVal Value As Boolean)
            m_bHepaFiltersUseDefault = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes a Boolean as a Single: True reads as -1 and False as 0. When setting, any non-zero
    ''' value becomes True.
    ''' </summary>
    Public Property HeatRecoverySEFF_UseDefault() As Single
        Get
            Return CSng(m_sHeatRecoverySEFF_UseDefault)
        End Get
        Set(ByVal Value As Single)
            m_sHeatRecoverySEFF_UseDefault = (Value <> 0)
        End Set
    End Property

    Public Property HeatRecoverySEFF_Default() As Single
        Get
            Return m_sHeatRecoverySEFF_Default
        End Get
        Set(ByVal Value As Single)
            m_sHeatRecoverySEFF_Default = Value
        End Set
    End Property

    Public Property HeatRecoverySEFF_UserInput() As Single
        Get
            Return m_sHeatRecoverySEFF_UserInput
        End Get
        Set(ByVal Value As Single)
            m_sHeatRecoverySEFF_UserInput = Value
        End Set
    End Property


    Public Property MechExhaustType() As String
        Get
            Return m_sMechExhaustType
        End Get
        Set(ByVal Value As String)
            m_sMechExhaustType = Value
        End Set
    End Property

  Public Property UseHVAC() As Boolean   ' Added 1.18
    Get
      Return Me.m_bUseHVAC
    End Get
    Set(ByVal Value As Boolean)
      m_bUseHVAC = Value
    End Set
  End Property

  Public Property ZoneVentilationTypeNatural() As Boolean
    Get
      Return m_bZoneVentilationTypeNatural
    End Get
    Set(ByVal Value As Boolean)
      m_bZoneVentilationTypeNatural = Value
    End Set
  End Property

  Public Property SSFPUseDefault() As Boolean
    Get
      Return m_bSSFPUseDefault
    End Get
    Set(ByVal Value As Boolean)
      m_bSSFPUseDefault = Value
    End Set
  End Property

  ''' <summary>
  ''' The Single default is shown as text. When set, the text is converted to Single, so text that
  ''' is not a number throws.
  ''' </summary>
  Public Property SSFPDefault() As String
    Get
      Return CStr(m_SSFPDefault)
    End Get
    Set(ByVal Value As String)
      m_SSFPDefault = Value
    End Set
  End Property

  Public Property SSFPManual() As Single
    Get
      Return m_SSFPManual
    End Get
    Set(ByVal Value As Single)
      m_SSFPManual = Value
    End Set
  End Property

  Public Property ESFPUseDefault() As Boolean
    Get
      Return m_bESFPUseDefault
    End Get
    Set(ByVal Value As Boolean)
      m_bESFPUseDefault = Value
    End Set
  End Property

  ''' <summary>
  ''' Same text-to-Single handling as SSFPDefault.
  ''' </summary>
  Public Property ESFPDefault() As String
    Get
      Return CStr(m_ESFPDefault)
    End Get
    Set(ByVal Value As String)
      m_ESFPDefault = Value
    End Set
  End Property

    Public Property SFP_TU_UseDefault() As Boolean
        Get
            Return m_bSFP_TU_UseDefault
        End Get
        Set(ByVal Value As Boolean)
            m_bSFP_TU_UseDefault = Value
        End Set
    End Property

    Public Property SFP_TU_Default() As Single
        Get
            Return m_SFP_TU_Default
        End Get
        Set(ByVal Value As Single)
            m_SFP_TU_Default = Value
        End Set
    End Property

    Public Property SFP_TU_UserInput() As Single
        Get
            Return m_SFP_TU_UserInput
        End Get
        Set(ByVal Value As Single)
            m_SFP_TU_UserInput = Value
        End Set
    End Property

    Public Property DemandContVentType() As String
        Get
            Return m_sDemandContVentType
        End Get
        Set(ByVal Value As String)
            m_sDemandContVentType = Value
        End Set
    End Property

    Public Property DemandContVentFlowRegType() As String
        Get
            Return m_sDemandContVentFlowRegType
        End Get
        Set(ByVal Value As String)
            m_sDemandContVentFlowRegType = Value
        End Set
    End Property

    Public Property ESFPManual() As Single
        Get
            Return m_ESFPManual
        End Get
        Set(ByVal Value As Single)
            m_ESFPManual = Value
        End Set
    End Property


    Public Property NightCooling() As Boolean   'Added 28
        Get
            Return m_bNightCooling
        End Get
        Set(ByVal Value As Boolean)
            m_bNightCooling = Value
        End Set
    End Property

    Public Property NightCoolingMaxHours() As Single   'Added 40
        Get
            Return m_NightCoolingMaxHours
        End Get
        Set(ByVal Value As Single)
            m_NightCoolingMaxHours = Value
        End Set
    End Property

    Public Property NightCoolingMaxFlowRate() As Single 'Added 40
        Get
            Return m_NightCoolingMaxFlowRate
        End Get
        Set(ByVal Value As Single)
            m_NightCoolingMaxFlowRate = Value
        End Set
    End Property

    ''' <summary>
    ''' Same Boolean-as-Single handling as HeatRecoverySEFF_UseDefault: True reads as -1.
    ''' </summary>
    Public Property NightCoolingSFPUseDefault() As Single 'Added V40
        Get
            Return CSng(m_NightCoolingSFPUseDefault)
        End Get
        Set(ByVal Value As Single)
            m_NightCoolingSFPUseDefault = (Value <> 0)
        End Set
    End Property

    Public Property NightCoolingSFPDefault() As Single 'Added V40
        Get
            Return m_NightCoolingSFPDefault
        End Get
        Set(ByVal Value As Single)
            m_NightCoolingSFPDefault = Value
        End Set
    End Property

    Public Property NightCoolingSFPUserInput() As Single 'Added V40
        Get
            Return m_NightCoolingSFPUserInput
        End Get
        Set(ByVal Value As Single)
            m_NightCoolingSFPUserInput = Value
        End Set
    End Property

    Public Property MechanicalExhaust() As Boolean
        Get
            Return m_bMechanicalExhaust
        End Get
        Set(ByVal Value As Boolean)
            m_bMechanicalExhaust = Value
        End Set  ' Added 2.12
    End Property

    Public Property MechanicalExhaustValue() As Single
        Get
            Return m_MechanicalExhaustValue
        End Get
        Set(ByVal Value As Single)
            m_MechanicalExhaustValue = Value
        End Set
    End Property

  Public Property DestratificationFansInZone() As Boolean
    Get
      Return m_bDestratificationFansInZone
    End Get
    Set(ByVal Value As Boolean)
      m_bDestratificationFansInZone = Value
    End Set
  End Property


  Public Property ThermalBridgeDefault() As Boolean
    Get
      Return m_bThermalBridgeDefault

    End Get
    Set(ByVal Value As Boolean)
      m_bThermalBridgeDefault = Value
    End Set
  End Property

  Public Property UseGlobalAirPerm() As Boolean
    Get
      Return m_bUseGlobalAirPerm
    End Get
    Set(ByVal Value As Boolean)
      m_bUseGlobalAirPerm = Value
    End Set
  End Property

    ''' <summary>
    ''' Returns and replaces the object itself. PasteZoneAttributes assigns a clone rather than
    ''' sharing the source zone's object.
    ''' </summary>
    Public Property ThermalBridge() As clsThermalBridge
        Get
            Return m_ThermalBridge
        End Get
        Set(ByVal Value As clsThermalBridge)
            m_ThermalBridge = Value
        End Set

    End Property


	''' <summary>
	''' Replacing the list must keep one surface per polyhedron face at the same index, because the
	''' per-face loops in this class index both lists together.
	''' </summary>
	Public Property Surfaces() As ArrayList
		Get
			Return Me.m_Surfaces
		End Get
		Set(ByVal Value As ArrayList)
			m_Surfaces = Value
		End Set
	End Property


    ''' <summary>
    ''' Collection indexes run from 1. Pass1 and Pass3 add to whatever collection is assigned here.
    ''' </summary>
    Public Property Adjacencies() As Collection
        Get
            Return Me.m_Adjacencies
        End Get
        Set(ByVal Value As Collection)
            Me.m_Adjacencies = Value
        End Set
    End Property


    Public Property VeryCloseAdjacencies() As Collection
        Get
            Return Me.m_VeryCloseAdjacencies
        End Get
        Set(ByVal Value As Collection)
            Me.m_VeryCloseAdjacencies = Value
        End Set
    End Property


  ''' <summary>
  ''' Returns the same outline object as ZonePolygon.
  ''' </summary>
  Public ReadOnly Property Polygon() As clsPolygonZone
    Get
      Return CType(Me.m_Polygon, clsPolygonZone)
    End Get
  End Property


  Public Property Intersect() As Boolean
    Get
      Return Me.m_bIntersect
    End Get
    Set(ByVal Value As Boolean)
      Me.m_bIntersect = Value
    End Set
  End Property

  Public Property LightType() As String
    Get
      Return Me.m_sLightType
    End Get
    Set(ByVal Value As String)
      Me.m_sLightType = Value
    End Set
  End Property


  Public Property LightCase() As String
    Get
      Return Me.m_sLightCase
    End Get
    Set(ByVal Value As String)
      Me.m_sLightCase = Value
    End Set
  End Property


  Public Property LightActWatt() As Single
    Get
      Return Me.m_LightActWatt
    End Get
    Set(ByVal Value As Single)
      Me.m_LightActWatt = Value
    End Set
  End Property


    Public Property LightOutputRatio() As Single
        Get
            Return Me.m_LightOutputRatio
        End Get
        Set(ByVal Value As Single)
            Me.m_LightOutputRatio = Value
        End Set
    End Property


    Public Property DesignIlluminance() As Single
        Get
            Return Me.m_DesignIlluminance
        End Get
        Set(ByVal Value As Single)
            Me.m_DesignIlluminance = Value
        End Set
    End Property


    Public Property DesignIlluminanceUseDefault() As Boolean
        Get
            Return Me.m_DesignIlluminanceUseDefault
        End Get
        Set(ByVal Value As Boolean)
            Me.m_DesignIlluminanceUseDefault = Value
        End Set
    End Property

  Public Property LampBallastEFF() As Single
    Get
      Return Me.m_LampBallastEFF
    End Get
    Set(ByVal Value As Single)
      Me.m_LampBallastEFF = Value
    End Set
  End Property


  Public Property EfficientLampsSelected() As Boolean
    Get
      Return Me.m_EfficientLampsSelected
    End Get
    Set(ByVal Value As Boolean)
      Me.m_EfficientLampsSelected = Value
    End Set
  End Property

  Public Property EfficientLampsValue() As Single
    Get
      Return Me.m_EfficientLampsValue
    End Get
    Set(ByVal Value As Single)
      Me.m_EfficientLampsValue = Value
    End Set
  End Property

  Public Property AirExtractingLuminaires() As Boolean
    Get
      Return Me.m_AirExtractingLuminaires
    End Get
    Set(ByVal Value As Boolean)
      Me.m_AirExtractingLuminaires = Value
    End Set
  End Property


  Public Property LocalManualSwitching() As Boolean
    Get
      Return Me.m_LocalManualSwitching
    End Get
    Set(ByVal Value As Boolean)
      Me.m_LocalManualSwitching = Value
    End Set
  End Property


  Public Property Photoelectric() As Boolean
    Get
      Return Me.m_Photoelectric
    End Get
    Set(ByVal Value As Boolean)
      Me.m_Photoelectric = Value
    End Set
  End Property


  Public Property ParasiticPowerManual() As Single
    Get
      Return Me.m_ParasiticPowerManual
    End Get
    Set(ByVal Value As Single)
      Me.m_ParasiticPowerManual = Value
    End Set
  End Property


  Public Property ParasiticPowerDefault() As Single
    Get
      Return Me.m_ParasiticPowerDefault
    End Get
    Set(ByVal Value As Single)
      Me.m_ParasiticPowerDefault = Value
    End Set
  End Property


  Public Property PhotoelectricType() As String
    Get
     Return m_sPhotoelectricType
    End Get
    Set(ByVal Value As String)
      Me.m_sPhotoelectricType = Value
    End Set
  End Property

  Public Property UseParasiticDefault() As Boolean
    Get
      Return m_bUseParasiticDefault
    End Get
    Set(ByVal Value As Boolean)
      m_bUseParasiticDefault = Value
    End Set
  End Property

  Public Property Switching() As Boolean
    Get
      Return m_Switching
    End Get
    Set(ByVal Value As Boolean)
      m_Switching = Value
    End Set
  End Property

  Public Property DifferentSensor() As Boolean
    Get
     Return m_DifferentSensor
    End Get
    Set(ByVal Value As Boolean)
      m_DifferentSensor = Value
    End Set
  End Property


  Public Property OccupancySensingType() As String
    Get
      Return m_OccupancySensingType
    End Get
    Set(ByVal Value As String)
      m_OccupancySensingType = Value
    End Set
  End Property

  Public Property TimeSwitching() As Boolean
    Get
      Return m_TimeSwitching
    End Get
    Set(ByVal Value As Boolean)
      m_TimeSwitching = Value
    End Set
  End Property


  Public Property IsZonePlaceholder() As Boolean
    Get
      Return m_bIsZonePlaceholder
    End Get
    Set(ByVal Value As Boolean)
      m_bIsZonePlaceholder = Value
    End Set
  End Property


  ''' <summary>
  ''' Zone lookups by name (FindZone, GetMySlaves) and adjacency ownership checks compare against
  ''' this text.
  ''' </summary>
  Public Property Name() As String Implements basRenaming.ICCBaseObject.Name
    Get
      Return m_ZoneName
    End Get
    Set(ByVal Value As String)
      m_ZoneName = Value
    End Set
  End Property

    ''' <summary>
    ''' Converts the stored space-type text on each read, so unrecognised text gives UNDEFINED.
    ''' </summary>
    Public Overloads ReadOnly Property ZoneSpaceTypeAsEnum() As eZoneSpaceType
        Get
            Dim lZoneSpaceType As eZoneSpaceType
            lZoneSpaceType = GetZoneSpaceTypeAsEnum(Me.m_sZoneSpaceType)
            Return lZoneSpaceType
        End Get
    End Property

  ''' <summary>
  ''' Returns "" for any stored value other than the three known zone types.
  ''' </summary>
  Public Overloads ReadOnly Property ZoneTypeAsString() As String
    Get
      Dim lZoneType As String = ""
      Select Case Me.ZoneType


        Case eZoneType.MASTER
          lZoneType = "MASTER"

        Case eZoneType.NOTMERGED
          lZoneType = "NOTMERGED"

        Case eZoneType.SLAVE
          lZoneType = "SLAVE"
      End Select
      Return lZoneType
    End Get
  End Property

    ''' <summary>
    ''' Setting this to "" makes the zone use the project's default HVAC (see IsDefaultHVAC).
    ''' </summary>
    Public Property HVACTypeName() As String
        Get
            Return m_HVACTypeName
        End Get
        Set(ByVal Value As String)
            m_HVACTypeName = Value
        End Set
    End Property

    Public Property DHWTypeName() As String
        Get
            Return m_DHWTypeName
        End Get
        Set(ByVal Value As String)
            m_DHWTypeName = Value
        End Set
    End Property

    Public Property DHWPipeLength() As Single
        Get
            Return m_DHWPipeLength
        End Get
        Set(ByVal Value As Single)
            m_DHWPipeLength = Value
        End Set
    End Property


  Public Property ZoneActivity() As String
    Get
      Return m_sZoneActivity
    End Get
    Set(ByVal Value As String)
      m_sZoneActivity = Value
    End Set
  End Property

  Public Property ZoneBuildingType() As String
    Get
      Return m_sZoneBuildingType
    End Get
    Set(ByVal Value As String)
      m_sZoneBuildingType = Value
    End Set
  End Property

    Public Property ZoneSpaceType() As String
        Get
            Return m_sZoneSpaceType
        End Get
        Set(ByVal Value As String)
            m_sZoneSpaceType = Value
        End Set
    End Property

  Public Property ZoneActivityNumber() As Integer
    Get
      Return m_ZoneActivityNumber
    End Get
    Set(ByVal Value As Integer)
      m_ZoneActivityNumber = Value
    End Set
  End Property


  Public Property AirPermeabilityManual() As Single
    Get
      Return m_AirPermeabilityManual
    End Get
    Set(ByVal Value As Single)
      m_AirPermeabilityManual = Value
    End Set
  End Property

  Public ReadOnly Property ZonePolygon() As clsPolygonZone
    Get
      Return m_Polygon
    End Get
  End Property

  ''' <summary>
  ''' Read-only from outside; only Deserialize replaces it, and only when the include-GUID flag is
  ''' set.
  ''' </summary>
  Public ReadOnly Property ZoneGUID() As Guid
    Get
      Return m_ZoneGUID
    End Get
  End Property



End Class
