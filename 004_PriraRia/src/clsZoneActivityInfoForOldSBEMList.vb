' Builds a fixed in-memory catalogue of zone activities for one chosen SBEM version, where each
' entry pairs an activity number with a building type text and an activity text, and answers
' lookups against it. The constructor runs one of the two loading routines. That routine feeds
' every entry through Add into an ArrayList, read by position, and a Hashtable keyed by number,
' read by number. The constructor then calls FillDataSet to copy the list into a one-table
' DataSet. That order matters because FillDataSet fills rows only when it first creates the
' DataSet. IsActivityDefined filters that table, and Dispose releases it, after which the
' table-backed members stop working.
Imports System.Data
''' <summary>
''' The three stores stay in step because they are filled through the private Add during
''' construction and no public member here changes them. Positional access, number lookup and the
''' three-field table query therefore all describe the same entries, in the order the loading
''' routine added them.
''' </summary>
Public Class clsZoneActivityInfoForOldSBEMList
    Implements IDisposable

#Region "Constants and Enums"
    ''' <summary>
    ''' Selects which catalogue the constructor loads. v35a gives 491 entries numbered from 1 to
    ''' 530, and v40c gives 290 entries numbered from 1000 to 1310. The ranges don't overlap, so a
    ''' number from one version is never found in an instance built for the other. A value cast into
    ''' this enum that is neither member matches no Case in the constructor, which leaves the list
    ''' empty and produces a table with no rows.
    ''' </summary>
    Public Enum eSBEMVersion
        v35a
        v40c
    End Enum
#End Region

#Region "Member Variables"
    ''' <summary>
    ''' Entries in the order Add received them. Count and the default Item property read from this,
    ''' so positions follow the sequence of Add calls in the loading routine, not the activity
    ''' numbers or building types.
    ''' </summary>
    Private m_List As New ArrayList
    ''' <summary>
    ''' Maps each activity number, boxed as an Integer, to the same entry object that m_List holds.
    ''' This gives lookup by number without scanning the list. Add and Clear always change this and
    ''' m_List together, so both hold the same entries.
    ''' </summary>
    Private m_HashTable As New Hashtable
    ''' <summary>
    ''' Created once by FillDataSet, holding one table that mirrors m_List. Dispose disposes it and
    ''' resets it to Nothing, and the DataSet property and IsActivityDefined both depend on it
    ''' afterwards.
    ''' </summary>
    Private m_DataSet As DataSet = Nothing
    ''' <summary>
    ''' The v35a starting value is overwritten by the constructor argument before anything reads it.
    ''' Only the constructor's Select Case uses it.
    ''' </summary>
    Private m_SBEMVersion As eSBEMVersion = eSBEMVersion.v35a
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Loads the requested catalogue, then mirrors it into the DataSet. If a loading routine
    ''' repeated an activity number, Add would throw from inside this constructor and no instance
    ''' would be returned. The numbers in both shown routines rise strictly from call to call, so
    ''' neither repeats one.
    ''' </summary>
    Public Sub New(ByVal pSBEMVersion As eSBEMVersion)
        m_SBEMVersion = pSBEMVersion
        ' Only one branch runs, so an instance never mixes numbers from both versions. Callers
        ' must know which version they built before using numbers: 14 is defined for v35a, and
        ' 1000 is defined for v40c.
        Select Case m_SBEMVersion
            Case eSBEMVersion.v35a
                InitForSBEM35a()
            Case eSBEMVersion.v40c
                InitForSBEMv40c()
        End Select
        ' This must follow the loading call. FillDataSet copies rows only when it creates the
        ' DataSet, so running it first would build an empty table that later calls never refill.
        FillDataSet()
    End Sub
#End Region

#Region "IDisposable Support"
    ''' <summary>
    ''' Set by the first Dispose call whatever the disposing flag is, so any later call skips the
    ''' cleanup block entirely.
    ''' </summary>
    Private disposedValue As Boolean = False
    ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The DataSet is released only when disposing is True, which is the path the public
        ' Dispose takes. The list and hashtable are left alone, so Count, Item, Contains and
        ' GetActivityInfo keep answering after disposal. However, the DataSet property then
        ' returns Nothing, and IsActivityDefined throws a NullReferenceException for any arguments
        ' that pass its guard.
        If Not Me.disposedValue Then
            If disposing Then
                If (m_DataSet IsNot Nothing) Then
                    m_DataSet.Dispose()
                End If
                ' Clearing the reference makes a repeated Dispose find nothing to dispose and lets
                ' the DataSet property report Nothing rather than a disposed object.
                m_DataSet = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Passing True routes into the branch that disposes the DataSet. SuppressFinalize then
        ' tells the garbage collector that no finalization is needed for this object.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

#Region "Support Methods"
    ''' <summary>
    ''' Empties both collections together so the number index and the positional list remain the
    ''' same set. The DataSet is not touched, so clearing after FillDataSet has run would leave the
    ''' table still showing the old entries.
    ''' </summary>
    Private Sub Clear()
        m_List.Clear()
        m_HashTable.Clear()
    End Sub

    ''' <summary>
    ''' Wraps the three values in a new entry and stores that one object in both collections. Only
    ''' the number is a key, so two entries may carry the same building type and activity text as
    ''' long as their numbers differ.
    ''' </summary>
    Private Sub Add(ByVal pActivityNumber As Integer, _
                    ByVal pBuildingType As String, _
                    ByVal pActivity As String)
        Dim lActivityInfo As New clsZoneActivityInfoForOldSBEM(pActivityNumber, _
                                                               pBuildingType, _
                                                               pActivity)
        ' The check happens before either collection changes, so a rejected number leaves both
        ' exactly as they were. Without it, the two stores could not be kept consistent on
        ' failure.
        If Not m_HashTable.ContainsKey(pActivityNumber) Then
            m_HashTable.Add(pActivityNumber, lActivityInfo)
            m_List.Add(lActivityInfo)
        Else
            ' A repeated number stops the loading routine and therefore the constructor. The
            ' message names the class and the parameter but not the offending number, so finding
            ' it means checking the Add calls for a repeat.
            Throw New Exception("clsZoneActivityInfoForOldSBEMList - DUPLICATE pActivityNumber")
        End If
    End Sub

    ''' <summary>
    ''' Follows the same uniqueness rule as the three-value overload, but stores the caller's entry
    ''' object itself, keyed by its ActivityNumber, instead of constructing a new one.
    ''' </summary>
    Private Sub Add(ByRef pActivityInfo As clsZoneActivityInfoForOldSBEM)
        If Not m_HashTable.ContainsKey(pActivityInfo.ActivityNumber) Then
            m_HashTable.Add(pActivityInfo.ActivityNumber, pActivityInfo)
            m_List.Add(pActivityInfo)
        Else
            Throw New Exception("clsZoneActivityInfoForOldSBEMList - DUPLICATE pActivityNumber")
        End If
    End Sub

    ''' <summary>
    ''' Answers from the hashtable by number alone, ignoring the text fields. Gaps in the numbering
    ''' report False. For example, in a v35a instance Contains(16) is False because the Retail block
    ''' stops at 15 and the next entry is 17.
    ''' </summary>
    Public Function Contains(ByVal pActivityNumber As Integer) As Boolean
        Dim lContains As Boolean = m_HashTable.ContainsKey(pActivityNumber)
        Contains = lContains
    End Function

    ''' <summary>
    ''' Returns the stored entry for the number, or Nothing when the number is absent, so callers
    ''' must test for Nothing before using the result. Checking through Contains first avoids
    ''' casting a missing item.
    ''' </summary>
    Public Function GetActivityInfo(ByVal pActivityNumber As Integer) As clsZoneActivityInfoForOldSBEM
        Dim lActivityInfo As clsZoneActivityInfoForOldSBEM = Nothing
        If (Me.Contains(pActivityNumber)) Then
            ' Hashtable holds values as Object, so the stored entry must be cast back to its class
            ' before it is returned.
            lActivityInfo = CType(m_HashTable.Item(pActivityNumber), clsZoneActivityInfoForOldSBEM)
        End If
        GetActivityInfo = lActivityInfo
    End Function
#End Region

#Region "Properties"
    ''' <summary>
    ''' Counts m_List, which matches the hashtable count because the two are only changed together:
    ''' 491 after loading v35a, and 290 after loading v40c.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = m_List.Count
        End Get
    End Property

    ''' <summary>
    ''' Indexes by position in insertion order, not by activity number. In a v35a instance, Item(15)
    ''' holds number 17 because 16 was never added, and Item(64) holds number 70. An index below
    ''' zero, or at or above Count, makes ArrayList throw ArgumentOutOfRangeException.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal pIdx As Integer) As clsZoneActivityInfoForOldSBEM
        Get
            Item = CType(m_List.Item(pIdx), clsZoneActivityInfoForOldSBEM)
        End Get
    End Property

    ''' <summary>
    ''' Hands out the internal DataSet itself, so any change a caller makes to its table is what
    ''' IsActivityDefined later filters. Such changes don't reach the list or hashtable. After
    ''' Dispose this returns Nothing.
    ''' </summary>
    Public ReadOnly Property DataSet() As DataSet
        Get
            DataSet = m_DataSet
        End Get
    End Property
