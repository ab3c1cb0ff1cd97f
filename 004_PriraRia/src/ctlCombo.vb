Friend Class ctlCombo

    Public Enum eMessageKind
        Cleared = 0
        Warning = 1
        [Error] = 2
    End Enum

#Region "Error Enums"

    Public Enum eValueNameFrom
        [String] = 0
        Label = 1
    End Enum


#End Region

#Region "Error Variables"

    'Indicates the error state of the control
    Private _messageKind As eMessageKind = eMessageKind.Cleared

    'Message of the current error
    Private _message As String = ""

    'Flag, that indicates, whether error providers should be used, so that the error message is not set twice
    Private _validationIcons As Boolean = True

    Private _valueNameString As String = ""

    Private _includeValueName As Boolean = True

    Private _valueNameFrom As eValueNameFrom = eValueNameFrom.String

    Private _valueNameLabel As Label = Nothing

    Private _validationIconPadding As Integer = 6

    Private _textSet As String = ""

    Private _handleNotSet As Boolean = False

    Private _handleNotSetWarningSymbolDisplayedBefore As Boolean = False

    Private _handleNotSetWarningSymbolClearedOnNewSelection As Boolean = True

    Private _hanldeNotSetMessagePrefixForNotSet As String = ""

#End Region

#Region "Contructors Destructors"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'Das DropDownStyle auf DropDownList stellen, um das Editieren durch den Benutzer zu verhindern, was
        'sonst zur Auslösung des TextChanged-Events beim Ersetzen der Selektion vor jedem Tastendruck,
        '(in DropDown-Stil auch als Farbwechsel des Textfeldes bemerkbar) und somit auch zur Aktualisierung
        'des Anzeigepanels.
        Me.DropDownStyle = ComboBoxStyle.DropDownList

        Me.BackColor = Color.White

    End Sub

#End Region

#Region "Handle When Not Set"

    <System.ComponentModel.Description("Gets, whether the warning symbol for no longer defined was shown before. Only active if ValidationHandleNotSet is true.")> <System.ComponentModel.Category("Validation")> Public ReadOnly Property ValidationHandleNotSetWarningSymbolDisplayedBefore() As Boolean
        Get
            Return _handleNotSetWarningSymbolDisplayedBefore
        End Get
    End Property


    <System.ComponentModel.Description("Determines, whether the warning symbol should be automatically cleared on making a new selection. Only active if ValidationHandleNotSet is true.")> <System.ComponentModel.Category("Validation")> Public Property ValidationHandleNotSetWarningSymbolClearedOnNewSelection() As Boolean
        Get
            Return _handleNotSetWarningSymbolClearedOnNewSelection
        End Get
        Set(ByVal Value As Boolean)
            _handleNotSetWarningSymbolClearedOnNewSelection = Value
        End Set
    End Property

    <System.ComponentModel.Description("Message for handling not set. For Placeholder for insertion of value name always {0} has to be used. Only active if ValidationHandleNotSet is defined.")> _
    Public Property ValidationHandleNotSetMessagePrefixForNotSet() As String
        Get
            Return _hanldeNotSetMessagePrefixForNotSet
        End Get
        Set(ByVal Value As String)
            _hanldeNotSetMessagePrefixForNotSet = Value
        End Set
    End Property


    Public Sub ResetValidation()
        'Wird gebraucht, um bei den Werttypen den _handleNotSetWarningSymbolDisplayedBefore zurückzusetzen, wenn das Formular bennnt
        'wird, um vor Auftreten des Events BeforeNotSet den Reset ausführen zu können.
        ClearMessage()
        _handleNotSetWarningSymbolDisplayedBefore = False
    End Sub

#End Region 'Handle When Not Set

