' Stores a fuel type name plus eight numeric and Boolean settings, each exposed through a plain
' get/set property. Serialize writes these values to a BinaryFormatter stream that the caller
' shares and positions, and Deserialize reads them back from it. Both methods must handle the
' fields in exactly the same order, because the stream carries values with no field names. Streams
' read while g_VersionNumber is below 28 hold only the first five values, so Deserialize fills the
' last four from the constants instead of reading on.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

Public Class clsCHP
    Private Const DEFAULT_FUEL_TYPE As String = ""
    Private Const DEFAULT_HEAT_SSEER As Single = 0.55!
    Private Const DEFAULT_BUILD_CHP_SHEAT As Single = 50.0!
    Private Const DEFAULT_BUILD_CHP_DHEAT As Single = 50.0!
    Private Const DEFAULT_POWER_HEAT_RATIO As Single = 100.0!

    ''' <summary>
    ''' These four defaults also serve as the values for streams too old to carry them; the five
    ''' above only seed a new instance.
    ''' </summary>
    Private Const DEFAULT_CHPQA_QI As Single = -1.0!
    Private Const DEFAULT_TRIGENERATION_SYSTEM As Boolean = False
    Private Const DEFAULT_BUILD_CHP_SCOOL As Single = -1.0!
    Private Const DEFAULT_COOL_SEER As Single = -1.0!

    Private m_sFuelType As String = DEFAULT_FUEL_TYPE
    Private m_HeatSSEER As Single = DEFAULT_HEAT_SSEER
    Private m_BuildCHPSHeat As Single = DEFAULT_BUILD_CHP_SHEAT
    Private m_BuildCHPDHeat As Single = DEFAULT_BUILD_CHP_DHEAT
    Private m_HeatPowerRatio As Single = DEFAULT_POWER_HEAT_RATIO

    Private m_CHPQA_QI As Single = DEFAULT_CHPQA_QI
    Private m_TrigenerationSystem As Boolean = DEFAULT_TRIGENERATION_SYSTEM
    Private m_BuildCHPSCool As Single = DEFAULT_BUILD_CHP_SCOOL
    Private m_CoolSEER As Single = DEFAULT_COOL_SEER
    Public Property CHPQA_QI() As Single
        Get
            CHPQA_QI = m_CHPQA_QI
        End Get
        Set(value As Single)
            m_CHPQA_QI = value
        End Set
    End Property
    Public Property TrigenerationSystem() As Boolean
        Get
            TrigenerationSystem = m_TrigenerationSystem
        End Get
        Set(value As Boolean)
            m_TrigenerationSystem = value
        End Set
    End Property

    Public Property BuildCHPSCool() As Single
        Get
            BuildCHPSCool = m_BuildCHPSCool
        End Get
        Set(value As Single)
            m_BuildCHPSCool = value
        End Set
    End Property
    Public Property CoolSEER() As Single
        Get
            CoolSEER = m_CoolSEER
        End Get
        Set(value As Single)
            m_CoolSEER = value
        End Set
    End Property

    ''' <summary>
    ''' Only the fuel type string is released; the numeric and Boolean fields keep their values.
    ''' </summary>
    Public Sub CleanUp()
        m_sFuelType = Nothing
    End Sub

    Public Property FuelType() As String
        Get
            FuelType = m_sFuelType
        End Get
        Set(value As String)
            m_sFuelType = value
        End Set
    End Property
    Public Property HeatSSEER() As Single
        Get
            HeatSSEER = m_HeatSSEER
        End Get
        Set(value As Single)
            m_HeatSSEER = value
        End Set
    End Property
    Public Property BuildCHPSHeat() As Single
        Get
            BuildCHPSHeat = m_BuildCHPSHeat
        End Get
        Set(value As Single)
            m_BuildCHPSHeat = value
        End Set
    End Property

    Public Property BuildCHPDHeat() As Single
        Get
            BuildCHPDHeat = m_BuildCHPDHeat
        End Get
        Set(value As Single)
            m_BuildCHPDHeat = value
        End Set
    End Property
    Public Property HeatPowerRatio() As Single
        Get
            HeatPowerRatio = m_HeatPowerRatio
        End Get
        Set(value As Single)
            m_HeatPowerRatio = value
        End Set
    End Property

    ''' <summary>
    ''' Writes nine values, one Serialize call each, into a stream that may already hold other
    ''' objects before and after them. Any change to this order or count must be mirrored in
    ''' Deserialize and in its version check.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        formatter.Serialize(stream, m_sFuelType)
        formatter.Serialize(stream, m_HeatSSEER)
        formatter.Serialize(stream, m_BuildCHPSHeat)
        formatter.Serialize(stream, m_BuildCHPDHeat)
        formatter.Serialize(stream, m_HeatPowerRatio)

        formatter.Serialize(stream, m_CHPQA_QI)
        formatter.Serialize(stream, m_TrigenerationSystem)

        formatter.Serialize(stream, m_BuildCHPSCool)
        formatter.Serialize(stream, m_CoolSEER)
    End Sub

    Public Sub Deserialize(formatter As BinaryFormatter, stream As Stream)
        Dim sFuel As String
        ' The stored fuel name passes through CorrectFuelTypeName before it is kept, so FuelType
        ' after a load can differ from the text in the stream.
        sFuel = CType(formatter.Deserialize(stream), String)
        m_sFuelType = CorrectFuelTypeName(sFuel)
        m_HeatSSEER = CType(formatter.Deserialize(stream), System.Single)
        m_BuildCHPSHeat = CType(formatter.Deserialize(stream), Single)
        m_BuildCHPDHeat = CType(formatter.Deserialize(stream), Single)
        m_HeatPowerRatio = CType(formatter.Deserialize(stream), Single)

        ' For example, a stream read with version 27 holds only five values for this object.
        ' Reading four more here would consume data belonging to whatever object follows it.
        If (g_VersionNumber >= 28) Then
            m_CHPQA_QI = CType(formatter.Deserialize(stream), Single)
            m_TrigenerationSystem = CType(formatter.Deserialize(stream), Boolean)
            m_BuildCHPSCool = CType(formatter.Deserialize(stream), Single)
            m_CoolSEER = CType(formatter.Deserialize(stream), Single)
        Else
            m_CHPQA_QI = DEFAULT_CHPQA_QI
            m_TrigenerationSystem = DEFAULT_TRIGENERATION_SYSTEM
            m_BuildCHPSCool = DEFAULT_BUILD_CHP_SCOOL
            m_CoolSEER = DEFAULT_COOL_SEER
        End If
    End Sub

End Class
