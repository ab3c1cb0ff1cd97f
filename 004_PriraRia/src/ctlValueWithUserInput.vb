''' <summary>
''' Binds one clsValueWithUserInput to a numeric box, an override checkbox, a default label and a
''' copy-default button, so the user either accepts the object's default or types their own value.
''' Init must run first; until then m_Initialized makes every sync a no-op. TransferToClass pulls
''' the checkbox and box into the object, and TransferFromClass pushes the object back out to the
''' controls. Most actions pull before they push, so unsaved edits survive a refresh.
''' m_InTransferToForm is raised during each push so the checkbox and box change events, which call
''' these same methods, do not re-enter while the form is being written.
''' </summary>
Public Class ctlValueWithUserInput

#Region " Declare "

    ''' <summary>
    ''' Nesting depth of writes made by code to the child controls; the event handlers act only
    ''' while it is zero, and each Up is paired with a Down so nested pushes still unwind to zero.
    ''' </summary>
    Private m_InTransferToForm As New clsCounter

    Private m_ValueWithUserInput As clsValueWithUserInput = Nothing
    ''' <summary>
    ''' Clone taken in Init; RevertToBackup copies it back onto the live object.
    ''' </summary>
    Private m_BackupValueWithUserInput As clsValueWithUserInput = Nothing

    Private m_Initialized As Boolean = False

    Private m_NameWithUnitDesignMode As String = ""
    Private m_DecimalPlacesDesignMode As Integer = 0

    ''' <summary>
    ''' Both flags only matter while overriding; see the visibility lines in TransferFromClass.
    ''' </summary>
    Private m_ShowValueDefaultOnOverride As Boolean = False
    Private m_ShowBtnCopyDefaultOnOverride As Boolean = False

#End Region

#Region " Public Functions "

    Public Overloads Sub Focus()

        Me.nudValue.Focus()

    End Sub

    Public Sub Init(ByVal pValueWithUserInput As clsValueWithUserInput)

        m_ValueWithUserInput = pValueWithUserInput

        m_BackupValueWithUserInput = pValueWithUserInput.Clone

        m_Initialized = True

        ' True so the name, decimal places, limits and value are all written on first display.
        TransferFromClass(True)

    End Sub

    Public Sub SetValueUseDefault()

        ' Does nothing when the object forces its mode or is already on default. TransferToClass
        ' runs first so the number in the box is saved into ValueUserInput before the box switches
        ' to showing the default.
        If Not m_ValueWithUserInput.ValueUseDefaultOrUserInputForced Then
            If Not m_ValueWithUserInput.ValueUseDefault Then

                TransferToClass()

                m_ValueWithUserInput.ValueUseDefault = True

                TransferFromClass(True)

            End If
        End If

    End Sub

    Public Sub SetValueUseUserInput()

        ' Mirror of SetValueUseDefault; after the switch the box shows the stored ValueUserInput
        ' within the object's own limits.
        If Not m_ValueWithUserInput.ValueUseDefaultOrUserInputForced Then
            If m_ValueWithUserInput.ValueUseDefault Then

                TransferToClass()

                m_ValueWithUserInput.ValueUseDefault = False

                TransferFromClass(True)

            End If
        End If

    End Sub

    Public Sub RevertToBackup()

        ' Only the object is reset; the controls keep showing the old state until something calls
        ' TransferFromClass.
        m_BackupValueWithUserInput.CopyPropertiesTo(m_ValueWithUserInput)

    End Sub

    ''' <summary>
    ''' Validates what is on screen without committing it. The object is snapshotted, loaded from
    ''' the form, validated and used to refresh the form, then restored from the snapshot.
    ''' Afterwards the object holds its values from before the call, and pOutMsg carries the
    ''' validator's message.
    ''' </summary>
    Public Function ValidateControl(ByRef pOutMsg As String) As Boolean

        Dim lReturnVal As Boolean = False

        Dim lTempMsg As String = ""
        Dim lTempValueWithUserInput As clsValueWithUserInput = m_ValueWithUserInput.Clone

        TransferToClass()

        lReturnVal = m_ValueWithUserInput.Validate(lTempMsg)

        pOutMsg = lTempMsg

        TransferFromClass(True)

        m_ValueWithUserInput.CopyPropertiesFrom(lTempValueWithUserInput)

        Return lReturnVal

    End Function

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' The raised counter stops the box change made by TransferFromClass from re-entering
    ''' nudValue_ValueChanged. The override state is saved first, then the user value is overwritten
    ''' with the default, so a default of 2.5 becomes the box value 2.5.
    ''' </summary>
    Private Sub btnCopyDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyDefault.Click

        m_InTransferToForm.Up()

        TransferToClass()

        m_ValueWithUserInput.ValueUserInput = m_ValueWithUserInput.ValueDefault

        TransferFromClass(True)

        m_InTransferToForm.Down()

    End Sub

    ''' <summary>
    ''' With pTransferNumericUpDown False, the name label, decimal places, limits and box value are
    ''' left alone; nudValue_ValueChanged relies on this so the number being edited is not
    ''' rewritten.
    ''' </summary>
    Public Sub TransferFromClass(ByVal pTransferNumericUpDown As Boolean)

        m_InTransferToForm.Up()

        Me.SuspendLayout()

        If m_Initialized Then

            ' Refreshed first so the label below and ValueDefaultNoUpdate read the current
            ' default.
            m_ValueWithUserInput.UpdateValueDefault()

            If Me.DesignMode Then
                ' Designer preview: a zero placeholder with the designed decimal places, e.g. 2
                ' gives "(Default 0.00)".
                Me.lblDefault.Text = "(Default " & Format("0." & New String("0"c, Me.DecimalPlacesDesignMode), "") & ")"
            Else
                Me.lblDefault.Text = "(Default " & m_ValueWithUserInput.ValueDefaultFormatted & ")"
            End If

            If pTransferNumericUpDown Then

                If Me.DesignMode Then
                    If Me.NameWithUnitDesignMode.Trim <> "" Then
                        Me.lblNameWithUnit.Text = Me.NameWithUnitDesignMode
                    Else
                        Me.lblNameWithUnit.Text = "<NAME_WITH_UNIT>"
                    End If
                    Me.nudValue.DecimalPlaces = Me.DecimalPlacesDesignMode
                Else
                    Me.lblNameWithUnit.Text = m_ValueWithUserInput.NameWithUnit

                    Me.nudValue.DecimalPlaces = m_ValueWithUserInput.DecimalPlaces
                End If

                ' In default mode the limits are widened to the full Decimal range so any default
                ' fits. Limits are set before Value because the box rejects a value outside its
                ' current range.
                If m_ValueWithUserInput.ValueUseDefault Then

                    Me.nudValue.Minimum = Decimal.MinValue

                    Me.nudValue.Maximum = Decimal.MaxValue

                    Me.nudValue.Value = m_ValueWithUserInput.ValueDefaultNoUpdate

                Else
                    Me.nudValue.Minimum = m_ValueWithUserInput.ValueMinimum

                    Me.nudValue.Maximum = m_ValueWithUserInput.ValueMaximum

                    Me.nudValue.Value = m_ValueWithUserInput.ValueUserInput

                End If

            End If

            ' The box is editable only while overriding, and the checkbox is locked when the
            ' object forces its mode.
            Me.nudValue.ReadOnly = m_ValueWithUserInput.ValueUseDefault

            Me.chkOverride.Checked = Not m_ValueWithUserInput.ValueUseDefault

            Me.lblNameWithUnit.Enabled = MyBase.Enabled
            Me.nudValue.Enabled = MyBase.Enabled
            Me.chkOverride.Enabled = MyBase.Enabled And Not m_ValueWithUserInput.ValueUseDefaultOrUserInputForced
            Me.lblDefault.Enabled = MyBase.Enabled

            ' The default label and copy button appear only while overriding and only if their
            ' Show flag is set.
            Me.lblDefault.Visible = (Not m_ValueWithUserInput.ValueUseDefault) And m_ShowValueDefaultOnOverride
            Me.btnCopyDefault.Visible = (Not m_ValueWithUserInput.ValueUseDefault) And m_ShowBtnCopyDefaultOnOverride

        End If

        Me.ResumeLayout()

        m_InTransferToForm.Down()

    End Sub

    ''' <summary>
    ''' In default mode only the flag is written, so ValueUserInput keeps the user's last number for
    ''' when override is turned back on.
    ''' </summary>
    Public Sub TransferToClass()

        If m_Initialized Then
            m_ValueWithUserInput.ValueUseDefault = Not Me.chkOverride.Checked
            If Me.chkOverride.Checked Then
                m_ValueWithUserInput.ValueUserInput = Me.nudValue.Value
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both flags come from the new checked state and are always opposites, so exactly one branch
    ''' runs. Checked loads the saved user value into the box; unchecked refreshes the default and
    ''' shows it. Because the guard is zero here, those box assignments also fire
    ''' nudValue_ValueChanged before the mode flag is written below.
    ''' </summary>
    Private Sub chkOverride_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOverride.CheckedChanged

        If m_InTransferToForm.IsZero And m_Initialized Then

            Dim lOldNoOverride As Boolean = Not Me.chkOverride.Checked
            Dim lNewNoOverride As Boolean = Me.chkOverride.Checked

            If Not lOldNoOverride And lNewNoOverride Then 'From default to user input
                Me.nudValue.Value = Me.m_ValueWithUserInput.ValueUserInput
            End If

            If lOldNoOverride And Not lNewNoOverride Then 'From user input to default
                Me.m_ValueWithUserInput.UpdateValueDefault()

                Me.nudValue.Value = Me.m_ValueWithUserInput.ValueDefault
            End If

            Me.m_ValueWithUserInput.ValueUseDefault = Not Me.chkOverride.Checked

            ' True also applies the limits that belong to the new mode before the value is set.
            TransferFromClass(True)

        End If

    End Sub

    ''' <summary>
    ''' Only user edits get past the guard. The push uses False so the label and visibility refresh
    ''' without rewriting the box being typed into.
    ''' </summary>
    Private Sub nudValue_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudValue.ValueChanged

        If m_InTransferToForm.IsZero And m_Initialized Then

            TransferToClass()

            TransferFromClass(False)

        End If

    End Sub

#End Region


#Region " Public Properties "

    ''' <summary>
    ''' Returns the same object passed to Init, or Nothing before Init.
    ''' </summary>
    Public ReadOnly Property ValueWithUserInput() As clsValueWithUserInput
        Get
            Return m_ValueWithUserInput
        End Get
    End Property

