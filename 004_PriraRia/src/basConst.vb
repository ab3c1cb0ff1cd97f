Option Explicit On

''' <summary>
''' Program-wide constants, enumerations and the small helpers that tell which input applies to
''' which type of analysis. Enum values that the project file stores (through BinaryFormatter) or
''' that the database holds are fixed here; do not renumber them.
''' </summary>
Public Module basConst

#Region "Constants - Geometry and drawing"

    ''' <summary>
    ''' Abstract (drawing) units per metre: 0.001 m is 0.08 abstract units.
    ''' </summary>
    Public Const ABSTRACT_SPACE_SCALING As Single = 80.0!
    Public Const ABSTRACT_SPACE_SCALING_M2 As Single = ABSTRACT_SPACE_SCALING * ABSTRACT_SPACE_SCALING

    ''' <summary>
    ''' How far a back wall is pushed into its zone (abstract units) when adjacencies are searched:
    ''' the split of a default surface thickness between two zones.
    ''' </summary>
    Public Const WALL_BACK_INTO_ZONE_ABSTRACT_VALUE As Single = 0.375!

    ' Zoom of the plan and surface views, in the same steps as the picture box
    ' (clsPictureBoxTransforms)
    Public Const DEFAULT_ZOOM_LEVEL As Integer = 1
    Public Const ZOOM_FACTOR As Double = 0.9
    Public Const MAX_ZOOM_LOWER_RANGE As Integer = 150
    Public Const MAX_ZOOM_UPPER_RANGE As Integer = -100

    ' Hit tests and highlights, in pixels
    Public Const VERTEX_PROXIMITY As Single = 10.0!
    Public Const SIDE_PROXIMITY As Single = 10.0!
    Public Const SIDE_TOLERANCE As Single = 1.0!
    Public Const VERTEX_HIGHLIGHT_WIDTH_IN_PIXELS As Single = 6.0!
    ''' <summary>
    ''' A grid finer than this many pixels is not drawn.
    ''' </summary>
    Public Const GRID_DRAW_GRANULARITY_LIMIT As Single = 4.0!

    ' Defaults of the settings kept in the registry (clsSettings)
    Public Const DEFAULT_PANNING_INCREMENT As Integer = 20
    Public Const DEFAULT_LINE_THICKNESS_IN_PIXELS As Integer = 1
    Public Const DEFAULT_MEASUREMENT_LINE_THICKNESS_IN_PIXELS As Integer = 2

    ' Rulers: the drawing panel sits RULER_GAP_IN_PIXELS inside the ruler panel
    Public Const RULER_GAP_IN_PIXELS As Integer = 24
    Public Const MAIN_RULER_LINE_LENGTH As Integer = 8
    Public Const RULER_FONT As String = "Arial"
    Public Const RULER_TEXT_SIZE As Single = 7.0!
    Public ReadOnly RULER_LINE_COLOUR As Color = Color.Black
    Public ReadOnly RULER_TEXT_COLOUR As Color = Color.Black

    ' Compass: the small one in the corner of the plan (drawn on black), the large one of frmCompass (on white)
    Public Const SMALL_COMPASS_SIZE As Integer = 30
    Public Const COMPASS_SMALL_TEXT_SIZE As Integer = 8
    Public Const COMPASS_SMALL_THICKNESS As Integer = 1
    Public ReadOnly SMALL_COMPASS_COLOUR As Color = Color.White
    Public ReadOnly COMPASS_SMALL_TEXT_COLOUR As Color = Color.White
    Public Const COMPASS_LARGE_TEXT_SIZE As Integer = 12
    Public Const COMPASS_LARGE_THICKNESS As Integer = 2
    Public ReadOnly LARGE_COMPASS_COLOUR As Color = Color.Black
    Public ReadOnly COMPASS_LARGE_TEXT_COLOUR As Color = Color.Black

    ' Colours of the objects drawn (the plan and the surface view are cleared to black)
    Public ReadOnly OBJECT_COLOUR As Color = Color.White
    Public ReadOnly ZONE_COLOUR As Color = Color.White
    Public ReadOnly WINDOW_COLOUR As Color = Color.Blue
    Public ReadOnly DOOR_COLOUR As Color = Color.SaddleBrown
    Public ReadOnly HOLE_COLOUR As Color = Color.DimGray
    Public ReadOnly TSC_ON_SURFACE_COLOR As Color = Color.DarkOrange
    Public ReadOnly SELECTED_OBJECT_COLOUR As Color = Color.Red
    Public ReadOnly SELECTED_OPENING_COLOUR As Color = Color.Red
    Public ReadOnly SELECTED_SURFACE_COLOUR As Color = Color.Red
    Public ReadOnly SELECTED_TSC_ON_SURFACE_COLOUR As Color = Color.Red
    Public ReadOnly OVER_OBJECT_COLOUR As Color = Color.Orange
    Public ReadOnly DRAG_COLOUR As Color = Color.Gray
    Public ReadOnly SHADOW_COLOUR As Color = Color.LightGray
    Public ReadOnly MASTERZONE_COLOUR As Color = Color.DarkGreen
    Public ReadOnly SLAVEZONE_COLOUR As Color = Color.MediumSeaGreen
    Public ReadOnly INTERSECT_COLOUR As Color = Color.Red
    Public ReadOnly SURFACE_COLOUR As Color = Color.FromArgb(255, 255, 224)
    Public ReadOnly OVERLAP_COLOUR As Color = Color.FromArgb(128, Color.Red)
    Public ReadOnly OFFTHESURFACE_SURFACEVIEW_COLOUR As Color = Color.FromArgb(128, Color.Gray)
    Public ReadOnly GRID_COLOUR As Color = Color.LightGray
    Public ReadOnly SURFACE_GRID_COLOUR As Color = Color.LightGray
    Public ReadOnly ORIGIN_COLOUR As Color = Color.Red
    Public ReadOnly MEASURE_LINE_COLOUR As Color = Color.Magenta

    ' Buttons of the zone configuration: settings complete or not
    Public ReadOnly ZONE_PARAMETER_SET As Color = Color.LightGreen
    Public ReadOnly ZONE_PARAMETER_NOT_SET As Color = Color.LightCoral

    ' HVAC settings: an input the selected system needs, and one it does not
    Public ReadOnly COLORS_HVAC_SETTINGS_INPUT_FIELD_REQUIRED_BACKCOLOR As Color = Color.FromArgb(255, 255, 192)
    Public ReadOnly COLORS_HVAC_SETTINGS_INPUT_FIELD_NOT_REQUIRED_BACKCOLOR As Color = SystemColors.Control

#End Region

#Region "Constants - Values"

    ''' <summary>
    ''' An optional number left blank.
    ''' </summary>
    Public Const SNG_INVALID As Single = -1.0!

    ''' <summary>
    ''' A date not given (e.g. the creation date of a result read from an older file).
    ''' </summary>
    Public Const DATE_INDICATING_OPTIONAL As Date = #1/1/1900#

    ''' <summary>
    ''' The File menu holds eight recent files (mnuRecent1 to mnuRecent8).
    ''' </summary>
    Public Const MAXIMUM_NUMBER_OF_RECENT_FILES As Integer = 8

    ' Default linear thermal transmittances (psi, W/mK) of the seven junctions, for junctions
    ' not involving and involving metal cladding (MC)
    Public Const SBEM_JUNCTION_ROOF_WALL_PSI As Single = 0.12!
    Public Const SBEM_JUNCTION_WALL_GRND_PSI As Single = 0.16!
    Public Const SBEM_JUNCTION_WALL_WALL_PSI As Single = 0.09!
    Public Const SBEM_JUNCTION_WALL_FLR_PSI As Single = 0.07!
    Public Const SBEM_JUNCTION_LINTEL_PSI As Single = 0.3!
    Public Const SBEM_JUNCTION_SILL_PSI As Single = 0.04!
    Public Const SBEM_JUNCTION_JAMB_PSI As Single = 0.05!
    Public Const SBEM_JUNCTION_ROOF_WALL_MC_PSI As Single = 0.28!
    Public Const SBEM_JUNCTION_WALL_GRND_MC_PSI As Single = 1.0!
    Public Const SBEM_JUNCTION_WALL_WALL_MC_PSI As Single = 0.2!
    Public Const SBEM_JUNCTION_WALL_FLR_MC_PSI As Single = 0.0!
    Public Const SBEM_JUNCTION_LINTEL_MC_PSI As Single = 1.27!
    Public Const SBEM_JUNCTION_SILL_MC_PSI As Single = 1.27!
    Public Const SBEM_JUNCTION_JAMB_MC_PSI As Single = 1.27!

