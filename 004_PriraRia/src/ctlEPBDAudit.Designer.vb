Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEPBDAudit
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPageConstruction As System.Windows.Forms.TabPage
    Friend WithEvents TabPageGeometry As System.Windows.Forms.TabPage
    Friend WithEvents TabPageHVACDHW As System.Windows.Forms.TabPage
    Friend WithEvents TabPageLighting As System.Windows.Forms.TabPage

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlEPBDAuditEntry_Construction As PriraRia.ctlEPBDAuditEntry
    Friend WithEvents ctlEPBDAuditEntry_Geometry As PriraRia.ctlEPBDAuditEntry
    Friend WithEvents ctlEPBDAuditEntry_HVAC_DHW As PriraRia.ctlEPBDAuditEntry
    Friend WithEvents ctlEPBDAuditEntry_Lighting As PriraRia.ctlEPBDAuditEntry
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.TabPageConstruction = New System.Windows.Forms.TabPage
        Me.ctlEPBDAuditEntry_Construction = New PriraRia.ctlEPBDAuditEntry
        Me.TabPageGeometry = New System.Windows.Forms.TabPage
        Me.ctlEPBDAuditEntry_Geometry = New PriraRia.ctlEPBDAuditEntry
        Me.TabPageHVACDHW = New System.Windows.Forms.TabPage
        Me.ctlEPBDAuditEntry_HVAC_DHW = New PriraRia.ctlEPBDAuditEntry
        Me.TabPageLighting = New System.Windows.Forms.TabPage
        Me.ctlEPBDAuditEntry_Lighting = New PriraRia.ctlEPBDAuditEntry
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.tabMain.SuspendLayout()
        Me.TabPageConstruction.SuspendLayout()
        Me.TabPageGeometry.SuspendLayout()
        Me.TabPageHVACDHW.SuspendLayout()
        Me.TabPageLighting.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.TabPageConstruction)
        Me.tabMain.Controls.Add(Me.TabPageGeometry)
        Me.tabMain.Controls.Add(Me.TabPageHVACDHW)
        Me.tabMain.Controls.Add(Me.TabPageLighting)
        Me.HelpProvider1.SetHelpKeyword(Me.tabMain, "EPBD_AUDIT_window.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.tabMain, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.tabMain, True)
        Me.tabMain.Size = New System.Drawing.Size(680, 496)
        Me.tabMain.TabIndex = 0
        '
        'TabPageConstruction
        '
        Me.TabPageConstruction.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPageConstruction.Controls.Add(Me.ctlEPBDAuditEntry_Construction)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPageConstruction, "EPBD_AUDIT_window.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.TabPageConstruction, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageConstruction.Location = New System.Drawing.Point(4, 22)
        Me.TabPageConstruction.Name = "TabPageConstruction"
        Me.HelpProvider1.SetShowHelp(Me.TabPageConstruction, True)
        Me.TabPageConstruction.Size = New System.Drawing.Size(672, 470)
        Me.TabPageConstruction.TabIndex = 0
        Me.TabPageConstruction.Text = "Concise evidence for Construction"
        '
        'ctlEPBDAuditEntry_Construction
        '
        Me.ctlEPBDAuditEntry_Construction.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ctlEPBDAuditEntry_Construction.Location = New System.Drawing.Point(8, 8)
        Me.ctlEPBDAuditEntry_Construction.Name = "ctlEPBDAuditEntry_Construction"
        Me.ctlEPBDAuditEntry_Construction.Size = New System.Drawing.Size(656, 456)
        Me.ctlEPBDAuditEntry_Construction.TabIndex = 0
        Me.ctlEPBDAuditEntry_Construction.Topic = "Please introduce concise supporting evidence for over-writing default values of c" & _
            "onstructions"
        '
        'TabPageGeometry
        '
        Me.TabPageGeometry.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPageGeometry.Controls.Add(Me.ctlEPBDAuditEntry_Geometry)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPageGeometry, "EPBD_AUDIT_window.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.TabPageGeometry, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageGeometry.Location = New System.Drawing.Point(4, 22)
        Me.TabPageGeometry.Name = "TabPageGeometry"
        Me.HelpProvider1.SetShowHelp(Me.TabPageGeometry, True)
        Me.TabPageGeometry.Size = New System.Drawing.Size(672, 470)
        Me.TabPageGeometry.TabIndex = 1
        Me.TabPageGeometry.Text = "Concise evidence for Geometry"
        '
        'ctlEPBDAuditEntry_Geometry
        '
        Me.ctlEPBDAuditEntry_Geometry.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ctlEPBDAuditEntry_Geometry.Location = New System.Drawing.Point(8, 8)
        Me.ctlEPBDAuditEntry_Geometry.Name = "ctlEPBDAuditEntry_Geometry"
        Me.ctlEPBDAuditEntry_Geometry.Size = New System.Drawing.Size(656, 456)
        Me.ctlEPBDAuditEntry_Geometry.TabIndex = 0
        Me.ctlEPBDAuditEntry_Geometry.Topic = "Please introduce concise supporting evidence for over-writing default values of ge" & _
            "ometry"
        '
        'TabPageHVACDHW
        '
        Me.TabPageHVACDHW.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPageHVACDHW.Controls.Add(Me.ctlEPBDAuditEntry_HVAC_DHW)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPageHVACDHW, "EPBD_AUDIT_window.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.TabPageHVACDHW, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageHVACDHW.Location = New System.Drawing.Point(4, 22)
        Me.TabPageHVACDHW.Name = "TabPageHVACDHW"
        Me.HelpProvider1.SetShowHelp(Me.TabPageHVACDHW, True)
        Me.TabPageHVACDHW.Size = New System.Drawing.Size(672, 470)
        Me.TabPageHVACDHW.TabIndex = 2
        Me.TabPageHVACDHW.Text = "Concise evidence for HVAC && DHW"
        '
        'ctlEPBDAuditEntry_HVAC_DHW
        '
        Me.ctlEPBDAuditEntry_HVAC_DHW.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ctlEPBDAuditEntry_HVAC_DHW.Location = New System.Drawing.Point(8, 8)
        Me.ctlEPBDAuditEntry_HVAC_DHW.Name = "ctlEPBDAuditEntry_HVAC_DHW"
        Me.ctlEPBDAuditEntry_HVAC_DHW.Size = New System.Drawing.Size(656, 456)
        Me.ctlEPBDAuditEntry_HVAC_DHW.TabIndex = 0
        Me.ctlEPBDAuditEntry_HVAC_DHW.Topic = "Please introduce concise supporting evidence for over-writing default values of H" & _
            "VACs and DHWs"
        '
        'TabPageLighting
        '
        Me.TabPageLighting.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPageLighting.Controls.Add(Me.ctlEPBDAuditEntry_Lighting)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPageLighting, "EPBD_AUDIT_window.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.TabPageLighting, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageLighting.Location = New System.Drawing.Point(4, 22)
        Me.TabPageLighting.Name = "TabPageLighting"
        Me.HelpProvider1.SetShowHelp(Me.TabPageLighting, True)
        Me.TabPageLighting.Size = New System.Drawing.Size(672, 470)
        Me.TabPageLighting.TabIndex = 3
        Me.TabPageLighting.Text = "Concise evidence for Lighting"
        '
        'ctlEPBDAuditEntry_Lighting
        '
        Me.ctlEPBDAuditEntry_Lighting.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ctlEPBDAuditEntry_Lighting.Location = New System.Drawing.Point(8, 8)
        Me.ctlEPBDAuditEntry_Lighting.Name = "ctlEPBDAuditEntry_Lighting"
        Me.ctlEPBDAuditEntry_Lighting.Size = New System.Drawing.Size(656, 456)
        Me.ctlEPBDAuditEntry_Lighting.TabIndex = 0
        Me.ctlEPBDAuditEntry_Lighting.Topic = "Please introduce concise supporting evidence for over-writing default values of l" & _
            "ighting"
        '
        'ctlEPBDAudit
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.tabMain)
        Me.HelpProvider1.SetHelpKeyword(Me, "")
        Me.Name = "ctlEPBDAudit"
        Me.HelpProvider1.SetShowHelp(Me, False)
        Me.Size = New System.Drawing.Size(680, 496)
        Me.tabMain.ResumeLayout(False)
        Me.TabPageConstruction.ResumeLayout(False)
        Me.TabPageGeometry.ResumeLayout(False)
        Me.TabPageHVACDHW.ResumeLayout(False)
        Me.TabPageLighting.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
