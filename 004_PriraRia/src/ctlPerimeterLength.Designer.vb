<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlPerimeterLength
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents vwuPerimeterLengthExterior As ctlValueWithUserInput
    Friend WithEvents vwuPerimeterLengthStronglyVentilated As ctlValueWithUserInput
    Friend WithEvents vwuPerimeterLengthUnheated As ctlValueWithUserInput
    Friend WithEvents vwuPerimeterLengthConditioned As ctlValueWithUserInput
    Friend WithEvents vwuPerimeterLengthUnderground As ctlValueWithUserInput
    Friend WithEvents btnResetAllToNoOveride As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.vwuPerimeterLengthExterior = New ctlValueWithUserInput()
        Me.vwuPerimeterLengthStronglyVentilated = New ctlValueWithUserInput()
        Me.vwuPerimeterLengthUnheated = New ctlValueWithUserInput()
        Me.vwuPerimeterLengthConditioned = New ctlValueWithUserInput()
        Me.vwuPerimeterLengthUnderground = New ctlValueWithUserInput()
        Me.btnResetAllToNoOveride = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'vwuPerimeterLengthExterior
        '
        Me.vwuPerimeterLengthExterior.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.vwuPerimeterLengthExterior.BtnUseDefaultLeft = 510
        Me.vwuPerimeterLengthExterior.ChkOverrideLeft = 330
        Me.vwuPerimeterLengthExterior.DecimalPlacesDesignMode = 3
        Me.vwuPerimeterLengthExterior.LblDefaultLeft = 410
        Me.vwuPerimeterLengthExterior.LblDefaultWidth = 68
        Me.vwuPerimeterLengthExterior.Location = New System.Drawing.Point(0, 0)
        Me.vwuPerimeterLengthExterior.Name = "vwuPerimeterLengthExterior"
        Me.vwuPerimeterLengthExterior.NameWithUnitDesignMode = "Perimeter length for Exterior (m)"
        Me.vwuPerimeterLengthExterior.NumericUpDownLeft = 225
        Me.vwuPerimeterLengthExterior.NumericUpDownWidth = 80
        Me.vwuPerimeterLengthExterior.ShowBtnCopyDefaultOnOverride = False
        Me.vwuPerimeterLengthExterior.ShowValueDefaultOnOverride = True
        Me.vwuPerimeterLengthExterior.Size = New System.Drawing.Size(528, 20)
        Me.vwuPerimeterLengthExterior.TabIndex = 0
        '
        'vwuPerimeterLengthStronglyVentilated
        '
        Me.vwuPerimeterLengthStronglyVentilated.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.vwuPerimeterLengthStronglyVentilated.BtnUseDefaultLeft = 510
        Me.vwuPerimeterLengthStronglyVentilated.ChkOverrideLeft = 330
        Me.vwuPerimeterLengthStronglyVentilated.DecimalPlacesDesignMode = 3
        Me.vwuPerimeterLengthStronglyVentilated.LblDefaultLeft = 410
        Me.vwuPerimeterLengthStronglyVentilated.LblDefaultWidth = 68
        Me.vwuPerimeterLengthStronglyVentilated.Location = New System.Drawing.Point(0, 24)
        Me.vwuPerimeterLengthStronglyVentilated.Name = "vwuPerimeterLengthStronglyVentilated"
        Me.vwuPerimeterLengthStronglyVentilated.NameWithUnitDesignMode = "Perimeter length for Strongly Ventilated (m)"
        Me.vwuPerimeterLengthStronglyVentilated.NumericUpDownLeft = 225
        Me.vwuPerimeterLengthStronglyVentilated.NumericUpDownWidth = 80
        Me.vwuPerimeterLengthStronglyVentilated.ShowBtnCopyDefaultOnOverride = False
        Me.vwuPerimeterLengthStronglyVentilated.ShowValueDefaultOnOverride = True
        Me.vwuPerimeterLengthStronglyVentilated.Size = New System.Drawing.Size(528, 20)
        Me.vwuPerimeterLengthStronglyVentilated.TabIndex = 1
        '
        'vwuPerimeterLengthUnheated
        '
        Me.vwuPerimeterLengthUnheated.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.vwuPerimeterLengthUnheated.BtnUseDefaultLeft = 510
        Me.vwuPerimeterLengthUnheated.ChkOverrideLeft = 330
        Me.vwuPerimeterLengthUnheated.DecimalPlacesDesignMode = 3
        Me.vwuPerimeterLengthUnheated.LblDefaultLeft = 410
        Me.vwuPerimeterLengthUnheated.LblDefaultWidth = 68
        Me.vwuPerimeterLengthUnheated.Location = New System.Drawing.Point(0, 48)
        Me.vwuPerimeterLengthUnheated.Name = "vwuPerimeterLengthUnheated"
        Me.vwuPerimeterLengthUnheated.NameWithUnitDesignMode = "Perimeter length for Unheated (m)"
        Me.vwuPerimeterLengthUnheated.NumericUpDownLeft = 225
        Me.vwuPerimeterLengthUnheated.NumericUpDownWidth = 80
        Me.vwuPerimeterLengthUnheated.ShowBtnCopyDefaultOnOverride = False
        Me.vwuPerimeterLengthUnheated.ShowValueDefaultOnOverride = True
        Me.vwuPerimeterLengthUnheated.Size = New System.Drawing.Size(528, 20)
        Me.vwuPerimeterLengthUnheated.TabIndex = 2
        '
        'vwuPerimeterLengthConditioned
        '
        Me.vwuPerimeterLengthConditioned.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.vwuPerimeterLengthConditioned.BtnUseDefaultLeft = 510
        Me.vwuPerimeterLengthConditioned.ChkOverrideLeft = 330
        Me.vwuPerimeterLengthConditioned.DecimalPlacesDesignMode = 3
        Me.vwuPerimeterLengthConditioned.LblDefaultLeft = 410
        Me.vwuPerimeterLengthConditioned.LblDefaultWidth = 68
        Me.vwuPerimeterLengthConditioned.Location = New System.Drawing.Point(0, 72)
        Me.vwuPerimeterLengthConditioned.Name = "vwuPerimeterLengthConditioned"
        Me.vwuPerimeterLengthConditioned.NameWithUnitDesignMode = "Perimeter length for Conditioned (m)"
        Me.vwuPerimeterLengthConditioned.NumericUpDownLeft = 225
        Me.vwuPerimeterLengthConditioned.NumericUpDownWidth = 80
        Me.vwuPerimeterLengthConditioned.ShowBtnCopyDefaultOnOverride = False
        Me.vwuPerimeterLengthConditioned.ShowValueDefaultOnOverride = True
        Me.vwuPerimeterLengthConditioned.Size = New System.Drawing.Size(528, 20)
        Me.vwuPerimeterLengthConditioned.TabIndex = 3
        '
        'vwuPerimeterLengthUnderground
        '
        Me.vwuPerimeterLengthUnderground.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.vwuPerimeterLengthUnderground.BtnUseDefaultLeft = 510
        Me.vwuPerimeterLengthUnderground.ChkOverrideLeft = 330
        Me.vwuPerimeterLengthUnderground.DecimalPlacesDesignMode = 3
        Me.vwuPerimeterLengthUnderground.LblDefaultLeft = 410
        Me.vwuPerimeterLengthUnderground.LblDefaultWidth = 68
        Me.vwuPerimeterLengthUnderground.Location = New System.Drawing.Point(0, 96)
        Me.vwuPerimeterLengthUnderground.Name = "vwuPerimeterLengthUnderground"
        Me.vwuPerimeterLengthUnderground.NameWithUnitDesignMode = "Perimeter length for Underground (m)"
        Me.vwuPerimeterLengthUnderground.NumericUpDownLeft = 225
        Me.vwuPerimeterLengthUnderground.NumericUpDownWidth = 80
        Me.vwuPerimeterLengthUnderground.ShowBtnCopyDefaultOnOverride = False
        Me.vwuPerimeterLengthUnderground.ShowValueDefaultOnOverride = True
        Me.vwuPerimeterLengthUnderground.Size = New System.Drawing.Size(528, 20)
        Me.vwuPerimeterLengthUnderground.TabIndex = 4
        '
        'btnResetAllToNoOveride
        '
        Me.btnResetAllToNoOveride.BackColor = System.Drawing.SystemColors.Control
        Me.btnResetAllToNoOveride.Location = New System.Drawing.Point(0, 128)
        Me.btnResetAllToNoOveride.Name = "btnResetAllToNoOveride"
        Me.btnResetAllToNoOveride.Size = New System.Drawing.Size(528, 24)
        Me.btnResetAllToNoOveride.TabIndex = 5
        Me.btnResetAllToNoOveride.Text = "Set all Perimeter Length to &Not Override if not forced"
        Me.btnResetAllToNoOveride.UseVisualStyleBackColor = False
        '
        'ctlPerimeterLength
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.btnResetAllToNoOveride)
        Me.Controls.Add(Me.vwuPerimeterLengthUnderground)
        Me.Controls.Add(Me.vwuPerimeterLengthConditioned)
        Me.Controls.Add(Me.vwuPerimeterLengthUnheated)
        Me.Controls.Add(Me.vwuPerimeterLengthStronglyVentilated)
        Me.Controls.Add(Me.vwuPerimeterLengthExterior)
        Me.Name = "ctlPerimeterLength"
        Me.Size = New System.Drawing.Size(528, 152)
        Me.ResumeLayout(False)

    End Sub

End Class
