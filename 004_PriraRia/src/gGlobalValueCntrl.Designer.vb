<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class gGlobalValueCntrl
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

    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents ctlValTextBox As gGlobalValidatedTextBoxCntrl
    Friend WithEvents ctlNud As ctlNumericUpDown
    Friend WithEvents lblUnit As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblName = New System.Windows.Forms.Label
        Me.ctlValTextBox = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.ctlNud = New PriraRia.ctlNumericUpDown
        Me.lblUnit = New System.Windows.Forms.Label
        CType(Me.ctlNud, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(0, 2)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(50, 16)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "<NAME>"
        '
        'ctlValTextBox
        '
        Me.ctlValTextBox.AutoCorrectEnabled = False
        Me.ctlValTextBox.CheckMinMax = False
        Me.ctlValTextBox.ConvertLettersToUpperCase = False
        Me.ctlValTextBox.DecimalPlaces = 3
        Me.ctlValTextBox.IncludeValueName = True
        Me.ctlValTextBox.InputCharSet = "-0123456789.,"
        Me.ctlValTextBox.InputCharSetExclude = ""
        Me.ctlValTextBox.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Negative_Numeric
        Me.ctlValTextBox.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.ctlValTextBox.Location = New System.Drawing.Point(72, 0)
        Me.ctlValTextBox.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ctlValTextBox.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ctlValTextBox.Name = "ctlValTextBox"
        Me.ctlValTextBox.Size = New System.Drawing.Size(104, 20)
        Me.ctlValTextBox.TabIndex = 1
        Me.ctlValTextBox.Text = "0.000"
        Me.ctlValTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlValTextBox.UseBlankForOptional = False
        Me.ctlValTextBox.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.ctlValTextBox.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.ctlValTextBox.UseGlobalSettingsInputTypeCharSetAutoComplete = False
        Me.ctlValTextBox.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.ctlValTextBox.ValidationIconPadding = 6
        Me.ctlValTextBox.ValidationIcons = True
        Me.ctlValTextBox.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ctlValTextBox.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.String
        Me.ctlValTextBox.ValueNameLabel = Nothing
        Me.ctlValTextBox.ValueNameRadioButton = Nothing
        Me.ctlValTextBox.ValueNameString = ""
        Me.ctlValTextBox.Visible = False
        '
        'ctlNud
        '
        Me.ctlNud.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctlNud.DecimalPlaces = 3
        Me.ctlNud.IncludeValueName = True
        Me.ctlNud.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.ctlNud.Location = New System.Drawing.Point(72, 0)
        Me.ctlNud.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.ctlNud.Name = "ctlNud"
        Me.ctlNud.Size = New System.Drawing.Size(104, 20)
        Me.ctlNud.TabIndex = 3
        Me.ctlNud.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlNud.UseBlankForOptional = False
        Me.ctlNud.ValidationIconPadding = 6
        Me.ctlNud.ValidationIcons = True
        Me.ctlNud.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ctlNud.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.RadioButton
        Me.ctlNud.ValueNameLabel = Nothing
        Me.ctlNud.ValueNameRadioButton = Nothing
        Me.ctlNud.ValueNameString = "Seasonal Efficiency manually"
        Me.ctlNud.Visible = False
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Location = New System.Drawing.Point(216, 2)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(44, 16)
        Me.lblUnit.TabIndex = 4
        Me.lblUnit.Text = "<UNIT>"
        '
        'gGlobalValueCntrl
        '
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.ctlValTextBox)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.ctlNud)
        Me.Name = "gGlobalValueCntrl"
        Me.Size = New System.Drawing.Size(272, 20)
        CType(Me.ctlNud, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
