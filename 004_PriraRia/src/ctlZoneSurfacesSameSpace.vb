' Provides a Windows Forms editor for a zone's list of same-space surfaces. A C1FlexGrid lists
' every surface, and a detail panel edits the selected one. Control events save the panel into the
' selected surface object through TransferSurfaceSelectedToClass, then rebuild the panel and the
' grid from the objects. The shared counter m_InTransferToControls is raised during every
' programmatic control update, so the change events those updates fire are ignored. Init must run
' first, because it supplies the data object that every other method reads.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid


Public Class ctlZoneSurfacesSameSpace
    ''' <summary>
    ''' Counts how deeply control-filling code is nested. Each transfer calls Up before changing
    ''' controls and Down afterwards, and every handler acts only while IsZero holds. A transfer
    ''' called inside another transfer just increases the depth.
    ''' </summary>
    Private m_InTransferToControls As New clsCounter
    Private m_Initialized As Boolean = False     'Has everything been initialized yet ?
    ''' <summary>
    ''' The surface collection being edited, supplied by Init. Surfaces are added to and removed
    ''' from its SurfacesSameSpace list.
    ''' </summary>
    Private m_SameSpaceSurfaceData As clsZoneSameSpaceSurfaceData
    ''' <summary>
    ''' The surface shown in the detail panel, or Nothing. TransferSurfacesToControls resets it to
    ''' Nothing when no grid row carries it.
    ''' </summary>
    Private m_SelSurfaceSameSpace As clsSurfaceSameSpace = Nothing

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Resets the selection, fills the type combo with exactly two entries, Wall and
    ''' FloorOrCeiling, and preselects the first surface if there is one. m_Initialized is set
    ''' before the grid is built, because the grid adds surface rows only when it is True; without
    ''' that the selected surface would not be found and would be cleared.
    ''' </summary>
    Public Sub Init(ByVal pSameSpaceSurfaceData As clsZoneSameSpaceSurfaceData)
        m_SameSpaceSurfaceData = pSameSpaceSurfaceData
        m_SelSurfaceSameSpace = Nothing

        'Set the combo boxes
        cboSurfaceType.Items.Clear()
        cboSurfaceType.Items.Add(New clsSurfaceSameSpaceSurfaceTypeComboEntry(clsSurfaceSameSpace.eSameSurfaceType.Wall))
        cboSurfaceType.Items.Add(New clsSurfaceSameSpaceSurfaceTypeComboEntry(clsSurfaceSameSpace.eSameSurfaceType.FloorOrCeiling))

        'select the surface
        If m_SameSpaceSurfaceData.SurfacesSameSpace.Count > 0 Then
            m_SelSurfaceSameSpace = m_SameSpaceSurfaceData.SurfacesSameSpace(0)
            TransferSurfaceSelectedToControls(True)
        End If

        m_Initialized = True
        TransferSurfacesToControls()
    End Sub

    ''' <summary>
    ''' Selects the combo entry whose SurfaceType matches. If nothing matches, as for UNDEFINED,
    ''' which has no entry, SelectedItem becomes Nothing and the combo shows no selection.
    ''' </summary>
    Private Sub SurfaceTypeSelect(ByVal pSurfaceType As clsSurfaceSameSpace.eSameSurfaceType)
        Dim lSurfaceTypeEntry As clsSurfaceSameSpaceSurfaceTypeComboEntry
        Dim lSurfaceTypeEntrySel As clsSurfaceSameSpaceSurfaceTypeComboEntry = Nothing
        Dim i As Integer

        For i = 0 To cboSurfaceType.Items.Count - 1
            lSurfaceTypeEntry = cboSurfaceType.Items(i)
            If lSurfaceTypeEntry.SurfaceType = pSurfaceType Then
                lSurfaceTypeEntrySel = lSurfaceTypeEntry
                Exit For
            End If
        Next i
        cboSurfaceType.SelectedItem = lSurfaceTypeEntrySel
    End Sub


    ''' <summary>
    ''' Returns UNDEFINED when the combo has no selection, so a surface saved in that state gets
    ''' type UNDEFINED.
    ''' </summary>
    Private Function SurfaceTypeGetSelected() As clsSurfaceSameSpace.eSameSurfaceType
        Dim lSurfaceTypeEntrySel As clsSurfaceSameSpaceSurfaceTypeComboEntry = Nothing
        Dim lSurfaceTypeSBEM As clsSurfaceSameSpace.eSameSurfaceType
        '
        lSurfaceTypeSBEM = clsSurfaceSameSpace.eSameSurfaceType.UNDEFINED
        If cboSurfaceType.SelectedItem IsNot Nothing Then
            lSurfaceTypeEntrySel = cboSurfaceType.SelectedItem
            lSurfaceTypeSBEM = lSurfaceTypeEntrySel.SurfaceType
        End If
        SurfaceTypeGetSelected = lSurfaceTypeSBEM
        '
    End Function
    ''' <summary>
    ''' Fills and selects the orientation controls for the selected surface. The populate call
    ''' receives whether the pitch is zero and whether it is non-zero. An OrientationOption other
    ''' than the two handled leaves the radio buttons unchanged.
    ''' </summary>
    Private Sub TransferSurfaceSelectedOrientationToControls(ByVal pTransferTextboxNumericUpdown As Boolean)
        Dim lOrientationDegrees As Single
        Dim lOrientationSBEM As eOrientationSBEM = eOrientationSBEM.UNDEFINED

        '
        m_InTransferToControls.Up()
        If m_SelSurfaceSameSpace IsNot Nothing Then
            OrientationSBEMComboPopulate(cboOrientationSBEM, _
                m_SelSurfaceSameSpace.Pitch = 0.0!, _
                m_SelSurfaceSameSpace.Pitch <> 0.0!)
            Select Case m_SelSurfaceSameSpace.OrientationOption
                Case clsSurfaceSameSpace.eOrientationOption.Horizontal
                    optOrientationHorizontal.Checked = True
                    nudSurfaceOrientationDegrees.Enabled = False
                    '
                    OrientationSBEMComboSelect(cboOrientationSBEM, eOrientationSBEM.Horizontal)
                ' In degree mode the combo shows the orientation entry mapped from the stored
                ' degrees rather than a stored entry.
                Case clsSurfaceSameSpace.eOrientationOption.OrientationInDegress
                    optSurfaceOrientationInDegrees.Checked = True
                    nudSurfaceOrientationDegrees.Enabled = True

                    lOrientationSBEM = MapOrientationToOrientationSBEM(m_SelSurfaceSameSpace.OrientationDegrees)
                    OrientationSBEMComboSelect(cboOrientationSBEM, lOrientationSBEM)
            End Select
            ' Callers pass False when a numeric control raised the event, so the value being typed
            ' is not written back into that control.
            If pTransferTextboxNumericUpdown Then
                lOrientationDegrees = m_SelSurfaceSameSpace.OrientationDegrees
                nudSurfaceOrientationDegrees.Value = lOrientationDegrees
            End If
        End If
        m_InTransferToControls.Down()
    End Sub

    ''' <summary>
    ''' Shows the selected surface in the detail panel, or hides the panel and disables Delete when
    ''' nothing is selected. The counter is held up throughout, because every assignment below can
    ''' raise a change event.
    ''' </summary>
    Private Sub TransferSurfaceSelectedToControls(ByVal pTransferTextboxNumericUpdown As Boolean)
        Dim lConstructions As clsConstructions = Nothing
        Dim lConstruction As clsConstruction

        m_InTransferToControls.Up()
        If m_SelSurfaceSameSpace IsNot Nothing Then
            'Surface details panel
            pnlSurface.Visible = True
            btnSurfaceDelete.Enabled = True

            If pTransferTextboxNumericUpdown Then
                txtSurfaceName.Text = m_SelSurfaceSameSpace.Name
                nudSurfaceArea.Value = m_SelSurfaceSameSpace.AreaInMetres
                nudMultiplier.Value = m_SelSurfaceSameSpace.Multiplier
            End If

            'Orientation for this surface
            TransferSurfaceSelectedOrientationToControls(pTransferTextboxNumericUpdown)

            'Surface type
            SurfaceTypeSelect(m_SelSurfaceSameSpace.SurfaceType)

            'Constructions
            Select Case m_SelSurfaceSameSpace.SurfaceType
                Case clsSurfaceSameSpace.eSameSurfaceType.Wall
                    ' Only Wall and FloorOrCeiling choose a construction list; the loop below
                    ' is skipped without one.
                    lConstructions = basGlobalSettings.WallInternalConstructions

                    ' An UNDEFINED surface type selects no construction list and leaves these
                    ' perimeter controls as they were.
                    lblSurfaceWallPerimeterLength.Visible = True
                    nudSurfaceWallPerimeterLength.Visible = True
                Case clsSurfaceSameSpace.eSameSurfaceType.FloorOrCeiling
                    lConstructions = basGlobalSettings.FloorCeilingInternalConstructions

                    lblSurfaceWallPerimeterLength.Visible = False
                    nudSurfaceWallPerimeterLength.Visible = False
            End Select

            'Orientation allowed
            If m_SelSurfaceSameSpace.Pitch = 0.0! Then
                optOrientationHorizontal.Enabled = True
                optSurfaceOrientationInDegrees.Enabled = False
            Else
                optOrientationHorizontal.Enabled = False
                optSurfaceOrientationInDegrees.Enabled = True
            End If

            If pTransferTextboxNumericUpdown Then
                'Wall perimeter length
                nudSurfaceWallPerimeterLength.Value = m_SelSurfaceSameSpace.WallPerimeterLength

                'Pitch
                nudSurfacePitch.Value = m_SelSurfaceSameSpace.Pitch
            End If

            ' The construction combo is rebuilt from the list chosen for the current type, so a
            ' type change offers different names.
            cboConstruction.Items.Clear()
            If lConstructions IsNot Nothing Then
                For Each lConstruction In lConstructions.Constructions
                    cboConstruction.Items.Add(lConstruction.Name)
                Next
            End If

            ' An empty InternalConstructionName means use the list default, with the combo
            ' disabled. A stored name is selected explicitly and the combo stays editable.
            If m_SelSurfaceSameSpace.InternalConstructionName <> "" Then
                cboConstruction.SelectedItem = m_SelSurfaceSameSpace.InternalConstructionName
                chkSurfaceConstructionUseDefault.Checked = False
                cboConstruction.Enabled = True
            Else
                If cboConstruction.Items.Count > 0 Then
                    ' lConstructions cannot be Nothing here, because the combo has items only when
                    ' a list was found. For example, a ConstructionsDefault of 5 with 3
                    ' constructions is out of range and falls back to index 0.
                    If (lConstructions.ConstructionsDefault >= 0) And (lConstructions.ConstructionsDefault < lConstructions.Constructions.Count) Then
                        cboConstruction.SelectedIndex = lConstructions.ConstructionsDefault
                    Else
                        cboConstruction.SelectedIndex = 0
                    End If
                End If
                chkSurfaceConstructionUseDefault.Checked = True
                cboConstruction.Enabled = False
            End If
        Else
            pnlSurface.Visible = False
            btnSurfaceDelete.Enabled = False
        End If
        m_InTransferToControls.Down()
    End Sub

    ''' <summary>
    ''' Copies every panel control back into the selected surface, including the type read from the
    ''' combo. If neither orientation radio is checked, OrientationOption is left unchanged.
    ''' </summary>
    Private Sub TransferSurfaceSelectedToClass()
        If m_SelSurfaceSameSpace IsNot Nothing Then
            m_SelSurfaceSameSpace.Name = txtSurfaceName.Text
            m_SelSurfaceSameSpace.AreaInMetres = nudSurfaceArea.Value
            m_SelSurfaceSameSpace.Multiplier = nudMultiplier.Value
            If optOrientationHorizontal.Checked = True Then
                m_SelSurfaceSameSpace.OrientationOption = clsSurfaceSameSpace.eOrientationOption.Horizontal
            ElseIf optSurfaceOrientationInDegrees.Checked = True Then
                m_SelSurfaceSameSpace.OrientationOption = clsSurfaceSameSpace.eOrientationOption.OrientationInDegress
            End If
            m_SelSurfaceSameSpace.OrientationDegrees = nudSurfaceOrientationDegrees.Value

            m_SelSurfaceSameSpace.SurfaceType = SurfaceTypeGetSelected()

            m_SelSurfaceSameSpace.WallPerimeterLength = nudSurfaceWallPerimeterLength.Value
            m_SelSurfaceSameSpace.Pitch = nudSurfacePitch.Value

            ' The use-default checkbox stores an empty name, which
            ' TransferSurfaceSelectedToControls reads as use the default construction.
            If chkSurfaceConstructionUseDefault.Checked = True Then
                m_SelSurfaceSameSpace.InternalConstructionName = ""
            Else
                m_SelSurfaceSameSpace.InternalConstructionName = cboConstruction.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid: a fixed header row plus one row per surface, each row keeping its
    ''' surface object in UserData. It then reselects the row of m_SelSurfaceSameSpace and clears
    ''' that field if the row is missing. The scroll position is remembered and restored across the
    ''' rebuild.
    ''' </summary>
    Private Sub TransferSurfacesToControls()
        Dim lFlexStyle As CellStyle
        Dim lFlexStyleRight As CellStyle
        Dim lFlexRow As Row
        Dim lTopRow As Integer
        Dim lColsTemp() As String
        Dim i As Integer
        Dim lSurfaceSameSpace As clsSurfaceSameSpace
        Dim lColsString As String

        ' The split order gives the names of columns 0 to 6, and the loop below needs exactly as
        ' many parts as the 7 columns.
        lColsString = "Name|Type|Pitch|Multiplier|Area|Orientation|Perimeter length"

        m_InTransferToControls.Up()

        '##################################################################
        With flexSurfaces
            'Turn animation off
            lTopRow = .TopRow
            .Redraw = False
            .ScrollBars = ScrollBars.Vertical
            .ScrollOptions = ScrollFlags.DelayedScroll

            .Rows.Count = 0
            .Cols.Count = 7
            .Cols.Fixed = 0

            ' Splitting on the bar character yields the seven column keys that the cell
            ' assignments below index by name.
            lColsTemp = lColsString.Split(New Char() {"|"c})


            ' Set the name of column
            For i = 0 To .Cols.Count - 1
                .Cols(i).Name = lColsTemp(i)
            Next

            lFlexRow = .Rows.Add()
            lFlexRow("Name") = "Name"
            lFlexRow("Type") = "Type"
            lFlexRow("Pitch") = "Pitch (°)"
            lFlexRow("Multiplier") = "Multiplier"
            lFlexRow("Area") = "Area (m²)"
            lFlexRow("Orientation") = "Orientation"
            lFlexRow("Perimeter length") = "Perimeter length (m)"
            lFlexRow.UserData = Nothing
            .Rows.Fixed = 1

            lFlexStyle = .Styles.Add("lFlexStyleLeft")
            lFlexStyle.TextAlign = TextAlignEnum.LeftTop
            lFlexStyle.WordWrap = True
            lFlexStyleRight = .Styles.Add("lFlexStyleRight")
            lFlexStyleRight.TextAlign = TextAlignEnum.RightTop
            lFlexStyleRight.WordWrap = True

            'Sets the left and right styles for the components
            .Cols("Name").Style = lFlexStyle
            .Cols("Name").Width = 110
            .Cols("Type").Style = lFlexStyle
            .Cols("Type").Width = 84

            .Cols("Pitch").Style = lFlexStyleRight
            .Cols("Pitch").Width = 53
            .Cols("Multiplier").Style = lFlexStyleRight
            .Cols("Multiplier").Width = 53
            .Cols("Area").Style = lFlexStyleRight
            .Cols("Area").Width = 68
            .Cols("Orientation").Style = lFlexStyle
            .Cols("Orientation").Width = 70
            .Cols("Perimeter length").Style = lFlexStyleRight

            .ExtendLastCol = True

            ' Before Init completes, only the header row is built.
            If m_Initialized Then
                'Loop through the surfaces
                For i = 0 To m_SameSpaceSurfaceData.SurfacesSameSpace.Count - 1
                    lSurfaceSameSpace = m_SameSpaceSurfaceData.SurfacesSameSpace.Item(i)
                    lFlexRow = .Rows.Add()

                    lFlexRow("Name") = lSurfaceSameSpace.Name
                    lFlexRow("Type") = lSurfaceSameSpace.SurfaceType_As_String
                    ' Pitch is shown with two decimals and area and perimeter with three. For
                    ' example, a pitch of 30 shows as 30.00 and an area of 12.5 as 12.500.
                    lFlexRow("Pitch") = Format(lSurfaceSameSpace.Pitch, "0.00")
                    lFlexRow("Multiplier") = lSurfaceSameSpace.Multiplier
                    lFlexRow("Area") = Format(lSurfaceSameSpace.AreaInMetres, "0.000")
                    lFlexRow("Orientation") = lSurfaceSameSpace.Orientation_SBEM

                    ' Only walls have a perimeter length, so the other types show dashes in that
                    ' column.
                    Select Case lSurfaceSameSpace.SurfaceType
                        Case clsSurfaceSameSpace.eSameSurfaceType.UNDEFINED, clsSurfaceSameSpace.eSameSurfaceType.FloorOrCeiling
                            lFlexRow("Perimeter length") = "-----"
                        Case clsSurfaceSameSpace.eSameSurfaceType.Wall
                            lFlexRow("Perimeter length") = Format(lSurfaceSameSpace.WallPerimeterLength, "0.000")
                    End Select

                    ' HandleSurfaceSelectedChange and the selection search below map a row back to
                    ' its surface through UserData, by object reference.
                    lFlexRow.UserData = lSurfaceSameSpace
                Next
            End If
            .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
            .SelectionMode = SelectionModeEnum.Row
            .AllowEditing = False
            .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
            .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns
            .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            .AutoClipboard = False
            .AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.None
            .EditOptions = 0
            .ExtendLastCol = True
            .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
            .KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.None


            'Fix the top row
            If (lTopRow >= 0) And (lTopRow < .Rows.Count) Then
                .TopRow = lTopRow
            End If

            'Auto size all
            .AutoSizeRows(0, 0, .Rows.Count - 1, .Cols.Count - 1, 0, AutoSizeFlags.None)
        End With


        '##################################################################
        'Set the selected element for the highlight
        Dim lIdxFlexRow As Integer
        Dim lIdxFlexRowSel As Integer = -1
        Dim lCellRangeSel As CellRange
        With flexSurfaces
            If m_SelSurfaceSameSpace IsNot Nothing Then
                For lIdxFlexRow = .Rows.Fixed To .Rows.Count - 1
                    lFlexRow = .Rows(lIdxFlexRow)
                    ' The match uses Is, so two surfaces with equal values are still told apart.
                    If lFlexRow.UserData Is m_SelSurfaceSameSpace Then
                        lIdxFlexRowSel = lIdxFlexRow
                        Exit For
                    End If
                Next lIdxFlexRow
            End If

            'Width
            lCellRangeSel = New CellRange
            ' With no match, row 0, the header, is selected. The second argument to Select is True
            ' only when a surface row was found.
            lCellRangeSel.r1 = IIf(lIdxFlexRowSel <> -1, lIdxFlexRowSel, 0)
            lCellRangeSel.r2 = lCellRangeSel.r1
            lCellRangeSel.c1 = 0
            lCellRangeSel.c2 = .Cols.Count - 1

            ' The selection field is cleared when its row is missing, so panel code does not keep
            ' editing a surface that is no longer listed.
            If lIdxFlexRowSel = -1 Then
                m_SelSurfaceSameSpace = Nothing
            End If
            ' Selecting here raises SelChange, which HandleSurfaceSelectedChange ignores because
            ' the counter is still up.
            .Select(lCellRangeSel, lIdxFlexRowSel <> -1)

            'Redraw back on
            .Redraw = True

        End With

        m_InTransferToControls.Down()
    End Sub

    ''' <summary>
    ''' Saves the panel into the previously selected surface before the selection is replaced; in
    ''' the other order the old edits would be written into the new surface. A header row or an
    ''' invalid selection gives Nothing. The grid is rebuilt before the panel so that row text shows
    ''' the saved values.
    ''' </summary>
    Private Sub HandleSurfaceSelectedChange()
        Dim lSurfaceSameSpace As clsSurfaceSameSpace = Nothing
        Dim lIdxFlexRow As Integer

        If m_InTransferToControls.IsZero Then
            TransferSurfaceSelectedToClass()

            'Setup the new selected entries
            m_SelSurfaceSameSpace = Nothing
            With flexSurfaces
                If .Selection.IsValid Then
                    lIdxFlexRow = .Selection.r1
                    If (lIdxFlexRow >= .Rows.Fixed) And (lIdxFlexRow < .Rows.Count) Then
                        lSurfaceSameSpace = .Rows(lIdxFlexRow).UserData
                    End If
                End If
            End With
            m_SelSurfaceSameSpace = lSurfaceSameSpace
            TransferSurfacesToControls()
            TransferSurfaceSelectedToControls(True)
        End If
    End Sub

    ''' <summary>
    ''' Joins every character from 0 to 9 in order and drops all others. For example, "12a3" gives
    ''' "123", and a string with no digits gives "".
    ''' </summary>
    Private Shared Function GetNumberPartOfString(ByVal pString As String) As String
        Dim lNumberPart As String
        Dim i As Integer
        Dim lCurChar As String
        '
        lNumberPart = ""
        lCurChar = ""
        For i = 0 To pString.Length - 1
            lCurChar = pString.Substring(i, 1)
            If (lCurChar >= "0") And (lCurChar <= "9") Then
                lNumberPart = lNumberPart & lCurChar
            End If
        Next
        GetNumberPartOfString = lNumberPart
    End Function

    ''' <summary>
    ''' Saves the current panel, creates a surface, and names it one above the highest number found
    ''' among names starting with SURFACE and a space, compared case-insensitively. For example,
    ''' Surface 3 and surface 7b give 3 and 7, so the new name is Surface 8. The new surface is
    ''' added only after the scan, so it is not counted.
    ''' </summary>
    Private Sub AddSurface()
        Dim lSurfaceCurrent As clsSurfaceSameSpace
        Dim lSurfaceCurrentCount As Integer
        Dim lSurfaceNameCountMax As Long
        Dim lSurfaceNameCurrentCount As Integer
        Dim lSurfaceNameCurrent As String
        Dim lSurfaceNameCurrentNo As Integer

        lSurfaceNameCurrentCount = 0
        lSurfaceNameCountMax = 0
        lSurfaceNameCurrent = ""
        lSurfaceNameCurrentNo = 0

        'Save the current details to the class
        TransferSurfaceSelectedToClass()

        'Create new surface
        m_SelSurfaceSameSpace = New clsSurfaceSameSpace

        'Looping through the number of surfaces to find the current count of surfaces
        For lSurfaceCurrentCount = 0 To m_SameSpaceSurfaceData.SurfacesSameSpace.Count - 1
            lSurfaceCurrent = CType(m_SameSpaceSurfaceData.SurfacesSameSpace.Item(lSurfaceCurrentCount), clsSurfaceSameSpace)
            If lSurfaceCurrent.Name.ToUpper.StartsWith("SURFACE ") Then
                lSurfaceNameCurrentCount = lSurfaceNameCurrentCount + 1
                ' The text after the prefix is trimmed, and all its digits are joined wherever
                ' they occur. For example, 1x2 counts as 12.
                lSurfaceNameCurrent = lSurfaceCurrent.Name.Substring("SURFACE ".Length).Trim
                Dim lNumberPart As String
                lNumberPart = GetNumberPartOfString(lSurfaceNameCurrent)
                If lNumberPart <> "" Then
                    ' A digit string too long for Long, or a value too big for the Integer
                    ' variable, throws. Both fall back to the running count of matching names.
                    Try
                        lSurfaceNameCurrentNo = Long.Parse(lNumberPart)
                    Catch ex As Exception
                        'Just in case
                        lSurfaceNameCurrentNo = lSurfaceNameCurrentCount
                    End Try
                Else
                    ' A matching name with no digits counts as its position among matching names.
                    ' For example, Surface A as the first match counts as 1.
                    lSurfaceNameCurrentNo = lSurfaceNameCurrentCount
                End If
                If lSurfaceNameCurrentNo > lSurfaceNameCountMax Then
                    lSurfaceNameCountMax = lSurfaceNameCurrentNo
                End If
            End If
        Next

        lSurfaceNameCountMax = lSurfaceNameCountMax + 1
        'Add the surface with a unique name

        m_SelSurfaceSameSpace.Name = "Surface " & CType(lSurfaceNameCountMax, String).Trim
        ' The new surface stays selected. The panel is filled first, then the grid rebuild finds
        ' its row through UserData and highlights it.
        m_SameSpaceSurfaceData.SurfacesSameSpace.Add(m_SelSurfaceSameSpace)

        'Update the data in the panel
        TransferSurfaceSelectedToControls(True)
        TransferSurfacesToControls()
    End Sub

    ''' <summary>
    ''' Removes the selected surface and calls its CleanUp without saving the panel first. Both
    ''' refreshes then run with no selection, which hides the panel and disables Delete.
    ''' </summary>
    Private Sub DeleteSurface()
        If m_SelSurfaceSameSpace IsNot Nothing Then
            m_SameSpaceSurfaceData.SurfacesSameSpace.Remove(m_SelSurfaceSameSpace)
            m_SelSurfaceSameSpace.CleanUp()
            m_SelSurfaceSameSpace = Nothing

            'Update the data in the panel
            TransferSurfacesToControls()
            TransferSurfaceSelectedToControls(True)
        End If
    End Sub

    ''' <summary>
    ''' Runs the common save-then-redraw cycle: class, then panel, then grid. The grid comes last so
    ''' a renamed surface or a new value shows in its row.
    ''' </summary>
    Private Sub HandleControlsChanged(ByVal pTransferTextboxNumericUpdown As Boolean)
        If m_InTransferToControls.IsZero Then
            TransferSurfaceSelectedToClass()
            TransferSurfaceSelectedToControls(pTransferTextboxNumericUpdown)
            TransferSurfacesToControls()
        End If
    End Sub


    ''' <summary>
    ''' When the type actually changes, the saved surface loses its explicit construction, because
    ''' the construction list differs per type. Its pitch and orientation option are reset to the
    ''' defaults for the new type.
    ''' </summary>
    Private Sub HandleComboSurfaceTypeChanged()
        Dim lSurfaceTypeSBEMPrev As clsSurfaceSameSpace.eSameSurfaceType
        Dim lSurfaceTypeSBEMCur As clsSurfaceSameSpace.eSameSurfaceType
        '
        If m_InTransferToControls.IsZero Then
            If m_SelSurfaceSameSpace IsNot Nothing Then
                lSurfaceTypeSBEMPrev = m_SelSurfaceSameSpace.SurfaceType
                lSurfaceTypeSBEMCur = SurfaceTypeGetSelected()
                ' The type is unchanged, for example when the same entry is chosen again, so the
                ' edits are only saved and redisplayed.
                If lSurfaceTypeSBEMPrev = lSurfaceTypeSBEMCur Then
                    TransferSurfaceSelectedToClass()
                    TransferSurfaceSelectedToControls(True)
                Else
                    TransferSurfaceSelectedToClass()
                    m_SelSurfaceSameSpace.InternalConstructionName = ""
                    m_SelSurfaceSameSpace.OrientationOption = clsSurfaceSameSpace.GetDefaultOrientationOptionForSurfaceType(lSurfaceTypeSBEMCur)
                    m_SelSurfaceSameSpace.Pitch = clsSurfaceSameSpace.GetPitchDefaultFromSameSpaceSurfaceType(lSurfaceTypeSBEMCur, m_SelSurfaceSameSpace.OrientationOption)

                    ' The option is derived again from the default pitch, so the
                    ' pitch-zero-means-Horizontal rule used for the radio buttons always holds,
                    ' whatever the default option was.
                    If m_SelSurfaceSameSpace.Pitch = 0.0 Then
                        m_SelSurfaceSameSpace.OrientationOption = clsSurfaceSameSpace.eOrientationOption.Horizontal
                    Else
                        m_SelSurfaceSameSpace.OrientationOption = clsSurfaceSameSpace.eOrientationOption.OrientationInDegress
                    End If

                    TransferSurfaceSelectedToControls(True)

                End If
                TransferSurfacesToControls()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Derives the surface type from the new pitch. When the type changes, the explicit
    ''' construction is cleared and the type is set, so the panel offers the construction list for
    ''' that type. The orientation option is then set from whether the pitch is zero.
    ''' </summary>
    Private Sub HandlePitchChanged()
        Dim lSurfaceTypeSBEMPrev As clsSurfaceSameSpace.eSameSurfaceType
        Dim lSurfaceTypeSBEMCur As clsSurfaceSameSpace.eSameSurfaceType
        Dim lPitch As Single
        '
        If m_InTransferToControls.IsZero Then
            If m_SelSurfaceSameSpace IsNot Nothing Then
                ' The previous type is read before saving, because the save rewrites SurfaceType
                ' from the combo.
                lSurfaceTypeSBEMPrev = m_SelSurfaceSameSpace.SurfaceType
                TransferSurfaceSelectedToClass()
                lPitch = m_SelSurfaceSameSpace.Pitch
                lSurfaceTypeSBEMCur = CType(clsSurfaceSameSpace.GetSameSpaceSurfaceTypeFromPitch(lPitch), clsSurfaceSameSpace.eSameSurfaceType)
                ' When the type is unchanged, only the orientation option below is updated.
                If lSurfaceTypeSBEMPrev = lSurfaceTypeSBEMCur Then
                Else
                    m_SelSurfaceSameSpace.InternalConstructionName = ""
                    m_SelSurfaceSameSpace.SurfaceType = lSurfaceTypeSBEMCur

                End If


                If m_SelSurfaceSameSpace.Pitch = 0.0 Then
                    m_SelSurfaceSameSpace.OrientationOption = clsSurfaceSameSpace.eOrientationOption.Horizontal
                Else
                    m_SelSurfaceSameSpace.OrientationOption = clsSurfaceSameSpace.eOrientationOption.OrientationInDegress
                End If

                ' False leaves the pitch control alone, so the value being typed is not
                ' overwritten while the other controls refresh.
                TransferSurfaceSelectedToControls(False)

                TransferSurfacesToControls()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the orientation combo entry to the selected surface. The entry is read before the
    ''' save, and the save leaves the combo untouched. UNDEFINED keeps what the save stored,
    ''' Horizontal sets only the option, and any other entry also converts to degrees.
    ''' </summary>
    Private Sub HandleOrientationUseCombo()
        Dim lOrientationSBEMCur As eOrientationSBEM
        Dim lOrientationSBEMSelected As eOrientationSBEM
        Dim lOrientationDegrees As Single

        If m_InTransferToControls.IsZero Then
            If m_SelSurfaceSameSpace IsNot Nothing Then
                'Get the selected combo box SBEM entry
                lOrientationSBEMCur = OrientationSBEMComboGetSelected(cboOrientationSBEM)

                TransferSurfaceSelectedToClass()

                lOrientationSBEMSelected = lOrientationSBEMCur
                Select Case lOrientationSBEMSelected
                    Case eOrientationSBEM.UNDEFINED
                        'Do nothing
                    Case eOrientationSBEM.Horizontal
                        m_SelSurfaceSameSpace.OrientationOption = clsSurfaceSameSpace.eOrientationOption.Horizontal
                    Case Else
                        m_SelSurfaceSameSpace.OrientationOption = clsSurfaceSameSpace.eOrientationOption.OrientationInDegress
                        lOrientationDegrees = MapOrientationSBEMToDegrees(lOrientationSBEMSelected)
                        m_SelSurfaceSameSpace.OrientationDegrees = lOrientationDegrees

                End Select
                ' True is passed here so the degrees control shows the value mapped from the combo
                ' entry.
                TransferSurfaceSelectedToControls(True)
                TransferSurfacesToControls()
                '
            End If
            '
        End If
        '
    End Sub

    '
    Private Sub btnSurfaceAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSurfaceAdd.Click
        ' Adding also saves the current panel first, inside AddSurface.
        AddSurface()
    End Sub

    Private Sub btnSurfaceDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSurfaceDelete.Click
        DeleteSurface()
    End Sub

    ''' <summary>
    ''' Text and selection controls pass True, while the numeric controls below pass False to keep
    ''' their typed value in place.
    ''' </summary>
    Private Sub txtSurfaceName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSurfaceName.TextChanged
        HandleControlsChanged(True)
    End Sub

    Private Sub nudSurfaceArea_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudSurfaceArea.ValueChanged
        HandleControlsChanged(False)
    End Sub

    Private Sub nudMultiplier_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMultiplier.ValueChanged
        HandleControlsChanged(False)
    End Sub

    Private Sub optOrientationHorizontal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optOrientationHorizontal.CheckedChanged
        HandleControlsChanged(True)
    End Sub

    Private Sub optSurfaceOrientationInDegrees_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSurfaceOrientationInDegrees.CheckedChanged
        HandleControlsChanged(True)
    End Sub
    ''' <summary>
    ''' Handles the degrees control; False keeps the typed degrees while the combo is remapped from
    ''' them.
    ''' </summary>
    Private Sub nudSurfaceOrientation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudSurfaceOrientationDegrees.ValueChanged
        HandleControlsChanged(False)
    End Sub

    ''' <summary>
    ''' The orientation combo is applied only through this button, not on its own selection change.
    ''' </summary>
    Private Sub btnSurfaceOrientationUseCombo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSurfaceOrientationUseCombo.Click
        HandleOrientationUseCombo()
    End Sub

    ''' <summary>
    ''' Programmatic selections made by SurfaceTypeSelect are ignored through the counter, so only
    ''' choices by the user reach this handler.
    ''' </summary>
    Private Sub cboSurfaceType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSurfaceType.SelectedIndexChanged
        HandleComboSurfaceTypeChanged()
    End Sub

    Private Sub nudSurfacePitch_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudSurfacePitch.ValueChanged
        HandlePitchChanged()
    End Sub
    Private Sub cboConstruction_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboConstruction.SelectedIndexChanged
        HandleControlsChanged(True)
    End Sub

    ''' <summary>
    ''' Toggling the checkbox saves an empty or explicit construction name, and the redraw then
    ''' enables or disables the combo to match.
    ''' </summary>
    Private Sub chkSurfaceConstructionUseDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSurfaceConstructionUseDefault.CheckedChanged
        HandleControlsChanged(True)
    End Sub

    Private Sub nudSurfaceWallPerimeterLength_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudSurfaceWallPerimeterLength.ValueChanged
        HandleControlsChanged(False)
    End Sub

    ''' <summary>
    ''' The grid rebuild raises this event too, and HandleSurfaceSelectedChange ignores it then
    ''' because the counter is not zero.
    ''' </summary>
    Private Sub flexSurfaces_SelChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexSurfaces.SelChange
        HandleSurfaceSelectedChange()
    End Sub

End Class
