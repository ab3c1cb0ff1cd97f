''' <summary>
''' Holds the state of the open project as public module fields that any code can read and write:
''' identifiers, building, owner and certifier details, analysis settings, renewables, district
''' heating, facility-management and special-consideration answers, each starting from the default
''' set in its declaration. CleanUpProject resets most of these fields to their type's Nothing
''' value. It then calls the cleanup routines for constructions, systems, renewables,
''' recommendations and results, and clears the selection state. GetAirpermeabilityGlobal reads two
''' of these fields to choose the air permeability used globally. It takes either a default looked
''' up from the analysis type or the manually entered value.
''' </summary>
Module basProjectVariables

  '''''''''''''''''''''''''''''''''''''''''''''''''''
  Public g_NorthDirectionInDegrees As Integer  'Direction of North in degrees - used for shadows and thermal bridge only
  '''''''''''''''''''''''''''''''''''''''''''''''''''


  Public g_sProjectName As String = "<Blank>"
  ''' <summary>
  ''' StrDup(12, "0") gives a placeholder of twelve "0" characters, "000000000000"; the Scottish
  ''' UPRN below uses ten instead.
  ''' </summary>
  Public g_sUPRN As String = StrDup(12, "0")
  ''' <summary>
  ''' Today is evaluated when the module is initialised, so the default is the date the module is
  ''' first touched, with a midnight time part.
  ''' </summary>
  Public g_dInspectionDate As Date = Today

  Public g_sNOSLevel As String = "NOS3"

  Public g_dConstructionDate As Date = Today

  Public g_sMPRN As String = StrDup(12, "0")

  Public g_sCertifierRelatedPartyDisclosure_NEW_Combo As String = "<Choose one of the following options>"

  Public g_sTransactionType As String = "<Choose one of the following options>"

  Public g_sFileNameWithPath As String = ""

  Public g_lNumberOfZones As Long = 0
  Public g_sBuildingType As String = ""

  Public g_sBuildingAddress As String = ""
  Public g_sBuildingAddressCont1 As String = ""
  Public g_sBuildingAddressCont2 As String = ""
  Public g_sBuildingAddressCont3 As String = ""
  Public g_sBuildingLocationDescription As String = ""
  Public g_sBuildingCity As String = ""
  Public g_sBuildingPostcode As String = ""
  Public g_sBuildingCounty As String = ""

  Public g_sOwnerName As String = ""
  Public g_sOwnerPhoneNo As String = ""
  Public g_sOwnerAddress As String = ""
  Public g_sOwnerCity As String = ""
  Public g_sOwnerPostcode As String = ""
  Public g_sOwnerCounty As String = ""

  Public g_sCertifierName As String = ""
  Public g_sCertifierPhoneNo As String = ""
  Public g_sCertifierAddress As String = ""
  Public g_sCertifierCity As String = ""
  Public g_sCertifierPostcode As String = ""
  Public g_sCertifierCounty As String = ""
  Public g_sCertifierEmailAddress As String = ""
  Public g_sCertifierAccredSchemeWebSite As String = ""
  Public g_sCertifierAccreditationScheme As String = ""
  Public g_sCertifierRegistrationNumber As String = "____000000"
  Public g_sCertifierTradingName As String = ""
  Public g_sCertifierTradingAddress As String = ""
  Public g_sCertifierRelatedPartyDisclosure_OLD_FreeText As String = "" 'no longer used - only for backwards compatibility
  Public g_sCertifierQualifications As String = "NOS3"
  Public g_sCertifierInsuranceCompany As String = ""
  Public g_sCertifierInsurancePolicyNumber As String = ""
  Public g_sCertifierInsuranceEffectiveStartDate As Date = Today
  Public g_sCertifierInsurancePolicyExpiryDate As Date = Today
  Public g_sCertifierInsurancePolicyCoverLimit As Double = 0.0
  Public g_sCertifierTradingNumber As String = ""
  Public g_sWeatherZone As String = ""

  ''' <summary>
  ''' When this is True, GetAirpermeabilityGlobal ignores the manual value on the next line and uses
  ''' the default lookup instead.
  ''' </summary>
  Public g_AirPermeabilityGlobalUseDefault As Boolean = True
  ''' <summary>
  ''' Used only when the flag above is False; the initial 10.0 matches the local starting value in
  ''' GetAirpermeabilityGlobal.
  ''' </summary>
  Public g_AirPermeabilityGlobalManual As Single = 10.0

  Public g_sElectricPowerFactor As String = "<0.9"

  Public g_bLightMetering As Boolean = False

  Public g_bOutOfRangeWarning As Boolean = False

  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  'Project settings used for all calculations (eg.DER/TER) as a baseline reference
  Public g_sTypeOfAnalysis As String = "England and Wales Building Regulations Part L" '  These 2 settings are required for correct defaults to be populated during the project setup phase  !!!!!
  Public g_sStageOfAnalysis As String = "As designed"                                 ' These 2 settings are required for correct defaults to be populated during the project setup phase  !!!!!
  Public g_bEPCAdditionalBuildingRegulationCheck As Boolean = False
  Public g_bOverrideBuildingArea As Boolean = False
  Public g_OverrideBuildingAreaValue As Single = 0.0
  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
  'S6 Renewables
  Public g_sS6Type As String = "Other buildings"
  Public g_bS6NVCredit As Boolean = False
  Public g_bGasAvailability As Boolean = False
  Public g_sS6RenewableMain As String = "From calculation"

  Public g_bSpecialConservationStatus As Boolean = False
  Public g_bEPCinWelshLanguage As Boolean = False

  'code will switch from this default value to a SBEM calculated value - see CalculateEnergyLoadForITEMSplus.InitialiseAndLoadSBEMResultsFile() 
  Public g_S_EPC_PER As Single = -1.0  '    (-1 = doesn''t exist otherwise assume to mean  version 1.5 or earlier) 

  ' District heating  
  Public g_DH_CO2F_UserValue As Single = 0.293F 'default value for ALL DLO CO2 emission factors  = 0.29300
  Public g_bDH_CO2F_UseDefault As Boolean = True

  Public g_bLightingVoltageReductionSchemeScotland As Boolean = False
  Public g_sCertifierStatus As String = "Registered"
  Public g_sJobReference As String = ""


  ' Add facility management data
  Public g_bAirConditionInstalled As Boolean = False
  Public g_bAirConditionActualOutputUnknown As Boolean = True
  Public g_AirConditionTotalEffectiveRatedOutput As Single = 0.0
  Public g_sAirConditionEstimated As String = "Greater than 250kW" '"100kW - 250kW" '"<= 100kW"
  Public g_sAirConditionInspection As String = "Don't know"

  Public g_DH_PrimaryEnergyConversionF_UserValue As Single = 1.2F
  Public g_bDH_PrimaryEnergyConversionF_UseDefault As Boolean = True

  Public g_bCreateHTMLDataReflectionReports As Boolean = False


  ''' <summary>
  ''' Starts as the running assembly's version string; CleanUpProject sets it to Nothing, so it
  ''' stays null until something assigns it again.
  ''' </summary>
  Public g_sVersionExeLastSaved As String = GlobalAssemblyInfo.Version_Major_Minor_Revision_Release

  ' SPECIAL CONSIDERATION BTN boolean - need to know whether to display first question
  Public g_bBuildingShellAndCore As Boolean = False
  Public g_bSpecConsModPortBuildingModularPortable As Boolean = False
  Public g_sSpecConsModPortPlannedTime As String = "Less than 2 years" '"More than 4 years" '"2 - 4 years"
  Public g_bSpecConsModPortMoreThan70Percent As Boolean = False
  Public g_bSpecConsModPortTERBERNotAvailablePriorOct2010 As Boolean = False
  Public g_sSpecConsModPortDateOfManufacture As String = "After 31 July 2014" '"1 Oct 2010 - 31 July 2014" '"Jan 2006 - Sept 2010" '"Prior Jan 2006"
  Public g_bSpecConsModPortDistressPurchase As Boolean = False
  Public g_MaximumNumberOfStoreys As Integer = 1


  ''' <summary>
  ''' Ten zero characters, "0000000000", two shorter than the placeholder used for g_sUPRN.
  ''' </summary>
  Public g_sUPRN_Scotland As String = StrDup(10, "0")

  Public g_Scotland_AssetRatingEW As Single = -1.0  '    (-1 = doesn't exist)


  'screen blocking Xml
  Public g_sRestrictedAccessXml As String = "No restriction"
  Public g_bEPCRecast_ALT_SYS_CONSIDER_0 As Boolean = False
  Public g_bEPCRecast_ALT_SYS_CONSIDER_1 As Boolean = False
  Public g_bEPCRecast_ALT_SYS_CONSIDER_2 As Boolean = False
  Public g_bEPCRecast_ALT_SYS_CONSIDER_3 As Boolean = False
  Public g_bEPCRecast_ALT_SYS_CONSIDER_4 As Boolean = False
  Public g_bEPCRecast_ALT_SYS_CONSIDER_5 As Boolean = False

  Public gb_LeniCalc As Boolean = False


  Public gs_S_EPC_TYPE As String = "Actual" '"Calculated"

  '---------------------------------------------------------------------------------------------------
  Sub CleanUpProject()

    ' Assigning Nothing gives each type its default, not the declared initial value. Strings
    ' become null rather than "", Booleans become False, numbers become 0, and Dates become
    ' 1/1/0001. Code that reads these fields after cleanup must cope with null strings.
    g_sMPRN = Nothing
    g_sCertifierRelatedPartyDisclosure_NEW_Combo = Nothing
    g_sTransactionType = Nothing
    g_sProjectName = Nothing
    g_sUPRN = Nothing
    ' Becomes 1/1/0001 rather than Today, unlike the declared default.
    g_dInspectionDate = Nothing
    g_sNOSLevel = Nothing
    g_sFileNameWithPath = Nothing
    g_sBuildingType = Nothing
    g_sBuildingAddress = Nothing
    g_sBuildingAddressCont1 = Nothing
    g_sBuildingAddressCont2 = Nothing
    g_sBuildingAddressCont3 = Nothing
    g_sBuildingLocationDescription = Nothing
    g_sBuildingCity = Nothing
    g_sBuildingPostcode = Nothing
    g_sBuildingCounty = Nothing
    g_sOwnerName = Nothing
    g_sOwnerPhoneNo = Nothing
    g_sOwnerAddress = Nothing
    g_sOwnerCity = Nothing
    g_sOwnerPostcode = Nothing
    g_sOwnerCounty = Nothing
    g_sCertifierName = Nothing
    g_sCertifierPhoneNo = Nothing
    g_sCertifierAddress = Nothing
    g_sCertifierCity = Nothing
    g_sCertifierPostcode = Nothing
    g_sCertifierCounty = Nothing
    g_sCertifierAccreditationScheme = Nothing
    g_sCertifierRegistrationNumber = Nothing
    g_sCertifierTradingName = Nothing
    g_sCertifierTradingAddress = Nothing
    g_sCertifierRelatedPartyDisclosure_OLD_FreeText = Nothing
    g_sCertifierQualifications = Nothing
    g_sCertifierInsuranceCompany = Nothing
    g_sCertifierInsurancePolicyNumber = Nothing
    g_sCertifierInsuranceEffectiveStartDate = Nothing
    g_sCertifierInsurancePolicyExpiryDate = Nothing
    ' For a Double, Nothing resets the cover limit to 0.0.
    g_sCertifierInsurancePolicyCoverLimit = Nothing
    g_sCertifierTradingNumber = Nothing
    ' The north direction resets to 0 degrees.
    g_NorthDirectionInDegrees = Nothing
    g_sWeatherZone = Nothing
    g_sElectricPowerFactor = Nothing
    g_bLightMetering = Nothing
    g_bOutOfRangeWarning = Nothing
    ' Both analysis settings become null here, so the baseline defaults declared above are not
    ' restored. Any code that relies on them during project setup needs them assigned again.
    g_sTypeOfAnalysis = Nothing
    g_sStageOfAnalysis = Nothing
    g_bEPCAdditionalBuildingRegulationCheck = Nothing
    g_bOverrideBuildingArea = Nothing
    g_sS6Type = Nothing
    g_bS6NVCredit = Nothing
    ' Uses False explicitly, which has the same effect as Nothing for a Boolean.
    g_bSpecialConservationStatus = False
    g_bEPCinWelshLanguage = Nothing
    g_bDH_CO2F_UseDefault = Nothing
    g_bLightingVoltageReductionSchemeScotland = Nothing
    g_sCertifierStatus = Nothing
    g_sJobReference = Nothing

    ' Each cleanup routine is called with False. Several fields are not reset here and keep their
    ' current values, among them g_lNumberOfZones, the global air-permeability flag and manual
    ' value, g_OverrideBuildingAreaValue, g_S_EPC_PER and the district-heating user values.
    CleanUpLayers(False)
    CleanUpWallInternalConstructions(False)
    CleanUpWallExternalConstructions(False)
    CleanUpRoofExternalConstructions(False)
    CleanUpFloorCeilingInternalConstructions(False)
    CleanUpFloorCeilingExternalConstructions(False)
    CleanUpDoorConstructions(False)
    CleanUpGlassTypes(False)

    CleanUpHVACTypes(False)

    CleanUpDHWTypes(False)
    CleanUpCHP(False)
    CleanUpSES(False)
    CleanUpPVS(False)
    CleanUpWindGens(False)

    CleanUpRecommendations(False)
    CleanUpEPBDAudit(False)
    CleanUpSBEMResults(False)
    CleanUpRecCategories(False)
    CleanUpRecommendationsDefault(False)

    ' The selected-zone collection is emptied in place, so any code holding a reference to it sees
    ' it empty. The two face selections are dropped by setting them to Nothing instead.
    g_ZonesSelected.Clear()
    g_FaceSelected = Nothing
    g_SelectedWorldFace = Nothing


    SetOverZone(Nothing)

    ' The air-conditioning answers become null; g_bAirConditionInstalled and the related output
    ' fields are left as they are.
    g_sAirConditionEstimated = Nothing
    g_sAirConditionInspection = Nothing

    g_sVersionExeLastSaved = Nothing
    g_sSpecConsModPortDateOfManufacture = Nothing
    g_sSpecConsModPortPlannedTime = Nothing
    g_sS6RenewableMain = Nothing
    g_sUPRN_Scotland = Nothing
    g_sRestrictedAccessXml = Nothing
    g_sCertifierEmailAddress = Nothing
    g_sCertifierAccredSchemeWebSite = Nothing
  End Sub

  '-----------------------------
  Function GetAirpermeabilityGlobal() As Single
    Dim SBEMbuildingtype As String
    Dim Qvalue As Single
    ' Reads the analysis type at call time. After CleanUpProject it is Nothing until reassigned,
    ' and that null is what GetQ50DefaultValue would then receive.
    SBEMbuildingtype = g_sTypeOfAnalysis
    ' This starting value never reaches the return, because both branches below overwrite it.
    Qvalue = 10
    ' For example, with the flag True and the analysis type "England and Wales Building
    ' Regulations Part L", the result is whatever GetQ50DefaultValue returns for that string. With
    ' the flag False and the manual value 10.0, the result is 10.0.
    If g_AirPermeabilityGlobalUseDefault = True Then
      Qvalue = GetQ50DefaultValue(SBEMbuildingtype)
    Else
      Qvalue = g_AirPermeabilityGlobalManual
    End If
    Return Qvalue
  End Function


End Module
