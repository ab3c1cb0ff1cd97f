' A NumericUpDown variant that checks every keystroke, cut and paste in its inner TextBox before
' the text changes, and reports refused or adjusted input through an error and a warning
' ErrorProvider. Handle_Keypress is fed by KeyPress and by the context-menu entries. It builds the
' text an edit would produce, runs character, decimal-separator, minus, range and decimal-place
' checks on it, then either suppresses the key or lets it through. For cut, paste and typed
' thousands separators it writes the text itself. On Leave, ValidateSetError parses the text,
' clamps it to Minimum..Maximum and rewrites it in the fixed format from GetFormatString, and the
' Text, Value and UpdateEditText members share that parse-clamp-format path. With
' UseBlankForOptional an empty text is kept rather than turned into a number, and the fields
' _rangeCorrectionDone and _contextMenuActive carry state between the focus, key and menu
' handlers.
Imports System.ComponentModel
Imports PriraRia.gGlobalValueCntrlM

Public Class ctlNumericUpDown
    Implements gGlobalValueCntrlContainedCntrlInterface

    ''' <summary>
    ''' The getter returns the base value unchanged; the setter changes the base value between
    ''' SuspendLayout and ResumeLayout, so the child layout is redone once after the switch.
    ''' </summary>
    Public Shadows Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)

            Me.SuspendLayout()
            MyBase.Enabled = Value
            Me.ResumeLayout()
        End Set
    End Property
    ''' <summary>
    ''' The inner edit box, taken from Controls(1) in the constructor; every read and write of the
    ''' shown text goes through it rather than MyBase.Text, and being WithEvents its TextChanged
    ''' raises ValueChanged.
    ''' </summary>
    Dim WithEvents _textbox As TextBox

    ''' <summary>
    ''' This declaration shadows NumericUpDown.ValueChanged. It is raised from _textbox.TextChanged,
    ''' so it fires on every text change, including each accepted keystroke and each reformatting
    ''' this class writes, not only when a committed value changes.
    ''' </summary>
    Public Event ValueChanged(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Grouping is held off: the getter always reports False and the setter writes False to the
    ''' base whatever is assigned, so the shown text matches GetFormatString, which has no group
    ''' separator.
    ''' </summary>
    Public Shadows Property ThousandsSeparator() As Boolean
        Get
            Dim tmp_return As Boolean = False


            Return tmp_return
        End Get
        Set(ByVal Value As Boolean)

            MyBase.ThousandsSeparator = False
        End Set
    End Property

    ''' <summary>
    ''' First characters of the current culture's NumberFormat, read once in the constructor: '.'
    ''' and ',' for en-US, ',' and '.' for de-DE. A later change of culture does not update them.
    ''' </summary>
    Dim _decimalSeperator As Char
    Dim _thousandsSeperator As Char
    Dim _minus As Char
    Dim _backSpace As Char
    Dim _ctrl_c_copy As Char
    Dim _ctrl_c_cut As Char
    Dim _ctrl_z_undo As Char
    Dim _ctrl_v_paste As Char
    Dim _allowedKeysForStringCheck As String
    ''' <summary>
    ''' Set of characters accepted by the first key check and by the all-characters check on the
    ''' resulting text; it includes the control characters as well as digits, both separators and
    ''' minus.
    ''' </summary>
    Dim _allowedKeys As String
    ''' <summary>
    ''' Last kind and text passed to SetMessage; ClearMessage resets them to Cleared and "".
    ''' </summary>
    Dim _messageKind As gGlobalValueCntrlM.egGlobalMessageKind
    Dim _message As String
    ''' <summary>
    ''' Set by the range check in Handle_Keypress to choose the range wording, reset at the start of
    ''' each key and on GotFocus, and overwritten by GetCorrectedValue inside ValidateSetError.
    ''' </summary>
    Dim _rangeCorrectionDone As Boolean
    ''' <summary>
    ''' True from the menu's Popup until Collapse or the end of Handle_ContextMenu; while True,
    ''' Leave does not validate.
    ''' </summary>
    Dim _contextMenuActive As Boolean
    ''' <summary>
    ''' When False, SetMessage still records kind and text but shows no icon.
    ''' </summary>
    Dim _validationIcons As Boolean = True

#Region "Values for validation messages"
    <Category("Validation"), Description("Value name")> _
    Property ValueNameString As String = ""

    ''' <summary>
    ''' Picks the caption used as message prefix by ValueNameFrom: the Text of the chosen Label or
    ''' RadioButton, or ValueNameString. A missing control gives "". It reads the backing fields VB
    ''' creates for the auto-properties below (_ValueNameLabel and so on).
    ''' </summary>
    Private ReadOnly Property ValueName As String
        Get
            Dim tmp_ValueName As String = ""

            Select Case ValueNameFrom
                Case eValueNameFrom.Label
                    If (_ValueNameLabel IsNot Nothing) Then
                        tmp_ValueName = _ValueNameLabel.Text
                    End If
                Case eValueNameFrom.RadioButton
                    If (_ValueNameRadioButton IsNot Nothing) Then
                        tmp_ValueName = _ValueNameRadioButton.Text
                    End If
                Case eValueNameFrom.String
                    tmp_ValueName = _ValueNameString
            End Select
            Return tmp_ValueName

        End Get
    End Property

    <Description("Value name from"), Category("Validation")> _
    Property ValueNameFrom As eValueNameFrom = eValueNameFrom.String
    <Category("Validation"), Description("Value name from")> _
    Property ValueNameLabel As Label = Nothing
    <Category("Validation"), Description("Value name from")> _
    Property ValueNameRadioButton As RadioButton = Nothing
    <Category("Validation"), _
        Description("Include the value name, if it is not empty, in the message, that is displayed through the error provider.")> _
   Property IncludeValueName As Boolean = True
#End Region

#Region "Value with use of ""Blank"""
    ''' <summary>
    ''' When True, empty text is a legal state: GetNewTextForTextBox, UpdateEditText, UpButton,
    ''' DownButton and ValidateSetError leave "" alone instead of turning it into a clamped number.
    ''' </summary>
    Private _useBlankForOptional As Boolean = False

    <Description("Use Blank (Empty Text) for indicating, that value is optional. If me.UseBlankForOptional is true, DO NOT QUERY current value with .Value property. Me.Value would then always contains Me.Minimum!!!!!!!!!!"), Category("Blank")> _
    Property UseBlankForOptional() As Boolean
        Get
            Return _useBlankForOptional
        End Get
        Set(ByVal pValue As Boolean)
            _useBlankForOptional = pValue
        End Set
    End Property
#End Region

#Region "Constructor"
    Public Sub New()

        ' New() or Sub New() must be called BEFORE
        ' any other initialization code in the constructor.
        MyBase.New()

        ' NumberDecimalSeparator and NumberGroupSeparator are strings; (0) takes their first
        ' character, which is what KeyPress delivers one at a time.
        _decimalSeperator = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator(0)
        _thousandsSeperator = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator(0)
        _minus = "-"
        _backSpace = Chr(Keys.Back)
        ' These are the KeyChar values a TextBox KeyPress delivers for Ctrl+C (3), Ctrl+X (24),
        ' Ctrl+Z (26) and Ctrl+V (22); Handle_ContextMenu also passes them to Handle_Keypress to
        ' simulate cut and paste.
        _ctrl_c_copy = Chr(3)
        _ctrl_c_cut = Chr(24)
        _ctrl_z_undo = Chr(26)
        _ctrl_v_paste = Chr(22)
        ' Printable characters only; _allowedKeys below adds backspace and the control characters.
        _allowedKeysForStringCheck = "0123456789" & _
            _decimalSeperator & _
            _thousandsSeperator & _
            _minus
        _allowedKeys = _allowedKeysForStringCheck & _
            _backSpace & _
            _ctrl_c_copy & _
            _ctrl_c_cut & _
            _ctrl_z_undo & _
            _ctrl_v_paste
        ' The menu starts closed, so the first Leave validates.
        _contextMenuActive = False

        ' This call is required by the Windows Form Designer.
        ' Has to ne called, BEFORE controls are get and set.
        InitializeComponent()

        ' For content area textbox is 1
        ' 0 is for Up-/Down-Button
        _textbox = DirectCast(Controls(1), TextBox)
        ' Mono docks the text box to fill the whole control, under the buttons; docked after them it
        ' keeps clear of them, so right-aligned values stay readable.
        Controls.SetChildIndex(_textbox, 0)

        ' Get hover icon when error has to be displayed
        ' Give it the hight priority.
        _errProviderError.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        ' VB runs field initializers right after MyBase.New, so _validationIconPadding already
        ' holds 6 here.
        _errProviderError.SetIconPadding(Me, ValidationIconPadding)

        _errProviderWarning.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        _errProviderWarning.SetIconPadding(Me, ValidationIconPadding)

        ' Same rule as the shadowing ThousandsSeparator property, applied at construction.
        MyBase.ThousandsSeparator = False

    End Sub
#End Region

    ''' <summary>
    ''' One value per context-menu entry; Handle_ContextMenu switches on it twice, first to act and
    ''' then to restore focus and selection.
    ''' </summary>
    Private Enum eContextMenuItem
        Copy
        Cut
        Delete
        Paste
        SelectAll
        Undo
    End Enum
    ''' <summary>
    ''' Controls the opening "Entered value:" line: None leaves it out, Intended and Entered produce
    ''' the same text.
    ''' </summary>
    Private Enum eValueToDisplay
        None
        Intended
        Entered
    End Enum
    ''' <summary>
    ''' Chooses the closing line of a message: nothing, "adjusted automatically" or "blocked".
    ''' </summary>
    Private Enum eActionKind
        None
        Corrected
        Prohibited
    End Enum
    ''' <summary>
    ''' Source of the caption read by ValueName.
    ''' </summary>
    Public Enum eValueNameFrom
        [String]
        Label
        RadioButton
    End Enum

    ''' <summary>
    ''' Both bounds inclusive: with Minimum 0 and Maximum 10, both 0 and 10 pass and 10.5 fails.
    ''' </summary>
    Private Function IsValueInRange(ByVal pValue As Decimal) As Boolean
        Return (pValue >= Me.Minimum And _
            pValue <= Me.Maximum)
    End Function

    ''' <summary>
    ''' Counts occurrences with a binary, case-sensitive InStr, restarting one position after each
    ''' hit, so overlapping matches count: "1.2.3" holds "." twice and "aaa" holds "aa" twice. No
    ''' hit returns 0.
    ''' </summary>
    Public Shared Function CountStringInString(ByVal pChr As String, ByVal pSearchStr As String) As Integer
        Dim tmp_returnValue As Integer = 0

        Dim tmp_Pos As Integer = 1
        Do While InStr(tmp_Pos, _
            pSearchStr, _
            pChr, _
            CompareMethod.Binary) > 0
            tmp_Pos = InStr(tmp_Pos, _
                pSearchStr, _
                pChr, _
                CompareMethod.Binary) + 1
            tmp_returnValue += 1
        Loop
        Return tmp_returnValue
    End Function
#Region "Message construction"
    ''' <summary>
    ''' A .NET custom format: a long run of optional digits ending in a required 0, then "." and
    ''' DecimalPlaces zeros. There is at least one integer digit, no group separator, and "." prints
    ''' as the culture's decimal separator. With DecimalPlaces 2 in en-US, 0.5 gives "0.50" and
    ''' 1234.5 gives "1234.50".
    ''' </summary>
    Private Function GetFormatString() As String
        Dim tmp_returnValue As String = ""

        Dim tmp_DecimalPlacesFormat As String = ""

        tmp_returnValue = "##################################################0"
        If Me.DecimalPlaces > 0 Then
            tmp_DecimalPlacesFormat = "." & StrDup(Me.DecimalPlaces, "0")
        End If
        Return tmp_returnValue & tmp_DecimalPlacesFormat
    End Function
    ''' <summary>
    ''' Uses the same pattern as the displayed text, so messages show numbers exactly as the box
    ''' would.
    ''' </summary>
    Private Function GetFormattedValue(ByVal pValue As Decimal) As String
        Return pValue.ToString(GetFormatString)
    End Function
    ''' <summary>
    ''' Takes a Decimal and formats it; the String overload below inserts the text as given, so
    ''' messages can quote input that does not parse.
    ''' </summary>
    Private Function GetErrorMessage_Part_1(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As Decimal) As String
        Dim tmp_message As String = ""

        Select Case pValueKind
            Case eValueToDisplay.None
            Case eValueToDisplay.Intended
                tmp_message &= "Entered value:"
                tmp_message &= " "
                tmp_message &= GetFormattedValue(pCurrentValue) & vbNewLine
            Case eValueToDisplay.Entered
                tmp_message &= "Entered value:"
                tmp_message &= " "
                tmp_message &= GetFormattedValue(pCurrentValue) & vbNewLine
        End Select
        Return tmp_message
    End Function
    ''' <summary>
    ''' GetErrorMessage and GetErrorMessageRange pass a String, so they resolve to this overload.
    ''' </summary>
    Private Shared Function GetErrorMessage_Part_1(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As String) As String
        Dim tmp_message As String = ""

        Select Case pValueKind
            Case eValueToDisplay.None
            Case eValueToDisplay.Intended
                tmp_message &= "Entered value:"
                tmp_message &= " "
                tmp_message &= pCurrentValue & vbNewLine
            Case eValueToDisplay.Entered
                tmp_message &= "Entered value:"
                tmp_message &= " "
                tmp_message &= pCurrentValue & vbNewLine
        End Select
        Return tmp_message
    End Function
    ''' <summary>
    ''' Each ending starts with a line break so the action note sits on its own line after the
    ''' middle part.
    ''' </summary>
    Private Shared Function GetErrorMessage_Part_3(ByVal pActionKind As eActionKind) As String
        Dim tmp_message As String = ""

        Select Case pActionKind
            Case eActionKind.None
            Case eActionKind.Corrected
                tmp_message &= vbNewLine
                tmp_message &= "Value was adjusted automatically."
            Case eActionKind.Prohibited
                tmp_message &= vbNewLine
                tmp_message &= "Entering of invalid numbers was blocked."
        End Select
        Return tmp_message
    End Function
    ''' <summary>
    ''' Builds the optional value line, then the case-specific middle part, then the optional action
    ''' line. Intended, "1..2", Prohibited and the once-only text give "Entered value: 1..2",
    ''' "Decimal point can’t be entered more than once." and "Entering of invalid numbers was
    ''' blocked." on three lines.
    ''' </summary>
    Private Function GetErrorMessage(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As String, _
        ByVal pActionKind As eActionKind, _
        ByVal pMiddlePart As String) As String

        Dim tmp_ErrorMessage As String = ""

        tmp_ErrorMessage = GetErrorMessage_Part_1(pValueKind, _
            pCurrentValue)
        tmp_ErrorMessage &= pMiddlePart
        tmp_ErrorMessage &= GetErrorMessage_Part_3(pActionKind)

        Return tmp_ErrorMessage
    End Function
    ''' <summary>
    ''' With Minimum 0, Maximum 100 and DecimalPlaces 1 in en-US this reads "Valid range from 0.0 to
    ''' 100.0."
    ''' </summary>
    Private Function GetErrorMessageRangeMiddlePart() As String
        Dim tmp_message_part_condition_range_is_prohibited As String = ""

        tmp_message_part_condition_range_is_prohibited = _
            String.Format("Valid range from {0} to {1}.", _
            GetFormattedValue(Me.Minimum), _
            GetFormattedValue(Me.Maximum))
        Return tmp_message_part_condition_range_is_prohibited
    End Function
    ''' <summary>
    ''' Same layout as GetErrorMessage, with the range sentence as middle part.
    ''' </summary>
    Private Function GetErrorMessageRange(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As String, _
        ByVal pActionKind As eActionKind) As String

        Dim tmp_ErrorMessage As String = ""

        tmp_ErrorMessage &= GetErrorMessage_Part_1(pValueKind, _
            pCurrentValue)

        tmp_ErrorMessage &= GetErrorMessageRangeMiddlePart()
        tmp_ErrorMessage &= GetErrorMessage_Part_3(pActionKind)

        Return tmp_ErrorMessage
    End Function
    ''' <summary>
    ''' Built without a value line and with the "adjusted automatically" ending; ValidateSetError
    ''' shows it when it replaces a lone "-" with the clamped zero.
    ''' </summary>
    Private Function GetErrorMessageOnlyMinus(ByVal pActionKind As eActionKind) As String
        Return GetErrorMessage(eValueToDisplay.None, _
        "", _
        eActionKind.Corrected, _
        "A minus sign was entered on its own." & _
        vbNewLine & _
        GetErrorMessageRangeMiddlePart)
    End Function

    Private Function GetErrorMessageMinusNotAllowed(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As String, _
        ByVal pActionKind As eActionKind) As String

        ' When the text is exactly "-", the value line is dropped whatever pValueKind says; the
        ' message then reads the range sentence followed by the negative-numbers sentence.
        Dim tmp_ValueKind As eValueToDisplay = pValueKind
        If (pCurrentValue = "-") Then
            tmp_ValueKind = eValueToDisplay.None
        End If

        Return GetErrorMessage(tmp_ValueKind, _
            pCurrentValue, _
            pActionKind, _
            GetErrorMessageRangeMiddlePart() & _
            vbNewLine & _
            "Negative numbers are not allowed.")
    End Function
    ''' <summary>
    ''' Wording depends on DecimalPlaces: 0 asks for an integer, 1 uses the singular, larger values
    ''' state the count, so 3 gives "Numbers can only be entered to 3 decimal places."
    ''' </summary>
    Private Function GetErrorMessageDecimalsMiddlePart() As String
        Dim tmp_message_part_number_of_decimal_places_not_allowed As String = """"
        If (Me.DecimalPlaces = 0) Then
            tmp_message_part_number_of_decimal_places_not_allowed = _
                "Integer required, so decimal point can’t be entered."
        ElseIf (Me.DecimalPlaces = 1) Then
            tmp_message_part_number_of_decimal_places_not_allowed = _
                "Numbers can only be entered to 1 decimal place."
        ElseIf Me.DecimalPlaces > 0 Then
            tmp_message_part_number_of_decimal_places_not_allowed = _
                String.Format("Numbers can only be entered to {0} decimal places.", _
                Me.DecimalPlaces)
        End If
        Return tmp_message_part_number_of_decimal_places_not_allowed
    End Function
    Private Function GetErrorMessageDecimals(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As String, _
        ByVal pActionKind As eActionKind) As String

        Return GetErrorMessage(pValueKind, _
            pCurrentValue, _
            pActionKind, _
            GetErrorMessageDecimalsMiddlePart())
    End Function
    ''' <summary>
    ''' Used when too many decimal places and a range violation occur for the same key; the two
    ''' sentences go on separate lines.
    ''' </summary>
    Private Function GetErrorMessageDecimalsRange(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As String, _
        ByVal pActionKind As eActionKind) As String

        Return GetErrorMessage(pValueKind, _
            pCurrentValue, _
            pActionKind, _
            GetErrorMessageDecimalsMiddlePart() & vbNewLine & _
            GetErrorMessageRangeMiddlePart())

    End Function
    ''' <summary>
    ''' Shown together with an accepted key when a group separator in the input was turned into a
    ''' decimal point.
    ''' </summary>
    Private Function GetErrorMessageThousandsSeperator(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As String, _
        ByVal pActionKind As eActionKind) As String

        Return GetErrorMessage(pValueKind, _
            pCurrentValue, _
            pActionKind, _
            "Thousands separators are not allowed and are replaced by decimal point.")
    End Function
    ''' <summary>
    ''' Quotes the raw insertion rather than the corrected text, so the offending character appears
    ''' as typed.
    ''' </summary>
    Private Function GetErrorMessageInvalidCharacters(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As String, _
        ByVal pActionKind As eActionKind) As String

        Return GetErrorMessage(pValueKind, _
            pCurrentValue, _
            pActionKind, _
            "Intended value contains invalid characters." & vbNewLine & _
            "Allowed characters are the digits 0-9, decimal point, thousands seperators and minus.")
    End Function
    Private Function GetErrorMessageDecimalSeperatorOnlyOnce(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As String, _
        ByVal pActionKind As eActionKind) As String

        Return GetErrorMessage(pValueKind, _
            pCurrentValue, _
            pActionKind, _
            "Decimal point can’t be entered more than once.")
    End Function
    Private Function GetErrorMessageNoDecimals(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As String, _
        ByVal pActionKind As eActionKind) As String

        Return GetErrorMessage(pValueKind, _
            pCurrentValue, _
            pActionKind, _
            "Integer required, so decimal point can’t be entered.")
    End Function
    Private Function GetErrorMessageOnlyOneMinus(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As String, _
        ByVal pActionKind As eActionKind) As String

        Return GetErrorMessage(pValueKind, _
            pCurrentValue, _
            pActionKind, _
            "Only one minus sign can be used in a negative number.")
    End Function
    Private Function GetErrorMessageMinusOnlyAtBegin(ByVal pValueKind As eValueToDisplay, _
        ByVal pCurrentValue As String, _
        ByVal pActionKind As eActionKind) As String

        Return GetErrorMessage(pValueKind, _
            pCurrentValue, _
            pActionKind, _
            "A minus sign can only be used at the beginning of a negative number.")
    End Function
#End Region


    ''' <summary>
    ''' Gap between the control and both icons.
    ''' </summary>
    <Category("Validation"), _
        Description("Padding between NumericUpDown control and warning icon")> _
    Property ValidationIconPadding() As Integer
        Get
            Return _validationIconPadding
        End Get
        Set(ByVal value As Integer)
            ' The setter pushes the new padding to both providers together so warning and error
            ' icons sit at the same place. In design mode it invalidates, and the Paint handler
            ' re-applies the design-time icon at the new distance.
            _validationIconPadding = value

            _errProviderWarning.SetIconPadding(Me, ValidationIconPadding)
            _errProviderError.SetIconPadding(Me, ValidationIconPadding)

            If (Me.DesignMode) Then
                Me.Invalidate()
            End If
        End Set
    End Property


#Region "Properties"
    ''' <summary>
    ''' The getter parses the shown text rather than the base Value, so it reflects unvalidated
    ''' typing, and empty or unparseable text yields 0.
    ''' </summary>
    Public Shadows Property Value As Decimal
        Get
            Dim tmp_Double As Double

            Dim tmp_decimal As New Decimal

            ' The parsed Decimal goes through Double for Math.Round and back, so "2.4" with
            ' DecimalPlaces 0 reads as 2.
            tmp_Double = SafeDecimalParse(Me.Text)

            ' Rundung auf DecimalPLaces Nachkommastellen
            tmp_Double = Math.Round(tmp_Double, Me.DecimalPlaces)

            tmp_decimal = tmp_Double
            Return tmp_decimal
        End Get
        Set(ByVal newValue As Decimal)

            ' Clamps to Minimum..Maximum and formats. Assigning Me.Text then runs
            ' GetNewTextForTextBox, which parses and clamps the string a second time: with Maximum
            ' 10 and DecimalPlaces 0, 15 shows as "10". MyBase.Value is not assigned here.
            Dim tmp_newValue = newValue

            If (tmp_newValue < Me.Minimum) Then
                tmp_newValue = Minimum
            ElseIf (tmp_newValue > Me.Maximum) Then
                tmp_newValue = Maximum
            End If
            Me.Text = Format(tmp_newValue, GetFormatString)
        End Set
    End Property


#Region "Properties - Validation"
    ''' <summary>
    ''' Message in Errorprovider
    ''' </summary>
    ''' <remarks>Sign for binding source handling</remarks>
    <Category("Validation"), _
        Description("Show messages with icons by error providers.")> _
   Property ValidationIcons() As Boolean
        Get
            Return _validationIcons
        End Get
        Set(ByVal pValue As Boolean)
            _validationIcons = pValue
        End Set
    End Property
#End Region
#End Region

    ''' <summary>
    ''' Clears both providers first, so at most one icon shows. A non-empty message gets a
    ''' "ValueName:" line in front when IncludeValueName is set and the name is not empty. Kinds
    ''' other than Error and Warning record the text but show no icon. pMessage is a ByVal copy, so
    ''' calling SetMessage(kind, _message) still works after ClearMessage has emptied the field.
    ''' </summary>
    Public Sub SetMessage(ByVal pMessageKind As gGlobalValueCntrlM.egGlobalMessageKind, ByVal pMessage As String) Implements gGlobalValueCntrlContainedCntrlInterface.SetMessage
        ClearMessage()
        _message = pMessage
        _messageKind = pMessageKind

        If (Me.ValidationIcons) Then
            Dim tmp_message As String = ""
            If (_message <> "") Then
                If (Me.ValueName <> "" AndAlso Me.IncludeValueName) Then
                    tmp_message &= Me.ValueName & ":" & vbNewLine
                End If
                tmp_message &= pMessage
            End If


            Select Case _messageKind
                Case gGlobalValueCntrlM.egGlobalMessageKind.Error
                    If (_errProviderError IsNot Nothing) Then
                        _errProviderError.SetError(Me, tmp_message)
                    End If
                Case gGlobalValueCntrlM.egGlobalMessageKind.Warning
                    If (_errProviderWarning IsNot Nothing) Then
                        _errProviderWarning.SetError(Me, tmp_message)
                    End If
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Empties both providers whatever kind was shown, and resets the stored kind to Cleared.
    ''' </summary>
    Public Sub ClearMessage() Implements gGlobalValueCntrlContainedCntrlInterface.ClearMessage
        _message = ""
        _messageKind = gGlobalValueCntrlM.egGlobalMessageKind.Cleared

        If (_errProviderError IsNot Nothing) Then
            _errProviderError.SetError(Me, "")
        End If
        If (_errProviderWarning IsNot Nothing) Then
            _errProviderWarning.SetError(Me, "")
        End If
    End Sub

    Private Sub ctlNumericUpDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        ' While the context menu is open no validation runs; otherwise the text is checked as a
        ' warning with the "adjusted automatically" ending.
        If (_contextMenuActive = False) Then
            ValidateSetError(eActionKind.Corrected, _
                egGlobalMessageKind.Warning, _
                eValueToDisplay.Entered)
        End If
    End Sub

    Private Sub ctlNumericUpDown_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' A message from the last edit is dropped when focus returns, and an editable box selects
        ' all its text so the next key replaces it.
        ClearMessage()
        If (IsEditable() = True) Then
            _textbox.SelectAll()
        End If
        _rangeCorrectionDone = False
    End Sub

    Private Sub ctlNumericUpDown_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim tmp_ClipboardTextLen As Integer

        ' e.Handled is a property; VB passes it ByRef by copying it in and writing the result back
        ' after the call, so Handle_Keypress decides whether the TextBox applies the key.
        Handle_Keypress(e.KeyChar, _
            e.Handled, _
            tmp_ClipboardTextLen)
    End Sub

    ''' <summary>
    ''' True when every character of pStringToCheck occurs in pCharSetString; empty input gives
    ''' True. For "12a" against the digits the loop stops at 'a' and returns False.
    ''' </summary>
    Public Function AllCharsInStringExistInOtherString(ByVal pStringToCheck As String, _
        ByVal pCharSetString As String) As Boolean
        Dim tmp_returnValue As Boolean
        Dim i As Integer
        Dim tmp_currentChar As String
        Dim tmp_AllCharsInStringCheckCharSetExistInOtherString As Boolean = True
        tmp_currentChar = ""
        If (Len(pStringToCheck) > 0) Then
            For i = 1 To Len(pStringToCheck)
                tmp_currentChar = Mid(pStringToCheck, i, 1)
                If (InStr(1, _
                     pCharSetString, _
                     tmp_currentChar, _
                     CompareMethod.Binary) = 0) Then

                    tmp_AllCharsInStringCheckCharSetExistInOtherString = False
                    Exit For

                End If
            Next i

        End If

        tmp_returnValue = tmp_AllCharsInStringCheckCharSetExistInOtherString
        Return tmp_returnValue

    End Function
    ''' <summary>
    ''' Decides for one character, typed or simulated by the context menu, whether the edit may
    ''' happen. It builds two candidate texts: tmp_inputInsertProhibited with the raw insertion and
    ''' tmp_inputInsertUserCorrection with group separators turned into decimal points. The checks
    ''' run on the corrected one. An accepted key is either left to the TextBox (pHandled False) or
    ''' written by this method. pClipboardTextLen returns the pasted length for placing the caret,
    ''' and 0 when nothing was pasted or the key was blocked.
    ''' </summary>
    Private Sub Handle_Keypress(ByVal pKeyChar As Char, _
        ByRef pHandled As Boolean, _
        ByRef pClipboardTextLen As Integer)

        ' Once True, the text is left as it was and the key is suppressed.
        Dim KeypressIsProhibited As Boolean = False

        Dim tmp_insertKey As String = pKeyChar.ToString
        Dim tmp_insertText As String = pKeyChar.ToString

        Dim tmp_inputTextCurrent As String = _textbox.Text

        Dim tmp_TextBeforeCursor As String = ""
        Dim tmp_TextAfterCursor As String = ""
        Dim tmp_inputInsertProhibited As String = ""
        Dim tmp_inputInsertUserCorrection As String = ""
        Dim tmp_clipboardText As String = ""
        ' SelectionStart is 0-based and counts the characters before the caret.
        Dim tmp_Pos As Integer = _textbox.SelectionStart
        Dim tmp_inputCursorSelLen As Integer = _textbox.SelectionLength


        Dim tmp_errorMessage As String = ""
        Dim tmp_MessageKind As gGlobalValueCntrlM.egGlobalMessageKind = egGlobalMessageKind.Warning


#Region "Thousands separators - correct when pasting"
        ' When typing thousands separators (.) they changed to decimal point
        ' But for pasting keys check is bypasst. On paste, ThousandsSeparators are corrected
        Dim ThousandsSeparatorIsUsed As Boolean = False
        ' Typed means the key itself was the group separator; the method then inserts a decimal
        ' point itself and suppresses the original key.
        Dim ThousandsSeparatorIsTyped As Boolean = pKeyChar = _thousandsSeperator
#End Region
        pClipboardTextLen = 0
#Region "Range corrections Min/Max"
        ' Cleared for each key so a range message from an earlier key does not carry over.
        _rangeCorrectionDone = False
#End Region

#Region "Check keypress"
        ' Letters, space and Ctrl+A (character 1) are not in _allowedKeys and are refused here.
        If (_allowedKeys.IndexOf(pKeyChar) = -1) Then
            KeypressIsProhibited = True
        End If


        ' A read-only or disabled box lets only Ctrl+C through.
        If (IsEditable() = False And pKeyChar <> _ctrl_c_copy) Then
            KeypressIsProhibited = True

        End If

        'String cutting/copying
        If (Not (KeypressIsProhibited)) Then
            If pKeyChar.Equals(_ctrl_c_cut) Then
                ' Mid is 1-based, hence SelectionStart + 1: text "1234" with start 1 and length 2
                ' gives "23", and an empty selection gives "".
                tmp_clipboardText = Mid(_textbox.Text, _
                    tmp_Pos + 1, _
                    tmp_inputCursorSelLen)
            ElseIf pKeyChar.Equals(_ctrl_c_copy) Then
                tmp_clipboardText = Mid(_textbox.Text, _
                    tmp_Pos + 1, _
                    tmp_inputCursorSelLen)
            ElseIf pKeyChar.Equals(_ctrl_v_paste) Then
                ' paste
                ' If the data can be converted to the text format, then
                ' Paste the text
                Try
                    Dim iData As IDataObject
                    ' Reading the clipboard can throw when another process holds it; every failure
                    ' is treated as an empty clipboard.
                    iData = Clipboard.GetDataObject()

                    If (iData.GetDataPresent(DataFormats.Text) = True) Then
                        tmp_clipboardText = iData.GetData(DataFormats.Text)
                        pClipboardTextLen = tmp_clipboardText.Length
                    Else
                        tmp_clipboardText = ""
                        ' Do nothing if the clipboard doesn't contain the expected 
                        ' type of data.
                    End If
                Catch ex As Exception
                    tmp_clipboardText = ""
                    ' Do nothing if the clipboard doesn't work for some reason.
                End Try
            ElseIf pKeyChar.Equals(_ctrl_z_undo) Then
                ' The undo is applied at once. Marking the key prohibited then skips the edit
                ' checks, leaves the undone text as it is and suppresses the key; with no message
                ' collected, the message is cleared at the end.
                If (_textbox.CanUndo) Then
                    _textbox.Undo()
                    ClearMessage()
                    tmp_inputInsertUserCorrection = _textbox.Text
                    KeypressIsProhibited = True
                End If
            End If
        End If

        ' Pressed key is not prohibited
        If Not (KeypressIsProhibited) Then
            'CTRL+C bedeutet Kopieren
            'also erst mal Text sichern
            'danach die reguläre Verarbeitung durchführen
            If (Not tmp_clipboardText = "") Then
                ' Unter .net 2.0 ging Clipboard.SetDataObject(tmp_text) - unter .net 4.5 nicht mehr
                ' also so erweitert:
                Try
                    ' Any non-empty clipboard text is written back with copy=True, so it stays
                    ' available after the application exits; for cut and copy this is the selected
                    ' text.
                    Clipboard.SetDataObject(tmp_clipboardText, True)
                Catch ex As Exception
                    ' Do nothing if the clipboard doesn't work for some reason.
                End Try
            End If

            ' Paste inserts the clipboard text, backspace and cut insert nothing so only the
            ' selection or the character left of the caret goes away, and every other key inserts
            ' itself.
            If pKeyChar.Equals(_ctrl_v_paste) Then
                tmp_insertKey = tmp_clipboardText
            ElseIf Not (pKeyChar.Equals(_backSpace) Or pKeyChar.Equals(_ctrl_c_cut)) Then
                tmp_insertKey = pKeyChar.ToString
            Else
                tmp_insertKey = ""
            End If


            ' In en-US, pasting "1,234.5" becomes "1.234.5", which the decimal check below blocks
            ' when DecimalPlaces > 0; a typed "," alone becomes ".".
            If (CountStringInString(_thousandsSeperator, tmp_insertKey) > 0) Then
                tmp_insertText = tmp_insertKey.Replace(_thousandsSeperator, _decimalSeperator)
                ThousandsSeparatorIsUsed = True
            Else
                tmp_insertText = tmp_insertKey.ToString
            End If


            ' If user presses the key "thousands seperator" it is replaced by decimal point
            If (pKeyChar = _thousandsSeperator) Then
                ' Just keyboard entry of "." requires automated correction
                ' If pasted a correction message will not be displayed
                ThousandsSeparatorIsUsed = True

                ' Force pasting of decimal point
                ThousandsSeparatorIsTyped = True
                ' pKeyChar is a ByVal copy, so from here on the later checks treat the key as a
                ' decimal point.
                pKeyChar = _decimalSeperator
            End If

            ' Without a selection the caret splits the text: "123", caret 1 and key "9" give "1" &
            ' "9" & "23" = "1923".
            If (tmp_inputCursorSelLen = 0) Then
                tmp_TextBeforeCursor = Mid(tmp_inputTextCurrent, 1, tmp_Pos)
                tmp_TextAfterCursor = Mid(tmp_inputTextCurrent, _
                    tmp_Pos + 1, tmp_inputTextCurrent.Length - tmp_Pos)
                If Not pKeyChar.Equals(_backSpace) Then
                    tmp_inputInsertProhibited = _
                        tmp_TextBeforeCursor & _
                        tmp_insertKey & _
                        tmp_TextAfterCursor

                    tmp_inputInsertUserCorrection = _
                        tmp_TextBeforeCursor & _
                        tmp_insertText & _
                        tmp_TextAfterCursor
                ElseIf Len(tmp_TextBeforeCursor) > 1 Then
                    ' Backspace drops the character left of the caret: "123" with caret 2 gives
                    ' "1" & "3" = "13".
                    tmp_inputInsertProhibited = _
                            Mid(tmp_TextBeforeCursor, 1, tmp_TextBeforeCursor.Length - 1) & _
                            tmp_insertKey & _
                            tmp_TextAfterCursor

                    tmp_inputInsertUserCorrection = _
                        Mid(tmp_TextBeforeCursor, 1, tmp_TextBeforeCursor.Length - 1) & _
                        tmp_insertText & _
                        tmp_TextAfterCursor

                Else
                    ' With zero or one character before the caret, that prefix is dropped
                    ' entirely: "12" with caret 1 gives "2", and caret 0 leaves "12" unchanged.
                    tmp_inputInsertProhibited = tmp_insertKey & tmp_TextAfterCursor
                    tmp_inputInsertUserCorrection = _
                        tmp_insertText & _
                        tmp_TextAfterCursor
                End If
            Else
                ' Es ist etwas selektiert
                ' Hier wird die Selektion durch das einzugebende Zeichen ersetzt
                tmp_TextBeforeCursor = Mid(tmp_inputTextCurrent, 1, tmp_Pos)
                ' The selection is replaced by the insertion: "12345", start 1, length 3 and key
                ' "9" give "1" & "9" & "5" = "195". Backspace or cut insert "", so they only
                ' remove the selection.
                tmp_TextAfterCursor = _
                    Mid(tmp_inputTextCurrent, tmp_Pos + tmp_inputCursorSelLen + 1)
                tmp_inputInsertProhibited = tmp_TextBeforeCursor & _
                    tmp_insertKey & _
                    tmp_TextAfterCursor
                tmp_inputInsertUserCorrection = _
                    tmp_TextBeforeCursor & _
                    tmp_insertText & _
                    tmp_TextAfterCursor
            End If
        End If
#End Region


#Region "Checks to prevent keypress"
        ' - KeypressIsProhibited 1 - input string contains characters that are not allowed
        If Not (Me.AllCharsInStringExistInOtherString(tmp_inputInsertUserCorrection, _
            _allowedKeys)) Then

            ' This check also runs after an earlier refusal. Control characters pass because they
            ' are in _allowedKeys. Both thousands flags are cleared so no separator note is shown
            ' and the method does not write the text.
            KeypressIsProhibited = True

            tmp_errorMessage = GetErrorMessageInvalidCharacters(eValueToDisplay.Intended, _
                tmp_inputInsertProhibited, _
                eActionKind.Prohibited)

            ThousandsSeparatorIsUsed = False
            ThousandsSeparatorIsTyped = False
        End If

        ' - KeypressIsProhibited 2 - decimal point appears more than one
        If Not (KeypressIsProhibited) Then
            ' The separator note is collected first; decimal problems below are appended on new
            ' lines.
            If (ThousandsSeparatorIsUsed) Then
                tmp_errorMessage = GetErrorMessageThousandsSeperator(eValueToDisplay.Intended, tmp_inputInsertProhibited, eActionKind.Corrected)
            End If
            ' With DecimalPlaces 2, text "1.5" and a typed "." give "1.5." with two separators and
            ' are blocked. With DecimalPlaces 0 any separator is blocked.
            Dim tmp_DecimalSeperatorAppearsTooMuch As Boolean = ((Me.DecimalPlaces > 0) And _
                CountStringInString(_decimalSeperator, tmp_inputInsertUserCorrection) > 1)
            Dim tmp_DecimalSeperatorAppearsTooMuchOrIsEntered As Boolean = ((Me.DecimalPlaces = 0) And _
                CountStringInString(_decimalSeperator, tmp_inputInsertUserCorrection) > 0)
            If (tmp_DecimalSeperatorAppearsTooMuch Or tmp_DecimalSeperatorAppearsTooMuchOrIsEntered) Then
                KeypressIsProhibited = True
                If (tmp_DecimalSeperatorAppearsTooMuch) Then
                    If (tmp_errorMessage <> "") Then
                        tmp_errorMessage &= _
                            vbNewLine.ToString
                    End If
                    tmp_errorMessage &= _
                        GetErrorMessageDecimalSeperatorOnlyOnce(eValueToDisplay.Intended, _
                            tmp_inputInsertUserCorrection, _
                            eActionKind.Prohibited)
                End If
                If (tmp_DecimalSeperatorAppearsTooMuchOrIsEntered) Then
                    If (tmp_errorMessage <> "") Then
                        tmp_errorMessage &= _
                            vbNewLine.ToString
                    End If
                    tmp_errorMessage &= _
                        GetErrorMessageNoDecimals(eValueToDisplay.Intended, _
                            tmp_inputInsertUserCorrection, _
                            eActionKind.Prohibited)
                End If
            End If
        End If

        ' - KeypressIsProhibited 3 - multiple minus signs or minus at wrong position
        If Not (KeypressIsProhibited) Then
            ' Minus rules apply only when negatives are possible; otherwise any typed minus is
            ' refused in the ElseIf branch.
            If Me.Minimum < 0 Then
                ' Counts minus signs in the whole resulting text, so pasting "-5" into "-3" is
                ' refused as well as typing a second "-".
                If (CountStringInString("-", _
                    tmp_inputInsertUserCorrection) > 1) Then
                    ' Wenn an irgendeiner Stelle mehr als ein Minus eingegeben oder enthalten ist
                    KeypressIsProhibited = True

                    If (tmp_errorMessage <> "") Then
                        tmp_errorMessage &= _
                            vbNewLine.ToString
                    End If
                    tmp_errorMessage &= _
                        GetErrorMessageOnlyOneMinus(eValueToDisplay.Intended, _
                            tmp_inputInsertUserCorrection, _
                            eActionKind.Prohibited)
                End If
                If Not (KeypressIsProhibited) Then
                    ' A minus is accepted only at caret 0, for example typed in front of "5" to
                    ' get "-5".
                    If (pKeyChar.Equals(_minus) And Not (tmp_Pos = 0)) Then
                        ' Wenn das eingegebene Minus nicht als erstes eingegeben wird
                        KeypressIsProhibited = True

                        If (tmp_errorMessage <> "") Then
                            tmp_errorMessage &= _
                                vbNewLine.ToString
                        End If
                        tmp_errorMessage &= _
                            GetErrorMessageMinusOnlyAtBegin(eValueToDisplay.Intended, _
                                tmp_inputInsertUserCorrection, _
                                eActionKind.Prohibited)
                    End If
                End If
                If Not (KeypressIsProhibited) Then
                    ' Wenn in einer negativen Zahl, die sich bereits im Textfeld befindet,
                    ' ein weiteres Minus eingegeben wird, 
                    ' dann so tun, als hätte der Nutzer die Steuerung + X gedrückt
                    If ((Not tmp_clipboardText.IndexOf(_minus) = -1) And _
                         Not (tmp_Pos = 0) And
                         Not (pKeyChar.Equals(_ctrl_c_cut))) Then
                        ' When the clipboard text holds a minus and the caret is not at the start
                        ' (cut excepted), the key is refused and any message collected so far is
                        ' dropped.
                        KeypressIsProhibited = True
                        tmp_errorMessage = ""
                    End If
                End If
            ElseIf pKeyChar.Equals(_minus) Then
                ' With Minimum ≥ 0 a typed minus is refused with the range sentence and the
                ' negative-numbers sentence.
                KeypressIsProhibited = True

                If (tmp_errorMessage <> "") Then
                    tmp_errorMessage &= _
                        vbNewLine.ToString
                End If
                tmp_errorMessage &= _
                    GetErrorMessageMinusNotAllowed(eValueToDisplay.None, _
                        tmp_inputInsertUserCorrection, _
                        eActionKind.Prohibited)
            End If
        End If

        ' - KeypressIsProhibited 4 - Range (obere bzw. untere Grenze)
        If Not (KeypressIsProhibited) Then
            ' The range check is skipped for backspace and when Maximum is 0.
            If Not (pKeyChar.Equals(_backSpace)) And _
                Not (Me.Maximum = 0) Then

                ' With Maximum 100, text "99" and a typed "9" give 999 > 100, so the key is
                ' blocked and the range wording is chosen.
                Dim tmp_Value As Decimal = SafeDecimalParse(tmp_inputInsertUserCorrection)

                ' Wenn das Maximum von 0 verschieden ist
                ' bzw. any max and min value is entered ...
                If (Me.Maximum >= 0) And _
                     (tmp_Value > Me.Maximum) Then
                    KeypressIsProhibited = True
                    _rangeCorrectionDone = True
                End If
                ' The lower bound is enforced while typing only when Minimum ≤ 0. With a positive
                ' Minimum such as 10, typing the first digit "5" of "50" therefore still passes;
                ' ValidateSetError enforces the bound on Leave.
                If (Me.Minimum <= 0) And _
                     (tmp_Value < Me.Minimum) Then
                    KeypressIsProhibited = True
                    _rangeCorrectionDone = True

                End If
            End If
            Dim tmp_DecimalSeperatorStringPos As Integer
            ' InStr gives a 1-based position, so the number of digits after the separator is
            ' length minus position.
            tmp_DecimalSeperatorStringPos = InStr(1, _
                    tmp_inputInsertUserCorrection, _
                    _decimalSeperator, _
                    CompareMethod.Binary)
            ' - KeypressIsProhibited 5 - no decimal point
            ' But decimal point is allowed
            If tmp_DecimalSeperatorStringPos > 0 Then

                ' With DecimalPlaces 2, "1.234" has its separator at 2, and 5 − 2 = 3 > 2, so the
                ' key is blocked.
                If (Len(tmp_inputInsertUserCorrection) - tmp_DecimalSeperatorStringPos > DecimalPlaces) Then
                    ' Wenn das Eingeben einer weiteren Nachkommastelle das Maximum an Nachkommastellen überschreitet
                    ' dann so tun, als hätte der Nutzer die entsprechenden key up drücken nicht begangen!
                    KeypressIsProhibited = True


                    ' This step runs even after a range refusal, so the flag selects the wording
                    ' that names both the decimal-places and the range rule.
                    If (_rangeCorrectionDone = True) Then
                        If (tmp_errorMessage <> "") Then
                            tmp_errorMessage &= _
                                vbNewLine.ToString
                        End If
                        tmp_errorMessage &= _
                           GetErrorMessageDecimalsRange(eValueToDisplay.Intended, _
                           tmp_inputInsertUserCorrection, _
                           eActionKind.Prohibited)
                    Else
                        If (tmp_errorMessage <> "") Then
                            tmp_errorMessage &= _
                                vbNewLine.ToString
                        End If

                        tmp_errorMessage &= _
                   GetErrorMessageDecimals(eValueToDisplay.Intended, _
                   tmp_inputInsertUserCorrection, _
                   eActionKind.Prohibited)
                    End If
                ElseIf (_rangeCorrectionDone = True) Then

                    ' The decimal places fit but the range was violated, so only the range message
                    ' is added.
                    If (tmp_errorMessage <> "") Then
                        tmp_errorMessage &= _
                            vbNewLine.ToString
                    End If

                    tmp_errorMessage &= GetErrorMessageRange(eValueToDisplay.Intended, _
                                       tmp_inputInsertUserCorrection, _
                                       eActionKind.Prohibited)
                End If
            Else
                ' Without a separator only a range violation can add a message here.
                If (_rangeCorrectionDone = True) Then
                    If (tmp_errorMessage <> "") Then
                        tmp_errorMessage &= _
                            vbNewLine.ToString
                    End If

                    tmp_errorMessage &= GetErrorMessageRange(eValueToDisplay.Intended, _
                                tmp_inputInsertUserCorrection, _
                                eActionKind.Prohibited)
                End If
            End If
        End If

        ' Do not process keypress any further
        If KeypressIsProhibited Then
            ' A blocked key keeps the current text. The pasted length is reset so a blocked
            ' context-menu paste leaves the caret at the old selection start.
            tmp_inputInsertUserCorrection = _
                tmp_inputTextCurrent
            pClipboardTextLen = 0
        End If
#End Region

#Region "Show info text (error, warning)"
        If (Not KeypressIsProhibited) Then
            ' On an accepted key only the separator note survives; messages from earlier checks
            ' are dropped.
            If Not (ThousandsSeparatorIsUsed) Then
                tmp_errorMessage = ""
            End If
            ' Cut, paste and a typed separator are written by this method. The caret goes to the
            ' cut position, after the pasted text ("12" pasted at 3 puts it at 5), or after the
            ' inserted decimal point. The key is then marked handled so the TextBox does not apply
            ' it again.
            If pKeyChar.Equals(_ctrl_c_cut) Or pKeyChar.Equals(_ctrl_v_paste) Or ThousandsSeparatorIsTyped Then
                _textbox.Text = tmp_inputInsertUserCorrection
                If pKeyChar.Equals(_ctrl_c_cut) Then
                    _textbox.SelectionStart = tmp_Pos
                    _textbox.SelectionLength = 0
                ElseIf pKeyChar.Equals(_ctrl_v_paste) Then
                    _textbox.SelectionStart = tmp_Pos + pClipboardTextLen
                    _textbox.SelectionLength = 0
                ElseIf ThousandsSeparatorIsTyped Then
                    _textbox.SelectionStart = tmp_Pos + 1
                    _textbox.SelectionLength = 0
                End If
                KeypressIsProhibited = True
            End If
        End If

        ' An empty message clears any icon from an earlier key.
        If (tmp_errorMessage.Length = 0) Then
            ClearMessage()
        Else
            SetMessage(tmp_MessageKind, tmp_errorMessage)
        End If

#End Region

        ' True suppresses the key in the TextBox; ordinary accepted keys leave it False, so the
        ' TextBox inserts or deletes the character itself.
        pHandled = (KeypressIsProhibited Or ThousandsSeparatorIsTyped)
    End Sub
    ''' <summary>
    ''' Each menu-entry handler only forwards its enum value to Handle_ContextMenu.
    ''' </summary>
    Private Sub mnuItemCopy_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles mnuItemCopy.Click
        Handle_ContextMenu(eContextMenuItem.Copy)
    End Sub

    Private Sub mnuItemCut_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles mnuItemCut.Click
        Handle_ContextMenu(eContextMenuItem.Cut)
    End Sub

    Private Sub mnuItemDelete_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles mnuItemDelete.Click
        Handle_ContextMenu(eContextMenuItem.Delete)
    End Sub

    Private Sub mnuItemPaste_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles mnuItemPaste.Click
        Handle_ContextMenu(eContextMenuItem.Paste)

    End Sub

    Private Sub mnuItemSelectAll_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles mnuItemSelectAll.Click
        Handle_ContextMenu(eContextMenuItem.SelectAll)
    End Sub

    Private Sub mnuItemUndo_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles mnuItemUndo.Click
        Handle_ContextMenu(eContextMenuItem.Undo)
    End Sub
    ''' <summary>
    ''' Copy writes the selection directly. Cut and Paste go through Handle_Keypress with the Ctrl+X
    ''' and Ctrl+V characters, so the same checks and messages apply. Delete removes the selection
    ''' without checks, and Undo calls TextBox.Undo. Focus and the selection are then restored, and
    ''' any exception is swallowed.
    ''' </summary>
    Private Sub Handle_ContextMenu(ByVal pContextMenuItem As eContextMenuItem)
        Dim tmp_clipboardTextLen As Integer
        Dim tmp_Handled As Boolean
        Try
            ' Captured before acting, because cut, paste and delete change the selection.
            Dim tmp_Pos As Integer = _textbox.SelectionStart
            Dim tmp_inputCursorSelLen As Integer = _textbox.SelectionLength
            Dim tmp_inputTextSelected As String = _textbox.SelectedText

            tmp_clipboardTextLen = 0

            Select Case pContextMenuItem
                Case eContextMenuItem.Copy
                    If (tmp_inputTextSelected.Length > 0) Then
                        Clipboard.SetDataObject(tmp_inputTextSelected, True)
                    End If
                Case eContextMenuItem.Cut
                    Handle_Keypress(_ctrl_c_cut, _
                        tmp_Handled, _
                        tmp_clipboardTextLen)
                Case eContextMenuItem.Delete

                    If (tmp_inputTextSelected.Length > 0) Then
                        _textbox.SelectedText = ""
                        ClearMessage()
                    End If

                Case eContextMenuItem.Paste
                    Handle_Keypress(_ctrl_v_paste, _
                        tmp_Handled, _
                        tmp_clipboardTextLen)
                Case eContextMenuItem.Undo
                    If (_textbox.CanUndo) Then
                        _textbox.Undo()
                        ClearMessage()
                    End If
            End Select
            ' The caret is placed after focusing, since the second Select sets the selection in
            ' the focused box.
            If (Me.Visible And Me.Enabled) Then
                _textbox.Focus()
            End If

            Select Case pContextMenuItem
                Case eContextMenuItem.Copy
                    _textbox.SelectionStart = tmp_Pos
                    _textbox.SelectionLength = tmp_inputCursorSelLen
                Case eContextMenuItem.Cut
                    _textbox.SelectionStart = tmp_Pos
                    _textbox.SelectionLength = 0
                Case eContextMenuItem.Delete
                    _textbox.SelectionStart = tmp_Pos
                    _textbox.SelectionLength = 0
                Case eContextMenuItem.Paste
                    ' A blocked paste reports length 0, so the caret returns to the old selection
                    ' start.
                    _textbox.SelectionStart = tmp_Pos + tmp_clipboardTextLen
                    _textbox.SelectionLength = 0
                Case eContextMenuItem.SelectAll
                    _textbox.SelectAll()
                Case eContextMenuItem.Undo
                    ' nothing
            End Select

        Catch ex As Exception
            ' Prevent console from "userunhandled exception" messages
        Finally
            ' Cleared here, and when the menu closes without a choice.
            _contextMenuActive = False
        End Try

    End Sub
    Private Sub _contextMenu_Collapse(ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles _contextMenu.Collapse
        ' Closing the menu without choosing an entry also ends the suppression of Leave
        ' validation.
        _contextMenuActive = False
    End Sub
    Private Sub _contextMenu_Popup(ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles _contextMenu.Popup

        ' Set first, so Leave skips validation while the menu is open.
        _contextMenuActive = True


        Dim tmp_isTextSelected As Boolean = _
            (_textbox.SelectionLength > 0)

        Dim tmp_clipboardText As String = ""

        Try
            Dim iData As IDataObject
            ' A clipboard failure counts as empty and disables Paste.
            iData = Clipboard.GetDataObject()

            ' If the data can be converted to the text format, then
            ' Paste the text
            If (iData.GetDataPresent(DataFormats.Text) = True) Then
                tmp_clipboardText = iData.GetData(DataFormats.Text)
            Else
                tmp_clipboardText = ""
                ' Do nothing if the clipboard doesn't contain the expected 
                ' type of data.
            End If
        Catch ex As Exception
            tmp_clipboardText = ""
            ' Do nothing if the clipboard doesn't work for some reason.
        End Try


        ' Undo, Cut, Paste and Delete need an editable box. Cut, Copy and Delete need a selection,
        ' and Paste needs text on the clipboard. Copy stays available when read-only.
        mnuItemUndo.Enabled = (_textbox.CanUndo) And _
            (IsEditable())
        mnuItemCut.Enabled = (tmp_isTextSelected) And _
            (IsEditable())
        mnuItemCopy.Enabled = (tmp_isTextSelected)
        mnuItemPaste.Enabled = (tmp_clipboardText.Length > 0) And _
                (IsEditable())
        mnuItemDelete.Enabled = (tmp_isTextSelected) And _
            Not (Me.ReadOnly) And _
                (IsEditable())

    End Sub

    Private Sub ctlNumericUpDown_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' In the designer the warning icon is shown with a fixed text, so its position and padding
        ' can be seen while laying out the form.
        If (Me.DesignMode) Then
            _errProviderWarning.SetError(Me, "DESIGN MODE")
            _errProviderWarning.SetIconPadding(Me, _validationIconPadding)
        End If
    End Sub

    ''' <summary>
    ''' Works on the shown text instead of the base Value. The current value is clamped first, then
    ''' Increment is added, and the result is applied only if it lies in range. With Minimum 5,
    ''' Increment 1 and text "" (no blank option) this gives 0, then 5, then "6". With Maximum 10,
    ''' Increment 3 and text "9", the sum 12 leaves the box unchanged.
    ''' </summary>
    Public Overrides Sub UpButton()


        Dim tmp_CorrectionDone As Boolean
        If IsEditable() Then

            Dim tmp_strValue As String = _textbox.Text
            Dim tmp_Value As Decimal ' result
            If (Me.UseBlankForOptional) Then
                ' An empty optional value stays empty; the buttons do not invent a number.
                If (tmp_strValue = "") Then
                    Exit Sub
                End If
            End If
            tmp_Value = GetCorrectedValue(SafeDecimalParse(tmp_strValue), tmp_CorrectionDone)
            tmp_Value += Me.Increment
            If (IsValueInRange(tmp_Value)) Then
                _textbox.Text = GetFormattedValue(tmp_Value)
                If Not (Me.UseBlankForOptional) Then
                    ' weil bei useblank der setter abfragt, ob unter dem minimum
                    Me.Value = tmp_Value
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Mirror of UpButton: clamp, subtract Increment, and apply only if in range, so at Minimum
    ''' pressing down leaves the value as it is.
    ''' </summary>
    Public Overrides Sub DownButton()
        Dim tmp_CorrectionDone As Boolean
        If IsEditable() Then
            Dim tmp_strValue As String = _textbox.Text

            Dim tmp_Value As Decimal
            If (Me.UseBlankForOptional) Then
                If (tmp_strValue = "") Then
                    Exit Sub
                End If
            End If
            tmp_Value = GetCorrectedValue(SafeDecimalParse(tmp_strValue), tmp_CorrectionDone)
            tmp_Value -= Me.Increment
            If (IsValueInRange(tmp_Value)) Then
                _textbox.Text = GetFormattedValue(tmp_Value)
                If Not (Me.UseBlankForOptional) Then
                    ' weil bei useblank der setter abfragt, ob unter dem minimum
                    Me.Value = tmp_Value
                End If

            End If
        End If
    End Sub

    Private _validationIconPadding As Integer = 6

    ''' <summary>
    ''' Clamps to the bounds and reports whether anything changed: with Minimum 1 and Maximum 10, 0
    ''' becomes 1 with True and 5 stays 5 with False.
    ''' </summary>
    Private Function GetCorrectedValue(ByVal pValue As Decimal, _
        ByRef pOutCorrectionDone As Boolean) As Decimal
        Dim tmp_CorrectedValue As Decimal = pValue

        ' Get range corrections
        pOutCorrectionDone = False
        If Not (IsValueInRange(tmp_CorrectedValue)) Then
            If (tmp_CorrectedValue < Me.Minimum) Then
                tmp_CorrectedValue = Me.Minimum
                pOutCorrectionDone = True
            End If
            If (tmp_CorrectedValue > Me.Maximum) Then
                tmp_CorrectedValue = Me.Maximum
                pOutCorrectionDone = True
            End If
        End If
        Return tmp_CorrectedValue
    End Function
    ''' <summary>
    ''' Entered value is validated
    ''' </summary>
    Private Sub ValidateSetError(ByVal pActionKind As eActionKind, _
        ByVal pMessageKind As egGlobalMessageKind, _
        ByVal pValueKind As eValueToDisplay)

        Dim tmp_Value As Decimal = 0

        ' The text as typed; messages quote it, not the parsed number.
        Dim tmp_inputInsertProhibited As String = _textbox.Text

        Dim tmp_OnlyMinus As Boolean = False
        Dim tmp_CorrectedCorrectedValue As Decimal = 0
        ' Empty text skips parsing, so tmp_OnlyMinus stays False and the value stays 0.
        If (tmp_inputInsertProhibited.Length > 0) Then
            tmp_Value = SafeDecimalParse(tmp_inputInsertProhibited, _
                tmp_OnlyMinus)
        End If

        ' Also sets _rangeCorrectionDone, which decides the message in the in-range branch below.
        tmp_CorrectedCorrectedValue = GetCorrectedValue(tmp_Value, _rangeCorrectionDone)

        ' A lone "-" is replaced by the clamped zero: with Minimum −5 and Maximum 5 it becomes
        ' "0", with Minimum 1 it becomes "1".
        If (tmp_OnlyMinus) Then

            If Not (Me.UseBlankForOptional) Then
                SetMessage(pMessageKind, _
                    GetErrorMessageOnlyMinus(pActionKind))
                _textbox.Text = GetFormattedValue(tmp_CorrectedCorrectedValue)
                Me.Value = tmp_CorrectedCorrectedValue
            Else
                If (tmp_inputInsertProhibited <> "") Then
                    'return error message
                    SetMessage(pMessageKind, _
                        GetErrorMessageOnlyMinus(pActionKind))
                    _textbox.Text = GetFormattedValue(tmp_CorrectedCorrectedValue)
                    Me.Value = tmp_CorrectedCorrectedValue
                Else
                    ClearMessage()
                End If

            End If
            Exit Sub
        End If

        ' Also reached for empty or unparseable text that parses to 0 outside the range.
        If Not (IsValueInRange(tmp_Value)) Then

            If Not (Me.UseBlankForOptional) Then
                ' With Minimum 1, Maximum 10 and empty text (no blank option), the message shows
                ' "Entered value: " with nothing after it plus the range sentence, and the text
                ' becomes "1".
                SetMessage(pMessageKind, _
                    GetErrorMessageRange(eValueToDisplay.Entered, _
                            tmp_inputInsertProhibited, _
                        pActionKind))
                _textbox.Text = GetFormattedValue(tmp_CorrectedCorrectedValue)
                ' Assigning Value writes the text again through the Text setter, giving the same
                ' formatted string.
                Me.Value = tmp_CorrectedCorrectedValue

                Exit Sub
            Else

                If (tmp_inputInsertProhibited <> "") Then
                    SetMessage(pMessageKind, _
                        GetErrorMessageRange(eValueToDisplay.Entered, _
                        tmp_inputInsertProhibited, _
                        pActionKind))
                    _textbox.Text = GetFormattedValue(tmp_CorrectedCorrectedValue)
                    Me.Value = tmp_CorrectedCorrectedValue
                Else
                    ClearMessage()
                End If
                Exit Sub
            End If
        End If

        ' The value is in range, so the text is only reformatted ("5" with DecimalPlaces 2 becomes
        ' "5.00"). GetCorrectedValue leaves the flag False for an in-range value, so the message
        ' is cleared.
        If Not (Me.UseBlankForOptional) Then
            _textbox.Text = GetFormattedValue(GetCorrectedValue(tmp_Value, _
                _rangeCorrectionDone))

            Me.Value = tmp_Value

            If Not (_rangeCorrectionDone) Then
                ClearMessage()
            Else
                SetMessage(pMessageKind, _message)
            End If
            Exit Sub
        Else
            ' With the blank option, empty text stays empty and any message is removed.
            If (tmp_inputInsertProhibited <> "") Then
                _textbox.Text = GetFormattedValue(GetCorrectedValue(tmp_Value, _
                        _rangeCorrectionDone))
                Me.Value = tmp_Value

                If Not (_rangeCorrectionDone) Then
                    ClearMessage()
                Else
                    SetMessage(pMessageKind, _message)
                End If
            Else
                ClearMessage()
            End If
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns 0 for "", for "-", for text IsNumeric rejects, and on a FormatException. A number
    ''' too large for a Decimal gives Decimal.MaxValue, or Decimal.MinValue when the text holds a
    ''' minus, which the range checks then refuse or clamp. IsNumeric and Decimal.Parse use the
    ''' current culture.
    ''' </summary>
    Private Shared Function SafeDecimalParse(ByVal pText As String) As Decimal
        ' Nothing for a Decimal is 0, so every path that is not parsed returns 0.
        Dim tmp_returnValue As Decimal = Nothing
        Try
            If (pText <> "") AndAlso (pText <> "-") AndAlso (IsNumeric(pText)) Then
                Dim tmp_Temp As String = pText
                tmp_Temp = CorrectDecimalSepInString(tmp_Temp)
                tmp_returnValue = Decimal.Parse(tmp_Temp)
            End If
        Catch ex As FormatException
            tmp_returnValue = Nothing
        Catch ex As OverflowException
            tmp_returnValue = If(pText.Contains("-"), Decimal.MinValue, Decimal.MaxValue)
        End Try
        Return tmp_returnValue
    End Function


    Private Shared Function SafeDecimalParse(ByVal pText As String, _
        ByRef pOutOnlyMinus As Boolean) As Decimal
        ' Same rules as the single-argument overload, plus the flag.
        Dim tmp_returnValue As Decimal = Nothing
        pOutOnlyMinus = False
        Try
            If (pText <> "") AndAlso (pText <> "-") AndAlso (IsNumeric(pText)) Then
                Dim tmp_Temp As String = pText
                tmp_Temp = CorrectDecimalSepInString(tmp_Temp)
                tmp_returnValue = Decimal.Parse(tmp_Temp)
            Else
                tmp_returnValue = Nothing
                ' True only for exactly "-"; "--" or " -" parse to 0 without the flag.
                pOutOnlyMinus = (pText = "-")
            End If
        Catch ex As FormatException
            tmp_returnValue = Nothing
        Catch ex As OverflowException
            tmp_returnValue = If(pText.Contains("-"), Decimal.MinValue, Decimal.MaxValue)
        End Try
        Return tmp_returnValue
    End Function


    Private Function IsEditable() As Boolean
        ' Shared gate for editing: keys, spin buttons and menu entries all require Enabled and not
        ' ReadOnly.
        Return (Me.Enabled And Not (Me.ReadOnly))
    End Function

    Public Overrides Property Text() As String
        Get
            ' The base constructor and InitializeComponent can read Text before _textbox is
            ' assigned; "" is returned until then.
            If (Not _textbox Is Nothing) Then
                Return _textbox.Text
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)

            ' Any assigned text is normalised: with Minimum 1, Maximum 10 and DecimalPlaces 1,
            ' "abc" shows "1.0" and "25" shows "10.0".
            Dim tmp_newText = Value
            Dim tmp_textPresentation As String = ""
            tmp_textPresentation = GetNewTextForTextBox(tmp_newText)

            If (Not _textbox Is Nothing) Then
                _textbox.Text = tmp_textPresentation
            End If
        End Set
    End Property
    ''' <summary>
    ''' Parse, clamp, format; unparseable text counts as 0 before clamping. Only the blank option
    ''' keeps "" as "".
    ''' </summary>
    Private Function GetNewTextForTextBox(ByVal pTextToUpdate As String) As String
        Dim tmp_textToUpdate = pTextToUpdate
        Dim tmp_textPresentation As String = ""

        Dim tmp_rangeCorrectionDone As Boolean = False
        Dim tmp_value As Decimal = SafeDecimalParse(tmp_textToUpdate)
        Dim tmp_correctedValue As Decimal = GetCorrectedValue(tmp_value, tmp_rangeCorrectionDone)

        If Not (Me.UseBlankForOptional) Then
            tmp_textPresentation = GetFormattedValue(tmp_correctedValue)
        Else
            If (tmp_textToUpdate <> "") Then
                tmp_textPresentation = GetFormattedValue(tmp_correctedValue)
            Else
                tmp_textPresentation = ""
            End If
        End If
        Return tmp_textPresentation
    End Function

    Protected Overrides Sub UpdateEditText()

        ' Without the blank option the base class refreshes the text from its own Value.
        If Not (Me.UseBlankForOptional) Then
            MyBase.UpdateEditText()
        Else
            'Superclass UpDownBase will set the Text property directly
            'and thus clobber the validation logic that I have in the 
            'Text property Set block.  Therefore, we will ensure
            'that UpdateEditText also funnels through the same validation
            'logic here.
            Dim tmp_newText = _textbox.Text
            Dim tmp_textPresentation As String = ""
            If (Not _textbox Is Nothing) Then
                tmp_newText = _textbox.Text
            End If
            tmp_textPresentation = GetNewTextForTextBox(tmp_newText)

            If (Not _textbox Is Nothing) Then
                _textbox.Text = tmp_textPresentation
            End If
        End If
    End Sub
    ''' <summary>
    ''' Public check that leaves the text unchanged. It returns False with a range message that has
    ''' no action line. The message quotes the parsed number (Decimal.ToString) rather than the
    ''' typed text, and empty or unparseable text is judged as 0.
    ''' </summary>
    Public Function ValidateRange(ByRef pOutMsg As String) As Boolean
        Dim tmp_value As Decimal = SafeDecimalParse(Me.Text)

        pOutMsg = ""

        Dim tmp_rangeIsValid As Boolean = IsValueInRange(tmp_value)
        If Not (tmp_rangeIsValid) Then

            pOutMsg = GetErrorMessageRange(eValueToDisplay.Entered, _
                tmp_value.ToString, eActionKind.None)

        End If
        Return tmp_rangeIsValid
    End Function

#Region "Interface members"
    Public Function GetIconForDesignTime() As System.Drawing.Icon Implements gGlobalValueCntrlContainedCntrlInterface.GetIconForDesignTime
        ' Loads from the resources of gGlobalValidatedTextBoxCntrl under
        ' "_errProviderWarning.Icon"; ResourceManager.GetObject returns Nothing for a missing
        ' name, so the result can be Nothing.
        Dim resources As New System.Resources.ResourceManager(GetType(gGlobalValidatedTextBoxCntrl))
        Dim tmp_icon As System.Drawing.Icon = CType(resources.GetObject("_errProviderWarning.Icon"), System.Drawing.Icon)
        Return tmp_icon
    End Function
#End Region


    Private Sub _textbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _textbox.TextChanged
        ' The event carries this control as sender and passes on the TextBox's EventArgs.
        RaiseEvent ValueChanged(Me, e)
    End Sub
End Class
