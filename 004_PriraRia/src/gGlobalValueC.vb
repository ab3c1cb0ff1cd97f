''' <summary>
''' Holds one numeric value with its name, unit, optional bounds, rounding object, display factor
''' and output format, and turns that definition into text, range checks and control settings.
''' Setting Value replaces NaN or infinity with zero, clears the selected list key, rounds through
''' RoundC and raises ValueChanged unless events are disabled, while any change to a bound or to the
''' bounds mode raises UpdateBound. ValidateSilent tests Value against the active bounds, ToString
''' renders value, unit, name or bound interval, and NumbersBehindComma picks decimal places from
''' the format or the unit. The SetControlProperties overloads reuse those decimals and bounds to
''' configure an input control.
''' </summary>
Public Class gGlobalValueC

    ''' <summary>
    ''' Raised by the setters of BoundL, BoundU, BoundsEnum and both include types on every
    ''' assignment, even when the new value equals the old one, and never suppressed by
    ''' EventsDisable. Events raised inside the constructor or on a fresh clone reach no handler,
    ''' because no handler can be attached to the instance yet.
    ''' </summary>
    Event UpdateBound()
    ''' <summary>
    ''' Raised only by the Value setter, after the NaN cleanup and rounding, and only while
    ''' _eventsEnableState reports zero. Assignments made between EventsDisable and EventsEnable are
    ''' therefore silent, and no catch-up event follows when events are enabled again.
    ''' </summary>
    Event ValueChanged()

    ''' <summary>The Value of the Value object.
    ''' </summary>
    Private _value As Double = 0.0#

    ''' <summary>A internal name for the Value object.
    ''' </summary>
    Private _name As String = ""

    ''' <summary>A description of the Value object.
    ''' In the Value Maintenance and the rglobaltmp table
    ''' </summary>
    Private _description As String = ""

    ''' <summary>Can be used to define a numeric border (upper boundary) for the associated Value
    ''' </summary>
    Private _boundU As Double = 0.0#

    ''' <summary>Can be used to define a numeric border (lower boundary) for the associated value
    ''' </summary>
    Private _boundL As Double = 0.0#

    ''' <summary>Defines whether the _boundU is included in the valid range of values or is the valid range one step before
    ''' </summary>
    Private _boundU_ExcludeIncludeTyp As eExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive

    ''' <summary>Defines whether the _boundL is included in the valid range of values or is the valid range one step before
    ''' </summary>
    Private _boundL_ExcludeIncludeTyp As eExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive

    ''' <summary>A long name of the _unitenum Object.
    ''' </summary>
    Private _unitNameLong As String = ""

    ''' <summary>A short name of the _unitenum Object.
    ''' </summary>
    Private _unitNameShort As String = ""

    ''' <summary>Defines a enumeration member which describes the selected unit  of the Value Object.
    ''' </summary>
    Private _unitEnum As eValueUnit = eValueUnit.Unit_none

    ''' <summary>Defines a enum memeber which describes the selected limits for the Value Object.
    ''' </summary>
    Private _boundsEnum As eBounds

    ''' <summary>
    ''' Rounding object applied by Round on every Value assignment; while it is Nothing, values are
    ''' stored unrounded. Clone gives the copy the result of RoundC.Clone rather than this
    ''' reference.
    ''' </summary>
    Private _roundC As gGlobalRoundInterfaceC

    ''' <summary>Defines a enum member which describes the format of the __value object if converted to a string.
    ''' </summary>
    Private _formatEnum As eFormat

    ''' <summary>The list content of a list (listtable) with entries as name:id pairs, separated by commas, each pair in a single line
    ''' if the value object is a list related object or if the value object should have a list as valid range description
    ''' </summary>
    Private _listContent As String = ""

    ''' <summary>
    ''' Multiplier applied only inside ToString, so Value, the bounds, ValidateSilent, the digit
    ''' counting and the control minimum and maximum all stay in unscaled units; with factor 100 a
    ''' stored 0.25 prints as 25 while validation still compares 0.25.
    ''' </summary>
    Private _displayFactor As Double = 1.0#

    ''' <summary>
    ''' Counter gating ValueChanged: EventsDisable calls Up, EventsEnable calls Down, and the Value
    ''' setter raises the event only when IsZero is true. Clone does not copy it, so each new
    ''' instance starts with its own counter.
    ''' </summary>
    Private _eventsEnableState As New gGlobalCounterC

    ''' <summary>
    ''' Key chosen from ListContent, with -1 meaning none; the Value setter resets it to -1, so a
    ''' key must be assigned after the value it belongs to.
    ''' </summary>
    Private _selectedListKey As Long = -1

    ''' <summary>
    ''' With all defaults this builds an unbounded value with Unit_Undefined and empty names, which
    ''' is how Clone starts. Bounds arrive as Object so that Nothing can mean absent, and the
    ''' combination of BoundsEnum with present or absent bounds is checked before any bound is
    ''' stored.
    ''' </summary>
    Public Sub New(Optional ByVal pUnitEnum As eValueUnit = eValueUnit.Unit_Undefined, _
                   Optional ByVal pValue As Double = 0, _
                   Optional ByVal pName As String = "", _
                   Optional ByVal pBoundsEnum As eBounds = eBounds.Bounds_None, _
                   Optional ByVal pBoundL As Object = Nothing, _
                   Optional ByVal pBoundU As Object = Nothing, _
                   Optional ByVal pUnitNameShort As String = "", _
                   Optional ByVal pUnitNameLong As String = "", _
                   Optional ByVal pDescription As String = "", _
                   Optional ByRef pRoundC As gGlobalRoundInterfaceC = Nothing, _
                   Optional ByVal pBoundL_ExcludeIncludeTyp As eExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive, _
                   Optional ByVal pBoundU_ExcludeIncludeTyp As eExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive, _
                   Optional ByRef pFormatEnum As eFormat = eFormat.Undefined, Optional ByVal pListContent As String = "", _
                   Optional ByVal pDisplayFactor As Double = 1.0#)
        ' Local Double copies of the bounds; a bound passed as Nothing converts to 0, so an absent
        ' bound is stored as 0.0.
        Dim _lBoundU As Double
        Dim _lBoundL As Double

        Dim lMessage As String = ""

        ' Caller-supplied unit names are stored only for Unit_Undefined; that unit has no case in
        ' TranslateUnitEnumToUnitNames, so the UnitEnum assignment next leaves them in place,
        ' whereas any listed unit takes both names from the table.
        If pUnitEnum = eValueUnit.Unit_Undefined Then
            UnitNameShort = pUnitNameShort
            UnitNameLong = pUnitNameLong
        End If
        UnitEnum = pUnitEnum
        BoundL_ExcludeIncludeTyp = pBoundL_ExcludeIncludeTyp
        BoundU_ExcludeIncludeTyp = pBoundU_ExcludeIncludeTyp

        'Check the consistentcy of the input parameters
        If pBoundsEnum = eBounds.bounds_both And (pBoundL Is Nothing Or pBoundU Is Nothing) Then
            ' Each check overwrites lMessage, so when several rules fail only the last failing
            ' message is thrown; bounds_lower with BoundL Nothing and BoundU 5 fails two checks
            ' and reports the later 'upper border defined' text.
            lMessage = "newValueC::bounds_both::lower or upper border or both missing" & vbNewLine & pName & vbNewLine
        End If

        ' bounds_lower needs BoundL and forbids BoundU, bounds_upper needs BoundU and forbids
        ' BoundL, and Bounds_None forbids both.
        If pBoundsEnum = eBounds.bounds_lower And pBoundL Is Nothing Then
            lMessage = "newValueC::bounds_lower::lower border missing" & vbNewLine & pName & vbNewLine
        End If
        If pBoundsEnum = eBounds.bounds_lower And (Not pBoundU Is Nothing) Then
            lMessage = "newValueC::bounds_lower::upper border defined" & vbNewLine & pName & vbNewLine
        End If

        If pBoundsEnum = eBounds.bounds_upper And pBoundU Is Nothing Then
            lMessage = "newValueC::bounds_lower::upper border missing" & vbNewLine & pName & vbNewLine
        End If
        If pBoundsEnum = eBounds.bounds_upper And (Not pBoundL Is Nothing) Then
            lMessage = "newValueC::bounds_lower::lower border defined" & vbNewLine & pName & vbNewLine
        End If
        If pBoundsEnum = eBounds.Bounds_None And ((Not pBoundL Is Nothing) Or (Not pBoundU Is Nothing)) Then
            lMessage = "newValueC::bounds_none::borders are defined" & vbNewLine & pName & vbNewLine
        End If

        ' The exception leaves the constructor before the name, format, rounding object and bounds
        ' are stored, so a rejected combination yields no instance at all.
        If lMessage <> "" Then
            Throw New ArgumentException(lMessage)
        End If


        _lBoundU = 0.0#
        _lBoundL = 0.0#
        ' The remaining settings go through their setters; BoundsEnum raises UpdateBound, while
        ' Description, RoundC, Name, FormatEnum, ListContent and DisplayFactor only store.
        BoundsEnum = pBoundsEnum
        Description = pDescription
        RoundC = pRoundC
        Name = pName
        FormatEnum = pFormatEnum
        ListContent = pListContent
        DisplayFactor = pDisplayFactor

        ' The Object bounds are converted to Double implicitly: Nothing becomes 0 and numeric or
        ' numeric-text arguments convert, while any other argument throws and is replaced by a
        ' general Exception with a fixed message.
        Try
            _lBoundU = pBoundU
            _lBoundL = pBoundL
        Catch ex As Exception
            Throw New Exception("ERROR gGlobalValueCntrl Converting BoundU/BoundL")
        End Try

        'Set the Value limits
        BoundU = _lBoundU
        BoundL = _lBoundL
    End Sub

    ''' <summary>
    ''' Builds the one-sided range message; for name 'Temp', sign '&gt;=', bound 0 and value -5 the
    ''' text is "Value 'Temp' is not in valid range [x &gt;= 0]" followed by a line "Actual value:
    ''' -5".
    ''' </summary>
    Private Function GetMessage_ValueNotInRange(ByVal pName As String, ByVal pSign As String, ByVal pBound As Double, ByVal pActualValue As Double) As String
        Dim lMessage As String = ""
        lMessage = String.Format("Value '{0}' is not in valid range [x {1} {2}]" & vbNewLine & "Actual value: {3}", pName, pSign, pBound, pActualValue)
        Return lMessage
    End Function

    ''' <summary>
    ''' Two-sided variant used for bounds_both; pSign1 sits between the lower bound and x, pSign2
    ''' between x and the upper bound, so 0, '&lt;=', '&lt;', 10 gives '[ 0 &lt;= x &lt; 10 ]'.
    ''' </summary>
    Private Function GetMessage_ValueNotInRangeBoth(ByVal pName As String, ByVal pBoundL As Double, ByVal pSign1 As String, ByVal pSign2 As String, ByVal pBoundU As Double, ByVal pActValue As Double) As String
        Dim lMessage As String = ""
        lMessage = String.Format("Value '{0}' is not in valid range [ {1} {2} x {3} {4} ]" & vbNewLine & "Actual value: {5}", pName, pBoundL, pSign1, pSign2, pBoundU, pActValue)
        Return lMessage
    End Function

    ''' <summary>
    ''' Drops the rounding object and the event counter. Afterwards Round does nothing, but the
    ''' Value setter, EventsDisable and EventsEnable dereference the counter and fail with a null
    ''' reference, so the object must not be assigned to or toggled once cleaned up.
    ''' </summary>
    Public Sub CleanUp()
        _roundC = Nothing
        _eventsEnableState = Nothing
    End Sub

    ''' <summary>Attribute for the Value object.
    ''' If the value is changed the Valuechanged-Event is initiated
    ''' </summary>
    Public Property Value() As Double
        Get
            Value = _value
        End Get
        Set(ByVal pVal As Double)
            ' The field is assigned first so that the NaN/infinity cleanup and Round act on the
            ' stored value; a NaN or infinite input therefore ends up as 0.0 (then rounded)
            ' instead of being rejected.
            _value = pVal

            If Double.IsInfinity(_value) = True Or Double.IsNaN(_value) = True Then
                _value = 0.0#

            End If

            'If a new value is set the selectedlistkey should be set to not defined
            ' The selected listkey should always be selected in the list too.
            _selectedListKey = -1

            ' Round writes _value directly rather than through this setter, so it cannot recurse
            ' or raise a second event, and the event below reports the already rounded value.
            Round()

            ' Only the event is gated; the cleanup, rounding and list-key reset above happen
            ' whether events are enabled or not.
            If _eventsEnableState.IsZero Then
                RaiseEvent ValueChanged()
            End If
        End Set
    End Property

    ''' <summary>Attribute for the name of the Value object.
    ''' </summary>
    Public Property Name() As String
        Get
            Name = _name
        End Get
        Set(ByVal pName As String)
            _name = pName
        End Set
    End Property

    ''' <summary>Attribute for Description of the global value in the Value maintenance and the rglobaltmp
    ''' </summary>
    Public Property Description() As String
        Get
            Description = _description
        End Get
        Set(ByVal pDescription As String)
            _description = pDescription
        End Set
    End Property

    ''' <summary>Attribute for BoundU of the Value object.
    ''' If the BoundU is changed the UpdateBound-Event is initiated
    ''' </summary>
    Public Property BoundU() As Double
        Get
            BoundU = _boundU
        End Get
        Set(ByVal pUBound As Double)
            ' No check against BoundL or the current Value happens here; an inverted pair such as
            ' BoundL 10 and BoundU 5 is accepted, and with bounds_both every value then fails
            ' ValidateSilent.
            _boundU = pUBound

            RaiseEvent UpdateBound()
        End Set
    End Property


    ''' <summary>Attribute for BoundL of the Value object.
    ''' If the BoundL is changed the UpdateBound-Event is initiated
    ''' </summary>
    Public Property BoundL() As Double
        Get
            BoundL = _boundL
        End Get
        Set(ByVal pLBound As Double)
            ' Stored without comparing to BoundU; the value only matters when BoundsEnum is
            ' bounds_lower or bounds_both, since validation, the interval text and the control
            ' minimum read it only then.
            _boundL = pLBound

            RaiseEvent UpdateBound()
        End Set
    End Property

    ''' <summary>Attribute for BoundU_Equal of the Value object.
    ''' If the BoundU is changed the UpdateBound-Event is initiated
    ''' </summary>
    Public Property BoundU_ExcludeIncludeTyp() As eExcludeIncludeTyp
        Get
            BoundU_ExcludeIncludeTyp = _boundU_ExcludeIncludeTyp
        End Get
        Set(ByVal pIncludeTyp As eExcludeIncludeTyp)
            ' Inclusive lets the bound itself pass validation and exclusive rejects it: Value 10
            ' with BoundU 10 passes inclusive and fails exclusive. For the controls, exclusive
            ' lowers the maximum by one decimal step.
            _boundU_ExcludeIncludeTyp = pIncludeTyp

            RaiseEvent UpdateBound()
        End Set
    End Property


    ''' <summary>Attribute for BoundL_Equal of the Value object.
    ''' If the BoundL is changed the UpdateBound-Event is initiated
    ''' </summary>
    Public Property BoundL_ExcludeIncludeTyp() As eExcludeIncludeTyp
        Get
            BoundL_ExcludeIncludeTyp = _boundL_ExcludeIncludeTyp
        End Get
        Set(ByVal pIncludeTyp As eExcludeIncludeTyp)
            ' For the lower side, exclusive makes SetControlProperties raise the control minimum
            ' by one decimal step above BoundL.
            _boundL_ExcludeIncludeTyp = pIncludeTyp

            RaiseEvent UpdateBound()
        End Set
    End Property

    ''' <summary>
    ''' BoundsChecked (read only)
    ''' Returns if a bound is defined for the global value object
    ''' bounds_both, bounds_lower, bounds_upper => true
    ''' bounds_none => false
    ''' </summary>
    Public ReadOnly Property BoundsChecked() As Boolean
        Get
            ' Starts as True so any BoundsEnum value outside the four cases also counts as
            ' bounded; only Bounds_None returns False.
            BoundsChecked = True

            Select Case BoundsEnum
                Case eBounds.bounds_both
                    BoundsChecked = True
                Case eBounds.bounds_lower
                    BoundsChecked = True
                Case eBounds.Bounds_None
                    BoundsChecked = False
                Case eBounds.bounds_upper
                    BoundsChecked = True
            End Select
        End Get
    End Property


    ''' <summary>Attribute for the long name of the Value object.
    ''' </summary>
    Public Property UnitNameLong() As String
        Get
            UnitNameLong = _unitNameLong
        End Get
        Set(ByVal pLongName As String)
            ' Overwritten by TranslateUnitEnumToUnitNames whenever UnitEnum is set to a listed
            ' unit, so a custom unit name must be assigned after UnitEnum.
            _unitNameLong = pLongName
        End Set
    End Property

    ''' <summary>Attribute for the short name of the Value object.
    ''' </summary>
    Public Property UnitNameShort() As String
        Get
            UnitNameShort = _unitNameShort
        End Get
        Set(ByVal pShortName As String)
            _unitNameShort = pShortName
        End Set
    End Property

    ''' <summary>Attribute for UnitEnumeration of the Value object.
    ''' Whenever TranlateUnitNameTo UnitNameEnum Procedure will be triggered.
    ''' </summary>
    Public Property UnitEnum() As eValueUnit
        Get
            UnitEnum = _unitEnum
        End Get
        Set(ByVal pUnitEnumeration As eValueUnit)
            ' The enum is stored before the translation runs because TranslateUnitEnumToUnitNames
            ' reads UnitEnum; Unit_Undefined leaves the current names as they were.
            _unitEnum = pUnitEnumeration
            TranslateUnitEnumToUnitNames()
        End Set
    End Property



    ''' <summary>
    ''' Selects which bounds apply: ValidateSilent, BoundsChecked, the interval text and both
    ''' SetControlProperties overloads branch on it, while BoundL and BoundU keep their values when
    ''' it changes. Its field has no initializer, so it starts at 0, Bounds_None, until assigned.
    ''' </summary>
    Public Property BoundsEnum() As eBounds
        Get
            BoundsEnum = _boundsEnum
        End Get
        Set(ByVal pBoundsEnum As eBounds)
            _boundsEnum = pBoundsEnum

            RaiseEvent UpdateBound()
        End Set
    End Property


    ''' <summary>The format used if the value object is converted to a string
    ''' </summary>
    Public Property FormatEnum() As eFormat
        Get
            FormatEnum = _formatEnum
        End Get
        Set(ByVal pFormat As eFormat)
            ' Used by ToString and NumbersBehindComma whenever they are called with Undefined, and
            ' consulted by the Default formats to find a fixed decimal count.
            _formatEnum = pFormat
        End Set
    End Property


    ''' <summary>The list content with entries as name:id pairs, separated by commas, each pair in a single line
    '''  if the value object is a list related object or if the value object should have a list as valid range description
    ''' </summary>
    Public Property ListContent() As String
        Get
            ListContent = _listContent
        End Get
        Set(ByVal pListContent As String)
            ' Stored and copied as given; nothing in this class parses it.
            _listContent = pListContent
        End Set
    End Property

    ''' <summary>
    ''' Not validated; a factor of 0 makes every value format print zero, whatever Value holds.
    ''' </summary>
    Public Property DisplayFactor() As Double
        Get
            DisplayFactor = _displayFactor
        End Get
        Set(ByVal pDisplayFactor As Double)
            _displayFactor = pDisplayFactor
        End Set
    End Property

    ''' <summary>
    ''' Stores any Long without comparing it to ListContent.
    ''' </summary>
    Public Property SelectedListKey() As Long
        Get
            SelectedListKey = _selectedListKey
        End Get
        Set(ByVal pVal As Long)
            _selectedListKey = pVal
        End Set
    End Property


    ''' <summary>Attribute for the Value object which defines if a value should be rounded and how;
    ''' the precision of the rouding and the mode of rounding is defined here
    ''' </summary>
    Public Property RoundC() As gGlobalRoundInterfaceC
        Get
            RoundC = _roundC
        End Get
        Set(ByVal pRoundC As gGlobalRoundInterfaceC)
            ' Replacing the rounding object does not re-round the current value; call Round
            ' afterwards if the stored value must match the new precision.
            _roundC = pRoundC
        End Set
    End Property

    ''' <summary>
    ''' Interactive wrapper: runs ValidateSilent and shows its message in a message box only on
    ''' failure, so it needs a UI context; the Boolean result is passed through unchanged.
    ''' </summary>
    Public Function Validate() As Boolean
        Dim lErrorMsg As String = ""
        Dim lResult As Boolean = False
        lResult = MyClass.ValidateSilent(lErrorMsg)
        If Not lResult Then
            MsgBox(lErrorMsg)
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Returns True with an empty message when Value satisfies the active bounds, otherwise False
    ''' with a message from the GetMessage helpers; the out message is always overwritten.
    ''' Bounds_None, and any unmatched BoundsEnum, return True.
    ''' </summary>
    Public Function ValidateSilent(ByRef pOutErrorMsg As String) As Boolean
        Dim lMsg As String = ""

        ValidateSilent = True
        ' And binds tighter than Or, so each test reads (lower type, upper type and lower bound
        ' broken) Or (lower type, upper type and upper bound broken); the four branches cover the
        ' four inclusive/exclusive pairs, and only the branch for the current pair can fire.
        If MyClass.BoundsEnum = eBounds.bounds_both Then
            If (MyClass.BoundL_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive) And MyClass.BoundL > MyClass.Value And (MyClass.BoundU_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive) Or _
                (MyClass.BoundL_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive) And (MyClass.BoundU_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive) And MyClass.Value > MyClass.BoundU Then
                lMsg = Me.GetMessage_ValueNotInRangeBoth(MyClass.Name, MyClass.BoundL, "<=", "<=", MyClass.BoundU, MyClass.Value)
                ValidateSilent = False
            ElseIf (MyClass.BoundL_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive) And MyClass.BoundL >= MyClass.Value And (MyClass.BoundU_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive) Or _
                (MyClass.BoundL_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive) And (MyClass.BoundU_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive) And MyClass.Value >= MyClass.BoundU Then
                lMsg = Me.GetMessage_ValueNotInRangeBoth(MyClass.Name, MyClass.BoundL, "<", "<", MyClass.BoundU, MyClass.Value)
                ValidateSilent = False
            ElseIf (MyClass.BoundL_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive) And MyClass.BoundL > MyClass.Value And (MyClass.BoundU_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive) Or _
                (MyClass.BoundL_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive) And (MyClass.BoundU_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive) And MyClass.Value >= MyClass.BoundU Then
                ' Example: BoundL 0 inclusive, BoundU 10 exclusive and Value 10 fail here through
                ' Value >= BoundU, and the message shows '[ 0 <= x < 10 ]'.
                lMsg = Me.GetMessage_ValueNotInRangeBoth(MyClass.Name, MyClass.BoundL, "<=", "<", MyClass.BoundU, MyClass.Value)
                ValidateSilent = False
            ElseIf (MyClass.BoundL_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive) And MyClass.BoundL >= MyClass.Value And (MyClass.BoundU_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive) Or _
                (MyClass.BoundL_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive) And (MyClass.BoundU_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive) And MyClass.Value > MyClass.BoundU Then
                lMsg = Me.GetMessage_ValueNotInRangeBoth(MyClass.Name, MyClass.BoundL, "<", "<=", MyClass.BoundU, MyClass.Value)
                ValidateSilent = False
            End If

        ElseIf MyClass.BoundsEnum = eBounds.bounds_lower Then
            ' One-sided lower check: inclusive rejects values below BoundL, exclusive also rejects
            ' BoundL itself; Value 0 with BoundL 0 passes inclusive and fails exclusive.
            If (MyClass.BoundL_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive) And MyClass.BoundL > MyClass.Value Then
                lMsg = Me.GetMessage_ValueNotInRange(MyClass.Name, ">=", MyClass.BoundL, MyClass.Value)
                ValidateSilent = False
            ElseIf (MyClass.BoundL_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive) And MyClass.BoundL >= MyClass.Value Then
                lMsg = Me.GetMessage_ValueNotInRange(MyClass.Name, ">", MyClass.BoundL, MyClass.Value)
                ValidateSilent = False
            End If
        ElseIf MyClass.BoundsEnum = eBounds.bounds_upper Then
            ' Mirror of the lower check: BoundU 100 inclusive accepts 100 and exclusive rejects
            ' it, and the message sign shows the allowed relation, such as [x < 100].
            If (MyClass.BoundU_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Inclusive) And MyClass.BoundU < MyClass.Value Then
                lMsg = Me.GetMessage_ValueNotInRange(MyClass.Name, "<=", MyClass.BoundU, MyClass.Value)
                ValidateSilent = False
            ElseIf (MyClass.BoundU_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive) And MyClass.BoundU <= MyClass.Value Then
                lMsg = Me.GetMessage_ValueNotInRange(MyClass.Name, "<", MyClass.BoundU, MyClass.Value)
                ValidateSilent = False
            End If
        End If
        pOutErrorMsg = lMsg
    End Function

    ''' <summary>
    ''' pFormatEnum Undefined, which is also what Nothing passes, falls back to FormatEnum; if that
    ''' is Undefined too, no case matches and the result is an empty string. Value formats print
    ''' Value times DisplayFactor with a mask that always shows at least one integer digit and a
    ''' fixed number of decimals.
    ''' </summary>
    Public Function ToString(Optional ByVal pFormatEnum As eFormat = eFormat.Undefined, Optional ByVal pCommaSeperator As String = "") As String
        Dim lFormatEnum As eFormat
        Dim lLenghtBehindTheComma As Integer
        Dim lOutputString As String = ""
        Dim lFormat As String = ""
        Dim lValue As Double

        ' Scaled copy used only for the printed number; the empty-marker checks below still
        ' compare the unscaled Value.
        lValue = Value * DisplayFactor

        If pFormatEnum = eFormat.Undefined Then
            lFormatEnum = FormatEnum
        Else
            lFormatEnum = pFormatEnum
        End If

        Select Case lFormatEnum
            ' Unit formats ignore Value entirely and print only the short unit name, bare or in
            ' square brackets.
            Case eFormat.Unit_Without_Brackets
                lOutputString = UnitNameShort
            Case eFormat.Unit_With_Brackets
                lOutputString = "[" & UnitNameShort & "]"
            Case eFormat.Value_Without_Unit_Default, eFormat.Value_Without_Unit_0, eFormat.Value_Without_Unit_1, _
                 eFormat.Value_Without_Unit_2, eFormat.Value_Without_Unit_3, _
                 eFormat.Value_Without_Unit_4, eFormat.Value_Without_Unit_5, _
                 eFormat.Value_Without_Unit_6, eFormat.Value_Without_Unit_7, _
                 eFormat.Value_Without_Unit_1_Counting_Digits, eFormat.Value_Without_Unit_2_Counting_Digits, _
                 eFormat.Value_Without_Unit_3_Counting_Digits

                ' NumbersBehindComma resolves the fixed, Default and Counting_Digits formats
                ' alike; 0 decimals leaves the mask without a decimal point.
                lLenghtBehindTheComma = NumbersBehindComma(lFormatEnum)
                If lLenghtBehindTheComma = 0 Then
                    lFormat = ""
                Else
                    lFormat = "." & StrDup(lLenghtBehindTheComma, "0")
                End If
                ' A Value equal to Double.MinValue prints as an empty string rather than as a
                ' number.
                If Value = Double.MinValue Then
                    lOutputString = ""
                Else
                    ' The decimal mark comes from the current culture, so 3.14159 with two
                    ' decimals prints as 3.14 or as 3,14 depending on the culture, which the
                    ' optional separator replacement below can unify.
                    lOutputString = Format$(lValue, "##############0" & lFormat)
                End If
            Case eFormat.Value_With_Unit_Default, eFormat.Value_With_Unit_0, eFormat.Value_With_Unit_1, _
                 eFormat.Value_With_Unit_2, eFormat.Value_With_Unit_3, _
                 eFormat.Value_With_Unit_4, eFormat.Value_With_Unit_5, _
                 eFormat.Value_With_Unit_6, eFormat.Value_With_Unit_7, _
                 eFormat.Value_With_Unit_1_Counting_Digits, eFormat.Value_With_Unit_2_Counting_Digits, _
                 eFormat.Value_With_Unit_3_Counting_Digits
                lLenghtBehindTheComma = NumbersBehindComma(lFormatEnum)
                If lLenghtBehindTheComma = 0 Then
                    lFormat = ""
                Else
                    lFormat = "." & StrDup(lLenghtBehindTheComma, "0")
                End If
                ' A Value equal to Single.MinValue prints as '- ' followed by the short unit name
                ' instead of a number.
                If Value = Single.MinValue Then
                    lOutputString = "- " & UnitNameShort
                Else
                    ' Example: Value 12.345, DisplayFactor 1, Value_With_Unit_1 and unit m give
                    ' '12.3 m', with one space before the short unit name.
                    lOutputString = Format$(lValue, "##############0" & lFormat) & " " & UnitNameShort
                End If
            Case eFormat.Name_And_Unit
                ' Used as the caption by both SetControlProperties overloads; name 'Length' with
                ' unit m gives 'Length [m]'.
                lOutputString = "" & Name & " [" & UnitNameShort & "]"
            Case eFormat.Name_Only
                lOutputString = Name
            Case eFormat.Bounds_Interval_OUTPUT_ONLY
                ' Delegates to the interval builder, which returns text only for bounds_both.
                lOutputString = CreateBoundsStringFromValueC(Me)
        End Select

        'If CommaSeperator <>  "" then replace comma and dot by the given symbole
        If pCommaSeperator <> "" Then
            ' Both commas and dots become the given separator, across the whole string including
            ' names and unit text such as 'g.h/dm³'; '3,14 m' with '.' becomes '3.14 m'.
            lOutputString = Replace(lOutputString, ",", pCommaSeperator, 1, -1, CompareMethod.Binary)
            lOutputString = Replace(lOutputString, ".", pCommaSeperator, 1, -1, CompareMethod.Binary)
        End If

        ToString = lOutputString
    End Function


    ''' <summary>rounds the value with the defined rounding object
    ''' </summary>
    Public Sub Round()
        ' Does nothing without a rounding object. It writes _value directly, so calling it raises
        ' no ValueChanged and keeps SelectedListKey, unlike assigning Value.
        If Not RoundC Is Nothing Then
            _value = RoundC.Round(_value)
        End If
    End Sub


    ''' <summary>Sets the proper UnitName to the Enum UnitEnumeration.
    ''' </summary>
    Private Sub TranslateUnitEnumToUnitNames()
        'translates the enumeration UnitEnumeration to UnitNames (called when updating members of Value object)
        Select Case UnitEnum
            ' Long and short names are identical for every listed unit, and Unit_Undefined has no
            ' case so it keeps whatever names were set before. Several members share a text:
            ' Unit_Millimeter and Unit_mm both give 'mm', Unit_degreetempKelvin and unit_K both
            ' give 'K'.
            Case eValueUnit.Unit_none
                UnitNameLong = "-"
                UnitNameShort = "-"
            Case eValueUnit.Unit_Centimeter
                UnitNameLong = "cm"
                UnitNameShort = "cm"
            Case eValueUnit.Unit_Millimeter
                UnitNameLong = "mm"
                UnitNameShort = "mm"
            Case eValueUnit.Unit_Kilometer
                UnitNameLong = "km"
                UnitNameShort = "km"
            Case eValueUnit.Unit_M2KperWat
                UnitNameLong = "m²K/W"
                UnitNameShort = "m²K/W"
            Case eValueUnit.Unit_degree
                UnitNameLong = "°"
                UnitNameShort = "°"
            Case eValueUnit.Unit_dm3PerSec
                UnitNameLong = "dm³/s"
                UnitNameShort = "dm³/s"
            Case eValueUnit.Unit_JperKgK
                UnitNameLong = "J/(kgC)"
                UnitNameShort = "J/(kgC)"
            Case eValueUnit.Unit_l
                UnitNameLong = "l"
                UnitNameShort = "l"
            Case eValueUnit.unit_m
                UnitNameLong = "m"
                UnitNameShort = "m"
            Case eValueUnit.unit_m2
                UnitNameLong = "m²"
                UnitNameShort = "m²"
            Case eValueUnit.unit_m3
                UnitNameLong = "m³"
                UnitNameShort = "m³"
            Case eValueUnit.unit_mj
                UnitNameLong = "MJ"
                UnitNameShort = "MJ"
            Case eValueUnit.Unit_V
                UnitNameLong = "V"
                UnitNameShort = "V"
            Case eValueUnit.unit_w
                UnitNameLong = "W"
                UnitNameShort = "W"
            Case eValueUnit.Unit_degreetemp
                UnitNameLong = "°C"
                UnitNameShort = "°C"
            Case eValueUnit.Unit_KgPerM3
                UnitNameLong = "kg/m³"
                UnitNameShort = "kg/m³"
            Case eValueUnit.Unit_WperM2K
                UnitNameLong = "W/(m²K)"
                UnitNameShort = "W/(m²K)"
            Case eValueUnit.Unit_WperMK
                UnitNameLong = "W/(mK)"
                UnitNameShort = "W/(mK)"
            Case eValueUnit.unit_wPerk
                UnitNameLong = "W/K"
                UnitNameShort = "W/K"
            Case eValueUnit.Unit_WperM2
                UnitNameLong = "W/m²"
                UnitNameShort = "W/m²"
            Case eValueUnit.Unit_A
                UnitNameLong = "A"
                UnitNameShort = "A"
            Case eValueUnit.Unit_Percent
                UnitNameLong = "%"
                UnitNameShort = "%"
            Case eValueUnit.Unit_Pa
                UnitNameLong = "Pa"
                UnitNameShort = "Pa"
            Case eValueUnit.Unit_KgPerDm2
                UnitNameLong = "kg/dm²"
                UnitNameShort = "kg/dm²"
            Case eValueUnit.Unit_KgPerM
                UnitNameLong = "kg/m"
                UnitNameShort = "kg/m"
            Case eValueUnit.Unit_M2PerM
                UnitNameLong = "m²/m"
                UnitNameShort = "m²/m"
            Case eValueUnit.Unit_e
                UnitNameLong = "e"
                UnitNameShort = "e"
            Case eValueUnit.Unit_W_p
                UnitNameLong = "W p"
                UnitNameShort = "W p"
            Case eValueUnit.Unit_WP_per_m2
                UnitNameLong = "Wp/m²"
                UnitNameShort = "Wp/m²"
            Case eValueUnit.Unit_KJ_per_K
                UnitNameLong = "kJ/K"
                UnitNameShort = "kJ/K"
            Case eValueUnit.unit_kJ_per_m2K
                UnitNameLong = "kJ/(m²K)"
                UnitNameShort = "kJ/(m²K)"
            Case eValueUnit.unit_h
                UnitNameLong = "h"
                UnitNameShort = "h"
            Case eValueUnit.unit_kwh
                UnitNameLong = "kWh"
                UnitNameShort = "kWh"
            Case eValueUnit.unit_m3_per_sec
                UnitNameLong = "m³/s"
                UnitNameShort = "m³/s"
            Case eValueUnit.Unit_dm3_per_sm2
                UnitNameLong = "dm³/(sm²)"
                UnitNameShort = "dm³/(sm²)"
            Case eValueUnit.Unit_MJ_per_m2
                UnitNameLong = "MJ/m²"
                UnitNameShort = "MJ/m²"
            Case eValueUnit.unit_kw
                UnitNameLong = "kW"
                UnitNameShort = "kW"
            Case eValueUnit.Unit_ghPerdm3
                UnitNameLong = "g.h/dm³"
                UnitNameShort = "g.h/dm³"
            Case eValueUnit.Unit_MJsPergh
                UnitNameLong = "MJ.s/(g.h)"
                UnitNameShort = "MJ.s/(g.h)"
            Case eValueUnit.unit_kd
                UnitNameLong = "Kd"
                UnitNameShort = "Kd"
            Case eValueUnit.unit_whPerk
                UnitNameLong = "Wh/K"
                UnitNameShort = "Wh/K"
            Case eValueUnit.Unit_kWh_per_m2a
                UnitNameLong = "kWh/(m²a)"
                UnitNameShort = "kWh/(m²a)"
            Case eValueUnit.unit_kWh_per_a
                UnitNameLong = "kWh/a"
                UnitNameShort = "kWh/a"
            Case eValueUnit.unit_kWh_per_d
                UnitNameLong = "kWh/d"
                UnitNameShort = "kWh/d"
            Case eValueUnit.unit_h_per_a
                UnitNameLong = "h/a"
                UnitNameShort = "h/a"
            Case eValueUnit.unit_h_per_d
                UnitNameLong = "h/d"
                UnitNameShort = "h/d"
            Case eValueUnit.unit_d_per_a
                UnitNameLong = "d/a"
                UnitNameShort = "d/a"
            Case eValueUnit.Unit_degreetempKelvin
                UnitNameLong = "K"
                UnitNameShort = "K"
            Case eValueUnit.Unit_W_per_m3_per_h
                UnitNameLong = "W/(m³/h)"
                UnitNameShort = "W/(m³/h)"
            Case eValueUnit.Unit_W_per_m2
                UnitNameLong = "W/m²"
                UnitNameShort = "W/m²"
            Case eValueUnit.unit_kKh_per_a
                UnitNameLong = "kKh/a"
                UnitNameShort = "kKh/a"
            Case eValueUnit.unit_kJ_per_kgK
                UnitNameLong = "kJ/(kgK)"
                UnitNameShort = "kJ/(kgK)"
            Case eValueUnit.unit_Ws_Per_dm3
                UnitNameLong = "Ws/dm³"
                UnitNameShort = "Ws/dm³"
            Case eValueUnit.Unit_kg_per_m2a
                UnitNameLong = "kg/(m²a)"
                UnitNameShort = "kg/(m²a)"
            Case eValueUnit.Unit_m_per_s
                UnitNameLong = "m/s"
                UnitNameShort = "m/s"
            Case eValueUnit.Unit_mm
                UnitNameLong = "mm"
                UnitNameShort = "mm"
            Case eValueUnit.Unit_currency_Euro
                UnitNameLong = "€"
                UnitNameShort = "€"
            Case eValueUnit.Unit_currency_Cent
                UnitNameLong = "ct"
                UnitNameShort = "ct"
            Case eValueUnit.unit_year
                UnitNameLong = "a"
                UnitNameShort = "a"
            Case eValueUnit.unit_h_per_mth
                UnitNameLong = "h/mth"
                UnitNameShort = "h/mth"
            Case eValueUnit.unit_m3_per_h
                UnitNameLong = "m³/h"
                UnitNameShort = "m³/h"
            Case eValueUnit.unit_mm_per_s2
                UnitNameLong = "mm/s²"
                UnitNameShort = "mm/s²"
            Case eValueUnit.unit_kPa_per_m
                UnitNameLong = "kPa/m"
                UnitNameShort = "kPa/m"
            Case eValueUnit.unit_kPa
                UnitNameLong = "kPa"
                UnitNameShort = "kPa"
            Case eValueUnit.unit_J_per_kgK
                UnitNameLong = "J/(kgK)"
                UnitNameShort = "J/(kgK)"
            Case eValueUnit.unit_K
                UnitNameLong = "K"
                UnitNameShort = "K"
            Case eValueUnit.unit_kWh_per_m2
                UnitNameLong = "kWh/m²"
                UnitNameShort = "kWh/m²"
            Case eValueUnit.unit_kg
                UnitNameLong = "kg"
                UnitNameShort = "kg"
            Case eValueUnit.unit_kwh_Hs
                UnitNameLong = "kWh (Hs)"
                UnitNameShort = "kWh (Hs)"
            Case eValueUnit.unit_rm
                UnitNameLong = "rm"
                UnitNameShort = "rm"
            Case eValueUnit.unit_srm
                UnitNameLong = "SRm"
                UnitNameShort = "SRm"
            Case eValueUnit.unit_kwh_per_kg
                UnitNameLong = "kWh/kg"
                UnitNameShort = "kWh/kg"
            Case eValueUnit.unit_kwh_per_kwh_Hs
                UnitNameLong = "kWh/kWh (Hs)"
                UnitNameShort = "kWh/kWh (Hs)"
            Case eValueUnit.unit_kwh_per_rm
                UnitNameLong = "kWh/rm"
                UnitNameShort = "kWh/rm"
            Case eValueUnit.unit_kwh_per_srm
                UnitNameLong = "kWh/SRm"
                UnitNameShort = "kWh/SRm"
            Case eValueUnit.unit_kwh_per_m3
                UnitNameLong = "kWh/m³"
                UnitNameShort = "kWh/m³"
            Case eValueUnit.unit_kwh_per_l
                UnitNameLong = "kWh/l"
                UnitNameShort = "kWh/l"
            Case eValueUnit.Unit_currency_Pound
                UnitNameLong = "£"
                UnitNameShort = "£"
        End Select
    End Sub

    ''' <summary>
    ''' Builds the copy through the parameterless constructor and then the setters, so its
    ''' UpdateBound and ValueChanged fire with no handlers attached, and it starts with its own
    ''' event counter rather than this object's disabled state.
    ''' </summary>
    Public Function Clone() As gGlobalValueC
        Dim lValueC As gGlobalValueC
        lValueC = New gGlobalValueC
        lValueC.BoundL = BoundL
        lValueC.BoundsEnum = BoundsEnum
        lValueC.BoundU = BoundU
        lValueC.Description = Description
        lValueC.FormatEnum = FormatEnum
        lValueC.Name = Name
        ' RoundC is set before Value so that the copied value passes through the copy's own
        ' rounding object.
        If Not RoundC Is Nothing Then
            lValueC.RoundC = RoundC.Clone
        Else
            lValueC.RoundC = Nothing
        End If

        ' UnitEnum goes first because its setter overwrites both unit names; copying the names
        ' afterwards keeps custom names of a Unit_Undefined value.
        lValueC.UnitEnum = UnitEnum
        lValueC.UnitNameLong = UnitNameLong
        lValueC.UnitNameShort = UnitNameShort
        lValueC.BoundL_ExcludeIncludeTyp = BoundL_ExcludeIncludeTyp
        lValueC.BoundU_ExcludeIncludeTyp = BoundU_ExcludeIncludeTyp
        ' Value is copied before SelectedListKey because its setter resets the key to -1; the
        ' later SelectedListKey assignment restores the original key.
        lValueC.Value = Value
        lValueC.ListContent = ListContent
        lValueC.DisplayFactor = DisplayFactor
        lValueC.SelectedListKey = SelectedListKey
        Return lValueC
    End Function

    ''' <summary>
    ''' Calls Up on the counter; while IsZero is false the Value setter stays silent. UpdateBound is
    ''' not affected.
    ''' </summary>
    Public Sub EventsDisable()
        _eventsEnableState.Up()
    End Sub

    ''' <summary>
    ''' Calls Down on the counter and raises no event itself, so a value changed while events were
    ''' disabled is not reported afterwards.
    ''' </summary>
    Public Sub EventsEnable()
        _eventsEnableState.Down()
    End Sub

    ''' <summary>
    ''' Decimal count for the Counting_Digits formats, which aim at 1, 2 or 3 shown digits: integer
    ''' digits are counted from the text of the unscaled |Value|, and for |Value| below 1 the zeros
    ''' right after the separator are added.
    ''' </summary>
    Private Function NumbersBehindCommaForCountingDigits(Optional ByVal pFormatEnum As eFormat = eFormat.Undefined) As Integer
        Dim lNumberOfValuePointOfOutput As Integer
        Dim lFormatEnum As eFormat
        Dim lDoubleTemp As Double

        Dim lValue_NumberOfDigitsBeforeComma As Integer

        Dim lNumberOfValueZeroDirectlyBehindComma As Integer = 0

        Dim myi As Integer

        Dim lResult As Integer = 0

        If pFormatEnum = eFormat.Undefined Then
            lFormatEnum = FormatEnum
        Else
            lFormatEnum = pFormatEnum
        End If

        ' Integer digits are taken from the Double's string form, accepting either ',' or '.' as
        ' separator since that conversion follows the current culture; 12.345 gives 2, and 1500,
        ' which has no separator, gives its full length 4.
        If Math.Abs(Value) >= 1 Then
            ' Zahl Groesser gleich eins (vor dem Komma sind 1 oder mehr Stellen)
            If InStr(1, Math.Abs(Value), ",", CompareMethod.Text) <> 0 Then
                lValue_NumberOfDigitsBeforeComma = InStr(1, Math.Abs(Value), ",", CompareMethod.Text) - 1
            ElseIf InStr(1, Math.Abs(Value), ".", CompareMethod.Text) <> 0 Then
                lValue_NumberOfDigitsBeforeComma = InStr(1, Math.Abs(Value), ".", CompareMethod.Text) - 1
            Else
                lValue_NumberOfDigitsBeforeComma = Len(CStr(Math.Abs(Value)))
            End If
        Else
            'Number value is smaller 1 (1 or more digits behind the comma) 
            lValue_NumberOfDigitsBeforeComma = 0
            lNumberOfValueZeroDirectlyBehindComma = 0

            '0,001
            If Value <> 0 Then
                'Wenn Wert ungleich 0 ist, dann in der folgenden Schleife die Position der ersten Stelle hinter dem Komma ermitteln.
                lDoubleTemp = Math.Abs(Value)

                ' Shifts the value one decimal place per pass until it reaches 1; for 0.00347 the
                ' passes give 0.0347, 0.347, 3.47, so the third pass stops and two leading zeros
                ' are recorded. Zero skips the loop and counts no zeros.
                For myi = 1 To 2147483646
                    lDoubleTemp = lDoubleTemp * 10
                    If lDoubleTemp >= 1 Then
                        lNumberOfValueZeroDirectlyBehindComma = myi - 1
                        Exit For
                    End If
                Next
            End If
        End If

        ' Undefined and every non-counting format leave the target at 0, so the test below yields
        ' 0 decimals for them.
        Select Case lFormatEnum
            Case eFormat.Undefined
                lResult = 0
            Case eFormat.Value_Without_Unit_1_Counting_Digits, eFormat.Value_With_Unit_1_Counting_Digits
                lNumberOfValuePointOfOutput = 1
            Case eFormat.Value_Without_Unit_2_Counting_Digits, eFormat.Value_With_Unit_2_Counting_Digits
                lNumberOfValuePointOfOutput = 2
            Case eFormat.Value_Without_Unit_3_Counting_Digits, eFormat.Value_With_Unit_3_Counting_Digits
                lNumberOfValuePointOfOutput = 3
        End Select

        ' Worked examples for 3 digits: 12.345 has 2 integer digits, giving 3-2+0 = 1 decimal
        ' (12.3); 1500 has 4, giving 0; 0.00347 gives 3-0+2 = 5 decimals (0.00347).
        If lValue_NumberOfDigitsBeforeComma >= lNumberOfValuePointOfOutput Then
            lResult = 0
        Else
            lResult = lNumberOfValuePointOfOutput - lValue_NumberOfDigitsBeforeComma + lNumberOfValueZeroDirectlyBehindComma
        End If

        Return lResult
    End Function

    ''' <summary>
    ''' Fixed formats map to their digit, Counting_Digits formats depend on the current Value, and
    ''' the Default formats take the digit of the object's own FormatEnum when that is a specific
    ''' value format, otherwise a per-unit default. Name, unit-only and any unmatched format give 0.
    ''' </summary>
    Function NumbersBehindComma(Optional ByVal pFormatEnum As eFormat = eFormat.Undefined) As Integer
        Dim lFormatEnum As eFormat
        If pFormatEnum = eFormat.Undefined Then
            lFormatEnum = FormatEnum
        Else
            lFormatEnum = pFormatEnum
        End If
        NumbersBehindComma = 0
        Select Case lFormatEnum
            Case eFormat.Undefined
                NumbersBehindComma = 0
            Case eFormat.Value_Without_Unit_0, eFormat.Value_With_Unit_0
                NumbersBehindComma = 0
            Case eFormat.Value_Without_Unit_1, eFormat.Value_With_Unit_1
                NumbersBehindComma = 1
            Case eFormat.Value_Without_Unit_2, eFormat.Value_With_Unit_2
                NumbersBehindComma = 2
            Case eFormat.Value_Without_Unit_3, eFormat.Value_With_Unit_3
                NumbersBehindComma = 3
            Case eFormat.Value_Without_Unit_4, eFormat.Value_With_Unit_4
                NumbersBehindComma = 4
            Case eFormat.Value_Without_Unit_5, eFormat.Value_With_Unit_5
                NumbersBehindComma = 5
            Case eFormat.Value_Without_Unit_6, eFormat.Value_With_Unit_6
                NumbersBehindComma = 6
            Case eFormat.Value_Without_Unit_7, eFormat.Value_With_Unit_7
                NumbersBehindComma = 7
            Case eFormat.Value_Without_Unit_1_Counting_Digits, eFormat.Value_With_Unit_1_Counting_Digits, eFormat.Value_Without_Unit_2_Counting_Digits, eFormat.Value_With_Unit_2_Counting_Digits, eFormat.Value_Without_Unit_3_Counting_Digits, eFormat.Value_With_Unit_3_Counting_Digits
                NumbersBehindComma = NumbersBehindCommaForCountingDigits(lFormatEnum)
            Case eFormat.Value_Without_Unit_Default, eFormat.Value_With_Unit_Default
                ' Reads the field, not the argument: ToString(Value_With_Unit_Default) on an
                ' object whose FormatEnum is Value_With_Unit_3 prints 3 decimals. A FormatEnum
                ' such as Name_Only matches no inner case and gives 0; Undefined or a Default
                ' format hands over to the unit.
                If _formatEnum <> eFormat.Undefined And Not (_formatEnum = eFormat.Value_With_Unit_Default Or _formatEnum = eFormat.Value_Without_Unit_Default) Then
                    Select Case _formatEnum
                        Case eFormat.Value_Without_Unit_0, eFormat.Value_With_Unit_0
                            NumbersBehindComma = 0
                        Case eFormat.Value_Without_Unit_1, eFormat.Value_With_Unit_1
                            NumbersBehindComma = 1
                        Case eFormat.Value_Without_Unit_2, eFormat.Value_With_Unit_2
                            NumbersBehindComma = 2
                        Case eFormat.Value_Without_Unit_3, eFormat.Value_With_Unit_3
                            NumbersBehindComma = 3
                        Case eFormat.Value_Without_Unit_4, eFormat.Value_With_Unit_4
                            NumbersBehindComma = 4
                        Case eFormat.Value_Without_Unit_5, eFormat.Value_With_Unit_5
                            NumbersBehindComma = 5
                        Case eFormat.Value_Without_Unit_6, eFormat.Value_With_Unit_6
                            NumbersBehindComma = 6
                        Case eFormat.Value_Without_Unit_7, eFormat.Value_With_Unit_7
                            NumbersBehindComma = 7
                        Case eFormat.Value_Without_Unit_1_Counting_Digits, eFormat.Value_With_Unit_1_Counting_Digits, eFormat.Value_Without_Unit_2_Counting_Digits, eFormat.Value_With_Unit_2_Counting_Digits, eFormat.Value_Without_Unit_3_Counting_Digits, eFormat.Value_With_Unit_3_Counting_Digits
                            NumbersBehindComma = NumbersBehindCommaForCountingDigits(_formatEnum)
                    End Select
                Else
                    ' Per-unit defaults when no specific format applies, such as 2 for
                    ' Unit_currency_Euro and unit_w but 0 for unit_kw; a unit without a case keeps
                    ' the initial 0.
                    Select Case _unitEnum
                        Case eValueUnit.Unit_Undefined
                            NumbersBehindComma = 0
                        Case eValueUnit.Unit_none
                            NumbersBehindComma = 0
                        Case eValueUnit.Unit_Centimeter
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_Millimeter
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_Kilometer
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_M2KperWat
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_degree
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_dm3PerSec
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_JperKgK
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_m
                            NumbersBehindComma = 2
                        Case eValueUnit.unit_m2
                            NumbersBehindComma = 2
                        Case eValueUnit.unit_m3
                            NumbersBehindComma = 2
                        Case eValueUnit.unit_mj
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_V
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_w
                            NumbersBehindComma = 2
                        Case eValueUnit.Unit_degreetemp
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_KgPerM3
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_WperM2K
                            NumbersBehindComma = 2
                        Case eValueUnit.Unit_WperMK
                            NumbersBehindComma = 2
                        Case eValueUnit.unit_wPerk
                            NumbersBehindComma = 2
                        Case eValueUnit.Unit_WperM2
                            NumbersBehindComma = 2
                        Case eValueUnit.Unit_A
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_Percent
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_Pa
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_KgPerDm2
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_KgPerM
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_M2PerM
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_e
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_l
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kw
                            NumbersBehindComma = 0
                        Case eValueUnit.Unit_W_p
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_WP_per_m2
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_KJ_per_K
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kJ_per_m2K
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_h
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kwh
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_m3_per_sec
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_dm3_per_sm2
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_MJ_per_m2
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_ghPerdm3
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_MJsPergh
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_whPerk
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kd
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_kWh_per_m2a
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kWh_per_a
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kWh_per_d
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_h_per_a
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_h_per_d
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_d_per_a
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_degreetempKelvin
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_W_per_m3_per_h
                            NumbersBehindComma = 2
                        Case eValueUnit.Unit_W_per_m2
                            NumbersBehindComma = 2
                        Case eValueUnit.unit_kKh_per_a
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kJ_per_kgK
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_Ws_Per_dm3
                            NumbersBehindComma = 2
                        Case eValueUnit.Unit_kg_per_m2a
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_m_per_s
                            NumbersBehindComma = 2
                        Case eValueUnit.Unit_mm
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_currency_Euro
                            NumbersBehindComma = 2
                        Case eValueUnit.Unit_currency_Cent
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_year
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_h_per_mth
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_m3_per_h
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_mm_per_s2
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kPa_per_m
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kPa
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_J_per_kgK
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_K
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kWh_per_m2
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kg
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kwh_Hs
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_rm
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_srm
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kwh_per_kg
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kwh_per_kwh_Hs
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kwh_per_rm
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kwh_per_srm
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kwh_per_m3
                            NumbersBehindComma = 1
                        Case eValueUnit.unit_kwh_per_l
                            NumbersBehindComma = 1
                        Case eValueUnit.Unit_currency_Pound
                            NumbersBehindComma = 2
                    End Select
                End If
            Case eFormat.Name_And_Unit
                NumbersBehindComma = 0
            Case eFormat.Unit_Without_Brackets
                NumbersBehindComma = 0
            Case eFormat.Unit_With_Brackets
                NumbersBehindComma = 0
            Case eFormat.Name_Only
                NumbersBehindComma = 0
        End Select


    End Function

    ''' <summary>
    ''' Copies the whole definition with the bound as its Value, so the bound prints with the same
    ''' unit, format, display factor and rounding; as with any Value assignment, an infinite bound
    ''' becomes 0.0 and the bound is rounded.
    ''' </summary>
    Private Function ConvertBoundsToValueC(ByVal pValueC As gGlobalValueC, ByVal pBoundValue As Double) As gGlobalValueC
        Dim lValueC As gGlobalValueC
        Dim lResultValueC As gGlobalValueC

        lValueC = pValueC.Clone
        lValueC.Value = pBoundValue
        lResultValueC = lValueC
        Return lResultValueC
    End Function

    ''' <summary>
    ''' Text comes only from bounds_both; the other modes and a Nothing argument return an empty
    ''' string. A bracket facing away from the number marks an exclusive end: BoundL 0 inclusive,
    ''' BoundU 100 exclusive, Value_With_Unit_1 and unit % give '[0.0 %; 100.0 %['.
    ''' </summary>
    Private Function CreateBoundsStringFromValueC(ByRef pValueC As gGlobalValueC) As String
        Dim lResult As String = ""

        lResult = ""
        If Not pValueC Is Nothing Then
            Select Case pValueC.BoundsEnum
                Case eBounds.Bounds_None
                    lResult = ""
                Case eBounds.bounds_lower
                    lResult = ""
                Case eBounds.bounds_upper
                    lResult = ""
                Case eBounds.bounds_both
                    lResult = ""
                    Select Case pValueC.BoundL_ExcludeIncludeTyp
                        Case eExcludeIncludeTyp.Bounds_Exclusive
                            lResult = lResult & "]"
                        Case eExcludeIncludeTyp.Bounds_Inclusive
                            lResult = lResult & "["
                    End Select
                    ' Nothing passed as the format converts to 0, Undefined, so each bound is
                    ' rendered with the copy's own FormatEnum.
                    lResult = lResult & ConvertBoundsToValueC(pValueC, pValueC.BoundL).ToString(Nothing, "") & "; "
                    lResult = lResult & ConvertBoundsToValueC(pValueC, pValueC.BoundU).ToString(Nothing, "")
                    Select Case pValueC.BoundU_ExcludeIncludeTyp
                        Case eExcludeIncludeTyp.Bounds_Exclusive
                            lResult = lResult & "["
                        Case eExcludeIncludeTyp.Bounds_Inclusive
                            lResult = lResult & "]"
                    End Select
            End Select
        End If
        Return lResult
    End Function


    ''' <summary>Summery: Sets the value and the properties to the controls
    ''' </summary>
    ''' <remarks>Gathers the values from the value definition and uses the public properties of the controls to set the values
    ''' </remarks>
    Public Sub SetControlProperties(ByVal pCntrl As ctlNumericUpDown)
        'Sets the properties of the NumericUpDown (Capetion, unit of measure, precision) using the nupd... variables
        'Determine the properties of the control from the VALUE object

        Dim lNumbersBehindComma As Integer
        ' The minimum and maximum are the active bounds, moved inward by one decimal step for an
        ' exclusive end, the caption is the Name_And_Unit text and DecimalPlaces comes from
        ' NumbersBehindComma; an unbounded side stays at plus or minus Decimal.MaxValue.
        Dim lMinusDeltaNumbersBehindComma As Decimal

        Dim lMin As Decimal = -1
        Dim lMax As Decimal = 1

        'Determine the number of relevant digits after the comma:
        lNumbersBehindComma = Me.NumbersBehindComma

        ' The step is basMaths.PowerOf10AsDecimal of minus the decimal count; if that yields 0.01
        ' for 2 decimals, an exclusive BoundL of 0 gives a minimum of 0.01 and an exclusive BoundU
        ' of 10 a maximum of 9.99.
        lMinusDeltaNumbersBehindComma = basMaths.PowerOf10AsDecimal(-lNumbersBehindComma)

        lMin = -Decimal.MaxValue
        lMax = Decimal.MaxValue

        If Me.BoundsEnum = eBounds.bounds_lower Or Me.BoundsEnum = eBounds.bounds_both Then
            ' BoundL is a Double converted to Decimal here; a bound beyond the Decimal range
            ' raises an OverflowException.
            lMin = Me.BoundL
            'setting the min and max should  regard the inclusiv/exclusiv type
            If Me.BoundL_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive Then
                ' Exclusive lower end: the smallest entry the control allows is one step above the
                ' bound at the current precision, so the bound itself cannot be entered.
                lMin = lMin + lMinusDeltaNumbersBehindComma
            End If
        End If
        If Me.BoundsEnum = eBounds.bounds_upper Or Me.BoundsEnum = eBounds.bounds_both Then
            lMax = Me.BoundU
            'setting the min and max should  regard the inclusiv/exclusiv type
            If Me.BoundU_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive Then
                lMax = lMax - lMinusDeltaNumbersBehindComma
            End If
        End If



        pCntrl.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.String
        pCntrl.ValueNameString = Me.ToString(eFormat.Name_And_Unit)

        pCntrl.Minimum = lMin
        pCntrl.Maximum = lMax

        ' Evaluated again here; for Counting_Digits formats it depends on the current Value, so
        ' DecimalPlaces reflects the value at the time of this call and nothing in this class
        ' refreshes it when Value changes later.
        pCntrl.DecimalPlaces = Me.NumbersBehindComma
    End Sub

    ''' <summary>Summery: Sets the value and the properties to the controls
    ''' </summary>
    ''' <remarks>Gathers the values from the value definition and uses the public properties of the controls to set the values
    ''' </remarks>
    Public Sub SetControlProperties(ByVal pCntrl As gGlobalValidatedTextBoxCntrl)
        'Sets the properties of the validatetextbox regarding the caption, unit, defined and not defined bounds and the listtable name
        'Determine the properties of the control from the gGlobalValue object

        Dim lMin As Decimal = -Decimal.MaxValue
        ' Same minimum, maximum and decimals as the numeric up-down overload, plus an input type
        ' chosen from the sign and decimal needs and CheckMinMax taken from BoundsChecked.
        Dim lMax As Decimal = Decimal.MaxValue
        Dim lNumbersBehindComma As Integer

        'Determine the number of relevant digits after the comma
        lNumbersBehindComma = Me.NumbersBehindComma

        ' Determine the increment for the minimum and the maximum
        Dim lMinusDeltaNumbersBehindComma As Decimal
        lMinusDeltaNumbersBehindComma = basMaths.PowerOf10AsDecimal(-lNumbersBehindComma)

        Dim lSignedOrInverted As Boolean
        Dim lPositiv As Boolean

        If Me.BoundsEnum = eBounds.bounds_lower Or Me.BoundsEnum = eBounds.bounds_both Then
            lMin = Me.BoundL
            'setting the min and max should  regard the inclusiv/exclusiv type
            If Me.BoundL_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive Then
                lMin = lMin + lMinusDeltaNumbersBehindComma
            End If
        End If
        If Me.BoundsEnum = eBounds.bounds_upper Or Me.BoundsEnum = eBounds.bounds_both Then
            lMax = Me.BoundU
            'setting the min and max should  regard the inclusiv/exclusiv type
            If Me.BoundU_ExcludeIncludeTyp = eExcludeIncludeTyp.Bounds_Exclusive Then
                lMax = lMax - lMinusDeltaNumbersBehindComma
            End If
        End If

        'Determine whether the value is signed or inverted
        Dim lInputType As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType
        lInputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Negative_Numeric


        ' Signed input is needed when no bounds apply or when the computed minimum is negative;
        ' bounds_upper alone leaves lMin at -Decimal.MaxValue, so it is always signed. lPositiv is
        ' true whenever decimals are shown.
        lSignedOrInverted = (Not Me.BoundsChecked) Or (Me.BoundsChecked And lMin < 0)
        lPositiv = (lNumbersBehindComma > 0)

        ' The four flag combinations pick the input type and together cover every case:
        ' bounds_lower with BoundL 0 inclusive and 0 decimals gives Integer_Numeric, and
        ' Bounds_None with 2 decimals gives Negative_Numeric.
        If Not lSignedOrInverted And Not lPositiv Then
            lInputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Integer_Numeric
        ElseIf Not lSignedOrInverted And lPositiv Then
            lInputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
        ElseIf lSignedOrInverted And Not lPositiv Then
            lInputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Negative_Integer_Numeric
        ElseIf lSignedOrInverted And lPositiv Then
            lInputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Negative_Numeric
        End If

        ' The control's global input settings are turned off so the explicit limits and input type
        ' assigned below apply.
        pCntrl.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        ' Valuenamefrom should be in a property for the string (because the selection of the string in the validated textboxcharchecking should be independet from the gglobalvalue structure)
        pCntrl.ValueNameFrom = gGlobalValidatedTextBoxCntrl.eValueNameFrom.String
        pCntrl.ValueNameString = Me.ToString(eFormat.Name_And_Unit)

        'Is a bound checking enabled?
        pCntrl.CheckMinMax = Me.BoundsChecked

        ' With Bounds_None, CheckMinMax is False and these limits are plus and minus
        ' Decimal.MaxValue.
        pCntrl.Minimum = lMin
        pCntrl.Maximum = lMax

        'Number resolution
        pCntrl.DecimalPlaces = Me.NumbersBehindComma

        pCntrl.InputType = lInputType

    End Sub

    ''' <summary>
    ''' Bounds_None is 0, which is also the value of an unassigned BoundsEnum field; BoundsChecked
    ''' treats the other three as bounded.
    ''' </summary>
    Public Enum eBounds As Integer
        Bounds_None = 0
        bounds_lower = 1
        bounds_upper = 2
        bounds_both = 3
    End Enum
    ''' <summary>
    ''' Bounds_Inclusive is 0 and the default for both include types, so a bound counts as part of
    ''' the valid range unless set otherwise.
    ''' </summary>
    Public Enum eExcludeIncludeTyp As Integer
        Bounds_Inclusive = 0
        Bounds_Exclusive = 1
    End Enum

    ''' <summary>
    ''' Numbering is implicit, so each member's value is its position counting from Undefined = 0
    ''' and inserting a member shifts every later value. Undefined is also what Nothing converts to
    ''' in ToString(Nothing, ...).
    ''' </summary>
    Public Enum eFormat As Integer
        Undefined
        Unit_Without_Brackets
        Unit_With_Brackets
        Value_Without_Unit_Default            ' = 3
        Value_Without_Unit_0
        Value_Without_Unit_1                ' = 5
        Value_Without_Unit_2
        Value_Without_Unit_3
        Value_Without_Unit_4
        Value_With_Unit_Default
        Value_With_Unit_0
        Value_With_Unit_1                    ' = 11
        Value_With_Unit_2
        Value_With_Unit_3
        Value_With_Unit_4
        Name_And_Unit
        Name_Only
        Value_Without_Unit_5
        Value_With_Unit_5
        Value_Without_Unit_6
        Value_With_Unit_6
        Value_Without_Unit_7
        Value_With_Unit_7
        Bounds_Interval_OUTPUT_ONLY                   'The Bounds are displayed as a interval string
        Value_Without_Unit_1_Counting_Digits
        Value_With_Unit_1_Counting_Digits
        Value_Without_Unit_2_Counting_Digits
        Value_With_Unit_2_Counting_Digits
        Value_Without_Unit_3_Counting_Digits
        Value_With_Unit_3_Counting_Digits
    End Enum

    ''' <summary>
    ''' Values are explicit; Unit_Undefined (-1) has no case in the name table, so its names come
    ''' from the caller, and its default decimal count is 0.
    ''' </summary>
    Public Enum eValueUnit As Integer
        Unit_Undefined = -1
        Unit_none = 0
        Unit_Centimeter = 1
        Unit_Millimeter = 2
        Unit_Kilometer = 3
        Unit_M2KperWat = 4
        Unit_degree = 5
        Unit_dm3PerSec = 6
        Unit_JperKgK = 7
        unit_m = 8
        unit_m2 = 9
        unit_m3 = 10
        unit_mj = 11
        Unit_V = 12
        unit_w = 13
        Unit_degreetemp = 14
        Unit_KgPerM3 = 15
        Unit_WperM2K = 16
        Unit_WperMK = 17
        unit_wPerk = 18
        Unit_WperM2 = 19
        Unit_A = 20
        Unit_Percent = 21
        Unit_Pa = 22
        Unit_KgPerDm2 = 23
        Unit_KgPerM = 24
        Unit_M2PerM = 25
        Unit_e = 26
        Unit_l = 27
        unit_kw = 28
        Unit_W_p = 29
        Unit_WP_per_m2 = 30
        Unit_KJ_per_K = 31
        unit_kJ_per_m2K = 32
        unit_h = 33
        unit_kwh = 34
        unit_m3_per_sec = 35
        Unit_dm3_per_sm2 = 36
        Unit_MJ_per_m2 = 37
        Unit_ghPerdm3 = 38
        Unit_MJsPergh = 39
        unit_whPerk = 40
        unit_kd = 41
        Unit_kWh_per_m2a = 42
        unit_kWh_per_a = 43
        unit_kWh_per_d = 44
        unit_h_per_a = 45
        unit_h_per_d = 46
        unit_d_per_a = 47
        Unit_degreetempKelvin = 48
        Unit_W_per_m3_per_h = 49
        Unit_W_per_m2 = 50
        unit_kKh_per_a = 51
        unit_kJ_per_kgK = 52
        unit_Ws_Per_dm3 = 53
        Unit_kg_per_m2a = 54
        Unit_m_per_s = 55
        Unit_mm = 56
        Unit_currency_Euro = 57
        Unit_currency_Cent = 58
        unit_year = 59
        unit_h_per_mth = 60
        unit_m3_per_h = 61
        unit_mm_per_s2 = 62
        unit_kPa_per_m = 63
        unit_kPa = 64
        unit_J_per_kgK = 65
        unit_K = 66
        unit_kWh_per_m2 = 67
        unit_kg = 68
        unit_kwh_Hs = 69
        unit_rm = 70
        unit_srm = 71
        unit_kwh_per_kg = 72
        unit_kwh_per_kwh_Hs = 73
        unit_kwh_per_rm = 74
        unit_kwh_per_srm = 75
        unit_kwh_per_m3 = 76
        unit_kwh_per_l = 77
        Unit_currency_Pound = 78
    End Enum

End Class
