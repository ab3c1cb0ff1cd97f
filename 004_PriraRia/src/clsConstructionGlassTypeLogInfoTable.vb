''' <summary>
''' Groups log records by name in keyed tables that also keep insertion order: a Hashtable gives
''' lookup and an ArrayList gives stable index access for EntryCount and the default Entry property.
''' Construction or glass type names map to clsConstructionGlassTypeLogInfo, which is then asked for
''' zone and surface info, so one call to AddNewOrGetExistingSurfaceInfo walks name, zone and
''' surface in that order. HVAC or DHW names map to clsHVACandDHWRepairTableEntry, each holding
''' separate layer-zone and SES lists, and the info kind given to a table's constructor is handed
''' down to every entry it creates. The unique-id tables group clsHVACType or clsDHWType objects
''' that share a UniqueID under one entry. Every index getter here returns Nothing instead of
''' throwing when the index is out of range.
''' </summary>
Public Class clsConstructionGlassTypeLogInfoTable
    ''' <summary>
    ''' The only constructor overwrites this initial value, and every
    ''' clsConstructionGlassTypeLogInfo created by this table receives the kind held here.
    ''' </summary>
    Private m_InfoKind As eRepairConstructionGlassTypeInfoKind = eRepairConstructionGlassTypeInfoKind.GlassType
    ''' <summary>
    ''' Hashtable string keys match by content and are case-sensitive, so "A" and "a" become two
    ''' entries; a Nothing name makes ContainsKey throw ArgumentNullException.
    ''' </summary>
    Private m_Table As New Hashtable() 'key: construction or glass type name
    ''' <summary>
    ''' Kept in step with m_Table because both are added to at the same moment, so list order is
    ''' first-seen order and EntryCount equals the number of distinct names.
    ''' </summary>
    Private m_List As New ArrayList() 'items of type clsConstructionGlassTypeLogInfo

    Public Sub New(pInfoKind As eRepairConstructionGlassTypeInfoKind)
        m_InfoKind = pInfoKind
    End Sub

    Public ReadOnly Property InfoKind() As eRepairConstructionGlassTypeInfoKind
        Get
            Return m_InfoKind
        End Get
    End Property

    ''' <summary>
    ''' Finds or creates the record for the name, asks that record for the zone, then asks the zone
    ''' record for the surface, and returns the innermost surface record. Shares m_Table with
    ''' AddNewOrGetExistingConstructionGlassTypeInfo, so a name first seen by either method is
    ''' reused by the other.
    ''' </summary>
    Public Function AddNewOrGetExistingSurfaceInfo(pConstructionGlassTypeName As String, _
                                                   pLayer As clsLayer, _
                                                   pZone As clsZone, _
                                                   pSurface As clsSurface, _
                                                   pFace As clsFace, _
                                                   pSurfaceIndex As Integer) As clsConstructionGlassTypeLogInfoSurface

        Dim resultInfo As clsConstructionGlassTypeLogInfoSurface = Nothing

        Dim resultInfoConstructionGlassType As clsConstructionGlassTypeLogInfo = Nothing
        Dim resultInfoZone As clsConstructionGlassTypeLogInfoZone = Nothing

        ' On the first sighting of a name the record is created with this table's kind and
        ' registered in both the hash and the list; otherwise the stored object is reused so
        ' repeated calls accumulate into one record.
        If (Not (m_Table.ContainsKey(pConstructionGlassTypeName))) Then
            resultInfoConstructionGlassType = New clsConstructionGlassTypeLogInfo(pConstructionGlassTypeName, m_InfoKind)
            ' Later lookups with the caller's own string still hit this key because string keys
            ' compare by content, not by instance.
            m_Table.Add(New String(pConstructionGlassTypeName), resultInfoConstructionGlassType)
            m_List.Add(resultInfoConstructionGlassType)
        Else
            resultInfoConstructionGlassType = DirectCast(m_Table(pConstructionGlassTypeName), clsConstructionGlassTypeLogInfo)
        End If ' Not (m_Table.ContainsKey(pConstructionGlassTypeName))

        ' The surface lookup is made on the zone record returned here, so surface records are
        ' grouped under their zone.
        resultInfoZone = resultInfoConstructionGlassType.AddNewOrGetExistingZoneInfo(pLayer, pZone)
        resultInfo = resultInfoZone.AddNewOrGetExistingSurfaceInfo(pSurface, pFace, pSurfaceIndex)

        Return resultInfo
    End Function

    ''' <summary>
    ''' Same find-or-create step as AddNewOrGetExistingSurfaceInfo without descending to zones.
    ''' Example: calling with "X" twice returns the same object both times and EntryCount grows by
    ''' one only.
    ''' </summary>
    Public Function AddNewOrGetExistingConstructionGlassTypeInfo(pConstructionGlassTypeName As String) As clsConstructionGlassTypeLogInfo
        Dim resultInfo As clsConstructionGlassTypeLogInfo = Nothing

        If (Not (m_Table.ContainsKey(pConstructionGlassTypeName))) Then
            resultInfo = New clsConstructionGlassTypeLogInfo(pConstructionGlassTypeName, m_InfoKind)
            m_Table.Add(New String(pConstructionGlassTypeName), resultInfo)
            m_List.Add(resultInfo)
        Else
            resultInfo = DirectCast(m_Table(pConstructionGlassTypeName), clsConstructionGlassTypeLogInfo)
        End If ' Not (m_Table.ContainsKey(pConstructionGlassTypeName))

        Return resultInfo
    End Function

    Public ReadOnly Property EntryCount() As Integer
        Get
            Return m_List.Count()
        End Get
    End Property

    ''' <summary>
    ''' Indexes the insertion-ordered list; with EntryCount 3, Entry(0) to Entry(2) return records
    ''' while Entry(3) or Entry(-1) return Nothing, so callers must check for Nothing.
    ''' </summary>
    Default Public ReadOnly Property Entry(pIndex As Integer) As clsConstructionGlassTypeLogInfo
        Get
            Dim resultInfo As clsConstructionGlassTypeLogInfo = Nothing
            If ((pIndex >= 0) And (pIndex < m_List.Count())) Then
                resultInfo = DirectCast(m_List(pIndex), clsConstructionGlassTypeLogInfo)
            End If
            Return resultInfo
        End Get
    End Property