#End Region

#Region "Enumerations - Recommendations"

    ''' <summary>
    ''' HEATING to OTHER are 1 to 9: the classification combo adds values 10 to 42 after them as
    ''' plain integers (basRecommendations.Fill_Cmb_Code).
    ''' </summary>
    Public Enum eRecommendationCategory
        UNDEFINED_FILTER = 0
        HEATING = 1
        COOLING = 2
        DHW = 3
        LIGHTING = 4
        RENEWABLES = 5
        OVERHEATING = 6
        ENVELOPE = 7
        FUEL_SWITCHING = 8
        OTHER = 9
    End Enum

    ''' <summary>
    ''' USER is a recommendation the user wrote; every other code is an NCM recommendation
    ''' ("EPC-xx" in the SBEM files).
    ''' </summary>
    Public Enum eRecommendationCode
        USER = 0
        EPC_C1
        EPC_C2
        EPC_C3
        EPC_E1
        EPC_E2
        EPC_E3
        EPC_E4
        EPC_E5
        EPC_E6
        EPC_E7
        EPC_E8
        EPC_F1
        EPC_F2
        EPC_F3
        EPC_F4
        EPC_F5
        EPC_F6
        EPC_H1
        EPC_H2
        EPC_H3
        EPC_H4
        EPC_H5
        EPC_H6
        EPC_H7
        EPC_H8
        EPC_L1
        EPC_L2
        EPC_L3
        EPC_L4
        EPC_L5
        EPC_L6
        EPC_L7
        EPC_R1
        EPC_R2
        EPC_R3
        EPC_R4
        EPC_R5
        EPC_V1
        EPC_W1
        EPC_W2
        EPC_W3
        EPC_W4
    End Enum

    Public Enum eRecommendationFilter
        All = 0
        AllNCM = 1
        AllUser = 2
        OnlyFromReport = 3
    End Enum

    ''' <summary>
    ''' The three rating scales follow the order of their combos, UNKNOWN last at index 3.
    ''' </summary>
    Public Enum eRecommendationHighMediumLowUnknown
        HIGH = 0
        MEDIUM = 1
        LOW = 2
        UNKNOWN = 3
    End Enum

    Public Enum eRecommendationGoodFairPoorUnknown
        GOOD = 0
        FAIR = 1
        POOR = 2
        UNKNOWN = 3
    End Enum

    Public Enum eRecommendationLongMediumShortUnknown
        [LONG] = 0
        MEDIUM = 1
        [SHORT] = 2
        UNKNOWN = 3
    End Enum

    Public Enum eRecommendationRefObjectType
        UNDEFINED_FILTER = 0
        BUILDING = 1
        HVAC = 2
        DHW = 3
    End Enum

    ''' <summary>
    ''' Bit flags: the object types a category allows, combined with Or.
    ''' </summary>
    <Flags()> _
    Public Enum eRecommendationRefObjectTypeCode
        NONE = 0
        BUILDING = 1
        HVAC = 2
        DHW = 4
        BUILDING_HVAC_DHW = BUILDING Or HVAC Or DHW
    End Enum

    ''' <summary>
    ''' Where a recommendation's text line comes from: calculated, entered by the user, or written
    ''' out by the user.
    ''' </summary>
    Public Enum eRecommendationLineInfoUserInOut
        NOT_DEFINED = 0
        CALC_IN = 1
        USER_IN = 2
        USER_OUT = 3
    End Enum

