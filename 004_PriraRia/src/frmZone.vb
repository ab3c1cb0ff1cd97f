' Declares the controls, state fields, constructor and disposal for a Windows Forms dialog built
' around a clsZone object. The constructor builds the controls through InitializeComponent and
' only then configures the help provider, so that order must be kept. The fields hold the zone, an
' activity number, a name string, a working thermal bridge object, an initialization flag, two
' counter objects, the selected tab and two spare data objects. Dispose releases the component
' container before calling the base form's Dispose.
Imports ModiFloorLibrary.ModiFloorLib.clsRoomSheet
Imports ModiFloorLibrary.ModiFloorLib
Imports System.Drawing.Printing

Partial Public Class frmZone
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls are declared WithEvents so Handles clauses can bind their events. Besides standard
    ''' labels, combo boxes, radio buttons, group boxes and tab pages, they include the project's
    ''' own ctlNumericUpDown, ctlZoneTSCData and ctlValueWithUserInput controls.
    ''' </summary>
    Friend WithEvents lblSFP_TU_Default As System.Windows.Forms.Label
    Friend WithEvents lblSFP_TU_Default_Unit As System.Windows.Forms.Label
    Friend WithEvents lblSFP_TU_Unit As System.Windows.Forms.Label
    Friend WithEvents nudSFP_TU As ctlNumericUpDown
    Friend WithEvents grpDemandControlledVentilation As System.Windows.Forms.GroupBox
    Friend WithEvents lblDemandControlledVentilationType As System.Windows.Forms.Label
    Friend WithEvents lblDemandControlledVentilationFlowRegulationType As System.Windows.Forms.Label
    Friend WithEvents cmbDemandControlledVentilationType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDemandControlledVentilationFlowRegulationType As System.Windows.Forms.ComboBox
    Friend WithEvents lblLightingFullDesignTotalWattage As System.Windows.Forms.Label
    Friend WithEvents lblLightingFullDesignTotalWattageUnit As System.Windows.Forms.Label
    Friend WithEvents lblLightOutputRatio As System.Windows.Forms.Label
    Friend WithEvents nudLightOutputRatio As ctlNumericUpDown
    Friend WithEvents tabPageTSC As TabPage
    Friend WithEvents ctlZoneTSCData As ctlZoneTSCData
    Friend WithEvents lblLumensWattUnit As Label
    Friend WithEvents lblLumensWatt As Label
    Friend WithEvents chkHeatrecoveryVariableEfficiency As CheckBox
    Friend WithEvents tabPageTUHeatRecovery As System.Windows.Forms.TabPage
    Friend WithEvents grpNightCooling As System.Windows.Forms.GroupBox
    Friend WithEvents chkNightCooling As System.Windows.Forms.CheckBox
    Friend WithEvents lblNightCoolingMaxHours As System.Windows.Forms.Label
    Friend WithEvents nudNightCoolingMaxHours As ctlNumericUpDown
    Friend WithEvents lblNightCoolingMaxHoursUnit As System.Windows.Forms.Label
    Friend WithEvents lblNightCoolingMaxFlowRateUnit As System.Windows.Forms.Label
    Friend WithEvents lblNightCoolingMaxFlowRate As System.Windows.Forms.Label
    Friend WithEvents grpNightCoolingSFP As System.Windows.Forms.GroupBox
    Friend WithEvents lblNightCoolingSFPDefault As System.Windows.Forms.Label
    Friend WithEvents lblNightCoolingSFPDefaultUnit As System.Windows.Forms.Label
    Friend WithEvents lblNightCoolingSFPEnterManuallyUnit As System.Windows.Forms.Label
    Friend WithEvents nudNightCoolingSFP As ctlNumericUpDown
    Friend WithEvents optNightCoolingSFPEnterManually As System.Windows.Forms.RadioButton
    Friend WithEvents optNightCoolingSFPUseDefault As System.Windows.Forms.RadioButton
    Friend WithEvents nudNightCoolingMaxFlowRate As ctlNumericUpDown
    Friend WithEvents pnlZoneVolume As System.Windows.Forms.Panel
    Friend WithEvents chkConstantIlluminanceControl As System.Windows.Forms.CheckBox
    Friend WithEvents optMechanicalExhaustExtractFanRemoteFromTheZoneWithGreaseFilter As System.Windows.Forms.RadioButton
    Friend WithEvents grpDesignIlluminance As System.Windows.Forms.GroupBox
    Friend WithEvents optDesignIlluminanceUseDefault As System.Windows.Forms.RadioButton
    Friend WithEvents optDesignIlluminanceEnterManually As System.Windows.Forms.RadioButton
    Friend WithEvents lblDesignIlluminanceEnterManually As System.Windows.Forms.Label
    Friend WithEvents lblDesignIlluminanceDefault As System.Windows.Forms.Label
    Friend WithEvents lblDesignIlluminanceUseDefault As System.Windows.Forms.Label
    Friend WithEvents vwuHeight As ctlValueWithUserInput

    ''' <summary>
    ''' The zone stays Nothing until something assigns it, so any code that reads it must run after
    ''' that assignment.
    ''' </summary>
    Private m_cZone As clsZone
    Private m_ZoneActivityNumber As Integer = 0
    Private m_OriginalName As String
    ''' <summary>
    ''' This object is created along with the form, so unlike m_cZone it is never Nothing before
    ''' other code replaces it.
    ''' </summary>
    Private m_EditThermalBridges As clsThermalBridge = New clsThermalBridge

    ''' <summary>
    ''' Each new form instance starts with this flag set to False.
    ''' </summary>
    Private m_IsInitialized As Boolean = False

    ''' <summary>
    ''' These are two separate gGlobalCounterC instances, created for each form, so one form's
    ''' counts never share state with another form's.
    ''' </summary>
    Private IsInPopulateSettingsFromClass As New gGlobalCounterC
    Private IsInSetZonalTypeAndVentilationAvailability As New gGlobalCounterC
    ''' <summary>
    ''' The selected tab defaults to the fabric performance tab until it is changed.
    ''' </summary>
    Private m_SelectedTab As eZoneSettingsTab = eZoneSettingsTab.Tab_1_FabricPerformance
    ''' <summary>
    ''' Both spare objects start as Nothing because they are declared without an initializer.
    ''' </summary>
    Private m_cZoneSameSpaceSurfaceDataBACKUP As clsZoneSameSpaceSurfaceData
    Private m_cZoneTSCDataBACKUP As clsZoneTSCData

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This line must follow InitializeComponent, because HelpProvider1 is a designer-created
        ' component and is Nothing before that call.
        Me.HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call, not during finalization, so the
        ' component container is released only then. MyBase.Dispose runs in both cases.
        If disposing Then
            ' The Nothing check stops a form that has no component container from throwing here.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
