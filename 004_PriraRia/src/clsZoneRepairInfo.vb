''' <summary>
''' This class is used to keep the information of zones which are using
''' a deleted/missing/not editable surface construction or a deleted glass type
''' </summary>
Public Class clsZoneRepairInfoLayerZone

    ''' <summary>
    ''' Both fields start as Nothing; ToString checks them, so it still works on an instance built
    ''' with Nothing arguments.
    ''' </summary>
    Private m_Layer As clsLayer = Nothing
    Private m_Zone As clsZone = Nothing

    Public Sub New(ByVal pLayer As clsLayer, ByVal pZone As clsZone)
        m_Layer = pLayer
        m_Zone = pZone
    End Sub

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

    ''' <summary>
    ''' For layer number 2 and zone Office this gives Layer 2 - Zone "Office": Str puts a leading
    ''' space before a positive number and Trim removes it. If either the layer or the zone is
    ''' Nothing, the result is an empty string.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim theText As String = ""

        If Not m_Layer Is Nothing And Not m_Zone Is Nothing Then
            theText = "Layer " & Trim(Str(m_Layer.LayerNumber)) & " - Zone """ & m_Zone.Name & """"
        End If

        Return theText

    End Function

End Class

''' <summary>
''' This class is used to keep the information of zones which are using
''' a deleted/missing/not editable surface construction or a deleted glass type
''' </summary>
Public Class clsZoneRepairInfo

    ''' <summary>
    ''' The zone name groups any number of layer and zone pairs. The list keeps them in the order
    ''' added and does not reject duplicates.
    ''' </summary>
    Private m_ZoneName As String = ""
    Private m_ZoneLayerInfoArrayList As New ArrayList

    Public Sub New(ByVal pZoneName As String)
        m_ZoneName = pZoneName
    End Sub

    Public ReadOnly Property ZoneName() As String
        Get
            Return m_ZoneName
        End Get
    End Property

    ''' <summary>
    ''' Wraps the layer and zone in a new pair; the other overload stores a pair the caller has
    ''' already built.
    ''' </summary>
    Public Sub ZoneLayerInfoAdd(ByVal pLayer As clsLayer, ByVal pZone As clsZone)

        m_ZoneLayerInfoArrayList.Add(New clsZoneRepairInfoLayerZone(pLayer, pZone))

    End Sub

    Public Sub ZoneLayerInfoAdd(ByVal pZoneLayerZoneInfo As clsZoneRepairInfoLayerZone)

        m_ZoneLayerInfoArrayList.Add(pZoneLayerZoneInfo)

    End Sub

    Public ReadOnly Property ZoneLayerInfoCount() As Integer
        Get
            Return m_ZoneLayerInfoArrayList.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing for an index outside 0 to ZoneLayerInfoCount - 1.
    ''' </summary>
    Default Public ReadOnly Property ZoneLayerInfo(ByVal pIndex As Integer) As clsZoneRepairInfoLayerZone
        Get
            If pIndex >= 0 And pIndex < m_ZoneLayerInfoArrayList.Count Then
                Return CType(m_ZoneLayerInfoArrayList(pIndex), clsZoneRepairInfoLayerZone)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' After this call the list is Nothing, so ZoneLayerInfoAdd, ZoneLayerInfoCount and
    ''' ZoneLayerInfo throw NullReferenceException, and ZoneName returns Nothing. It must be the
    ''' last call made on the instance.
    ''' </summary>
    Public Sub CleanUp()

        m_ZoneName = Nothing
        m_ZoneLayerInfoArrayList.Clear()
        m_ZoneLayerInfoArrayList = Nothing

    End Sub

End Class

''' <summary>
''' Pairs a construction name with the clsConstruction objects gathered under it. The glass type,
''' HVAC type, DHW type, SES, PVS and wind generator classes below follow the same pattern: a name
''' fixed by the constructor, an add method that appends without checks, a count, and a default
''' indexer that returns Nothing when out of range.
''' </summary>
Public Class clsConstructionRepairInfo

    Private m_ConstructionName As String = ""
    ''' <summary>
    ''' The order of ConstructionAdd calls is kept, and Nothing or repeated objects are stored as
    ''' given.
    ''' </summary>
    Private m_ConstructionList As New ArrayList

    Public Sub New(ByVal pConstructionName As String)
        m_ConstructionName = pConstructionName
    End Sub

    Public ReadOnly Property ConstructionName() As String
        Get
            Return m_ConstructionName
        End Get
    End Property

    Public Sub ConstructionAdd(ByVal pConstruction As clsConstruction)
        m_ConstructionList.Add(pConstruction)
    End Sub

    Public ReadOnly Property ConstructionCount() As Integer
        Get
            Return m_ConstructionList.Count
        End Get
    End Property

    Default Public ReadOnly Property Construction(ByVal pIndex As Integer) As clsConstruction
        Get
            If pIndex >= 0 And pIndex < m_ConstructionList.Count Then
                Return CType(m_ConstructionList(pIndex), clsConstruction)
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class

''' <summary>
''' Holds glass types under one name; an instance with no added glass types still reports its name,
''' with a count of 0.
''' </summary>
Public Class clsGlassTypeRepairInfo

    Private m_GlassTypeName As String = ""
    Private m_GlassTypeList As New ArrayList

    Public Sub New(ByVal pGlassTypeName As String)
        m_GlassTypeName = pGlassTypeName
    End Sub

    Public ReadOnly Property GlassTypeName() As String
        Get
            Return m_GlassTypeName
        End Get
    End Property

    Public Sub GlassTypeAdd(ByVal pGlassType As clsGlassType)
        m_GlassTypeList.Add(pGlassType)
    End Sub

    Public ReadOnly Property GlassTypeCount() As Integer
        Get
            Return m_GlassTypeList.Count
        End Get
    End Property

    Default Public ReadOnly Property GlassType(ByVal pIndex As Integer) As clsGlassType
        Get
            If pIndex >= 0 And pIndex < m_GlassTypeList.Count Then
                Return CType(m_GlassTypeList(pIndex), clsGlassType)
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class

''' <summary>
''' This class is Friend, unlike the construction, glass type and PVS classes, so code outside this
''' assembly cannot use it. The DHW, SES and wind generator classes are Friend as well.
''' </summary>
Friend Class clsHVACTypeRepairInfo

    Private m_HVACTypeName As String = ""
    Private m_HVACTypeList As New ArrayList

    Public Sub New(ByVal pHVACTypeName As String)
        m_HVACTypeName = pHVACTypeName
    End Sub

    Public ReadOnly Property HVACTypeName() As String
        Get
            Return m_HVACTypeName
        End Get
    End Property

    Public Sub HVACTypeAdd(ByVal pHVACType As clsHVACType)
        m_HVACTypeList.Add(pHVACType)
    End Sub

    Public ReadOnly Property HVACTypeCount() As Integer
        Get
            Return m_HVACTypeList.Count
        End Get
    End Property

    Default Public ReadOnly Property HVACType(ByVal pIndex As Integer) As clsHVACType
        Get
            ' An index from 0 to HVACTypeCount - 1 returns the stored object; any other value,
            ' including a negative one, gives Nothing.
            If pIndex >= 0 And pIndex < m_HVACTypeList.Count Then
                Return CType(m_HVACTypeList(pIndex), clsHVACType)
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class

''' <summary>
''' Holds clsDHWType objects under one name, in the order DHWTypeAdd receives them.
''' </summary>
Friend Class clsDHWTypeRepairInfo

    Private m_DHWTypeName As String = ""
    Private m_DHWTypeList As New ArrayList

    Public Sub New(ByVal pDHWTypeName As String)
        m_DHWTypeName = pDHWTypeName
    End Sub

    Public ReadOnly Property DHWTypeName() As String
        Get
            Return m_DHWTypeName
        End Get
    End Property

    Public Sub DHWTypeAdd(ByVal pDHWType As clsDHWType)
        m_DHWTypeList.Add(pDHWType)
    End Sub

    Public ReadOnly Property DHWTypeCount() As Integer
        Get
            Return m_DHWTypeList.Count
        End Get
    End Property

    Default Public ReadOnly Property DHWType(ByVal pIndex As Integer) As clsDHWType
        Get
            If pIndex >= 0 And pIndex < m_DHWTypeList.Count Then
                Return CType(m_DHWTypeList(pIndex), clsDHWType)
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class

''' <summary>
''' Holds clsSES objects under one name in the order they were added; the indexer gives Nothing when
''' out of range.
''' </summary>
Friend Class clsSESRepairInfo

    Private m_SESName As String = ""
    Private m_SESList As New ArrayList

    Public Sub New(ByVal pSESName As String)
        m_SESName = pSESName
    End Sub

    Public ReadOnly Property SESName() As String
        Get
            Return m_SESName
        End Get
    End Property

    Public Sub SESAdd(ByVal pSES As clsSES)
        m_SESList.Add(pSES)
    End Sub

    Public ReadOnly Property SESCount() As Integer
        Get
            Return m_SESList.Count
        End Get
    End Property

    Default Public ReadOnly Property SES(ByVal pIndex As Integer) As clsSES
        Get
            If pIndex >= 0 And pIndex < m_SESList.Count Then
                Return CType(m_SESList(pIndex), clsSES)
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class

''' <summary>
''' This class is Public, so code outside the assembly can reach it, unlike the SES and wind
''' generator classes. It stores clsPVS objects under one name.
''' </summary>
Public Class clsPVSRepairInfo

    Private m_PVSName As String = ""
    Private m_PVSList As New ArrayList

    Public Sub New(ByVal pPVSName As String)
        m_PVSName = pPVSName
    End Sub

    Public ReadOnly Property PVSName() As String
        Get
            Return m_PVSName
        End Get
    End Property

    Public Sub PVSAdd(ByVal pPVS As clsPVS)
        m_PVSList.Add(pPVS)
    End Sub

    Public ReadOnly Property PVSCount() As Integer
        Get
            Return m_PVSList.Count
        End Get
    End Property

    Default Public ReadOnly Property PVS(ByVal pIndex As Integer) As clsPVS
        Get
            If pIndex >= 0 And pIndex < m_PVSList.Count Then
                Return CType(m_PVSList(pIndex), clsPVS)
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class

''' <summary>
''' Holds clsWindGen objects under one name; WindgenCount is 0 until WindgenAdd is called.
''' </summary>
Friend Class clsWindgenRepairInfo

    Private m_WindgenName As String = ""
    Private m_WindgenList As New ArrayList

    Public Sub New(ByVal pWindgenName As String)
        m_WindgenName = pWindgenName
    End Sub

    Public ReadOnly Property WindgenName() As String
        Get
            Return m_WindgenName
        End Get
    End Property

    Public Sub WindgenAdd(ByVal pWindgen As clsWindGen)
        m_WindgenList.Add(pWindgen)
    End Sub

    Public ReadOnly Property WindgenCount() As Integer
        Get
            Return m_WindgenList.Count
        End Get
    End Property

    Default Public ReadOnly Property Windgen(ByVal pIndex As Integer) As clsWindGen
        Get
            If pIndex >= 0 And pIndex < m_WindgenList.Count Then
                ' A valid index returns the stored generator cast back from Object. WindgenAdd
                ' accepts only clsWindGen, so the list holds nothing the cast could reject.
                Return CType(m_WindgenList(pIndex), clsWindGen)
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class
