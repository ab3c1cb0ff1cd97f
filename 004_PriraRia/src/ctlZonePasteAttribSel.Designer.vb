<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlZonePasteAttribSel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grpZonePasteAttribSel As System.Windows.Forms.GroupBox
    Friend WithEvents btnZonePasteAttrib_NONE As System.Windows.Forms.Button
    Friend WithEvents btnZonePasteAttrib_ALL As System.Windows.Forms.Button
    Friend WithEvents chkZonePasteAttrib_DHW As System.Windows.Forms.CheckBox
    Friend WithEvents chkZonePasteAttrib_HVAC As System.Windows.Forms.CheckBox
    Friend WithEvents chkZonePasteAttrib_Lighting As System.Windows.Forms.CheckBox
    Friend WithEvents chkZonePasteAttrib_FabricPerformance_ThermalBridges As System.Windows.Forms.CheckBox
    Friend WithEvents chkZonePasteAttrib_GeneralSettings As System.Windows.Forms.CheckBox
    Friend WithEvents chkZonePasteAttrib_Ventilation_Exhaust As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpZonePasteAttribSel = New System.Windows.Forms.GroupBox()
        Me.btnZonePasteAttrib_NONE = New System.Windows.Forms.Button()
        Me.btnZonePasteAttrib_ALL = New System.Windows.Forms.Button()
        Me.chkZonePasteAttrib_DHW = New System.Windows.Forms.CheckBox()
        Me.chkZonePasteAttrib_HVAC = New System.Windows.Forms.CheckBox()
        Me.chkZonePasteAttrib_Lighting = New System.Windows.Forms.CheckBox()
        Me.chkZonePasteAttrib_Ventilation_Exhaust = New System.Windows.Forms.CheckBox()
        Me.chkZonePasteAttrib_FabricPerformance_ThermalBridges = New System.Windows.Forms.CheckBox()
        Me.chkZonePasteAttrib_GeneralSettings = New System.Windows.Forms.CheckBox()
        Me.grpZonePasteAttribSel.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpZonePasteAttribSel
        '
        Me.grpZonePasteAttribSel.Controls.Add(Me.btnZonePasteAttrib_NONE)
        Me.grpZonePasteAttribSel.Controls.Add(Me.btnZonePasteAttrib_ALL)
        Me.grpZonePasteAttribSel.Controls.Add(Me.chkZonePasteAttrib_DHW)
        Me.grpZonePasteAttribSel.Controls.Add(Me.chkZonePasteAttrib_HVAC)
        Me.grpZonePasteAttribSel.Controls.Add(Me.chkZonePasteAttrib_Lighting)
        Me.grpZonePasteAttribSel.Controls.Add(Me.chkZonePasteAttrib_Ventilation_Exhaust)
        Me.grpZonePasteAttribSel.Controls.Add(Me.chkZonePasteAttrib_FabricPerformance_ThermalBridges)
        Me.grpZonePasteAttribSel.Controls.Add(Me.chkZonePasteAttrib_GeneralSettings)
        Me.grpZonePasteAttribSel.Location = New System.Drawing.Point(0, 0)
        Me.grpZonePasteAttribSel.Name = "grpZonePasteAttribSel"
        Me.grpZonePasteAttribSel.Size = New System.Drawing.Size(768, 40)
        Me.grpZonePasteAttribSel.TabIndex = 0
        Me.grpZonePasteAttribSel.TabStop = False
        Me.grpZonePasteAttribSel.Text = "Selection of Zone Attributes for Pasting"
        '
        'btnZonePasteAttrib_NONE
        '
        Me.btnZonePasteAttrib_NONE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnZonePasteAttrib_NONE.Location = New System.Drawing.Point(680, 12)
        Me.btnZonePasteAttrib_NONE.Name = "btnZonePasteAttrib_NONE"
        Me.btnZonePasteAttrib_NONE.Size = New System.Drawing.Size(80, 24)
        Me.btnZonePasteAttrib_NONE.TabIndex = 7
        Me.btnZonePasteAttrib_NONE.Text = "Select None"
        Me.btnZonePasteAttrib_NONE.UseVisualStyleBackColor = False
        '
        'btnZonePasteAttrib_ALL
        '
        Me.btnZonePasteAttrib_ALL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnZonePasteAttrib_ALL.Location = New System.Drawing.Point(592, 12)
        Me.btnZonePasteAttrib_ALL.Name = "btnZonePasteAttrib_ALL"
        Me.btnZonePasteAttrib_ALL.Size = New System.Drawing.Size(80, 24)
        Me.btnZonePasteAttrib_ALL.TabIndex = 6
        Me.btnZonePasteAttrib_ALL.Text = "Select All"
        Me.btnZonePasteAttrib_ALL.UseVisualStyleBackColor = False
        '
        'chkZonePasteAttrib_DHW
        '
        Me.chkZonePasteAttrib_DHW.Location = New System.Drawing.Point(536, 15)
        Me.chkZonePasteAttrib_DHW.Name = "chkZonePasteAttrib_DHW"
        Me.chkZonePasteAttrib_DHW.Size = New System.Drawing.Size(56, 18)
        Me.chkZonePasteAttrib_DHW.TabIndex = 5
        Me.chkZonePasteAttrib_DHW.Text = "DHW"
        '
        'chkZonePasteAttrib_HVAC
        '
        Me.chkZonePasteAttrib_HVAC.Location = New System.Drawing.Point(456, 15)
        Me.chkZonePasteAttrib_HVAC.Name = "chkZonePasteAttrib_HVAC"
        Me.chkZonePasteAttrib_HVAC.Size = New System.Drawing.Size(56, 18)
        Me.chkZonePasteAttrib_HVAC.TabIndex = 4
        Me.chkZonePasteAttrib_HVAC.Text = "HVAC"
        '
        'chkZonePasteAttrib_Lighting
        '
        Me.chkZonePasteAttrib_Lighting.Location = New System.Drawing.Point(376, 15)
        Me.chkZonePasteAttrib_Lighting.Name = "chkZonePasteAttrib_Lighting"
        Me.chkZonePasteAttrib_Lighting.Size = New System.Drawing.Size(64, 18)
        Me.chkZonePasteAttrib_Lighting.TabIndex = 3
        Me.chkZonePasteAttrib_Lighting.Text = "Lighting"
        '
        'chkZonePasteAttrib_Ventilation_Exhaust
        '
        Me.chkZonePasteAttrib_Ventilation_Exhaust.Location = New System.Drawing.Point(224, 15)
        Me.chkZonePasteAttrib_Ventilation_Exhaust.Name = "chkZonePasteAttrib_Ventilation_Exhaust"
        Me.chkZonePasteAttrib_Ventilation_Exhaust.Size = New System.Drawing.Size(136, 18)
        Me.chkZonePasteAttrib_Ventilation_Exhaust.TabIndex = 2
        Me.chkZonePasteAttrib_Ventilation_Exhaust.Text = "Ventilation && Exhaust"
        '
        'chkZonePasteAttrib_FabricPerformance_ThermalBridges
        '
        Me.chkZonePasteAttrib_FabricPerformance_ThermalBridges.Location = New System.Drawing.Point(136, 15)
        Me.chkZonePasteAttrib_FabricPerformance_ThermalBridges.Name = "chkZonePasteAttrib_FabricPerformance_ThermalBridges"
        Me.chkZonePasteAttrib_FabricPerformance_ThermalBridges.Size = New System.Drawing.Size(64, 18)
        Me.chkZonePasteAttrib_FabricPerformance_ThermalBridges.TabIndex = 1
        Me.chkZonePasteAttrib_FabricPerformance_ThermalBridges.Text = "Fabric"
        '
        'chkZonePasteAttrib_GeneralSettings
        '
        Me.chkZonePasteAttrib_GeneralSettings.Location = New System.Drawing.Point(8, 15)
        Me.chkZonePasteAttrib_GeneralSettings.Name = "chkZonePasteAttrib_GeneralSettings"
        Me.chkZonePasteAttrib_GeneralSettings.Size = New System.Drawing.Size(112, 18)
        Me.chkZonePasteAttrib_GeneralSettings.TabIndex = 0
        Me.chkZonePasteAttrib_GeneralSettings.Text = "General Settings"
        '
        'ctlZonePasteAttribSel
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.grpZonePasteAttribSel)
        Me.Name = "ctlZonePasteAttribSel"
        Me.Size = New System.Drawing.Size(768, 40)
        Me.grpZonePasteAttribSel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
