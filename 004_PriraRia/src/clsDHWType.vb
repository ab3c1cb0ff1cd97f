' Describes one hot-water heating setup: heat generator and fuel, storage volume or loss,
' secondary circulation, efficiency, calculated results and a list of bivalent generator shares,
' with defaults set on construction. The whole state is written field by field through a
' BinaryFormatter and read back in the same order, where basSerialize.g_VersionNumber decides
' which blocks exist in the stream and which defaults or derived values stand in for the absent
' ones. Clone reuses this write and read pair through a MemoryStream. clsDHWBivalentData owns the
' clsDHWBivalent entries and appends them after the main fields as a count plus four fields per
' entry. Validate resets and refills an error-code list and a readable log through HandleError,
' and checks the bivalent entries only when the heat generator is not linked to an HVAC type by
' the "Same as HVAC: " prefix.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Runtime.Serialization.Formatters.Binary
''' <summary>
''' Each instance owns its bivalent data, its error list and its log, and draws a new UniqueID when
''' it is constructed.
''' </summary>
Friend Class clsDHWType
    Implements basRenaming.ICCBaseObject

    ''' <summary>
    ''' Default for whether the storage volume or the storage loss counts, used by the constructor;
    ''' Deserialize derives its own choice when the stored data has none.
    ''' </summary>
    Public Const DEFAULT_DHW_STORE_VOL_OR_STORE_LOSS As eDHWWTypeStoreVolOrStoreLoss = eDHWWTypeStoreVolOrStoreLoss.StoreLoss

    Private Const DEFAULT_HEAT_GEN_TYPE As String = "Dedicated hot water boiler"
    Private Const DEFAULT_FUEL_TYPE As String = "Natural Gas"

    Public Const DEFAULT_STORE_VOL_INSULATION_TYPE As String = "Uninsulated"
    Public Const DEFAULT_STORE_VOL_INSULATION_THICKNESS As Single = 0.0!

    Private m_sName As String
    Private m_sHeatGenType As String
    Private m_sFuelType As String

    Private m_bHeatGenPost98 As Boolean
    Private m_bStoreSystem As Boolean
    ''' <summary>
    ''' Storage volume and loss start at -1, which marks them as not entered; Deserialize relies on
    ''' that marker when it has to guess StoreVolOrStoreLoss.
    ''' </summary>
    Private m_StoreVol As Single
    Private m_StoreLoss As Single
    ''' <summary>
    ''' Chooses whether the storage volume or the storage loss value applies; both values are still
    ''' kept and saved whatever the choice.
    ''' </summary>
    Private m_StoreVolOrStoreLoss As eDHWWTypeStoreVolOrStoreLoss
    Private m_bSecondaryCirculation As Boolean
    ''' <summary>
    ''' Circulation loss, loop length and pump power also use -1 as the not-entered marker set in
    ''' the constructor.
    ''' </summary>
    Private m_CircLoss As Single
    Private m_SecLoopLength As Single
    Private m_SecPumpPower As Single
    Private m_bSecondaryTimeSwitch As Boolean

    ''' <summary>
    ''' Efficiencies are held as text; UseDefaultEfficiency picks the looked-up default over the
    ''' user's entry, and Validate parses the user text with SafeCSng and rejects a result of zero.
    ''' </summary>
    Private m_sUserEfficiency As String
    Private m_sDefaultEfficiency As String
    Private m_bUseDefaultEfficiency As Boolean

    ''' <summary>
    ''' Calculated values for the storage and circulation figures; -1 means no result, the state
    ''' that both the constructor and CALCRESULT_Clear set.
    ''' </summary>
    Private m_CALCRESULT_StoreVol As Single
    Private m_CALCRESULT_StoreLoss As Single
    Private m_CALCRESULT_CircLoss As Single
    Private m_CALCRESULT_SecLoopLength As Single
    Private m_CALCRESULT_SecPumpPower As Single

    Private m_sStoreVolInsulationType As String
    ''' <summary>
    ''' Thickness is kept as text while its property exposes a Single, so under Option Strict Off
    ''' each get and set converts implicitly; Serialize writes the text form and Deserialize passes
    ''' it through CorrectDecimalSepInString.
    ''' </summary>
    Private m_StoreVolInsulationThickness As String

    ''' <summary>
    ''' The public field and the DHWBivalentData property share this instance; Deserialize cleans it
    ''' up and replaces it, so a reference taken before a load does not show the loaded entries.
    ''' </summary>
    Public m_DHWBivalentData As clsDHWBivalentData

    ''' <summary>
    ''' Holds the basValidity.eDHWError codes found by the latest Validate call, in the order they
    ''' were found; Validate clears it first.
    ''' </summary>
    Private m_ErrorCodeList As ArrayList
    ' This stringbuilder contains great error messages for the user.
    Private m_ErrorCodeLogStringBuilder As StringBuilder


    ''' <summary>
    ''' Taken from basGlobal.UNIQUEID_GetNext_DHW in the constructor and overwritten by Deserialize
    ''' when the stored data includes an ID.
    ''' </summary>
    Private m_UniqueID As Integer


    ''' <summary>
    ''' The values 1 and 2 are what Serialize writes for the storage choice, so saved data depends
    ''' on them staying unchanged.
    ''' </summary>
    Enum eDHWWTypeStoreVolOrStoreLoss
        StoreVol = 1
        StoreLoss = 2
    End Enum

    Public Property DHWBivalentData As clsDHWBivalentData
        Get
            DHWBivalentData = m_DHWBivalentData
        End Get
        Set(ByVal value As clsDHWBivalentData)
            m_DHWBivalentData = value
        End Set
    End Property
    ''' <summary>
    ''' Releases only the string fields; the bivalent data and the error list are untouched.
    ''' Afterwards Name is Nothing, and Validate reads Name.Length, so Name must be set again before
    ''' validating.
    ''' </summary>
    Public Sub CleanUp() Implements basRenaming.ICCBaseObject.CleanUp
        m_sName = Nothing
        m_sHeatGenType = Nothing
        m_sFuelType = Nothing
        m_sUserEfficiency = Nothing
        m_sDefaultEfficiency = Nothing
    End Sub
    ''' <summary>
    ''' Returns the live list rather than a copy, so a caller holding it sees it cleared and
    ''' refilled by the next Validate.
    ''' </summary>
    Public ReadOnly Property ErrorCodeList() As ArrayList
        Get
            ErrorCodeList = m_ErrorCodeList
        End Get
    End Property
    ''' <summary>
    ''' Text built by HandleError during the latest Validate; it is empty when no error was found.
    ''' </summary>
    Public ReadOnly Property ErrorCodeLog() As String
        Get
            ErrorCodeLog = m_ErrorCodeLogStringBuilder.ToString
        End Get
    End Property
    ''' <summary>
    ''' Adds one error code and one log line, and forces the caller's flag to False through ByRef.
    ''' The header line is written only while the log is still empty, so it appears once per
    ''' Validate. Example: two failures give one header line with one tab, then two lines with two
    ''' tabs each, "- " and the text from basTexts.GetDHWErrorMessage.
    ''' </summary>
    Private Sub HandleError(ByRef pIsValid As Boolean, ByVal pErrorCode As basValidity.eDHWError)

        'first of all save the errorCode to the colllection
        m_ErrorCodeList.Add(pErrorCode)
        ' mark the object as invalid
        pIsValid = False
        ' if this is the first error we save the string lead-in in the eror log

        If m_ErrorCodeLogStringBuilder.ToString.Length = 0 Then

            m_ErrorCodeLogStringBuilder.Append(basGlobal.TEXT_LOG_TAB_STRING.ToString)
            m_ErrorCodeLogStringBuilder.Append("- ")
            m_ErrorCodeLogStringBuilder.Append("You have to make the following changes to fix the project data:")
            m_ErrorCodeLogStringBuilder.Append(vbCrLf.ToString)
        End If

        ' create the log entry for the string builder
        m_ErrorCodeLogStringBuilder.Append(basGlobal.TEXT_LOG_TAB_STRING.ToString)
        m_ErrorCodeLogStringBuilder.Append(basGlobal.TEXT_LOG_TAB_STRING.ToString)
        m_ErrorCodeLogStringBuilder.Append("- ")
        m_ErrorCodeLogStringBuilder.Append(basTexts.GetDHWErrorMessage(pErrorCode))
        m_ErrorCodeLogStringBuilder.Append(vbCrLf.ToString)

    End Sub
    ''' <summary>
    ''' Copies the object by writing every field to a MemoryStream and reading them back into a new
    ''' instance, rewinding to the start in between. Deserialize picks its blocks from
    ''' basSerialize.g_VersionNumber, so the copy matches only while that global selects every block
    ''' Serialize writes. The new instance first draws its own UniqueID, which the stored one then
    ''' overwrites, so the copy carries the source's ID.
    ''' </summary>
    Public Function Clone() As clsDHWType
        Dim formatter As BinaryFormatter
        Dim context As New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
        formatter = New BinaryFormatter(Nothing, context)
        Dim dst As New clsDHWType
        Using stream As New MemoryStream
            Me.Serialize(formatter, stream)
            stream.Seek(0, SeekOrigin.Begin)
            dst.Deserialize(formatter, stream)
        End Using
        Clone = dst


    End Function
    Public Property UniqueID() As Integer
        Get
            UniqueID = m_UniqueID
        End Get
        Set(ByVal Value As Integer)
            m_UniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' Sets what a new, empty entry shows: the default heat generator and fuel names, -1 for every
    ''' unentered or uncalculated figure, user efficiency "0" with the default efficiency selected,
    ''' and uninsulated storage. Each call also consumes the next hot-water unique ID.
    ''' </summary>
    Public Sub New()
        m_sName = ""
        m_sHeatGenType = DEFAULT_HEAT_GEN_TYPE
        m_sFuelType = DEFAULT_FUEL_TYPE

        m_bHeatGenPost98 = True

        m_StoreVol = -1
        m_StoreLoss = -1
        m_StoreVolOrStoreLoss = DEFAULT_DHW_STORE_VOL_OR_STORE_LOSS

        m_bSecondaryCirculation = False
        m_CircLoss = -1
        m_SecLoopLength = -1
        m_SecPumpPower = -1
        m_bSecondaryTimeSwitch = False

        m_sUserEfficiency = "0"
        m_sDefaultEfficiency = ""
        m_bUseDefaultEfficiency = True

        m_CALCRESULT_StoreVol = -1
        m_CALCRESULT_StoreLoss = -1
        m_CALCRESULT_CircLoss = -1
        m_CALCRESULT_SecLoopLength = -1
        m_CALCRESULT_SecPumpPower = -1

        m_sStoreVolInsulationType = DEFAULT_STORE_VOL_INSULATION_TYPE
        m_StoreVolInsulationThickness = CStr(DEFAULT_STORE_VOL_INSULATION_THICKNESS)

        m_DHWBivalentData = New clsDHWBivalentData

        m_ErrorCodeList = New ArrayList
        m_ErrorCodeLogStringBuilder = New StringBuilder

        m_UniqueID = basGlobal.UNIQUEID_GetNext_DHW()

    End Sub

    Public Property Name() As String Implements basRenaming.ICCBaseObject.Name
        Get
            Name = m_sName
        End Get
        Set(ByVal Value As String)
            m_sName = Value
        End Set
    End Property

    Public Property HeatGenType() As String
        Get
            HeatGenType = m_sHeatGenType
        End Get
        Set(ByVal Value As String)
            m_sHeatGenType = Value
        End Set
    End Property

    Public Property FuelType() As String
        Get
            FuelType = m_sFuelType
        End Get
        Set(ByVal Value As String)
            m_sFuelType = Value
        End Set
    End Property

    Public Property HeatGenPost98() As Boolean
        Get
            HeatGenPost98 = m_bHeatGenPost98
        End Get
        Set(ByVal Value As Boolean)
            m_bHeatGenPost98 = Value
        End Set
    End Property

    Public Property StoreSystem() As Boolean
        Get
            StoreSystem = m_bStoreSystem
        End Get
        Set(ByVal Value As Boolean)
            m_bStoreSystem = Value
        End Set
    End Property

    Public Property StoreVol() As Single
        Get
            StoreVol = m_StoreVol
        End Get
        Set(ByVal Value As Single)
            m_StoreVol = Value
        End Set
    End Property
    Public Property StoreVolInsulationType() As String
        Get
            StoreVolInsulationType = m_sStoreVolInsulationType
        End Get
        Set(ByVal value As String)
            m_sStoreVolInsulationType = value
        End Set
    End Property
    ''' <summary>
    ''' Reading converts the stored text to Single and writing converts the Single back to text,
    ''' both implicitly under Option Strict Off.
    ''' </summary>
    Public Property StoreVolInsulationThickness() As Single
        Get
            StoreVolInsulationThickness = m_StoreVolInsulationThickness
        End Get
        Set(ByVal value As Single)
            m_StoreVolInsulationThickness = value
        End Set
    End Property
    Public Property StoreLoss() As Single
        Get
            StoreLoss = m_StoreLoss
        End Get
        Set(ByVal Value As Single)
            m_StoreLoss = Value
        End Set
    End Property

    Public Property StoreVolOrStoreLoss() As eDHWWTypeStoreVolOrStoreLoss
        Get
            StoreVolOrStoreLoss = m_StoreVolOrStoreLoss
        End Get
        Set(ByVal Value As eDHWWTypeStoreVolOrStoreLoss)
            m_StoreVolOrStoreLoss = Value
        End Set
    End Property

    Public Property SecondaryCirculation() As Boolean
        Get
            SecondaryCirculation = m_bSecondaryCirculation
        End Get
        Set(ByVal Value As Boolean)
            m_bSecondaryCirculation = Value
        End Set
    End Property
    Public Property SecondaryTimeSwitch() As Boolean
        Get
            SecondaryTimeSwitch = m_bSecondaryTimeSwitch
        End Get
        Set(ByVal Value As Boolean)
            m_bSecondaryTimeSwitch = Value
        End Set
    End Property
    Public Property CircLoss() As Single
        Get
            CircLoss = m_CircLoss
        End Get
        Set(ByVal Value As Single)
            m_CircLoss = Value
        End Set
    End Property

    Public Property SecLoopLength() As Single
        Get
            SecLoopLength = m_SecLoopLength
        End Get
        Set(ByVal Value As Single)
            m_SecLoopLength = Value
        End Set
    End Property

    Public Property SecPumpPower() As Single
        Get
            SecPumpPower = m_SecPumpPower
        End Get
        Set(ByVal Value As Single)
            m_SecPumpPower = Value
        End Set
    End Property

    Public Property UserEfficiency() As String
        Get
            UserEfficiency = m_sUserEfficiency
        End Get
        Set(ByVal Value As String)
            m_sUserEfficiency = Value
        End Set
    End Property

    Public Property DefaultEfficiency() As String
        Get
            DefaultEfficiency = m_sDefaultEfficiency
        End Get
        Set(ByVal Value As String)
            m_sDefaultEfficiency = Value
        End Set
    End Property

    Public Property UseDefaultEfficiency() As Boolean
        Get
            UseDefaultEfficiency = m_bUseDefaultEfficiency
        End Get
        Set(ByVal Value As Boolean)
            m_bUseDefaultEfficiency = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes every field in a fixed order and then appends the bivalent list. Deserialize reads
    ''' the same order behind g_VersionNumber checks, so a new field has to go at the end here and
    ''' behind a new check there. The calculated values go out as circulation loss, loop length,
    ''' pump power, storage loss, storage volume, which is not declaration order.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)

        formatter.Serialize(stream, m_sName)
        formatter.Serialize(stream, m_sHeatGenType)
        formatter.Serialize(stream, m_sFuelType)

        formatter.Serialize(stream, m_bHeatGenPost98)

        formatter.Serialize(stream, m_bStoreSystem)
        formatter.Serialize(stream, m_StoreVol)
        formatter.Serialize(stream, m_StoreLoss)

        formatter.Serialize(stream, m_bSecondaryCirculation)
        formatter.Serialize(stream, m_CircLoss)
        formatter.Serialize(stream, m_SecLoopLength)
        formatter.Serialize(stream, m_SecPumpPower)

        formatter.Serialize(stream, m_sUserEfficiency)
        formatter.Serialize(stream, m_sDefaultEfficiency)
        formatter.Serialize(stream, m_bUseDefaultEfficiency)

        formatter.Serialize(stream, m_bSecondaryTimeSwitch)

        formatter.Serialize(stream, m_UniqueID)

        formatter.Serialize(stream, m_StoreVolOrStoreLoss)

        formatter.Serialize(stream, m_CALCRESULT_CircLoss)
        formatter.Serialize(stream, m_CALCRESULT_SecLoopLength)
        formatter.Serialize(stream, m_CALCRESULT_SecPumpPower)
        formatter.Serialize(stream, m_CALCRESULT_StoreLoss)
        formatter.Serialize(stream, m_CALCRESULT_StoreVol)

        'from version 2.0.0.4
        formatter.Serialize(stream, m_sStoreVolInsulationType)
        formatter.Serialize(stream, m_StoreVolInsulationThickness)

        'from version 2.0.0.5 bivalent calculation
        m_DHWBivalentData.Serialize(formatter, stream)
    End Sub

    ''' <summary>
    ''' Reads the fields back in the order Serialize writes them, branching on
    ''' basSerialize.g_VersionNumber. Blocks that data with a lower number lacks are not read from
    ''' the stream at all and get defaults or derived values instead, which keeps the stream
    ''' position aligned for the following fields.
    ''' </summary>
    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)

        Dim sHelp As String
        Dim sHelpEfficiency As String = ""

        m_sName = CStr(formatter.Deserialize(stream))
        m_sHeatGenType = CStr(formatter.Deserialize(stream))
        ' Only data with format number 1 has its heat generator name trimmed.
        If (basSerialize.g_VersionNumber = 1) Then m_sHeatGenType = Trim(m_sHeatGenType)

        'If version is less than 2.0.0.3
        If basSerialize.g_VersionNumber < 15 Then
            ' For format numbers below 15, two earlier heat generator labels are mapped to the
            ' current ones, the first to DEFAULT_HEAT_GEN_TYPE, so later comparisons against
            ' current names still match.
            If m_sHeatGenType = "Dedicated DHW boiler" Then m_sHeatGenType = DEFAULT_HEAT_GEN_TYPE
            If m_sHeatGenType = "Instantaneous DHW only" Then m_sHeatGenType = "Instantaneous hot water only"
        End If

        sHelp = CStr(formatter.Deserialize(stream))
        ' The fuel name is stored only after basConst.CorrectFuelTypeName has processed it, not as
        ' read.
        m_sFuelType = basConst.CorrectFuelTypeName(sHelp)

        m_bHeatGenPost98 = CBool(formatter.Deserialize(stream))

        m_bStoreSystem = CBool(formatter.Deserialize(stream))
        m_StoreVol = CSng(formatter.Deserialize(stream))
        m_StoreLoss = CSng(formatter.Deserialize(stream))

        m_bSecondaryCirculation = CBool(formatter.Deserialize(stream))
        m_CircLoss = CSng(formatter.Deserialize(stream))
        m_SecLoopLength = CSng(formatter.Deserialize(stream))
        m_SecPumpPower = CSng(formatter.Deserialize(stream))

        ' CO2 Form 2 - Version number 2
        If basSerialize.g_VersionNumber > 1 Then

            ' Efficiency text passes through CorrectDecimalSepInString so that values saved with a
            ' different decimal separator parse again.
            sHelpEfficiency = CStr(formatter.Deserialize(stream))
            m_sUserEfficiency = basGlobal.CorrectDecimalSepInString(sHelpEfficiency)
            sHelpEfficiency = CStr(formatter.Deserialize(stream))
            m_sDefaultEfficiency = basGlobal.CorrectDecimalSepInString(sHelpEfficiency)
            m_bUseDefaultEfficiency = CBool(formatter.Deserialize(stream))

        Else
            ' just take default efficiency

            m_bUseDefaultEfficiency = True
            ' set the default efficiency field
            If basGlobal.GetDHWEfficiencyAvailable(m_sHeatGenType) Then
                ' Format number 1 holds no efficiency fields, so the default is looked up in
                ' basDatabase by heat generator type and the post-98 flag, but only when
                ' GetDHWEfficiencyAvailable allows it; otherwise DefaultEfficiency keeps its
                ' current value.
                m_sDefaultEfficiency = CStr(basDatabase.GetDefaultDHWEfficiency(m_sHeatGenType, m_bHeatGenPost98))
            End If
        End If

        ' Below format number 4 the time switch is set to off.
        If basSerialize.g_VersionNumber >= 4 Then
            m_bSecondaryTimeSwitch = CBool(formatter.Deserialize(stream))
        Else
            m_bSecondaryTimeSwitch = False
        End If

        ' Below format number 4 no ID is stored, so the instance keeps the UniqueID it already
        ' had, for a new object the one drawn in its constructor.
        If basSerialize.g_VersionNumber >= 4 Then
            m_UniqueID = CInt(formatter.Deserialize(stream))
        End If

        If basSerialize.g_VersionNumber >= 22 Then
            m_StoreVolOrStoreLoss = CType(formatter.Deserialize(stream), eDHWWTypeStoreVolOrStoreLoss)
        Else
            ' old files from version 1 (1.0) got no information
            ' take the one that is filled in and set it's COm giving value. If both are filled in, take store_loss
            m_StoreVolOrStoreLoss = eDHWWTypeStoreVolOrStoreLoss.StoreLoss
            ' With no stored choice, the value that was filled in wins and StoreLoss is the
            ' fallback. Example: loss -1 and volume 200 gives StoreVol; both -1 gives StoreLoss
            ' because the second check runs last; both filled gives StoreLoss.
            If m_StoreLoss = -1 Then m_StoreVolOrStoreLoss = eDHWWTypeStoreVolOrStoreLoss.StoreVol
            If m_StoreVol = -1 Then m_StoreVolOrStoreLoss = eDHWWTypeStoreVolOrStoreLoss.StoreLoss
        End If

        ' version 25
        If basSerialize.g_VersionNumber >= 25 Then
            ' The read order must match the write order in Serialize, which differs from
            ' declaration order.
            m_CALCRESULT_CircLoss = CSng(formatter.Deserialize(stream))
            m_CALCRESULT_SecLoopLength = CSng(formatter.Deserialize(stream))
            m_CALCRESULT_SecPumpPower = CSng(formatter.Deserialize(stream))
            m_CALCRESULT_StoreLoss = CSng(formatter.Deserialize(stream))
            m_CALCRESULT_StoreVol = CSng(formatter.Deserialize(stream))
        Else
            ' Below format number 25 no results were saved, so all of them are marked as not
            ' calculated.
            m_CALCRESULT_CircLoss = -1
            m_CALCRESULT_SecLoopLength = -1
            m_CALCRESULT_SecPumpPower = -1
            m_CALCRESULT_StoreLoss = -1
            m_CALCRESULT_StoreVol = -1
        End If

        'from version 2.0.0.4 (=34) Inclusion of water insulation per liroter and insulation thickness
        If basSerialize.g_VersionNumber >= 34 Then
            m_sStoreVolInsulationType = CStr(formatter.Deserialize(stream))
            ' The thickness text gets the same decimal-separator correction as the efficiency
            ' values.
            m_StoreVolInsulationThickness = basGlobal.CorrectDecimalSepInString(CStr(formatter.Deserialize(stream)))
        Else
            ' Below format number 34 the uninsulated defaults are applied.
            m_sStoreVolInsulationType = DEFAULT_STORE_VOL_INSULATION_TYPE
            m_StoreVolInsulationThickness = CStr(DEFAULT_STORE_VOL_INSULATION_THICKNESS)
        End If

        ' Existing bivalent data is cleaned up and dropped before loading, so earlier entries
        ' never mix with the loaded ones.
        If Not m_DHWBivalentData Is Nothing Then
            m_DHWBivalentData.CleanUp()
            m_DHWBivalentData = Nothing
        End If
        ' From format number 39 the bivalent list follows in the stream; lower numbers get an
        ' empty list, so m_DHWBivalentData is never Nothing after this method.
        If basSerialize.g_VersionNumber >= 39 Then
            m_DHWBivalentData = New clsDHWBivalentData
            'from version 2.0.0.5 bivalent calculation
            m_DHWBivalentData.Deserialize(formatter, stream)
        Else
            m_DHWBivalentData = New clsDHWBivalentData
        End If

    End Sub


    ''' <summary>
    ''' Returns the name that follows the "Same as HVAC: " prefix. Example: "Same as HVAC: Main"
    ''' gives "Main"; Nothing, an empty string or a type without the prefix gives "".
    ''' </summary>
    Function GetReferencedHVACTypeName() As String
        Dim sHVACName As String = ""

        Select Case HeatGenType
            ' Both empty cases leave the result as ""; only the Case Else branch calls StartsWith,
            ' which could not run on Nothing.
            Case Nothing
            Case ""
            Case Else
                If HeatGenType.StartsWith("Same as HVAC: ") Then
                    sHVACName = HeatGenType.Remove(0, "Same as HVAC: ".Length)
                End If
        End Select
        GetReferencedHVACTypeName = sHVACName
    End Function

    ''' <summary>
    ''' Writes the link in the same "Same as HVAC: " form that GetReferencedHVACTypeName and
    ''' IsHeatGenTypeSameAsHVAC parse, and returns the new value. HeatGenType is cleared first, so a
    ''' missing HVAC type or a blank name leaves it "", which Validate reports as no heat generator
    ''' selected.
    ''' </summary>
    Function SetReferencedHVACType(ByVal pHVACType As clsHVACType) As String
        HeatGenType = ""

        If pHVACType Is Nothing OrElse pHVACType.Name Is Nothing OrElse pHVACType.Name = "" Then

        Else
            HeatGenType = "Same as HVAC: " & pHVACType.Name
        End If

        SetReferencedHVACType = HeatGenType

    End Function

    Public Property CALCRESULT_StoreVol() As Single
        Get
            CALCRESULT_StoreVol = m_CALCRESULT_StoreVol
        End Get
        Set(ByVal value As Single)
            m_CALCRESULT_StoreVol = value
        End Set
    End Property

    Public Property CALCRESULT_StoreLoss() As Single
        Get
            CALCRESULT_StoreLoss = m_CALCRESULT_StoreLoss
        End Get
        Set(ByVal value As Single)
            m_CALCRESULT_StoreLoss = value
        End Set
    End Property

    Public Property CALCRESULT_CircLoss() As Single
        Get
            CALCRESULT_CircLoss = m_CALCRESULT_CircLoss
        End Get
        Set(ByVal value As Single)
            m_CALCRESULT_CircLoss = value
        End Set
    End Property

    Public Property CALCRESULT_SecLoopLength() As Single
        Get
            CALCRESULT_SecLoopLength = m_CALCRESULT_SecLoopLength
        End Get
        Set(ByVal value As Single)
            m_CALCRESULT_SecLoopLength = value
        End Set
    End Property


    Public Property CALCRESULT_SecPumpPower() As Single
        Get
            CALCRESULT_SecPumpPower = m_CALCRESULT_SecPumpPower
        End Get
        Set(ByVal value As Single)
            m_CALCRESULT_SecPumpPower = value
        End Set
    End Property
    ''' <summary>
    ''' Marks all five calculated values as not calculated with -1, the same state a new instance
    ''' starts in.
    ''' </summary>
    Public Sub CALCRESULT_Clear()

        CALCRESULT_CircLoss = -1
        CALCRESULT_SecLoopLength = -1
        CALCRESULT_SecPumpPower = -1
        CALCRESULT_StoreLoss = -1
        CALCRESULT_StoreVol = -1

    End Sub
    ''' <summary>
    ''' True only for a non-empty HeatGenType with the "Same as HVAC: " prefix; the emptiness test
    ''' comes first because StartsWith cannot run on Nothing.
    ''' </summary>
    Public Function IsHeatGenTypeSameAsHVAC() As Boolean
        Dim blnIsSameAsHVAC As Boolean = False
        If Not String.IsNullOrEmpty(Me.HeatGenType) AndAlso Me.HeatGenType.StartsWith("Same as HVAC: ") Then
            blnIsSameAsHVAC = True
        End If
        IsHeatGenTypeSameAsHVAC = blnIsSameAsHVAC
    End Function
    ''' <summary>
    ''' Rebuilds the error list and the log from scratch, then runs the checks in a fixed order,
    ''' each failure going through HandleError. With pQuitOnFirstError True it returns after the
    ''' first failure, leaving one code and a one-entry log; otherwise it collects every failure and
    ''' returns False if there was any.
    ''' </summary>
    Public Function Validate(ByVal pQuitOnFirstError As Boolean) As Boolean
        m_ErrorCodeList.Clear()
        ' A new StringBuilder replaces the old one so that HandleError finds an empty log and
        ' writes the header again.
        m_ErrorCodeLogStringBuilder = Nothing
        m_ErrorCodeLogStringBuilder = New StringBuilder

        Dim bIsValid As Boolean = True

        If Name.Length = 0 Then
            HandleError(bIsValid, basValidity.eDHWError.NO_NAME_ENTERED)
            ' HandleError always sets bIsValid to False, so in effect this exits exactly when
            ' pQuitOnFirstError is True.
            If (Not bIsValid And pQuitOnFirstError = True) Then
                Validate = bIsValid
                Exit Function
            End If
        End If

        If Me.HeatGenType = "" Then
            HandleError(bIsValid, basValidity.eDHWError.HEAT_GENERATOR_TYPE_NOT_SELECTED)
            If (Not bIsValid And pQuitOnFirstError = True) Then
                Validate = bIsValid
                Exit Function
            End If
        End If

        ' A fuel is required only for a selected heat generator that is not linked to an HVAC
        ' type; a linked type is not checked here.
        If Me.FuelType.Length = 0 And (Me.HeatGenType <> "" AndAlso Not Me.HeatGenType.StartsWith("Same as HVAC: ")) Then
            HandleError(bIsValid, basValidity.eDHWError.FUEL_TYPE_NOT_SELECTED)
            If (Not bIsValid And pQuitOnFirstError = True) Then
                Validate = bIsValid
                Exit Function
            End If
        End If
        ' Efficiency is checked only for heat generators where GetDHWEfficiencyAvailable is True:
        ' with the default chosen it must have been found, and otherwise the user value must not
        ' parse to zero.
        If basGlobal.GetDHWEfficiencyAvailable(Me.HeatGenType) And Me.DefaultEfficiency = "" And UseDefaultEfficiency = True Then
            HandleError(bIsValid, basValidity.eDHWError.DEFAULT_EFFICIENCY_NOT_GET)
            If (Not bIsValid And pQuitOnFirstError = True) Then
                Validate = bIsValid
                Exit Function
            End If
        End If
        If basGlobal.GetDHWEfficiencyAvailable(Me.HeatGenType) And UseDefaultEfficiency = False And basMain.SafeCSng(Me.UserEfficiency, False) = 0 Then
            HandleError(bIsValid, basValidity.eDHWError.USER_EFFICIENCY_IS_ZERO)
            If (Not bIsValid And pQuitOnFirstError = True) Then
                Validate = bIsValid
                Exit Function
            End If
        End If

        ' The bivalent checks run only when the heat generator is not linked to an HVAC type; an
        ' empty bivalent list passes all four of them.
        If Me.IsHeatGenTypeSameAsHVAC = False Then

            If Me.DHWBivalentData.IsHeatGeneratorTypeSelectedForAll = False Then
                HandleError(bIsValid, basValidity.eDHWError.BI_VALENT_HEAT_GENERATOR_TYPE_NOT_SELECTED)
                If (Not bIsValid And pQuitOnFirstError = True) Then
                    Validate = bIsValid
                    Exit Function
                End If
            End If

            If Me.DHWBivalentData.IsFuelTypeSelectedForAll = False Then
                HandleError(bIsValid, basValidity.eDHWError.BI_VALENT_FUEL_TYPE_NOT_SELECTED)
                If (Not bIsValid And pQuitOnFirstError = True) Then
                    Validate = bIsValid
                    Exit Function
                End If
            End If


            If Me.DHWBivalentData.IsGenSEFFGreaterZeroForAll = False Then
                HandleError(bIsValid, basValidity.eDHWError.BI_VALENT_GEN_SEFF_IS_ZERO)
                If (Not bIsValid And pQuitOnFirstError = True) Then
                    Validate = bIsValid
                    Exit Function
                End If
            End If

            ' Fails when the shares add up to 100 or more, as with 40 plus 60.
            If Me.DHWBivalentData.IsSumPercentageLess100Percent = False Then
                HandleError(bIsValid, basValidity.eDHWError.BI_VALENT_SUM_PERCENT_LOAD_GREATER_EQUAL_100_PERCENT)
                If (Not bIsValid And pQuitOnFirstError = True) Then
                    Validate = bIsValid
                    Exit Function
                End If
            End If


        End If
        Validate = bIsValid

    End Function

