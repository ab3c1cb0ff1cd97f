Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
''' <summary>
''' Edits m_TSC in place. The result is reported through Tag ("OK" or "Cancel") and the form is
''' hidden, not closed.
''' </summary>
Public Class frmTSC

    Private m_TSC As clsTSC
    Private m_TSCs As clsTSCs

    ''' <summary>
    ''' Captured in Initialise and never updated here. Both grids and the rename in OK depend on it
    ''' being the name the model currently uses.
    ''' </summary>
    Private m_OriginalName As String

    ''' <summary>
    ''' Non-zero while PopulateSettingsFromClass runs. Event handlers that check IsZero do nothing
    ''' during that time. Every Up must be matched by a Down, or those handlers stay silent for the
    ''' life of the form.
    ''' </summary>
    Private m_InPopulateSettingsFromClass As New clsCounter

    ''' <summary>
    ''' Must be called before the form is shown. Calling it again on the same instance reloads
    ''' everything.
    ''' </summary>
    Public Sub Initialise(ByVal cTSC As clsTSC, ByVal cTSCs As clsTSCs)
        'store a reference to the class we are dealing with
        m_TSC = cTSC
        m_TSCs = cTSCs

        'populate the controls on the form
        m_OriginalName = cTSC.Name
        PopulateSettingsFromClass()
    End Sub

    Private Sub UpdateControls()
        ' SFP inputs apply only with an independent fan. Within the group, the default label and
        ' the manual value are enabled by whichever radio button is checked.
        grpSFP_TU.Enabled = chkIndependentFan.Checked
        optSupply_SFP_EnterManually.Enabled = chkIndependentFan.Checked
        optSupply_SFP_UseDefault.Enabled = chkIndependentFan.Checked
        lblSupply_SFP_Default.Enabled = chkIndependentFan.Checked And optSupply_SFP_UseDefault.Checked
        lblSupply_SFP_TU_Default_Unit.Enabled = chkIndependentFan.Checked And optSupply_SFP_UseDefault.Checked
        nudSupply_SFP.Enabled = chkIndependentFan.Checked And optSupply_SFP_EnterManually.Checked
        lblSupply_SFP_TU_Unit.Enabled = chkIndependentFan.Checked And optSupply_SFP_EnterManually.Checked
        'end active controls

        'design volume flow rate
        lblDesignAirFlowRate_Default.Enabled = optDesignAirFlowRate_UseDefault.Checked
        lblDesignAirFlowRate_Default_Unit.Enabled = optDesignAirFlowRate_UseDefault.Checked
        nudDesignAirFlowRate.Enabled = optDesignAirFlowRate_EnterManually.Checked
        lblDesignAirFlowRateUnit.Enabled = optDesignAirFlowRate_EnterManually.Checked
        'end active controls

        pnlTranspired.Left = 0
        ' Both panels are placed at the same spot, so only the visible one occupies the space.
        pnlNonTranspired.Left = 0
        pnlNonTranspired.Top = pnlTranspired.Top

        Dim isTranspired As Boolean
        ' Exact text match. Any other collector type, including an empty selection, shows the
        ' non-transpired panel.
        isTranspired = cboCollectorType.Text = "Transpired"
        pnlTranspired.Visible = isTranspired
        pnlNonTranspired.Visible = Not isTranspired
    End Sub

    ''' <summary>
    ''' Each combo must be filled before its Text is set, so that the text can match an item in the
    ''' DropDownList. cboType is set before the default air flow label is computed from it.
    ''' </summary>
    Private Sub PopulateSettingsFromClass()
        'there will be events generated so stop them
        m_InPopulateSettingsFromClass.Up()

        'remove any page other than the general page (in the event of a reload with the same instance of the form)
        tabCntrl.TabPages.Clear()
        tabCntrl.TabPages.Add(tabPageGeneral)
        tabCntrl.TabPages.Add(tabPageAssignedToZones)
        tabCntrl.TabPages.Add(tabPageAssignedToSurfaces)

        'general page
        '************
        'populate GROUP controls
        txtName.Text = m_TSC.Name

        basDatabase.PopulateTSCCollectorTypeCombo(cboCollectorType)
        cboCollectorType.Text = m_TSC.CollectorType

        nudCollectorHeight.Value = m_TSC.CollectorHeight
        nudAirTemperaturCoeff.Value = m_TSC.AirTemperaturCoeff
        nudAirFlowRateCoeff.Value = m_TSC.AirFlowRateCoeff

        basDatabase.PopulateTSCTypeCombo(cboType)
        cboType.Text = m_TSC.Type

        basDatabase.PopulateTSCOperation(cboOperation)
        cboOperation.Text = m_TSC.Operation

        basDatabase.PopulateTSCControlTypeCombo(cboControlType)
        cboControlType.Text = m_TSC.ControlType

        basDatabase.PopulateTSCAbsorptivityCombo(cboAbsorptivity)
        cboAbsorptivity.Text = m_TSC.Absorptivity
        nudShadingFactor.Value = m_TSC.ShadingFactor
        'end populate GROUP controls

        'SFP and design air flow rate
        chkIndependentFan.Checked = m_TSC.IndipendentFan
        ' Checking one radio button unchecks its partner in the same group box, so exactly one
        ' option ends up checked.
        If m_TSC.Supply_SFP_UseDefault Then
            optSupply_SFP_UseDefault.Checked = True
        Else
            optSupply_SFP_EnterManually.Checked = True
        End If
        ' The SFP default is a fixed 1.5, shown as "1.50".
        lblSupply_SFP_Default.Text = VB.Format(1.5F, "0.00")
        nudSupply_SFP.Value = m_TSC.Supply_SFP_UserInput
        'end SFP and design air flow rate

        'design air flow rate
        If m_TSC.DesignAirFlowRate_UseDefault Then
            optDesignAirFlowRate_UseDefault.Checked = True
        Else
            optDesignAirFlowRate_EnterManually.Checked = True
        End If
        ' Computed here directly because cboType_SelectedIndexChanged is suppressed while
        ' populating.
        lblDesignAirFlowRate_Default.Text = VB.Format(m_TSC.GetDefaultAirFlowRateDefaultValue(cboType.Text, m_TSCs), "0.00")
        nudDesignAirFlowRate.Value = m_TSC.DesignAirFlowRate_UserInput
        'end design air flow rate

        'control disabled groups
        '***********************
        UpdateControls()

        'assigned to zones page
        '***********************
        FillFlexZones()

        'assigned to surfaces page
        '**************************
        FillFlexSurfaces()

        'finished
        '********
        m_InPopulateSettingsFromClass.Down()
    End Sub

    ''' <summary>
    ''' Both checks run before any field is written, so a rejected entry leaves m_TSC untouched.
    ''' </summary>
    Private Function PopulateClassFromSettings() As Boolean
        If txtName.Text.Length = 0 Then
            ReportInformation("You must enter a name", Nothing)
            Return False
        End If

        If NameAlreadyExists(txtName.Text, m_TSCs.TSCs, m_TSC) Then
            ReportInformation("Name already exists. Please use a different one", Nothing)
            txtName.Focus()
            Return False
        End If

        m_TSC.Name = txtName.Text

        m_TSC.CollectorType = cboCollectorType.Text
        m_TSC.CollectorHeight = nudCollectorHeight.Value
        m_TSC.AirTemperaturCoeff = nudAirTemperaturCoeff.Value
        m_TSC.AirFlowRateCoeff = nudAirFlowRateCoeff.Value

        m_TSC.Type = cboType.Text
        m_TSC.Operation = cboOperation.Text
        m_TSC.ControlType = cboControlType.Text
        m_TSC.Absorptivity = cboAbsorptivity.Text
        m_TSC.ShadingFactor = nudShadingFactor.Value

        m_TSC.IndipendentFan = chkIndependentFan.Checked
        ' The manual values are stored even when the default is chosen, so they come back if the
        ' user switches back to manual.
        m_TSC.Supply_SFP_UseDefault = optSupply_SFP_UseDefault.Checked
        m_TSC.Supply_SFP_UserInput = nudSupply_SFP.Value

        m_TSC.DesignAirFlowRate_UseDefault = optDesignAirFlowRate_UseDefault.Checked
        m_TSC.DesignAirFlowRate_UserInput = nudDesignAirFlowRate.Value

        Return True
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' On a validation failure the dialog stays open and Tag is left as it was.
            If Not PopulateClassFromSettings() Then Exit Sub

            ' Runs after m_TSC.Name holds the new name, with the old name passed in, so that
            ' references to the old name can be changed.
            Call RenameObjectReferences(m_OriginalName, m_TSC, basRenaming.eExternalInternal.NOT_DEFINED)

            'now reprocess all zones surface TSC assignment
            '***********************************************
            Dim da As clsLayer
            Dim zo As clsZone
            Dim l As Integer
            Dim z As Integer
            ' Layers is indexed from 1 and Zones from 0. Every zone redistributes, because any
            ' zone may use this collector.
            For l = 1 To Layers.Count
                da = Layers.Item(l)
                For z = 0 To da.Zones.Count - 1
                    zo = da.Zones.Item(z)
                    zo.DistributeTSCToPartsForAllSurfaces()
                Next z
            Next l
            'end loop for all zones within the layers collection

            'close form
            '**********
            Me.Tag = "OK"
            ' Hidden rather than closed, so the caller can read Tag and the same instance can be
            ' re-initialised.
            Me.Hide()
        Catch ex As Exception
            ' If this is reached after PopulateClassFromSettings, m_TSC keeps the values already
            ' written to it. Tag is not set to "OK" and the form stays open.
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            'close form
            '**********
            Me.Tag = "Cancel"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub optSupply_SFP_UseDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSupply_SFP_UseDefault.CheckedChanged
        UpdateControls()
    End Sub

    Private Sub optSupply_SFP_EnterManually_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSupply_SFP_EnterManually.CheckedChanged
        UpdateControls()
    End Sub

    Private Sub optDesignAirFlowRate_UseDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDesignAirFlowRate_UseDefault.CheckedChanged
        UpdateControls()
    End Sub

    Private Sub optDesignAirFlowRate_EnterManually_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDesignAirFlowRate_EnterManually.CheckedChanged
        UpdateControls()
    End Sub

    Private Sub chkIndependentFan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIndependentFan.CheckedChanged
        UpdateControls()
    End Sub

    Private Sub FillFlexSurfaces()
        Dim headArr() As String

        Dim head As String
        head = "Layer|Zone|Surface|Area"

        Dim style As C1.Win.C1FlexGrid.CellStyle
        Dim styleRight As C1.Win.C1FlexGrid.CellStyle
        Dim row As C1.Win.C1FlexGrid.Row

        Dim totalArea As Single
        Dim i As Integer
        Dim j As Integer

        With flexSurfaces
            .Redraw = False
            .ScrollBars = ScrollBars.Vertical
            .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.DelayedScroll

            'prepare number of columns
            '*************************
            'set the rows count to 0 to be able to set the number of columns
            .Rows.Count = 0
            ' Must equal the number of tokens in head. The column names are the keys used by
            ' row("...") below.
            .Cols.Count = 4
            .Cols.Fixed = 0
            'end set number of columns

            'split the tokens into string array
            '***********************************
            headArr = head.Split("|")

            'name the columns
            '****************
            Dim c As Integer
            For c = 0 To .Cols.Count - 1
                .Cols.Item(c).Name = headArr(c)
            Next
            'end name the columns

            'prepare columns
            '****************
            'style
            style = .Styles.Add("lFlexStyleLeft")
            style.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop
            style.WordWrap = False

            'style
            styleRight = .Styles.Add("lFlexStyleRight")
            styleRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightTop
            styleRight.WordWrap = False

            'add the first row to hold the captions
            '**************************************
            row = .Rows.Add
            row("Layer") = "Layer"
            row("Zone") = "Zone"
            row("Surface") = "Surface"
            ' Only the caption says "Area (m²)". The column key stays "Area".
            row("Area") = "Area (m²)"

            'set row values
            '**************
            row.UserData = Nothing
            'end add the first row to hold the captions

            'make the first row fixed
            '************************
            .Rows.Fixed = 1

            'define each column as required width
            '************************************
            .Cols("Layer").Style = styleRight
            .Cols("Layer").Width = 45

            .Cols("Zone").Style = style
            .Cols("Zone").Width = 403

            .Cols("Surface").Style = style
            .Cols("Surface").Width = 150

            .Cols("Area").Style = styleRight
            .Cols("Area").Width = 60

            .ExtendLastCol = True
            'end define each column as required width
            'end prepare columns

            '***************************************
            'start FLEX surfaces with solar collector
            '***************************************
            Dim surfaceArea As Single
            Dim solarArea As Single

            Dim solarType As String
            Dim hasSolarCollector As Boolean

            Dim surfaceHasSolar As Boolean


            solarType = ""
            hasSolarCollector = False
            solarArea = 0
            totalArea = 0
            surfaceHasSolar = False

            'step through each type of solar collector
            '*****************************************
            Dim da As clsLayer
            Dim zo As clsZone
            Dim f As clsFace
            Dim s As clsSurface

            Dim d As Integer
            Dim z As Integer
            Dim [iS] As Integer

            For d = 1 To Layers.Count
                da = Layers.Item(d)
                For z = 0 To da.Zones.Count - 1
                    zo = da.Zones.Item(z)
                    If Not zo.IsZonePlaceholder Then
                        'step through all surfaces
                        'helper (clsFace) clsSurface
                        For [iS] = 0 To zo.Polyhedron.Faces.Count - 1
                            f = zo.Polyhedron.Faces.Item([iS])
                            s = zo.Surfaces.Item([iS])

                            surfaceArea = f.GetAreaInMetres(zo.Polyhedron)

                            surfaceHasSolar = False
                            solarArea = 0
                            solarType = ""
                            hasSolarCollector = False
                            ' Only wall faces can carry a collector in this listing.
                            If f.FaceType = eFaceType.Wall Then
                                ' With DoNotOverride the collector comes from s.TSCOnSurface, and
                                ' a surface without one is not listed. Otherwise s.TSCType is
                                ' used, and the surface always counts as having a collector.
                                If s.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride Then
                                    'only find the first one
                                    If Not s.TSCOnSurface Is Nothing Then
                                        solarArea = TSCOnSurfaceAreaForSurface(s, surfaceArea)
                                        solarType = s.TSCOnSurface.TSCType
                                        solarType = m_TSCs.GetOutputTSCName(solarType)
                                        hasSolarCollector = True
                                    End If
                                Else
                                    'collect data from TSCOnSurfaceArea
                                    solarArea = TSCOnSurfaceAreaForSurface(s, surfaceArea)
                                    solarType = s.TSCType
                                    solarType = m_TSCs.GetOutputTSCName(solarType)
                                    hasSolarCollector = True
                                End If
                                ' Surfaces are matched by comparing the collector's output name
                                ' with m_OriginalName, not the edited name. Until OK runs
                                ' RenameObjectReferences, the model still holds the old name. The
                                ' comparison is exact and case-sensitive.
                                surfaceHasSolar = hasSolarCollector And (m_OriginalName.Equals(solarType))

                                If surfaceHasSolar Then
                                    row = .Rows.Add
                                    row("Layer") = da.LayerNumber
                                    row("Zone") = zo.Name
                                    ' Str puts a leading space before positive numbers, hence
                                    ' Trim. Numbering is 1-based, so [iS] = 0 shows "Surface 1".
                                    row("Surface") = "Surface " & Trim(Str([iS] + 1))
                                    ' The displayed area is rounded to 2 decimals, but totalArea
                                    ' adds the unrounded Single. The total can therefore differ
                                    ' from the sum of the shown rows. For example, three rows of
                                    ' 1.004 each show 1.00, while the total shows 3.01.
                                    row("Area") = VB.Format(solarArea, "0.00")

                                    'set total areas
                                    totalArea += solarArea

                                    'set row values
                                    row.UserData = Nothing
                                End If
                            End If
                        Next [iS]
                        'end step through surfaces
                    End If
                Next z
            Next d
            'end step through each type of solar collector

            'style and size flex (cannot change the row heights because it uses uses raw pixels, fixed for form size)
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

            'AutoSizeRows: Sets the height of the specified rows to the minimum necessary to display their contents.
            .AutoSizeRows(0, 0, .Rows.Count - 1, .Cols.Count - 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)
            'end style and size flex

            .Redraw = True
        End With

        'total row
        '*********
        With flexSurfacesTotal
            .Redraw = False
            .ScrollBars = ScrollBars.Vertical
            .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.DelayedScroll

            ' Cleared on every fill, so a reload still shows a single total row.
            .Rows.Count = 0
            .Cols.Count = 4
            .Cols.Fixed = 0

            headArr = head.Split("|")

            For i = 0 To .Cols.Count - 1
                .Cols.Item(i).Name = headArr(i)
            Next

            style = .Styles.Add("lFlexStyleLeft")
            style.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop
            style.WordWrap = False
            style.Font = New Font(flexSurfaces.Font, FontStyle.Bold)
            style.BackColor = Color.LightGray

            styleRight = .Styles.Add("lFlexStyleRight")
            styleRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightTop
            styleRight.WordWrap = False
            styleRight.Font = New Font(flexSurfaces.Font, FontStyle.Bold)
            styleRight.BackColor = Color.LightGray

            .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
            .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
            .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
            .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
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

            'match the column widths of the surfaces flex
            For j = 0 To flexSurfaces.Cols.Count - 1
                .Cols(j).Width = flexSurfaces.Cols(j).Width
            Next

            .Cols("Layer").Style = style
            .Cols("Zone").Style = style
            .Cols("Surface").Style = style
            .Cols("Area").Style = styleRight

            ' With free merging, the three adjacent cells holding the identical text "Total Area"
            ' are drawn as one cell. The texts must stay identical for this to happen.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            row = .Rows.Add
            row("Layer") = "Total Area"
            row("Zone") = "Total Area"
            row("Surface") = "Total Area"
            row("Area") = VB.Format(totalArea, "0.00")
            row.AllowMerging = True

            ' Grey empty area, so the one-row strip looks uniform past the last column.
            .Styles.EmptyArea.BackColor = Color.LightGray
            .ExtendLastCol = True
            .Redraw = True
        End With
    End Sub

    Private Sub FillFlexZones()
        Dim headArr() As String
        Dim head As String
        head = "Layer|Zone|% of Supply"

        Dim style As C1.Win.C1FlexGrid.CellStyle
        Dim styleRight As C1.Win.C1FlexGrid.CellStyle
        Dim row As C1.Win.C1FlexGrid.Row

        With flexZones
            .Redraw = False
            .ScrollBars = ScrollBars.Vertical
            .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.DelayedScroll

            'prepare number of columns
            '*************************
            'set the rows count to 0 to be able to set the number of columns
            .Rows.Count = 0
            .Cols.Count = 3
            .Cols.Fixed = 0
            'end set number of columns

            'split the tokens into string array
            '***********************************
            headArr = head.Split("|")

            'name the columns
            '****************
            Dim c As Integer
            For c = 0 To .Cols.Count - 1
                .Cols.Item(c).Name = headArr(c)
            Next
            'end name the columns

            'prepare columns
            '****************
            'style
            style = .Styles.Add("lFlexStyleLeft")
            style.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop
            style.WordWrap = False

            'style
            styleRight = .Styles.Add("lFlexStyleRight")
            styleRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightTop
            styleRight.WordWrap = False

            'add the first row to hold the captions
            '**************************************
            row = .Rows.Add
            row("Layer") = "Layer"
            row("Zone") = "Zone"
            row("% of Supply") = "% of Supply"

            'set row values
            '**************
            row.UserData = Nothing
            'end add the first row to hold the captions

            'make the first row fixed
            '************************
            .Rows.Fixed = 1

            'define each column as required width
            '************************************
            .Cols("Layer").Style = styleRight
            .Cols("Layer").Width = 45

            .Cols("Zone").Style = style
            .Cols("Zone").Width = 553

            .Cols("% of Supply").Style = styleRight
            .Cols("% of Supply").Width = 60

            .ExtendLastCol = True
            'end define each column as required width
            'end prepare columns

            '*******************************************
            'start FLEX zones with solar collector
            '*******************************************
            Dim zoneHasSolar As Boolean

            zoneHasSolar = False

            'step through each type of solar collector
            '*****************************************
            Dim da As clsLayer
            Dim zo As clsZone
            Dim zoneTSC As clsZoneTSC

            Dim d As Integer
            Dim z As Integer
            Dim zt As Integer

            For d = 1 To Layers.Count
                da = Layers.Item(d)
                For z = 0 To da.Zones.Count - 1
                    zo = da.Zones.Item(z)
                    If Not zo.IsZonePlaceholder Then
                        'step through all sources
                        For zt = 0 To zo.ZoneTSCData.ZoneTSCs.Count - 1
                            zoneTSC = zo.ZoneTSCData.ZoneTSCs.Item(zt)
                            ' Zones are matched against m_OriginalName for the same reason as
                            ' surfaces: references are renamed only when OK is pressed. A zone
                            ' with several entries for this collector gets one row per entry.
                            zoneHasSolar = m_OriginalName.Equals(m_TSCs.GetOutputTSCName(zoneTSC.TSCType))

                            If zoneHasSolar Then
                                row = .Rows.Add
                                row("Layer") = da.LayerNumber
                                row("Zone") = zo.Name
                                ' For example, 33.333 is shown as "33.33".
                                row("% of Supply") = VB.Format(zoneTSC.ZonePercentage, "0.00")

                                'set row values
                                row.UserData = Nothing
                            End If
                        Next zt
                        'end step through sources
                    End If
                Next z
            Next d
            'end step through each type of solar collector

            'style and size flex (cannot change the row heights because it uses uses raw pixels fixed for form size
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

            'AutoSizeRows: Sets the height of the specified rows to the minimum necessary to display their contents.
            .AutoSizeRows(0, 0, .Rows.Count - 1, .Cols.Count - 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)
            'end style and size flex

            .Redraw = True

        End With
    End Sub

    ''' <summary>
    ''' Also fires during populate without a guard; it only switches the visible panel.
    ''' </summary>
    Private Sub cboCollectorType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCollectorType.SelectedIndexChanged
        UpdateControls()
    End Sub

    Private Sub cboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged
        Try
            ' Skipped while populating, because PopulateSettingsFromClass sets the default label
            ' itself once cboType.Text is assigned.
            If m_InPopulateSettingsFromClass.IsZero Then
                'populate the combo boxes and controls
                Dim type As String
                Dim defaultValue As Single

                type = cboType.Text
                defaultValue = m_TSC.GetDefaultAirFlowRateDefaultValue(type, m_TSCs)

                lblDesignAirFlowRate_Default.Text = Format(m_TSC.GetDefaultAirFlowRateDefaultValue(type, m_TSCs), "0.00")
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

End Class
