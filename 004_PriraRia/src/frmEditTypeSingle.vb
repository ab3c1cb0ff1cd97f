''' <summary>
''' Lets the user pick one edit type from a supplied list, or tick a box to use the default instead.
''' Initialise stores the inputs and calls PopulateForm, which fills the combo box and sets the tick
''' box. CheckEnabled then locks the combo box to the default entry whenever the box is ticked. The
''' caller reads EditType after the form is hidden, and an empty string means the default was
''' chosen.
''' </summary>
Public Class frmEditTypeSingle

    Private m_EditType As String
    Private m_EditTypes As ArrayList
    Private m_iDefault As Integer = -1
    Private m_bWindow As Boolean = False
    Private m_bDoor As Boolean = False
    Private m_Initialized As Boolean = False

    Private m_InTransferToForm As New gGlobalCounterC

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' An empty string means "use the default", which is the same meaning PopulateForm gives an
    ''' empty sEditType, so an unchanged default survives a round trip.
    ''' </summary>
    Public ReadOnly Property EditType() As String
        Get
            If chkUseDefault.Checked Then
                Return ("")
            Else
                Return (cboType.Text)
            End If
        End Get
    End Property

    ''' <summary>
    ''' PopulateForm runs before m_Initialized is set, so checkbox events raised during the first
    ''' fill skip CheckEnabled; PopulateForm calls CheckEnabled itself.
    ''' </summary>
    Public Sub Initialise(ByVal iDefault As Integer, _
                           ByVal sEditType As String, _
                           ByVal EditTypes As ArrayList, _
                           ByVal bWindow As Boolean)
        Me.m_EditType = sEditType
        Me.m_EditTypes = EditTypes
        Me.m_iDefault = iDefault
        Call PopulateForm()

        Me.m_bWindow = bWindow
        Me.m_bDoor = (Not bWindow)

        Me.m_Initialized = True
    End Sub

    Private Sub PopulateForm()

        Dim oEditChoice As Object

        ' The counter stays above zero while the form is filled, so checkbox events raised by a
        ' later Initialise also skip CheckEnabled until filling is done.
        m_InTransferToForm.Up()

        Me.cboType.Items.Clear()

        For Each oEditChoice In Me.m_EditTypes
            Me.cboType.Items.Add(oEditChoice.Name)
        Next

        If Me.m_EditType.Length > 0 Then
            Me.cboType.SelectedItem = Me.m_EditType
            chkUseDefault.Checked = False
        Else
            If Me.cboType.Items.Count > 0 Then
                ' An out-of-range default falls back to the first entry; with three types, an
                ' iDefault of 5 or -1 selects index 0.
                If Me.m_iDefault >= 0 And Me.m_iDefault < Me.m_EditTypes.Count Then
                    Me.cboType.SelectedIndex = Me.m_iDefault
                Else
                    Me.cboType.SelectedIndex = 0
                End If
            End If
            chkUseDefault.Checked = True
        End If
        Call CheckEnabled()

        m_InTransferToForm.Down()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' The button that closed the form is recorded in Tag. The form is hidden, not closed,
            ' so its state can still be read afterwards.
            Me.Tag = "OK"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Tag = "Cancel"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub chkUseDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseDefault.CheckedChanged
        Try
            If m_Initialized And m_InTransferToForm.IsZero Then
                Call CheckEnabled()
            End If
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ticking the box disables the combo box and resets it to the default entry, using the same
    ''' rule as PopulateForm. Unticking leaves the current selection and only re-enables the box.
    ''' </summary>
    Private Sub CheckEnabled()
        If Me.chkUseDefault.Checked Then
            Me.cboType.Enabled = False
            If Me.cboType.Items.Count > 0 Then
                If Me.m_iDefault >= 0 And Me.m_iDefault < Me.m_EditTypes.Count Then
                    Me.cboType.SelectedIndex = Me.m_iDefault
                Else
                    Me.cboType.SelectedIndex = 0
                End If
            End If
        Else
            Me.cboType.Enabled = True
        End If
    End Sub

    Private Sub frmEditTypeSingle_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.F1 Then ShowEditTypeSingleHelp()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub ShowEditTypeSingleHelp()
        ' m_bWindow is true for windows; every other case counts as a door and gets the door help
        ' page.
        If Me.m_bWindow Then
            ShowHelp(Me, "Surfaces_edit_glass.htm")
        Else
            ShowHelp(Me, "Surfaces_edit_door_const.htm")
        End If
    End Sub

End Class
