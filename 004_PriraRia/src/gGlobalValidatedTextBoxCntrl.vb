' Extends the Windows Forms TextBox so that each character key, paste, cut and undo is checked
' before it changes the text, and the numeric value is checked again when focus leaves. KeyPress
' and the context-menu items both feed Handle_Keypress. It builds the text that would result,
' tests it against the effective allowed and excluded character sets, the decimal places, the
' minus rules and the min/max range, and then refuses the key, writes a corrected text itself, or
' lets the base TextBox insert the character. The overridden Text setter and the Value property
' normalise programmatic assignments: numbers are clamped and formatted, and texts are upper-cased
' and auto-corrected. Every property ending in Effective decides whether the per-control setting
' or the global setting from gGlobalValidatedTextBoxM applies, and problems are shown through one
' error provider for errors and one for warnings.
Imports System
Imports System.ComponentModel
Imports System.Text

''' <summary>
''' Global validated textbox control.
''' </summary>
Public Class gGlobalValidatedTextBoxCntrl
    Inherits TextBox
    Implements gGlobalValueCntrlContainedCntrlInterface
#Region "Constants and Variables"

#Region "Checking Keys"
    ''' <summary>
    ''' A TextBox receives these control characters in KeyPress for the clipboard and undo
    ''' shortcuts. The context menu passes the cut and paste codes into Handle_Keypress as if they
    ''' had been typed, so menu actions and keyboard shortcuts go through one validation routine.
    ''' </summary>
    Private Shared _ctrl_c_copy As Char = ChrW(3)  ' Code for CTRL + C
    Private Shared _ctrl_c_cut As Char = ChrW(24)  ' Code for CTRL + X
    Private Shared _ctrl_z_undo As Char = ChrW(26) ' Code for CTRL + Z
    Private Shared _ctrl_v_paste As Char = ChrW(22) ' Code for CTRL + V
    Private Shared _enter As Char = ChrW(Keys.Enter)
#End Region

#Region "Characters"
    ''' <summary>
    ''' Read once, when the control is created, as the first character of the current culture's
    ''' separators, so a later culture change is not seen. In numeric mode a typed or pasted
    ''' thousands separator is turned into this decimal separator, and the decimal-place checks
    ''' count this character.
    ''' </summary>
    Private _decimalSeperator As Char = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.Chars(0)
    Private _thousandsSeperator As Char = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator.Chars(0)
    Private Const _minus As Char = "-"c
    Private Const _backSpace As Char = ChrW(Keys.Back)
#End Region

#Region "Value, valuename, validation icons"
    Private _validationIcons As Boolean = True
    ''' <summary>
    ''' Together with the Label and RadioButton fields below, this is a possible source of the name
    ''' that SetMessage puts in front of a message; ValueNameFrom picks which one is read.
    ''' </summary>
    Private _valueNameString As String = ""
    Private _includeValueName As Boolean = True
    Private _valueNameFrom As eValueNameFrom = eValueNameFrom.String
    Private _valueNameLabel As Label = Nothing
    Private _valueNameRadioButton As RadioButton = Nothing
    Private _validationIconPadding As Int32 = 6
    Private _validationIconAlignment As System.Windows.Forms.ErrorIconAlignment = ErrorIconAlignment.MiddleRight
    ''' <summary>
    ''' When True, an empty text in numeric mode stays empty instead of being formatted as the
    ''' clamped value of zero. GetNewTextForTextBoxForNumbers and ValidateSetError both branch on
    ''' it.
    ''' </summary>
    Private _useBlankForOptional As Boolean = False
    ''' <summary>
    ''' These two only matter when the box is numeric, blank for optional, empty and read-only: the
    ''' special text is then shown instead of an empty box.
    ''' </summary>
    Private _useBlankForOptionalSpecialTextReadonlyUsed As Boolean = False
    Private _useBlankForOptionalSpecialTextReadonlyText As String = ""
#End Region

#Region "Character Set, Validation, AutoComplete"
    ''' <summary>
    ''' The individual input type and exclude type. They only take effect while
    ''' UseGlobalSettingsInputTypeCharSetAutoComplete is False; otherwise the Effective properties
    ''' substitute global values.
    ''' </summary>
    Private _inputType As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
    Private _inputTypeExclude As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None

    ''' <summary>
    ''' The individual character sets. Assigning InputType or InputTypeExclude overwrites them,
    ''' unless the assigned type is UserDefined.
    ''' </summary>
    Private _inputCharSet As String = ""
    Private _inputCharSetExclude As String = ""
    ''' <summary>
    ''' Defaults to True, so a new control follows the global input type, character sets and
    ''' auto-correction until this is switched off.
    ''' </summary>
    Private _useGlobalSettingsInputTypeCharSetAutoComplete As Boolean = True
#End Region

#Region "ContextMenu"
    ''' <summary>
    ''' True from the moment the context menu pops up until an item has been handled or the menu
    ''' collapses. The Leave handler skips validation while it is set, because opening the menu can
    ''' take the focus away.
    ''' </summary>
    Private _contextMenuActive As Boolean = False
#End Region

#Region "Message"
    Private _messageKind As gGlobalValueCntrlM.egGlobalMessageKind
    ''' <summary>
    ''' The last message shown. ValidateSetError passes it to SetMessage again after rewriting Text,
    ''' so the same text reappears.
    ''' </summary>
    Private _message As String = ""
#End Region

#Region "Value, Minimum, Maximum, CheckMinMax, DecimalPlaces"
    ''' <summary>
    ''' Set by Handle_Keypress when a typed value was refused for lying outside the range, and
    ''' written by GetCorrectedValue through its ByRef parameter during Leave validation. In
    ''' Handle_Keypress it selects whether the range text is added to the message.
    ''' </summary>
    Private _rangeCorrectionDone As Boolean
    ''' <summary>
    ''' Range bounds. When both are 0, CheckMinMaxEffective is False, and no clamping and no range
    ''' message happen at all.
    ''' </summary>
    Private _minimum As Decimal = 0
    Private _maximum As Decimal = 0

    Private _checkMinMax As Boolean = False
    ''' <summary>
    ''' Only honoured for the Numeric and Negative_Numeric input types. DecimalPlacesEffective
    ''' returns 0 for the integer types and for every text type.
    ''' </summary>
    Private _decimalPlaces As Int32 = 0
#End Region

#Region "Autocorrect, Aufzählungszeichen, Case"
    Private _autoCorrectEnabled As Boolean = False

    Private _convertLettersToUpperCase As Boolean = False
    Private _allowCharAt As Boolean = False

    ''' <summary>
    ''' Performs the character replacements for text input during typing and on Text assignment.
    ''' AllowCharAt re-initialises it.
    ''' </summary>
    Private _AutoCorrectC As New gGlobalValidatedTextBoxAutoCorrectC
#End Region
#End Region

    ''' <summary>
    ''' Shadows only hides the base member. Code that holds the control as a TextBox or Control
    ''' reaches the base Enabled directly, and both routes read and write the same base state.
    ''' </summary>
    Public Shadows Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Constructor, Initialisation components and Validation Icons
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' The icons start at MiddleRight, and ValidationIconAlignment can move them later. The
        ' padding is read from ValidationIconPadding, whose field initializer has already run at
        ' this point, so it is 6 unless changed.
        _errProviderError.SetIconAlignment(Me, Windows.Forms.ErrorIconAlignment.MiddleRight)
        _errProviderError.SetIconPadding(Me, Me.ValidationIconPadding)

        _errProviderWarning.SetIconAlignment(Me, Windows.Forms.ErrorIconAlignment.MiddleRight)
        _errProviderWarning.SetIconPadding(Me, Me.ValidationIconPadding)
    End Sub

#Region "Event EnterPressed"
    ''' <summary>
    ''' Raised from Handle_Keypress only for Enter in a multiline box with AcceptsReturn set, and
    ''' only when the box is editable, because a read-only box has already cancelled the key.
    ''' </summary>
    Public Event EnterPressed()
#End Region

