<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlZoneTSCData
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

    Friend WithEvents flexZoneTSC As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnlZoneTSC As System.Windows.Forms.Panel
    Friend WithEvents lblTSC As System.Windows.Forms.Label
    Friend WithEvents cboTSC As System.Windows.Forms.ComboBox
    Friend WithEvents chkTSCUseDefault As System.Windows.Forms.CheckBox
    Friend WithEvents lblZonePercentage As System.Windows.Forms.Label
    Friend WithEvents lblZonePercentageUnit As System.Windows.Forms.Label
    Friend WithEvents nudZonePercentage As PriraRia.ctlNumericUpDown
    Friend WithEvents btnZoneTSCAdd As System.Windows.Forms.Button
    Friend WithEvents btnZoneTSCDelete As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnZoneTSCAdd = New System.Windows.Forms.Button
        Me.flexZoneTSC = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btnZoneTSCDelete = New System.Windows.Forms.Button
        Me.pnlZoneTSC = New System.Windows.Forms.Panel
        Me.lblZonePercentageUnit = New System.Windows.Forms.Label
        Me.nudZonePercentage = New PriraRia.ctlNumericUpDown
        Me.lblZonePercentage = New System.Windows.Forms.Label
        Me.chkTSCUseDefault = New System.Windows.Forms.CheckBox
        Me.cboTSC = New System.Windows.Forms.ComboBox
        Me.lblTSC = New System.Windows.Forms.Label
        CType(Me.flexZoneTSC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlZoneTSC.SuspendLayout()
        CType(Me.nudZonePercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnZoneTSCAdd
        '
        Me.btnZoneTSCAdd.BackColor = System.Drawing.SystemColors.Control
        Me.btnZoneTSCAdd.Location = New System.Drawing.Point(0, 312)
        Me.btnZoneTSCAdd.Name = "btnZoneTSCAdd"
        Me.btnZoneTSCAdd.Size = New System.Drawing.Size(184, 23)
        Me.btnZoneTSCAdd.TabIndex = 1
        Me.btnZoneTSCAdd.Text = "Add Solar Collector"
        Me.btnZoneTSCAdd.UseVisualStyleBackColor = False
        '
        'flexZoneTSC
        '
        Me.flexZoneTSC.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flexZoneTSC.Location = New System.Drawing.Point(0, 0)
        Me.flexZoneTSC.Name = "flexZoneTSC"
        Me.flexZoneTSC.Rows.DefaultSize = 17
        Me.flexZoneTSC.Size = New System.Drawing.Size(568, 304)
        Me.flexZoneTSC.TabIndex = 0
        '
        'btnZoneTSCDelete
        '
        Me.btnZoneTSCDelete.BackColor = System.Drawing.SystemColors.Control
        Me.btnZoneTSCDelete.Location = New System.Drawing.Point(384, 312)
        Me.btnZoneTSCDelete.Name = "btnZoneTSCDelete"
        Me.btnZoneTSCDelete.Size = New System.Drawing.Size(184, 23)
        Me.btnZoneTSCDelete.TabIndex = 2
        Me.btnZoneTSCDelete.Text = "Delete Solar Collector"
        Me.btnZoneTSCDelete.UseVisualStyleBackColor = False
        '
        'pnlZoneTSC
        '
        Me.pnlZoneTSC.Controls.Add(Me.lblZonePercentageUnit)
        Me.pnlZoneTSC.Controls.Add(Me.nudZonePercentage)
        Me.pnlZoneTSC.Controls.Add(Me.lblZonePercentage)
        Me.pnlZoneTSC.Controls.Add(Me.chkTSCUseDefault)
        Me.pnlZoneTSC.Controls.Add(Me.cboTSC)
        Me.pnlZoneTSC.Controls.Add(Me.lblTSC)
        Me.pnlZoneTSC.Location = New System.Drawing.Point(576, 0)
        Me.pnlZoneTSC.Name = "pnlZoneTSC"
        Me.pnlZoneTSC.Size = New System.Drawing.Size(312, 304)
        Me.pnlZoneTSC.TabIndex = 3
        '
        'lblZonePercentageUnit
        '
        Me.lblZonePercentageUnit.AutoSize = True
        Me.lblZonePercentageUnit.Location = New System.Drawing.Point(88, 74)
        Me.lblZonePercentageUnit.Name = "lblZonePercentageUnit"
        Me.lblZonePercentageUnit.Size = New System.Drawing.Size(15, 13)
        Me.lblZonePercentageUnit.TabIndex = 5
        Me.lblZonePercentageUnit.Text = "%"
        '
        'nudZonePercentage
        '
        Me.nudZonePercentage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudZonePercentage.DecimalPlaces = 2
        Me.nudZonePercentage.IncludeValueName = True
        Me.nudZonePercentage.Location = New System.Drawing.Point(0, 72)
        Me.nudZonePercentage.Name = "nudZonePercentage"
        Me.nudZonePercentage.Size = New System.Drawing.Size(80, 20)
        Me.nudZonePercentage.TabIndex = 4
        Me.nudZonePercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudZonePercentage.UseBlankForOptional = False
        Me.nudZonePercentage.ValidationIconPadding = 35
        Me.nudZonePercentage.ValidationIcons = True
        Me.nudZonePercentage.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudZonePercentage.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.String
        Me.nudZonePercentage.ValueNameLabel = Me.lblZonePercentage
        Me.nudZonePercentage.ValueNameRadioButton = Nothing
        Me.nudZonePercentage.ValueNameString = "Percentage of supply (%)"
        '
        'lblZonePercentage
        '
        Me.lblZonePercentage.AutoSize = True
        Me.lblZonePercentage.Location = New System.Drawing.Point(0, 56)
        Me.lblZonePercentage.Name = "lblZonePercentage"
        Me.lblZonePercentage.Size = New System.Drawing.Size(107, 13)
        Me.lblZonePercentage.TabIndex = 3
        Me.lblZonePercentage.Text = "Percentage of supply"
        '
        'chkTSCUseDefault
        '
        Me.chkTSCUseDefault.Location = New System.Drawing.Point(232, 0)
        Me.chkTSCUseDefault.Name = "chkTSCUseDefault"
        Me.chkTSCUseDefault.Size = New System.Drawing.Size(80, 16)
        Me.chkTSCUseDefault.TabIndex = 1
        Me.chkTSCUseDefault.Text = "Use default"
        '
        'cboTSC
        '
        Me.cboTSC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTSC.Location = New System.Drawing.Point(0, 16)
        Me.cboTSC.Name = "cboTSC"
        Me.cboTSC.Size = New System.Drawing.Size(312, 21)
        Me.cboTSC.TabIndex = 2
        '
        'lblTSC
        '
        Me.lblTSC.AutoSize = True
        Me.lblTSC.Location = New System.Drawing.Point(0, 0)
        Me.lblTSC.Name = "lblTSC"
        Me.lblTSC.Size = New System.Drawing.Size(75, 13)
        Me.lblTSC.TabIndex = 0
        Me.lblTSC.Text = "Solar Collector"
        '
        'ctlZoneTSCData
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.pnlZoneTSC)
        Me.Controls.Add(Me.btnZoneTSCAdd)
        Me.Controls.Add(Me.flexZoneTSC)
        Me.Controls.Add(Me.btnZoneTSCDelete)
        Me.Name = "ctlZoneTSCData"
        Me.Size = New System.Drawing.Size(888, 336)
        CType(Me.flexZoneTSC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlZoneTSC.ResumeLayout(False)
        Me.pnlZoneTSC.PerformLayout()
        CType(Me.nudZonePercentage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
