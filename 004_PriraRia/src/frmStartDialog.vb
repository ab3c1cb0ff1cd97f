' Start-up dialog that offers three choices: create a new file, open an existing one, or reopen a
' recent file. The choice is left in Tag as a keyword or a file name, and the form is hidden
' rather than closed.
Option Strict On
Option Explicit On

Partial Public Class frmStartDialog

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    ''' <summary>
    ''' With no recent entries the recent option is disabled. Otherwise the first entry is
    ''' preselected and the option checked, which enables the combo through optCheckedChanged.
    ''' </summary>
    Public Sub Initialise(ByVal cRecentFileList As clsRecentFileList)
        Call cRecentFileList.PopulateRecentFileCombo(cboRecentFiles)

        If cboRecentFiles.Items.Count = 0 Then
            optOpenRecent.Enabled = False
        Else
            optOpenRecent.Enabled = True
            cboRecentFiles.SelectedIndex = 0
            optOpenRecent.Checked = True
        End If
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            If optCreateNew.Checked Then
                Me.Tag = "CreateNew"
            ElseIf optOpenExisting.Checked Then
                Me.Tag = "OpenExisting"
            Else
                ' The only remaining choice is the recent option, so Tag holds the chosen file's
                ' text instead of a keyword.
                Me.Tag = cboRecentFiles.Text
            End If

            Me.Hide()

        Catch ex As System.Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Tag = "Cancel"
            Me.Hide()

        Catch ex As System.Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub optCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCreateNew.CheckedChanged, optOpenExisting.CheckedChanged, optOpenRecent.CheckedChanged
        Try

            ' All three options share this handler, so the combo is usable only while the recent
            ' option is checked.
            cboRecentFiles.Enabled = optOpenRecent.Checked

        Catch ex As System.Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

End Class
