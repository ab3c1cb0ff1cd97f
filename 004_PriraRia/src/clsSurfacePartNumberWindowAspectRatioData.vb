''' <summary>
''' Holds a flat record of one opening's aspect-ratio settings on a surface part. It keeps the part
''' number, the opening's own unique ID, the ID of the whole-surface opening it derives from,
''' whether the default aspect ratio applies, and the user-entered ratio.
''' clsSurfacePart.GetOpeningAspectRatioDataOnSurfaceParts creates one per opening. Each field
''' starts at a fixed value until the full constructor or a property sets it: -1 for the number and
''' both IDs, True for use-default, and 0 for the user ratio. The full constructor takes its
''' arguments ByRef but only reads them, so the caller's variables stay unchanged.
''' </summary>
Public Class clsSurfacePartNumberWindowAspectRatioData
    Private m_PartNumber As Integer = -1
    Private m_OpeningUniqueID As Long = -1
    Private m_OpeningUniqueIDFromWholeSurfaceBase As Long = -1
    Private m_OpeningAspectRatioUseDefault As Boolean = True
    Private m_OpeningAspectRatioUserInput As Single = 0

    Public Sub New()
    End Sub

    Public Sub New(ByRef pParentNumber As Integer, ByRef pOpeningUniqueID As Long, ByRef pOpeningUniqueIDFromWholeSurfaceBase As Long, ByRef pOpeningAspectRatioUseDefault As Boolean, ByRef pOpeningAspectRatioUserInput As Single)
        m_PartNumber = pParentNumber
        m_OpeningUniqueID = pOpeningUniqueID
        m_OpeningUniqueIDFromWholeSurfaceBase = pOpeningUniqueIDFromWholeSurfaceBase
        m_OpeningAspectRatioUseDefault = pOpeningAspectRatioUseDefault
        m_OpeningAspectRatioUserInput = pOpeningAspectRatioUserInput
    End Sub

    Public Property PartNumber() As Integer
        Get
            Return m_PartNumber
        End Get
        Set(ByVal Value As Integer)
            m_PartNumber = Value
        End Set
    End Property

    Public Property OpeningUniqueID() As Long
        Get
            Return m_OpeningUniqueID
        End Get
        Set(ByVal Value As Long)
            m_OpeningUniqueID = Value
        End Set
    End Property

    Public Property OpeningUniqueIDFromWholeSurfaceBase() As Long
        Get
            Return m_OpeningUniqueIDFromWholeSurfaceBase
        End Get
        Set(ByVal Value As Long)
            m_OpeningUniqueIDFromWholeSurfaceBase = Value
        End Set
    End Property

    Public Property OpeningAspectRatioUseDefault() As Boolean
        Get
            Return m_OpeningAspectRatioUseDefault
        End Get
        Set(ByVal Value As Boolean)
            m_OpeningAspectRatioUseDefault = Value
        End Set
    End Property

    Public Property OpeningAspectRatioUserInput() As Single
        Get
            Return m_OpeningAspectRatioUserInput
        End Get
        Set(ByVal Value As Single)
            m_OpeningAspectRatioUserInput = Value
        End Set
    End Property

End Class