#End Region

#Region " Public Properties - Visual Studio "

    ''' <summary>
    ''' Layout passthroughs like this one expose the child controls' positions and sizes to the
    ''' designer.
    ''' </summary>
    <ComponentModel.Category("ctlValueWithUserInput"), ComponentModel.Description("NumericUpDownLeft")> Public Property NumericUpDownLeft() As Integer

        Get
            Return Me.nudValue.Left
        End Get
        Set(ByVal value As Integer)
            Me.nudValue.Left = value
        End Set

    End Property

    <ComponentModel.Category("ctlValueWithUserInput"), ComponentModel.Description("NumericUpDownWidth")> Public Property NumericUpDownWidth() As Integer

        Get
            Return Me.nudValue.Width
        End Get
        Set(ByVal value As Integer)
            Me.nudValue.Width = value
        End Set

    End Property

    <ComponentModel.Category("ctlValueWithUserInput"), ComponentModel.Description("ChkOverrideLeft")> Public Property ChkOverrideLeft() As Integer

        Get
            Return Me.chkOverride.Left
        End Get
        Set(ByVal value As Integer)
            Me.chkOverride.Left = value
        End Set

    End Property

    ''' <summary>
    ''' Used only in design mode; a blank or all-space name shows the placeholder
    ''' &lt;NAME_WITH_UNIT&gt;.
    ''' </summary>
    <ComponentModel.Category("ctlValueWithUserInput"), ComponentModel.Description("NameWithUnitDesignMode")> Public Property NameWithUnitDesignMode() As String

        Get
            Return m_NameWithUnitDesignMode
        End Get
        Set(ByVal value As String)
            m_NameWithUnitDesignMode = value

            If Me.DesignMode Then
                If Me.NameWithUnitDesignMode.Trim <> "" Then
                    Me.lblNameWithUnit.Text = Me.NameWithUnitDesignMode
                Else
                    Me.lblNameWithUnit.Text = "<NAME_WITH_UNIT>"
                End If
            End If

        End Set

    End Property

    ''' <summary>
    ''' Applied to the box immediately in design mode; at run time DecimalPlaces comes from the
    ''' object instead.
    ''' </summary>
    <ComponentModel.Category("ctlValueWithUserInput"), ComponentModel.Description("DecimalPlacesDesignMode")> Public Property DecimalPlacesDesignMode() As Integer

        Get
            Return m_DecimalPlacesDesignMode
        End Get
        Set(ByVal value As Integer)
            m_DecimalPlacesDesignMode = value

            If Me.DesignMode Then
                Me.nudValue.DecimalPlaces = Me.DecimalPlacesDesignMode
            End If

        End Set

    End Property

    ''' <summary>
    ''' Shadows the base property so that changing it re-syncs the children, whose Enabled values
    ''' TransferFromClass copies from MyBase.Enabled. The pull runs first so pending edits are kept.
    ''' </summary>
    <ComponentModel.Category("ctlValueWithUserInput"), ComponentModel.Description("Enabled")> Public Shadows Property Enabled() As Boolean

        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value

            TransferToClass()

            TransferFromClass(True)

        End Set

    End Property

    ''' <summary>
    ''' Display-option setters re-sync the same way so visibility updates at once; before Init both
    ''' transfers do nothing.
    ''' </summary>
    <ComponentModel.Category("ctlValueWithUserInput"), ComponentModel.Description("ShowValueDefaultOnOverride")> Public Property ShowValueDefaultOnOverride() As Boolean

        Get
            Return m_ShowValueDefaultOnOverride
        End Get
        Set(ByVal value As Boolean)
            m_ShowValueDefaultOnOverride = value

            TransferToClass()

            TransferFromClass(True)

        End Set

    End Property

    <ComponentModel.Category("ctlValueWithUserInput"), ComponentModel.Description("LblDefaultLeft")> Public Property LblDefaultLeft() As Integer

        Get
            Return Me.lblDefault.Left
        End Get
        Set(ByVal value As Integer)
            Me.lblDefault.Left = value
        End Set

    End Property

    <ComponentModel.Category("ctlValueWithUserInput"), ComponentModel.Description("LblDefaultWidth")> Public Property LblDefaultWidth() As Integer

        Get
            Return Me.lblDefault.Width
        End Get
        Set(ByVal value As Integer)
            Me.lblDefault.Width = value
        End Set

    End Property

    <ComponentModel.Category("ctlValueWithUserInput"), ComponentModel.Description("BtnCopyDefaultLeft")> Public Property BtnUseDefaultLeft() As Integer

        Get
            Return Me.btnCopyDefault.Left
        End Get
        Set(ByVal value As Integer)
            Me.btnCopyDefault.Left = value
        End Set

    End Property

    ''' <summary>
    ''' Same pull-then-push as ShowValueDefaultOnOverride, here controlling the visibility of
    ''' btnCopyDefault.
    ''' </summary>
    <ComponentModel.Category("ctlValueWithUserInput"), ComponentModel.Description("ShowBtnCopyDefaultOnOverride")> Public Property ShowBtnCopyDefaultOnOverride() As Boolean

        Get
            Return m_ShowBtnCopyDefaultOnOverride
        End Get
        Set(ByVal value As Boolean)
            m_ShowBtnCopyDefaultOnOverride = value

            TransferToClass()

            TransferFromClass(True)

        End Set

    End Property

#End Region

End Class
