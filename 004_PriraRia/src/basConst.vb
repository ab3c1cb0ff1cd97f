Option Explicit On

''' <summary>
''' Program-wide constants, enumerations and the small helpers that tell which input applies to
''' which type of analysis. Enum values that the project file stores (through BinaryFormatter) or
''' that the database holds are fixed here; do not renumber them.
''' </summary>
Public Module basConst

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

End Module
