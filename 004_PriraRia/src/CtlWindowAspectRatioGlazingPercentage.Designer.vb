<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlWindowAspectRatioGlazingPercentage
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents nudGlazingAspectRatio As ctlNumericUpDown
    Friend WithEvents lblGlazingAspectRatio As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.nudGlazingAspectRatio = New PriraRia.ctlNumericUpDown
        Me.lblGlazingAspectRatio = New System.Windows.Forms.Label
        CType(Me.nudGlazingAspectRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nudGlazingAspectRatio
        '
        Me.nudGlazingAspectRatio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudGlazingAspectRatio.DecimalPlaces = 4
        Me.nudGlazingAspectRatio.IncludeValueName = True
        Me.nudGlazingAspectRatio.Location = New System.Drawing.Point(208, 0)
        Me.nudGlazingAspectRatio.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudGlazingAspectRatio.Name = "nudGlazingAspectRatio"
        Me.nudGlazingAspectRatio.Size = New System.Drawing.Size(88, 20)
        Me.nudGlazingAspectRatio.TabIndex = 14
        Me.nudGlazingAspectRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGlazingAspectRatio.UseBlankForOptional = False
        Me.nudGlazingAspectRatio.ValidationIconPadding = 6
        Me.nudGlazingAspectRatio.ValidationIcons = True
        Me.nudGlazingAspectRatio.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudGlazingAspectRatio.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudGlazingAspectRatio.ValueNameLabel = Me.lblGlazingAspectRatio
        Me.nudGlazingAspectRatio.ValueNameRadioButton = Nothing
        Me.nudGlazingAspectRatio.ValueNameString = "optGlazingSurfaceArea"
        '
        'lblGlazingAspectRatio
        '
        Me.lblGlazingAspectRatio.AutoSize = True
        Me.lblGlazingAspectRatio.Location = New System.Drawing.Point(0, 2)
        Me.lblGlazingAspectRatio.Name = "lblGlazingAspectRatio"
        Me.lblGlazingAspectRatio.Size = New System.Drawing.Size(110, 16)
        Me.lblGlazingAspectRatio.TabIndex = 13
        Me.lblGlazingAspectRatio.Text = "Glazing Aspect Ratio"
        '
        'ctlWindowAspectRatioGlazingPercentage
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.nudGlazingAspectRatio)
        Me.Controls.Add(Me.lblGlazingAspectRatio)
        Me.Name = "ctlWindowAspectRatioGlazingPercentage"
        Me.Size = New System.Drawing.Size(328, 20)
        CType(Me.nudGlazingAspectRatio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
