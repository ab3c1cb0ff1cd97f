' Shows a text log in a modal dialog with an optional message line and title, and sizes the text
' box to fill the space above the OK button; OK only hides the form.
Option Explicit On
Option Strict On

Public Class frmReportInformation

    Public Sub Display(ByVal pTextLog As String, _
                       Optional ByVal pOwner As System.Windows.Forms.IWin32Window = Nothing, _
                       Optional ByVal pMessage As String = "", _
                       Optional ByVal pTitle As String = "", _
                       Optional ByVal pWordWrap As Boolean = True)


        'Sets the text in the form and displays
        If pTitle Is Nothing OrElse pTitle = "" Then
            ' An empty or missing title falls back to the product name.
            Me.Text = GlobalAssemblyInfo.Product
        Else
            Me.Text = pTitle
        End If

        Me.lblMessage.Text = pMessage

        'Hide the label if none
        If pMessage Is Nothing OrElse pMessage = "" Then
            Me.lblMessage.Visible = False
            ' Without a message the text box moves up to 8 to take the label's space; with one it
            ' starts at 32, below the label.
            Me.txtLog.Top = 8
        Else
            Me.lblMessage.Visible = True
            Me.txtLog.Top = 32
        End If

        'Deal with sizing.
        Me.txtLog.Text = pTextLog
        ' Fills down to 8 pixels above OK, clamped at 0; with OK at 200 and a message shown this
        ' gives 200 - 32 - 8 = 160.
        Me.txtLog.Height = Math.Max(Me.btnOK.Top - Me.txtLog.Top - 8, 0)

        If pWordWrap Then
            Me.txtLog.ScrollBars = ScrollBars.Vertical
            Me.txtLog.WordWrap = True
        Else
            Me.txtLog.ScrollBars = ScrollBars.Both
            Me.txtLog.WordWrap = False
        End If

        ShowDialogWithDoEventsAfterwards(Me, pOwner)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Me.Hide()

    End Sub
End Class
