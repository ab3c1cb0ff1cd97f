Public Class frmEditAdjacency

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' set-up context-sensitive help
        HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub

    Public Sub Initialize(ByVal AreaInMetres As Single)
        '******************************************************************************
        'Purpose:   Initialize the form to the specified element
        'Inputs:    AreaInMetres: The adjacency area to display
        'Outputs:   None
        '******************************************************************************
        With nudAdjacencyArea
            'set the value
            .DecimalPlaces = 3
            ' Setting Value to a number outside the control's Minimum and Maximum range throws,
            ' and the designer caps Maximum at 999999999.
            .Value = AreaInMetres
        End With
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '******************************************************************************
        'Purpose:   Set Tag Property Ok, Hide form
        'Inputs:    Standard
        'Outputs:   None
        '******************************************************************************
        Try
            ' The caller tells OK from Cancel by this Tag string, so keep the text unchanged.
            Me.Tag = "OK"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Esc also runs this handler because the form's CancelButton is btnCancel. With no control
    ''' box, OK and Cancel are the only ways to close.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        '******************************************************************************
        'Purpose:   Set Tag Property Cancel, Hide form
        'Inputs:    Standard
        'Outputs:   None
        '******************************************************************************
        Try
            Me.Tag = "Cancel"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


End Class
