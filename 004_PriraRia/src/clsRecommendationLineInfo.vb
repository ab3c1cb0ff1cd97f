''' <summary>
''' Holds the fields read from one recommendation line: order, referenced object and its id, code,
''' category, user in/out state, energy and CO2 impact, payback rating and number, and CO2 saving
''' rating. The properties only store values. The shared ConvertLinePartTo functions each turn one
''' text field of a line into a number or enum. When the text is Nothing, not numeric or not a known
''' code, each falls back to a default: 0, BUILDING, UNKNOWN or NOT_DEFINED. A caller can therefore
''' fill every property from its field without checking the text first.
''' </summary>
Class clsRecommendationLineInfo

    ''' <summary>
    ''' Stored as Single, so fractional order values such as 2.5 are kept rather than rounded.
    ''' </summary>
    Private m_LineInfo_ORDER As Single
    ''' <summary>
    ''' The object type and user in/out defaults equal what ConvertLinePartToRefObjectType and
    ''' ConvertLinePartToLineInfoUserInOut return for missing or unknown text.
    ''' </summary>
    Private m_LineInfo_OBJECT As eRecommendationRefObjectType = eRecommendationRefObjectType.BUILDING
    Private m_LineInfo_OBJECT_ID As Long
    Private m_sLineInfo_CODE As eRecommendationCode = eRecommendationCode.USER
    Private m_sLineInfo_CATEGORY As eRecommendationCategory = eRecommendationCategory.OTHER
    Private m_sLineInfo_USER_IN_OUT As eRecommendationLineInfoUserInOut = eRecommendationLineInfoUserInOut.NOT_DEFINED
    Private m_LineInfo_ENERGY_IMPACT As eRecommendationHighMediumLowUnknown
    Private m_LineInfo_CO2_IMPACT As eRecommendationHighMediumLowUnknown
    Private m_LineInfo_PAY_BACK As eRecommendationLongMediumShortUnknown
    Private m_LineInfo_PAY_BACK_NUM As Single
    Private m_LineInfo_CO2_SAVE_POUND As eRecommendationGoodFairPoorUnknown

    'Line Info Format: REC. #,And,REC,TYPE (CODE),CATEGORY,INTERNAL ID,EXTERNAL ID,RECOMMENDATION
    Public Property LineInfo_ORDER() As Single
        Get
            LineInfo_ORDER = m_LineInfo_ORDER
        End Get
        Set(ByVal value As Single)
            m_LineInfo_ORDER = value
        End Set
    End Property

    Public Property LineInfo_OBJECT() As eRecommendationRefObjectType
        Get
            LineInfo_OBJECT = m_LineInfo_OBJECT
        End Get
        Set(ByVal value As eRecommendationRefObjectType)
            m_LineInfo_OBJECT = value
        End Set
    End Property

    Public Property LineInfo_OBJECT_ID() As Long
        Get
            LineInfo_OBJECT_ID = m_LineInfo_OBJECT_ID
        End Get
        Set(ByVal value As Long)
            m_LineInfo_OBJECT_ID = value
        End Set
    End Property

    Public Property LineInfo_CODE() As eRecommendationCode
        Get
            LineInfo_CODE = m_sLineInfo_CODE
        End Get
        Set(ByVal value As eRecommendationCode)
            m_sLineInfo_CODE = value
        End Set
    End Property

    Public Property LineInfo_CATEGORY() As eRecommendationCategory
        Get
            LineInfo_CATEGORY = m_sLineInfo_CATEGORY
        End Get
        Set(ByVal value As eRecommendationCategory)
            m_sLineInfo_CATEGORY = value
        End Set
    End Property


    Public Property LineInfo_USER_IN_OUT() As eRecommendationLineInfoUserInOut
        Get
            LineInfo_USER_IN_OUT = m_sLineInfo_USER_IN_OUT
        End Get
        Set(ByVal value As eRecommendationLineInfoUserInOut)
            m_sLineInfo_USER_IN_OUT = value
        End Set
    End Property

    Public Property LineInfo_ENERGY_IMPACT() As eRecommendationHighMediumLowUnknown
        Get
            LineInfo_ENERGY_IMPACT = m_LineInfo_ENERGY_IMPACT
        End Get
        Set(ByVal value As eRecommendationHighMediumLowUnknown)
            m_LineInfo_ENERGY_IMPACT = value
        End Set
    End Property

    Public Property LineInfo_CO2_IMPACT() As eRecommendationHighMediumLowUnknown
        Get
            LineInfo_CO2_IMPACT = m_LineInfo_CO2_IMPACT
        End Get
        Set(ByVal value As eRecommendationHighMediumLowUnknown)
            m_LineInfo_CO2_IMPACT = value
        End Set
    End Property

    Public Property LineInfo_PAY_BACK() As eRecommendationLongMediumShortUnknown
        Get
            LineInfo_PAY_BACK = m_LineInfo_PAY_BACK
        End Get
        Set(ByVal value As eRecommendationLongMediumShortUnknown)
            m_LineInfo_PAY_BACK = value
        End Set
    End Property

    Public Property LineInfo_PAY_BACK_NUM() As Single
        Get
            LineInfo_PAY_BACK_NUM = m_LineInfo_PAY_BACK_NUM
        End Get
        Set(ByVal value As Single)
            m_LineInfo_PAY_BACK_NUM = value
        End Set
    End Property

    Public Property LineInfo_CO2_SAVE_POUND() As eRecommendationGoodFairPoorUnknown
        Get
            LineInfo_CO2_SAVE_POUND = m_LineInfo_CO2_SAVE_POUND
        End Get
        Set(ByVal value As eRecommendationGoodFairPoorUnknown)
            m_LineInfo_CO2_SAVE_POUND = value
        End Set
    End Property

    Public Shared Function ConvertLinePartToSingle(ByVal pLinePart As String) As Single
        ' Nothing returns 0 without calling basMain.SafeCSng; any other text is trimmed before it
        ' is passed on.
        Dim iNum As Single = 0

        If Not (pLinePart Is Nothing) Then
            iNum = basMain.SafeCSng(Trim(pLinePart), False)
        End If

        Return iNum
    End Function

    Public Shared Function ConvertLinePartToInteger(ByVal pLinePart As String) As Integer
        Dim iNum As Integer = 0

        If Not (pLinePart Is Nothing) Then
            ' Only text IsNumeric accepts reaches Val, so "abc" or "" give 0; Val's Double is then
            ' narrowed to Integer with banker's rounding, e.g. " 7.5 " becomes 8 and "6.5" becomes
            ' 6, and a number beyond the Integer range throws an OverflowException instead of
            ' returning 0.
            If IsNumeric(Trim(pLinePart)) Then
                iNum = Val(Trim(pLinePart))
            End If
        End If

        Return iNum
    End Function

    Public Shared Function ConvertLinePartToLong(ByVal pLinePart As String) As Long
        Dim iNum As Long = 0

        If Not (pLinePart Is Nothing) Then
            ' Same checks as ConvertLinePartToInteger but narrowed to Long, so fractions round the
            ' same way and only numbers past the Long range overflow.
            If IsNumeric(Trim(pLinePart)) Then
                iNum = Val(Trim(pLinePart))
            End If
        End If

        Return iNum
    End Function

    Public Shared Function ConvertLinePartToRefObjectType(ByVal pLinePart As String) As eRecommendationRefObjectType
        ' BUILDING is both the start value and the Case Else result, so Nothing, blank or
        ' non-numeric text and unknown numbers all end as BUILDING.
        Dim eRefObjectType As eRecommendationRefObjectType = eRecommendationRefObjectType.BUILDING
        Dim iNum As Integer = 0

        If Not (pLinePart Is Nothing) Then
            If IsNumeric(Trim(pLinePart)) Then
                iNum = Val(Trim(pLinePart))

                ' Codes are 1 BUILDING, 2 HVAC, 3 DHW; the Double from Val is rounded to Integer
                ' first, so "2.4" reads as 2 and gives HVAC while "3.6" reads as 4 and falls to
                ' BUILDING.
                Select Case iNum
                    Case 1
                        eRefObjectType = eRecommendationRefObjectType.BUILDING
                    Case 2
                        eRefObjectType = eRecommendationRefObjectType.HVAC
                    Case 3
                        eRefObjectType = eRecommendationRefObjectType.DHW
                    Case Else
                        eRefObjectType = eRecommendationRefObjectType.BUILDING
                End Select
            End If
        End If

        Return eRefObjectType
    End Function

    Public Shared Function ConvertLinePartToHighMediumLowUnknown(ByVal pLinePart As String) As eRecommendationHighMediumLowUnknown
        Dim eHighMediumLowUnknown As eRecommendationHighMediumLowUnknown = eRecommendationHighMediumLowUnknown.UNKNOWN
        Dim iNum As Integer = 0

        If Not (pLinePart Is Nothing) Then
            If IsNumeric(Trim(pLinePart)) Then
                iNum = Val(Trim(pLinePart))

                ' Codes are 1 HIGH, 2 MEDIUM, 3 LOW; 0, negatives and any larger number stay
                ' UNKNOWN, as do Nothing and non-numeric text, which never reach this Select.
                Select Case iNum
                    Case 1
                        eHighMediumLowUnknown = eRecommendationHighMediumLowUnknown.HIGH
                    Case 2
                        eHighMediumLowUnknown = eRecommendationHighMediumLowUnknown.MEDIUM
                    Case 3
                        eHighMediumLowUnknown = eRecommendationHighMediumLowUnknown.LOW
                    Case Else
                        eHighMediumLowUnknown = eRecommendationHighMediumLowUnknown.UNKNOWN
                End Select
            End If
        End If

        Return eHighMediumLowUnknown
    End Function

    Public Shared Function ConvertLinePartToLongMediumShortUnknown(ByVal pLinePart As String) As eRecommendationHighMediumLowUnknown
        Dim eLongMediumShortUnknown As eRecommendationLongMediumShortUnknown = eRecommendationLongMediumShortUnknown.UNKNOWN
        Dim iNum As Integer = 0

        If Not (pLinePart Is Nothing) Then
            If IsNumeric(Trim(pLinePart)) Then
                iNum = Val(Trim(pLinePart))

                ' Follows the same 1-to-3 scheme as the other rating converters: 1 LONG, 2 MEDIUM,
                ' 3 SHORT, anything else UNKNOWN.
                Select Case iNum
                    Case 1
                        eLongMediumShortUnknown = eRecommendationLongMediumShortUnknown.LONG
                    Case 2
                        eLongMediumShortUnknown = eRecommendationLongMediumShortUnknown.MEDIUM
                    Case 3
                        eLongMediumShortUnknown = eRecommendationLongMediumShortUnknown.SHORT
                    Case Else
                        eLongMediumShortUnknown = eRecommendationLongMediumShortUnknown.UNKNOWN
                End Select
            End If
        End If

        Return eLongMediumShortUnknown
    End Function

    Public Shared Function ConvertLinePartToGoodFairPoorUnknown(ByVal pLinePart As String) As eRecommendationHighMediumLowUnknown
        Dim eGoodFairPoorUnknown As eRecommendationGoodFairPoorUnknown = eRecommendationGoodFairPoorUnknown.UNKNOWN
        Dim iNum As Integer = 0

        If Not (pLinePart Is Nothing) Then
            If IsNumeric(Trim(pLinePart)) Then
                iNum = Val(Trim(pLinePart))

                ' Codes are 1 GOOD, 2 FAIR, 3 POOR; every other number, like skipped text, stays
                ' UNKNOWN.
                Select Case iNum
                    Case 1
                        eGoodFairPoorUnknown = eRecommendationGoodFairPoorUnknown.GOOD
                    Case 2
                        eGoodFairPoorUnknown = eRecommendationGoodFairPoorUnknown.FAIR
                    Case 3
                        eGoodFairPoorUnknown = eRecommendationGoodFairPoorUnknown.POOR
                    Case Else
                        eGoodFairPoorUnknown = eRecommendationGoodFairPoorUnknown.UNKNOWN
                End Select
            End If
        End If

        Return eGoodFairPoorUnknown
    End Function

    Public Shared Function ConvertLinePartToLineInfoUserInOut(ByVal pLinePart As String) As eRecommendationLineInfoUserInOut
        Dim eLineInfoUserInOut As eRecommendationLineInfoUserInOut = eRecommendationLineInfoUserInOut.NOT_DEFINED

        If Not (pLinePart Is Nothing) Then
            ' Unlike the numeric converters, this matches whole tokens without trimming, so "
            ' USER-IN" or an unlisted token such as "CALC-OUT" returns NOT_DEFINED, as Nothing
            ' does.
            Select Case pLinePart
                Case "USER-OUT"
                    eLineInfoUserInOut = eRecommendationLineInfoUserInOut.USER_OUT
                Case "USER-IN"
                    eLineInfoUserInOut = eRecommendationLineInfoUserInOut.USER_IN
                Case "CALC-IN"
                    eLineInfoUserInOut = eRecommendationLineInfoUserInOut.CALC_IN
            End Select
        End If

        Return eLineInfoUserInOut
    End Function

End Class