End Class

''' <summary>
''' Pairs one layer with one zone; the kind comes from the owning clsHVACandDHWRepairTableEntry when
''' created through AddNewLayerZoneEntry and is read-only afterwards, while Layer and Zone stay
''' writable.
''' </summary>
Public Class clsHVACandDHWRepairTableEntryLayerZone
    Private m_HVACandDHWRepairInfoKind As eHVACandDHWRepairInfoKind
    Public ReadOnly Property HVACandDHWRepairInfoKind() As eHVACandDHWRepairInfoKind
        Get
            Return m_HVACandDHWRepairInfoKind
        End Get
    End Property

    Public Sub New(pHVACandDHWRepairInfoKind As eHVACandDHWRepairInfoKind, _
                   pLayer As clsLayer, _
                   pZone As clsZone)
        Me.m_HVACandDHWRepairInfoKind = pHVACandDHWRepairInfoKind
        m_Layer = pLayer
        m_Zone = pZone
    End Sub

    Private m_Layer As clsLayer
    Public Property Layer() As clsLayer
        Get
            Return m_Layer
        End Get
        Set(value As clsLayer)
            m_Layer = value
        End Set
    End Property ' Layer

    Private m_Zone As clsZone
    Public Property Zone() As clsZone
        Get
            Return m_Zone
        End Get
        Set(value As clsZone)
            m_Zone = value
        End Set
    End Property ' Zone

End Class ' clsHVACandDHWRepairTableEntryLayerZone

''' <summary>
''' Wraps one clsSES so SES references can be listed apart from the layer-zone pairs in
''' clsHVACandDHWRepairTableEntry.
''' </summary>
Friend Class clsHVACandDHWRepairTableEntrySES
    Private m_SES As clsSES
    Public Sub New(pSES As clsSES)
        m_SES = pSES
    End Sub
    Public Property SES As clsSES
        Get
            Return m_SES
        End Get
        Set(value As clsSES)
            m_SES = value
        End Set
    End Property
End Class

''' <summary>
''' Per-name record for one HVAC or DHW item, holding two independent lists: layer-zone pairs and
''' SES wrappers.
''' </summary>
Friend Class clsHVACandDHWRepairTableEntry
    Private m_HVACorDHWname As String = ""
    Private m_HVACandDHWRepairInfoKind As eHVACandDHWRepairInfoKind
    ''' <summary>
    ''' No duplicate check on either list: adding the same layer and zone twice yields two entries
    ''' and EntryCount 2.
    ''' </summary>
    Private m_List As New ArrayList()
    Private m_ListSES As New ArrayList()

    Public ReadOnly Property HVACandDHWRepairInfoKind() As eHVACandDHWRepairInfoKind
        Get
            Return m_HVACandDHWRepairInfoKind
        End Get
    End Property

    Public ReadOnly Property HVACorDHWName() As String
        Get
            Return m_HVACorDHWname
        End Get
    End Property

    Public Sub New(pHVACandDHWRepairInfoKind As eHVACandDHWRepairInfoKind, pHVACorDHWName As String)
        Me.m_HVACandDHWRepairInfoKind = pHVACandDHWRepairInfoKind
        Me.m_HVACorDHWname = pHVACorDHWName
    End Sub

    ''' <summary>
    ''' Each new pair takes this entry's kind, so all pairs under one entry share it.
    ''' </summary>
    Public Sub AddNewLayerZoneEntry(pLayer As clsLayer, _
                                    pZone As clsZone)
        Dim newEntry As clsHVACandDHWRepairTableEntryLayerZone = New clsHVACandDHWRepairTableEntryLayerZone(Me.m_HVACandDHWRepairInfoKind, pLayer, pZone)
        Me.m_List.Add(newEntry)
    End Sub

    Public Sub AddNewSESEntry(pSES As clsSES)
        Dim newEntry As clsHVACandDHWRepairTableEntrySES = New clsHVACandDHWRepairTableEntrySES(pSES)
        Me.m_ListSES.Add(newEntry)
    End Sub

    Public ReadOnly Property EntryCountSES() As Integer
        Get
            Return m_ListSES.Count
        End Get
    End Property

    ''' <summary>
    ''' Counts only layer-zone pairs; SES wrappers are counted by EntryCountSES and reached through
    ''' EntrySES, not through the default property.
    ''' </summary>
    Public ReadOnly Property EntryCount() As Integer
        Get
            Return m_List.Count
        End Get
    End Property

    Default Public ReadOnly Property Entry(pIndex As Integer) As clsHVACandDHWRepairTableEntryLayerZone
        Get
            Dim resultInfo As clsHVACandDHWRepairTableEntryLayerZone = Nothing
            If ((pIndex >= 0) And (pIndex < m_List.Count)) Then
                resultInfo = DirectCast(m_List(pIndex), clsHVACandDHWRepairTableEntryLayerZone)
            End If

            Return resultInfo
        End Get
    End Property

    Public ReadOnly Property EntrySES(pIndex As Integer) As clsHVACandDHWRepairTableEntrySES
        Get
            Dim resultInfo As clsHVACandDHWRepairTableEntrySES = Nothing
            If ((pIndex >= 0) And (pIndex < m_ListSES.Count)) Then
                resultInfo = DirectCast(m_ListSES(pIndex), clsHVACandDHWRepairTableEntrySES)
            End If

            Return resultInfo
        End Get
    End Property
