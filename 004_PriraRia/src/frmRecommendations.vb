Friend Class frmRecommendations

    Private lOK As Boolean = False

    Private m_BackupRecommendations As clsRecommendations

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    ''' <summary>
    ''' Point the detail control at the selected recommendation before transferring. Otherwise the
    ''' edits are written into whichever recommendation it showed last. A Nothing selection writes
    ''' nothing.
    ''' </summary>
    Private Sub ctlRecommendations_TransferSelRecFromControls(ByRef pSelRec As PriraRia.clsRecommendation) Handles ctlRecommendations.TransferSelRecFromControls
        '-----------------------------------------------------------------------------
        ' procedure : Private Sub ctlRecommendations_TransferSelRecFromControls(ByRef _
        '             pSelRec As clsRecommendation) _
        '             Handles ctlRecommendations.TransferSelRecFromControls
        ' date      : 22/1/2002
        ' purpose   : Event handler for transferring data from control(s) to underlying
        '             data object.
        '
        '-----------------------------------------------------------------------------
        If Not pSelRec Is Nothing Then

            Me.ctlRecommendation.Recommendation = pSelRec
            Me.ctlRecommendation.TransferRecFromControls()

        End If

    End Sub

    Private Sub ctlRecommendations_TransferSelRecToControls(ByRef pSelRec As PriraRia.clsRecommendation) Handles ctlRecommendations.TransferSelRecToControls
        '-----------------------------------------------------------------------------
        ' procedure : Private Sub ctlRecommendations_TransferSelRecToControls(ByRef _
        '             pSelRec As clsRecommendation) _
        '             Handles ctlRecommendations.TransferSelRecToControls
        ' date      : 22/1/2002
        ' purpose   : Event handler for transferring data from underlying data object to
        '             control(s).
        '
        '-----------------------------------------------------------------------------
        If Not pSelRec Is Nothing Then
            ' With no selection the detail panel is hidden rather than left showing a stale
            ' recommendation.
            Me.ctlRecommendation.Recommendation = pSelRec
            Me.ctlRecommendation.TransferRecToControls()
            Me.ctlRecommendation.Visible = True
        Else
            Me.ctlRecommendation.Visible = False

        End If

    End Sub

    Public Function Display(ByRef pOwner As frmMain) As Boolean
        '-----------------------------------------------------------------------------
        ' procedure : Public Function Display(ByRef pOwner As frmMain) _
        '             As Boolean
        ' date      : 22/1/2002
        ' purpose   : Displays the list of recommendations. If the user cancels, the
        '             recommendations are restored from a backup copy.
        '
        '-----------------------------------------------------------------------------

        lOK = False

        ' The backup is cloned before Init hands the live collection to the list, so it holds the
        ' state from before any edit in this dialog.
        m_BackupRecommendations = basGlobalSettings.Recommendations.Clone()

        ' The list edits the global collection in place, so changes are live at once. Only the
        ' restore below undoes them.
        ctlRecommendations.Init(basGlobalSettings.Recommendations)

        ShowDialogWithDoEventsAfterwards(Me, pOwner)

        ' CopyFrom is called on the existing global instance, so the reference stays the same and
        ' holders of it see the restored contents.
        If lOK = False Then basGlobalSettings.Recommendations.CopyFrom(m_BackupRecommendations)

        Display = lOK

    End Function

    ''' <summary>
    ''' OK has nothing to copy, because edits were already applied in place.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        '-----------------------------------------------------------------------------
        ' procedure : Private Sub cmdOK_Click(eventSender As System.Object, _
        '             eventArgs As System.EventArgs) Handles cmdOK.Click
        ' date      : 22/1/2002
        ' purpose   : Ok button Click event.
        '
        '-----------------------------------------------------------------------------
        lOK = True
        Me.Hide()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        '-----------------------------------------------------------------------------
        ' procedure : Private Sub cmdCancel_Click(eventSender As System.Object, _
        '             eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' date      : 22/1/2002
        ' purpose   : Cancel button Click event.
        '
        '-----------------------------------------------------------------------------
        lOK = False
        Me.Hide()

    End Sub

End Class
