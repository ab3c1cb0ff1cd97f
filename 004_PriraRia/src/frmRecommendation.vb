Friend Class frmRecommendation

    Private lOK As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    ''' <summary>
    ''' Returns True only if the user pressed OK and ValidateRec accepted the entries. A failed
    ''' validation keeps the dialog open.
    ''' </summary>
    Public Function Display(ByRef pRec As clsRecommendation, ByVal pObjectOperation As eOBJECT_OPERATION) As Boolean
        '-----------------------------------------------------------------------------
        ' procedure : Public Function Display(ByRef pRec As clsRecommendation, _
        '             ByVal pObjectOperation As eOBJECT_OPERATION) As Boolean
        ' date      : 22/1/2002
        ' purpose   : Displays recommendation form to edit user recommendations.
        '
        '             Is used to display the recommendation form and give user
        '             the option to edit.
        '
        ' returns   : Boolean - If True then pRec contains accepted changes
        '-----------------------------------------------------------------------------
        Dim pRec_cpy As clsRecommendation

        pRec_cpy = New clsRecommendation
        pRec.CopyFrom(pRec_cpy)

        ' Reset on every call so that an OK from an earlier use of this instance is not reported
        ' again.
        lOK = False

        ' Bind the recommendation and fill the controls before ShowDialog, so the dialog opens
        ' showing pRec's current values.
        Me.ctlRecommendation.Recommendation = pRec
        Me.ctlRecommendation.TransferRecToControls()

        Select Case pObjectOperation
            Case eOBJECT_OPERATION.ADD
                Me.Text = "Add user recommendation"
            Case eOBJECT_OPERATION.EDIT
                ' IIf returns Object, so CStr is needed to assign the caption.
                Me.Text = CStr(IIf(pRec.IsRecNCM, "Edit NCM recommendation", "Edit user recommendation"))
            ' DEL leaves the caption as it was.
            Case eOBJECT_OPERATION.DEL
        End Select

        ShowDialogWithDoEventsAfterwards(Me)

        If lOK = False Then
            pRec_cpy.CopyFrom(pRec)
        End If

        Display = lOK

    End Function

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        '-----------------------------------------------------------------------------
        ' procedure : Private Sub cmdOK_Click(eventSender As System.Object, _
        '                                     eventArgs As System.EventArgs) _
        '                                     Handles cmdOK.Click
        ' date      : 22/1/2002
        ' purpose   : Ok button Click event. Attemts to copy control information to
        '             underlying recommendation data object and validates the entries.
        '
        '-----------------------------------------------------------------------------
        If Me.ctlRecommendation.ValidateRec Then
            '
            ' data transfer needs to be done before hiding...
            '
            Me.ctlRecommendation.TransferRecFromControls()

            ' Must be set before Hide, because hiding ends ShowDialog in Display, which then reads
            ' lOK.
            lOK = True
            '
            ' Hide is very important here... Otherwise the other events, e.g the
            ' transfer to controls of this control gets confused between the underlying
            ' objects and will restore the old recommendation.
            '
            Me.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Esc also arrives here, because this button is the form's CancelButton.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        '-----------------------------------------------------------------------------
        ' procedure : Private Sub cmdCancel_Click(eventSender As System.Object, _
        '                                         eventArgs As System.EventArgs) _
        '                                         Handles cmdCancel.Click
        ' date      : 22/1/2002
        ' purpose   : Cancel button Click event.
        '
        '-----------------------------------------------------------------------------
        lOK = False
        Me.Hide()

    End Sub

End Class