#End Region

#Region "Enumerations - Systems, constructions and certifier"

    Public Enum eSES_HEAT_EXCHANGE_OPTION
        NO = 0
        YES_USE_DEFAULT = 1
        YES_USER_INPUT = 2
    End Enum

    ''' <summary>
    ''' Values of the Variable_Speed_Pump column of [hvac-system_type].
    ''' </summary>
    Public Enum eHVACVariableSpeedPumpAllowedType
        NONE = 0
        NONE_LTHW = 1
        NONE_BOTH = 2
    End Enum

    Public Enum eConstructionsList
        eConstructionsList_WallExternalConstructions = 0
        eConstructionsList_WallInternalConstructions = 1
        eConstructionsList_FloorCeilingExternalConstructions = 2
        eConstructionsList_FloorCeilingInternalConstructions = 3
        eConstructionsList_RoofExternalConstructions = 4
        eConstructionsList_DoorConstructions = 5
    End Enum

    ''' <summary>
    ''' Supported is the AS_SECURITY_DEF value 2 of the [AS] table; any other value is NotSupported.
    ''' </summary>
    Public Enum eCertifierAccreditationSchemeSecurityDef
        NotSupported = 0
        Supported = 2
    End Enum

    ''' <summary>
    ''' How a construction or glass type was entered: picked from the library, inferred, or typed in.
    ''' </summary>
    Public Enum eConstructionOrGlassEntry
        Library = 0
        Inference = 1
        Manually = 2
    End Enum

    Public Enum eRenewable
        SES = 0
        PVS = 1
        WindGen = 2
    End Enum

    Public Enum eWIND_GENERATOR_AREA_INPUT_OPTION
        DIAMETER = 0
        AREA = 1
    End Enum

    Public Enum eRESULT_SCREEN_MODE
        BUILDING_REGULATION = 0
        BUILDING_REGULATION_WALES = 1
        BUILDING_REGULATION_IRELAND = 2
        EPC_ENGLAND = 3
        EPC_WALES = 4
        EPC_SCOTLAND = 5
        EPC_NORTHERN_IRELAND = 6
        EPC_IRELAND = 7
        BBLJ = 8
    End Enum

#End Region

#Region "Enumerations - Geometry and views"

    Public Enum eView2D
        Plan = 0
        Left = 1
        Front = 2
        Right = 3
        Back = 4
    End Enum

    Public Enum eFaceType
        Wall = 0
        Floor = 1
        RooforCeiling = 2
    End Enum

    Public Enum eSurfaceSeperationLineType
        Horizontal = 0
        Vertical = 1
    End Enum

    ''' <summary>
    ''' Glazing and TSC overrides share their values: clsSurface keeps both in one form.
    ''' </summary>
    Public Enum eGlazingOverride
        DoNotOverride = 0
        Percentage = 1
        SurfaceArea = 2
    End Enum

    Public Enum eTSCOnSurfaceOverride
        DoNotOverride = 0
        Percentage = 1
        SurfaceArea = 2
    End Enum

    Public Enum eProjectionPlane
        XY = 0
        XZ = 1
        YZ = 2
    End Enum

    Public Enum ePointPotType3D
        Point = 0
        Pot = 1
    End Enum

    Public Enum eOBJECT_OPERATION
        ADD = 0
        EDIT = 1
        DEL = 2
    End Enum

    Public Enum eTreeNodeType
        UNDEFINED = 0
        Project
        Layer
        Zone
        Surface
        Surface_Whole
        Surface_Part
        Opening_Surface_Whole
        Opening_Surface_Part
        Adjacency_Whole
        Adjacency_Part
        TSCOnSurface_Whole
        TSCOnSurface_Part
    End Enum

    ''' <summary>
    ''' Results of the segment, plane and polyhedron tests, one per character of the classic
    ''' routines ('i' inside, 'o' outside, 'v'/'e'/'f' on a vertex, edge or face, ...). Each value
    ''' is the character's code. Inside is the same as i.
    ''' </summary>
    Public Enum GraphicsOperations_ReturnCode
        zero = 48       ' "0"
        one = 49        ' "1"
        QuestionMark = 63 ' "?"
        E_BIG = 69      ' "E"
        F_BIG = 70      ' "F"
        V_BIG = 86      ' "V"
        e_small = 101   ' "e"
        f_small = 102   ' "f"
        i = 105         ' "i"
        o = 111         ' "o"
        p = 112         ' "p"
        q = 113         ' "q"
        r = 114         ' "r"
        v_small = 118   ' "v"
        Inside = i
    End Enum

#End Region

#Region "Enumerations - Project repair"

    Public Enum eHVACandDHWRepairInfoKind
        HVAC = 0
        DHW = 1
    End Enum

    Public Enum eRepairConstructionGlassTypeInfoKind
        WallExternalConstruction = 0
        WallInternalConstruction
        FloorCeilingExternalConstruction
        FloorCeilingInternalConstruction
        RoofExternalConstruction
        DoorConstruction
        GlassType
        TSC
    End Enum

    Public Enum eConstructionGlassTypeLogInfoSurfaceEntryKind
        WallExternalConstructionNotExistingOnSurface = 0
        WallInternalConstructionNotExistingOnSurface
        FloorCeilingExternalConstructionNotExistingOnSurface
        FloorCeilingInternalConstructionNotExistingOnSurface
        RoofExternalConstructionNotExistingOnSurface
        DoorConstructionNotExistingOpening
        GlassTypeNotExistingOpening
        GlassTypeNotExistingOverride
        TSCTypeNotExistingOverride
    End Enum

    Public Enum eConstructionGlassTypeLogInfoSurfaceOrSurfacePart
        UNDEFINED = 0
        SurfaceWhole
        SurfacePart
        SurfaceSameSpace
    End Enum

#End Region

#Region "Enumerations - Type of analysis"

    ''' <summary>
    ''' The country whose rules a type of analysis follows.
    ''' </summary>
    Public Enum eRegion
        Undefined = 0
        England_Wales = 1
        Scotland = 2
        Northern_Ireland = 3
        Ireland = 4
        Jersey = 5
    End Enum

    ''' <summary>
    ''' The property reference an EPC asks for: UPRN (England, Wales, Northern Ireland), MPRN
    ''' (Republic of Ireland) or the Scottish UPRN. NONE: no reference.
    ''' </summary>
    Public Enum eUPRN_MPRN
        NONE = 0
        UPRN = 1
        MPRN = 2
        UPRN_SCOTLAND = 3
    End Enum

    ''' <summary>
    ''' Which of the two dates shares the one slot of the project settings.
    ''' </summary>
    Public Enum eConstructionDate_InspectionDate
        ConstructionDate = 0
        InspectionDate = 1
    End Enum

#End Region

#Region "Type of analysis"

    Private Const TYPE_OF_ANALYSIS_EPC_ENGLAND As String = "EPC England"
    Private Const TYPE_OF_ANALYSIS_EPC_WALES As String = "EPC Wales"
    Private Const TYPE_OF_ANALYSIS_EPC_SCOTLAND As String = "EPC Scotland"
    Private Const TYPE_OF_ANALYSIS_EPC_NORTHERN_IRELAND As String = "EPC Northern Ireland"
    Private Const TYPE_OF_ANALYSIS_BER_IRELAND As String = "Republic of Ireland: Building Energy Rating"
    Private Const TYPE_OF_ANALYSIS_BR_IRELAND As String = "Republic of Ireland: Building Regulations Part L"
    Private Const TYPE_OF_ANALYSIS_BR_WALES As String = "Wales Building Regulations"
    Private Const TYPE_OF_ANALYSIS_BBL_JERSEY As String = "Building Bye-laws Jersey Part 11"

    ''' <summary>
    ''' The region is read from the text of the type of analysis, so the older versions of the
    ''' regulations ("... Part L 2010", "... Part F 2010") belong to their country as well.
    ''' </summary>
    Public Function GetRegionFromTypeOfAnalysis(ByVal pTypeOfAnalysis As String) As eRegion
        Dim sType As String = UCase(Trim("" & pTypeOfAnalysis))

        If sType.StartsWith("REPUBLIC OF IRELAND") Then
            Return eRegion.Ireland
        ElseIf sType.Contains("NORTHERN IRELAND") Then
            Return eRegion.Northern_Ireland
        ElseIf sType.Contains("SCOTLAND") Or sType.StartsWith("SCOTTISH") Then
            Return eRegion.Scotland
        ElseIf sType.Contains("JERSEY") Then
            Return eRegion.Jersey
        ElseIf sType.StartsWith("ENGLAND") Or sType.StartsWith("WALES") Or _
               sType = UCase(TYPE_OF_ANALYSIS_EPC_ENGLAND) Or sType = UCase(TYPE_OF_ANALYSIS_EPC_WALES) Then
            Return eRegion.England_Wales
        End If

        Return eRegion.Undefined
    End Function

    ''' <summary>
    ''' An energy performance certificate (the Irish one is the Building Energy Rating), as
    ''' opposed to a check against building regulations.
    ''' </summary>
    Public Function IsEPC(ByVal pTypeOfAnalysis As String) As Boolean
        Select Case pTypeOfAnalysis
            Case TYPE_OF_ANALYSIS_EPC_ENGLAND, TYPE_OF_ANALYSIS_EPC_WALES, TYPE_OF_ANALYSIS_EPC_SCOTLAND, _
                 TYPE_OF_ANALYSIS_EPC_NORTHERN_IRELAND, TYPE_OF_ANALYSIS_BER_IRELAND
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' EPCs of England, Wales and Northern Ireland, which are lodged on one register with the
    ''' assessor's and the transaction's details.
    ''' </summary>
    Private Function IsEPCEnglandWalesNorthernIreland(ByVal pTypeOfAnalysis As String) As Boolean
        Select Case pTypeOfAnalysis
            Case TYPE_OF_ANALYSIS_EPC_ENGLAND, TYPE_OF_ANALYSIS_EPC_WALES, TYPE_OF_ANALYSIS_EPC_NORTHERN_IRELAND
                Return True
        End Select
        Return False
    End Function

    Public Function IsCalculationForIreland(ByVal pTypeOfAnalysis As String) As Boolean
        Return GetRegionFromTypeOfAnalysis(pTypeOfAnalysis) = eRegion.Ireland
    End Function

    Public Function IsCalculationForJersey(ByVal pTypeOfAnalysis As String) As Boolean
        Return GetRegionFromTypeOfAnalysis(pTypeOfAnalysis) = eRegion.Jersey
    End Function

    ''' <summary>
    ''' The Welsh building regulations, whose results add the primary energy check.
    ''' </summary>
    Public Function IsCalculationForBRWales(ByVal pTypeOfAnalysis As String) As Boolean
        Return ("" & pTypeOfAnalysis).StartsWith(TYPE_OF_ANALYSIS_BR_WALES)
    End Function

    ''' <summary>
    ''' Scottish building standards and EPC Scotland: the section 6 parameters apply.
    ''' </summary>
    Public Function IsScottishBuildingRegulation(ByVal pTypeOfAnalysis As String) As Boolean
        Return GetRegionFromTypeOfAnalysis(pTypeOfAnalysis) = eRegion.Scotland
    End Function

    Public Function IsEPCinWelshLanguageAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return pTypeOfAnalysis = TYPE_OF_ANALYSIS_EPC_WALES
    End Function

    ''' <summary>
    ''' Every EPC can add the check against the building regulations of its country (BR-TYPE).
    ''' </summary>
    Public Function IsEPCAdditionalBuildingRegulationCheckAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPC(pTypeOfAnalysis)
    End Function

    Public Function IsNOSLevelAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPCEnglandWalesNorthernIreland(pTypeOfAnalysis)
    End Function

    Public Function IsRelatedPartyDisclosureAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPCEnglandWalesNorthernIreland(pTypeOfAnalysis)
    End Function

    Public Function IsTransactionTypeAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPCEnglandWalesNorthernIreland(pTypeOfAnalysis)
    End Function

    Public Function IsRestrictedAccessXMLAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPCEnglandWalesNorthernIreland(pTypeOfAnalysis)
    End Function

    Public Function IsUPRN_MPRN_Available(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPC(pTypeOfAnalysis)
    End Function

    Public Function GetUPRN_OR_MPRN_OR_UPRN_SCOTLAND(ByVal pTypeOfAnalysis As String) As eUPRN_MPRN
        If Not IsEPC(pTypeOfAnalysis) Then Return eUPRN_MPRN.NONE

        Select Case GetRegionFromTypeOfAnalysis(pTypeOfAnalysis)
            Case eRegion.Ireland
                Return eUPRN_MPRN.MPRN
            Case eRegion.Scotland
                Return eUPRN_MPRN.UPRN_SCOTLAND
        End Select
        Return eUPRN_MPRN.UPRN
    End Function

    ''' <summary>
    ''' The Building Energy Rating asks for the date of construction, the other EPCs for the date
    ''' of the inspection.
    ''' </summary>
    Public Function GetConstructionDate_OR_InspectionDate(ByVal pTypeOfAnalysis As String) As eConstructionDate_InspectionDate
        If pTypeOfAnalysis = TYPE_OF_ANALYSIS_BER_IRELAND Then
            Return eConstructionDate_InspectionDate.ConstructionDate
        End If
        Return eConstructionDate_InspectionDate.InspectionDate
    End Function

    Public Function IsInspectionDateAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPC(pTypeOfAnalysis) AndAlso _
               GetConstructionDate_OR_InspectionDate(pTypeOfAnalysis) = eConstructionDate_InspectionDate.InspectionDate
    End Function

    Public Function IsConstructionDateAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPC(pTypeOfAnalysis) AndAlso _
               GetConstructionDate_OR_InspectionDate(pTypeOfAnalysis) = eConstructionDate_InspectionDate.ConstructionDate
    End Function

    ''' <summary>
    ''' Every EPC is issued by an accredited assessor with a registration number
    ''' (basValidity.IsValid_C_REG_NUMBER checks its format).
    ''' </summary>
    Public Function IsCertifierRegistrationNumberAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPC(pTypeOfAnalysis)
    End Function

    Public Function IsCertifierAccreditationSchemeAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPC(pTypeOfAnalysis)
    End Function

    ''' <summary>
    ''' A scheme is supported when the schemes of the type's region list it.
    ''' </summary>
    Public Function IsCertifierAccreditationSchemeSupported(ByVal pTypeOfAnalysis As String, ByVal pAccreditationScheme As String) As Boolean
        Return PredefinedItemsCheckString(basDatabase.GetAccreditationSchemeNameList(pTypeOfAnalysis), pAccreditationScheme)
    End Function

    ''' <summary>
    ''' The certifier's status is asked for where the scheme supports it ([AS].AS_SECURITY_DEF).
    ''' </summary>
    Public Function IsCertifierStatusAvailable(ByVal pAccreditationScheme As String) As Boolean
        Return basDatabase.GetAccreditationSchemSecurityDef(pAccreditationScheme) = eCertifierAccreditationSchemeSecurityDef.Supported
    End Function

    Public Function IsCertifierQualificationsAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPCEnglandWalesNorthernIreland(pTypeOfAnalysis)
    End Function

    Public Function IsCertifierTradingNameAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPCEnglandWalesNorthernIreland(pTypeOfAnalysis)
    End Function

    Public Function IsCertifierTradingAddressAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPCEnglandWalesNorthernIreland(pTypeOfAnalysis)
    End Function

    Public Function IsCertifierTradingNumberAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPCEnglandWalesNorthernIreland(pTypeOfAnalysis)
    End Function

    Public Function IsCertifierEmailAddressAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPCEnglandWalesNorthernIreland(pTypeOfAnalysis)
    End Function

    Public Function IsCertifierAccredSchemeWebSiteAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPCEnglandWalesNorthernIreland(pTypeOfAnalysis)
    End Function

    Public Function IsInsuranceAvailabe(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPCEnglandWalesNorthernIreland(pTypeOfAnalysis)
    End Function

    ''' <summary>
    ''' The Scottish types write the section 6 keys instead of a stage, and the Irish building
    ''' regulations take no stage.
    ''' </summary>
    Public Function IsStageOfAnalysisAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        If pTypeOfAnalysis Is Nothing OrElse pTypeOfAnalysis = "" Then Return False
        If IsScottishBuildingRegulation(pTypeOfAnalysis) Then Return False
        If pTypeOfAnalysis = TYPE_OF_ANALYSIS_BR_IRELAND Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Irish addresses have a county, the others a city and a postcode.
    ''' </summary>
    Public Function IsAddressCityPostCodeAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return Not IsCalculationForIreland(pTypeOfAnalysis)
    End Function

    Public Function IsAddressCountyAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsCalculationForIreland(pTypeOfAnalysis)
    End Function

    Public Function IsGasAvailabilityAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsScottishBuildingRegulation(pTypeOfAnalysis)
    End Function

    Public Function IsS6RenewableMainAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsScottishBuildingRegulation(pTypeOfAnalysis)
    End Function

    ''' <summary>
    ''' EPC Scotland may quote the asset rating the building would have in England and Wales.
    ''' </summary>
    Public Function IsScotlandAssetRatingEnglandWalesAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return pTypeOfAnalysis = TYPE_OF_ANALYSIS_EPC_SCOTLAND
    End Function

    Public Function IsS_EPC_TYPE_Available(ByVal pTypeOfAnalysis As String) As Boolean
        Return pTypeOfAnalysis = TYPE_OF_ANALYSIS_EPC_SCOTLAND
    End Function

    Public Function IsSpecialConservationStatusAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPC(pTypeOfAnalysis) AndAlso GetRegionFromTypeOfAnalysis(pTypeOfAnalysis) = eRegion.England_Wales
    End Function

    ''' <summary>
    ''' Air conditioning inspections are reported with the EPCs of England, Wales and Northern
    ''' Ireland.
    ''' </summary>
    Public Function IsAirConditionAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPCEnglandWalesNorthernIreland(pTypeOfAnalysis)
    End Function

    ''' <summary>
    ''' Regular inspections apply to systems of more than 12 kW effective rated output. An output
    ''' that is not known is estimated in bands above that size, so the inspection applies.
    ''' </summary>
    Public Function IsAirConditionInspectionRelevant(ByVal pActualOutputUnknown As Boolean, ByVal pEstimatedOutput As String, ByVal pTotalEffectiveRatedOutput As Single) As Boolean
        If pActualOutputUnknown Then
            Return True
        End If
        Return pTotalEffectiveRatedOutput > 12.0!
    End Function

    Public Function IsBuildingShellAndCoreAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return GetRegionFromTypeOfAnalysis(pTypeOfAnalysis) = eRegion.England_Wales
    End Function

    ''' <summary>
    ''' The modular and portable building considerations belong to the building regulations of
    ''' England and Wales: an EPC offers them only with the additional regulations check.
    ''' </summary>
    Public Function IsBuildingSpecialConsiderationsModularOrPortableAvailable(ByVal pTypeOfAnalysis As String, ByVal pEPCAdditionalBuildingRegulationCheck As Boolean) As Boolean
        If GetRegionFromTypeOfAnalysis(pTypeOfAnalysis) <> eRegion.England_Wales Then Return False
        Return (Not IsEPC(pTypeOfAnalysis)) OrElse pEPCAdditionalBuildingRegulationCheck
    End Function

    Public Function IsThermalBridgesAccreditedDetailsAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return GetRegionFromTypeOfAnalysis(pTypeOfAnalysis) = eRegion.England_Wales
    End Function

    Public Function IsLeniCalcAvailable(ByVal pTypeOfAnalysis As String) As Boolean
        Return GetRegionFromTypeOfAnalysis(pTypeOfAnalysis) = eRegion.England_Wales
    End Function

    ''' <summary>
    ''' The chosen light type is written for the EPCs; otherwise the lighting is described by its
    ''' efficiency alone.
    ''' </summary>
    Public Function IsZoneLightTypeExported(ByVal pTypeOfAnalysis As String) As Boolean
        Return IsEPC(pTypeOfAnalysis)
    End Function

    ''' <summary>
    ''' The name of the certifier's registration number for the type of analysis.
    ''' </summary>
    Public Function C_REG_Number_Name(ByVal pTypeOfAnalysis As String) As String
        Select Case GetRegionFromTypeOfAnalysis(pTypeOfAnalysis)
            Case eRegion.Ireland
                Return "BER Assessor Number"
            Case eRegion.Scotland
                Return "Membership Number"
        End Select
        Return "Assessor Number"
    End Function

    ''' <summary>
    ''' The format basValidity.IsValid_C_REG_NUMBER accepts, as a hint for the user.
    ''' </summary>
    Public Function TEXT_C_REG_NUMBER_FORMAT(ByVal pTypeOfAnalysis As String) As String
        Dim sName As String = C_REG_Number_Name(pTypeOfAnalysis)
        Select Case pTypeOfAnalysis
            Case TYPE_OF_ANALYSIS_EPC_ENGLAND, TYPE_OF_ANALYSIS_EPC_NORTHERN_IRELAND, TYPE_OF_ANALYSIS_EPC_WALES
                Return "The " & sName & " consists of 4 capital letters (or '/' or '_') followed by 6 digits, e.g. ABCD123456."
            Case TYPE_OF_ANALYSIS_BER_IRELAND
                Return "The " & sName & " consists of 6 digits, e.g. 123456."
            Case TYPE_OF_ANALYSIS_EPC_SCOTLAND
                Return "The " & sName & " may contain letters, digits, '-' and '/'."
        End Select
        Return ""
    End Function

#End Region

#Region "Results"

    Public Function GetResultScreenMode(ByVal pTypeOfAnalysis As String) As eRESULT_SCREEN_MODE
        Select Case pTypeOfAnalysis
            Case TYPE_OF_ANALYSIS_EPC_ENGLAND
                Return eRESULT_SCREEN_MODE.EPC_ENGLAND
            Case TYPE_OF_ANALYSIS_EPC_WALES
                Return eRESULT_SCREEN_MODE.EPC_WALES
            Case TYPE_OF_ANALYSIS_EPC_SCOTLAND
                Return eRESULT_SCREEN_MODE.EPC_SCOTLAND
            Case TYPE_OF_ANALYSIS_EPC_NORTHERN_IRELAND
                Return eRESULT_SCREEN_MODE.EPC_NORTHERN_IRELAND
            Case TYPE_OF_ANALYSIS_BER_IRELAND
                Return eRESULT_SCREEN_MODE.EPC_IRELAND
            Case TYPE_OF_ANALYSIS_BR_IRELAND
                Return eRESULT_SCREEN_MODE.BUILDING_REGULATION_IRELAND
        End Select
        If IsCalculationForBRWales(pTypeOfAnalysis) Then Return eRESULT_SCREEN_MODE.BUILDING_REGULATION_WALES
        If IsCalculationForJersey(pTypeOfAnalysis) Then Return eRESULT_SCREEN_MODE.BBLJ
        Return eRESULT_SCREEN_MODE.BUILDING_REGULATION
    End Function

    ''' <summary>
    ''' pShort: the short code of the results history grid ("BR W", "EPC E" ...); otherwise the
    ''' name of the type of analysis.
    ''' </summary>
    Public Function TEXT_RESULT_SCREEN_MODE(ByVal pMode As eRESULT_SCREEN_MODE, ByVal pShort As Boolean) As String
        Select Case pMode
            Case eRESULT_SCREEN_MODE.BUILDING_REGULATION
                Return IIf(pShort, "BR", "Building Regulations")
            Case eRESULT_SCREEN_MODE.BUILDING_REGULATION_WALES
                Return IIf(pShort, "BR W", "Wales Building Regulations Part L 2014")
            Case eRESULT_SCREEN_MODE.BUILDING_REGULATION_IRELAND
                Return IIf(pShort, "BR I", TYPE_OF_ANALYSIS_BR_IRELAND)
            Case eRESULT_SCREEN_MODE.EPC_ENGLAND
                Return IIf(pShort, "EPC E", TYPE_OF_ANALYSIS_EPC_ENGLAND)
            Case eRESULT_SCREEN_MODE.EPC_WALES
                Return IIf(pShort, "EPC W", TYPE_OF_ANALYSIS_EPC_WALES)
            Case eRESULT_SCREEN_MODE.EPC_SCOTLAND
                Return IIf(pShort, "EPC S", TYPE_OF_ANALYSIS_EPC_SCOTLAND)
            Case eRESULT_SCREEN_MODE.EPC_NORTHERN_IRELAND
                Return IIf(pShort, "EPC NI", TYPE_OF_ANALYSIS_EPC_NORTHERN_IRELAND)
            Case eRESULT_SCREEN_MODE.EPC_IRELAND
                Return IIf(pShort, "BER", TYPE_OF_ANALYSIS_BER_IRELAND)
            Case eRESULT_SCREEN_MODE.BBLJ
                Return IIf(pShort, "BBLJ", TYPE_OF_ANALYSIS_BBL_JERSEY)
        End Select
        Return ""
    End Function

#End Region

#Region "Systems and zones"

    ''' <summary>
    ''' Fuel names read from an older project file, as the database spells them (leading and
    ''' trailing blanks removed).
    ''' </summary>
    Public Function CorrectFuelTypeName(ByVal pFuelTypeName As String) As String
        If pFuelTypeName Is Nothing Then Return ""
        Return Trim(pFuelTypeName)
    End Function

    ''' <summary>
    ''' A heat source or fuel type named "District heating" (in any letter case).
    ''' </summary>
    Public Function IsTextDistrictHeating(ByVal pText As String) As Boolean
        Return UCase(Trim("" & pText)) = "DISTRICT HEATING"
    End Function

    ''' <summary>
    ''' The flow regulation type applies to every demand-controlled ventilation.
    ''' </summary>
    Public Function IsZoneDemandContVentFlowRegTypeAvailable(ByVal pDemandContVentType As String) As Boolean
        If pDemandContVentType Is Nothing OrElse Trim(pDemandContVentType) = "" Then Return False
        Return pDemandContVentType <> "No demand-controlled ventilation"
    End Function

    ''' <summary>
    ''' Default parasitic power (W/m2) of the photoelectric lighting control: 0.57 for
    ''' addressable systems, 0.3 for stand alone sensors.
    ''' </summary>
    Public Function GetZoneLightParasPWDefaultValue(ByVal pPhotoelectricType As String) As Single
        If pPhotoelectricType = "Addressable systems" Then
            Return 0.57!
        End If
        Return 0.3!
    End Function

#End Region

#Region "Helpers"

    ''' <summary>
    ''' The folder offered first for the certifier's data files (XML).
    ''' </summary>
    Public Function GetInitialDirCommonDataCertifierData() As String
        Return System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), _
                                      System.IO.Path.Combine("PrireRel", "Carbon Checker"))
    End Function

    ''' <summary>
    ''' Disposes an object (where it can be disposed) and clears the reference.
    ''' </summary>
    Public Sub DestroyInstance(ByRef pObject As Object)
        If pObject Is Nothing Then Exit Sub
        If TypeOf pObject Is IDisposable Then
            CType(pObject, IDisposable).Dispose()
        End If
        pObject = Nothing
    End Sub

#End Region


End Module
