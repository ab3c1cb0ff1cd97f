<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDHWBivalentData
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

    Friend WithEvents lblLoadLeftPrimarySystem As System.Windows.Forms.Label
    Friend WithEvents lblPercentageLoadUnit As System.Windows.Forms.Label
    Friend WithEvents nudPercentLoad As PriraRia.ctlNumericUpDown
    Friend WithEvents lblPercentageLoad As System.Windows.Forms.Label
    Friend WithEvents nudGenSEFF As PriraRia.ctlNumericUpDown
    Friend WithEvents lblGenSEFF As System.Windows.Forms.Label
    Friend WithEvents cboFuelType As System.Windows.Forms.ComboBox
    Friend WithEvents lblFuelType As System.Windows.Forms.Label
    Friend WithEvents lblHeatSource As System.Windows.Forms.Label
    Friend WithEvents flexDHWBivalent As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnDHWBivalentAdd As System.Windows.Forms.Button
    Friend WithEvents btnDHWBivalentDelete As System.Windows.Forms.Button
    Friend WithEvents pnlDHWBivalent As System.Windows.Forms.Panel
    Friend WithEvents cboHeatGeneratorType As System.Windows.Forms.ComboBox
    Friend WithEvents lblNoLoadLeft As System.Windows.Forms.Label
    Friend WithEvents lblLoadLeftValue As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLoadLeftPrimarySystem = New System.Windows.Forms.Label()
        Me.btnDHWBivalentAdd = New System.Windows.Forms.Button()
        Me.btnDHWBivalentDelete = New System.Windows.Forms.Button()
        Me.flexDHWBivalent = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.pnlDHWBivalent = New System.Windows.Forms.Panel()
        Me.lblPercentageLoadUnit = New System.Windows.Forms.Label()
        Me.nudPercentLoad = New PriraRia.ctlNumericUpDown()
        Me.lblPercentageLoad = New System.Windows.Forms.Label()
        Me.nudGenSEFF = New PriraRia.ctlNumericUpDown()
        Me.lblGenSEFF = New System.Windows.Forms.Label()
        Me.cboFuelType = New System.Windows.Forms.ComboBox()
        Me.lblFuelType = New System.Windows.Forms.Label()
        Me.cboHeatGeneratorType = New System.Windows.Forms.ComboBox()
        Me.lblHeatSource = New System.Windows.Forms.Label()
        Me.lblNoLoadLeft = New System.Windows.Forms.Label()
        Me.lblLoadLeftValue = New System.Windows.Forms.Label()
        CType(Me.flexDHWBivalent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDHWBivalent.SuspendLayout()
        CType(Me.nudPercentLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGenSEFF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLoadLeftPrimarySystem
        '
        Me.lblLoadLeftPrimarySystem.AutoSize = True
        Me.lblLoadLeftPrimarySystem.Location = New System.Drawing.Point(8, 0)
        Me.lblLoadLeftPrimarySystem.Name = "lblLoadLeftPrimarySystem"
        Me.lblLoadLeftPrimarySystem.Size = New System.Drawing.Size(163, 13)
        Me.lblLoadLeftPrimarySystem.TabIndex = 0
        Me.lblLoadLeftPrimarySystem.Text = "% Load left for the primary system"
        '
        'btnDHWBivalentAdd
        '
        Me.btnDHWBivalentAdd.BackColor = System.Drawing.SystemColors.Control
        Me.btnDHWBivalentAdd.Location = New System.Drawing.Point(0, 376)
        Me.btnDHWBivalentAdd.Name = "btnDHWBivalentAdd"
        Me.btnDHWBivalentAdd.Size = New System.Drawing.Size(184, 23)
        Me.btnDHWBivalentAdd.TabIndex = 4
        Me.btnDHWBivalentAdd.Text = "Add Bi-valent Entry"
        Me.btnDHWBivalentAdd.UseVisualStyleBackColor = False
        '
        'btnDHWBivalentDelete
        '
        Me.btnDHWBivalentDelete.BackColor = System.Drawing.SystemColors.Control
        Me.btnDHWBivalentDelete.Location = New System.Drawing.Point(432, 376)
        Me.btnDHWBivalentDelete.Name = "btnDHWBivalentDelete"
        Me.btnDHWBivalentDelete.Size = New System.Drawing.Size(184, 23)
        Me.btnDHWBivalentDelete.TabIndex = 5
        Me.btnDHWBivalentDelete.Text = "Delete Bi-Valent Entry"
        Me.btnDHWBivalentDelete.UseVisualStyleBackColor = False
        '
        'flexDHWBivalent
        '
        Me.flexDHWBivalent.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flexDHWBivalent.Location = New System.Drawing.Point(0, 24)
        Me.flexDHWBivalent.Name = "flexDHWBivalent"
        Me.flexDHWBivalent.Rows.DefaultSize = 17
        Me.flexDHWBivalent.Size = New System.Drawing.Size(616, 344)
        Me.flexDHWBivalent.TabIndex = 3
        '
        'pnlDHWBivalent
        '
        Me.pnlDHWBivalent.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlDHWBivalent.Controls.Add(Me.lblPercentageLoadUnit)
        Me.pnlDHWBivalent.Controls.Add(Me.nudPercentLoad)
        Me.pnlDHWBivalent.Controls.Add(Me.lblPercentageLoad)
        Me.pnlDHWBivalent.Controls.Add(Me.nudGenSEFF)
        Me.pnlDHWBivalent.Controls.Add(Me.lblGenSEFF)
        Me.pnlDHWBivalent.Controls.Add(Me.cboFuelType)
        Me.pnlDHWBivalent.Controls.Add(Me.lblFuelType)
        Me.pnlDHWBivalent.Controls.Add(Me.cboHeatGeneratorType)
        Me.pnlDHWBivalent.Controls.Add(Me.lblHeatSource)
        Me.pnlDHWBivalent.Location = New System.Drawing.Point(624, 24)
        Me.pnlDHWBivalent.Name = "pnlDHWBivalent"
        Me.pnlDHWBivalent.Size = New System.Drawing.Size(248, 344)
        Me.pnlDHWBivalent.TabIndex = 6
        '
        'lblPercentageLoadUnit
        '
        Me.lblPercentageLoadUnit.AutoSize = True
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
        Me.nudPercentLoad.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.[String]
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
        'cboHeatGeneratorType
        '
        Me.cboHeatGeneratorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeatGeneratorType.Location = New System.Drawing.Point(0, 16)
        Me.cboHeatGeneratorType.MaxDropDownItems = 25
        Me.cboHeatGeneratorType.Name = "cboHeatGeneratorType"
        Me.cboHeatGeneratorType.Size = New System.Drawing.Size(248, 21)
        Me.cboHeatGeneratorType.TabIndex = 1
        '
        'lblHeatSource
        '
        Me.lblHeatSource.AutoSize = True
        Me.lblHeatSource.Location = New System.Drawing.Point(0, 2)
        Me.lblHeatSource.Name = "lblHeatSource"
        Me.lblHeatSource.Size = New System.Drawing.Size(107, 13)
        Me.lblHeatSource.TabIndex = 0
        Me.lblHeatSource.Text = "Heat Generator Type"
        '
        'lblNoLoadLeft
        '
        Me.lblNoLoadLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoLoadLeft.ForeColor = System.Drawing.Color.Red
        Me.lblNoLoadLeft.Location = New System.Drawing.Point(328, 0)
        Me.lblNoLoadLeft.Name = "lblNoLoadLeft"
        Me.lblNoLoadLeft.Size = New System.Drawing.Size(208, 16)
        Me.lblNoLoadLeft.TabIndex = 2
        Me.lblNoLoadLeft.Text = "No load is left for the primary system!"
        '
        'lblLoadLeftValue
        '
        Me.lblLoadLeftValue.Location = New System.Drawing.Point(208, 0)
        Me.lblLoadLeftValue.Name = "lblLoadLeftValue"
        Me.lblLoadLeftValue.Size = New System.Drawing.Size(72, 16)
        Me.lblLoadLeftValue.TabIndex = 1
        Me.lblLoadLeftValue.Text = "xxxx.xx %"
        Me.lblLoadLeftValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ctlDHWBivalentData
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.lblNoLoadLeft)
        Me.Controls.Add(Me.lblLoadLeftValue)
        Me.Controls.Add(Me.lblLoadLeftPrimarySystem)
        Me.Controls.Add(Me.btnDHWBivalentAdd)
        Me.Controls.Add(Me.btnDHWBivalentDelete)
        Me.Controls.Add(Me.flexDHWBivalent)
        Me.Controls.Add(Me.pnlDHWBivalent)
        Me.Name = "ctlDHWBivalentData"
        Me.Size = New System.Drawing.Size(872, 400)
        CType(Me.flexDHWBivalent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDHWBivalent.ResumeLayout(False)
        Me.pnlDHWBivalent.PerformLayout()
        CType(Me.nudPercentLoad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGenSEFF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
