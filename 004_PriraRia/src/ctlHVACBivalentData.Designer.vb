<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlHVACBivalentData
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnHVACBivalentAdd = New System.Windows.Forms.Button
        Me.btnHVACBivalentDelete = New System.Windows.Forms.Button
        Me.flexHVACBivalent = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.pnlHVACBivalent = New System.Windows.Forms.Panel
        Me.lblPercentageLoadUnit = New System.Windows.Forms.Label
        Me.nudPercentLoad = New PriraRia.ctlNumericUpDown
        Me.lblPercentageLoad = New System.Windows.Forms.Label
        Me.nudGenSEFF = New PriraRia.ctlNumericUpDown
        Me.lblGenSEFF = New System.Windows.Forms.Label
        Me.cboFuelType = New System.Windows.Forms.ComboBox
        Me.lblFuelType = New System.Windows.Forms.Label
        Me.cboHeatSource = New System.Windows.Forms.ComboBox
        Me.lblHeatSource = New System.Windows.Forms.Label
        Me.lblLoadLeft = New System.Windows.Forms.Label
        Me.lblLoadLeftValue = New System.Windows.Forms.Label
        Me.lblNoLoadLeft = New System.Windows.Forms.Label
        CType(Me.flexHVACBivalent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHVACBivalent.SuspendLayout()
        CType(Me.nudPercentLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGenSEFF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHVACBivalentAdd
        '
        Me.btnHVACBivalentAdd.BackColor = System.Drawing.SystemColors.Control
        Me.btnHVACBivalentAdd.Location = New System.Drawing.Point(0, 305)
        Me.btnHVACBivalentAdd.Name = "btnHVACBivalentAdd"
        Me.btnHVACBivalentAdd.Size = New System.Drawing.Size(184, 23)
        Me.btnHVACBivalentAdd.TabIndex = 4
        Me.btnHVACBivalentAdd.Text = "Add Bi-valent Entry"
        Me.btnHVACBivalentAdd.UseVisualStyleBackColor = False
        '
        'btnHVACBivalentDelete
        '
        Me.btnHVACBivalentDelete.BackColor = System.Drawing.SystemColors.Control
        Me.btnHVACBivalentDelete.Location = New System.Drawing.Point(432, 304)
        Me.btnHVACBivalentDelete.Name = "btnHVACBivalentDelete"
        Me.btnHVACBivalentDelete.Size = New System.Drawing.Size(184, 23)
        Me.btnHVACBivalentDelete.TabIndex = 5
        Me.btnHVACBivalentDelete.Text = "Delete Bi-Valent Entry"
        Me.btnHVACBivalentDelete.UseVisualStyleBackColor = False
        '
        'flexHVACBivalent
        '
        Me.flexHVACBivalent.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flexHVACBivalent.Location = New System.Drawing.Point(0, 32)
        Me.flexHVACBivalent.Name = "flexHVACBivalent"
        Me.flexHVACBivalent.Rows.DefaultSize = 17
        Me.flexHVACBivalent.Size = New System.Drawing.Size(616, 264)
        Me.flexHVACBivalent.TabIndex = 3
        '
        'pnlHVACBivalent
        '
        Me.pnlHVACBivalent.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlHVACBivalent.Controls.Add(Me.lblPercentageLoadUnit)
        Me.pnlHVACBivalent.Controls.Add(Me.nudPercentLoad)
        Me.pnlHVACBivalent.Controls.Add(Me.lblPercentageLoad)
        Me.pnlHVACBivalent.Controls.Add(Me.nudGenSEFF)
        Me.pnlHVACBivalent.Controls.Add(Me.lblGenSEFF)
        Me.pnlHVACBivalent.Controls.Add(Me.cboFuelType)
        Me.pnlHVACBivalent.Controls.Add(Me.lblFuelType)
        Me.pnlHVACBivalent.Controls.Add(Me.cboHeatSource)
        Me.pnlHVACBivalent.Controls.Add(Me.lblHeatSource)
        Me.pnlHVACBivalent.Location = New System.Drawing.Point(624, 32)
        Me.pnlHVACBivalent.Name = "pnlHVACBivalent"
        Me.pnlHVACBivalent.Size = New System.Drawing.Size(248, 264)
        Me.pnlHVACBivalent.TabIndex = 6
        '
        'lblPercentageLoadUnit
        '
        Me.lblPercentageLoadUnit.AutoSize = True
        Me.lblPercentageLoadUnit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblPercentageLoadUnit.Location = New System.Drawing.Point(80, 178)
        Me.lblPercentageLoadUnit.Name = "lblPercentageLoadUnit"
        Me.lblPercentageLoadUnit.Size = New System.Drawing.Size(15, 13)
        Me.lblPercentageLoadUnit.TabIndex = 8
        Me.lblPercentageLoadUnit.Text = "%"
        '
        'nudPercentLoad
        '
        Me.nudPercentLoad.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudPercentLoad.DecimalPlaces = 2
        Me.nudPercentLoad.IncludeValueName = True
        Me.nudPercentLoad.Location = New System.Drawing.Point(0, 176)
        Me.nudPercentLoad.Name = "nudPercentLoad"
        Me.nudPercentLoad.Size = New System.Drawing.Size(72, 20)
        Me.nudPercentLoad.TabIndex = 7
        Me.nudPercentLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudPercentLoad.UseBlankForOptional = False
        Me.nudPercentLoad.ValidationIconPadding = 35
        Me.nudPercentLoad.ValidationIcons = True
        Me.nudPercentLoad.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPercentLoad.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudPercentLoad.ValueNameLabel = Nothing
        Me.nudPercentLoad.ValueNameRadioButton = Nothing
        Me.nudPercentLoad.ValueNameString = "% Of Load (%)"
        '
        'lblPercentageLoad
        '
        Me.lblPercentageLoad.AutoSize = True
        Me.lblPercentageLoad.Location = New System.Drawing.Point(0, 160)
        Me.lblPercentageLoad.Name = "lblPercentageLoad"
        Me.lblPercentageLoad.Size = New System.Drawing.Size(56, 13)
        Me.lblPercentageLoad.TabIndex = 6
        Me.lblPercentageLoad.Text = "% Of Load"
        '
        'nudGenSEFF
        '
        Me.nudGenSEFF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudGenSEFF.DecimalPlaces = 2
        Me.nudGenSEFF.IncludeValueName = True
        Me.nudGenSEFF.Location = New System.Drawing.Point(0, 120)
        Me.nudGenSEFF.Name = "nudGenSEFF"
        Me.nudGenSEFF.Size = New System.Drawing.Size(72, 20)
        Me.nudGenSEFF.TabIndex = 5
        Me.nudGenSEFF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGenSEFF.UseBlankForOptional = False
        Me.nudGenSEFF.ValidationIconPadding = 6
        Me.nudGenSEFF.ValidationIcons = True
        Me.nudGenSEFF.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudGenSEFF.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudGenSEFF.ValueNameLabel = Me.lblGenSEFF
        Me.nudGenSEFF.ValueNameRadioButton = Nothing
        Me.nudGenSEFF.ValueNameString = ""
        '
        'lblGenSEFF
        '
        Me.lblGenSEFF.AutoSize = True
        Me.lblGenSEFF.Location = New System.Drawing.Point(0, 104)
        Me.lblGenSEFF.Name = "lblGenSEFF"
        Me.lblGenSEFF.Size = New System.Drawing.Size(56, 13)
        Me.lblGenSEFF.TabIndex = 4
        Me.lblGenSEFF.Text = "Gen. SEff."
        '
        'cboFuelType
        '
        Me.cboFuelType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFuelType.Location = New System.Drawing.Point(0, 64)
        Me.cboFuelType.MaxDropDownItems = 25
        Me.cboFuelType.Name = "cboFuelType"
        Me.cboFuelType.Size = New System.Drawing.Size(248, 21)
        Me.cboFuelType.TabIndex = 3
        '
        'lblFuelType
        '
        Me.lblFuelType.AutoSize = True
        Me.lblFuelType.Location = New System.Drawing.Point(0, 48)
        Me.lblFuelType.Name = "lblFuelType"
        Me.lblFuelType.Size = New System.Drawing.Size(54, 13)
        Me.lblFuelType.TabIndex = 2
        Me.lblFuelType.Text = "Fuel Type"
        '
        'cboHeatSource
        '
        Me.cboHeatSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeatSource.Location = New System.Drawing.Point(0, 16)
        Me.cboHeatSource.MaxDropDownItems = 25
        Me.cboHeatSource.Name = "cboHeatSource"
        Me.cboHeatSource.Size = New System.Drawing.Size(248, 21)
        Me.cboHeatSource.TabIndex = 1
        '
        'lblHeatSource
        '
        Me.lblHeatSource.AutoSize = True
        Me.lblHeatSource.Location = New System.Drawing.Point(0, 2)
        Me.lblHeatSource.Name = "lblHeatSource"
        Me.lblHeatSource.Size = New System.Drawing.Size(67, 13)
        Me.lblHeatSource.TabIndex = 0
        Me.lblHeatSource.Text = "Heat Source"
        '
        'lblLoadLeft
        '
        Me.lblLoadLeft.AutoSize = True
        Me.lblLoadLeft.Location = New System.Drawing.Point(8, 8)
        Me.lblLoadLeft.Name = "lblLoadLeft"
        Me.lblLoadLeft.Size = New System.Drawing.Size(163, 13)
        Me.lblLoadLeft.TabIndex = 0
        Me.lblLoadLeft.Text = "% Load left for the primary system"
        '
        'lblLoadLeftValue
        '
        Me.lblLoadLeftValue.Location = New System.Drawing.Point(200, 8)
        Me.lblLoadLeftValue.Name = "lblLoadLeftValue"
        Me.lblLoadLeftValue.Size = New System.Drawing.Size(72, 16)
        Me.lblLoadLeftValue.TabIndex = 1
        Me.lblLoadLeftValue.Text = "xxxx.xx %"
        Me.lblLoadLeftValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNoLoadLeft
        '
        Me.lblNoLoadLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoLoadLeft.ForeColor = System.Drawing.Color.Red
        Me.lblNoLoadLeft.Location = New System.Drawing.Point(320, 8)
        Me.lblNoLoadLeft.Name = "lblNoLoadLeft"
        Me.lblNoLoadLeft.Size = New System.Drawing.Size(208, 16)
        Me.lblNoLoadLeft.TabIndex = 2
        Me.lblNoLoadLeft.Text = "No load is left for the primary system!"
        '
        'ctlHVACBivalentData
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.lblNoLoadLeft)
        Me.Controls.Add(Me.lblLoadLeftValue)
        Me.Controls.Add(Me.lblLoadLeft)
        Me.Controls.Add(Me.pnlHVACBivalent)
        Me.Controls.Add(Me.btnHVACBivalentAdd)
        Me.Controls.Add(Me.btnHVACBivalentDelete)
        Me.Controls.Add(Me.flexHVACBivalent)
        Me.Name = "ctlHVACBivalentData"
        Me.Size = New System.Drawing.Size(872, 328)
        CType(Me.flexHVACBivalent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHVACBivalent.ResumeLayout(False)
        Me.pnlHVACBivalent.PerformLayout()
        CType(Me.nudPercentLoad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGenSEFF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHeatSource As System.Windows.Forms.Label
    Friend WithEvents cboHeatSource As System.Windows.Forms.ComboBox
    Friend WithEvents cboFuelType As System.Windows.Forms.ComboBox
    Friend WithEvents lblFuelType As System.Windows.Forms.Label
    Friend WithEvents lblGenSEFF As System.Windows.Forms.Label
    Friend WithEvents nudGenSEFF As PriraRia.ctlNumericUpDown
    Friend WithEvents lblPercentageLoad As System.Windows.Forms.Label
    Friend WithEvents flexHVACBivalent As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnHVACBivalentAdd As System.Windows.Forms.Button
    Friend WithEvents btnHVACBivalentDelete As System.Windows.Forms.Button
    Friend WithEvents pnlHVACBivalent As System.Windows.Forms.Panel
    Friend WithEvents nudPercentLoad As PriraRia.ctlNumericUpDown
    Friend WithEvents lblNoLoadLeft As System.Windows.Forms.Label
    Friend WithEvents lblLoadLeft As System.Windows.Forms.Label
    Friend WithEvents lblLoadLeftValue As System.Windows.Forms.Label
    Friend WithEvents lblPercentageLoadUnit As System.Windows.Forms.Label
End Class
