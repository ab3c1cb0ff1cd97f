' Holds the program's user-facing English texts as constants, grouped by topic: license labels,
' project repair and load-error messages, numeric and text input validation messages,
' recommendation labels and pass/fail results. Alongside them, stateless mapper functions turn
' enum values from basValidity, basConst, basRenaming and the view and zone-creation enums into
' display strings through Select Case or If chains, so they can be called in any order. Texts with
' {0}-style placeholders need a composite formatting call such as String.Format before display, or
' the braces appear literally. Enum values with no matching branch give an empty string in most
' mappers, UNKNOWN in the recommendation mappers and the back-view label in the view mapper.
Option Explicit On
Imports System.IO
Imports System.Xml.XPath
Imports PriraRia.OperatorOverloading
Imports System.Linq

Module basTexts

    ''' <summary>
    ''' Long license labels; the trial and academic ones carry a description after " - ", while the
    ''' two fully licensed labels differ only in WITH versus WITHOUT, so any comparison against them
    ''' must use the whole string.
    ''' </summary>
    Public Const TEXT_LICENSE_TYPE_FULLY_LICENSED_VERSION As String = "FULLY LICENSED WITHOUT EPC VERSION"
    Public Const TEXT_LICENSE_TYPE_TRIAL_VERSION As String = "TRIAL VERSION - For evaluation purposes only"
    Public Const TEXT_LICENSE_TYPE_ACADEMIC_VERSION As String = "ACADEMIC VERSION - For academic use only"
    Public Const TEXT_LICENSE_TYPE_FULLY_LICENSED_VERSION_FOR_LODGEMENT_START_WITH_CC_132 As String = "FULLY LICENSED WITH EPC VERSION"
    ''' <summary>
    ''' Label for a license that is neither valid nor of a recognised type.
    ''' </summary>
    Public Const TEXT_LICENSE_TYPE_INVALID_LICENSED_VERSION_NOT_SPECIFIED_LICENSETYPE As String = "INVALID LICENSED VERSION OR NOT VALID LICENSE TYPE"
    ''' <summary>
    ''' Short forms: trial and academic keep only the part before " - ", but the fully licensed
    ''' short label holds exactly the same text as its long counterpart, so both constants produce
    ''' identical output.
    ''' </summary>
    Public Const TEXT_LICENSE_TYPE_FULLY_LICENSED_VERSION_SHORT As String = "FULLY LICENSED WITHOUT EPC VERSION"
    Public Const TEXT_LICENSE_TYPE_TRIAL_VERSION_SHORT As String = "TRIAL VERSION"
    Public Const TEXT_LICENSE_TYPE_ACADEMIC_VERSION_SHORT As String = "ACADEMIC VERSION"

    ''' <summary>
    ''' {0} receives the zone; the doubled quotes inside the literal put one quote character on each
    ''' side of Edit Zone in 3D in the final message.
    ''' </summary>
    Public Const TEXT_EXTERNAL_ADJACENCIES_NOT_CALCULATED_MESSAGE As String = "Adjacencies cannot be calculated for zone {0}. Please check this zone for points that are very near to each other. You could also try editing the zone using ""Edit Zone in 3D"", or you could try deleting and recreating the zone."

    ''' <summary>
    ''' The three HVAC texts form a sequence: what is wrong, what was changed automatically, and
    ''' what the user must do next; none has placeholders.
    ''' </summary>
    Public Const TEXT_PROJECT_CONTAINS_NO_LONGER_SUPPORTED_HVAC_TYPES As String = "The project contains HVAC systems that are no longer supported."
    Public Const TEXT_AFFECTED_HVACS_TYPE_SET_TO_BLANK As String = "For the affected HVAC types, the HVAC system was set to blank."
    Public Const TEXT_HVACS_REDEFINE_AND_CORRECT_ERRORS As String = "Please redefine the HVAC systems used in the affected HVAC types."

    ''' <summary>
    ''' Both constants hold the same text, so whichever one a caller picks, the heading looks
    ''' identical.
    ''' </summary>
    Public Const TEXT_ISSUES_WITH_THE_CURRENT_PROJECT_DATA As String = "Issues with the current project data (original state on loading):"
    Public Const TEXT_ISSUES_WITH_THE_CURRENT_PROJECT_DATA_ORIGINAL_STATE_ON_LOADING As String = "Issues with the current project data (original state on loading):"
    ''' <summary>
    ''' Private, so other modules reach this text only through
    ''' Get_TEXT_ANY_PROBLEMS_MUST_BE_RESOLVED.
    ''' </summary>
    Private Const TEXT_PRIVATE_ALL_PROBLEMS_TEXT_LOG As String = "All problems with the project data must be resolved before the calculation can be performed."

    ''' <summary>
    ''' Chooses where a message is shown; with no explicit values the members are 0 and 1.
    ''' </summary>
    Public Enum eReportingOption
        RepairFileTextLog
        MessageBox
    End Enum

    ''' <summary>
    ''' Both defined reporting options map to the same private text, so for them the result does not
    ''' depend on the argument; an integer cast to eReportingOption outside 0 to 1 matches no Case
    ''' and returns the empty initial value.
    ''' </summary>
    Public Function Get_TEXT_ANY_PROBLEMS_MUST_BE_RESOLVED(ByVal pReportingOption As eReportingOption) As String
        Dim vReturn As String = ""

        Select Case pReportingOption
            Case eReportingOption.RepairFileTextLog
                vReturn = TEXT_PRIVATE_ALL_PROBLEMS_TEXT_LOG
            Case eReportingOption.MessageBox
                vReturn = TEXT_PRIVATE_ALL_PROBLEMS_TEXT_LOG
        End Select
        ' Assigning to the function name sets the return value, with the same effect as Return.
        Get_TEXT_ANY_PROBLEMS_MUST_BE_RESOLVED = vReturn
    End Function

    ''' <summary>
    ''' Maps basRenaming.eExternalInternal to a word; any value other than External or Internal
    ''' returns the empty string.
    ''' </summary>
    Public Function GetTextExternalInternal(ByVal pExternalInternal As basRenaming.eExternalInternal) As String
        Dim vReturn As String = ""

        Select Case pExternalInternal
            Case basRenaming.eExternalInternal.External : vReturn = "External"
            Case basRenaming.eExternalInternal.Internal : vReturn = "Internal"
        End Select
        Return vReturn
    End Function


    Public Const TEXT_YOU_HAVE_TO_MAKE_THE_FOLLOWING_CHANGES_TO_FIX_THE_PROJECT_DATA As String = "You have to make the following changes to fix the project data:"


    ''' <summary>
    ''' Header followed by three action lines used when duplicate zone names are repaired; note the
    ''' adjacency action reads "reset", whatever the constant name says.
    ''' </summary>
    Public Const TEXT_REPAIRFILE_DUPLICATE_ZONE_NAMES_THE_FOLLOWING_ACTIONS_HAVE_BEEN_PERFORMED As String = "The following actions have been performed:"
    Public Const TEXT_REPAIRFILE_DUPLICATE_ZONE_NAMES_AFFECTED_ZONES_HAVE_BEEN_RENAMED As String = "Affected zones have been renamed"
    Public Const TEXT_REPAIRFILE_DUPLICATE_ZONE_NAMES_PROJECT_TREE_HAS_BEEN_REBUILT As String = "Project tree has been rebuilt"
    Public Const TEXT_REPAIRFILE_DUPLICATE_ZONE_NAMES_ADJACENCIES_HAVE_BEEN_CLEARED As String = "Adjacencies have been reset"


    ''' <summary>
    ''' Glass and construction references use this header plus the "reset" and "review" texts
    ''' further down; HVAC and DHW follow the same three-part pattern of header, reset note and
    ''' review request.
    ''' </summary>
    Public Const TEXT_REPAIRFILE_GLASSDOOR_PROJECT_CONTAINS_REFERENCES As String = "The project contains references to some glass types or constructions that no longer exist. These are listed below."
    Public Const TEXT_REPAIRFILE_HVAC_REFERENCES As String = "The project contains references to some HVAC types that no longer exist. These are listed below."
    Public Const TEXT_REPAIRFILE_HVAC_REFERENCES_RESET As String = "These references were reset to use the default HVAC type."
    Public Const TEXT_REPAIRFILE_HVAC_REFERENCES_REVIEW As String = "Please review these cases to check if a different HVAC type should be used."
    Public Const TEXT_REPAIRFILE_DHW_REFERENCES As String = "The project contains references to some DHW types that no longer exist. These are listed below."
    ''' <summary>
    ''' {0} receives the default DHW type name, which appears in quotes because of the doubled quote
    ''' characters.
    ''' </summary>
    Public Const TEXT_REPAIRFILE_DHW_REFERENCES_RESET As String = "These references were reset to use the default DHW type ""{0}""."
    Public Const TEXT_REPAIRFILE_DHW_REFERENCES_REVIEW As String = "Please review these cases to check if a different DHW type should be used."
    Public Const TEXT_REPAIRFILE_GLASSDOOR_REFERENCES_WERE_RESET As String = "These references were reset to use the default glass type or construction."
    Public Const TEXT_REPAIRFILE_GLASSDOOR_PLEASE_REVIEW As String = "Please review these cases to check if a different glass type or constructions should be used."
    ''' <summary>
    ''' {0} receives the unsupported HVAC system; TEXT_HVAC_TYPE_WITH_NAME and
    ''' TEXT_DHW_TYPE_WITH_NAME each wrap a single type name in quotes.
    ''' </summary>
    Public Const TEXT_REPAIR_FILE_FOLLOWING_HVAC_TYPES As String = "The following HVAC types use the ""{0}"" HVAC system, which is no longer supported:"
    Public Const TEXT_HVAC_TYPE_WITH_NAME As String = "HVAC type: ""{0}"""
    Public Const TEXT_DHW_TYPE_WITH_NAME As String = "DHW type: ""{0}"""
    ''' <summary>
    ''' The load-error texts end with "The error reported was: " including the trailing space and no
    ''' placeholder, so the error text must be appended after formatting {0} with the file name;
    ''' vbNewLine splits each message into separate lines.
    ''' </summary>
    Public Const TEXT_CAD_FILE_LOAD_ERROR As String = "Error occured on loading CAD file ""{0}""." & vbNewLine & "Perhaps the file is not a valid CAD file." & vbNewLine & "The error reported was: "
    Public Const TEXT_PDF_FILE_LOAD_ERROR As String = "Error occured on loading PDF file ""{0}""." & vbNewLine & "Perhaps the file is not a valid PDF file." & vbNewLine & "The error reported was: "
    ''' <summary>
    ''' The supported-formats list is written out here and again in TEXT_PICTURE_SUPPORTED_FORMATS;
    ''' changing the list means editing both constants.
    ''' </summary>
    Public Const TEXT_PICTURE_LOAD_ERROR As String = "Error occured on loading picture file ""{0}""." & vbNewLine & "Perhaps the file is not a valid picture file." & vbNewLine & "Supported picture formats are: " & vbNewLine & "Windows Bitmap files (*.bmp); JPEG files (*.jpg|*.jpeg); PNG files (*.png); TIFF files (*.tiff)" & vbNewLine & "The error reported was: "
    Public Const TEXT_PICTURE_SUPPORTED_FORMATS As String = "Supported picture formats are: " & vbNewLine & "Windows Bitmap files (*.bmp); JPEG files (*.jpg|*.jpeg); PNG files (*.png); TIFF files (*.tiff)"

    ''' <summary>
    ''' Both constants hold "Entered value:", whatever their names suggest, so either produces the
    ''' same label.
    ''' </summary>
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_INTENDED_VALUE As String = "Entered value:"
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_ENTERED_VALUE As String = "Entered value:"
    ''' <summary>
    ''' These address numeric input; the equivalents for free-text input carry the _TEXT suffix
    ''' further down.
    ''' </summary>
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_VALUE_CORRECTED_AUTOMATICALLY As String = "Value was adjusted automatically."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_ENTERING_PROHIBITED As String = "Entering of invalid numbers was blocked."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_THOUSANDS_SEPERATOR_NOT_ALLOWED_REPLACED As String = "Thousands separators are not allowed and are replaced by decimal point."

    ''' <summary>
    ''' Same text as the Negative_Numeric variant; the variants differ only in the allowed
    ''' characters: Numeric adds no minus, Negative_Numeric allows minus, Integer_Numeric allows
    ''' digits only, Negative_Integer_Numeric allows digits and minus, and TEXT lists none.
    ''' </summary>
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_INVALID_CHARACTERS As String = "Intended value contains invalid characters." & vbNewLine & "Allowed characters are the digits 0-9, decimal point, thousands seperators and minus."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_DECIMAL_SEPERATOR_ONLY_ONCE As String = "Decimal point can’t be entered more than once."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_NO_DECIMALS As String = "Integer required, so decimal point can’t be entered."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_ONLY_ONE_MINUS As String = "Only one minus sign can be used in a negative number."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_MINUS_ONLY_AT_BEGIN As String = "A minus sign can only be used at the beginning of a negative number."

    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_MINUS_NOT_ALLOWED As String = "Negative numbers are not allowed."
    ''' <summary>
    ''' Singular wording for exactly one decimal; for other counts use ONLY_N_DECIMALS, e.g. {0} = 2
    ''' gives "Numbers can only be entered to 2 decimal places."
    ''' </summary>
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_ONLY_1_DECIMAL As String = "Numbers can only be entered to 1 decimal place."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_ONLY_N_DECIMALS As String = "Numbers can only be entered to {0} decimal places."
    Public Const TEXT_ctlNumericUpDown_ValidateSetError_ERROR_ONLY_MINUS_ENTERED As String = "A minus sign was entered on its own."
    ''' <summary>
    ''' {0} is the lower bound and {1} the upper bound, e.g. 0 and 100 give "Valid range from 0 to
    ''' 100."
    ''' </summary>
    Public Const TEXT_ctlNumericUpDown_Valid_Range_From_To As String = "Valid range from {0} to {1}."


    ''' <summary>
    ''' Free-text counterparts of the numeric correction and blocking messages, plus a replacement
    ''' notice that has no numeric equivalent.
    ''' </summary>
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_VALUE_CORRECTED_AUTOMATICALLY_TEXT As String = "Text was adjusted automatically."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_ENTERING_PROHIBITED_TEXT As String = "Entering of invalid characters was blocked."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_REPLACING_PROHIBITED_TEXT As String = "Invalid characters were replaced during entering."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_INVALID_CHARACTERS_Numeric As String = "Intended value contains invalid characters." & vbNewLine & "Allowed characters are the digits 0-9, decimal point and thousands seperators."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_INVALID_CHARACTERS_Negative_Numeric As String = "Intended value contains invalid characters." & vbNewLine & "Allowed characters are the digits 0-9, decimal point, thousands seperators and minus."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_INVALID_CHARACTERS_Integer_Numeric As String = "Intended value contains invalid characters." & vbNewLine & "Allowed characters are the digits 0-9."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_INVALID_CHARACTERS_Negative_Integer_Numeric As String = "Intended value contains invalid characters." & vbNewLine & "Allowed characters are the digits 0-9 and minus."
    Public Const TEXT_ctlNumericUpDown_GetErrorMessage_ERROR_INVALID_CHARACTERS_TEXT As String = "Intended value contains invalid characters."

    ''' <summary>
    ''' {0} is the input name, {1} the stored value and {2} the maximum, e.g. ("Setting A", 12.5,
    ''' 10) gives "Setting A: Value 12.5 exceeds maximum value 10 and was set to maximum."
    ''' </summary>
    Public Const TEXT_RepairFile_DHW_SETTINGS_ApplyCorrection_Maximum As String = "{0}: Value {1} exceeds maximum value {2} and was set to maximum."
    ''' <summary>
    ''' Example: ("X", 1.2345, 2, 1.23) gives "X: Too many decimal places in 1.2345, the maximum
    ''' decimals are 2. The value was rounded to 1.23."
    ''' </summary>
    Public Const TEXT_RepairFile_DHW_SETTINGS_ApplyCorrection_Decimals As String = "{0}: Too many decimal places in {1}, the maximum decimals are {2}. The value was rounded to {3}."
    '(0) Name of optional input
    '(1) Value in project file
    '(2) Maximum decimals in program
    '(3) Value after automatic correction
    Public Const TEXT_RepairFile_DHW_SETTINGS_Optional_DHW_Settings_Corrected As String = "Optional settings of DHW Types were corrected:"


    ''TPD recommendations
    Public Const TEXT_RECOMMENDATION_HIGH As String = "HIGH"
    ''' <summary>
    ''' MEDIUM is shared by the High/Medium/Low and Long/Medium/Short mappers, and UNKNOWN by all
    ''' three recommendation mappers.
    ''' </summary>
    Public Const TEXT_RECOMMENDATION_MEDIUM As String = "MEDIUM"
    Public Const TEXT_RECOMMENDATION_LOW As String = "LOW"
    Public Const TEXT_RECOMMENDATION_UNKNOWN As String = "UNKNOWN"
    Public Const TEXT_RECOMMENDATION_LONG As String = "LONG"
    Public Const TEXT_RECOMMENDATION_SHORT As String = "SHORT"
    Public Const TEXT_RECOMMENDATION_GOOD As String = "GOOD"
    Public Const TEXT_RECOMMENDATION_FAIR As String = "FAIR"
    Public Const TEXT_RECOMMENDATION_POOR As String = "POOR"

    ''' <summary>
    ''' Result labels; none of the mappers in this module returns them.
    ''' </summary>
    Public Const TEXT_RESULT_PASS As String = "PASS"
    Public Const TEXT_RESULT_FAIL As String = "FAIL"


    ''' <summary>
    ''' One message per listed basValidity.eHVACError member; UNDEFINED gives a bracketed marker,
    ''' and a member with no Case here returns the empty string, so each new eHVACError member needs
    ''' a Case added to get visible text.
    ''' </summary>
    Public Function GetHVACErrorMessage(ByVal pHVACError As basValidity.eHVACError) As String
        Dim vReturn As String = ""
        Select Case pHVACError
            Case basValidity.eHVACError.UNDEFINED
                vReturn = "<<<UNDEFINED ERROR>>>"
            Case basValidity.eHVACError.NO_NAME_ENTERED
                vReturn = "You must enter a name"
            Case basValidity.eHVACError.HVAC_TYPE_NOT_SELECTED
                vReturn = "You must select an HVAC type"
            Case basValidity.eHVACError.HEAT_SOURCE_NOT_SELECTED
                vReturn = "You must select a Heat Source"
            Case basValidity.eHVACError.FUEL_TYPE_NOT_SELECTED
                vReturn = "You must select a Fuel Type for Heating"
            Case basValidity.eHVACError.HEATING_ECAS_INFORMATION_NOT_SELECTED
                vReturn = "You must select Heating ECAs information"
            Case basValidity.eHVACError.HEATING_DEFAULT_HEATING_SEASONAL_EFFICIENCY_NOT_GET
                vReturn = "You must Get the Default Heating Seasonal Efficiency value"
            Case basValidity.eHVACError.HVAC_PACK_CHILLER_TYPE_NOT_SELECTED
                vReturn = "You must select the Pack Chiller Type"
            Case basValidity.eHVACError.HVAC_PACK_CHILLER_KW_NOT_SELECTED
                vReturn = "You must select the Pack Chiller kW"
            Case basValidity.eHVACError.COOLING_SEASONAL_EFFICIENCY_IS_ZERO
                vReturn = "You must select a cooling seasonal efficiency greater than 0"
            Case basValidity.eHVACError.HEATING_SEASONAL_EFFICIENCY_IS_ZERO
                vReturn = "You must select a heating seasonal efficiency greater than 0"
            Case basValidity.eHVACError.HEATRECOVERY_NOT_SELECTED
                vReturn = "You must select a Heat Recovery"
            Case basValidity.eHVACError.COOLING_DEFAULT_SEASONAL_EFFICIENCY_NOT_GET
                vReturn = "You must Get the Cooling Seasonal Efficiency value"
            Case basValidity.eHVACError.HEATRECOVERY_DEFAULT_SEASONAL_EFFICIENCY_NOT_GET
                vReturn = "You must Get the Heat Recovery System Seasonal Efficiency value"
            Case basValidity.eHVACError.AUXILIARY_ENERGY_OF_FANNED_WARM_AIR_HEATERS_NOT_GET
                vReturn = "You must Get the Auxiliary Energy of Fanned Warm Air Heaters value"
            Case basValidity.eHVACError.RADIANT_EFFICIENCY_NOT_ENTERED
                vReturn = "You must supply a Radiant Efficiency, either default or manually entered"
            Case basValidity.eHVACError.RADIANT_EFFICIENCY_LESS_EQUAL_ZERO
                vReturn = "You must select a Radiant Efficiency greater than 0"
            Case basValidity.eHVACError.COOLING_NOMINAL_EFFICIENCY_IS_ZERO
                vReturn = "You must select a cooling nominal efficiency greater than 0"
            Case basValidity.eHVACError.COOLING_DEFAULT_NOMINAL_EFFICIENCY_NOT_GET
                vReturn = "You must Get the Coolilng Nominal Efficiency value"
            Case basValidity.eHVACError.HVAC_COOLING_FUEL_TYPE_NOT_SELECTED
                vReturn = "You must select a Fuel Type for Cooling"
            Case basValidity.eHVACError.BI_VALENT_HEAT_SOURCE_NOT_SELECTED
                vReturn = "You must select a Heat Source in all entries for Bi-valent Systems"
            Case basValidity.eHVACError.BI_VALENT_FUEL_TYPE_NOT_SELECTED
                vReturn = "You must select a Fuel Type in all entries for Bi-valent Systems"
            Case basValidity.eHVACError.BI_VALENT_GEN_SEFF_IS_ZERO
                vReturn = "You must enter Generation Seasonal Efficiency greater than 0 in all entries for Bi-valent Systems"
            ' The condition covers a sum of exactly 100 percent as well as more, since the primary
            ' system then has no share of the load.
            Case basValidity.eHVACError.BI_VALENT_SUM_PERCENT_LOAD_GREATER_EQUAL_100_PERCENT
                vReturn = "No load is left for the primary system, as the the sum of percent of load of all entries for Bi-Valent Systems is greater or equal 100 %."
        End Select
        Return vReturn
    End Function

    ''' <summary>
    ''' Same pattern as GetHVACErrorMessage for basValidity.eDHWError: unlisted members return the
    ''' empty string, and the bi-valent percent-load text is word for word the HVAC one.
    ''' </summary>
    Public Function GetDHWErrorMessage(ByVal pDHWError As basValidity.eDHWError) As String
        Dim vReturn As String = ""
        Select Case pDHWError
            Case basValidity.eDHWError.UNDEFINED
                vReturn = "<<<UNDEFINED ERROR>>>"
            Case basValidity.eDHWError.NO_NAME_ENTERED
                vReturn = "You must enter a name"
            Case basValidity.eDHWError.HEAT_GENERATOR_TYPE_NOT_SELECTED
                vReturn = "You must enter the Heat Generator Type"
            Case basValidity.eDHWError.FUEL_TYPE_NOT_SELECTED
                vReturn = "You must enter a Fuel Type"
            Case basValidity.eDHWError.DEFAULT_EFFICIENCY_NOT_GET
                vReturn = "You must Get the Default Generator Efficiency value"
            Case basValidity.eDHWError.USER_EFFICIENCY_IS_ZERO
                vReturn = "You must enter a Generator Efficiency value greater than 0"
            Case basValidity.eDHWError.BI_VALENT_HEAT_GENERATOR_TYPE_NOT_SELECTED
                vReturn = "You must select a Heat Generator Type in all entries for Bi-valent Systems"
            Case basValidity.eDHWError.BI_VALENT_FUEL_TYPE_NOT_SELECTED
                vReturn = "You must select a Fuel Type in all entries for Bi-valent Systems"
            Case basValidity.eDHWError.BI_VALENT_GEN_SEFF_IS_ZERO
                vReturn = "You must enter a Generation Seasonal Efficiency greater than 0 in all entries for Bi-valent Systems"
            Case basValidity.eDHWError.BI_VALENT_SUM_PERCENT_LOAD_GREATER_EQUAL_100_PERCENT
                vReturn = "No load is left for the primary system, as the the sum of percent of load of all entries for Bi-Valent Systems is greater or equal 100 %."
        End Select
        Return vReturn
    End Function

    ''' <summary>
    ''' Starting from UNKNOWN means an out-of-range value falls back to UNKNOWN rather than empty,
    ''' so the explicit UNKNOWN case only repeats the default; Case order is irrelevant because each
    ''' Case tests equality.
    ''' </summary>
    Public Function TEXT_eRecommendationHighMediumLowUnknown(ByVal pValue As basConst.eRecommendationHighMediumLowUnknown) As String
        Dim str As String = TEXT_RECOMMENDATION_UNKNOWN
        Select Case pValue
            Case basConst.eRecommendationHighMediumLowUnknown.HIGH
                str = TEXT_RECOMMENDATION_HIGH
            Case basConst.eRecommendationHighMediumLowUnknown.LOW
                str = TEXT_RECOMMENDATION_LOW
            Case basConst.eRecommendationHighMediumLowUnknown.MEDIUM
                str = TEXT_RECOMMENDATION_MEDIUM
            Case basConst.eRecommendationHighMediumLowUnknown.UNKNOWN
                str = TEXT_RECOMMENDATION_UNKNOWN
        End Select
        Return str
    End Function

    ''' <summary>
    ''' Same fallback to UNKNOWN for any value outside GOOD, FAIR and POOR.
    ''' </summary>
    Public Function TEXT_eRecommendationGoodFairPoorUnknown(ByVal pValue As basConst.eRecommendationGoodFairPoorUnknown) As String
        Dim str As String = TEXT_RECOMMENDATION_UNKNOWN
        Select Case pValue
            Case basConst.eRecommendationGoodFairPoorUnknown.GOOD
                str = TEXT_RECOMMENDATION_GOOD
            Case basConst.eRecommendationGoodFairPoorUnknown.FAIR
                str = TEXT_RECOMMENDATION_FAIR
            Case basConst.eRecommendationGoodFairPoorUnknown.POOR
                str = TEXT_RECOMMENDATION_POOR
            Case basConst.eRecommendationGoodFairPoorUnknown.UNKNOWN
                str = TEXT_RECOMMENDATION_UNKNOWN
        End Select
        Return str
    End Function

    ''' <summary>
    ''' Same fallback to UNKNOWN; MEDIUM reuses the text of the High/Medium/Low scale.
    ''' </summary>
    Public Function TEXT_eRecommendationLongMediumShortUnknown(ByVal pValue As basConst.eRecommendationLongMediumShortUnknown) As String
        Dim str As String = TEXT_RECOMMENDATION_UNKNOWN
        Select Case pValue
            Case basConst.eRecommendationLongMediumShortUnknown.LONG
                str = TEXT_RECOMMENDATION_LONG
            Case basConst.eRecommendationLongMediumShortUnknown.MEDIUM
                str = TEXT_RECOMMENDATION_MEDIUM
            Case basConst.eRecommendationLongMediumShortUnknown.SHORT
                str = TEXT_RECOMMENDATION_SHORT
            Case basConst.eRecommendationLongMediumShortUnknown.UNKNOWN
                str = TEXT_RECOMMENDATION_UNKNOWN
        End Select
        Return str
    End Function

    ''' <summary>
    ''' pShortText picks one word instead of a phrase, e.g. (Left, True) gives "Left" and (Left,
    ''' False) gives "View from Left"; the final Else catches Back and any other value, so an
    ''' unknown view is shown as the back view.
    ''' </summary>
    Public Function GetTextForEnum_eView2D(ByVal pView2D As eView2D, ByVal pShortText As Boolean) As String
        Dim vReturn As String = ""
        If pView2D = eView2D.Plan Then
            ' IIf evaluates both arguments and returns Object, hence the CStr; both arguments are
            ' literals here, so evaluating both has no side effect.
            vReturn = CStr(IIf(pShortText, "Plan", "Plan View"))
        ElseIf pView2D = eView2D.Left Then
            vReturn = CStr(IIf(pShortText, "Left", "View from Left"))
        ElseIf pView2D = eView2D.Front Then
            vReturn = CStr(IIf(pShortText, "Front", "View from Front"))
        ElseIf pView2D = eView2D.Right Then
            vReturn = CStr(IIf(pShortText, "Right", "View from Right"))
        Else
            vReturn = CStr(IIf(pShortText, "Back", "View from Back"))
        End If

        Return vReturn
    End Function


    ''' <summary>
    ''' No Case Else, so unlike the view mapper an unlisted value returns the empty string.
    ''' </summary>
    Public Function GetTextForEnum_eZoneCreationType(ByVal pZoneCreationType As eZoneCreationType, ByVal pShortText As Boolean) As String
        Dim vReturn As String = ""

        Select Case pZoneCreationType
            Case eZoneCreationType.Freehand
                vReturn = CStr(IIf(pShortText, "Freehand", "Freehand Mode"))
            Case eZoneCreationType.Rectangular
                vReturn = CStr(IIf(pShortText, "Rectangular", "Rectangular Mode"))
            Case eZoneCreationType.Roof
                vReturn = CStr(IIf(pShortText, "Roof", "Roof Mode"))
            Case eZoneCreationType.UNDEFINED
                vReturn = CStr(IIf(pShortText, "UNDEFINED", "UNDEFINED TYPE OF ZONE CREATION"))
        End Select
        Return vReturn
    End Function

End Module
