''' <summary>
''' Edits a window opening's aspect ratio, letting the user either keep the opening's default ratio
''' or override it with a value of their own. Init stores the opening, surface and optional surface
''' part, saves the opening's two aspect-ratio settings, and fills the controls through
''' TransferToControl; RevertToBackup later restores those saved settings. User edits flow the other
''' way through the event handlers, which write into the opening and then refresh the controls
''' without overwriting the numeric box. The counter is raised while each TransferToControl runs so
''' that the change events it causes are ignored, and neither the transfers nor the handlers do
''' anything before Init has run.
''' </summary>
Public Class ctlWindowAspectRatio
    Private m_Opening As clsOpening = Nothing
    Private m_Surface As clsSurface = Nothing
    Private m_Part As clsSurfacePart = Nothing
    Private m_InTransferToForm As New clsCounter()
    Private m_BackupAspectRatioUseDefault As Boolean = False
    Private m_BackupAspectRatioUserInput As Single = 0.0F
    Private m_Initialized As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Call Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Init( _
                                 ByRef pOpening As clsOpening, _
                                 ByRef pSurface As clsSurface, _
                                 ByRef pPart As clsSurfacePart _
                                )

        m_Opening = pOpening
        m_Surface = pSurface
        m_Part = pPart
        ' The backup is taken before the first transfer, so RevertToBackup restores the settings
        ' exactly as they were at Init and undoes anything the handlers wrote into the opening
        ' since.
        m_BackupAspectRatioUseDefault = pOpening.AspectRatioUseDefault
        m_BackupAspectRatioUserInput = pOpening.AspectRatioUserInput

        m_Initialized = True
        Call Me.TransferToControl(True)

    End Sub

    Public Sub RevertToBackup()
        m_Opening.AspectRatioUseDefault = m_BackupAspectRatioUseDefault
        m_Opening.AspectRatioUserInput() = m_BackupAspectRatioUserInput
    End Sub

    Public Function ValidateControl(ByRef pOutMsg As String) As Boolean

        pOutMsg = ""
        ' Fails only when the override is on and the ratio is still zero; a zero is accepted while
        ' the default is in use. For part 3 the message reads "Please enter the aspect ratio for
        ' the window on surface part 3.", and with no parts it has no suffix.
        If Me.chkAspectRatioOverride.Checked AndAlso (Me.nudAspectRatio.Value = New Decimal(0)) Then
            pOutMsg = "Please enter the aspect ratio for the window"

            If m_Surface.Parts.Count = 0 Then

            ElseIf m_Part Is Nothing Then
                pOutMsg = pOutMsg & " on whole surface"
            Else
                pOutMsg = pOutMsg & " on surface part " & m_Part.PartNumber.ToString.Trim
            End If

            pOutMsg = pOutMsg & "."

            ValidateControl = False
            Exit Function
        End If

        ValidateControl = True

    End Function

    ''' <summary>
    ''' The change handlers pass False so the numeric boxes keep what the user is typing; only the
    ''' caption, the read-only state and the check box are then refreshed.
    ''' </summary>
    Public Sub TransferToControl(ByVal pTransferNumericUpDown As Boolean)
        m_InTransferToForm.Up()
        Me.SuspendLayout()

        If m_Initialized Then
            If m_Surface.Parts.Count = 0 Then
                Me.grpWindow.Text = "Window"
            ElseIf m_Part Is Nothing Then
                Me.grpWindow.Text = "Window on whole surface"
            Else
                Me.grpWindow.Text = "Window on Surface Part " & m_Part.PartNumber.ToString.Trim()
            End If

            If pTransferNumericUpDown Then
                Me.nudWidth.Value = m_Opening.GetWidthInMetres()
                Me.nudHeight.Value = m_Opening.GetHeightInMetres()
                Me.nudArea.Value = m_Opening.GetArea()

                ' The box shows whichever ratio is in effect, so a stored user value stays hidden
                ' while the default is used.
                If (m_Opening.AspectRatioUseDefault) Then
                    Me.nudAspectRatio.Value = m_Opening.AspectRatioDefault()
                Else
                    Me.nudAspectRatio.Value = m_Opening.AspectRatioUserInput()
                End If
            End If

            Me.nudAspectRatio.ReadOnly = m_Opening.AspectRatioUseDefault()
            ' Setting Checked here raises CheckedChanged, but the raised counter makes that
            ' handler skip it.
            Me.chkAspectRatioOverride.Checked = Not m_Opening.AspectRatioUseDefault()

        End If

        Me.ResumeLayout()
        m_InTransferToForm.Down()
    End Sub

    Public Sub TransferFromControl()
        If m_Initialized Then
            m_Opening.AspectRatioUseDefault() = Not Me.chkAspectRatioOverride.Checked
            ' The user ratio is written only while overriding, so turning the override off keeps
            ' the last entered value for when it is turned back on.
            If Me.chkAspectRatioOverride.Checked Then m_Opening.AspectRatioUserInput() = Me.nudAspectRatio.Value
        End If
    End Sub

#Region "Event handlers"
    Private Sub chkAspectRatioOverride_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAspectRatioOverride.CheckedChanged
        If m_InTransferToForm.IsZero And m_Initialized Then
            ' CheckedChanged fires after the change, so the previous state is taken as the
            ' opposite of the current one.
            Dim blnOriginalValue As Boolean = Not Me.chkAspectRatioOverride.Checked
            Dim blnNewValue As Boolean = Me.chkAspectRatioOverride.Checked

            ' Switching to override brings back the stored user ratio, and switching off shows the
            ' default. Changing the box here can raise its ValueChanged handler, which copies the
            ' new state into the opening before the assignment below does.
            If (Not blnOriginalValue And blnNewValue) Then
                Me.nudAspectRatio.Value = m_Opening.AspectRatioUserInput
            End If
            If blnOriginalValue And Not blnNewValue Then
                Me.nudAspectRatio.Value = m_Opening.AspectRatioDefault
            End If

            m_Opening.AspectRatioUseDefault = Not Me.chkAspectRatioOverride.Checked
            Call Me.TransferToControl(False)
        End If
    End Sub

    Private Sub nudAspectRatio_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudAspectRatio.ValueChanged
        If m_InTransferToForm.IsZero And m_Initialized Then
            Call Me.TransferFromControl()
            Call Me.TransferToControl(False)
        End If
    End Sub

#End Region
    Public ReadOnly Property Opening() As clsOpening
        Get
            Return m_Opening
        End Get
    End Property

    Public ReadOnly Property Part() As clsSurfacePart
        Get
            Return m_Part
        End Get
    End Property

    Public ReadOnly Property Surface() As clsSurface
        Get
            Return m_Surface
        End Get
    End Property

End Class
