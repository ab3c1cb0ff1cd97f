' A user control for editing the list of zone TSC entries in a clsZoneTSCData. Each entry has a
' TSC name, or the global default, and a zone percentage. A grid shows every entry, and a panel
' edits the one selected. Init must be called first. After that, each user edit goes from control
' event to TransferZoneTSCSelectedToClass, then to a refresh of the panel and the grid. The
' selected entry is tracked by object reference in m_SelZoneTSC and matched back to grid rows
' through Row.UserData.
Option Strict Off
Option Explicit On

Public Class ctlZoneTSCData

    ''' <summary>
    ''' Raised around every write the code makes to the controls. Handlers act only when it is zero,
    ''' so the change events fired by those writes (for example setting cboTSC.SelectedIndex)
    ''' neither copy half-filled controls back to the class nor recurse. Each Up must be paired with
    ''' a Down.
    ''' </summary>
    Private m_InTransferToControls As New clsCounter

    ''' <summary>
    ''' Stays False until Init has set m_ZoneTSCData. Until then, TransferZoneTSCsToControls builds
    ''' only the header row.
    ''' </summary>
    Private m_Initialized As Boolean = False

    Private m_ZoneTSCData As clsZoneTSCData
    ''' <summary>
    ''' Nothing when the list is empty or no data row is selected; otherwise it is the same object
    ''' held in one grid row's UserData.
    ''' </summary>
    Private m_SelZoneTSC As clsZoneTSC = Nothing

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Init(ByVal pZoneTSCData As clsZoneTSCData)

        m_ZoneTSCData = pZoneTSCData

        m_SelZoneTSC = Nothing

        ' The first entry is selected and shown in the panel before the grid is built, so the grid
        ' rebuild can find and highlight its row.
        If (m_ZoneTSCData.ZoneTSCs.Count > 0) Then
            m_SelZoneTSC = m_ZoneTSCData.ZoneTSCs.Item(0)
            TransferZoneTSCSelectedToControls(True)
        End If

        m_Initialized = True

        TransferZoneTSCsToControls()

    End Sub

    ''' <summary>
    ''' The argument is False when the change came from nudZonePercentage itself, so its value is
    ''' not reassigned while the user is changing it.
    ''' </summary>
    Private Sub TransferZoneTSCSelectedToControls(ByVal pTransferTextboxNumericUpdown As Boolean)
        'transfer class info for currently selected ZoneTSC to controls

        Dim lTSCData As clsTSCs = basGlobalSettings.TSCs
        Dim lOutput As clsTSC = Nothing

        m_InTransferToControls.Up()

        If Not (m_SelZoneTSC Is Nothing) Then
            pnlZoneTSC.Visible = True
            btnZoneTSCDelete.Enabled = True

            If (pTransferTextboxNumericUpdown) Then
                nudZonePercentage.Value = CSng(m_SelZoneTSC.ZonePercentage)
            End If

            ' Rebuilt from the global TSC list on each call, so the combo always matches the
            ' current global names.
            cboTSC.Items.Clear()
            For Each lOutput In lTSCData.TSCs
                cboTSC.Items.Add(lOutput.Name)
            Next

            ' An empty TSCType means "use default". The combo then shows TSCsDefaultInteger, or
            ' the first item if that index is out of range (a default of 3 with 2 TSCs gives index
            ' 0), and is disabled.
            If (m_SelZoneTSC.TSCType <> "") Then
                'got type - set to that
                cboTSC.SelectedItem = m_SelZoneTSC.TSCType
                chkTSCUseDefault.Checked = False
                cboTSC.Enabled = True
            Else
                'no type - use default
                If (cboTSC.Items.Count > 0) Then
                    If ((lTSCData.TSCsDefaultInteger >= 0) And (lTSCData.TSCsDefaultInteger < lTSCData.TSCs.Count)) Then
                        cboTSC.SelectedIndex = lTSCData.TSCsDefaultInteger
                    Else
                        'invalid default - use first in list
                        cboTSC.SelectedIndex = 0
                    End If
                End If

                chkTSCUseDefault.Checked = True
                cboTSC.Enabled = False
            End If
        Else
            pnlZoneTSC.Visible = False
            btnZoneTSCDelete.Enabled = False
        End If

        m_InTransferToControls.Down()

    End Sub

    Private Sub TransferZoneTSCSelectedToClass()
        'transfer currently selected ZoneTSC to class

        If Not (m_SelZoneTSC Is Nothing) Then
            ' The checkbox overrides the combo: storing "" keeps the entry following the global
            ' default rather than the name currently shown.
            m_SelZoneTSC.ZonePercentage = CSng(nudZonePercentage.Value)

            If (chkTSCUseDefault.Checked) Then
                m_SelZoneTSC.TSCType = ""
            Else
                m_SelZoneTSC.TSCType = cboTSC.Text
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid on each call, with redraw off while rows are replaced. The top row
    ''' is saved first so the scroll position survives the rebuild.
    ''' </summary>
    Private Sub TransferZoneTSCsToControls()

        Dim lTSCData As clsTSCs = basGlobalSettings.TSCs

        Dim lItems() As String
        Dim lTempString As String
        Dim i As Integer
        Dim j As Integer

        Dim lZoneTSC As clsZoneTSC

        Dim lMergeRange As C1.Win.C1FlexGrid.CellRange
        Dim lValueArrowStyle As C1.Win.C1FlexGrid.CellStyle
        Dim lHeaderStyle As C1.Win.C1FlexGrid.CellStyle
        Dim lRow As C1.Win.C1FlexGrid.Row

        Dim lTempTopRow As Integer
        Dim lSelRow As Integer

        m_InTransferToControls.Up()

        lTempString = "Solar Collector|% of Supply"

        With flexZoneTSC
            lTempTopRow = .TopRow

            .Redraw = False
            .ScrollBars = ScrollBars.Vertical
            .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.DelayedScroll
            ' Clearing to zero rows also removes the header, so it is re-added below as row 0 and
            ' made fixed.
            .Rows.Count = 0
            .Cols.Count = 2
            .Cols.Fixed = 0

            'set column names
            lItems = lTempString.Split("|")
            For i = 0 To .Cols.Count - 1
                .Cols.Item(i).Name = lItems(i)
            Next

            'add header row
            lRow = .Rows.Add()
            lRow.Item(0) = "Solar Collector"
            lRow.Item(1) = "% Of Supply"
            lRow.UserData = Nothing
            .Rows.Fixed = 1

            lHeaderStyle = .Styles.Add("lFlexStyleLeft")
            lHeaderStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop
            lHeaderStyle.WordWrap = False

            lValueArrowStyle = .Styles.Add("lFlexStyleRight")
            lValueArrowStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightTop
            lValueArrowStyle.WordWrap = False

            .Cols.Item(0).Width = 430
            .Cols.Item(0).Style = lHeaderStyle

            .Cols.Item(1).Width = 65
            .Cols.Item(1).Style = lValueArrowStyle

            .ExtendLastCol = True

            If m_Initialized Then
                For i = 0 To m_ZoneTSCData.ZoneTSCs.Count - 1
                    'add entries for each object
                    lZoneTSC = m_ZoneTSCData.ZoneTSCs.Item(i)
                    lRow = .Rows.Add()

                    ' The name column is filled through GetOutputTSCName only when the global
                    ' default index is valid; otherwise it is left blank. The percentage shows two
                    ' decimals, so 12.5 appears as "12.50".
                    If ((lTSCData.TSCsDefaultInteger >= 0) And (lTSCData.TSCsDefaultInteger < lTSCData.TSCs.Count)) Then
                        lRow.Item(0) = lTSCData.GetOutputTSCName(lZoneTSC.TSCType)
                    Else
                        lRow.Item(0) = ""
                    End If
                    lRow.Item(1) = Format(lZoneTSC.ZonePercentage, "0.00")
                    ' Links the row back to its entry, for selection matching and for
                    ' HandleZoneTSCSelectedChange.
                    lRow.UserData = lZoneTSC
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

            ' The saved top row may no longer exist after a delete, so it is restored only if it
            ' is in range.
            If ((lTempTopRow >= 0) And (lTempTopRow < .Rows.Count)) Then
                .TopRow = lTempTopRow
            End If

            lSelRow = -1
            If Not (m_SelZoneTSC Is Nothing) Then
                ' The search starts at Rows.Fixed so the header row, whose UserData is Nothing, is
                ' never matched.
                For i = .Rows.Fixed To .Rows.Count - 1
                    If .Rows.Item(i).UserData Is m_SelZoneTSC Then
                        lSelRow = i
                        Exit For
                    End If
                Next i
            End If

            'select current zone
            lMergeRange = New C1.Win.C1FlexGrid.CellRange

            lMergeRange.r1 = CInt(IIf(lSelRow <> -1, lSelRow, 0))
            lMergeRange.r2 = lMergeRange.r1
            lMergeRange.c1 = 0
            lMergeRange.c2 = .Cols.Count - 1

            ' If the selected entry has no row, the selection is cleared. The range then points at
            ' row 0, and Select is told not to show it.
            If (lSelRow = -1) Then
                m_SelZoneTSC = Nothing
            End If

            ' Select raises SelChange, but HandleZoneTSCSelectedChange ignores it because the
            ' counter is still up.
            .Select(lMergeRange, lSelRow <> -1)
            .Redraw = True
            .ExtendLastCol = True
        End With ' flexZoneTSC

        m_InTransferToControls.Down()

    End Sub

    Private Sub HandleZoneTSCSelectedChange()

        Dim lTempInt As Integer
        Dim lTempZoneTSC As clsZoneTSC = Nothing

        ' Pending panel edits are saved to the previously selected entry before switching.
        ' Reversing the order would lose them or write them onto the newly selected entry.
        If m_InTransferToControls.IsZero Then
            'store any updates on currently selected zoneTSC
            TransferZoneTSCSelectedToClass()

            'find which is selected now
            m_SelZoneTSC = Nothing
            With flexZoneTSC
                If .Selection.IsValid Then
                    lTempInt = .Selection.r1
                    ' Clicking the header row, or having no valid selection, leaves the selection
                    ' as Nothing, which hides the panel.
                    If ((lTempInt >= .Rows.Fixed) And (lTempInt < .Rows.Count)) Then
                        lTempZoneTSC = .Rows.Item(lTempInt).UserData
                    End If
                End If
            End With ' flexZoneTSC
            m_SelZoneTSC = lTempZoneTSC

            ' The grid is rebuilt first so the saved values appear, then the panel is filled from
            ' the new selection.
            TransferZoneTSCsToControls()
            TransferZoneTSCSelectedToControls(True)
        End If
    End Sub

    Private Sub AddZoneTSC()

        ' Saves edits to the current entry before the new, default-valued entry replaces it as the
        ' selection.
        TransferZoneTSCSelectedToClass()

        m_SelZoneTSC = New clsZoneTSC

        m_ZoneTSCData.ZoneTSCs.Add(m_SelZoneTSC)

        TransferZoneTSCSelectedToControls(True)
        ' The panel is filled before the grid rebuild, which finds the new entry's row and selects
        ' it.
        TransferZoneTSCsToControls()

    End Sub

    Private Sub DeleteZoneTSC()

        ' After the removal the selection is Nothing, so the grid rebuild selects no data row and
        ' the panel is hidden and Delete disabled.
        If Not (m_SelZoneTSC Is Nothing) Then
            'do the delete
            m_ZoneTSCData.ZoneTSCs.Remove(m_SelZoneTSC)
            m_SelZoneTSC.CleanUp()
            m_SelZoneTSC = Nothing

            TransferZoneTSCsToControls()
            TransferZoneTSCSelectedToControls(True)
        End If

    End Sub

    Private Sub HandleControlsChanged(ByVal pTransferTextboxNumericUpdown As Boolean)
        ' Order matters here: save to the class, refresh the panel, then rebuild the grid so its
        ' row text reflects the edit.
        If m_InTransferToControls.IsZero Then
            TransferZoneTSCSelectedToClass()
            TransferZoneTSCSelectedToControls(pTransferTextboxNumericUpdown)
            TransferZoneTSCsToControls()
        End If
    End Sub

    Private Sub btnZoneTSCAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoneTSCAdd.Click
        AddZoneTSC()
    End Sub

    Private Sub btnZoneTSCDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoneTSCDelete.Click
        DeleteZoneTSC()
    End Sub

    Private Sub cboTSC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTSC.SelectedIndexChanged
        HandleControlsChanged(True)
    End Sub

    Private Sub chkTSCUseDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTSCUseDefault.CheckedChanged
        HandleControlsChanged(True)
    End Sub

    Private Sub nudZonePercentage_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudZonePercentage.ValueChanged
        ' Passes False so the numeric up-down keeps the value the user just entered.
        HandleControlsChanged(False)
    End Sub

    Private Sub flexZoneTSC_SelChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexZoneTSC.SelChange
        HandleZoneTSCSelectedChange()
    End Sub
End Class
