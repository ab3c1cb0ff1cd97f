Option Strict Off
Option Explicit On


Public Class clsGlassType
    Implements basRenaming.ICCBaseObject

    Private m_sName As String = ""
    Private m_DataEntryMode As eConstructionOrGlassEntry = eConstructionOrGlassEntry.Library
    Private m_sGlazing As String = ""
    Private m_sFrameMaterial As String = ""
    Private m_sFrame As String = ""
    Private m_sGlazingDate As String = ""
    Private m_sPanes As String = ""
    Private m_sCoating As String = ""
    Private m_sMaterial As String = ""
    Private m_UValue As Single
    Private m_TotSolarTrans As Single
    Private m_VisSolarTrans As Single
    Private m_CoatingID As Integer = 1      '1=uncoated, 2=coated

    Public Sub CleanUp() Implements basRenaming.ICCBaseObject.CleanUp

        m_sName = Nothing
        m_sGlazing = Nothing
        m_sFrameMaterial = Nothing
        m_sFrame = Nothing
        m_sGlazingDate = Nothing
        m_sPanes = Nothing
        m_sCoating = Nothing
        m_sMaterial = Nothing

    End Sub
    Public Function Clone() As clsGlassType

        Dim bfFormatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim thestream As IO.MemoryStream
        Dim con As New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone)
        bfFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, con)
        Dim ToReturn As New clsGlassType
        thestream = New IO.MemoryStream
        Using thestream
            Serialize(bfFormatter, thestream)
            thestream.Seek(0, IO.SeekOrigin.Begin)
            ToReturn.Deserialize(bfFormatter, thestream)
        End Using

        Clone = ToReturn
    End Function

    Public Function IsGlassTypePredefined() As Boolean
        IsGlassTypePredefined = False
        Select Case m_DataEntryMode
            Case eConstructionOrGlassEntry.Inference
                IsGlassTypePredefined = True
            Case eConstructionOrGlassEntry.Library
                IsGlassTypePredefined = True
            Case eConstructionOrGlassEntry.Manually
                IsGlassTypePredefined = False
        End Select

    End Function
    Public Function IsGlassTypeUserDefined() As Boolean

        IsGlassTypeUserDefined = Not IsGlassTypePredefined()

    End Function
    Public Property DataEntryMode() As eConstructionOrGlassEntry
        Get
            Return m_DataEntryMode
        End Get
        Set(ByVal Value As eConstructionOrGlassEntry)
            m_DataEntryMode = Value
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
    Public Property Glazing() As String
        Get
            Return m_sGlazing
        End Get
        Set(ByVal Value As String)
            m_sGlazing = Value
        End Set
    End Property
    Public ReadOnly Property Glazing_IsStillDefined() As Boolean
        Get
            Dim bReturn As Boolean = basDatabase.GlassType_Library_IsGlazingStillDefined(Me.Glazing())
            Return bReturn
        End Get
    End Property
    Public Property FrameMaterial() As String
        Get
            Return m_sFrameMaterial
        End Get
        Set(ByVal Value As String)
            m_sFrameMaterial = Value
        End Set
    End Property
    Public ReadOnly Property FrameMaterial_IsStillDefined() As Boolean
        Get
            Dim bReturn As Boolean = basDatabase.GlassType_Library_IsFrameMaterialStillDefined(Me.FrameMaterial())
            Return bReturn
        End Get
    End Property
    Public Property Frame() As String
        Get
            Return m_sFrame
        End Get
        Set(ByVal Value As String)
            m_sFrame = Value
        End Set
    End Property
    Public ReadOnly Property Frame_IsStillDefined() As Boolean
        Get
            Dim bReturn As Boolean = basDatabase.GlassType_Library_IsFrameStillDefined(Me.FrameMaterial, Me.Frame)
            Return bReturn
        End Get
    End Property
    Public Property GlazingDate() As String
        Get
            Return m_sGlazingDate
        End Get
        Set(ByVal Value As String)
            m_sGlazingDate = Value
        End Set
    End Property
    Public ReadOnly Property GlazingDate_IsStillDefined() As Boolean
        Get
            Dim bReturn As Boolean = basDatabase.GlassType_Inference_IsDateStillDefined(Me.GlazingDate())
            Return bReturn
        End Get
    End Property
    Public Property Panes() As String
        Get
            Return m_sPanes
        End Get
        Set(ByVal Value As String)
            m_sPanes = Value
        End Set
    End Property
    Public ReadOnly Property Panes_IsStillDefined() As Boolean
        Get
            Dim bReturn As Boolean = basDatabase.GlassType_Inference_IsPanesStillDefined(Me.GlazingDate, Me.Panes())
            Return bReturn
        End Get
    End Property
    Public Property Coating() As String
        Get
            Return m_sCoating
        End Get
        Set(ByVal Value As String)
            m_sCoating = Value
        End Set
    End Property
    Public ReadOnly Property Coating_IsStillDefined() As Boolean
        Get
            Dim bReturn As Boolean = basDatabase.GlassType_Inference_IsCoatingStillDefined(Me.GlazingDate, Me.Panes, Me.Coating())
            Return bReturn
        End Get
    End Property
    Public Property Material() As String
        Get
            Return m_sMaterial
        End Get
        Set(ByVal Value As String)
            m_sMaterial = Value
        End Set
    End Property
    Public ReadOnly Property Material_IsStillDefined() As Boolean
        Get
            Dim bReturn As Boolean = basDatabase.GlassType_Inference_IsMaterialStillDefined(Me.GlazingDate, Me.Material())
            Return bReturn
        End Get

    End Property
    Public Property UValue() As Single
        Get
            Return m_UValue
        End Get
        Set(ByVal Value As Single)
            m_UValue = Value
        End Set
    End Property
    Public Property TotSolarTrans() As Single
        Get
            Return m_TotSolarTrans
        End Get
        Set(ByVal Value As Single)
            m_TotSolarTrans = Value
        End Set
    End Property
    Public Property VisSolarTrans() As Single
        Get
            Return m_VisSolarTrans
        End Get
        Set(ByVal Value As Single)
            m_VisSolarTrans = Value
        End Set
    End Property
    Public Property CoatingID() As Integer
        Get
            Return m_CoatingID
        End Get
        Set(ByVal Value As Integer)
            m_CoatingID = Value
        End Set
    End Property
    Public Sub Serialize(ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As IO.Stream)

        formatter.Serialize(stream, m_sName)
        formatter.Serialize(stream, m_DataEntryMode)
        formatter.Serialize(stream, m_sGlazing)
        formatter.Serialize(stream, m_sFrameMaterial)
        formatter.Serialize(stream, m_sFrame)
        formatter.Serialize(stream, m_sGlazingDate)
        formatter.Serialize(stream, m_sPanes)
        formatter.Serialize(stream, m_sCoating)
        formatter.Serialize(stream, m_sMaterial)
        formatter.Serialize(stream, m_UValue)
        formatter.Serialize(stream, m_TotSolarTrans)
        formatter.Serialize(stream, m_VisSolarTrans)

    End Sub

    Public Sub Deserialize(ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As IO.Stream)

        m_sName = formatter.Deserialize(stream)
        m_DataEntryMode = formatter.Deserialize(stream)
        m_sGlazing = formatter.Deserialize(stream)
        m_sFrameMaterial = formatter.Deserialize(stream)
        m_sFrame = formatter.Deserialize(stream)
        m_sGlazingDate = formatter.Deserialize(stream)
        m_sPanes = formatter.Deserialize(stream)
        m_sCoating = formatter.Deserialize(stream)
        m_sMaterial = formatter.Deserialize(stream)
        m_UValue = formatter.Deserialize(stream)
        m_TotSolarTrans = formatter.Deserialize(stream)
        m_VisSolarTrans = formatter.Deserialize(stream)

    End Sub

End Class
