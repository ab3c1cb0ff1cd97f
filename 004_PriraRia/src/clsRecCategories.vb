''' <summary>
''' Holds a list of recommendation categories and answers, for each category, which reference object
''' kinds (building, HVAC, DHW) it allows. Every lookup goes through FindCategory, a linear scan of
''' the list, and then reads the matching category's own flag or code. When the category is absent,
''' the lookup falls back to False or NONE. The default property dispatches on the object kind to
''' the three per-kind properties. Init hands this instance to basDatabase.PopulateRecCategories to
''' be filled, and CleanUp releases the list, so no lookup or Clear should run afterwards unless
''' RecCategories is given a new list.
''' </summary>
Class clsRecCategories

    Private m_RecCategories As New ArrayList


    '----------------------------------------------------------------------------------------
    ' 28.07.09
    '----------------------------------------------------------------------------------------
    Public Sub CleanUp()
        ' The Nothing check lets CleanUp run twice, or after RecCategories was set to Nothing,
        ' without failing.
        If Not (m_RecCategories Is Nothing) Then
            m_RecCategories.Clear()
        End If
        ' From here on, FindCategory's Count and Clear would throw NullReferenceException until a
        ' list is assigned again.
        m_RecCategories = Nothing
    End Sub

    '----------------------------------------------------------------------------------------
    ' 27.07.09
    '----------------------------------------------------------------------------------------
    Private Function FindCategory(ByVal pCategory As eRecommendationCategory) As Integer
        Dim CurrCat As clsRecCategory

        ' -1 is the not-found signal every caller tests for, and an empty list also yields -1.
        FindCategory = -1

        For i As Integer = 0 To m_RecCategories.Count - 1
            ' The item is assigned to clsRecCategory without an explicit cast, so any other kind
            ' of object in the list makes this line fail.
            CurrCat = m_RecCategories(i)
            If CurrCat.Category = pCategory Then
                FindCategory = i
                ' Because the scan stops at the first match, only the earliest entry is ever read
                ' when one category appears more than once.
                Exit For
            End If
        Next
    End Function

    '----------------------------------------------------------------------------------------
    ' 27.07.09
    '----------------------------------------------------------------------------------------
    Default Public ReadOnly Property RefObjectType_Possible(ByVal pCategory As eRecommendationCategory, ByVal pRefObjectType As eRecommendationRefObjectType) As Boolean
        Get
            ' Preset so that any ref object type outside the three cases below reports not
            ' possible.
            RefObjectType_Possible = False

            Select Case pRefObjectType
                Case eRecommendationRefObjectType.BUILDING
                    RefObjectType_Possible = Me.RefObjectType_Possible_BUILDING(pCategory)
                Case eRecommendationRefObjectType.HVAC
                    RefObjectType_Possible = Me.RefObjectType_Possible_HVAC(pCategory)
                Case eRecommendationRefObjectType.DHW
                    RefObjectType_Possible = Me.RefObjectType_Possible_DHW(pCategory)
            End Select
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    ' 20.07.09
    '----------------------------------------------------------------------------------------
    Public ReadOnly Property RefObjectType_Possible_BUILDING(ByVal pCategory As eRecommendationCategory) As Boolean
        Get
            Dim idx As Integer
            ' Stays False when the category is not in the list, for example before Init has filled
            ' it.
            RefObjectType_Possible_BUILDING = False

            idx = FindCategory(pCategory)
            If (idx <> -1) Then
                Dim aCat As clsRecCategory
                aCat = m_RecCategories(idx)
                RefObjectType_Possible_BUILDING = aCat.RefObjectType_Possible_BUILDING
            End If
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    ' 20.07.09
    '----------------------------------------------------------------------------------------
    Public ReadOnly Property RefObjectType_Possible_HVAC(ByVal pCategory As eRecommendationCategory) As Boolean
        Get
            Dim idx As Integer
            ' Same not-found rule as the BUILDING property.
            RefObjectType_Possible_HVAC = False

            idx = FindCategory(pCategory)
            If (idx <> -1) Then
                Dim aCat As clsRecCategory
                aCat = m_RecCategories(idx)
                RefObjectType_Possible_HVAC = aCat.RefObjectType_Possible_HVAC
            End If
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    ' 20.07.09
    '----------------------------------------------------------------------------------------
    Public ReadOnly Property RefObjectType_Possible_DHW(ByVal pCategory As eRecommendationCategory) As Boolean
        Get
            Dim idx As Integer
            ' Same not-found rule as the BUILDING property.
            RefObjectType_Possible_DHW = False

            idx = FindCategory(pCategory)
            If (idx <> -1) Then
                Dim aCat As clsRecCategory
                aCat = m_RecCategories(idx)
                RefObjectType_Possible_DHW = aCat.RefObjectType_Possible_DHW
            End If
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    ' 20.07.09
    '----------------------------------------------------------------------------------------
    Public ReadOnly Property RefObjectType_Possible_Code(ByVal pCategory As eRecommendationCategory) As eRecommendationRefObjectTypeCode
        Get
            Dim idx As Integer
            ' NONE is the result when the category is not found.
            Dim bRet As eRecommendationRefObjectTypeCode = eRecommendationRefObjectTypeCode.NONE

            idx = FindCategory(pCategory)
            If (idx <> -1) Then
                Dim aCat As clsRecCategory
                aCat = m_RecCategories(idx)
                ' Returns the category's actual combination of types.
                bRet = aCat.RefObjectType_Possible_Code
            End If

            'vbTrue(-1) als 8 Bit Value = FFh 
            'vbTrue(-1) als 16bit Integer = FFFFh
            'vbTrue(-1) als 32bit Integer = FFFFFFFFh
            'vbTrue(-1) als größerer Integer FFFF FFFF FFFF FFFF
            RefObjectType_Possible_Code = bRet
        End Get
    End Property

    Public Property RecCategories() As ArrayList
        Get
            ' Returns the live list, not a copy, so callers that add or remove items change what
            ' every lookup sees.
            RecCategories = m_RecCategories
        End Get
        Set(ByVal value As ArrayList)
            ' Stores the reference passed in, and assigning Nothing affects later calls the same
            ' way CleanUp does.
            m_RecCategories = value
        End Set
    End Property

    Public Sub Clear()
        ' Empties the list but keeps the object, unlike CleanUp, so lookups still run and return
        ' False or NONE.
        m_RecCategories.Clear()
    End Sub

    Public Sub Init()
        ' Call this before any lookup, because until the list holds categories every property
        ' returns False or NONE.
        basDatabase.PopulateRecCategories(Me)
    End Sub

End Class
