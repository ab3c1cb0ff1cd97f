''' <summary>
''' Shows a bound gGlobalValueC as a single row made of a name label, one input (a numeric up-down
''' or a validated text box, chosen by UsedControl) and a unit label, and keeps the input and the
''' bound value in step in both directions. User edits arrive in UsedControl_Changed, which either
''' writes the parsed text straight into the bound value or only validates it on a clone. Changes
''' made to the bound value elsewhere come back through its ValueChanged event and are copied into
''' the visible input. The counter IsInTransfer is shared by all these paths: each raises it while
''' it writes, and the handlers return early while it is not zero, so one side's write never echoes
''' back to the other. Almost every property setter calls UpdategGlobalValueCntrl to reapply
''' position, read-only state and validation-icon settings to the inner inputs.
''' </summary>
Public Class gGlobalValueCntrl

    ''%---------------------------------------------------------------------------------
    '' implement control change
    Public Event ValueCntrlChange()
    ''' <summary>
    ''' Raised when either inner input gets focus, whichever of them is currently shown.
    ''' </summary>
    Public Event ValueCntrlGotFocus()
    ''' <summary>
    ''' Raised when either inner input loses focus, mirroring ValueCntrlGotFocus.
    ''' </summary>
    Public Event ValueCntrlLostFocus()

    ''
    '' field variables
    ''
    Private IsInTransfer As New gGlobalCounterC
    ''' <summary>
    ''' Guards gGlobalValueCntrl_Paint so that a paint arriving while the handler is still running
    ''' does no work.
    ''' </summary>
    Private IsInPaint As New gGlobalCounterC

    ''
    '' constants
    ''
    Private Const DEFAULT_NAMELEFT As Integer = 0
    ''' <summary>
    ''' Default left positions in pixels: the name sits at 0, the input at 72 and the unit at 216.
    ''' </summary>
    Private Const DEFAULT_TEXTBOXLEFT As Integer = 72
    Private Const DEFAULT_UNITLEFT As Integer = 216
    Private Const DEFAULT_CONTROL_HEIGHT_TEXTBOX As Integer = 20


    ''
    '' implement combined control
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    ''
    '' enum DisabledTypeEM
    Public Enum ENUM_VALUECNTRL_DISABLEDTYPE
        ''' <summary>
        ''' The whole control is disabled, labels included, when Enabled is False.
        ''' </summary>
        ENUM_VALUECNTRL_ALL_CONTROLS_DISABLED
        ''' <summary>
        ''' Only the inner inputs are disabled; the base control stays enabled, so name and unit
        ''' keep their normal look.
        ''' </summary>
        ENUM_VALUECNTRL_INPUT_DISABLED
    End Enum

    ''
    '' used control
    Public Enum eUsedControl
        ''' <summary>
        ''' Selects which inner input is shown and used for transfers; the other input is hidden by
        ''' UpdategGlobalValueCntrl.
        ''' </summary>
        ctlNumericUpDown
        gGlobalValidatedTextBoxCntrl
    End Enum

    ''
    '' used control field
    Private _usedControl As eUsedControl = eUsedControl.ctlNumericUpDown
    ''
    '' typical measures
    Private Const _HEIGHT_VALUECNTRL As Integer = 20
    Private Const _HEIGHT_LABEL As Integer = 16
    Private Const _HEIGHT_TEXTBOX As Integer = 20

    ''
    '' enum display type
    Public Enum ENUM_VALUECNTRL_DISPLAYTYPE
        ENUM_VALUECNTRL_DISPLAYTYPE_NAME_TEXT_UNIT = 1
        ENUM_VALUECNTRL_DISPLAYTYPE_TEXT_UNIT = 2
        ENUM_VALUECNTRL_DISPLAYTYPE_TEXT = 3
        ENUM_VALUECNTRL_DISPLAYTYPE_NAME_TEXT_UNIT_AS_RESULT = 4
        ENUM_VALUECNTRL_DISPLAYTYPE_TEXT_UNIT_AS_RESULT = 5
        ENUM_VALUECNTRL_DISPLAYTYPE_TEXT_AS_RESULT = 6
    End Enum

    ''
    '' field variables
    Private propVarDisabledType As ENUM_VALUECNTRL_DISABLEDTYPE = ENUM_VALUECNTRL_DISABLEDTYPE.ENUM_VALUECNTRL_ALL_CONTROLS_DISABLED
    ''' <summary>
    ''' When True, each edit is written into the bound value at once; when False, edits are only
    ''' validated on a clone.
    ''' </summary>
    Private propVarTransfertCntrlToValueImmediatly As Boolean = True
    ''' <summary>
    ''' Declared WithEvents so that assigning a new value object moves the ValueChanged and
    ''' UpdateBound handlers below to that object.
    ''' </summary>
    Private WithEvents _valueC As gGlobalValueC = Nothing
    Private propVariNameLeft As Integer = DEFAULT_NAMELEFT
    Private propVariTextBoxLeft As Integer = DEFAULT_TEXTBOXLEFT
    Private propVariUnitLeft As Integer = DEFAULT_UNITLEFT
    Private propVarenabled As Boolean = True
    Private propVareDisplayType As ENUM_VALUECNTRL_DISPLAYTYPE = ENUM_VALUECNTRL_DISPLAYTYPE.ENUM_VALUECNTRL_DISPLAYTYPE_NAME_TEXT_UNIT
    Private propVarbNameVisible As Boolean = True
    Private propVarbUnitVisible As Boolean = True
    Private propVarbLocked As Boolean = False
    Private propVarBackcolor As Drawing.Color = SystemColors.Control
    Private mvarUnitAndLabelEnabled As Boolean = True
    Private propVarUnitDesignTime As String = ""
    Private propVarNameDesignTime As String = ""
    ''' <summary>
    ''' Padding in pixels between the input's right edge and its validation icon, passed to
    ''' whichever input is shown.
    ''' </summary>
    Private _validationIconPadding As Integer = 6
    Private _validationIcons As Boolean = True

    Public Property ValidationIconPadding As Integer
        Get
            Return _validationIconPadding
        End Get
        Set(value As Integer)
            _validationIconPadding = value

            ' The inner inputs only pick up the new padding here, because UpdategGlobalValueCntrl
            ' copies it to them.
            UpdategGlobalValueCntrl()
        End Set
    End Property

    Public Property ValidationIcons As Boolean
        Get
            Return _validationIcons
        End Get
        Set(value As Boolean)
            _validationIcons = value

            UpdategGlobalValueCntrl()
        End Set
    End Property

    ' property DisabledType
    Public Property DisabledType As ENUM_VALUECNTRL_DISABLEDTYPE 'ENUM_VALUECNTRL_DISABLEDTYPE
        Get
            DisabledType = propVarDisabledType
        End Get
        Set(value As ENUM_VALUECNTRL_DISABLEDTYPE)
            propVarDisabledType = value
            ' The layout is refreshed first, and then HandleEnabledState applies the new rule to
            ' the base control and both inputs.
            UpdategGlobalValueCntrl()
            HandleEnabledState()
        End Set
    End Property

    ' property transfer if value changed
    Public Property TransfertCntrlToValueImmediatly As Boolean
        Get
            TransfertCntrlToValueImmediatly = propVarTransfertCntrlToValueImmediatly
        End Get
        Set(value As Boolean)
            ' No refresh is needed, because the flag is read only when the next text change
            ' arrives in UsedControl_Changed.
            propVarTransfertCntrlToValueImmediatly = value
        End Set
    End Property

    ' property iNameLeft
    Public Property NameLeft As Integer
        Get
            NameLeft = propVariNameLeft
        End Get
        Set(value As Integer)
            propVariNameLeft = value
            UpdategGlobalValueCntrl()
        End Set
    End Property

    ' property iTextBoxLeft
    Public Property TextBoxLeft As Integer
        Get
            TextBoxLeft = propVariTextBoxLeft
        End Get
        Set(value As Integer)
            propVariTextBoxLeft = value
            UpdategGlobalValueCntrl()
        End Set
    End Property

    ' property iUnitLeft
    Public Property UnitLeft As Integer
        Get
            UnitLeft = propVariUnitLeft
        End Get
        Set(value As Integer)
            propVariUnitLeft = value
            UpdategGlobalValueCntrl()
        End Set
    End Property

    ' property enabled
    Public Property Enabled As Boolean
        Get
            Enabled = propVarenabled
        End Get
        Set(value As Boolean)
            propVarenabled = value
            UpdategGlobalValueCntrl()
            ' Enabled is stored in its own field; HandleEnabledState then decides whether the base
            ' control follows it or stays enabled.
            HandleEnabledState()
        End Set
    End Property

    ' property DisplayType
    Public Property DisplayType As ENUM_VALUECNTRL_DISPLAYTYPE
        Get
            DisplayType = propVareDisplayType
        End Get
        Set(value As ENUM_VALUECNTRL_DISPLAYTYPE)
            propVareDisplayType = value
            UpdategGlobalValueCntrl()
        End Set
    End Property

    ' property NameVisible
    Public Property NameVisible As Boolean
        Get
            NameVisible = propVarbNameVisible
        End Get
        Set(value As Boolean)
            propVarbNameVisible = value
            UpdategGlobalValueCntrl()
        End Set
    End Property

    ' property UnitVisible
    Public Property UnitVisible As Boolean
        Get
            UnitVisible = propVarbUnitVisible
        End Get
        Set(value As Boolean)
            propVarbUnitVisible = value
            UpdategGlobalValueCntrl()
        End Set
    End Property

    ' property Locked
    Public Property Locked As Boolean
        Get
            Locked = propVarbLocked
        End Get
        Set(value As Boolean)
            propVarbLocked = value
            UpdategGlobalValueCntrl()
        End Set
    End Property

    ' property UnitDesignTime
    Public Property UnitDesignTime As String
        Get
            ' In the designer, an empty unit is shown as "n/a" so the label is never blank.
            UnitDesignTime = IIf(propVarUnitDesignTime <> "", propVarUnitDesignTime, "n/a")
        End Get
        Set(value As String)
            propVarUnitDesignTime = value
            ' The stored text is used only by the paint handler in design mode, so at run time the
            ' setter does not need to redraw.
            If Me.DesignMode = True Then
                UpdategGlobalValueCntrl()
                Me.Invalidate()
            End If
        End Set
    End Property

    ' property NameDesignTime
    Public Property NameDesignTime As String
        Get
            ' An empty name falls back to "Caption" for the design-time preview.
            NameDesignTime = IIf(propVarNameDesignTime <> "", propVarNameDesignTime, "Caption")
        End Get
        Set(value As String)
            propVarNameDesignTime = value
            If Me.DesignMode = True Then
                UpdategGlobalValueCntrl()
                Me.Invalidate()
            End If
        End Set
    End Property

    ' property used control
    Public Property UsedControl() As eUsedControl
        Get
            UsedControl = _usedControl
        End Get
        Set(ByVal value As eUsedControl)
            _usedControl = value
            UpdategGlobalValueCntrl()
        End Set
    End Property
    ''
    '' get used control
    Private Function GetUsedControl() As gGlobalValueCntrlContainedCntrlInterface

        ' Stays Nothing if _usedControl matches neither case.
        Dim returnUsedControl As gGlobalValueCntrlContainedCntrlInterface = Nothing

        Select Case _usedControl
            Case eUsedControl.ctlNumericUpDown
                returnUsedControl = ctlNud
            Case eUsedControl.gGlobalValidatedTextBoxCntrl
                returnUsedControl = ctlValTextBox
        End Select

        Return returnUsedControl
    End Function

    ''
    '' repaint
    Private Sub UpdategGlobalValueCntrl()

        ' enter transfer (for setting values)
        IsInTransfer.Up()

        ' init
        lblName.Left = 0
        ' Both inputs are hidden first, so only the one chosen in the Select below ends up
        ' visible.
        ctlNud.Visible = False
        ctlValTextBox.Visible = False
        ' Locked makes both inputs read-only, so no edit reaches the bound value.
        ctlNud.ReadOnly = Me.Locked
        ctlValTextBox.ReadOnly = Me.Locked

        ' circle
        Select Case UsedControl
            Case eUsedControl.ctlNumericUpDown
                ctlNud.Top = 0
                ' Negative positions are clamped, so a TextBoxLeft of -5 places the input at 0.
                ctlNud.Left = Max(Me.TextBoxLeft, 0)
                ctlNud.Visible = True
                ctlNud.ValidationIconPadding = Me.ValidationIconPadding
                ctlNud.ValidationIcons = Me.ValidationIcons

                If _valueC IsNot Nothing Then
                    ' Lets the bound value object apply its own settings to the input; this is
                    ' skipped while nothing is bound.
                    _valueC.SetControlProperties(ctlNud)
                End If
            Case eUsedControl.gGlobalValidatedTextBoxCntrl
                ctlValTextBox.Top = 0
                ctlValTextBox.Left = Max(Me.TextBoxLeft, 0)
                ctlValTextBox.Visible = True
                ctlValTextBox.ValidationIconPadding = Me.ValidationIconPadding
                ctlValTextBox.ValidationIcons = Me.ValidationIcons

                If _valueC IsNot Nothing Then
                    _valueC.SetControlProperties(ctlValTextBox)
                End If
        End Select

        ' UnitLeft is clamped the same way as TextBoxLeft.
        lblUnit.Left = Max(Me.UnitLeft, 0)

        ' Invalidating triggers the paint handler, which is where the label texts are refreshed.
        Me.Invalidate()

        ' leave transfer
        IsInTransfer.Down()

    End Sub

    ''
    '' paint control
    Private Sub gGlobalValueCntrl_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint


        ' The label texts are reassigned on every paint, so a changed Name or UnitNameShort shows
        ' up on the next repaint without any extra call.
        If IsInPaint.IsZero Then
            IsInPaint.Up()

            If DesignMode = True Then
                lblName.Text = NameDesignTime
                lblUnit.Text = UnitDesignTime
                DrawErrorProviderPosDesignTime(e.Graphics)
            Else
                ' With nothing bound, both labels are cleared rather than keeping text from an
                ' earlier binding.
                lblName.Text = If(_valueC IsNot Nothing, _valueC.Name, "")
                lblUnit.Text = If(_valueC IsNot Nothing, _valueC.UnitNameShort, "")
            End If

            lblName.Invalidate()
            lblUnit.Invalidate()
            ctlNud.Invalidate()
            ctlValTextBox.Invalidate()

            IsInPaint.Down()
        End If
    End Sub

    Private Sub DrawErrorProviderPosDesignTime(pGraphics As Drawing.Graphics)
        ' Draws a preview of where the validation icon will appear, only in the designer and only
        ' when icons are enabled.
        If Me.DesignMode And Me.ValidationIcons = True Then
            Dim iX As Integer = 0
            Dim iY As Integer
            Dim icon As System.Drawing.Icon = Nothing

            Select Case UsedControl
                Case eUsedControl.ctlNumericUpDown
                    ' The icon's x is the input's right edge plus its padding: an input at 72 that
                    ' is 100 pixels wide, with padding 6, puts the icon at 178.
                    iX = ctlNud.Left + ctlNud.Width + ctlNud.ValidationIconPadding
                    icon = ctlNud.GetIconForDesignTime
                Case eUsedControl.gGlobalValidatedTextBoxCntrl
                    iX = ctlValTextBox.Left + ctlValTextBox.Width + ctlValTextBox.ValidationIconPadding
                    icon = ctlValTextBox.GetIconForDesignTime
            End Select

            If icon IsNot Nothing Then
                Dim iconSize As Integer = 16

                ' The 16-pixel icon is centred vertically; with the fixed height of 20 the result
                ' is (20 - 16) / 2 = 2.
                iY = (Me.Height - iconSize) / 2

                pGraphics.DrawIcon(icon, New Rectangle(iX, iY, 16, 16))
            End If
        End If
    End Sub

    ''
    '' handle enabled state
    Private Sub HandleEnabledState()

        ' The base control first follows Enabled, and the INPUT_DISABLED branch below overrides
        ' this.
        MyBase.Enabled = Enabled

        If propVarDisabledType = ENUM_VALUECNTRL_DISABLEDTYPE.ENUM_VALUECNTRL_ALL_CONTROLS_DISABLED Then
            ctlNud.Enabled = Enabled
            ctlValTextBox.Enabled = Enabled
            mvarUnitAndLabelEnabled = Enabled
        ElseIf propVarDisabledType = ENUM_VALUECNTRL_DISABLEDTYPE.ENUM_VALUECNTRL_INPUT_DISABLED Then
            ' Keeps the container enabled so the labels stay active while only the inputs follow
            ' Enabled.
            MyBase.Enabled = True
            ctlNud.Enabled = Enabled
            ctlValTextBox.Enabled = Enabled
            mvarUnitAndLabelEnabled = True
        End If

        Me.Invalidate()
    End Sub

    Private Sub ctlNud_GotFocus(sender As System.Object, e As System.EventArgs) Handles ctlNud.GotFocus
        RaiseEvent ValueCntrlGotFocus()
    End Sub

    Private Sub ctlNud_LostFocus(sender As System.Object, e As System.EventArgs) Handles ctlNud.LostFocus
        RaiseEvent ValueCntrlLostFocus()
    End Sub

    Private Sub ctlValTextBox_GotFocus(sender As System.Object, e As System.EventArgs) Handles ctlValTextBox.GotFocus
        RaiseEvent ValueCntrlGotFocus()
    End Sub


    Private Sub ctlValTextBox_LostFocus(sender As System.Object, e As System.EventArgs) Handles ctlValTextBox.LostFocus
        RaiseEvent ValueCntrlLostFocus()
    End Sub

    ' property ValueC
    Public Property ValueC As gGlobalValueC
        Get
            ValueC = _valueC
        End Get
        Set(value As gGlobalValueC)
            ' Unlike ValueCSilent, this setter also copies the new value into the inputs after the
            ' layout refresh.
            _valueC = value
            UpdategGlobalValueCntrl()
            TransferValueToCntrl()
        End Set
    End Property

    ' property ValueCSilent
    Public Property ValueCSilent As gGlobalValueC
        Get
            ValueCSilent = _valueC
        End Get
        Set(value As gGlobalValueC)
            _valueC = value
            ' Rebinds and reapplies control properties but leaves the inputs showing what they
            ' held before.
            UpdategGlobalValueCntrl()
        End Set
    End Property

    '''---------------------------------------------------------------------------------
    ''' Member : TransferValueToControl, TransferControlToValue
    ''' purpose: transfer without events
    '
    Public Sub TransferValueToCntrl()

        ' enter transfer
        IsInTransfer.Up()

        ' value to control
        If _valueC IsNot Nothing Then
            ' The value's events are switched off while both inputs are filled, so this copy does
            ' not raise ValueChanged; filling the hidden input too keeps it current if UsedControl
            ' changes later.
            _valueC.EventsDisable()
            ctlNud.Value = _valueC.Value
            ctlValTextBox.Value = _valueC.Value
            _valueC.EventsEnable()
        End If

        ' leave transfer
        IsInTransfer.Down()
    End Sub
    ''
    '' first stage raise  
    Public Sub TransferCntrlToValue()

        ' enter transfer
        IsInTransfer.Up()

        ' control to value
        If _valueC IsNot Nothing Then

            ' by type
            Select Case UsedControl
                Case eUsedControl.ctlNumericUpDown
                    _valueC.Value = SafeCDbl(ctlNud.Text, False)

                Case eUsedControl.gGlobalValidatedTextBoxCntrl
                    _valueC.Value = SafeCDbl(ctlValTextBox.Text, False)
            End Select

        End If

        ' leave transfer
        IsInTransfer.Down()

    End Sub

    ''
    '' validate silent
    Public Sub UsedControl_Changed(sender As Object, e As System.EventArgs) Handles ctlNud.TextChanged, ctlValTextBox.TextChanged

        ' check if in transfer
        If Not IsInTransfer.IsZero Then Exit Sub

        ' enter transfer
        IsInTransfer.Up()

        ' init
        Dim bReturn As Boolean = True
        Dim sEMsg As String = ""

        ' is class registered 
        If _valueC IsNot Nothing Then

            ' transfer silent - hopefully only one time
            If TransfertCntrlToValueImmediatly = True Then
                ' The value's events are switched off around the write, so listeners on the value
                ' are not notified for each keystroke.
                _valueC.EventsDisable()
                TransferCntrlToValue()
                _valueC.EventsEnable()

                ' validate
                bReturn = _valueC.ValidateSilent(sEMsg)

                ' clone and transfer - only for validation
            Else

                ' clone
                Dim _clone As gGlobalValueC
                ' The edit is tried on a copy, so validation runs while the bound value keeps its
                ' old content until TransferCntrlToValue is called.
                _clone = _valueC.Clone

                ' by type
                Select Case UsedControl
                    Case eUsedControl.ctlNumericUpDown
                        _clone.Value = SafeCDbl(ctlNud.Text, False)
                    Case eUsedControl.gGlobalValidatedTextBoxCntrl
                        _clone.Value = SafeCDbl(ctlValTextBox.Text, False)
                End Select

                ' validate
                bReturn = _clone.ValidateSilent(sEMsg)

            End If
        End If

        ' set transfer down
        IsInTransfer.Down()

        ' raise event that control changed
        RaiseEvent ValueCntrlChange()

    End Sub

    ''
    '' handle valueC change from other source
    Private Sub propVarValueC_ValueChanged() Handles _valueC.ValueChanged

        ' check if transfer going on
        If IsInTransfer.IsZero Then

            ' disable events
            If _valueC IsNot Nothing Then
                _valueC.EventsDisable()
            End If

            ' up transfer 
            IsInTransfer.Up()

            ' by type
            Select Case UsedControl
                Case eUsedControl.ctlNumericUpDown
                    ctlNud.Value = _valueC.Value

                Case eUsedControl.gGlobalValidatedTextBoxCntrl
                    ctlValTextBox.Value = _valueC.Value

            End Select

            ' enable events
            If _valueC IsNot Nothing Then
                _valueC.EventsEnable()
            End If

            ' reset transfer
            IsInTransfer.Down()

        End If

    End Sub

    ''
    '' handle value property changed
    Private Sub propVarValueC_UpdateBound() Handles _valueC.UpdateBound
        ' Raised by the value object when its bounds change, so the input receives the updated
        ' settings through SetControlProperties.
        UpdategGlobalValueCntrl()
    End Sub

    ''
    '' handle GlobalValueCntrl Layout
    Private Sub gGlobalValueCntrl_Layout(sender As System.Object, e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        ' Every layout pass reapplies positions and control settings, so the inputs stay placed
        ' correctly after resizing.
        UpdategGlobalValueCntrl()
    End Sub

    ''
    '' overridden Size
    Public Shadows Property Size As System.Drawing.Size
        Get

            ' Height is always reported as 20, whatever the real base height is.
            Dim retSize As New System.Drawing.Size(Width, _HEIGHT_VALUECNTRL)
            Return retSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            ' Only the width is accepted: setting 300 by 50 gives 300 by 20.
            Dim newSize As System.Drawing.Size = New System.Drawing.Size(value.Width, _HEIGHT_VALUECNTRL)
            MyBase.Size = newSize
            UpdategGlobalValueCntrl()
        End Set
    End Property

    ''
    '' overridden height
    Public Shadows Property Height As Integer
        Get
            Height = _HEIGHT_VALUECNTRL
        End Get
        Set(value As Integer)
            ' The value passed in is ignored, and the height is always reset to 20.
            MyBase.Height = _HEIGHT_VALUECNTRL
        End Set
    End Property
End Class
