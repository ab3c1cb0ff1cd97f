' Handles the surface editing form's interaction modes, grid style, painting and the commands that
' split the surface into parts with a separation line. SetMode keeps every mode toolbar button,
' menu check and the cursor in step with m_CurrentMode. The Paint handler draws in a fixed order,
' so later items sit on top: surface fill, parts, grid, openings, solar collector, the override
' text, the rubber band, freehand constructions and finally separation lines. Each parts command
' first passes the adjacency warning check. It then changes m_Surface's lines and parts,
' redistributes openings and the solar collector to the parts, redraws, and refreshes the parts
' buttons through SetSurfacePartsButtons. m_UpdateValidity is read by one paint and then reset to
' False.
Partial Public Class frmSurface
	Inherits System.Windows.Forms.Form

	Private Sub SetMode(ByVal eMode As enumMode)
		'Purpose	: Sets the mode of the form: pushes the toolbar buttons and checks the menu items of the mode,
		'				and sets the cursor for the mode
		'Inputs		:	eMode	= The mode to set
		'Returns	: Nothing

		RefreshSurfacePanel()
		' The panel refresh is requested before the new mode is stored. An enum value with no
		' matching Case still updates m_CurrentMode, but it leaves buttons, menus and m_Cursor
		' unchanged, so the previous cursor is reapplied at the end.
		m_CurrentMode = eMode
		' Every Case sets all mode buttons and menu items explicitly rather than clearing them
		' first. Adding a new mode control therefore needs a False line in every Case and a True
		' line in its own Case, or two controls can show as active at once.
		Select Case eMode
			Case enumMode.modeSelectOpening
				btnSelect.Pushed = True
				mnuSelectionMode.Checked = True
				'remove all other buttons
				btnMove.Pushed = False
				mnuMoveResizeOpenings.Checked = False
				btnRectangularWindow.Pushed = False
				mnuCreateRectangularWindowMode.Checked = False
				btnFreehandWindow.Pushed = False
				mnuCreateFreehandWindowMode.Checked =False
				btnRectangularDoor.Pushed = False
				mnuCreateRectangularDoorMode.Checked = False
				btnFreehandDoor.Pushed = False
				mnuCreateFreehandDoorMode.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnPartsLineMove.Pushed = False
				mnuSelectLinesParts.Checked = False
				btnPartsLinesSelect.Pushed = False
				mnuTSCSelect.Checked = False
				mnuTSCMove.Checked = False
				mnuTSCCreateRectangular.Checked = False
				mnuTSCCreateFreehand.Checked = False
				btnTSCRectangular.Pushed = False
				btnTSCFreehand.Pushed = False
				btnTSCSelect.Pushed = False
				btnTSCMove.Pushed = False

				'Set the mouse cursor
				m_Cursor = Cursors.Default

			' Moving or resizing openings uses the hand cursor. The select and create modes use
			' the default and cross cursors.
			Case enumMode.modeMoveOpening
				btnSelect.Pushed = False
				mnuSelectionMode.Checked = False
				btnMove.Pushed = True
				mnuMoveResizeOpenings.Checked = True

				mnuMoveSeperationLineMode.Checked = False
				btnRectangularWindow.Pushed = False
				mnuCreateRectangularWindowMode.Checked = False
				btnFreehandWindow.Pushed = False
				mnuCreateFreehandWindowMode.Checked =False
				btnRectangularDoor.Pushed = False
				mnuCreateRectangularDoorMode.Checked = False
				btnFreehandDoor.Pushed = False
				mnuCreateFreehandDoorMode.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnPartsLineMove.Pushed = False
				mnuSelectLinesParts.Checked = False
				btnPartsLinesSelect.Pushed = False
				mnuTSCSelect.Checked = False
				mnuTSCMove.Checked = False
				mnuTSCCreateRectangular.Checked = False
				mnuTSCCreateFreehand.Checked = False
				btnTSCRectangular.Pushed = False
				btnTSCFreehand.Pushed = False
				btnTSCSelect.Pushed = False
				btnTSCMove.Pushed = False

				'Set the mouse cursor (as pointer)
				m_Cursor = Cursors.Hand

			Case enumMode.modeRectangularWindow
				btnSelect.Pushed = False
				mnuSelectionMode.Checked = False
				btnMove.Pushed = False
				mnuMoveResizeOpenings.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnRectangularWindow.Pushed = True
				mnuCreateRectangularWindowMode.Checked = True
				btnFreehandWindow.Pushed = False
				mnuCreateFreehandWindowMode.Checked =False
				btnRectangularDoor.Pushed = False
				mnuCreateRectangularDoorMode.Checked = False
				btnFreehandDoor.Pushed = False
				mnuCreateFreehandDoorMode.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnPartsLineMove.Pushed = False
				mnuSelectLinesParts.Checked = False
				btnPartsLinesSelect.Pushed = False
				mnuTSCSelect.Checked = False
				mnuTSCMove.Checked = False
				mnuTSCCreateRectangular.Checked = False
				mnuTSCCreateFreehand.Checked = False
				btnTSCRectangular.Pushed = False
				btnTSCFreehand.Pushed = False
				btnTSCSelect.Pushed = False
				btnTSCMove.Pushed = False
				'Set the mouse cursor (as cross)
				m_Cursor = Cursors.Cross
			Case enumMode.modeFreehandWindow
				btnSelect.Pushed = False
				mnuSelectionMode.Checked = False
				btnMove.Pushed = False
				mnuMoveResizeOpenings.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnRectangularWindow.Pushed = False
				mnuCreateRectangularWindowMode.Checked = False
				btnFreehandWindow.Pushed = True
				mnuCreateFreehandWindowMode.Checked =True
				btnRectangularDoor.Pushed = False
				mnuCreateRectangularDoorMode.Checked = False
				btnFreehandDoor.Pushed = False
				mnuCreateFreehandDoorMode.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnPartsLineMove.Pushed = False
				mnuSelectLinesParts.Checked = False
				btnPartsLinesSelect.Pushed = False
				mnuTSCSelect.Checked = False
				mnuTSCMove.Checked = False
				mnuTSCCreateRectangular.Checked = False
				mnuTSCCreateFreehand.Checked = False
				btnTSCRectangular.Pushed = False
				btnTSCFreehand.Pushed = False
				btnTSCSelect.Pushed = False
				btnTSCMove.Pushed = False

				'Set the mouse cursor (as cross)
				m_Cursor = Cursors.Cross
			Case enumMode.modeRectangularDoor
				btnSelect.Pushed = False
				mnuSelectionMode.Checked = False
				btnMove.Pushed = False
				mnuMoveResizeOpenings.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnRectangularWindow.Pushed = False
				mnuCreateRectangularWindowMode.Checked = False
				btnFreehandWindow.Pushed = False
				mnuCreateFreehandWindowMode.Checked =False
				btnRectangularDoor.Pushed = True
				mnuCreateRectangularDoorMode.Checked = True
				btnFreehandDoor.Pushed = False
				mnuCreateFreehandDoorMode.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnPartsLineMove.Pushed = False
				mnuSelectLinesParts.Checked = False
				btnPartsLinesSelect.Pushed = False
				mnuTSCSelect.Checked = False
				mnuTSCMove.Checked = False
				mnuTSCCreateRectangular.Checked = False
				mnuTSCCreateFreehand.Checked = False
				btnTSCRectangular.Pushed = False
				btnTSCFreehand.Pushed = False
				btnTSCSelect.Pushed = False
				btnTSCMove.Pushed = False

				'Set the mouse cursor (as cross)
				m_Cursor = Cursors.Cross
			Case enumMode.modeFreehandDoor
				btnSelect.Pushed = False
				mnuSelectionMode.Checked = False
				btnMove.Pushed = False
				mnuMoveResizeOpenings.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnRectangularWindow.Pushed = False
				mnuCreateRectangularWindowMode.Checked = False
				btnFreehandWindow.Pushed = False
				mnuCreateFreehandWindowMode.Checked =False
				btnRectangularDoor.Pushed = False
				mnuCreateRectangularDoorMode.Checked = False
				btnFreehandDoor.Pushed = True
				mnuCreateFreehandDoorMode.Checked = True
				mnuMoveSeperationLineMode.Checked = False
				btnPartsLineMove.Pushed = False
				mnuSelectLinesParts.Checked = False
				btnPartsLinesSelect.Pushed = False
				mnuTSCSelect.Checked = False
				mnuTSCMove.Checked = False
				mnuTSCCreateRectangular.Checked = False
				mnuTSCCreateFreehand.Checked = False
				btnTSCRectangular.Pushed = False
				btnTSCFreehand.Pushed = False
				btnTSCSelect.Pushed = False
				btnTSCMove.Pushed = False

				'Set the mouse cursor (as cross)
				m_Cursor = Cursors.Cross
			' mnuMoveSeperationLineMode is set False above and True further down in this Case. The
			' later assignment is the one that stays, so the menu item ends up checked together
			' with btnPartsLineMove.
			Case enumMode.modeMoveSeperationLine
				btnSelect.Pushed = False
				mnuSelectionMode.Checked = False
				btnMove.Pushed = False
				mnuMoveResizeOpenings.Checked = False
				mnuMoveSeperationLineMode.Checked = False

				btnRectangularWindow.Pushed = False
				mnuCreateRectangularWindowMode.Checked = False
				btnFreehandWindow.Pushed = False
				mnuCreateFreehandWindowMode.Checked =False
				btnRectangularDoor.Pushed = False
				mnuCreateRectangularDoorMode.Checked = False
				btnFreehandDoor.Pushed = False
				mnuCreateFreehandDoorMode.Checked = False
				mnuMoveSeperationLineMode.Checked = True
				btnPartsLineMove.Pushed = True
				mnuSelectLinesParts.Checked = False
				btnPartsLinesSelect.Pushed = False
				m_Cursor = Cursors.Hand
				mnuTSCSelect.Checked = False
				mnuTSCMove.Checked = False
				mnuTSCCreateRectangular.Checked = False
				mnuTSCCreateFreehand.Checked = False
				btnTSCRectangular.Pushed = False
				btnTSCFreehand.Pushed = False
				btnTSCSelect.Pushed = False
				btnTSCMove.Pushed = False

			' Selecting lines or parts is a pointing mode, so it takes the default cursor like
			' opening selection.
			Case enumMode.modeSelectSeperationLinesParts
				btnSelect.Pushed = False
				mnuSelectionMode.Checked = False
				btnMove.Pushed = False
				mnuMoveResizeOpenings.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnRectangularWindow.Pushed = False
				mnuCreateRectangularWindowMode.Checked = False
				btnFreehandWindow.Pushed = False
				mnuCreateFreehandWindowMode.Checked =False
				btnRectangularDoor.Pushed = False
				mnuCreateRectangularDoorMode.Checked = False
				btnFreehandDoor.Pushed = False
				mnuCreateFreehandDoorMode.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnPartsLineMove.Pushed = False
				mnuSelectLinesParts.Checked = True
				btnPartsLinesSelect.Pushed = True
				'Set the mouse cursor
				m_Cursor = Cursors.Default
				mnuTSCSelect.Checked = False
				mnuTSCMove.Checked = False
				mnuTSCCreateRectangular.Checked = False
				mnuTSCCreateFreehand.Checked = False
				btnTSCRectangular.Pushed = False
				btnTSCFreehand.Pushed = False
				btnTSCSelect.Pushed = False
				btnTSCMove.Pushed = False

			' The four solar collector modes follow the same pattern as the opening modes. Select
			' uses the default cursor, the two create modes use the cross and move uses the hand.
			Case enumMode.modeTSCSelect
				btnSelect.Pushed = False
				mnuSelectionMode.Checked = False
				btnMove.Pushed = False
				mnuMoveResizeOpenings.Checked = False
				btnRectangularWindow.Pushed = False
				mnuCreateRectangularWindowMode.Checked = False
				btnFreehandWindow.Pushed = False
				mnuCreateFreehandWindowMode.Checked =False
				btnRectangularDoor.Pushed = False
				mnuCreateRectangularDoorMode.Checked = False
				btnFreehandDoor.Pushed = False
				mnuCreateFreehandDoorMode.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnPartsLineMove.Pushed = False
				mnuSelectLinesParts.Checked = False
				btnPartsLinesSelect.Pushed = False
				mnuTSCSelect.Checked = True
				mnuTSCMove.Checked = False
				mnuTSCCreateRectangular.Checked = False
				mnuTSCCreateFreehand.Checked = False
				btnTSCRectangular.Pushed = False
				btnTSCFreehand.Pushed = False
				btnTSCSelect.Pushed = True
				btnTSCMove.Pushed = False
				'Set the mouse cursor
				m_Cursor = Cursors.Default
			Case enumMode.modeTSCRectangular
				btnSelect.Pushed = False
				mnuSelectionMode.Checked = False
				btnMove.Pushed = False
				mnuMoveResizeOpenings.Checked = False
				btnRectangularWindow.Pushed = False
				mnuCreateRectangularWindowMode.Checked = False
				btnFreehandWindow.Pushed = False
				mnuCreateFreehandWindowMode.Checked =False
				btnRectangularDoor.Pushed = False
				mnuCreateRectangularDoorMode.Checked = False
				btnFreehandDoor.Pushed = False
				mnuCreateFreehandDoorMode.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnPartsLineMove.Pushed = False
				mnuSelectLinesParts.Checked = False
				btnPartsLinesSelect.Pushed = False
				mnuTSCSelect.Checked = False
				mnuTSCMove.Checked = False
				mnuTSCCreateRectangular.Checked = True
				mnuTSCCreateFreehand.Checked = False
				btnTSCRectangular.Pushed = True
				btnTSCFreehand.Pushed = False
				btnTSCSelect.Pushed = False
				btnTSCMove.Pushed = False

				'Set the mouse cursor (as cross)
				m_Cursor = Cursors.Cross
			Case enumMode.modeTSCFreehand
				btnSelect.Pushed = False
				mnuSelectionMode.Checked = False
				btnMove.Pushed = False
				mnuMoveResizeOpenings.Checked = False
				btnRectangularWindow.Pushed = False
				mnuCreateRectangularWindowMode.Checked = False
				btnFreehandWindow.Pushed = False
				mnuCreateFreehandWindowMode.Checked =False
				btnRectangularDoor.Pushed = False
				mnuCreateRectangularDoorMode.Checked = False
				btnFreehandDoor.Pushed = False
				mnuCreateFreehandDoorMode.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnPartsLineMove.Pushed = False
				mnuSelectLinesParts.Checked = False
				btnPartsLinesSelect.Pushed = False
				mnuTSCSelect.Checked = False
				mnuTSCMove.Checked = False
				mnuTSCCreateRectangular.Checked = False
				mnuTSCCreateFreehand.Checked = True
				btnTSCRectangular.Pushed = False
				btnTSCFreehand.Pushed = True
				btnTSCSelect.Pushed = False
				btnTSCMove.Pushed = False

				'Set the mouse cursor (as cross)
				m_Cursor = Cursors.Cross
			Case enumMode.modeTSCMove
				btnSelect.Pushed = False
				mnuSelectionMode.Checked = False
				btnMove.Pushed = False
				mnuMoveResizeOpenings.Checked = False
				btnRectangularWindow.Pushed = False
				mnuCreateRectangularWindowMode.Checked = False
				btnFreehandWindow.Pushed = False
				mnuCreateFreehandWindowMode.Checked =False
				btnRectangularDoor.Pushed = False
				mnuCreateRectangularDoorMode.Checked = False
				btnFreehandDoor.Pushed = False
				mnuCreateFreehandDoorMode.Checked = False
				mnuMoveSeperationLineMode.Checked = False
				btnPartsLineMove.Pushed = False
				mnuSelectLinesParts.Checked = False
				btnPartsLinesSelect.Pushed = False
				mnuTSCSelect.Checked = False
				mnuTSCMove.Checked = True
				mnuTSCCreateRectangular.Checked = False
				mnuTSCCreateFreehand.Checked = False
				btnTSCRectangular.Pushed = False
				btnTSCFreehand.Pushed = False
				btnTSCSelect.Pushed = False
				btnTSCMove.Pushed = True
				'Set the mouse cursor (as pointer)
				m_Cursor = Cursors.Hand
		End Select

		' The chosen cursor is applied at once. m_Cursor keeps the choice in the field after this
		' call.
		System.Windows.Forms.Cursor.Current = m_Cursor

	End Sub

	''' <summary>
	''' Stores the grid type on Grid, checks only the matching menu item and refreshes so the panel
	''' repaints with the new grid. A type with no Case leaves the menu checks as they were.
	''' </summary>
	Private Sub SetGridMode(ByVal GridType As clsGrid.eGridType)
		Grid.GridType = GridType
		Select Case GridType
			Case clsGrid.eGridType.GridDots
				mnuItemGridDots.Checked = True
				mnuItemGridLines.Checked = False
				mnuItemGridDashedLines.Checked = False
			Case clsGrid.eGridType.GridCrissCross
				mnuItemGridDots.Checked = False
				mnuItemGridLines.Checked = True
				mnuItemGridDashedLines.Checked = False
			Case clsGrid.eGridType.GridCrissCrossDashed
				mnuItemGridDots.Checked = False
				mnuItemGridLines.Checked = False
				mnuItemGridDashedLines.Checked = True
		End Select
		RefreshSurfacePanel()
	End Sub

	''' <summary>
	''' Any exception raised while painting is caught below and reported in a message box. The
	''' remaining drawing steps of that paint are then skipped.
	''' </summary>
	Private Sub pnlSurface_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlSurface.Paint

		Try
			'Draw the surface (panel)
			DrawSurface(e.Graphics)

			'Draw surface parts
			DrawSurfaceParts(e.Graphics)

			'Draw grid if required
			If Grid.UseGrid Then DrawGrid(e.Graphics)

			Dim openingDummy As clsOpening

			Dim oAL As New ArrayList

			' bAllObjectsNotRelevant is True only when both the glazing override and the solar
			' collector override are active. When it is True, overriding openings and the
			' collector are hidden and only the summary text describes them.
			Dim bOpeningsNotRelevant, bTSCNotRelevant, bAllObjectsNotRelevant As Boolean
			bOpeningsNotRelevant = (m_Surface.GlazingOverride <> eGlazingOverride.DoNotOverride)
			bTSCNotRelevant = (m_Surface.TSCOnSurfaceOverride <> eTSCOnSurfaceOverride.DoNotOverride)
			bAllObjectsNotRelevant = bOpeningsNotRelevant And bTSCNotRelevant

			' While the glazing override is active, this block expects at least one opening to
			' exist. On an empty list the ArrayList indexer throws, and the Catch reports it.
			If m_Surface.GlazingOverride <> eGlazingOverride.DoNotOverride Then
				openingDummy = CType(m_Surface.Openings(0), clsOpening)
				' The summary line is added when the first opening cannot be drawn, or when both
				' overrides are active.
				If (openingDummy.CanBeDisplayed = False) Or bAllObjectsNotRelevant Then
					Dim r As Single

					If m_Surface.GlazingOverride = eGlazingOverride.Percentage Then
						'opening is a global one
						Dim surfaceAreaRemaining As Single

						' The percentage is converted to an area for display. For example, a 20 m²
						' face at 15% gives r = 3, shown as "15.0% (3m²)".
						surfaceAreaRemaining = m_Face.GetAreaInMetres(m_Zone.Polyhedron)
						r = surfaceAreaRemaining * m_Surface.GlazingPercentage / 100
						oAL.Add("Glazing percentage on surface = " & Format(m_Surface.GlazingPercentage, "0.0") & "% (" & Format(r, "0.##") & "m²)")
					Else

						Dim surfaceAreaRemaining As Single
						Dim fpct As Single
						surfaceAreaRemaining = m_Face.GetAreaInMetres(m_Zone.Polyhedron)
						' The fixed area is converted to a percentage of the face area. For
						' example, 4 m² on a 20 m² face gives fpct = 20, shown as "4m² (20.0%)".
						fpct = Div(m_Surface.GlazingSurfaceArea, surfaceAreaRemaining) * 100
						oAL.Add("Glazing surface area on surface = " & Format(m_Surface.GlazingSurfaceArea, "0.##") & "m² (" & Format(fpct, "0.0") & "%)")

					End If
				End If
			End If

			' While this override is active, this block relies on TSCOnSurface being set, because
			' it is read without a Nothing check.
			If m_Surface.TSCOnSurfaceOverride <> eTSCOnSurfaceOverride.DoNotOverride Then
				If m_Surface.TSCOnSurface.CanBeDisplayed = False Or bAllObjectsNotRelevant Then
					Dim r As Single

					If m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.Percentage Then
						'opening is a global one
						Dim surfaceAreaRemaining As Single

						surfaceAreaRemaining = m_Face.GetAreaInMetres(m_Zone.Polyhedron)
						' The same conversion as for glazing. For example, a 20 m² face at 10%
						' gives r = 2, shown as "10.0% (2m²)".
						r = surfaceAreaRemaining * m_Surface.TSCOnSurfacePercentage / 100
						oAL.Add("Solar collector percentage on surface = " & Format(m_Surface.TSCOnSurfacePercentage, "0.0") & "% (" & Format(r, "0.##") & "m²)")
					Else
						Dim surfaceAreaRemaining As Single
						Dim fpct As Single
						surfaceAreaRemaining = m_Face.GetAreaInMetres(m_Zone.Polyhedron)
						' The collector's fixed area is expressed as a percentage of the face area
						' through Div, with the same formula as for glazing.
						fpct = Div(m_Surface.TSCOnSurfaceSurfaceArea, surfaceAreaRemaining) * 100
						oAL.Add("Solar collector surface area  = " & Format(m_Surface.TSCOnSurfaceSurfaceArea, "0.##") & "m² (" & Format(fpct, "0.0") & "%)")

					End If
				End If
			End If
			Dim iOpening As Integer
			' An opening that does not override is drawn whenever it can be displayed. An
			' overriding opening is also hidden when both overrides are active. The fourth
			' argument passes the current m_UpdateValidity flag.
			For iOpening = 0 To m_Surface.Openings.Count - 1
				openingDummy = CType(m_Surface.Openings(iOpening), clsOpening)
				Dim drawOpening As Boolean = False
				If openingDummy.OverrideWindow = False Then
					drawOpening = openingDummy.CanBeDisplayed
				Else
					drawOpening = openingDummy.CanBeDisplayed And (Not bAllObjectsNotRelevant)
				End If
				If drawOpening Then
					If m_UpdateValidity Then
						openingDummy.Draw(e.Graphics, m_Surface, m_PolygonSurface, True, True)
					Else
						openingDummy.Draw(e.Graphics, m_Surface, m_PolygonSurface, False, True)
					End If
				End If
			Next
			' The solar collector follows the same visibility rule as the openings. It is skipped
			' entirely when the surface has none.
			If m_Surface.TSCOnSurface IsNot Nothing Then
				Dim drawTSC As Boolean = False
				If m_Surface.TSCOnSurface.OverrideTSC = False Then
					drawTSC = m_Surface.TSCOnSurface.CanBeDisplayed
				Else
					drawTSC = m_Surface.TSCOnSurface.CanBeDisplayed And (Not bAllObjectsNotRelevant)
				End If
				If drawTSC Then
					If m_UpdateValidity Then
						m_Surface.TSCOnSurface.Draw(e.Graphics, m_Surface, m_PolygonSurface, True, True)
					Else
						m_Surface.TSCOnSurface.Draw(e.Graphics, m_Surface, m_PolygonSurface, False, True)
					End If
				End If
			End If

			' The collected summary lines are joined with a newline between them and none at the
			' end, then drawn once as a single block.
			Dim sb As New Text.StringBuilder
			If oAL.Count > 0 Then
				Dim i As Integer
				For i = 0 To oAL.Count - 1
					sb.Append(oAL(i))
					If i < oAL.Count - 1 Then
						sb.Append(vbNewLine.ToString)
					End If
				Next
				DrawText(e.Graphics, sb.ToString)
			End If
			' The rubber band and the freehand constructions in progress are drawn after the
			' stored objects, so they stay visible on top of them.
			If m_drawRubber IsNot Nothing Then
				m_drawRubber.DrawDotted(e.Graphics)
			End If
			If m_FreehandOpeningConstruction IsNot Nothing Then
				m_FreehandOpeningConstruction.Draw(e.Graphics, m_Surface, m_PolygonSurface, Transforms)
			End If
			If m_FreehandTSCConstruction IsNot Nothing Then
				m_FreehandTSCConstruction.Draw(e.Graphics, m_Surface, m_PolygonSurface, Transforms)
			End If
			' Separation lines are drawn last, above the parts, the openings and the text.
			DrawSurfaceSeperationLines(e.Graphics)
			' The flag is cleared only when painting reaches this point without an exception. If
			' an exception occurs earlier, the flag stays True for the next paint.
			m_UpdateValidity = False
		Catch ex As Exception
			basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	''' <summary>
	''' Centres the text block on the panel. MeasureString measures all the lines together. For
	''' example, an 800 wide panel and a 300 wide block give x = 250. Within the block, lines are
	''' left aligned from that point.
	''' </summary>
	Private Sub DrawText(ByVal g As Graphics, ByVal sText As String)
		Using brush As New SolidBrush(Color.White)
			Using f As New Font("Arial", 20)
				Dim sSize As SizeF
				sSize = g.MeasureString(sText, f)
				Dim x As Single = CType(pnlSurface.Width / 2 - sSize.Width / 2, Single)
				Dim y As Single = CType(pnlSurface.Height / 2 - sSize.Height / 2, Single)
				g.DrawString(sText, f, brush, x, y)
			End Using
		End Using
	End Sub

	Private Sub DrawSurface(ByVal g As Graphics)
		'Purpose:	Fills the surface outline in the surface colour

		Using brush As New SolidBrush(SURFACE_COLOUR)
			' The outline is taken from the world-coordinate path of m_PolygonSurface, so no
			' transform is applied here.
			g.FillPath(brush, m_PolygonSurface.GraphicsPathWorld)
		End Using
	End Sub

	''' <summary>
	''' Draws nothing unless the surface has one or two parts. The first part is filled red and the
	''' second green, and each is outlined in white.
	''' </summary>
	Sub DrawSurfaceParts(ByVal g As Graphics)
		Using pen As New Pen(Color.White)
			Using brush1 As New SolidBrush(Color.Red)
				Using brush2 As New SolidBrush(Color.Green)

					Dim gp As Drawing2D.GraphicsPath
					If m_Surface.Parts.Count > 0 And m_Surface.Parts.Count <= 2 Then
						'First draw any parts if there are any
						gp = CType(m_Surface.Parts(0), clsSurfacePart).Path
						Dim gpTransformed As Drawing2D.GraphicsPath
						' Part paths are stored in abstract coordinates and are converted to world
						' coordinates through SurfaceTransforms before drawing. The fill is drawn
						' before the outline so the white edge stays visible.
						gpTransformed = TransformGraphicsPathToWorldFromAbstract(gp, SurfaceTransforms)
						g.FillPath(brush1, gpTransformed)
						g.DrawPath(pen, gpTransformed)

						gp = CType(m_Surface.Parts(1), clsSurfacePart).Path
						gpTransformed = TransformGraphicsPathToWorldFromAbstract(gp, SurfaceTransforms)
						g.FillPath(brush2, gpTransformed)
						g.DrawPath(pen, gpTransformed)
					End If
				End Using
			End Using
		End Using
	End Sub

	''' <summary>
	''' Each separation line draws itself, given SurfaceTransforms and the panel.
	''' </summary>
	Sub DrawSurfaceSeperationLines(ByVal g As Graphics)
		Dim i As Integer
		For i = 0 To m_Surface.Lines.Count - 1
			Dim l As clsSurfaceSeperationLine
			l = CType(m_Surface.Lines(i), clsSurfaceSeperationLine)
			l.Draw(SurfaceTransforms, g, pnlSurface)
		Next
	End Sub


	''' <summary>
	''' Adds a horizontal separation line after the adjacency warning check passes.
	''' m_CurrentSurface_Parts_Entered is set even if the dialog is later cancelled.
	''' </summary>
	Private Sub PartsHorizontal()
		If AdjacencyWarningIgnoredForSurfaceDialogToolbarButtonClick(Me) = False Then
			Exit Sub
		End If
		m_CurrentSurface_Parts_Entered = True
		' Only one separation line is allowed per surface. A second request shows a warning and
		' changes nothing, but the buttons and menu are still refreshed below.
		If m_Surface.Lines.Count >= 1 Then
			MsgBox("Maximum only one separation line allowed", MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation)
		Else
			'get location
			' create seperation line, and draw in straight away

			Dim line As New clsSurfaceSeperationLine(m_Surface, eSurfaceSeperationLineType.Horizontal, m_Surface.CenterY)
			Using frmdialog As New frmSurfaceSepLinePos
				Dim drResult As DialogResult
				drResult = frmdialog.Display(m_Surface, line, Me)
				If drResult = Windows.Forms.DialogResult.OK Then  ' user selected ok
					' Only an OK result builds the parts from the line, records it in Lines and
					' marks the document dirty. Cancel leaves Lines unchanged.
					m_Surface.MakePartsSeperationLine(line, SurfaceTransforms, m_PolygonSurface, m_Face, m_Zone)
					m_Surface.Lines.Add(line)
					SetDirty("Added horizontal surface separation line", True)
				End If
			End Using

			' Redistribution runs whether the dialog was accepted or cancelled. Nothing is passed
			' for the aspect ratio data, unlike the precise move.
			m_Surface.DistributeOpeningsToParts(m_Zone, m_Face, m_SurfaceNumber, Nothing)
			m_Surface.DistributeTSCOnSurfaceToParts(m_Zone, m_Face, m_SurfaceNumber)

			' redraw the surface
			RedrawSurfacePanel()
			UpdateStatusBarPercentage()
		End If

		' fix up buttons
		SetSurfacePartsButtons()
		SetMenuMode(True)

	End Sub
	''' <summary>
	''' Mirrors PartsHorizontal, with a vertical line that starts at the surface's horizontal
	''' centre.
	''' </summary>
	Private Sub PartsVertical()
		If AdjacencyWarningIgnoredForSurfaceDialogToolbarButtonClick(Me) = False Then
			Exit Sub
		End If
		m_CurrentSurface_Parts_Entered = True
		If m_Surface.Lines.Count >= 1 Then
			MsgBox("Maximum only one separation line allowed", MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation)
		Else
			'get location
			' create seperation line, and draw in straight away
			Dim line As New clsSurfaceSeperationLine(m_Surface, eSurfaceSeperationLineType.Vertical, m_Surface.CenterX)
			Using frmdialog As New frmSurfaceSepLinePos
				Dim drResult As DialogResult
				drResult = frmdialog.Display(m_Surface, line, Me)
				If drResult = Windows.Forms.DialogResult.OK Then  ' user selcted ok
					m_Surface.MakePartsSeperationLine(line, SurfaceTransforms, m_PolygonSurface, m_Face, m_Zone)
					m_Surface.Lines.Add(line)
					SetDirty("Added vertical surface separation line", True)
				End If
			End Using
			' As in the horizontal case, openings and the solar collector are redistributed even
			' after a cancel.
			m_Surface.DistributeOpeningsToParts(m_Zone, m_Face, m_SurfaceNumber, Nothing)
			m_Surface.DistributeTSCOnSurfaceToParts(m_Zone, m_Face, m_SurfaceNumber)

			' redraw the surface
			RedrawSurfacePanel()
			UpdateStatusBarPercentage()
		End If

		' fix up buttons
		SetSurfacePartsButtons()
		SetMenuMode(True)

	End Sub
	Private Sub PartsNone()
		If AdjacencyWarningIgnoredForSurfaceDialogToolbarButtonClick(Me) = False Then
			Exit Sub
		End If
		' UpdateStatusBarPercentage is called here before the parts and lines are removed, not
		' after.
		m_CurrentSurface_Parts_Removed = True
		UpdateStatusBarPercentage()


		m_Surface.RemoveAllSurfacePartsAndLines()
		SetDirty("Removed surface separation line", True)

		RedrawSurfacePanel()
		SetSurfacePartsButtons()

		' With no parts left, SetSurfacePartsButtons disables the line select and line move
		' buttons, so the mode returns to opening selection.
		SetMode(enumMode.modeSelectOpening)

		SetMenuMode(True)

	End Sub

	Private Sub PartsMoveLinePrecisely()
		' Does nothing unless a separation line is currently selected.
		If m_SelectedSeperationLine Is Nothing Then Exit Sub
		If AdjacencyWarningIgnoredForSurfaceDialogToolbarButtonClick(Me) = False Then
			Exit Sub
		End If

		Using frmdialog As New frmSurfaceSepLinePos
			Dim drResult As DialogResult
			drResult = frmdialog.Display(m_Surface, m_SelectedSeperationLine, Me)
			' The opening aspect ratio data on the parts is captured before
			' MakePartsSeperationLine rebuilds the parts. Redistribution then receives the data as
			' it was before the move.
			Dim colP1P2AspectRatio As clsSurfacePartNumberWindowAspectRatioDataList = m_Surface.GetOpeningAspectRatioDataOnSurfaceParts
			If drResult = Windows.Forms.DialogResult.OK Then  ' user selcted ok
				m_Surface.MakePartsSeperationLine(m_SelectedSeperationLine, SurfaceTransforms, m_PolygonSurface, m_Face, m_Zone)
				SetDirty("Moved Separation Line Precisely", True)
			End If
			' Redistribution and redraw run even when the dialog is cancelled.
			m_Surface.DistributeOpeningsToParts(m_Zone, m_Face, m_SurfaceNumber, colP1P2AspectRatio)
			m_Surface.DistributeTSCOnSurfaceToParts(m_Zone, m_Face, m_SurfaceNumber)
			RedrawSurfacePanel()
			UpdateStatusBarPercentage()
		End Using
	End Sub

	''' <summary>
	''' Only switches to line-moving mode. No line or part is changed here.
	''' </summary>
	Private Sub PartsMoveLine()
		If AdjacencyWarningIgnoredForSurfaceDialogToolbarButtonClick(Me) = False Then
			Exit Sub
		End If
		SetMode(enumMode.modeMoveSeperationLine)
	End Sub

	''' <summary>
	''' Sets the enabled state of the parts buttons from the part count. For example, after a split
	''' with 2 parts, None, line select and line move are enabled, while Horizontal, Vertical and
	''' the whole-surface button are disabled. With 0 parts, the reverse holds.
	''' </summary>
	Private Sub SetSurfacePartsButtons()
		Dim iNumParts As Integer = m_Surface.Parts.Count

		' Each part's construction button also needs its part to exist, so one can stay disabled
		' while the other is enabled.
		btnConstructionPart1.Enabled = iNumParts > 0 AndAlso m_Surface.Part1Exists
		btnConstructionPart2.Enabled = iNumParts > 0 AndAlso m_Surface.Part2Exists

		btnConstructionSurface.Enabled = (iNumParts = 0)

		btnPartsNone.Enabled = (iNumParts > 0)
		btnPartsHorizontal.Enabled = (iNumParts = 0)
		btnPartsVertical.Enabled = (iNumParts = 0)

		btnPartsLinesSelect.Enabled = (iNumParts > 0)
		btnPartsLineMove.Enabled = (iNumParts > 0)

	End Sub

End Class