#Region "Property AllowCharAt"
    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Specify, whether the char @ is allowed and textbox and not corrected automatically to "" at """)> _
    Public Property AllowCharAt As Boolean
        Get
            Return _allowCharAt
        End Get
        Set(ByVal value As Boolean)
            _allowCharAt = value

            ' Hands the flag to the auto-correction object so its corrections follow the setting.
            ' InputCharSetExcludeEffective also drops @ from the exclusions when this is True, so
            ' both places have to agree.
            _AutoCorrectC.InitAutoCorrection(value)
        End Set
    End Property
#End Region

#Region "Property UseBlankForOptionalSpecialTextReadonlyUsed, UseBlankForOptionalSpecialTextReadondlyText"
    <System.ComponentModel.Description("Specify, whether a special text should be displayed, when UseBlankForOptional is enabled, control is blank for optional and control is readonly.")> _
    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    Public Property UseBlankForOptionalSpecialTextReadonlyUsed As Boolean
        Get
            Return Me._useBlankForOptionalSpecialTextReadonlyUsed
        End Get
        Set(ByVal value As Boolean)
            Me._useBlankForOptionalSpecialTextReadonlyUsed = value
        End Set
    End Property

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Specify the text being used, when UseBlankForOptionalSpecialTextReadonlyUsed is enabled AND whether a special text should be displayed, when UseBlankForOptional is enabled, control is blank for optional and control is readonly.")> _
    Public Property UseBlankForOptionalSpecialTextReadonlyText As String
        Get
            Return Me._useBlankForOptionalSpecialTextReadonlyText
        End Get
        Set(ByVal value As String)
            Me._useBlankForOptionalSpecialTextReadonlyText = value
        End Set
    End Property
#End Region

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
        <ComponentModel.Description("Specifiy, whether all characters are converted to uppercase.Always individual setting!!!!")> _
        Public Property ConvertLettersToUpperCase As Boolean
        Get
            Return _convertLettersToUpperCase
        End Get
        Set(ByVal value As Boolean)
            ' Used by Handle_Keypress on every typed letter and by GetNewTextForTextBoxForTexts on
            ' every Text assignment. Changing it does not convert text that is already in the box.
            _convertLettersToUpperCase = value
        End Set
    End Property

    Public Function IsEditable() As Boolean
        ' Goes through the shadowed Enabled, which returns the base value. Key handling, the
        ' context-menu item states and the focus selection all rely on this test: text may only
        ' change when the box is enabled and not read-only.
        Return (Me.Enabled And Not (Me.ReadOnly))
    End Function

#Region "Property Value Checks: Range, CheckMixMax, AutoCorrectEnabled, Decimal Places"
    Private Function IsValueInRange(ByVal pValue As Decimal) As Boolean
        ' In range means Minimum <= value <= Maximum, with both bounds included. While
        ' CheckMinMaxEffective is False every value counts as in range, so GetCorrectedValue and
        ' ValidateRange never clamp or complain. Example: with Minimum -5 and Maximum 5, the value
        ' 5 is in range and 5.01 is not.
        Dim lCheckOK As Boolean = False

        If CheckMinMaxEffective Then
            lCheckOK = (pValue >= Minimum _
               And pValue <= Maximum)
        Else
            lCheckOK = True
        End If

        Return lCheckOK
    End Function

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Effective Setting for CheckMinMax")> _
    Public ReadOnly Property CheckMinMaxEffective As Boolean
        Get
            ' Three conditions must hold: a numeric input type, CheckMinMax set, and not both
            ' bounds zero. Example: CheckMinMax True with Minimum 0 and Maximum 0 gives False, so
            ' the range is ignored; Minimum 0 with Maximum 10 gives True.
            Return (IsInputTypeForNumbers AndAlso Me.CheckMinMax) _
                 AndAlso Not (Me.Minimum = 0 And Me.Maximum = 0)
        End Get
    End Property

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <ComponentModel.Description("Set, if autocorrection during typing is enabled")> _
    Public Property AutoCorrectEnabled As Boolean
        Get
            Return _autoCorrectEnabled
        End Get
        Set(ByVal value As Boolean)
            _autoCorrectEnabled = value
        End Set
    End Property

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Effective Settings for AutoCorrectEnabled.")> _
    Public ReadOnly Property AutoCorrectEnabledEffective As Boolean
        Get
            Dim xAutoCorrectEnabledEffective As Boolean
            xAutoCorrectEnabledEffective = Me.AutoCorrectEnabled
            ' The global switch forces auto-correction on, whatever AutoCorrectEnabled says.
            If UseGlobalSettingsInputTypeCharSetAutoComplete Then
                xAutoCorrectEnabledEffective = True
            End If

            ' Numeric input types never auto-correct, whichever setting asks for it.
            ' Handle_Keypress reads this once per key to choose the text branch's
            ' DoAutoCorrection_Simple call.
            Return (Not (IsInputTypeForNumbers) And (xAutoCorrectEnabledEffective))
        End Get
    End Property

    ''' <summary>
    ''' Builds a custom numeric format with one required integer digit and exactly
    ''' DecimalPlacesEffective fraction digits. Example with 2 places: the format ends in "0.00", so
    ''' 3.456 becomes "3.46", 0 becomes "0.00" and 12 becomes "12.00"; with 0 places 12.7 becomes
    ''' "13". The "." is the format's decimal point and prints as the current culture's separator.
    ''' </summary>
    Private Function GetFormatString() As String
        Dim xIntegerPart As String = ""
        Dim xFractionPart As String = ""
        Dim FormattedTextPart As String

        xFractionPart = ""
        xIntegerPart = "##################################################0"
        If DecimalPlacesEffective > 0 Then
            xFractionPart = "." & StrDup(DecimalPlacesEffective, "0")
        End If

        FormattedTextPart = xIntegerPart & xFractionPart

        Return FormattedTextPart
    End Function

    Private Function GetFormattedValue(ByVal pValue As Decimal) As String
        ' Used for both the shown text and the numbers inside messages, so the bounds in a range
        ' message use the same decimal places as the box.
        Return pValue.ToString(GetFormatString())
    End Function

    Public Shared Function GetInputCharSetExpand() As String
        ' Backspace and the four shortcut codes are appended to the allowed set, so the include
        ' check in Handle_Keypress does not reject an editing key just because the configured set
        ' lacks it.
        Return ChrW(Keys.Back) & _ctrl_c_copy & _ctrl_c_cut & _ctrl_z_undo & _ctrl_v_paste
    End Function

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Effective InputCharSet expanded by Control Keys")> _
    Public ReadOnly Property InputCharSetExpandedEffective As String
        Get
            ' Handle_Keypress uses this expanded set, not InputCharSetEffective, for its include
            ' check.
            Return Me.InputCharSetEffective & gGlobalValidatedTextBoxCntrl.GetInputCharSetExpand
        End Get
    End Property

#End Region

#Region "InputType"

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
      <System.ComponentModel.Description("Specifies, whether instead individual settings for this control global settings should be used." & vbCrLf & _
                                         "Influenced properties:" & vbCrLf & _
                                         "- InputType" & vbCrLf & _
                                         "- InputTypeExclude" & vbCrLf & _
                                         "- InputCharSet" & vbCrLf & _
                                         "- InputCharSetExclude" & vbCrLf & _
                                         "For these properties additional properties are implemented which return the effective settings used for the control with the name ...Effective")> _
    Public Property UseGlobalSettingsInputTypeCharSetAutoComplete As Boolean
        Get
            Return _useGlobalSettingsInputTypeCharSetAutoComplete
        End Get
        Set(ByVal value As Boolean)
            _useGlobalSettingsInputTypeCharSetAutoComplete = value

            ' Re-aligns the text, because switching between global and individual settings can
            ' change the effective input type and so IsInputTypeForNumbers.
            SetTextAlign()
        End Set
    End Property

    Private Sub SetInputCharSetForInputType(ByVal pInputType As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType)
        ' Fills _inputCharSet with the module's set for the type. For UserDefined, whatever was
        ' assigned to InputCharSet is kept.
        Select Case pInputType
            Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.UserDefined
                ' Don't modify _inputCharSet

            Case Else
                _inputCharSet = gGlobalValidatedTextBoxM.GetgGlobalValidatedTextBoxInputCharSet(pInputType, "")
        End Select
    End Sub

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
      <System.ComponentModel.Description("Individual settings for this control:" & vbCrLf & _
                                         "Defines the type of entry and sets for any input type other than " & _
                                         "gGlobalValidatedTextBoxCntrl.egGlobalValidatedTextBoxInputType.UserDefined the " & _
                                         "property InputCharSet")> _
    Public Property InputType As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType
        Get
            Return _inputType
        End Get
        Set(ByVal value As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType)
            _inputType = value
            ' The field is assigned first so the char-set and alignment helpers see the new type.
            SetInputCharSetForInputType(_inputType)

            SetTextAlign()
        End Set
    End Property

    Private Sub SetTextAlign()
        ' Numeric types are right-aligned and text types left-aligned.
        Me.TextAlign = IIf(Me.IsInputTypeForNumbers, _
                           HorizontalAlignment.Right, HorizontalAlignment.Left)
    End Sub

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl"), _
     ComponentModel.Description("Effective settings for input type for inclusion, which will be used. Either individual setting or global setting.")>
    Public ReadOnly Property InputTypeEffective As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType
        Get
            Dim xInputTypeEffective As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType
            xInputTypeEffective = _inputType
            ' With the global switch on, the individual InputType is ignored and Character_Numeric
            ' is used. That choice also drives IsInputTypeForNumbers, DecimalPlacesEffective and
            ' the wording of every message.
            If UseGlobalSettingsInputTypeCharSetAutoComplete Then
                xInputTypeEffective = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Character_Numeric
            End If

            Return xInputTypeEffective
        End Get
    End Property

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl"), _
     ComponentModel.Description("Gets, wheter the current set InputType is for Numbers.")>
    Public ReadOnly Property IsInputTypeForNumbers As Boolean
        Get
            Return gGlobalValidatedTextBoxM.IsInputTypeForNumbers(Me.InputTypeEffective)
        End Get
    End Property
#End Region

#Region "InputTypeExclude"
    Private Sub SetInputCharSetExcludeForInputTypeExclude(ByVal pInputType As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude)
        ' Works on _inputTypeExclude, which the setter assigns just before calling. None empties
        ' the set, SBEM excludes the double quote and @, and UserDefined keeps what
        ' InputCharSetExclude was given.
        Select Case _inputTypeExclude
            Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
                _inputCharSetExclude = ""

            Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.SBEM
                _inputCharSetExclude = """" & "@"

            Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.UserDefined
                ' Do not modify _inputCharSetExclude 
        End Select
    End Sub

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
     <System.ComponentModel.Description("Individual settings for this control:" & vbCrLf & _
                                        "Defines, which characters should be excluded from input. Sets for any input type other than " & _
                                        "gGlobalValidatedTextBoxCntrl.egGlobalValidatedTextBoxInputTypeExclude.UserDefined the " & _
                                        "property InputCharSetExclude")> _
    Public Property InputTypeExclude() As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude
        Get
            Return _inputTypeExclude
        End Get
        Set(ByVal value As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude)
            _inputTypeExclude = value
            SetInputCharSetExcludeForInputTypeExclude(_inputTypeExclude)
        End Set
    End Property

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl"), _
     ComponentModel.Description("Effective settings for input type for exclusion, which will be used. Either individual setting or global setting.")>
    Public ReadOnly Property InputTypeExcludeEffective As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude
        Get
            Dim xInputTypeExcludeEffective As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude
            xInputTypeExcludeEffective = _inputTypeExclude
            If UseGlobalSettingsInputTypeCharSetAutoComplete Then
                xInputTypeExcludeEffective = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.SBEM
            End If

            Return xInputTypeExcludeEffective
        End Get
    End Property
#End Region

#Region "InputCharSet"
    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
     <System.ComponentModel.Description("Individual settings for this control:" & vbCrLf & _
                                        "Contains a string with the allowed characters for entry. Is filled also, when the property " & _
                                        "InputType is set." & vbCrLf & _
                                        "Can only be set freely, if " & _
                                        "InputType = gGlobalValidatedTextBoxCntrl.egGlobalValidatedTextBoxInputType.UserDefined")> _
    Public Property InputCharSet As String
        Get
            Return _inputCharSet
        End Get
        Set(ByVal value As String)
            _inputCharSet = value
        End Set
    End Property

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl"), _
      ComponentModel.Description("Effective settings for included charset, which will be used. Either individual setting or global setting.")>
    Public ReadOnly Property InputCharSetEffective As String
        Get

            Dim xInputCharSetEffective As String
            xInputCharSetEffective = _inputCharSet
            ' One branch or the other always overwrites the first assignment. The global branch
            ' takes the module's global set, and the individual branch lets the module combine the
            ' individual type with the individual set.
            If UseGlobalSettingsInputTypeCharSetAutoComplete Then
                xInputCharSetEffective = gGlobalValidatedTextBoxM.GetgGlobalValidatedTextBoxInputCharSetGlobal()
            Else
                xInputCharSetEffective = gGlobalValidatedTextBoxM.GetgGlobalValidatedTextBoxInputCharSet(_inputType, _inputCharSet)
            End If

            Return xInputCharSetEffective
        End Get
    End Property
#End Region

#Region "InputCharSetExclude"
    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
     <System.ComponentModel.Description("Individual settings for this control:" & vbCrLf & _
                                        "Contains a string with the characters which should be excluded for entry. Is filled " & _
                                        "also, when the property InputType is set." & vbCrLf & _
                                        "Can only be set freely, if " & _
                                        "InputType = gGlobalValidatedTextBoxCntrl.egGlobalValidatedTextBoxInputType.UserDefined")> _
    Public Property InputCharSetExclude As String
        Get
            Dim xInputCharSetExcludeEffective As String
            xInputCharSetExcludeEffective = _inputCharSetExclude
            ' With the global switch on, the getter returns the global exclude set instead of the
            ' stored one, so reading this property does not always give back what was last
            ' assigned.
            If UseGlobalSettingsInputTypeCharSetAutoComplete Then
                xInputCharSetExcludeEffective = gGlobalValidatedTextBoxM.GetgGlobalValidatedTextBoxInputCharSetExcludeGlobal()
            End If

            Return xInputCharSetExcludeEffective
        End Get
        Set(ByVal value As String)
            _inputCharSetExclude = value
        End Set
    End Property

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl"), _
     ComponentModel.Description("Effective settings for excluded charset, which will be used. Either individual setting or global setting.")>
    Public ReadOnly Property InputCharSetExcludeEffective() As String
        Get
            Dim xInputCharSetExcludeEffective As String

            xInputCharSetExcludeEffective = _inputCharSetExclude
            ' Handle_Keypress and GetNewTextForTextBoxForTexts read the exclusions from here, not
            ' from InputCharSetExclude.
            If UseGlobalSettingsInputTypeCharSetAutoComplete Then
                xInputCharSetExcludeEffective = gGlobalValidatedTextBoxM.GetgGlobalValidatedTextBoxInputCharSetExcludeGlobal()
            Else
                xInputCharSetExcludeEffective = gGlobalValidatedTextBoxM.GetgGlobalValidatedTextBoxInputCharSetExclude(_inputTypeExclude, _inputCharSetExclude)
            End If

            ' Applied after either source, so AllowCharAt also lifts @ from the global exclude
            ' set. Example: the SBEM set of double quote and @ becomes just the double quote.
            If AllowCharAt = True Then
                xInputCharSetExcludeEffective = xInputCharSetExcludeEffective.Replace(ChrW(64), "")  ' Delete the @ char from excluded chars.
            End If

            Return xInputCharSetExcludeEffective
        End Get
    End Property
#End Region

#Region "Validation Icons, Padding Between Warning Icon And Up-Down-Control"
    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
      <System.ComponentModel.Description("Padding between NumericUpDown control and warning icon")> _
    Public Property ValidationIconPadding() As Int32
        Get
            Return _validationIconPadding
        End Get
        Set(ByVal value As Int32)
            ' Pushes the padding to both providers at once so error and warning icons sit in the
            ' same place. In the designer the control is repainted so the new padding shows at
            ' once.
            _validationIconPadding = value
            _errProviderWarning.SetIconPadding(Me, Me.ValidationIconPadding)
            _errProviderError.SetIconPadding(Me, Me.ValidationIconPadding)
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    <ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
        <ComponentModel.Description("Show messages with icons by error providers.")> _
    Public Property ValidationIcons() As Boolean
        Get
            Return _validationIcons
        End Get
        Set(ByVal value As Boolean)
            ' Only controls display. SetMessage still stores the message and its kind when this is
            ' False.
            _validationIcons = value
        End Set
    End Property

    <ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
     <System.ComponentModel.Description("Defines the alignment of the warning/error icons")> _
   Public Property ValidationIconAlignment() As System.Windows.Forms.ErrorIconAlignment
        Get
            Return _validationIconAlignment
        End Get
        Set(ByVal value As System.Windows.Forms.ErrorIconAlignment)
            _validationIconAlignment = value
            ' Both providers get the same alignment, for the same reason as the padding.
            _errProviderError.SetIconAlignment(Me, _validationIconAlignment)
            _errProviderWarning.SetIconAlignment(Me, _validationIconAlignment)
        End Set
    End Property
