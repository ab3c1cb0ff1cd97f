' Parses EPC result rows into the form's rating fields, and handles the result-tab buttons that
' open generated reports, capture images and show help. Parse_EPC_Scotland and Parse_EPC_Ireland
' each walk a 1-based Collection of comma-separated lines. Each one finds a marker row and reads
' the rows at fixed offsets after it, storing rounded numbers and band texts in m_ fields that the
' rest of the form uses. The button handlers build output paths and open them with InvokeBrowser.
' Any exception is passed to ReportError as a default message box. IsCalculationForIreland on
' m_TypeOfAnalysis chooses between the UK and Irish report files.
#Region "Imports"

Imports PriraRia.CADImport
Imports O2S.Components.PDFView4NET

Imports System.IO
Imports PriraRia.RulesEngineAndUserInterface

#End Region ' Imports

Partial Friend Class frmResults
	Inherits System.Windows.Forms.Form

#Region "Constants"

	Private Enum eParseAssetMode
		ACTUAL
		NOTIONAL
		REFERENCE
		TYPICAL
	End Enum

	Private Enum ePEPSReportSBEMVersion
		UNDEFINED
		BEFORE_iSBEM_3_2
		BEFORE_iSBEM_4_1_d
		AFTER_iSBEM_4_1_d
	End Enum

#End Region ' Constants

	'##ModelId=3DD36E950148

	'##ModelId=3DD36EFE02D7

	'##ModelId=3DD36E9D034F

	'##ModelId=3DD36EFE032D

	'##ModelId=3DD36E290368

	'##ModelId=3DD36EFF00AC

	'##ModelId=3DD36E51029E

#Region "Energy Performance Certificates"

	'##ModelId=3DD36ABD030C

	'##ModelId=3DD36B2A009F

	'##ModelId=3DD36D3001B8

	'##ModelId=3DD36ADD0051

	'##ModelId=3DD36B8850E4

	'##ModelId=3DD36DBF03DD

	'##ModelId=3DD36AD00196

	'##ModelId=3DD36AF80188
#End Region ' Energy Performance Certificates
#Region "Ireland  and Jersey"

	'##ModelId=3DD36AB50206

	'##ModelId=3DD36C6100FC
