''' <summary>
''' Collects per-zone and per-face log records on two levels, each a Hashtable keyed by the zone or
''' face object plus an ArrayList in first-seen order. A caller gets or creates the zone record with
''' AddNewOrGetExistingZoneInfo, then the face record from that zone with
''' AddNewOrGetExistingSurfaceInfo, and fills the public percentage fields on the face record.
''' Out-of-range indices on either level return Nothing.
''' </summary>
Public Class clsCorrectManualSurfaceAdjacencyLogInfo

    ''' <summary>
    ''' Keyed by the clsZone object, so matching uses clsZone's Equals and GetHashCode; a Nothing
    ''' zone makes ContainsKey throw ArgumentNullException.
    ''' </summary>
    Private m_ZoneTable As New Hashtable() 'key: clsZone
    Private m_ZoneList As New ArrayList 'items of type clsCorrectManualSurfaceAdjacencyLogInfoZone

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The layer is stored only when the zone is first seen; a later call for the same zone with a
    ''' different layer returns the existing record, which keeps the first layer.
    ''' </summary>
    Public Function AddNewOrGetExistingZoneInfo(pLayer As clsLayer, _
                                                pZone As clsZone) As clsCorrectManualSurfaceAdjacencyLogInfoZone

        Dim resultZone As clsCorrectManualSurfaceAdjacencyLogInfoZone
        If (Not (m_ZoneTable.ContainsKey(pZone))) Then
            resultZone = New clsCorrectManualSurfaceAdjacencyLogInfoZone(pLayer, pZone)
            m_ZoneTable.Add(pZone, resultZone)
            m_ZoneList.Add(resultZone)
        Else
            resultZone = DirectCast(m_ZoneTable(pZone), clsCorrectManualSurfaceAdjacencyLogInfoZone)
        End If ' Not (m_ZoneTable.ContainsKey(pZone))
        Return resultZone
    End Function ' AddNewOrGetExistingZoneInfo

    Public ReadOnly Property ZoneEntryCount() As Integer
        Get
            Return m_ZoneList.Count
        End Get
    End Property

    ''' <summary>
    ''' Zone records in first-seen order; valid indices run from 0 to ZoneEntryCount - 1.
    ''' </summary>
    Default Public ReadOnly Property ZoneEntry(pIndex As Integer) As clsCorrectManualSurfaceAdjacencyLogInfoZone
        Get
            Dim resultZone As clsCorrectManualSurfaceAdjacencyLogInfoZone = Nothing
            If ((pIndex >= 0) And (pIndex < m_ZoneList.Count)) Then
                resultZone = DirectCast(m_ZoneList(pIndex), clsCorrectManualSurfaceAdjacencyLogInfoZone)
            End If
            Return resultZone
        End Get
    End Property

End Class

Public Class clsCorrectManualSurfaceAdjacencyLogInfoZone
    Private m_Layer As clsLayer
    Private m_Zone As clsZone
    Private m_FaceTable As New Hashtable 'key: clsFace
    Private m_FaceList As New ArrayList() 'items of type clsCorrectManualSurfaceAdjacencyLogInfoFace

    Public Sub New(pLayer As clsLayer, _
                   pZone As clsZone)
        m_Layer = pLayer
        m_Zone = pZone
    End Sub

    ''' <summary>
    ''' Likewise pFaceIndex is kept from the first call for a face, and indices passed later for the
    ''' same face are ignored.
    ''' </summary>
    Public Function AddNewOrGetExistingSurfaceInfo(pFace As clsFace, _
                                                   pFaceIndex As Integer) As clsCorrectManualSurfaceAdjacencyLogInfoFace
        Dim resultFace As clsCorrectManualSurfaceAdjacencyLogInfoFace
        If (Not (m_FaceTable.ContainsKey(pFace))) Then
            resultFace = New clsCorrectManualSurfaceAdjacencyLogInfoFace(pFace, pFaceIndex)
            m_FaceTable.Add(pFace, resultFace)
            m_FaceList.Add(resultFace)
        Else
            resultFace = DirectCast(m_FaceTable(pFace), clsCorrectManualSurfaceAdjacencyLogInfoFace)
        End If ' Not (m_FaceTable.ContainsKey(pFace))
        Return resultFace
    End Function ' AddNewOrGetExistingSurfaceInfo

    Public ReadOnly Property FaceEntryCount() As Integer
        Get
            Return m_FaceList.Count
        End Get
    End Property

    Default Public ReadOnly Property FaceEntry(pIndex As Integer) As clsCorrectManualSurfaceAdjacencyLogInfoFace
        Get
            Dim resultFace As clsCorrectManualSurfaceAdjacencyLogInfoFace = Nothing
            If ((pIndex >= 0) And (pIndex < m_FaceList.Count)) Then
                resultFace = DirectCast(m_FaceList(pIndex), clsCorrectManualSurfaceAdjacencyLogInfoFace)
            End If

            Return resultFace
        End Get
    End Property

    Public ReadOnly Property Layer() As clsLayer
        Get
            Return m_Layer
        End Get
    End Property

    Public ReadOnly Property Zone() As clsZone
        Get
            Return m_Zone
        End Get
    End Property
End Class ' Class clsCorrectManualSurfaceAdjacencyLogInfoZone

Public Class clsCorrectManualSurfaceAdjacencyLogInfoFace
    Private m_Face As clsFace
    Private m_FaceIndex As Integer

    ''' <summary>
    ''' Public fields filled by callers after the record is created; all four start at 0, the first
    ''' explicitly and the rest by default.
    ''' </summary>
    Public GroundPercentage_Original As Single = 0.0!
    Public ConditionedPercentage_Original As Single
    Public UnheatedPercentage_Original As Single
    Public StrongVentilationPercentage_Original As Single

    Public Sub New(pFace As clsFace, _
                   pFaceIndex As Integer)
        m_Face = pFace
        m_FaceIndex = pFaceIndex
    End Sub ' Constructor

    Public ReadOnly Property Face() As clsFace
        Get
            Return m_Face
        End Get
    End Property

    Public ReadOnly Property FaceIndex() As Integer
        Get
            Return m_FaceIndex
        End Get
    End Property

End Class ' Class clsCorrectManualSurfaceAdjacencyLogInfoFace