#Region "Validation Properties"
    <System.ComponentModel.Category("Validation"), System.ComponentModel.Description("Displays warning icons if text property is set and no item is selected")> Public Property ValidationHandleNotSet() As Boolean
        Get
            Return _handleNotSet
        End Get
        Set(ByVal Value As Boolean)
            _handleNotSet = Value
        End Set
    End Property

    <System.ComponentModel.Category("Validation"), System.ComponentModel.Description("Padding between NumericUpDown control and warning icon")> Public Property ValidationIconPadding() As Integer
        Get
            Return _validationIconPadding
        End Get
        Set(ByVal Value As Integer)
            ' Applied to both providers at once, so warning and error icons sit at the same
            ' distance from the field.
            _validationIconPadding = Value
            _errProviderWarning.SetIconPadding(Me, ValidationIconPadding)
            _errProviderError.SetIconPadding(Me, ValidationIconPadding)
            ' The Paint handler reapplies the padding in design mode, so repainting makes the new
            ' value show in the designer.
            If Me.DesignMode Then
                'Auch in den Designmode die Ausrichtung hineinlassen, ab das Fenster wieder Fokusfokusfähig ist. Sonst scheint die Einstellung
                'verlorenzugehen
                Invalidate()
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Show messages with icons by error providers."), System.ComponentModel.Category("Validation")> _
    Public Property ValidationIcons() As Boolean
        Get
            Return Me._validationIcons
        End Get
        Set(ByVal Value As Boolean)
            Me._validationIcons = Value
        End Set
    End Property

    <System.ComponentModel.Description("Value name"), System.ComponentModel.Category("Validation")> _
    Public Property ValueNameString() As String
        Get
            Return Me._valueNameString
        End Get
        Set(Value As String)
            _valueNameString = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns "" when the source is Label and no label is assigned.
    ''' </summary>
    Private ReadOnly Property ValueName() As String
        Get
            Dim result As String = ""
            Select Case Me.ValueNameFrom
                Case eValueNameFrom.Label
                    If Not _valueNameLabel Is Nothing Then
                        result = _valueNameLabel.Text
                    End If
                Case eValueNameFrom.String
                    result = Me._valueNameString
            End Select
            Return result
        End Get
    End Property

    <System.ComponentModel.Description("Value name from"), System.ComponentModel.Category("Validation")>
    Public Property ValueNameFrom() As eValueNameFrom
        Get
            Return Me._valueNameFrom
        End Get
        Set(Value As eValueNameFrom)
            Me._valueNameFrom = Value
        End Set
    End Property

    <System.ComponentModel.Description("Value name from"), System.ComponentModel.Category("Validation")> _
    Public Property ValueNameLabel() As Label
        Get
            Return Me._valueNameLabel
        End Get
        Set(Value As Label)
            Me._valueNameLabel = Value
        End Set
    End Property

    <System.ComponentModel.Description("Include the value name, if it is not empty, in the message, that is displayed through the error provider."), System.ComponentModel.Category("Validation")> _
    Public Property IncludeValueName() As Boolean
        Get
            Return Me._includeValueName
        End Get
        Set(Value As Boolean)
            Me._includeValueName = Value
        End Set
    End Property

    ''' <summary>
    ''' Always clears both providers first, so switching between Error and Warning leaves only one
    ''' icon. Cleared or an empty pMessage ends with no icon. With ValueName "Unit" and pMessage
    ''' "Missing", the icon text is "Unit:" &amp; vbCrLf &amp; "Missing".
    ''' </summary>
    Public Sub SetMessage(ByVal pMessageKind As eMessageKind, ByVal pMessage As String)

        'Error messages should be cleared anyway
        Me.ClearMessage()

        Me._message = pMessage
        Me._messageKind = pMessageKind

        If Me.ValidationIcons Then
            Dim message As String = ""

            'Clear message only, if no message text (pMessage) is set
            If Me._message <> "" Then
                If Me.ValueName <> "" AndAlso Me.IncludeValueName Then
                    message &= Me.ValueName & ":" & vbCrLf
                End If
                message &= pMessage
            End If
            'Validation anzeigen
            Select Case Me._messageKind
                Case eMessageKind.Error
                    If _errProviderError Is Nothing = False Then
                        _errProviderError.SetError(Me, message)
                    End If
                Case eMessageKind.Warning
                    If _errProviderWarning Is Nothing = False Then
                        _errProviderWarning.SetError(Me, message)
                    End If
            End Select
        End If 'Me.ValidationIcons

    End Sub

    Public Sub ClearMessage()
        Me._message = ""
        Me._messageKind = eMessageKind.Cleared

        If _errProviderError Is Nothing = False Then
            _errProviderError.SetError(Me, "")
        End If
        If _errProviderWarning Is Nothing = False Then
            _errProviderWarning.SetError(Me, "")
        End If
    End Sub

    Private Sub ctlNumericUpDown_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' Design mode only: a placeholder warning at MiddleRight makes the icon position visible
        ' while laying out the form.
        If Me.DesignMode Then
            'Create a fictive error, which isn't related with the angle in the design mode to show the icon and the message
            _errProviderWarning.SetError(Me, "DESIGN MODE")
            'Show the icon on the right sight, so that the positon can be easily adjusted within the form's designer
            _errProviderWarning.SetIconPadding(Me, _validationIconPadding)
            _errProviderWarning.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        End If

    End Sub

