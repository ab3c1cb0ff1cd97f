' Defines the main form's pointer-interaction modes and connects three picture menu items to form
' routines. Each handler catches any exception and passes it to ReportError as a default message
' box, so a failure in the called routine never leaves the click event.
Imports PriraRia.COMDec
Imports PriraRia.basDialogs
Imports PriraRia.basFileFormatUtils
Imports PriraRia.basApplicationServices
Imports PriraRia.basFiles
Imports PriraRia.basRegistry
Imports PriraRia.basXML
Imports PriraRia.EvaluationModule
Imports PriraRia.ExportModule
Imports PriraRia.ODBCModule
Imports PriraRia.ReportModule
Imports PriraRia.FormInteractions
Imports PriraRia.DXFPolyLine
Imports PriraRia.frmPictureOptions
Imports System.Math

Imports PriraRia.basUnits
Imports PriraRia.basConversionofElementCodes
Imports PriraRia.FileIO
Imports PriraRia.frmObstacles
Imports PriraRia.WebUpdate
Imports PriraRia.basCadastralWebServices
Imports PriraRia.frmProgressBar
Imports PriraRia.frmMeasure
Imports PriraRia.FinnishToSwedishMessageBoxes
Imports PriraRia.FileVersionModule
Imports PriraRia.StartUp
Imports PriraRia.frmMsgboxWithOptionsAndCheckbox
Imports PriraRia.frmMsgboxWithOptionsAndCheckboxMultipleChoises
Imports PriraRia.basRegistryLocalization

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Each mode has an explicit integer, 0 through 7, so reordering the members does not change
	''' any stored or compared value.
	''' </summary>
	Private Enum enumMode As Integer
		modeZoomPan = 0
		modeSelect = 1
		modeRectangularZone = 2
		modeFreehandZone = 3
		modeRoof = 4
		modeMove = 5
		modeMeasure = 6
		modeNone = 7
	End Enum
	
	Private Sub mnuItemDetachPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemDetachPicture.Click
        Try
            ' DetachPicture receives True from this menu path.
            DetachPicture(True)
        Catch ex As Exception
            ' Nothing is passed as the second argument, and the error is shown rather than
            ' rethrown.
            Call ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
	End Sub
	
	Private Sub mnuItemViewPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemViewPicture.Click
        Try
            ' This menu path passes False to the shared selection routine.
            PictureSelectedThroughMenuOrAutomatically(False)
        Catch ex As Exception
            Call ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
	End Sub
	
	Private Sub mnuPictureOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPictureOptions.Click
        Try
            ' Errors raised while showing the options are reported the same way as in the other
            ' handlers.
            ShowPictureOptions()
        Catch ex As Exception
            Call ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

End Class
