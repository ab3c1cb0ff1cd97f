''' <summary>
''' This class is used to keep the result when Constuction or Glass Type editor is started
''' Each instance represents a used glass type or construction in a specific zone and surface
''' </summary>
Public Class clsConstructionGlassTypeLogInfoSurfaceEntry
    ''' <summary>
    ''' The kind of problem this entry records. Every constructor sets it except the opening
    ''' constructor when the opening is neither a window nor a door; in that case it keeps the
    ''' enum's default value.
    ''' </summary>
    Private m_EntryKind As eConstructionGlassTypeLogInfoSurfaceEntryKind
    ''' <summary>
    ''' Only the opening constructor sets this, so entries built by the other three constructors
    ''' return Nothing from Opening.
    ''' </summary>
    Private m_Opening As clsOpening
    Private m_WindowDoorNumber As Integer
    ''' <summary>
    ''' UNDEFINED and the -1 and empty-string values below mean "not given". Each constructor
    ''' overwrites only the fields its own arguments cover.
    ''' </summary>
    Private m_SurfaceOrSurfacePart As eConstructionGlassTypeLogInfoSurfaceOrSurfacePart = eConstructionGlassTypeLogInfoSurfaceOrSurfacePart.UNDEFINED
    Private m_SurfacePartNumber As Integer = -1
    Private m_SurfaceSameSpaceName As String = ""
    Private m_SurfaceSameSpaceIndex As Integer = -1

    ''' <summary>
    ''' Builds an entry for a window or door and picks the kind from the opening type: a window
    ''' gives GlassTypeNotExistingOpening and a door gives DoorConstructionNotExistingOpening.
    ''' pOpening must not be Nothing, because its OpeningType is read to choose the kind.
    ''' </summary>
    Public Sub New(ByVal pOpening As clsOpening, ByVal pWindowDoorNumber As Integer)

        m_Opening = pOpening

        If pOpening.OpeningType = clsOpening.eOpeningType.Window Then
            m_EntryKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.GlassTypeNotExistingOpening
        ElseIf pOpening.OpeningType = clsOpening.eOpeningType.Door Then
            m_EntryKind = eConstructionGlassTypeLogInfoSurfaceEntryKind.DoorConstructionNotExistingOpening
            m_Opening = pOpening
        End If

        m_Opening = pOpening
        m_WindowDoorNumber = pWindowDoorNumber
        ' An opening entry carries no surface part or same-space data, so these fields keep their
        ' "not given" values.
        m_SurfaceOrSurfacePart = eConstructionGlassTypeLogInfoSurfaceOrSurfacePart.UNDEFINED
        m_SurfacePartNumber = -1
        m_SurfaceSameSpaceName = ""
        m_SurfaceSameSpaceIndex = -1

    End Sub

    ''' <summary>
    ''' Builds an entry that records only its kind. The opening, number, part and same-space fields
    ''' keep their "not given" values. The override entries and the one-argument
    ''' AddEntryConstructionNotExisting use this constructor.
    ''' </summary>
    Public Sub New(ByVal pEntryKind As eConstructionGlassTypeLogInfoSurfaceEntryKind)

        m_EntryKind = pEntryKind
        m_SurfaceOrSurfacePart = eConstructionGlassTypeLogInfoSurfaceOrSurfacePart.UNDEFINED
        m_SurfacePartNumber = -1
        m_SurfaceSameSpaceName = ""
        m_SurfaceSameSpaceIndex = -1

    End Sub

    ''' <summary>
    ''' Builds an entry that says whether a whole surface or one of its parts is affected, and which
    ''' part number. The same-space fields keep their "not given" values.
    ''' </summary>
    Public Sub New(ByVal pEntryKind As eConstructionGlassTypeLogInfoSurfaceEntryKind, ByVal pSurfaceOrSurfacePart As eConstructionGlassTypeLogInfoSurfaceOrSurfacePart, ByVal pSurfacePartNumber As Integer)

        m_EntryKind = pEntryKind
        m_SurfaceOrSurfacePart = pSurfaceOrSurfacePart
        m_SurfacePartNumber = pSurfacePartNumber
        m_SurfaceSameSpaceName = ""
        m_SurfaceSameSpaceIndex = -1

    End Sub

    ''' <summary>
    ''' Builds an entry tied to a surface in the same space, given by index and then name; note that
    ''' the index comes before the name. SurfacePartNumber is not assigned here and stays -1 from
    ''' its initializer.
    ''' </summary>
    Public Sub New(ByVal pEntryKind As eConstructionGlassTypeLogInfoSurfaceEntryKind, ByVal pSurfaceOrSurfacePart As eConstructionGlassTypeLogInfoSurfaceOrSurfacePart, ByVal pSurfaceSameSpaceIndex As Integer, ByVal pSurfaceSameSpaceName As String)

        m_EntryKind = pEntryKind
        m_SurfaceOrSurfacePart = pSurfaceOrSurfacePart
        m_SurfaceSameSpaceName = pSurfaceSameSpaceName
        m_SurfaceSameSpaceIndex = pSurfaceSameSpaceIndex

    End Sub

    Public ReadOnly Property EntryKind() As eConstructionGlassTypeLogInfoSurfaceEntryKind
        Get
            Return m_EntryKind
        End Get
    End Property

    Public ReadOnly Property Opening() As clsOpening
        Get
            Return m_Opening
        End Get
    End Property

    Public ReadOnly Property WindowDoorNumber() As Integer
        Get
            Return m_WindowDoorNumber
        End Get
    End Property

    Public ReadOnly Property SurfaceOrSurfacePart() As eConstructionGlassTypeLogInfoSurfaceOrSurfacePart
        Get
            Return m_SurfaceOrSurfacePart
        End Get
    End Property

    ''' <summary>
    ''' -1 unless the entry came from the three-argument constructor.
    ''' </summary>
    Public ReadOnly Property SurfacePartNumber() As Integer
        Get
            Return m_SurfacePartNumber
        End Get
    End Property

    Public ReadOnly Property SurfaceSameSpaceName() As String
        Get
            Return m_SurfaceSameSpaceName
        End Get
    End Property

    ''' <summary>
    ''' -1 unless the entry came from the four-argument constructor.
    ''' </summary>
    Public ReadOnly Property SurfaceSameSpaceIndex() As Integer
        Get
            Return m_SurfaceSameSpaceIndex
        End Get
    End Property