#End Region ' Ireland  and Jersey

	'##ModelId=3DD2979F038E
	Private Sub Parse_EPC_Scotland(ByVal pColEPCResults As Collection)

		Dim strResult As String

		Dim i1 As Integer = 1
		strResult = ""

		Dim l_Flag_eof As Boolean = False

		' Collection indices start at 1. i1 is advanced even on the row that matches, so the loop
		' leaves i1 one past the benchmark header. For example, a header at row 10 leaves i1 = 11.
		While l_Flag_eof = False And i1 < pColEPCResults.Count
			strResult = pColEPCResults(i1)
			If Trim(strResult) = "BENCHMARKS,kgCO2/m2,Band,Rating" Or Trim(strResult) = "BENCHMARKS,kgCO2/m2,Band" Then
				l_Flag_eof = True
			End If
			i1 = i1 + 1
		End While

		' The row after the header is expected to be the legal-standard row laid out as label,
		' value, band. For example, "Section 6 (2010) legal standard,25.346,B" gives m_TER = 25.35
		' and m_TER_BAND = "B". If the label differs, both fields keep their earlier values.
		strResult = pColEPCResults(i1)

		Dim strSplitResults() As String
		strSplitResults = strResult.Split(",")

		If strSplitResults(0) = "Section 6 (2010) legal standard" Then
			m_TER = Math.Round(SafeCDbl(strSplitResults(1), False), 2)
			m_TER_BAND = Trim(strSplitResults(2))
		End If

		i1 = i1 + 1

		strResult = pColEPCResults(i1)

		strSplitResults = strResult.Split(",")

		If strSplitResults(0) = "Building Improved" Then

			' A "?" in the value column means no improved figure, so m_BER_IMPROVED and its band
			' keep their earlier values.
			If Trim(strSplitResults(1)) <> "?" Then
				m_BER_IMPROVED = Math.Round(SafeCDbl(strSplitResults(1), False), 2)
				m_BER_IMPROVED_BAND = Trim(strSplitResults(2))
			End If
		End If

		' The emission-rate row is taken to sit three rows below the improved row. With the header
		' at row 10, that is legal standard at 11, improved at 12 and BER at 15.
		i1 = i1 + 3

		strResult = pColEPCResults(i1)

		strSplitResults = strResult.Split(",")

		' Field 3 holds the numeric EPC rating. It is read only when present; otherwise the
		' earlier rating is kept.
		If strSplitResults(0) = "Building Emission Rate (BER)" Then
			m_BER = Math.Round(SafeCDbl(strSplitResults(1), False), 2)
			m_BER_BAND = Trim(strSplitResults(2))
			If strSplitResults.Length > 3 Then
				m_EPC_RATING = Math.Round(SafeCDbl(strSplitResults(3), False), 2)
			End If
		End If

	End Sub

	'##ModelId=3DD297BC0166
	Private Sub Parse_EPC_Ireland(ByVal pColEPCResults As Collection)
		Dim strResult As String
		Dim i1 As Integer = 1
		strResult = ""

		Dim l_Flag_eof As Boolean = False

		' Unlike the Scotland parser, i1 is not advanced on the matching row, so the second search
		' starts at the benchmark header itself. If the header is never found, i1 ends at Count +
		' 1, the second loop does not run and the guard below skips all parsing.
		While l_Flag_eof = False And i1 <= pColEPCResults.Count
			strResult = pColEPCResults(i1)
			If Trim(strResult) = ",BENCHMARKS,kgCO2/m2,Band" Then
				l_Flag_eof = True
			End If

			If l_Flag_eof = False Then
				i1 = i1 + 1
			End If

		End While

		l_Flag_eof = False

		While l_Flag_eof = False And i1 <= pColEPCResults.Count
			strResult = pColEPCResults(i1)
			If Trim(strResult) = ",Summary of performance" Then
				l_Flag_eof = True
			End If

			If l_Flag_eof = False Then
				i1 = i1 + 1
			End If

		End While

		If i1 >= 1 And i1 <= pColEPCResults.Count Then
			' This comparison trims, as the search above does.
			If Trim(pColEPCResults(i1)) = ",Summary of performance" Then
				i1 = i1 + 1
				' This header check is an exact, untrimmed match. When it fails, no Irish or
				' Jersey field is set.
				If pColEPCResults(i1) = ",,Ref,Ref Target,Not,Act,Act Rat" Then

					i1 = i1 + 1
					' Each data row starts with an empty field, so index 1 holds the unit and
					' indexes 2 to 6 hold reference, target, notional, actual and rating. For
					' example, ",kWh/m2/yr,120,110,100,95,B" sets reference 120 and actual 95.
					strResult = pColEPCResults(i1)
					Dim strSplitResults() As String
					strSplitResults = strResult.Split(",")

					If strSplitResults(1) = "kWh/m2/yr" Then
						m_Ireland_Jersey_Primary_Energy_Reference = Math.Round(SafeCDbl(strSplitResults(2), False), 2)
						m_Ireland_Jersey_Primary_Energy_Target = Math.Round(SafeCDbl(strSplitResults(3), False), 2)
						m_Ireland_Jersey_Primary_Energy_Notional = Math.Round(SafeCDbl(strSplitResults(4), False), 2)
						m_Ireland_Jersey_Primary_Energy_Actual = Math.Round(SafeCDbl(strSplitResults(5), False), 2)
						' The primary-energy rating is kept as trimmed text. The CO2 row's rating
						' below is parsed as a number rounded to three places.
						m_Ireland_Jersey_Primary_Energy_Rating = Trim(strSplitResults(6))
					End If

					i1 = i1 + 1
					strResult = pColEPCResults(i1)

					strSplitResults = strResult.Split(",")

					If strSplitResults(1) = "kgCO2/m2/yr" Then
						m_Ireland_Jersey_CO2_Reference = Math.Round(SafeCDbl(strSplitResults(2), False), 2)
						m_Ireland_Jersey_CO2_Target = Math.Round(SafeCDbl(strSplitResults(3), False), 2)
						m_Ireland_Jersey_CO2_Notional = Math.Round(SafeCDbl(strSplitResults(4), False), 2)
						m_Ireland_Jersey_CO2_Actual = Math.Round(SafeCDbl(strSplitResults(5), False), 2)
						m_Ireland_Jersey_CO2_Rating = Math.Round(SafeCDbl(strSplitResults(6), False), 3)
					End If

				End If

			End If
		End If


	End Sub


	'##ModelId=3DD64EF803D8
	Private Sub btnSaveImage_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveImage.Click
		Try

			' The control returned for the current tab is captured and passed to the save dialog.
			' Save and copy therefore always act on the same control.
			SaveImageOfControl(GetControlImage(), SaveFileDialog)

		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	'##ModelId=3DD64F9100E2
	Private Sub btnCopyImage_Click(sender As System.Object, e As System.EventArgs) Handles btnCopyImage.Click
		Try

			CopyImageToClipboard(GetControlImage())

		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	'##ModelId=3DD3644403A7
	Private Function GetControlImage() As Control

		' The compliance tab returns its grid, and the three chart tabs return their chart
		' controls rather than the tab pages. Any tab not listed here falls back to the selected
		' tab page itself.
		If (tabctrlResults.SelectedTab Is tabAssetRating) Then
			Return tabAssetRating
		ElseIf (tabctrlResults.SelectedTab Is tabcompliance) Then
			Return GridCurrentResult
		ElseIf (tabctrlResults.SelectedTab Is tabEnergyConsumptionbyEndUses) Then
			Return AxMSChartEndUses
		ElseIf (tabctrlResults.SelectedTab Is tabMonthlyEnergyConsumptionbyEndUses) Then
			Return AxMSChartMonthEndUses
		ElseIf (tabctrlResults.SelectedTab Is tabMonthlyEnergyConsumptionbyFuelType) Then
			Return AxMSChartMonthFuelType
		ElseIf (tabctrlResults.SelectedTab Is tabPageGraphicalAssettRating) Then
			Return tabPageGraphicalAssettRating
		ElseIf (tabctrlResults.SelectedTab Is TabPageOverheatingRisk) Then
			Return TabPageOverheatingRisk
		Else
			Return tabctrlResults.SelectedTab
		End If

	End Function

