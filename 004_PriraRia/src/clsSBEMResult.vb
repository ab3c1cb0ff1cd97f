''' <summary>
''' Holds one building-energy result: six per-end-use consumption totals, a set of rating values
''' with their band strings, Ireland/Jersey CO2 and primary-energy criteria, and a Wales
''' primary-energy and Criterion 1 block. SetValues fills the consumption totals by summing a 12-row
''' matrix, and the other values are set through the properties. Serialize writes every field in one
''' fixed order. Deserialize reads them back in that same order, using the global g_VersionNumber to
''' decide which blocks exist and whether numbers were stored as Single (below 38) or Double. Blocks
''' missing from older streams fall back to -1, "" or False, the same markers the field initializers
''' use for "not set".
''' </summary>
Class clsSBEMResult

    Private m_EConsumpHeating As Double
    Private m_EConsumpCooling As Double
    Private m_EConsumpAuxEnergy As Double
    Private m_EConsumpLighting As Double
    Private m_EConsumpDHW As Double
    Private m_EConsumpEquip As Double

    ''' <summary>
    ''' A new or unset result starts in the BUILDING_REGULATION mode; Deserialize also restores this
    ''' default for streams below version 5.
    ''' </summary>
    Private m_RESULT_SCREEN_MODE As eRESULT_SCREEN_MODE = eRESULT_SCREEN_MODE.BUILDING_REGULATION
    ''' <summary>
    ''' Numeric result fields start at -1 and string bands at "", so -1 or an empty band means no
    ''' value has been set or read yet.
    ''' </summary>
    Private m_NOTIONAL As Double = -1  'Notional Building
    Private m_TER As Double = -1       'Asset Rating string
    Private m_TER_BAND As String = ""  'Asset Rating string
    Private m_TYPICAL As Double = -1   'Typical Building
    Private m_TYPICAL_BAND As String = "" 'Typical Building
    Private m_BER As Double = -1    'Building Emission Rate (AB 2011)
    Private m_BER_BAND As String = ""
    ''' <summary>
    ''' S_BER_COMP_E_W and its band are stored only from version 69; older streams leave them at -1
    ''' and "".
    ''' </summary>
    Private m_S_BER_COMP_E_W As Double = -1 ' S_BER_COMP_E_W
    Private m_S_BER_COMP_E_W_BAND As String = ""
    Private m_SER As Double = -1 ' Standard Emission Rate (AB2011)
    Private m_SER_BAND As String = ""
    Private m_BER_IMPROVED As Double = -1 'Building Emissions Rate -  improved implementation
    Private m_BER_IMPROVED_BAND As String = ""
    Private m_EPC_RATING As Double = -1 'EPC Rating
    Private m_IF As Double = -1        'Improvement Factor
    Private m_LZC As Double = -1       'Low Zero Carbon Technologies
    Private m_RESULT As String = ""    'EPC_BAND, MIN_SER_BAND, ...
    Private m_Description As String = "" 'Description of result, maybe notes, WO file path, etc
    ''' <summary>
    ''' Cache for the TOTAL property, which recomputes it on every read, so it is never read back
    ''' directly.
    ''' </summary>
    Private m_TOTAL As Double = -1     'Total
    'TM-002-2010 R1.0
    Private m_DateCreated As DateTime = DATE_INDICATING_OPTIONAL

    'Ireland (Jersey does not a CO2 target) CO2 Criteria
    Private m_Ireland_Jersey_CO2_Actual As Double = -1
    ''' <summary>
    ''' The Reference, Target and CPC values, together with the Pass flag, are read and written with
    ''' the Actual value as one block from version 16.
    ''' </summary>
    Private m_Ireland_Jersey_CO2_Reference As Double = -1
    Private m_Ireland_Jersey_CO2_Target As Double = -1
    Private m_Ireland_Jersey_CO2_CPC As Double = -1
    Private m_Ireland_Jersey_CO2_Pass As Boolean = False
    'Ireland (Jersey does not a Primary Energy Use Criteria
    Private m_Ireland_Jersey_Primary_Energy_Actual As Double = -1
    ''' <summary>
    ''' The primary-energy block follows the CO2 block in the stream: Actual, Reference, EPC,
    ''' Target, then Pass.
    ''' </summary>
    Private m_Ireland_Jersey_Primary_Energy_Reference As Double = -1
    Private m_Ireland_Jersey_Primary_Energy_EPC As Double = -1
    Private m_Ireland_Jersey_Primary_Energy_Target As Double = -1
    Private m_Ireland_Jersey_Primary_Energy_Pass As Boolean = False
    '2016--------------------------------------
    'Ireland (Jersey does not a CO2 target) CO2 Criteria
    Private m_Ireland_Jersey_CO2_Notional As Double = -1
    'Ireland (Jersey does not a Primary Energy Use Criteria
    Private m_Ireland_Jersey_Primary_Energy_Notional As Double = -1
    '2016--------------------------------------
    'Ireland (Jersey does not a CO2 target) CO2 Criteria
    Private m_Ireland_Jersey_CO2_Rating As Double = -1
    'Ireland (Jersey does not a Primary Energy Use Criteria
    Private m_Ireland_Jersey_Primary_Energy_Rating As String = ""
    '2016--------------------------------------

    'WALES PEC
    Private m_Wales_PEC_Actual As Double = -1
    ''' <summary>
    ''' All Wales PEC and Criterion 1 fields appear only in streams from version 76 and are the last
    ''' block written and read.
    ''' </summary>
    Private m_Wales_PEC_Notional As Double = -1
    Private m_Wales_PEC_IF As Double = -1
    Private m_Wales_PEC_RB As Double = -1
    Private m_Wales_PEC_RED As Double = -1
    Private m_Wales_PEC_TPEC As Double = -1
    Private m_Wales_PEC_Result As String = ""
    Private m_Wales_PEC_PASS As Boolean = False
    '2016--------------------------------------
    'WALES Criterion 1
    Private m_Wales_Criterion1_Result As String = ""
    Private m_Wales_Criterion1_PASS As Boolean = False
    '2016--------------------------------------
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Releases the band, result, description and rating strings by setting them to Nothing, so
    ''' their properties then return Nothing rather than "". Numeric and Boolean fields keep their
    ''' values.
    ''' </summary>
    Sub CleanUp()
        m_TER_BAND = Nothing
        m_TYPICAL_BAND = Nothing
        m_BER_BAND = Nothing
        m_SER_BAND = Nothing
        m_BER_IMPROVED_BAND = Nothing
        m_RESULT = Nothing
        m_Description = Nothing
        ' Assigning Nothing to a DateTime gives its default value (DateTime.MinValue), not a null
        ' reference.
        m_DateCreated = Nothing
        m_Ireland_Jersey_Primary_Energy_Rating = Nothing
        m_S_BER_COMP_E_W_BAND = Nothing
    End Sub

    ''' <summary>
    ''' Reads fields in exactly the order Serialize writes them, so g_VersionNumber must already
    ''' hold the version of the stream being read. Each block is guarded by the version it first
    ''' appeared in, and reading a block the stream lacks would shift every later read.
    ''' </summary>
    Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As IO.Stream)
        ' Holds numbers from streams below version 38, which stored them as Single; assigning the
        ' Object returned by Deserialize to it relies on late-bound conversion.
        Dim fnTemp As Single = 0

        ' From version 38 numbers were stored as Double and are assigned directly; the strings and
        ' the date are read the same way in both branches.
        If g_VersionNumber >= 38 Then
            m_EConsumpHeating = formatter.Deserialize(stream)
            m_EConsumpCooling = formatter.Deserialize(stream)
            m_EConsumpAuxEnergy = formatter.Deserialize(stream)
            m_EConsumpLighting = formatter.Deserialize(stream)
            m_EConsumpDHW = formatter.Deserialize(stream)
            m_EConsumpEquip = formatter.Deserialize(stream)
            m_TER = formatter.Deserialize(stream)
            m_NOTIONAL = formatter.Deserialize(stream)
            m_BER = formatter.Deserialize(stream)
            m_IF = formatter.Deserialize(stream)
            m_LZC = formatter.Deserialize(stream)
            m_RESULT = formatter.Deserialize(stream)
            m_Description = formatter.Deserialize(stream)
            m_DateCreated = formatter.Deserialize(stream)

        Else
            ' Each Single is turned into its printed string and passed through SafeCDbl instead of
            ' being widened directly. For example, a stored 0.1 arrives as "0.1", not as the
            ' widened 0.100000001490116.
            fnTemp = formatter.Deserialize(stream)
            m_EConsumpHeating = SafeCDbl(fnTemp.ToString, False)
            fnTemp = formatter.Deserialize(stream)
            m_EConsumpCooling = SafeCDbl(fnTemp.ToString, False)
            fnTemp = formatter.Deserialize(stream)
            m_EConsumpAuxEnergy = SafeCDbl(fnTemp.ToString, False)
            fnTemp = formatter.Deserialize(stream)
            m_EConsumpLighting = SafeCDbl(fnTemp.ToString, False)
            fnTemp = formatter.Deserialize(stream)
            m_EConsumpDHW = SafeCDbl(fnTemp.ToString, False)
            fnTemp = formatter.Deserialize(stream)
            m_EConsumpEquip = SafeCDbl(fnTemp.ToString, False)

            fnTemp = formatter.Deserialize(stream)
            m_TER = SafeCDbl(fnTemp.ToString, False)
            fnTemp = formatter.Deserialize(stream)
            m_NOTIONAL = SafeCDbl(fnTemp.ToString, False)
            fnTemp = formatter.Deserialize(stream)
            m_BER = SafeCDbl(fnTemp.ToString, False)
            fnTemp = formatter.Deserialize(stream)
            m_IF = SafeCDbl(fnTemp.ToString, False)
            fnTemp = formatter.Deserialize(stream)
            m_LZC = SafeCDbl(fnTemp.ToString, False)

            ' The two strings and the date were never stored as Single, so they are read unchanged
            ' in both branches.
            m_RESULT = formatter.Deserialize(stream)
            m_Description = formatter.Deserialize(stream)
            'TM-002-2011 R1.0
            m_DateCreated = formatter.Deserialize(stream)

        End If

        ' The rating and band block was added at version 5. The inner test on 38 again picks
        ' between Double and Single storage for the numbers only.
        If g_VersionNumber >= 5 Then
            If g_VersionNumber >= 38 Then
                m_TYPICAL = formatter.Deserialize(stream)
                m_SER = formatter.Deserialize(stream)
                m_BER_IMPROVED = formatter.Deserialize(stream)
                m_EPC_RATING = formatter.Deserialize(stream)
                ' The screen mode is read as the enum value in both branches.
                m_RESULT_SCREEN_MODE = formatter.Deserialize(stream)
                m_TER_BAND = formatter.Deserialize(stream)
                m_TYPICAL_BAND = formatter.Deserialize(stream)
                m_BER_BAND = formatter.Deserialize(stream)
                m_SER_BAND = formatter.Deserialize(stream)
                m_BER_IMPROVED_BAND = formatter.Deserialize(stream)
                ' Serialize writes m_EPC_RATING twice, here and after the bands, so a second read
                ' is needed to keep the position in step. The value read here replaces the one
                ' read earlier.
                m_EPC_RATING = formatter.Deserialize(stream)
            Else
                fnTemp = formatter.Deserialize(stream)
                m_TYPICAL = SafeCDbl(fnTemp.ToString, False)
                fnTemp = formatter.Deserialize(stream)
                m_SER = SafeCDbl(fnTemp.ToString, False)
                fnTemp = formatter.Deserialize(stream)
                m_BER_IMPROVED = SafeCDbl(fnTemp.ToString, False)
                fnTemp = formatter.Deserialize(stream)
                m_EPC_RATING = SafeCDbl(fnTemp.ToString, False)
                ' Only the four numbers and the final EPC value go through the Single conversion;
                ' the mode and the five band strings are read as stored.
                m_RESULT_SCREEN_MODE = formatter.Deserialize(stream)
                m_TER_BAND = formatter.Deserialize(stream)
                m_TYPICAL_BAND = formatter.Deserialize(stream)
                m_BER_BAND = formatter.Deserialize(stream)
                m_SER_BAND = formatter.Deserialize(stream)
                m_BER_IMPROVED_BAND = formatter.Deserialize(stream)
                fnTemp = formatter.Deserialize(stream)
                m_EPC_RATING = SafeCDbl(fnTemp.ToString, False)
            End If

        Else
            'Data will be created from the analysis engine results
            m_TYPICAL = -1
            ' These are the same defaults the field initializers give, so a result loaded from a
            ' version 4 or older stream looks like an unset one for these fields.
            m_SER = -1
            m_BER_IMPROVED = -1
            m_EPC_RATING = -1
            m_RESULT_SCREEN_MODE = eRESULT_SCREEN_MODE.BUILDING_REGULATION
            m_TER_BAND = ""
            m_TYPICAL_BAND = ""
            m_BER_BAND = ""
            m_SER_BAND = ""
            m_BER_IMPROVED_BAND = ""
            m_EPC_RATING = -1
        End If

        ' The Ireland/Jersey CO2 and primary-energy block exists from version 16. The two Pass
        ' flags are Booleans and are read directly in both branches.
        If g_VersionNumber >= 16 Then
            If g_VersionNumber >= 38 Then
                m_Ireland_Jersey_CO2_Actual = formatter.Deserialize(stream)
                m_Ireland_Jersey_CO2_Reference = formatter.Deserialize(stream)
                m_Ireland_Jersey_CO2_Target = formatter.Deserialize(stream)
                m_Ireland_Jersey_CO2_CPC = formatter.Deserialize(stream)
                m_Ireland_Jersey_CO2_Pass = formatter.Deserialize(stream)
                m_Ireland_Jersey_Primary_Energy_Actual = formatter.Deserialize(stream)
                m_Ireland_Jersey_Primary_Energy_Reference = formatter.Deserialize(stream)
                m_Ireland_Jersey_Primary_Energy_EPC = formatter.Deserialize(stream)
                m_Ireland_Jersey_Primary_Energy_Target = formatter.Deserialize(stream)
                m_Ireland_Jersey_Primary_Energy_Pass = formatter.Deserialize(stream)
            Else
                fnTemp = formatter.Deserialize(stream)
                m_Ireland_Jersey_CO2_Actual = SafeCDbl(fnTemp.ToString, False)
                fnTemp = formatter.Deserialize(stream)
                m_Ireland_Jersey_CO2_Reference = SafeCDbl(fnTemp.ToString, False)
                fnTemp = formatter.Deserialize(stream)
                m_Ireland_Jersey_CO2_Target = SafeCDbl(fnTemp.ToString, False)
                fnTemp = formatter.Deserialize(stream)
                m_Ireland_Jersey_CO2_CPC = SafeCDbl(fnTemp.ToString, False)
                ' The Pass flag was stored as a Boolean even in Single-era streams, so it bypasses
                ' fnTemp.
                m_Ireland_Jersey_CO2_Pass = formatter.Deserialize(stream)

                fnTemp = formatter.Deserialize(stream)
                m_Ireland_Jersey_Primary_Energy_Actual = SafeCDbl(fnTemp.ToString, False)
                fnTemp = formatter.Deserialize(stream)
                m_Ireland_Jersey_Primary_Energy_Reference = SafeCDbl(fnTemp.ToString, False)
                fnTemp = formatter.Deserialize(stream)
                m_Ireland_Jersey_Primary_Energy_EPC = SafeCDbl(fnTemp.ToString, False)
                fnTemp = formatter.Deserialize(stream)
                m_Ireland_Jersey_Primary_Energy_Target = SafeCDbl(fnTemp.ToString, False)
                m_Ireland_Jersey_Primary_Energy_Pass = formatter.Deserialize(stream)
            End If
        Else
            'Data will be created from the analysis engine results
            m_Ireland_Jersey_CO2_Actual = -1
            m_Ireland_Jersey_CO2_Reference = -1
            m_Ireland_Jersey_CO2_Target = -1
            m_Ireland_Jersey_CO2_CPC = -1
            m_Ireland_Jersey_CO2_Pass = False
            m_Ireland_Jersey_Primary_Energy_Actual = -1
            m_Ireland_Jersey_Primary_Energy_Reference = -1
            m_Ireland_Jersey_Primary_Energy_EPC = -1
            m_Ireland_Jersey_Primary_Energy_Target = -1
            m_Ireland_Jersey_Primary_Energy_Pass = False
        End If

        ' Version 17 added the notional values and ratings. The primary-energy rating is a string,
        ' so it is read as stored in both branches.
        If g_VersionNumber >= 17 Then
            If g_VersionNumber >= 38 Then
                m_Ireland_Jersey_CO2_Notional = formatter.Deserialize(stream)
                m_Ireland_Jersey_Primary_Energy_Notional = formatter.Deserialize(stream)
                m_Ireland_Jersey_CO2_Rating = formatter.Deserialize(stream)
                m_Ireland_Jersey_Primary_Energy_Rating = formatter.Deserialize(stream)
            Else
                fnTemp = formatter.Deserialize(stream)
                m_Ireland_Jersey_CO2_Notional = SafeCDbl(fnTemp.ToString, False)
                fnTemp = formatter.Deserialize(stream)
                m_Ireland_Jersey_Primary_Energy_Notional = SafeCDbl(fnTemp.ToString, False)
                fnTemp = formatter.Deserialize(stream)
                m_Ireland_Jersey_CO2_Rating = SafeCDbl(fnTemp.ToString, False)
                m_Ireland_Jersey_Primary_Energy_Rating = formatter.Deserialize(stream)
            End If
        Else
            'Data will be created from the analysis engine results
            m_Ireland_Jersey_CO2_Notional = -1
            m_Ireland_Jersey_Primary_Energy_Notional = -1
            m_Ireland_Jersey_CO2_Rating = -1
            m_Ireland_Jersey_Primary_Energy_Rating = ""
        End If

        ' Versions 69 and above are always past 38, so these values are read as Double with no
        ' Single branch.
        If g_VersionNumber >= 69 Then
            m_S_BER_COMP_E_W = formatter.Deserialize(stream)
            m_S_BER_COMP_E_W_BAND = formatter.Deserialize(stream)
        Else
            m_S_BER_COMP_E_W = -1
            m_S_BER_COMP_E_W_BAND = ""
        End If

        ' The Wales block is the last one in the stream. Any new field must be appended after it
        ' both here and in Serialize, under a new version threshold.
        If g_VersionNumber >= 76 Then
            m_Wales_PEC_Actual = formatter.Deserialize(stream)
            m_Wales_PEC_Notional = formatter.Deserialize(stream)
            m_Wales_PEC_IF = formatter.Deserialize(stream)
            m_Wales_PEC_RB = formatter.Deserialize(stream)
            m_Wales_PEC_RED = formatter.Deserialize(stream)
            m_Wales_PEC_TPEC = formatter.Deserialize(stream)
            m_Wales_PEC_Result = formatter.Deserialize(stream)
            m_Wales_PEC_PASS = formatter.Deserialize(stream)
            m_Wales_Criterion1_Result = formatter.Deserialize(stream)
            m_Wales_Criterion1_PASS = formatter.Deserialize(stream)
        Else
            m_Wales_PEC_Actual = -1
            m_Wales_PEC_Notional = -1
            m_Wales_PEC_IF = -1
            m_Wales_PEC_RB = -1
            m_Wales_PEC_RED = -1
            m_Wales_PEC_TPEC = -1
            m_Wales_PEC_Result = ""
            m_Wales_PEC_PASS = False
            m_Wales_Criterion1_Result = ""
            m_Wales_Criterion1_PASS = False
        End If

    End Sub

    ''' <summary>
    ''' Always writes the newest layout with every number as a Double, whatever g_VersionNumber
    ''' holds. A stream written here is read back in step only when g_VersionNumber is at least 76
    ''' during Deserialize.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As IO.Stream)

        formatter.Serialize(stream, m_EConsumpHeating)
        formatter.Serialize(stream, m_EConsumpCooling)
        formatter.Serialize(stream, m_EConsumpAuxEnergy)
        formatter.Serialize(stream, m_EConsumpLighting)
        formatter.Serialize(stream, m_EConsumpDHW)
        formatter.Serialize(stream, m_EConsumpEquip)
        formatter.Serialize(stream, m_TER)
        formatter.Serialize(stream, m_NOTIONAL)
        formatter.Serialize(stream, m_BER)
        formatter.Serialize(stream, m_IF)
        formatter.Serialize(stream, m_LZC)
        formatter.Serialize(stream, m_RESULT)
        formatter.Serialize(stream, m_Description)
        ' The creation date is written right after the description, matching the first block
        ' Deserialize reads for every version.
        formatter.Serialize(stream, m_DateCreated) 'TM-002-2011 R1.0

        'From v5
        formatter.Serialize(stream, m_TYPICAL)
        formatter.Serialize(stream, m_SER)
        formatter.Serialize(stream, m_BER_IMPROVED)
        formatter.Serialize(stream, m_EPC_RATING)
        ' Written as the enum value, which Deserialize assigns back to m_RESULT_SCREEN_MODE in
        ' both of its version-5 branches.
        formatter.Serialize(stream, m_RESULT_SCREEN_MODE)
        formatter.Serialize(stream, m_TER_BAND)
        formatter.Serialize(stream, m_TYPICAL_BAND)
        formatter.Serialize(stream, m_BER_BAND)
        formatter.Serialize(stream, m_SER_BAND)
        formatter.Serialize(stream, m_BER_IMPROVED_BAND)
        ' This second write of m_EPC_RATING matches the second read in Deserialize; removing
        ' either one alone would shift every later field.
        formatter.Serialize(stream, m_EPC_RATING)
        'From v16
        formatter.Serialize(stream, m_Ireland_Jersey_CO2_Actual)
        ' The order Actual, Reference, Target, CPC, Pass for CO2, then the same order for primary
        ' energy with EPC before Target, must match Deserialize exactly.
        formatter.Serialize(stream, m_Ireland_Jersey_CO2_Reference)
        formatter.Serialize(stream, m_Ireland_Jersey_CO2_Target)
        formatter.Serialize(stream, m_Ireland_Jersey_CO2_CPC)
        formatter.Serialize(stream, m_Ireland_Jersey_CO2_Pass)
        formatter.Serialize(stream, m_Ireland_Jersey_Primary_Energy_Actual)
        formatter.Serialize(stream, m_Ireland_Jersey_Primary_Energy_Reference)
        formatter.Serialize(stream, m_Ireland_Jersey_Primary_Energy_EPC)
        formatter.Serialize(stream, m_Ireland_Jersey_Primary_Energy_Target)
        formatter.Serialize(stream, m_Ireland_Jersey_Primary_Energy_Pass)
        'From v17'--------------------------------------
        formatter.Serialize(stream, m_Ireland_Jersey_CO2_Notional)
        formatter.Serialize(stream, m_Ireland_Jersey_Primary_Energy_Notional)
        formatter.Serialize(stream, m_Ireland_Jersey_CO2_Rating)
        formatter.Serialize(stream, m_Ireland_Jersey_Primary_Energy_Rating)
        '----------------------------------------------
        'From v69
        '----------------------------------------------
        formatter.Serialize(stream, m_S_BER_COMP_E_W)
        ' The band string follows its number, as Deserialize expects from version 69.
        formatter.Serialize(stream, m_S_BER_COMP_E_W_BAND)
        'From v76
        '----------------------------------------------
        formatter.Serialize(stream, m_Wales_PEC_Actual)
        ' The Wales values are written in the same order Deserialize reads them from version 76:
        ' the six numbers, then Result and PASS, then the Criterion 1 pair.
        formatter.Serialize(stream, m_Wales_PEC_Notional)
        formatter.Serialize(stream, m_Wales_PEC_IF)
        formatter.Serialize(stream, m_Wales_PEC_RB)
        formatter.Serialize(stream, m_Wales_PEC_RED)
        formatter.Serialize(stream, m_Wales_PEC_TPEC)
        formatter.Serialize(stream, m_Wales_PEC_Result)
        formatter.Serialize(stream, m_Wales_PEC_PASS)
        formatter.Serialize(stream, m_Wales_Criterion1_Result)
        formatter.Serialize(stream, m_Wales_Criterion1_PASS)
        '----------------------------------------------

    End Sub

    ''' <summary>
    ''' Expects a matrix indexed (row, end use) with at least 12 rows (0 to 11) and 6 end-use
    ''' columns (0 to 5); a smaller array throws IndexOutOfRangeException. Only the six consumption
    ''' fields are overwritten.
    ''' </summary>
    Public Sub SetValues(ByVal EnergyConsumptionByEndUses(,) As Double)
        Dim I As Integer
        Dim J As Integer
        ' Holds one running sum per end use at indexes 0 to 5; VB zero-fills new arrays, so each
        ' sum starts at 0.
        Dim fnTemp1D(5) As Double
        ' Indexes 1 to 6 mirror the sums so the field assignments below can use 1-based positions;
        ' index 0 stays unused.
        Dim fnTemp(6) As Double 'In version 5 changed form 7 to 6

        'Determine sums
        For I = 1 To 6
            For J = 0 To 11
                ' Adds row J of column I-1 into that column's sum. For example, if every row of
                ' column 0 holds 100, the heating sum becomes 12 × 100 = 1200.
                fnTemp1D(I - 1) = fnTemp1D(I - 1) + EnergyConsumptionByEndUses(J, I - 1)
            Next J
            fnTemp(I) = fnTemp1D(I - 1)  'Energy needed for a particular end us
        Next I

        ' Column order fixes the meaning: 0 heating, 1 cooling, 2 auxiliary, 3 lighting, 4 DHW, 5
        ' equipment.
        m_EConsumpHeating = fnTemp(1)
        m_EConsumpCooling = fnTemp(2)
        m_EConsumpAuxEnergy = fnTemp(3)
        m_EConsumpLighting = fnTemp(4)
        m_EConsumpDHW = fnTemp(5)
        m_EConsumpEquip = fnTemp(6)
    End Sub

    'TM-002-2010 R1.0
    Public Property DateCreated() As DateTime
        Get
            Return m_DateCreated
        End Get
        Set(ByVal Value As DateTime)
            m_DateCreated = Value
        End Set
    End Property

    'TM-002-2010 R1.0
    Public ReadOnly Property DateCreatedAsStringForResultScreen() As String
        Get
            Dim fnTEMP As String = ""
            ' Produces a two-digit day, then a two-digit month and a four-digit year, then the
            ' time on a 24-hour clock. In .NET custom formats, "/" and ":" are replaced by the
            ' current culture's date and time separators.
            fnTEMP = Format(m_DateCreated, "dd/MM/yyyy HH:mm:ss")
            Return fnTEMP
        End Get
    End Property

    ''' <summary>
    ''' Free text read and written as the second string of the first stream block.
    ''' </summary>
    Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal Value As String)
            m_Description = Value
        End Set
    End Property

    ''' <summary>
    ''' Result text shares the first stream block with the description and date; CleanUp sets it to
    ''' Nothing.
    ''' </summary>
    Property RESULT() As String
        Get
            Return m_RESULT
        End Get
        Set(ByVal Value As String)
            m_RESULT = Value
        End Set
    End Property

    ''' <summary>
    ''' The six consumption properties are normally filled by SetValues, and five of them feed
    ''' TOTAL.
    ''' </summary>
    Public Property EConsumpHeating() As Double
        Get
            Return m_EConsumpHeating
        End Get
        Set(ByVal Value As Double)
            m_EConsumpHeating = Value
        End Set
    End Property

    Public Property EConsumpCooling() As Double
        Get
            Return m_EConsumpCooling
        End Get
        Set(ByVal Value As Double)
            m_EConsumpCooling = Value
        End Set
    End Property

    Public Property EConsumpAuxEnergy() As Double
        Get
            Return m_EConsumpAuxEnergy
        End Get
        Set(ByVal Value As Double)
            m_EConsumpAuxEnergy = Value
        End Set
    End Property

    Public Property EConsumpLighting() As Double
        Get
            Return m_EConsumpLighting
        End Get
        Set(ByVal Value As Double)
            m_EConsumpLighting = Value
        End Set
    End Property

    Public Property EConsumpDHW() As Double
        Get
            Return m_EConsumpDHW
        End Get
        Set(ByVal Value As Double)
            m_EConsumpDHW = Value
        End Set
    End Property

    Public Property EConsumpEquip() As Double
        Get
            Return m_EConsumpEquip
        End Get
        Set(ByVal Value As Double)
            m_EConsumpEquip = Value
        End Set
    End Property

    ''' <summary>
    ''' TER and the values below return -1 until they are set or read from a stream that contains
    ''' them.
    ''' </summary>
    Public Property TER() As Double
        Get
            Return m_TER
        End Get
        Set(ByVal Value As Double)
            m_TER = Value
        End Set
    End Property

    ''' <summary>
    ''' Like the other band strings, this is "" when unset and Nothing after CleanUp.
    ''' </summary>
    Public Property TER_BAND() As String
        Get
            Return m_TER_BAND
        End Get
        Set(ByVal Value As String)
            m_TER_BAND = Value
        End Set
    End Property

    Public Property NOTIONAL() As Double
        Get
            Return m_NOTIONAL
        End Get
        Set(ByVal Value As Double)
            m_NOTIONAL = Value
        End Set
    End Property

    Public Property BER() As Double
        Get
            Return m_BER
        End Get
        Set(ByVal Value As Double)
            m_BER = Value
        End Set
    End Property

    Public Property S_BER_COMP_E_W() As Double
        Get
            Return m_S_BER_COMP_E_W
        End Get
        Set(ByVal Value As Double)
            m_S_BER_COMP_E_W = Value
        End Set
    End Property

    Public Property S_BER_COMP_E_W_BAND() As String
        Get
            Return m_S_BER_COMP_E_W_BAND
        End Get
        Set(ByVal Value As String)
            m_S_BER_COMP_E_W_BAND = Value
        End Set
    End Property

    Public Property BER_BAND() As String
        Get
            Return m_BER_BAND
        End Get
        Set(ByVal Value As String)
            m_BER_BAND = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes m_IF under the name I_F.
    ''' </summary>
    Public Property I_F() As Double
        Get
            Return m_IF
        End Get
        Set(ByVal Value As Double)
            m_IF = Value
        End Set
    End Property

    ''' <summary>
    ''' LZC is one of the numbers stored as Single in streams below version 38.
    ''' </summary>
    Public Property LZC() As Double
        Get
            Return m_LZC
        End Get
        Set(ByVal Value As Double)
            m_LZC = Value
        End Set
    End Property


    'From v5
    Public Property TYPICAL() As Double
        Get
            Return m_TYPICAL
        End Get
        Set(ByVal Value As Double)
            m_TYPICAL = Value
        End Set
    End Property

    Public Property TYPICAL_BAND() As String
        Get
            Return m_TYPICAL_BAND
        End Get
        Set(ByVal Value As String)
            m_TYPICAL_BAND = Value
        End Set
    End Property


    Public Property SER() As Double
        Get
            Return m_SER
        End Get
        Set(ByVal Value As Double)
            m_SER = Value
        End Set
    End Property

    Public Property SER_BAND() As String
        Get
            Return m_SER_BAND
        End Get
        Set(ByVal Value As String)
            m_SER_BAND = Value
        End Set
    End Property

    Public Property BER_IMPROVED() As Double
        Get
            Return m_BER_IMPROVED
        End Get
        Set(ByVal Value As Double)
            m_BER_IMPROVED = Value
        End Set
    End Property

    Public Property BER_IMPROVED_BAND() As String
        Get
            Return m_BER_IMPROVED_BAND
        End Get
        Set(ByVal Value As String)
            m_BER_IMPROVED_BAND = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds whichever value Deserialize read last, which is the second of the two stored EPC
    ''' values.
    ''' </summary>
    Public Property EPC_RATING() As Double
        Get
            Return m_EPC_RATING
        End Get
        Set(ByVal Value As Double)
            m_EPC_RATING = Value
        End Set
    End Property

    ''' <summary>
    ''' Restored from the stream from version 5, otherwise reset to BUILDING_REGULATION.
    ''' </summary>
    Public Property RESULT_SCREEN_MODE() As eRESULT_SCREEN_MODE
        Get
            Return m_RESULT_SCREEN_MODE
        End Get
        Set(ByVal Value As eRESULT_SCREEN_MODE)
            m_RESULT_SCREEN_MODE = Value
        End Set
    End Property

    'From v16
    '-----------------------------------------------------
    Public Property Ireland_Jersey_CO2_Actual() As Double
        Get
            ' The Ireland/Jersey values return -1 when the stream predates version 16.
            Return m_Ireland_Jersey_CO2_Actual
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_CO2_Actual = Value
        End Set
    End Property

    Public Property Ireland_Jersey_CO2_Reference() As Double
        Get
            Return m_Ireland_Jersey_CO2_Reference
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_CO2_Reference = Value
        End Set
    End Property

    Public Property Ireland_Jersey_CO2_Target() As Double
        Get
            Return m_Ireland_Jersey_CO2_Target
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_CO2_Target = Value
        End Set
    End Property

    Public Property Ireland_Jersey_CO2_CPC() As Double
        Get
            Return m_Ireland_Jersey_CO2_CPC
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_CO2_CPC = Value
        End Set
    End Property

    Public Property Ireland_Jersey_CO2_PASS() As Double
        Get
            Return m_Ireland_Jersey_CO2_Pass
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_CO2_Pass = Value
        End Set
    End Property

    Public Property Ireland_Jersey_Primary_Energy_Actual() As Double
        Get
            Return m_Ireland_Jersey_Primary_Energy_Actual
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_Primary_Energy_Actual = Value
        End Set
    End Property

    Public Property Ireland_Jersey_Primary_Energy_Reference() As Double
        Get
            Return m_Ireland_Jersey_Primary_Energy_Reference
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_Primary_Energy_Reference = Value
        End Set
    End Property

    Public Property Ireland_Jersey_Primary_Energy_Target() As Double
        Get
            Return m_Ireland_Jersey_Primary_Energy_Target
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_Primary_Energy_Target = Value
        End Set
    End Property

    Public Property Ireland_Jersey_Primary_Energy_EPC() As Double
        Get
            Return m_Ireland_Jersey_Primary_Energy_EPC
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_Primary_Energy_EPC = Value
        End Set
    End Property

    Public Property Ireland_Jersey_Primary_Energy_PASS() As Double
        Get
            Return m_Ireland_Jersey_Primary_Energy_Pass
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_Primary_Energy_Pass = Value
        End Set
    End Property

    '2016--------------------------------------
    'Ireland (Jersey does not a CO2 target) CO2 Criteria
    Public Property Ireland_Jersey_CO2_Notional() As Double
        Get
            ' The notional and rating values were added at version 17; older loads leave them at
            ' -1 and "".
            Return m_Ireland_Jersey_CO2_Notional
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_CO2_Notional = Value
        End Set
    End Property
    'Ireland (Jersey does not a Primary Energy Use Criteria
    Public Property Ireland_Jersey_Primary_Energy_Notional() As Double
        Get
            Return m_Ireland_Jersey_Primary_Energy_Notional
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_Primary_Energy_Notional = Value
        End Set
    End Property
    '2016--------------------------------------
    'Ireland (Jersey does not a CO2 target) CO2 Criteria

    Public Property Ireland_Jersey_CO2_Rating() As Double
        Get
            Return m_Ireland_Jersey_CO2_Rating
        End Get
        Set(ByVal Value As Double)
            m_Ireland_Jersey_CO2_Rating = Value
        End Set
    End Property
    'Ireland (Jersey does not a Primary Energy Use Criteria
    Public Property Ireland_Jersey_Primary_Energy_Rating() As String
        Get
            ' Unlike the CO2 rating, this rating is a string, and CleanUp sets it to Nothing.
            Return m_Ireland_Jersey_Primary_Energy_Rating
        End Get
        Set(ByVal Value As String)
            m_Ireland_Jersey_Primary_Energy_Rating = Value
        End Set
    End Property
    '2016--------------------------------------
    'From version 76
    'Wales PEC
    Public Property Wales_PEC_Actual() As Double
        Get
            ' The Wales values return -1, "" or False for streams below version 76.
            Return m_Wales_PEC_Actual
        End Get
        Set(ByVal Value As Double)
            m_Wales_PEC_Actual = Value
        End Set
    End Property

    Public Property Wales_PEC_Notional() As Double
        Get
            Return m_Wales_PEC_Notional
        End Get
        Set(ByVal Value As Double)
            m_Wales_PEC_Notional = Value
        End Set
    End Property

    Public Property Wales_PEC_IF() As Double
        Get
            Return m_Wales_PEC_IF
        End Get
        Set(ByVal Value As Double)
            m_Wales_PEC_IF = Value
        End Set
    End Property

    Public Property Wales_PEC_RB() As Double
        Get
            Return m_Wales_PEC_RB
        End Get
        Set(ByVal Value As Double)
            m_Wales_PEC_RB = Value
        End Set
    End Property

    Public Property Wales_PEC_RED() As Double
        Get
            Return m_Wales_PEC_RED
        End Get
        Set(ByVal Value As Double)
            m_Wales_PEC_RED = Value
        End Set
    End Property

    Public Property Wales_PEC_TPEC() As Double
        Get
            Return m_Wales_PEC_TPEC
        End Get
        Set(ByVal Value As Double)
            m_Wales_PEC_TPEC = Value
        End Set
    End Property
    Public Property Wales_PEC_Result() As String
        Get
            Return m_Wales_PEC_Result
        End Get
        Set(ByVal Value As String)
            m_Wales_PEC_Result = Value
        End Set
    End Property

    ''' <summary>
    ''' PASS and Result are stored separately, so they are written and read as separate stream
    ''' entries.
    ''' </summary>
    Public Property Wales_PEC_PASS() As Boolean
        Get
            Return m_Wales_PEC_PASS
        End Get
        Set(ByVal Value As Boolean)
            m_Wales_PEC_PASS = Value
        End Set
    End Property
    '2016--------------------------------------
    Public Property Wales_Criterion1_Result() As String
        Get
            Return m_Wales_Criterion1_Result
        End Get
        Set(ByVal Value As String)
            m_Wales_Criterion1_Result = Value
        End Set
    End Property

    ''' <summary>
    ''' The Criterion 1 pair is the last entry written by Serialize and read by Deserialize.
    ''' </summary>
    Public Property Wales_Criterion1_PASS() As Boolean
        Get
            Return m_Wales_Criterion1_PASS
        End Get
        Set(ByVal Value As Boolean)
            m_Wales_Criterion1_PASS = Value
        End Set
    End Property
    '--------------------------------------------
    Public ReadOnly Property TOTAL() As Double
        Get
            ' Recomputed on every read from heating, cooling, auxiliary, lighting and DHW;
            ' m_EConsumpEquip is not added. For example, 10 + 5 + 2 + 8 + 3 gives 28 whatever the
            ' equipment value is.
            m_TOTAL = m_EConsumpHeating + m_EConsumpCooling + m_EConsumpAuxEnergy + m_EConsumpLighting + m_EConsumpDHW
            Return m_TOTAL
        End Get
    End Property

End Class