#End Region

#Region "Value name, value name from"
    ''' <summary>
    ''' Value name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Value name")> _
    Public Property ValueNameString() As String
        Get
            Return _valueNameString
        End Get
        Set(ByVal value As String)
            _valueNameString = value
        End Set
    End Property

    Private ReadOnly Property ValueName() As String
        Get
            ' Label and RadioButton sources read the caption when the message is built, so a later
            ' caption change is picked up. A missing control gives an empty name, which SetMessage
            ' treats as no name at all.
            Dim xValueName As String = ""

            Select Case ValueNameFrom

                Case eValueNameFrom.Label
                    If _valueNameLabel IsNot Nothing Then
                        xValueName = _valueNameLabel.Text
                    End If
                Case eValueNameFrom.RadioButton
                    If _valueNameRadioButton IsNot Nothing Then
                        xValueName = _valueNameRadioButton.Text
                    End If
                Case eValueNameFrom.String
                    xValueName = _valueNameString
            End Select

            Return xValueName
        End Get
    End Property

    Enum eValueNameFrom
        [String]
        Label
        RadioButton
    End Enum

    ''' <summary>
    ''' Value name from
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Value name from")> _
    Public Property ValueNameFrom() As eValueNameFrom
        Get
            Return _valueNameFrom
        End Get
        Set(ByVal value As eValueNameFrom)
            _valueNameFrom = value
        End Set
    End Property

    ''' <summary>
    ''' Value name from
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Value name from")> _
    Public Property ValueNameLabel() As Label
        Get
            Return _valueNameLabel
        End Get
        Set(ByVal value As Label)
            _valueNameLabel = value
        End Set
    End Property

    ''' <summary>
    ''' Value name from
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Value name from")> _
    Public Property ValueNameRadioButton() As RadioButton
        Get
            Return _valueNameRadioButton
        End Get
        Set(ByVal value As RadioButton)
            _valueNameRadioButton = value
        End Set
    End Property

    ''' <summary>
    ''' Include value name into error message
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Include the value name, if it is not empty, in the message, that is displayed through the error provider.")> _
    Public Property IncludeValueName() As Boolean
        Get
            Return _includeValueName
        End Get
        Set(ByVal value As Boolean)
            _includeValueName = value
        End Set
    End Property
#End Region

#Region "Property UseBlankForOptional, Validate"
    ''' <summary>
    ''' Use Blank (Empty Text) for indicating, that value is optional. If me.UseBlankForOptional is true, DO NOT QUERY current value with .Value property. Me.Value would then always contains Me.Minimum!!!!!!!!!!
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Use Blank (Empty Text) for indicating, that value is optional. If me.UseBlankForOptional is true, DO NOT QUERY current value with .Value property. Me.Value would then always contains Me.Minimum!!!!!!!!!!")> _
    Public Property UseBlankForOptional() As Boolean
        Get
            Return _useBlankForOptional
        End Get
        Set(ByVal value As Boolean)
            ' Changing this does not rewrite the current text. It only affects the next Text
            ' assignment and the next Leave validation.
            _useBlankForOptional = value
        End Set
    End Property
#End Region


#Region "Event Handling GotFocus, Leave, KeyPress"
    Private Sub gGlobalValidatedTextBoxCntrl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Clearing here removes the warning from the previous visit. SelectAll makes the next key
        ' replace the whole text, which Handle_Keypress handles in its selection branch.
        ClearMessage()
        If IsEditable() Then
            Me.SelectAll()
        End If ' If IsEditable
    End Sub

    ''' <summary>
    ''' When leaving the control, pad digits with zeros or close switch etc.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub gGlobalValidatedTextBoxCntrl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        ' Leave validation uses the Warning kind with the Corrected action, so an out-of-range
        ' value or a lone minus is clamped and the message says that it was adjusted.
        If Not _contextMenuActive Then
            ' Prevent from message kind escalation. Control may loose focus, 
            ' when the user opens the context menu. In this case a kind of escalation may happen.
            ValidateSetError(eActionKind.Corrected, gGlobalValueCntrlM.egGlobalMessageKind.Warning, eValueToDisplay.Entered)
        End If ' If Not _contextMenuActive 
    End Sub

    ''' <summary>
    ''' Assemble the string to evaluate, call the handler, and get back whether the keypress should be allowed.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub gGlobalValidatedTextBoxCntrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim xPasteLen As Int32

        ' e.Handled is passed ByRef, so the decision of Handle_Keypress directly suppresses the
        ' base insertion. The paste length is not needed here, because for a paste Handle_Keypress
        ' writes the text and places the caret itself.
        Handle_Keypress(e.KeyChar, e.Handled, xPasteLen)
    End Sub
#End Region

#Region "ContextMenu"
    Private Enum eContextMenuItem
        Copy
        Cut
        Delete
        Paste
        SelectAll
        Undo
    End Enum

    Private Sub mnuItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemCopy.Click
        Handle_ContextMenu(eContextMenuItem.Copy)
    End Sub


    Private Sub mnuItemCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemCut.Click
        Handle_ContextMenu(eContextMenuItem.Cut)
    End Sub


    Private Sub mnuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemDelete.Click
        Handle_ContextMenu(eContextMenuItem.Delete)
    End Sub


    Private Sub mnuItemPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemPaste.Click
        Handle_ContextMenu(eContextMenuItem.Paste)
    End Sub


    Private Sub mnuItemSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemSelectAll.Click
        Handle_ContextMenu(eContextMenuItem.SelectAll)
    End Sub


    Private Sub mnuItemUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemUndo.Click
        Handle_ContextMenu(eContextMenuItem.Undo)
    End Sub


    ''' <summary>
    ''' Copy and Delete act on the selection directly, and Undo calls the base Undo. Cut and Paste
    ''' go through Handle_Keypress with the matching shortcut code, so pasted text meets the same
    ''' checks as typed text. The handled flag is discarded because there is no key event to
    ''' suppress.
    ''' </summary>
    Private Sub Handle_ContextMenu(ByVal pContextMenuItem As eContextMenuItem)
        Dim xSelStart As Int32
        Dim xSelLen As Int32
        Dim xSelText As String
        Dim xPasteLen As Int32

        Dim xDummyHandled As Boolean

        Try

            ' Captured before the action, because the action changes both text and selection.
            xSelStart = Me.SelectionStart
            xSelLen = Me.SelectionLength
            xSelText = Me.SelectedText
            xPasteLen = 0

            Select Case pContextMenuItem

                Case eContextMenuItem.Copy
                    ' The second argument keeps the copied text on the clipboard after the
                    ' application exits.
                    If xSelText.Length > 0 Then Clipboard.SetDataObject(xSelText, True)

                Case eContextMenuItem.Cut
                    ' For a cut, Handle_Keypress puts the selected text on the clipboard and
                    ' writes the text without it.
                    Handle_Keypress(_ctrl_c_cut, xDummyHandled, xPasteLen)

                Case eContextMenuItem.Delete
                    If xSelText.Length > 0 Then
                        ' Writing SelectedText goes straight to the base control and does not pass
                        ' through the overridden Text setter, so the remaining text is not
                        ' re-formatted here.
                        Me.SelectedText = ""
                        ClearMessage()
                    End If

                Case eContextMenuItem.Paste
                    Handle_Keypress(_ctrl_v_paste, xDummyHandled, xPasteLen)

                Case eContextMenuItem.Undo
                    If CanUndo() Then
                        Undo()
                        ClearMessage()
                    End If
            End Select

            ' Choosing a menu item can leave the focus elsewhere. Focus is only requested when the
            ' box is visible and enabled.
            If Me.Visible And Me.Enabled Then
                Me.Focus()
            End If

            ' Restores the caret per item. Copy keeps the original selection, Cut and Delete
            ' collapse to the start of the removed range, and Paste puts the caret after the
            ' inserted text using the length reported by Handle_Keypress, which is 0 when the
            ' paste was refused. Example: caret at 2, paste of "345" accepted, caret at 5.
            Select Case pContextMenuItem

                Case eContextMenuItem.Copy
                    Me.SelectionStart = xSelStart
                    Me.SelectionLength = xSelLen
                Case eContextMenuItem.Cut
                    Me.SelectionStart = xSelStart
                    Me.SelectionLength = 0
                Case eContextMenuItem.Delete
                    Me.SelectionStart = xSelStart
                    Me.SelectionLength = 0
                Case eContextMenuItem.Paste
                    Me.SelectionStart = xSelStart + xPasteLen
                    Me.SelectionLength = 0
                Case eContextMenuItem.SelectAll
                    Me.SelectAll()
                Case eContextMenuItem.Undo
            End Select

        Catch ex As Exception
            ' Don't do anything.
        Finally
            ' Cleared in Finally so Leave validation resumes even if an action threw.
            _contextMenuActive = False
        End Try
    End Sub


    Private Sub _contextMenu_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles _contextMenu.Popup
        ' Set before the menu opens. Opening it can move the focus away and raise Leave, which
        ' must not validate at that moment. It is cleared when the menu closes, and by
        ' Handle_ContextMenu after an item was chosen.
        _contextMenuActive = True
        ' Measured before any clipboard access. Cut, Copy and Delete are only offered when
        ' something is selected.
        Dim SelectedTextActive As Boolean = Me.SelectionLength > 0
        Dim xClipContainsText As String = ""
        ' Clipboard access can throw when another process holds the clipboard. Any failure just
        ' leaves Paste disabled.
        Try
            Dim ClipData As IDataObject = Clipboard.GetDataObject
            If ClipData.GetDataPresent(DataFormats.Text) Then
                xClipContainsText = CStr(ClipData.GetData(DataFormats.Text))
            Else
                xClipContainsText = ""
            End If
        Catch Ex As Exception
            xClipContainsText = ""
        End Try

        ' Undo, Cut, Paste and Delete need an editable box, and Copy works in a read-only box as
        ' long as text is selected. SelectAll is never disabled here.
        Me.mnuItemUndo.Enabled = Me.CanUndo And IsEditable()
        Me.mnuItemCut.Enabled = SelectedTextActive And IsEditable()
        Me.mnuItemCopy.Enabled = SelectedTextActive
        Me.mnuItemPaste.Enabled = xClipContainsText.Length > 0 And IsEditable()
        Me.mnuItemDelete.Enabled = SelectedTextActive And Not (Me.ReadOnly) And IsEditable()
    End Sub

    Private Sub _contextMenu_Collapse(ByVal sender As Object, ByVal e As EventArgs) Handles _contextMenu.Collapse
        ' Clears the flag when the menu closes without a choice, so the next Leave validates
        ' normally.
        _contextMenuActive = False
    End Sub


#End Region