End Class 'class clsHVACandDHWRepairTableEntry

''' <summary>
''' Name-keyed table of clsHVACandDHWRepairTableEntry using the same find-or-create pattern as the
''' construction glass table, passing its kind to each new entry.
''' </summary>
Friend Class clsHVACandDHWRepairTable
    Private m_HVACandDHWRepairInfoKind As eHVACandDHWRepairInfoKind
    Private m_Table As New Hashtable ' key: HVAC or DHW name
    Private m_List As New ArrayList ' items of type clsHVACandDHWRepairTableEntry
    Public Sub New(pHVACandDHWRepairInfoKind As eHVACandDHWRepairInfoKind)
        m_HVACandDHWRepairInfoKind = pHVACandDHWRepairInfoKind
    End Sub

    ''' <summary>
    ''' Returns the stored entry when the name is already present, so later AddNewLayerZoneEntry or
    ''' AddNewSESEntry calls collect under one entry per name; names match case-sensitively.
    ''' </summary>
    Public Function AddNewOrGetExistingHVACorDHWRepairInfo(pHVACorDHWName As String) As clsHVACandDHWRepairTableEntry

        Dim newEntry As clsHVACandDHWRepairTableEntry
        If (Not (m_Table.ContainsKey(pHVACorDHWName))) Then
            newEntry = New clsHVACandDHWRepairTableEntry(m_HVACandDHWRepairInfoKind, pHVACorDHWName)
            m_Table.Add(pHVACorDHWName, newEntry)
            m_List.Add(newEntry)
        Else
            newEntry = DirectCast(m_Table(pHVACorDHWName), clsHVACandDHWRepairTableEntry)
        End If
        Return newEntry
    End Function ' AddNewOrGetExistingHVACorDHWRepairInfo

    Public ReadOnly Property EntryCount() As Integer
        Get
            Return m_List.Count()
        End Get
    End Property ' EntryCount()

    ''' <summary>
    ''' Entries come back in first-seen order, and any index outside 0 to EntryCount - 1 gives
    ''' Nothing.
    ''' </summary>
    Default Public ReadOnly Property Entry(pIndex As Integer) As clsHVACandDHWRepairTableEntry
        Get
            Dim resultInfo As clsHVACandDHWRepairTableEntry = Nothing
            If ((pIndex >= 0) And (pIndex < m_List.Count)) Then
                resultInfo = DirectCast(m_List(pIndex), clsHVACandDHWRepairTableEntry)
            End If
            Return resultInfo
        End Get
    End Property ' Entry(ByVal pIndex As Integer)


