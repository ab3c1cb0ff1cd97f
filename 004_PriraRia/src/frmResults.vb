' Form that displays building-regulation results: it declares the buttons, tab pages, three
' MSChart controls, two FlexCell grids and a text box, and holds the figures those controls show.
' The fields cover energy tables by end use and fuel type, PEPS breakdowns for the actual,
' notional, reference and typical cases, rating values with their bands, and separate
' Ireland/Jersey and Wales compliance values. String constants hold the row markers of SBEM CSV
' report sections, with variants for different software versions. Integer constants fix the
' columns of the result history grid.
Option Strict On
Option Explicit On

Partial Friend Class frmResults
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers declared with Handles clauses attach automatically whenever
    ''' one of these fields is assigned a control.
    ''' </summary>
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents tabctrlResults As System.Windows.Forms.TabControl
    Friend WithEvents tabcompliance As System.Windows.Forms.TabPage
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents btnCompare As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents tabMonthlyEnergyConsumptionbyEndUses As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Each of the three chart controls sits on its own tab page, declared just above it.
    ''' </summary>
    Friend WithEvents AxMSChartMonthEndUses As AxMSChart20Lib.AxMSChart
    Friend WithEvents tabEnergyConsumptionbyEndUses As System.Windows.Forms.TabPage
    Friend WithEvents AxMSChartEndUses As AxMSChart20Lib.AxMSChart
    Friend WithEvents tabMonthlyEnergyConsumptionbyFuelType As System.Windows.Forms.TabPage
    Friend WithEvents AxMSChartMonthFuelType As AxMSChart20Lib.AxMSChart
    ''' <summary>
    ''' The two FlexCell grids and the text box are the non-chart display surfaces on the form.
    ''' </summary>
    Friend WithEvents GridCurrentResult As FlexCell.Grid
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents GridSBEMSummary As FlexCell.Grid
    Friend WithEvents btnSaveImage As System.Windows.Forms.Button
    Friend WithEvents btnCopyImage As System.Windows.Forms.Button
    ''' <summary>
    ''' One shared dialog instance; any settings left from a previous use stay on it for the next
    ''' one.
    ''' </summary>
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnSBEMOutputs As System.Windows.Forms.Button
    Friend WithEvents btnDataReflectionActual As System.Windows.Forms.Button

    '==================================================================================================
    ' Energy consumption by End Uses
    '==================================================================================================
    Dim m_EnergyConsumptionByEndUsesTitles(5) As String
    ''' <summary>
    ''' VB array bounds are upper bounds, so this is 12 rows (0 to 11) by 6 columns (0 to 5), and
    ''' the title array above has 6 entries, one per column.
    ''' </summary>
    Dim m_EnergyConsumptionByEndUses(11, 5) As Double
    '==================================================================================================
    ' Energy consumption by Fuel Type
    '==================================================================================================
    Dim m_EnergyConsumptionByFuelTypeTitles(10) As String
    ''' <summary>
    ''' 12 rows (0 to 11) by 11 columns (0 to 10), matching the 11 entries of the title array above.
    ''' </summary>
    Dim m_EnergyConsumptionByFuelType(11, 10) As Double
    '==================================================================================================
    ' HEATING, COOLING, AUX, LIGHTING, EQUIPMENT, DHW values are read from PEPS Reports only.
    '==================================================================================================
    Dim m_AssetHeating As Double = -1
    ''' <summary>
    ''' The actual-case PEPS fields start at -1 rather than 0, so a value that was never assigned
    ''' differs from a reported zero.
    ''' </summary>
    Dim m_AssetCooling As Double = -1
    Dim m_AssetAuxEnergy As Double = -1
    Dim m_AssetLighting As Double = -1
    Dim m_AssetDHW As Double = -1
    Dim m_AssetTotal As Double = -1
    ''' <summary>
    ''' Records which report-format variant the actual-case values came from, and starts as
    ''' UNDEFINED.
    ''' </summary>
    Dim m_PepsReportCase As ePEPSReportSBEMVersion = ePEPSReportSBEMVersion.UNDEFINED
    Dim m_AssetEquip As Double = -1
    Dim m_AssetTotalPlusEquip As Double = -1
    Dim m_AssetDispCHP As Double = -1
    Dim m_AssetTotalPlusDispCHP As Double = -1
    '==================================================================================================
    ' HEATING, COOLING, AUX, LIGHTING, EQUIPMENT, DHW NOTIONAL values are read from PEPS Reports only.
    '==================================================================================================
    Dim m_AssetHeatingNotional As Double = -1
    ''' <summary>
    ''' The notional, reference and typical groups below repeat the actual-case layout field for
    ''' field, and each has its own version marker.
    ''' </summary>
    Dim m_AssetCoolingNotional As Double = -1
    Dim m_AssetAuxEnergyNotional As Double = -1
    Dim m_AssetLightingNotional As Double = -1
    Dim m_AssetDHWNotional As Double = -1
    Dim m_AssetTotalNotional As Double = -1
    Dim m_PepsReportCaseNotional As ePEPSReportSBEMVersion = ePEPSReportSBEMVersion.UNDEFINED
    Dim m_AssetEquipNotional As Double = -1
    Dim m_AssetTotalPlusEquipNotional As Double = -1
    Dim m_AssetDispCHPNotional As Double = -1
    Dim m_AssetTotalPlusDispCHPNotional As Double = -1
    '==================================================================================================
    ' HEATING, COOLING, AUX, LIGHTING, EQUIPMENT, DHW REFERENCE values are read from PEPS Reports only.
    '==================================================================================================
    Dim m_AssetHeatingReference As Double = -1
    Dim m_AssetCoolingReference As Double = -1
    Dim m_AssetAuxEnergyReference As Double = -1
    Dim m_AssetLightingReference As Double = -1
    Dim m_AssetDHWReference As Double = -1
    Dim m_AssetTotalReference As Double = -1
    Dim m_PepsReportCaseReference As ePEPSReportSBEMVersion = ePEPSReportSBEMVersion.UNDEFINED
    Dim m_AssetEquipReference As Double = -1
    Dim m_AssetTotalPlusEquipReference As Double = -1
    Dim m_AssetDispCHPReference As Double = -1
    Dim m_AssetTotalPlusDispCHPReference As Double = -1
    '==================================================================================================
    ' HEATING, COOLING, AUX, LIGHTING, EQUIPMENT, DHW TYPICAL values are read from PEPS Reports only.
    '==================================================================================================
    Dim m_AssetHeatingTypical As Double = -1
    Dim m_AssetCoolingTypical As Double = -1
    Dim m_AssetAuxEnergyTypical As Double = -1
    Dim m_AssetLightingTypical As Double = -1
    Dim m_AssetDHWTypical As Double = -1
    Dim m_AssetTotalTypical As Double = -1
    Dim m_PepsReportCaseTypical As ePEPSReportSBEMVersion = ePEPSReportSBEMVersion.UNDEFINED
    Dim m_AssetEquipTypical As Double = -1
    Dim m_AssetTotalPlusEquipTypical As Double = -1
    Dim m_AssetDispCHPTypical As Double = -1
    Dim m_AssetTotalPlusDispCHPTypical As Double = -1
    '==================================================================================================
    'Total KG/m2 of CO2 per m2 is only updated in case of Non-Domestic and valid for Ireland only.
    '==================================================================================================
    Dim m_TotalKGofCO2Perm2 As Double
    ''' <summary>
    ''' Defaults to the building-regulation mode until set otherwise.
    ''' </summary>
    Dim m_RESULT_SCREEN_MODE As eRESULT_SCREEN_MODE = eRESULT_SCREEN_MODE.BUILDING_REGULATION
    Dim m_TypeOfAnalysis As String = ""
    ''' <summary>
    ''' Unlike most of its neighbours this has no initializer, so it starts at 0 rather than -1.
    ''' </summary>
    Dim m_NOTIONAL As Double
    Dim m_TER As Double = -1
    Dim m_TER_BAND As String = ""
    Dim m_TYPICAL As Double = -1
    Dim m_TYPICAL_BAND As String = ""
    Dim m_BER As Double = -1
    Dim m_BER_BAND As String = ""
    Dim m_S_BER_COMP_E_W As Double = -1
    Dim m_S_BER_COMP_E_W_BAND As String = ""
    Dim m_SER As Double = -1
    Dim m_SER_BAND As String = ""
    Dim m_BER_IMPROVED As Double = -1
    Dim m_BER_IMPROVED_BAND As String = ""
    Dim m_EPC_RATING As Double = -1
    Dim m_EPC_RATING_BAND As String = ""
    Dim m_IF As Double = -1
    Dim m_LZC As Double = -1
    Dim m_RESULT As String = ""
    ''' <summary>
    ''' Pass flags start False, so a result counts as failed until it is set.
    ''' </summary>
    Dim m_PASS As Boolean = False
    ''' <summary>
    ''' Field initializers run during construction, before InitializeComponent in New, so if this
    ''' conversion throws, the form cannot be created.
    ''' </summary>
    Dim m_DateCreated As Date = CDate(DATE_INDICATING_OPTIONAL)
    ''' <summary>
    ''' Ireland and Jersey share these fields, and each has its own CSV marker below.
    ''' </summary>
    Dim m_Ireland_Jersey_CO2_Actual As Double = -1
    Dim m_Ireland_Jersey_CO2_Reference As Double = -1
    Dim m_Ireland_Jersey_CO2_Target As Double = -1
    Dim m_Ireland_Jersey_CO2_CPC As Double = -1
    Dim m_Ireland_Jersey_CO2_Pass As Boolean = False

    Dim m_Ireland_Jersey_Primary_Energy_Actual As Double = -1
    Dim m_Ireland_Jersey_Primary_Energy_Reference As Double = -1
    Dim m_Ireland_Jersey_Primary_Energy_EPC As Double = -1
    Dim m_Ireland_Jersey_Primary_Energy_Target As Double = -1
    Dim m_Ireland_Jersey_Primary_Energy_Pass As Boolean = False

    Dim m_Ireland_Jersey_CO2_Notional As Double = -1
    Dim m_Ireland_Jersey_CO2_Rating As Double = -1
    Dim m_Ireland_Jersey_Primary_Energy_Notional As Double = -1
    ''' <summary>
    ''' The primary-energy rating is a String, unlike the Double CO2 rating above it.
    ''' </summary>
    Dim m_Ireland_Jersey_Primary_Energy_Rating As String = ""

    ''' <summary>
    ''' Wales primary-energy figures, with a separate result text and pass flag from the Wales
    ''' criterion 1 fields below.
    ''' </summary>
    Dim m_Wales_PEC_Actual As Double = -1
    Dim m_Wales_PEC_Notional As Double = -1
    Dim m_Wales_PEC_IF As Double = -1
    Dim m_Wales_PEC_RB As Double = -1
    Dim m_Wales_PEC_RED As Double = -1
    Dim m_Wales_PEC_TPEC As Double = -1
    Dim m_Wales_PEC_Result As String = ""
    Dim m_Wales_PEC_PASS As Boolean = False

    Dim m_Wales_Criterion1_Result As String = ""
    Dim m_Wales_Criterion1_PASS As Boolean = False
    ''' <summary>
    ''' Each form instance creates its own result object.
    ''' </summary>
    Private m_cSBEMResult As New clsSBEMResult
    '==================================================================================================
    ' In SBEM Version 3.1:
    'REPORT- Energy consumption by End Uses (kWh/m2): [HEATING	COOLING	INT LIGHTING	FANS&PUMPS	HOT WATER]
    'REPORT- Energy consumption by Fuel Type (kWh/m2): PROJECT [ELECTRICITY	MAINS GAS	BOTTLED GAS	OIL	SOLID FUEL	BIOMASS	HEAT FROM NETWORK	OUTPUT FROM CHP	HEAT PUMP	RENEWAL OUTPUT DELIVERED]
    'In SBEM Version 3.2:
    'REPORT- Energy consumption by End Uses (kWh/m2): [HEATING COOLING AUXILIARY INT.LIGHTING HOT WATER]
    'REPORT- Energy consumption by Fuel Type (kWh/m2): LIVING_ELEC [ELECTRICITY	MAINS GAS	BOTTLED GAS	OIL	LPG	COAL	B_COAL	BIOMASS	HEAT NETWORK	HEAT PUMP	GRID	ACT_PV	ACT_WIND	ACT_HYDRO ACT_CHP	ACT_SOLAR  NOT_PV NOT_WIND NOT_HYDRO	NOT_CHP	NOT_SOLAR]
    '==================================================================================================
    Const SBEM_CSV_RESULTS_TEXT_CO2 As String = "REPORT- BR CHECK CO2 TER"
    ''' <summary>
    ''' Row-start markers for the compliance-check sections. The Ireland text names primary energy,
    ''' while the Jersey text names delivered energy.
    ''' </summary>
    Const SBEM_CSV_RESULTS_TEXT_PEC_WALES As String = "REPORT- BR CHECK PRIMARY ENERGY TPEC"
    Const SBEM_CSV_RESULTS_TEXT_IRELAND As String = "REPORT- BR CHECK - CO2 and Primary Energy:"
    Const SBEM_CSV_RESULTS_TEXT_JERSAY As String = "REPORT- BR CHECK - CO2 and Delivered Energy:"

    ''' <summary>
    ''' The PEPS section header reads primary energy before iSBEM 4.0 and delivered energy from 4.0
    ''' on, so both texts are needed to find the section.
    ''' </summary>
    Const TEXT_CSV_PEPS_REPORT_HEADER_BEFORE_iSBEM_4_0 As String = "REPORT- PEPS Project Energy Performance. Primary energy consumption"
    Const TEXT_CSV_PEPS_REPORT_HEADER_iSBEM_4_0 As String = "REPORT- PEPS Project Energy Performance. Delivered energy consumption"
    ''' <summary>
    ''' Split on commas, this gives 10 fields: an empty first cell, HEATING through TOTAL, an empty
    ''' cell, then EQUIP and TOTAL+EQUIP. They line up with the m_AssetHeating to
    ''' m_AssetTotalPlusEquip fields.
    ''' </summary>
    Const TEXT_CSV_PEPS_REPORT_VALUE_NAMES_BEFORE_iSBEM_3_2 As String = ",HEATING,COOLING,AUX,LIGHT,DHW,TOTAL,,EQUIP,TOTAL+EQUIP"
    ''' <summary>
    ''' Same 10 fields as the previous constant, except that DHW is named HOT WATER.
    ''' </summary>
    Const TEXT_CSV_PEPS_REPORT_VALUE_NAMES_BEFORE_iSBEM_4_1_d As String = ",HEATING,COOLING,AUX,LIGHT,HOT WATER,TOTAL,,EQUIP,TOTAL+EQUIP"
    ''' <summary>
    ''' Extends the previous layout with an empty cell, DISP_CHP and TOTAL+DISP_CHP, making 13
    ''' fields that feed the two DispCHP fields of each case.
    ''' </summary>
    Const TEXT_CSV_PEPS_REPORT_VALUE_NAMES_AFTER_iSBEM_4_1_d As String = ",HEATING,COOLING,AUX,LIGHT,HOT WATER,TOTAL,,EQUIP,TOTAL+EQUIP,,DISP_CHP,TOTAL+DISP_CHP"
    ''' <summary>
    ''' Defaults to True, so HTML data reflection reports are produced unless this is cleared.
    ''' </summary>
    Dim m_CreateHTMLDataReflectionReports As Boolean = True

