<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlValueWithUserInput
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

    Friend WithEvents lblNameWithUnit As System.Windows.Forms.Label
    Friend WithEvents chkOverride As System.Windows.Forms.CheckBox
    Friend WithEvents nudValue As PriraRia.ctlNumericUpDown
    Friend WithEvents lblDefault As System.Windows.Forms.Label
    Friend WithEvents btnCopyDefault As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblNameWithUnit = New System.Windows.Forms.Label()
        Me.chkOverride = New System.Windows.Forms.CheckBox()
        Me.nudValue = New PriraRia.ctlNumericUpDown()
        Me.lblDefault = New System.Windows.Forms.Label()
        Me.btnCopyDefault = New System.Windows.Forms.Button()
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblNameWithUnit
        '
        Me.lblNameWithUnit.AutoSize = True
        Me.lblNameWithUnit.Location = New System.Drawing.Point(0, 2)
        Me.lblNameWithUnit.Name = "lblNameWithUnit"
        Me.lblNameWithUnit.Size = New System.Drawing.Size(117, 13)
        Me.lblNameWithUnit.TabIndex = 0
        Me.lblNameWithUnit.Text = "<NAME_WITH_UNIT>"
        '
        'chkOverride
        '
        Me.chkOverride.Location = New System.Drawing.Point(240, 0)
        Me.chkOverride.Name = "chkOverride"
        Me.chkOverride.Size = New System.Drawing.Size(72, 20)
        Me.chkOverride.TabIndex = 2
        Me.chkOverride.Text = "Override"
        '
        'nudValue
        '
        Me.nudValue.IncludeValueName = True
        Me.nudValue.Location = New System.Drawing.Point(128, 0)
        Me.nudValue.Name = "nudValue"
        Me.nudValue.Size = New System.Drawing.Size(80, 20)
        Me.nudValue.TabIndex = 1
        Me.nudValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudValue.UseBlankForOptional = False
        Me.nudValue.ValidationIconPadding = 6
        Me.nudValue.ValidationIcons = True
        Me.nudValue.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudValue.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudValue.ValueNameLabel = Me.lblNameWithUnit
        Me.nudValue.ValueNameRadioButton = Nothing
        Me.nudValue.ValueNameString = ""
        '
        'lblDefault
        '
        Me.lblDefault.AutoSize = True
        Me.lblDefault.Location = New System.Drawing.Point(320, 2)
        Me.lblDefault.Name = "lblDefault"
        Me.lblDefault.Size = New System.Drawing.Size(68, 13)
        Me.lblDefault.TabIndex = 3
        Me.lblDefault.Text = "<DEFAULT>"
        '
        'btnCopyDefault
        '
        Me.btnCopyDefault.BackColor = System.Drawing.SystemColors.Control
        Me.btnCopyDefault.Location = New System.Drawing.Point(408, 0)
        Me.btnCopyDefault.Name = "btnCopyDefault"
        Me.btnCopyDefault.Size = New System.Drawing.Size(88, 20)
        Me.btnCopyDefault.TabIndex = 4
        Me.btnCopyDefault.Text = "Copy Default"
        Me.btnCopyDefault.UseVisualStyleBackColor = False
        '
        'ctlValueWithUserInput
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.btnCopyDefault)
        Me.Controls.Add(Me.lblDefault)
        Me.Controls.Add(Me.chkOverride)
        Me.Controls.Add(Me.nudValue)
        Me.Controls.Add(Me.lblNameWithUnit)
        Me.Name = "ctlValueWithUserInput"
        Me.Size = New System.Drawing.Size(504, 20)
        CType(Me.nudValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
