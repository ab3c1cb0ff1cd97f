' Edits a working copy of the global HVAC type list. Initialise copies the global list and default
' index into m_HVACTypes and fills the combo box, whose item order matches the list, so a combo
' index addresses the same list item. Add and edit go through a frmHVACSettings dialog; delete
' also clears zone, recommendation and DHW references straight away. OK copies the list and
' default index back to the global HVACTypes, then hides the form with Tag "OK". UpdateState and
' SetDefault keep the buttons and the "Default" label in step with the selection.
Option Strict Off
Option Explicit On

Public Class frmHVACTypes
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Working copy of the HVAC types and default index; its list order matches the cboHVACTypeName
	''' items, so the combo's SelectedIndex is used directly as a list index.
	''' </summary>
	Dim m_HVACTypes As clsHVACTypes

	Private Sub PopulateFormFromHVACTypes()

		' A Nothing list leaves the combo as it was; otherwise the combo is rebuilt from scratch
		' so its order follows the list.
		If Not m_HVACTypes.HVACTypes Is Nothing Then
			cboHVACTypeName.Items.Clear()
			Dim HVACType As clsHVACType
            For Each HVACType In m_HVACTypes.HVACTypes
                Call Me.cboHVACTypeName.Items.Add(HVACType.Name)
            Next HVACType
		End If

		' Setting index 0 raises SelectedIndexChanged, which runs SetDefault; UpdateState then
		' runs it again after the buttons are set.
		If CBool(cboHVACTypeName.Items.Count > 0) Then
			cboHVACTypeName.SelectedIndex = 0
		End If

		UpdateState()

	End Sub

	''' <summary>
	''' Edit and Delete both act on the selected item, so they are enabled only when the combo has
	''' at least one entry.
	''' </summary>
	Private Sub UpdateState()

		' Disables unusable controls...

		If cboHVACTypeName.Items.Count = 0 Then
			btnEdit.Enabled = False
			btnDelete.Enabled = False
		Else
			btnEdit.Enabled = True
			btnDelete.Enabled = True
		End If

		SetDefault()

	End Sub

    Private Sub PopulateHVACTypesFromForm()

        ' With exactly one type, that type must be the default, whatever index was held before.
        If CBool(cboHVACTypeName.Items.Count = 1) Then
            cboHVACTypeName.SelectedIndex = 0
            m_HVACTypes.HVACTypesDefaultInteger = 0
        End If

        ' ArrayList.Clone copies the list but not the clsHVACType objects in it, so the global
        ' list and the working copy share the same objects.
        HVACTypes.HVACTypes = CType(m_HVACTypes.HVACTypes.Clone, ArrayList)
        HVACTypes.HVACTypesDefaultInteger = m_HVACTypes.HVACTypesDefaultInteger

    End Sub

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        Try

            Call PopulateHVACTypesFromForm()

            ' Tag tells the caller how the form closed; the form is hidden rather than closed, so
            ' the caller can still read it.
            Me.Tag = "OK"
            Me.Hide()

        Catch ex As Exception

            ReportError(ex)

        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try

            Me.Tag = "Cancel"
            Me.Hide()

        Catch ex As Exception

            ReportError(ex)

        End Try
    End Sub

    Private Sub btnEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnEdit.Click
        Try

            Call EditHVACTypeInformation()

        Catch ex As Exception

            ReportError(ex)

        End Try
    End Sub

    Private Sub EditHVACTypeInformation()

        Using frm As New frmHVACSettings

            ' Create clones here so change not retained...
            Dim iIndex As Integer = cboHVACTypeName.SelectedIndex
            Dim HVACType As clsHVACType = CType(m_HVACTypes.HVACTypes.Item(iIndex), clsHVACType)
            ' HVACTypeOriginal is a copy taken before the settings dialog changes HVACType in
            ' place; on any result but OK it is put back in the same list slot.
            Dim HVACTypeOriginal As clsHVACType = CloneHVACType(HVACType)

            Call frm.Initialise(HVACType, m_HVACTypes)
            frm.Text = "Edit HVAC Information for " & HVACType.Name

            Call ShowDialogWithDoEventsAfterwards(frm, Me)
            ' Tag is compared exactly here, whereas AddHVACType uppercases it first.
            If frm.Tag = "OK" Then


                m_HVACTypes.HVACTypes.Item(iIndex) = HVACType

                ' The name may have changed, so recommendations and zones that refer to this type
                ' are refreshed.
                Call Recommendations.RefreshRefObjectNameForHVAC(HVACType)

                ' Rebuilding the combo selects index 0, so the user's previous selection is
                ' restored afterwards.
                PopulateFormFromHVACTypes()

                Call UpdateZonesForModifiedHVAC(HVACType)

                ' set the selected index back to what was selected
                If Not iIndex < 0 Then
                    Me.cboHVACTypeName.SelectedIndex = iIndex
                End If

            Else

                m_HVACTypes.HVACTypes.Item(iIndex) = HVACTypeOriginal

            End If

        End Using

    End Sub

    Private Sub btnAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAdd.Click
        Try

            Call AddHVACType()

        Catch ex As Exception

            ReportError(ex)

        End Try
    End Sub

    Private Sub AddHVACType()

        Using frm As New frmHVACSettings

            Dim HVACType As New clsHVACType

            Call frm.Initialise(HVACType, m_HVACTypes)
            frm.Text = "Add HVAC Type Information"

            Call ShowDialogWithDoEventsAfterwards(frm, Me)

            ' The new type enters the list only on OK; a cancelled add leaves the list unchanged.
            If UCase(frm.Tag) = "OK" Then

                m_HVACTypes.HVACTypes.Add(HVACType)

                Recommendations.AddRecsForHVACNCM(HVACType)

                ' Appending keeps combo and list in the same order, so the new item sits at Count
                ' - 1.
                cboHVACTypeName.Items.Add(HVACType.Name)

                ' The first type added becomes the default; later ones are selected, but the
                ' default is left unchanged.
                If CBool(cboHVACTypeName.Items.Count = 1) Then
                    cboHVACTypeName.SelectedIndex = 0
                    m_HVACTypes.HVACTypesDefaultInteger = 0
                ElseIf CBool(cboHVACTypeName.Items.Count > 0) Then
                    cboHVACTypeName.SelectedIndex = cboHVACTypeName.Items.Count - 1
                End If

                UpdateState()

            End If

        End Using

    End Sub


    Private Sub cboHVACTypeName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboHVACTypeName.SelectedIndexChanged
        Try

            Call SetDefault()

        Catch ex As Exception

            ReportError(ex)

        End Try
    End Sub

    Private Sub SetDefault()

        ' Set control to show default state...
        If CBool(cboHVACTypeName.Items.Count > 0) Then
            ' Example: with default index 2, selecting item 2 shows "Default" and disables Make
            ' Default; selecting item 0 clears the label and enables the button.
            If cboHVACTypeName.SelectedIndex = m_HVACTypes.HVACTypesDefaultInteger Then
                SetDefaultState(True, True)
            Else
                SetDefaultState(False, True)
            End If
        Else
            SetDefaultState(False, False)
        End If

    End Sub

    Private Sub btnMakeDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMakeDefault.Click
        Try

            m_HVACTypes.HVACTypesDefaultInteger = cboHVACTypeName.SelectedIndex
            SetDefault()

        Catch ex As Exception

            ReportError(ex)

        End Try
    End Sub

    Private Sub SetDefaultState(ByVal bDefault As Boolean, ByVal pEnableMakeDefault As Boolean)

        If bDefault Then : lblDefault.Text = "Default"
        Else : lblDefault.Text = ""
        End If

        ' Make Default is enabled only for a non-default item in a non-empty list.
        btnMakeDefault.Enabled = Not bDefault And pEnableMakeDefault

    End Sub

    Private Sub btnDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDelete.Click
        Try

            Call DeleteHVACTypeInformation()

        Catch ex As Exception

            ReportError(ex)

        End Try
    End Sub

    Private Sub DeleteHVACTypeInformation()

        ' Want to delete the selected HVAC Type...
        Dim SelectedHVAC As clsHVACType
        ' Zones refer to a type by name, so the selected object is read before it is removed from
        ' the list.
        SelectedHVAC = CType(m_HVACTypes.HVACTypes.Item(cboHVACTypeName.SelectedIndex), clsHVACType)

        Dim strMessage As String
        strMessage = "Warning - You are about to delete this HVAC Type """ & SelectedHVAC.Name & """. " & vbNewLine & vbNewLine _
            & "Any Zones that use this type will be set to use the default." & vbNewLine & vbNewLine _
            & "Any DHW types linked to this HVAC system will have the Heat Generator Type set to blank." & vbNewLine _
            & "Please edit the affected DHW types and choose suitable types of Heat Generator." & vbNewLine & vbNewLine _
            & "Do you want to continue?"

        If YesNoDialog(strMessage) Then

            ' Delete references to this HVAC Type from all zones in all layers...
            Dim LayerIndex As Integer
            Dim ZoneIndex As Integer
            Dim Layer As clsLayer
            Dim Zone As clsZone
            ' Layers is indexed from 1, while each layer's Zones is indexed from 0. Zones that use
            ' the deleted type get an empty name, which the warning describes as using the
            ' default. These zone changes take effect at once, not when OK is pressed.
            For LayerIndex = 1 To Layers.Count
                Layer = CType(Layers.Item(LayerIndex), clsLayer)
                For ZoneIndex = 0 To Layer.Zones.Count - 1
                    Zone = CType(Layer.Zones.Item(ZoneIndex), clsZone)
                    If Zone.HVACTypeName = SelectedHVAC.Name Then
                        ' This has the reference...
                        Zone.HVACTypeName = ""
                    End If
                Next ZoneIndex
            Next LayerIndex

            ' Delete the requested HVAC...
            m_HVACTypes.DeleteHVACType(SelectedHVAC)

            Recommendations.DelRecsForHVAC(SelectedHVAC)

            ' make sure DHW Types don't have a reference to this HVAC type
            DHWTypes.HandleReferencesFromDHWToDeletedHVAC(SelectedHVAC)

            ' Repopulating selects index 0 and updates the buttons; if the last type was deleted,
            ' Edit and Delete become disabled.
            PopulateFormFromHVACTypes()

        End If

    End Sub


    Private Sub frmHVACTypes_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub Initialise()
		' Must run before the form is shown: it copies the global list (objects shared, as in
		' PopulateHVACTypesFromForm) and the default index, then fills the combo.
		m_HVACTypes.HVACTypes = CType(HVACTypes.HVACTypes.Clone, ArrayList)
		m_HVACTypes.HVACTypesDefaultInteger = HVACTypes.HVACTypesDefaultInteger
        PopulateFormFromHVACTypes()
    End Sub

End Class
