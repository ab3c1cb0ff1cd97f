' Moves an audit object's four sections (construction, geometry, HVAC/DHW, lighting) between the
' object and four child entry controls, one section per child, in both directions.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Public Class ctlEPBDAudit
    Public Sub New()

        InitializeComponent()
        HelpProvider1.HelpNamespace = basGlobal.GetHelpNamespace()

    End Sub
    ''' <summary>
    ''' Copies each child control's values into its matching section; pEPBDAudit must not be
    ''' Nothing.
    ''' </summary>
    Public Sub TransferFromControls(ByVal pEPBDAudit As clsEPBDAudit)

        Me.ctlEPBDAuditEntry_Construction.TransferFromControls(pEPBDAudit.Construction)
        Me.ctlEPBDAuditEntry_Geometry.TransferFromControls(pEPBDAudit.Geometry)
        Me.ctlEPBDAuditEntry_HVAC_DHW.TransferFromControls(pEPBDAudit.HVAC_DHW)
        Me.ctlEPBDAuditEntry_Lighting.TransferFromControls(pEPBDAudit.Lighting)

    End Sub
    ''' <summary>
    ''' Reverse of TransferFromControls, filling each child control from its section.
    ''' </summary>
    Public Sub TransferToControls(ByVal pEPBDAudit As clsEPBDAudit)

        Me.ctlEPBDAuditEntry_Construction.TransferToControls(pEPBDAudit.Construction)
        Me.ctlEPBDAuditEntry_Geometry.TransferToControls(pEPBDAudit.Geometry)
        Me.ctlEPBDAuditEntry_HVAC_DHW.TransferToControls(pEPBDAudit.HVAC_DHW)
        Me.ctlEPBDAuditEntry_Lighting.TransferToControls(pEPBDAudit.Lighting)

    End Sub

End Class
