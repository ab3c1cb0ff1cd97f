''' <summary>
''' Binds one recommendation object to a set of form controls and keeps the two in step.
''' TransferRecToControls fills the combo lists, copies the recommendation's values into the
''' controls, and sets each control's enabled, visible or read-only state from the recommendation's
''' kind (user or NCM), its Edited flag and the control mode; TransferRecFromControls writes the
''' control values back. A counter is raised for the whole of TransferRecToControls so that the
''' change handlers ignore the events the transfer itself raises. A change made by the user stores
''' every control into the recommendation and then redisplays it. ValidateRec checks the control
''' contents and reports the first problem it finds in a dialog, and the recommendation must be
''' assigned before TransferRecToControls is called.
''' </summary>
Friend Class ctlRecommendation
    ' Remarks: 
    ' -   For a stepwise display of values from the recommendation to the controls
    '     everytime when values were loaded from the recommendation or stored into
    '     the recommendation the following calling structure should be applied:
    '         m_InTransferToControls.Up()
    '         YOUR TRANSFER FROM/INTO THE CONTROLS
    '         m_InTransferToControls.Down()
    '     This means especially "TransferRecToControls"
    '     Private variable "m_InTransferToControls" is a counter for this usage
    '   You see this for example in "TransferRecToControls"    
    '   All controls which can show values of the recommendation check for themself, 
    '   if "m_InTransferToControls.IsZero()" to not run another "TransferRecToControls"
    '   while still transfering values.
    '   You see this for example in all the "cmbYYY_SelectedIndexChanged" functions

    ' #########################################################################
    '// BEGIN MEMBER VARIABLES
    ' ########################################################################
    Private m_InTransferToControls As New clsCounter        ' counter for recursive calls of functions   
    ''' <summary>
    ''' Only held here: nothing reaches the controls until TransferRecToControls runs, and while it
    ''' is Nothing the change handlers do nothing.
    ''' </summary>
    Private m_Recommendation As clsRecommendation          ' recommendation which should be shown in the form
    ''' <summary>
    ''' Starts in EDIT, so a newly created control allows editing unless the caller switches it to
    ''' READ_ONLY.
    ''' </summary>
    Private m_CONTROL_MODE As eCONTROL_MODE = eCONTROL_MODE.EDIT   ' control mode
    ' #########################################################################
    '// BEGIN MEMBER VARIABLES
    ' ########################################################################
#Region "Member variables"

    ' *****************************************************************************
    ' ENUM eCONTROL_MODE
    ' *****************************************************************************
    Public Enum eCONTROL_MODE
        ''' <summary>
        ''' Every editable control is locked, and TransferRecFromControlsINTERNAL returns without
        ''' writing anything.
        ''' </summary>
        READ_ONLY
        ''' <summary>
        ''' Controls are enabled according to the recommendation's kind and Edited flag.
        ''' </summary>
        EDIT
    End Enum

    ' *****************************************************************************
    ' PUBLIC PROPERTY:
    '   -/Set CONTROL_MODE
    ' *****************************************************************************
    Public Property CONTROL_MODE() As eCONTROL_MODE
        Get
            ' Changing the mode only stores it; the controls keep their old enabled and read-only
            ' states until TransferRecToControls runs again.
            CONTROL_MODE = m_CONTROL_MODE
        End Get
        Set(ByVal Value As eCONTROL_MODE)
            m_CONTROL_MODE = Value
        End Set
    End Property

    ' *****************************************************************************
    ' PUBLIC PROPERTY:
    '   -/Set IsReadOnly
    ' *****************************************************************************
    Public ReadOnly Property IsReadonly() As Boolean
        Get
            ' True only for READ_ONLY, which makes it the exact opposite of IsEditable while the
            ' enum has just these two values.
            IsReadonly = (m_CONTROL_MODE = eCONTROL_MODE.READ_ONLY)
        End Get
    End Property

    ' *****************************************************************************
    ' PUBLIC PROPERTY:
    '   -/Set IsEditable
    ' *****************************************************************************
    Public ReadOnly Property IsEditable() As Boolean
        Get
            ' This is combined with And into every Enabled flag below, so READ_ONLY disables all
            ' of them regardless of the recommendation.
            IsEditable = (m_CONTROL_MODE = eCONTROL_MODE.EDIT)
        End Get
    End Property

    ' *****************************************************************************
    ' PUBLIC PROPERTY:
    '   -/Set Recommendation to be shown in this form
    ' *****************************************************************************
    Public Property Recommendation() As clsRecommendation
        Get
            ' Returns the same object the controls write into, so callers see edits as soon as a
            ' handler has stored them.
            Recommendation = m_Recommendation
        End Get
        Set(ByVal Value As clsRecommendation)
            ' No redisplay happens here; call TransferRecToControls afterwards to show the new
            ' recommendation.
            m_Recommendation = Value
        End Set
    End Property