#End Region 'Validation Properties

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set
            ' MyBase.Text is set before the copy and the check, so the selection has already been
            ' updated by the time HandleNotSet runs.
            MyBase.Text = Value
            If Not Value Is Nothing Then
                _textSet = CStr(Value.Clone())
            Else
                _textSet = Nothing
            End If
            If ValidationHandleNotSet Then
                HandleNotSet()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Always ends with ":". An empty prefix gives "No longer defined" plus the value name. A
    ''' prefix with {0} takes the value name in its place, so "Gone {0}" with "Unit" gives "Gone
    ''' Unit:".
    ''' </summary>
    Private Function ConstructMessagePrefixHandleNotSet() As String
        Dim prefix As String = ValidationHandleNotSetMessagePrefixForNotSet
        Dim valueNameText As String = ValueName
        Dim result As String = ""
        If prefix = "" Then
            result = "No longer defined"
            If valueNameText <> "" Then
                result &= " " & ValueName
            End If
        Else
            If Not prefix Is Nothing Then
                Dim pos As Integer = prefix.IndexOf("{0}")
                If pos <> -1 Then
                    Try
                        result = String.Format(prefix, valueNameText)
                    Catch ex As Exception
                        result = prefix
                        If valueNameText <> "" Then
                            result &= " " & ValueName
                        End If
                    End Try
                Else
                    result = prefix
                    If valueNameText <> "" Then
                        result &= " " & ValueName
                    End If
                End If
            Else
                result = prefix
                If valueNameText <> "" Then
                    result &= " " & ValueName
                End If
            End If
        End If
        result &= ":"

        Return result
    End Function

    ''' <summary>
    ''' Only runs outside design mode. It is called from the Text setter after MyBase.Text is set,
    ''' so SelectedIndex already shows whether that text matched an item.
    ''' </summary>
    Public Sub HandleNotSet()
        If Not Me.DesignMode Then
            ' With this off, a warning shown earlier stays until a new one replaces it or
            ' ResetValidation clears it.
            If Me._handleNotSetWarningSymbolClearedOnNewSelection Then
                ClearMessage()
            End If

            'Show a warning, if a text was set and no item is selected
            If Me._textSet <> "" And Me.SelectedIndex = -1 Then
                ' The prefix already contains the value name, so SetMessage must not add it a
                ' second time. IncludeValueName is set back to its previous value afterwards.
                Dim savedIncludeValueName As Boolean = Me.IncludeValueName
                Me.IncludeValueName = False
                Dim prefix As String = ConstructMessagePrefixHandleNotSet()
                ' Example: no custom prefix and ValueName "Unit" with stored text "Old" gives "No
                ' longer defined Unit:" & vbCrLf & "Old".
                SetMessage(eMessageKind.Warning, prefix & vbCrLf & Me._textSet)
                Me.IncludeValueName = savedIncludeValueName
                ' Only ResetValidation sets this back to False; clearing the message does not.
                _handleNotSetWarningSymbolDisplayedBefore = True
            End If
        End If
    End Sub

    Private Sub ctlCombo_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' Resets the back color to white each time Enabled changes, matching the color set in the
        ' constructor.
        Me.BackColor = Color.White
    End Sub
End Class
