' Builds the sets of allowed and excluded characters for validated text input, and filters or
' auto-corrects strings against them. The module maps an input-type enum to an allowed-character
' string and an exclude-type enum to a forbidden-character string. Numeric sets are built on each
' call from the current culture's separators. A shared gGlobalValidatedTextBoxAutoCorrectC
' instance holds a table that maps single characters to replacement strings.
' DoAutoCorrection_Detailed first applies that table to each character, then drops characters that
' fail the allowed or exclude checks, and reports any change through a ByRef flag;
' DoAutoCorrection_Simple applies only the table.
Imports System.Text

Public Module gGlobalValidatedTextBoxM

    '***************************************************************************************************
    '*** !!! the following constants/functions are to be redefined for each tool (eg. SBEM/RdSAP)   ***
    '***     their default definition is the following one, which allows each possible character     ***
    '***************************************************************************************************
    Public Const GLOBAL_VALIDATED_TEXTBOX_CHARSET_INTEGER_NUMERIC As String = "0123456789"

    ''' <summary>
    ''' Despite its name, this set holds punctuation, a space and symbols as well as letters. It is
    ''' a field rather than a constant, so it can be reassigned at run time, and every charset
    ''' getter below reads its current value.
    ''' </summary>
    Public GLOBAL_VALIDATED_TEXTBOX_CHARSET_CHARACTER As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyzäüöÄÜÖßŠŒŽšœžŸÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖÙÚÛÜÝÞàáâãäåæçèéêëìíîïðñòóôõöøùúûüýþÿ º°^!§$%&/()[]{}=?`´*+~#-_.:,;µ€®Ø²³<>@'©" + Chr(165) + Chr(185) + Chr(198) + Chr(230) + Chr(202) + Chr(234) + Chr(163) + Chr(179) + Chr(209) + Chr(241) + Chr(140) + Chr(156) + Chr(211) + Chr(243) + Chr(175) + Chr(191) + Chr(143) + Chr(159)
    ''' <summary>
    ''' Shared instance created with AllowCharAt False, so its table starts with replacements for
    ''' both Chr(34) and Chr(64).
    ''' </summary>
    Public globalValidatedTextBoxAutoCorrectC As gGlobalValidatedTextBoxAutoCorrectC = New gGlobalValidatedTextBoxAutoCorrectC()

    ''' <summary>
    ''' GetgGlobalValidatedTextBoxInputCharSet has no case for Any or [Global], so both yield an
    ''' empty set there; UserDefined returns whatever string the caller passes.
    ''' </summary>
    Public Enum egGlobalValidatedTextBoxInputType
        Any = 0
        Numeric = 1
        UserDefined = 2
        Character = 3
        Character_Numeric = 4
        Negative_Numeric = 5
        Integer_Numeric = 6
        Negative_Integer_Numeric = 7
        [Global] = 8
    End Enum
    ''' <summary>
    ''' None maps to an empty exclude set, SBEM to GLOBAL_VALIDATED_TEXTBOX_CHARSET_EXCLUDE_SBEM,
    ''' and UserDefined to the caller's string.
    ''' </summary>
    Public Enum egGlobalValidatedTextBoxInputTypeExclude
        None = 0
        SBEM = 1
        UserDefined = 2
    End Enum
    Public Const CERTIFIER_REGISTRATION_NUMBER_USE_GLOBAL_SETTINGS As Boolean = False
    Public Const CERTIFIER_REGISTRATION_NUMBER_INPUT_TYPE As egGlobalValidatedTextBoxInputType = egGlobalValidatedTextBoxInputType.UserDefined
    Public Const CERTIFIER_REGISTRATION_NUMBER_INPUT_CHAR_SET As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz/_0123456789-"
    ''' <summary>
    ''' Same letters, digits, '-' and '/' as the set above, but without '_'.
    ''' </summary>
    Public Const CERTIFIER_REGISTRATION_NUMBER_INPUT_CHAR_SET_EPC_SCOTLAND As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789-/"

    Public Const CERTIFIER_REGISTRATION_NUMBER_INPUT_TYPE_EXCLUDE As egGlobalValidatedTextBoxInputTypeExclude = egGlobalValidatedTextBoxInputTypeExclude.None
    ''' <summary>
    ''' Left empty because the exclude type None makes GetgGlobalValidatedTextBoxInputCharSetExclude
    ''' ignore the caller's string anyway.
    ''' </summary>
    Public Const CERTIFIER_REGISTRATION_NUMBER_INPUT_CHAR_SET_EXCLUDE As String = ""

    ''' <summary>
    ''' These two characters are exactly the keys of the default auto-correct table. With
    ''' auto-correction on they are replaced before this exclude check is reached; with it off they
    ''' are dropped.
    ''' </summary>
    Public Const GLOBAL_VALIDATED_TEXTBOX_CHARSET_EXCLUDE_SBEM As String = Chr(34) + Chr(64)
    Public Const GLOBAL_VALIDATED_TEXTBOX_CHARSET_EXCLUDE_SQL As String = "%*"
    Public Const GLOBAL_VALIDATED_TEXTBOX_CHARSET_EXCLUDE_FILE_PATH_NAMES As String = "_\/:*?" + Chr(34) + "<>|"

    '***************************************************************************************************
    '***  the following constants are the global defaults that are to be used AS AN EXCEPTION         ***
    '*** configurations per tool could be:
    '***       default, globals defined above ( no constants defined below are needed                  ***
    '***       only few global defaults changed, eg. when RdSAPReport is not supposed to allow "~"     ***
    '***       for the field Software Means (db column sw means). instead of sw means  using           ***
    '***       EXCEPTIONALLY the constants below and remove the "~" from these values                  ***
    '***************************************************************************************************
    '----this section describes few constants which may NOT be changed
    Public Const gGlobalValidatedTextBoxInputTypeGlobal As egGlobalValidatedTextBoxInputType = egGlobalValidatedTextBoxInputType.Character_Numeric
    ''' <summary>
    ''' The global getters further down build the same sets as Character_Numeric with SBEM
    ''' exclusion, but they hard-code them instead of reading these constants, so editing a constant
    ''' here leaves the global path unchanged.
    ''' </summary>
    Public Const gGlobalValidatedTextBoxInputTypeExcludeGlobal As egGlobalValidatedTextBoxInputTypeExclude = egGlobalValidatedTextBoxInputTypeExclude.SBEM
    Public Const gGlobalValidatedTextBoxInputCharSetUserDefinedGlobal As String = ""
    Public Const gGlobalValidatedTextBoxInputCharSetExcludeUserDefinedGlobal As String = ""
    Public Const gGlobalValidatedTextBoxAutoCorrectEnabledGlobal As Boolean = True

    Public ReadOnly Property GLOBAL_VALIDATED_TEXTBOX_CHARSET_NUMERIC() As String
    Get
        Dim mCharSet As String
        ' Only the first character of each culture separator is taken. For example, en-US gives
        ' "0123456789.," and de-DE gives "0123456789,.", so a culture change takes effect on the
        ' next read.
        mCharSet = GLOBAL_VALIDATED_TEXTBOX_CHARSET_INTEGER_NUMERIC + GetCurrentDecimalSeperator() + GetCurrentThousandsSeperator()

        GLOBAL_VALIDATED_TEXTBOX_CHARSET_NUMERIC = mCharSet
    End Get
    End Property
    ''' <summary>
    ''' Returns "" for Any and for any value without a case, such as [Global]. UserDefined passes
    ''' pInputCharSet through unchanged, including Nothing.
    ''' </summary>
    Public Function GetgGlobalValidatedTextBoxInputCharSet(ByVal pInputType As egGlobalValidatedTextBoxInputType, ByVal pInputCharSet As String) As String
        Dim mInputCharSet As String = ""

        Select Case pInputType
            Case egGlobalValidatedTextBoxInputType.Any
                '--------no valid input char set for "Any"
            Case egGlobalValidatedTextBoxInputType.Character
                mInputCharSet = GLOBAL_VALIDATED_TEXTBOX_CHARSET_CHARACTER

            Case egGlobalValidatedTextBoxInputType.Character_Numeric
                mInputCharSet = GLOBAL_VALIDATED_TEXTBOX_CHARSET_CHARACTER + GLOBAL_VALIDATED_TEXTBOX_CHARSET_NUMERIC

            Case egGlobalValidatedTextBoxInputType.Integer_Numeric
                mInputCharSet = GLOBAL_VALIDATED_TEXTBOX_CHARSET_INTEGER_NUMERIC

            Case egGlobalValidatedTextBoxInputType.Negative_Integer_Numeric
                ' Membership is tested one character at a time, so the minus sign is accepted at
                ' any position; "1-2" passes the filter as readily as "-12".
                mInputCharSet = "-" & GLOBAL_VALIDATED_TEXTBOX_CHARSET_INTEGER_NUMERIC

            Case egGlobalValidatedTextBoxInputType.Negative_Numeric
                mInputCharSet = "-" & GLOBAL_VALIDATED_TEXTBOX_CHARSET_NUMERIC

            Case egGlobalValidatedTextBoxInputType.Numeric
                mInputCharSet = GLOBAL_VALIDATED_TEXTBOX_CHARSET_NUMERIC

            Case egGlobalValidatedTextBoxInputType.UserDefined
                mInputCharSet = pInputCharSet
        End Select

        GetgGlobalValidatedTextBoxInputCharSet = mInputCharSet
    End Function
    ''' <summary>
    ''' Ignores any per-field settings and always returns the character set plus the
    ''' culture-dependent numeric set.
    ''' </summary>
    Public Function GetgGlobalValidatedTextBoxInputCharSetGlobal() As String
        Dim mInputCharSet As String = ""

        mInputCharSet = GLOBAL_VALIDATED_TEXTBOX_CHARSET_CHARACTER + GLOBAL_VALIDATED_TEXTBOX_CHARSET_NUMERIC

        GetgGlobalValidatedTextBoxInputCharSetGlobal = mInputCharSet
    End Function


    ''' <summary>
    ''' pInputCharSetExclude is used only for the UserDefined exclude type.
    ''' </summary>
    Public Function GetgGlobalValidatedTextBoxInputCharSetExclude(ByVal pInputTypeExclude As egGlobalValidatedTextBoxInputTypeExclude, ByVal pInputCharSetExclude As String) As String
        Dim mInputCharSetExclude As String = ""

        Select Case pInputTypeExclude
            Case egGlobalValidatedTextBoxInputTypeExclude.None
                mInputCharSetExclude = ""
            Case egGlobalValidatedTextBoxInputTypeExclude.SBEM
                mInputCharSetExclude = GLOBAL_VALIDATED_TEXTBOX_CHARSET_EXCLUDE_SBEM
            Case egGlobalValidatedTextBoxInputTypeExclude.UserDefined
                mInputCharSetExclude = pInputCharSetExclude
        End Select

        GetgGlobalValidatedTextBoxInputCharSetExclude = mInputCharSetExclude
    End Function
    Public Function GetgGlobalValidatedTextBoxInputCharSetExcludeGlobal() As String
        Dim mInputCharSet As String = ""

        mInputCharSet = GLOBAL_VALIDATED_TEXTBOX_CHARSET_EXCLUDE_SBEM

        GetgGlobalValidatedTextBoxInputCharSetExcludeGlobal = mInputCharSet
    End Function
    Public Function GetCurrentDecimalSeperator() As String
        Dim mSeperator As String

        mSeperator = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator(0).ToString()

        GetCurrentDecimalSeperator = mSeperator
    End Function
    Public Function GetCurrentThousandsSeperator() As String
        Dim mSeperator As String

        mSeperator = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator(0).ToString()

        GetCurrentThousandsSeperator = mSeperator
    End Function


    ''' <summary>
    ''' True only for Integer_Numeric, Negative_Integer_Numeric, Negative_Numeric and Numeric; every
    ''' other value, [Global] included, leaves mResult at its initial False.
    ''' </summary>
    Public Function IsInputTypeForNumbers(ByVal pInputType As egGlobalValidatedTextBoxInputType) As Boolean
        Dim mResult As Boolean = False

        Select Case pInputType
            Case egGlobalValidatedTextBoxInputType.Any
                mResult = False
            Case egGlobalValidatedTextBoxInputType.Character
                mResult = False
            Case egGlobalValidatedTextBoxInputType.Character_Numeric
                mResult = False

            Case egGlobalValidatedTextBoxInputType.Integer_Numeric
                mResult = True

            Case egGlobalValidatedTextBoxInputType.Negative_Integer_Numeric
                mResult = True

            Case egGlobalValidatedTextBoxInputType.Negative_Numeric
                mResult = True

            Case egGlobalValidatedTextBoxInputType.Numeric
                mResult = True

            Case egGlobalValidatedTextBoxInputType.UserDefined
                mResult = False
        End Select
        IsInputTypeForNumbers = mResult
    End Function
End Module

''' <summary>
''' Holds a table that maps each Char to a replacement string, and applies it to text one character
''' at a time.
''' </summary>
Public Class gGlobalValidatedTextBoxAutoCorrectC
    ''' <summary>
    ''' Keys are Char values and values are strings; a replacement may be several characters long or
    ''' empty.
    ''' </summary>
    Private m_TableAutoCorrect As Hashtable = New Hashtable()
    Private m_AllowCharAt As Boolean = False 'initialize only for documentation
    Public Property AllowCharAt() As Boolean
        Get
            AllowCharAt = m_AllowCharAt
        End Get
        Set(ByVal Value As Boolean)
            ' Setting the property rebuilds the table from scratch, so any replacements added
            ' earlier through Add are lost.
            m_AllowCharAt = Value
            InitAutoCorrection(Value)
        End Set
    End Property

    '--initialize only for documentation
    Public Sub New()
        m_AllowCharAt = False
        InitAutoCorrection(m_AllowCharAt)
    End Sub
    Public Sub New(ByVal pAllowCharAt As Boolean)
        m_AllowCharAt = pAllowCharAt
        InitAutoCorrection(m_AllowCharAt)
    End Sub
    ''' <summary>
    ''' Clears the table, then maps Chr(34) to a single quote. Chr(64) is mapped to " at " only when
    ''' it is not allowed; for example, with pAllowCharAt False, "a@b" becomes "a at b".
    ''' </summary>
    Public Sub InitAutoCorrection(ByVal pAllowCharAt As Boolean)
        m_AllowCharAt = pAllowCharAt

        m_TableAutoCorrect.Clear()

        Add(Chr(34), "'")
        If (pAllowCharAt = False) Then
            Add(Chr(64), " at ")
        End If
    End Sub
    ''' <summary>
    ''' Inserts a new key or overwrites an existing one, so adding a character twice keeps only the
    ''' last replacement.
    ''' </summary>
    Public Sub Add(ByVal pChar As Char, ByVal pReplaceString As String)
        If Not (m_TableAutoCorrect Is Nothing) Then
            If (m_TableAutoCorrect.ContainsKey(pChar) = False) Then
                m_TableAutoCorrect.Add(pChar, CStr(New String(pReplaceString)))
            Else
                m_TableAutoCorrect(pChar) = CStr(New String(pReplaceString))
            End If
        End If
    End Sub

    Private Function IsDefinedFor(ByVal pChar As Char) As Boolean
        Dim mResult As Boolean = False
        If Not (m_TableAutoCorrect Is Nothing) Then
            mResult = m_TableAutoCorrect.ContainsKey(pChar)
        End If

        IsDefinedFor = mResult
    End Function
    ''' <summary>
    ''' Returns "" both when no rule exists and when a rule maps to "", so callers check
    ''' IsDefinedFor first to tell the two cases apart.
    ''' </summary>
    Private Function GetCorrectionFor(ByVal pChar As Char) As String
        Dim mResult As String = ""

        If Not (m_TableAutoCorrect Is Nothing) Then
            If (m_TableAutoCorrect.ContainsKey(pChar) = True) Then
                mResult = CStr(m_TableAutoCorrect(pChar))
            End If
        End If

        GetCorrectionFor = mResult
    End Function

    ''' <summary>
    ''' Looks up only the first character. In VB, a &lt;&gt; Nothing string comparison treats
    ''' Nothing and "" alike, so both give "".
    ''' </summary>
    Private Function GetCorrectionFor(ByVal pCharAsString As String) As String
        Dim mResult As String = ""

        If Not (pCharAsString Is Nothing) Then
            If (pCharAsString <> Nothing) Then
                If (pCharAsString.Length > 0) Then
                    Dim mChar As Char = pCharAsString(0)
                    mResult = GetCorrectionFor(mChar)
                End If
            End If
        End If

        GetCorrectionFor = mResult
    End Function
    ''' <summary>
    ''' As with the string overload of GetCorrectionFor, only the first character counts, and
    ''' Nothing or "" give False.
    ''' </summary>
    Private Function IsDefinedFor(ByVal pCharAsString As String) As Boolean
        Dim mResult As Boolean = False

        If Not (m_TableAutoCorrect Is Nothing) Then
            If Not (pCharAsString Is Nothing) Then
                If (pCharAsString <> Nothing) Then
                    If (pCharAsString.Length > 0) Then
                        Dim mChar As Char = pCharAsString(0)
                        mResult = IsDefinedFor(mChar)
                    End If
                End If
            End If
        End If

        IsDefinedFor = mResult
    End Function
    ''' <summary>
    ''' Returns "" for Nothing or "" input. Otherwise each character is copied, or swapped for its
    ''' table entry, and pOutCorrectionDone becomes True on the first swap; with the default table,
    ''' "x@y" gives "x at y" and True.
    ''' </summary>
    Public Function DoAutoCorrection_Simple(ByVal pTextInput As String, ByRef pOutCorrectionDone As Boolean) As String
        Dim mResult As String = ""
        Dim mCorrectionDone_CurrentChar As Boolean
        pOutCorrectionDone = False

        If Not (pTextInput Is Nothing) Then
            If (pTextInput <> Nothing) Then
                Dim mTextStringBuilder As StringBuilder = New StringBuilder
                mCorrectionDone_CurrentChar = False

                Dim mCurrentChar As Char
                Dim mDummyString As String
                Dim i As Integer
                For i = 0 To pTextInput.Length - 1
                    mCurrentChar = pTextInput(i)
                    mCorrectionDone_CurrentChar = IsDefinedFor(mCurrentChar)
                    If (mCorrectionDone_CurrentChar = False) Then
                        mTextStringBuilder.Append(mCurrentChar)
                    Else
                        mDummyString = GetCorrectionFor(mCurrentChar)
                        mTextStringBuilder.Append(mDummyString)
                        pOutCorrectionDone = True
                    End If
                Next
                mResult = mTextStringBuilder.ToString()
            End If
        End If

        DoAutoCorrection_Simple = mResult
    End Function
    ''' <summary>
    ''' Auto-correction and charset filtering are switched on independently. A replaced character is
    ''' never run through the charset checks, and a character that fails them is removed rather than
    ''' substituted; either event sets pOutCorrectionDone.
    ''' </summary>
    Public Function DoAutoCorrection_Detailed(ByVal pTextInput As String, ByRef pOutCorrectionDone As Boolean, _
                                              ByVal pConsiderAutoCorrections As Boolean, ByVal pConsiderCharSets As Boolean, ByVal pConsiderGlobalCharSets As Boolean, _
                                              ByVal pInputType As egGlobalValidatedTextBoxInputType, ByVal pInputCharSet As String, _
                                              ByVal pInputTypeExclude As egGlobalValidatedTextBoxInputTypeExclude, _
                                              ByVal pInputCharSetExclude As String) As String
        Dim mResult As String = ""
        Dim mCharSet As String = ""
        Dim mCharSetExclude As String = ""
        Dim mCorrectionDone_CurrentChar As Boolean
        ' The sets are resolved once before the loop. When pConsiderCharSets is False they stay ""
        ' and are never read.
        If (pConsiderCharSets = True) Then
            ' In global mode the charsets ignore pInputType and pInputCharSet. The loop below
            ' still tests pInputType against Any and pInputTypeExclude against None, so those
            ' arguments can still switch the checks off.
            If (pConsiderGlobalCharSets = False) Then
                mCharSet = gGlobalValidatedTextBoxM.GetgGlobalValidatedTextBoxInputCharSet(pInputType, pInputCharSet)
                mCharSetExclude = gGlobalValidatedTextBoxM.GetgGlobalValidatedTextBoxInputCharSetExclude(pInputTypeExclude, pInputCharSetExclude)

            Else    '--Global
                mCharSet = gGlobalValidatedTextBoxM.GetgGlobalValidatedTextBoxInputCharSetGlobal()
                mCharSetExclude = gGlobalValidatedTextBoxM.GetgGlobalValidatedTextBoxInputCharSetExcludeGlobal()
            End If
        End If


        pOutCorrectionDone = False

        If Not (pTextInput Is Nothing) Then
            If (pTextInput <> Nothing) Then
                Dim mTextStringBuilder As StringBuilder = New StringBuilder
                mCorrectionDone_CurrentChar = False

                Dim mCurrentChar As Char
                Dim mCurrentChar_AsString As String
                Dim mConsiderCurrentChar As Boolean
                Dim mDummyString As String

                Dim i As Integer
                For i = 0 To pTextInput.Length - 1
                    mCurrentChar = pTextInput(i)
                    mCurrentChar_AsString = mCurrentChar.ToString()
                    mConsiderCurrentChar = True
                    ' Replacement text is appended as is. Under Integer_Numeric with the default
                    ' table, "1@2" therefore yields "1 at 2", because the inserted letters and
                    ' spaces are never checked.
                    If (pConsiderAutoCorrections = True) Then
                        mCorrectionDone_CurrentChar = IsDefinedFor(mCurrentChar)

                        If (mCorrectionDone_CurrentChar = True) Then
                            mDummyString = GetCorrectionFor(mCurrentChar)
                            mTextStringBuilder.Append(mDummyString)
                            pOutCorrectionDone = True

                            mConsiderCurrentChar = False
                        End If
                    End If

                    If (mConsiderCurrentChar = True) Then
                        If (pConsiderCharSets = True) Then
                            '--check character set
                            If (pInputType = egGlobalValidatedTextBoxInputType.Any) Then
                                mConsiderCurrentChar = True
                            Else
                                ' The character is passed as a one-character string to the shared
                                ' helper, with the set resolved before the loop.
                                mConsiderCurrentChar = basGlobalToolsM.AllCharsInStringExistInOtherString(mCurrentChar_AsString, mCharSet)
                            End If

                            '--check exclude character set
                            If (pInputTypeExclude <> egGlobalValidatedTextBoxInputTypeExclude.None) Then
                                If (basGlobalToolsM.NoCharInStringExistInOtherString(mCurrentChar_AsString, mCharSetExclude) = False) Then
                                    mConsiderCurrentChar = False
                                End If
                            End If
                        Else
                            mConsiderCurrentChar = True
                        End If
                    End If

                    If (mConsiderCurrentChar = True) Then
                        mTextStringBuilder.Append(mCurrentChar)
                    Else
                        ' A dropped character also sets the flag, so True means the output differs
                        ' from the input, not that a table entry was used.
                        pOutCorrectionDone = True
                    End If
                Next
                mResult = mTextStringBuilder.ToString()
            End If
        End If

        DoAutoCorrection_Detailed = mResult
    End Function
End Class
