' A user control for viewing and editing a list of DHW bivalent entries held by a
' clsDHWBivalentData. A grid lists every entry, and a panel of combos and numeric updowns edits
' the entry that is selected. Each user edit is copied into the selected entry, and then the panel
' and the grid are rebuilt from the data. A counter is raised while code writes to the controls,
' so the change events fired by that filling are ignored instead of writing back or recursing.
' Init must run first, because the add, delete and refresh paths all dereference
' m_ZoneDHWBivalentData.
Option Explicit On
Option Strict On

Public Class ctlDHWBivalentData
    ''' <summary>
    ''' Raised by Up and lowered by Down around every transfer into controls. Handlers act only when
    ''' IsZero is true, so nested transfers stay suppressed until the outermost one ends.
    ''' </summary>
    Private m_InTransferToControls As New clsCounter
    ''' <summary>
    ''' Stays False until Init has stored the data. Until then the grid rebuild adds only the header
    ''' row and leaves the load-left label alone.
    ''' </summary>
    Private m_Initialized As Boolean = False
    Private m_ZoneDHWBivalentData As clsDHWBivalentData
    ''' <summary>
    ''' The entry shown in the edit panel. It is compared by reference with grid row UserData, and
    ''' Nothing hides the panel.
    ''' </summary>
    Private m_SelDHWBivalent As clsDHWBivalent = Nothing
    ''' <summary>
    ''' The font this control created for the load-left label. It is kept so that it can be disposed
    ''' when a new style replaces it.
    ''' </summary>
    Private m_LoadLeftFont As Font = Nothing

    ''' <summary>
    ''' Preselects the first entry and fills the panel before m_Initialized is set. The grid rebuild
    ''' that follows then finds that entry and selects its row. With an empty list nothing is
    ''' selected.
    ''' </summary>
    Sub Init(ByVal pDHWBivalentData As clsDHWBivalentData)
        Dim lSelDHWBivalent As clsDHWBivalent

        m_ZoneDHWBivalentData = pDHWBivalentData

        ' cbo: DHW bivalent to be assigned
        m_SelDHWBivalent = Nothing
        If m_ZoneDHWBivalentData.DHWBivalents.Count > 0 Then
            lSelDHWBivalent = CType(m_ZoneDHWBivalentData.DHWBivalents.Item(0), clsDHWBivalent)
            m_SelDHWBivalent = lSelDHWBivalent
            TransferDHWBivalentSelectedToControls(True)
        End If
        m_Initialized = True
        TransferDHWBivalentsToControls()
    End Sub

    ''' <summary>
    ''' The updown handlers pass False because those controls already hold the value the user just
    ''' entered. Rewriting them mid-edit would disturb the input.
    ''' </summary>
    Private Sub TransferDHWBivalentSelectedToControls(ByVal pTransferTextboxNumericUpdown As Boolean)

        ' Repopulating the combos and setting values fires SelectedIndexChanged and ValueChanged.
        ' The raised counter makes HandleControlsChanged ignore them.
        m_InTransferToControls.Up()

        If Not m_SelDHWBivalent Is Nothing Then
            pnlDHWBivalent.Visible = True
            btnDHWBivalentDelete.Enabled = True
            basDatabase.PopulateDHWBivalentHeatGeneratorTypeCombo(cboHeatGeneratorType)
            cboHeatGeneratorType.Text = m_SelDHWBivalent.HeatGeneratorType
            basDatabase.PopulateDHWBivalentFuelTypeCombo(cboFuelType)
            cboFuelType.Text = m_SelDHWBivalent.FuelType
            If pTransferTextboxNumericUpdown Then
                ' A NumericUpDown throws ArgumentOutOfRangeException if the stored value lies
                ' outside its Minimum and Maximum.
                nudGenSEFF.Value = CDec(m_SelDHWBivalent.GenSEFF)
                nudPercentLoad.Value = CDec(m_SelDHWBivalent.PercentLoad)
            End If
        Else
            pnlDHWBivalent.Visible = False
            btnDHWBivalentDelete.Enabled = False
        End If

        m_InTransferToControls.Down()
    End Sub

    ''' <summary>
    ''' Does nothing when no entry is selected. It copies the four edited fields back, with the
    ''' decimal updown values narrowed to Single.
    ''' </summary>
    Private Sub TransferDHWBivalentSelectedToClass()

        If Not m_SelDHWBivalent Is Nothing Then
            m_SelDHWBivalent.HeatGeneratorType = cboHeatGeneratorType.Text
            m_SelDHWBivalent.FuelType = cboFuelType.Text
            m_SelDHWBivalent.GenSEFF = CType(nudGenSEFF.Value, Single)
            m_SelDHWBivalent.PercentLoad = CType(nudPercentLoad.Value, Single)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch on every call. It adds a fixed header row, then one row per
    ''' entry with the entry in UserData. It restores the scroll position, reselects the row holding
    ''' the selected entry, and refreshes the load-left figures.
    ''' </summary>
    Private Sub TransferDHWBivalentsToControls()
        Const pipeFormat As String = "Heat Generator Type|Fuel Type|Gen. SEFF|% Load"
        Dim lColHeaders() As String

        Dim lDHWBivalent As clsDHWBivalent
        Dim lRange As New C1.Win.C1FlexGrid.CellRange
        Dim lStyle As C1.Win.C1FlexGrid.CellStyle
        Dim lStyleRight As C1.Win.C1FlexGrid.CellStyle
        Dim lRow As C1.Win.C1FlexGrid.Row
        Dim lTopRow As Integer

        Dim lSelRow As Integer
        Dim lRowIdx As Integer, lColIdx As Integer
        Dim lbfpCount As Integer

        Me.SuspendLayout()

        m_InTransferToControls.Up()

        With flexDHWBivalent
            ' Captured before the rows are cleared so that the view can return to the same scroll
            ' position afterwards.
            lTopRow = .TopRow
            .Redraw = False
            .ScrollBars = ScrollBars.Vertical
            .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.DelayedScroll
            .Rows.Count = 0
            .Cols.Count = 4
            .Cols.Fixed = 0

            ' Split yields four names, matching Cols.Count. Adding a column means changing both.
            lColHeaders = Split(pipeFormat, "|")
            For lColIdx = 0 To .Cols.Count - 1
                .Cols(lColIdx).Name = lColHeaders(lColIdx)
            Next
            ' The header is added as an ordinary row 0 and made fixed below. Its Nothing UserData
            ' keeps it from matching any entry.
            lRow = .Rows.Add
            lRow(0) = "Heat Generator Type"
            lRow(1) = "Fuel Type"
            lRow(2) = "Gen. SEFF"
            lRow(3) = "% Load"
            lRow.UserData = Nothing

            .Rows.Fixed = 1
            lStyle = .Styles.Add("lFlexStyleLeft")
            lStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop
            lStyle.WordWrap = False

            lStyleRight = .Styles.Add("lFlexStyleRight")
            lStyleRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightTop
            lStyleRight.WordWrap = False

            .Cols(0).Width = 250 : .Cols(0).Style = lStyle
            .Cols(1).Width = 214 : .Cols(1).Style = lStyle
            .Cols(2).Width = 65 : .Cols(2).Style = lStyleRight
            ' The narrow width is a minimum; ExtendLastCol stretches this last column to fill the
            ' grid.
            .Cols(3).Width = 10 : .Cols(3).Style = lStyleRight

            .ExtendLastCol = True

            If m_Initialized Then
                For lbfpCount = 0 To m_ZoneDHWBivalentData.DHWBivalents.Count - 1
                    lDHWBivalent = CType(m_ZoneDHWBivalentData.DHWBivalents.Item(lbfpCount), clsDHWBivalent)

                    lRow = .Rows.Add()

                    lRow(0) = lDHWBivalent.HeatGeneratorType
                    lRow(1) = lDHWBivalent.FuelType
                    ' For example, a GenSEFF of 0.8 is shown as "0.80".
                    lRow(2) = Format(lDHWBivalent.GenSEFF, "0.00")
                    lRow(3) = Format(lDHWBivalent.PercentLoad, "0.00")
                    lRow.UserData = lDHWBivalent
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
            ' Restored only if still in range, for example after a delete has shortened the list.
            If lTopRow >= 0 And lTopRow < .Rows.Count Then
                .TopRow = lTopRow
            End If

            lSelRow = -1
            If Not m_SelDHWBivalent Is Nothing Then
                For lRowIdx = .Rows.Fixed To .Rows.Count - 1
                    ' Is compares object identity, so a different entry with equal field values
                    ' never matches.
                    If .Rows(lRowIdx).UserData Is m_SelDHWBivalent Then
                        lSelRow = lRowIdx
                        Exit For
                    End If
                Next
            End If
            ' When the selected entry is no longer listed, the range falls back to row 0. The
            ' selected entry is cleared so the panel cannot keep editing it.
            lRange.r1 = CType(IIf(lSelRow <> -1, lSelRow, 0), Integer) : lRange.r2 = lRange.r1
            lRange.c1 = 0 : lRange.c2 = .Cols.Count - 1
            If lSelRow = -1 Then m_SelDHWBivalent = Nothing
            .Select(lRange, lSelRow <> -1)
            .Redraw = True
            .ExtendLastCol = True
        End With

        If m_Initialized Then
            ' For example, entries summing to 70 percent show "30.00 %".
            lblLoadLeftValue.Text = Format(100 - m_ZoneDHWBivalentData.GetSumPercentLoad(), "0.00") & " %"
            ' Otherwise the remainder is shown bold and red, and the no-load-left label appears.
            If m_ZoneDHWBivalentData.IsSumPercentageLess100Percent() Then
                SetLoadLeftFontStyle(FontStyle.Regular)
                lblLoadLeftValue.ForeColor = System.Drawing.Color.Black
                lblNoLoadLeft.Visible = False
            Else
                SetLoadLeftFontStyle(FontStyle.Bold)
                lblLoadLeftValue.ForeColor = System.Drawing.Color.Red
                lblNoLoadLeft.Visible = True
            End If
        End If
        m_InTransferToControls.Down()

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Returns early when the style already matches, so no font is created. The label's original
    ''' font is never disposed, because m_LoadLeftFont starts as Nothing.
    ''' </summary>
    Private Sub SetLoadLeftFontStyle(ByVal pStyle As FontStyle)
        If lblLoadLeftValue.Font.Style = pStyle Then Exit Sub
        Dim lOldFont As Font = m_LoadLeftFont
        m_LoadLeftFont = New Font(lblLoadLeftValue.Font, pStyle)
        lblLoadLeftValue.Font = m_LoadLeftFont
        ' Disposed only after the label has switched to the new font, so the label never holds a
        ' disposed font.
        If lOldFont IsNot Nothing Then lOldFont.Dispose()
    End Sub

    ''' <summary>
    ''' Ignored while a rebuild's own Select moves the selection. The previous entry's edits are
    ''' saved before the selection switches. A header or invalid selection yields Nothing, which
    ''' hides the panel.
    ''' </summary>
    Private Sub HandleDHWBivalentSelectedChange()
        Dim lDhwBi As clsDHWBivalent = Nothing

        With flexDHWBivalent
            If m_InTransferToControls.IsZero Then
                ' current control values to class
                TransferDHWBivalentSelectedToClass()

                ' new selected bivalent entry
                m_SelDHWBivalent = Nothing
                Dim lRange As C1.Win.C1FlexGrid.CellRange = .Selection
                If lRange.IsValid Then
                    Dim lSelRow As Integer = .Selection.r1
                    If lSelRow >= .Rows.Fixed And lSelRow < .Rows.Count Then
                        lDhwBi = CType(.Rows(lSelRow).UserData, clsDHWBivalent)
                    End If
                End If
                m_SelDHWBivalent = lDhwBi

                ' refresh screen
                TransferDHWBivalentsToControls()
                TransferDHWBivalentSelectedToControls(True)
            End If
        End With
    End Sub

    ''' <summary>
    ''' The pending edits are saved to the old entry first. The new entry is selected before the
    ''' grid rebuild, so the rebuild highlights its row.
    ''' </summary>
    Private Sub AddDHWBivalent()

        ' current control values to class
        TransferDHWBivalentSelectedToClass()

        ' create new bivalent entry
        m_SelDHWBivalent = New clsDHWBivalent
        m_ZoneDHWBivalentData.DHWBivalents.Add(m_SelDHWBivalent)

        ' refresh screen
        TransferDHWBivalentSelectedToControls(True)
        TransferDHWBivalentsToControls()
    End Sub

    Private Sub DeleteDHWBivalent()
        If Not m_SelDHWBivalent Is Nothing Then
            ' The entry is removed from the list before CleanUp is called. The rebuild then finds
            ' no match, leaves nothing selected, and the panel is hidden.
            m_ZoneDHWBivalentData.DHWBivalents.Remove(m_SelDHWBivalent)
            m_SelDHWBivalent.CleanUp()
            m_SelDHWBivalent = Nothing

            ' refresh screen
            TransferDHWBivalentsToControls()
            TransferDHWBivalentSelectedToControls(True)
        End If
    End Sub

    ''' <summary>
    ''' The order matters: control values go to the entry, then the panel, then the grid, so the
    ''' grid row shows the new values.
    ''' </summary>
    Private Sub HandleControlsChanged(ByVal pTransferTextboxNumericUpdown As Boolean)
        If m_InTransferToControls.IsZero Then
            ' current control values to class
            TransferDHWBivalentSelectedToClass()

            ' refresh screen
            TransferDHWBivalentSelectedToControls(pTransferTextboxNumericUpdown)
            TransferDHWBivalentsToControls()
        End If
    End Sub

    Private Sub btnDHWBivalentAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDHWBivalentAdd.Click
        AddDHWBivalent()
    End Sub

    Private Sub btnDHWBivalentDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDHWBivalentDelete.Click
        DeleteDHWBivalent()
    End Sub

    Private Sub flexDHWBivalent_SelChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexDHWBivalent.SelChange
        HandleDHWBivalentSelectedChange()
    End Sub

    ''' <summary>
    ''' Combo changes pass True, so the updowns are also reloaded from the entry.
    ''' </summary>
    Private Sub cboHeatGeneratorType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHeatGeneratorType.SelectedIndexChanged
        HandleControlsChanged(True)
    End Sub

    Private Sub cboFuelType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFuelType.SelectedIndexChanged
        HandleControlsChanged(True)
    End Sub

    ''' <summary>
    ''' Passes False so the updown being edited is not rewritten while the grid row updates.
    ''' </summary>
    Private Sub nudGenSEFF_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudGenSEFF.ValueChanged
        HandleControlsChanged(False)
    End Sub

    Private Sub nudPercentageLoad_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudPercentLoad.ValueChanged
        HandleControlsChanged(False)
    End Sub
End Class
