' Keeps a project's ordered list of recommendation objects and the operations on it. Lookup is by
' category, code and referenced object. Entries are created by cloning templates from
' basGlobalSettings.RecommendationsDefault for the building and for each HVAC and DHW type; each
' HVAC or DHW clone is stamped with that type's UniqueID and Name, which later lookups, deletions
' and renames match on. Serialize writes the count before the items, and Deserialize, CopyFrom and
' Clone all rely on that order. Result rows from the EPC file fill in order and impact values, and
' a repair pass keeps references consistent with the current HVAC and DHW types.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text

Friend Class clsRecommendations

    ''' <summary>
    ''' Holds clsRecommendation items in insertion order; the indexes used by Rec and returned by
    ''' FindRecNCM are positions in this list, so they shift after any Remove.
    ''' </summary>
    Private m_Recommendations As ArrayList

    Public Sub New()
        m_Recommendations = New ArrayList
    End Sub

    ''' <summary>
    ''' Passes False, so after this call m_Recommendations is Nothing rather than an empty list.
    ''' </summary>
    Public Sub CleanUp()
        CleanUpRecommendations(pCreateNewEmptyCollection:=False)
    End Sub


    ''' <summary>
    ''' Calls CleanUp on every non-null item before emptying the list, then drops the list
    ''' reference; with True a fresh empty list takes its place, so RecCount then returns 0.
    ''' </summary>
    Public Sub CleanUpRecommendations(pCreateNewEmptyCollection As Boolean)
        If Not (m_Recommendations Is Nothing) Then
            Dim ThisRec As clsRecommendation
            For i As Integer = 0 To m_Recommendations.Count - 1
                ThisRec = m_Recommendations.Item(i)
                If Not (ThisRec Is Nothing) Then
                    ThisRec.CleanUp()
                End If
            Next
            m_Recommendations.Clear()
        End If
        m_Recommendations = Nothing

        If pCreateNewEmptyCollection Then
            m_Recommendations = New ArrayList
        Else
            '----- DO NOT DO THIS AS THIS MIGHT CRASH THE APPLICATION IN FUTURE CODE WHEN USING IT
            '----- WITHOUT HAVING CREATED A NEW EMPTY COLLECTION USING THE PARAMETER 'pCreateNewEmptyCollection'
        End If
    End Sub


    ''' <summary>
    ''' Reads Count directly from the list, so it needs the list to exist; an empty collection gives
    ''' 0.
    ''' </summary>
    Public ReadOnly Property RecCount As Integer
        Get
            Dim myRecCount As Integer = m_Recommendations.Count
            RecCount = myRecCount
        End Get
    End Property

    ''' <summary>
    ''' The index is zero-based; outside 0..Count-1 the getter returns Nothing and the setter does
    ''' nothing, with no exception. Example: with 3 items, Rec(3) is Nothing, and assigning Rec(2)
    ''' replaces the last item.
    ''' </summary>
    Default Public Property Rec(pIdx As Integer) As clsRecommendation
        Get
            Dim myRec As clsRecommendation = Nothing
            If ((pIdx >= 0) And (pIdx < m_Recommendations.Count)) Then
                myRec = CType(m_Recommendations.Item(pIdx), PriraRia.clsRecommendation)
            End If
            Rec = myRec
        End Get
        Set(value As clsRecommendation)
            If ((pIdx >= 0) And (pIdx < m_Recommendations.Count)) Then
                m_Recommendations.Item(pIdx) = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Returns the index to the recommendation with the given category, code and SBEM parameters if it is present, else it returns -1
    ''' </summary>
    ''' <param name="pRefObjectUniqueID">required if 'pRefObjectType' is 'HVAC' or 'DHW', ignored for other types like 'BUILDING'</param>
    Public Function FindRecNCM(pCategory As eRecommendationCategory, pCode As eRecommendationCode, pRefObjectType As eRecommendationRefObjectType, pRefObjectUniqueID As Long) As Integer
        Dim myIdx As Integer = -1
        Dim ThisRec As clsRecommendation
        For i As Integer = 0 To m_Recommendations.Count - 1
            ThisRec = CType(m_Recommendations.Item(i), PriraRia.clsRecommendation)
            ' Only entries for which IsRecNCM is true take part, so user entries are never
            ' returned here, even when their fields match.
            If (ThisRec.IsRecNCM()) Then
                Dim myMatches As Boolean
                myMatches = True
                myMatches = myMatches And (ThisRec.Code = pCode)
                myMatches = myMatches And (ThisRec.Category = pCategory)
                myMatches = myMatches And (ThisRec.RefObjectType = pRefObjectType)
                ' The object id is compared only for HVAC and DHW; for BUILDING and other types
                ' any id matches. Example: a BUILDING lookup with id 99 finds a building entry
                ' stored with id 0, while an HVAC lookup with id 99 needs RefObjectUniqueID = 99.
                If ((pRefObjectType = eRecommendationRefObjectType.HVAC) Or (pRefObjectType = eRecommendationRefObjectType.DHW)) Then
                    myMatches = myMatches And (ThisRec.RefObjectUniqueID = pRefObjectUniqueID)
                End If
                If (myMatches) Then
                    myIdx = i
                    ' Stops at the first match, so if several entries match, the lowest index is
                    ' returned.
                    Exit For
                End If
            End If
        Next
        FindRecNCM = myIdx
    End Function


    ''' <summary>
    ''' Counts entries with IsRecUser true and code USER that match the category and the referenced
    ''' object, using the same id rule as FindRecNCM. pRecToSkip is left out so an entry being
    ''' edited is not counted against itself; Nothing counts every match.
    ''' </summary>
    Public Function CountUserRec(pRecToSkip As clsRecommendation, pCategory As eRecommendationCategory, pRefObjectType As eRecommendationRefObjectType, pRefObjectUniqueID As Long) As Integer
        Dim myCnt As Integer = 0
        Dim ThisRec As clsRecommendation
        For i As Integer = 0 To m_Recommendations.Count - 1
            ThisRec = CType(m_Recommendations.Item(i), PriraRia.clsRecommendation)
            If (ThisRec.IsRecUser()) Then
                Dim doCount As Boolean
                doCount = True
                If Not (pRecToSkip Is Nothing) Then
                    ' Compared by UniqueID rather than by reference, so any list entry carrying
                    ' that id is skipped.
                    If (pRecToSkip.UniqueID = ThisRec.UniqueID) Then doCount = False
                End If
                If (doCount) Then
                    Dim myMatches As Boolean
                    myMatches = True
                    myMatches = myMatches And (ThisRec.Code = PriraRia.eRecommendationCode.USER)
                    myMatches = myMatches And (ThisRec.Category = pCategory)
                    myMatches = myMatches And (ThisRec.RefObjectType = pRefObjectType)
                    If ((pRefObjectType = eRecommendationRefObjectType.HVAC) Or (pRefObjectType = eRecommendationRefObjectType.DHW)) Then
                        myMatches = myMatches And (ThisRec.RefObjectUniqueID = pRefObjectUniqueID)
                    End If
                    If (myMatches) Then myCnt = myCnt + 1
                End If
            End If
        Next
        CountUserRec = myCnt
    End Function


    ''' <summary>
    ''' Wraps FindRecNCM and returns the stored list item itself, or Nothing when there is no match,
    ''' so changes made to the returned object change the entry in this list.
    ''' </summary>
    Public ReadOnly Property RecNCM(pCategory As eRecommendationCategory, pCode As eRecommendationCode, pRefObjectType As eRecommendationRefObjectType, pRefObjectUniqueID As Long) As clsRecommendation
        Get
            Dim ThisRec As clsRecommendation = Nothing
            Dim i As Integer = FindRecNCM(pCategory, pCode, pRefObjectType, pRefObjectUniqueID)
            If (i <> -1) Then
                ThisRec = CType(m_Recommendations.Item(i), PriraRia.clsRecommendation)
            End If
            RecNCM = ThisRec
        End Get
    End Property

    ''' <summary>
    ''' Returns the internal list rather than a copy, so callers that add or remove through it
    ''' change this collection; after Clear or CleanUp, a reference they still hold is no longer the
    ''' list in use.
    ''' </summary>
    Public ReadOnly Property Recommendations As ArrayList
        Get
            Recommendations = m_Recommendations
        End Get
    End Property

    ''' <summary>
    ''' Empties the list first so that PopulateRecommendationsDefault fills a clean collection
    ''' instead of appending to earlier entries.
    ''' </summary>
    Public Sub InitRecommendationsDefault()
        Clear()
        PopulateRecommendationsDefault(Me)

    End Sub

    ''' <summary>
    ''' Empties the old list before replacing it, so a reference obtained earlier from
    ''' Recommendations sees an empty list and does not receive later additions. Unlike
    ''' CleanUpRecommendations, items are not passed to CleanUp here.
    ''' </summary>
    Public Sub Clear()
        m_Recommendations.Clear()
        m_Recommendations = Nothing
        m_Recommendations = New ArrayList
    End Sub

    ''' <summary>
    ''' Returns True as soon as one entry's IsInFilter accepts the filter arguments; an empty list
    ''' gives False. The id parameter is Integer here, while the other lookups take Long.
    ''' </summary>
    Public Function RecommendationPresentForFilter(pRecFilter As eRecommendationFilter, pRecFilterCategory As eRecommendationCategory, pRecFilterRefObjectType As eRecommendationRefObjectType, pRecFilterRefObjectUniqueID As Integer) As Boolean
        Dim myPresent As Boolean = False
        Dim myPresentInRec As Boolean = False
        For i As Integer = 0 To m_Recommendations.Count - 1
            Dim myRec As clsRecommendation
            myRec = CType(m_Recommendations.Item(i), PriraRia.clsRecommendation)
            myPresentInRec = myRec.IsInFilter(pRecFilter, pRecFilterCategory, pRecFilterRefObjectType, pRecFilterRefObjectUniqueID)
            myPresent = myPresent Or myPresentInRec
            If (myPresent) Then Exit For
        Next

        RecommendationPresentForFilter = myPresent
    End Function

    ''' <summary>
    ''' Appends a clone of each default whose RefObjectType is BUILDING; it does not look for
    ''' entries already present, so a second call adds a second copy of each.
    ''' </summary>
    Public Sub AddRecsForBuildingNCM()
        Dim myRecDef As clsRecommendation

        ' Templates come from the global default set, not from this instance.
        Dim myDefaults As ArrayList = basGlobalSettings.RecommendationsDefault.Recommendations
        For i As Integer = 0 To myDefaults.Count - 1
            myRecDef = CType(myDefaults.Item(i), PriraRia.clsRecommendation)
            If (myRecDef.RefObjectType = eRecommendationRefObjectType.BUILDING) Then
                Dim myRec As clsRecommendation
                myRec = myRecDef.Clone()
                m_Recommendations.Add(myRec)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clones every HVAC template from the global defaults and stamps each copy with this type's
    ''' UniqueID and Name, which FindRecNCM, DelRecsForHVAC and RefreshRefObjectNameForHVAC later
    ''' match on. A Nothing argument adds nothing.
    ''' </summary>
    Public Sub AddRecsForHVACNCM(pHVAC As clsHVACType)
        If Not (pHVAC Is Nothing) Then
            Dim myRecDef As clsRecommendation

            Dim myDefaults As ArrayList = basGlobalSettings.RecommendationsDefault.Recommendations
            For i As Integer = 0 To myDefaults.Count - 1
                myRecDef = CType(myDefaults.Item(i), PriraRia.clsRecommendation)
                If (myRecDef.RefObjectType = eRecommendationRefObjectType.HVAC) Then
                    Dim myRec As clsRecommendation
                    myRec = myRecDef.Clone()
                    myRec.RefObjectUniqueID = pHVAC.UniqueID
                    myRec.RefObjectName = pHVAC.Name
                    m_Recommendations.Add(myRec)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Matches are gathered in a separate list and removed afterwards, because removing inside the
    ''' indexed loop would shift later items down and skip the one after each removal. A Nothing
    ''' argument leaves the list unchanged.
    ''' </summary>
    Public Sub DelRecsForHVAC(pHVAC As clsHVACType)
        Dim myColToDel As New ArrayList
        If Not (pHVAC Is Nothing) Then
            Dim myRec As clsRecommendation
            For i As Integer = 0 To m_Recommendations.Count - 1
                myRec = CType(m_Recommendations.Item(i), PriraRia.clsRecommendation)
                If (myRec.RefObjectType = eRecommendationRefObjectType.HVAC) Then
                    If (myRec.RefObjectUniqueID = pHVAC.UniqueID) Then
                        myColToDel.Add(myRec)
                    End If
                End If
            Next
            For i As Integer = 0 To myColToDel.Count - 1
                myRec = CType(myColToDel.Item(i), PriraRia.clsRecommendation)
                m_Recommendations.Remove(myRec)
            Next

        End If
        myColToDel.Clear()
        myColToDel = Nothing
    End Sub
    ''' <summary>
    ''' Only HVAC-type entries whose RefObjectUniqueID equals the type's UniqueID get the new name;
    ''' matching is by id, so it still finds them after the type was renamed.
    ''' </summary>
    Public Sub RefreshRefObjectNameForHVAC(pHVAC As clsHVACType)
        If Not (pHVAC Is Nothing) Then
            Dim myRec As clsRecommendation
            For i As Integer = 0 To m_Recommendations.Count - 1
                myRec = CType(m_Recommendations.Item(i), PriraRia.clsRecommendation)
                If (myRec.RefObjectType = eRecommendationRefObjectType.HVAC) Then
                    If (myRec.RefObjectUniqueID = pHVAC.UniqueID) Then
                        ' Builds a new String from the name's characters, so the stored value has
                        ' equal text but is a separate string instance.
                        myRec.RefObjectName = New String(CType(pHVAC.Name, Char()))
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Works like AddRecsForHVACNCM but for DHW templates; HVAC and DHW entries are kept apart by
    ''' RefObjectType, so equal id numbers in both do not collide.
    ''' </summary>
    Public Sub AddRecsForDHWNCM(pDHW As clsDHWType)
        If Not (pDHW Is Nothing) Then
            Dim myRecDef As clsRecommendation

            Dim myDefaults As ArrayList = basGlobalSettings.RecommendationsDefault.Recommendations
            For i As Integer = 0 To myDefaults.Count - 1
                myRecDef = CType(myDefaults.Item(i), PriraRia.clsRecommendation)
                If (myRecDef.RefObjectType = eRecommendationRefObjectType.DHW) Then
                    Dim myRec As clsRecommendation
                    myRec = myRecDef.Clone()
                    myRec.RefObjectUniqueID = pDHW.UniqueID
                    myRec.RefObjectName = pDHW.Name
                    m_Recommendations.Add(myRec)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Mirrors DelRecsForHVAC for DHW entries, with the same collect-then-remove order.
    ''' </summary>
    Public Sub DelRecsForDHW(pDHW As clsDHWType)
        Dim myColToDel As New ArrayList
        If Not (pDHW Is Nothing) Then
            Dim myRec As clsRecommendation
            For i As Integer = 0 To m_Recommendations.Count - 1
                myRec = CType(m_Recommendations.Item(i), PriraRia.clsRecommendation)
                If (myRec.RefObjectType = eRecommendationRefObjectType.DHW) Then
                    If (myRec.RefObjectUniqueID = pDHW.UniqueID) Then
                        myColToDel.Add(myRec)
                    End If
                End If
            Next
            For i As Integer = 0 To myColToDel.Count - 1
                myRec = CType(myColToDel.Item(i), PriraRia.clsRecommendation)
                m_Recommendations.Remove(myRec)
            Next

        End If
        myColToDel.Clear()
        myColToDel = Nothing
    End Sub
    ''' <summary>
    ''' Mirrors RefreshRefObjectNameForHVAC for DHW-type entries.
    ''' </summary>
    Public Sub RefreshRefObjectNameForDHW(pDHW As clsDHWType)
        If Not (pDHW Is Nothing) Then
            Dim myRec As clsRecommendation
            For i As Integer = 0 To m_Recommendations.Count - 1
                myRec = CType(m_Recommendations.Item(i), PriraRia.clsRecommendation)
                If (myRec.RefObjectType = eRecommendationRefObjectType.DHW) Then
                    If (myRec.RefObjectUniqueID = pDHW.UniqueID) Then
                        myRec.RefObjectName = New String(CType(pDHW.Name, Char()))
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole list: it clears it, adds the building entries, then adds one set per HVAC
    ''' type and one per DHW type, in the order of the global type lists. Every entry held before,
    ''' including user entries and edits, is discarded.
    ''' </summary>
    Public Sub AddRecsForProjectNCM()
        Dim myHVAC As clsHVACType
        Dim myDHW As clsDHWType

        Clear()

        AddRecsForBuildingNCM()

        For i As Integer = 0 To basGlobalSettings.HVACTypes.HVACTypes.Count - 1
            myHVAC = CType(basGlobalSettings.HVACTypes.HVACTypes.Item(i), PriraRia.clsHVACType)
            AddRecsForHVACNCM(myHVAC)
        Next

        For i As Integer = 0 To basGlobalSettings.DHWTypes.DHWTypes.Count - 1
            myDHW = CType(basGlobalSettings.DHWTypes.DHWTypes.Item(i), PriraRia.clsDHWType)
            AddRecsForDHWNCM(myDHW)
        Next

    End Sub

    ''' <summary>
    ''' Stores the passed reference itself; Nothing is ignored and no duplicate check is made.
    ''' </summary>
    Public Sub Add(ByRef pRec As clsRecommendation)
        If (pRec IsNot Nothing) Then
            m_Recommendations.Add(pRec)
        End If
    End Sub

    ''' <summary>
    ''' ArrayList.Remove finds the item with Equals and removes only its first occurrence; an item
    ''' not in the list is ignored.
    ''' </summary>
    Public Sub Del(ByRef pRec As clsRecommendation)
        If (pRec IsNot Nothing) Then
            m_Recommendations.Remove(pRec)
        End If
    End Sub
    ''' <summary>
    ''' Writes the item count first, then each item through its own Serialize into the same stream;
    ''' Deserialize reads back in exactly this order, so the two must change together.
    ''' </summary>
    Public Sub Serialize(formatter As BinaryFormatter, stream As IO.Stream)

        formatter.Serialize(stream, m_Recommendations.Count)
        For i As Integer = 0 To m_Recommendations.Count - 1
            CType(m_Recommendations(i), PriraRia.clsRecommendation).Serialize(formatter, stream)
        Next

    End Sub

    ''' <summary>
    ''' Reads the count, clears the current content, then builds that many new clsRecommendation
    ''' objects, each reading its own fields from the stream; data not written by Serialize would
    ''' misalign every read after the count.
    ''' </summary>
    Public Sub Deserialize(formatter As BinaryFormatter, stream As IO.Stream)

        Dim myCnt As Integer = CType(formatter.Deserialize(stream), Integer)

        m_Recommendations.Clear()
        Dim TmpRec As clsRecommendation
        For i As Integer = 0 To myCnt - 1
            TmpRec = New clsRecommendation()
            TmpRec.Deserialize(formatter, stream)

            m_Recommendations.Add(TmpRec)
        Next
    End Sub


    ''' <summary>
    ''' Copies pOther by serializing it into memory and reading it back into this instance, so this
    ''' list gets newly constructed items rather than pOther's references. If pOther is this same
    ''' instance, Clear runs first and the result is empty.
    ''' </summary>
    Public Sub CopyFrom(ByRef pOther As clsRecommendations)

        Clear()

        Using stream As New IO.MemoryStream()
            Dim sc As New StreamingContext(StreamingContextStates.Clone)
            Dim formatter As BinaryFormatter = New BinaryFormatter(Nothing, sc)
            pOther.Serialize(formatter, stream)
            ' The stream is rewound so that Deserialize starts at the count that Serialize wrote.
            stream.Seek(0, IO.SeekOrigin.Begin)
            Deserialize(formatter, stream)
        End Using

    End Sub

    ''' <summary>
    ''' Same round trip as CopyFrom in the other direction: this instance writes and a new
    ''' clsRecommendations reads, so this one is left unchanged.
    ''' </summary>
    Public Function Clone() As clsRecommendations
        Using stream As New IO.MemoryStream()

            Dim sc As New StreamingContext(StreamingContextStates.Clone)
            Dim formatter As BinaryFormatter = New BinaryFormatter(Nothing, sc)

            Dim myClone As New clsRecommendations()

            Serialize(formatter, stream)
            stream.Seek(0, IO.SeekOrigin.Begin)
            myClone.Deserialize(formatter, stream)

            Clone = myClone
        End Using
    End Function

    ''' <summary>
    ''' Reads the recommendation table from EPC result rows held in a one-based VB Collection. It
    ''' skips rows up to the header row and parses every later row whose first field is '(+)'. It
    ''' then writes order, impact and payback values into the matching NCM entries.
    ''' </summary>
    Public Sub Read_EPCgen_Result_Recommendations(pCol_Results_EPC_CSV As Collection)
        '     ,ORDER,OBJECT,OBJ ID,CODE,CATEGORY,USER-IN/OUT,     ENERGY IMPACT,         CO2 IMPACT, PAY-BACK,    PAY-BACK-NUM,      CO2-SAVE-POUND,   '
        Dim myRecHeader As String = ",ORDER,OBJECT,OBJ ID,CODE,CATEGORY,USER-IN/OUT,ENERGY IMPACT, CO2 IMPACT, PAY-BACK, PAY-BACK-NUM, CO2-SAVE-POUND,"
        ' The header is compared after Trim on both sides, so only leading and trailing spaces may
        ' differ; inner spacing, such as the space after ENERGY IMPACT, must match the file
        ' exactly.
        Dim myRowData As String = ""

        ' One row counter serves both loops, so the second loop continues from the row after the
        ' header. Collection indexes start at 1, so the first increment reads row 1.
        Dim pCounterRowData As Integer = 0
        '----- GOTO END OF FILE HEADER
        Dim myFinished As Boolean = False
        Do While Not (myFinished)
            pCounterRowData = pCounterRowData + 1
            myRowData = ""

            ' If no header row is found, the first loop runs past the last row, and the second
            ' loop then ends at once with no rows parsed.
            If (pCounterRowData > pCol_Results_EPC_CSV.Count) Then
                '----- END OF FILE
                myFinished = True
            Else
                '----- TAKE OUT ROW DATA
                myRowData = pCol_Results_EPC_CSV.Item(pCounterRowData)
                '----- CHECK ON THIS KIND OF TAG
                If (myRowData.Trim().Equals(myRecHeader.Trim())) Then
                    myFinished = True
                End If
            End If
        Loop

        '---------------------------------------

        '----- AFTER FILE HEADER READ EACH ROW DATA
        myFinished = False
        ' Parsed rows are collected first and applied only after all of them have been read.
        Dim myRecommendationLineInfos As New ArrayList
        Dim StrArr() As String
        Do While Not (myFinished)
            pCounterRowData = pCounterRowData + 1
            myRowData = ""

            If (pCounterRowData > pCol_Results_EPC_CSV.Count) Then
                '----- END OF FILE
                myFinished = True
            Else
                '----- TAKE OUT ROW DATA
                myRowData = pCol_Results_EPC_CSV.Item(pCounterRowData)
            End If

            If Not (myFinished) Then
                '----- SPLIT THE ROW
                StrArr = Split(myRowData, ",")
                '----- CHECK IF FIRST PART OF DATA VALUE IS THE RECOMMENDATION TAG
                Dim myValueType As String
                ' Split returns at least one element, so field 0 exists even for an empty row.
                ' Only rows tagged '(+)' after trimming and upper-casing are parsed; blank,
                ' trailing and other rows are skipped.
                myValueType = Trim(UCase(StrArr(0)))

                ' A '(+)' row needs at least 12 comma-separated fields, indexes 0 to 11, for the
                ' reads below. They follow the header: 1 order, 2 object type, 3 object id, 4
                ' code, 5 category, 6 user in/out, 7 and 8 energy and CO2 impact, 9 and 10
                ' payback, 11 CO2 save.
                If (myValueType = "(+)") Then
                    Dim myRecommendationLineInfo As New clsRecommendationLineInfo
                    '-----  read the including data row and write back the information to the recommendations
                    '----- SET VALUES
                    myRecommendationLineInfo.LineInfo_ORDER = clsRecommendationLineInfo.ConvertLinePartToSingle(StrArr(1))
                    myRecommendationLineInfo.LineInfo_OBJECT = clsRecommendationLineInfo.ConvertLinePartToRefObjectType(StrArr(2))
                    myRecommendationLineInfo.LineInfo_OBJECT_ID = clsRecommendationLineInfo.ConvertLinePartToLong(StrArr(3))

                    ' Code and category are trimmed here, while the other fields are passed
                    ' unchanged to the clsRecommendationLineInfo converters.
                    myRecommendationLineInfo.LineInfo_CODE = clsRecommendation.MapCodeSBEMStringToEnum(Trim(StrArr(4)))
                    myRecommendationLineInfo.LineInfo_CATEGORY = clsRecommendation.MapCategorySBEMStringToEnum(Trim(StrArr(5)))
                    myRecommendationLineInfo.LineInfo_USER_IN_OUT = clsRecommendationLineInfo.ConvertLinePartToLineInfoUserInOut(StrArr(6))

                    myRecommendationLineInfo.LineInfo_ENERGY_IMPACT = clsRecommendationLineInfo.ConvertLinePartToHighMediumLowUnknown(StrArr(7))
                    myRecommendationLineInfo.LineInfo_CO2_IMPACT = clsRecommendationLineInfo.ConvertLinePartToHighMediumLowUnknown(StrArr(8))
                    myRecommendationLineInfo.LineInfo_PAY_BACK = clsRecommendationLineInfo.ConvertLinePartToLongMediumShortUnknown(StrArr(9))
                    myRecommendationLineInfo.LineInfo_PAY_BACK_NUM = clsRecommendationLineInfo.ConvertLinePartToSingle(StrArr(10))
                    myRecommendationLineInfo.LineInfo_CO2_SAVE_POUND = clsRecommendationLineInfo.ConvertLinePartToGoodFairPoorUnknown(StrArr(11))

                    myRecommendationLineInfos.Add(myRecommendationLineInfo)
                End If
            End If

        Loop

        '----- PROCESS
        Dim myRec As clsRecommendation
        ' Every entry of basGlobalSettings.Recommendations first gets Order -1, so entries not
        ' named in any row stay at -1.
        For i As Integer = 0 To basGlobalSettings.Recommendations.RecCount - 1
            myRec = basGlobalSettings.Recommendations.Rec(i)
            myRec.Order = -1
        Next

        For i As Integer = 0 To myRecommendationLineInfos.Count - 1
            Dim myRecInfo As clsRecommendationLineInfo
            myRecInfo = CType(myRecommendationLineInfos.Item(i), PriraRia.clsRecommendationLineInfo)

            ' Rows with code USER are skipped. Other rows update the NCM entry found by category,
            ' code, object type and object id, and rows with no matching entry are ignored.
            If (myRecInfo.LineInfo_CODE <> eRecommendationCode.USER) Then
                myRec = RecNCM(myRecInfo.LineInfo_CATEGORY, myRecInfo.LineInfo_CODE, myRecInfo.LineInfo_OBJECT, myRecInfo.LineInfo_OBJECT_ID)

                If Not (myRec Is Nothing) Then
                    ' Order, both impacts and the CO2 save value are always taken from the row.
                    myRec.Order = myRecInfo.LineInfo_ORDER
                    myRec.EnergyImpact_DEFAULT = myRecInfo.LineInfo_ENERGY_IMPACT
                    myRec.CO2Impact_DEFAULT = myRecInfo.LineInfo_CO2_IMPACT
                    myRec.CO2SavePound_DEFAULT = myRecInfo.LineInfo_CO2_SAVE_POUND
                    ' Payback defaults are updated in both branches; for an edited entry the user
                    ' payback values are also overwritten with the row values, so a user payback
                    ' edit does not survive a new read.
                    If Not (myRec.Edited) Then
                        myRec.Payback_DEFAULT = myRecInfo.LineInfo_PAY_BACK
                        myRec.PaybackNum_DEFAULT = myRecInfo.LineInfo_PAY_BACK_NUM
                    Else
                        myRec.Payback_DEFAULT = myRecInfo.LineInfo_PAY_BACK
                        myRec.PaybackNum_DEFAULT = myRecInfo.LineInfo_PAY_BACK_NUM
                        myRec.Payback_USEREDIT = myRecInfo.LineInfo_PAY_BACK
                        myRec.PaybackNum_USEREDIT = myRecInfo.LineInfo_PAY_BACK_NUM
                    End If
                End If
            End If
        Next

        '----- SAMPLE TEST DATA
        Dim myRecOrderCnt As Integer = 0
        ' Counts NCM entries of the global list that received an Order other than -1; the count
        ' stays local to this method.
        For i As Integer = 0 To basGlobalSettings.Recommendations.RecCount - 1
            myRec = basGlobalSettings.Recommendations.Rec(i)
            If (myRec.IsRecNCM()) Then
                If (myRec.Order <> -1) Then
                    myRecOrderCnt = myRecOrderCnt + 1
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Scans the recommendations and replaces the old reference HVAC and DHW
    ''' </summary>
    Public Sub UpdateReferenceHVACandDHWNames(ByRef pSbRepairsHVAC As System.Text.StringBuilder, ByRef pSbRepairsDHW As System.Text.StringBuilder)
        '----- BEGIN GET ALL HVAC AND DHW AS HASHTABLES
        Dim myDHWs As ArrayList
        ' Runs in a fixed order. It finds HVAC types that share a UniqueID and refreshes reference
        ' names from the current types. It then gives the shared HVACs new ids and moves their
        ' entries, and deletes HVAC entries whose name or id matches no type. Last, it adds
        ' missing default entries per HVAC and per DHW type. Each stage appends a text block to
        ' pSbRepairsHVAC or pSbRepairsDHW only when it changed something.
        Dim myDHW As clsDHWType
        myDHWs = basGlobalSettings.DHWTypes.DHWTypes

        Dim myHVACs As ArrayList
        Dim myHVAC As clsHVACType
        myHVACs = basGlobalSettings.HVACTypes.HVACTypes

        Dim myRec As clsRecommendation
        Dim myUniqueIdRows As New clsUniqueId_RepairTable_HVAC
        Dim myUniqueIdRows_DOUBLE As New clsUniqueId_RepairTable_HVAC
        Dim myRepairUniqueIdsExist As Boolean = False

        '----- BEGIN CHECK FOR EXISTANCE OF TWO HVAC WITH SAME UNIQUE ID
        For i1 As Integer = 0 To myHVACs.Count - 1
            myHVAC = CType(myHVACs.Item(i1), PriraRia.clsHVACType)
            myUniqueIdRows.AddEntryHVAC(myHVAC)
        Next
        For i1 As Integer = 0 To myUniqueIdRows.Count - 1
            Dim myRow As clsUniqueId_RepairTable_HVAC_Entry
            myRow = myUniqueIdRows.Item(i1)
            ' A row holding more than one HVAC type marks a shared UniqueID; these rows drive the
            ' renumbering further down.
            If (myRow.Count > 1) Then
                myUniqueIdRows_DOUBLE.AddEntry(myRow)
            End If
        Next
        '----- END CHECK FOR EXISTANCE OF TWO HVAC WITH SAME UNIQUE ID

        '----- BEGIN CHECK FOR EXISTANCE OF RECOMMENDATIONS WITH NOT EXISTING REFERENCE OBJECTS (HVAC, DHW)
        Dim myHVACUniqueIDs As New Hashtable
        Dim myRecsReferenceHVAC As New ArrayList
        For i As Integer = 0 To myHVACs.Count - 1
            myHVAC = CType(myHVACs.Item(i), PriraRia.clsHVACType)
            ' Types with a shared UniqueID are left out, so Hashtable.Add gets distinct keys and
            ' entries pointing at a shared id are not renamed in the loop below.
            If Not (myUniqueIdRows_DOUBLE.ContainsEntryForUniqueID(myHVAC.UniqueID)) Then
                myHVACUniqueIDs.Add(myHVAC.UniqueID, myHVAC)
            End If
        Next

        Dim myDHWUniqueIDs As New Hashtable
        Dim myRecsReferenceDHW As New ArrayList
        For i As Integer = 0 To myDHWs.Count - 1
            myDHW = CType(myDHWs.Item(i), PriraRia.clsDHWType)
            ' Hashtable.Add throws on a key already present, so this step requires distinct DHW
            ' UniqueIDs.
            myDHWUniqueIDs.Add(myDHW.UniqueID, myDHW)
        Next

        Dim myCurrentRefUniqueID As Long = 0
        For i As Integer = 0 To m_Recommendations.Count - 1
            myRec = CType(m_Recommendations.Item(i), PriraRia.clsRecommendation)
            ' BUILDING entries and other object types are left untouched.
            Select Case (myRec.RefObjectType)
                Case eRecommendationRefObjectType.BUILDING
                    '----- THIS RECOMMENDATION IS CORRECT
                Case eRecommendationRefObjectType.HVAC
                    myCurrentRefUniqueID = myRec.RefObjectUniqueID
                    ' Hashtable keys compare by boxed type and value, so the Long reference id is
                    ' converted with CInt and only matches keys stored as Integer. Found entries
                    ' take the type's current name; unmatched ones are gathered in
                    ' myRecsReferenceHVAC.
                    If (myHVACUniqueIDs.ContainsKey(CInt(myCurrentRefUniqueID))) Then
                        myHVAC = CType(myHVACUniqueIDs.Item(CInt(myCurrentRefUniqueID)), PriraRia.clsHVACType)
                        myRec.RefObjectName = myHVAC.Name
                    Else
                        myRecsReferenceHVAC.Add(myRec)
                    End If
                Case eRecommendationRefObjectType.DHW
                    myCurrentRefUniqueID = myRec.RefObjectUniqueID
                    If (myDHWUniqueIDs.ContainsKey(CInt(myCurrentRefUniqueID))) Then
                        myDHW = CType(myDHWUniqueIDs.Item(CInt(myCurrentRefUniqueID)), PriraRia.clsDHWType)
                        myRec.RefObjectName = myDHW.Name
                    Else
                        myRecsReferenceDHW.Add(myRec)
                    End If
                Case Else
                    '----- OTHER OBJECTS WITH UNIQUE ID, EG PV SYSTEM
            End Select
        Next
        '----- END CHECK FOR EXISTANCE OF RECOMMENDATIONS WITH NOT EXISTING REFERENCE OBJECTS (HVAC, DHW)

        '----- BEGIN CHECK FOR EXISTANCE OF TWO HVAC WITH SAME UNIQUE ID
        Dim myOldHVACName As String = ""
        ' Renumbering happens only when at least one UniqueID is shared; the flag records that for
        ' the report.
        If (myUniqueIdRows_DOUBLE.Count > 0) Then
            myRepairUniqueIdsExist = True

            Dim myLastExistingFullHVACUniqueID As Integer = 0
            Dim myCurrentHVACUniqueID As Integer = 0
            For i1 As Integer = 0 To myHVACs.Count - 1
                myHVAC = CType(myHVACs.Item(i1), PriraRia.clsHVACType)
                myCurrentHVACUniqueID = myHVAC.UniqueID
                If (myCurrentHVACUniqueID > myLastExistingFullHVACUniqueID) Then
                    myLastExistingFullHVACUniqueID = myCurrentHVACUniqueID
                End If
            Next
            ' The global HVAC counter is set one above the highest id in use before any new id is
            ' requested; for example, ids 3, 5, 5 give 6.
            g_GlobalNumberID_HVAC = myLastExistingFullHVACUniqueID + 1

            For i1 As Integer = 0 To myUniqueIdRows_DOUBLE.Count - 1
                Dim myRow As clsUniqueId_RepairTable_HVAC_Entry
                myRow = myUniqueIdRows_DOUBLE.Item(i1)
                ' Every type in a shared row gets a new id, not only the later ones. Example:
                ' types A and B both at id 5 each get a new id in turn, and entries named A with
                ' id 5 move to A's new id, and likewise for B.
                For i2 As Integer = 0 To myRow.Count - 1
                    myHVAC = myRow.Item(i2)
                    myOldHVACName = myHVAC.Name
                    myCurrentHVACUniqueID = myHVAC.UniqueID
                    myHVAC.UniqueID = UNIQUEID_GetNext_HVAC()

                    For i3 As Integer = 0 To m_Recommendations.Count - 1
                        myRec = CType(m_Recommendations.Item(i3), PriraRia.clsRecommendation)
                        If (myRec.RefObjectType = eRecommendationRefObjectType.HVAC) Then
                            ' Entries are matched on the old name as well as the old id, because
                            ' the id alone cannot tell which of the types sharing it an entry
                            ' belonged to.
                            If (myRec.RefObjectName = myOldHVACName) Then
                                If (myRec.RefObjectUniqueID = myCurrentHVACUniqueID) Then
                                    myRec.RefObjectUniqueID = myHVAC.UniqueID
                                End If
                            End If
                        End If
                    Next

                Next
            Next

        End If
        '----- END CHECK FOR EXISTANCE OF TWO HVAC WITH SAME UNIQUE ID


        '----- BEGIN CHECK FOR RECOMMENDATIONS WITH WRONG REFERENCE HVAC
        Dim myHVACs_HASHTABLE As New Hashtable
        ' Built again after renumbering so that the id check below sees the new ids; Add would
        ' throw if two types still shared a key.
        For i As Integer = 0 To myHVACs.Count - 1
            myHVAC = CType(myHVACs.Item(i), PriraRia.clsHVACType)
            myHVACs_HASHTABLE.Add(myHVAC.UniqueID, myHVAC)
        Next

        Dim myHVACNames_HASHTABLE As New Hashtable
        Dim myRecToDel As New ArrayList
        Dim myNonExistantHVACNames As New ArrayList
        Dim myEmptyHVACName As String = ""
        For i As Integer = 0 To myHVACs.Count - 1
            myHVAC = CType(myHVACs.Item(i), PriraRia.clsHVACType)
            ' Names are keys too, so this step requires distinct HVAC names; a repeated name makes
            ' Add throw.
            myHVACNames_HASHTABLE.Add(myHVAC.Name, myHVAC)
        Next
        ' An HVAC entry is marked for deletion when its stored name or its id matches no current
        ' type, and that name is collected once for the report. An entry failing both checks is
        ' listed twice; the second Remove does nothing, since ArrayList.Remove ignores items no
        ' longer present.
        For i As Integer = 0 To m_Recommendations.Count - 1
            myRec = CType(m_Recommendations.Item(i), PriraRia.clsRecommendation)
            If (myRec.RefObjectType = eRecommendationRefObjectType.HVAC) Then
                myEmptyHVACName = myRec.RefObjectName
                '----- CHECK HASHTABLE
                If Not (myHVACNames_HASHTABLE.ContainsKey(myEmptyHVACName)) Then
                    myRecToDel.Add(myRec)
                    If Not (myNonExistantHVACNames.Contains(myEmptyHVACName)) Then
                        myNonExistantHVACNames.Add(myEmptyHVACName)
                    End If
                End If
                '----- CHECK HASHTABLE
                Dim myUniqueID As Integer = CType(myRec.RefObjectUniqueID, Integer)
                If Not (myHVACs_HASHTABLE.ContainsKey(myUniqueID)) Then
                    myRecToDel.Add(myRec)
                    If Not (myNonExistantHVACNames.Contains(myEmptyHVACName)) Then
                        myNonExistantHVACNames.Add(myEmptyHVACName)
                    End If
                End If
            End If
        Next
        For i As Integer = 0 To myRecToDel.Count - 1
            myRec = CType(myRecToDel(i), PriraRia.clsRecommendation)
            m_Recommendations.Remove(myRec)
        Next
        ' myRepairUniqueIdsExist is set only when the renumbering branch ran.
        If (myRepairUniqueIdsExist = True) Then
            MakeNewSection(pSbRepairsHVAC, True)

            pSbRepairsHVAC.Append("Errors in the internal data structure for HVAC types and recommendations were corrected.")
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append("Please rerun the calculation for getting complete information of recommendations included in the report.")
            pSbRepairsHVAC.Append(vbCrLf.ToString())
        End If
        ' Each distinct missing HVAC name is listed once, one per line, after the explanatory
        ' text.
        If (myNonExistantHVACNames.Count > 0) Then
            MakeNewSection(pSbRepairsHVAC, True)

            pSbRepairsHVAC.Append("Recommendations did exist, that referenced to not existing HVAC types.")
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append("The recommendations for these no longer existing HVAC types were deleted.")
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append("Please rerun the calculation for getting complete information of recommendations included in the report.")
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append("These referenced no longer existing HVAC names are:")
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append(vbCrLf.ToString())

            For i As Integer = 0 To myNonExistantHVACNames.Count - 1
                myEmptyHVACName = CType(myNonExistantHVACNames(i), String)
                pSbRepairsHVAC.Append("- HVAC '" & myEmptyHVACName & "'")
                pSbRepairsHVAC.Append(vbCrLf.ToString())
            Next
        End If

        '----- END CHECK FOR RECOMMENDATIONS WITH WRONG REFERENCE HVAC

        '----- BEGIN CHECK FOR MISSING ST. NCM RECOMMENDATIONS FOR HVACs
        Dim myDefaultRecommendations As ArrayList = basGlobalSettings.RecommendationsDefault.Recommendations
        Dim myRecDefault As clsRecommendation
        Dim myCheckForNCM As clsRecommendation
        Dim sbNewRecs As New Text.StringBuilder
        Dim myIndentation As String
        myIndentation = New String(" "c, 4)
        ' Runs after the deletions, so each current HVAC type ends with a matching entry for every
        ' HVAC template. RecNCM looks up the template's category and code with this type's id, and
        ' a stamped clone is added only when nothing is found.
        For i As Integer = 0 To myHVACs.Count - 1
            myHVAC = CType(myHVACs.Item(i), PriraRia.clsHVACType)

            For i1 As Integer = 0 To myDefaultRecommendations.Count - 1
                myRecDefault = CType(myDefaultRecommendations.Item(i1), PriraRia.clsRecommendation)
                If (myRecDefault.RefObjectType = eRecommendationRefObjectType.HVAC) Then
                    myCheckForNCM = RecNCM(myRecDefault.Category, myRecDefault.Code, eRecommendationRefObjectType.HVAC, myHVAC.UniqueID)
                    If (myCheckForNCM Is Nothing) Then
                        myRec = myRecDefault.Clone()
                        myRec.RefObjectName = myHVAC.Name
                        myRec.RefObjectUniqueID = myHVAC.UniqueID
                        ' Each addition is recorded in sbNewRecs, with its category and code
                        ' indented by four spaces beneath the type name.
                        m_Recommendations.Add(myRec)
                        '---
                        sbNewRecs.Append("- Added missing standard NCM recommendation for HVAC type '")
                        sbNewRecs.Append(myHVAC.Name)
                        sbNewRecs.Append("'")
                        sbNewRecs.Append(vbCrLf.ToString())
                        sbNewRecs.Append(myIndentation.ToString())
                        sbNewRecs.Append("- Category: '")
                        sbNewRecs.Append(myRec.Category_SBEMString)
                        sbNewRecs.Append("'")
                        sbNewRecs.Append(vbCrLf.ToString())
                        sbNewRecs.Append(myIndentation.ToString())
                        sbNewRecs.Append("- Code: '")
                        sbNewRecs.Append(myRec.Code_SBEMString)
                        sbNewRecs.Append("'")
                        sbNewRecs.Append(vbCrLf.ToString())
                    End If
                End If
            Next
        Next
        ' The HVAC block is written only if at least one entry was added.
        If (sbNewRecs.ToString().Length > 0) Then
            MakeNewSection(pSbRepairsHVAC, True)

            pSbRepairsHVAC.Append("Standard NCM recommendations were missing for HVAC types.")
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append("Please rerun the calculation for getting complete information of recommendations included in the report.")
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append("Detailed information about the added recommendations: ")
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append(vbCrLf.ToString())
            pSbRepairsHVAC.Append(sbNewRecs.ToString())
        End If
        '----- END CHECK FOR MISSING ST. NCM RECOMMENDATIONS FOR HVACs


        '----- BEGIN CHECK FOR MISSING ST. NCM RECOMMENDATIONS FOR DHWs
        Dim sbNewRecsDHW As New Text.StringBuilder
        ' Same check for DHW types, reported into pSbRepairsDHW instead; DHW entries with unknown
        ' references are kept, since only HVAC entries were deleted above.
        For i As Integer = 0 To myDHWs.Count - 1
            myDHW = CType(myDHWs.Item(i), PriraRia.clsDHWType)

            For i1 As Integer = 0 To myDefaultRecommendations.Count - 1
                myRecDefault = CType(myDefaultRecommendations.Item(i1), PriraRia.clsRecommendation)
                If (myRecDefault.RefObjectType = eRecommendationRefObjectType.DHW) Then
                    myCheckForNCM = RecNCM(myRecDefault.Category, myRecDefault.Code, eRecommendationRefObjectType.DHW, myDHW.UniqueID)
                    If (myCheckForNCM Is Nothing) Then
                        myRec = myRecDefault.Clone()
                        myRec.RefObjectName = myDHW.Name
                        myRec.RefObjectUniqueID = myDHW.UniqueID
                        m_Recommendations.Add(myRec)
                        '---
                        sbNewRecsDHW.Append("- Added missing standard NCM recommendation for DHW type '")
                        sbNewRecsDHW.Append(myDHW.Name)
                        sbNewRecsDHW.Append("'")
                        sbNewRecsDHW.Append(vbCrLf.ToString())
                        sbNewRecsDHW.Append(myIndentation.ToString())
                        sbNewRecsDHW.Append("- Category: '")
                        sbNewRecsDHW.Append(myRec.Category_SBEMString)
                        sbNewRecsDHW.Append("'")
                        sbNewRecsDHW.Append(vbCrLf.ToString())
                        sbNewRecsDHW.Append(myIndentation.ToString())
                        sbNewRecsDHW.Append("- Code: '")
                        sbNewRecsDHW.Append(myRec.Code_SBEMString)
                        sbNewRecsDHW.Append("'")
                        sbNewRecsDHW.Append(vbCrLf.ToString())
                    End If
                End If
            Next
        Next
        ' Appended to the DHW builder only when something was added.
        If (sbNewRecsDHW.ToString().Length > 0) Then
            MakeNewSection(pSbRepairsDHW, True)

            pSbRepairsDHW.Append("Standard NCM recommendations were missing for DHW types.")
            pSbRepairsDHW.Append(vbCrLf.ToString())
            pSbRepairsDHW.Append(vbCrLf.ToString())
            pSbRepairsDHW.Append("Please rerun the calculation for getting complete information of recommendations included in the report.")
            pSbRepairsDHW.Append(vbCrLf.ToString())
            pSbRepairsDHW.Append(vbCrLf.ToString())
            pSbRepairsDHW.Append("Detailed information about the added recommendations: ")
            pSbRepairsDHW.Append(vbCrLf.ToString())
            pSbRepairsDHW.Append(vbCrLf.ToString())
            pSbRepairsDHW.Append(sbNewRecsDHW.ToString())
        End If
        '----- END CHECK FOR MISSING ST. NCM RECOMMENDATIONS FOR DHWs

    End Sub

End Class
