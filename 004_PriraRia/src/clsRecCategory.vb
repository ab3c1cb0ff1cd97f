''' <summary>
''' Describes one recommendation category and which reference object types, building, HVAC and DHW,
''' it may be attached to. Besides the category, the three Boolean flags are the only stored state.
''' RefObjectType_Possible_Code packs them into one bit-flag value and unpacks such a value back
''' into them. Category_SBEMString reads and writes the category as text through the shared mappings
''' in clsRecommendation.
''' </summary>
Class clsRecCategory

    ''' <summary>
    ''' A new entry starts as OTHER with no object type allowed, so its combined code reads NONE
    ''' until a flag or the code is set.
    ''' </summary>
    Private m_eCategory As eRecommendationCategory = eRecommendationCategory.OTHER

    Private m_bRefObjectType_Possible_DHW As Boolean = False
    Private m_bRefObjectType_Possible_HVAC As Boolean = False
    Private m_bRefObjectType_Possible_BUILDING As Boolean = False


    '----------------------------------------------------------------------------------------
    ' 27.07.09
    '----------------------------------------------------------------------------------------
    Public Property Category() As eRecommendationCategory
        Get
            Category = m_eCategory
        End Get
        Set(ByVal value As eRecommendationCategory)
            m_eCategory = value
        End Set
    End Property


    '----------------------------------------------------------------------------------------
    ' 27.07.09
    '----------------------------------------------------------------------------------------
    Public Property Category_SBEMString() As String
        Get
            ' The text is computed on each read from m_eCategory rather than stored, so it always
            ' follows the current enum value.
            Category_SBEMString = clsRecommendation.MapCategoryEnumToSBEMString(m_eCategory)
        End Get
        Set(ByVal value As String)
            ' Setting the text replaces the enum with whatever MapCategorySBEMStringToEnum returns
            ' for it, including for text that mapping does not recognise.
            m_eCategory = clsRecommendation.MapCategorySBEMStringToEnum(value)
        End Set
    End Property


    '----------------------------------------------------------------------------------------
    ' 27.07.09
    '----------------------------------------------------------------------------------------
    Public Property RefObjectType_Possible_BUILDING() As Boolean
        Get
            RefObjectType_Possible_BUILDING = m_bRefObjectType_Possible_BUILDING
        End Get
        Set(ByVal value As Boolean)
            m_bRefObjectType_Possible_BUILDING = value
        End Set
    End Property


    '----------------------------------------------------------------------------------------
    ' 27.07.09
    '----------------------------------------------------------------------------------------
    Public Property RefObjectType_Possible_HVAC() As Boolean
        Get
            RefObjectType_Possible_HVAC = m_bRefObjectType_Possible_HVAC
        End Get
        Set(ByVal value As Boolean)
            m_bRefObjectType_Possible_HVAC = value
        End Set
    End Property


    '----------------------------------------------------------------------------------------
    ' 27.07.09
    '----------------------------------------------------------------------------------------
    Public Property RefObjectType_Possible_DHW() As Boolean
        Get
            RefObjectType_Possible_DHW = m_bRefObjectType_Possible_DHW
        End Get
        Set(ByVal value As Boolean)
            m_bRefObjectType_Possible_DHW = value
        End Set
    End Property


    '----------------------------------------------------------------------------------------
    ' 27.07.09
    '----------------------------------------------------------------------------------------
    Public Property RefObjectType_Possible_Code() As eRecommendationRefObjectTypeCode
        Get
            ' Starts at NONE and ORs in one bit per True flag; e.g. with building and DHW allowed
            ' and HVAC not, the result is BUILDING Or DHW.
            RefObjectType_Possible_Code = eRecommendationRefObjectTypeCode.NONE

            If m_bRefObjectType_Possible_BUILDING = True Then
                RefObjectType_Possible_Code = RefObjectType_Possible_Code Or eRecommendationRefObjectTypeCode.BUILDING
            End If

            If m_bRefObjectType_Possible_HVAC = True Then
                RefObjectType_Possible_Code = RefObjectType_Possible_Code Or eRecommendationRefObjectTypeCode.HVAC
            End If

            If m_bRefObjectType_Possible_DHW = True Then
                RefObjectType_Possible_Code = RefObjectType_Possible_Code Or eRecommendationRefObjectTypeCode.DHW
            End If
        End Get
        Set(ByVal value As eRecommendationRefObjectTypeCode)
            ' Each flag is taken from its own bit, so assigning BUILDING Or DHW sets building and
            ' DHW True and HVAC False; bits outside these three are ignored, so reading the code
            ' back returns only the three known bits.
            m_bRefObjectType_Possible_BUILDING = (value And eRecommendationRefObjectTypeCode.BUILDING) <> 0
            m_bRefObjectType_Possible_HVAC = (value And eRecommendationRefObjectTypeCode.HVAC) <> 0
            m_bRefObjectType_Possible_DHW = (value And eRecommendationRefObjectTypeCode.DHW) <> 0
        End Set
    End Property


End Class
