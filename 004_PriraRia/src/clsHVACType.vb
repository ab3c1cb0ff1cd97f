' Holds one building's HVAC system definition: its type, heat source, fuel, generator
' efficiencies, leakage, fan power, control options and bivalent data, all kept mostly as strings.
' Shared helpers map the two ID enums to display names and list the type names that are no longer
' supported. Deserialize reads fields in the exact order Serialize writes them and uses
' g_VersionNumber to rename, convert or default values from older files. Validate fills an error
' code list and a text log. The correction functions combine the stored values with per-type
' settings from basDatabase to produce heating, cooling and auxiliary energy factors.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Name and CleanUp are the two members tied to basRenaming.ICCBaseObject; every other member is
''' specific to this class.
''' </summary>
Friend Class clsHVACType
    Implements basRenaming.ICCBaseObject


    ''' <summary>
    ''' Values are numbered from 1 in declaration order, so Air distribution is 2 and Embedded
    ''' system is 18. After the gap noted below, numbering restarts at 23, so convectors is 24 and
    ''' Other local room heater unfanned is 34. Adding a member in the middle would shift every
    ''' later value.
    ''' </summary>
    Public Enum eHVACTypeID
        Central_heating_using_water_radiators = 1
        Central_heating_using_air_distribution
        Other_local_room_heater_fanned
        Fan_coil_systems
        Constant_volume_system_fixed_fresh_air_rate
        Constant_volume_system_variable_fresh_air_rate
        Single_duct_VAV
        Split_or_multi_split_system
        Split_or_multi_split_system_with_ventilation_NO_LONGER_SUPPORTED
        Variable_refrigerant_flow_NO_LONGER_SUPPORTED
        Chilled_ceilings_or_passive_chilled_beams_and_displacement_ventilation
        Active_chilled_beams
        Water_loop_heat_pump
        Induction_system
        Dual_duct_constant_volume
        Multizone_hot_deck_cold_deck
        Terminal_reheat_constant_volume
        embedded_system_NO_LONGER_SUPPORTED
        'missing id = 19
        'missing id = 20
        'missing id = 21
        'missing id = 22
        No_Heating_or_Cooling_NO_LONGER_SUPPORTED = 23
        ''' <summary>
        ''' Takes the value 24 because it follows the explicit 23 above.
        ''' </summary>
        Central_heating_using_water_convectors
        Central_heating_using_water_floor_heating
        Unflued_radiant_heater
        Flued_radiant_heater
        Multiburner_radiant_heaters
        Flued_forced_convection_air_heaters
        Unflued_forced_convection_air_heaters
        Dual_duct_VAV
        Indoor_packaged_cabinet_VAV
        Single_room_cooling_system
        Other_local_room_heater_unfanned
    End Enum

    ''' <summary>
    ''' Numbered from 1 in order, so District heating is 15 and CHP is 16. After the gap, Direct gas
    ''' firing is set to 22, so the two electric heat pumps become 23 and 24.
    ''' </summary>
    Public Enum eHVACHeatSourceID
        LTHW_boiler = 1
        MTHW_boiler
        HTHW_boiler
        Steam_boiler_hidden_by_now_NO_LONGER_SUPPORTED
        delete_now_NO_LONGER_SUPPORTED
        Air_heater
        Unflued_gas_warm_air_heater
        Unitary_radiant_heater
        Radiant_heater
        Unflued_radiant_heater
        Direct_or_storage_electric_heater
        Heat_pump_gas_oil_air_source
        Heat_pump_gas_oil_ground_or_water_source
        Room_heater
        District_heating
        CHP
        'missing id = 17
        'missing id = 18
        'missing id = 19
        'missing id = 20
        'missing id = 21
        Direct_gas_firing = 22
        ''' <summary>
        ''' Value 23, one past Direct_gas_firing.
        ''' </summary>
        Heat_pump_electric_air_source
        Heat_pump_electric_ground_or_water_source
    End Enum

    ''' <summary>
    ''' Maps each type ID to its display text through a Select Case. The texts are the same strings
    ''' stored in HVACType and compared in Deserialize and Validate, so a spelling change here
    ''' breaks those matches. Any value without a case, such as an ID cast from 20, falls through
    ''' and returns an empty string.
    ''' </summary>
    Public Shared Function GetHVACTypeName(ByVal pHVACTypeID As eHVACTypeID) As String
        Dim vHVACTypeName As String = ""

        Select Case pHVACTypeID
            Case eHVACTypeID.Central_heating_using_water_radiators
                vHVACTypeName = "Central heating using water: radiators"

            Case eHVACTypeID.Central_heating_using_air_distribution
                vHVACTypeName = "Central heating using air distribution"

            Case eHVACTypeID.Other_local_room_heater_fanned
                vHVACTypeName = "Other local room heater - fanned"

            Case eHVACTypeID.Fan_coil_systems
                vHVACTypeName = "Fan coil systems"

            Case eHVACTypeID.Constant_volume_system_fixed_fresh_air_rate
                vHVACTypeName = "Constant volume system (fixed fresh air rate)"

            Case eHVACTypeID.Constant_volume_system_variable_fresh_air_rate
                vHVACTypeName = "Constant volume system (variable fresh air rate)"

            Case eHVACTypeID.Single_duct_VAV
                vHVACTypeName = "Single-duct VAV"

            Case eHVACTypeID.Split_or_multi_split_system
                vHVACTypeName = "Split or multi-split system"

            ' The unsupported types keep their names here because
            ' GetNoLongerSupportedListHVACTypeNames builds its list from them.
            Case eHVACTypeID.Split_or_multi_split_system_with_ventilation_NO_LONGER_SUPPORTED
                vHVACTypeName = "Split or multi-split system with ventilation"

            Case eHVACTypeID.Variable_refrigerant_flow_NO_LONGER_SUPPORTED
                vHVACTypeName = "Variable refrigerant flow"

            Case eHVACTypeID.Chilled_ceilings_or_passive_chilled_beams_and_displacement_ventilation
                vHVACTypeName = "Chilled ceilings or passive chilled beams and displacement ventilation"

            Case eHVACTypeID.Active_chilled_beams
                vHVACTypeName = "Active chilled beams"

            Case eHVACTypeID.Water_loop_heat_pump
                vHVACTypeName = "Water loop heat pump"
            Case eHVACTypeID.Induction_system
                vHVACTypeName = "Induction system"
            Case eHVACTypeID.Dual_duct_constant_volume
                vHVACTypeName = "Dual duct (constant volume)"
            Case eHVACTypeID.Multizone_hot_deck_cold_deck
                vHVACTypeName = "Multizone (hot deck/cold deck)"
            Case eHVACTypeID.Terminal_reheat_constant_volume
                vHVACTypeName = "Terminal reheat (constant volume)"
            Case eHVACTypeID.embedded_system_NO_LONGER_SUPPORTED
                vHVACTypeName = "embedded system"
            Case eHVACTypeID.No_Heating_or_Cooling_NO_LONGER_SUPPORTED
                vHVACTypeName = "No Heating or Cooling"
            Case eHVACTypeID.Central_heating_using_water_convectors
                vHVACTypeName = "Central heating using water: convectors"

            Case eHVACTypeID.Central_heating_using_water_floor_heating
                vHVACTypeName = "Central heating using water: floor heating"

            Case eHVACTypeID.Unflued_radiant_heater
                vHVACTypeName = "Unflued radiant heater"

            Case eHVACTypeID.Flued_radiant_heater
                vHVACTypeName = "Flued radiant heater"

            Case eHVACTypeID.Multiburner_radiant_heaters
                vHVACTypeName = "Multiburner radiant heaters"

            Case eHVACTypeID.Flued_forced_convection_air_heaters
                vHVACTypeName = "Flued forced-convection air heaters"

            Case eHVACTypeID.Unflued_forced_convection_air_heaters
                vHVACTypeName = "Unflued forced-convection air heaters"

            Case eHVACTypeID.Dual_duct_VAV
                vHVACTypeName = "Dual-duct VAV"

            Case eHVACTypeID.Indoor_packaged_cabinet_VAV
                vHVACTypeName = "Indoor packaged cabinet (VAV)"

            Case eHVACTypeID.Single_room_cooling_system
                vHVACTypeName = "Single room cooling system"

            Case eHVACTypeID.Other_local_room_heater_unfanned
                vHVACTypeName = "Other local room heater - unfanned"
        End Select
        ' Empty when no case matched.
        Return vHVACTypeName
    End Function

    ''' <summary>
    ''' Same pattern as GetHVACTypeName but for heat source IDs; unmapped values return an empty
    ''' string.
    ''' </summary>
    Public Shared Function GetHVACHeatSourceName(ByVal pHVACHeatSourceID As eHVACHeatSourceID) As String
        Dim vHVACHeatSourceName As String = ""

        Select Case pHVACHeatSourceID
            Case eHVACHeatSourceID.LTHW_boiler
                vHVACHeatSourceName = "LTHW boiler"
            Case eHVACHeatSourceID.MTHW_boiler
                vHVACHeatSourceName = "MTHW boiler"
            Case eHVACHeatSourceID.HTHW_boiler
                vHVACHeatSourceName = "HTHW boiler"
            Case eHVACHeatSourceID.Steam_boiler_hidden_by_now_NO_LONGER_SUPPORTED
                vHVACHeatSourceName = "Steam boiler (hidden by now)"   'not used since 16 November 2009
            Case eHVACHeatSourceID.delete_now_NO_LONGER_SUPPORTED
                vHVACHeatSourceName = "delete now"
            Case eHVACHeatSourceID.Air_heater
                vHVACHeatSourceName = "Air heater"
            Case eHVACHeatSourceID.Unflued_gas_warm_air_heater
                vHVACHeatSourceName = "Unflued gas warm air heater"
            Case eHVACHeatSourceID.Unitary_radiant_heater
                vHVACHeatSourceName = "Unitary radiant heater"
            Case eHVACHeatSourceID.Radiant_heater
                vHVACHeatSourceName = "Radiant heater"
            Case eHVACHeatSourceID.Unflued_radiant_heater
                vHVACHeatSourceName = "Unflued radiant heater"
            Case eHVACHeatSourceID.Direct_or_storage_electric_heater
                vHVACHeatSourceName = "Direct or storage electric heater"
            Case eHVACHeatSourceID.Heat_pump_gas_oil_air_source
                vHVACHeatSourceName = "Heat pump (gas/oil): air source"
            Case eHVACHeatSourceID.Heat_pump_gas_oil_ground_or_water_source
                vHVACHeatSourceName = "Heat pump (gas/oil): ground or water source"
            Case eHVACHeatSourceID.Room_heater
                vHVACHeatSourceName = "Room heater"
            Case eHVACHeatSourceID.District_heating
                vHVACHeatSourceName = "District heating"
            Case eHVACHeatSourceID.CHP
                vHVACHeatSourceName = "CHP"
            Case eHVACHeatSourceID.Direct_gas_firing
                vHVACHeatSourceName = "Direct gas firing"
            Case eHVACHeatSourceID.Heat_pump_electric_air_source
                vHVACHeatSourceName = "Heat pump (electric): air source"
            Case eHVACHeatSourceID.Heat_pump_electric_ground_or_water_source
                vHVACHeatSourceName = "Heat pump (electric): ground or water source"
        End Select

        ' Empty when the ID has no case, for example any value from 17 to 21.
        Return vHVACHeatSourceName
    End Function

    ''' <summary>
    ''' Boxes the enum value into the ArrayList, so callers later cast items back with CType.
    ''' </summary>
    Private Shared Sub AddHVACTypeIDToList(ByVal pList As ArrayList, ByVal eHVACTypeID As eHVACTypeID)
        pList.Add(eHVACTypeID)
    End Sub

    ''' <summary>
    ''' Returns a fresh list of exactly four type IDs each time it is called, so callers may change
    ''' their copy.
    ''' </summary>
    Public Shared Function GetNoLongerSupportedListHVACTypeIDs() As ArrayList
        Dim vList As ArrayList = New ArrayList

        AddHVACTypeIDToList(vList, eHVACTypeID.No_Heating_or_Cooling_NO_LONGER_SUPPORTED)
        AddHVACTypeIDToList(vList, eHVACTypeID.embedded_system_NO_LONGER_SUPPORTED)
        AddHVACTypeIDToList(vList, eHVACTypeID.Split_or_multi_split_system_with_ventilation_NO_LONGER_SUPPORTED)
        AddHVACTypeIDToList(vList, eHVACTypeID.Variable_refrigerant_flow_NO_LONGER_SUPPORTED)

        Return vList
    End Function

    ''' <summary>
    ''' Turns the unsupported IDs into uppercase display names, for example "VARIABLE REFRIGERANT
    ''' FLOW". Deserialize compares UCase(m_sHVACType) against such a list, so comparisons ignore
    ''' letter case in stored files.
    ''' </summary>
    Public Shared Function GetNoLongerSupportedListHVACTypeNames() As ArrayList
        Dim vHVACTypeIDNoLongerSupportedList As ArrayList = clsHVACType.GetNoLongerSupportedListHVACTypeIDs
        Dim vHVACTypeNoLongerSuportedNameList As ArrayList = New ArrayList
        Dim vHVACTypeID As eHVACTypeID

        For i As Integer = 0 To vHVACTypeIDNoLongerSupportedList.Count - 1
            vHVACTypeID = CType(vHVACTypeIDNoLongerSupportedList.Item(i), eHVACTypeID)
            ' The inner call gives the display name, UCase folds case, and the char-array round
            ' trip builds a new String from it before it is added.
            vHVACTypeNoLongerSuportedNameList.Add(New String(CType(UCase(clsHVACType.GetHVACTypeName(vHVACTypeID)), Char())))
        Next

        Return vHVACTypeNoLongerSuportedNameList
    End Function

    ''' <summary>
    ''' Most numeric inputs are held as text and converted with SafeCSng when a calculation needs
    ''' them.
    ''' </summary>
    Private m_sName As String = ""
    Private m_sHVACType As String = ""
    Private m_bCHP_Used As Boolean
    Private m_sFuelType As String = ""
    Private m_sHeatRecSystem As String = ""
    ''' <summary>
    ''' CStr of the Single constant 0.0 gives "0", so a new object holds "0" for each user value and
    ''' "" for each default.
    ''' </summary>
    Private m_sHeatRecSEFF As String = CStr(DEFAULT_HEAT_REC_SEFF)
    Private m_sDefaultHeatRecSEFF As String = ""
    ''' <summary>
    ''' Each efficiency or energy input comes as a trio: the user value, the database default, and a
    ''' flag choosing which one the calculations and Validate use.
    ''' </summary>
    Private m_bUseDefaultHeatRecSEFF As Boolean = True
    Private m_sAuxEnergy As String = CStr(DEFAULT_AUX_ENERGY)
    Private m_sDefaultAuxEnergy As String = ""
    Private m_bUseDefaultAuxEnergy As Boolean = True
    Private m_bHeatRecVariableEfficiency As Boolean = False
    Private m_sHeatSource As String = ""
    Private m_sCOOL_GEN_EER As String = CStr(DEFAULT_COOL_EER)
    Private m_sCOOL_GEN_EER_Default As String = ""
    Private m_bCOOL_GEN_EER_UseDefault As Boolean = True
    Private m_sHEAT_GEN_SEFF As String = CStr(DEFAULT_HEAT_SSEFF)
    Private m_sHEAT_GEN_SEFF_Default As String = ""
    Private m_bHEAT_GEN_SEFF_UseDefault As Boolean = True
    Private m_sCOOL_GEN_SEER As String = CStr(DEFAULT_COOL_SSEER)
    Private m_sCOOL_GEN_SEER_Default As String = ""
    Private m_bCOOL_GEN_SEER_UseDefault As Boolean = True
    Private m_sRadiantEfficiency As String = CStr(DEFAULT_RADIANT_EFFICIENCY)
    Private m_sDefaultRadiantEfficiency As String = ""
    Private m_bUseDefaultRadiantEfficiency As Boolean = True
    Private m_sHeatingECAs As String = ""
    Private m_sCoolingECAs As String = ""
    ''' <summary>
    ''' 0 means nothing chosen; Repair_HVAC_District_Heating_HEAT_GEN_SEFF_Default_GetFromDB then
    ''' tells the database the period is not selected.
    ''' </summary>
    Private m_DuringOrAfter1998 As Integer = 0 '1 = before 1998, 2 = after 1998
    Private m_sPackChillerType As String = ""
    Private m_sPackChillerkW As String = ""
    Private m_sCoolingFuelType As String = ""
    Private m_bDefaultDuctworkLeakage As Boolean = True
    Private m_sDuctworkLeakage As String = "Tested but not achieving Class A"
    Private m_bDefaultAHULeakage As Boolean = True
    Private m_sAHULeakage As String = "Class Worse than L3"
    Private m_bDefaultSFP As Boolean = True
    ''' <summary>
    ''' Used only when m_bDefaultSFP is False; otherwise the correction functions take the SFP from
    ''' basDatabase.GetDefaultSFP.
    ''' </summary>
    Private m_SFP As Single = 2.2F
    Private m_bUsesMetering As Boolean = False
    Private m_bMandT As Boolean = False
    Private m_bCentralTimeControl As Boolean = False
    Private m_bRoomTimeControl As Boolean = False
    Private m_bRoomTempControl As Boolean = False
    Private m_bOptimumStart As Boolean = False
    Private m_bWeatherCompensationControl As Boolean = False
    Private m_bMixedMode_Used As Boolean = False

    Private m_sVariableSpeedPumpUsedOption As String = "NO"
    Private m_sVariableSpeedPumpType As String = "With differential sensor across pump"

    ''' <summary>
    ''' Public and also exposed through HVACBivalentData; Deserialize replaces the instance, so an
    ''' outside reference held from before a load no longer points to the live data.
    ''' </summary>
    Public m_HVACBivalentData As clsHVACBivalentData = New clsHVACBivalentData
    ''' <summary>
    ''' Error codes and their text log are rebuilt by each call to Validate and filled through
    ''' HandleError.
    ''' </summary>
    Private m_ErrorCodeList As ArrayList = New ArrayList
    Private m_ErrorCodeLogStringBuilder As New System.Text.StringBuilder

    ''' <summary>
    ''' Each new object takes the next ID at construction; Deserialize overwrites it for files of
    ''' version 4 or later.
    ''' </summary>
    Private m_UniqueID As Integer = UNIQUEID_GetNext_HVAC()

    ''' <summary>
    ''' The empty default type is what Deserialize writes when a stored type is no longer supported.
    ''' </summary>
    Private Const DEFAULT_HVAC_TYPE As String = ""
    Private Const DEFAULT_FUEL_TYPE As String = ""
    Private Const DEFAULT_HEAT_REC_SYSTEM As String = ""
    Private Const DEFAULT_HEAT_SOURCE As String = ""
    Private Const DEFAULT_COOL_SSEER As Single = 0.0
    Private Const DEFAULT_COOL_EER As Single = 0.0
    Private Const DEFAULT_HEAT_SSEFF As Single = 0.0
    Private Const DEFAULT_RADIANT_EFFICIENCY As Single = 0.0
    Private Const DEFAULT_AUX_ENERGY As Single = 0.0
    Private Const DEFAULT_PACK_CHILLER_TYPE As String = ""
    Private Const DEFAULT_PACK_CHILLER_kW As String = ""
    Private Const DEFAULT_ECAS As String = ""
    Private Const DEFAULT_COOLING_FUEL_TYPE As String = ""
    Private Const DEFAULT_HEAT_REC_SEFF As Single = 0.0
    Private Const DEFAULT_AUX_ENERGY_VENT As Single = 0.0


    ''' <summary>
    ''' Deserialize writes "NO", "LTHW" or "BOTH" here when converting older files; newer files
    ''' store the text directly.
    ''' </summary>
    Public Property VariableSpeedPumpUsedOption() As String
        Get
            Return m_sVariableSpeedPumpUsedOption
        End Get
        Set(ByVal Value As String)
            m_sVariableSpeedPumpUsedOption = Value
        End Set
    End Property

    Public Property VariableSpeedPumpType() As String
        Get
            Return m_sVariableSpeedPumpType
        End Get
        Set(ByVal Value As String)
            m_sVariableSpeedPumpType = Value
        End Set
    End Property

    ''' <summary>
    ''' The NONE assignment is replaced at once by the database answer for the current HVACType, so
    ''' every read queries basDatabase.
    ''' </summary>
    Public ReadOnly Property VariableSpeedPumpAllowedType() As eHVACVariableSpeedPumpAllowedType
        Get
            VariableSpeedPumpAllowedType = eHVACVariableSpeedPumpAllowedType.NONE

            VariableSpeedPumpAllowedType = basDatabase.GetHVACVariableSpeedPumpsAllowedType(Me.HVACType)

            Return VariableSpeedPumpAllowedType
        End Get
    End Property

    ''' <summary>
    ''' Deserialize replaces the instance, so read this property again after loading.
    ''' </summary>
    Public Property HVACBivalentData() As clsHVACBivalentData
        Get
            Return m_HVACBivalentData
        End Get
        Set(ByVal Value As clsHVACBivalentData)
            m_HVACBivalentData = Value
        End Set
    End Property

    Public Property CoolingFuelType() As String
        Get
            Return m_sCoolingFuelType
        End Get
        Set(ByVal Value As String)
            m_sCoolingFuelType = Value
        End Set
    End Property

    Public Property CentralTimeControl() As Boolean
        Get
            Return m_bCentralTimeControl
        End Get
        Set(ByVal Value As Boolean)
            m_bCentralTimeControl = Value
        End Set
    End Property

    Public Property RoomTimeControl() As Boolean
        Get
            Return m_bRoomTimeControl
        End Get
        Set(ByVal Value As Boolean)
            m_bRoomTimeControl = Value
        End Set
    End Property

    Public Property RoomTempControl() As Boolean
        Get
            Return m_bRoomTempControl
        End Get
        Set(ByVal Value As Boolean)
            m_bRoomTempControl = Value
        End Set
    End Property

    Public Property OptimumStart() As Boolean
        Get
            Return m_bOptimumStart
        End Get
        Set(ByVal Value As Boolean)
            m_bOptimumStart = Value
        End Set
    End Property

    Public Property WeatherCompensationControl() As Boolean
        Get
            Return m_bWeatherCompensationControl
        End Get
        Set(ByVal Value As Boolean)
            m_bWeatherCompensationControl = Value
        End Set
    End Property

    Public Property MixedMode_Used() As Boolean
        Get
            Return m_bMixedMode_Used
        End Get
        Set(ByVal Value As Boolean)
            m_bMixedMode_Used = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the field m_sHVACType directly and asks basDatabase on each access.
    ''' </summary>
    Public ReadOnly Property MixedMode_Available() As Boolean
        Get
            Dim vMixedMode_Available As Boolean = False
            vMixedMode_Available = basDatabase.IsHVACMixedModeAllowed(m_sHVACType)
            Return vMixedMode_Available
        End Get
    End Property

    ''' <summary>
    ''' VB And evaluates both sides, so the database query runs even when MixedMode_Used is False.
    ''' </summary>
    Public ReadOnly Property MixedMode_Used_AND_Available() As Boolean
        Get
            Dim vMixedMode_Used_AND_Available As Boolean = False
            vMixedMode_Used_AND_Available = MixedMode_Used And MixedMode_Available
            Return vMixedMode_Used_AND_Available
        End Get
    End Property

    Public Property COOL_GEN_EER() As String
        Get
            Return m_sCOOL_GEN_EER
        End Get
        Set(ByVal Value As String)
            m_sCOOL_GEN_EER = Value
        End Set
    End Property

    Public Property COOL_GEN_EER_Default() As String
        Get
            Return m_sCOOL_GEN_EER_Default
        End Get
        Set(ByVal Value As String)
            m_sCOOL_GEN_EER_Default = Value
        End Set
    End Property

    Public Property COOL_GEN_EER_UseDefault() As Boolean
        Get
            Return m_bCOOL_GEN_EER_UseDefault
        End Get
        Set(ByVal Value As Boolean)
            m_bCOOL_GEN_EER_UseDefault = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list, so its contents change at the next Validate call.
    ''' </summary>
    Public ReadOnly Property ErrorCodeList() As ArrayList
        Get
            Return m_ErrorCodeList
        End Get
    End Property

    ''' <summary>
    ''' The log is empty until Validate records an error.
    ''' </summary>
    Public ReadOnly Property ErrorCodeLog() As String
        Get
            Dim vErrorCodeLogString As String = m_ErrorCodeLogStringBuilder.ToString
            Return vErrorCodeLogString
        End Get
    End Property

    ''' <summary>
    ''' Public setter lets callers, such as cloning or loading code, impose an ID other than the one
    ''' drawn at construction.
    ''' </summary>
    Public Property UniqueID() As Integer
        Get
            Return m_UniqueID
        End Get
        Set(ByVal Value As Integer)
            m_UniqueID = Value
        End Set
    End Property

    Public Property DefaultDuctworkLeakage() As Boolean
        Get
            Return m_bDefaultDuctworkLeakage
        End Get
        Set(ByVal Value As Boolean)
            m_bDefaultDuctworkLeakage = Value
        End Set
    End Property

    Public Property DuctworkLeakage() As String
        Get
            Return m_sDuctworkLeakage
        End Get
        Set(ByVal Value As String)
            m_sDuctworkLeakage = Value
        End Set
    End Property

    Public Property DefaultAHULeakage() As Boolean
        Get
            Return m_bDefaultAHULeakage
        End Get
        Set(ByVal Value As Boolean)
            m_bDefaultAHULeakage = Value
        End Set
    End Property

    Public Property AHULeakage() As String
        Get
            Return m_sAHULeakage
        End Get
        Set(ByVal Value As String)
            m_sAHULeakage = Value
        End Set
    End Property

    Public Property DefaultSFP() As Boolean
        Get
            Return m_bDefaultSFP
        End Get
        Set(ByVal Value As Boolean)
            m_bDefaultSFP = Value
        End Set
    End Property

    ''' <summary>
    ''' Only read when DefaultSFP is False.
    ''' </summary>
    Public Property SFP() As Single
        Get
            Return m_SFP
        End Get
        Set(ByVal Value As Single)
            m_SFP = Value
        End Set
    End Property

    Public Property HeatingECAs() As String
        Get
            Return m_sHeatingECAs
        End Get
        Set(ByVal Value As String)
            m_sHeatingECAs = Value
        End Set
    End Property

    Public Property CoolingECAs() As String
        Get
            Return m_sCoolingECAs
        End Get
        Set(ByVal Value As String)
            m_sCoolingECAs = Value
        End Set
    End Property

    Public Property Name() As String Implements basRenaming.ICCBaseObject.Name
        Get
            Return m_sName
        End Get
        Set(ByVal Value As String)
            m_sName = Value
        End Set
    End Property
    Public Property HVACType() As String
        Get
            Return m_sHVACType
        End Get
        Set(ByVal Value As String)
            m_sHVACType = Value
        End Set
    End Property
    Public Property HEAT_GEN_SEFF_UseDefault() As Boolean
        Get
            Return m_bHEAT_GEN_SEFF_UseDefault
        End Get
        Set(ByVal Value As Boolean)
            m_bHEAT_GEN_SEFF_UseDefault = Value
        End Set
    End Property
    Public Property UseDefaultHeatRecSEFF() As Boolean
        Get
            Return m_bUseDefaultHeatRecSEFF
        End Get
        Set(ByVal Value As Boolean)
            m_bUseDefaultHeatRecSEFF = Value
        End Set
    End Property
    Public Property UseDefaultAuxEnergy() As Boolean
        Get
            Return m_bUseDefaultAuxEnergy
        End Get
        Set(ByVal Value As Boolean)
            m_bUseDefaultAuxEnergy = Value
        End Set
    End Property
    Public Property UseDefaultRadiantEfficiency() As Boolean
        Get
            Return m_bUseDefaultRadiantEfficiency
        End Get
        Set(ByVal Value As Boolean)
            m_bUseDefaultRadiantEfficiency = Value
        End Set
    End Property
    Public Property COOL_GEN_SEER_UseDefault() As Boolean
        Get
            Return m_bCOOL_GEN_SEER_UseDefault
        End Get
        Set(ByVal Value As Boolean)
            m_bCOOL_GEN_SEER_UseDefault = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds 0, 1 or 2 according to the field comment above; no range check is made.
    ''' </summary>
    Public Property DuringOrAfter1998() As Integer
        Get
            Return m_DuringOrAfter1998
        End Get
        Set(ByVal Value As Integer)
            m_DuringOrAfter1998 = Value
        End Set
    End Property
    Public Property CHP_Used() As Boolean
        Get
            Return m_bCHP_Used
        End Get
        Set(ByVal Value As Boolean)
            m_bCHP_Used = Value
        End Set
    End Property
    ''' <summary>
    ''' Asks basDatabase whether the current HVACType allows CHP; the result is not cached.
    ''' </summary>
    Public ReadOnly Property CHP_Available() As Boolean
        Get
            Dim vCHP_Available As Boolean = False
            vCHP_Available = basDatabase.IsCHPAvailableForHVACType(Me.HVACType)
            CHP_Available = vCHP_Available
        End Get
    End Property
    ''' <summary>
    ''' Both operands are evaluated, so the CHP database check runs even when CHP_Used is False.
    ''' </summary>
    Public ReadOnly Property CHP_Used_AND_Available() As Boolean
        Get
            Dim vCHP_Used_AND_Available As Boolean = CHP_Used And CHP_Available
            CHP_Used_AND_Available = vCHP_Used_AND_Available
        End Get
    End Property
    Public Property PackChillerType() As String
        Get
            Return m_sPackChillerType
        End Get
        Set(ByVal Value As String)
            m_sPackChillerType = Value
        End Set
    End Property
    Public Property PackChillerkW() As String
        Get
            Return m_sPackChillerkW
        End Get
        Set(ByVal Value As String)
            m_sPackChillerkW = Value
        End Set
    End Property
    Public Property FuelType() As String
        Get
            Return m_sFuelType
        End Get
        Set(ByVal Value As String)
            m_sFuelType = Value
        End Set
    End Property
    Public Property HeatRecSystem() As String
        Get
            Return m_sHeatRecSystem
        End Get
        Set(ByVal Value As String)
            m_sHeatRecSystem = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored and serialized only from version 53 on.
    ''' </summary>
    Public Property HeatRecVariableEfficiency() As Boolean
        Get
            HeatRecVariableEfficiency = m_bHeatRecVariableEfficiency
        End Get
        Set(ByVal Value As Boolean)
            m_bHeatRecVariableEfficiency = Value
        End Set
    End Property

    Public Property HeatRecSEFF() As String
        Get
            Return m_sHeatRecSEFF
        End Get
        Set(ByVal Value As String)
            m_sHeatRecSEFF = Value
        End Set
    End Property
    Public Property DefaultHeatRecSEFF() As String
        Get
            Return m_sDefaultHeatRecSEFF
        End Get
        Set(ByVal Value As String)
            m_sDefaultHeatRecSEFF = Value
        End Set
    End Property
    Public Property AuxEnergy() As String
        Get
            Return m_sAuxEnergy
        End Get
        Set(ByVal Value As String)
            m_sAuxEnergy = Value
        End Set
    End Property
    Public Property DefaultAuxEnergy() As String
        Get
            Return m_sDefaultAuxEnergy
        End Get
        Set(ByVal Value As String)
            m_sDefaultAuxEnergy = Value
        End Set
    End Property
    Public Property HeatSource() As String
        Get
            Return m_sHeatSource
        End Get
        Set(ByVal Value As String)
            m_sHeatSource = Value
        End Set
    End Property
    Public Property COOL_GEN_SEER() As String
        Get
            Return m_sCOOL_GEN_SEER
        End Get
        Set(ByVal Value As String)
            m_sCOOL_GEN_SEER = Value
        End Set
    End Property
    Public Property HEAT_GEN_SEFF() As String
        Get
            Return m_sHEAT_GEN_SEFF
        End Get
        Set(ByVal Value As String)
            m_sHEAT_GEN_SEFF = Value
        End Set
    End Property
    Public Property RadiantEfficiency() As String
        Get
            Return m_sRadiantEfficiency
        End Get
        Set(ByVal Value As String)
            m_sRadiantEfficiency = Value
        End Set
    End Property
    Public Property HEAT_GEN_SEFF_Default() As String
        Get
            Return m_sHEAT_GEN_SEFF_Default
        End Get
        Set(ByVal Value As String)
            m_sHEAT_GEN_SEFF_Default = Value
        End Set
    End Property

    ''' <summary>
    ''' Asks the database for the default heating seasonal efficiency of the current type, heat
    ''' source and selections, and returns 1 whenever that is not possible. It does not store the
    ''' result; callers decide what to do with it.
    ''' </summary>
    Public Function Repair_HVAC_District_Heating_HEAT_GEN_SEFF_Default_GetFromDB() As Single
        Dim vRepairHVACDistrictHeating As Single = 1

        ' Quits at the first error; as a side effect it rebuilds ErrorCodeList and ErrorCodeLog.
        Dim vValidation As Boolean = Validate(True)

        If vValidation = True Then
            Dim vHVACTypeLocal As String = Me.HVACType
            Dim vSystemIDLocal As String = Me.HeatSource
            Dim vPackChillerTypeLocal As String = Me.PackChillerType
            Dim vPackChillerkWLocal As String = Me.PackChillerkW
            Dim vHeatingECAsLocal As String = Me.HeatingECAs
            Dim vDuringOrAfter1998Local As Integer = Me.DuringOrAfter1998

            Dim vTypeForDBLocal As String = ""
            Dim vkWForDBLocal As String = ""
            Dim vECAsForDBLocal As String = ""

            ' Each optional selection is sent as a flag plus a value, and the value stays empty
            ' when not chosen. For example, PackChillerType "" gives flag False and type "", while
            ' a chosen kW band gives flag True with that text.
            Dim vTypeIsSelectedLocal As Boolean = (vPackChillerTypeLocal <> "")
            Dim vkWIsSelectedLocal As Boolean = (vPackChillerkWLocal <> "")
            Dim vECAIsSelectedLocal As Boolean = (vHeatingECAsLocal <> "")
            Dim vDuringOrAfter1998IsSelectedLocal As Boolean = (vDuringOrAfter1998Local <> 0)

            If vTypeIsSelectedLocal Then vTypeForDBLocal = vPackChillerTypeLocal
            If vkWIsSelectedLocal Then vkWForDBLocal = vPackChillerkWLocal
            If vECAIsSelectedLocal Then vECAsForDBLocal = vHeatingECAsLocal

            Dim vDuringOrAfter1998ForDBLocal As String = ""
            ' A period of 2 is sent as "2"; 0 sends an empty string with the flag False.
            If vDuringOrAfter1998IsSelectedLocal Then vDuringOrAfter1998ForDBLocal = CStr(vDuringOrAfter1998Local)

            ' Any exception from the lookup falls back to 1 instead of propagating.
            Try
                vRepairHVACDistrictHeating = basDatabase.GetDefaultHeatingSEValueFromDatabase(vHVACTypeLocal, _
                                                                                              vSystemIDLocal, _
                                                                                              vTypeIsSelectedLocal, _
                                                                                              vkWIsSelectedLocal, _
                                                                                              vECAIsSelectedLocal, _
                                                                                              vDuringOrAfter1998IsSelectedLocal, _
                                                                                              vTypeForDBLocal, _
                                                                                              vkWForDBLocal, _
                                                                                              vECAsForDBLocal, _
                                                                                              vDuringOrAfter1998ForDBLocal)
            Catch e As Exception
                ' Same fallback value as the invalid-object branch.
                vRepairHVACDistrictHeating = 1
                Exit Try
            End Try
        Else
            vRepairHVACDistrictHeating = 1
        End If

        Return vRepairHVACDistrictHeating
    End Function

    Public Property DefaultRadiantEfficiency() As String
        Get
            Return m_sDefaultRadiantEfficiency
        End Get
        Set(ByVal Value As String)
            m_sDefaultRadiantEfficiency = Value
        End Set
    End Property
    Public Property COOL_GEN_SEER_Default() As String
        Get
            Return m_sCOOL_GEN_SEER_Default
        End Get
        Set(ByVal Value As String)
            m_sCOOL_GEN_SEER_Default = Value
        End Set
    End Property
    Public Property UsesMetering() As Boolean
        Get
            Return m_bUsesMetering
        End Get
        Set(ByVal Value As Boolean)
            m_bUsesMetering = Value
        End Set
    End Property
    Public Property MandT() As Boolean
        Get
            Return m_bMandT
        End Get
        Set(ByVal Value As Boolean)
            m_bMandT = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes each field as its own formatter record. Deserialize reads them back one by one in the
    ''' same order, so any new field must be appended in both methods at the same position, with a
    ''' version gate on the reading side.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)
        formatter.Serialize(stream, Me.m_sName)
        formatter.Serialize(stream, Me.m_sHVACType)
        formatter.Serialize(stream, Me.m_bCHP_Used)
        formatter.Serialize(stream, Me.m_sFuelType)
        formatter.Serialize(stream, Me.m_sHeatRecSystem)
        formatter.Serialize(stream, Me.m_sHeatRecSEFF)
        formatter.Serialize(stream, Me.m_sDefaultHeatRecSEFF)
        formatter.Serialize(stream, Me.m_bUseDefaultHeatRecSEFF)
        formatter.Serialize(stream, Me.m_sAuxEnergy)
        formatter.Serialize(stream, Me.m_sDefaultAuxEnergy)
        formatter.Serialize(stream, Me.m_bUseDefaultAuxEnergy)
        formatter.Serialize(stream, Me.m_sHeatSource)
        formatter.Serialize(stream, Me.m_sCOOL_GEN_SEER)
        formatter.Serialize(stream, Me.m_sHEAT_GEN_SEFF)
        formatter.Serialize(stream, Me.m_sHEAT_GEN_SEFF_Default)
        formatter.Serialize(stream, Me.m_sCOOL_GEN_SEER_Default)
        formatter.Serialize(stream, m_bHEAT_GEN_SEFF_UseDefault)
        formatter.Serialize(stream, m_bCOOL_GEN_SEER_UseDefault)

        'Start save COOL_GEN_EER elements
        formatter.Serialize(stream, Me.m_sCOOL_GEN_EER)
        formatter.Serialize(stream, Me.m_sCOOL_GEN_EER_Default)
        formatter.Serialize(stream, m_bCOOL_GEN_EER_UseDefault)
        'End save COOL_GEN_EER elements

        formatter.Serialize(stream, Me.m_bUseDefaultRadiantEfficiency)
        formatter.Serialize(stream, Me.m_sDefaultRadiantEfficiency)
        formatter.Serialize(stream, Me.m_sRadiantEfficiency)
        formatter.Serialize(stream, Me.m_sHeatingECAs)
        formatter.Serialize(stream, Me.m_sCoolingECAs)
        formatter.Serialize(stream, Me.m_DuringOrAfter1998)
        formatter.Serialize(stream, Me.m_sPackChillerType)
        formatter.Serialize(stream, Me.m_sPackChillerkW)
        formatter.Serialize(stream, Me.m_bDefaultDuctworkLeakage)
        formatter.Serialize(stream, Me.m_sDuctworkLeakage)
        formatter.Serialize(stream, Me.m_bDefaultAHULeakage)
        formatter.Serialize(stream, Me.m_sAHULeakage)
        formatter.Serialize(stream, Me.m_bDefaultSFP)
        formatter.Serialize(stream, Me.m_SFP)
        formatter.Serialize(stream, Me.m_bUsesMetering)
        formatter.Serialize(stream, Me.m_bMandT)
        formatter.Serialize(stream, Me.m_bCentralTimeControl)
        formatter.Serialize(stream, Me.m_bRoomTimeControl)
        formatter.Serialize(stream, Me.m_bRoomTempControl)
        formatter.Serialize(stream, Me.m_bOptimumStart)
        formatter.Serialize(stream, Me.m_bWeatherCompensationControl)
        formatter.Serialize(stream, Me.m_bMixedMode_Used)
        formatter.Serialize(stream, Me.m_UniqueID)
        formatter.Serialize(stream, Me.m_sVariableSpeedPumpUsedOption)
        formatter.Serialize(stream, Me.m_sVariableSpeedPumpType)
        formatter.Serialize(stream, Me.m_sCoolingFuelType)
        ' Bivalent data writes its own records in the middle of this sequence, so the final
        ' Boolean must be read after it.
        m_HVACBivalentData.Serialize(formatter, stream)

        ' Read back only when g_VersionNumber is 53 or more.
        formatter.Serialize(stream, Me.m_bHeatRecVariableEfficiency)
    End Sub

    ''' <summary>
    ''' Reads the records written by Serialize, gating each on g_VersionNumber, the version of the
    ''' file being read, and renaming or converting legacy values on the way. The three optional
    ''' collections collect unsupported HVAC types across all objects being loaded. When any of them
    ''' is Nothing, that step is skipped and the stored type is kept.
    ''' </summary>
    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream, _
                           ByVal pHVACTypeNoLongerSupportedNames As ArrayList, _
                           ByVal pHVACTypeNoLongerSupportedHashtable As Hashtable, _
                           ByVal pHVACTypeNoLongerSupportedList As ArrayList)
        Dim vTemp As String
        Dim vOverHeating34 As Boolean
        Dim vTempString As String = ""

        ' Name is read first because the unsupported-type step below records it.
        m_sName = CStr(formatter.Deserialize(stream))

        m_sHVACType = CStr(formatter.Deserialize(stream))

        ' Version 1 files carry the misspelled "fesh" in two type names, which are corrected
        ' before any name comparison.
        If (g_VersionNumber = 1) Then
            If m_sHVACType = "Constant volume system (fixed fesh air rate)" Then
                m_sHVACType = "Constant volume system (fixed fresh air rate)"
            ElseIf m_sHVACType = "Constant volume system (variable fesh air rate)" Then
                m_sHVACType = "Constant volume system (variable fresh air rate)"
            End If
        End If

        ' All three collections have to be supplied; the names list holds uppercase names, as
        ' built by GetNoLongerSupportedListHVACTypeNames.
        If (Not pHVACTypeNoLongerSupportedNames Is Nothing And Not pHVACTypeNoLongerSupportedHashtable Is Nothing And Not pHVACTypeNoLongerSupportedList Is Nothing) Then
            ' When the uppercase name matches, one info object per type name is created and
            ' shared. The hashtable gives lookup by name and the list keeps the order of first
            ' appearance.
            If pHVACTypeNoLongerSupportedNames.Contains(UCase(m_sHVACType)) Then
                Dim vHVACTypeNoLongerSupportedInfo As clsHVACTypeNoLongerSupportedInfo
                If Not pHVACTypeNoLongerSupportedHashtable.ContainsKey(UCase(m_sHVACType)) Then
                    vHVACTypeNoLongerSupportedInfo = New clsHVACTypeNoLongerSupportedInfo(m_sHVACType)
                    pHVACTypeNoLongerSupportedHashtable.Add(UCase(m_sHVACType), vHVACTypeNoLongerSupportedInfo)
                    pHVACTypeNoLongerSupportedList.Add(vHVACTypeNoLongerSupportedInfo)
                Else
                    vHVACTypeNoLongerSupportedInfo = CType(pHVACTypeNoLongerSupportedHashtable.Item(UCase(m_sHVACType)), clsHVACTypeNoLongerSupportedInfo)
                End If
                ' The object's own name is added to that type's info, and then the type is cleared
                ' to "", so Validate later reports HVAC_TYPE_NOT_SELECTED.
                vHVACTypeNoLongerSupportedInfo.AddHVACTypeCarbonChecker(m_sName)
                m_sHVACType = DEFAULT_HVAC_TYPE
            End If
        End If

        ' Pre-version 4 names are mapped to their current texts; this runs after the unsupported
        ' check, so only names not cleared above are renamed.
        If g_VersionNumber < 4 Then
            If m_sHVACType = "Other local room heater" Then
                m_sHVACType = "Other local room heater - fanned"
            End If
            If m_sHVACType = "Split or multi-split system with natural ventilation" Then
                m_sHVACType = "Split or multi-split system"
            End If
        End If

        ' The fuel type passes through CorrectFuelTypeName before being stored; the heat pump
        ' renaming below compares against the corrected value.
        m_bCHP_Used = CBool(formatter.Deserialize(stream))
        vTemp = CStr(formatter.Deserialize(stream))
        m_sFuelType = CorrectFuelTypeName(vTemp)

        m_sHeatRecSystem = CStr(formatter.Deserialize(stream))

        ' These six records exist only from version 3 on; older files leave the field initializers
        ' in place ("0", "" and True).
        If g_VersionNumber > 2 Then
            vTempString = CStr(formatter.Deserialize(stream))
            m_sHeatRecSEFF = CorrectDecimalSepInString(vTempString)

            vTempString = CStr(formatter.Deserialize(stream))
            m_sDefaultHeatRecSEFF = CorrectDecimalSepInString(vTempString)

            m_bUseDefaultHeatRecSEFF = CBool(formatter.Deserialize(stream))

            vTempString = CStr(formatter.Deserialize(stream))
            m_sAuxEnergy = CorrectDecimalSepInString(vTempString)

            vTempString = CStr(formatter.Deserialize(stream))
            m_sDefaultAuxEnergy = CorrectDecimalSepInString(vTempString)

            m_bUseDefaultAuxEnergy = CBool(formatter.Deserialize(stream))
        End If

        ' Version 1 files hold one extra string before the heat source; it is read into vTemp and
        ' discarded to keep the stream aligned.
        If g_VersionNumber = 1 Then vTemp = CStr(formatter.Deserialize(stream))
        m_sHeatSource = CStr(formatter.Deserialize(stream))

        ' vOverHeating34 marks a legacy heat pump so its default seasonal efficiency can be
        ' cleared further down.
        vOverHeating34 = False

        ' Before version 28 the heat pump names carried no fuel; they become the gas/oil variants
        ' and are flagged. Names not listed stay unchanged.
        If g_VersionNumber < 28 Then
            vTemp = m_sHeatSource

            Select Case vTemp
                Case "LTHW boiler"
                    m_sHeatSource = "LTHW boiler"
                    vOverHeating34 = False
                Case "MTHW boiler"
                    m_sHeatSource = "MTHW boiler"
                    vOverHeating34 = False
                Case "HTHW boiler"
                    m_sHeatSource = "HTHW boiler"
                    vOverHeating34 = False
                Case "Air heater"
                    m_sHeatSource = "Air heater"
                    vOverHeating34 = False
                Case "Unflued gas warm air heater"
                    m_sHeatSource = "Unflued gas warm air heater"
                    vOverHeating34 = False
                Case "Unitary radiant heater"
                    m_sHeatSource = "Unitary radiant heater"
                    vOverHeating34 = False
                Case "Radiant heater"
                    m_sHeatSource = "Radiant heater"
                    vOverHeating34 = False
                Case "Unflued radiant heater"
                    m_sHeatSource = "Unflued radiant heater"
                    vOverHeating34 = False
                Case "Direct or storage electric heater"
                    m_sHeatSource = "Direct or storage electric heater"
                    vOverHeating34 = False
                Case "Heat pump: air source"
                    m_sHeatSource = "Heat pump (gas/oil): air source"
                    vOverHeating34 = True
                Case "Heat pump: ground or water source"
                    m_sHeatSource = "Heat pump (gas/oil): ground or water source"
                    vOverHeating34 = True
                Case "Room heater"
                    m_sHeatSource = "Room heater"
                    vOverHeating34 = False
                Case "District heating"
                    m_sHeatSource = "District heating"
                    vOverHeating34 = False
                Case "Direct gas firing"
                    m_sHeatSource = "Direct gas firing"
                    vOverHeating34 = False
            End Select

            ' Runs after the Select, so for "Heat pump: air source" with fuel "Grid Supplied
            ' Electricity" the gas/oil name set above is replaced by "Heat pump (electric): air
            ' source".
            If vTemp = "Heat pump: air source" And m_sFuelType = "Grid Supplied Electricity" Then
                m_sHeatSource = "Heat pump (electric): air source"
            End If

            If vTemp = "Heat pump: ground or water source" And m_sFuelType = "Grid Supplied Electricity" Then
                m_sHeatSource = "Heat pump (electric): ground or water source"
            End If

        End If


        ' Numeric strings pass through CorrectDecimalSepInString so values stored under another
        ' decimal separator are read consistently.
        vTempString = CStr(formatter.Deserialize(stream))
        m_sCOOL_GEN_SEER = CorrectDecimalSepInString(vTempString)
        vTempString = CStr(formatter.Deserialize(stream))
        m_sHEAT_GEN_SEFF = CorrectDecimalSepInString(vTempString)
        vTempString = CStr(formatter.Deserialize(stream))

        m_sHEAT_GEN_SEFF_Default = CorrectDecimalSepInString(vTempString)

        ' For files before version 33, a converted heat pump loses its stored default, leaving
        ' HEAT_GEN_SEFF_Default empty.
        If g_VersionNumber < 33 Then
            If vOverHeating34 Then
                m_sHEAT_GEN_SEFF_Default = ""
            End If
        End If

        vTempString = CStr(formatter.Deserialize(stream))
        m_sCOOL_GEN_SEER_Default = CorrectDecimalSepInString(vTempString)
        m_bHEAT_GEN_SEFF_UseDefault = CBool(formatter.Deserialize(stream))
        m_bCOOL_GEN_SEER_UseDefault = CBool(formatter.Deserialize(stream))

        'Start load COOL_GEN_EER elements
        If g_VersionNumber >= 4 Then
            ' From version 4 the nominal EER trio is stored right after the SEER use-default flag,
            ' matching the order in Serialize.
            vTempString = CStr(formatter.Deserialize(stream))
            m_sCOOL_GEN_EER = CorrectDecimalSepInString(vTempString)
            vTempString = CStr(formatter.Deserialize(stream))
            m_sCOOL_GEN_EER_Default = CorrectDecimalSepInString(vTempString)

            ' Defaults from files before version 72 are rounded to two decimals, for example
            ' "3.14159" becomes 3.14 and is stored back as "3.14" in the local decimal form.
            If g_VersionNumber < 72 Then
                If m_sCOOL_GEN_EER_Default <> "" Then
                    Dim vTempDefault As Single

                    vTempDefault = SafeCSng(m_sCOOL_GEN_EER_Default, False)

                    vTempDefault = CSng(Math.Round(vTempDefault, 2))
                    m_sCOOL_GEN_EER_Default = CorrectDecimalSepInString(vTempDefault.ToString)
                End If
            End If

            m_bCOOL_GEN_EER_UseDefault = CBool(formatter.Deserialize(stream))
        Else
            ' Version 1 to 3 files hold no EER, and the value stored as SEER is taken as the EER.
            ' SEER is then rebuilt as 80 percent of it, so a stored "3.5" gives EER "3.5" and SEER
            ' 2.8.
            m_sCOOL_GEN_EER = CStr(m_sCOOL_GEN_SEER.Clone)
            m_sCOOL_GEN_EER_Default = CStr(m_sCOOL_GEN_SEER_Default.Clone)
            m_bCOOL_GEN_EER_UseDefault = m_bCOOL_GEN_SEER_UseDefault

            Dim vTempSEER As Single
            Dim vTempEER As Single
            Dim vTempSEERDefault As Single
            Dim vTempEERDefault As Single

            vTempEER = SafeCSng(m_sCOOL_GEN_EER, False)
            vTempEERDefault = SafeCSng(m_sCOOL_GEN_EER_Default, False)
            ' The factor 8 / 10 is applied to both the user value and the default; the use-default
            ' flag is copied across.
            vTempSEER = vTempEER * 8 / 10
            vTempSEERDefault = vTempEERDefault * 8 / 10

            m_sCOOL_GEN_SEER = vTempSEER.ToString
            m_sCOOL_GEN_SEER_Default = vTempSEERDefault.ToString
            m_bCOOL_GEN_SEER_UseDefault = m_bCOOL_GEN_EER_UseDefault

        End If

        ' Any cooling default that converts to 0 is stored as empty, so Validate treats it as not
        ' found.
        If SafeCSng(COOL_GEN_EER_Default, False) = 0 Then COOL_GEN_EER_Default = ""
        If SafeCSng(COOL_GEN_SEER_Default, False) = 0 Then COOL_GEN_SEER_Default = ""

        'End load COOL_GEN_EER elements

        m_bUseDefaultRadiantEfficiency = CBool(formatter.Deserialize(stream))

        ' The radiant use-default flag is read first, then the default and then the user value,
        ' the order Serialize uses.
        vTempString = CStr(formatter.Deserialize(stream))
        m_sDefaultRadiantEfficiency = CorrectDecimalSepInString(vTempString)

        vTempString = CStr(formatter.Deserialize(stream))
        m_sRadiantEfficiency = CorrectDecimalSepInString(vTempString)

        m_sHeatingECAs = CStr(formatter.Deserialize(stream))
        m_sCoolingECAs = CStr(formatter.Deserialize(stream))

        ' Version 1 files get their cooling ECA text set from the database ID of the type: IDs 8
        ' and 9 give "Not in the ECA list" and ID 10 gives "ECA list (after 2004)"; other IDs keep
        ' the stored text.
        If g_VersionNumber = 1 Then
            Dim vTypeID As Integer = basDatabase.GetHVACSystemTypeID(m_sHVACType)
            If vTypeID = 8 Or vTypeID = 9 Then
                m_sCoolingECAs = "Not in the ECA list"
            ElseIf vTypeID = 10 Then
                m_sCoolingECAs = "ECA list (after 2004)"
            End If
        End If

        ' Stored as an Integer; 0 means no period selected.
        m_DuringOrAfter1998 = CInt(formatter.Deserialize(stream))
        m_sPackChillerType = CStr(formatter.Deserialize(stream))
        ' Before version 28 chiller types lacked the word "chiller"; the three known names are
        ' extended and others are kept.
        If (g_VersionNumber < 28) Then
            Select Case m_sPackChillerType
                Case "Air cooled"
                    m_sPackChillerType = "Air cooled chiller"
                Case "Water cooled"
                    m_sPackChillerType = "Water cooled chiller"
                Case "Remote-condenser"
                    m_sPackChillerType = "Remote-condenser chiller"
            End Select

        End If
        m_sPackChillerkW = CStr(formatter.Deserialize(stream))
        m_bDefaultDuctworkLeakage = CBool(formatter.Deserialize(stream))
        m_sDuctworkLeakage = CStr(formatter.Deserialize(stream))
        ' The old leakage label is renamed to the current one, which is also the field's initial
        ' value.
        If g_VersionNumber < 64 Then
            If (m_sDuctworkLeakage = "Class Worse than A") Then
                m_sDuctworkLeakage = "Tested but not achieving Class A"
            End If
        End If
        m_bDefaultAHULeakage = CBool(formatter.Deserialize(stream))
        m_sAHULeakage = CStr(formatter.Deserialize(stream))
        m_bDefaultSFP = CBool(formatter.Deserialize(stream))
        m_SFP = CSng(formatter.Deserialize(stream))

        m_bUsesMetering = CBool(formatter.Deserialize(stream))
        m_bMandT = CBool(formatter.Deserialize(stream))

        ' Version 1 files always switch to the default radiant efficiency and fetch it from the
        ' database when the type supports radiant heating; otherwise the loaded default is kept.
        If g_VersionNumber = 1 Then
            m_bUseDefaultRadiantEfficiency = True
            If (basDatabase.IsRadiantAvailable(m_sHVACType)) Then
                m_sDefaultRadiantEfficiency = CStr(basDatabase.GetDefaultRadiantEfficiencyValueFromDatabase(m_sHVACType, m_sHeatingECAs))
            End If
        End If

        ' Control flags and mixed mode exist from version 4 on; older files keep the initial False
        ' values.
        If g_VersionNumber >= 4 Then
            m_bCentralTimeControl = CBool(formatter.Deserialize(stream))
            m_bRoomTimeControl = CBool(formatter.Deserialize(stream))
            m_bRoomTempControl = CBool(formatter.Deserialize(stream))
            m_bOptimumStart = CBool(formatter.Deserialize(stream))
            m_bWeatherCompensationControl = CBool(formatter.Deserialize(stream))
            m_bMixedMode_Used = CBool(formatter.Deserialize(stream))
        End If

        ' Older files keep the ID drawn when this object was constructed.
        If g_VersionNumber >= 4 Then
            m_UniqueID = CInt(formatter.Deserialize(stream))
        End If

        ' Version 39 on stores the pump option and type as text. Versions 28 to 38 store one
        ' Boolean that is mapped through the allowed type of the already-migrated HVACType. Before
        ' 28, the pump settings take fixed values and the cooling fuel type is empty.
        If g_VersionNumber >= 28 Then
            If g_VersionNumber >= 39 Then
                m_sVariableSpeedPumpUsedOption = CStr(formatter.Deserialize(stream))
                m_sVariableSpeedPumpType = CStr(formatter.Deserialize(stream))
            Else
                ' For example, a True flag on a type allowed NONE_BOTH gives "BOTH", and on a
                ' NONE_LTHW type gives "LTHW". A type allowed only NONE always gives "NO". Allowed
                ' types not listed leave the option unchanged.
                Dim vVSPUsedBoolean As Boolean = CBool(formatter.Deserialize(stream))
                Dim vVariableSpeedPumpAllowedType As eHVACVariableSpeedPumpAllowedType = eHVACVariableSpeedPumpAllowedType.NONE

                vVariableSpeedPumpAllowedType = basDatabase.GetHVACVariableSpeedPumpsAllowedType(Me.HVACType)
                Select Case (vVariableSpeedPumpAllowedType)
                    Case eHVACVariableSpeedPumpAllowedType.NONE
                        Me.m_sVariableSpeedPumpUsedOption = "NO"
                    Case eHVACVariableSpeedPumpAllowedType.NONE_LTHW
                        If Not vVSPUsedBoolean Then
                            'obsolete if there is the group NONE (no variable speed pump) in the table tlkpHVACVarSpeedPumpType.
                            Me.m_sVariableSpeedPumpUsedOption = "NO"
                        Else
                            Me.m_sVariableSpeedPumpUsedOption = "LTHW"
                        End If
                    Case eHVACVariableSpeedPumpAllowedType.NONE_BOTH
                        If Not vVSPUsedBoolean Then
                            'obsolete if there is the group NONE (no variable speed pump) in the table tlkpHVACVarSpeedPumpType.
                            Me.m_sVariableSpeedPumpUsedOption = "NO"
                        Else
                            Me.m_sVariableSpeedPumpUsedOption = "BOTH"
                        End If
                End Select
                ' The old format had no pump type, so the sensor variant is set.
                Me.m_sVariableSpeedPumpType = "With differential sensor across pump"
            End If
            m_sCoolingFuelType = CStr(formatter.Deserialize(stream))
        Else
            ' Same values as the field initializers, set explicitly for files before version 28.
            Me.m_sVariableSpeedPumpUsedOption = "NO"
            Me.m_sVariableSpeedPumpType = "With differential sensor across pump"
            m_sCoolingFuelType = ""
        End If

        ' The existing bivalent data is cleaned up and dropped before a new instance is created.
        If m_HVACBivalentData IsNot Nothing Then
            m_HVACBivalentData.CleanUp()
            m_HVACBivalentData = Nothing
        End If

        ' Only files from version 39 carry bivalent records; older files get an empty instance.
        If g_VersionNumber >= 39 Then
            m_HVACBivalentData = New clsHVACBivalentData
            m_HVACBivalentData.Deserialize(formatter, stream)
        Else
            m_HVACBivalentData = New clsHVACBivalentData
        End If

        ' The last record, written after the bivalent data; older files default to False.
        If g_VersionNumber >= 53 Then
            m_bHeatRecVariableEfficiency = CBool(formatter.Deserialize(stream))
        Else
            m_bHeatRecVariableEfficiency = False
        End If
    End Sub

    ''' <summary>
    ''' Scales the overall ductwork leakage by 100, so a value of 0.06 is shown as 6.
    ''' </summary>
    Public ReadOnly Property DUCT_LEAKAGE_PC() As Single
        Get
            Return CSng(GetOverallDuctworkLeakageValue(Me.DefaultDuctworkLeakage, Me.DuctworkLeakage, Me.DefaultAHULeakage, Me.AHULeakage) * 100)
        End Get
    End Property

    ''' <summary>
    ''' Computes tHSSeff / (fHEFF * fHSFP * AEMS * tHTCF), where the t values come from the type's
    ''' settings. fHSFP = 1 / (tHSFPb + tHSFPa * SFP), AEMS = tHDLb + tHDLa * leakage, and tHTCF is
    ''' 0.95 with metering plus M&amp;T, else 1. For example, tHSSeff 0.8, fHEFF 1, fHSFP 1, AEMS
    ''' 1.1 and metering give 0.8 / 1.045, about 0.766.
    ''' </summary>
    Public Function GetHeatingSeasonalEfficiencyCorrection() As Single
        Dim vtHSSeff As Single
        Dim vfHEFF As Single

        Dim vtHSFPa As Single
        Dim vtHSFPb As Single
        Dim vfHDL As Single
        Dim vtHDLa As Single
        Dim vtHDLb As Single
        Dim vtDLn As Single
        Dim vAEMS As Single
        Dim vtHTCF As Single
        Dim vfHSCorr As Single
        Dim vfHSFP As Single


        vtHSSeff = basDatabase.GetHVACSettingValue(Me.HVACType, "tHSSeff")
        vfHEFF = Me.Get_fHEFF

        vtHSFPa = basDatabase.GetHVACSettingValue(Me.HVACType, "tHSFPa")
        vtHSFPb = basDatabase.GetHVACSettingValue(Me.HVACType, "tHSFPb")

        Dim vfHSFPSFPLocal As Single

        ' The default SFP comes back from the database and is passed through CStr and SafeCSng;
        ' the user value is used when DefaultSFP is False.
        If m_bDefaultSFP Then
            vfHSFPSFPLocal = SafeCSng(CStr(basDatabase.GetDefaultSFP(Me.HVACType)), False)
        Else
            vfHSFPSFPLocal = m_SFP
        End If

        ' Settings tHSFPa 0.1 and tHSFPb 0.8 with SFP 2 give 1 / 1.0 = 1.
        vfHSFP = 1 / (vtHSFPb + vtHSFPa * vfHSFPSFPLocal)

        vtHDLa = basDatabase.GetHVACSettingValue(Me.HVACType, "tHDLa")
        vtHDLb = basDatabase.GetHVACSettingValue(Me.HVACType, "tHDLb")
        vfHDL = GetOverallDuctworkLeakageValue(Me.DefaultDuctworkLeakage, Me.DuctworkLeakage, Me.DefaultAHULeakage, Me.AHULeakage)
        ' The same overall leakage value feeds the cooling and auxiliary corrections, each with
        ' its own a and b settings.
        vAEMS = vtHDLb + vtHDLa * vfHDL

        ' Metering and M&T both have to be set to give the 5 percent reduction; either alone gives
        ' 0.
        If Me.UsesMetering And Me.MandT Then
            vtDLn = 5
        Else
            vtDLn = 0
        End If

        vtHTCF = 1 - vtDLn / 100
        ' The generator factor, fan power factor, leakage factor and control factor all sit in the
        ' denominator.
        vfHSCorr = vtHSSeff / (vfHEFF * vfHSFP * vAEMS * vtHTCF)

        Return vfHSCorr
    End Function

    Public Function Get_tHEFFd() As Single
        Dim v_tHEFFd As Single

        v_tHEFFd = basDatabase.GetHVACSettingValue(Me.HVACType, "tHEFFd")
        Return v_tHEFFd
    End Function

    ''' <summary>
    ''' Divides the type's design efficiency tHEFFd by the seasonal efficiency chosen through
    ''' HEAT_GEN_SEFF_UseDefault; for example tHEFFd 0.9 and a chosen "0.75" give 1.2.
    ''' </summary>
    Public Function Get_fHEFF() As Single
        Dim v_fHEFF As Single

        Dim vtHEFFd As Single = Me.Get_tHEFFd

        Dim vHSSeffLocal As Single
        If m_bHEAT_GEN_SEFF_UseDefault Then
            vHSSeffLocal = SafeCSng(m_sHEAT_GEN_SEFF_Default, False)
        Else
            vHSSeffLocal = SafeCSng(m_sHEAT_GEN_SEFF, False)
        End If

        ' The chosen value is the default text when the flag is set, otherwise the user text.
        v_fHEFF = vtHEFFd / vHSSeffLocal
        Return v_fHEFF
    End Function

    ''' <summary>
    ''' Mirrors the heating correction with cooling settings: tCSSEER / (fCSFLxn * fCSFP * AEMC *
    ''' tCTCF), where fCSFLxn = tCEFFd / (SEER * fCECAe). For example, tCEFFd 2.5, SEER 2.5 and
    ''' fCECAe 1 give fCSFLxn 1. With fCSFP and AEMC at 1, metering and tCSSEER 2, the result is 2 /
    ''' 0.95, about 2.105.
    ''' </summary>
    Public Function GetCoolingSeasonalEfficiencyCorrection() As Single
        Dim vtCSSEER As Single
        Dim vtCEFFd As Single
        Dim vCSSEERLocal As Single
        Dim vfCECAe As Single
        Dim vfCSFLxn As Single
        Dim vfCSCorr As Single
        Dim vtCSFPa As Single
        Dim vtCSFPb As Single
        Dim vCSFPSFPLocal As Single
        Dim vfCSFP As Single
        Dim vtCDLa As Single
        Dim vtCDLb As Single
        Dim vfCDL As Single
        Dim vAEMC As Single
        Dim vtDLn As Single
        Dim vtCTCF As Single

        vtCSSEER = basDatabase.GetHVACSettingValue(Me.HVACType, "tCSSEER")
        vtCEFFd = basDatabase.GetHVACSettingValue(Me.HVACType, "tCEFFd")
        If m_bCOOL_GEN_SEER_UseDefault Then
            vCSSEERLocal = SafeCSng(m_sCOOL_GEN_SEER_Default, False)
        Else
            vCSSEERLocal = SafeCSng(m_sCOOL_GEN_SEER, False)
        End If
        ' The chiller type, kW band and cooling ECA choices select an auxiliary energy factor from
        ' the database.
        vfCECAe = GetIntermediateCoolingAuxEnergyCorrection(Me.HVACType, Me.PackChillerType, Me.PackChillerkW, Me.CoolingECAs)
        ' The factor from the database scales the chosen SEER before it divides the design
        ' efficiency.
        vfCSFLxn = vtCEFFd / (vCSSEERLocal * vfCECAe)
        vtCSFPa = basDatabase.GetHVACSettingValue(Me.HVACType, "tCSFPa")
        vtCSFPb = basDatabase.GetHVACSettingValue(Me.HVACType, "tCSFPb")

        If m_bDefaultSFP Then
            vCSFPSFPLocal = SafeCSng(CStr(basDatabase.GetDefaultSFP(Me.HVACType)), False)
        Else
            vCSFPSFPLocal = m_SFP
        End If

        vfCSFP = 1 / (vtCSFPb + vtCSFPa * vCSFPSFPLocal)
        vtCDLa = basDatabase.GetHVACSettingValue(Me.HVACType, "tCDLa")
        vtCDLb = basDatabase.GetHVACSettingValue(Me.HVACType, "tCDLb")
        vfCDL = GetOverallDuctworkLeakageValue(Me.DefaultDuctworkLeakage, Me.DuctworkLeakage, Me.DefaultAHULeakage, Me.AHULeakage)
        vAEMC = vtCDLb + vtCDLa * vfCDL

        If Me.UsesMetering And Me.MandT Then
            vtDLn = 5
        Else
            vtDLn = 0
        End If

        vtCTCF = 1 - vtDLn / 100
        ' Same structure as the heating formula, so a change to one usually needs the matching
        ' change in the other.
        vfCSCorr = vtCSSEER / (vfCSFLxn * vfCSFP * vAEMC * vtCTCF)

        Return vfCSCorr
    End Function

    ''' <summary>
    ''' Converts the three optional selections into flag and value pairs, with an empty value when
    ''' not chosen, and returns the database factor unchanged.
    ''' </summary>
    Private Shared Function GetIntermediateCoolingAuxEnergyCorrection(ByVal sIntermediateHVACType As String, _
                                                                      ByVal sIntermediatePackChillerType As String, _
                                                                      ByVal sIntermediatePackChillerKw As String, _
                                                                      ByVal sIntermediateECAs As String) As Single

        Dim vPackChillerTypeIsSelected As Boolean = (sIntermediatePackChillerType <> "")
        Dim vPackChillerKwIsSelected As Boolean = (sIntermediatePackChillerKw <> "")
        Dim vECAIsSelected As Boolean = (sIntermediateECAs <> "")
        Dim vTypeForDB As String = ""
        Dim vkWForDB As String = ""
        Dim vECAsForDB As String = ""

        If vPackChillerTypeIsSelected Then vTypeForDB = sIntermediatePackChillerType
        If vPackChillerKwIsSelected Then vkWForDB = sIntermediatePackChillerKw
        If vECAIsSelected Then vECAsForDB = sIntermediateECAs

        Dim vfCECAe As Single = basDatabase.GetCoolingAuxEnergyCorrectionFromDatabase(sIntermediateHVACType, _
                                                                                      vPackChillerTypeIsSelected, _
                                                                                      vPackChillerKwIsSelected, _
                                                                                      vECAIsSelected, _
                                                                                      vTypeForDB, _
                                                                                      vkWForDB, _
                                                                                      vECAsForDB)

        Return vfCECAe
    End Function

    ''' <summary>
    ''' Unlike the heating and cooling corrections, this one multiplies: tAEnergy * fASFP * AEMST *
    ''' tFTCF, with fASFP = tASFPb + tASFPa * SFP. For example, tAEnergy 10, fASFP 1, AEMST 1.1 and
    ''' no metering give 11.
    ''' </summary>
    Public Function GetAuxEnergyCorrection() As Single
        Dim vtAEnergy As Single
        Dim vAEMST As Single
        Dim vtASFPa As Single
        Dim vtASFPb As Single
        Dim vfASFP As Single
        Dim vtADLa As Single
        Dim vtADLb As Single
        Dim vfADL As Single
        Dim vdetfnAEnergy As Single
        Dim vtDLn As Single
        Dim vtFTCF As Single

        vtAEnergy = basDatabase.GetHVACSettingValue(Me.HVACType, "tAEnergy")
        vtASFPa = basDatabase.GetHVACSettingValue(Me.HVACType, "tASFPa")
        vtASFPb = basDatabase.GetHVACSettingValue(Me.HVACType, "tASFPb")

        Dim vASFPSFPLocal As Single

        If m_bDefaultSFP Then
            vASFPSFPLocal = SafeCSng(CStr(basDatabase.GetDefaultSFP(Me.HVACType)), False)
        Else
            vASFPSFPLocal = m_SFP
        End If

        ' No reciprocal here; the leading 1 * leaves the sum unchanged, so SFP 2 with a 0.5 and b
        ' 0 gives 1.
        vfASFP = 1 * (vtASFPb + vtASFPa * vASFPSFPLocal)
        vtADLa = basDatabase.GetHVACSettingValue(Me.HVACType, "tADLa")
        vtADLb = basDatabase.GetHVACSettingValue(Me.HVACType, "tADLb")
        vfADL = GetOverallDuctworkLeakageValue(Me.DefaultDuctworkLeakage, Me.DuctworkLeakage, Me.DefaultAHULeakage, Me.AHULeakage)
        vAEMST = vtADLb + vtADLa * vfADL

        If Me.UsesMetering And Me.MandT Then
            vtDLn = 5
        Else
            vtDLn = 0
        End If

        vtFTCF = 1 - vtDLn / 100
        ' With metering and M&T the result drops by 5 percent, for example 11 becomes 10.45.
        vdetfnAEnergy = vtAEnergy * (vfASFP * vAEMST * vtFTCF)
        GetAuxEnergyCorrection = vdetfnAEnergy
    End Function

    ''' <summary>
    ''' Records one error: adds the code to the list, forces pIsValid to False and appends a log
    ''' line. The heading line is written only when the log is still empty, so the heading appears
    ''' once however many errors follow.
    ''' </summary>
    Private Sub HandleError(ByRef pIsValid As Boolean, ByVal pErrorCode As eHVACError)
        m_ErrorCodeList.Add(pErrorCode)

        pIsValid = False

        ' The builder is empty only before the first error after Validate replaced it.
        If m_ErrorCodeLogStringBuilder.ToString.Length = 0 Then
            m_ErrorCodeLogStringBuilder.Append(TEXT_LOG_TAB_STRING.ToString)
            m_ErrorCodeLogStringBuilder.Append("- ")
            m_ErrorCodeLogStringBuilder.Append("You have to make the following changes to fix the project data:")
            m_ErrorCodeLogStringBuilder.Append(vbNewLine.ToString)
        End If

        ' Each error line is indented by two tabs, one more than the heading, and carries the text
        ' from GetHVACErrorMessage.
        m_ErrorCodeLogStringBuilder.Append(TEXT_LOG_TAB_STRING.ToString)
        m_ErrorCodeLogStringBuilder.Append(TEXT_LOG_TAB_STRING.ToString)
        m_ErrorCodeLogStringBuilder.Append("- ")
        m_ErrorCodeLogStringBuilder.Append(GetHVACErrorMessage(pErrorCode))
        m_ErrorCodeLogStringBuilder.Append(vbNewLine.ToString)
    End Sub

    ''' <summary>
    ''' Contains compares boxed enum values by value, so a code matches any earlier Add of the same
    ''' code.
    ''' </summary>
    Private Shared Function ContainsError(ByVal pErrorList As ArrayList, ByVal pErrorCode As eHVACError) As Boolean
        Dim vContainsError As Boolean = pErrorList.Contains(pErrorCode)
        Return vContainsError
    End Function

    ''' <summary>
    ''' True when either the heat source text or the fuel type text is recognised as district
    ''' heating; Validate then skips the heating efficiency checks.
    ''' </summary>
    Public Function IsDistrictHeating() As Boolean
        Dim vIsDistrictHeating As Boolean

        vIsDistrictHeating = IsTextDistrictHeating(Me.HeatSource) Or _
                     IsTextDistrictHeating(Me.FuelType)

        Return vIsDistrictHeating
    End Function

    ''' <summary>
    ''' All three cooling properties query the database afresh for the current type and return False
    ''' when no type is set.
    ''' </summary>
    Public ReadOnly Property IsCoolingAvailable() As Boolean
        Get
            Dim vIsCoolingAvailableSEER As Boolean
            Dim vIsCoolingAvailableEER As Boolean

            Dim vIsCoolingAvailableForHVACCooling As Boolean = False

            If Me.HVACType <> "" Then basDatabase.GetHVACTypeFromDatabase(Me.HVACType, vIsCoolingAvailableForHVACCooling, vIsCoolingAvailableSEER, vIsCoolingAvailableEER)

            Return vIsCoolingAvailableForHVACCooling
        End Get
    End Property

    Public ReadOnly Property IsCoolingAvailableSEER() As Boolean
        Get
            Dim vIsCoolingAvailableSEER As Boolean
            Dim vIsCoolingAvailableEER As Boolean

            Dim vIsCoolingAvailableForHVACCooling As Boolean = False

            If Me.HVACType <> "" Then basDatabase.GetHVACTypeFromDatabase(Me.HVACType, vIsCoolingAvailableForHVACCooling, vIsCoolingAvailableSEER, vIsCoolingAvailableEER)

            Return vIsCoolingAvailableSEER
        End Get
    End Property

    Public ReadOnly Property IsCoolingAvailableEER() As Boolean
        Get
            Dim vIsCoolingAvailableSEER As Boolean
            Dim vIsCoolingAvailableEER As Boolean

            Dim vIsCoolingAvailableForHVACCooling As Boolean = False

            If Me.HVACType <> "" Then basDatabase.GetHVACTypeFromDatabase(Me.HVACType, vIsCoolingAvailableForHVACCooling, vIsCoolingAvailableSEER, vIsCoolingAvailableEER)

            Return vIsCoolingAvailableEER
        End Get
    End Property

    ''' <summary>
    ''' Clears the previous errors, then checks fields in a fixed order, each failure going through
    ''' HandleError. With pQuitOnFirstError set, the GoTo stops after the first failure, leaving one
    ''' code in the list; otherwise every failure is collected. The result is True only when no
    ''' check failed.
    ''' </summary>
    Public Function Validate(ByVal pQuitOnFirstError As Boolean) As Boolean
        Dim vIsCoolingAvailable As Boolean = False
        Dim vIsCoolingAvailableSEER As Boolean = Me.IsCoolingAvailableSEER
        Dim vIsCoolingAvailableEER As Boolean = Me.IsCoolingAvailableEER
        Dim vIsValid As Boolean = True
        Dim vPackChillerTypeList As New ArrayList
        Dim vPackChillerKwList As New ArrayList
        Dim vCoolingFuelTypeList As New ArrayList
        Dim vECAList As New ArrayList
        Dim vHeatRecSystemList As New ArrayList

        ' The log builder is replaced, not cleared, so the heading in HandleError is written again
        ' for the new run.
        m_ErrorCodeList.Clear()
        m_ErrorCodeLogStringBuilder = Nothing
        m_ErrorCodeLogStringBuilder = New System.Text.StringBuilder

        ' Name is read through .Length, so it has to hold a string, not Nothing, when Validate
        ' runs.
        If Me.Name.Length = 0 Then
            HandleError(vIsValid, eHVACError.NO_NAME_ENTERED)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        If Me.HVACType = "" Then
            HandleError(vIsValid, eHVACError.HVAC_TYPE_NOT_SELECTED)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        ' The cooling flags are first taken from the properties and this call is given the same
        ' variables for the current type.
        If Me.HVACType <> "" Then basDatabase.GetHVACTypeFromDatabase(Me.HVACType, vIsCoolingAvailable, vIsCoolingAvailableSEER, vIsCoolingAvailableEER)

        If (Me.HeatSource) = "" Then
            HandleError(vIsValid, eHVACError.HEAT_SOURCE_NOT_SELECTED)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        If Me.FuelType = "" Then
            HandleError(vIsValid, eHVACError.FUEL_TYPE_NOT_SELECTED)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        ' Heating ECAs are required only when the database lists some for this type and heat
        ' source.
        If (Me.HVACType) <> "" Then basDatabase.GetHeatingECAList(Me.HVACType, (Me.HeatSource), vECAList)

        If vECAList.Count > 0 And Me.HeatingECAs = "" Then
            HandleError(vIsValid, eHVACError.HEATING_ECAS_INFORMATION_NOT_SELECTED)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        ' District heating skips the default heating efficiency check here and the zero-value
        ' check further down.
        If Not (IsDistrictHeating()) Then
            If (Me.HEAT_GEN_SEFF_Default = "") And (Me.HEAT_GEN_SEFF_UseDefault = True) Then
                HandleError(vIsValid, eHVACError.HEATING_DEFAULT_HEATING_SEASONAL_EFFICIENCY_NOT_GET)
                If Not vIsValid And pQuitOnFirstError Then GoTo failcase
            End If
        End If

        If Me.HVACType <> "" Then basDatabase.GetHVACPackChillerTypes((Me.HVACType), vPackChillerTypeList)

        If vPackChillerTypeList.Count > 0 And Me.PackChillerType = "" Then
            HandleError(vIsValid, eHVACError.HVAC_PACK_CHILLER_TYPE_NOT_SELECTED)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        ' The kW list and the cooling fuel list are looked up by chiller type, so they are empty
        ' until a chiller type is chosen.
        basDatabase.GetHVACPackChillerkWList(Me.PackChillerType, vPackChillerKwList)

        If vPackChillerKwList.Count > 0 And Me.PackChillerkW = "" Then
            HandleError(vIsValid, eHVACError.HVAC_PACK_CHILLER_KW_NOT_SELECTED)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        basDatabase.GetHVACCoolingFuelTypeList(Me.PackChillerType, vCoolingFuelTypeList)

        If vCoolingFuelTypeList.Count > 0 And Me.CoolingFuelType = "" Then
            HandleError(vIsValid, eHVACError.HVAC_COOLING_FUEL_TYPE_NOT_SELECTED)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        ' A user-entered SEER or EER that converts to 0 is rejected only when the type offers that
        ' rating.
        If (vIsCoolingAvailableSEER) Then
            If (Me.COOL_GEN_SEER_UseDefault = False) Then
                If (SafeCSng(Me.COOL_GEN_SEER, False) = 0) Then
                    HandleError(vIsValid, eHVACError.COOLING_SEASONAL_EFFICIENCY_IS_ZERO)
                    If Not vIsValid And pQuitOnFirstError Then GoTo failcase
                End If
            End If
        End If

        If (vIsCoolingAvailableEER) Then
            If (Me.COOL_GEN_EER_UseDefault = False) Then
                If (SafeCSng(Me.COOL_GEN_EER, False) = 0) Then
                    HandleError(vIsValid, eHVACError.COOLING_NOMINAL_EFFICIENCY_IS_ZERO)
                    If Not vIsValid And pQuitOnFirstError Then GoTo failcase
                End If
            End If
        End If


        If Not (IsDistrictHeating()) Then
            If (Me.HEAT_GEN_SEFF_UseDefault = False) Then
                If (SafeCSng(Me.HEAT_GEN_SEFF, False) = 0) Then
                    HandleError(vIsValid, eHVACError.HEATING_SEASONAL_EFFICIENCY_IS_ZERO)
                    If Not vIsValid And pQuitOnFirstError Then GoTo failcase
                End If
            End If
        End If

        If Me.HVACType <> "" Then basDatabase.GetHVACHeatRecoveryTypes(Me.HVACType, True, vHeatRecSystemList)

        If vHeatRecSystemList.Count > 0 And Me.HeatRecSystem = "" Then
            HandleError(vIsValid, eHVACError.HEATRECOVERY_NOT_SELECTED)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        Dim vShowWarningDefaultCoolingSeasonalEfficiency As Boolean = False
        Dim vShowWarningDefaultCoolingNominalEfficiency As Boolean = False

        ' Missing cooling defaults are reported when the type has chiller types or offers the
        ' rating, and the use-default flag is set.
        If Me.HVACType <> "" Then

            vShowWarningDefaultCoolingSeasonalEfficiency = ((vPackChillerTypeList.Count > 0) Or (vIsCoolingAvailableSEER = True))
            vShowWarningDefaultCoolingNominalEfficiency = ((vPackChillerTypeList.Count > 0) Or (vIsCoolingAvailableEER = True))

            If SafeCSng(Me.COOL_GEN_SEER_Default, False) = 0 And _
                Me.COOL_GEN_SEER_UseDefault = True And _
                vShowWarningDefaultCoolingSeasonalEfficiency = True Then
                HandleError(vIsValid, eHVACError.COOLING_DEFAULT_SEASONAL_EFFICIENCY_NOT_GET)
                If Not vIsValid And pQuitOnFirstError Then GoTo failcase
            End If

            If SafeCSng(Me.COOL_GEN_EER_Default, False) = 0 And _
                Me.COOL_GEN_EER_UseDefault = True And _
                vShowWarningDefaultCoolingNominalEfficiency = True Then
                HandleError(vIsValid, eHVACError.COOLING_DEFAULT_NOMINAL_EFFICIENCY_NOT_GET)
                If Not vIsValid And pQuitOnFirstError Then GoTo failcase
            End If

        End If

        ' A heat recovery default is required only when the type offers heat recovery systems and
        ' the flag is set.
        If (Me.DefaultHeatRecSEFF = "") And (Me.UseDefaultHeatRecSEFF = True) And (vHeatRecSystemList.Count > 0) Then
            HandleError(vIsValid, eHVACError.HEATRECOVERY_DEFAULT_SEASONAL_EFFICIENCY_NOT_GET)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        ' Only the two forced-convection air heater types need a default auxiliary energy; the
        ' Select has no other cases.
        If Me.HVACType <> "" Then
            If (Me.DefaultAuxEnergy = "") And (Me.UseDefaultAuxEnergy = True) Then
                Select Case Me.HVACType
                    Case "Flued forced-convection air heaters", "Unflued forced-convection air heaters"
                        HandleError(vIsValid, eHVACError.AUXILIARY_ENERGY_OF_FANNED_WARM_AIR_HEATERS_NOT_GET)
                        If Not vIsValid And pQuitOnFirstError Then GoTo failcase

                End Select
            End If
        End If

        If Me.HVACType <> "" Then

            ' Radiant checks apply only to types the database marks as radiant. With the default
            ' in use it must be non-empty; otherwise the entered value must be above 0.
            If (basDatabase.IsRadiantAvailable(Me.HVACType)) Then
                'radiant efficiency of radiators
                If Me.UseDefaultRadiantEfficiency = True Then

                    'If no default radiant efficiency is found, show error that the radiant efficiency is not stored in the database.
                    If Me.DefaultRadiantEfficiency = "" Then
                        HandleError(vIsValid, eHVACError.RADIANT_EFFICIENCY_NOT_ENTERED)
                        If Not vIsValid And pQuitOnFirstError Then GoTo failcase
                    End If

                Else
                    'If radiant efficiency is not entered, show an error.
                    If SafeCSng(Me.RadiantEfficiency, False) <= 0 Then
                        HandleError(vIsValid, eHVACError.RADIANT_EFFICIENCY_LESS_EQUAL_ZERO)
                        If Not vIsValid And pQuitOnFirstError Then GoTo failcase
                    End If
                End If

            End If
        End If

        ' The remaining checks delegate to the bivalent data; the last fails unless the load
        ' percentages sum to less than 100.
        If Not Me.HVACBivalentData.IsHeatSourceSelectedForAll Then
            HandleError(vIsValid, eHVACError.BI_VALENT_HEAT_SOURCE_NOT_SELECTED)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        If Not Me.HVACBivalentData.IsFuelTypeSelectedForAll Then
            HandleError(vIsValid, eHVACError.BI_VALENT_FUEL_TYPE_NOT_SELECTED)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        If Not Me.HVACBivalentData.IsGenSEFFGreaterZeroForAll Then
            HandleError(vIsValid, eHVACError.BI_VALENT_GEN_SEFF_IS_ZERO)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase
        End If

        If Not Me.HVACBivalentData.IsSumPercentageLess100Percent Then
            HandleError(vIsValid, eHVACError.BI_VALENT_SUM_PERCENT_LOAD_GREATER_EQUAL_100_PERCENT)
            If Not vIsValid And pQuitOnFirstError Then GoTo failcase

        End If

        ' Both exits return the same flag; failcase is reached only through the early GoTo.
        Return vIsValid

failcase:
        Return vIsValid
    End Function

    ''' <summary>
    ''' Delegates the copy to basClone.CloneHVACType.
    ''' </summary>
    Public Function Clone() As clsHVACType

        Clone = basClone.CloneHVACType(Me)

    End Function

    ''' <summary>
    ''' Queried from the database on each read for the current type.
    ''' </summary>
    Public ReadOnly Property IsLeakage_SP_Available() As Boolean
        Get
            Dim vIsLeakage_SP_Available As Boolean = basDatabase.Get_HVAC_Leakage_SP_Available(Me.HVACType)
            Return vIsLeakage_SP_Available
        End Get
    End Property

    ''' <summary>
    ''' Sets the string fields and the error holders to Nothing; m_HVACBivalentData is left as it
    ''' is. Afterwards Name returns Nothing and ErrorCodeList returns Nothing.
    ''' </summary>
    Public Sub CleanUp() Implements basRenaming.ICCBaseObject.CleanUp

        'GENERATED CODE: MAIN STRINGS
        m_sName = Nothing
        m_sHVACType = Nothing
        m_sFuelType = Nothing
        m_sHeatRecSystem = Nothing
        m_sHeatRecSEFF = Nothing
        m_sDefaultHeatRecSEFF = Nothing
        m_sAuxEnergy = Nothing
        m_sDefaultAuxEnergy = Nothing
        m_sHeatSource = Nothing
        m_sCOOL_GEN_EER = Nothing
        m_sCOOL_GEN_EER_Default = Nothing
        m_sHEAT_GEN_SEFF = Nothing
        m_sHEAT_GEN_SEFF_Default = Nothing
        m_sCOOL_GEN_SEER = Nothing
        m_sCOOL_GEN_SEER_Default = Nothing
        m_sRadiantEfficiency = Nothing
        m_sDefaultRadiantEfficiency = Nothing
        m_sHeatingECAs = Nothing
        m_sCoolingECAs = Nothing
        m_sPackChillerType = Nothing
        m_sPackChillerkW = Nothing
        m_sDuctworkLeakage = Nothing
        m_sAHULeakage = Nothing
        'GENERATED CODE: MAIN STRINGS

        m_ErrorCodeList = Nothing
        ' The error log builder is set to Nothing along with the list, so ErrorCodeLog cannot be
        ' read after CleanUp.
        m_ErrorCodeLogStringBuilder = Nothing

    End Sub

End Class
