' Holds one recommendation: its code and category, its text and comment, graded energy, CO2 and
' payback figures, and a link to the object it refers to (building, HVAC system or hot-water
' generator). Most graded values are stored twice, as a _DEFAULT and a _USEREDIT copy, and the
' Edited flag decides which copy every _ACTIVE property reads and writes. Serialize and
' Deserialize write and read the fields as a fixed sequence of BinaryFormatter values. Clone runs
' both through a memory stream, so the clean-ups done after reading also apply to copies. Shared
' Map functions translate each enumeration to and from the upper-case SBEM strings and fall back
' to a default value on unknown input.
Option Strict On

Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

''' <summary>
''' Most properties simply wrap one private field. The _ACTIVE, _SBEMString,
''' RefObjectType_Possible_Code and IncludedInReport members derive their values from the stored
''' fields. CopyFrom, Serialize and Deserialize each handle the same 25 fields, so a new field has
''' to be added in all three places to survive copying, saving and cloning.
''' </summary>
Friend Class clsRecommendation

    Public Const TEXT_FILTER_NO_FILTER_DEFINED As String = "NO FILTER DEFINED"
    ''' <summary>
    ''' Sentinel meaning no identifier. It is the initial value of m_UNIQUEID and
    ''' m_RefObjectUniqueID, and IsInFilter treats it as no specific object requested. It is
    ''' declared Integer but is stored in and compared with Long fields, which widen it without
    ''' loss.
    ''' </summary>
    Public Const UNIQUEID_NOT_DEFINED As Integer = -1

    '=============================================================================================
    Public Sub New()
        MyBase.New()
        m_UNIQUEID = basGlobal.UNIQUEID_GetNext_RECOMMENDATION()
    End Sub

    '---uniqueID
    Public Property UniqueID() As Long
        Get
            UniqueID = m_UNIQUEID
        End Get
        Set(ByVal Value As Long)
            m_UNIQUEID = Value
        End Set
    End Property
    ''' <summary>
    ''' The initializer runs before the constructor body, which immediately replaces this -1 with a
    ''' counter value.
    ''' </summary>
    Private m_UNIQUEID As Long = UNIQUEID_NOT_DEFINED

    ''' <summary>
    ''' Only the four string fields are set to Nothing; enum, number and flag fields keep their
    ''' values. After this call RecText, both comment copies and RefObjectName return Nothing
    ''' instead of an empty string.
    ''' </summary>
    Public Sub CleanUp()
        'clean up stuff before getting released - break references!!!
        m_sRecText = Nothing
        m_RecComment_DEFAULT = Nothing
        m_RecComment_USEREDIT = Nothing
        m_sRefObjectName = Nothing
    End Sub

    '=============================================================================================
    Public Function Clone() As clsRecommendation
        Dim clonedRec As clsRecommendation
        ' The Using block disposes the memory stream once the values have been read back into the
        ' clone.
        Using ObjectStream As New MemoryStream
            Dim ObjectFormatter As BinaryFormatter

            ' Nothing is passed as the surrogate selector, and the streaming context is marked
            ' Clone.
            ObjectFormatter = New BinaryFormatter(Nothing, New StreamingContext(StreamingContextStates.Clone))
            ' The constructor gives the new instance a fresh counter value. Deserialize then reads
            ' m_UNIQUEID from the stream, so the clone ends up with this object's UniqueID and the
            ' fresh value is dropped.
            clonedRec = New clsRecommendation
            Me.Serialize(ObjectFormatter, ObjectStream)
            ' Rewinds the stream so Deserialize starts at the first value Serialize wrote. Without
            ' this, reading would begin at the end of the stream and fail.
            ObjectStream.Seek(0, SeekOrigin.Begin)
            ' Deserialize also runs the newline clean-up and the g_VersionNumber text rewrites.
            ' The clone's texts can therefore differ from this object's when those rules apply.
            clonedRec.Deserialize(ObjectFormatter, ObjectStream)
            Clone = clonedRec
        End Using
    End Function

    '------------------------------------------------
    Public Function IsRecUser() As Boolean
        'check if user defined recommendation
        IsRecUser = (Me.Code = basConst.eRecommendationCode.USER)
    End Function

    ''' <summary>
    ''' Exact complement of IsRecUser: any Code other than USER, including every EPC_ code, counts
    ''' as NCM. IncludedInReport uses this to decide whether Order matters.
    ''' </summary>
    Public Function IsRecNCM() As Boolean
        'check if NCM (non-user) recommendation
        IsRecNCM = (Me.Code <> basConst.eRecommendationCode.USER)
    End Function

    ''' <summary>
    ''' Combines up to three tests with And. First comes the main pRecFilter choice, then an
    ''' optional category match, then an optional reference-object match. An argument set to its
    ''' UNDEFINED_FILTER value leaves that test out. pRecFilterRefObjectUniqueID is checked only for
    ''' HVAC and DHW types, and only when it is not -1.
    ''' </summary>
    Public Function IsInFilter(pRecFilter As basConst.eRecommendationFilter, pRecFilterCategory As basConst.eRecommendationCategory _
                                , pRecFilterRefObjectType As basConst.eRecommendationRefObjectType, pRecFilterRefObjectUniqueID As Integer) As Boolean
        Dim bIsInFilter As Boolean

        ' Starting False means that a pRecFilter value not handled by the cases below excludes
        ' every recommendation, because the later tests can only And it further.
        bIsInFilter = False
        Select Case pRecFilter
            Case basConst.eRecommendationFilter.All
                bIsInFilter = True
            Case basConst.eRecommendationFilter.AllNCM
                bIsInFilter = (Me.Code <> basConst.eRecommendationCode.USER)
            Case basConst.eRecommendationFilter.AllUser
                bIsInFilter = (Me.Code = basConst.eRecommendationCode.USER)
            ' Uses IncludedInReport, so user recommendations always pass, while NCM ones pass only
            ' when Order is 0 or more.
            Case basConst.eRecommendationFilter.OnlyFromReport
                bIsInFilter = (Me.IncludedInReport = True)
        End Select

        'if filter active
        If pRecFilterCategory <> basConst.eRecommendationCategory.UNDEFINED_FILTER Then
            ' Combining with And lets the category test narrow the main filter but never widen it.
            ' Example: AllUser with category LIGHTING keeps only user recommendations whose
            ' Category is LIGHTING.
            bIsInFilter = bIsInFilter And (Me.Category = pRecFilterCategory)
        End If

        'if filter active
        If pRecFilterRefObjectType <> basConst.eRecommendationRefObjectType.UNDEFINED_FILTER Then
            bIsInFilter = bIsInFilter And (Me.RefObjectType = pRecFilterRefObjectType)
            'if HVAC type, and Object is defined, further check for higher granularity
            If (pRecFilterRefObjectType = basConst.eRecommendationRefObjectType.HVAC) Or (pRecFilterRefObjectType = basConst.eRecommendationRefObjectType.DHW) Then
                If pRecFilterRefObjectUniqueID <> UNIQUEID_NOT_DEFINED Then
                    ' The Integer argument is widened to Long before it is compared with the
                    ' stored identifier.
                    bIsInFilter = bIsInFilter And (Me.RefObjectUniqueID = pRecFilterRefObjectUniqueID)
                End If
            End If
        End If

        'return value
        IsInFilter = bIsInFilter
    End Function

    '------------------------------------------------
    Public Sub CopyFrom(ByRef pOther As clsRecommendation)
        ' Values flow from this object into pOther: every line writes a property of pOther from
        ' the matching property of Me, and pOther itself is never reassigned. All 25 stored fields
        ' are copied, the same set Serialize writes. Both DEFAULT and USEREDIT copies are set
        ' directly, so their order relative to Edited does not matter.
        pOther.Category = Me.Category
        pOther.Code = Me.Code
        pOther.UserTakenOut = Me.UserTakenOut
        pOther.RecText = Me.RecText
        pOther.RecComment_DEFAULT = Me.RecComment_DEFAULT
        pOther.RecComment_USEREDIT = Me.RecComment_USEREDIT
        pOther.EnergyImpact_DEFAULT = Me.EnergyImpact_DEFAULT
        pOther.EnergyImpact_USEREDIT = Me.EnergyImpact_USEREDIT
        pOther.CO2Impact_DEFAULT = Me.CO2Impact_DEFAULT
        pOther.CO2Impact_USEREDIT = Me.CO2Impact_USEREDIT
        pOther.Payback_DEFAULT = Me.Payback_DEFAULT
        pOther.Payback_USEREDIT = Me.Payback_USEREDIT
        pOther.PaybackNum_DEFAULT = Me.PaybackNum_DEFAULT
        pOther.PaybackNum_USEREDIT = Me.PaybackNum_USEREDIT
        pOther.CO2SavePound_DEFAULT = Me.CO2SavePound_DEFAULT
        pOther.CO2SavePound_USEREDIT = Me.CO2SavePound_USEREDIT
        pOther.RefObjectType = Me.RefObjectType
        pOther.RefObjectName = Me.RefObjectName
        pOther.RefObjectUniqueID = Me.RefObjectUniqueID
        pOther.Order = Me.Order
        pOther.Edited = Me.Edited
        pOther.RefObjectType_Possible_DHW = Me.RefObjectType_Possible_DHW
        pOther.RefObjectType_Possible_HVAC = Me.RefObjectType_Possible_HVAC
        pOther.RefObjectType_Possible_BUILDING = Me.RefObjectType_Possible_BUILDING
        ' UniqueID is copied as well, so after the call pOther carries this object's identifier.
        pOther.UniqueID = Me.UniqueID
    End Sub

    ''' <summary>
    ''' Writes the 25 fields as separate BinaryFormatter values, one after another, with no header,
    ''' field names or count. A reader knows each value only by its position. This order and the
    ''' order in Deserialize must therefore stay identical, and inserting, removing or reordering a
    ''' field breaks the reading of streams written before the change.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        formatter.Serialize(stream, Me.m_eCategory)
        formatter.Serialize(stream, Me.m_eCode)
        formatter.Serialize(stream, Me.m_bUserTakenOut)
        formatter.Serialize(stream, Me.m_sRecText)
        formatter.Serialize(stream, Me.m_RecComment_DEFAULT)
        formatter.Serialize(stream, Me.m_RecComment_USEREDIT)
        formatter.Serialize(stream, Me.m_eEnergyImpact_DEFAULT)
        formatter.Serialize(stream, Me.m_eEnergyImpact_USEREDIT)
        formatter.Serialize(stream, Me.m_eCO2Impact_DEFAULT)
        formatter.Serialize(stream, Me.m_eCO2Impact_USEREDIT)
        formatter.Serialize(stream, Me.m_ePayback_DEFAULT)
        formatter.Serialize(stream, Me.m_ePayback_USEREDIT)
        formatter.Serialize(stream, Me.m_PaybackNum_DEFAULT)
        formatter.Serialize(stream, Me.m_Paybacknum_USEREDIT)
        formatter.Serialize(stream, Me.m_eCO2SavePound_DEFAULT)
        formatter.Serialize(stream, Me.m_eCO2SavePound_USEREDIT)
        formatter.Serialize(stream, Me.m_eRefObjectType)
        formatter.Serialize(stream, Me.m_sRefObjectName)
        formatter.Serialize(stream, Me.m_RefObjectUniqueID)
        formatter.Serialize(stream, Me.m_Order)
        formatter.Serialize(stream, Me.m_bEdited)
        formatter.Serialize(stream, Me.m_bRefObjectType_Possible_DHW)
        formatter.Serialize(stream, Me.m_bRefObjectType_Possible_HVAC)
        formatter.Serialize(stream, Me.m_bRefObjectType_Possible_BUILDING)
        ' The identifier is written last, and Deserialize reads it last, overwriting the one the
        ' constructor assigned.
        formatter.Serialize(stream, Me.m_UNIQUEID)
    End Sub

    ''' <summary>
    ''' Reads the 25 values in exactly the order Serialize wrote them and casts each to its field's
    ''' type. A stream written in any other order fails at a cast or loads values into the wrong
    ''' fields.
    ''' </summary>
    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        Me.m_eCategory = CType(formatter.Deserialize(stream), basConst.eRecommendationCategory)
        Me.m_eCode = CType(formatter.Deserialize(stream), basConst.eRecommendationCode)
        Me.m_bUserTakenOut = CType(formatter.Deserialize(stream), Boolean)
        ' Each of the three text fields is passed through basGlobal.RemoveNewLinesFromString
        ' straight after it is read. Clone's copy goes through the same call.
        Me.m_sRecText = CType(formatter.Deserialize(stream), String)
        Me.m_sRecText = basGlobal.RemoveNewLinesFromString(Me.m_sRecText) 'cleanup if previously saved with newlines
        Me.m_RecComment_DEFAULT = CType(formatter.Deserialize(stream), String)
        Me.m_RecComment_DEFAULT = basGlobal.RemoveNewLinesFromString(Me.m_RecComment_DEFAULT) 'cleanup if previously saved with newlines
        Me.m_RecComment_USEREDIT = CType(formatter.Deserialize(stream), String)
        Me.m_RecComment_USEREDIT = basGlobal.RemoveNewLinesFromString(Me.m_RecComment_USEREDIT) 'cleanup if previously saved with newlines
        Me.m_eEnergyImpact_DEFAULT = CType(formatter.Deserialize(stream), basConst.eRecommendationHighMediumLowUnknown)
        Me.m_eEnergyImpact_USEREDIT = CType(formatter.Deserialize(stream), basConst.eRecommendationHighMediumLowUnknown)
        Me.m_eCO2Impact_DEFAULT = CType(formatter.Deserialize(stream), basConst.eRecommendationHighMediumLowUnknown)
        Me.m_eCO2Impact_USEREDIT = CType(formatter.Deserialize(stream), basConst.eRecommendationHighMediumLowUnknown)
        Me.m_ePayback_DEFAULT = CType(formatter.Deserialize(stream), basConst.eRecommendationLongMediumShortUnknown)
        Me.m_ePayback_USEREDIT = CType(formatter.Deserialize(stream), basConst.eRecommendationLongMediumShortUnknown)
        Me.m_PaybackNum_DEFAULT = CType(formatter.Deserialize(stream), Single)
        Me.m_Paybacknum_USEREDIT = CType(formatter.Deserialize(stream), Single)
        Me.m_eCO2SavePound_DEFAULT = CType(formatter.Deserialize(stream), basConst.eRecommendationGoodFairPoorUnknown)
        Me.m_eCO2SavePound_USEREDIT = CType(formatter.Deserialize(stream), basConst.eRecommendationGoodFairPoorUnknown)
        Me.m_eRefObjectType = CType(formatter.Deserialize(stream), basConst.eRecommendationRefObjectType)
        Me.m_sRefObjectName = CType(formatter.Deserialize(stream), String)
        ' Both identifiers are read back as Long, matching the Long fields that Serialize wrote.
        Me.m_RefObjectUniqueID = CType(formatter.Deserialize(stream), Long)
        Me.m_Order = CType(formatter.Deserialize(stream), Single)
        Me.m_bEdited = CType(formatter.Deserialize(stream), Boolean)
        Me.m_bRefObjectType_Possible_DHW = CType(formatter.Deserialize(stream), Boolean)
        Me.m_bRefObjectType_Possible_HVAC = CType(formatter.Deserialize(stream), Boolean)
        Me.m_bRefObjectType_Possible_BUILDING = CType(formatter.Deserialize(stream), Boolean)
        Me.m_UNIQUEID = CType(formatter.Deserialize(stream), Long)

        ' The check uses the global g_VersionNumber as it stands when this runs; no value in the
        ' stream carries a version. The two blocks are independent. With 12, both run: W2, W3 and
        ' W4 get new texts here and V1 below. With 20, only the V1 replacement applies. With 40 or
        ' more, neither does.
        If g_VersionNumber < 15 Then
            Select Case m_eCode
                Case eRecommendationCode.EPC_W3 'update text for changes to W3
                    ' The assignment overwrites m_sRecText completely, replacing whatever text was
                    ' stored, including any change made through RecText.
                    m_sRecText = "Improve insulation on HWS storage"
                Case eRecommendationCode.EPC_W4 'update text for changes to W4
                    m_sRecText = "Add time clock to HWS secondary circulation"
                Case eRecommendationCode.EPC_W2 'update text for changes to W2
                    m_sRecText = "Consider installing replacing HWS with point of use system."
            End Select
        End If

        If g_VersionNumber < 40 Then
            Select Case m_eCode
                Case eRecommendationCode.EPC_V1 'update text for changes to V1
                    ' Assigned after the newline clean-up above, so this replacement text is
                    ' stored as written here.
                    m_sRecText = "In some spaces, the solar gain limit in criterion 3 of ADL2A 2010 is exceeded, " _
                               + "which might cause overheating. Consider solar control measures such as the " _
                               + "application of reflective coating or shading devices to windows."
            End Select
        End If

    End Sub

    '==============================================================================================================
    '-category
    Public Property Category() As basConst.eRecommendationCategory
        Get
            Category = m_eCategory
        End Get
        Set(ByVal Value As basConst.eRecommendationCategory)
            m_eCategory = Value
        End Set
    End Property
    ''' <summary>
    ''' New recommendations start in category OTHER, which is also the fallback of both category Map
    ''' functions.
    ''' </summary>
    Private m_eCategory As basConst.eRecommendationCategory = basConst.eRecommendationCategory.OTHER

    ''' <summary>
    ''' String view of Category. The getter maps through MapCategoryEnumToSBEMString and the setter
    ''' through MapCategorySBEMStringToEnum. Example: ' hot-water ' is trimmed and upper-cased to
    ''' HOT-WATER and stores DHW; an unrecognised string stores OTHER.
    ''' </summary>
    Public Property Category_SBEMString() As String
        Get
            Category_SBEMString = MapCategoryEnumToSBEMString(m_eCategory)
        End Get
        Set(ByVal Value As String)
            m_eCategory = MapCategorySBEMStringToEnum(Value)
        End Set
    End Property

    '-code
    Public Property Code() As basConst.eRecommendationCode
        Get
            Code = m_eCode
        End Get
        Set(ByVal Value As basConst.eRecommendationCode)
            m_eCode = Value
        End Set
    End Property
    ''' <summary>
    ''' The default USER makes a new object a user recommendation, so IsRecUser and IncludedInReport
    ''' are both True until Code is set.
    ''' </summary>
    Private m_eCode As basConst.eRecommendationCode = basConst.eRecommendationCode.USER

    ''' <summary>
    ''' Unlike the other string setters, this one hands the string to MapCodeSBEMStringToEnum
    ''' unchanged, and that function matches case and spaces exactly. 'epc-c1' therefore stores
    ''' USER.
    ''' </summary>
    Public Property Code_SBEMString() As String
        Get
            Code_SBEMString = MapCodeEnumToSBEMString(m_eCode)
        End Get
        Set(ByVal Value As String)
            m_eCode = MapCodeSBEMStringToEnum(Value)
        End Set
    End Property

    '-taken out?
    Public Property UserTakenOut() As Boolean
        Get
            UserTakenOut = m_bUserTakenOut
        End Get
        Set(ByVal Value As Boolean)
            m_bUserTakenOut = Value
        End Set
    End Property
    Private m_bUserTakenOut As Boolean = False

    '-recommendation-text
    Public Property RecText() As String
        Get
            RecText = m_sRecText
        End Get
        Set(ByVal Value As String)
            m_sRecText = Value
        End Set
    End Property
    ''' <summary>
    ''' RecText has a single copy rather than a DEFAULT/USEREDIT pair, so Edited has no effect on
    ''' it.
    ''' </summary>
    Private m_sRecText As String = ""

    '--recommendation comment
    Public Property RecComment_ACTIVE() As String
        Get
            ' Edited picks the copy for both reading and writing. While Edited is False, a set
            ' goes to RecComment_DEFAULT; while True, it goes to RecComment_USEREDIT. Switching
            ' Edited copies nothing, so straight after it becomes True this returns the USEREDIT
            ' text, which is empty by default.
            If Me.Edited Then
                Return RecComment_USEREDIT
            Else
                Return RecComment_DEFAULT
            End If
        End Get
        Set(ByVal Value As String)
            If Me.Edited Then
                RecComment_USEREDIT = Value
            Else
                RecComment_DEFAULT = Value
            End If
        End Set
    End Property

    Public Property RecComment_DEFAULT() As String
        Get
            RecComment_DEFAULT = m_RecComment_DEFAULT
        End Get
        Set(ByVal Value As String)
            m_RecComment_DEFAULT = Value
        End Set
    End Property
    Private m_RecComment_DEFAULT As String = ""

    Public Property RecComment_USEREDIT() As String
        Get
            RecComment_USEREDIT = m_RecComment_USEREDIT
        End Get
        Set(ByVal Value As String)
            m_RecComment_USEREDIT = Value
        End Set
    End Property
    Private m_RecComment_USEREDIT As String = ""

    '-energy-impact
    Public Property EnergyImpact_ACTIVE() As basConst.eRecommendationHighMediumLowUnknown
        Get
            ' Same Edited switch as RecComment_ACTIVE. Example: DEFAULT is HIGH and USEREDIT was
            ' never set. With Edited False this returns HIGH; once Edited is True it returns
            ' UNKNOWN, the initial value of USEREDIT.
            If Me.Edited Then
                Return EnergyImpact_USEREDIT
            Else
                Return EnergyImpact_DEFAULT
            End If
        End Get
        Set(ByVal Value As basConst.eRecommendationHighMediumLowUnknown)
            If Me.Edited Then
                EnergyImpact_USEREDIT = Value
            Else
                EnergyImpact_DEFAULT = Value
            End If
        End Set
    End Property
    Public Property EnergyImpact_DEFAULT() As basConst.eRecommendationHighMediumLowUnknown
        Get
            EnergyImpact_DEFAULT = m_eEnergyImpact_DEFAULT
        End Get
        Set(ByVal Value As basConst.eRecommendationHighMediumLowUnknown)
            m_eEnergyImpact_DEFAULT = Value
        End Set
    End Property
    ''' <summary>
    ''' UNKNOWN is the starting grade of both copies and the fallback of the High/Medium/Low string
    ''' mappings.
    ''' </summary>
    Private m_eEnergyImpact_DEFAULT As basConst.eRecommendationHighMediumLowUnknown = basConst.eRecommendationHighMediumLowUnknown.UNKNOWN
    Public Property EnergyImpact_USEREDIT() As basConst.eRecommendationHighMediumLowUnknown
        Get
            EnergyImpact_USEREDIT = m_eEnergyImpact_USEREDIT
        End Get
        Set(ByVal Value As basConst.eRecommendationHighMediumLowUnknown)
            m_eEnergyImpact_USEREDIT = Value
        End Set
    End Property
    Private m_eEnergyImpact_USEREDIT As basConst.eRecommendationHighMediumLowUnknown = basConst.eRecommendationHighMediumLowUnknown.UNKNOWN

    ''' <summary>
    ''' String form of EnergyImpact_ACTIVE. It routes through the _SBEMString_DEFAULT or _USEREDIT
    ''' property, so both the Edited switch and the string mapping apply.
    ''' </summary>
    Public Property EnergyImpact_SBEMString_ACTIVE() As String
        Get
            If Me.Edited Then
                Return EnergyImpact_SBEMString_USEREDIT
            Else
                Return EnergyImpact_SBEMString_DEFAULT
            End If
        End Get
        Set(ByVal Value As String)
            If Me.Edited Then
                EnergyImpact_SBEMString_USEREDIT = Value
            Else
                EnergyImpact_SBEMString_DEFAULT = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter maps the stored enum to its word. The setter trims and upper-cases its input, and
    ''' any other text, empty included, stores UNKNOWN.
    ''' </summary>
    Public Property EnergyImpact_SBEMString_DEFAULT() As String
        Get
            EnergyImpact_SBEMString_DEFAULT = MapHighMediumLowUnknownEnumToSBEMString(m_eEnergyImpact_DEFAULT)
        End Get
        Set(ByVal Value As String)
            m_eEnergyImpact_DEFAULT = MapHighMediumLowUnknownSBEMStringToEnum(Value)
        End Set
    End Property
    Public Property EnergyImpact_SBEMString_USEREDIT() As String
        Get
            EnergyImpact_SBEMString_USEREDIT = MapHighMediumLowUnknownEnumToSBEMString(m_eEnergyImpact_USEREDIT)
        End Get
        Set(ByVal Value As String)
            m_eEnergyImpact_USEREDIT = MapHighMediumLowUnknownSBEMStringToEnum(Value)
        End Set
    End Property

    '-CO2-Impact
    Public Property CO2Impact_ACTIVE() As basConst.eRecommendationHighMediumLowUnknown
        Get
            ' Same Edited switch again. CO2Impact has its own pair of fields, independent of
            ' EnergyImpact, although both use the High/Medium/Low enumeration.
            If Me.Edited Then
                Return CO2Impact_USEREDIT
            Else
                Return CO2Impact_DEFAULT
            End If
        End Get
        Set(ByVal Value As basConst.eRecommendationHighMediumLowUnknown)
            If Me.Edited Then
                CO2Impact_USEREDIT = Value
            Else
                CO2Impact_DEFAULT = Value
            End If
        End Set
    End Property
    Public Property CO2Impact_DEFAULT() As basConst.eRecommendationHighMediumLowUnknown
        Get
            CO2Impact_DEFAULT = m_eCO2Impact_DEFAULT
        End Get
        Set(ByVal Value As basConst.eRecommendationHighMediumLowUnknown)
            m_eCO2Impact_DEFAULT = Value
        End Set
    End Property
    Private m_eCO2Impact_DEFAULT As basConst.eRecommendationHighMediumLowUnknown = basConst.eRecommendationHighMediumLowUnknown.UNKNOWN
    Public Property CO2Impact_USEREDIT() As basConst.eRecommendationHighMediumLowUnknown
        Get
            CO2Impact_USEREDIT = m_eCO2Impact_USEREDIT
        End Get
        Set(ByVal Value As basConst.eRecommendationHighMediumLowUnknown)
            m_eCO2Impact_USEREDIT = Value
        End Set
    End Property
    Private m_eCO2Impact_USEREDIT As basConst.eRecommendationHighMediumLowUnknown = basConst.eRecommendationHighMediumLowUnknown.UNKNOWN

    ''' <summary>
    ''' Chooses between CO2Impact_SBEMString_USEREDIT and _DEFAULT by Edited. Their setters accept
    ''' HIGH, MEDIUM and LOW in any case with surrounding spaces and store UNKNOWN for anything
    ''' else.
    ''' </summary>
    Public Property CO2Impact_SBEMString_ACTIVE() As String
        Get
            If Me.Edited Then
                Return CO2Impact_SBEMString_USEREDIT
            Else
                Return CO2Impact_SBEMString_DEFAULT
            End If
        End Get
        Set(ByVal Value As String)
            If Me.Edited Then
                CO2Impact_SBEMString_USEREDIT = Value
            Else
                CO2Impact_SBEMString_DEFAULT = Value
            End If
        End Set
    End Property
    Public Property CO2Impact_SBEMString_DEFAULT() As String
        Get
            CO2Impact_SBEMString_DEFAULT = MapHighMediumLowUnknownEnumToSBEMString(m_eCO2Impact_DEFAULT)
        End Get
        Set(ByVal Value As String)
            m_eCO2Impact_DEFAULT = MapHighMediumLowUnknownSBEMStringToEnum(Value)
        End Set
    End Property
    Public Property CO2Impact_SBEMString_USEREDIT() As String
        Get
            CO2Impact_SBEMString_USEREDIT = MapHighMediumLowUnknownEnumToSBEMString(m_eCO2Impact_USEREDIT)
        End Get
        Set(ByVal Value As String)
            m_eCO2Impact_USEREDIT = MapHighMediumLowUnknownSBEMStringToEnum(Value)
        End Set
    End Property

    '-payback
    Public Property Payback_ACTIVE() As basConst.eRecommendationLongMediumShortUnknown
        Get
            ' Graded payback under the Edited switch, using the Long/Medium/Short enumeration. The
            ' numeric years are held separately in PaybackNum_*, and no member here derives one
            ' from the other.
            If Me.Edited Then
                Return Payback_USEREDIT
            Else
                Return Payback_DEFAULT
            End If
        End Get
        Set(ByVal Value As basConst.eRecommendationLongMediumShortUnknown)
            If Me.Edited Then
                Payback_USEREDIT = Value
            Else
                Payback_DEFAULT = Value
            End If
        End Set
    End Property
    Public Property Payback_DEFAULT() As basConst.eRecommendationLongMediumShortUnknown
        Get
            Payback_DEFAULT = m_ePayback_DEFAULT
        End Get
        Set(ByVal Value As basConst.eRecommendationLongMediumShortUnknown)
            m_ePayback_DEFAULT = Value
        End Set
    End Property
    Private m_ePayback_DEFAULT As basConst.eRecommendationLongMediumShortUnknown = basConst.eRecommendationLongMediumShortUnknown.UNKNOWN
    Public Property Payback_USEREDIT() As basConst.eRecommendationLongMediumShortUnknown
        Get
            Payback_USEREDIT = m_ePayback_USEREDIT
        End Get
        Set(ByVal Value As basConst.eRecommendationLongMediumShortUnknown)
            m_ePayback_USEREDIT = Value
        End Set
    End Property
    Private m_ePayback_USEREDIT As basConst.eRecommendationLongMediumShortUnknown = basConst.eRecommendationLongMediumShortUnknown.UNKNOWN

    ''' <summary>
    ''' Routes through Payback_SBEMString_DEFAULT or _USEREDIT. Their setters map LONG, MEDIUM and
    ''' SHORT after Trim and UCase and store UNKNOWN for any other text.
    ''' </summary>
    Public Property Payback_SBEMString_ACTIVE() As String
        Get
            If Me.Edited Then
                Return Payback_SBEMString_USEREDIT
            Else
                Return Payback_SBEMString_DEFAULT
            End If
        End Get
        Set(ByVal Value As String)
            If Me.Edited Then
                Payback_SBEMString_USEREDIT = Value
            Else
                Payback_SBEMString_DEFAULT = Value
            End If
        End Set
    End Property
    Public Property Payback_SBEMString_DEFAULT() As String
        Get
            Payback_SBEMString_DEFAULT = MapLongMediumShortUnknownEnumToSBEMString(m_ePayback_DEFAULT)
        End Get
        Set(ByVal Value As String)
            m_ePayback_DEFAULT = MapLongMediumShortUnknownSBEMStringToEnum(Value)
        End Set
    End Property
    Public Property Payback_SBEMString_USEREDIT() As String
        Get
            Payback_SBEMString_USEREDIT = MapLongMediumShortUnknownEnumToSBEMString(m_ePayback_USEREDIT)
        End Get
        Set(ByVal Value As String)
            m_ePayback_USEREDIT = MapLongMediumShortUnknownSBEMStringToEnum(Value)
        End Set
    End Property

    'payback num years
    Public Property PaybackNum_ACTIVE() As Single
        Get
            ' Numeric payback under the Edited switch. Both copies start at -1 and are written and
            ' read as Single by Serialize and Deserialize.
            If Me.Edited Then
                Return PaybackNum_USEREDIT
            Else
                Return PaybackNum_DEFAULT
            End If
        End Get
        Set(ByVal Value As Single)
            If Me.Edited Then
                PaybackNum_USEREDIT = Value
            Else
                PaybackNum_DEFAULT = Value
            End If
        End Set
    End Property
    Public Property PaybackNum_DEFAULT() As Single
        Get
            PaybackNum_DEFAULT = m_PaybackNum_DEFAULT
        End Get
        Set(ByVal Value As Single)
            m_PaybackNum_DEFAULT = Value
        End Set
    End Property
    Private m_PaybackNum_DEFAULT As Single = -1 'at loading this value should be updated
    Public Property PaybackNum_USEREDIT() As Single
        Get
            PaybackNum_USEREDIT = m_Paybacknum_USEREDIT
        End Get
        Set(ByVal Value As Single)
            m_Paybacknum_USEREDIT = Value
        End Set
    End Property
    Private m_Paybacknum_USEREDIT As Single = -1 'at loading this value should be updated

    '- CO2-save
    Public Property CO2SavePound_ACTIVE() As basConst.eRecommendationGoodFairPoorUnknown
        Get
            ' Good/Fair/Poor grade under the Edited switch. Its string forms trim and upper-case
            ' their input and fall back to UNKNOWN.
            If Me.Edited Then
                Return CO2SavePound_USEREDIT
            Else
                Return CO2SavePound_DEFAULT
            End If
        End Get
        Set(ByVal Value As basConst.eRecommendationGoodFairPoorUnknown)
            If Me.Edited Then
                CO2SavePound_USEREDIT = Value
            Else
                CO2SavePound_DEFAULT = Value
            End If
        End Set
    End Property
    Public Property CO2SavePound_DEFAULT() As basConst.eRecommendationGoodFairPoorUnknown
        Get
            CO2SavePound_DEFAULT = m_eCO2SavePound_DEFAULT
        End Get
        Set(ByVal Value As basConst.eRecommendationGoodFairPoorUnknown)
            m_eCO2SavePound_DEFAULT = Value
        End Set
    End Property
    Private m_eCO2SavePound_DEFAULT As basConst.eRecommendationGoodFairPoorUnknown = basConst.eRecommendationGoodFairPoorUnknown.UNKNOWN
    Public Property CO2SavePound_USEREDIT() As basConst.eRecommendationGoodFairPoorUnknown
        Get
            CO2SavePound_USEREDIT = m_eCO2SavePound_USEREDIT
        End Get
        Set(ByVal Value As basConst.eRecommendationGoodFairPoorUnknown)
            m_eCO2SavePound_USEREDIT = Value
        End Set
    End Property
    Private m_eCO2SavePound_USEREDIT As basConst.eRecommendationGoodFairPoorUnknown = basConst.eRecommendationGoodFairPoorUnknown.UNKNOWN

    ''' <summary>
    ''' Chooses the USEREDIT or DEFAULT string property by Edited. Example: with Edited False,
    ''' setting 'fair' stores FAIR in the DEFAULT copy only.
    ''' </summary>
    Public Property CO2SavePound_SBEMString_ACTIVE() As String
        Get
            If Me.Edited Then
                Return CO2SavePound_SBEMString_USEREDIT
            Else
                Return CO2SavePound_SBEMString_DEFAULT
            End If
        End Get
        Set(ByVal Value As String)
            If Me.Edited Then
                CO2SavePound_SBEMString_USEREDIT = Value
            Else
                CO2SavePound_SBEMString_DEFAULT = Value
            End If
        End Set
    End Property
    Public Property CO2SavePound_SBEMString_DEFAULT() As String
        Get
            CO2SavePound_SBEMString_DEFAULT = MapGoodFairPoorUnknownEnumToSBEMString(m_eCO2SavePound_DEFAULT)
        End Get
        Set(ByVal Value As String)
            m_eCO2SavePound_DEFAULT = MapGoodFairPoorUnknownSBEMStringToEnum(Value)
        End Set
    End Property
    Public Property CO2SavePound_SBEMString_USEREDIT() As String
        Get
            CO2SavePound_SBEMString_USEREDIT = MapGoodFairPoorUnknownEnumToSBEMString(m_eCO2SavePound_USEREDIT)
        End Get
        Set(ByVal Value As String)
            m_eCO2SavePound_USEREDIT = MapGoodFairPoorUnknownSBEMStringToEnum(Value)
        End Set
    End Property

    '---ref-object-type
    Public Property RefObjectType() As basConst.eRecommendationRefObjectType
        Get
            RefObjectType = m_eRefObjectType
        End Get
        Set(ByVal Value As basConst.eRecommendationRefObjectType)
            m_eRefObjectType = Value
        End Set
    End Property
    ''' <summary>
    ''' BUILDING is the default type and the fallback of every RefObjectType string mapping.
    ''' </summary>
    Private m_eRefObjectType As basConst.eRecommendationRefObjectType = basConst.eRecommendationRefObjectType.BUILDING

    ''' <summary>
    ''' GUI form, in which DHW appears as DHW-GENERATOR. The setter recognises only the GUI words,
    ''' so 'HWS' here falls back to BUILDING.
    ''' </summary>
    Public Property RefObjectType_SBEMString_GUI() As String
        Get
            RefObjectType_SBEMString_GUI = MapRefObjectTypeEnumToSBEMString_GUI(m_eRefObjectType)
        End Get
        Set(ByVal Value As String)
            m_eRefObjectType = MapRefObjectTypeSBEMStringToENUM_GUI(Value)
        End Set
    End Property

    ''' <summary>
    ''' Input-file form. It matches the GUI mapping except that DHW is written and read as HWS.
    ''' Example: a DHW recommendation gives DHW-GENERATOR from the GUI property and HWS from this
    ''' one.
    ''' </summary>
    Public Property RefObjectType_SBEMString_SBEM_INPUT_FILE() As String
        Get
            RefObjectType_SBEMString_SBEM_INPUT_FILE = MapRefObjectTypeEnumToSBEMString_SBEM_INPUT_FILE(m_eRefObjectType)
        End Get
        Set(ByVal Value As String)
            m_eRefObjectType = MapRefObjectTypeSBEMStringToENUM_SBEM_INPUT_FILE(Value)
        End Set
    End Property

    '---ref-object-name
    Public Property RefObjectName() As String
        Get
            RefObjectName = m_sRefObjectName
        End Get
        Set(ByVal Value As String)
            m_sRefObjectName = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept separately from RefObjectUniqueID. IsInFilter matches objects by identifier and never
    ''' by this name.
    ''' </summary>
    Private m_sRefObjectName As String = ""

    '---ref-object-uniqueID
    Public Property RefObjectUniqueID() As Long
        Get
            RefObjectUniqueID = m_RefObjectUniqueID
        End Get
        Set(ByVal Value As Long)
            m_RefObjectUniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' -1 means no particular object. IsInFilter compares this value only when filtering on HVAC or
    ''' DHW with a defined identifier.
    ''' </summary>
    Private m_RefObjectUniqueID As Long = UNIQUEID_NOT_DEFINED

    '--possibleRefObjectTypes
    Public Property RefObjectType_Possible_BUILDING() As Boolean
        Get
            RefObjectType_Possible_BUILDING = m_bRefObjectType_Possible_BUILDING
        End Get
        Set(ByVal Value As Boolean)
            m_bRefObjectType_Possible_BUILDING = Value
        End Set
    End Property
    Private m_bRefObjectType_Possible_BUILDING As Boolean = False

    Public Property RefObjectType_Possible_HVAC() As Boolean
        Get
            RefObjectType_Possible_HVAC = m_bRefObjectType_Possible_HVAC
        End Get
        Set(ByVal Value As Boolean)
            m_bRefObjectType_Possible_HVAC = Value
        End Set
    End Property
    Private m_bRefObjectType_Possible_HVAC As Boolean = False

    Public Property RefObjectType_Possible_DHW() As Boolean
        Get
            RefObjectType_Possible_DHW = m_bRefObjectType_Possible_DHW
        End Get
        Set(ByVal Value As Boolean)
            m_bRefObjectType_Possible_DHW = Value
        End Set
    End Property
    Private m_bRefObjectType_Possible_DHW As Boolean = False

    ''' <summary>
    ''' Packs the three Possible flags into one eRecommendationRefObjectTypeCode bit set and unpacks
    ''' it again. Only the three booleans are stored, copied and serialized; the code is always
    ''' derived from them.
    ''' </summary>
    Public Property RefObjectType_Possible_Code() As basConst.eRecommendationRefObjectTypeCode
        Get
            RefObjectType_Possible_Code = basConst.eRecommendationRefObjectTypeCode.NONE
            If m_bRefObjectType_Possible_BUILDING Then
                ' The getter starts from NONE and ORs in one bit per flag that is True. With
                ' BUILDING and DHW set, the result is BUILDING Or DHW.
                RefObjectType_Possible_Code = RefObjectType_Possible_Code Or basConst.eRecommendationRefObjectTypeCode.BUILDING
            End If
            If m_bRefObjectType_Possible_HVAC Then
                RefObjectType_Possible_Code = RefObjectType_Possible_Code Or basConst.eRecommendationRefObjectTypeCode.HVAC
            End If
            If m_bRefObjectType_Possible_DHW Then
                RefObjectType_Possible_Code = RefObjectType_Possible_Code Or basConst.eRecommendationRefObjectTypeCode.DHW
            End If
        End Get
        Set(ByVal Value As basConst.eRecommendationRefObjectTypeCode)
            ' The setter tests each bit on its own and overwrites all three flags, so a bit
            ' missing from Value clears its flag. With distinct bits, Value = HVAC gives BUILDING
            ' False, HVAC True and DHW False.
            m_bRefObjectType_Possible_BUILDING = Not ((Value And basConst.eRecommendationRefObjectTypeCode.BUILDING) = 0)
            m_bRefObjectType_Possible_HVAC = Not ((Value And basConst.eRecommendationRefObjectTypeCode.HVAC) = 0)
            m_bRefObjectType_Possible_DHW = Not ((Value And basConst.eRecommendationRefObjectTypeCode.DHW) = 0)
        End Set
    End Property

    '---edited
    Public Property Edited() As Boolean
        Get
            Edited = m_bEdited
        End Get
        Set(ByVal Value As Boolean)
            m_bEdited = Value
        End Set
    End Property
    ''' <summary>
    ''' Switches every _ACTIVE property between the DEFAULT and USEREDIT copies. Changing it moves
    ''' no data between them.
    ''' </summary>
    Private m_bEdited As Boolean = False

    '---order
    Public Property Order() As Single
        Get
            Order = m_Order
        End Get
        Set(ByVal Value As Single)
            m_Order = Value
        End Set
    End Property
    ''' <summary>
    ''' A negative Order keeps an NCM recommendation out of the report, so starting at -1 means it
    ''' is excluded until an order is assigned.
    ''' </summary>
    Private m_Order As Single = -1 'value is defined later on (init as -1)

    '---IncludedInReport
    Public ReadOnly Property IncludedInReport() As Boolean
        Get
            ' User recommendations are always reported; NCM ones only when Order is 0 or above.
            ' Example: Order -1 gives False, while 0 and 2.5 both give True.
            If Me.IsRecNCM() Then
                Return ((Me.Order >= 0))
            Else
                Return True
            End If
        End Get
    End Property

    '-MapCategoryEnumToSBEMString
    Public Shared Function MapCategoryEnumToSBEMString(ByVal pCategory As basConst.eRecommendationCategory) As String
        ' Any value not listed below keeps the OTHER text. UNDEFINED_FILTER gets its own string,
        ' NO FILTER FOR CATEGORY, which MapCategorySBEMStringToEnum maps back, so every listed
        ' value round-trips.
        Dim sCategory As String = "OTHER"

        Select Case pCategory
            Case basConst.eRecommendationCategory.UNDEFINED_FILTER : sCategory = "NO FILTER FOR CATEGORY"
            Case basConst.eRecommendationCategory.COOLING : sCategory = "COOLING"
            Case basConst.eRecommendationCategory.DHW : sCategory = "HOT-WATER"
            Case basConst.eRecommendationCategory.ENVELOPE : sCategory = "ENVELOPE"
            Case basConst.eRecommendationCategory.FUEL_SWITCHING : sCategory = "FUEL-SWITCHING"
            Case basConst.eRecommendationCategory.HEATING : sCategory = "HEATING"
            Case basConst.eRecommendationCategory.LIGHTING : sCategory = "LIGHTING"
            Case basConst.eRecommendationCategory.OTHER : sCategory = "OTHER"
            Case basConst.eRecommendationCategory.OVERHEATING : sCategory = "OVERHEATING"
            Case basConst.eRecommendationCategory.RENEWABLES : sCategory = "RENEWABLES"
        End Select

        Return sCategory
    End Function

    'MapCategorySBEMStringToEnum
    Public Shared Function MapCategorySBEMStringToEnum(ByVal pCategoryString As String) As basConst.eRecommendationCategory
        ' The input is trimmed and upper-cased before matching. Unmatched text, including an empty
        ' string, returns OTHER.
        MapCategorySBEMStringToEnum = basConst.eRecommendationCategory.OTHER
        Select Case Trim(UCase(pCategoryString))
            Case ("NO FILTER FOR CATEGORY") : MapCategorySBEMStringToEnum = basConst.eRecommendationCategory.UNDEFINED_FILTER
            Case ("COOLING") : MapCategorySBEMStringToEnum = basConst.eRecommendationCategory.COOLING
            Case ("HOT-WATER") : MapCategorySBEMStringToEnum = basConst.eRecommendationCategory.DHW
            Case ("ENVELOPE") : MapCategorySBEMStringToEnum = basConst.eRecommendationCategory.ENVELOPE
            Case ("FUEL-SWITCHING") : MapCategorySBEMStringToEnum = basConst.eRecommendationCategory.FUEL_SWITCHING
            Case ("HEATING") : MapCategorySBEMStringToEnum = basConst.eRecommendationCategory.HEATING
            Case ("LIGHTING") : MapCategorySBEMStringToEnum = basConst.eRecommendationCategory.LIGHTING
            Case ("OTHER") : MapCategorySBEMStringToEnum = basConst.eRecommendationCategory.OTHER
            Case ("OVERHEATING") : MapCategorySBEMStringToEnum = basConst.eRecommendationCategory.OVERHEATING
            Case ("RENEWABLES") : MapCategorySBEMStringToEnum = basConst.eRecommendationCategory.RENEWABLES
        End Select
    End Function

    'MapCodeEnumToSBEMString
    Public Shared Function MapCodeEnumToSBEMString(ByVal pCode As basConst.eRecommendationCode) As String
        ' Values not listed fall back to USER. Each string is the enum name with its underscore
        ' turned into a hyphen; for example, EPC_H3 becomes EPC-H3.
        Dim sCode As String = "USER"
        Select Case pCode
            Case eRecommendationCode.USER : sCode = "USER"
            Case eRecommendationCode.EPC_C1 : sCode = "EPC-C1"
            Case eRecommendationCode.EPC_C2 : sCode = "EPC-C2"
            Case eRecommendationCode.EPC_C3 : sCode = "EPC-C3"
            Case eRecommendationCode.EPC_E1 : sCode = "EPC-E1"
            Case eRecommendationCode.EPC_E2 : sCode = "EPC-E2"
            Case eRecommendationCode.EPC_E3 : sCode = "EPC-E3"
            Case eRecommendationCode.EPC_E4 : sCode = "EPC-E4"
            Case eRecommendationCode.EPC_E5 : sCode = "EPC-E5"
            Case eRecommendationCode.EPC_E6 : sCode = "EPC-E6"
            Case eRecommendationCode.EPC_E7 : sCode = "EPC-E7"
            Case eRecommendationCode.EPC_E8 : sCode = "EPC-E8"
            Case eRecommendationCode.EPC_F1 : sCode = "EPC-F1"
            Case eRecommendationCode.EPC_F2 : sCode = "EPC-F2"
            Case eRecommendationCode.EPC_F3 : sCode = "EPC-F3"
            Case eRecommendationCode.EPC_F4 : sCode = "EPC-F4"
            Case eRecommendationCode.EPC_F5 : sCode = "EPC-F5"
            Case eRecommendationCode.EPC_F6 : sCode = "EPC-F6"
            Case eRecommendationCode.EPC_H1 : sCode = "EPC-H1"
            Case eRecommendationCode.EPC_H2 : sCode = "EPC-H2"
            Case eRecommendationCode.EPC_H3 : sCode = "EPC-H3"
            Case eRecommendationCode.EPC_H4 : sCode = "EPC-H4"
            Case eRecommendationCode.EPC_H5 : sCode = "EPC-H5"
            Case eRecommendationCode.EPC_H6 : sCode = "EPC-H6"
            Case eRecommendationCode.EPC_H7 : sCode = "EPC-H7"
            Case eRecommendationCode.EPC_H8 : sCode = "EPC-H8"
            Case eRecommendationCode.EPC_L1 : sCode = "EPC-L1"
            Case eRecommendationCode.EPC_L2 : sCode = "EPC-L2"
            Case eRecommendationCode.EPC_L3 : sCode = "EPC-L3"
            Case eRecommendationCode.EPC_L4 : sCode = "EPC-L4"
            Case eRecommendationCode.EPC_L5 : sCode = "EPC-L5"
            Case eRecommendationCode.EPC_L6 : sCode = "EPC-L6"
            Case eRecommendationCode.EPC_L7 : sCode = "EPC-L7"
            Case eRecommendationCode.EPC_R1 : sCode = "EPC-R1"
            Case eRecommendationCode.EPC_R2 : sCode = "EPC-R2"
            Case eRecommendationCode.EPC_R3 : sCode = "EPC-R3"
            Case eRecommendationCode.EPC_R4 : sCode = "EPC-R4"
            Case eRecommendationCode.EPC_R5 : sCode = "EPC-R5"
            Case eRecommendationCode.EPC_V1 : sCode = "EPC-V1"
            Case eRecommendationCode.EPC_W1 : sCode = "EPC-W1"
            Case eRecommendationCode.EPC_W2 : sCode = "EPC-W2"
            Case eRecommendationCode.EPC_W3 : sCode = "EPC-W3"
            Case eRecommendationCode.EPC_W4 : sCode = "EPC-W4"
        End Select
        Return sCode
    End Function

    'MapCodeSBEMStringToEnum
    Public Shared Function MapCodeSBEMStringToEnum(ByVal pCodeString As String) As basConst.eRecommendationCode
        ' No Trim or UCase is applied here, unlike the other string-to-enum maps. The match is
        ' exact, so ' EPC-C1' or 'epc-c1' returns USER.
        MapCodeSBEMStringToEnum = basConst.eRecommendationCode.USER
        Select Case pCodeString
            Case ("USER") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.USER
            Case ("EPC-C1") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_C1
            Case ("EPC-C2") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_C2
            Case ("EPC-C3") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_C3
            Case ("EPC-E1") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_E1
            Case ("EPC-E2") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_E2
            Case ("EPC-E3") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_E3
            Case ("EPC-E4") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_E4
            Case ("EPC-E5") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_E5
            Case ("EPC-E6") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_E6
            Case ("EPC-E7") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_E7
            Case ("EPC-E8") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_E8
            Case ("EPC-F1") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_F1
            Case ("EPC-F2") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_F2
            Case ("EPC-F3") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_F3
            Case ("EPC-F4") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_F4
            Case ("EPC-F5") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_F5
            Case ("EPC-F6") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_F6
            Case ("EPC-H1") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_H1
            Case ("EPC-H2") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_H2
            Case ("EPC-H3") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_H3
            Case ("EPC-H4") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_H4
            Case ("EPC-H5") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_H5
            Case ("EPC-H6") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_H6
            Case ("EPC-H7") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_H7
            Case ("EPC-H8") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_H8
            Case ("EPC-L1") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_L1
            Case ("EPC-L2") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_L2
            Case ("EPC-L3") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_L3
            Case ("EPC-L4") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_L4
            Case ("EPC-L5") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_L5
            Case ("EPC-L6") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_L6
            Case ("EPC-L7") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_L7
            Case ("EPC-R1") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_R1
            Case ("EPC-R2") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_R2
            Case ("EPC-R3") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_R3
            Case ("EPC-R4") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_R4
            Case ("EPC-R5") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_R5
            Case ("EPC-V1") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_V1
            Case ("EPC-W1") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_W1
            Case ("EPC-W2") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_W2
            Case ("EPC-W3") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_W3
            Case ("EPC-W4") : MapCodeSBEMStringToEnum = basConst.eRecommendationCode.EPC_W4
        End Select
    End Function

    'MapHighMediumLowUnknownEnumToSBEMString
    Public Shared Function MapHighMediumLowUnknownEnumToSBEMString(ByVal pValue As basConst.eRecommendationHighMediumLowUnknown) As String
        ' HIGH, MEDIUM, LOW and UNKNOWN map one to one; any other value returns UNKNOWN.
        Dim sValue As String = "UNKNOWN"
        Select Case pValue
            Case eRecommendationHighMediumLowUnknown.HIGH : sValue = "HIGH"
            Case eRecommendationHighMediumLowUnknown.LOW : sValue = "LOW"
            Case eRecommendationHighMediumLowUnknown.MEDIUM : sValue = "MEDIUM"
            Case eRecommendationHighMediumLowUnknown.UNKNOWN : sValue = "UNKNOWN"
        End Select
        Return sValue
    End Function

    'MapGoodFairPoorUnknownSBEMStringToEnum
    Public Shared Function MapGoodFairPoorUnknownSBEMStringToEnum(ByVal pValueString As String) As basConst.eRecommendationGoodFairPoorUnknown
        ' The input is trimmed and upper-cased first, so 'good ' gives GOOD. Any other text gives
        ' UNKNOWN.
        MapGoodFairPoorUnknownSBEMStringToEnum = basConst.eRecommendationGoodFairPoorUnknown.UNKNOWN
        Select Case Trim(UCase(pValueString))
            Case ("GOOD") : MapGoodFairPoorUnknownSBEMStringToEnum = basConst.eRecommendationGoodFairPoorUnknown.GOOD
            Case ("FAIR") : MapGoodFairPoorUnknownSBEMStringToEnum = basConst.eRecommendationGoodFairPoorUnknown.FAIR
            Case ("POOR") : MapGoodFairPoorUnknownSBEMStringToEnum = basConst.eRecommendationGoodFairPoorUnknown.POOR
            Case ("UNKNOWN") : MapGoodFairPoorUnknownSBEMStringToEnum = basConst.eRecommendationGoodFairPoorUnknown.UNKNOWN
        End Select
    End Function

    'MapGoodFairPoorUnknownEnumToSBEMString
    Public Shared Function MapGoodFairPoorUnknownEnumToSBEMString(ByVal pValue As basConst.eRecommendationGoodFairPoorUnknown) As String
        ' The four listed values map one to one; anything else returns UNKNOWN, the same default
        ' the reverse map uses.
        Dim sValue As String = "UNKNOWN"
        Select Case pValue
            Case eRecommendationGoodFairPoorUnknown.GOOD : sValue = "GOOD"
            Case eRecommendationGoodFairPoorUnknown.FAIR : sValue = "FAIR"
            Case eRecommendationGoodFairPoorUnknown.POOR : sValue = "POOR"
            Case eRecommendationGoodFairPoorUnknown.UNKNOWN : sValue = "UNKNOWN"
        End Select
        Return sValue
    End Function

    'MapHighMediumLowUnknownSBEMStringToEnum
    Public Shared Function MapHighMediumLowUnknownSBEMStringToEnum(ByVal pValueString As String) As basConst.eRecommendationHighMediumLowUnknown
        ' Trim and UCase first, so ' medium' gives MEDIUM. Unmatched text returns UNKNOWN.
        MapHighMediumLowUnknownSBEMStringToEnum = basConst.eRecommendationHighMediumLowUnknown.UNKNOWN
        Select Case Trim(UCase(pValueString))
            Case ("HIGH") : MapHighMediumLowUnknownSBEMStringToEnum = basConst.eRecommendationHighMediumLowUnknown.HIGH
            Case ("MEDIUM") : MapHighMediumLowUnknownSBEMStringToEnum = basConst.eRecommendationHighMediumLowUnknown.MEDIUM
            Case ("LOW") : MapHighMediumLowUnknownSBEMStringToEnum = basConst.eRecommendationHighMediumLowUnknown.LOW
            Case ("UNKNOWN") : MapHighMediumLowUnknownSBEMStringToEnum = basConst.eRecommendationHighMediumLowUnknown.UNKNOWN
        End Select
    End Function

    'MapLongMediumShortUnknownEnumToSBEMString
    Public Shared Function MapLongMediumShortUnknownEnumToSBEMString(ByVal pValue As basConst.eRecommendationLongMediumShortUnknown) As String
        ' Writes the words that MapLongMediumShortUnknownSBEMStringToEnum reads, so each listed
        ' value round-trips.
        Dim sValue As String = "UNKNOWN"
        Select Case pValue
            Case eRecommendationLongMediumShortUnknown.LONG : sValue = "LONG"
            Case eRecommendationLongMediumShortUnknown.MEDIUM : sValue = "MEDIUM"
            Case eRecommendationLongMediumShortUnknown.SHORT : sValue = "SHORT"
            Case eRecommendationLongMediumShortUnknown.UNKNOWN : sValue = "UNKNOWN"
        End Select
        Return sValue
    End Function

    'MapLongMediumShortUnknownSBEMStringToEnum
    Public Shared Function MapLongMediumShortUnknownSBEMStringToEnum(ByVal pValueString As String) As basConst.eRecommendationLongMediumShortUnknown
        ' Trim and UCase first. Text other than LONG, MEDIUM, SHORT or UNKNOWN returns UNKNOWN.
        MapLongMediumShortUnknownSBEMStringToEnum = basConst.eRecommendationLongMediumShortUnknown.UNKNOWN
        Select Case Trim(UCase(pValueString))
            Case ("LONG") : MapLongMediumShortUnknownSBEMStringToEnum = basConst.eRecommendationLongMediumShortUnknown.LONG
            Case ("MEDIUM") : MapLongMediumShortUnknownSBEMStringToEnum = basConst.eRecommendationLongMediumShortUnknown.MEDIUM
            Case ("SHORT") : MapLongMediumShortUnknownSBEMStringToEnum = basConst.eRecommendationLongMediumShortUnknown.SHORT
            Case ("UNKNOWN") : MapLongMediumShortUnknownSBEMStringToEnum = basConst.eRecommendationLongMediumShortUnknown.UNKNOWN
        End Select
    End Function

    'MapRefObjectTypeSBEMStringToENUM_GUI
    Public Shared Function MapRefObjectTypeSBEMStringToENUM_GUI(ByVal pValueString As String) As basConst.eRecommendationRefObjectType
        ' Recognises only the GUI words: DHW-GENERATOR maps to DHW, while HWS falls back to
        ' BUILDING like any other unmatched text.
        MapRefObjectTypeSBEMStringToENUM_GUI = basConst.eRecommendationRefObjectType.BUILDING
        Select Case Trim(UCase(pValueString))
            Case ("NO FILTER FOR OBJECT TYPE") : MapRefObjectTypeSBEMStringToENUM_GUI = basConst.eRecommendationRefObjectType.UNDEFINED_FILTER
            Case ("BUILDING") : MapRefObjectTypeSBEMStringToENUM_GUI = basConst.eRecommendationRefObjectType.BUILDING
            Case ("DHW-GENERATOR") : MapRefObjectTypeSBEMStringToENUM_GUI = basConst.eRecommendationRefObjectType.DHW
            Case ("HVAC-SYSTEM") : MapRefObjectTypeSBEMStringToENUM_GUI = basConst.eRecommendationRefObjectType.HVAC
        End Select
    End Function

    'MapRefObjectTypeSBEMStringToENUM_SBEM_INPUT_FILE
    Public Shared Function MapRefObjectTypeSBEMStringToENUM_SBEM_INPUT_FILE(ByVal pValueString As String) As basConst.eRecommendationRefObjectType
        ' Input-file words: HWS maps to DHW, while DHW-GENERATOR falls back to BUILDING, the
        ' mirror image of the GUI map.
        MapRefObjectTypeSBEMStringToENUM_SBEM_INPUT_FILE = basConst.eRecommendationRefObjectType.BUILDING
        Select Case Trim(UCase(pValueString))
            Case ("NO FILTER FOR OBJECT TYPE") : MapRefObjectTypeSBEMStringToENUM_SBEM_INPUT_FILE = basConst.eRecommendationRefObjectType.UNDEFINED_FILTER
            Case ("BUILDING") : MapRefObjectTypeSBEMStringToENUM_SBEM_INPUT_FILE = basConst.eRecommendationRefObjectType.BUILDING
            Case ("HWS") : MapRefObjectTypeSBEMStringToENUM_SBEM_INPUT_FILE = basConst.eRecommendationRefObjectType.DHW
            Case ("HVAC-SYSTEM") : MapRefObjectTypeSBEMStringToENUM_SBEM_INPUT_FILE = basConst.eRecommendationRefObjectType.HVAC
        End Select
    End Function

    'MapRefObjectTypeEnumToSBEMString_GUI 
    Public Shared Function MapRefObjectTypeEnumToSBEMString_GUI(ByVal pValue As basConst.eRecommendationRefObjectType) As String
        ' Unlisted values keep BUILDING. UNDEFINED_FILTER round-trips through NO FILTER FOR OBJECT
        ' TYPE, which both string-to-enum maps accept.
        Dim sValue As String = "BUILDING"
        Select Case pValue
            Case eRecommendationRefObjectType.UNDEFINED_FILTER : sValue = "NO FILTER FOR OBJECT TYPE"
            Case eRecommendationRefObjectType.BUILDING : sValue = "BUILDING"
            Case eRecommendationRefObjectType.DHW : sValue = "DHW-GENERATOR"
            Case eRecommendationRefObjectType.HVAC : sValue = "HVAC-SYSTEM"
        End Select
        Return sValue
    End Function
    'MapRefObjectTypeEnumToSBEMString_SBEM_INPUT_FILE
    Public Shared Function MapRefObjectTypeEnumToSBEMString_SBEM_INPUT_FILE(ByVal pValue As basConst.eRecommendationRefObjectType) As String
        ' Same as the GUI map except that DHW gives HWS. The output therefore reads back as DHW
        ' only through MapRefObjectTypeSBEMStringToENUM_SBEM_INPUT_FILE.
        Dim sValue As String = "BUILDING"
        Select Case pValue
            Case eRecommendationRefObjectType.UNDEFINED_FILTER : sValue = "NO FILTER FOR OBJECT TYPE"
            Case eRecommendationRefObjectType.BUILDING : sValue = "BUILDING"
            Case eRecommendationRefObjectType.DHW : sValue = "HWS"
            Case eRecommendationRefObjectType.HVAC : sValue = "HVAC-SYSTEM"
        End Select
        Return sValue
    End Function

End Class
