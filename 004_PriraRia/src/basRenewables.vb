' Opens a modal editor for one kind of renewable system and reports whether the user accepted it.
' Three of the functions share frmRenewableTypes and differ only in the type passed to Initialise
' and in their captions, while solar collectors use frmTSCs.
Option Strict Off
Option Explicit On
Public Module basRenewables

Public Function EditSESs(ByVal oParent As Object) As Boolean
	Using oSESForm As New frmRenewableTypes
		With oSESForm
			' The type passed here picks which renewable list the shared form edits, so this call
			' comes before the dialog is shown.
			.Initialise(eRenewable.SES)
			.Text = "Edit Solar Hot Water Systems"
			.lblName.Text = "Solar Hot Water Systems"
			Call ShowDialogWithDoEventsAfterwards(oSESForm, oParent)
			' The Tag check ignores case, and any other value returns False. It is read inside
			' Using, before the form is disposed.
			If UCase(.Tag) = "OK" Then
				EditSESs = True
			Else
				EditSESs = False
			End If
		End With
	End Using
End Function

Public Function EditPVSs(ByVal oParent As Object) As Boolean
	Using oSESForm As New frmRenewableTypes
		With oSESForm
			.Initialise(eRenewable.PVS)
			.Text = "Edit Photovoltaic Systems"
			.lblName.Text = "Photovoltaic Systems"
			Call ShowDialogWithDoEventsAfterwards(oSESForm, oParent)
			If UCase(.Tag) = "OK" Then
				EditPVSs = True
			Else
				EditPVSs = False
			End If
		End With
	End Using
End Function

Public Function EditWindGens(ByVal oParent As Object) As Boolean
	Using oWindGenForm As New frmRenewableTypes
		With oWindGenForm
			.Initialise(eRenewable.WindGen)
			.Text = "Edit Wind Turbines"
			.lblName.Text = "Wind Turbines"
			Call ShowDialogWithDoEventsAfterwards(oWindGenForm, oParent)
			If UCase(.Tag) = "OK" Then
				EditWindGens = True
			Else
				EditWindGens = False
			End If
		End With
	End Using
End Function

Public Function EditSCs(ByVal oParent As Object) As Boolean
	Using oSCForm As New frmTSCs
		With oSCForm
			' Initialise takes no type argument here, and there is no lblName caption to set.
			.Initialise()
			.Text = "Edit Solar Collectors"
			Call ShowDialogWithDoEventsAfterwards(oSCForm, oParent)
			If UCase(.Tag) = "OK" Then
				EditSCs = True
			Else
				EditSCs = False
			End If
		End With
	End Using
End Function

End Module
