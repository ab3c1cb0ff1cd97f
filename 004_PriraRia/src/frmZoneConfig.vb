''' <summary>
''' Hosts the zone configuration control and routes the form's menu and button actions to it. On
''' load every paste attribute is selected and the control fills its zones from this form. Undo and
''' redo clear the control's zones, let the main form change the model, then reset and redraw them.
''' Closing clears the zones again.
''' </summary>
Public Class frmZoneConfig

    Public Sub New()
        InitializeComponent()

        ' Set after InitializeComponent, since HelpProvider1 is created there.
        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    Private Sub frmZoneConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Selects all attributes before the zones are filled.
        ctlZonePasteAttribSel.ZoneAttribSelAll()
        CtlZoneConfig1.PopulateZones(Me)

    End Sub

    Private Sub btnPasteZoneAttributes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPasteZoneAttributes.Click

        CtlZoneConfig1.PasteZoneAttributes()

    End Sub

    Private Sub chkSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectAll.CheckedChanged
        ' The select-all box passes its checked state to every zone entry.
        If chkSelectAll.Checked Then
            CtlZoneConfig1.CheckAll(True)
        Else
            CtlZoneConfig1.CheckAll(False)
        End If
    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub mnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndo.Click

        ' Zones are cleared before the main form undoes and rebuilt after it, so the control holds
        ' nothing from before the change.
        CtlZoneConfig1.ClearZones()
        g_MainForm.Undo(True)
        CtlZoneConfig1.ResetZones()
        CtlZoneConfig1.RedrawZones()

    End Sub

    Private Sub mnuRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRedo.Click

        CtlZoneConfig1.ClearZones()
        g_MainForm.Redo()
        CtlZoneConfig1.ResetZones()
        CtlZoneConfig1.RedrawZones()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    Private Sub frmZoneConfig_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        ' Clearing on close releases the zones whatever way the form was closed.
        CtlZoneConfig1.ClearZones()

    End Sub
End Class
