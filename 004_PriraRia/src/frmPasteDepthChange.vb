Option Strict Off
Option Explicit On 

Imports LanteVia_VB.basDialogs

Public Class frmPasteDepthChange

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    'Initialise HelpProvide to point to Help File.
    HelpProvider1.HelpNamespace = GetHelpNamespace()

  End Sub

  Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    Try
      ' Tag "OK" marks confirmation; hiding rather than closing keeps the entered depth readable
      ' afterwards.
      Me.Tag = "OK"
      Me.Hide()
    Catch ex As System.Exception
      ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
    End Try 'standard exception handler for Event
  End Sub

End Class
