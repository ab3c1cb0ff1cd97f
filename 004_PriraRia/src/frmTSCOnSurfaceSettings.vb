' Dialog that edits an opening's width and height. The caller calls Initialize with the current
' size, shows the form, and then reads OKPressed after the form hides itself.
Option Strict On
Option Explicit On
Public Class frmTSCOnSurfaceSettings

    Public Sub New()
        InitializeComponent()
        Me.HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub

    Public Sub Initialize(ByVal OpeningWidth As Single, ByVal OpeningHeight As Single)
        ' Reset the flag so a reused instance does not report an OK from an earlier showing.
        Me.lOKPressed = False
        Me.nudWidth.Text = CStr(OpeningWidth)
        Me.nudHeight.Text = CStr(OpeningHeight)
    End Sub

    Dim lOKPressed As Boolean = False
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' On a failed check, exit before the flag is set, so the dialog stays open and
            ' OKPressed stays False.
            If Me.nudWidth.Value = 0 Then
                ReportError("Width must be greater than 0")
                Exit Sub
            ElseIf Me.nudHeight.Value <= 0 Then
                ReportError("Height must be greater than 0")
                Exit Sub
            End If
            Me.lOKPressed = True
            ' Hide rather than close, so the caller can still read OKPressed and the controls.
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Public ReadOnly Property OKPressed() As Boolean
        Get
            Return lOKPressed
        End Get
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.lOKPressed = False
        Me.Hide()
    End Sub

End Class