End Class

''' <summary>
''' This class is used to keep the result when Constuction or Glass Type editor is started
''' Each instance represents a used glass type or construction in a specific surface
''' </summary>
Public Class clsConstructionGlassTypeLogInfoSurface
    ''' <summary>
    ''' The surface, its face and its index are fixed at construction. The zone log uses the index
    ''' as this object's lookup key.
    ''' </summary>
    Private m_Face As clsFace
    Private m_Surface As clsSurface
    Private m_SurfaceIndex As Integer

    ''' <summary>
    ''' Holds entries in the order they were added. Nothing checks for duplicates, so calling an Add
    ''' method twice with the same data stores two entries.
    ''' </summary>
    Private m_EntryList As New ArrayList

    Public Sub New(ByVal pSurface As clsSurface, ByVal pFace As clsFace, ByVal pSurfaceIndex As Integer)

        m_Surface = pSurface
        m_Face = pFace
        m_SurfaceIndex = pSurfaceIndex

    End Sub

    ''' <summary>
    ''' Each AddEntry method builds one entry through the matching entry constructor and appends it.
    ''' This method and the next one record a missing override that has no opening or part data.
    ''' </summary>
    Public Sub AddEntryTSCTypeOverrideNotExisting()

        Dim theSurfaceEntry As New clsConstructionGlassTypeLogInfoSurfaceEntry(eConstructionGlassTypeLogInfoSurfaceEntryKind.TSCTypeNotExistingOverride)
        m_EntryList.Add(theSurfaceEntry)

    End Sub

    Public Sub AddEntryGlassTypeOverideNotExisting()

        Dim theSurfaceEntry As New clsConstructionGlassTypeLogInfoSurfaceEntry(eConstructionGlassTypeLogInfoSurfaceEntryKind.GlassTypeNotExistingOverride)
        m_EntryList.Add(theSurfaceEntry)

    End Sub

    ''' <summary>
    ''' The entry constructor picks the kind from the opening's type, so the caller passes no kind
    ''' here.
    ''' </summary>
    Public Sub AddEntryGlassDoorNotExisting(ByVal pOpening As clsOpening, ByVal pWindowDoorNumber As Integer)

        Dim theSurfaceEntry As New clsConstructionGlassTypeLogInfoSurfaceEntry(pOpening, pWindowDoorNumber)
        m_EntryList.Add(theSurfaceEntry)

    End Sub

    ''' <summary>
    ''' The three AddEntryConstructionNotExisting overloads take the kind from the caller. They map
    ''' one-to-one onto the kind-only, part and same-space entry constructors.
    ''' </summary>
    Public Sub AddEntryConstructionNotExisting(ByVal pInfoKind As eConstructionGlassTypeLogInfoSurfaceEntryKind)

        Dim theSurfaceEntry As New clsConstructionGlassTypeLogInfoSurfaceEntry(pInfoKind)
        m_EntryList.Add(theSurfaceEntry)

    End Sub

    Public Sub AddEntryConstructionNotExisting(ByVal pInfoKind As eConstructionGlassTypeLogInfoSurfaceEntryKind, ByVal pSurfaceOrSurfacePart As eConstructionGlassTypeLogInfoSurfaceOrSurfacePart, ByVal pSurfacePartNumber As Integer)

        Dim theSurfaceEntry As New clsConstructionGlassTypeLogInfoSurfaceEntry(pInfoKind, pSurfaceOrSurfacePart, pSurfacePartNumber)
        m_EntryList.Add(theSurfaceEntry)

    End Sub

    Public Sub AddEntryConstructionNotExisting(ByVal pInfoKind As eConstructionGlassTypeLogInfoSurfaceEntryKind, ByVal pSurfaceOrSurfacePart As eConstructionGlassTypeLogInfoSurfaceOrSurfacePart, ByVal pSurfaceSameSpaceIndex As Integer, ByVal pSurfaceSameSpaceName As String)

        Dim theSurfaceEntry As New clsConstructionGlassTypeLogInfoSurfaceEntry(pInfoKind, pSurfaceOrSurfacePart, pSurfaceSameSpaceIndex, pSurfaceSameSpaceName)
        m_EntryList.Add(theSurfaceEntry)

    End Sub

    Public ReadOnly Property EntryCount() As Integer
        Get
            Return m_EntryList.Count
        End Get
    End Property

    ''' <summary>
    ''' An index outside 0 to EntryCount - 1 returns Nothing instead of throwing. With three
    ''' entries, both -1 and 3 give Nothing, so callers should check the result or loop only up to
    ''' EntryCount.
    ''' </summary>
    Default Public ReadOnly Property Entry(ByVal pIndex As Integer) As clsConstructionGlassTypeLogInfoSurfaceEntry
        Get
            Dim theSurfaceEntry As clsConstructionGlassTypeLogInfoSurfaceEntry = Nothing

            If pIndex >= 0 And pIndex < m_EntryList.Count Then
                theSurfaceEntry = CType(m_EntryList(pIndex), clsConstructionGlassTypeLogInfoSurfaceEntry)
            End If

            Return theSurfaceEntry
        End Get
    End Property

    Public ReadOnly Property Surface() As clsSurface
        Get
            Return m_Surface
        End Get
    End Property

    Public ReadOnly Property Face() As clsFace
        Get
            Return m_Face
        End Get
    End Property

    Public ReadOnly Property SurfaceIndex() As Integer
        Get
            Return m_SurfaceIndex
        End Get
    End Property

End Class

''' <summary>
''' This class is used to keep the result when Construction or Glass Type editor is started
''' Each instance represents a used glass type or construction in a specific zone
''' </summary>
Public Class clsConstructionGlassTypeLogInfoZone
    Private m_Layer As clsLayer
    Private m_Zone As clsZone

    ''' <summary>
    ''' The table finds a surface log by its surface index, and the list keeps the logs in
    ''' first-added order for indexed reading. Both are updated together, so they always hold the
    ''' same objects.
    ''' </summary>
    Private m_SurfaceTable As New Hashtable
    Private m_SurfaceList As New ArrayList

    Public Sub New(ByVal pLayer As clsLayer, ByVal pZone As clsZone)

        m_Layer = pLayer
        m_Zone = pZone

    End Sub

    ''' <summary>
    ''' Returns the log stored for pSurfaceIndex, creating it on the first request. The index alone
    ''' is the key: after a call with surface A and index 5, a later call with surface B and index 5
    ''' returns the log holding surface A and ignores pSurface and pFace.
    ''' </summary>
    Public Function AddNewOrGetExistingSurfaceInfo(ByVal pSurface As clsSurface, ByVal pFace As clsFace, ByVal pSurfaceIndex As Integer) As clsConstructionGlassTypeLogInfoSurface

        Dim theConstructionGlassTypeLogInfoSurface As clsConstructionGlassTypeLogInfoSurface

        If Not m_SurfaceTable.ContainsKey(pSurfaceIndex) Then
            theConstructionGlassTypeLogInfoSurface = New clsConstructionGlassTypeLogInfoSurface(pSurface, pFace, pSurfaceIndex)
            m_SurfaceTable.Add(pSurfaceIndex, theConstructionGlassTypeLogInfoSurface)
            m_SurfaceList.Add(theConstructionGlassTypeLogInfoSurface)
        Else
            theConstructionGlassTypeLogInfoSurface = CType(m_SurfaceTable(pSurfaceIndex), clsConstructionGlassTypeLogInfoSurface)
        End If

        Return theConstructionGlassTypeLogInfoSurface

    End Function

    Public ReadOnly Property SurfaceEntryCount() As Integer
        Get
            ' This counts distinct surface indexes, because a repeated index reuses the existing
            ' log.
            Return m_SurfaceList.Count
        End Get
    End Property

    Default Public ReadOnly Property SurfaceEntry(ByVal pIndex As Integer) As clsConstructionGlassTypeLogInfoSurface
        Get
            Dim theSurface As clsConstructionGlassTypeLogInfoSurface = Nothing

            If pIndex >= 0 And pIndex < m_SurfaceList.Count Then
                theSurface = CType(m_SurfaceList(pIndex), clsConstructionGlassTypeLogInfoSurface)
            End If

            Return theSurface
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

End Class

''' <summary>
''' This class is used to keep the result when Construction or Glass Type editor is started
''' Each instance represents a used glass type or construction
''' </summary>
Public Class clsConstructionGlassTypeLogInfo

    Private m_ConstructionGlassTypeName As String = ""
    ''' <summary>
    ''' The name and kind are set once by the constructor; GlassType is only the value the field
    ''' holds before the constructor body runs.
    ''' </summary>
    Private m_InfoKind As eRepairConstructionGlassTypeInfoKind = eRepairConstructionGlassTypeInfoKind.GlassType

    ''' <summary>
    ''' Works like the zone log's pair of collections: the table finds a zone log by its zone
    ''' object, using that object's Equals and GetHashCode, and the list keeps first-added order.
    ''' </summary>
    Private m_ZoneTable As New Hashtable
    Private m_ZoneList As New ArrayList

    ''' <summary>
    ''' Neither flag is read or set inside this class. Callers set them, and they start as False.
    ''' </summary>
    Public Property UsedForGlobalWindowsGlassTypeAbsolutePercentageChange As Boolean = False
    Public Property UsedForGlobalWindowsGlassTypeSetGlazingAndWindowSettings As Boolean = False

    Public Sub New(ByVal pConstructionGlassTypeName As String, ByVal pInfoKind As eRepairConstructionGlassTypeInfoKind)
        m_ConstructionGlassTypeName = pConstructionGlassTypeName
        m_InfoKind = pInfoKind
    End Sub

    ''' <summary>
    ''' Returns the log for pZone, creating it on first use. The zone alone is the key, so a later
    ''' call for the same zone with another layer returns the log that still holds the first layer.
    ''' </summary>
    Public Function AddNewOrGetExistingZoneInfo(ByVal pLayer As clsLayer, ByVal pZone As clsZone) As clsConstructionGlassTypeLogInfoZone

        Dim theZoneInfo As clsConstructionGlassTypeLogInfoZone

        If Not m_ZoneTable.ContainsKey(pZone) Then
            theZoneInfo = New clsConstructionGlassTypeLogInfoZone(pLayer, pZone)
            m_ZoneTable.Add(pZone, theZoneInfo)
            m_ZoneList.Add(theZoneInfo)
        Else
            theZoneInfo = CType(m_ZoneTable(pZone), clsConstructionGlassTypeLogInfoZone)
        End If

        Return theZoneInfo

    End Function

    Public ReadOnly Property ZoneEntryCount() As Integer
        Get
            Return m_ZoneList.Count
        End Get
    End Property

    Default Public ReadOnly Property ZoneEntry(ByVal pIndex As Integer) As clsConstructionGlassTypeLogInfoZone
        Get
            Dim theZone As clsConstructionGlassTypeLogInfoZone = Nothing

            If pIndex >= 0 And pIndex < m_ZoneList.Count Then
                theZone = CType(m_ZoneList(pIndex), clsConstructionGlassTypeLogInfoZone)
            End If

            Return theZone
        End Get
    End Property

    Public ReadOnly Property ConstructionGlassTypeName() As String
        Get
            Return m_ConstructionGlassTypeName
        End Get
    End Property

    Public ReadOnly Property InfoKind() As eRepairConstructionGlassTypeInfoKind
        Get
            Return m_InfoKind
        End Get
    End Property

End Class
