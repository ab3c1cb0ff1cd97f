' A user control for editing the bivalent HVAC entries held in a clsHVACBivalentData: a grid lists
' every entry, and a panel of combos and numeric spinners edits the selected one. Init stores the
' data object and selects the first entry. After that, each grid selection, button click or editor
' change first writes the panel back into the selected entry, then rebuilds the grid and the panel
' from the data. A counter, raised during every transfer to the controls, makes the handlers
' ignore the change events that those transfers fire. A label below the grid shows how much
' percent load is still unassigned.
Imports C1.Win.C1FlexGrid

Public Class ctlHVACBivalentData

    ''' <summary>
    ''' Nesting counter raised by Up and lowered by Down around each transfer to the controls.
    ''' Handlers act only while it IsZero, so combo, spinner and grid events fired by code do not
    ''' write back or rebuild again.
    ''' </summary>
    Private m_InTransferToControls As New clsCounter
    ''' <summary>
    ''' Stays False until Init runs. Until then the grid gets only its header row and the load-left
    ''' labels are not touched.
    ''' </summary>
    Private m_Initialized As Boolean = False
    Private m_ZoneHVACBivalentData As clsHVACBivalentData
    ''' <summary>
    ''' Entry shown in the panel. Nothing hides the panel and disables Delete. Grid rows carry entry
    ''' references in UserData, and the row for this entry is found by reference identity.
    ''' </summary>
    Private m_SelHVACBivalent As clsHVACBivalent = Nothing
    ''' <summary>
    ''' Font created by SetLoadLeftFontStyle, kept here so it can be disposed when the next one
    ''' replaces it.
    ''' </summary>
    Private m_LoadLeftFont As Font = Nothing

    ''' <summary>
    ''' The panel is filled before m_Initialized is set. The grid is built last, so it lists the
    ''' entries and can highlight the row of the first one.
    ''' </summary>
    Public Sub Init(ByVal pHVACBivalentData As clsHVACBivalentData)
        m_ZoneHVACBivalentData = pHVACBivalentData
        m_SelHVACBivalent = Nothing
        If m_ZoneHVACBivalentData.HVACBivalents.Count > 0 Then
            m_SelHVACBivalent = m_ZoneHVACBivalentData.HVACBivalents(0)
            TransferHVACBivalentSelectedToControls(True)
        End If
        m_Initialized = True
        TransferHVACBivalentsToControls()
    End Sub

    ''' <summary>
    ''' The argument is False when the change came from a spinner, so the spinner is not given a
    ''' value while the user is editing it.
    ''' </summary>
    Private Sub TransferHVACBivalentSelectedToControls(ByVal pTransferTextboxNumericUpdown As Boolean)

        m_InTransferToControls.Up()

        If Not m_SelHVACBivalent Is Nothing Then
            pnlHVACBivalent.Visible = True
            btnHVACBivalentDelete.Enabled = True

            ' The combo lists are refilled before each Text assignment. Any SelectedIndexChanged
            ' this fires is ignored because the counter is raised.
            basDatabase.PopulateHVACBivalentHeatSourceCombo(cboHeatSource)
            cboHeatSource.Text = m_SelHVACBivalent.HeatSource
            basDatabase.PopulateHVACBivalentFuelTypeCombo(cboFuelType)
            cboFuelType.Text = m_SelHVACBivalent.FuelType
            If pTransferTextboxNumericUpdown Then
                nudGenSEFF.Value = m_SelHVACBivalent.GenSEFF
                nudPercentLoad.Value = m_SelHVACBivalent.PercentLoad
            End If
        Else
            pnlHVACBivalent.Visible = False
            btnHVACBivalentDelete.Enabled = False
        End If

        m_InTransferToControls.Down()
    End Sub

    ''' <summary>
    ''' Must run before m_SelHVACBivalent is replaced, or the pending panel edits would be lost or
    ''' written into the wrong entry.
    ''' </summary>
    Private Sub TransferHVACBivalentSelectedToClass()

        If Not m_SelHVACBivalent Is Nothing Then
            m_SelHVACBivalent.HeatSource = cboHeatSource.Text
            m_SelHVACBivalent.FuelType = cboFuelType.Text
            m_SelHVACBivalent.GenSEFF = nudGenSEFF.Value
            m_SelHVACBivalent.PercentLoad = nudPercentLoad.Value
        End If

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the whole grid: one fixed header row, then one row per entry in list
    ''' order. It then restores the scroll position and reselects the row of the selected entry.
    ''' </summary>
    Private Sub TransferHVACBivalentsToControls()
        Dim lCellRange As CellRange
        Dim lstyle As CellStyle
        Dim lstyleRight As CellStyle
        Dim lRow As Row
        Dim lTopRow As Integer
        Dim lHeaderText As String
        Dim lHeaders() As String
        Dim i As Integer
        Dim lHVACBivalent As clsHVACBivalent
        Dim lNewSelIndex As Integer
        Dim r As Integer

        Me.SuspendLayout()

        m_InTransferToControls.Up()

        With flexHVACBivalent
            ' Saved before the rows are cleared, and restored below only if it is still a valid
            ' row index.
            lTopRow = .TopRow
            .Redraw = False
            .ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            .ScrollOptions = ScrollFlags.DelayedScroll
            .Rows.Count = 0
            .Cols.Count = 4
            .Cols.Fixed = 0

            lHeaderText = "Heat Source|Fuel Type|Gen. SEFF|% Load"
            lHeaders = lHeaderText.Split("|")
            For i = 0 To .Cols.Count - 1
                .Cols(i).Name = lHeaders(i)
            Next

            lRow = .Rows.Add
            lRow(0) = "Heat Source"
            lRow(1) = "Fuel Type"
            lRow(2) = "Gen. SEFF"
            lRow(3) = "% Load"
            ' The header row has no entry, and Rows.Fixed = 1 makes the selection search below
            ' start after it.
            lRow.UserData = Nothing
            .Rows.Fixed = 1

            lstyle = .Styles.Add("lFlexStyleLeft")
            lstyle.TextAlign = TextAlignEnum.LeftTop
            lstyle.WordWrap = False

            lstyleRight = .Styles.Add("lFlexStyleRight")
            lstyleRight.TextAlign = TextAlignEnum.RightTop
            lstyleRight.WordWrap = False

            .Cols(0).Width = 250
            .Cols(0).Style = lstyle
            .Cols(1).Width = 214
            .Cols(1).Style = lstyle
            .Cols(2).Width = 65
            .Cols(2).Style = lstyleRight
            ' Narrow width, but ExtendLastCol stretches this last column to fill the remaining
            ' grid width.
            .Cols(3).Width = 10
            .Cols(3).Style = lstyleRight
            .ExtendLastCol = True

            If m_Initialized Then
                For r = 0 To m_ZoneHVACBivalentData.HVACBivalents.Count - 1
                    lHVACBivalent = m_ZoneHVACBivalentData.HVACBivalents(r)

                    lRow = .Rows.Add
                    lRow(0) = lHVACBivalent.HeatSource
                    lRow(1) = lHVACBivalent.FuelType
                    ' Shown with two decimals, e.g. a GenSEFF of 3.5 appears as "3.50".
                    lRow(2) = Format(lHVACBivalent.GenSEFF, "0.00")
                    lRow(3) = Format(lHVACBivalent.PercentLoad, "0.00")
                    lRow.UserData = lHVACBivalent
                Next
            End If

            .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
            .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
            .AllowEditing = False
            .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
            .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns
            .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            .AutoClipboard = False
            .AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.None
            .EditOptions = C1.Win.C1FlexGrid.EditFlags.None
            .ExtendLastCol = True
            .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
            .KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.None

            If lTopRow >= 0 And lTopRow < .Rows.Count Then
                .TopRow = lTopRow
            End If

            ' Example: with three entries where the second one is selected, the header is row 0
            ' and the match is row 2. If there is no match (no selection, or the entry was
            ' removed), the selection is cleared and row 0 is selected, with the second Select
            ' argument False.
            lNewSelIndex = -1
            If Not m_SelHVACBivalent Is Nothing Then
                For r = .Rows.Fixed To .Rows.Count - 1
                    If .Rows(r).UserData Is m_SelHVACBivalent Then
                        lNewSelIndex = r
                        Exit For
                    End If
                Next
            End If
            lCellRange = New CellRange
            lCellRange.r1 = IIf(lNewSelIndex <> -1, lNewSelIndex, 0)
            lCellRange.r2 = lCellRange.r1
            lCellRange.c1 = 0
            lCellRange.c2 = .Cols.Count - 1
            If lNewSelIndex = -1 Then
                m_SelHVACBivalent = Nothing
            End If
            .Select(lCellRange, lNewSelIndex <> -1)
            .Redraw = True
            .ExtendLastCol = True
        End With

        If m_Initialized Then
            ' Example: entries with loads 60 and 25 give "15.00 %". When
            ' IsSumPercentageLess100Percent is False, the value turns bold red and lblNoLoadLeft
            ' is shown.
            lblLoadLeftValue.Text = Format(100 - m_ZoneHVACBivalentData.GetSumPercentLoad(), "0.00") & " %"

            If m_ZoneHVACBivalentData.IsSumPercentageLess100Percent Then
                SetLoadLeftFontStyle(FontStyle.Regular)
                lblLoadLeftValue.ForeColor = Color.Black
                lblNoLoadLeft.Visible = False
            Else
                SetLoadLeftFontStyle(FontStyle.Bold)
                lblLoadLeftValue.ForeColor = Color.Red
                lblNoLoadLeft.Visible = True
            End If

        End If

        m_InTransferToControls.Down()

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Does nothing if the style already matches. Otherwise it derives a new font from the current
    ''' one and disposes only a font it created itself earlier, never the label's initial font.
    ''' </summary>
    Private Sub SetLoadLeftFontStyle(ByVal pStyle As FontStyle)
        If lblLoadLeftValue.Font.Style = pStyle Then Exit Sub
        Dim lOldFont As Font = m_LoadLeftFont
        m_LoadLeftFont = New Font(lblLoadLeftValue.Font, pStyle)
        lblLoadLeftValue.Font = m_LoadLeftFont
        If lOldFont IsNot Nothing Then lOldFont.Dispose()
    End Sub

    ''' <summary>
    ''' Acts only on user selection changes. Edits go back into the previous entry first. The new
    ''' entry is read from the selected row's UserData, and the header row or an invalid selection
    ''' leaves it Nothing.
    ''' </summary>
    Private Sub HandleHVACBivalentSelectedChange()
        Dim lrctselected As CellRange
        Dim lRow As Integer
        Dim lSelHVACBivalent As clsHVACBivalent = Nothing

        If m_InTransferToControls.IsZero Then
            TransferHVACBivalentSelectedToClass()
            m_SelHVACBivalent = Nothing
            lrctselected = flexHVACBivalent.Selection()
            If (lrctselected.IsValid) Then
                lRow = flexHVACBivalent.Selection.r1
                If (lRow >= flexHVACBivalent.Rows.Fixed And lRow < flexHVACBivalent.Rows.Count) Then
                    lSelHVACBivalent = flexHVACBivalent.Rows(lRow).UserData
                End If
            End If
            m_SelHVACBivalent = lSelHVACBivalent
            ' The rebuild reselects the row while the counter is raised, so the SelChange it fires
            ' does not recurse here.
            TransferHVACBivalentsToControls()
            TransferHVACBivalentSelectedToControls(True)
        End If
    End Sub

    ''' <summary>
    ''' Saves the current edits, then appends a new default entry and selects it. The panel is
    ''' filled first, and the grid rebuild then finds and highlights the new row.
    ''' </summary>
    Private Sub AddHVACBivalent()
        TransferHVACBivalentSelectedToClass()
        m_SelHVACBivalent = New clsHVACBivalent
        m_ZoneHVACBivalentData.HVACBivalents.Add(m_SelHVACBivalent)
        TransferHVACBivalentSelectedToControls(True)
        TransferHVACBivalentsToControls()
    End Sub

    ''' <summary>
    ''' Removes the entry from the list before calling CleanUp on it. Because the selection is
    ''' cleared, the rebuild selects the header row, and the panel transfer then hides the panel and
    ''' disables Delete.
    ''' </summary>
    Private Sub DeleteHVACBivalent()
        If Not m_SelHVACBivalent Is Nothing Then
            m_ZoneHVACBivalentData.HVACBivalents.Remove(m_SelHVACBivalent)
            m_SelHVACBivalent.CleanUp()
            m_SelHVACBivalent = Nothing
            TransferHVACBivalentsToControls()
            TransferHVACBivalentSelectedToControls(True)
        End If
    End Sub

    ''' <summary>
    ''' Writes the panel back, refreshes it, then rebuilds the grid so its row text and the
    ''' load-left value match the edit.
    ''' </summary>
    Private Sub HandleControlsChanged(ByVal pTransferTextboxNumericUpdown As Boolean)
        If m_InTransferToControls.IsZero Then
            TransferHVACBivalentSelectedToClass()
            TransferHVACBivalentSelectedToControls(pTransferTextboxNumericUpdown)
            TransferHVACBivalentsToControls()
        End If
    End Sub

    Private Sub btnHVACBivalentAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHVACBivalentAdd.Click
        AddHVACBivalent()
    End Sub

    Private Sub btnHVACBivalentDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHVACBivalentDelete.Click
        DeleteHVACBivalent()
    End Sub

    Private Sub flexHVACBivalent_SelChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles flexHVACBivalent.SelChange
        HandleHVACBivalentSelectedChange()
    End Sub

    Private Sub cboHeatSource_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHeatSource.SelectedIndexChanged
        HandleControlsChanged(True)
    End Sub

    Private Sub cboFuelType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFuelType.SelectedIndexChanged
        HandleControlsChanged(True)
    End Sub

    ''' <summary>
    ''' Passes False so the spinner that raised the event is not overwritten while its value is
    ''' being entered.
    ''' </summary>
    Private Sub nudGenSEFF_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudGenSEFF.ValueChanged
        HandleControlsChanged(False)
    End Sub

    Private Sub nudPercentageLoad_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudPercentLoad.ValueChanged
        HandleControlsChanged(False)
    End Sub
End Class
