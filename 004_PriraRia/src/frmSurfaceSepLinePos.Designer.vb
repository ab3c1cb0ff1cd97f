<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSurfaceSepLinePos
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents nudSepLinePos As PriraRia.ctlNumericUpDown
    Friend WithEvents nudPosMax As PriraRia.ctlNumericUpDown
    Friend WithEvents lblPosMin As System.Windows.Forms.Label
    Friend WithEvents lblLinePos As System.Windows.Forms.Label
    Friend WithEvents lblPosMax As System.Windows.Forms.Label
    Friend WithEvents nudPosMin As PriraRia.ctlNumericUpDown
    

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.nudSepLinePos = New PriraRia.ctlNumericUpDown
        Me.lblLinePos = New System.Windows.Forms.Label
        Me.nudPosMax = New PriraRia.ctlNumericUpDown
        Me.lblPosMax = New System.Windows.Forms.Label
        Me.lblPosMin = New System.Windows.Forms.Label
        Me.nudPosMin = New PriraRia.ctlNumericUpDown
        CType(Me.nudSepLinePos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPosMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPosMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(168, 96)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(32, 96)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'nudSepLinePos
        '
        Me.nudSepLinePos.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSepLinePos.DecimalPlaces = 6
        Me.nudSepLinePos.IncludeValueName = True
        Me.nudSepLinePos.Location = New System.Drawing.Point(160, 64)
        Me.nudSepLinePos.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudSepLinePos.Name = "nudSepLinePos"
        Me.nudSepLinePos.Size = New System.Drawing.Size(104, 20)
        Me.nudSepLinePos.TabIndex = 77
        Me.nudSepLinePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSepLinePos.UseBlankForOptional = False
        Me.nudSepLinePos.ValidationIconPadding = 6
        Me.nudSepLinePos.ValidationIcons = True
        Me.nudSepLinePos.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudSepLinePos.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudSepLinePos.ValueNameLabel = Me.lblLinePos
        Me.nudSepLinePos.ValueNameRadioButton = Nothing
        Me.nudSepLinePos.ValueNameString = ""
        '
        'lblLinePos
        '
        Me.lblLinePos.AutoSize = True
        Me.lblLinePos.Location = New System.Drawing.Point(16, 66)
        Me.lblLinePos.Name = "lblLinePos"
        Me.lblLinePos.Size = New System.Drawing.Size(127, 13)
        Me.lblLinePos.TabIndex = 82
        Me.lblLinePos.Text = "Position of separation line"
        '
        'nudPosMax
        '
        Me.nudPosMax.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.nudPosMax.DecimalPlaces = 6
        Me.nudPosMax.Enabled = False
        Me.nudPosMax.IncludeValueName = True
        Me.nudPosMax.Location = New System.Drawing.Point(160, 40)
        Me.nudPosMax.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudPosMax.Name = "nudPosMax"
        Me.nudPosMax.ReadOnly = True
        Me.nudPosMax.Size = New System.Drawing.Size(104, 20)
        Me.nudPosMax.TabIndex = 79
        Me.nudPosMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudPosMax.UseBlankForOptional = False
        Me.nudPosMax.ValidationIconPadding = 6
        Me.nudPosMax.ValidationIcons = True
        Me.nudPosMax.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPosMax.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudPosMax.ValueNameLabel = Me.lblPosMax
        Me.nudPosMax.ValueNameRadioButton = Nothing
        Me.nudPosMax.ValueNameString = ""
        '
        'lblPosMax
        '
        Me.lblPosMax.AutoSize = True
        Me.lblPosMax.Location = New System.Drawing.Point(16, 42)
        Me.lblPosMax.Name = "lblPosMax"
        Me.lblPosMax.Size = New System.Drawing.Size(72, 13)
        Me.lblPosMax.TabIndex = 81
        Me.lblPosMax.Text = "MAX POS (m)"
        '
        'lblPosMin
        '
        Me.lblPosMin.AutoSize = True
        Me.lblPosMin.Location = New System.Drawing.Point(16, 18)
        Me.lblPosMin.Name = "lblPosMin"
        Me.lblPosMin.Size = New System.Drawing.Size(69, 13)
        Me.lblPosMin.TabIndex = 80
        Me.lblPosMin.Text = "MIN POS (m)"
        '
        'nudPosMin
        '
        Me.nudPosMin.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.nudPosMin.DecimalPlaces = 6
        Me.nudPosMin.Enabled = False
        Me.nudPosMin.IncludeValueName = True
        Me.nudPosMin.Location = New System.Drawing.Point(160, 16)
        Me.nudPosMin.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudPosMin.Name = "nudPosMin"
        Me.nudPosMin.ReadOnly = True
        Me.nudPosMin.Size = New System.Drawing.Size(104, 20)
        Me.nudPosMin.TabIndex = 78
        Me.nudPosMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudPosMin.UseBlankForOptional = False
        Me.nudPosMin.ValidationIconPadding = 6
        Me.nudPosMin.ValidationIcons = True
        Me.nudPosMin.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPosMin.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudPosMin.ValueNameLabel = Me.lblPosMin
        Me.nudPosMin.ValueNameRadioButton = Nothing
        Me.nudPosMin.ValueNameString = ""
        '
        'frmSurfaceSepLinePos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(306, 127)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblLinePos)
        Me.Controls.Add(Me.lblPosMax)
        Me.Controls.Add(Me.lblPosMin)
        Me.Controls.Add(Me.nudPosMax)
        Me.Controls.Add(Me.nudPosMin)
        Me.Controls.Add(Me.nudSepLinePos)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSurfaceSepLinePos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Position of Separation Line"
        CType(Me.nudSepLinePos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPosMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPosMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
