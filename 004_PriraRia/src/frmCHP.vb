''' <summary>
''' Edits the combined heat and power settings held in basGlobalSettings.CHP through a dialog.
''' Initialise fills the fuel type combo and then copies the stored values into the controls. OK
''' copies the values back, but only when a fuel type is chosen, and then hides the form with Tag
''' set to "OK". Cancel hides it with Tag "Cancel" and writes nothing back. The trigeneration
''' checkbox enables or disables the cooling inputs, and Initialise needs to run before the form is
''' shown, or the controls keep their designer values.
''' </summary>
Public Class frmCHP

	'------------------------------------------------------------------------------------------------------------------------------------------------------

	Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		HelpProvider1.HelpNamespace = GetHelpNamespace()

	End Sub

	'------------------------------------------------------------------------------------------------------------------------------------------------------

	Public Sub Initialise()
		'--- populates the form (the combo control) from the data stored in the calibration database

		Call PopulateCHPFuelTypeCombo(cboFuelType)

		' The combo is filled first, so its text can then be set from the stored fuel type.
		Call PopulateSettingsFromClass()

	End Sub

	'------------------------------------------------------------------------------------------------------------------------------------------------------

	Private Sub PopulateSettingsFromClass()

		With basGlobalSettings.CHP

			cboFuelType.Text = .FuelType

			nudHeatSSEER.Value = .HeatSSEER

			nudBuildCHPSHeat.Value = .BuildCHPSHeat
			nudBuildCHPDHeat.Value = .BuildCHPDHeat
			nudHeatPowerRatio.Value = .HeatPowerRatio

			' Optional values go through the Text property with string converters rather than
			' Value, and PopulateClassFromSettings reads them back the same way.
			nudBuildCHPSCool.Text = OptionalValueValueToString(.BuildCHPSCool)
			chkTrigeneration.Checked = .TrigenerationSystem

			nudCHPQAQI.Text = OptionalValueValueToString(.CHPQA_QI)
			nudCoolSEER.Text = OptionalValueValueToString(.CoolSEER)

		End With

		' This is called explicitly because CheckedChanged fires only if loading actually changes
		' the checkbox, so an unchanged flag would otherwise leave the enabled states stale.
		UpdateControlStates()

	End Sub

	'------------------------------------------------------------------------------------------------------------------------------------------------------

	Private Function PopulateClassFromSettings() As Boolean

		'--- return FALSE to indicate failure  

		If cboFuelType.Text.Length = 0 Then
			' An empty fuel type stops the method before anything is written, so the stored
			' settings stay untouched.
			ReportInformation("You must select a Fuel Type", Nothing)
			' Returning False makes btnOK_Click exit without hiding, which keeps the dialog open
			' for correction.
			Return False
		End If

		With basGlobalSettings.CHP

			.FuelType = cboFuelType.Text

			.HeatSSEER = nudHeatSSEER.Value

			.BuildCHPSHeat = nudBuildCHPSHeat.Value
			.BuildCHPDHeat = nudBuildCHPDHeat.Value
			.HeatPowerRatio = nudHeatPowerRatio.Value

			' The cooling values are saved even when trigeneration is unchecked and their controls
			' are disabled.
			.BuildCHPSCool = OptionalValueStringToValue(nudBuildCHPSCool.Text)
			.TrigenerationSystem = chkTrigeneration.Checked

			.CHPQA_QI = OptionalValueStringToValue(nudCHPQAQI.Text)
			.CoolSEER = OptionalValueStringToValue(nudCoolSEER.Text)

		End With

		'---  return TRUE to indicate success

		Return True

	End Function

	'------------------------------------------------------------------------------------------------------------------------------------------------------


	Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

		Try

			If PopulateClassFromSettings() = False Then Exit Sub

			' Tag records which button closed the dialog, and Hide rather than Close leaves the
			' form instance and its Tag available afterwards.
			Me.Tag = "OK"
			Me.Hide()

		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

		End Try

	End Sub

	'------------------------------------------------------------------------------------------------------------------------------------------------------

	Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click

		Try

			' Cancel skips PopulateClassFromSettings, so any edits are discarded.
			Me.Tag = "Cancel"
			Me.Hide()

		Catch ex As Exception
			ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

		End Try

	End Sub

	'------------------------------------------------------------------------------------------------------------------------------------------------------

	Private Sub UpdateControlStates()

		' The cooling inputs only apply to a trigeneration system, so they follow the checkbox
		' state.
		lblBuildCHPSCool.Enabled = chkTrigeneration.Checked
		nudBuildCHPSCool.Enabled = chkTrigeneration.Checked

		lblCoolSEER.Enabled = chkTrigeneration.Checked
		nudCoolSEER.Enabled = chkTrigeneration.Checked

	End Sub

	'------------------------------------------------------------------------------------------------------------------------------------------------------

	Private Sub chkTrigeneration_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkTrigeneration.CheckedChanged

		' This keeps the enabled states in step each time the user toggles trigeneration.
		UpdateControlStates()

	End Sub

	'------------------------------------------------------------------------------------------------------------------------------------------------------

End Class
