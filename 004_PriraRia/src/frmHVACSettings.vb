' Partial WinForms dialog class for HVAC settings: the constructor builds the designer controls
' and then points the help provider at the shared help namespace, and Dispose frees the designer's
' component container. Controls are declared WithEvents so that handlers using Handles clauses can
' bind to their events.
Partial Friend Class frmHVACSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cboHeatSource As System.Windows.Forms.ComboBox
    Friend WithEvents lblHeatSource As System.Windows.Forms.Label
    Friend WithEvents cboFuelType As System.Windows.Forms.ComboBox
    Friend WithEvents lblFuelType As System.Windows.Forms.Label
    Friend WithEvents nudHeatSSEFF As ctlNumericUpDown
    Friend WithEvents lblHVACType As System.Windows.Forms.Label
    Friend WithEvents txtName As gGlobalValidatedTextBoxCntrl
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents tabctrlHVAC As System.Windows.Forms.TabControl
    Friend WithEvents tabVentilation As System.Windows.Forms.TabPage
    Friend WithEvents cboHeatRecovery As System.Windows.Forms.ComboBox
    Friend WithEvents lblHeatRecovery As System.Windows.Forms.Label
    Friend WithEvents tabCooling As System.Windows.Forms.TabPage
    Friend WithEvents tabHeating As System.Windows.Forms.TabPage
    Friend WithEvents chkUsesCHP As System.Windows.Forms.CheckBox
    Friend WithEvents grpSystemHeating As System.Windows.Forms.GroupBox
    Friend WithEvents grpSeasonalEfficiencyHeating As System.Windows.Forms.GroupBox
    Friend WithEvents optUseDefaultHeating As System.Windows.Forms.RadioButton
    Friend WithEvents optEnterManuallyHeating As System.Windows.Forms.RadioButton
    Friend WithEvents grpSystemCooling As System.Windows.Forms.GroupBox
    Friend WithEvents lblPackChillerType As System.Windows.Forms.Label

    'local variable(s) to hold property value(s)
    Private m_HVACType As clsHVACType
    Private m_HVACTypes As clsHVACTypes

    Private m_bCooling As Boolean
    Private m_bCoolingSEER As Boolean
    Private m_bCoolingEER As Boolean

    Private m_OriginalName As String

    Private m_IsInPopulateSettingsFromClass As Boolean = False

    Private m_cHVACBivalentDataBACKUP As clsHVACBivalentData

    ''' <summary>
    ''' InitializeComponent runs first so that designer-created members such as HelpProvider1 exist
    ''' before the help namespace is assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        HelpProvider1.HelpNamespace = basGlobal.GetHelpNamespace()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose, not during finalization. It can
        ' be Nothing when no designer component needed a container, hence the check.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own handle and child controls are
        ' released even when there is no container.
        MyBase.Dispose(disposing)
    End Sub

End Class
