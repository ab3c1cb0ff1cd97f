' Holds one bivalent heating entry: its heat source, fuel type, a generator SEFF value and its
' share of the load, exposed through plain properties over private fields. Serialize and
' Deserialize move the four fields through a BinaryFormatter stream in one fixed order, so the two
' methods must always change together.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

''' <summary>
''' This is a HVAC bi-valent system component and includes
''' a) heat source (including district heating from a heat network)
''' b) fuel type
''' c) generator SEFF
''' d) % load
''' </summary>
''' <remarks></remarks>
Public Class clsHVACBivalent
  Private m_HeatSource As String = ""
  Private m_FuelType As String = ""
  Private m_GenSEFF As Single = 0
  Private m_PercentLoad As Single = 0

  Public Sub Serialize(ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, _
                       ByVal stream As System.IO.Stream)
    formatter.Serialize(stream, m_HeatSource)
    formatter.Serialize(stream, m_FuelType)
    formatter.Serialize(stream, m_GenSEFF)
    formatter.Serialize(stream, m_PercentLoad)
  End Sub

  Public Sub Deserialize(ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, _
                         ByVal stream As System.IO.Stream)
    ' Each Deserialize result is an Object converted implicitly to the field's type, so the stream
    ' must hold a String, a String, a Single and a Single in that order, or the conversion fails.
    m_HeatSource = formatter.Deserialize(stream)
    m_FuelType = formatter.Deserialize(stream)
    m_GenSEFF = formatter.Deserialize(stream)
    m_PercentLoad = formatter.Deserialize(stream)
  End Sub

  Public Function Clone() As clsHVACBivalent
    Return CloneHVACBivalent(Me)
  End Function

  ' clean up
  Public Sub CleanUp()
    ' After CleanUp the two strings are Nothing rather than "", and the numeric fields keep their
    ' values.
    m_HeatSource = Nothing
    m_FuelType = Nothing
  End Sub

  Public Property HeatSource() As String
    Get
      Return m_HeatSource
    End Get
    Set(ByVal Value As String)
      m_HeatSource = Value
    End Set
  End Property
  Public Property FuelType() As String
    Get
      Return m_FuelType
    End Get
    Set(ByVal Value As String)
      m_FuelType = Value
    End Set
  End Property
  Public Property GenSEFF() As Single
    Get
      Return m_GenSEFF
    End Get
    Set(ByVal Value As Single)
      m_GenSEFF = Value
    End Set
  End Property

  Public Property PercentLoad() As Single
    Get
      Return m_PercentLoad
    End Get
    Set(ByVal Value As Single)
      m_PercentLoad = Value
    End Set
  End Property

End Class
