' Shows a modal dialog with three grids built from the global layer and zone collections: a before
' list, an after list, and a square zone-by-zone matrix whose cells are marked "X" for merged
' pairs. Display fills the grids, shows the form modally and returns whether OK was pressed. The
' OK and Cancel handlers set the shared m_OK flag and hide the form. The check-and-repair button
' refills all three grids and writes its log to txtLog. Every grid routine walks layers from index
' 1 and the zones inside each layer from index 0.
Imports C1.Win.C1FlexGrid
Imports Microsoft.Win32
Friend Class frmMergeTest
    ''' <summary>
    ''' Set by Display and read later by the check-and-repair handler for the owner's selected tree
    ''' node, so Display must run before that handler.
    ''' </summary>
    Private m_Owner As frmMain
    Private m_OK As Boolean = False

    Function Display(ByRef pOwner As frmMain) As Boolean
        ' Reset on each call so an OK from an earlier showing does not carry over.
        m_OK = False
        m_Owner = pOwner
        FillGridZonesMerged(Me.flexBefore, False)
        FillGridZonesMerged(Me.flexAfter, True)
        FillZoneMergeGrid(Me.flex)
        ' Blocks until a button handler hides the form, because hiding a modal form ends
        ' ShowDialog.
        Me.ShowDialog(pOwner)
        If m_OK Then
        End If
        Display = m_OK
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_OK = True
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_OK = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch with four named columns and one fixed header row. Unless
    ''' pEmpty is set, it adds one row for each zone in each layer. For example, two layers with 3
    ''' and 2 zones give 6 rows, 1 of them fixed.
    ''' </summary>
    Private Sub FillGridZonesMerged(ByRef pFlex As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pEmpty As Boolean)
        Dim iLayer As Integer
        Dim lLayer As clsLayer
        Dim strCols() As String, strCol As String, strCols2 As String
        Dim i As Integer, iz As Integer
        Dim zone As clsZone
        Dim rowb As Row

        pFlex.Redraw = False
        pFlex.ScrollBars = ScrollBars.Vertical

        ' The name order must match the four columns, because the loop below indexes strCols by
        ' column number.
        strCols = "LAYER|ZONE|ZONE-MERGED-TYPE|MASTER-ZONE-NAME".Split("|")

        With pFlex
            .Cols.Count = 4

            ' Clearing the rows first keeps repeated fills from piling up.
            .Rows.Count = 0
            .Cols.Fixed = 0

            For i = 0 To .Cols.Count - 1
                .Cols(i).Name = strCols(i)
            Next i

            rowb = .Rows.Add()
            rowb.Item("LAYER") = "LAYER"
            rowb.Item("ZONE") = "ZONE"
            rowb.Item("ZONE-MERGED-TYPE") = "ZONE-MERGED-TYPE"
            rowb.Item("MASTER-ZONE-NAME") = "MASTER-ZONE-NAME"

            .Rows.Fixed = 1

            If Not pEmpty Then
                ' Layers are indexed from 1 and zones from 0.
                For iLayer = 1 To basGlobalSettings.Layers.Count
                    lLayer = basGlobalSettings.Layers(iLayer)
                    For iz = 0 To lLayer.Zones.Count - 1
                        zone = lLayer.Zones(iz)
                        rowb = .Rows.Add()



                        rowb.Item("LAYER") = lLayer.LayerNumber
                        rowb.Item("ZONE") = zone.Name
                        rowb.Item("ZONE-MERGED-TYPE") = zone.ZoneTypeAsString
                        rowb.Item("MASTER-ZONE-NAME") = zone.MasterZone
                        ' Keeps the zone object on its row so it can be found from a grid row.
                        rowb.UserData = zone
                    Next
                Next
            End If


            .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
            .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
            .AllowEditing = False
            .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
            .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
            .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            .AutoClipboard = False
            .AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.None
            .EditOptions = C1.Win.C1FlexGrid.EditFlags.None
            .ExtendLastCol = True
            .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
            .KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.None

            Dim cs As CellStyle = .Styles.Add("WordWrap")
            cs.WordWrap = True
            cs.TextAlign = 0
            ' Styling and sizing run only when data rows exist; when pEmpty is set or there are no
            ' zones, a range starting at row 1 would lie past the last row.
            If .Rows.Count > .Rows.Fixed Then
                Dim r As CellRange
                r = .GetCellRange(1, 0, .Rows.Count - 1, .Cols.Count - 1)
                r.Style = cs
                ' Sizes only columns 0 and 1 from the data rows; the rows are then sized across
                ' all columns.
                .AutoSizeCols(1, 0, .Rows.Count - 1, 1, 0, AutoSizeFlags.None)
                .AutoSizeRows(1, 0, .Rows.Count - 1, .Cols.Count - 1, 0, AutoSizeFlags.None)
            End If

            .Redraw = True

        End With
    End Sub

    Private Sub cmdZonesMergedCheckRepair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZonesMergedCheckRepair.Click
        Dim lTreeNodeP As TreeNode
        Dim stringBuilder As Text.StringBuilder, bRepairMade As Boolean
        Dim iAnswer As MsgBoxResult
        Dim bDoRepair As Boolean


        'dont care about the tree here
        lTreeNodeP = basTreeView.TreeView_GetProjectNode.Clone()
        Dim treenode As TreeNode
        treenode = m_Owner.tvBuilding.SelectedNode
        stringBuilder = New Text.StringBuilder()
        bRepairMade = False

        FillGridZonesMerged(Me.flexBefore, False)
        FillGridZonesMerged(Me.flexAfter, False)
        FillZoneMergeGrid(Me.flex)

        ' The repair and project-tree rebuild run only when bRepairMade is set.
        If bRepairMade Then
            basRepair.RepairFile_ClearAdjacencies_RebuildProjectTree(basGlobalSettings.Layers, lTreeNodeP, treenode, stringBuilder, False, True)
        End If

        txtLog.Text = stringBuilder.ToString

    End Sub

    ''' <summary>
    ''' Builds a square matrix with one row and one column per zone. The first pass gathers the zone
    ''' names into a bar-separated string headed by "empty" for the corner column, and keeps the
    ''' zones in an ArrayList in the same order. For example, zones A, B and C give "empty|A|B|C"
    ''' and 4 columns.
    ''' </summary>
    Private Sub FillZoneMergeGrid(ByRef pFlex As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim lLayer As clsLayer
        Dim strCols() As String, strColsAddition As String, strCol As String, strCols2 As String
        Dim z As Integer, i As Integer, j As Integer
        Dim zone As clsZone, zone2 As clsZone
        Dim row As Row
        Dim numZones As Integer = 0
        Dim zones As New ArrayList

        pFlex.Redraw = False
        pFlex.ScrollBars = ScrollBars.Vertical

        strColsAddition = "empty|"

        For i = 1 To basGlobalSettings.Layers.Count
            lLayer = basGlobalSettings.Layers(i)
            For j = 0 To lLayer.Zones.Count - 1
                zone = lLayer.Zones(j)
                numZones = numZones + 1
                strColsAddition = strColsAddition & zone.Name & "|"
                zones.Add(zone)
            Next
        Next

        ' When there are no zones, "empty|" becomes "empty", which leaves a single column.
        If strColsAddition.EndsWith("|") Then
            strColsAddition = strColsAddition.Substring(0, strColsAddition.Length - 1) ' remove the last bar
        End If

        With pFlex
            .Cols.Count = numZones + 1

            .Rows.Count = 0

            ' The split yields numZones + 1 names, one for each column.
            strCols = strColsAddition.Split("|")

            For i = 0 To .Cols.Count - 1
                .Cols(i).Name = strCols(i)

            Next i

            row = .Rows.Add
            For i = 0 To .Cols.Count - 1
                row.Item(i) = strCols(i)
            Next i

            ' The second pass must walk layers and zones in the same order as the first, so that
            ' row zones line up with column zones.
            For z = 1 To basGlobalSettings.Layers.Count
                lLayer = basGlobalSettings.Layers(z)
                For j = 0 To lLayer.Zones.Count - 1
                    zone = lLayer.Zones(j)
                    row = .Rows.Add

                    row.Item(0) = zone.Name

                    For i = 1 To .Cols.Count - 1
                        ' Column i holds zones(i - 1), because column 0 holds the row's zone name.
                        zone2 = zones.Item(i - 1)
                        ' Reference comparison leaves the diagonal cells blank.
                        If Not zone Is zone2 Then 'so nothing consigned to remember that the diagonals are the same zones
                            ' IIf evaluates both branches; the cell gets "X" when AreZonesMerged
                            ' returns True and "" otherwise.
                            row.Item(i) = IIf(AreZonesMerged(zone, zone2), "X", "")
                        End If
                    Next i

                Next
            Next

            .Cols.Fixed = 1
            .Rows.Fixed = 1

            .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
            .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
            .AllowEditing = False
            .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
            .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
            .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            .AutoClipboard = False
            .AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.None
            .EditOptions = C1.Win.C1FlexGrid.EditFlags.None
            .ExtendLastCol = False
            .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
            .KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.None

            Dim cs As CellStyle = .Styles.Add("WordWrap")
            cs.WordWrap = True
            cs.TextAlign = 0

            Dim r As CellRange
            r = .GetCellRange(1, 0, .Rows.Count - 1, .Cols.Count - 1)
            r.Style = cs

            ' Sizes every column, header row included.
            .AutoSizeCols(0, 0, .Rows.Count - 1, .Cols.Count - 1, 0, AutoSizeFlags.None)

            ' Both scrollbars are enabled once the grid is filled, since the matrix may be wider
            ' than the control.
            .ScrollBars = ScrollBars.Both
            .Redraw = True

        End With
    End Sub

    Private Sub btnButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnButton1.Click
        ' Rebuilds only the matrix grid, leaving the before and after lists unchanged.
        FillZoneMergeGrid(Me.flex)
    End Sub
End Class