#Region "ErrMessage"
    ''' <summary>
    ''' Decides whether the first part of a message shows a value line. Intended and Entered produce
    ''' the same wording; None leaves the line out.
    ''' </summary>
    Private Enum eValueToDisplay
        None
        Intended
        Entered
    End Enum

    ''' <summary>
    ''' The Decimal overload formats the number with GetFormattedValue. Example: Entered with 5 and
    ''' 2 decimal places gives "Entered value: 5.00" followed by a line break.
    ''' </summary>
    Private Function GetErrorMessage_Part_1(ByVal pValueKind As eValueToDisplay, ByVal pCurrentValue As Decimal) As String
        Dim xErrorMsg As String

        xErrorMsg = ""
        Select Case pValueKind

            Case eValueToDisplay.None
                ' Stop
            Case eValueToDisplay.Intended
                If IsInputTypeForNumbers Then
                    xErrorMsg += "Entered value:"
                Else
                    xErrorMsg += "Entered text:"
                End If
                xErrorMsg += " "

                xErrorMsg += GetFormattedValue(pCurrentValue) + vbNewLine

            Case eValueToDisplay.Entered
                If IsInputTypeForNumbers Then
                    xErrorMsg += "Entered value:"
                Else
                    xErrorMsg += "Entered text:"
                End If
                xErrorMsg += " "

                xErrorMsg += GetFormattedValue(pCurrentValue) + vbNewLine

        End Select

        Return xErrorMsg
    End Function

    ''' <summary>
    ''' The String overload uses the text as given, so the message shows exactly what was typed or
    ''' would have resulted, for example "1.2.3".
    ''' </summary>
    Private Function GetErrorMessage_Part_1(ByVal pValueKind As eValueToDisplay, ByVal pCurrentValue As String) As String
        Dim xErrorMsg As String

        xErrorMsg = ""
        Select Case pValueKind

            Case eValueToDisplay.None
                ' Stop
            Case eValueToDisplay.Intended
                If IsInputTypeForNumbers Then
                    xErrorMsg += "Entered value:"
                Else
                    xErrorMsg += "Entered text:"
                End If
                xErrorMsg += " "

                xErrorMsg += pCurrentValue + vbNewLine

            Case eValueToDisplay.Entered
                If IsInputTypeForNumbers Then
                    xErrorMsg += "Entered value:"
                Else
                    xErrorMsg += "Entered text:"
                End If
                xErrorMsg += " "

                xErrorMsg += pCurrentValue + vbNewLine

        End Select

        Return xErrorMsg
    End Function

    ''' <summary>
    ''' Selects the closing sentence of a message through GetErrorMessage_Part_3.
    ''' </summary>
    Private Enum eActionKind
        None
        Corrected
        Prohibited
        Replaced
    End Enum

    ''' <summary>
    ''' Each non-empty result starts with a line break so it sits below the middle part. Numeric
    ''' types only have texts for Corrected and Prohibited, and Replaced only produces a sentence
    ''' for text types.
    ''' </summary>
    Private Function GetErrorMessage_Part_3(ByVal pActionKind As eActionKind) As String
        Dim xErrorMessage As String

        xErrorMessage = ""

        If IsInputTypeForNumbers Then
            Select Case pActionKind
                Case eActionKind.None
                    ' Do nothing.
                Case eActionKind.Corrected
                    xErrorMessage += vbNewLine
                    xErrorMessage += "Value was adjusted automatically."
                Case eActionKind.Prohibited
                    xErrorMessage += vbNewLine
                    xErrorMessage += "Entering of invalid numbers was blocked."
                Case eActionKind.Replaced
                    ' Do nothing.
            End Select
        Else
            Select Case pActionKind
                Case eActionKind.None
                    ' Do nothing.
                Case eActionKind.Corrected
                    xErrorMessage += vbNewLine
                    xErrorMessage += "Text was adjusted automatically."
                Case eActionKind.Prohibited
                    xErrorMessage += vbNewLine
                    xErrorMessage += "Entering of invalid characters was blocked."
                Case eActionKind.Replaced
                    xErrorMessage += vbNewLine
                    xErrorMessage += "Invalid characters were replaced during entering."
            End Select
        End If ' If IsInputTypeForNumbers

        Return xErrorMessage
    End Function

    Private Function GetErrorMessage(ByVal pValueKind As eValueToDisplay, _
                                     ByVal pCurrentValue As String, _
                                     ByVal pActionKind As eActionKind, _
                                     ByVal pMiddlePart As String) As String
        Dim xErrorMessage As String

        ' Every message has the same three parts: the value line, a middle part from the caller,
        ' and the closing sentence. Example: numeric, Intended, "150", middle "Valid range from 0
        ' to 100.", Prohibited gives three lines ending in "Entering of invalid numbers was
        ' blocked."
        xErrorMessage = GetErrorMessage_Part_1(pValueKind, pCurrentValue)
        xErrorMessage += pMiddlePart
        xErrorMessage += GetErrorMessage_Part_3(pActionKind)

        Return xErrorMessage
    End Function

    Private Function GetErrorMessageRangeMiddlePart() As String
        Dim xMiddlePart As String

        xMiddlePart = ""
        ' The bounds are formatted with the current decimal places. Example: Minimum 0 and Maximum
        ' 99.5 with 1 place give "Valid range from 0.0 to 99.5."
        xMiddlePart = String.Format("Valid range from {0} to {1}.", _
                                    GetFormattedValue(Me.Minimum), _
                                    GetFormattedValue(Me.Maximum))

        Return xMiddlePart
    End Function

    Private Function GetErrorMessageRange(ByVal pValueKind As eValueToDisplay, _
                                          ByVal pCurrentValue As String, _
                                          ByVal pActionKind As eActionKind) As String
        Dim xErrorMsg As String

        xErrorMsg = ""

        ' Text types get an empty string, so callers that append this add nothing for them.
        If IsInputTypeForNumbers Then
            xErrorMsg += GetErrorMessage_Part_1(pValueKind, pCurrentValue)
            xErrorMsg += GetErrorMessageRangeMiddlePart()
            xErrorMsg += GetErrorMessage_Part_3(pActionKind)
        End If ' If IsInputTypeForNumbers

        Return xErrorMsg
    End Function

    Private Function GetErrorMessageOnlyMinus(ByVal pActionKind As eActionKind) As String
        Dim xErrorMsg As String
        Dim xMiddlePart As String

        xErrorMsg = ""
        ' No value line is shown, because a lone minus has no value. The closing sentence is
        ' always the automatic-adjustment one, since ValidateSetError replaces the minus with the
        ' clamped value right after showing this.
        If Me.IsInputTypeForNumbers Then
            xMiddlePart = "A minus sign was entered on its own." & vbNewLine + GetErrorMessageRangeMiddlePart()
            xErrorMsg = GetErrorMessage(eValueToDisplay.None, "", eActionKind.Corrected, xMiddlePart)
        End If ' If Me.IsInputTypeForNumbers

        Return xErrorMsg
    End Function

    Private Function GetErrorMessageMinusNotAllowed(ByVal pValueKind As eValueToDisplay, ByVal pCurrentValue As String, _
                                                    ByVal pActionKind As eActionKind) As String
        Dim xErrorMsg As String
        Dim xValueKind As eValueToDisplay

        xErrorMsg = ""
        If Me.IsInputTypeForNumbers Then
            xValueKind = pValueKind

            ' When the candidate is only "-" the value line is dropped. The range sentence comes
            ' first and the "not allowed" sentence second.
            If pCurrentValue = "-" Then
                xValueKind = eValueToDisplay.None
            End If

            xErrorMsg = GetErrorMessage(xValueKind, pCurrentValue, pActionKind, GetErrorMessageRangeMiddlePart() + vbNewLine & "Negative numbers are not allowed.")
        End If ' If Me.IsInputTypeForNumbers

        Return xErrorMsg
    End Function

    Private Function GetErrorMessageDecimalsMiddlePart() As String
        Dim xErrorMsg As String

        xErrorMsg = ""
        ' Zero places explains that the decimal point is refused, 1 place uses the singular, and
        ' larger counts use the plural with the number filled in. A negative count yields an empty
        ' middle part.
        If Me.DecimalPlacesEffective = 0 Then
            xErrorMsg += "Integer required, so decimal point can’t be entered."
        ElseIf Me.DecimalPlacesEffective = 1 Then
            xErrorMsg += "Numbers can only be entered to 1 decimal place."
        ElseIf Me.DecimalPlacesEffective > 0 Then
            xErrorMsg += String.Format("Numbers can only be entered to {0} decimal places.", Me.DecimalPlacesEffective)
        End If

        Return xErrorMsg
    End Function

    Private Function GetErrorMessageDecimals(ByVal pValueKind As eValueToDisplay, ByVal pCurrentValue As String, _
                                                    ByVal pActionKind As eActionKind) As String
        Dim xErrorMsg As String

        xErrorMsg = ""
        If Me.IsInputTypeForNumbers Then
            xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, GetErrorMessageDecimalsMiddlePart())
        End If ' If Me.IsInputTypeForNumbers

        Return xErrorMsg
    End Function

    Private Function GetErrorMessageDecimalsRange(ByVal pValueKind As eValueToDisplay, ByVal pCurrentValue As String, _
                                                    ByVal pActionKind As eActionKind) As String
        Dim xErrorMsg As String
        Dim xMiddlePart As String

        xErrorMsg = ""
        If Me.IsInputTypeForNumbers Then
            xMiddlePart = GetErrorMessageDecimalsMiddlePart() + vbNewLine + GetErrorMessageRangeMiddlePart()
            xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, xMiddlePart)
        End If ' If Me.IsInputTypeForNumbers

        Return xErrorMsg
    End Function

    Private Function GetErrorMessageThousandsSeperator(ByVal pValueKind As eValueToDisplay, ByVal pCurrentValue As String, _
                                                       ByVal pActionKind As eActionKind) As String
        Dim xErrorMsg As String

        xErrorMsg = ""
        If Me.IsInputTypeForNumbers Then
            xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, "Thousands separators are not allowed and are replaced by decimal point.")
        End If ' If Me.IsInputTypeForNumbers

        Return xErrorMsg
    End Function

    Private Function GetErrorMessageInvalidCharacters(ByVal pValueKind As eValueToDisplay, ByVal pCurrentValue As String, _
                                                      ByVal pActionKind As eActionKind) As String
        Dim xErrorMsg As String

        xErrorMsg = ""
        ' Numeric types name the allowed characters for their type. Text types get the generic
        ' sentence only, and an input type not listed here yields an empty message.
        If Me.IsInputTypeForNumbers Then
            Select Case Me.InputTypeEffective

                Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Integer_Numeric
                    xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, "Intended value contains invalid characters." & vbNewLine & _
                                                                                        "Allowed characters are the digits 0-9.")

                Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Negative_Integer_Numeric
                    xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, "Intended value contains invalid characters." & vbNewLine & _
                                                                                        "Allowed characters are the digits 0-9 and minus.")

                Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Negative_Numeric
                    xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, "Intended value contains invalid characters." & vbNewLine & _
                                                                                        "Allowed characters are the digits 0-9, decimal point, thousands seperators and minus.")

                Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
                    xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, "Intended value contains invalid characters." & vbNewLine & _
                                                                                        "Allowed characters are the digits 0-9, decimal point and thousands seperators.")
            End Select
        Else
            Select Case Me.InputTypeEffective

                Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
                    xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, "Intended value contains invalid characters.")

                Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Character
                    xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, "Intended value contains invalid characters.")

                Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Character_Numeric
                    xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, "Intended value contains invalid characters.")

                Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.UserDefined
                    xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, "Intended value contains invalid characters.")
            End Select
        End If ' If Me.IsInputTypeForNumbers

        Return xErrorMsg
    End Function

    Private Function GetErrorMessageInvalidCharactersReplacedTextOnly(ByVal pValueKind As eValueToDisplay, ByVal pCurrentValue As String, _
                                                                      ByVal pActionKind As eActionKind) As String
        Dim xErrorMsg As String

        xErrorMsg = ""
        ' Only text types with the Replaced action produce a message; Handle_Keypress appends it
        ' when auto-correction changed typed characters.
        If Not (Me.IsInputTypeForNumbers) Then
            If pActionKind = eActionKind.Replaced Then
                xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, "Intended value contains invalid characters.")
            End If
        End If ' If Me.IsInputTypeForNumbers

        Return xErrorMsg

    End Function

    Private Function GetErrorMessageDecimalSeperatorOnlyOnce(ByVal pValueKind As eValueToDisplay, ByVal pCurrentValue As String, _
                                                                   ByVal pActionKind As eActionKind) As String
        Dim xErrorMsg As String

        xErrorMsg = ""
        If Me.IsInputTypeForNumbers Then
            xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, _
                                        "Invalid characters were replaced during entering.")
        End If ' If Me.IsInputTypeForNumbers

        Return xErrorMsg
    End Function

    Private Function GetErrorMessageNoDecimals(ByVal pValueKind As eValueToDisplay, ByVal pCurrentValue As String, _
                                                                 ByVal pActionKind As eActionKind) As String
        Dim xErrorMsg As String

        xErrorMsg = ""
        If Me.IsInputTypeForNumbers Then
            xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, _
                                        "Integer required, so decimal point can’t be entered.")
        End If ' If Me.IsInputTypeForNumbers

        Return xErrorMsg
    End Function

    Private Function GetErrorMessageOnlyOneMinus(ByVal pValueKind As eValueToDisplay, ByVal pCurrentValue As String, _
                                                 ByVal pActionKind As eActionKind) As String
        Dim xErrorMsg As String

        xErrorMsg = ""
        If Me.IsInputTypeForNumbers Then
            xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, "Only one minus sign can be used in a negative number.")
        End If ' If Me.IsInputTypeForNumbers

        Return xErrorMsg
    End Function

    Private Function GetErrorMessageMinusOnlyAtBegin(ByVal pValueKind As eValueToDisplay, ByVal pCurrentValue As String, _
                                                     ByVal pActionKind As eActionKind) As String
        Dim xErrorMsg As String

        xErrorMsg = ""
        If Me.IsInputTypeForNumbers Then
            xErrorMsg = GetErrorMessage(pValueKind, pCurrentValue, pActionKind, "A minus sign can only be used at the beginning of a negative number.")
        End If ' If Me.IsInputTypeForNumbers

        Return xErrorMsg
    End Function

    Public Sub SetMessage(ByVal pMessageKind As gGlobalValueCntrlM.egGlobalMessageKind, ByVal pMessage As String) Implements gGlobalValueCntrlContainedCntrlInterface.SetMessage
        Dim xMsg As String


        ' Clearing first removes any message on the other provider, so at most one icon shows at a
        ' time.
        ClearMessage()

        _message = pMessage
        _messageKind = pMessageKind

        ' With icons off, the message and kind are stored but nothing is shown.
        If ValidationIcons = True Then
            xMsg = ""
            ' An empty message leaves xMsg empty, and SetError with an empty string hides the
            ' icon. Example with the value name "Amount": the tooltip reads "Amount:", a line
            ' break, then the message.
            If _message <> "" Then
                If ValueName <> "" AndAlso IncludeValueName = True Then
                    xMsg = xMsg & ValueName & ":" & vbNewLine
                End If
                xMsg = xMsg + pMessage
            End If


            ' Kinds other than Error and Warning are stored but not displayed.
            Select Case _messageKind
                Case gGlobalValueCntrlM.egGlobalMessageKind.Error
                    If _errProviderError IsNot Nothing Then
                        _errProviderError.SetError(Me, xMsg)
                    End If
                Case gGlobalValueCntrlM.egGlobalMessageKind.Warning
                    If _errProviderWarning IsNot Nothing Then
                        _errProviderWarning.SetError(Me, xMsg)
                    End If
            End Select
        End If

    End Sub

    Public Sub ClearMessage() Implements gGlobalValueCntrlContainedCntrlInterface.ClearMessage

        ' Resets the stored kind to Cleared and empties both providers, which hides both icons.
        _message = ""
        _messageKind = gGlobalValueCntrlM.egGlobalMessageKind.Cleared

        If _errProviderError IsNot Nothing Then
            _errProviderError.SetError(Me, "")
        End If
        If _errProviderWarning IsNot Nothing Then
            _errProviderWarning.SetError(Me, "")
        End If
    End Sub