End Class ' Class clsHVACandDHWRepairTable

''' <summary>
''' Groups clsHVACType objects by UniqueID; keys are boxed Integers, which compare by value, so two
''' separately boxed 7s find the same entry.
''' </summary>
Friend Class clsUniqueId_RepairTable_HVAC
    Private m_UniqueId_Table As New Hashtable    'key int.<uniqueID>
    Private m_UniqueId_List As New ArrayList()   'items are clsUniqueId_RepairTable_HVAC_Entry

    Public Sub New()
    End Sub

    Public Function ContainsEntryForUniqueID(pUniqueId As Integer) As Boolean
        Dim resultContains As Boolean = False

        resultContains = m_UniqueId_Table.ContainsKey(pUniqueId)

        Return resultContains
    End Function

    ''' <summary>
    ''' Registers a ready-made entry only when its id is free; if the id is already present the
    ''' passed entry is ignored without notice and the stored one, with its HVAC items, stays.
    ''' </summary>
    Public Sub AddEntry(ByRef pEntry As clsUniqueId_RepairTable_HVAC_Entry)
        If (Not ContainsEntryForUniqueID(pEntry.UniqueId)) Then
            m_UniqueId_Table.Add(pEntry.UniqueId, pEntry)
            m_UniqueId_List.Add(pEntry)
        End If
    End Sub

    ''' <summary>
    ''' A Nothing argument is ignored. Example: adding HVAC objects A and B that both report
    ''' UniqueID 7 gives Count 1 and Item(0).Count 2, with A before B.
    ''' </summary>
    Public Sub AddEntryHVAC(pHVAC As clsHVACType)
        If (Not (pHVAC Is Nothing)) Then
            Dim uniqueId As Integer = pHVAC.UniqueID
            Dim entry As clsUniqueId_RepairTable_HVAC_Entry = Nothing
            If (Not ContainsEntryForUniqueID(uniqueId)) Then
                entry = New clsUniqueId_RepairTable_HVAC_Entry(uniqueId)
                m_UniqueId_Table.Add(uniqueId, entry)
                m_UniqueId_List.Add(entry)
            Else
                entry = DirectCast(m_UniqueId_Table(uniqueId), clsUniqueId_RepairTable_HVAC_Entry)
            End If ' (Not (ContainsEntryForUniqueID(uniqueId))
            ' Runs for both new and existing entries, so the first object for an id lands in the
            ' entry just created.
            entry.Add(pHVAC)
        End If
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_UniqueId_List.Count
        End Get
    End Property

    ''' <summary>
    ''' Entries are in order of each id's first appearance; out-of-range indices give Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(pIndex As Integer) As clsUniqueId_RepairTable_HVAC_Entry
        Get
            Dim resultEntry As clsUniqueId_RepairTable_HVAC_Entry = Nothing
            If ((pIndex >= 0) And (pIndex < m_UniqueId_List.Count)) Then
                resultEntry = DirectCast(m_UniqueId_List(pIndex), clsUniqueId_RepairTable_HVAC_Entry)
            End If

            Return resultEntry
        End Get
    End Property
End Class

