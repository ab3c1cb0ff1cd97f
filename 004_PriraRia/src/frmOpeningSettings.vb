' Dialog for editing an opening's width and height: the caller passes the current values to
' Initialize, shows the form, and after it hides reads OKPressed and the numeric fields. OK checks
' the values before setting the flag, while Cancel clears it.
Option Strict Off
Option Explicit On

Public Class frmOpeningSettings

    Private lOKPressed As Boolean = False

    ' ----------------------------------------------------------
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
        Me.HelpProvider1.HelpNamespace = GetHelpNamespace()


    End Sub
    ' ----------------------------------------------------------
    Public Sub Initialize(ByVal OpeningWidth As Single, _
                            ByVal OpeningHeight As Single)
        ' Resetting here matters because both buttons hide the form rather than close it, so a
        ' reused instance would otherwise keep an earlier OK.
        lOKPressed = False
        Me.nudWidth.Text = OpeningWidth
        Me.nudHeight.Text = OpeningHeight
    End Sub

    ' ----------------------------------------------------------
    Private Sub cmdOK_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            If nudWidth.Value = 0 Then
                ReportError("Width must be greater than 0")
                Exit Sub
            End If

            If nudHeight.Value <= 0 Then
                ReportError("Height must be greater than 0")
                Exit Sub
            End If


            lOKPressed = True
            ' The flag is set before hiding, so the caller resuming after the dialog sees the
            ' accepted state.
            Me.Hide()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ' ----------------------------------------------------------
    Public ReadOnly Property OKPressed() As Boolean
        Get
            Return lOKPressed
        End Get
    End Property
    ' ----------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        lOKPressed = False
        Me.Hide()
    End Sub

End Class
