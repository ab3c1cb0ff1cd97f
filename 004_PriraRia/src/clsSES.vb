''' <summary>
''' Holds one named SES entry's settings: orientation, inclination, area and multiplier, plus a
''' block of panel, store, heat-exchange, loop and pipe parameters. Each setting has a plain get/set
''' property with no validation. Every parameter field starts from a matching DEFAULT_ constant, and
''' those same constants are applied again when an older stream is read. Serialize writes every
''' field through a BinaryFormatter in one fixed order, and Deserialize reads them back in that same
''' order, so the two methods must be changed together. The global g_VersionNumber, set outside this
''' class, decides whether Deserialize finds the parameter block in the stream.
''' </summary>
Friend Class clsSES
    Implements basRenaming.ICCBaseObject

    '   ***   DEFAULT VALUES   ***
    Private Const DEFAULT_ORIENTATION As String = "North"
    ''' <summary>
    ''' Inclination is kept as text, so this default is the string "30" rather than a number, and
    ''' any arithmetic on it needs a conversion first.
    ''' </summary>
    Private Const DEFAULT_INCLINATION As String = "30"
    ''' <summary>
    ''' These public constants serve twice: as field initialisers for a new object and as the values
    ''' Deserialize assigns when g_VersionNumber is below 34. Editing one changes both new objects
    ''' and how older streams load.
    ''' </summary>
    Public Const DEFAULT_COLLECTOR_PAR_KNOWN As Boolean = False
    Public Const DEFAULT_SES_COLLECTOR_TYPE As String = "Flat Panel"
    Public Const DEFAULT_SIGMA_ZERO As Single = 0.6
    Public Const DEFAULT_A1 As Single = 20
    Public Const DEFAULT_A2 As Single = 0
    Public Const DEFAULT_IAM As Single = 1
    Public Const DEFAULT_SES_STORE_VOL As Single = 800
    Public Const DEFAULT_SES_PRE_HEAT_TYPE As String = "Separate solar cylinder"
    Public Const DEFAULT_STORE_INSULAT_TYPE As String = "Uninsulated"
    Public Const DEFAULT_STORE_INSULAT_THICK As Single = 25
    Public Const DEFAULT_HEAT_EXCHANGE_OPTION As basConst.eSES_HEAT_EXCHANGE_OPTION = basConst.eSES_HEAT_EXCHANGE_OPTION.YES_USE_DEFAULT
    Public Const DEFAULT_HEAT_EXCHANGE_LOSS As Single = 0
    ''' <summary>
    ''' Each *_USE_DEFAULT flag pairs with a numeric value (ULoopP, AuxPower). Both start at True
    ''' and 0, and nothing in this class links the flag to its value, so any choice between them is
    ''' made by the code that reads them.
    ''' </summary>
    Public Const DEFAULT_U_LOOP_P_USE_DEFAULT As Boolean = True
    Public Const DEFAULT_U_LOOP_P As Single = 0
    Public Const DEFAULT_AUX_POWER_USE_DEFAULT As Boolean = True
    Public Const DEFAULT_AUX_POWER As Single = 0
    Public Const DEFAULT_PIPE_INSULAT As Boolean = False
    Public Const DEFAULT_SES_CIRC_SYS As String = "thermosiphon system"


    ''' <summary>
    ''' Name starts empty, backs ICCBaseObject.Name and is the first value written to the stream.
    ''' </summary>
    Private m_sName As String = ""
    ''' <summary>
    ''' Starts as the text "&lt;Unassigned&gt;" until DHWGen is set, and is saved like any other
    ''' string.
    ''' </summary>
    Private m_sDHWGen As String = "<Unassigned>"
    Private m_sOrientation As String = DEFAULT_ORIENTATION
    Private m_sInclination As String = DEFAULT_INCLINATION
    ''' <summary>
    ''' There is no initialiser, so a new object reports an Area of 0 until one is assigned.
    ''' </summary>
    Private m_Area As Single    'Area of SES panel.
    ''' <summary>
    ''' Multiplier starts at 1, not 0, and is saved as an Integer right after Area.
    ''' </summary>
    Private m_Multiplier As Integer = 1

    'Panel parameters
    Private m_bCollectorParKnown As Boolean = DEFAULT_COLLECTOR_PAR_KNOWN
    Private m_sCollectorType As String = DEFAULT_SES_COLLECTOR_TYPE
    Private m_SigmaZero As Single = DEFAULT_SIGMA_ZERO
    Private m_A1 As Single = DEFAULT_A1
    Private m_A2 As Single = DEFAULT_A2
    Private m_IAM As Single = DEFAULT_IAM
    Private m_SesStoreVol As Single = DEFAULT_SES_STORE_VOL
    Private m_sSesPreHeatType As String = DEFAULT_SES_PRE_HEAT_TYPE
    Private m_sStoreInsulatType As String = DEFAULT_STORE_INSULAT_TYPE
    Private m_StoreInsulatThick As Single = DEFAULT_STORE_INSULAT_THICK
    Private m_HeatExchangeOption As basConst.eSES_HEAT_EXCHANGE_OPTION = DEFAULT_HEAT_EXCHANGE_OPTION
    Private m_HeatExchangeLoss As Single = DEFAULT_HEAT_EXCHANGE_LOSS
    Private m_ULoopP_UseDefault As Boolean = DEFAULT_U_LOOP_P_USE_DEFAULT
    Private m_ULoopP As Single = DEFAULT_U_LOOP_P
    Private m_AuxPower_UseDefault As Boolean = DEFAULT_AUX_POWER_USE_DEFAULT
    Private m_AuxPower As Single = DEFAULT_AUX_POWER
    ''' <summary>
    ''' PileInsulat's backing field takes its starting value, False, from DEFAULT_PIPE_INSULAT.
    ''' </summary>
    Private m_bPileInsulat As Boolean = DEFAULT_PIPE_INSULAT
    Private m_sSesCircSys As String = DEFAULT_SES_CIRC_SYS


    ''' <summary>
    ''' This property and every other one below reads and writes its field directly with no range or
    ''' null checks, so whatever a caller passes is kept and later serialized as is.
    ''' </summary>
    Public Property CollectorParKnown() As Boolean
        Get
            CollectorParKnown = m_bCollectorParKnown
        End Get
        Set(value As Boolean)
            m_bCollectorParKnown = value
        End Set
    End Property

    Public Property CollectorType() As String
        Get
            CollectorType = m_sCollectorType
        End Get
        Set(value As String)
            m_sCollectorType = value
        End Set
    End Property

    Public Property SigmaZero() As single
        Get
            SigmaZero = m_SigmaZero
        End Get
        Set(value As single)
            m_SigmaZero = value
        End Set
    End Property

    Public Property A1() As single
        Get
            A1 = m_A1
        End Get
        Set(value As single)
            m_A1 = value
        End Set
    End Property

    Public Property A2() As single
        Get
            A2 = m_A2
        End Get
        Set(value As single)
            m_A2 = value
        End Set
    End Property

    Public Property IAM() As single
        Get
            IAM = m_IAM
        End Get
        Set(value As single)
            m_IAM = value
        End Set
    End Property

    Public Property SesStoreVol() As single
        Get
            SesStoreVol = m_SesStoreVol
        End Get
        Set(value As single)
            m_SesStoreVol = value
        End Set
    End Property

    Public Property SesPreHeatType() As string
        Get
            SesPreHeatType = m_sSesPreHeatType
        End Get
        Set(value As string)
            m_sSesPreHeatType = value
        End Set
    End Property

    Public Property StoreInsulatType() As string
        Get
            StoreInsulatType = m_sStoreInsulatType
        End Get
        Set(value As string)
            m_sStoreInsulatType = value
        End Set
    End Property

    Public Property StoreInsulatThick() As single
        Get
            StoreInsulatThick = m_StoreInsulatThick
        End Get
        Set(value As single)
            m_StoreInsulatThick = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a basConst enumeration value, which Deserialize reads back into this same enum-typed
    ''' field.
    ''' </summary>
    Public Property HeatExchangeOption() As basConst.eSES_HEAT_EXCHANGE_OPTION
        Get
            HeatExchangeOption = m_HeatExchangeOption
        End Get
        Set(value As basConst.eSES_HEAT_EXCHANGE_OPTION)
            m_HeatExchangeOption = value
        End Set
    End Property

    Public Property HeatExchangeLoss() As single
        Get
            HeatExchangeLoss = m_HeatExchangeLoss
        End Get
        Set(value As single)
            m_HeatExchangeLoss = value
        End Set
    End Property

    Public Property ULoopP_UseDefault() As boolean
        Get
            ULoopP_UseDefault = m_ULoopP_UseDefault
        End Get
        Set(value As boolean)
            m_ULoopP_UseDefault = value
        End Set
    End Property

    Public Property ULoopP() As single
        Get
            ULoopP = m_ULoopP
        End Get
        Set(value As single)
            m_ULoopP = value
        End Set
    End Property

    Public Property AuxPower_UseDefault() As boolean
        Get
            AuxPower_UseDefault = m_AuxPower_UseDefault
        End Get
        Set(value As boolean)
            m_AuxPower_UseDefault = value
        End Set
    End Property

    Public Property AuxPower() As single
        Get
            AuxPower = m_AuxPower
        End Get
        Set(value As single)
            m_AuxPower = value
        End Set
    End Property

    Public Property PileInsulat() As Boolean
        Get
            PileInsulat = m_bPileInsulat
        End Get
        Set(value As Boolean)
            m_bPileInsulat = value
        End Set
    End Property

    Public Property SesCircSys() As String
        Get
            SesCircSys = m_sSesCircSys
        End Get
        Set(value As String)
            m_sSesCircSys = value
        End Set
    End Property


    ''' <summary>
    ''' Sets only the four location strings to Nothing, after which Name, DHWGen, Orientation and
    ''' Inclination return Nothing. Area, Multiplier and the whole parameter block keep their
    ''' values.
    ''' </summary>
    Public Sub CleanUp() Implements basRenaming.ICCBaseObject.CleanUp
        m_sName = Nothing
        m_sDHWGen = Nothing
        m_sOrientation = Nothing
        m_sInclination = Nothing
    End Sub

    Public Property Multiplier() As Integer
        Get
            Multiplier = m_Multiplier
        End Get
        Set(value As Integer)
            m_Multiplier = value
        End Set
    End Property

    ''' <summary>
    ''' Implements ICCBaseObject.Name, so code that holds the object through that interface reads it
    ''' and renames it here.
    ''' </summary>
    Property Name() As String Implements basRenaming.ICCBaseObject.Name
        Get
            Name = m_sName
        End Get
        Set(value As String)
            m_sName = Value
        End Set
    End Property

    Property DHWGen() As String
        Get
            DHWGen = m_sDHWGen
        End Get
        Set(value As String)
            m_sDHWGen = value
        End Set
    End Property

    Property Orientation() As String
        Get
            Orientation = m_sOrientation
        End Get
        Set(value As String)
            m_sOrientation = value
        End Set
    End Property

    Property Inclination() As String
        Get
            Inclination = m_sInclination
        End Get
        Set(value As String)
            m_sInclination = value
        End Set
    End Property

    Property Area() As Single
        Get
            Area = m_Area
        End Get
        Set(value As Single)
            m_Area = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes the six location fields first, then the eighteen parameter fields. This order is the
    ''' stream format, and Deserialize relies on the six always coming before the block it may skip.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        formatter.Serialize(stream, m_sName)
        formatter.Serialize(stream, m_sDHWGen)
        formatter.Serialize(stream, m_sOrientation)
        formatter.Serialize(stream, m_sInclination)
        formatter.Serialize(stream, m_Area)
        formatter.Serialize(stream, m_Multiplier)

        ' The parameter block is always written. Only the reading side checks g_VersionNumber.
        formatter.Serialize(stream, m_bCollectorParKnown)
        formatter.Serialize(stream, m_sCollectorType)
        formatter.Serialize(stream, m_SigmaZero)
        formatter.Serialize(stream, m_A1)
        formatter.Serialize(stream, m_A2)
        formatter.Serialize(stream, m_IAM)
        formatter.Serialize(stream, m_SesStoreVol)
        formatter.Serialize(stream, m_sSesPreHeatType)
        formatter.Serialize(stream, m_sStoreInsulatType)
        formatter.Serialize(stream, m_StoreInsulatThick)
        formatter.Serialize(stream, m_HeatExchangeOption)
        formatter.Serialize(stream, m_HeatExchangeLoss)
        formatter.Serialize(stream, m_ULoopP_UseDefault)
        formatter.Serialize(stream, m_ULoopP)
        formatter.Serialize(stream, m_AuxPower_UseDefault)
        formatter.Serialize(stream, m_AuxPower)
        formatter.Serialize(stream, m_bPileInsulat)
        formatter.Serialize(stream, m_sSesCircSys)

    End Sub

    ''' <summary>
    ''' Each Deserialize call returns an Object that is converted implicitly to the receiving
    ''' field's type. Reading in any order other than Serialize's would put a value into a field of
    ''' the wrong type.
    ''' </summary>
    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        m_sName = formatter.Deserialize(stream)
        m_sDHWGen = formatter.Deserialize(stream)
        m_sOrientation = formatter.Deserialize(stream)
        m_sInclination = formatter.Deserialize(stream)
        m_Area = formatter.Deserialize(stream)
        m_Multiplier = formatter.Deserialize(stream)
        ' At 34 or above the stream holds the parameter block. Below that, nothing more is read
        ' and each field is reset to its constant. Example: with g_VersionNumber 33 reading stops
        ' after Multiplier, SigmaZero becomes 0.6, A1 becomes 20 and SesStoreVol becomes 800.
        If g_VersionNumber >= 34 Then
            m_bCollectorParKnown = formatter.Deserialize(stream)
            m_sCollectorType = formatter.Deserialize(stream)
            m_SigmaZero = formatter.Deserialize(stream)
            m_A1 = formatter.Deserialize(stream)
            m_A2 = formatter.Deserialize(stream)
            m_IAM = formatter.Deserialize(stream)
            m_SesStoreVol = formatter.Deserialize(stream)
            m_sSesPreHeatType = formatter.Deserialize(stream)
            m_sStoreInsulatType = formatter.Deserialize(stream)
            m_StoreInsulatThick = formatter.Deserialize(stream)
            m_HeatExchangeOption = formatter.Deserialize(stream)
            m_HeatExchangeLoss = formatter.Deserialize(stream)
            m_ULoopP_UseDefault = formatter.Deserialize(stream)
            m_ULoopP = formatter.Deserialize(stream)
            m_AuxPower_UseDefault = formatter.Deserialize(stream)
            m_AuxPower = formatter.Deserialize(stream)
            m_bPileInsulat = formatter.Deserialize(stream)
            m_sSesCircSys = formatter.Deserialize(stream)
        Else
            ' Resetting explicitly matters when an object that already holds values is
            ' deserialized again. Without these lines it would keep the earlier parameter values.
            m_bCollectorParKnown = DEFAULT_COLLECTOR_PAR_KNOWN
            m_sCollectorType = DEFAULT_SES_COLLECTOR_TYPE
            m_SigmaZero = DEFAULT_SIGMA_ZERO
            m_A1 = DEFAULT_A1
            m_A2 = DEFAULT_A2
            m_IAM = DEFAULT_IAM
            m_SesStoreVol = DEFAULT_SES_STORE_VOL
            m_sSesPreHeatType = DEFAULT_SES_PRE_HEAT_TYPE
            m_sStoreInsulatType = DEFAULT_STORE_INSULAT_TYPE
            m_StoreInsulatThick = DEFAULT_STORE_INSULAT_THICK
            m_HeatExchangeOption = DEFAULT_HEAT_EXCHANGE_OPTION
            m_HeatExchangeLoss = DEFAULT_HEAT_EXCHANGE_LOSS
            m_ULoopP_UseDefault = DEFAULT_U_LOOP_P_USE_DEFAULT
            m_ULoopP = DEFAULT_U_LOOP_P
            m_AuxPower_UseDefault = DEFAULT_AUX_POWER_USE_DEFAULT
            m_AuxPower = DEFAULT_AUX_POWER
            m_bPileInsulat = DEFAULT_PIPE_INSULAT
            m_sSesCircSys = DEFAULT_SES_CIRC_SYS
        End If
    End Sub

End Class