#End Region

    ' #########################################################################
    '// BEGIN PUBLIC SUBS AND FUNCTIONS
    ' ########################################################################
#Region "PUBLIC SUBS AND FUNCTIONS"

    ' *****************************************************************************
    ' Transfers the settings from the recommendation to the controls
    ' *****************************************************************************
    Public Sub TransferRecToControls()

        ' Raising the counter before any control is touched stops the Text and Checked assignments
        ' below from firing handlers that would store half-filled controls back and start a nested
        ' transfer.
        m_InTransferToControls.Up()

        ' The lists are refilled on every call, including each redisplay that follows a user
        ' change, so the Text assignments below always pick from a fresh list.
        basRecommendations.Fill_Cmb_Category(cmbCategory)
        basRecommendations.Fill_Cmb_HighMediumLowUnknown(cmbEnergyImpact)
        basRecommendations.Fill_Cmb_HighMediumLowUnknown(cmbCO2Impact)
        basRecommendations.Fill_Cmb_LongMediumShortUnknown(cmbPayback)
        basRecommendations.Fill_Cmb_GoodFairPoorUnknown(cmbCO2SavePound)

        ' ##############################################################
        ' category
        ' ##############################################################
        cmbCategory.Enabled = (m_Recommendation.IsRecUser) And (IsEditable)
        ' Only user recommendations may change their category; for an NCM one the combo shows the
        ' value but stays disabled even in EDIT mode.
        cmbCategory.Text = m_Recommendation.Category_SBEMString

        ' ##############################################################
        ' edited
        ' ##############################################################
        chkEdited.Visible = m_Recommendation.IsRecNCM()
        ' The Edited flag means something only for NCM recommendations, so the box is hidden for
        ' user ones but is still loaded and stored.
        chkEdited.Checked = m_Recommendation.Edited
        chkEdited.Enabled = IsEditable

        ' ##############################################################
        ' code
        ' ##############################################################
        txtCode.Text = m_Recommendation.Code_SBEMString
        ' The code is always read-only, yet TransferRecFromControlsINTERNAL still writes it back,
        ' so the value round-trips unchanged.
        txtCode.ReadOnly = True

        ' ##############################################################
        ' user taken out
        ' ##############################################################
        chkUserTakenOut.Checked = m_Recommendation.UserTakenOut
        ' Taking a recommendation out is offered only for NCM recommendations in EDIT mode;
        ' otherwise the box is hidden.
        chkUserTakenOut.Enabled = (m_Recommendation.IsRecNCM()) And (IsEditable)
        chkUserTakenOut.Visible = m_Recommendation.IsRecNCM()

        ' ##############################################################
        ' recommendation text
        ' ##############################################################
        txtRecText.Text = m_Recommendation.RecText
        ' The text is editable only for a user recommendation in EDIT mode; NCM text is always
        ' locked.
        txtRecText.ReadOnly = (m_Recommendation.IsRecNCM()) Or (IsReadonly)

        ' ##############################################################
        ' assessor comments
        ' ##############################################################
        txtRecComment.Text = m_Recommendation.RecComment_ACTIVE
        ' For NCM the comment opens only once Edited is set: NCM with Edited False gives Not False
        ' = True, so it is read-only. NCM with Edited True, or any user recommendation, gives
        ' False, so only READ_ONLY locks it.
        txtRecComment.ReadOnly = IIf(m_Recommendation.IsRecNCM(), Not (m_Recommendation.Edited), False) Or IsReadonly

        ' ##############################################################
        ' energy impact
        ' ##############################################################
        cmbEnergyImpact.Text = m_Recommendation.EnergyImpact_SBEMString_ACTIVE
        ' Same rule for all five rating fields below: a user recommendation is always editable in
        ' EDIT mode; an NCM one only while Edited is True. Example: NCM, Edited False, EDIT mode
        ' gives False And True, so the combo is disabled.
        cmbEnergyImpact.Enabled = (IIf(m_Recommendation.IsRecUser(), True, m_Recommendation.Edited)) And (IsEditable)

        ' ##############################################################
        ' CO2 Impact
        ' ##############################################################
        cmbCO2Impact.Text = m_Recommendation.CO2Impact_SBEMString_ACTIVE
        cmbCO2Impact.Enabled = (IIf(m_Recommendation.IsRecUser(), True, m_Recommendation.Edited)) And (IsEditable)

        ' #####################################################################
        ' payback
        ' #####################################################################
        cmbPayback.Text = m_Recommendation.Payback_SBEMString_ACTIVE
        cmbPayback.Enabled = (IIf(m_Recommendation.IsRecUser(), True, m_Recommendation.Edited)) And (IsEditable)

        ' #####################################################################
        ' payback in years
        ' #####################################################################
        nudPaybackNum.Text = basGlobal.OptionalValueValueToString(m_Recommendation.PaybackNum_ACTIVE)
        nudPaybackNum.Enabled = (IIf(m_Recommendation.IsRecUser(), True, m_Recommendation.Edited)) And (IsEditable)

        ' #####################################################################
        ' CO2 save pound
        ' #####################################################################
        cmbCO2SavePound.Text = m_Recommendation.CO2SavePound_SBEMString_ACTIVE
        cmbCO2SavePound.Enabled = (IIf(m_Recommendation.IsRecUser(), True, m_Recommendation.Edited)) And (IsEditable)

        ' #####################################################################
        ' referenced object type
        ' #####################################################################
        basRecommendations.Fill_Cmb_RefObjectType(cmbRefObjectType, m_Recommendation.RefObjectType_Possible_Code)
        cmbRefObjectType.Text = m_Recommendation.RefObjectType_SBEMString_GUI
        cmbRefObjectType.Enabled = (m_Recommendation.IsRecUser And (IsEditable))

        ' #####################################################################
        ' referenced object name
        ' #####################################################################
        Select Case m_Recommendation.RefObjectType
            Case eRecommendationRefObjectType.BUILDING
                cmbRefObjectName.Visible = False

            Case  _
                eRecommendationRefObjectType.HVAC
                basRecommendations.Fill_Cmb_RefObjectName_HVAC(cmbRefObjectName)
                cmbRefObjectName.Text = m_Recommendation.RefObjectName
                cmbRefObjectName.Visible = True

            Case eRecommendationRefObjectType.DHW
                basRecommendations.Fill_Cmb_RefObjectName_DHW(cmbRefObjectName)
                cmbRefObjectName.Text = m_Recommendation.RefObjectName
                cmbRefObjectName.Visible = True

        End Select
        ' Enabled is set even when the combo is hidden for BUILDING, following the same
        ' user-and-EDIT rule as the type combo.
        cmbRefObjectName.Enabled = (m_Recommendation.IsRecUser And (IsEditable))

        ' #####################################################################
        ' is included in any report
        ' #####################################################################
        chkIncludedInReport.Enabled = False
        chkIncludedInReport.Visible = True
        chkIncludedInReport.Checked = m_Recommendation.IncludedInReport

        ' Lowering the counter again lets the handlers react to user changes; the Up and Down
        ' calls must stay paired or the handlers stay silent.
        m_InTransferToControls.Down()

    End Sub

    ' *****************************************************************************
    ' Transfers the settings from the controls to the recommendation
    ' *****************************************************************************
    Public Sub TransferRecFromControls()
        ' **********************************************************************
        ' Here, we internal call the transfer, but we report, that we like to
        ' transfer the edited flag from the control to the recommendation
        TransferRecFromControlsINTERNAL(True)
    End Sub
    ' *****************************************************************************
    ' Transfers the settings from the controls to the recommendation
    ' *****************************************************************************
    Private Sub TransferRecFromControlsINTERNAL(ByVal pHandleEditedFlag As Boolean)

        ' In READ_ONLY mode the recommendation is left untouched, even when a handler calls this
        ' method.
        If (CONTROL_MODE = eCONTROL_MODE.READ_ONLY) Then Return

        ' #####################################################################
        ' transfer the edited flag as first to the recommendation with 
        ' special behavior!
        ' #####################################################################
        If (pHandleEditedFlag) Then
            ' Only chkEdited_CheckedChanged passes False here, because it sets the Edited flag
            ' itself around this call.
            m_Recommendation.Edited = chkEdited.Checked
        End If
        ' #####################################################################
        ' specified references will be transfered in function: m_Recommendation 
        ' in their properties
        ' #####################################################################
        m_Recommendation.Category_SBEMString = cmbCategory.Text
        m_Recommendation.Code_SBEMString = txtCode.Text
        m_Recommendation.UserTakenOut = chkUserTakenOut.Checked
        m_Recommendation.RecText = txtRecText.Text
        m_Recommendation.RecComment_ACTIVE = txtRecComment.Text
        m_Recommendation.EnergyImpact_SBEMString_ACTIVE = cmbEnergyImpact.Text
        m_Recommendation.CO2Impact_SBEMString_ACTIVE = cmbCO2Impact.Text
        m_Recommendation.Payback_SBEMString_ACTIVE = cmbPayback.Text
        ' The text of the numeric box is parsed, so an empty or unset entry goes through the
        ' optional-value converter rather than a plain number.
        m_Recommendation.PaybackNum_ACTIVE = basGlobal.OptionalValueStringToValue(nudPaybackNum.Text)
        m_Recommendation.CO2SavePound_SBEMString_ACTIVE = cmbCO2SavePound.Text
        m_Recommendation.RefObjectType_SBEMString_GUI = cmbRefObjectType.Text
        ' This test runs after the type text has been stored, so it checks the recommendation's
        ' type after that assignment, not the type it had before.
        If (m_Recommendation.RefObjectType <> eRecommendationRefObjectType.BUILDING) Then
            ' The defaults are an empty name and ID -1; they are kept when nothing is selected or
            ' the selected entry is not found.
            Dim lName As String = ""
            Dim lID As Integer = -1

            ' A typed name that matches no list entry leaves SelectedIndex at -1, so it is stored
            ' as empty with ID -1 rather than as the typed text.
            If (cmbRefObjectName.SelectedIndex <> -1) Then
                lName = cmbRefObjectName.Text

                Select Case m_Recommendation.RefObjectType
                    Case eRecommendationRefObjectType.HVAC
                        ' The list entries were added by the HVAC fill routine, so the selected
                        ' item is read back as that entry type to get its unique ID.
                        Dim lCmbEntry As clsRecCmbEntryHVAC = CType(cmbRefObjectName.SelectedItem, clsRecCmbEntryHVAC)
                        If (Not lCmbEntry Is Nothing) Then
                            lID = lCmbEntry.UniqueID
                        End If
                    Case eRecommendationRefObjectType.DHW
                        ' Same as the HVAC branch, but for entries added by the DHW fill routine.
                        Dim lCmbEntry As clsRecCmbEntryDHW = CType(cmbRefObjectName.SelectedItem, clsRecCmbEntryDHW)
                        If (Not lCmbEntry Is Nothing) Then
                            lID = lCmbEntry.UniqueID
                        End If
                End Select

            End If
            m_Recommendation.RefObjectName = lName
            m_Recommendation.RefObjectUniqueID = lID
        Else
            m_Recommendation.RefObjectName = ""
            m_Recommendation.RefObjectUniqueID = -1
        End If

    End Sub

    ' *****************************************************************************
    ' Validates the user input of all fields of the recommendation
    ' *****************************************************************************
    Public Function ValidateRec() As Boolean
        ' lValid stays True until a check fails; lMerge holds the result of the current check
        ' only.
        Dim lValid As Boolean = True
        Dim lMerge As Boolean = True
        Dim lErrString As String = ""

        ' Nothing selected falls back to OTHER for the category and to BUILDING for the object
        ' type, and the combination check below is run on those defaults.
        Dim lCat As eRecommendationCategory = eRecommendationCategory.OTHER
        If (cmbCategory.SelectedIndex <> -1) Then
            Dim lCmbEntry As clsRecCmbEntryCategory = CType(cmbCategory.SelectedItem, clsRecCmbEntryCategory)
            If (Not lCmbEntry Is Nothing) Then
                lCat = lCmbEntry.Code
            End If
        End If

        Dim lRefObjectType As eRecommendationRefObjectType = eRecommendationRefObjectType.BUILDING
        If (cmbRefObjectType.SelectedIndex <> -1) Then
            Dim lCmbEntry As clsRecCmbEntryRefObjectType = CType(cmbRefObjectType.SelectedItem, clsRecCmbEntryRefObjectType)
            If (Not lCmbEntry Is Nothing) Then
                lRefObjectType = lCmbEntry.Code
            End If
        End If

        ' *********************************************************************
        ' check if the category is allowed to be combined with the type of
        ' reference object
        ' *********************************************************************
        If (lValid) Then
            ' The global table is indexed by category and object type and gives whether the pair
            ' is allowed; a False value produces the one error message here.
            lMerge = basGlobalSettings.RecCategories(lCat, lRefObjectType)

            If (Not lMerge) Then
                lErrString = "The category '" & clsRecommendation.MapCategoryEnumToSBEMString(lCat) & "' cannot be combined " & _
                             "with the type of the referenced object '" & clsRecommendation.MapRefObjectTypeEnumToSBEMString_GUI(lRefObjectType) & _
                             "'."
                basDialogs.ReportError(lErrString)
            End If
            lValid = lValid And lMerge

        End If

        ' *********************************************************************
        ' An NCM recommendation must have a comment for the editing
        ' *********************************************************************
        If (lValid) Then
            ' Each following block runs only while lValid is still True, so at most one error
            ' dialog appears per call and the first failing rule wins.
            lMerge = True
            ' NCM and user recommendations are told apart by the code text. Any code other than
            ' USER takes this branch, but only while Edited is checked.
            If (txtCode.Text <> clsRecommendation.MapCodeEnumToSBEMString(eRecommendationCode.USER)) And chkEdited.Checked Then
                If (txtRecComment.Text = "") Then
                    lMerge = False
                    lErrString = "For an edited NCM recommendation you have to enter a comment for the editing."
                    basDialogs.ReportError(lErrString)
                End If
            End If
            lValid = lValid And lMerge
        End If
        ' *********************************************************************
        ' A user recommendation must have a comment
        ' *********************************************************************
        If (lValid) Then
            lMerge = True
            ' This and the three checks after it all test for the USER code text, so they apply
            ' only to user recommendations. Example: USER code with a comment but empty text
            ' passes this check, fails the next one, shows the text message and returns False.
            If (txtCode.Text = clsRecommendation.MapCodeEnumToSBEMString(eRecommendationCode.USER)) Then
                If (txtRecComment.Text = "") Then
                    lMerge = False
                    lErrString = "For an user recommendation you have to enter a recommendation comment."
                    basDialogs.ReportError(lErrString)
                End If
            End If
            lValid = lValid And lMerge
        End If

        If (lValid) Then
            lMerge = True
            If (txtCode.Text = clsRecommendation.MapCodeEnumToSBEMString(eRecommendationCode.USER)) Then
                If (txtRecText.Text = "") Then
                    lMerge = False
                    lErrString = "For an user recommendation you have to enter a recommendation text."
                    basDialogs.ReportError(lErrString)
                End If
            End If
            lValid = lValid And lMerge
        End If

        If (lValid) Then
            lMerge = True
            If (txtCode.Text = clsRecommendation.MapCodeEnumToSBEMString(eRecommendationCode.USER)) Then
                ' Checks the displayed type text rather than the selected entry, so any non-empty
                ' text passes this step.
                If (cmbRefObjectType.Text = "") Then
                    lMerge = False
                    lErrString = "For an user recommendation you have to specify, to which type of object this recommendation " & _
                                 "should reference to."
                    basDialogs.ReportError(lErrString)
                End If
            End If
            lValid = lValid And lMerge
        End If

        If (lValid) Then
            lMerge = True

            If (txtCode.Text = clsRecommendation.MapCodeEnumToSBEMString(eRecommendationCode.USER)) Then
                ' A name is required only when the displayed type text is the GUI string for HVAC;
                ' BUILDING needs none.
                If (cmbRefObjectType.Text = clsRecommendation.MapRefObjectTypeEnumToSBEMString_GUI(eRecommendationRefObjectType.HVAC)) Then
                    If (cmbRefObjectName.Text = "") Then
                        lMerge = False
                        lErrString = "For an user recommendation you have to specify the HVAC system, to which this recommendation " & _
                                     "should reference to."
                        basDialogs.ReportError(lErrString)
                    End If
                End If
            End If
            lValid = lValid And lMerge
        End If

        If (lValid) Then
            lMerge = True

            If (txtCode.Text = clsRecommendation.MapCodeEnumToSBEMString(eRecommendationCode.USER)) Then
                ' Same rule as the HVAC block, matched against the GUI string for DHW.
                If (cmbRefObjectType.Text = clsRecommendation.MapRefObjectTypeEnumToSBEMString_GUI(eRecommendationRefObjectType.DHW)) Then
                    If (cmbRefObjectName.Text = "") Then
                        lMerge = False
                        lErrString = "For an user recommendation you have to specify the DHW system, to which this recommendation " & _
                                     "should reference to."
                        basDialogs.ReportError(lErrString)
                    End If
                End If
            End If
            lValid = lValid And lMerge
        End If

        ' The caller receives False after the message for the first failed rule has already been
        ' shown.
        ValidateRec = lValid
    End Function