#End Region

#Region "DataSet Setup"
    ''' <summary>
    ''' Copies the list into a table so IsActivityDefined can match number, building type and
    ''' activity in one filter expression. The work happens only while m_DataSet is Nothing, so a
    ''' second call does nothing, and entries added to the list afterwards would never appear in the
    ''' table.
    ''' </summary>
    Private Sub FillDataSet()

        Dim lActivityInfoForOldSBEM As clsZoneActivityInfoForOldSBEM
        Dim lPrimaryKeyCols(0) As DataColumn
        ' This guard is what makes the constructor's call order matter: once the DataSet exists,
        ' rows are never added again by this method.
        If (m_DataSet Is Nothing) Then
            m_DataSet = New DataSet("clsZoneActivityInfoForOldSBEMList")
            m_DataSet.Clear()
            ' The table name used here is the one IsActivityDefined looks up with Tables(...). If
            ' the two names differed, that lookup would get Nothing and the filter call would
            ' fail.
            With m_DataSet.Tables.Add("clsZoneActivityInfoForOldSBEMList")
                .Columns.Add("ActivityNumber", Type.GetType("System.Int32"))
                .Columns.Add("BuildingType", Type.GetType("System.String"))
                .Columns.Add("Activity", Type.GetType("System.String"))

                ' Making ActivityNumber the primary key means the table rejects a repeated number
                ' with a ConstraintException. It also guarantees that any filter fixing the number
                ' can match at most one row.
                lPrimaryKeyCols(0) = .Columns("ActivityNumber")
                .PrimaryKey = lPrimaryKeyCols

                Dim lIdx As Integer
                ' Reading through Me.Item puts the rows in the same order as the list. With an
                ' empty list the loop runs zero times, and the table exists with its columns but
                ' no rows.
                For lIdx = 0 To (Me.Count - 1)
                    lActivityInfoForOldSBEM = Me.Item(lIdx)
                    ' NewRow gives a row with this table's three columns. The row only becomes
                    ' part of the table, and is only checked against the key, when Rows.Add runs
                    ' below.
                    Dim lRow As DataRow = .NewRow
                    lRow.Item("ActivityNumber") = lActivityInfoForOldSBEM.ActivityNumber
                    lRow.Item("BuildingType") = lActivityInfoForOldSBEM.BuildingType
                    lRow.Item("Activity") = lActivityInfoForOldSBEM.Activity
                    .Rows.Add(lRow)
                Next

            End With
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when a single entry has this exact number together with this building type
    ''' and activity text. Example in a v35a instance: (14, "Retail", "Plant room") builds the
    ''' filter ActivityNumber = 14 AND BuildingType = 'Retail' AND Activity = 'Plant room', which
    ''' matches one row, so True. Passing (14, "Office", "Plant room") matches nothing and gives
    ''' False, even though an Office plant room exists, because that one is number 338.
    ''' </summary>
    Public Function IsActivityDefined(ByVal pActivityNumber As Integer, _
                                      ByVal sBuildingType As String, _
                                      ByVal sActivityType As String) As Boolean
        Dim bIsActivityDefined As Boolean = False
        ' Empty text, or a number of zero or less, returns False without touching the table. VB's
        ' string comparison treats Nothing as equal to "", so Nothing arguments are turned away
        ' here as well. The non-short-circuit And evaluates all three tests, none of which can
        ' throw.
        If ((sBuildingType <> "") And _
            (sActivityType <> "") And _
            (pActivityNumber > 0)) Then

            ' This lookup needs m_DataSet, so the method can only run its query on an instance
            ' that has not been disposed.
            Dim lDataTable As DataTable = m_DataSet.Tables("clsZoneActivityInfoForOldSBEMList")
            ' Each single quote in the text is doubled so it stays inside the quoted literal of
            ' the filter expression; for example, a value such as Men's room becomes 'Men''s
            ' room'. CStr of a positive Integer yields plain digits, so the number is inserted
            ' unquoted.
            Dim lSQL As String = "ActivityNumber = " & CStr(pActivityNumber) & " AND BuildingType = '" & Replace(sBuildingType, "'", "''") & "' AND Activity = '" & Replace(sActivityType, "'", "''") & "'"
            ' Select returns every row satisfying the expression. With the DataSet's default
            ' CaseSensitive setting of False, the string comparisons here ignore letter case.
            Dim lRows() As DataRow = lDataTable.Select(lSQL)
            ' Because ActivityNumber is the table's primary key, the array length here can only be
            ' 0 or 1.
            bIsActivityDefined = (lRows.Length > 0)
        End If
        IsActivityDefined = bIsActivityDefined
    End Function

#End Region

#Region "Initialisation data"
    ''' <summary>
    ''' Loads 491 entries numbered from 1 to 530, with 39 numbers skipped, such as 16, 26, 41, 63
    ''' and 67. Numbers rise strictly from each call to the next, so Add never rejects one here.
    ''' Numbers 1 to 69 are grouped by building type. From 70 to about 361, most runs hold one
    ''' activity across many building types, and from 367 on, entries follow no single grouping.
    ''' </summary>
    Private Sub InitForSBEM35a()
        ' Starting from empty collections means a second call would rebuild the list instead of
        ' meeting its own numbers again as duplicates. The DataSet would not be rebuilt by such a
        ' call.
        Clear()
        ' The Retail block holds numbers 1 to 15 with no gap, so these entries sit at Item indexes
        ' 0 to 14 and their positions equal their numbers minus one.
        Add(1, "Retail", "Cellular office")
        Add(2, "Retail", "Open plan office")
        Add(3, "Retail", "Storage area")
        Add(4, "Retail", "Circulation area (corridors and stairways) - non public")
        Add(5, "Retail", "Toilet")
        Add(6, "Retail", "Tea making")
        Add(7, "Retail", "Meeting room")
        Add(8, "Retail", "Food preparation area")
        Add(9, "Retail", "Eating/drinking area")
        Add(10, "Retail", "Sales area - general")
        Add(11, "Retail", "Sales area - chilled")
        Add(12, "Retail", "Storage area - chilled")
        Add(13, "Retail", "Display area")
        Add(14, "Retail", "Plant room")
        Add(15, "Retail", "Workshop - small scale")
        ' The Warehouse and storage block starts at index 15 because number 16 is absent. It ends
        ' at 28, skips 26, and holds 11 entries at indexes 15 to 25.
        Add(17, "Warehouse and storage", "Cellular office")
        Add(18, "Warehouse and storage", "Open plan office")
        Add(19, "Warehouse and storage", "Storage area")
        Add(20, "Warehouse and storage", "Circulation area (corridors and stairways)")
        Add(21, "Warehouse and storage", "Toilet")
        Add(22, "Warehouse and storage", "Tea making")
        Add(23, "Warehouse and storage", "Storage area - chilled")
        Add(24, "Warehouse and storage", "Plant room")
        Add(25, "Warehouse and storage", "Workshop - small scale")
        Add(27, "Warehouse and storage", "High density IT work space")
        Add(28, "Warehouse and storage", "IT equipment")
        ' Primary school runs from 29 to 43 without 41, giving 14 entries at indexes 26 to 39.
        Add(29, "Primary school", "Cellular office")
        Add(30, "Primary school", "Open plan office")
        Add(31, "Primary school", "Storage area")
        Add(32, "Primary school", "Circulation area (corridors and stairways)")
        Add(33, "Primary school", "Toilet")
        Add(34, "Primary school", "Tea making")
        Add(35, "Primary school", "Reception")
        Add(36, "Primary school", "Meeting room")
        Add(37, "Primary school", "Dry sports hall")
        Add(38, "Primary school", "Changing facilities")
        Add(39, "Primary school", "Swimming pool")
        Add(40, "Primary school", "Food preparation area")
        Add(42, "Primary school", "Eating/drinking area")
        Add(43, "Primary school", "Plant room")
        ' Further education universities covers 44 to 69 without 63 and 67, giving 24 entries at
        ' indexes 40 to 63. The next entry, number 70, therefore sits at index 64.
        Add(44, "Further education universities", "Bathroom")
        Add(45, "Further education universities", "Bedroom")
        Add(46, "Further education universities", "Cellular office")
        Add(47, "Further education universities", "Open plan office")
        Add(48, "Further education universities", "Storage area")
        Add(49, "Further education universities", "Circulation area (corridors and stairways)")
        Add(50, "Further education universities", "Toilet")
        Add(51, "Further education universities", "Tea making")
        Add(52, "Further education universities", "Reception")
        Add(53, "Further education universities", "Meeting room")
        Add(54, "Further education universities", "Dry sports hall")
        Add(55, "Further education universities", "Changing facilities")
        Add(56, "Further education universities", "Swimming pool")
        Add(57, "Further education universities", "Food preparation area")
        Add(58, "Further education universities", "Hall/lecture theatre/assembly area")
        Add(59, "Further education universities", "Laboratory")
        Add(60, "Further education universities", "Waiting room")
        Add(61, "Further education universities", "Consulting room")
        Add(62, "Further education universities", "Eating/drinking area")
        Add(64, "Further education universities", "Performance area (stage)")
        Add(65, "Further education universities", "Plant room")
        Add(66, "Further education universities", "Workshop - small scale")
        Add(68, "Further education universities", "High density IT work space")
        Add(69, "Further education universities", "IT equipment")
        ' From here the numbers run by activity. Each activity name is added for a series of
        ' building types in a recurring order that starts with Office and ends with Industrial
        ' process building. For example, cellular office runs from 70 to 91 and open plan office
        ' from 92 to 112. Numbers 74 and 75 are skipped in this first run.
        Add(70, "Office", "Cellular office")
        Add(71, "Secondary school", "Cellular office")
        Add(72, "Primary health care buildings", "Cellular office")
        Add(73, "Nursing residential homes and hostels", "Cellular office")
        Add(76, "Hotel", "Cellular office")
        Add(77, "Restaurant/public house", "Cellular office")
        Add(78, "Sports centre/leisure centre", "Cellular office")
        Add(79, "Sports ground arena", "Cellular office")
        Add(80, "Theatres/cinemas/music halls and auditoria", "Cellular office")
        Add(81, "Social clubs", "Cellular office")
        Add(82, "Community/day centre", "Cellular office")
        Add(83, "Libraries/museums/galleries", "Cellular office")
        Add(84, "Prisons", "Cellular office")
        Add(85, "Emergency services", "Cellular office")
        Add(86, "Crown and county courts", "Cellular office")
        Add(87, "Airport terminals", "Cellular office")
        Add(88, "Bus station/train station/seaport terminal", "Cellular office")
        Add(89, "Workshops/maintenance depot", "Cellular office")
        Add(90, "Telephone exchanges", "Cellular office")
        Add(91, "Industrial process building", "Cellular office")
        Add(92, "Office", "Open plan office")
        Add(93, "Secondary school", "Open plan office")
        Add(94, "Primary health care buildings", "Open plan office")
        Add(95, "Nursing residential homes and hostels", "Open plan office")
        ' Hospital's entry in the open plan run carries the text Offices. So IsActivityDefined(96,
        ' "Hospital", "Open plan office") is False, because the match needs the exact stored text
        ' rather than the wording its neighbours use.
        Add(96, "Hospital", "Offices")
        Add(97, "Hotel", "Open plan office")
        Add(98, "Restaurant/public house", "Open plan office")
        Add(99, "Sports centre/leisure centre", "Open plan office")
        Add(100, "Sports ground arena", "Open plan office")
        Add(101, "Theatres/cinemas/music halls and auditoria", "Open plan office")
        Add(102, "Social clubs", "Open plan office")
        Add(103, "Community/day centre", "Open plan office")
        Add(104, "Libraries/museums/galleries", "Open plan office")
        Add(105, "Prisons", "Open plan office")
        Add(106, "Emergency services", "Open plan office")
        Add(107, "Crown and county courts", "Open plan office")
        Add(108, "Airport terminals", "Open plan office")
        Add(109, "Bus station/train station/seaport terminal", "Open plan office")
        Add(110, "Workshops/maintenance depot", "Open plan office")
        Add(111, "Telephone exchanges", "Open plan office")
        Add(112, "Industrial process building", "Open plan office")
        Add(113, "Office", "Storage area")
        Add(114, "Secondary school", "Storage area")
        Add(115, "Primary health care buildings", "Storage area")
        Add(116, "Nursing residential homes and hostels", "Storage area")
        Add(117, "Hospital", "Storage area")
        Add(118, "Hotel", "Storage area")
        Add(119, "Restaurant/public house", "Storage area")
        Add(120, "Sports centre/leisure centre", "Storage area")
        Add(121, "Sports ground arena", "Storage area")
        Add(122, "Theatres/cinemas/music halls and auditoria", "Storage area")
        Add(123, "Social clubs", "Storage area")
        Add(124, "Community/day centre", "Storage area")
        Add(125, "Libraries/museums/galleries", "Storage area")
        Add(126, "Prisons", "Storage area")
        Add(127, "Emergency services", "Storage area")
        Add(128, "Crown and county courts", "Storage area")
        Add(129, "Airport terminals", "Storage area")
        Add(130, "Bus station/train station/seaport terminal", "Storage area")
        Add(131, "Workshops/maintenance depot", "Storage area")
        Add(132, "Telephone exchanges", "Storage area")
        Add(133, "Industrial process building", "Storage area")
        Add(134, "Office", "Circulation area (corridors and stairways)")
        Add(135, "Secondary school", "Circulation area (corridors and stairways)")
        Add(136, "Primary health care buildings", "Circulation area (corridors and stairways)")
        Add(137, "Nursing residential homes and hostels", "Circulation area (corridors and stairways)")
        ' The circulation wording varies between building types. Number 4 and this entry carry
        ' different suffixes from the plain form used by most others. IsActivityDefined compares
        ' the whole string, so callers must pass the suffix exactly as stored for that number.
        Add(138, "Hospital", "Circulation area (corridors and stairways) - non-public/restricted")
        Add(139, "Hotel", "Circulation area (corridors and stairways)")
        Add(140, "Restaurant/public house", "Circulation area (corridors and stairways)")
        Add(141, "Sports centre/leisure centre", "Circulation area (corridors and stairways)")
        Add(142, "Sports ground arena", "Circulation area (corridors and stairways)")
        Add(143, "Theatres/cinemas/music halls and auditoria", "Circulation area (corridors and stairways)")
        Add(144, "Social clubs", "Circulation area (corridors and stairways)")
        Add(145, "Community/day centre", "Circulation area (corridors and stairways)")
        Add(146, "Libraries/museums/galleries", "Circulation area (corridors and stairways) - non public")
        Add(147, "Prisons", "Circulation area (corridors and stairways)")
        Add(148, "Emergency services", "Circulation area (corridors and stairways)")
        Add(149, "Crown and county courts", "Circulation area (corridors and stairways)")
        Add(150, "Airport terminals", "Circulation area (corridors and stairways) - non public")
        Add(151, "Bus station/train station/seaport terminal", "Circulation area (corridors and stairways)")
        Add(152, "Workshops/maintenance depot", "Circulation area (corridors and stairways)")
        Add(153, "Telephone exchanges", "Circulation area (corridors and stairways)")
        Add(154, "Industrial process building", "Circulation area (corridors and stairways)")
        Add(155, "Office", "Toilet")
        Add(156, "Secondary school", "Toilet")
        Add(157, "Primary health care buildings", "Toilet")
        Add(158, "Nursing residential homes and hostels", "Toilet")
        Add(159, "Hospital", "Toilet")
        Add(160, "Hotel", "Toilet")
        Add(161, "Restaurant/public house", "Toilet")
        Add(162, "Sports centre/leisure centre", "Toilet")
        Add(163, "Sports ground arena", "Toilet")
        Add(164, "Theatres/cinemas/music halls and auditoria", "Toilet")
        Add(165, "Social clubs", "Toilet")
        Add(166, "Community/day centre", "Toilet")
        Add(167, "Libraries/museums/galleries", "Toilet")
        Add(168, "Prisons", "Toilet")
        Add(169, "Emergency services", "Toilet")
        Add(170, "Crown and county courts", "Toilet")
        Add(171, "Airport terminals", "Toilet")
        Add(172, "Bus station/train station/seaport terminal", "Toilet")
        Add(173, "Workshops/maintenance depot", "Toilet")
        Add(174, "Telephone exchanges", "Toilet")
        Add(175, "Industrial process building", "Toilet")
        Add(176, "Office", "Tea making")
        Add(177, "Secondary school", "Tea making")
        Add(178, "Primary health care buildings", "Tea making")
        Add(179, "Nursing residential homes and hostels", "Tea making")
        Add(180, "Hospital", "Tea making")
        Add(181, "Hotel", "Tea making")
        Add(182, "Restaurant/public house", "Tea making")
        Add(183, "Sports centre/leisure centre", "Tea making")
        Add(184, "Sports ground arena", "Tea making")
        ' Number 185 is skipped, so Theatres/cinemas/music halls and auditoria tea making is 186.
        ' Contains(185) is False in a v35a instance.
        Add(186, "Theatres/cinemas/music halls and auditoria", "Tea making")
        Add(187, "Social clubs", "Tea making")
        Add(188, "Community/day centre", "Tea making")
        Add(189, "Libraries/museums/galleries", "Tea making")
        Add(190, "Prisons", "Tea making")
        Add(191, "Emergency services", "Tea making")
        Add(192, "Crown and county courts", "Tea making")
        Add(193, "Airport terminals", "Tea making")
        Add(194, "Bus station/train station/seaport terminal", "Tea making")
        Add(195, "Workshops/maintenance depot", "Tea making")
        Add(196, "Telephone exchanges", "Tea making")
        Add(197, "Industrial process building", "Tea making")
        Add(198, "Office", "Reception")
        Add(199, "Secondary school", "Reception")
        Add(200, "Primary health care buildings", "Reception")
        Add(201, "Nursing residential homes and hostels", "Reception")
        Add(202, "Hospital", "Reception")
        Add(203, "Hotel", "Reception")
        Add(204, "Sports centre/leisure centre", "Reception")
        Add(205, "Theatres/cinemas/music halls and auditoria", "Reception")
        Add(206, "Social clubs", "Reception")
        Add(207, "Community/day centre", "Reception")
        Add(208, "Libraries/museums/galleries", "Reception")
        Add(209, "Prisons", "Reception")
        Add(210, "Emergency services", "Reception")
        Add(211, "Crown and county courts", "Reception")
        Add(212, "Airport terminals", "Reception")
        Add(213, "Bus station/train station/seaport terminal", "Reception")
        Add(214, "Telephone exchanges", "Reception")
        Add(215, "Industrial process building", "Reception")
        Add(216, "Office", "Meeting room")
        Add(217, "Secondary school", "Meeting room")
        Add(218, "Hospital", "Meeting room")
        Add(219, "Hotel", "Meeting room")
        Add(220, "Sports centre/leisure centre", "Meeting room")
        Add(221, "Theatres/cinemas/music halls and auditoria", "Meeting room")
        Add(222, "Social clubs", "Meeting room")
        Add(223, "Community/day centre", "Meeting room")
        Add(224, "Libraries/museums/galleries", "Meeting room")
        Add(225, "Prisons", "Meeting room")
        Add(226, "Emergency services", "Meeting room")
        Add(227, "Crown and county courts", "Meeting room")
        Add(228, "Airport terminals", "Meeting room")
        Add(229, "Bus station/train station/seaport terminal", "Meeting room")
        Add(230, "Industrial process building", "Meeting room")
        Add(231, "Secondary school", "Dry sports hall")
        Add(232, "Hotel", "Dry sports hall")
        Add(233, "Sports centre/leisure centre", "Dry sports hall")
        Add(234, "Sports ground arena", "Dry sports hall")
        Add(235, "Social clubs", "Dry sports hall")
        Add(236, "Community/day centre", "Dry sports hall")
        Add(237, "Prisons", "Dry sports hall")
        Add(238, "Secondary school", "Changing facilities")
        Add(239, "Hospital", "Changing facilities")
        Add(240, "Hotel", "Changing facilities")
        Add(241, "Sports centre/leisure centre", "Changing facilities")
        Add(242, "Sports ground arena", "Changing facilities")
        Add(243, "Prisons", "Changing facilities")
        Add(244, "Emergency services", "Changing facilities")
        Add(245, "Secondary school", "Swimming pool")
        Add(246, "Hospital", "Hydrotherapy pool hall")
        Add(247, "Hotel", "Swimming pool")
        Add(248, "Sports centre/leisure centre", "Swimming pool")
        Add(249, "Secondary school", "Food preparation area")
        Add(250, "Hospital", "Food preparation area")
        Add(251, "Hotel", "Food preparation area")
        Add(252, "Restaurant/public house", "Food preparation area")
        Add(253, "Sports centre/leisure centre", "Food preparation area")
        Add(254, "Sports ground arena", "Food preparation area")
        Add(255, "Theatres/cinemas/music halls and auditoria", "Food preparation area")
        Add(256, "Social clubs", "Food preparation area")
        Add(257, "Community/day centre", "Food preparation area")
        Add(258, "Libraries/museums/galleries", "Food preparation area")
        Add(259, "Emergency services", "Food preparation area")
        Add(260, "Crown and county courts", "Food preparation area")
        Add(261, "Bus station/train station/seaport terminal", "Food preparation area")
        Add(262, "Industrial process building", "Food preparation area")
        ' This hall and assembly run skips 265, 266, 270, 271 and 276 to 281. Those numbers return
        ' False from Contains and Nothing from GetActivityInfo.
        Add(263, "Secondary school", "Hall/lecture theatre/assembly area")
        Add(264, "Hospital", "Hall/lecture theatre/assembly area")
        Add(267, "Sports centre/leisure centre", "Hall/lecture theatre/assembly area")
        Add(268, "Sports ground arena", "Hall/lecture theatre/assembly area")
        Add(269, "Theatres/cinemas/music halls and auditoria", "Hall/lecture theatre/assembly area")
        Add(272, "Libraries/museums/galleries", "Hall/lecture theatre/assembly area")
        Add(273, "Prisons", "Hall/lecture theatre/assembly area")
        ' Lookups rely only on the stored number and text. Here an Emergency services dry sports
        ' hall entry sits inside the hall and assembly run, and it is found exactly like any other
        ' entry.
        Add(274, "Emergency services", "Dry sports hall")
        Add(275, "Crown and county courts", "Hall/lecture theatre/assembly area")
        Add(282, "Secondary school", "Laboratory")
        Add(283, "Hospital", "Laboratory")
        Add(284, "Libraries/museums/galleries", "Laboratory")
        Add(285, "Industrial process building", "Laboratory")
        Add(286, "Primary health care buildings", "Waiting room")
        Add(287, "Hospital", "Waiting room")
        Add(288, "Community/day centre", "Waiting room")
        Add(289, "Prisons", "Waiting room")
        Add(290, "Airport terminals", "Waiting room")
        Add(291, "Bus station/train station/seaport terminal", "Waiting room")
        Add(292, "Primary health care buildings", "Consulting room")
        Add(293, "Hospital", "Consulting/treatment areas")
        Add(294, "Community/day centre", "Consulting room")
        Add(295, "Prisons", "Consulting room")
        Add(296, "Hospital", "Operating theatre")
        Add(297, "Hospital", "Patient accommodation (wards)")
        Add(298, "Nursing residential homes and hostels", "Bathroom")
        Add(299, "Hospital", "Bathroom")
        Add(300, "Hotel", "Bathroom")
        Add(302, "Prisons", "Bathroom")
        Add(303, "Emergency services", "Bathroom")
        Add(304, "Nursing residential homes and hostels", "Bedroom")
        Add(305, "Hospital", "Bedroom")
        Add(306, "Hotel", "Bedroom")
        Add(308, "Secondary school", "Eating/drinking area")
        Add(309, "Nursing residential homes and hostels", "Eating/drinking area")
        Add(310, "Hospital", "Eating/drinking area")
        Add(311, "Hotel", "Eating/drinking area")
        Add(312, "Restaurant/public house", "Eating/drinking area")
        Add(313, "Sports centre/leisure centre", "Eating/drinking area")
        Add(314, "Sports ground arena", "Eating/drinking area")
        Add(315, "Theatres/cinemas/music halls and auditoria", "Eating/drinking area")
        Add(316, "Social clubs", "Eating/drinking area")
        Add(317, "Community/day centre", "Eating/drinking area")
        Add(318, "Libraries/museums/galleries", "Eating/drinking area")
        Add(319, "Prisons", "Eating/drinking area")
        Add(320, "Emergency services", "Eating/drinking area")
        Add(321, "Crown and county courts", "Eating/drinking area")
        Add(322, "Airport terminals", "Eating/drinking area")
        Add(323, "Bus station/train station/seaport terminal", "Eating/drinking area")
        Add(324, "Industrial process building", "Eating/drinking area")
        Add(325, "Sports ground arena", "Sales area - general")
        Add(326, "Libraries/museums/galleries", "Sales area - general")
        Add(327, "Airport terminals", "Sales area - general")
        Add(328, "Hospital", "Storage area - chilled")
        Add(329, "Industrial process building", "Storage area - chilled")
        Add(330, "Hotel", "Display area")
        Add(331, "Sports ground arena", "Display area")
        Add(332, "Theatres/cinemas/music halls and auditoria", "Display area")
        Add(333, "Libraries/museums/galleries", "Display area")
        Add(334, "Airport terminals", "Display area")
        Add(335, "Restaurant/public house", "Performance area (stage)")
        Add(336, "Sports ground arena", "Performance area (stage)")
        Add(337, "Theatres/cinemas/music halls and auditoria", "Performance area (stage)")
        Add(338, "Office", "Plant room")
        Add(339, "Secondary school", "Plant room")
        Add(340, "Primary health care buildings", "Plant room")
        Add(341, "Nursing residential homes and hostels", "Plant room")
        Add(342, "Hospital", "Plant room")
        Add(343, "Hotel", "Plant room")
        Add(344, "Restaurant/public house", "Plant room")
        Add(345, "Sports centre/leisure centre", "Plant room")
        Add(346, "Sports ground arena", "Plant room")
        Add(347, "Theatres/cinemas/music halls and auditoria", "Plant room")
        Add(348, "Community/day centre", "Plant room")
        Add(349, "Libraries/museums/galleries", "Plant room")
        Add(350, "Prisons", "Plant room")
        Add(351, "Emergency services", "Plant room")
        Add(352, "Crown and county courts", "Plant room")
        Add(353, "Airport terminals", "Plant room")
        Add(354, "Bus station/train station/seaport terminal", "Plant room")
        Add(355, "Workshops/maintenance depot", "Plant room")
        Add(356, "Telephone exchanges", "Plant room")
        Add(357, "Industrial process building", "Plant room")
        Add(358, "Sports ground arena", "Workshop - small scale")
        Add(359, "Theatres/cinemas/music halls and auditoria", "Workshop - small scale")
        Add(360, "Libraries/museums/galleries", "Workshop - small scale")
        Add(361, "Prisons", "Workshop - small scale")
        ' Numbers 362 to 366 are never added, so the run jumps from 361 to 367. Item positions
        ' after this point are lower than the numbers by the total of all gaps so far.
        Add(367, "Prisons", "Cell (police/prison)")
        Add(368, "Crown and county courts", "Cell (police/prison)")
        Add(369, "Telephone exchanges", "High density IT work space")
        Add(370, "Hospital", "IT equipment")
        Add(371, "Telephone exchanges", "IT equipment")
        Add(373, "Sports ground arena", "Meeting room")
        Add(374, "Workshops/maintenance depot", "Workshop - small scale")
        Add(376, "Hospital", "Laundry")
        ' From 377 on, entries are single additions spread across building types and activities
        ' rather than one run per activity. Item order and table row order still follow this call
        ' order.
        Add(377, "Retail", "Common room/staff room/lounge")
        Add(378, "Warehouse and storage", "Common room/staff room/lounge")
        Add(379, "Launderette", "Storage area")
        Add(380, "Prisons", "Laundry")
        Add(381, "Further education universities", "Laundry")
        Add(382, "Nursing residential homes and hostels", "Laundry")
        Add(383, "Hotel", "Laundry")
        Add(384, "Sports centre/leisure centre", "Laundry")
        Add(385, "Prisons", "Common room/staff room/lounge")
        Add(386, "Nursing residential homes and hostels", "Common room/staff room/lounge")
        Add(387, "Secondary school", "Common room/staff room/lounge")
        Add(388, "Libraries/museums/galleries", "Common room/staff room/lounge")
        Add(389, "Emergency services", "Common room/staff room/lounge")
        Add(390, "Launderette", "Laundry")
        Add(391, "Launderette", "Cellular office")
        Add(392, "Primary school", "Common room/staff room/lounge")
        Add(393, "Office", "Common room/staff room/lounge")
        Add(394, "Industrial process building", "Common room/staff room/lounge")
        Add(395, "Telephone exchanges", "Common room/staff room/lounge")
        Add(396, "Further education universities", "Common room/staff room/lounge")
        Add(397, "Hotel", "Common room/staff room/lounge")
        ' The Dwelling entries 398 to 404 use activity names starting with Domestic, and
        ' IsActivityDefined needs that exact form. For example, (399, "Dwelling", "Domestic
        ' Bedroom") is True, while (399, "Dwelling", "Bedroom") is False.
        Add(398, "Dwelling", "Domestic Toilet")
        Add(399, "Dwelling", "Domestic Bedroom")
        Add(400, "Dwelling", "Domestic Bathroom")
        Add(401, "Dwelling", "Domestic Dining room")
        Add(402, "Dwelling", "Domestic Kitchen")
        Add(403, "Dwelling", "Domestic Lounge")
        Add(404, "Dwelling", "Domestic Circulation")
        Add(405, "Sports centre/leisure centre", "Common room/staff room/lounge")
        Add(406, "Sports ground arena", "Common room/staff room/lounge")
        Add(407, "Social clubs", "Changing facilities")
        Add(408, "Social clubs", "Plant room")
        Add(409, "Community/day centre", "Changing facilities")
        Add(410, "Community/day centre", "Common room/staff room/lounge")
        Add(411, "Airport terminals", "Check in area")
        Add(412, "Airport terminals", "Baggage Reclaim area")
        Add(413, "Airport terminals", "Sales area - chilled")
        Add(414, "Airport terminals", "Storage area - chilled")
        Add(415, "Airport terminals", "High density IT work space")
        Add(416, "Airport terminals", "Common room/staff room/lounge")
        Add(417, "Airport terminals", "Security check area")
        Add(418, "Industrial process building", "Industrial process area")
        Add(419, "Airport terminals", "IT equipment")
        Add(420, "Emergency services", "IT equipment")
        Add(421, "Secondary school", "IT equipment")
        Add(422, "Office", "IT equipment")
        Add(423, "Industrial process building", "Warehouse storage - chilled")
        Add(424, "Workshops/maintenance depot", "Warehouse storage - chilled")
        Add(425, "Warehouse and storage", "Warehouse storage - chilled")
        Add(426, "Secondary school", "Workshop - small scale")
        Add(427, "Social clubs", "Workshop - small scale")
        Add(428, "Community/day centre", "Workshop - small scale")
        Add(429, "Industrial process building", "Workshop - small scale")
        Add(430, "Warehouse and storage", "Warehouse storage")
        Add(431, "Workshops/maintenance depot", "Warehouse storage")
        Add(432, "Airport terminals", "Public circulation areas")
        Add(433, "Industrial process building", "Warehouse storage")
        Add(434, "Libraries/museums/galleries", "Public circulation areas")
        ' Numbers 435 to 437 are skipped before this entry.
        Add(438, "Emergency services", "Cell (police/prison)")
        Add(439, "Emergency services", "Bedroom")
        Add(440, "Retail warehouses", "Cellular office")
        Add(441, "Retail warehouses", "Open plan office")
        Add(442, "Retail warehouses", "Storage area")
        Add(443, "Retail warehouses", "Circulation area (corridors and stairways)")
        Add(444, "Retail warehouses", "Toilet")
        Add(445, "Retail warehouses", "Meeting room")
        Add(446, "Retail warehouses", "Tea making")
        Add(447, "Retail warehouses", "Common room/staff room/lounge")
        Add(448, "Retail warehouses", "Plant room")
        Add(449, "Retail warehouses", "Warehouse sales area - general")
        Add(450, "Retail warehouses", "Warehouse sales area - chilled")
        Add(451, "Retail warehouses", "Storage area - chilled")
        Add(452, "Retail warehouses", "Display area")
        Add(453, "Warehouse and storage", "Meeting room")
        Add(454, "Office", "Fitness suite/gym")
        Add(455, "Further education universities", "Fitness suite/gym")
        Add(456, "Hotel", "Fitness suite/gym")
        Add(457, "Sports centre/leisure centre", "Fitness suite/gym")
        Add(458, "Sports ground arena", "Fitness suite/gym")
        Add(459, "Social clubs", "Fitness suite/gym")
        Add(460, "Prisons", "Fitness suite/gym")
        Add(461, "Sports centre/leisure centre", "Fitness Studio")
        Add(462, "Sports ground arena", "Fitness Studio")
        Add(463, "Warehouse and storage", "Food preparation area")
        Add(464, "Warehouse and storage", "Eating/drinking area")
        Add(465, "Warehouse and storage", "Reception")
        Add(466, "Warehouse and storage", "Changing facilities")
        Add(467, "Retail", "Changing facilities")
        Add(468, "Retail warehouses", "Changing facilities")
        Add(469, "Office", "Changing facilities")
        Add(470, "Office", "High density IT work space")
        Add(471, "Retail", "Sales area - electrical")
        Add(472, "Retail", "Public circulation areas")
        Add(473, "Retail warehouses", "Warehouse sales area - electrical")
        Add(474, "Theatres/cinemas/music halls and auditoria", "Public circulation areas")
        Add(475, "Bus station/train station/seaport terminal", "Public circulation areas")
        Add(476, "Workshops/maintenance depot", "Storage area - chilled")
        Add(477, "Emergency services", "Workshop - small scale")
        Add(478, "Sports centre/leisure centre", "Ice rink")
        Add(479, "Retail warehouses", "Workshop - small scale")
        Add(480, "Secondary school", "High density IT work space")
        Add(481, "Prisons", "Classroom")
        Add(482, "Secondary school", "Classroom")
        Add(483, "Primary school", "Classroom")
        Add(484, "Further education universities", "Classroom")
        Add(485, "Hospital", "Common room/staff room/lounge")
        Add(486, "Hotel", "Hall/lecture theatre/assembly area")
        Add(487, "Social clubs", "Hall/lecture theatre/assembly area")
        Add(488, "Community/day centre", "Hall/lecture theatre/assembly area")
        Add(489, "Retail warehouses", "Eating/drinking area")
        Add(490, "Retail warehouses", "Food preparation area")
        Add(491, "Hospital", "Storage area - cold room (<0degC)")
        Add(492, "Hotel", "Storage area - cold room (<0degC)")
        Add(493, "Restaurant/public house", "Storage area - cold room (<0degC)")
        Add(494, "Retail", "Storage area - cold room (<0degC)")
        Add(495, "Warehouse and storage", "Storage area - cold room (<0degC)")
        Add(496, "Airport terminals", "Storage area - cold room (<0degC)")
        Add(497, "Industrial process building", "Storage area - cold room (<0degC)")
        Add(498, "Retail warehouses", "Storage area - cold room (<0degC)")
        Add(499, "Hospital", "Classroom")
        Add(500, "Hospital", "Intensive care/high dependency")
        Add(501, "Hospital", "Diagnostic Imaging")
        Add(502, "Hospital", "Ward offices")
        Add(503, "Hospital", "Ward common room/staff room/lounge")
        Add(504, "Hospital", "A&E consulting/treatment/work areas")
        Add(505, "Hospital", "Physiotherapy Studio")
        Add(506, "Airport terminals", "Food preparation area")
        ' Numbers 507 to 513 are skipped, so this run of speculative space entries starts at 514
        ' directly after 506.
        Add(514, "Office", "Speculative office space")
        Add(515, "Retail", "Speculative retail space")
        Add(516, "Airport terminals", "Speculative retail space")
        Add(517, "Warehouse and storage", "Speculative industrial space")
        Add(518, "Industrial process building", "Speculative industrial space")
        Add(519, "Workshops/maintenance depot", "Speculative industrial space")
        Add(520, "Hospital", "Post Mortem Facility")
        Add(521, "Hospital", "Public circulation areas")
        Add(522, "Hospital", "Industrial process area")
        Add(523, "Hospital", "Patient accommodation (Day)")
        ' Numbers 524 and 525 are skipped. Entries 526 to 530 close the routine, making 530 the
        ' highest number a v35a instance defines.
        Add(526, "Dwelling", "Common circulation areas")
        Add(527, "Miscellaneous 24hr activities", "Data Centre")
        Add(528, "Miscellaneous 24hr activities", "IT equipment")
        Add(529, "Miscellaneous 24hr activities", "High density IT work space")
        Add(530, "Nursing residential homes and hostels", "Food preparation area")
    End Sub

    ''' <summary>
    ''' Loads 290 entries numbered from 1000 to 1310 with 21 numbers skipped. The numbers rise
    ''' strictly down the list, so Add never rejects one here. Unlike InitForSBEM35a it doesn't call
    ''' Clear first, so it adds to whatever the collections hold. The constructor runs it against
    ''' empty ones. Entries are mostly grouped by building type, with later additions appended to
    ''' groups already loaded.
    ''' </summary>
    Private Sub InitForSBEMv40c()
        ' In a v40c instance this entry is Item(0). Number 1011 is skipped, so Item(10) is 1010
        ' and Item(11) is 1012.
        Add(1000, "B1 Offices and Workshop businesses", "Cupboard")
        Add(1001, "B1 Offices and Workshop businesses", "Circulation area (corridors and stairways)")
        Add(1002, "B1 Offices and Workshop businesses", "Toilet")
        Add(1003, "B1 Offices and Workshop businesses", "Reception")
        Add(1004, "B1 Offices and Workshop businesses", "Light plant room")
        Add(1005, "B1 Offices and Workshop businesses", "Generic Office Area")
        Add(1006, "B1 Offices and Workshop businesses", "Fitness suite/gym")
        Add(1007, "B1 Offices and Workshop businesses", "Changing facilities with showers")
        Add(1008, "B1 Offices and Workshop businesses", "Food preparation area")
        Add(1009, "B1 Offices and Workshop businesses", "Eating/drinking area")
        Add(1010, "B1 Offices and Workshop businesses", "Workshop - small scale")
        ' This A1/A2 entry sits among the B1 block, while the rest of A1/A2 starts at 1067.
        ' Grouping by building type is therefore not strict, and Item order and table rows follow
        ' the call order shown.
        Add(1012, "A1/A2 Retail and Financial/Professional services", "Laundry")
        Add(1013, "C1 Hotels", "Assembly areas / halls")
        Add(1014, "C1 Hotels", "Bedroom unit")
        Add(1015, "C1 Hotels", "Changing facilities with showers")
        Add(1016, "C1 Hotels", "Circulation area (corridors and stairways)")
        Add(1017, "C1 Hotels", "Food preparation area")
        Add(1018, "C1 Hotels", "Eating/drinking area")
        Add(1019, "C1 Hotels", "Fitness suite/gym")
        Add(1020, "C1 Hotels", "Laundry")
        Add(1021, "C1 Hotels", "Light plant room")
        Add(1022, "C1 Hotels", "Reception")
        Add(1023, "C1 Hotels", "Toilet")
        Add(1024, "C1 Hotels", "Swimming pool")
        Add(1025, "C1 Hotels", "Dry sports hall")
        Add(1026, "C1 Hotels", "Cupboard")
        Add(1028, "C1 Hotels", "Generic Office Area")
        Add(1029, "A3/A4/A5 Restaurant and Cafes/Drinking Establishments and Hot Food takeaways", "Circulation area (corridors and stairways) - non public")
        Add(1030, "A3/A4/A5 Restaurant and Cafes/Drinking Establishments and Hot Food takeaways", "Eating/drinking area")
        Add(1031, "A3/A4/A5 Restaurant and Cafes/Drinking Establishments and Hot Food takeaways", "Food preparation area")
        Add(1032, "A3/A4/A5 Restaurant and Cafes/Drinking Establishments and Hot Food takeaways", "Cupboard")
        Add(1033, "A3/A4/A5 Restaurant and Cafes/Drinking Establishments and Hot Food takeaways", "Performance area (stage)")
        Add(1034, "A3/A4/A5 Restaurant and Cafes/Drinking Establishments and Hot Food takeaways", "Light plant room")
        Add(1036, "A3/A4/A5 Restaurant and Cafes/Drinking Establishments and Hot Food takeaways", "Toilet")
        Add(1038, "A3/A4/A5 Restaurant and Cafes/Drinking Establishments and Hot Food takeaways", "Generic Office Area")
        Add(1039, "B2 to B7 General Industrial and Special Industrial Groups", "Circulation area (corridors and stairways)")
        Add(1040, "B2 to B7 General Industrial and Special Industrial Groups", "Eating/drinking area")
        Add(1041, "B2 to B7 General Industrial and Special Industrial Groups", "Food preparation area")
        Add(1042, "B2 to B7 General Industrial and Special Industrial Groups", "Industrial process area")
        Add(1043, "B2 to B7 General Industrial and Special Industrial Groups", "Laboratory")
        Add(1044, "B2 to B7 General Industrial and Special Industrial Groups", "Light plant room")
        Add(1045, "B2 to B7 General Industrial and Special Industrial Groups", "Reception")
        Add(1046, "B2 to B7 General Industrial and Special Industrial Groups", "Cupboard")
        Add(1049, "B2 to B7 General Industrial and Special Industrial Groups", "Toilet")
        Add(1050, "B2 to B7 General Industrial and Special Industrial Groups", "Warehouse storage")
        Add(1052, "B2 to B7 General Industrial and Special Industrial Groups", "Generic Office Area")
        Add(1053, "B8 Storage or Distribution", "Circulation area (corridors and stairways)")
        Add(1054, "B8 Storage or Distribution", "Food preparation area")
        Add(1055, "B8 Storage or Distribution", "Eating/drinking area")
        Add(1056, "B8 Storage or Distribution", "Light plant room")
        Add(1057, "B8 Storage or Distribution", "Reception")
        Add(1059, "B8 Storage or Distribution", "Cupboard")
        Add(1060, "B8 Storage or Distribution", "Toilet")
        Add(1063, "B8 Storage or Distribution", "Warehouse storage")
        Add(1064, "B8 Storage or Distribution", "Changing facilities with showers")
        Add(1066, "B8 Storage or Distribution", "Generic Office Area")
        Add(1067, "A1/A2 Retail and Financial/Professional services", "Circulation area (corridors and stairways) - non public")
        Add(1068, "A1/A2 Retail and Financial/Professional services", "Food preparation area")
        Add(1069, "A1/A2 Retail and Financial/Professional services", "Eating/drinking area")
        Add(1070, "A1/A2 Retail and Financial/Professional services", "Light plant room")
        Add(1071, "A1/A2 Retail and Financial/Professional services", "Small Shop Unit Sales area - general")
        Add(1072, "A1/A2 Retail and Financial/Professional services", "Small Shop Unit Sales area - chilled")
        Add(1073, "A1/A2 Retail and Financial/Professional services", "Small Shop Unit Sales area - electrical")
        Add(1074, "A1/A2 Retail and Financial/Professional services", "Cupboard")
        Add(1077, "A1/A2 Retail and Financial/Professional services", "Toilet")
        Add(1078, "A1/A2 Retail and Financial/Professional services", "Generic Office Area")
        ' The residential block, 1079 to 1086, reuses activity names that the v35a Dwelling
        ' entries also use, but under a different building type text and different numbers. A v35a
        ' number such as 399 finds nothing in a v40c instance.
        Add(1079, "Residential spaces", "Domestic Lounge")
        Add(1080, "Residential spaces", "Domestic Bedroom")
        Add(1081, "Residential spaces", "Domestic Dining room")
        Add(1082, "Residential spaces", "Domestic Toilet")
        Add(1083, "Residential spaces", "Domestic Kitchen")
        Add(1084, "Residential spaces", "Domestic Circulation")
        Add(1085, "Residential spaces", "Domestic Bathroom")
        Add(1086, "Residential spaces", "Common circulation areas")
        Add(1087, "C2 Residential Institutions - Hospitals and Care Homes", "Cupboard")
        Add(1088, "C2 Residential Institutions - Hospitals and Care Homes", "Circulation area (corridors and stairways) - non-public/restricted")
        Add(1089, "C2 Residential Institutions - Hospitals and Care Homes", "Toilet")
        Add(1090, "C2 Residential Institutions - Hospitals and Care Homes", "Reception")
        Add(1093, "C2 Residential Institutions - Hospitals and Care Homes", "Post Mortem Facility")
        Add(1094, "C2 Residential Institutions - Hospitals and Care Homes", "Eating/drinking area")
        Add(1095, "C2 Residential Institutions - Hospitals and Care Homes", "Food preparation area")
        Add(1096, "C2 Residential Institutions - Hospitals and Care Homes", "Light plant room")
        Add(1097, "C2 Residential Institutions - Hospitals and Care Homes", "Physiotherapy Studio")
        ' This Bedroom Unit text differs from the Bedroom unit at 1014 only in letter case. Under
        ' Select's case-insensitive default either spelling matches in IsActivityDefined, but the
        ' number must still belong to the intended entry.
        Add(1098, "C2 Residential Institutions - Hospitals and Care Homes", "Bedroom Unit")
        Add(1099, "C2 Residential Institutions - Hospitals and Care Homes", "Laundry")
        Add(1100, "C2 Residential Institutions - Hospitals and Care Homes", "24 hrs Consulting/treatment areas")
        Add(1101, "C2 Residential Institutions - Hospitals and Care Homes", "Assembly areas / halls")
        Add(1102, "C2 Residential Institutions - Hospitals and Care Homes", "Hydrotherapy pool hall")
        Add(1103, "C2 Residential Institutions - Hospitals and Care Homes", "Industrial process area")
        Add(1104, "C2 Residential Institutions - Hospitals and Care Homes", "Laboratory")
        Add(1105, "C2 Residential Institutions - Hospitals and Care Homes", "Operating theatre")
        Add(1106, "C2 Residential Institutions - Hospitals and Care Homes", "Changing facilities with showers")
        Add(1107, "C2 Residential Institutions - Hospitals and Care Homes", "Classroom")
        Add(1108, "C2 Residential Institutions - Hospitals and Care Homes", "Diagnostic Imaging")
        Add(1109, "C2 Residential Institutions - Hospitals and Care Homes", "Bathroom")
        Add(1110, "C2 Residential Institutions - Hospitals and Care Homes", "Generic Ward")
        Add(1111, "C2 Residential Institutions - Hospitals and Care Homes", "Office and consulting areas")
        Add(1112, "Others - Passenger terminals", "Circulation area (corridors and stairways) - non public")
        Add(1113, "Others - Passenger terminals", "Light plant room")
        Add(1114, "Others - Passenger terminals", "Reception")
        Add(1115, "Others - Passenger terminals", "Cupboard")
        Add(1118, "Others - Passenger terminals", "Toilet")
        Add(1119, "Others - Passenger terminals", "Waiting Rooms")
        Add(1120, "Others - Passenger terminals", "Lounges")
        Add(1121, "Others - Passenger terminals", "Food preparation area")
        Add(1122, "Others - Passenger terminals", "Eating/drinking area")
        Add(1123, "Others - Passenger terminals", "Generic Office Area")
        Add(1124, "Others - Passenger terminals", "Generic Checkin areas")
        Add(1125, "Others - Emergency services", "Cupboard")
        Add(1126, "Others - Emergency services", "Circulation area (corridors and stairways)")
        Add(1127, "Others - Emergency services", "Toilet")
        Add(1128, "Others - Emergency services", "Reception")
        Add(1129, "Others - Emergency services", "Changing facilities with showers")
        Add(1130, "Others - Emergency services", "Food preparation area")
        Add(1131, "Others - Emergency services", "Dry sports hall")
        Add(1132, "Others - Emergency services", "Eating/drinking area")
        Add(1133, "Others - Emergency services", "Light plant room")
        Add(1134, "Others - Emergency services", "Cell (police/prison)")
        Add(1135, "Others - Emergency services", "Bedroom")
        Add(1136, "Others - Emergency services", "Bathroom")
        Add(1137, "Others - Emergency services", "Fitness suite/gym")
        Add(1138, "Others - Emergency services", "Generic Office Area")
        ' This building type is stored with no space after the hyphen, unlike the other Others
        ' labels. IsActivityDefined needs that exact text. For example, (1140, "Others -Telephone
        ' exchanges", "Toilet") is True, while the same call with a space after the hyphen is
        ' False.
        Add(1139, "Others -Telephone exchanges", "Circulation area (corridors and stairways)")
        Add(1140, "Others -Telephone exchanges", "Toilet")
        Add(1141, "Others -Telephone exchanges", "Reception")
        Add(1142, "Others -Telephone exchanges", "Light plant room")
        Add(1143, "Others -Telephone exchanges", "Cupboard")
        Add(1144, "Others -Telephone exchanges", "Generic Office Area")
        Add(1145, "Others - Miscellaneous 24hr activities", "Data Centre")
        Add(1146, "Others - Miscellaneous 24hr activities", "Server Room")
        Add(1147, "D1 Non-residential Institutions - Libraries Museums and Galleries", "Cupboard")
        Add(1148, "D1 Non-residential Institutions - Libraries Museums and Galleries", "Circulation area (corridors and stairways) - non public")
        Add(1149, "D1 Non-residential Institutions - Libraries Museums and Galleries", "Toilet")
        Add(1150, "D1 Non-residential Institutions - Libraries Museums and Galleries", "Reception")
        Add(1151, "D1 Non-residential Institutions - Libraries Museums and Galleries", "Food preparation area")
        Add(1152, "D1 Non-residential Institutions - Libraries Museums and Galleries", "Hall/lecture theatre/assembly area")
        Add(1153, "D1 Non-residential Institutions - Libraries Museums and Galleries", "Laboratory")
        Add(1154, "D1 Non-residential Institutions - Libraries Museums and Galleries", "Eating/drinking area")
        Add(1155, "D1 Non-residential Institutions - Libraries Museums and Galleries", "Light plant room")
        Add(1156, "D1 Non-residential Institutions - Libraries Museums and Galleries", "Workshop - small scale")
        Add(1157, "D1 Non-residential Institutions - Libraries Museums and Galleries", "Display and Public areas")
        Add(1158, "D1 Non-residential Institutions - Libraries Museums and Galleries", "Generic Office Area")
        Add(1159, "D1 Non-residential Institutions - Community/Day Centre", "Cupboard")
        Add(1160, "D1 Non-residential Institutions - Community/Day Centre", "Circulation area (corridors and stairways)")
        Add(1161, "D1 Non-residential Institutions - Community/Day Centre", "Toilet")
        Add(1162, "D1 Non-residential Institutions - Community/Day Centre", "Reception")
        Add(1163, "D1 Non-residential Institutions - Community/Day Centre", "Dry sports hall")
        Add(1164, "D1 Non-residential Institutions - Community/Day Centre", "Food preparation area")
        Add(1165, "D1 Non-residential Institutions - Community/Day Centre", "Eating/drinking area")
        Add(1166, "D1 Non-residential Institutions - Community/Day Centre", "Light plant room")
        Add(1167, "D1 Non-residential Institutions - Community/Day Centre", "Changing facilities with showers")
        Add(1168, "D1 Non-residential Institutions - Community/Day Centre", "Workshop - small scale")
        Add(1169, "D1 Non-residential Institutions - Community/Day Centre", "Hall/lecture theatre/assembly area")
        Add(1170, "D1 Non-residential Institutions - Community/Day Centre", "Office and consulting areas")
        Add(1171, "D1 Non-residential Institutions - Primary Health Care Building", "Cupboard")
        Add(1172, "D1 Non-residential Institutions - Primary Health Care Building", "Circulation area (corridors and stairways)")
        Add(1173, "D1 Non-residential Institutions - Primary Health Care Building", "Toilet")
        Add(1174, "D1 Non-residential Institutions - Primary Health Care Building", "Reception")
        Add(1175, "D1 Non-residential Institutions - Primary Health Care Building", "Light plant room")
        Add(1176, "D1 Non-residential Institutions - Primary Health Care Building", "Office and consulting areas")
        Add(1177, "D1 Non-residential Institutions - Crown and County Courts", "Cupboard")
        Add(1178, "D1 Non-residential Institutions - Crown and County Courts", "Circulation area (corridors and stairways)")
        Add(1179, "D1 Non-residential Institutions - Crown and County Courts", "Toilet")
        Add(1180, "D1 Non-residential Institutions - Crown and County Courts", "Reception")
        Add(1181, "D1 Non-residential Institutions - Crown and County Courts", "Food preparation area")
        Add(1182, "D1 Non-residential Institutions - Crown and County Courts", "Hall/lecture theatre/assembly area")
        Add(1183, "D1 Non-residential Institutions - Crown and County Courts", "Eating/drinking area")
        Add(1184, "D1 Non-residential Institutions - Crown and County Courts", "Light plant room")
        Add(1185, "D1 Non-residential Institutions - Crown and County Courts", "Cell (police/prison)")
        Add(1186, "D1 Non-residential Institutions - Crown and County Courts", "Generic Office Area")
        Add(1187, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Changing facilities with showers")
        Add(1188, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Circulation area (corridors and stairways) - non public")
        Add(1189, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Dry sports hall")
        Add(1190, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Eating/drinking area")
        Add(1191, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Fitness Studio")
        Add(1192, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Fitness suite/gym")
        Add(1193, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Food preparation area")
        Add(1194, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Hall/lecture theatre/assembly area")
        Add(1195, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Auditoria")
        Add(1196, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Ice rink")
        Add(1197, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Laundry")
        Add(1198, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Performance area (stage)")
        Add(1199, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Light plant room")
        Add(1200, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Public circulation areas")
        Add(1201, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Reception")
        Add(1202, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Sales area - general")
        Add(1203, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Cupboard")
        Add(1204, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Swimming pool")
        Add(1205, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Toilet")
        Add(1206, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Workshop - small scale")
        Add(1207, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Generic Office Area")
        Add(1208, "D1 Non-residential Institutions - Education", "Changing facilities with showers")
        Add(1209, "D1 Non-residential Institutions - Education", "Circulation area (corridors and stairways)")
        Add(1210, "D1 Non-residential Institutions - Education", "Dry sports hall")
        Add(1211, "D1 Non-residential Institutions - Education", "Eating/drinking area")
        Add(1212, "D1 Non-residential Institutions - Education", "Food preparation area")
        Add(1213, "D1 Non-residential Institutions - Education", "Hall/lecture theatre/assembly area")
        Add(1214, "D1 Non-residential Institutions - Education", "Computer lab")
        Add(1215, "D1 Non-residential Institutions - Education", "Laboratory")
        Add(1216, "D1 Non-residential Institutions - Education", "Light plant room")
        Add(1217, "D1 Non-residential Institutions - Education", "Reception")
        Add(1218, "D1 Non-residential Institutions - Education", "Cupboard")
        Add(1219, "D1 Non-residential Institutions - Education", "Swimming pool")
        Add(1220, "D1 Non-residential Institutions - Education", "Toilet")
        Add(1221, "D1 Non-residential Institutions - Education", "Workshop - small scale")
        Add(1222, "D1 Non-residential Institutions - Education", "Teaching Areas")
        Add(1223, "D1 Non-residential Institutions - Education", "Office and consulting areas")
        Add(1224, "C2A Secure Residential Institutions", "Cell (police/prison)")
        Add(1225, "C2A Secure Residential Institutions", "Cupboard")
        Add(1226, "C2A Secure Residential Institutions", "Circulation area (corridors and stairways)")
        Add(1227, "C2A Secure Residential Institutions", "Toilet")
        Add(1228, "C2A Secure Residential Institutions", "Reception")
        Add(1229, "C2A Secure Residential Institutions", "Dry sports hall")
        Add(1230, "C2A Secure Residential Institutions", "Changing facilities with showers")
        Add(1231, "C2A Secure Residential Institutions", "Hall/lecture theatre/assembly area")
        Add(1232, "C2A Secure Residential Institutions", "Eating/drinking area")
        Add(1233, "C2A Secure Residential Institutions", "Bathroom")
        Add(1234, "C2A Secure Residential Institutions", "Light plant room")
        Add(1235, "C2A Secure Residential Institutions", "Workshop - small scale")
        Add(1237, "C2A Secure Residential Institutions", "Laundry")
        Add(1238, "C2A Secure Residential Institutions", "Fitness suite/gym")
        Add(1239, "C2A Secure Residential Institutions", "Classroom")
        Add(1240, "C2A Secure Residential Institutions", "Office and consulting areas")
        Add(1241, "C2A Secure Residential Institutions", "Food preparation area")
        Add(1242, "C2 Residential Institutions - Residential schools", "Changing facilities with showers")
        Add(1243, "C2 Residential Institutions - Residential schools", "Circulation area (corridors and stairways)")
        Add(1244, "C2 Residential Institutions - Residential schools", "Dry sports hall")
        Add(1245, "C2 Residential Institutions - Residential schools", "Eating/drinking area")
        Add(1246, "C2 Residential Institutions - Residential schools", "Food preparation area")
        Add(1247, "C2 Residential Institutions - Residential schools", "Hall/lecture theatre/assembly area")
        Add(1248, "C2 Residential Institutions - Residential schools", "Computer lab")
        Add(1249, "C2 Residential Institutions - Residential schools", "Laboratory")
        Add(1250, "C2 Residential Institutions - Residential schools", "Light plant room")
        Add(1251, "C2 Residential Institutions - Residential schools", "Reception")
        Add(1252, "C2 Residential Institutions - Residential schools", "Cupboard")
        Add(1253, "C2 Residential Institutions - Residential schools", "Swimming pool")
        Add(1254, "C2 Residential Institutions - Residential schools", "Toilet")
        Add(1255, "C2 Residential Institutions - Residential schools", "Workshop - small scale")
        Add(1256, "C2 Residential Institutions - Residential schools", "Teaching Areas")
        Add(1257, "C2 Residential Institutions - Residential schools", "Office and consulting areas")
        Add(1258, "C2 Residential Institutions - Residential schools", "Bedroom")
        Add(1259, "C2 Residential Institutions - Residential schools", "Bathroom")
        Add(1260, "C2 Residential Institutions - Residential schools", "Residents common rooms")
        Add(1261, "C2 Residential Institutions - Residential schools", "Laundry")
        Add(1262, "C2 Residential Institutions - Universities and colleges", "Bathroom")
        Add(1263, "C2 Residential Institutions - Universities and colleges", "Bedroom")
        Add(1264, "C2 Residential Institutions - Universities and colleges", "Changing facilities with showers")
        Add(1265, "C2 Residential Institutions - Universities and colleges", "Circulation area (corridors and stairways)")
        Add(1266, "C2 Residential Institutions - Universities and colleges", "Classroom")
        Add(1267, "C2 Residential Institutions - Universities and colleges", "Residents common rooms")
        Add(1268, "C2 Residential Institutions - Universities and colleges", "Dry sports hall")
        Add(1269, "C2 Residential Institutions - Universities and colleges", "Eating/drinking area")
        Add(1270, "C2 Residential Institutions - Universities and colleges", "Fitness suite/gym")
        Add(1271, "C2 Residential Institutions - Universities and colleges", "Food preparation area")
        Add(1272, "C2 Residential Institutions - Universities and colleges", "Hall/lecture theatre/assembly area")
        Add(1273, "C2 Residential Institutions - Universities and colleges", "Computer lab")
        Add(1275, "C2 Residential Institutions - Universities and colleges", "Laboratory")
        Add(1276, "C2 Residential Institutions - Universities and colleges", "Laundry")
        Add(1277, "C2 Residential Institutions - Universities and colleges", "Light plant room")
        Add(1278, "C2 Residential Institutions - Universities and colleges", "Reception")
        Add(1279, "C2 Residential Institutions - Universities and colleges", "Cupboard")
        Add(1280, "C2 Residential Institutions - Universities and colleges", "Swimming pool")
        Add(1281, "C2 Residential Institutions - Universities and colleges", "Residents kitchen")
        Add(1282, "C2 Residential Institutions - Universities and colleges", "Toilet")
        Add(1283, "C2 Residential Institutions - Universities and colleges", "Workshop - small scale")
        Add(1284, "C2 Residential Institutions - Universities and colleges", "Office and consulting areas")
        ' From 1285 on, entries extend building types already loaded above. For example, A1/A2
        ' entries appear at several separate places in Item order, so code that assumes one
        ' contiguous run per building type would miss some.
        Add(1285, "A1/A2 Retail and Financial/Professional services", "Warehouse sales area - general")
        Add(1286, "A1/A2 Retail and Financial/Professional services", "Warehouse sales area - chilled")
        Add(1287, "A1/A2 Retail and Financial/Professional services", "Warehouse sales area - electrical")
        Add(1288, "C1 Hotels", "Bathroom")
        Add(1289, "C2 Residential Institutions - Hospitals and Care Homes", "Public circulation areas")
        Add(1290, "Others - Car Parks 24 hrs", "Circulation area (corridors and stairways)")
        Add(1291, "Others - Car Parks 24 hrs", "Light plant room")
        Add(1292, "Others - Car Parks 24 hrs", "Toilet")
        Add(1293, "Others - Car Parks 24 hrs", "Car Park")
        Add(1294, "Others - Car Parks 24 hrs", "Generic Office Area")
        Add(1295, "A1/A2 Retail and Financial/Professional services", "Car Park")
        Add(1296, "B1 Offices and Workshop businesses", "Car Park")
        Add(1297, "A1/A2 Retail and Financial/Professional services", "Display window")
        Add(1298, "D2 General Assembly and Leisure plus Night Clubs and Theatres", "Display area")
        ' Numbers 1299 and 1300 are skipped. 1310, added last, is the highest number a v40c
        ' instance defines.
        Add(1301, "Others - Stand alone utility block", "Changing facilities with showers")
        Add(1302, "Others - Miscellaneous 24hr activities", "Heavy Plant Room")
        Add(1303, "B8 Storage or Distribution", "24x7 Warehouse storage")
        Add(1304, "B8 Storage or Distribution", "24x7 Generic Office Area")
        Add(1305, "A1/A2 Retail and Financial/Professional services", "Dept Store Sales area - general")
        Add(1306, "A1/A2 Retail and Financial/Professional services", "Dept Store Sales area - chilled")
        Add(1307, "A1/A2 Retail and Financial/Professional services", "Dept Store Sales area - electrical")
        Add(1308, "A1/A2 Retail and Financial/Professional services", "Retail Warehouse Sales area - general")
        Add(1309, "A1/A2 Retail and Financial/Professional services", "Retail Warehouse Sales area - chilled")
        Add(1310, "A1/A2 Retail and Financial/Professional services", "Retail Warehouse Sales area - electrical")
    End Sub
#End Region
End Class
