' Asks the user which zone attributes to paste and returns the choice as a
' clsZone.eZonePasteAttribSel value. GetZonePasteAttribSel creates and disposes the form and calls
' Display. Display preselects every attribute, shows the form, and reads the control's selection
' only after OK.
Option Strict On
Imports CADImport
Public Class frmZonePasteAttribSel

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	''' <summary>
	''' Only btnOK sets OK, so any other way of dismissing the form leaves Cancel.
	''' </summary>
	Private m_DialogResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Cancel

	Public Function Display(ByVal pOwner As System.Windows.Forms.IWin32Window, ByRef pOutPasteZoneAttribSel As clsZone.eZonePasteAttribSel) As System.Windows.Forms.DialogResult

		' Set first, so a cancelled dialog hands back NONE.
		pOutPasteZoneAttribSel = clsZone.eZonePasteAttribSel.NONE
		Me.ctlZonePasteAttribSel.ZoneAttribSelAll()
		ShowDialogWithDoEventsAfterwards(Me)
		If m_DialogResult = Windows.Forms.DialogResult.OK Then
			pOutPasteZoneAttribSel = Me.ctlZonePasteAttribSel.GetZonePasteAttribSel()
		End If
		Return m_DialogResult

	End Function

	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		m_DialogResult = Windows.Forms.DialogResult.OK
		' Hiding rather than closing keeps ctlZonePasteAttribSel available for Display to read.
		Me.Hide()
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		m_DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Hide()
	End Sub

	Public Shared Function GetZonePasteAttribSel(ByVal pOwner As System.Windows.Forms.IWin32Window) As clsZone.eZonePasteAttribSel

		Dim lPasteZoneAttribSel As clsZone.eZonePasteAttribSel = clsZone.eZonePasteAttribSel.NONE
		Dim lDlgResult As Windows.Forms.DialogResult = Windows.Forms.DialogResult.Cancel
		Using lfrmZonePasteAttribSel As New frmZonePasteAttribSel()
			lDlgResult = lfrmZonePasteAttribSel.Display(pOwner, lPasteZoneAttribSel)
			' Any result other than OK yields NONE to the caller.
			If lDlgResult <> Windows.Forms.DialogResult.OK Then
				lPasteZoneAttribSel = clsZone.eZonePasteAttribSel.NONE
			End If
		End Using
		Return lPasteZoneAttribSel

	End Function
End Class
