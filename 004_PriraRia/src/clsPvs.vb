' Holds the settings of one PVS entry as string, numeric and Boolean fields with defaults applied
' at construction, and writes or reads them through a shared BinaryFormatter as a fixed sequence
' of separate objects. Serialize and Deserialize must keep the same field order, because each
' Deserialize call consumes the next object in the stream. Deserialize reads
' basSerialize.g_VersionNumber, which must be set before reading, to rename older watt peak type
' strings and to fill defaults for the four fields that older streams lack.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Public Class clsPVS
    Implements basRenaming.ICCBaseObject

    Private m_sName As String = ""
    Private m_sWattPeakType As String = DEFAULT_WATT_PEAK_TYPE
    Private m_sOrientation As String = DEFAULT_ORIENTATION
    Private m_sInclination As String = DEFAULT_INCLINATION
    Private m_Area As Single
    Private m_Multiplier As Integer = 1
    Private m_PeakPowerKnown As Boolean = False
    ''' <summary>
    ''' New objects start at -1, while streams older than version 64 load this field as 0; in both
    ''' cases PeakPowerKnown is False.
    ''' </summary>
    Private m_PeakPower As Single = -1.0F
    Private m_Overshading As String = "Significant (60-80%)"

    Private m_VentilationStrategy As String = "Unventilated modules"

    Const DEFAULT_ORIENTATION As String = "North"
    Const DEFAULT_INCLINATION As String = "30"
    ''' <summary>
    ''' Deserialize also uses this constant as the target when it renames the old Monocrystalline
    ''' spelling, so changing it also changes what older streams load as.
    ''' </summary>
    Const DEFAULT_WATT_PEAK_TYPE As String = "Mono crystalline silicon"

    ''' <summary>
    ''' Releases only the four string fields; the area, multiplier, peak power, shading and
    ''' ventilation fields keep their values.
    ''' </summary>
    Public Sub CleanUp() Implements basRenaming.ICCBaseObject.CleanUp
        m_sName = Nothing
        m_sWattPeakType = Nothing
        m_sOrientation = Nothing
        m_sInclination = Nothing
    End Sub

    Public Property Multiplier() As Integer
        Get
            Return m_Multiplier
        End Get
        Set(ByVal Value As Integer)
            m_Multiplier = Value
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

    Public Property WattPeakType() As String
        Get
            Return m_sWattPeakType
        End Get
        Set(ByVal Value As String)
            m_sWattPeakType = Value
        End Set
    End Property

    Public Property Orientation() As String
        Get
            Return m_sOrientation
        End Get
        Set(ByVal Value As String)
            m_sOrientation = Value
        End Set
    End Property

    Public Property Inclination() As String
        Get
            Return m_sInclination
        End Get
        Set(ByVal Value As String)
            m_sInclination = Value
        End Set
    End Property

    Public Property Area() As Single
        Get
            Return m_Area
        End Get
        Set(ByVal Value As Single)
            m_Area = Value
        End Set
    End Property

    Public Property Overshading() As String
        Get
            Return m_Overshading
        End Get
        Set(ByVal Value As String)
            m_Overshading = Value
        End Set
    End Property

    Public Property VentilationStrategy() As String
        Get
            Return m_VentilationStrategy
        End Get
        Set(ByVal Value As String)
            m_VentilationStrategy = Value
        End Set
    End Property

    Public Property PeakPowerKnown() As Boolean
        Get
            Return m_PeakPowerKnown
        End Get
        Set(ByVal Value As Boolean)
            m_PeakPowerKnown = Value
        End Set
    End Property

    Public Property PeakPower() As Single
        Get
            Return m_PeakPower
        End Get
        Set(ByVal Value As Single)
            m_PeakPower = Value
        End Set
    End Property

    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, _
                         ByVal stream As System.IO.Stream)
        ' Writes ten objects in this fixed order, and Deserialize reads them back by position. A
        ' new field therefore has to be appended at the end here and read under a matching version
        ' check there.
        formatter.Serialize(stream, m_sName)
        formatter.Serialize(stream, m_sWattPeakType)
        formatter.Serialize(stream, m_sOrientation)
        formatter.Serialize(stream, m_sInclination)
        formatter.Serialize(stream, m_Area)
        formatter.Serialize(stream, m_Multiplier)
        formatter.Serialize(stream, m_PeakPowerKnown)
        formatter.Serialize(stream, m_PeakPower)
        formatter.Serialize(stream, m_Overshading)
        formatter.Serialize(stream, m_VentilationStrategy)
    End Sub


    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, _
                           ByVal stream As System.IO.Stream)

        m_sName = CType(formatter.Deserialize(stream), String)
        m_sWattPeakType = CType(formatter.Deserialize(stream), String)

        'Between MODCON version 50 and 65 of the database, the watt peak types 
        'changed. This section of code handles conversion of the old types to 
        'the new ones.
        'As of version 66, we should simply get the new types
        If basSerialize.g_VersionNumber < 66 Then
            If m_sWattPeakType = "Monocrystalline silicon" Then
                m_sWattPeakType = DEFAULT_WATT_PEAK_TYPE
            ElseIf m_sWattPeakType = "Policrystalline silicon" Then
                m_sWattPeakType = "Multi crystalline silicon"
            ElseIf m_sWattPeakType = "Amorphous silicon" Then
                m_sWattPeakType = "Multi layer thin film amorphous silicon"
            ElseIf m_sWattPeakType = "Other thin films" Then
                m_sWattPeakType = "Other thin film layers"
            End If
        End If


        m_sOrientation = CType(formatter.Deserialize(stream), String)
        m_sInclination = CType(formatter.Deserialize(stream), String)
        m_Area = CType(formatter.Deserialize(stream), Single)
        m_Multiplier = CType(formatter.Deserialize(stream), Integer)

        'Module version 64 included new information about peak power and shading
        If basSerialize.g_VersionNumber >= 64 Then
            m_PeakPowerKnown = CType(formatter.Deserialize(stream), Boolean)
            m_PeakPower = CType(formatter.Deserialize(stream), Single)
            m_Overshading = CType(formatter.Deserialize(stream), String)
            m_VentilationStrategy = CType(formatter.Deserialize(stream), String)
        Else
            ' These defaults match the field initialisers, except peak power, which is set to 0
            ' here rather than -1.
            m_PeakPowerKnown = False
            m_PeakPower = 0.0F
            m_Overshading = "Significant (60-80%)"
            m_VentilationStrategy = "Unventilated modules"
        End If
    End Sub


End Class
