''' <summary>
''' A Windows Forms dialog that edits one glass type in one of three data-entry modes: a library
''' lookup (glazing, frame material, frame), an inference lookup (date, panes, coating, material),
''' or manual entry of the U-value and the two solar transmittances. Initialise stores the object
''' being edited and the list of existing glass types, loads every control from the object and sets
''' the title. After that, combo selections refill the dependent lists and look up the three
''' numbers. OK validates, writes the active mode's fields back, renames references and
''' redistributes openings across all layers and zones, then hides the form with Tag "OK". A counter
''' raised while loading keeps the event handlers from reacting to programmatic changes.
''' </summary>
Public Class frmGlassType
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' must come after InitializeComponent()
        Me.HelpProvider1.HelpNamespace = GetHelpNamespace()
        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region " Class Members "
    Private m_GlassType As clsGlassType '// Pointer to the class we are editing
    Private m_GlassTypes As ArrayList '// Collection of existing GlassTypes
    Private m_OriginalName As String '// Used when editing existing class.
    ''' <summary>
    ''' Load-in-progress counter: PopulateSettingsFromClass raises it with Up and lowers it with
    ''' Down, and every option and combo handler acts only while IsZero is true, so values assigned
    ''' during loading never trigger list refills or lookups.
    ''' </summary>
    Private m_InPopulateSettingsFromClass As gGlobalCounterC

#End Region

#Region " Public Routines "

    ''' <summary>
    ''' Must be called before the form is shown. The original name is kept so that btnOK_Click can
    ''' redirect references from the old name after a rename, and GlassTypes is the list checked for
    ''' duplicate names.
    ''' </summary>
    Public Sub Initialise(ByVal cGlassType As clsGlassType, ByVal GlassTypes As ArrayList)
        m_GlassType = cGlassType
        m_OriginalName = m_GlassType.Name
        m_GlassTypes = GlassTypes
        ' Each of the seven combo boxes gets the same validation reset and flag setting before any
        ' values are loaded into it.
        Me.cboGlazing.ResetValidation()
        Me.cboGlazing.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        Me.cboFrameMaterial.ResetValidation()
        Me.cboFrameMaterial.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        Me.cboFrame.ResetValidation()
        Me.cboFrame.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        Me.cboDate.ResetValidation()
        Me.cboDate.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        Me.cboPanes.ResetValidation()
        Me.cboPanes.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        Me.cboCoating.ResetValidation()
        Me.cboCoating.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        Me.cboMaterial.ResetValidation()
        Me.cboMaterial.ValidationHandleNotSetWarningSymbolClearedOnNewSelection = False
        ' A fresh counter is created on every call, so a form reused for another edit starts with
        ' the handlers enabled.
        m_InPopulateSettingsFromClass = New gGlobalCounterC
        PopulateSettingsFromClass()
        SetFormTitle(cGlassType)

    End Sub
#End Region

