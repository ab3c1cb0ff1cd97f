Option Strict Off
Option Explicit On

Public Class clsExtraThermalBridgeSetting
    Private m_Multiplier As Single
    Private m_Length As Single
    Private m_Psi As Single
    Private m_Description As String

    Public Sub New()
        m_Description = ""
    End Sub
    Public Sub CleanUp()
        m_Description = Nothing
    End Sub

    Public Sub Deserialize(ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As IO.Stream)
        m_Multiplier = formatter.Deserialize(stream)
        m_Length = formatter.Deserialize(stream)
        m_Psi = formatter.Deserialize(stream)
        m_Description = formatter.Deserialize(stream)
    End Sub

    Public Sub Serialize(ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As IO.Stream)

        formatter.Serialize(stream, m_Multiplier)
        formatter.Serialize(stream, m_Length)
        formatter.Serialize(stream, m_Psi)
        formatter.Serialize(stream, m_Description)

    End Sub
    Public Property Multiplier() As Single
        Get
            Return m_Multiplier
        End Get
        Set(ByVal Value As Single)
            m_Multiplier = Value
        End Set
    End Property
    Public Property Length() As Single
        Get
            Return m_Length
        End Get
        Set(ByVal Value As Single)
            m_Length = Value
        End Set
    End Property
    Public Property Psi() As Single
        Get
            Return m_Psi
        End Get
        Set(ByVal Value As Single)
            m_Psi = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal Value As String)
            m_Description = Value
        End Set
    End Property

    Public Function Clone() As clsExtraThermalBridgeSetting

        Dim ToReturn As clsExtraThermalBridgeSetting = Nothing

        ToReturn = CloneExtraThermalBridgeSettings(Me)

        Clone = ToReturn
    End Function
End Class
