''' <summary>
''' Pairs a surface part with one of its openings;
''' clsSurfacePart.GetOpeningsOnSurfacePartsBasedOnOpening returns lists of these. Both references
''' are Nothing under the parameterless constructor. The two-argument constructor stores the given
''' object references, so changes to either object show through the tuple.
''' </summary>
Public Class clsSurfacePartOpeningTuple

    ' ---------------------
    ' FIELDS
    ' ---------------------
    Private m_SurfacePart As clsSurfacePart = Nothing
    Private m_Opening As clsOpening = Nothing

    ' ---------------------
    ' CONSTRUCTOR
    ' ---------------------
    Public Sub New()

    End Sub

    Public Sub New(ByVal pSurfacePart As clsSurfacePart, ByVal pOpening As clsOpening)
        m_SurfacePart = pSurfacePart
        m_Opening = pOpening
    End Sub

    ' ---------------------
    ' PROPERTIES
    ' ---------------------
    Public Property SurfacePart() As clsSurfacePart
        Get
            Return m_SurfacePart
        End Get
        Set(ByVal Value As clsSurfacePart)
            m_SurfacePart = Value
        End Set
    End Property

    Public Property Opening() As clsOpening
        Get
            Return m_Opening
        End Get
        Set(ByVal Value As clsOpening)
            m_Opening = Value
        End Set
    End Property

End Class