#End Region

#Region "KeyEvent Handler"

    ''' <summary>
    ''' Handle the keypress.
    ''' </summary>
    ''' <param name="pKeyChar">The keycode of the pressed key.</param>
    ''' <param name="pHandled">Output whether the key press shall be handled or not.</param>
    ''' <remarks></remarks>
    Private Sub Handle_Keypress(ByVal pKeyChar As Char, ByRef pHandled As Boolean, ByRef pClipboardTextLen As Int32)
        ' Simulates the key on a copy of the text and runs the checks in a fixed order: read-only,
        ' Enter and shortcuts, building the candidate, the include set, the exclude set, decimal
        ' separators, minus, then range and decimal places, each skipped once an earlier one has
        ' cancelled. The outcome is to refuse the key, write a corrected text directly, or let the
        ' base control insert it; pHandled reports this to the caller.
        Dim xImaginaryKeyText As String
        ' The Imaginary variables hold text with the raw insert, which messages quote, and the
        ' Corrected variables hold text after separator replacement and auto-correction, which is
        ' checked and written.
        Dim xCorrectedImaginaryKeyText As String
        Dim xImaginaryString As String
        Dim xImaginaryStringPart3 As String
        Dim xCorrectedImaginaryString As String
        Dim xCorrectedImaginaryStringPart1 As String
        Dim xCorrectedImaginaryStringPart3 As String
        Dim xSelText As String
        Dim xSelStart As Int32
        Dim xSelLen As Int32
        Dim xRangeCorrectionMsg As String
        Dim xMessageKind As gGlobalValueCntrlM.egGlobalMessageKind


        Dim xCancelCharTyped As Boolean = False
        Dim xDoAutoCorrection As Boolean
        Dim xSeperatorTyped As Boolean
        Dim xAllowedCharsExists As Boolean
        Dim xTextAlreadyConverted As Boolean
        Dim xAutoCorrectingCharacters As Boolean
        Dim xAllowedCharacters As String
        Dim xExludedCharacters As String

        ' Upper-casing happens before any check, so the character-set tests see the letter that
        ' will actually be inserted.
        xImaginaryKeyText = pKeyChar.ToString

        ' Replace Char with UpperCaseChar. AutoCorrectLetter_...follow later and use this UpperCaseChar
        xCorrectedImaginaryKeyText = pKeyChar.ToString
        If ConvertLettersToUpperCase = True And Char.IsLetter(pKeyChar) Then
            xImaginaryKeyText = Char.ToUpper(pKeyChar).ToString   ' Reqired for the check if keychar is in charset
            xCorrectedImaginaryKeyText = Char.ToUpper(pKeyChar).ToString
        End If

        xImaginaryString = Me.Text
        xCorrectedImaginaryStringPart1 = ""
        xCorrectedImaginaryStringPart3 = ""
        xCorrectedImaginaryString = ""
        xImaginaryStringPart3 = ""
        xSelText = ""
        xSelStart = Me.SelectionStart
        xSelLen = Me.SelectionLength
        xRangeCorrectionMsg = ""
        ' Every message raised while typing is a warning.
        xMessageKind = gGlobalValueCntrlM.egGlobalMessageKind.Warning

        Dim xThousandsSeperatorEntered As Boolean = False

        ' True when the typed key is the culture's thousands separator.
        xSeperatorTyped = (pKeyChar = _thousandsSeperator)
        xDoAutoCorrection = Me.AutoCorrectEnabledEffective

        xTextAlreadyConverted = False
        xAutoCorrectingCharacters = False

        ' Both sets are read once per key, so the global switch cannot change them halfway through
        ' one check.
        xAllowedCharacters = Me.InputCharSetExpandedEffective()
        xExludedCharacters = Me.InputCharSetExcludeEffective()

        pClipboardTextLen = 0 ' Init and used as output variable.

        ' Reset on each key so that a refusal on the previous key does not decide the messages for
        ' this one.
        _rangeCorrectionDone = False
        ' A read-only or disabled box lets only CTRL+C through; everything else is cancelled
        ' before any text is built.
        If Not Me.IsEditable And Not (pKeyChar = _ctrl_c_copy) Then
            ' only value CTRL-C is allowed if the textbox is a readonly textbox.
            xCancelCharTyped = True
        End If ' If Not Me.IsEditable And Not (pKeyChar = _ctrl_c_copy)

        ' Enter Pressed, only allowed in multiline textboxes where AcceptsReturn = true.
        If pKeyChar = _enter Then
            ' Enter is refused unless the box is multiline and accepts returns.
            If Not (Me.Multiline) Then
                xCancelCharTyped = True
            ElseIf Me.AcceptsReturn = False Then
                xCancelCharTyped = True
            End If ' if Not (Me.Multiline)

            If (xCancelCharTyped = False) Then
                RaiseEvent EnterPressed()
            End If ' If (xCancelCharTyped = False) 
        End If ' If pKeyChar = vbEnter

        ' Window-Shortcut-Keys CTRL + C, CTRL + X oder CTRL + V abfangen
        If xCancelCharTyped = False Then
            If pKeyChar.Equals(_ctrl_c_cut) Then  ' CTRL + X
                ' Mid is 1-based, hence the +1. Example: SelectionStart 2 and SelectionLength 3 on
                ' "abcdefg" give "cde".
                xSelText = Mid(Me.Text, xSelStart + 1, xSelLen)
            ElseIf pKeyChar.Equals(_ctrl_c_copy) Then ' CTRL + C
                xSelText = Mid(Me.Text, xSelStart + 1, xSelLen)
            ElseIf pKeyChar.Equals(_ctrl_v_paste) Then
                ' A clipboard that cannot be read, or holds no text, gives an empty paste rather
                ' than an exception.
                Try
                    Dim ClipData As IDataObject = Clipboard.GetDataObject
                    If ClipData.GetDataPresent(DataFormats.Text) Then
                        xSelText = CStr(ClipData.GetData(DataFormats.Text))

                        pClipboardTextLen = xSelText.Length
                    Else
                        xSelText = ""
                    End If
                Catch Ex As Exception
                    xSelText = ""
                End Try
            ElseIf pKeyChar.Equals(_ctrl_z_undo) Then
                ' The undo is done here and the key is cancelled, so it goes no further. Without
                ' anything to undo, the key continues as an ordinary character.
                If Me.CanUndo() Then
                    Me.Undo()
                    ClearMessage()
                    xCorrectedImaginaryString = Me.Text
                    xCancelCharTyped = True

                End If
            End If ' If pKeyChar.Equals(_ctrl_c_cut)
        End If ' If pCancelCharTyped = False

        If xCancelCharTyped = False Then
            ' For cut and copy this puts the selection on the clipboard; for paste it writes the
            ' clipboard text back. Clipboard errors are ignored.
            If xSelText <> "" Then
                Try
                    Clipboard.SetDataObject(xSelText, True)
                Catch ex As Exception

                End Try

            End If ' If xSelText <> "".

            ' Handle CTRL Key Combinations.
            If (pKeyChar.Equals(_ctrl_v_paste)) Then
                ' Decides what gets inserted. A paste inserts the clipboard text, Backspace and
                ' cut insert nothing and only remove, and any other key inserts its character,
                ' upper-cased if requested.
                xImaginaryKeyText = xSelText
            ElseIf (pKeyChar.Equals(_backSpace) = False And pKeyChar.Equals(_ctrl_c_cut) = False) Then
                If ConvertLettersToUpperCase = True And Char.IsLetter(pKeyChar) Then
                    xImaginaryKeyText = Char.ToUpper(pKeyChar).ToString
                Else
                    xImaginaryKeyText = pKeyChar.ToString
                End If
            Else
                xImaginaryKeyText = ""
            End If

            If IsInputTypeForNumbers Then
                ' Check, if Thousands separator was entered by the user. If yes, replace it against decimal sign and continue.


                If CountStringInString(_thousandsSeperator, xImaginaryKeyText) > 0 Then
                    ' Thousands separator was not entered by user, but the paste of text includes thousands separators.
                    xCorrectedImaginaryKeyText = xImaginaryKeyText.Replace(_thousandsSeperator, _decimalSeperator)
                    xThousandsSeperatorEntered = True
                Else
                    xCorrectedImaginaryKeyText = xImaginaryKeyText.ToString
                End If ' If pKeyChar = _thousandsSeperator

                ' A typed thousands separator is treated as the decimal separator. xSeperatorTyped
                ' makes the control write the text itself later, because the base control would
                ' insert the original character.
                If pKeyChar = _thousandsSeperator Then
                    xThousandsSeperatorEntered = True
                    xSeperatorTyped = True
                    pKeyChar = _decimalSeperator
                End If ' If pKeyChar = _thousandsSeperator


            Else
                If xDoAutoCorrection = True Then
                    ' Text mode auto-corrects the inserted text. xAutoCorrectingCharacters comes
                    ' back True when something was replaced, which later forces a direct write and
                    ' a message.
                    xCorrectedImaginaryKeyText = _AutoCorrectC.DoAutoCorrection_Simple(xImaginaryKeyText, xAutoCorrectingCharacters)
                Else
                    xCorrectedImaginaryKeyText = xImaginaryKeyText.ToString
                End If ' If xDoAutoCorrection = True

                ' Set to the corrected length so that a paste places the caret after the corrected
                ' text, which can differ from the clipboard text.
                pClipboardTextLen = xCorrectedImaginaryKeyText.Length
            End If ' If Me.IsInputTypeForNumbers

            ' Without a selection the insert goes at the caret. Example: "12" with the caret at 2
            ' and "3" typed gives "123"; the caret at 0 gives "312".
            If xSelLen = 0 Then
                xCorrectedImaginaryStringPart1 = Mid(xImaginaryString, 1, xSelStart)
                xCorrectedImaginaryStringPart3 = Mid(xImaginaryString, xSelStart + 1, xImaginaryString.Length - xSelStart)
                If pKeyChar.Equals(_backSpace) = False Then
                    xImaginaryStringPart3 = xCorrectedImaginaryStringPart1 + xImaginaryKeyText + xCorrectedImaginaryStringPart3
                    xCorrectedImaginaryString = xCorrectedImaginaryStringPart1 + xCorrectedImaginaryKeyText + xCorrectedImaginaryStringPart3
                Else
                    ' Backspace drops the last character before the caret. Example: "123" with the
                    ' caret at 3 gives "12". With one character or none before the caret that part
                    ' becomes empty, so "5" with the caret at 1 gives "" and with the caret at 0
                    ' stays "5".
                    If Len(xCorrectedImaginaryStringPart1) > 1 Then
                        xImaginaryStringPart3 = Mid(xCorrectedImaginaryStringPart1, 1, xCorrectedImaginaryStringPart1.Length - 1) + xImaginaryKeyText + xCorrectedImaginaryStringPart3
                        xCorrectedImaginaryString = Mid(xCorrectedImaginaryStringPart1, 1, xCorrectedImaginaryStringPart1.Length - 1) + xCorrectedImaginaryKeyText + xCorrectedImaginaryStringPart3
                    Else
                        xImaginaryStringPart3 = xImaginaryKeyText + xCorrectedImaginaryStringPart3
                        xCorrectedImaginaryString = xCorrectedImaginaryKeyText + xCorrectedImaginaryStringPart3
                    End If ' If Len(xS1) > 1
                End If
            Else
                ' With a selection the insert replaces it. Example: "1234" with SelectionStart 1,
                ' SelectionLength 2 and "9" typed gives "194". Backspace and cut insert nothing
                ' here, so they just remove the selection.
                xCorrectedImaginaryStringPart1 = Mid(xImaginaryString, 1, xSelStart)
                xCorrectedImaginaryStringPart3 = Mid(xImaginaryString, xSelStart + xSelLen + 1)
                xImaginaryStringPart3 = xCorrectedImaginaryStringPart1 + xImaginaryKeyText + xCorrectedImaginaryStringPart3
                xCorrectedImaginaryString = xCorrectedImaginaryStringPart1 + xCorrectedImaginaryKeyText + xCorrectedImaginaryStringPart3
            End If ' If xSelLen = 0
        End If ' If Not pCancelCharTyped 

        ' Character Set Check
        If xCancelCharTyped = False Then
            xAllowedCharsExists = False
            ' The Any type skips the include check completely.
            If Me.InputTypeEffective <> gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any Then
                ' True here means at least one character of the candidate is outside the allowed
                ' set.
                xAllowedCharsExists = Not (AllCharsInStringExistInOtherString(xCorrectedImaginaryString, xAllowedCharacters))
            End If
            If xAllowedCharsExists = True Then
                ' Numeric types refuse the whole key. Text types keep the key but strip the
                ' characters that are not allowed, and the text is then written directly.
                If IsInputTypeForNumbers Then
                    xCancelCharTyped = True
                Else
                    xTextAlreadyConverted = True

                    Dim xStringBuilder As StringBuilder = New StringBuilder

                    Dim xCharA As String
                    Dim xI As Int32
                    ' Example: with letters and digits allowed, pasting "ab#1" into an empty box
                    ' leaves "ab1".
                    For xI = 0 To xCorrectedImaginaryString.Length - 1
                        ' For every character of the entered string, check if it is in allowed characters
                        xCharA = xCorrectedImaginaryString(xI)
                        If Me.InputTypeEffective <> gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any Then
                            If xAllowedCharacters.IndexOfAny(xCharA) <> -1 Then
                                ' Character is allowed, add it
                                xStringBuilder.Append(xCharA)
                            End If
                        Else
                            ' Character set setting: any character.
                            ' Thefore take over all entered characters.
                            xStringBuilder.Append(xCharA)
                        End If ' If Me.InputType <> gGlobalValidatedTextBoxM.eValidatedTextBoxInputType.Any 
                    Next xI
                    xCorrectedImaginaryString = xStringBuilder.ToString
                    xStringBuilder = Nothing
                End If ' If Me.IsInputTypeForNumbers
                ' The message quotes the raw candidate so the user sees what was entered. The
                ' separator flags are reset so a thousands-separator message does not replace this
                ' one and the caret logic treats the edit as a stripped text.
                xRangeCorrectionMsg = GetErrorMessageInvalidCharacters(eValueToDisplay.Intended, xImaginaryStringPart3, eActionKind.Prohibited)

                xThousandsSeperatorEntered = False
                xSeperatorTyped = False
            End If ' If xAllowedCharsExists = True
        End If ' If pCancelCharTyped = False



        'Check for excluded chars...
        'Exclude charset Check
        If xCancelCharTyped = False Then
            xAllowedCharsExists = False

            'Check, if another character exists that exist in the exluded characters.
            xAllowedCharsExists = Not (NoCharInStringExistInOtherString(xCorrectedImaginaryString, xExludedCharacters))

            If xAllowedCharsExists = True Then

                ' Same split as the include check: numeric types refuse the key, and text types
                ' strip the excluded characters.
                If IsInputTypeForNumbers Then
                    xCancelCharTyped = True
                Else
                    xTextAlreadyConverted = True

                    Dim xStringBuilder As StringBuilder = New StringBuilder

                    Dim xCharA As String
                    Dim xI As Int32
                    For xI = 0 To xCorrectedImaginaryString.Length - 1
                        ' For every character of the entered string, check if it is not in excluded characters
                        xCharA = xCorrectedImaginaryString(xI)
                        ' With the exclude type None every character is kept, even when the
                        ' exclude set itself is not empty.
                        If Me.InputTypeExcludeEffective() <> gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None Then
                            If xExludedCharacters.IndexOfAny(xCharA) = -1 Then
                                ' Character is allowed, add it
                                xStringBuilder.Append(xCharA)
                            End If
                        Else
                            ' Character set setting: any character.
                            ' Thefore take over all entered characters.
                            xStringBuilder.Append(xCharA)
                        End If ' If Me.InputTypeExcludeEffective() <> None
                    Next xI
                    xCorrectedImaginaryString = xStringBuilder.ToString
                    xStringBuilder = Nothing
                End If ' If Me.IsInputTypeForNumbers
                xRangeCorrectionMsg = GetErrorMessageInvalidCharacters(eValueToDisplay.Intended, xImaginaryStringPart3, eActionKind.Prohibited)

                xThousandsSeperatorEntered = False
                xSeperatorTyped = False
            End If ' If xAllowedCharsExists = True
        End If ' If pCancelCharTyped = False
        ' End of Character Set Check

        ' Decimals Check
        If xCancelCharTyped = False Then

            If IsInputTypeForNumbers Then

                ' The message is set first, so later decimal and minus messages are appended to
                ' it.
                If xThousandsSeperatorEntered = True Then
                    xRangeCorrectionMsg = GetErrorMessageThousandsSeperator(eValueToDisplay.Intended, xImaginaryStringPart3, eActionKind.Corrected)
                End If

                Dim xDecimalSeperatorAmountFailure As Boolean
                Dim xFractionPlacesFailure As Boolean
                ' Counts decimal separators in the candidate. Example: with 2 places, "1.2.3" has
                ' two and is refused; with 0 places, "1.5" has one and is refused.
                xDecimalSeperatorAmountFailure = (Me.DecimalPlacesEffective > 0) _
                                       And (CountStringInString(_decimalSeperator, xCorrectedImaginaryString) > 1)

                xFractionPlacesFailure = (Me.DecimalPlacesEffective = 0) _
                                            And (CountStringInString(_decimalSeperator, xCorrectedImaginaryString) > 0)

                If xDecimalSeperatorAmountFailure Or xFractionPlacesFailure Then
                    xCancelCharTyped = True

                    ' Decimal or no decimals problem.
                    If xDecimalSeperatorAmountFailure = True Then
                        If xRangeCorrectionMsg <> "" Then
                            xRangeCorrectionMsg = xRangeCorrectionMsg + vbNewLine
                        End If
                        xRangeCorrectionMsg = xRangeCorrectionMsg + GetErrorMessageDecimalSeperatorOnlyOnce(eValueToDisplay.Intended, xCorrectedImaginaryString, eActionKind.Prohibited)
                    End If ' If xDecimalSeperatorAmountFailure = True Then

                    If xFractionPlacesFailure = True Then
                        If xRangeCorrectionMsg <> "" Then
                            xRangeCorrectionMsg = xRangeCorrectionMsg + vbNewLine
                        End If
                        xRangeCorrectionMsg = xRangeCorrectionMsg + GetErrorMessageNoDecimals(eValueToDisplay.Intended, xCorrectedImaginaryString, eActionKind.Prohibited)
                    End If ' If xFractionPlacesFailure = True Then

                End If ' If xDecimalCountFailure Then

                ' End of _fractionplaces check
            ElseIf xAutoCorrectingCharacters = True Then
                ' In text mode, replacements made by auto-correction add a "replaced" message.
                xRangeCorrectionMsg = xRangeCorrectionMsg + GetErrorMessageInvalidCharactersReplacedTextOnly(eValueToDisplay.Intended, xImaginaryStringPart3, eActionKind.Replaced)
            End If ' If IsInputTypeForNumbers

        End If ' If pCancelCharTyped = False 

        ' Minus sign check
        If xCancelCharTyped = False Then
            If IsInputTypeForNumbers Then
                ' Tests CheckMinMax itself, not CheckMinMaxEffective, so these minus rules apply
                ' even when both bounds are 0.
                If Me.CheckMinMax = True Then

                    If (Me.Minimum < 0) Then
                        ' With a negative minimum, at most one minus is allowed. Example: typing
                        ' "-" into "-5" at position 0 gives "--5", which is refused.
                        If CountStringInString(_minus, xCorrectedImaginaryString) > 1 Then
                            xCancelCharTyped = True
                            If xRangeCorrectionMsg <> "" Then
                                xRangeCorrectionMsg = xRangeCorrectionMsg + vbNewLine
                            End If
                            xRangeCorrectionMsg = xRangeCorrectionMsg + GetErrorMessageOnlyOneMinus(eValueToDisplay.Intended, xCorrectedImaginaryString, eActionKind.Prohibited)
                        End If
                        If xCancelCharTyped = False Then
                            ' A typed minus is only accepted at position 0 of the text.
                            If pKeyChar.Equals(_minus) And xSelStart <> 0 Then
                                xCancelCharTyped = True
                                If xRangeCorrectionMsg <> "" Then
                                    xRangeCorrectionMsg = xRangeCorrectionMsg + vbNewLine
                                End If
                                xRangeCorrectionMsg = xRangeCorrectionMsg + GetErrorMessageMinusOnlyAtBegin(eValueToDisplay.Intended, xCorrectedImaginaryString, eActionKind.Prohibited)
                            End If
                        End If
                        If xCancelCharTyped = False Then
                            ' xSelText holds the clipboard text on paste, so a paste that contains
                            ' a minus and is not placed at position 0 is refused without a
                            ' message. A cut is exempt.
                            If (xSelText.IndexOf("-"c) <> -1 And xSelStart <> 0 And (pKeyChar.Equals(_ctrl_c_cut) = False)) Then
                                xCancelCharTyped = True
                                xRangeCorrectionMsg = ""
                            End If
                        End If
                    Else 'Minimum is positive
                        ' With a minimum of zero or above, typing a minus is refused. A pasted
                        ' minus is not tested here and is left to the range check and to Leave.
                        If pKeyChar.Equals(_minus) Then

                            xCancelCharTyped = True
                            If xRangeCorrectionMsg <> "" Then
                                xRangeCorrectionMsg = xRangeCorrectionMsg + vbNewLine
                            End If
                            xRangeCorrectionMsg = xRangeCorrectionMsg + GetErrorMessageMinusNotAllowed(eValueToDisplay.None, xCorrectedImaginaryString, eActionKind.Prohibited)
                        End If
                    End If
                End If
            End If
        End If ' If xCancel=false

        ' Convert enter value to target value if necessary (In range this not inserting a zero at index 0 + Set min and max if entered value is bigger than min or bigger than max)
        If xCancelCharTyped = False Then
            If IsInputTypeForNumbers Then
                If Me.CheckMinMax = True Then

                    ' The range check during typing is skipped for Backspace and when Maximum is
                    ' 0. Example: Maximum 100, "99" with "9" typed gives 999, which is refused and
                    ' marked as a range correction.
                    If (_maximum <> 0 And pKeyChar.Equals(_backSpace) = False) Then
                        'Only one of the 4 MAybe situations
                        'Maximum => 0 Minimum <0
                        'Minimum => 0 Maximum <0

                        Dim xSafeDecimalParseMaxMin As Decimal

                        xSafeDecimalParseMaxMin = SafeDecimalParse(xCorrectedImaginaryString)

                        If _maximum >= 0 And xSafeDecimalParseMaxMin > Maximum Then
                            xCancelCharTyped = True
                            _rangeCorrectionDone = True
                        End If

                        ' The minimum is only enforced while typing when it is zero or below.
                        ' Example: with Minimum 10, typing "5" on the way to "50" is accepted, and
                        ' Leave clamps the value if it stays below the minimum.
                        If _minimum <= 0 And xSafeDecimalParseMaxMin < Minimum Then
                            xCancelCharTyped = True
                            _rangeCorrectionDone = True
                        End If

                    End If
                End If

                Dim xSeperatorPos As Int32
                ' InStr is 1-based, so the digits after the separator are Len minus its position.
                ' Example: "1.234" has the separator at 2, and 5 - 2 = 3 exceeds 2 places, so the
                ' key is refused.
                xSeperatorPos = InStr(1, xCorrectedImaginaryString, _decimalSeperator)
                If xSeperatorPos > 0 Then
                    If Len(xCorrectedImaginaryString) - xSeperatorPos > Me.DecimalPlacesEffective Then
                        xCancelCharTyped = True
                        ' When the range was also exceeded, the decimals and range texts are
                        ' combined into one message.
                        If _rangeCorrectionDone = True Then
                            If xRangeCorrectionMsg <> "" Then
                                xRangeCorrectionMsg = xRangeCorrectionMsg + vbNewLine
                            End If
                            xRangeCorrectionMsg = xRangeCorrectionMsg + GetErrorMessageDecimalsRange(eValueToDisplay.Intended, xCorrectedImaginaryString, eActionKind.Prohibited)
                        Else
                            If xRangeCorrectionMsg <> "" Then
                                xRangeCorrectionMsg = xRangeCorrectionMsg + vbNewLine
                            End If
                            xRangeCorrectionMsg = xRangeCorrectionMsg + GetErrorMessageDecimals(eValueToDisplay.Intended, xCorrectedImaginaryString, eActionKind.Prohibited)
                        End If
                    Else
                        If _rangeCorrectionDone = True Then
                            If xRangeCorrectionMsg <> "" Then
                                xRangeCorrectionMsg = xRangeCorrectionMsg + vbNewLine
                            End If
                            xRangeCorrectionMsg = xRangeCorrectionMsg + GetErrorMessageRange(eValueToDisplay.Intended, xCorrectedImaginaryString, eActionKind.Prohibited)
                        End If
                    End If
                Else
                    ' No separator in the text: only a range refusal adds a message.
                    If _rangeCorrectionDone = True Then
                        If xRangeCorrectionMsg <> "" Then
                            xRangeCorrectionMsg = xRangeCorrectionMsg + vbNewLine
                        End If
                        xRangeCorrectionMsg = xRangeCorrectionMsg + GetErrorMessageRange(eValueToDisplay.Intended, xCorrectedImaginaryString, eActionKind.Prohibited)
                    End If
                End If


            End If
        End If ' If xCancel = false
        ' End of convert enter to target

        If xCancelCharTyped Then
            ' A refused key leaves the text unchanged. pClipboardTextLen becomes 0 so a paste from
            ' the context menu does not move the caret.
            xCorrectedImaginaryString = xImaginaryString
            pClipboardTextLen = 0
        End If

        If xCancelCharTyped = False Then
            If IsInputTypeForNumbers Then
                ' An accepted numeric key clears any message unless thousands separators were
                ' replaced. In text mode, replacement and stripping messages are kept.
                If xThousandsSeperatorEntered = False Then
                    xRangeCorrectionMsg = ""
                End If
            End If
            ' The control writes the text itself whenever the base insertion would give the wrong
            ' result: cut, paste, Backspace, a replaced separator, auto-correction, stripped
            ' characters, or upper-casing. MyBase.Text bypasses the overridden setter, so the text
            ' is not re-formatted in the middle of typing.
            If (pKeyChar.Equals(_ctrl_c_cut) Or pKeyChar.Equals(_ctrl_v_paste) Or xSeperatorTyped Or xAutoCorrectingCharacters Or xTextAlreadyConverted Or (ConvertLettersToUpperCase And Not (pKeyChar.Equals(_ctrl_c_copy) Or pKeyChar.Equals(_ctrl_z_undo))) Or (pKeyChar.Equals(_backSpace))) Then
                ' Prohibit change of contents through KeyPress. 
                MyBase.Text = xCorrectedImaginaryString

                If (pKeyChar.Equals(_ctrl_c_cut)) Then
                    Me.SelectionStart = xSelStart
                    Me.SelectionLength = 0
                ElseIf (pKeyChar.Equals(_backSpace)) Then
                    ' Backspace without a selection moves the caret back by one, never below 0.
                    ' With a selection the caret stays at the start of the removed range.
                    If xSelLen = 0 Then
                        ' Prevent from negative results being set.
                        Me.SelectionStart = Max(xSelStart - 1, 0)
                    Else
                        Me.SelectionStart = xSelStart
                    End If
                    Me.SelectionLength = 0
                ElseIf (pKeyChar.Equals(_ctrl_v_paste)) Then
                    ' A paste puts the caret after the inserted corrected text. Example: caret at
                    ' 2 and 3 characters inserted gives caret 5.
                    Me.SelectionStart = xSelStart + pClipboardTextLen
                    Me.SelectionLength = 0
                ElseIf (xSeperatorTyped = True) Then
                    ' A replaced separator is always one character, so the caret moves by one.
                    Me.SelectionStart = xSelStart + 1
                    Me.SelectionLength = 0
                ElseIf (xAutoCorrectingCharacters = True) Then
                    Me.SelectionStart = xSelStart + xCorrectedImaginaryKeyText.Length
                    Me.SelectionLength = 0
                Else
                    Me.SelectionStart = xSelStart + xCorrectedImaginaryKeyText.Length
                    Me.SelectionLength = 0
                End If

                ' Marks the key as handled so the base control does not insert it on top of the
                ' text just written.
                xCancelCharTyped = True
            End If
        End If ' If pCancelCharTyped = False

        '------------ Display Error/Warning ------------------------------------------------------------
        If xRangeCorrectionMsg.Length = 0 Then
            ' Each key ends by clearing or setting the message, so a message from the previous key
            ' never stays.
            ClearMessage()
        Else
            SetMessage(xMessageKind, xRangeCorrectionMsg)
        End If

        ' True suppresses the base insertion. It is set when the key was refused, when the text
        ' was written here, or when a separator or auto-correction replacement happened.
        pHandled = xCancelCharTyped Or xSeperatorTyped Or xAutoCorrectingCharacters
    End Sub
