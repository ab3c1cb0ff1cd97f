Partial Class frmHVACSettings
    Inherits System.Windows.Forms.Form

    Friend WithEvents grpCOOL_GEN_EER As System.Windows.Forms.GroupBox
    Friend WithEvents grpCOOL_GEN_SEER As System.Windows.Forms.GroupBox
    Friend WithEvents nudCOOL_GEN_SEER As PriraRia.ctlNumericUpDown
    Friend WithEvents nudCOOL_GEN_EER As PriraRia.ctlNumericUpDown
    Friend WithEvents lblLabel8 As System.Windows.Forms.Label
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents lblInOrder As System.Windows.Forms.Label
    Friend WithEvents lblDH As System.Windows.Forms.Label
    Friend WithEvents lblCoolingFuelType As System.Windows.Forms.Label
    Friend WithEvents cboCoolingFuelType As System.Windows.Forms.ComboBox
    Friend WithEvents lblVentilationNote As System.Windows.Forms.Label
    Friend WithEvents lblCoolingNote As System.Windows.Forms.Label
    Friend WithEvents lblSystemAdjustmentsNote As System.Windows.Forms.Label
    Friend WithEvents chk1998 As System.Windows.Forms.CheckBox
    Friend WithEvents grpAirLeakageSFP As System.Windows.Forms.GroupBox
    Friend WithEvents lblCooling As System.Windows.Forms.Label
    Friend WithEvents lblHeating As System.Windows.Forms.Label
    Friend WithEvents lblAuxEnergy As System.Windows.Forms.Label
    Friend WithEvents lblAirLeakage As System.Windows.Forms.Label
    Friend WithEvents lblSpecificFanPower As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblCoolingAirLeakage As System.Windows.Forms.Label
    Friend WithEvents lblHeatingAirLeakage As System.Windows.Forms.Label
    Friend WithEvents lblAuxEnergyAirLeakage As System.Windows.Forms.Label
    Friend WithEvents lblCoolingSFP As System.Windows.Forms.Label
    Friend WithEvents lblHeatingSFP As System.Windows.Forms.Label
    Friend WithEvents lblAuxEnergySFP As System.Windows.Forms.Label
    Friend WithEvents grpVariableSpeedPump As System.Windows.Forms.GroupBox
    Friend WithEvents optVariableSpeedPumpNo As System.Windows.Forms.RadioButton
    Friend WithEvents optVariableSpeedPumpLTHW As System.Windows.Forms.RadioButton
    Friend WithEvents optVariableSpeedPumpBoth As System.Windows.Forms.RadioButton
    Friend WithEvents lblVariableSpeedPumpType As System.Windows.Forms.Label
    Friend WithEvents cmbVariableSpeedPumpType As System.Windows.Forms.ComboBox
    Friend WithEvents tabHVACBivalentData As System.Windows.Forms.TabPage
    Friend WithEvents ctlHVACBivalentData As PriraRia.ctlHVACBivalentData
    Friend WithEvents chkHeatrecoveryVariableEfficiency As System.Windows.Forms.CheckBox
End Class