#Region "Energy Performance Certificates"


	'##ModelId=3DD64DB40321
	Private Sub btnDataReflectionActualPDF_Click(sender As System.Object, e As System.EventArgs) Handles btnDataReflectionActualPDF.Click
		Try

			' Each report button passes the path of its generated file together with the button's
			' own caption. A failure to open the file is shown as a message box, not raised to the
			' caller.
			InvokeBrowser(Get_FileAndFolder_SBEM_DR_ACT_PDF_Output(), btnDataReflectionActualPDF.Text)

		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	'##ModelId=3DD64B76001F
	Private Sub btnSBEMOutputs_Click(sender As System.Object, e As System.EventArgs) Handles btnSBEMOutputs.Click
		Try

			InvokeBrowser(GET_FileAndFolder_SBEM_PDF_Output(), btnSBEMOutputs.Text)

		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	'##ModelId=3DD64BC101CE
	Private Sub btnDataReflectionActual_Click(sender As System.Object, e As System.EventArgs) Handles btnDataReflectionActual.Click
		Try

			InvokeBrowser(GET_FileAndFolder_SBEM_DR_ACT_HTM_Output(), btnDataReflectionActual.Text)

		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	'##ModelId=3DD8695F0262
	Private Sub btnComplianceDocumentAdditional_Click(sender As System.Object, e As System.EventArgs) Handles btnComplianceDocumentAdditional.Click
		Try

			InvokeBrowser(GET_FileAndFolder_BRUKL_PDF_Output_2(), btnComplianceDocumentAdditional.Text)

		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	'##ModelId=3DD64C2700A9
	Private Sub btnDataReflectionNotional_Click(sender As System.Object, e As System.EventArgs) Handles btnDataReflectionNotional.Click
		Try

			InvokeBrowser(GET_FileAndFolder_SBEM_DR_NOT_HTM_Output(), btnDataReflectionNotional.Text)

		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	'##ModelId=3DD64C5C00B9
	Private Sub btnComplianceDocument_Click(sender As System.Object, e As System.EventArgs) Handles btnComplianceDocument.Click
		Try

			InvokeBrowser(GET_FileAndFolder_BRUKL_BRIRL_BBLJ_PDF_Output(), btnComplianceDocument.Text)

		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

