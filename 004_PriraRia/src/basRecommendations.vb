' Fills Windows Forms combo boxes with recommendation choices: categories, HVAC and DHW types,
' reference object types, and three fixed rating scales. The category, HVAC, DHW and
' reference-type lists each have two public overloads that feed one private routine carrying a
' pForFiltering flag, and that routine hands every candidate value to a per-entry routine which
' decides whether it gets an item. In classification mode every defined value is listed and the
' "no filter" entry is left out. In filtering mode the "no filter" entry comes first, and other
' values appear only when clsRecommendations.RecommendationPresentForFilter finds a match. Every
' fill clears the combo first, so the item order is exactly the order of the add calls.
Option Explicit On

Imports VB = Microsoft.VisualBasic

Module basRecommendations

#Region "Fill ComboBox Wrappers"

    ''' <summary>
    ''' Classification overload: lists the nine categories from HEATING to OTHER with no "no filter"
    ''' entry, and needs no recommendations object.
    ''' </summary>
    Public Sub Fill_Cmb_Category(ByRef pCmb As ComboBox)
        ' Nothing, All, UNDEFINED_FILTER and -1 only fill the parameter slots; the entry routine
        ' reads none of them when pForFiltering is False.
        Fill_Cmb_Category_Internal(pCmb, False, Nothing, eRecommendationFilter.All, eRecommendationRefObjectType.UNDEFINED_FILTER, -1)
    End Sub

    ''' <summary>
    ''' Filtering overload: pRecommendations must be set, because each category from HEATING to
    ''' OTHER is checked against it. The reference object type and ID narrow that check, so the
    ''' offered categories follow the current reference object selection.
    ''' </summary>
    Public Sub Fill_Cmb_Category( _
     ByRef pCmb As ComboBox, _
      ByRef pRecommendations As clsRecommendations, _
      ByVal pFilter As eRecommendationFilter, _
      ByVal pFilterRefObjectType As eRecommendationRefObjectType, _
      ByVal pFilterRefObjectUniqueID As Long)
        Fill_Cmb_Category_Internal(pCmb, True, pRecommendations, pFilter, pFilterRefObjectType, pFilterRefObjectUniqueID)
    End Sub

    ''' <summary>
    ''' Entries are tried in a fixed order, UNDEFINED_FILTER then HEATING through OTHER, and the
    ''' combo's item indexes follow that order, skipping any category the entry routine drops.
    ''' Example: in filtering mode, if only HEATING and DHW have matching recommendations, the items
    ''' are UNDEFINED_FILTER, HEATING, DHW at indexes 0, 1 and 2.
    ''' </summary>
    Private Sub Fill_Cmb_Category_Internal( _
     ByRef pCmb As ComboBox, _
      ByVal pForFiltering As Boolean, _
      ByRef pRecommendations As clsRecommendations, _
      ByVal pFilter As eRecommendationFilter, _
      ByVal pFilterRefObjectType As eRecommendationRefObjectType, _
      ByVal pFilterRefObjectUniqueID As Long)

        ' Clearing first lets the routine be called again after a filter change without leaving
        ' earlier entries behind.
        pCmb.Items.Clear()
        ' option only available for filtering
        Fill_Cmb_Category_Entry(pCmb, eRecommendationCategory.UNDEFINED_FILTER, pForFiltering, pRecommendations, pFilter, pFilterRefObjectType, pFilterRefObjectUniqueID)
        ' options for filterng and classification:
        Fill_Cmb_Category_Entry(pCmb, eRecommendationCategory.HEATING, pForFiltering, pRecommendations, pFilter, pFilterRefObjectType, pFilterRefObjectUniqueID)
        Fill_Cmb_Category_Entry(pCmb, eRecommendationCategory.COOLING, pForFiltering, pRecommendations, pFilter, pFilterRefObjectType, pFilterRefObjectUniqueID)
        Fill_Cmb_Category_Entry(pCmb, eRecommendationCategory.DHW, pForFiltering, pRecommendations, pFilter, pFilterRefObjectType, pFilterRefObjectUniqueID)
        Fill_Cmb_Category_Entry(pCmb, eRecommendationCategory.LIGHTING, pForFiltering, pRecommendations, pFilter, pFilterRefObjectType, pFilterRefObjectUniqueID)
        Fill_Cmb_Category_Entry(pCmb, eRecommendationCategory.RENEWABLES, pForFiltering, pRecommendations, pFilter, pFilterRefObjectType, pFilterRefObjectUniqueID)
        Fill_Cmb_Category_Entry(pCmb, eRecommendationCategory.OVERHEATING, pForFiltering, pRecommendations, pFilter, pFilterRefObjectType, pFilterRefObjectUniqueID)
        Fill_Cmb_Category_Entry(pCmb, eRecommendationCategory.ENVELOPE, pForFiltering, pRecommendations, pFilter, pFilterRefObjectType, pFilterRefObjectUniqueID)
        Fill_Cmb_Category_Entry(pCmb, eRecommendationCategory.FUEL_SWITCHING, pForFiltering, pRecommendations, pFilter, pFilterRefObjectType, pFilterRefObjectUniqueID)
        ' for filtering and classification:
        Fill_Cmb_Category_Entry(pCmb, eRecommendationCategory.OTHER, pForFiltering, pRecommendations, pFilter, pFilterRefObjectType, pFilterRefObjectUniqueID)
    End Sub

    ''' <summary>
    ''' Decides whether one category gets an item: classification mode drops only UNDEFINED_FILTER;
    ''' filtering mode keeps UNDEFINED_FILTER unconditionally and keeps other categories only when a
    ''' matching recommendation exists.
    ''' </summary>
    Private Sub Fill_Cmb_Category_Entry( _
     ByRef pCmb As ComboBox, _
      ByRef pCategory As eRecommendationCategory, _
      ByVal pForFiltering As Boolean, _
      ByRef pRecommendations As clsRecommendations, _
      ByVal pFilter As eRecommendationFilter, _
      ByVal pFilterRefObjectType As eRecommendationRefObjectType, _
      ByVal pFilterRefObjectUniqueID As Long)

        If pForFiltering = False Then
            ' if this combo is used for codes classification
            If pCategory <> eRecommendationCategory.UNDEFINED_FILTER Then ' no UNDEFINED_FILTER for use of caegory code editing/classification
                pCmb.Items.Add(New clsRecCmbEntryCategory(pCategory))
            Else
                ' Returns without adding, so a classification combo never offers the no-filter
                ' category.
                Exit Sub
            End If
        Else
            ' if this combo is used for filtering recommendations
            If pCategory <> eRecommendationCategory.UNDEFINED_FILTER Then ' for all other filtering options:
                ' The candidate category takes the place of a category filter here, while the
                ' caller's filter and reference object values are passed through unchanged, so the
                ' question asked is whether this category has any recommendation under the other
                ' current selections.
                If pRecommendations.RecommendationPresentForFilter(pFilter, pCategory, pFilterRefObjectType, pFilterRefObjectUniqueID) = True Then
                    pCmb.Items.Add(New clsRecCmbEntryCategory(pCategory))
                End If
            Else ' for the UNDEFINED_FILTER option:
                ' Added without a presence check so the user can always return to the unfiltered
                ' view, even when no category matches.
                pCmb.Items.Add(New clsRecCmbEntryCategory(eRecommendationCategory.UNDEFINED_FILTER))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Classification overload for HVAC types: lists every entry in the global HVAC type
    ''' collection; no recommendations object is needed.
    ''' </summary>
    Public Sub Fill_Cmb_RefObjectName_HVAC(ByRef pCmb As ComboBox)
        Fill_Cmb_RefObjectName_HVAC_INTERAL(pCmb, False, Nothing, eRecommendationFilter.All, eRecommendationCategory.UNDEFINED_FILTER)
    End Sub

    ''' <summary>
    ''' Filtering overload: pRecommendations must be set whenever the HVAC type collection has
    ''' entries, since each type is checked against it. pFilterCategory narrows the check, so the
    ''' list follows the category selection.
    ''' </summary>
    Public Sub Fill_Cmb_RefObjectName_HVAC( _
     ByRef pCmb As ComboBox, _
      ByRef pRecommendations As clsRecommendations, _
      ByVal pFilter As eRecommendationFilter, _
      ByVal pFilterCategory As eRecommendationCategory)
        Fill_Cmb_RefObjectName_HVAC_INTERAL(pCmb, True, pRecommendations, pFilter, pFilterCategory)
    End Sub

    Private Sub Fill_Cmb_RefObjectName_HVAC_INTERAL( _
     ByRef pCmb As ComboBox, _
      ByVal pForFiltering As Boolean, _
      ByRef pRecommendations As clsRecommendations, _
      ByVal pFilter As eRecommendationFilter, _
      ByVal pFilterCategory As eRecommendationCategory)

        Dim lHVACTypes As clsHVACTypes
        Dim lHVACType As clsHVACType
        Dim lIx As Integer

        ' Read from the shared global setting on each call, so the combo reflects the types
        ' defined at that moment, in the collection's index order.
        lHVACTypes = basGlobalSettings.HVACTypes

        pCmb.Items.Clear()

        ' With an empty type collection, classification leaves the combo empty and filtering
        ' leaves only the no-filter item.
        If pForFiltering = False Then
            ' if this combo is used for codes classification
            For lIx = 0 To lHVACTypes.HVACTypes.Count - 1 ' HVACtypes contains all defined types 
                ' CType throws InvalidCastException if a collection item is not a clsHVACType.
                lHVACType = CType(lHVACTypes.HVACTypes.Item(lIx), clsHVACType)
                Fill_Cmb_RefObjectName_HVAC_Entry(pCmb, lHVACType, pForFiltering, pRecommendations, pFilter, pFilterCategory)
            Next
        Else
            ' if this combo is used for filtering recommendations
            pCmb.Items.Add(New clsRecCmbEntryHVAC(Nothing)) ' no filtering
            ' The no-filter item added just before this loop stays at index 0 whatever the loop
            ' adds after it.
            For lIx = 0 To lHVACTypes.HVACTypes.Count - 1 ' only types for which recommendations exist
                lHVACType = CType(lHVACTypes.HVACTypes.Item(lIx), clsHVACType)
                Fill_Cmb_RefObjectName_HVAC_Entry(pCmb, lHVACType, pForFiltering, pRecommendations, pFilter, pFilterCategory)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds at most one HVAC type item; a Nothing type is dropped in classification mode and
    ''' becomes a no-filter item in filtering mode.
    ''' </summary>
    Private Sub Fill_Cmb_RefObjectName_HVAC_Entry( _
     ByRef pCmb As ComboBox, _
      ByRef pHVACType As clsHVACType, _
      ByVal pForFiltering As Boolean, _
      ByRef pRecommendations As clsRecommendations, _
      ByVal pFilter As eRecommendationFilter, _
      ByVal pFilterCategory As eRecommendationCategory)

        If pForFiltering = False Then
            ' if this combo is used for codes classification
            If pHVACType IsNot Nothing Then ' no nothing for use of HVAC Type editing/classification
                pCmb.Items.Add(New clsRecCmbEntryHVAC(pHVACType))
            End If
        Else
            ' if this combo is used for filtering recommendations
            If pHVACType IsNot Nothing Then ' all other filtering options
                ' Checks presence for this single HVAC object by its UniqueID, combined with the
                ' caller's filter and category.
                If pRecommendations.RecommendationPresentForFilter(pFilter, pFilterCategory, eRecommendationRefObjectType.HVAC, pHVACType.UniqueID) = True Then
                    pCmb.Items.Add(New clsRecCmbEntryHVAC(pHVACType))
                End If
            Else ' UNDEFINED_FILTER 
                ' Reached only when a collection item is Nothing; like the item added before the
                ' loop, it carries Nothing as its type.
                pCmb.Items.Add(New clsRecCmbEntryHVAC(Nothing))
            End If
        End If

    End Sub

    ''' <summary>
    ''' DHW counterpart of the HVAC classification overload: lists every entry of the global DHW
    ''' type collection.
    ''' </summary>
    Public Sub Fill_Cmb_RefObjectName_DHW(ByRef pCmb As ComboBox)
        Fill_Cmb_RefObjectName_DHW_INTERAL(pCmb, False, Nothing, eRecommendationFilter.All, eRecommendationCategory.UNDEFINED_FILTER)
    End Sub

    ''' <summary>
    ''' Filtering overload with the same rules as the HVAC one; pRecommendations must be set
    ''' whenever any DHW types are defined.
    ''' </summary>
    Public Sub Fill_Cmb_RefObjectName_DHW( _
     ByRef pCmb As ComboBox, _
      ByRef pRecommendations As clsRecommendations, _
      ByVal pFilter As eRecommendationFilter, _
      ByVal pFilterCategory As eRecommendationCategory)
        Fill_Cmb_RefObjectName_DHW_INTERAL(pCmb, True, pRecommendations, pFilter, pFilterCategory)
    End Sub

    ''' <summary>
    ''' Same flow as the HVAC routine, reading basGlobalSettings.DHWTypes instead; with no types
    ''' defined, the filtering combo holds only its leading no-filter item.
    ''' </summary>
    Private Sub Fill_Cmb_RefObjectName_DHW_INTERAL( _
     ByRef pCmb As ComboBox, _
      ByVal pForFiltering As Boolean, _
      ByRef pRecommendations As clsRecommendations, _
      ByVal pFilter As eRecommendationFilter, _
      ByVal pFilterCategory As eRecommendationCategory)

        Dim lDHWTypes As clsDHWTypes
        Dim lDHWType As clsDHWType
        Dim lIx As Integer

        lDHWTypes = basGlobalSettings.DHWTypes

        pCmb.Items.Clear()

        If pForFiltering = False Then
            ' if this combo is used for codes classification
            For lIx = 0 To lDHWTypes.DHWTypes.Count - 1 ' DHWtypes contains all defined types 
                ' CType throws InvalidCastException if a collection item is not a clsDHWType.
                lDHWType = CType(lDHWTypes.DHWTypes.Item(lIx), clsDHWType)
                Fill_Cmb_RefObjectName_DHW_Entry(pCmb, lDHWType, pForFiltering, pRecommendations, pFilter, pFilterCategory)
            Next
        Else
            ' if this combo is used for filtering recommendations
            pCmb.Items.Add(New clsRecCmbEntryDHW(Nothing)) ' no filtering
            For lIx = 0 To lDHWTypes.DHWTypes.Count - 1 ' only types for which recommendations exist
                lDHWType = CType(lDHWTypes.DHWTypes.Item(lIx), clsDHWType)
                Fill_Cmb_RefObjectName_DHW_Entry(pCmb, lDHWType, pForFiltering, pRecommendations, pFilter, pFilterCategory)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds at most one DHW item per call, following the same rules as the HVAC entry routine.
    ''' </summary>
    Private Sub Fill_Cmb_RefObjectName_DHW_Entry( _
     ByRef pCmb As ComboBox, _
      ByRef pDHWType As clsDHWType, _
      ByVal pForFiltering As Boolean, _
      ByRef pRecommendations As clsRecommendations, _
      ByVal pFilter As eRecommendationFilter, _
      ByVal pFilterCategory As eRecommendationCategory)

        If pForFiltering = False Then
            ' if this combo is used for codes classification
            If pDHWType IsNot Nothing Then ' no nothing for use of DHW Type editing/classification
                pCmb.Items.Add(New clsRecCmbEntryDHW(pDHWType))
            End If
        Else
            ' if this combo is used for filtering recommendations
            If pDHWType IsNot Nothing Then ' all other filtering options
                ' Uses eRecommendationRefObjectType.DHW with the type's UniqueID, so only
                ' recommendations tied to that DHW object count toward showing it.
                If pRecommendations.RecommendationPresentForFilter(pFilter, pFilterCategory, eRecommendationRefObjectType.DHW, pDHWType.UniqueID) = True Then
                    pCmb.Items.Add(New clsRecCmbEntryDHW(pDHWType))
                End If
            Else ' UNDEFINED_FILTER 
                pCmb.Items.Add(New clsRecCmbEntryDHW(Nothing))
            End If
        End If
    End Sub