'set of HVAC entries referring to one uniqueId
Friend Class clsUniqueId_RepairTable_HVAC_Entry
    ''' <summary>
    ''' Set once by the constructor; Add does not compare the id of later objects against it, so
    ''' only AddEntryHVAC keeps the grouping consistent.
    ''' </summary>
    Private m_UniqueId As Integer = 0
    Private m_List As New ArrayList()    'items of type clsHVACType

    Public ReadOnly Property UniqueId() As Integer
        Get
            Return m_UniqueId
        End Get
    End Property

    Public Sub New(pUniqueId As Integer)
        Me.m_UniqueId = pUniqueId
    End Sub

    ''' <summary>
    ''' Appends without a duplicate check, so the same object added twice is counted twice.
    ''' </summary>
    Public Sub Add(ByRef pHVAC As clsHVACType)
        m_List.Add(pHVAC)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_List.Count
        End Get
    End Property

    ''' <summary>
    ''' The getter returns Nothing and the setter does nothing when the index is outside 0 to Count
    ''' - 1; the setter only replaces existing slots and never grows the list.
    ''' </summary>
    Default Public Property Item(pIndex As Integer) As clsHVACType
        Get
            Dim resultHVAC As clsHVACType = Nothing
            If ((pIndex >= 0) And (pIndex < m_List.Count)) Then
                resultHVAC = DirectCast(m_List(pIndex), clsHVACType)
            End If

            Return resultHVAC
        End Get
        Set(value As clsHVACType)
            If ((pIndex >= 0) And (pIndex < m_List.Count)) Then
                m_List(pIndex) = value
            End If
        End Set
    End Property
End Class

''' <summary>
''' Mirror of clsUniqueId_RepairTable_HVAC for clsDHWType objects, with the same grouping by
''' UniqueID, duplicate-id handling and index rules.
''' </summary>
Friend Class clsUniqueId_RepairTable_DHW
    Private m_UniqueId_Table As New Hashtable    'key int.<uniqueID>
    Private m_UniqueId_List As New ArrayList()   'items are clsUniqueId_RepairTable_DHW_Entry

    Public Sub New()
    End Sub

    Public Function ContainsEntryForUniqueID(pUniqueId As Integer) As Boolean
        Dim resultContains As Boolean = False

        resultContains = m_UniqueId_Table.ContainsKey(pUniqueId)

        Return resultContains
    End Function

    ''' <summary>
    ''' As in the HVAC table, an entry whose id is already present is dropped without notice.
    ''' </summary>
    Public Sub AddEntry(ByRef pEntry As clsUniqueId_RepairTable_DHW_Entry)
        If (Not ContainsEntryForUniqueID(pEntry.UniqueId)) Then
            m_UniqueId_Table.Add(pEntry.UniqueId, pEntry)
            m_UniqueId_List.Add(pEntry)
        End If
    End Sub

    ''' <summary>
    ''' Example: DHW objects with UniqueID 3, 5, 3 give Count 2, with Item(0) holding two objects
    ''' and Item(1) holding one.
    ''' </summary>
    Public Sub AddEntryDHW(pDHW As clsDHWType)
        If (Not (pDHW Is Nothing)) Then
            Dim uniqueId As Integer = pDHW.UniqueID
            Dim entry As clsUniqueId_RepairTable_DHW_Entry = Nothing
            If (Not ContainsEntryForUniqueID(uniqueId)) Then
                entry = New clsUniqueId_RepairTable_DHW_Entry(uniqueId)
                m_UniqueId_Table.Add(uniqueId, entry)
                m_UniqueId_List.Add(entry)
            Else
                entry = DirectCast(m_UniqueId_Table(uniqueId), clsUniqueId_RepairTable_DHW_Entry)
            End If ' (Not (ContainsEntryForUniqueID(uniqueId))
            entry.Add(pDHW)
        End If

    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_UniqueId_List.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(pIndex As Integer) As clsUniqueId_RepairTable_DHW_Entry
        Get
            Dim resultEntry As clsUniqueId_RepairTable_DHW_Entry = Nothing
            If ((pIndex >= 0) And (pIndex < m_UniqueId_List.Count)) Then
                resultEntry = DirectCast(m_UniqueId_List(pIndex), clsUniqueId_RepairTable_DHW_Entry)
            End If

            Return resultEntry
        End Get
    End Property
End Class

'set of DHW entries referring to one uniqueId
Friend Class clsUniqueId_RepairTable_DHW_Entry
    ''' <summary>
    ''' Fixed at construction; objects added later through Add are not checked against it.
    ''' </summary>
    Private m_UniqueId As Integer = 0
    Private m_List As New ArrayList()    'items of type clsDHWType

    Public ReadOnly Property UniqueId() As Integer
        Get
            Return m_UniqueId
        End Get
    End Property

    Public Sub New(pUniqueId As Integer)
        Me.m_UniqueId = pUniqueId
    End Sub

    Public Sub Add(ByRef pDHW As clsDHWType)
        m_List.Add(pDHW)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return m_List.Count
        End Get
    End Property

    ''' <summary>
    ''' Same bounds rule as the HVAC entry: reads out of range give Nothing and writes out of range
    ''' are ignored.
    ''' </summary>
    Default Public Property Item(pIndex As Integer) As clsDHWType
        Get
            Dim resultDHW As clsDHWType = Nothing
            If ((pIndex >= 0) And (pIndex < m_List.Count)) Then
                resultDHW = DirectCast(m_List(pIndex), clsDHWType)
            End If

            Return resultDHW
        End Get
        Set(value As clsDHWType)
            If ((pIndex >= 0) And (pIndex < m_List.Count)) Then
                m_List(pIndex) = value
            End If
        End Set
    End Property
End Class