End Class
''' <summary>
''' Owns the list of clsDHWBivalent entries for one hot-water type; its stream form is an entry
''' count followed by each entry's four fields.
''' </summary>
Public Class clsDHWBivalentData
    ''' <summary>
    ''' Items are cast to clsDHWBivalent when written and iterated as that type, so only
    ''' clsDHWBivalent objects may be added.
    ''' </summary>
    Private m_DHWBivalents As ArrayList
    Public Sub New()
        m_DHWBivalents = New ArrayList
    End Sub
    Public Function Clone() As clsDHWBivalentData
        Clone = basClone.CloneDHWBivalentData(Me)
    End Function
    ''' <summary>
    ''' The count goes first so that Deserialize knows how many entries to read.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        formatter.Serialize(stream, Me.m_DHWBivalents.Count)
        For n As Integer = 0 To m_DHWBivalents.Count - 1
            CType(m_DHWBivalents(n), clsDHWBivalent).Serialize(formatter, stream)
        Next
    End Sub
    ''' <summary>
    ''' Always starts from a fresh empty list; the count and the entries are read only from format
    ''' number 39 on, otherwise the list stays empty.
    ''' </summary>
    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)

        Me.CleanUpDHWBivalents(True)
        If basSerialize.g_VersionNumber >= 39 Then
            Dim mCount As Integer = CType(formatter.Deserialize(stream), Integer)
            Dim mDHWBivalent As clsDHWBivalent
            For m As Integer = 1 To mCount
                mDHWBivalent = New clsDHWBivalent
                mDHWBivalent.Deserialize(formatter, stream)
                m_DHWBivalents.Add(mDHWBivalent)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The setter replaces the whole list and accepts Nothing, which the checks below cannot
    ''' iterate.
    ''' </summary>
    Public Property DHWBivalents() As ArrayList
        Get
            DHWBivalents = m_DHWBivalents
        End Get
        Set(ByVal Value As ArrayList)
            m_DHWBivalents = Value
        End Set
    End Property

    ''' <summary>
    ''' Leaves the list as Nothing, so the checks below cannot run until a list is set again;
    ''' Deserialize recreates one.
    ''' </summary>
    Public Sub CleanUp()
        Me.CleanUpDHWBivalents(False)
    End Sub
    ''' <summary>
    ''' Cleans up each entry, skipping Nothing items, empties and drops the list, and gives a fresh
    ''' empty one when pCreateNewEmptyCollection is True.
    ''' </summary>
    Private Sub CleanUpDHWBivalents(ByVal pCreateNewEmptyCollection As Boolean)
        If Not m_DHWBivalents Is Nothing Then
            Dim mDHWBivalent As clsDHWBivalent
            For Each mDHWBivalent In m_DHWBivalents
                If Not mDHWBivalent Is Nothing Then mDHWBivalent.CleanUp()
            Next
            m_DHWBivalents.Clear()
        End If
        m_DHWBivalents = Nothing

        If pCreateNewEmptyCollection = True Then
            m_DHWBivalents = New ArrayList
        End If
    End Sub
    ''' <summary>
    ''' Stops at the first entry whose generator type is Nothing or empty; an empty list gives True.
    ''' </summary>
    Public Function IsHeatGeneratorTypeSelectedForAll() As Boolean
        Dim blnIsSelectedAll As Boolean = True
        Dim mDHWBivalent As clsDHWBivalent
        For Each mDHWBivalent In DHWBivalents
            If mDHWBivalent.HeatGeneratorType Is Nothing Or mDHWBivalent.HeatGeneratorType = "" Then
                blnIsSelectedAll = False
                Exit For
            End If
        Next
        IsHeatGeneratorTypeSelectedForAll = blnIsSelectedAll
    End Function
    ''' <summary>
    ''' Uses the same rule as the generator type check, applied to the fuel type.
    ''' </summary>
    Public Function IsFuelTypeSelectedForAll() As Boolean
        Dim blnIsSelectedAll As Boolean = True
        Dim mDHWBivalent As clsDHWBivalent
        For Each mDHWBivalent In DHWBivalents
            If mDHWBivalent.FuelType Is Nothing Or mDHWBivalent.FuelType = "" Then
                blnIsSelectedAll = False
                Exit For
            End If
        Next
        IsFuelTypeSelectedForAll = blnIsSelectedAll
    End Function
    ''' <summary>
    ''' Only a value of exactly 0 fails; the first such entry ends the loop.
    ''' </summary>
    Public Function IsGenSEFFGreaterZeroForAll() As Boolean
        Dim blnIsGreaterZero As Boolean = True
        Dim mDHWBivalent As clsDHWBivalent
        For Each mDHWBivalent In DHWBivalents
            If mDHWBivalent.GenSEFF = 0 Then
                blnIsGreaterZero = False
                Exit For
            End If
        Next
        IsGenSEFFGreaterZeroForAll = blnIsGreaterZero
    End Function
    ''' <summary>
    ''' The limit is strict: a sum of 100 fails and 99.5 passes; an empty list sums to 0 and passes.
    ''' </summary>
    Public Function IsSumPercentageLess100Percent() As Boolean
        IsSumPercentageLess100Percent = (GetSumPercentLoad() < 100)
    End Function
    ''' <summary>
    ''' A plain Single sum of every entry's PercentLoad with no bounds check per entry; for 30 and
    ''' 50 it returns 80.
    ''' </summary>
    Public Function GetSumPercentLoad() As Single
        Dim mSumPercent As Single = 0
        Dim mDHWBivalent As clsDHWBivalent
        For Each mDHWBivalent In DHWBivalents
            mSumPercent += mDHWBivalent.PercentLoad
        Next
        GetSumPercentLoad = mSumPercent
    End Function