#End Region

#Region "Fill ComboBoxes - Standalone"

    ' ---------------------------------------------------------------------------------------
    ' Sub Fill_Cmb_Code()
    '
    ' Description:
    ' Fills specified Combo by available recommendation classifications code entries.
    '
    ' Inputs:
    '   -> pCmb => filled combobox
    '
    ' ---------------------------------------------------------------------------------------
    Private Sub Fill_Cmb_Code(ByRef pCmb As ComboBox)

        ' Lists the nine named categories, then the raw values 10 through 42 in ascending order,
        ' then UNDEFINED_FILTER last; unlike the category fill, nothing is checked against
        ' recommendations.
        pCmb.Items.Clear()
        pCmb.Items.Add(New clsRecCmbEntryCategory(eRecommendationCategory.HEATING))
        pCmb.Items.Add(New clsRecCmbEntryCategory(eRecommendationCategory.COOLING))
        pCmb.Items.Add(New clsRecCmbEntryCategory(eRecommendationCategory.DHW))
        pCmb.Items.Add(New clsRecCmbEntryCategory(eRecommendationCategory.LIGHTING))
        pCmb.Items.Add(New clsRecCmbEntryCategory(eRecommendationCategory.RENEWABLES))
        pCmb.Items.Add(New clsRecCmbEntryCategory(eRecommendationCategory.OVERHEATING))
        pCmb.Items.Add(New clsRecCmbEntryCategory(eRecommendationCategory.ENVELOPE))
        pCmb.Items.Add(New clsRecCmbEntryCategory(eRecommendationCategory.FUEL_SWITCHING))
        pCmb.Items.Add(New clsRecCmbEntryCategory(eRecommendationCategory.OTHER))
        ' These values are converted straight from integers; CType from Integer to an enum accepts
        ' any value, named or not, so each item is created regardless of what the enum defines.
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(10, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(11, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(12, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(13, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(14, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(15, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(16, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(17, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(18, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(19, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(20, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(21, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(22, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(23, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(24, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(25, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(26, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(27, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(28, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(29, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(30, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(31, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(32, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(33, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(34, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(35, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(36, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(37, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(38, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(39, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(40, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(41, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(CType(42, eRecommendationCategory)))
        pCmb.Items.Add(New clsRecCmbEntryCategory(eRecommendationCategory.UNDEFINED_FILTER))
    End Sub

    ''' <summary>
    ''' Fixed four-item list with HIGH, MEDIUM, LOW and UNKNOWN at indexes 0 to 3; no
    ''' recommendations are consulted.
    ''' </summary>
    Public Sub Fill_Cmb_HighMediumLowUnknown(ByRef pCmb As ComboBox)
        pCmb.Items.Clear()
        pCmb.Items.Add(New clsRecCmbEntryHighMediumLowUnknown(eRecommendationHighMediumLowUnknown.HIGH))
        pCmb.Items.Add(New clsRecCmbEntryHighMediumLowUnknown(eRecommendationHighMediumLowUnknown.MEDIUM))
        pCmb.Items.Add(New clsRecCmbEntryHighMediumLowUnknown(eRecommendationHighMediumLowUnknown.LOW))
        pCmb.Items.Add(New clsRecCmbEntryHighMediumLowUnknown(eRecommendationHighMediumLowUnknown.UNKNOWN))
    End Sub

    ''' <summary>
    ''' Same pattern, with GOOD, FAIR, POOR and UNKNOWN at indexes 0 to 3.
    ''' </summary>
    Public Sub Fill_Cmb_GoodFairPoorUnknown(ByRef pCmb As ComboBox)
        pCmb.Items.Clear()
        pCmb.Items.Add(New clsRecCmbEntryGoodFairPoorUnknown(eRecommendationGoodFairPoorUnknown.GOOD))
        pCmb.Items.Add(New clsRecCmbEntryGoodFairPoorUnknown(eRecommendationGoodFairPoorUnknown.FAIR))
        pCmb.Items.Add(New clsRecCmbEntryGoodFairPoorUnknown(eRecommendationGoodFairPoorUnknown.POOR))
        pCmb.Items.Add(New clsRecCmbEntryGoodFairPoorUnknown(eRecommendationGoodFairPoorUnknown.UNKNOWN))
    End Sub

    ''' <summary>
    ''' Same pattern, with LONG, MEDIUM, SHORT and UNKNOWN at indexes 0 to 3.
    ''' </summary>
    Public Sub Fill_Cmb_LongMediumShortUnknown(ByRef pCmb As ComboBox)
        pCmb.Items.Clear()
        pCmb.Items.Add(New clsRecCmbEntryLongMediumShortUnknown(eRecommendationLongMediumShortUnknown.LONG))
        pCmb.Items.Add(New clsRecCmbEntryLongMediumShortUnknown(eRecommendationLongMediumShortUnknown.MEDIUM))
        pCmb.Items.Add(New clsRecCmbEntryLongMediumShortUnknown(eRecommendationLongMediumShortUnknown.SHORT))
        pCmb.Items.Add(New clsRecCmbEntryLongMediumShortUnknown(eRecommendationLongMediumShortUnknown.UNKNOWN))
    End Sub

    ' ---------------------------------------------------------------------------------------
    ' Sub Fill_Cmb_RefObjectType(pCmb, pCode)
    '
    ' Description:
    ' Fills specified Combo by available reference object types depending on given code.
    '
    ' Inputs:
    '   -> pCmb => filled combobox
    '   -> pCode => decides the offered types for classification
    '               combine codes as below, e.g. for all reference types: eRecommendationRefObjectTypeCode.BUILDING + eRecommendationRefObjectTypeCode.HVAC + eRecommendationRefObjectTypeCode.DHW
    '               for filtering, the overload without code passes eRecommendationRefObjectTypeCode.NONE
    ' ---------------------------------------------------------------------------------------
    Public Sub Fill_Cmb_RefObjectType(ByRef pCmb As ComboBox, ByVal pCode As eRecommendationRefObjectTypeCode)
        ' Classification path: pCode alone decides which types appear, and the recommendation
        ' arguments are placeholders.
        Fill_Cmb_RefObjectType_INTERNAL(pCmb, pCode, False, Nothing, eRecommendationFilter.All, eRecommendationCategory.UNDEFINED_FILTER)
    End Sub

    Public Sub Fill_Cmb_RefObjectType( _
     ByRef pCmb As ComboBox, _
     ByRef pRecommendations As clsRecommendations, _
     ByVal pFilter As eRecommendationFilter, _
     ByVal pFilterCategory As eRecommendationCategory)
        ' NONE only fills the pCode slot; the filtering branch never reads pCode and lists every
        ' type that passes the presence check.
        Fill_Cmb_RefObjectType_INTERNAL(pCmb, eRecommendationRefObjectTypeCode.NONE, True, pRecommendations, pFilter, pFilterCategory)
    End Sub

    ''' <summary>
    ''' Classification adds BUILDING, HVAC and DHW in that fixed order, each only when its flag is
    ''' set in pCode; filtering always tries UNDEFINED_FILTER, BUILDING, HVAC and DHW in that order.
    ''' </summary>
    Private Sub Fill_Cmb_RefObjectType_INTERNAL( _
     ByRef pCmb As ComboBox, _
     ByVal pCode As eRecommendationRefObjectTypeCode, _
     ByVal pForFiltering As Boolean, _
     ByRef pRecommendations As clsRecommendations, _
     ByVal pFilter As eRecommendationFilter, _
     ByVal pFilterCategory As eRecommendationCategory)

        pCmb.Items.Clear()

        If pForFiltering = False Then
            ' if this combo is used for codes classification then no undefined_filter option
            If (pCode And eRecommendationRefObjectTypeCode.BUILDING) <> 0 Then ' for all codes allowing this reference object types in classification
                ' Fixed placeholders are passed instead of the caller's values, because the entry
                ' routine ignores them when pForFiltering is False.
                Fill_Cmb_RefObjectType_Entry(pCmb, eRecommendationRefObjectType.BUILDING, False, Nothing, eRecommendationFilter.All, eRecommendationCategory.UNDEFINED_FILTER)
            End If
            If (pCode And eRecommendationRefObjectTypeCode.HVAC) <> 0 Then ' for all codes allowing this reference object types in classification
                Fill_Cmb_RefObjectType_Entry(pCmb, eRecommendationRefObjectType.HVAC, False, Nothing, eRecommendationFilter.All, eRecommendationCategory.UNDEFINED_FILTER)
            End If
            If (pCode And eRecommendationRefObjectTypeCode.DHW) <> 0 Then ' for all codes allowing this reference object types in classification
                Fill_Cmb_RefObjectType_Entry(pCmb, eRecommendationRefObjectType.DHW, False, Nothing, eRecommendationFilter.All, eRecommendationCategory.UNDEFINED_FILTER)
            End If
        Else
            ' if this combo is used for filtering recommendations
            Fill_Cmb_RefObjectType_Entry(pCmb, eRecommendationRefObjectType.UNDEFINED_FILTER, True, pRecommendations, pFilter, pFilterCategory) ' allow undefined reftype only for filtering
            ' Each type is checked across all its objects, and pFilterCategory narrows the check
            ' so the list follows the category selection.
            Fill_Cmb_RefObjectType_Entry(pCmb, eRecommendationRefObjectType.BUILDING, True, pRecommendations, pFilter, pFilterCategory)
            Fill_Cmb_RefObjectType_Entry(pCmb, eRecommendationRefObjectType.HVAC, True, pRecommendations, pFilter, pFilterCategory)
            Fill_Cmb_RefObjectType_Entry(pCmb, eRecommendationRefObjectType.DHW, True, pRecommendations, pFilter, pFilterCategory)
        End If

    End Sub

    Private Sub Fill_Cmb_RefObjectType_Entry( _
     ByRef pCmb As ComboBox, _
     ByVal pRefObjectType As eRecommendationRefObjectType, _
     ByVal pForFiltering As Boolean, _
     ByRef pRecommendations As clsRecommendations, _
     ByVal pFilter As eRecommendationFilter, _
     ByVal pFilterCategory As eRecommendationCategory)

        ' In classification mode UNDEFINED_FILTER is dropped and every other type is added with no
        ' check.
        If pForFiltering = False Then
            If pRefObjectType <> eRecommendationRefObjectType.UNDEFINED_FILTER Then ' no UNDEFINED_FILTER ro use of ref type editing/classification 
                pCmb.Items.Add(New clsRecCmbEntryRefObjectType(pRefObjectType))
            End If
            Exit Sub
        Else
            ' if this combo is used for filtering
            If pRefObjectType <> eRecommendationRefObjectType.UNDEFINED_FILTER Then ' only types for which recommendations exist, for all objects of the type
                If pRecommendations.RecommendationPresentForFilter(pFilter, pFilterCategory, pRefObjectType, -1) = True Then
                    pCmb.Items.Add(New clsRecCmbEntryRefObjectType(pRefObjectType))
                End If
            Else
                ' Added with no presence check, so the no-filter choice is always available at
                ' index 0.
                pCmb.Items.Add(New clsRecCmbEntryRefObjectType(eRecommendationRefObjectType.UNDEFINED_FILTER))
            End If
        End If
    End Sub

#End Region

End Module
