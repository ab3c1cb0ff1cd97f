' Fills the asset rating tab of the results form. PopulateAssetRating reads the analysis type text
' in m_TypeOfAnalysis and chooses between the compliance layout and the EPC layout. The EPC path
' builds a locked FlexCell grid that compares notional, reference and actual energy for each end
' use, with actual-minus-notional and actual-minus-reference columns, and then places a CO2
' emissions grid beneath it. Both grids read class-level result fields, which must already be
' loaded before the call. The equipment and CHP rows show values only when a helper reports that
' those results exist.
Partial Class frmResults
	Inherits System.Windows.Forms.Form

#Region "Class Level Variables"
	'' Asset Rating Information : Actual

	'' Notional

	'' Reference

	''Global Variables

	''ASSET RATING

#End Region

#Region "Constants to Result Grid Collum Assignments"
	'New constants for ASSET RATING - TAB
	Private Const RESULT_HISTORY_GRID_COL_EPC_RATING As Integer = 11
	''' <summary>
	''' Column positions in the result history grid for the asset rating values.
	''' </summary>
	Private Const RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL As Integer = 12
	Private Const RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING As Integer = 13
	Private Const RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL As Integer = 24
#End Region


#Region "ASSET RATING-  Form Method-"

	'----------------------------------------------------------------------------------------
	' Procedure	: 	PopulateAssetRating
	' DateTime	:	30/04/2009 12:03
	' Purpose	:	Populate the Asset Rating grid
	'
	'----------------------------------------------------------------------------------------
	'
	Private Sub PopulateAssetRating()

		Dim strResult As String

		' The text must match a case label exactly. Any other analysis type matches no case, so
		' neither populate routine runs and the tab keeps whatever it showed before.
		strResult = m_TypeOfAnalysis

		Select Case strResult

			' The building regulations analyses for England, Wales, Northern Ireland, the Republic
			' of Ireland and Jersey all use the compliance layout.
			Case "England Building Regulations Part L 2013"
				PopulateAssetRating_Compliance()

			Case "England and Wales Building Regulations Part L 2010"
				PopulateAssetRating_Compliance()

			Case "Wales Building Regulations Part L 2014"
				PopulateAssetRating_Compliance()

			Case "England and Wales Building Regulations Part L"
				PopulateAssetRating_Compliance()

			Case "Northern Ireland Building Regulations Part F 2012"
				PopulateAssetRating_Compliance()

			Case "Northern Ireland Building Regulations Part F"
				PopulateAssetRating_Compliance()
			Case "Northern Ireland Building Regulations Part F 2012"
				PopulateAssetRating_Compliance()

			' Only certificate-style analyses use the EPC grid built below: EPC England, Northern
			' Ireland and Wales, and the Irish Building Energy Rating.
			Case "EPC England"
				PopulateAssetRating_EPC()

			Case "EPC Northern Ireland"
				PopulateAssetRating_EPC()

			' EPC Scotland uses the compliance layout, unlike the other EPC entries.
			Case "EPC Scotland"
				'MODIFIED AFTER MEETING ON 16TH SEPTEMBER 2013
				PopulateAssetRating_Compliance()

			Case "EPC Wales"
				PopulateAssetRating_EPC()

			Case "Republic of Ireland: Building Regulations Part L"
				PopulateAssetRating_Compliance()

			Case "Republic of Ireland: Building Energy Rating"
				PopulateAssetRating_EPC()

			Case "Building Bye-laws Jersey Part 11"
				PopulateAssetRating_Compliance()

		End Select

	End Sub

	''----------------------------------------------------------------------------------------
	'' Procedure	: 	PopulateAssetRating_EPC
	'' Purpose	:	Populate the Asset Rating grid
	''
	''----------------------------------------------------------------------------------------
	''
	Private Sub PopulateAssetRating_EPC()

		Try

			Dim i As Integer
			Dim j As Integer
			Dim iColWidth As Integer
			Dim iNameWidth As Integer
			Dim iGridHeight As Integer
			Dim iGridWidth As Short

			Dim iGridHt As Short
			Dim strFormat As String
			Dim k As Integer
			Dim l As Integer
			Dim bHasEquipmentResult As Boolean

			' Stays UNDEFINED unless the actual, notional and reference report cases are all
			' equal. The equipment check therefore gets a specific case only when all three runs
			' agree.
			Dim rpcReportCase As ePEPSReportSBEMVersion = ePEPSReportSBEMVersion.UNDEFINED

			' Added 15/06/2010
			If (m_PepsReportCase = m_PepsReportCaseNotional) And (m_PepsReportCase = m_PepsReportCaseReference) Then
				rpcReportCase = m_PepsReportCase
			End If

			' Added 06/11/2011
			bHasEquipmentResult = HasAssetRatingResultsEquipTotalPlusEquipDispCHPTotalPlusCHP(rpcReportCase)

			' The equipment flag set just above decides whether rows 8, 9, 11 and 12 show figures
			' or dashes in every column.
			With Me.GridAssetRatings

				.Locked = True
				' The 13 rows hold a header in row 0, end uses in rows 1 to 5, Total in row 6 and
				' equipment and CHP in rows 8 to 12. Rows 7 and 10 are left blank as spacers. The
				' six columns are labels, notional, reference, actual and the two differences.
				.Rows = 13
				.Cols = 6
				.Width = 1080

				lblAssetRatingBuilding.Top = 100
				' Stacks the grid 8 pixels below its label, which is pinned at 100. The CO2
				' section further down is positioned from this grid's final height.
				.Top = lblAssetRatingBuilding.Top + lblAssetRatingBuilding.Height + 8
				.ExtendLastCol = True

				iNameWidth = 195

				' The divisor counts the label column too. (1080 - 195 - 3) / 6 = 147, so the five
				' data columns total 735 and ExtendLastCol stretches the last column.
				iColWidth = (.Width - iNameWidth - 3) / .Cols

				For i = 0 To .Cols - 1

					If (i = 0) Then
						.Column(i).Width = iNameWidth
					Else
						.Column(i).Width = iColWidth
					End If

					.Column(i).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter

					For j = 0 To .Rows - 1

						.Row(j).Height = 30
						.Cell(j, i).FontSize = 11
						.Cell(j, i).FontName = "Arial"
						.Cell(j, i).WrapText = True
						' Bolds the header row and the label column.
						If (i = 0 Or j = 0) Then
							.Cell(j, i).FontBold = True

						End If
					Next j
				Next i

				' The header row is taller than the body rows so the two-line Difference captions
				' fit.
				.Row(0).Height = 35

				' Get total height.
				For j = 0 To .Rows - 1
					' Adds up row heights: 35 for the header plus 12 × 30 gives 395, and the 4
					' added next makes 399.
					iGridHeight = iGridHeight + .Row(j).Height
				Next j

				iGridHeight = iGridHeight + 4
				.Height = iGridHeight

				' Row labels.
				.Cell(0, 1).Text = "Notional"
				.Cell(0, 2).Text = "Reference"
				.Cell(0, 3).Text = "Actual"
				' vbCrLf together with WrapText splits the caption over two lines.
				.Cell(0, 4).Text = "Difference" & vbCrLf & "Actual/Notional"
				.Cell(0, 5).Text = "Difference" & vbCrLf & "Actual/Reference"

				.Cell(1, 0).Text = "Heating"
				.Cell(2, 0).Text = "Cooling"
				.Cell(3, 0).Text = "Auxilary Energy"
				.Cell(4, 0).Text = "Lighting"
				.Cell(5, 0).Text = "DHW"
				.Cell(6, 0).Text = "Total"
				.Cell(8, 0).Text = "Equipment"
				.Cell(9, 0).Text = "Total + Equipment"
				.Cell(11, 0).Text = "Displacement CHP"
				.Cell(12, 0).Text = "Total + Displacement CHP"


				' Shows at most two decimals with no trailing zeros, so 12.345 displays as 12.35
				' and 12.5 as 12.5.
				strFormat = "0.##"

				' Column Data (Notional)
				.Cell(1, 1).Text = Format(m_AssetHeatingNotional, strFormat)
				.Cell(2, 1).Text = Format(m_AssetCoolingNotional, strFormat)
				.Cell(3, 1).Text = Format(m_AssetAuxEnergyNotional, strFormat)
				.Cell(4, 1).Text = Format(m_AssetLightingNotional, strFormat)
				.Cell(5, 1).Text = Format(m_AssetDHWNotional, strFormat)
				' A thin border under DHW separates the end-use rows from Total, and the same is
				' done in each data column.
				.Cell(5, 1).Border(FlexCell.Grid.EdgeEnum.Bottom) = FlexCell.Grid.LineStyleEnum.Thin
				.Cell(6, 1).Text = Format(m_AssetTotalNotional, strFormat)


				' Without equipment results, dashes appear instead of numbers so these rows are
				' not read as zero.
				If bHasEquipmentResult = True Then
					.Cell(8, 1).Text = Format(m_AssetEquipNotional, strFormat)
					.Cell(9, 1).Text = Format(m_AssetTotalPlusEquipNotional, strFormat)
					.Cell(11, 1).Text = Format(m_AssetDispCHPNotional, strFormat)
					.Cell(12, 1).Text = Format(m_AssetTotalPlusDispCHPNotional, strFormat)
				Else

					.Cell(8, 1).Text = "------"
					.Cell(9, 1).Text = "------"
					.Cell(11, 1).Text = "------"
					.Cell(12, 1).Text = "------"

				End If

				' Column Data (Reference)
				.Cell(1, 2).Text = Format(m_AssetHeatingReference, strFormat)
				.Cell(2, 2).Text = Format(m_AssetCoolingReference, strFormat)
				.Cell(3, 2).Text = Format(m_AssetAuxEnergyReference, strFormat)
				.Cell(4, 2).Text = Format(m_AssetLightingReference, strFormat)
				.Cell(5, 2).Text = Format(m_AssetDHWReference, strFormat)
				.Cell(5, 2).Border(FlexCell.Grid.EdgeEnum.Bottom) = FlexCell.Grid.LineStyleEnum.Thin
				.Cell(6, 2).Text = Format(m_AssetTotalReference, strFormat)

				If bHasEquipmentResult = True Then
					.Cell(8, 2).Text = Format(m_AssetEquipReference, strFormat)
					.Cell(9, 2).Text = Format(m_AssetTotalPlusEquipReference, strFormat)
					.Cell(11, 2).Text = Format(m_AssetDispCHPReference, strFormat)
					.Cell(12, 2).Text = Format(m_AssetTotalPlusDispCHPReference, strFormat)
				Else

					.Cell(8, 2).Text = "------"
					.Cell(9, 2).Text = "------"
					.Cell(11, 2).Text = "------"
					.Cell(12, 2).Text = "------"

				End If


				' Column Data (Actual)
				.Cell(1, 3).Text = Format(m_AssetHeating, strFormat)
				.Cell(2, 3).Text = Format(m_AssetCooling, strFormat)
				.Cell(3, 3).Text = Format(m_AssetAuxEnergy, strFormat)
				.Cell(4, 3).Text = Format(m_AssetLighting, strFormat)
				.Cell(5, 3).Text = Format(m_AssetDHW, strFormat)
				.Cell(5, 3).Border(FlexCell.Grid.EdgeEnum.Bottom) = FlexCell.Grid.LineStyleEnum.Thin
				.Cell(6, 3).Text = Format(m_AssetTotal, strFormat)

				If bHasEquipmentResult = True Then
					.Cell(8, 3).Text = Format(m_AssetEquip, strFormat)
					.Cell(9, 3).Text = Format(m_AssetTotalPlusEquip, strFormat)
					.Cell(11, 3).Text = Format(m_AssetDispCHP, strFormat)
					.Cell(12, 3).Text = Format(m_AssetTotalPlusDispCHP, strFormat)
				Else

					.Cell(8, 3).Text = "------"
					.Cell(9, 3).Text = "------"
					.Cell(11, 3).Text = "------"
					.Cell(12, 3).Text = "------"

				End If

				' Column Data (Actual - Notional) "Difference Actual/Notional"
				.Cell(1, 4).Text = Format(m_AssetHeating - m_AssetHeatingNotional, strFormat)
				.Cell(2, 4).Text = Format(m_AssetCooling - m_AssetCoolingNotional, strFormat)
				.Cell(3, 4).Text = Format(m_AssetAuxEnergy - m_AssetAuxEnergyNotional, strFormat)
				.Cell(4, 4).Text = Format(m_AssetLighting - m_AssetLightingNotional, strFormat)
				.Cell(5, 4).Text = Format(m_AssetDHW - m_AssetDHWNotional, strFormat)
				.Cell(5, 4).Border(FlexCell.Grid.EdgeEnum.Bottom) = FlexCell.Grid.LineStyleEnum.Thin
				.Cell(6, 4).Text = Format(m_AssetTotal - m_AssetTotalNotional, strFormat)

				If bHasEquipmentResult = True Then
					.Cell(8, 4).Text = Format(m_AssetEquip - m_AssetEquipNotional, strFormat)
					.Cell(9, 4).Text = Format(m_AssetTotalPlusEquip - m_AssetTotalPlusEquipNotional, strFormat)
					.Cell(11, 4).Text = Format(m_AssetDispCHP - m_AssetDispCHPNotional, strFormat)
					.Cell(12, 4).Text = Format(m_AssetTotalPlusDispCHP - m_AssetTotalPlusDispCHPNotional, strFormat)
				Else

					.Cell(8, 4).Text = "------"
					.Cell(9, 4).Text = "------"
					.Cell(11, 4).Text = "------"
					.Cell(12, 4).Text = "------"

				End If

				' Column Data (Actual - Reference)
				.Cell(1, 5).Text = Format(m_AssetHeating - m_AssetHeatingReference, strFormat)
				.Cell(2, 5).Text = Format(m_AssetCooling - m_AssetCoolingReference, strFormat)
				.Cell(3, 5).Text = Format(m_AssetAuxEnergy - m_AssetAuxEnergyReference, strFormat)
				.Cell(4, 5).Text = Format(m_AssetLighting - m_AssetLightingReference, strFormat)
				.Cell(5, 5).Text = Format(m_AssetDHW - m_AssetDHWReference, strFormat)
				.Cell(5, 5).Border(FlexCell.Grid.EdgeEnum.Bottom) = FlexCell.Grid.LineStyleEnum.Thin
				.Cell(6, 5).Text = Format(m_AssetTotal - m_AssetTotalReference, strFormat)

				If bHasEquipmentResult = True Then
					.Cell(8, 5).Text = Format(m_AssetEquip - m_AssetEquipReference, strFormat)
					.Cell(9, 5).Text = Format(m_AssetTotalPlusEquip - m_AssetTotalPlusEquipReference, strFormat)
					.Cell(11, 5).Text = Format(m_AssetDispCHP - m_AssetDispCHPReference, strFormat)
					.Cell(12, 5).Text = Format(m_AssetTotalPlusDispCHP - m_AssetTotalPlusDispCHPReference, strFormat)
				Else

					.Cell(8, 5).Text = "------"
					.Cell(9, 5).Text = "------"
					.Cell(11, 5).Text = "------"
					.Cell(12, 5).Text = "------"

				End If

				' Resize the grid to fit the content.
				iGridWidth = 0
				' Recomputes the width from the columns plus one pixel each: 195 + 5 × 147 + 6 =
				' 936. This replaces the 1080 set earlier.
				For l = 0 To .Cols - 1
					iGridWidth = iGridWidth + .Column(l).Width + 1
				Next l

				.Width = iGridWidth
				iGridHt = 0

				For k = 0 To .Rows - 1
					iGridHt = iGridHt + .Row(k).Height
				Next k

				' Gives the same 399 as the earlier height calculation, since no row heights
				' changed in between.
				.Height = iGridHt + 4

			End With

			' The CO2 label sits 36 pixels below the asset grid's recomputed bottom, and the CO2
			' grid sits 8 pixels below that label. Changing the asset grid's rows therefore moves
			' both.
			lblAssetRatingCO2Emission.Top = Me.GridAssetRatings.Top + Me.GridAssetRatings.Height + 36

			' 20/08/2012 - MR29 - ROI: Move CO2 info below the HL veluation info
			Me.GridC02Emmisions.Top = Me.lblAssetRatingCO2Emission.Top + Me.lblAssetRatingCO2Emission.Height + 8

			Me.GridAssetRatings.ResumeLayout()

			With Me.GridC02Emmisions

				.SuspendLayout()
				.Width = 848
				.Height = 78
				.Cols = 6
				.Rows = 2
				.Locked = True
				' Hiding column 0 leaves the values in columns 1 to 5 with no row label column.
				.Column(0).Visible = False
				.ExtendLastCol = True

				For i = 0 To .Cols - 1

					' The two percentage columns get 250 pixels for their long captions, and the
					' other columns get 114.
					If (i = 4 Or i = 5) Then
						.Column(i).Width = 250
					Else
						.Column(i).Width = 114
					End If

					.Column(i).Alignment = FlexCell.Grid.AlignmentEnum.RightCenter

					For j = 0 To 1

						.Row(j).Height = 30
						.Cell(j, i).FontSize = 10
						.Cell(j, i).FontName = "Arial"
						If (j = 0) Then
							.Cell(j, i).FontBold = True
						End If
						.Cell(j, i).WrapText = True

					Next j
				Next i

				.Row(0).Height = 40

				' Assign Column Headings
				If basConst.IsCalculationForIreland(m_TypeOfAnalysis) = False Then

					' Outside Ireland, the second column is labelled as SER with the reduction
					' stated in the caption, and the last percentage is taken against SER.
					.Cell(0, 1).Text = "Notional"
					.Cell(0, 2).Text = "SER (Reference emissions -23.5%)"
					.Cell(0, 3).Text = "Actual"
					.Cell(0, 4).Text = "Actual emissions as % of notional emissions"
					.Cell(0, 5).Text = "Actual emissions as % of SER"

				Else

					' The Irish layout uses a plain reference column and a percentage against
					' reference emissions.
					.Cell(0, 1).Text = "Notional"
					.Cell(0, 2).Text = "Reference"
					.Cell(0, 3).Text = "Actual"
					.Cell(0, 4).Text = "Actual emissions as % of notional emissions"
					.Cell(0, 5).Text = "Actual emissions as % of reference emissions"

				End If

				'' Values
				If basConst.IsCalculationForIreland(m_TypeOfAnalysis) = False Then

					' m_BER fills the Actual column, and m_SER fills the SER column.
					.Cell(1, 1).Text = Format(m_NOTIONAL, strFormat)
					.Cell(1, 2).Text = Format(m_SER, strFormat)
					.Cell(1, 3).Text = Format(m_BER, strFormat)
					' basGlobal.Div gives a ratio, and the % format multiplies it by 100. A ratio
					' of 0.8512 displays as 85.12%.
					.Cell(1, 4).Text = Format(basGlobal.Div(m_BER, m_NOTIONAL), "0.##%")
					.Cell(1, 5).Text = Format(basGlobal.Div(m_BER, m_SER), "0.##%")

				Else

					'' Modified (1.8.0.2)
					.Cell(1, 1).Text = Format(m_Ireland_Jersey_CO2_Notional, strFormat)
					' The Irish branch reads the m_Ireland_Jersey_CO2 fields instead of
					' m_NOTIONAL, m_SER and m_BER, using the same ratio and percent formatting.
					.Cell(1, 2).Text = Format(m_Ireland_Jersey_CO2_Reference, strFormat)
					.Cell(1, 3).Text = Format(m_Ireland_Jersey_CO2_Actual, strFormat)
					.Cell(1, 4).Text = Format(basGlobal.Div(m_Ireland_Jersey_CO2_Actual, m_Ireland_Jersey_CO2_Notional), "0.##%")
					.Cell(1, 5).Text = Format(basGlobal.Div(m_Ireland_Jersey_CO2_Actual, m_Ireland_Jersey_CO2_Reference), "0.##%")

				End If

				.ResumeLayout()

			End With

		Catch ex As System.Exception

			' An exception in either grid stops filling and is reported in a message box. Cells
			' written before the failure keep their values.
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

		End Try

	End Sub

#End Region

End Class
