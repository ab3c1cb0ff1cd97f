<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDoor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblDoorType As System.Windows.Forms.Label
    Friend WithEvents cboDoorType As System.Windows.Forms.ComboBox
    Friend WithEvents lblSurfaceArea As System.Windows.Forms.Label
    Friend WithEvents nudSurfaceArea As PriraRia.ctlNumericUpDown
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDoor))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblDoorType = New System.Windows.Forms.Label
        Me.cboDoorType = New System.Windows.Forms.ComboBox
        Me.lblSurfaceArea = New System.Windows.Forms.Label
        Me.nudSurfaceArea = New PriraRia.ctlNumericUpDown
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.nudSurfaceArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(160, 128)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(336, 128)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblDoorType
        '
        Me.lblDoorType.Location = New System.Drawing.Point(72, 32)
        Me.lblDoorType.Name = "lblDoorType"
        Me.lblDoorType.Size = New System.Drawing.Size(80, 16)
        Me.lblDoorType.TabIndex = 46
        Me.lblDoorType.Text = "Door Type"
        '
        'cboDoorType
        '
        Me.cboDoorType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboDoorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDoorType.Location = New System.Drawing.Point(248, 32)
        Me.cboDoorType.Name = "cboDoorType"
        Me.cboDoorType.Size = New System.Drawing.Size(296, 21)
        Me.cboDoorType.TabIndex = 0
        '
        'lblSurfaceArea
        '
        Me.lblSurfaceArea.Location = New System.Drawing.Point(72, 72)
        Me.lblSurfaceArea.Name = "lblSurfaceArea"
        Me.lblSurfaceArea.Size = New System.Drawing.Size(176, 16)
        Me.lblSurfaceArea.TabIndex = 52
        Me.lblSurfaceArea.Text = "Surface Area (m)"
        '
        'nudSurfaceArea
        '
        Me.nudSurfaceArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudSurfaceArea.DecimalPlaces = 4
        Me.nudSurfaceArea.Enabled = False
        Me.nudSurfaceArea.IncludeValueName = True
        Me.nudSurfaceArea.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudSurfaceArea.Location = New System.Drawing.Point(248, 72)
        Me.nudSurfaceArea.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.nudSurfaceArea.Name = "nudSurfaceArea"
        Me.nudSurfaceArea.Size = New System.Drawing.Size(104, 20)
        Me.nudSurfaceArea.TabIndex = 1
        Me.nudSurfaceArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSurfaceArea.UseBlankForOptional = False
        Me.nudSurfaceArea.ValidationIconPadding = 6
        Me.nudSurfaceArea.ValidationIcons = True
        Me.nudSurfaceArea.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSurfaceArea.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudSurfaceArea.ValueNameLabel = Me.lblSurfaceArea
        Me.nudSurfaceArea.ValueNameRadioButton = Nothing
        Me.nudSurfaceArea.ValueNameString = ""
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'frmDoor
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(610, 176)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSurfaceArea)
        Me.Controls.Add(Me.nudSurfaceArea)
        Me.Controls.Add(Me.lblDoorType)
        Me.Controls.Add(Me.cboDoorType)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "Surfaces_edit_door_set.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDoor"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Door"
        CType(Me.nudSurfaceArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