End Class

''' <summary>
''' One bivalent generator entry, holding the generator type, fuel, GenSEFF and percentage share,
''' which are written and read in that fixed order.
''' </summary>
Public Class clsDHWBivalent
    ''' <summary>
    ''' Fields start as "" and 0, which the checks in clsDHWBivalentData treat as not selected or
    ''' zero.
    ''' </summary>
    Private m_HeatGeneratorType As String = ""
    Private m_FuelType As String = ""
    Private m_GenSEFF As Single = 0.0
    Private m_PercentLoad As Single = 0.0
    Public Sub New()

    End Sub
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        formatter.Serialize(stream, m_HeatGeneratorType)
        formatter.Serialize(stream, m_FuelType)
        formatter.Serialize(stream, m_GenSEFF)
        formatter.Serialize(stream, m_PercentLoad)
    End Sub
    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        m_HeatGeneratorType = CStr(formatter.Deserialize(stream))
        m_FuelType = CStr(formatter.Deserialize(stream))
        m_GenSEFF = CSng(formatter.Deserialize(stream))
        m_PercentLoad = CSng(formatter.Deserialize(stream))
    End Sub
    Public Function Clone() As clsDHWBivalent
        Clone = basClone.CloneDHWBivalent(Me)
    End Function
    ''' <summary>
    ''' Only the strings are released; an entry cleaned this way then fails the type and fuel
    ''' checks.
    ''' </summary>
    Public Sub CleanUp()
        m_HeatGeneratorType = Nothing
        m_FuelType = Nothing
    End Sub
    Public Property HeatGeneratorType() As String
        Get
            HeatGeneratorType = m_HeatGeneratorType
        End Get
        Set(ByVal Value As String)
            m_HeatGeneratorType = Value
        End Set
    End Property
    Public Property FuelType() As String
        Get
            FuelType = m_FuelType
        End Get
        Set(ByVal Value As String)
            m_FuelType = Value
        End Set
    End Property
    Public Property GenSEFF() As Single
        Get
            GenSEFF = m_GenSEFF
        End Get
        Set(ByVal Value As Single)
            m_GenSEFF = Value
        End Set
    End Property
    Public Property PercentLoad() As Single
        Get
            PercentLoad = m_PercentLoad
        End Get
        Set(ByVal Value As Single)
            m_PercentLoad = Value
        End Set
    End Property

End Class