#End Region

#Region "Class Textbox"
    ''' <summary>
    ''' Every assignment to Text, including those from the designer, from Value and from
    ''' ValidateSetError, is normalised here. Only Handle_Keypress writes MyBase.Text directly.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            Dim lNewText As String
            Dim lNewValue As String = Value

            lNewText = ""

            If IsInputTypeForNumbers Then
                lNewText = GetNewTextForTextBoxForNumbers(lNewValue)
            Else
                lNewText = GetNewTextForTextBoxForTexts(lNewValue)
            End If

            MyBase.Text = lNewText
        End Set
    End Property

    Private Function GetNewTextForTextBoxForNumbers(ByVal pTextToUpdate As String) As String
        '-------------------------------------------------------------
        ' Purpose   : Make sure newly entered value will not go lower/higher 
        '             than minimum / maximum. Also round
        '-------------------------------------------------------------
        Dim lCorrectionNeeded As Boolean
        ' Empty or non-numeric text parses to 0 and is then clamped when the range is effective.
        ' Example: Minimum 1, Maximum 10, text "" without UseBlankForOptional becomes "1"; text
        ' "12.5" with 0 places becomes "10".
        Dim lNewText As String
        Dim lNewValue As String
        Dim lCorrectedValue As Decimal

        lNewValue = pTextToUpdate
        lNewText = ""

        lCorrectionNeeded = False
        lCorrectedValue = GetCorrectedValue(SafeDecimalParse(lNewValue), lCorrectionNeeded)

        ' With UseBlankForOptional, an empty text stays empty. If the box is also read-only and
        ' the special text is enabled, that text is shown instead.
        If UseBlankForOptional = False Then
            lNewText = GetFormattedValue(lCorrectedValue)
        Else
            If lNewValue <> "" Then
                lNewText = GetFormattedValue(lCorrectedValue)
            Else
                If Not Me.ReadOnly Then
                    lNewText = ""
                Else
                    If Not Me.UseBlankForOptionalSpecialTextReadonlyUsed Then
                        lNewText = ""
                    Else
                        lNewText = Me.UseBlankForOptionalSpecialTextReadonlyText
                    End If
                End If
            End If
        End If

        Return lNewText
    End Function

    Private Function GetNewTextForTextBoxForTexts(ByVal pTextToUpdate As String) As String
        Dim lNewText As String
        Dim lCorrectionNeeded As Boolean
        Dim lCharSetDefined As Boolean

        lNewText = ""
        lCorrectionNeeded = False
        ' Counts as restricted when either the include type is not Any or the exclude type is not
        ' None.
        lCharSetDefined = (Me.InputTypeEffective <> gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any) _
                                Or (Me.InputTypeExcludeEffective <> gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None)

        lNewText = pTextToUpdate
        ' Upper-casing comes first, so auto-correction works on the upper-case text.
        If ConvertLettersToUpperCase Then
            lNewText = ConvertLettersToUpperCaseInString(lNewText)
        End If

        ' Every effective setting is passed in, so the auto-correction object applies the same
        ' character rules on assignment that Handle_Keypress applies during typing.
        lNewText = _AutoCorrectC.DoAutoCorrection_Detailed(lNewText, lCorrectionNeeded, Me.AutoCorrectEnabledEffective, _
                                                           lCharSetDefined, Me.UseGlobalSettingsInputTypeCharSetAutoComplete, _
                                                           Me.InputTypeEffective, Me.InputCharSetEffective, Me.InputTypeExcludeEffective, Me.InputCharSetExcludeEffective)

        Return lNewText
    End Function

    ''' <summary>
    ''' For text types the getter returns 0 and the setter does nothing. The getter parses the text
    ''' as shown, so an empty or non-numeric text reads as 0.
    ''' </summary>
    Public Property Value() As Decimal
        Get
            ' Default in case of axception
            Value = 0

            If IsInputTypeForNumbers Then
                ' This solution is for VB 2005
                Dim tm As Decimal = SafeDecimalParse(Me.Text)

                ' Math.Round on the Decimal rounds midpoints away from zero, as the display format
                ' does. Example with 1 decimal place: text "1.237" reads as 1.2.
                Dim tr As Decimal = System.Math.Round(tm, Me.DecimalPlacesEffective, MidpointRounding.AwayFromZero)

                Value = CDec(tr)
            End If ' If IsInputTypeForNumbers Then
        End Get
        Set(ByVal Value As Decimal)
            ' The setter clamps when the range is effective and then assigns Text, whose setter
            ' clamps and formats again. Example: Minimum 0, Maximum 10, 2 places, Value = 12.345
            ' shows "10.00".
            If IsInputTypeForNumbers = True Then
                Dim lValue As Decimal

                lValue = Value

                If Me.CheckMinMaxEffective = True Then
                    If lValue < Me.Minimum Then
                        lValue = Me.Minimum
                    ElseIf lValue > Me.Maximum Then
                        lValue = Me.Maximum
                    End If
                End If

                ' Format uses the same format string as GetFormattedValue, so Value and typed text
                ' display alike.
                Me.Text = Format(lValue, GetFormatString())
            End If
        End Set
    End Property

#End Region

#Region "Minimum and Maximum Properties"

    ''' <summary>
    ''' Clamps only when the range is effective, testing the minimum first. Example: Minimum -5,
    ''' Maximum 5, value 7 gives 5 with pOutCorrectionDone True; value 3 stays 3 with False.
    ''' </summary>
    Private Function GetCorrectedValue(ByVal pValue As Decimal, ByRef pOutCorrectionDone As Boolean) As Decimal
        Dim lNewValue As Decimal

        lNewValue = pValue
        pOutCorrectionDone = False

        If Not IsValueInRange(lNewValue) Then
            If lNewValue < Minimum Then
                lNewValue = Minimum
                pOutCorrectionDone = True
            End If
            If lNewValue > Maximum Then
                lNewValue = Maximum
                pOutCorrectionDone = True
            End If
        End If

        Return lNewValue
    End Function

    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Minimum for entered numbers. Only checked during typing, when the Minimum is negative and property CheckMinMax is True.")> _
    Public Property Minimum() As Decimal
        Get
            Return _minimum
        End Get
        Set(ByVal value As Decimal)
            ' The setter stores the bound only. The new bound applies from the next key, Text
            ' assignment or Leave, and the text is not re-clamped now.
            _minimum = value
        End Set
    End Property


    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Maximum for entered numbers. Only checked during typing, when property CheckMinMax is True.")> _
    Public Property Maximum() As Decimal
        Get
            Return _maximum
        End Get
        Set(ByVal value As Decimal)
            _maximum = value
        End Set
    End Property


    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
    <System.ComponentModel.Description("Sets, whether minimum or maximum should be checked during typing.")> _
    Public Property CheckMinMax As Boolean
        Get
            Return _checkMinMax
        End Get
        Set(ByVal value As Boolean)
            _checkMinMax = value
        End Set
    End Property
#End Region

#Region "Property Valueo, DecimalPlaces"
    ''' <summary>
    ''' Number of decimal places
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("gGlobalValidatedTextBoxCntrl")> _
        <System.ComponentModel.Description("Number of decimal places")> _
        Public Property DecimalPlaces As Int32

        Get
            Return _decimalPlaces
        End Get
        Set(ByVal value As Int32)
            ' The field is set first so the Value round trip below formats with the new place
            ' count.
            _decimalPlaces = value

            'Update Text and D values.
            Dim xValue As Decimal
            ' Reading Value rounds with the new places and writing it re-formats the text.
            ' Example: text "1.25" with places changed from 2 to 1 reads 1.3, rounding away from
            ' zero, and shows "1.3".
            xValue = Me.Value
            Me.Value = xValue
        End Set
    End Property

    Private ReadOnly Property DecimalPlacesEffective As Int32
        Get
            Dim xDecimalPlacesEffective As Int32

            xDecimalPlacesEffective = 0
            ' Integer types force 0 places, and any type not listed, including every text type,
            ' also gets 0.
            Select Case InputTypeEffective
                Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Integer_Numeric
                    xDecimalPlacesEffective = 0
                Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Negative_Integer_Numeric
                    xDecimalPlacesEffective = 0
                Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Negative_Numeric
                    xDecimalPlacesEffective = _decimalPlaces
                Case gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Numeric
                    xDecimalPlacesEffective = _decimalPlaces
            End Select

            Return xDecimalPlacesEffective
        End Get
    End Property
#End Region

#Region "Function ValidateRange"
    ''' <summary>
    ''' Checks, whether control value is in min/max range, if CheckMinMax = True
    ''' </summary>
    ''' <returns>The value for OutMsg, if control value is not in min/max range. Else empty string.</returns>
    ''' <remarks></remarks>
    Public Function ValidateRange(ByRef pOutMsg As String) As Boolean
        ' Text types always return True with an empty message. For numbers the text is parsed, so
        ' empty or non-numeric text is tested as 0. Example: Minimum 0, Maximum 100, text "150"
        ' gives False with "Entered value: 150" and the range sentence, and no closing sentence
        ' because the action is None.
        Dim xValidatedRangeOK As Boolean = True
        Dim xValueString As String
        Dim xValueDecimal As Decimal

        If IsInputTypeForNumbers Then
            xValueString = Me.Text
            xValueDecimal = SafeDecimalParse(xValueString)

            pOutMsg = ""
            xValidatedRangeOK = Me.IsValueInRange(xValueDecimal)
            If xValidatedRangeOK = False Then
                ' Some value was entered && the value is out of range.
                pOutMsg = GetErrorMessageRange(eValueToDisplay.Entered, xValueDecimal.ToString, eActionKind.None)
            End If
        Else
            pOutMsg = ""
        End If ' If IsInputTypeForNumbers Then

        ValidateRange = xValidatedRangeOK
    End Function
