' Edits a single construction record in a dialog. Its values come from a database library entry,
' from an inference by sector, date and construction type, or from manual entry. Initialise copies
' the object into the controls under a reentrancy counter, so the change handlers ignore those
' programmatic updates. Afterwards the handlers cascade the combo lists (category to library, and
' sector to date to type) and pull U-value, CM1 and CM2 from basDatabase. OK validates the input,
' writes it back, renames references and, for doors, redistributes openings in every zone. It then
' hides the form with Tag set to "OK"; Cancel hides it with Tag set to "Cancel".
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Friend Class frmConstruction
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The object being edited. It is only written to by PopulateClassFromSettings, so a cancelled
    ''' dialog leaves it unchanged.
    ''' </summary>
    Private m_Construction As clsConstruction
    ''' <summary>
    ''' Sibling constructions, used only for the duplicate-name check when OK is pressed.
    ''' </summary>
    Private m_Constructions As ArrayList
    ''' <summary>
    ''' Passed to the title builder and to RenameObjectReferences.
    ''' </summary>
    Private m_ExternalInternal As basRenaming.eExternalInternal
    ''' <summary>
    ''' The name captured before editing, so RenameObjectReferences can still find references made
    ''' under the old name after Name has been overwritten.
    ''' </summary>
    Private m_OriginalName As String
    ''' <summary>
    ''' Non-zero while PopulateSettingsFromClass runs; every change handler exits early until it
    ''' drops back to zero.
    ''' </summary>
    Private m_InPopulateSettingsFromClass As gGlobalCounterC

    ''' <summary>
    ''' Must be called before the form is shown, because every field and handler depends on the
    ''' state set here.
    ''' </summary>
    Public Sub Initialise(ByRef cConstruction As clsConstruction, _
                                     ByVal Constructions As ArrayList, _
                                     ByVal pExternalInternal As basRenaming.eExternalInternal)
        m_Construction = cConstruction
        m_OriginalName = m_Construction.Name
        m_ExternalInternal = pExternalInternal
        m_Constructions = Constructions

        cboCategory.ResetValidation()
        cboCategory.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        cboLibrary.ResetValidation()
        cboLibrary.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        cboSector.ResetValidation()
        cboSector.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        cboDate.ResetValidation()
        cboDate.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        cboConstructionType.ResetValidation()
        cboConstructionType.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False

        ' Created before PopulateSettingsFromClass, which calls Up on it immediately; the handlers
        ' also read IsZero on it.
        m_InPopulateSettingsFromClass = New gGlobalCounterC
        PopulateSettingsFromClass()
        SetFieldAvailablity()
        ' The title shows "Add" when the construction's Name is empty, and "Edit … for <name>"
        ' otherwise.
        SetFormTitle(cConstruction, m_Construction.ConstructionVariant, pExternalInternal)

        ' Show metal cladding?
        chkMetalCladding.Visible = m_Construction.UsesMetalCladding
    End Sub

    ''' <summary>
    ''' Fills each parent combo and sets its text before filling the child list, because the child
    ''' population reads the parent's Text. The raised counter stops the resulting
    ''' SelectedIndexChanged and CheckedChanged events from refilling lists or overwriting the
    ''' stored values with database values.
    ''' </summary>
    Private Sub PopulateSettingsFromClass()
        m_InPopulateSettingsFromClass.Up()
        SetDataEntryMode()

        ' Set metal cladding
        If m_Construction.UsesMetalCladding Then
            chkMetalCladding.Checked = m_Construction.MetalCladding
        End If

        txtName.Text = m_Construction.Name

        ' handle adjustment factors
        chkUvalueCorrected.Visible = (m_Construction.ConstructionVariant = clsConstruction.eConstructionVariant.FloorCeiling)
        chkUvalueCorrected.Checked = m_Construction.UValueCorrected

        ' Library settings
        basDatabase.PopulateCategoryComboBox(cboCategory, m_Construction.ConstructionVariant)
        cboCategory.Text = m_Construction.Category
        PopulateLibrary()
        cboLibrary.Text = m_Construction.Library

        ' Inferences procedure settings
        basDatabase.PopulateSectorComboBox(cboSector, m_Construction.ConstructionVariant)
        cboSector.Text = m_Construction.Sector
        PopulateConstructionTypeDate()
        cboDate.Text = m_Construction.ConstructionDate
        PopulateConstructionType()
        cboConstructionType.Text = m_Construction.ConstructionType

        ' Populate U-Value etc
        nudUValue.Value = CDec(m_Construction.UValue)
        nudCM1.Value = CDec(m_Construction.CM1)
        nudCM2.Value = CDec(m_Construction.CM2)

        SetFieldAvailablity()

        ' Must balance the Up above; the handlers are only re-enabled once the count returns to
        ' zero.
        m_InPopulateSettingsFromClass.Down()
    End Sub

    ''' <summary>
    ''' Any mode other than Library or Inference is shown as manual entry.
    ''' </summary>
    Private Sub SetDataEntryMode()
        If m_Construction.DataEntryMode = eConstructionOrGlassEntry.Library Then
            optLibrary.Checked = True
        ElseIf m_Construction.DataEntryMode = eConstructionOrGlassEntry.Inference Then
            optInference.Checked = True
        Else
            optEnterManually.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Inverse of SetDataEntryMode; when neither the library nor the inference option is checked,
    ''' the mode is Manually.
    ''' </summary>
    Private Sub GetDataEntryMode()
        If optLibrary.Checked Then
            m_Construction.DataEntryMode = eConstructionOrGlassEntry.Library
        ElseIf optInference.Checked Then
            m_Construction.DataEntryMode = eConstructionOrGlassEntry.Inference
        Else
            m_Construction.DataEntryMode = eConstructionOrGlassEntry.Manually
        End If
    End Sub

    ''' <summary>
    ''' With no category selected, the library list is left as it was.
    ''' </summary>
    Private Sub PopulateLibrary()
        If cboCategory.Text.Length > 0 Then
            basDatabase.PopulateLibraryComboBox(cboLibrary, m_Construction.ConstructionVariant, cboCategory.Text)
        End If
    End Sub

    ''' <summary>
    ''' Needs only a date; the sector text is passed as it stands, even if empty.
    ''' </summary>
    Private Sub PopulateConstructionType()
        If cboDate.Text.Length > 0 Then
            basDatabase.PopulateConstructionTypeComboBox(cboConstructionType, m_Construction.ConstructionVariant, cboSector.Text, cboDate.Text)
        End If
    End Sub

    ''' <summary>
    ''' With no sector selected, the date list is left untouched.
    ''' </summary>
    Private Sub PopulateConstructionTypeDate()
        If cboSector.Text.Length > 0 Then
            basDatabase.PopulateConstructionTypeDateComboBox(cboDate, m_Construction.ConstructionVariant, cboSector.Text)
        End If
    End Sub

    ''' <summary>
    ''' Returns False at the first failed check, focuses the offending control, and writes nothing
    ''' to m_Construction until every check passes. Manual mode needs only a unique, non-empty name.
    ''' </summary>
    Private Function PopulateClassFromSettings() As Boolean
        If txtName.Text.Length = 0 Then
            basDialogs.ReportInformation("You must enter a name")
            txtName.Focus()
            PopulateClassFromSettings = False
        ElseIf basGlobal.NameAlreadyExists(txtName.Text, m_Constructions, m_Construction) Then
            basDialogs.ReportInformation("Name already exists. Please use a different one")
            txtName.Focus()
            PopulateClassFromSettings = False
        Else
            ' Validate
            If optLibrary.Checked Then
                If cboCategory.Text = "" Then
                    basDialogs.ReportError("You must select a Category")
                    cboCategory.Focus()
                    PopulateClassFromSettings = False
                    Exit Function
                End If
                If cboLibrary.Text = "" Then
                    basDialogs.ReportError("You must select a Library")
                    cboLibrary.Focus()
                    PopulateClassFromSettings = False
                    Exit Function
                End If
            ElseIf optInference.Checked Then
                If cboSector.Text = "" Then
                    basDialogs.ReportError("You must select a Sector")
                    cboSector.Focus()
                    PopulateClassFromSettings = False
                    Exit Function
                End If
                If cboDate.Text = "" Then
                    basDialogs.ReportError("You must select a Date")
                    cboDate.Focus()
                    PopulateClassFromSettings = False
                    Exit Function
                End If
                If cboConstructionType.Text = "" Then
                    basDialogs.ReportError("You must select a Construction Type")
                    cboConstructionType.Focus()
                    PopulateClassFromSettings = False
                    Exit Function
                End If
            End If

            m_Construction.Name = txtName.Text

            GetDataEntryMode()
            ' Set metal cladding
            If m_Construction.UsesMetalCladding Then
                m_Construction.MetalCladding = chkMetalCladding.Checked
            End If

            ' Library fields are stored only in Library mode, and inference fields only in
            ' Inference mode. The other group keeps whatever values it held before.
            If m_Construction.DataEntryMode = eConstructionOrGlassEntry.Library Then
                m_Construction.Category = cboCategory.Text
                m_Construction.Library = cboLibrary.Text
            End If

            If m_Construction.DataEntryMode = eConstructionOrGlassEntry.Inference Then
                m_Construction.Sector = cboSector.Text
                m_Construction.ConstructionType = cboConstructionType.Text
                m_Construction.ConstructionDate = cboDate.Text
            End If

            ' The numbers are always saved from the spin boxes, which the library or inference
            ' handlers have already filled in those modes; Decimal is narrowed to Single here.
            m_Construction.UValue = CSng(nudUValue.Value)
            m_Construction.CM1 = CSng(nudCM1.Value)
            m_Construction.CM2 = CSng(nudCM2.Value)
            m_Construction.UValueCorrected = chkUvalueCorrected.Checked

            PopulateClassFromSettings = True
        End If
    End Function

    ''' <summary>
    ''' If validation fails the form stays open so the user can correct the input.
    ''' </summary>
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        Try
            If Not PopulateClassFromSettings() Then Exit Sub

            ' Runs after the new name has been written, so it receives both the old name and the
            ' renamed object.
            basRenaming.RenameObjectReferences(m_OriginalName, m_Construction, m_ExternalInternal)

            ' Only door edits trigger redistribution. Layers are walked from 1 to Count, while
            ' Zones are walked from 0 to Count-1.
            If m_Construction.ConstructionVariant = clsConstruction.eConstructionVariant.Door Then
                For iLayerIndex As Integer = 1 To basGlobalSettings.Layers.Count
                    Dim oLayer As clsLayer = basGlobalSettings.Layers(iLayerIndex)
                    For iZoneIndex As Integer = 0 To oLayer.Zones.Count - 1
                        Dim oZone As clsZone = oLayer.Zones(iZoneIndex)
                        oZone.DistributeOpeningsToPartsForAllSurfaces()
                        oZone.DistributeSurfaceExtraThermalBridgeSettingsToSurfacePartsForAllSurfaces()
                    Next iZoneIndex
                Next iLayerIndex
            End If

            ' Tag carries the dialog's result because the form is hidden rather than closed.
            Me.Tag = "OK"
            Me.Hide()
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Tag = "Cancel"
            Me.Hide()
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the sector refills the date list and empties the type list, since the valid types
    ''' depend on both sector and date.
    ''' </summary>
    Private Sub cboSector_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboSector.SelectedIndexChanged
        If Not m_InPopulateSettingsFromClass.IsZero Then Exit Sub
        Try
            PopulateConstructionTypeDate()
            cboConstructionType.Items.Clear()
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Only a type selection fetches inference values; the sector and date changes just refill the
    ''' lists.
    ''' </summary>
    Private Sub cboConstructionType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboConstructionType.SelectedIndexChanged
        If Not m_InPopulateSettingsFromClass.IsZero Then Exit Sub
        Try
            PopulateValueSettingsInference()
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' A new date refills the type list; values are fetched only once a type is chosen.
    ''' </summary>
    Private Sub cboDate_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboDate.SelectedIndexChanged
        If Not m_InPopulateSettingsFromClass.IsZero Then Exit Sub
        Try
            PopulateConstructionType()
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Exactly one option is expected to be checked; anything other than Library or Inference falls
    ''' through to manual entry.
    ''' </summary>
    Private Sub SetFieldAvailablity()
        If optLibrary.Checked Then
            SetLibrary()
        ElseIf optInference.Checked Then
            SetInference()
        Else
            SetEnterManually()
        End If
    End Sub

    ''' <summary>
    ''' In manual entry only metal cladding and the numeric boxes are editable; all the lookup
    ''' combos are locked.
    ''' </summary>
    Private Sub SetEnterManually()
        cboCategory.Enabled = False
        cboLibrary.Enabled = False
        cboSector.Enabled = False
        cboConstructionType.Enabled = False
        cboDate.Enabled = False
        chkMetalCladding.Enabled = True
        nudUValue.Enabled = True
        nudCM1.Enabled = True
        nudCM2.Enabled = True
    End Sub

    ''' <summary>
    ''' In library mode the numeric boxes and metal cladding are locked, because the values come
    ''' from the selected library entry.
    ''' </summary>
    Private Sub SetLibrary()
        cboCategory.Enabled = True
        cboLibrary.Enabled = True
        cboSector.Enabled = False
        cboConstructionType.Enabled = False
        cboDate.Enabled = False
        chkMetalCladding.Enabled = False
        nudUValue.Enabled = False
        nudCM1.Enabled = False
        nudCM2.Enabled = False
    End Sub

    ''' <summary>
    ''' In inference mode the numeric boxes are likewise locked, because the values come from the
    ''' database inference.
    ''' </summary>
    Private Sub SetInference()
        cboCategory.Enabled = False
        cboLibrary.Enabled = False
        cboSector.Enabled = True
        cboConstructionType.Enabled = True
        cboDate.Enabled = True
        chkMetalCladding.Enabled = False
        nudUValue.Enabled = False
        nudCM1.Enabled = False
        nudCM2.Enabled = False
    End Sub

    ''' <summary>
    ''' If sector, date or type is empty it exits without touching the boxes. The metal-cladding
    ''' state passed here is whatever was loaded or last set, because the checkbox is disabled in
    ''' this mode.
    ''' </summary>
    Private Sub PopulateValueSettingsInference()
        ' Get and populate values from the selected inference
        Dim fUValue As Single = 0
        Dim fCM1 As Single = 0
        Dim fCM2 As Single = 0
        If cboSector.Text = "" Then Exit Sub
        If cboDate.Text = "" Then Exit Sub
        If cboConstructionType.Text = "" Then Exit Sub
        basDatabase.GetConstructionValuesInference(m_Construction.ConstructionVariant, cboSector.Text, cboConstructionType.Text, cboDate.Text, fUValue, fCM1, fCM2, chkMetalCladding.Checked)
        nudUValue.Value = CDec(fUValue)
        nudCM1.Value = CDec(fCM1)
        nudCM2.Value = CDec(fCM2)
    End Sub

    ''' <summary>
    ''' If category or library is empty it exits with the current values unchanged; otherwise it
    ''' fills the three boxes from the chosen entry.
    ''' </summary>
    Private Sub PopulateValueSettingsLibrary()
        ' Get and populate values from the selected construction
        Dim fUValue As Single = 0
        Dim fCM1 As Single = 0
        Dim fCM2 As Single = 0
        If cboCategory.Text = "" Then Exit Sub
        If cboLibrary.Text = "" Then Exit Sub
        basDatabase.GetConstructionValuesLibrary(m_Construction.ConstructionVariant, cboCategory.Text, cboLibrary.Text, fUValue, fCM1, fCM2, chkMetalCladding.Checked)
        nudUValue.Value = CDec(fUValue)
        nudCM1.Value = CDec(fCM1)
        nudCM2.Value = CDec(fCM2)
    End Sub

    ''' <summary>
    ''' Door and Roof use fixed words, while FloorCeiling and Wall are prefixed with the
    ''' external/internal text. Any other variant gets "Wall" with no prefix. For example, an
    ''' unnamed door gives "Add Door Construction information".
    ''' </summary>
    Private Sub SetFormTitle(ByVal cConstruction As clsConstruction, _
                             ByVal ConstructionsVariant As clsConstruction.eConstructionVariant, _
                             ByVal pExternalInternal As basRenaming.eExternalInternal)
        Dim sTitle As String = ""

        If ConstructionsVariant = clsConstruction.eConstructionVariant.Door Then
            sTitle = "Door"
        ElseIf ConstructionsVariant = clsConstruction.eConstructionVariant.FloorCeiling Then
            sTitle = basTexts.GetTextExternalInternal(pExternalInternal) & " Floor/Ceiling"
        ElseIf ConstructionsVariant = clsConstruction.eConstructionVariant.Roof Then
            sTitle = "Roof"
        ElseIf ConstructionsVariant = clsConstruction.eConstructionVariant.Wall Then
            sTitle = basTexts.GetTextExternalInternal(pExternalInternal) & " Wall"
        Else
            sTitle = "Wall"
        End If

        If cConstruction.Name = "" Then
            Me.Text = "Add " & sTitle & " Construction information"
        Else
            Me.Text = "Edit " & sTitle & " Construction information for " & cConstruction.Name
        End If
    End Sub

    ''' <summary>
    ''' Shared by all three options. Switching options raises CheckedChanged on both the cleared and
    ''' the newly checked button, so this runs twice, each time reading the current state. Choosing
    ''' library or inference overwrites the numbers at once if those combos already hold complete
    ''' selections.
    ''' </summary>
    Private Sub OptionsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optLibrary.CheckedChanged, optInference.CheckedChanged, optEnterManually.CheckedChanged
        If Not m_InPopulateSettingsFromClass.IsZero Then Exit Sub
        Try
            SetFieldAvailablity()
            If optLibrary.Checked Then PopulateValueSettingsLibrary()
            If optInference.Checked Then PopulateValueSettingsInference()
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' A new category only refills the library list; the values change once a library entry is
    ''' picked.
    ''' </summary>
    Private Sub cboCategory_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboCategory.SelectedIndexChanged
        If Not m_InPopulateSettingsFromClass.IsZero Then Exit Sub
        Try
            PopulateLibrary()
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Picking a library entry immediately replaces the U-value and CM boxes with that entry's
    ''' values.
    ''' </summary>
    Private Sub cboLibrary_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboLibrary.SelectedIndexChanged
        If Not m_InPopulateSettingsFromClass.IsZero Then Exit Sub
        Try
            PopulateValueSettingsLibrary()
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' F1 opens help; any failure is reported in a message box rather than propagated.
    ''' </summary>
    Private Sub frmConstruction_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
                ShowConstructionHelp()
            End If
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' The help page is chosen by variant, and any unlisted variant falls back to the wall page.
    ''' </summary>
    Private Sub ShowConstructionHelp()
        If m_Construction.ConstructionVariant = clsConstruction.eConstructionVariant.Door Then
            basGlobal.ShowHelp(Me, "door_constructions.htm")
        ElseIf m_Construction.ConstructionVariant = clsConstruction.eConstructionVariant.FloorCeiling Then
            basGlobal.ShowHelp(Me, "floor_constructions.htm")
        ElseIf m_Construction.ConstructionVariant = clsConstruction.eConstructionVariant.Roof Then
            basGlobal.ShowHelp(Me, "roof_constructions.htm")
        ElseIf m_Construction.ConstructionVariant = clsConstruction.eConstructionVariant.Wall Then
            basGlobal.ShowHelp(Me, "wall_constructions.htm")
        Else
            basGlobal.ShowHelp(Me, "wall_constructions.htm")
        End If
    End Sub

    ''' <summary>
    ''' No setup happens on load; all of it is done in Initialise.
    ''' </summary>
    Private Sub frmConstruction_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