#Region " Private Routines "

    ''' <summary>
    ''' Copies the object into the controls. The order matters because each dependent list is filled
    ''' from its parent's text: for example, FrameMaterial "X" is put in cboFrameMaterial,
    ''' PopulateFrame then fills cboFrame for "X", and only then is Frame selected. The same chain
    ''' runs from date to panes, from date and panes to coating, and from date to material.
    ''' </summary>
    Private Sub PopulateSettingsFromClass()
        m_InPopulateSettingsFromClass.Up()
        ' The transmittance ranges are set to 0 to 1 here, before the stored values are assigned
        ' near the end of this routine.
        Me.nudTotSolarTrans.Minimum = 0
        Me.nudTotSolarTrans.Maximum = 1
        Me.nudTotSolarTrans.UseBlankForOptional = False
        Me.nudVisSolarTrans.Minimum = 0
        Me.nudVisSolarTrans.Maximum = 1
        Me.nudVisSolarTrans.UseBlankForOptional = False

        ' The radio buttons are set first so that SetFieldAvailablity later enables the right
        ' group; their CheckedChanged events are ignored while the counter is raised.
        SetDataEntryMode()
        Me.txtName.Text = m_GlassType.Name
        PopulateGlazingComboBox(Me.cboGlazing)
        Me.cboGlazing.Text = m_GlassType.Glazing
        PopulateFrameMaterialComboBox(Me.cboFrameMaterial)
        Me.cboFrameMaterial.Text = m_GlassType.FrameMaterial
        PopulateFrame()
        Me.cboFrame.Text = m_GlassType.Frame
        PopulateDateComboBox(Me.cboDate)
        Me.cboDate.Text = m_GlassType.GlazingDate
        PopulatePanes()
        Me.cboPanes.Text = m_GlassType.Panes
        PopulateCoating()
        Me.cboCoating.Text = m_GlassType.Coating
        PopulateMaterial()
        Me.cboMaterial.Text = m_GlassType.Material
        ' The stored numbers are loaded as they are, not looked up again, because the selection
        ' handlers that would recompute them are suppressed during loading.
        Me.nudUValue.Value = CDec(m_GlassType.UValue)
        Me.nudTotSolarTrans.Value = CDec(m_GlassType.TotSolarTrans)
        Me.nudVisSolarTrans.Value = CDec(m_GlassType.VisSolarTrans)
        SetFieldAvailablity()
        m_InPopulateSettingsFromClass.Down()

    End Sub

    ''' <summary>
    ''' Maps the stored mode to a radio button; any value other than Library or Inference selects
    ''' manual entry.
    ''' </summary>
    Private Sub SetDataEntryMode()
        If m_GlassType.DataEntryMode = eConstructionOrGlassEntry.Library Then
            Me.optLibrary.Checked = True
        ElseIf m_GlassType.DataEntryMode = eConstructionOrGlassEntry.Inference Then
            Me.optInference.Checked = True
        Else
            '// treat default as Manually. This should only apply on new constructions
            Me.optEnterManually.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Inverse of SetDataEntryMode: when neither Library nor Inference is checked, the mode becomes
    ''' Manually.
    ''' </summary>
    Private Sub GetDataEntryMode()

        If Me.optLibrary.Checked Then
            m_GlassType.DataEntryMode = eConstructionOrGlassEntry.Library
        ElseIf Me.optInference.Checked Then
            m_GlassType.DataEntryMode = eConstructionOrGlassEntry.Inference
        Else
            m_GlassType.DataEntryMode = eConstructionOrGlassEntry.Manually
        End If

    End Sub

    ''' <summary>
    ''' The frame list depends on the frame material; with no material text, cboFrame keeps its
    ''' current items.
    ''' </summary>
    Private Sub PopulateFrame()

        If Me.cboFrameMaterial.Text.Length > 0 Then
            PopulateFrameComboBox(Me.cboFrame, Me.cboFrameMaterial.Text)
        End If

    End Sub

    Private Sub PopulatePanes()
        '// A date should always be selected

        If Me.cboDate.Text.Length > 0 Then
            ' The panes list is keyed by the selected date; with no date it is left as it is.
            PopulatePanesComboBox(Me.cboPanes, Me.cboDate.Text)
        End If

    End Sub

    Private Sub PopulateCoating()
        '// Only populate if Panes selected
        If Me.cboPanes.Text.Length > 0 Then
            ' The coating list depends on both date and panes, but only the panes text is checked
            ' before filling it.
            PopulateCoatingComboBox(Me.cboCoating, Me.cboDate.Text, Me.cboPanes.Text)
        End If

    End Sub

    Private Sub PopulateMaterial()

        ' Unlike the other dependent lists, this one is refilled even when the date text is empty.
        PopulateMaterialComboBox(Me.cboMaterial, Me.cboDate.Text)

    End Sub

    '// return false if an error occurs or the user decides not to proceed.
    Private Function PopulateClassFromSettings() As Boolean
        '// Check that a Name has been entered.
        If Me.txtName.Text.Length = 0 Then
            ' Validation runs in a fixed order: name present, name unique, then the combos of the
            ' selected mode. The first failure reports, returns False and leaves m_GlassType
            ' unchanged, because nothing is written to it until every check has passed.
            ReportInformation("You must enter a name", Nothing)
            Return False
        End If
        '// Check that Name is unique; unless we are editing it
        If NameAlreadyExists(Me.txtName.Text, m_GlassTypes, m_GlassType) Then
            ReportInformation("Name already exists. Please use a different one", Nothing)
            Me.txtName.Focus()
            Return False
        End If
        '// Check library or inference settings selected
        If Me.optLibrary.Checked Then
            ' Only the library and inference modes have combo checks; manual entry needs nothing
            ' beyond a valid name.
            If Me.cboGlazing.Text = "" Then
                ReportError("You must select Glazing")
                Me.cboGlazing.Focus()
                Return False
            End If
            If Me.cboFrameMaterial.Text = "" Then
                ReportError("You must select a Frame Material")
                Me.cboFrameMaterial.Focus()
                Return False
            End If
            If Me.cboFrame.Text = "" Then
                ReportError("You must select a Frame")
                Me.cboFrame.Focus()
                Return False
            End If
        ElseIf Me.optInference.Checked Then
            If Me.cboDate.Text = "" Then
                ReportError("You must select a Date")
                Me.cboDate.Focus()
                Return False
            End If
            If Me.cboPanes.Text = "" Then
                ReportError("You must select type of Panes")
                Me.cboPanes.Focus()
                Return False
            End If
            If Me.cboCoating.Text = "" Then
                ReportError("You must select a Coating")
                Me.cboCoating.Focus()
                Return False
            End If
            If Me.cboMaterial.Text = "" Then
                ReportError("You must select a Material")
                Me.cboMaterial.Focus()
                Return False
            End If
        End If
        ' From here on the object is changed, and no later step returns False.
        m_GlassType.Name = Me.txtName.Text
        GetDataEntryMode()
        ' Only the active mode's lookup fields are written; fields belonging to the other mode
        ' keep their earlier values in the object.
        If m_GlassType.DataEntryMode = eConstructionOrGlassEntry.Library Then
            '// nothing to assign except glazing, frame material, and frame
            m_GlassType.Glazing = Me.cboGlazing.Text
            m_GlassType.FrameMaterial = Me.cboFrameMaterial.Text
            m_GlassType.Frame = Me.cboFrame.Text

        End If
        If m_GlassType.DataEntryMode = eConstructionOrGlassEntry.Inference Then
            '// nothing to assign except Date, Panes, Coating and Material
            m_GlassType.GlazingDate = Me.cboDate.Text
            m_GlassType.Panes = Me.cboPanes.Text
            m_GlassType.Coating = Me.cboCoating.Text
            m_GlassType.Material = Me.cboMaterial.Text
        End If
        '// Assign U-Values
        m_GlassType.UValue = CSng(Me.nudUValue.Value)
        ' The three numbers are stored in every mode. In library or inference mode they are the
        ' looked-up values shown in the disabled boxes.
        m_GlassType.TotSolarTrans = CSng(Me.nudTotSolarTrans.Value)
        m_GlassType.VisSolarTrans = CSng(Me.nudVisSolarTrans.Value)

        Return True

    End Function

    ''' <summary>
    ''' The OK sequence is: validate and copy to the object, update references to the old name, then
    ''' redistribute per zone. A failed validation returns with the form still open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim cLayer As clsLayer
        Dim iLayer As Integer
        Dim cZone As clsZone
        Dim iZone As Integer

        ' Any exception from renaming or redistribution is reported, and the form stays open with
        ' Tag unchanged, although the object may already have been updated.
        Try
            '// Populate Class from settings and handle any errors.
            If Not PopulateClassFromSettings() Then
                Exit Sub
            End If
            '// Since name can change we need to change any references to the existing name.
            Call RenameObjectReferences(m_OriginalName, m_GlassType, basRenaming.eExternalInternal.NOT_DEFINED)

            '// distribute openings to parts for every layer, zone and surface
            '// as user may have made changes.
            For iLayer = 1 To Layers.Count
                ' Layers is indexed from 1, and each layer's Zones from 0. Every zone of every
                ' layer is processed, not only those that use this glass type.
                cLayer = Layers(iLayer)
                For iZone = 0 To cLayer.Zones.Count - 1
                    cZone = cLayer.Zones(iZone)
                    '// Distribute openings
                    Call cZone.DistributeOpeningsToPartsForAllSurfaces()
                    '// Distribute surface extra thermal bridge settings
                    Call cZone.DistributeSurfaceExtraThermalBridgeSettingsToSurfacePartsForAllSurfaces()
                Next iZone
            Next iLayer

            ' Hiding rather than disposing keeps the form and its Tag readable by the caller once
            ' the dialog returns.
            Me.Tag = "OK"
            Me.Hide()
        Catch ex As Exception
            Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            ' Cancel copies nothing back, so m_GlassType keeps whatever values it had when
            ' Initialise was called.
            Me.Tag = "Cancel"
            Me.Hide()

        Catch ex As Exception
            Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the inputs of the checked mode and disables the rest. It runs after loading and on
    ''' every option change.
    ''' </summary>
    Private Sub SetFieldAvailablity()
        If Me.optLibrary.Checked Then
            Call SetLibrary()
        ElseIf Me.optInference.Checked Then
            Call SetInference()
        Else
            Call SetEnterManually()
        End If

    End Sub

    ''' <summary>
    ''' In manual mode only the three numbers are editable and every lookup combo is disabled.
    ''' </summary>
    Private Sub SetEnterManually()
        Me.cboGlazing.Enabled = False
        Me.cboFrameMaterial.Enabled = False
        Me.cboFrame.Enabled = False
        Me.cboDate.Enabled = False
        Me.cboPanes.Enabled = False
        Me.cboCoating.Enabled = False
        Me.cboMaterial.Enabled = False
        Me.nudUValue.Enabled = True
        Me.nudTotSolarTrans.Enabled = True
        Me.nudVisSolarTrans.Enabled = True
    End Sub

    ''' <summary>
    ''' In library mode only the glazing, frame material and frame combos are editable; the numbers
    ''' come from the lookup.
    ''' </summary>
    Private Sub SetLibrary()
        Me.cboGlazing.Enabled = True
        Me.cboFrameMaterial.Enabled = True
        Me.cboFrame.Enabled = True
        Me.cboDate.Enabled = False
        Me.cboPanes.Enabled = False
        Me.cboCoating.Enabled = False
        Me.cboMaterial.Enabled = False
        Me.nudUValue.Enabled = False
        Me.nudTotSolarTrans.Enabled = False
        Me.nudVisSolarTrans.Enabled = False
    End Sub

    ''' <summary>
    ''' In inference mode only the date, panes, coating and material combos are editable.
    ''' </summary>
    Private Sub SetInference()
        '// Glazing settings
        Me.cboGlazing.Enabled = False
        Me.cboFrameMaterial.Enabled = False
        Me.cboFrame.Enabled = False
        Me.cboDate.Enabled = True
        Me.cboPanes.Enabled = True
        Me.cboCoating.Enabled = True
        Me.cboMaterial.Enabled = True
        Me.nudUValue.Enabled = False
        Me.nudTotSolarTrans.Enabled = False
        Me.nudVisSolarTrans.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs the lookup only when all four inference selections are non-empty. The results overwrite
    ''' the numeric boxes, which replaces any values typed in manual mode.
    ''' </summary>
    Private Sub PopulateValueSettingsInference()
        '// Populate U-value, Total solar transmittance and visible solar transmittance if parameters are available

        If Me.cboCoating.Text <> "" _
                And Me.cboMaterial.Text <> "" _
                    And Me.cboDate.Text <> "" _
                        And Me.cboPanes.Text <> "" Then
            Dim fUValue As Single = 0.0
            Dim fTotSolarTrans As Single = 0.0
            Dim fVisibleSolarTrans As Single = 0.0

            GetGlazingValuesInference(Me.cboDate.Text, Me.cboPanes.Text, Me.cboCoating.Text, Me.cboMaterial.Text _
                                    , fUValue, fTotSolarTrans, fVisibleSolarTrans)
            Me.nudUValue.Value = CDec(fUValue)
            Me.nudTotSolarTrans.Value = CDec(fTotSolarTrans)
            Me.nudVisSolarTrans.Value = CDec(fVisibleSolarTrans)
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the inference version, but keyed by glazing, frame material and frame. It
    ''' needs all three to be non-empty.
    ''' </summary>
    Private Sub PopulateValueSettingsLibrary()
        '// Populate U-value, Total solar transmittance and visible solar transmittance if parameters are available

        If Me.cboGlazing.Text <> "" _
                And Me.cboFrame.Text <> "" _
                    And Me.cboFrameMaterial.Text <> "" Then
            Dim fUValue As Single = 0.0
            Dim fTotSolarTrans As Single = 0.0
            Dim fVisibleSolarTrans As Single = 0.0

            GetGlazingValuesLibrary(Me.cboGlazing.Text, Me.cboFrameMaterial.Text, Me.cboFrame.Text _
                                    , fUValue, fTotSolarTrans, fVisibleSolarTrans)
            Me.nudUValue.Value = CDec(fUValue)
            Me.nudTotSolarTrans.Value = CDec(fTotSolarTrans)
            Me.nudVisSolarTrans.Value = CDec(fVisibleSolarTrans)
        End If

    End Sub

    ''' <summary>
    ''' An empty name marks a new glass type, which gets the "Add" title; otherwise the current name
    ''' appears in the title.
    ''' </summary>
    Private Sub SetFormTitle(ByVal cGlassType As clsGlassType)

        If cGlassType.Name = "" Then
            Me.Text = "Add Glazing Information"
        Else
            Me.Text = "Edit Glazing Information for " & cGlassType.Name
        End If

    End Sub

#End Region

#Region " Private Event Handlers "

    ''' <summary>
    ''' All three radio buttons share this handler. Switching modes raises CheckedChanged on both
    ''' the button being cleared and the one being checked, so the body can run twice per switch and
    ''' repeat the same work. Switching into library or inference mode immediately recomputes the
    ''' numbers from the current combo selections.
    ''' </summary>
    Private Sub OptionsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEnterManually.CheckedChanged, optInference.CheckedChanged, optLibrary.CheckedChanged
        '// Called when any options changed

        If m_InPopulateSettingsFromClass.IsZero Then

            Try
                SetFieldAvailablity()
                If Me.optLibrary.Checked Then
                    PopulateValueSettingsLibrary()
                End If
                If Me.optInference.Checked Then
                    PopulateValueSettingsInference()
                End If
            Catch ex As Exception
                Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A new frame material only refills the frame list; the numbers are not recomputed until a
    ''' frame, or the glazing, is selected.
    ''' </summary>
    Private Sub cboFrameMaterial_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFrameMaterial.SelectedIndexChanged
        '// Called when Frame Material changed

        If m_InPopulateSettingsFromClass.IsZero Then

            Try
                PopulateFrame()
            Catch ex As Exception
                Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Selecting a frame completes the library key, so the numbers are looked up if glazing and
    ''' frame material are also set.
    ''' </summary>
    Private Sub cboFrame_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFrame.SelectedIndexChanged
        '// Called when Frame changed

        If m_InPopulateSettingsFromClass.IsZero Then

            Try
                '// Get build up and set U-value and associated Total Solar Transmittance values
                PopulateValueSettingsLibrary()
            Catch ex As Exception
                Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' A new date refills both lists that depend on it. The coating list is not refilled until the
    ''' panes selection changes.
    ''' </summary>
    Private Sub cboDate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDate.SelectedIndexChanged
        '// Called when Date changed

        If m_InPopulateSettingsFromClass.IsZero Then

            Try
                PopulatePanes()
                PopulateMaterial()
            Catch ex As Exception
                Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The panes selection feeds the coating list together with the current date.
    ''' </summary>
    Private Sub cboPanes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPanes.SelectedIndexChanged
        '// Called when Panes changed

        If m_InPopulateSettingsFromClass.IsZero Then

            Try
                PopulateCoating()
            Catch ex As Exception
                Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Material is one of the four inference keys; the lookup happens only if date, panes and
    ''' coating are also selected.
    ''' </summary>
    Private Sub cboMaterial_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMaterial.SelectedIndexChanged

        If m_InPopulateSettingsFromClass.IsZero Then

            Try
                '// Get build up and set U-value and associated Total Solar Transmittance values
                PopulateValueSettingsInference()
            Catch ex As Exception
                Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Glazing is one of the three library keys; the lookup runs once frame material and frame are
    ''' also set.
    ''' </summary>
    Private Sub cboGlazing_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGlazing.SelectedIndexChanged
        '// Glazing changed

        If m_InPopulateSettingsFromClass.IsZero Then

            Try
                '// Get build up and set U-value and associated Total Solar Transmittance values
                PopulateValueSettingsLibrary()
            Catch ex As Exception
                Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Coating is the last key that cascading fills, so choosing it usually completes the inference
    ''' key when the material is already chosen.
    ''' </summary>
    Private Sub cboCoating_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCoating.SelectedIndexChanged

        If m_InPopulateSettingsFromClass.IsZero Then

            Try
                '// Get build up and set U-value and associated Total Solar Transmittance values
                PopulateValueSettingsInference()
            Catch ex As Exception
                Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            End Try
        End If
    End Sub

#End Region

End Class
