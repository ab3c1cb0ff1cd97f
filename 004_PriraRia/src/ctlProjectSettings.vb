Imports PriraRia.PriraRiaControls


Partial Public Class ctlProjectSettings
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Created with each instance, right after the base constructor and before the rest of New
    ''' runs, so it is already in place once the control's own code starts.
    ''' </summary>
    Private m_EditThermalBridges As New clsThermalBridge


    '/// <summary>
    '/// The main constructor for this class.
    '/// </summary>
    Public Sub New()
        ' MyBase.New must stay first. The help namespace is set only after InitializeComponent,
        ' because HelpProvider1 is created inside that call and is Nothing before it.
        MyBase.New()
        ' Assigned before InitializeComponent because setting control properties there can raise
        ' events on the WithEvents controls, and any handler that runs during that call must find
        ' this object already set.
        InTransfer = New gGlobalCounterC
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

        Me.HelpProvider1.HelpNamespace = basGlobal.GetHelpNamespace

    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no component that needs it, hence the
        ' check. When disposing is False the call comes from the finalizer, and other managed
        ' objects must not be touched then.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case so the control still releases its own resources, even
        ' when components is Nothing or disposing is False.
        MyBase.Dispose(disposing)
    End Sub

End Class
