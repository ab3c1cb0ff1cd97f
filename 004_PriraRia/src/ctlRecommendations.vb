' Lists a recommendations collection in a C1FlexGrid and lets the user narrow it with filters and
' add, edit or delete entries. The filters are a source option, a category, a reference object
' type and, for HVAC or DHW, one specific object. The state lives in the m_Filter* fields and
' m_SelRec, and each interaction runs the same steps: raise TransferSelRecFromControls for the
' current record, read the filters back with TransferRecsFromControls, change the state, rebuild
' the combos and grid with TransferRecsToControls, then raise TransferSelRecToControls. While the
' controls are being rebuilt, m_InTransferToControls is raised, so the change events that the
' rebuild itself fires are ignored. Init must run first, because every handler dereferences
' m_Recommendations.
Imports C1.Win.C1FlexGrid

Friend Class ctlRecommendations
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Re-entrancy guard: Up and Down bracket TransferRecsToControls, and each event handler does
    ''' its work only while IsZero is true, so combo, option and grid events fired by the rebuild
    ''' are not treated as user input.
    ''' </summary>
    Private m_InTransferToControls As New clsCounter
    Private m_Recommendations As clsRecommendations
    ''' <summary>
    ''' Record shown in the grid's selected row, or Nothing when no data row is selected; it decides
    ''' the button states and which row Fill_Grid_Recommendations reselects.
    ''' </summary>
    Private m_SelRec As clsRecommendation = Nothing
    ''' <summary>
    ''' UNDEFINED_FILTER is the value that ClearAllFilters and UserFilters reset to, and the value
    ''' TransferRecsFromControls falls back to when the chosen category matches nothing.
    ''' </summary>
    Private m_FilterCategory As eRecommendationCategory = eRecommendationCategory.UNDEFINED_FILTER
    Private m_Filter As eRecommendationFilter = eRecommendationFilter.All
    Private m_FilterRefObjectType As eRecommendationRefObjectType = eRecommendationRefObjectType.UNDEFINED_FILTER
    ''' <summary>
    ''' -1 means no particular HVAC or DHW object; any other value is looked up in
    ''' basGlobalSettings.HVACTypes or DHWTypes to show the object's name.
    ''' </summary>
    Private m_FilterRefObjectUniqueID As Integer = -1

    ''' <summary>
    ''' Both events pass the record ByRef; when raised from TransferCurSelectRecToControls or
    ''' TransferCurSelectRecFromControls, the argument is the m_SelRec field itself.
    ''' </summary>
    Public Event TransferSelRecToControls(ByRef pSelRec As clsRecommendation)
    Public Event TransferSelRecFromControls(ByRef pSelRec As clsRecommendation)

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Keeps the current filter fields as they are, so a second Init shows the new collection with
    ''' the previous filters; edit and delete start disabled because the selection is cleared.
    ''' </summary>
    Public Sub Init(ByRef pRecommendations As clsRecommendations)
        m_Recommendations = pRecommendations
        m_SelRec = Nothing
        SetButtonsEnabledState(m_SelRec)
        TransferRecsToControls()
    End Sub

    ''' <summary>
    ''' Order matters: the category combo is filled first, then the object type combo is filled
    ''' using the category, then the name combo only for HVAC or DHW, and the grid last.
    ''' Fill_Grid_Recommendations can clear m_SelRec, so the button state is set after it.
    ''' </summary>
    Private Sub TransferRecsToControls()
        m_InTransferToControls.Up()
        Call Fill_Cmb_Category(cmbFilterCategory, m_Recommendations, m_Filter, m_FilterRefObjectType, m_FilterRefObjectUniqueID)
        Select Case m_Filter
            Case eRecommendationFilter.All
                optFilterAll.Checked = True
            Case eRecommendationFilter.AllNCM
                optFilterAllNCM.Checked = True
            Case eRecommendationFilter.AllUser
                optFilterAllUser.Checked = True
            Case eRecommendationFilter.OnlyFromReport
                optFilterOnlyFromReport.Checked = True
        End Select
        ' Setting Text selects the matching combo entry; the SelectedIndexChanged this may raise
        ' is ignored because the counter is up.
        cmbFilterCategory.Text = clsRecommendation.MapCategoryEnumToSBEMString(m_FilterCategory)
        ' The object name label and combo appear only when the type filter is HVAC or DHW.
        lblFilterRefObjectName.Visible = (m_FilterRefObjectType = eRecommendationRefObjectType.HVAC Or m_FilterRefObjectType = eRecommendationRefObjectType.DHW)
        cmbFilterRefObjectName.Visible = lblFilterRefObjectName.Visible
        Call Fill_Cmb_RefObjectType(cmbFilterRefObjectType, m_Recommendations, m_Filter, m_FilterCategory)
        cmbFilterRefObjectType.Text = clsRecommendation.MapRefObjectTypeEnumToSBEMString_GUI(m_FilterRefObjectType)
        ' Cleared on every pass so names from the other object type never remain; for any other
        ' type the combo stays empty and hidden.
        cmbFilterRefObjectName.Items.Clear()
        Select Case m_FilterRefObjectType
            Case eRecommendationRefObjectType.HVAC
                Call Fill_Cmb_RefObjectName_HVAC(cmbFilterRefObjectName, m_Recommendations, m_Filter, m_FilterCategory)
                ' With no ID, or an ID that the global settings cannot resolve, the first entry
                ' added by the fill is selected instead of a name.
                If (m_FilterRefObjectUniqueID <> -1) Then
                    Dim hvac As clsHVACType = basGlobalSettings.HVACTypes(m_FilterRefObjectUniqueID)
                    If hvac IsNot Nothing Then
                        cmbFilterRefObjectName.Text = hvac.Name
                    Else
                        cmbFilterRefObjectName.SelectedIndex = 0
                    End If
                Else
                    cmbFilterRefObjectName.SelectedIndex = 0
                End If
            Case eRecommendationRefObjectType.DHW
                Call Fill_Cmb_RefObjectName_DHW(cmbFilterRefObjectName, m_Recommendations, m_Filter, m_FilterCategory)
                If (m_FilterRefObjectUniqueID <> -1) Then
                    Dim dhw As clsDHWType = basGlobalSettings.DHWTypes(m_FilterRefObjectUniqueID)
                    If dhw IsNot Nothing Then
                        cmbFilterRefObjectName.Text = dhw.Name
                    Else
                        cmbFilterRefObjectName.SelectedIndex = 0
                    End If
                Else
                    cmbFilterRefObjectName.SelectedIndex = 0
                End If
        End Select
        ' Built after the combos so the rows reflect the filter fields exactly as set above.
        Call Fill_Grid_Recommendations()
        Call SetButtonsEnabledState(m_SelRec)
        m_InTransferToControls.Down()
    End Sub

    ''' <summary>
    ''' Reads the filter controls back into the fields, drops any filter level that would leave no
    ''' matching recommendation, and takes m_SelRec from the grid's selected row.
    ''' </summary>
    Private Sub TransferRecsFromControls()
        If optFilterAll.Checked Then
            m_Filter = eRecommendationFilter.All
        ElseIf optFilterAllNCM.Checked Then
            m_Filter = eRecommendationFilter.AllNCM
        ElseIf optFilterAllUser.Checked Then
            m_Filter = eRecommendationFilter.AllUser
        ElseIf optFilterOnlyFromReport.Checked Then
            m_Filter = eRecommendationFilter.OnlyFromReport
        End If
        ' The combo text is mapped back to the enum, so it must be one of the strings that the
        ' Map*EnumToSBEMString functions produce.
        m_FilterCategory = clsRecommendation.MapCategorySBEMStringToEnum(cmbFilterCategory.Text)
        m_FilterRefObjectType = clsRecommendation.MapRefObjectTypeSBEMStringToENUM_GUI(cmbFilterRefObjectType.Text)
        ' Reset first, so that a type other than HVAC or DHW never keeps an ID from an earlier
        ' object filter.
        m_FilterRefObjectUniqueID = -1
        If m_FilterRefObjectType = eRecommendationRefObjectType.HVAC Or m_FilterRefObjectType = eRecommendationRefObjectType.DHW Then
            'obtain the filtercode
            Dim tmpiFilterRefObjectUniqueID As Integer = -1
            If cmbFilterRefObjectName.SelectedIndex <> -1 Then
                Select Case m_FilterRefObjectType
                    Case eRecommendationRefObjectType.HVAC
                        ' The TypeOf check makes any other kind of combo item leave the ID at -1.
                        If TypeOf cmbFilterRefObjectName.SelectedItem Is clsRecCmbEntryHVAC Then
                            Dim hvac As clsRecCmbEntryHVAC = cmbFilterRefObjectName.SelectedItem
                            If hvac IsNot Nothing Then
                                tmpiFilterRefObjectUniqueID = hvac.UniqueID
                            End If
                        End If
                    Case eRecommendationRefObjectType.DHW
                        If TypeOf cmbFilterRefObjectName.SelectedItem Is clsRecCmbEntryDHW Then
                            Dim dhw As clsRecCmbEntryDHW = cmbFilterRefObjectName.SelectedItem
                            If dhw IsNot Nothing Then
                                tmpiFilterRefObjectUniqueID = dhw.UniqueID
                            End If
                        End If
                End Select
            End If
            m_FilterRefObjectUniqueID = tmpiFilterRefObjectUniqueID
        Else
            m_FilterRefObjectUniqueID = -1
        End If
        ' The three checks run in order and each sees earlier resets. Example: filter AllUser,
        ' category X, type HVAC, ID 7 with no match. The category becomes UNDEFINED_FILTER, the
        ' type is tested again with that looser category, and the ID is tested last with whatever
        ' the type now is.
        If m_FilterCategory <> eRecommendationCategory.UNDEFINED_FILTER AndAlso Not m_Recommendations.RecommendationPresentForFilter(m_Filter, m_FilterCategory, m_FilterRefObjectType, m_FilterRefObjectUniqueID) Then m_FilterCategory = eRecommendationCategory.UNDEFINED_FILTER
        If m_FilterRefObjectType <> eRecommendationRefObjectType.UNDEFINED_FILTER AndAlso Not m_Recommendations.RecommendationPresentForFilter(m_Filter, m_FilterCategory, m_FilterRefObjectType, m_FilterRefObjectUniqueID) Then m_FilterRefObjectType = eRecommendationRefObjectType.UNDEFINED_FILTER
        If m_FilterRefObjectUniqueID <> -1 AndAlso Not m_Recommendations.RecommendationPresentForFilter(m_Filter, m_FilterCategory, m_FilterRefObjectType, m_FilterRefObjectUniqueID) Then m_FilterRefObjectUniqueID = -1
        ' RowSel below Rows.Fixed (the header) or past the last row gives Nothing; otherwise the
        ' selection is the recommendation stored in that row's UserData.
        m_SelRec = IIf(flex.RowSel >= flex.Rows.Fixed And flex.RowSel < flex.Rows.Count, flex.Rows(flex.RowSel).UserData, Nothing)
    End Sub

    ''' <summary>
    ''' Raised before filters or selection change, so subscribers can write to the selected record
    ''' before it is replaced; nothing is raised when no record is selected.
    ''' </summary>
    Private Sub TransferCurSelectRecFromControls()
        If m_SelRec IsNot Nothing Then RaiseEvent TransferSelRecFromControls(m_SelRec)
    End Sub

    ''' <summary>
    ''' Raised after the grid is rebuilt so subscribers receive the record that is now selected;
    ''' with no selection they receive nothing and keep whatever they last had.
    ''' </summary>
    Private Sub TransferCurSelectRecToControls()
        If m_SelRec IsNot Nothing Then RaiseEvent TransferSelRecToControls(m_SelRec)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch: six named columns, one fixed header row, and one row per
    ''' recommendation that passes IsInFilter. Each row's UserData holds the record object, so a
    ''' grid row maps back to its recommendation.
    ''' </summary>
    Private Sub Fill_Grid_Recommendations()
        Dim strHeadersCSV As String
        Dim strHeaders() As String
        Dim iColItem As Integer
        Dim bRecordInFilter As Boolean 'use to indicate that to insert a record matches all selected filters
        Dim iSelRowIndex As Integer 'index of the grid row holding the selected record
        Dim curSel As CellRange
        Dim rowHead As Row
        Dim StylWrapText As CellStyle
        Dim rowCur As Row
        Dim cellrng As CellRange
        Dim rec As clsRecommendation

        ' Redraw is off during the rebuild so the grid repaints once, when it is switched back on
        ' at the end.
        flex.Redraw = False
        flex.ScrollBars = ScrollBars.Vertical

        flex.Cols.Count = 6
        ' Dropping all rows also drops the UserData references from the previous fill.
        flex.Rows.Count = 0

        flex.Cols.Fixed = 0
        ' Column order comes from this split, so IN-REPORT is the fifth column and TEXT the last.
        ' The header cells below are set by name, so their order there does not matter.
        strHeadersCSV = "CATEGORY|CODE|OBJECT-TYPE|OBJECT-NAME|IN-REPORT|TEXT"
        strHeaders = strHeadersCSV.Split(New Char() {"|"c})

        For iColItem = 0 To flex.Cols.Count - 1
            flex.Cols(iColItem).Name = strHeaders(iColItem)
        Next iColItem

        'row head
        rowHead = flex.Rows.Add
        rowHead("CATEGORY") = "CATEGORY"
        rowHead("CODE") = "CODE"
        rowHead("OBJECT-TYPE") = "OBJECT-TYPE"
        rowHead("OBJECT-NAME") = "OBJECT-NAME"
        rowHead("TEXT") = "TEXT"
        rowHead("IN-REPORT") = "IN-REPORT"

        ' The header becomes a fixed row, so data rows start at index 1 and selection or UserData
        ' checks compare against Rows.Fixed.
        flex.Rows.Fixed = 1

        'fill the grid with the recs in the filter

        bRecordInFilter = False
        ' iColItem is reused here as an index into the recommendations list.
        For iColItem = 0 To m_Recommendations.Recommendations.Count - 1
            rec = m_Recommendations.Recommendations.Item(iColItem)
            bRecordInFilter = rec.IsInFilter(m_Filter, m_FilterCategory, m_FilterRefObjectType, m_FilterRefObjectUniqueID)
            If bRecordInFilter Then
                rowCur = flex.Rows.Add()

                rowCur.Item("CATEGORY") = rec.Category_SBEMString
                rowCur.Item("CODE") = rec.Code_SBEMString
                rowCur.Item("OBJECT-TYPE") = rec.RefObjectType_SBEMString_GUI
                ' Building-level recommendations show a dash placeholder instead of an object
                ' name.
                If rec.RefObjectType <> eRecommendationRefObjectType.BUILDING Then
                    rowCur.Item("OBJECT-NAME") = rec.RefObjectName
                Else
                    rowCur.Item("OBJECT-NAME") = "------"
                End If
                rowCur.Item("TEXT") = rec.RecText
                ' IncludedInReport is shown as YES or NO.
                rowCur.Item("IN-REPORT") = IIf(rec.IncludedInReport, "YES", "NO")
                rowCur.UserData = rec
            End If
        Next iColItem

        flex.FocusRect = FocusRectEnum.None
        flex.SelectionMode = SelectionModeEnum.Row
        flex.AllowEditing = False
        flex.AllowFreezing = AllowFreezingEnum.None
        flex.AllowMerging = AllowMergingEnum.None
        flex.AllowResizing = AllowResizingEnum.None
        flex.AllowSorting = AllowSortingEnum.None
        flex.AutoClipboard = False
        flex.AutoSearch = AutoSearchEnum.None
        flex.EditOptions = EditFlags.None
        ' Lets the last column, TEXT, take the remaining width.
        flex.ExtendLastCol = True
        flex.KeyActionEnter = KeyActionEnum.None
        flex.KeyActionTab = KeyActionEnum.None

        'set the style so it wraps
        StylWrapText = flex.Styles.Add("WordWrap")
        StylWrapText.WordWrap = True
        StylWrapText.TextAlign = TextAlignEnum.LeftTop
        'set the style for all the cells
        If flex.Rows.Count > flex.Rows.Fixed Then
            cellrng = flex.GetCellRange(1, 0, flex.Rows.Count - 1, flex.Cols.Count - 1)
            cellrng.Style = StylWrapText
            'autosize
            flex.AutoSizeCols(1, 0, flex.Rows.Count - 1, 1, 0, AutoSizeFlags.None)
            flex.AutoSizeRows(1, 0, flex.Rows.Count - 1, flex.Cols.Count - 1, 0, AutoSizeFlags.None)
        End If
        'select the row holding the selected record - if any
        iSelRowIndex = -1
        ' Matches by object identity, so the same record object must be the one stored in
        ' UserData; an equal but different object would not be found.
        If m_SelRec IsNot Nothing Then
            For iColItem = flex.Rows.Fixed To flex.Rows.Count - 1
                If flex.Rows(iColItem).UserData Is m_SelRec Then
                    iSelRowIndex = iColItem
                    Exit For
                End If
            Next

        End If
        curSel = New CellRange
        ' When the record is filtered out, row 0 (the header) is targeted without scrolling, and
        ' m_SelRec is cleared to match.
        curSel.r1 = IIf(iSelRowIndex <> -1, iSelRowIndex, 0)
        curSel.r2 = curSel.r1
        curSel.c1 = 0
        curSel.c2 = flex.Cols.Count - 1
        If iSelRowIndex = -1 Then m_SelRec = Nothing
        ' This Select runs while the counter is still up, so the SelChange it may fire does not
        ' recurse into the transfer sequence.
        flex.Select(curSel, (iSelRowIndex <> -1))
        flex.Redraw = True
    End Sub

    ''' <summary>
    ''' Builds a new record and shows the dialog in ADD mode; cancelling discards the record without
    ''' touching the grid. On OK the filters switch to AllUser with no other restriction, and the
    ''' new record becomes the selection if the rebuilt grid lists it.
    ''' </summary>
    Private Sub AddUserRec()
        'stores the current selected recommendation from the controls
        Call TransferCurSelectRecFromControls()
        'reads the filters from the controls
        Call TransferRecsFromControls()
        ' The record is marked as edited from the start.
        Dim rec As New clsRecommendation
        rec.Edited = True
        ' Sets the BUILDING_HVAC_DHW code on RefObjectType_Possible_Code before the dialog
        ' receives the record.
        rec.RefObjectType_Possible_Code = eRecommendationRefObjectTypeCode.BUILDING_HVAC_DHW
        Using dlg As New frmRecommendation
            If dlg.Display(rec, eOBJECT_OPERATION.ADD) Then
                ' Overrides the filters just read from the controls, so the rebuild below uses the
                ' AllUser filter.
                Call UserFilters()
                'add the the recommendations
                m_Recommendations.Add(rec)
                m_SelRec = rec
                'call to transfer
                Call TransferRecsToControls()
                Call TransferCurSelectRecToControls()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Opens the dialog in EDIT mode on the selected record. Only a confirmed dialog rebuilds the
    ''' grid, so edits that change filtered fields or column text become visible at that point.
    ''' </summary>
    Private Sub EditRec()
        'stores the current selected recommendation from the controls
        Call TransferCurSelectRecFromControls()
        'reads the filters from the controls
        Call TransferRecsFromControls()
        'edit the recommendation
        Dim rec As clsRecommendation = m_SelRec
        Using dlg As New frmRecommendation
            If dlg.Display(rec, eOBJECT_OPERATION.EDIT) Then
                m_SelRec = rec
                Call TransferRecsToControls()
                Call TransferCurSelectRecToControls()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Removes the selected record and clears the selection; the final raise does nothing because
    ''' m_SelRec is then Nothing. The delete button is enabled only when IsRecUser is true for the
    ''' selected record.
    ''' </summary>
    Private Sub DelUserRec()
        Call TransferCurSelectRecFromControls()
        Call TransferRecsFromControls()
        Dim rec As clsRecommendation = m_SelRec
        m_Recommendations.Del(rec)
        m_SelRec = Nothing
        Call TransferRecsToControls()
        Call TransferCurSelectRecToControls()
    End Sub

    Private Sub cmdAddRecUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddRecUser.Click
        Call AddUserRec()
    End Sub

    Private Sub cmdEditRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditRec.Click
        Call EditRec()
    End Sub

    Private Sub cmdDelRecUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelRecUser.Click
        Call DelUserRec()
    End Sub

    Private Sub m_flexMnuItemAddUserRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_flexMnuItemAddUserRec.Click
        Call AddUserRec()
    End Sub

    Private Sub m_flexMnuItemEditRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_flexMnuItemEditRec.Click
        Call EditRec()
    End Sub

    Private Sub m_flexMnuItemDelUserRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_flexMnuItemDelUserRec.Click
        Call DelUserRec()
    End Sub

    ''' <summary>
    ''' Add is always available; edit needs any selection; delete needs a selection for which
    ''' IsRecUser returns true.
    ''' </summary>
    Private Sub SetButtonsEnabledState(ByVal pRec As clsRecommendation)
        cmdAddRecUser.Enabled = True
        If pRec IsNot Nothing Then
            cmdEditRec.Enabled = True
            cmdDelRecUser.Enabled = pRec.IsRecUser()
        Else
            cmdEditRec.Enabled = False
            cmdDelRecUser.Enabled = False
        End If
    End Sub

#Region "Context menu"

    ''' <summary>
    ''' Shows the grid's context menu only when the point hits a cell. On the header row only Add is
    ''' enabled. On a data row Edit is enabled, and Delete is enabled only when the record's Code is
    ''' USER.
    ''' </summary>
    Private Sub BuildContextMenu(ByVal c As Control, ByVal pt As Point)
        Dim hti As HitTestInfo
        Dim iRow As Integer
        Dim iCol As Integer
        ' Hit testing uses grid client coordinates; the mouse handlers pass the event's X and Y
        ' directly.
        hti = flex.HitTest(pt.X, pt.Y)
        iRow = hti.Row
        iCol = hti.Column
        If iRow >= 0 And iRow < flex.Rows.Count And iCol >= 0 And iCol < flex.Cols.Count Then
            'show add user recommendation enabled
            m_flexMnuItemAddUserRec.Enabled = True
            m_flexMnuItemAddUserRec.Visible = True
            'by default except if row is user recommendation
            m_flexMnuItemEditRec.Enabled = False
            m_flexMnuItemEditRec.Visible = True
            m_flexMnuItemDelUserRec.Enabled = False
            m_flexMnuItemDelUserRec.Visible = True
            If iRow >= flex.Rows.Fixed Then
                If flex.Rows.Item(iRow).UserData IsNot Nothing Then
                    Dim rec As clsRecommendation = flex.Rows.Item(iRow).UserData
                    m_flexMnuItemEditRec.Enabled = True
                    m_flexMnuItemDelUserRec.Enabled = (rec.Code = eRecommendationCode.USER)
                    m_flexMnuItemDelUserRec.Visible = True
                End If
            End If
            m_ctxFlex.Show(flex, pt)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Runs the full save, read, select and rebuild sequence for a right click. A click on the
    ''' header, or outside the cells, leaves m_SelRec as Nothing.
    ''' </summary>
    Private Sub flex_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flex.MouseDown
        'a right click selects the row under the mouse
        Dim hti As HitTestInfo
        Dim iRow As Integer
        Dim iCol As Integer
        Dim curSel As CellRange
        Dim recSel As clsRecommendation
        If m_InTransferToControls.IsZero Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                hti = flex.HitTest(e.X, e.Y)
                iRow = hti.Row
                iCol = hti.Column
                'update the current value in the record
                Call TransferCurSelectRecFromControls()
                'update the filters in the dataset
                Call TransferRecsFromControls()
                ' Cleared before the hit test so that a miss outside the cells ends with no
                ' selection.
                m_SelRec = Nothing
                If iRow >= 0 And iRow < flex.Rows.Count And iCol >= 0 And iCol < flex.Cols.Count Then
                    curSel = New CellRange
                    curSel.c1 = 0
                    curSel.c2 = flex.Cols.Count - 1
                    curSel.r1 = iRow
                    curSel.r2 = iRow
                    ' Selection is set through code with scrolling enabled, before the rebuild
                    ' below reselects the same record by identity.
                    Call flex.Select(curSel, True)
                    recSel = Nothing
                    If iRow >= flex.Rows.Fixed Then
                        recSel = flex.Rows(iRow).UserData
                        'And update the selected record
                        If recSel IsNot Nothing Then
                            'changes the  "selected recommendatio"
                            RaiseEvent TransferSelRecToControls(recSel)
                        End If
                    End If
                    ' For a header row click, recSel stays Nothing, so the header is never treated
                    ' as a record.
                    m_SelRec = recSel
                End If
                'transfer all recommendaitons from to control
                'transfer the current record to controls
                Call TransferRecsToControls()
                Call TransferCurSelectRecToControls()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows grid selection changes made by the user. Selections made by
    ''' Fill_Grid_Recommendations arrive while the counter is up and are ignored.
    ''' </summary>
    Private Sub flex_SelChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles flex.SelChange
        'the grid selection changed: update the selected recommendation
        Dim recSel As clsRecommendation = Nothing
        Dim iRow As Integer
        Dim curSel As CellRange
        If m_InTransferToControls.IsZero Then
            'update the current value in the record
            Call TransferCurSelectRecFromControls()
            'update the filters in the dataset
            Call Me.TransferRecsFromControls()
            m_SelRec = Nothing
            curSel = flex.Selection
            If curSel.IsValid Then
                ' Only the first selected row counts, which matches the whole-row selection mode
                ' set in Fill_Grid_Recommendations.
                iRow = flex.Selection.r1
                If iRow >= flex.Rows.Fixed Then
                    recSel = flex.Rows(iRow).UserData
                    'And update the selected record
                    If recSel IsNot Nothing Then
                        'changes the  "selected recommendatio"
                        RaiseEvent TransferSelRecToControls(recSel)
                    End If
                End If
                m_SelRec = recSel
            End If
            'transfer all recommendaitons from to control
            'transfer the current record to controls
            Call TransferRecsToControls()
            Call TransferCurSelectRecToControls()

        End If

    End Sub

    ''' <summary>
    ''' Opens the context menu on right-button release inside the cells, after MouseDown has already
    ''' moved the selection to that row.
    ''' </summary>
    Private Sub flex_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flex.MouseUp
        Dim curClick As HitTestInfo
        If e.Button = Windows.Forms.MouseButtons.Right Then
            curClick = flex.HitTest(e.X, e.Y)
            If curClick.Row >= 0 And curClick.Row < flex.Rows.Count And curClick.Column >= 0 And curClick.Column < flex.Cols.Count Then
                Call BuildContextMenu(flex, New Point(e.X, e.Y))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Acts only on the option that becomes checked; the option that is unchecked at the same
    ''' moment also raises CheckedChanged, and skipping it avoids a second rebuild.
    ''' </summary>
    Private Sub optFilterAllNCM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFilterAllNCM.CheckedChanged
        If m_InTransferToControls.IsZero Then
            If optFilterAllNCM.Checked Then
                'update the current value in the record
                Call TransferCurSelectRecFromControls()
                'pudate the filters in the dataset from the GUI
                Call TransferRecsFromControls()
                'transfer all recommendaitons from to control
                Call TransferRecsToControls()
                'transfer the current record to controls
                Call TransferCurSelectRecToControls()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the other filter options, triggered only when AllUser becomes checked.
    ''' </summary>
    Private Sub optFilterAllUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFilterAllUser.CheckedChanged
        If m_InTransferToControls.IsZero Then
            If optFilterAllUser.Checked Then
                'update the current value in the record
                Call TransferCurSelectRecFromControls()
                'pudate the filters in the dataset from the GUI
                Call TransferRecsFromControls()
                'transfer all recommendaitons from to control
                Call TransferRecsToControls()
                'transfer the current record to controls
                Call TransferCurSelectRecToControls()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same sequence, triggered only when the All option becomes checked.
    ''' </summary>
    Private Sub optFilterAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFilterAll.CheckedChanged
        If m_InTransferToControls.IsZero Then
            If optFilterAll.Checked Then
                'update the current value in the record
                Call TransferCurSelectRecFromControls()
                'pudate the filters in the dataset from the GUI
                Call TransferRecsFromControls()
                'transfer all recommendaitons from to control
                Call TransferRecsToControls()
                'transfer the current record to controls
                Call TransferCurSelectRecToControls()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same sequence, triggered only when OnlyFromReport becomes checked.
    ''' </summary>
    Private Sub optFilterOnlyFromReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFilterOnlyFromReport.CheckedChanged
        If m_InTransferToControls.IsZero Then
            If optFilterOnlyFromReport.Checked Then
                'update the current value in the record
                Call TransferCurSelectRecFromControls()
                'pudate the filters in the dataset from the GUI
                Call TransferRecsFromControls()
                'transfer all recommendaitons from to control
                'auto filters (in dataset)
                Call TransferRecsToControls()
                'transfer the current record to controls
                Call TransferCurSelectRecToControls()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A new category is read and checked against the data, then the object type and name combos
    ''' are rebuilt to suit it.
    ''' </summary>
    Private Sub cmbFilterCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFilterCategory.SelectedIndexChanged
        If m_InTransferToControls.IsZero Then
            'update the current value in the record
            Call TransferCurSelectRecFromControls()
            'pudate the filters in the dataset from the GUI
            Call TransferRecsFromControls()
            'transfer all recommendaitons from to control
            Call TransferRecsToControls()
            'transfer the current record to controls
            Call TransferCurSelectRecToControls()
        End If
    End Sub

    ''' <summary>
    ''' Choosing HVAC or DHW here makes the name combo appear after the rebuild, while other types
    ''' hide it and clear the object ID.
    ''' </summary>
    Private Sub cmbFilterRefObjectType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFilterRefObjectType.SelectedIndexChanged
        If m_InTransferToControls.IsZero Then
            'update the current value in the record
            Call TransferCurSelectRecFromControls()
            'pudate the filters in the dataset from the GUI
            Call TransferRecsFromControls()
            'transfer all recommendaitons from to control
            Call TransferRecsToControls()
            'transfer the current record to controls
            Call TransferCurSelectRecToControls()
        End If
    End Sub

    ''' <summary>
    ''' A new object choice becomes m_FilterRefObjectUniqueID through the selected entry's UniqueID.
    ''' </summary>
    Private Sub cmbFilterRefObjectName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFilterRefObjectName.SelectedIndexChanged
        If m_InTransferToControls.IsZero Then
            'update the current value in the record
            Call TransferCurSelectRecFromControls()
            'pudate the filters in the dataset from the GUI
            Call TransferRecsFromControls()
            'transfer all recommendaitons from to control
            Call TransferRecsToControls()
            'transfer the current record to controls
            Call TransferCurSelectRecToControls()
        End If
    End Sub

    ''' <summary>
    ''' Resets every filter to its least restrictive value: All, no category, no object type, no
    ''' object.
    ''' </summary>
    Private Sub ClearAllFilters()
        m_Filter = eRecommendationFilter.All
        m_FilterCategory = eRecommendationCategory.UNDEFINED_FILTER
        m_FilterRefObjectType = eRecommendationRefObjectType.UNDEFINED_FILTER
        m_FilterRefObjectUniqueID = -1
    End Sub

    ''' <summary>
    ''' Same as ClearAllFilters but restricted to user recommendations; AddUserRec uses it after a
    ''' confirmed add.
    ''' </summary>
    Private Sub UserFilters()
        m_Filter = eRecommendationFilter.AllUser
        m_FilterCategory = eRecommendationCategory.UNDEFINED_FILTER
        m_FilterRefObjectType = eRecommendationRefObjectType.UNDEFINED_FILTER
        m_FilterRefObjectUniqueID = -1
    End Sub

    ''' <summary>
    ''' Reads the controls before clearing so the current grid selection is captured into m_SelRec;
    ''' ClearAllFilters then overrides the filters that were just read.
    ''' </summary>
    Private Sub cmdClearFilters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearFilters.Click
        If m_InTransferToControls.IsZero Then
            'update the current value in the record
            Call TransferCurSelectRecFromControls()
            'pudate the filters in the dataset from the GUI
            Call TransferRecsFromControls()
            Call ClearAllFilters()
            'transfer all recommendaitons from to control
            Call TransferRecsToControls()
            'transfer the current record to controls
            Call TransferCurSelectRecToControls()
        End If
    End Sub

End Class