#End Region

	'##ModelId=3DD86919011C
	Private Sub frmResults_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
		Try

			' Only F1 is handled, and it opens the help topic for the tab that is active when the
			' key is released.
			If e.KeyCode = Keys.F1 Then

				ShowResultsHelp()

			End If
		Catch ex As Exception
			Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	'##ModelId=3DD869530175
	Private Sub ShowResultsHelp()
		' Help topics are chosen by tab position, not tab identity, so reordering the tabs changes
		' which topic opens. Index 4 and every higher index open the asset-rating topic.
		Select Case Me.tabctrlResults.SelectedIndex
			Case 0
				Call ShowHelp(Me, "Compl_calc_compl_tab.htm")
			Case 1
				Call ShowHelp(Me, "Compl_calc_energy_uses.htm")
			Case 2
				Call ShowHelp(Me, "Compl_calc_end_uses.htm")
			Case 3
				Call ShowHelp(Me, "Compl_calc_fuel_types.htm")
			Case Else
				Call ShowHelp(Me, "Compl_calc_asset_rat.htm")
		End Select
	End Sub

	'##ModelId=3DD64F310222
	Private Sub btnEPC_Click(sender As System.Object, e As System.EventArgs) Handles btnEPC.Click
		Try

			' Irish calculations open the BER PDF in place of the EPC PDF. Both use the button
			' caption.
			If Not IsCalculationForIreland(Me.m_TypeOfAnalysis) Then
				InvokeBrowser(GET_FileAndFolder_EPC_PDF_Output(), btnEPC.Text)
			Else
				InvokeBrowser(GET_FileAndFolder_BER_BER_PDF_Output(), btnEPC.Text)
			End If


		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	'##ModelId=3DD6590E0128
	Private Sub btnButton1_Click(sender As System.Object, e As System.EventArgs) Handles btnEPC_REC.Click
		Try

			' For the UK, the newer-format recommendations PDF is opened if it exists, and
			' otherwise the pre-3.2 path is tried. Ireland uses the advisory report. A missing
			' file produces a named message instead of an exception.
			If Not IsCalculationForIreland(Me.m_TypeOfAnalysis) Then

				' if UK

				If File.Exists(GET_FileAndFolder_EPC_REC_PDF_Output_iSBEM_3_2()) Then
					InvokeBrowser(GET_FileAndFolder_EPC_REC_PDF_Output_iSBEM_3_2())
				ElseIf File.Exists(GET_FileAndFolder_EPC_REC_PDF_Output_BEFORE_iSBEM_3_2()) Then
					InvokeBrowser(GET_FileAndFolder_EPC_REC_PDF_Output_BEFORE_iSBEM_3_2())
				Else
					ReportError("Energy performance certificate does not exist.")
				End If

			Else
				' In Ireland

				If File.Exists(GET_FileAndFolder_BER_ADV_PDF_Output()) Then
					InvokeBrowser(GET_FileAndFolder_BER_ADV_PDF_Output())
				Else
					ReportError("Building Energy Rating does not exist.")
				End If

			End If


		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	'##ModelId=3DD690470155
	Private Sub btnEPC_SREC_Click(sender As System.Object, e As System.EventArgs) Handles btnEPC_SREC.Click
		Try

			' The secondary-recommendations report has no older-format fallback. Ireland opens the
			' supplementary advisory report, and a missing file in either case produces a message.
			If Not IsCalculationForIreland(Me.m_TypeOfAnalysis) Then

				If File.Exists(GET_FileAndFolder_EPC_SREC_PDF_Output_iSBEM_3_2()) Then
					InvokeBrowser(GET_FileAndFolder_EPC_SREC_PDF_Output_iSBEM_3_2())
				Else
					ReportError("Secondary recommendations report does not exist.")
				End If

			Else
				If File.Exists(GET_FileAndFolder_BER_SADV_PDF_Output()) Then
					InvokeBrowser(GET_FileAndFolder_BER_SADV_PDF_Output())
				Else
					ReportError("Supplementary advisory report does not exist.")
				End If

			End If

		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

End Class ' frmResults
