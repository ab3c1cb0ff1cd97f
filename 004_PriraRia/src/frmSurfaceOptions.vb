Public Class frmSurfaceOptions

    ''' <summary>
    ''' The designer's help file name is replaced at runtime by GetHelpNamespace.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    ''' <summary>
    ''' Setting the spacing values raises ValueChanged whenever they differ from the 0.1 m default,
    ''' so OK can be enabled before any edit.
    ''' </summary>
    Public Sub Initialise(ByVal Grid As clsGrid)

        ' Set the Grid Spacing
        nudXAxisGridSpacing.Value = System.Convert.ToDecimal(Grid.GridX)
        nudYAxisGridSpacing.Value = System.Convert.ToDecimal(Grid.GridY)

        ' Setting up the Undo/Redo size
        nudUndoRedoStackSizeMB.Maximum = 100

        ' Set the values
        nudUndoRedoStackSizeMB.Value = clsSettings.MaximumSurfaceUndoRedoStackSizeInMB
        chkUndoRedoCompress.Checked = clsSettings.CompressionUndoRedoSurfaceDialog

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            ' Setting the value for the undo/redo memory allocation
            clsSettings.MaximumSurfaceUndoRedoStackSizeInMB = Convert.ToInt32(nudUndoRedoStackSizeMB.Value)
            clsSettings.CompressionUndoRedoSurfaceDialog = chkUndoRedoCompress.Checked

            ' Return to calling procedure
            Me.Tag = "OK"
            ' Hide rather than Close keeps the form alive, so the caller can check Tag and read
            ' the spacing values.
            Me.Hide()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            ' Return to calling procedure
            Me.Tag = "Cancel"
            Me.Hide()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Only grid spacing changes enable OK; editing the undo/redo size or compression alone leaves
    ''' it disabled.
    ''' </summary>
    Private Sub ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudXAxisGridSpacing.ValueChanged, _
        nudYAxisGridSpacing.ValueChanged

        Try

            ' Enable the OK Button
            btnOK.Enabled = True

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

End Class
