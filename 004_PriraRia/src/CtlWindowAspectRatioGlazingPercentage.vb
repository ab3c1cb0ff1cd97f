''' <summary>
''' Edits the glazing aspect ratio either of a whole surface or, when a part is given, of that
''' part's face data. Init saves the current ratio from the same place the control will edit and
''' fills the numeric box through TransferToControl; RevertToBackup writes the saved value back to
''' that place. Each user change is copied straight into the surface or part and the label is
''' refreshed. The counter raised around TransferToControl keeps the value-changed handler from
''' reacting to changes the control makes itself.
''' </summary>
Public Class ctlWindowAspectRatioGlazingPercentage
    Private m_Surface As clsSurface = Nothing
    Private m_Part As clsSurfacePart = Nothing
    Private m_InTransferToForm As New clsCounter()
    Private m_BackupGlazingAspectRatio As Single = 0.0F
    Private m_Initialized As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Call Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Init( _
                                    ByRef pSurface As clsSurface, _
                                    ByRef pPart As clsSurfacePart _
                                )

        m_Surface = pSurface
        m_Part = pPart

        ' When a part is given, its face data is used instead of the surface's own ratio, and
        ' every later read and write follows the same choice.
        m_BackupGlazingAspectRatio = 0
        If (Part Is Nothing) Then
            m_BackupGlazingAspectRatio = pSurface.GlazingAspectRatio()
        Else
            m_BackupGlazingAspectRatio = pPart.SurfacePartFaceData.GlazingAspectRatio
        End If

        m_Initialized = True
        Call Me.TransferToControl(True)

    End Sub

    Public Sub RevertToBackup()
        If (Part Is Nothing) Then
            Surface.GlazingAspectRatio() = m_BackupGlazingAspectRatio
        Else
            Part.SurfacePartFaceData.GlazingAspectRatio = m_BackupGlazingAspectRatio
        End If
    End Sub

    Public Function ValidateControl(ByRef pOutMsg As String) As Boolean
        pOutMsg = ""
        ' Zero is rejected here whatever else is set. For part 2 the message reads "Please enter
        ' the Glazing Aspect Ratio surface part 2.", and for a surface without parts it ends right
        ' after "Ratio".
        If Me.nudGlazingAspectRatio.Value = New Decimal(0) Then
            pOutMsg = "Please enter the Glazing Aspect Ratio"

            If m_Surface.Parts.Count = 0 Then

            ElseIf m_Part Is Nothing Then
                pOutMsg = pOutMsg & " whole surface"
            Else
                pOutMsg = pOutMsg & " surface part " & m_Part.PartNumber.ToString.Trim
            End If

            pOutMsg = pOutMsg & "."

            Return (False)
        End If
        Return (True)
    End Function

    Public Sub TransferToControl(ByVal pTransferNumericUpDown As Boolean)
        m_InTransferToForm.Up()
        Me.SuspendLayout()

        If m_Initialized Then
            If m_Surface.Parts.Count = 0 Then
                Me.lblGlazingAspectRatio.Text = "Glazing Aspect Ratio"
            ElseIf m_Part Is Nothing Then
                Me.lblGlazingAspectRatio.Text = "Glazing Aspect Ratio on whole surface"
            Else
                Me.lblGlazingAspectRatio.Text = "Glazing Aspect Ratio on Surface Part " & m_Part.PartNumber.ToString.Trim()
            End If

            ' The handler passes False so the box is not reset while the user edits it; the label
            ' is still refreshed.
            If pTransferNumericUpDown Then
                If Part Is Nothing Then
                    Me.nudGlazingAspectRatio.Value = Surface.GlazingAspectRatio()
                Else
                    Me.nudGlazingAspectRatio.Value = Part.SurfacePartFaceData.GlazingAspectRatio
                End If
            End If

        End If

        Me.ResumeLayout()
        m_InTransferToForm.Down()
    End Sub
    Public Sub TransferFromControl()
        If m_Initialized Then
            If Part Is Nothing Then
                Surface.GlazingAspectRatio() = Me.nudGlazingAspectRatio.Value
            Else
                Part.SurfacePartFaceData.GlazingAspectRatio = Me.nudGlazingAspectRatio.Value
            End If
        End If
    End Sub

#Region "Event handlers"
    ''' <summary>
    ''' The edited value is written through before refreshing, so the surface or part holds what the
    ''' box shows.
    ''' </summary>
    Private Sub nudGlazingAspectRatio_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudGlazingAspectRatio.ValueChanged
        If m_InTransferToForm.IsZero And m_Initialized Then
            Call Me.TransferFromControl()
            Call Me.TransferToControl(False)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Overloads hides the base Enabled, so setting it through this class also switches the label
    ''' and the box explicitly; calls made through a base Control reference reach only the base
    ''' property.
    ''' </summary>
    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled()
        End Get
        Set(ByVal pValue As Boolean)
            MyBase.Enabled = pValue
            Me.lblGlazingAspectRatio.Enabled() = pValue
            Me.nudGlazingAspectRatio.Enabled() = pValue
        End Set
    End Property
    Public ReadOnly Property Surface() As clsSurface
        Get
            Return m_Surface
        End Get
    End Property

    Public ReadOnly Property Part() As clsSurfacePart
        Get
            Return m_Part
        End Get
    End Property

End Class