#Region "Yearly_Report_Data_Indeces"
    ''' <summary>
    ''' Column numbers of the result history grid start at 1 for the checkbox and run consecutively
    ''' to 9.
    ''' </summary>
    Const RESULT_HISTORY_GRID_COL_CHECKBOX As Integer = 1
    Const RESULT_HISTORY_GRID_COL_CREATION_DATE As Integer = 2
    Const RESULT_HISTORY_GRID_COL_RULE As Integer = 3
    Const RESULT_HISTORY_GRID_COL_BER As Integer = 4
    Const RESULT_HISTORY_GRID_COL_NOTIONAL As Integer = 5
    Const RESULT_HISTORY_GRID_COL_TER As Integer = 6
    Const RESULT_HISTORY_GRID_COL_TYPICAL As Integer = 7
    Const RESULT_HISTORY_GRID_COL_SER As Integer = 8
    Const RESULT_HISTORY_GRID_COL_BER_IMPROVED As Integer = 9
    ''' <summary>
    ''' Columns 10 to 15 have no constant here, so notional primary energy jumps to column 16.
    ''' </summary>
    Const RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_NOTIONAL As Integer = 16

#End Region

    ''' <summary>
    ''' InitializeComponent creates and assigns every control field. Until it returns, those fields
    ''' are Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not from the finalizer, so managed
        ' components are released only in that case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form disposes its child controls, so it must run whether or not components
        ' exists.
        MyBase.Dispose(disposing)
    End Sub

End Class