#End Region

    ' #########################################################################
    '// BEGIN SUBS AND FUNCTIONS FOR EVENT HANDLING
    ' ########################################################################
#Region "SUBS AND FUNCTIONS FOR EVENT HANDLING"

    ' *****************************************************************************
    ' EVENT txtRecText_KeyPress
    ' *****************************************************************************
    Private Sub txtRecText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRecText.KeyPress
        ' Select Case with only Case Else runs for every key, and only a carriage return is
        ' swallowed, so Enter adds no line break to the recommendation text.
        Dim lKeyAccept As Boolean

        Select Case e.KeyChar
            Case Else
                lKeyAccept = False
                lKeyAccept = lKeyAccept Or (e.KeyChar = vbCr)
                If (lKeyAccept) Then
                    e.Handled = True

                End If
        End Select


    End Sub

    ' *****************************************************************************
    ' EVENT txtRecComment_KeyPress
    ' *****************************************************************************
    Private Sub txtRecComment_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRecComment.KeyPress
        ' Same as the text box above: Enter is swallowed so the comment stays free of line breaks.
        Dim lKeyAccept As Boolean

        Select Case e.KeyChar
            Case Else
                lKeyAccept = False
                lKeyAccept = lKeyAccept Or (e.KeyChar = vbCr)
                If (lKeyAccept) Then
                    e.Handled = True

                End If
        End Select


    End Sub
    ''' <summary>
    ''' Switches the Edited flag without losing typed values. The controls are stored while Edited
    ''' still holds its old value, passing False so the checkbox does not overwrite it. Then the new
    ''' state is set and the controls are redisplayed. Example: ticking the box on an NCM
    ''' recommendation stores the fields with Edited False, sets Edited True, and the redisplay then
    ''' unlocks the comment and rating fields.
    ''' </summary>
    Private Sub chkEdited_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEdited.CheckedChanged

        ' like: chkEdited.Checked = Not chkEdited.Checked, while still keeping the same
        ' chkEdited status
        If (m_InTransferToControls.IsZero And (Not m_Recommendation Is Nothing)) Then

            Dim lChecked As Boolean = chkEdited.Checked
            Dim lNotChecked As Boolean = Not lChecked

            m_Recommendation.Edited = lNotChecked
            TransferRecFromControlsINTERNAL(False)
            m_Recommendation.Edited = lChecked

            ' The redisplay is what makes the new Edited state take effect in the enabled and
            ' read-only flags.
            TransferRecToControls()
        End If

    End Sub

    ''' <summary>
    ''' Changing the type must redisplay at once, because TransferRecToControls swaps the name list
    ''' and its visibility by type; the stored name and ID were already reset for the new type by
    ''' the store step.
    ''' </summary>
    Private Sub cmbRefObjectType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRefObjectType.SelectedIndexChanged

        If (m_InTransferToControls.IsZero And (Not m_Recommendation Is Nothing)) Then
            TransferRecFromControlsINTERNAL(True)
            TransferRecToControls()
        End If

    End Sub

    ' *****************************************************************************
    ' EVENT chkUserTakenOut_CheckedChanged
    ' *****************************************************************************
    Private Sub chkUserTakenOut_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUserTakenOut.CheckedChanged
        ' As in every handler below, the guard skips events raised while TransferRecToControls
        ' runs or before a recommendation is assigned. A real user change stores all controls,
        ' then redisplays so dependent enabled states are recalculated.
        If (m_InTransferToControls.IsZero And (Not m_Recommendation Is Nothing)) Then
            TransferRecFromControlsINTERNAL(True)
            TransferRecToControls()
        End If

    End Sub

    ' *****************************************************************************
    ' EVENT cmbCategory_SelectedIndexChanged
    ' *****************************************************************************
    Private Sub cmbCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCategory.SelectedIndexChanged
        If (m_InTransferToControls.IsZero And (Not m_Recommendation Is Nothing)) Then
            TransferRecFromControlsINTERNAL(True)
            TransferRecToControls()
        End If

    End Sub

    ' *****************************************************************************
    ' EVENT txtRecText_TextChanged
    ' *****************************************************************************
    Private Sub txtRecText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRecText.TextChanged
        ' Runs on every keystroke, so each character triggers a full store and redisplay,
        ' including refilling the combo lists.
        If (m_InTransferToControls.IsZero And (Not m_Recommendation Is Nothing)) Then
            TransferRecFromControlsINTERNAL(True)
            TransferRecToControls()
        End If

    End Sub

    ' *****************************************************************************
    ' EVENT txtRecComment_TextChanged
    ' *****************************************************************************
    Private Sub txtRecComment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRecComment.TextChanged
        ' Same per-keystroke round trip as the text box; the redisplay re-applies the comment's
        ' read-only rule from the current Edited flag.
        If (m_InTransferToControls.IsZero And (Not m_Recommendation Is Nothing)) Then
            TransferRecFromControlsINTERNAL(True)
            TransferRecToControls()
        End If

    End Sub

    ' *****************************************************************************
    ' EVENT cmbEnergyImpact_SelectedIndexChanged
    ' *****************************************************************************
    Private Sub cmbEnergyImpact_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbEnergyImpact.SelectedIndexChanged
        ' The stored impact value is re-read through its ACTIVE property on redisplay, so the
        ' combo shows what the recommendation actually kept.
        If (m_InTransferToControls.IsZero And (Not m_Recommendation Is Nothing)) Then
            TransferRecFromControlsINTERNAL(True)
            TransferRecToControls()
        End If

    End Sub

    ' *****************************************************************************
    ' EVENT cmbCO2Impact_SelectedIndexChanged
    ' *****************************************************************************
    Private Sub cmbCO2Impact_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCO2Impact.SelectedIndexChanged
        If (m_InTransferToControls.IsZero And (Not m_Recommendation Is Nothing)) Then
            TransferRecFromControlsINTERNAL(True)
            TransferRecToControls()
        End If

    End Sub

    ' *****************************************************************************
    ' EVENT cmbCO2SavePound_SelectedIndexChanged
    ' *****************************************************************************
    Private Sub cmbCO2SavePound_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCO2SavePound.SelectedIndexChanged
        If (m_InTransferToControls.IsZero And (Not m_Recommendation Is Nothing)) Then
            TransferRecFromControlsINTERNAL(True)
            TransferRecToControls()
        End If

    End Sub

    ' *****************************************************************************
    ' EVENT cmbPayback_SelectedIndexChanged
    ' *****************************************************************************
    Private Sub cmbPayback_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPayback.SelectedIndexChanged
        If (m_InTransferToControls.IsZero And (Not m_Recommendation Is Nothing)) Then
            TransferRecFromControlsINTERNAL(True)
            TransferRecToControls()
        End If

    End Sub


    ' *****************************************************************************
    ' EVENT cmbRefObjectName_SelectedIndexChanged
    ' *****************************************************************************
    Private Sub cmbRefObjectName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRefObjectName.SelectedIndexChanged
        ' A new name selection is stored with the unique ID of the chosen list entry, and the
        ' redisplay then reselects it by its name text.
        If (m_InTransferToControls.IsZero And (Not m_Recommendation Is Nothing)) Then
            TransferRecFromControlsINTERNAL(True)
            TransferRecToControls()
        End If

    End Sub


#End Region

End Class
