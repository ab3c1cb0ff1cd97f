Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmHVACSettings
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' If either the heat source or the fuel type reads as district heating, the seasonal
	''' efficiency inputs are hidden and lblDH is shown in their place. Layout is suspended so the
	''' group lays out once after all six visibility changes.
	''' </summary>
	Private Sub SetControlsStateDH()

        Call Me.grpSeasonalEfficiencyHeating.SuspendLayout()

        Dim bDH As Boolean
        bDH = ((IsTextDistrictHeating(cboHeatSource.Text)) Or (IsTextDistrictHeating(cboFuelType.Text)))

        optUseDefaultHeating.Visible = Not bDH
        optEnterManuallyHeating.Visible = Not bDH
        lblHeatingSEDefault.Visible = Not bDH
        nudHeatSSEFF.Visible = Not bDH
        btnGetHeatingDefault.Visible = Not bDH
        lblDH.Visible = bDH

        Call Me.grpSeasonalEfficiencyHeating.ResumeLayout()

	End Sub


    Private Sub SetControlStatesVariableSpeedPump()

        ' Want to set control states for Variable Speed Pump Types, depending
        ' on the HVAC system type.
        ' In addition, this will be affected by the chosen option for variable speed pump
        ' LTHW and BOTH pumps are not allowable for some system types.
        '
        ' In summary
        ' (0) If the HVAC system is not capable or variable pump, there is only one option "Not present"
        ' (1) If the HVAC is capable of "LTHW var pumps" only :
        '       Hide the option for "BOTH pumps"
        ' (2) If it is capable of both types of VSP, then can do all options.

        Dim strHVACType As String
        ' The lookup uses the stripped type text, not the raw combo text.
        strHVACType = StripHVACTypeText(cboHVACType.Text, m_bCooling)

        Dim VariableSpeedPumpsAllowedType As eHVACVariableSpeedPumpAllowedType
        VariableSpeedPumpsAllowedType = eHVACVariableSpeedPumpAllowedType.NONE

        VariableSpeedPumpsAllowedType = GetHVACVariableSpeedPumpsAllowedType(strHVACType)


        ' config control states.
        Select Case VariableSpeedPumpsAllowedType

            Case eHVACVariableSpeedPumpAllowedType.NONE

                ' VSP not allowed. - only allow 'NO'.
                Me.optVariableSpeedPumpNo.Checked = True
                ' Setting Checked raises CheckedChanged, which calls this method again. The nested
                ' call finds No already checked and changes nothing more. No is checked before the
                ' options are disabled so the disabled set still shows a valid choice.
                Me.optVariableSpeedPumpNo.Enabled = False
                Me.optVariableSpeedPumpLTHW.Enabled = False
                Me.optVariableSpeedPumpBoth.Enabled = False

            Case eHVACVariableSpeedPumpAllowedType.NONE_LTHW

                ' Set multiple choices but don't let 'both' be set.
                If optVariableSpeedPumpBoth.Checked = True Then
                    ' Moving the choice off Both re-enters this method through CheckedChanged. The
                    ' nested pass sees Both unchecked and stops.
                    optVariableSpeedPumpLTHW.Checked() = True ' make sure you don't send 'both' into this state
                    ' it will reset the current value to LTHW.
                End If
                Me.optVariableSpeedPumpNo.Enabled = True
                Me.optVariableSpeedPumpLTHW.Enabled = True
                Me.optVariableSpeedPumpBoth.Enabled = False

            Case eHVACVariableSpeedPumpAllowedType.NONE_BOTH

                ' lets all states be set
                If Me.optVariableSpeedPumpLTHW.Checked = True Then
                    ' In this case only No or Both can be chosen, so an LTHW choice is moved to
                    ' Both.
                    Me.optVariableSpeedPumpBoth.Checked = True ' make sure you don't send 'LTHW' into this state
                    ' it will reset the current value to BOTH.
                End If
                Me.optVariableSpeedPumpNo.Enabled = True
                Me.optVariableSpeedPumpLTHW.Enabled = False
                Me.optVariableSpeedPumpBoth.Enabled = True

        End Select

        ' config the variable speed pump type group if needed.
        Dim bEnabled As Boolean = False
        ' This runs after the Select so it sees any choice changed above. For example, NONE_LTHW
        ' with LTHW checked enables the pump type list, and with No checked the list stays
        ' disabled.
        bEnabled = (VariableSpeedPumpsAllowedType <> eHVACVariableSpeedPumpAllowedType.NONE) And (Me.optVariableSpeedPumpNo.Checked = False)
        Me.lblVariableSpeedPumpType.Enabled = bEnabled
        Me.cmbVariableSpeedPumpType.Enabled = bEnabled

    End Sub

    ''' <summary>
    ''' Toggling chk1998 blanks the shown heating default. The change is ignored while the form
    ''' fills from the class.
    ''' </summary>
    Private Sub chk1998_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chk1998.CheckedChanged

        If m_IsInPopulateSettingsFromClass Then Exit Sub

        lblHeatingSEDefault.Text = ""

    End Sub

    ''' <summary>
    ''' All three pump options run the same state rules on any change. Errors are reported here
    ''' rather than thrown out of the event.
    ''' </summary>
    Private Sub optVariableSpeedPumpNo_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optVariableSpeedPumpNo.CheckedChanged
        Try

            Call SetControlStatesVariableSpeedPump()

        Catch ex As Exception

            ReportError(ex)

        End Try

    End Sub

    Private Sub optVariableSpeedPumpLTHW_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optVariableSpeedPumpLTHW.CheckedChanged
        Try

            Call SetControlStatesVariableSpeedPump()

        Catch ex As Exception

            ReportError(ex)

        End Try
    End Sub

    Private Sub optVariableSpeedPumpBoth_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optVariableSpeedPumpBoth.CheckedChanged
        Try

            Call SetControlStatesVariableSpeedPump()

        Catch ex As Exception

            ReportError(ex)

        End Try
    End Sub

End Class
