' Lets the user maintain the lists of internal and external construction types for one
' construction variant (wall, roof, door or floor/ceiling). Initialise copies the matching global
' lists and their default indices into two working clsConstructions objects, and
' PopulateFormFromConstructions fills the two combo boxes from them. Add, edit, delete and
' make-default actions change only the working copies, except that deleting also blanks matching
' names on surfaces, surface parts and openings across all layers. Pressing OK writes the working
' lists back to the globals and sets Tag to "OK". The caller must call Initialise after
' construction and read Tag after the form hides.
Option Strict Off
Option Explicit On

Public Class frmConstructions

    ''' <summary>
    ''' Working copy of the internal list and its default index; roof and door variants never load
    ''' it from a global list, and their internal group is hidden.
    ''' </summary>
    Private m_InternalConstructions As clsConstructions
    ''' <summary>
    ''' Working copy of the external list; its ConstructionsVariant decides which global lists are
    ''' read and written and which help page is shown.
    ''' </summary>
    Private m_ExternalConstructions As clsConstructions

    ''' <summary>
    ''' Both working objects get the same variant, so checking either one's variant gives the same
    ''' answer; the lists stay unfilled until Initialise runs.
    ''' </summary>
    Public Sub New(ByVal ConstructionVariant As clsConstruction.eConstructionVariant)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_InternalConstructions = New clsConstructions(ConstructionVariant)
        m_ExternalConstructions = New clsConstructions(ConstructionVariant)
    End Sub

    Public Sub Initialise()
        ' ArrayList.Clone makes a shallow copy: adding and deleting entries stays local until OK,
        ' but the clsConstruction objects inside are the same instances as those in the global
        ' lists.
        If m_ExternalConstructions.ConstructionsVariant = clsConstruction.eConstructionVariant.Wall Then
            m_InternalConstructions.Constructions = CType(WallInternalConstructions.Constructions.Clone, ArrayList)
            m_InternalConstructions.ConstructionsDefault = WallInternalConstructions.ConstructionsDefault
            m_ExternalConstructions.Constructions = CType(WallExternalConstructions.Constructions.Clone, ArrayList)
            m_ExternalConstructions.ConstructionsDefault = WallExternalConstructions.ConstructionsDefault
        ElseIf m_ExternalConstructions.ConstructionsVariant = clsConstruction.eConstructionVariant.Roof Then
            ' Roof and door have only an external list, so the internal group is hidden and the
            ' external group is moved towards the vertical middle, e.g. form height 400, group
            ' height 200, OK button height 23 gives Top = 200 - 100 - 23 = 77.
            grpInternalConstructions.Visible = False
            grpExternalConstructions.Top = ((Me.Height / 2) - (grpExternalConstructions.Height / 2) - btnOK.Height)
            m_ExternalConstructions.Constructions = CType(RoofExternalConstructions.Constructions.Clone, ArrayList)
            m_ExternalConstructions.ConstructionsDefault = RoofExternalConstructions.ConstructionsDefault
        ElseIf m_ExternalConstructions.ConstructionsVariant = clsConstruction.eConstructionVariant.Door Then
            m_ExternalConstructions.Constructions = CType(DoorConstructions.Constructions.Clone, ArrayList)
            m_ExternalConstructions.ConstructionsDefault = DoorConstructions.ConstructionsDefault
            grpInternalConstructions.Visible = False
            grpExternalConstructions.Top = ((Me.Height / 2) - (grpExternalConstructions.Height / 2) - btnOK.Height)
        Else
            m_InternalConstructions.Constructions = CType(FloorCeilingInternalConstructions.Constructions.Clone, ArrayList)
            m_InternalConstructions.ConstructionsDefault = FloorCeilingInternalConstructions.ConstructionsDefault
            m_ExternalConstructions.Constructions = CType(FloorCeilingExternalConstructions.Constructions.Clone, ArrayList)
            m_ExternalConstructions.ConstructionsDefault = FloorCeilingExternalConstructions.ConstructionsDefault
        End If

        ' Must run after the lists are assigned, because it rebuilds both combo boxes from them.
        PopulateFormFromConstructions()
    End Sub

    ''' <summary>
    ''' Clears and refills each combo from its list in list order, so combo index i always matches
    ''' list index i; the delete, edit and default logic depends on this. Each non-empty combo is
    ''' reset to its first item, which fires SelectedIndexChanged, and UpdateState then refreshes
    ''' the buttons and default labels.
    ''' </summary>
    Private Sub PopulateFormFromConstructions()
        Dim wallConstruction As clsConstruction

        ' A list that is Nothing leaves its combo unchanged rather than clearing it.
        If m_InternalConstructions.Constructions IsNot Nothing Then
            cboInternalConstructionName.Items.Clear()
            For Each wallConstruction In m_InternalConstructions.Constructions
                cboInternalConstructionName.Items.Add(wallConstruction.Name)
            Next
        End If

        If m_ExternalConstructions.Constructions IsNot Nothing Then
            cboExternalConstructionName.Items.Clear()
            For Each wallConstruction In m_ExternalConstructions.Constructions
                cboExternalConstructionName.Items.Add(wallConstruction.Name)
            Next
        End If

        If cboInternalConstructionName.Items.Count > 0 Then
            cboInternalConstructionName.SelectedIndex = 0
        End If

        If cboExternalConstructionName.Items.Count > 0 Then
            cboExternalConstructionName.SelectedIndex = 0
        End If

        UpdateState()
    End Sub

    ''' <summary>
    ''' The edit and delete buttons are enabled only when their combo has items, so the handlers
    ''' that index the list with SelectedIndex are not reached from an empty list through these
    ''' buttons.
    ''' </summary>
    Private Sub UpdateState()
        If cboInternalConstructionName.Items.Count = 0 Then
            btnEditInternal.Enabled = False
            btnDeleteInternal.Enabled = False
        Else
            btnEditInternal.Enabled = True
            btnDeleteInternal.Enabled = True
        End If

        If cboExternalConstructionName.Items.Count = 0 Then
            btnEditExternal.Enabled = False
            btnDeleteExternal.Enabled = False
        Else
            btnEditExternal.Enabled = True
            btnDeleteExternal.Enabled = True
        End If

        SetInternalDefault()
        SetExternalDefault()
    End Sub

    ''' <summary>
    ''' Copies the working lists and defaults back into the global lists for the current variant;
    ''' called only from OK.
    ''' </summary>
    Private Sub PopulateConstructionsFromForm()


        ' With exactly one entry, index 0 is the only valid default, so it is forced there
        ' whatever value was stored before.
        If cboInternalConstructionName.Items.Count = 1 Then
            m_InternalConstructions.ConstructionsDefault = 0
        End If
        If cboExternalConstructionName.Items.Count = 1 Then
            m_ExternalConstructions.ConstructionsDefault = 0
        End If

        If m_ExternalConstructions.ConstructionsVariant = clsConstruction.eConstructionVariant.Wall Then
            WallInternalConstructions.Constructions = CType(m_InternalConstructions.Constructions.Clone, ArrayList)
            WallInternalConstructions.ConstructionsDefault = m_InternalConstructions.ConstructionsDefault
            WallExternalConstructions.Constructions = CType(m_ExternalConstructions.Constructions.Clone, ArrayList)
            WallExternalConstructions.ConstructionsDefault = m_ExternalConstructions.ConstructionsDefault
        ElseIf m_ExternalConstructions.ConstructionsVariant = clsConstruction.eConstructionVariant.Roof Then
            RoofExternalConstructions.Constructions = CType(m_ExternalConstructions.Constructions.Clone, ArrayList)
            RoofExternalConstructions.ConstructionsDefault = m_ExternalConstructions.ConstructionsDefault
        ElseIf m_ExternalConstructions.ConstructionsVariant = clsConstruction.eConstructionVariant.Door Then
            DoorConstructions.Constructions = CType(m_ExternalConstructions.Constructions.Clone, ArrayList)
            DoorConstructions.ConstructionsDefault = m_ExternalConstructions.ConstructionsDefault
        Else
            FloorCeilingInternalConstructions.Constructions = CType(m_InternalConstructions.Constructions.Clone, ArrayList)
            FloorCeilingInternalConstructions.ConstructionsDefault = m_InternalConstructions.ConstructionsDefault
            FloorCeilingExternalConstructions.Constructions = CType(m_ExternalConstructions.Constructions.Clone, ArrayList)
            FloorCeilingExternalConstructions.ConstructionsDefault = m_ExternalConstructions.ConstructionsDefault
        End If

    End Sub

    ''' <summary>
    ''' If write-back throws, the error is reported, Tag is not set to "OK" and the form stays open.
    ''' Hide rather than Close keeps the form alive so the caller can read Tag.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            PopulateConstructionsFromForm()

            Me.Tag = "OK"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Tag to "Cancel" without writing anything back, so the global lists keep their earlier
    ''' contents.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Me.Tag = "Cancel"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditInternal.Click
        Try
            EditInternalConstructionInformation()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Both selections are saved first because PopulateFormFromConstructions resets every combo to
    ''' index 0. For example, external index 2 and internal index 3 become 0 and 0 after the refill
    ''' and are then put back to 2 and 3. The selected object is handed to frmConstruction together
    ''' with the whole list, and the combos are rebuilt only when that dialog returns Tag "OK", so a
    ''' renamed entry shows its new name.
    ''' </summary>
    Private Sub EditInternalConstructionInformation()
        Using dlgConstruction As New frmConstruction
            Dim wallConstruction As clsConstruction
            Dim eTmpExternalIndex As Integer = cboExternalConstructionName.SelectedIndex
            Dim eTmpInternalIndex As Integer = cboInternalConstructionName.SelectedIndex

            wallConstruction = m_InternalConstructions.Constructions.Item(cboInternalConstructionName.SelectedIndex)
            dlgConstruction.Initialise(wallConstruction, m_InternalConstructions.Constructions, eExternalInternal.Internal)
            ShowDialogWithDoEventsAfterwards(dlgConstruction, Me)
            If dlgConstruction.Tag = "OK" Then
                PopulateFormFromConstructions()
                ' A saved index of -1 means nothing was selected, so it is not restored.
                If eTmpExternalIndex >= 0 Then
                    cboExternalConstructionName.SelectedIndex = eTmpExternalIndex
                End If
                If eTmpInternalIndex >= 0 Then
                    cboInternalConstructionName.SelectedIndex = eTmpInternalIndex
                End If
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Same flow as the internal edit, but against the external list and marked External for the
    ''' dialog.
    ''' </summary>
    Private Sub EditExternalConstructionInformation()
        Using dlgConstruction As New frmConstruction
            Dim wallConstruction As clsConstruction
            Dim eTmpExternalIndex As Integer = cboExternalConstructionName.SelectedIndex
            Dim eTmpInternalIndex As Integer = cboInternalConstructionName.SelectedIndex

            wallConstruction = m_ExternalConstructions.Constructions.Item(cboExternalConstructionName.SelectedIndex)
            dlgConstruction.Initialise(wallConstruction, m_ExternalConstructions.Constructions, eExternalInternal.External)
            ShowDialogWithDoEventsAfterwards(dlgConstruction, Me)
            If dlgConstruction.Tag = "OK" Then
                PopulateFormFromConstructions()
                If eTmpExternalIndex >= 0 Then
                    cboExternalConstructionName.SelectedIndex = eTmpExternalIndex
                End If
                If eTmpInternalIndex >= 0 Then
                    cboInternalConstructionName.SelectedIndex = eTmpInternalIndex
                End If
            End If
        End Using

    End Sub
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddInternal.Click
        Try
            AddInternalConstruction()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' A new construction of this form's variant is passed to frmConstruction together with the
    ''' current list, and it is kept only if the dialog's Tag, upper-cased, equals "OK". It is
    ''' appended to both the list and the combo, so their indices stay aligned. The first entry ever
    ''' added becomes selected and the default; any later one becomes the selection as the last
    ''' item. UpdateState then refreshes buttons and the default label.
    ''' </summary>
    Private Sub AddInternalConstruction()
        Using dlgWallConstruction As New frmConstruction
            Dim wallConstruction As clsConstruction

            wallConstruction = New clsConstruction(m_InternalConstructions.ConstructionsVariant)
            dlgWallConstruction.Initialise(wallConstruction, m_InternalConstructions.Constructions, eExternalInternal.Internal)
            ShowDialogWithDoEventsAfterwards(dlgWallConstruction, Me)
            If UCase(dlgWallConstruction.Tag) = "OK" Then
                m_InternalConstructions.Constructions.Add(wallConstruction)
                cboInternalConstructionName.Items.Add((wallConstruction.Name))
                If cboInternalConstructionName.Items.Count = 1 Then
                    cboInternalConstructionName.SelectedIndex = 0
                    m_InternalConstructions.ConstructionsDefault = 0
                Else
                    If cboInternalConstructionName.Items.Count > 0 Then
                        cboInternalConstructionName.SelectedIndex = cboInternalConstructionName.Items.Count - 1
                    End If
                End If
                UpdateState()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Mirrors AddInternalConstruction for the external list: a rejected dialog leaves both the
    ''' list and the combo unchanged.
    ''' </summary>
    Private Sub AddExternalConstruction()
        Using dlgWallConstruction As New frmConstruction
            Dim wallConstruction As clsConstruction

            wallConstruction = New clsConstruction(m_ExternalConstructions.ConstructionsVariant)
            dlgWallConstruction.Initialise(wallConstruction, m_ExternalConstructions.Constructions, eExternalInternal.External)
            ShowDialogWithDoEventsAfterwards(dlgWallConstruction, Me)
            If UCase(dlgWallConstruction.Tag) = "OK" Then
                m_ExternalConstructions.Constructions.Add(wallConstruction)
                cboExternalConstructionName.Items.Add((wallConstruction.Name))
                If cboExternalConstructionName.Items.Count = 1 Then
                    cboExternalConstructionName.SelectedIndex = 0
                    m_ExternalConstructions.ConstructionsDefault = 0
                Else
                    If cboExternalConstructionName.Items.Count > 0 Then
                        cboExternalConstructionName.SelectedIndex = cboExternalConstructionName.Items.Count - 1
                    End If
                End If
                UpdateState()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Refreshes the "Default" label and make-default button for each new selection, including
    ''' selections set in code by the populate, edit and add routines.
    ''' </summary>
    Private Sub cboInternalConstructionName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboInternalConstructionName.SelectedIndexChanged
        Try
            SetInternalDefault()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the selected combo index with the stored default index. For example, with default
    ''' 1, selecting index 1 shows "Default" and disables the make-default button, while selecting
    ''' index 2 clears the label and enables it. An empty combo clears the label and disables the
    ''' button.
    ''' </summary>
    Private Sub SetInternalDefault()
        If cboInternalConstructionName.Items.Count > 0 Then
            If cboInternalConstructionName.SelectedIndex = m_InternalConstructions.ConstructionsDefault Then
                SetInternalDefaultState(True, True)
            Else
                SetInternalDefaultState(False, True)
            End If
        Else
            SetInternalDefaultState(False, False)
        End If
    End Sub

    Private Sub SetExternalDefault()
        If cboExternalConstructionName.Items.Count > 0 Then
            If cboExternalConstructionName.SelectedIndex = m_ExternalConstructions.ConstructionsDefault Then
                SetExternalDefaultState(True, True)
            Else
                SetExternalDefaultState(False, True)
            End If
        Else
            SetExternalDefaultState(False, False)
        End If
    End Sub

    ''' <summary>
    ''' Stores the selected combo index as the default; because combo and list indices match, it
    ''' names the same entry in the list.
    ''' </summary>
    Private Sub btnMakeInternalDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakeInternalDefault.Click
        Try
            m_InternalConstructions.ConstructionsDefault = cboInternalConstructionName.SelectedIndex
            SetInternalDefault()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' The make-default button is enabled only when the selection is not already the default and
    ''' the caller allows it (False for an empty combo).
    ''' </summary>
    Private Sub SetInternalDefaultState(ByVal bDefault As Boolean, ByVal pEnableMakeDefault As Boolean)
        If bDefault Then
            lblInternalDefault.Text = "Default"
        Else
            lblInternalDefault.Text = ""
        End If
        btnMakeInternalDefault.Enabled = Not (bDefault) And pEnableMakeDefault
    End Sub

    Private Sub SetExternalDefaultState(ByVal bDefault As Boolean, ByVal pEnableMakeDefault As Boolean)
        If bDefault Then
            lblExternalDefault.Text = "Default"
        Else
            lblExternalDefault.Text = ""
        End If
        btnMakeExternalDefault.Enabled = Not (bDefault) And pEnableMakeDefault
    End Sub

    Private Sub btnMakeExternalDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakeExternalDefault.Click
        Try
            m_ExternalConstructions.ConstructionsDefault = cboExternalConstructionName.SelectedIndex
            SetExternalDefault()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnEditExternal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditExternal.Click
        Try
            EditExternalConstructionInformation()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnAddExternal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddExternal.Click
        Try
            AddExternalConstruction()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub cboExternalConstructionName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboExternalConstructionName.SelectedIndexChanged
        Try
            SetExternalDefault()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnDeleteInternal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteInternal.Click
        Try
            DeleteInternalConstructionInformation()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' The construction to delete is read before the confirmation. If confirmed, every layer
    ''' (indexed from 1 here) and every zone is searched, and references whose name equals this
    ''' construction's name are set to an empty name. The warning text describes such items as
    ''' falling back to the default. Only the working list loses the entry; the global list changes
    ''' only if OK is pressed later.
    ''' </summary>
    Private Sub DeleteInternalConstructionInformation()
        Dim clsConstruction As clsConstruction
        clsConstruction = m_InternalConstructions.Constructions.Item(cboInternalConstructionName.SelectedIndex)
        If YesNoDialog("Warning - You are about to delete this Construction Type. Any items that use this type will be set to use the default. Do you wish to continue?", Nothing) = True Then
            For lLayerIndex As Integer = 1 To Layers.Count
                Dim pLayer As clsLayer = Layers.Item(lLayerIndex)
                For lZoneIndex As Integer = 0 To pLayer.Zones.Count - 1
                    Dim pZone As clsZone = pLayer.Zones.Item(lZoneIndex)

                    ' Same-space surfaces are cleared only when their surface type belongs to this
                    ' variant on the internal side, so an equal name used by another variant's
                    ' list is left alone.
                    For lSameSpaceSurfaceIndex As Integer = 0 To pZone.SameSpaceSurfaceData.SurfacesSameSpace.Count - 1
                        Dim pSameSpaceSurface As clsSurfaceSameSpace = pZone.SameSpaceSurfaceData.SurfacesSameSpace.Item(lSameSpaceSurfaceIndex)
                        If MatchesSurfaceSameSpaceTypeToConstructionVariant(pSameSpaceSurface.SurfaceType, m_InternalConstructions.ConstructionsVariant, eExternalInternal.Internal) Then
                            If pSameSpaceSurface.InternalConstructionName = clsConstruction.Name Then
                                pSameSpaceSurface.InternalConstructionName = ""
                            End If
                        End If
                    Next

                    ' Surfaces are paired with polyhedron faces by the same index, and the face
                    ' type decides whether this variant applies. A matching surface has its own
                    ' name and each of its parts' names cleared.
                    For lSurfaceIndex As Integer = 0 To pZone.Surfaces.Count - 1
                        Dim pSurface As clsSurface = pZone.Surfaces.Item(lSurfaceIndex)
                        Dim pFace As clsFace = pZone.Polyhedron.Faces.Item(lSurfaceIndex)
                        If MatchesFaceTypeToConstructionVariant(pFace.FaceType, m_InternalConstructions.ConstructionsVariant, eExternalInternal.Internal) Then
                            If pSurface.InternalConstructionName = clsConstruction.Name Then
                                pSurface.InternalConstructionName = ""
                            End If
                            For lSurfacePartIndex As Integer = 0 To pSurface.Parts.Count - 1
                                Dim pSurfacePart As clsSurfacePart = pSurface.Parts.Item(lSurfacePartIndex)
                                If pSurfacePart.InternalConstructionName = clsConstruction.Name Then
                                    pSurfacePart.InternalConstructionName = ""
                                End If
                            Next
                        End If
                    Next
                Next
            Next
            ' Removes the entry and rebuilds both combos, which resets each selection to its first
            ' item.
            m_InternalConstructions.DeleteConstruction(clsConstruction)
            PopulateFormFromConstructions()
        End If
    End Sub

    ''' <summary>
    ''' External deletion follows the same confirm-then-scan pattern. The door variant is handled
    ''' differently: door constructions are referenced by door-type openings, through
    ''' ConstructionOrGlassName, on each surface and on each surface part. For other variants, the
    ''' surface and part external names are cleared where the face type matches.
    ''' </summary>
    Private Sub DeleteExternalConstructionInformation()
        Dim clsConstruction As clsConstruction
        clsConstruction = m_ExternalConstructions.Constructions.Item(cboExternalConstructionName.SelectedIndex)
        If YesNoDialog("Warning - You are about to delete this Construction Type. Any items that use this type will be set to use the default. Do you wish to continue?", Nothing) = True Then
            For lLayerIndex As Integer = 1 To Layers.Count
                Dim pLayer As clsLayer = Layers.Item(lLayerIndex)
                For lZoneIndex As Integer = 0 To pLayer.Zones.Count - 1
                    Dim pZone As clsZone = pLayer.Zones.Item(lZoneIndex)

                    For lSurfaceIndex As Integer = 0 To pZone.Surfaces.Count - 1
                        Dim pSurface As clsSurface = pZone.Surfaces.Item(lSurfaceIndex)
                        Dim pFace As clsFace = pZone.Polyhedron.Faces.Item(lSurfaceIndex)
                        If m_ExternalConstructions.ConstructionsVariant = clsConstruction.eConstructionVariant.Door Then
                            ' Only openings whose type is Door are touched, because the same name
                            ' field can also hold a glass name for other opening types.
                            For lOpeningIndex As Integer = 0 To pSurface.Openings.Count - 1
                                Dim pOpening As clsOpening = pSurface.Openings.Item(lOpeningIndex)
                                If pOpening.OpeningType = clsOpening.eOpeningType.Door Then
                                    If pOpening.ConstructionOrGlassName = clsConstruction.Name Then
                                        pOpening.ConstructionOrGlassName = ""
                                    End If
                                End If
                            Next

                            For lSurfacePartIndex As Integer = 0 To pSurface.Parts.Count - 1
                                Dim pSurfacePart As clsSurfacePart = pSurface.Parts.Item(lSurfacePartIndex)

                                For lOpeningIndex As Integer = 0 To pSurfacePart.OpeningsForThisSurfacePart.Count - 1
                                    Dim pOpening As clsOpening = pSurfacePart.OpeningsForThisSurfacePart.Item(lOpeningIndex)
                                    If pOpening.OpeningType = clsOpening.eOpeningType.Door Then
                                        If pOpening.ConstructionOrGlassName = clsConstruction.Name Then
                                            pOpening.ConstructionOrGlassName = ""
                                        End If
                                    End If
                                Next
                            Next
                            ' After door names are blanked, openings and extra thermal-bridge
                            ' settings are redistributed from the surface to its parts. This runs
                            ' for every surface in the door case, whether or not anything was
                            ' cleared.
                            pSurface.DistributeOpeningsToParts(pZone, pFace, lSurfaceIndex, Nothing)
                            pSurface.DistributeSurfaceExtraThermalBridgeSettingsToSurfaceParts(pZone, pFace, lSurfaceIndex)
                        Else
                            pFace = pZone.Polyhedron.Faces.Item(lSurfaceIndex)
                            If MatchesFaceTypeToConstructionVariant(pFace.FaceType, m_InternalConstructions.ConstructionsVariant, eExternalInternal.External) Then
                                If pSurface.ExternalConstructionName = clsConstruction.Name Then
                                    pSurface.ExternalConstructionName = ""
                                End If
                                For lSurfacePartIndex As Integer = 0 To pSurface.Parts.Count - 1
                                    Dim pSurfacePart As clsSurfacePart = pSurface.Parts.Item(lSurfacePartIndex)
                                    If pSurfacePart.ExternalConstructionName = clsConstruction.Name Then
                                        pSurfacePart.ExternalConstructionName = ""
                                    End If
                                Next
                            End If
                        End If
                    Next
                Next
            Next
            ' As with internal deletion, the list entry is removed only after all references are
            ' blanked, and the combos are rebuilt.
            m_ExternalConstructions.DeleteConstruction(clsConstruction)
            PopulateFormFromConstructions()
        End If
    End Sub
    Private Sub btnDeleteExternal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteExternal.Click
        Try
            DeleteExternalConstructionInformation()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' F1 opens the help page for this form's construction variant.
    ''' </summary>
    Private Sub frmConstructions_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.F1 Then
                ShowConstructionHelp()
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the help page by the external list's variant; any variant not listed falls back to
    ''' the wall page.
    ''' </summary>
    Private Sub ShowConstructionHelp()
        If m_ExternalConstructions.ConstructionsVariant = clsConstruction.eConstructionVariant.Door Then
            ShowHelp(Me, "door_constructions.htm")
        ElseIf m_ExternalConstructions.ConstructionsVariant = clsConstruction.eConstructionVariant.FloorCeiling Then
            ShowHelp(Me, "floor_constructions.htm")
        ElseIf m_ExternalConstructions.ConstructionsVariant = clsConstruction.eConstructionVariant.Roof Then
            ShowHelp(Me, "roof_constructions.htm")
        ElseIf m_ExternalConstructions.ConstructionsVariant = clsConstruction.eConstructionVariant.Wall Then
            ShowHelp(Me, "wall_constructions.htm")
        Else
            ShowHelp(Me, "wall_constructions.htm")
        End If
    End Sub

End Class
