' Provides a testing dialog whose buttons fill one grid with project data, open tree-view displays
' on a second form, and exercise database lookups for combo boxes and labels. Display shows the
' form modally, and the OK and Cancel handlers set m_OK and hide the form, which ends ShowDialog
' and gives the caller the result. Each grid handler rebuilds flex from zero rows in the same
' order: name the columns, add a caption row and fix it as the header, add data rows, then apply
' the read-only settings and word-wrap sizing. Several lookup buttons read combo boxes that other
' buttons fill, so the lookups depend on the order of clicks.
Option Strict Off
Option Explicit On

Friend Class frmTesting
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the result for the current Display call: True only after OK was clicked. Cancel, or
    ''' closing the dialog any other way, leaves it False.
    ''' </summary>
    Dim m_OK As Boolean = False

    Public Function Display(ByRef pOwner As frmMain) As Boolean
        ' The value is reset before showing, so a True left from an earlier OK cannot carry into
        ' this call when the dialog is closed without pressing OK.
        m_OK = False
        ' ShowDialog blocks until the form is hidden or closed. The buttons only hide the form, so
        ' it stays undisposed and can be shown again by a later Display call.
        Me.ShowDialog(pOwner)

        If (m_OK = True) Then
        End If

        ' The return value is whatever the last button handler stored in m_OK before the dialog
        ' ended.
        Display = m_OK
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_OK = True
        ' Hide rather than Close: a form shown with ShowDialog stops its modal loop when hidden,
        ' and the instance stays usable for Display.
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_OK = False
        Me.Hide()
    End Sub

    Private Sub cmdShowMergedZones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowMergedZones.Click
        '******************************************************************************************************
        flex.Redraw = False
        ' Clears the grid and rebuilds it as one header row of captions plus one row per zone
        ' across every layer, with the zone object attached to each row.
        flex.ScrollBars = ScrollBars.Vertical

        Dim arStrSplit As String()
        Dim strHeaders As String = "LAYER|ZONE|ZONE-MERGED-TYPE|MASTER-ZONE-NAME"
        Dim row As C1.Win.C1FlexGrid.Row
        ' Setting Rows.Count to 0 removes every row, including any fixed header left by another
        ' view. Cols.Fixed = 0 drops the row-header column, so all four columns hold data.
        flex.Cols.Count = 4
        flex.Rows.Count = 0
        flex.Cols.Fixed = 0

        arStrSplit = strHeaders.Split("|")

        For j As Integer = 0 To flex.Cols.Count - 1
            ' Column names must be assigned before rows are filled, because the cells below are
            ' addressed by name. Split gives exactly as many captions as Cols.Count here.
            flex.Cols(j).Name = arStrSplit(j)
        Next

        row = flex.Rows.Add()
        row("LAYER") = "LAYER"
        row("ZONE") = "ZONE"
        row("ZONE-MERGED-TYPE") = "ZONE-MERGED-TYPE"
        row("MASTER-ZONE-NAME") = "MASTER-ZONE-NAME"
        ' Only the caption row exists at this point, so fixing one row turns it into the header.
        ' Data rows then start at index 1, which the sizing block below relies on.
        flex.Rows.Fixed = 1

        ' Layers is walked from 1 to Count while each layer's Zones runs from 0 to Count - 1, so
        ' the two collections are indexed from different bases.
        For i As Integer = 1 To basGlobalSettings.Layers.Count
            Dim lay As clsLayer = basGlobalSettings.Layers.Item(i)
            Dim z As clsZone

            For j As Integer = 0 To lay.Zones.Count - 1
                z = lay.Zones.Item(j)
                row = flex.Rows.Add()
                row("LAYER") = lay.LayerNumber
                row("ZONE") = z.Name
                row("ZONE-MERGED-TYPE") = z.ZoneTypeAsString
                row("MASTER-ZONE-NAME") = z.MasterZone
                ' The zone object is kept on the row, so code holding the row can reach the zone
                ' itself, not just its displayed text. Only this view attaches objects.
                row.UserData = z
            Next
        Next

        ' These settings make the grid a read-only list with whole-row selection. Keyboard
        ' Enter/Tab actions, search, sorting, resizing, merging and clipboard copying are all
        ' switched off.
        flex.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        flex.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        flex.AllowEditing = False
        flex.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
        flex.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
        flex.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        flex.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        flex.AutoClipboard = False
        flex.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.None
        flex.EditOptions = C1.Win.C1FlexGrid.EditFlags.None
        flex.ExtendLastCol = True
        flex.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        flex.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.None

        Dim stWordWrap As C1.Win.C1FlexGrid.CellStyle = flex.Styles.Add("WordWrap")
        stWordWrap.WordWrap = True
        stWordWrap.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop

        ' The sizing block runs only when data rows exist. With no zones, Rows.Count is 1 and
        ' Rows.Fixed is 1, so the range starting at row 1 is skipped.
        If flex.Rows.Count > flex.Rows.Fixed Then
            Dim rg As C1.Win.C1FlexGrid.CellRange = flex.GetCellRange(1, 0, flex.Rows.Count - 1, flex.Cols.Count - 1)
            rg.Style = stWordWrap
            ' AutoSizeCols sizes columns 0 to 1 from rows 1 to the last row. That covers both
            ' columns of the two-column views but only the first two here, while ExtendLastCol
            ' stretches the last column to the grid edge.
            flex.AutoSizeCols(1, 0, flex.Rows.Count - 1, 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)
            flex.AutoSizeRows(1, 0, flex.Rows.Count - 1, flex.Cols.Count - 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)
        End If

        ' Painting was suspended at the start so the grid repaints once here, not after every
        ' added row or setting.
        flex.Redraw = True
    End Sub

    Private Sub cmdShowHVACwithUniqueID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowHVACwithUniqueID.Click
        '******************************************************************************************************
        flex.Redraw = False
        ' Builds a two-column list of every HVAC type's UniqueID and Name, using the same reset,
        ' header and formatting steps as the zone view.
        flex.ScrollBars = ScrollBars.Vertical

        Dim arStrSplit As String()
        Dim strHeaders As String = "UNIQUEID|HVAC-NAME"
        Dim row As C1.Win.C1FlexGrid.Row
        flex.Cols.Count = 2
        flex.Rows.Count = 0
        flex.Cols.Fixed = 0

        arStrSplit = strHeaders.Split("|")

        For j As Integer = 0 To flex.Cols.Count - 1
            flex.Cols(j).Name = arStrSplit(j)
        Next

        row = flex.Rows.Add()
        row("UNIQUEID") = "UNIQUEID"
        row("HVAC-NAME") = "HVAC-NAME"
        flex.Rows.Fixed = 1

        ' This collection is indexed from 0, so the loop runs to Count - 1. No objects are
        ' attached to these rows.
        For j As Integer = 0 To basGlobalSettings.HVACTypes.HVACTypes.Count - 1
            Dim ht As clsHVACType = basGlobalSettings.HVACTypes.HVACTypes.Item(j)

            row = flex.Rows.Add()
            row("UNIQUEID") = ht.UniqueID
            row("HVAC-NAME") = ht.Name
        Next

        flex.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        flex.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        flex.AllowEditing = False
        flex.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
        flex.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
        flex.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        flex.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        flex.AutoClipboard = False
        flex.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.None
        flex.EditOptions = C1.Win.C1FlexGrid.EditFlags.None
        flex.ExtendLastCol = True
        flex.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        flex.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.None

        Dim stWordWrap As C1.Win.C1FlexGrid.CellStyle = flex.Styles.Add("WordWrap")
        stWordWrap.WordWrap = True
        stWordWrap.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop

        If flex.Rows.Count > flex.Rows.Fixed Then
            Dim rg As C1.Win.C1FlexGrid.CellRange = flex.GetCellRange(1, 0, flex.Rows.Count - 1, flex.Cols.Count - 1)
            rg.Style = stWordWrap
            flex.AutoSizeCols(1, 0, flex.Rows.Count - 1, 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)
            flex.AutoSizeRows(1, 0, flex.Rows.Count - 1, flex.Cols.Count - 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)
        End If

        flex.Redraw = True
    End Sub

    Private Sub cmdShowDHWwithUniqueID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowDHWwithUniqueID.Click
        '******************************************************************************************************
        flex.Redraw = False
        ' Same two-column layout as the HVAC view, filled from the DHW type collection with its
        ' UniqueID and Name.
        flex.ScrollBars = ScrollBars.Vertical

        Dim arStrSplit As String()
        Dim strHeaders As String = "UNIQUEID|DHW-NAME"
        Dim row As C1.Win.C1FlexGrid.Row
        flex.Cols.Count = 2
        flex.Rows.Count = 0
        flex.Cols.Fixed = 0

        arStrSplit = strHeaders.Split("|")

        For j As Integer = 0 To flex.Cols.Count - 1
            flex.Cols(j).Name = arStrSplit(j)
        Next

        row = flex.Rows.Add()
        row("UNIQUEID") = "UNIQUEID"
        row("DHW-NAME") = "DHW-NAME"
        flex.Rows.Fixed = 1

        For j As Integer = 0 To basGlobalSettings.DHWTypes.DHWTypes.Count - 1
            Dim ht As clsDHWType = basGlobalSettings.DHWTypes.DHWTypes.Item(j)

            row = flex.Rows.Add()
            row("UNIQUEID") = ht.UniqueID
            row("DHW-NAME") = ht.Name
        Next

        flex.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        flex.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        flex.AllowEditing = False
        flex.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
        flex.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
        flex.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        flex.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        flex.AutoClipboard = False
        flex.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.None
        flex.EditOptions = C1.Win.C1FlexGrid.EditFlags.None
        flex.ExtendLastCol = True
        flex.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        flex.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.None

        Dim stWordWrap As C1.Win.C1FlexGrid.CellStyle = flex.Styles.Add("WordWrap")
        stWordWrap.WordWrap = True
        stWordWrap.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop

        If flex.Rows.Count > flex.Rows.Fixed Then
            Dim rg As C1.Win.C1FlexGrid.CellRange = flex.GetCellRange(1, 0, flex.Rows.Count - 1, flex.Cols.Count - 1)
            rg.Style = stWordWrap
            flex.AutoSizeCols(1, 0, flex.Rows.Count - 1, 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)
            flex.AutoSizeRows(1, 0, flex.Rows.Count - 1, flex.Cols.Count - 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)
        End If

        flex.Redraw = True
    End Sub

    Private Sub cmdShowZonesWithFloorAreaLessOrEqualThan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowZonesWithFloorAreaLessOrEqualThan.Click
        '******************************************************************************************************
        flex.Redraw = False
        ' Lists only the zones whose floor area in metres is at or below the value in
        ' ctlnudFloorArea, labelled with their layer number.
        flex.ScrollBars = ScrollBars.Vertical

        Dim arStrSplit As String()
        Dim strHeaders As String = "ZONE|FLOOR_AREA"
        Dim row As C1.Win.C1FlexGrid.Row
        flex.Cols.Count = 2
        flex.Rows.Count = 0
        flex.Cols.Fixed = 0

        arStrSplit = strHeaders.Split("|")

        For j As Integer = 0 To flex.Cols.Count - 1
            flex.Cols(j).Name = arStrSplit(j)
        Next

        row = flex.Rows.Add()
        row("ZONE") = "ZONE"
        row("FLOOR_AREA") = "FLOOR_AREA"
        flex.Rows.Fixed = 1

        For i As Integer = 1 To basGlobalSettings.Layers.Count
            Dim lay As clsLayer = basGlobalSettings.Layers.Item(i)
            Dim z As clsZone
            Dim sngFloorArea As Single

            For j As Integer = 0 To lay.Zones.Count - 1
                z = lay.Zones.Item(j)
                sngFloorArea = z.GetFloorAreaInMetres()

                ' The up-down control's Decimal value is converted to Single before the
                ' comparison. The test uses <=, so a zone exactly at the limit is listed: with a
                ' limit of 20, an area of 20.0 is shown and 20.5 is not.
                If sngFloorArea <= Convert.ToSingle(ctlnudFloorArea.Value) Then
                    row = flex.Rows.Add()
                    ' Layer and zone share one caption cell, for example "Layer 2 - Zone Kitchen",
                    ' because this view has only two columns.
                    row("ZONE") = "Layer " & lay.LayerNumber & " - Zone " & z.Name
                    row("FLOOR_AREA") = sngFloorArea
                End If
            Next
        Next

        flex.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        flex.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        flex.AllowEditing = False
        flex.AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
        flex.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
        flex.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        flex.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        flex.AutoClipboard = False
        flex.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.None
        flex.EditOptions = C1.Win.C1FlexGrid.EditFlags.None
        flex.ExtendLastCol = True
        flex.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        flex.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.None

        Dim stWordWrap As C1.Win.C1FlexGrid.CellStyle = flex.Styles.Add("WordWrap")
        stWordWrap.WordWrap = True
        stWordWrap.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop

        ' If no zone passes the filter, only the header row remains and the sizing block is
        ' skipped.
        If flex.Rows.Count > flex.Rows.Fixed Then
            Dim rg As C1.Win.C1FlexGrid.CellRange = flex.GetCellRange(1, 0, flex.Rows.Count - 1, flex.Cols.Count - 1)
            rg.Style = stWordWrap
            flex.AutoSizeCols(1, 0, flex.Rows.Count - 1, 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)
            flex.AutoSizeRows(1, 0, flex.Rows.Count - 1, flex.Cols.Count - 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)
        End If

        flex.Redraw = True
    End Sub

    ''' <summary>
    ''' This button shows only a fixed exclamation message and reads no data.
    ''' </summary>
    Private Sub btnButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowOpenInstances.Click
        '******************************************************************************************************
        MsgBox("CONDARG_CLEAN = FALSE -->  NO INSTANCES RECORDED!", MsgBoxStyle.Exclamation)
    End Sub

    Private Sub btnShowTreeViewRebuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowTreeViewRebuild.Click
        '******************************************************************************************************
        Using frm As New frmTesting2
            frm.DisplayTreeViewNewRebuild()
        End Using
    End Sub

    Private Sub btnTreeViewOriginal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTreeViewOriginal.Click
        '******************************************************************************************************
        Using frm As New frmTesting2
            frm.DisplayTreeViewOriginal()
        End Using
    End Sub

    ''' <summary>
    ''' Fills cmbComboBox1, whose text is then used as the analysis type by the accreditation and
    ''' default-value buttons. Click this first so that text is set.
    ''' </summary>
    Private Sub btnButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnButton1.Click
        '******************************************************************************************************
        basDatabase.PopulateTypeOfAnalysisComboBox(cmbComboBox1)
    End Sub

    Private Sub btnButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnButton2.Click
        '******************************************************************************************************
        basDatabase.PopulateAccreditationSchemeComboBox(cmbComboBox2, cmbComboBox1.Text)
        ' After the list is filled, the displayed text is set to "Not accredited", so the security
        ' lookup below starts from that entry.
        cmbComboBox2.Text = "Not accredited"
    End Sub

    ''' <summary>
    ''' Looks up the security definition for whatever scheme text is in cmbComboBox2, so Button2
    ''' should have filled that box first.
    ''' </summary>
    Private Sub btnButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnButton3.Click
        '******************************************************************************************************
        lblLabel1.Text = basDatabase.GetAccreditationSchemSecurityDef(cmbComboBox2.Text)
    End Sub

    Private Sub btnButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnButton4.Click
        '******************************************************************************************************
        Dim arList As ArrayList = basDatabase.GetAccreditationSchemeNameList(cmbComboBox1.Text)
        Dim strSearchItem As String = txtTextBox1.Text
        Dim strOutputFoundItems As String = ""
        Dim blnItemFound As Boolean

        ' The check routine reports found or not found, and fills strOutputFoundItems through its
        ' ByRef argument. That text is shown between brackets on success.
        blnItemFound = basGlobal.PredefinedItemsCheckString(arList, strSearchItem, strOutputFoundItems, "Not accredited")

        If blnItemFound = False Then
            ' lblLabel2 is shared by Buttons 4, 6 and 7, so each click overwrites the previous
            ' result.
            lblLabel2.Text = "Accreditation Scheme Not Defined"
        Else
            lblLabel2.Text = "FOUND: [" & strOutputFoundItems & "]"
        End If
    End Sub

    ''' <summary>
    ''' Fills cmbComboBox3 with counties. The matching check under Button6 loads its own list and
    ''' does not read this box.
    ''' </summary>
    Private Sub btnButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnButton5.Click
        '******************************************************************************************************
        basDatabase.PopulateCountyComboBox(cmbComboBox3)
    End Sub

    Private Sub btnButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnButton6.Click
        '******************************************************************************************************
        Dim arList As ArrayList = basDatabase.GetCountyList()
        Dim strSearchItem As String = txtTextBox2.Text
        Dim strOutputFoundItems As String = ""
        Dim blnItemFound As Boolean

        ' The list's first entry takes the place that holds "Not accredited" in the accreditation
        ' check. An empty list makes arList(0) throw before the check runs.
        blnItemFound = basGlobal.PredefinedItemsCheckString(arList, strSearchItem, strOutputFoundItems, arList(0))

        If blnItemFound = False Then
            lblLabel2.Text = "County Not Defined"
        Else
            lblLabel2.Text = "FOUND: [" & strOutputFoundItems & "]"
        End If
    End Sub

    ''' <summary>
    ''' Shows the Q50 default for the analysis type in cmbComboBox1 in the shared result label.
    ''' </summary>
    Private Sub btnButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnButton7.Click
        '******************************************************************************************************
        lblLabel2.Text = basDatabase.GetQ50DefaultValue(cmbComboBox1.Text)
    End Sub

End Class
