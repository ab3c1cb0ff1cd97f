''' <summary>
''' Lets the user choose which groups of zone attributes a zone paste should carry over, using six
''' checkboxes and All/None buttons. GetZonePasteAttribSel reads the checkboxes into one combined
''' clsZone.eZonePasteAttribSel value. ZoneAttribSelAll and ZoneAttribSelNone set every checkbox at
''' once, and the button click handlers call them. The checkboxes hold all the state, so the
''' returned value reflects them at the moment of the call.
''' </summary>
Public Class ctlZonePasteAttribSel

    'Attribute Settings for Zone Pasting
    Public Function GetZonePasteAttribSel() As clsZone.eZonePasteAttribSel
        Dim eZonePasteAttribSel As clsZone.eZonePasteAttribSel
        ' Each checked box below is ORed into this starting value, so with nothing checked NONE is
        ' returned.
        eZonePasteAttribSel = clsZone.eZonePasteAttribSel.NONE

        ' The checks are independent, so any mix combines; e.g. General and DHW checked gives
        ' General_Settings Or DHW_Settings.
        If chkZonePasteAttrib_GeneralSettings.Checked Then
            eZonePasteAttribSel = eZonePasteAttribSel Or clsZone.eZonePasteAttribSel.General_Settings
        End If

        If chkZonePasteAttrib_FabricPerformance_ThermalBridges.Checked Then
            eZonePasteAttribSel = eZonePasteAttribSel Or clsZone.eZonePasteAttribSel.Fabric_Performance_Thermal_Bridges
        End If

        If chkZonePasteAttrib_Ventilation_Exhaust.Checked Then
            eZonePasteAttribSel = eZonePasteAttribSel Or clsZone.eZonePasteAttribSel.Ventilation_Exhaust_Settings
        End If

        If chkZonePasteAttrib_Lighting.Checked Then
            eZonePasteAttribSel = eZonePasteAttribSel Or clsZone.eZonePasteAttribSel.Lighting_Settings
        End If

        If chkZonePasteAttrib_HVAC.Checked Then
            eZonePasteAttribSel = eZonePasteAttribSel Or clsZone.eZonePasteAttribSel.HVAC_Settings
        End If

        If chkZonePasteAttrib_DHW.Checked Then
            eZonePasteAttribSel = eZonePasteAttribSel Or clsZone.eZonePasteAttribSel.DHW_Settings
        End If

        ' Assigning to the function name sets the return value.
        GetZonePasteAttribSel = eZonePasteAttribSel
    End Function

    'Select the "All" Button
    Public Sub ZoneAttribSelAll()
        ' After this, a GetZonePasteAttribSel call returns all six flags ORed together.
        chkZonePasteAttrib_GeneralSettings.Checked = True
        chkZonePasteAttrib_FabricPerformance_ThermalBridges.Checked = True
        chkZonePasteAttrib_Ventilation_Exhaust.Checked = True
        chkZonePasteAttrib_Lighting.Checked = True
        chkZonePasteAttrib_HVAC.Checked = True
        chkZonePasteAttrib_DHW.Checked = True
    End Sub

    'Select the "None" Button
    Public Sub ZoneAttribSelNone()
        ' After this, GetZonePasteAttribSel returns NONE.
        chkZonePasteAttrib_GeneralSettings.Checked = False
        chkZonePasteAttrib_FabricPerformance_ThermalBridges.Checked = False
        chkZonePasteAttrib_Ventilation_Exhaust.Checked = False
        chkZonePasteAttrib_Lighting.Checked = False
        chkZonePasteAttrib_HVAC.Checked = False
        chkZonePasteAttrib_DHW.Checked = False
    End Sub

    Private Sub btnZonePasteAttrib_ALL_Click(sender As System.Object, e As System.EventArgs) Handles btnZonePasteAttrib_ALL.Click
        ' The button and outside callers share one path through the public method.
        ZoneAttribSelAll()
    End Sub

    Private Sub btnZonePasteAttrib_NONE_Click(sender As System.Object, e As System.EventArgs) Handles btnZonePasteAttrib_NONE.Click
        ZoneAttribSelNone()
    End Sub
End Class