#End Region

    Private Sub ValidateSetError(ByVal pActionKind As eActionKind, ByVal pMessageKind As gGlobalValueCntrlM.egGlobalMessageKind, _
                                 ByVal pValueKind As eValueToDisplay)
        Dim xValueToCorrect As Decimal
        Dim xValueString As String
        Dim xOnlyMinus As Boolean
        Dim xCorrectedValue As Decimal

        ' Only editable-text numeric boxes are corrected on Leave; read-only and text boxes just
        ' clear the message.
        If IsInputTypeForNumbers And Me.ReadOnly = False Then
            xValueToCorrect = 0
            xValueString = Me.Text
            xOnlyMinus = False
            xCorrectedValue = 0

            ' Only try to set this new value, if there's no old value (previous line), or whatever is being entered is numeric
            If xValueString.Length > 0 Then
                ' An empty text stays 0 with xOnlyMinus False. The overload also reports a text
                ' that is only "-".
                xValueToCorrect = SafeDecimalParse(xValueString, xOnlyMinus)
            End If

            'Setvalue to me.minimum if current value is smaller than min. Set to maximum otherwise(.rangecorrected => true)
            xCorrectedValue = GetCorrectedValue(xValueToCorrect, _rangeCorrectionDone)

            'If me.text is only a '-' minus sign or less then me.minimum or more than me.maximum
            If xOnlyMinus Then
                ' 150414 Begin Code Modification
                ' Check for usage of Use Blank For Optional
                If Me.UseBlankForOptional = False Then
                    ' if so, out of ranges: show error message and set me.text and me.value to min or max.
                    SetMessage(pMessageKind, GetErrorMessageOnlyMinus(pActionKind))
                    ' Text receives the clamped value, and Value then writes the same number again
                    ' through the formatting path. Example: Minimum 1, Maximum 10, text "-"
                    ' becomes "1".
                    Me.Text = GetFormattedValue(xCorrectedValue)
                    Me.Value = xCorrectedValue
                Else
                    ' Check for additional condition if Use Blank For Optional is used
                    If xValueString <> "" Then
                        ' If xValueString was "-", show error message and set me.text and me.value to min or max.
                        SetMessage(pMessageKind, GetErrorMessageOnlyMinus(pActionKind))
                        Me.Text = GetFormattedValue(xCorrectedValue)
                        Me.Value = xCorrectedValue
                    Else
                        ClearMessage()
                    End If
                End If
                ' 150414 End Code Modification
            Else
                'If me.value is out of min and max.
                If Me.IsValueInRange(xValueToCorrect) = False Then
                    ' 150414 Begin Code Modification
                    ' Check for usage of Use Blank For Optional
                    If Me.UseBlankForOptional = False Then
                        ' if so, out of ranges: show error message and set me.text and me.value to min or max.
                        SetMessage(pMessageKind, GetErrorMessageRange(eValueToDisplay.Entered, xValueString, pActionKind))
                        ' An out-of-range entry is replaced by the nearest bound. Example: Maximum
                        ' 100 and text "150" becomes "100" with a warning that quotes "150".
                        Me.Text = GetFormattedValue(xCorrectedValue)
                        Me.Value = xCorrectedValue
                    Else
                        ' Check for additional condition if Use Blank For Optional is used
                        If xValueString <> "" Then
                            ' If value was not empty, we can test for range. If < or > set message and set me.text/me.value to corrected values
                            SetMessage(pMessageKind, GetErrorMessageRange(eValueToDisplay.Entered, xValueString, pActionKind))
                            Me.Text = GetFormattedValue(xCorrectedValue)
                            Me.Value = xCorrectedValue
                        Else
                            ' Control is not a readonly control and use blank for optional is used and me.text = "", then (note: you are coming from leave event) do nothing / clear messages
                            ClearMessage()
                        End If ' If xValueString <> "" Then
                    End If ' If Me.UseBlankForOptional = False Then
                    ' 150414 End Code Modification
                Else
                    ' In range, set me.text and me.value to entered value.
                    ' 150414 Begin Code Modification
                    ' Check for usage of Use Blank For Optional
                    If Me.UseBlankForOptional = False Then
                        'me.text overwritten with corrected value, me.value overwritten with value being corrected.
                        Me.Text = GetFormattedValue(GetCorrectedValue(xValueToCorrect, _rangeCorrectionDone))
                        ' The value is in range here, so the clamped text equals the entered value
                        ' formatted; Text and Value then agree.
                        Me.Value = xValueToCorrect

                        If _rangeCorrectionDone = False Then
                            'When Me.Value and input check of characters is in the min/max 
                            ClearMessage()
                        Else
                            'When When Me.Value is lower than Me.Minimum or higher than Me.Maximum
                            SetMessage(pMessageKind, _message)
                        End If
                    Else
                        ' With UseBlankForOptional, an empty box is left empty and only the
                        ' message is cleared.
                        If xValueString <> "" Then
                            ' If value was not empty, we can test for range.
                            'me.text overwritten with corrected value, me.value overwritten with value being corrected.
                            Me.Text = GetFormattedValue(GetCorrectedValue(xValueToCorrect, _rangeCorrectionDone))
                            Me.Value = xValueToCorrect

                            If _rangeCorrectionDone = False Then
                                'When Me.Value and input check of characters is in the min/max 
                                ClearMessage()
                            Else
                                'When When Me.Value is lower than Me.Minimum or higher than Me.Maximum
                                SetMessage(pMessageKind, _message)
                            End If
                        Else
                            ClearMessage()
                        End If
                    End If
                    ' 150414 End Code Modification
                End If
            End If
        Else
            ' Clear message is value is not numeric. All other checks are done already.
            ClearMessage()
        End If   '  If Me.IsInputTypeForNumbers Then

    End Sub


    ''' <summary>
    ''' Empty text, a lone "-" and anything IsNumeric rejects all give 0 instead of an exception.
    ''' Before parsing, the text goes through CorrectDecimalSepInString, and Decimal.Parse uses the
    ''' current culture. Example: "abc" gives 0.
    ''' </summary>
    Private Shared Function SafeDecimalParse(ByVal pText As String) As Decimal
        Dim xDecimal As Decimal

        xDecimal = 0
        Try
            If pText <> "" AndAlso pText <> "-" AndAlso IsNumeric(pText) Then
                Dim lString As String

                lString = pText

                lString = CorrectDecimalSepInString(lString)

                xDecimal = Decimal.Parse(lString)
            End If

        Catch ex As FormatException
            xDecimal = 0
            ' NB - we parsed in a totally unexpected value and it simply couldn't be parsed.
        Catch ex As OverflowException
            ' Too large for a Decimal: the nearest Decimal, which the range checks then refuse or clamp.
            xDecimal = If(pText.Contains("-"), Decimal.MinValue, Decimal.MaxValue)
        End Try

        Return xDecimal
    End Function

    ''' <summary>
    ''' Same parsing as the overload above, plus pOutOnlyMinus, which is True only for the exact
    ''' text "-". Example: "" gives 0 with False, and "-" gives 0 with True.
    ''' </summary>
    Private Shared Function SafeDecimalParse(ByVal pText As String, ByRef pOutOnlyMinus As Boolean) As Decimal
        Dim xDecimal As Decimal

        xDecimal = 0
        pOutOnlyMinus = False
        Try
            If pText <> "" AndAlso pText <> "-" AndAlso IsNumeric(pText) Then
                Dim lString As String

                lString = pText

                lString = CorrectDecimalSepInString(lString)

                xDecimal = Decimal.Parse(lString)
            Else
                xDecimal = 0
                pOutOnlyMinus = (pText = "-")
            End If

        Catch ex As FormatException
            xDecimal = 0
            ' NB - we parsed in a totally unexpected value and it simply couldn't be parsed.
        Catch ex As OverflowException
            ' Too large for a Decimal: the nearest Decimal, which the range checks then refuse or clamp.
            xDecimal = If(pText.Contains("-"), Decimal.MinValue, Decimal.MaxValue)
        End Try

        Return xDecimal
    End Function

    Public Function GetIconForDesignTime() As System.Drawing.Icon Implements gGlobalValueCntrlContainedCntrlInterface.GetIconForDesignTime
        Dim xIconObject As System.Resources.ResourceManager
        Dim xIcon As Icon

        ' Loads the warning provider's icon from this control's own resources so the designer can
        ' show it.
        xIconObject = New Resources.ResourceManager(GetType(gGlobalValidatedTextBoxCntrl))

        xIcon = xIconObject.GetObject("_errProviderWarning.Icon")

        Return xIcon
    End Function
End Class
