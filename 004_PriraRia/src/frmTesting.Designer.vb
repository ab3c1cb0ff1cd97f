<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTesting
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.cmdShowMergedZones = New System.Windows.Forms.Button()
        Me.flex = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmdShowHVACwithUniqueID = New System.Windows.Forms.Button()
        Me.cmdShowDHWwithUniqueID = New System.Windows.Forms.Button()
        Me.cmdShowZonesWithFloorAreaLessOrEqualThan = New System.Windows.Forms.Button()
        Me.ctlnudFloorArea = New ctlNumericUpDown()
        Me.btnShowOpenInstances = New System.Windows.Forms.Button()
        Me.btnShowTreeViewRebuild = New System.Windows.Forms.Button()
        Me.btnTreeViewOriginal = New System.Windows.Forms.Button()
        Me.cmbComboBox1 = New System.Windows.Forms.ComboBox()
        Me.cmbComboBox2 = New System.Windows.Forms.ComboBox()
        Me.btnButton1 = New System.Windows.Forms.Button()
        Me.btnButton2 = New System.Windows.Forms.Button()
        Me.btnButton3 = New System.Windows.Forms.Button()
        Me.lblLabel1 = New System.Windows.Forms.Label()
        Me.txtTextBox1 = New System.Windows.Forms.TextBox()
        Me.btnButton4 = New System.Windows.Forms.Button()
        Me.lblLabel2 = New System.Windows.Forms.Label()
        Me.txtTextBox2 = New System.Windows.Forms.TextBox()
        Me.cmbComboBox3 = New System.Windows.Forms.ComboBox()
        Me.btnButton5 = New System.Windows.Forms.Button()
        Me.btnButton6 = New System.Windows.Forms.Button()
        Me.btnButton7 = New System.Windows.Forms.Button()
        CType(Me.flex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlnudFloorArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(352, 472)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(176, 472)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'cmdShowMergedZones
        '
        Me.cmdShowMergedZones.Location = New System.Drawing.Point(8, 8)
        Me.cmdShowMergedZones.Name = "cmdShowMergedZones"
        Me.cmdShowMergedZones.Size = New System.Drawing.Size(120, 32)
        Me.cmdShowMergedZones.TabIndex = 14
        Me.cmdShowMergedZones.Text = "Show merged zones"
        '
        'flex
        '
        Me.flex.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flex.Location = New System.Drawing.Point(8, 48)
        Me.flex.Name = "flex"
        Me.flex.Rows.DefaultSize = 17
        Me.flex.Size = New System.Drawing.Size(760, 416)
        Me.flex.TabIndex = 15
        '
        'cmdShowHVACwithUniqueID
        '
        Me.cmdShowHVACwithUniqueID.Location = New System.Drawing.Point(136, 8)
        Me.cmdShowHVACwithUniqueID.Name = "cmdShowHVACwithUniqueID"
        Me.cmdShowHVACwithUniqueID.Size = New System.Drawing.Size(152, 32)
        Me.cmdShowHVACwithUniqueID.TabIndex = 16
        Me.cmdShowHVACwithUniqueID.Text = "Show HVAC with UniqueID"
        '
        'cmdShowDHWwithUniqueID
        '
        Me.cmdShowDHWwithUniqueID.Location = New System.Drawing.Point(296, 8)
        Me.cmdShowDHWwithUniqueID.Name = "cmdShowDHWwithUniqueID"
        Me.cmdShowDHWwithUniqueID.Size = New System.Drawing.Size(152, 32)
        Me.cmdShowDHWwithUniqueID.TabIndex = 17
        Me.cmdShowDHWwithUniqueID.Text = "Show DHW with Unique ID"
        '
        'cmdShowZonesWithFloorAreaLessOrEqualThan
        '
        Me.cmdShowZonesWithFloorAreaLessOrEqualThan.Location = New System.Drawing.Point(456, 8)
        Me.cmdShowZonesWithFloorAreaLessOrEqualThan.Name = "cmdShowZonesWithFloorAreaLessOrEqualThan"
        Me.cmdShowZonesWithFloorAreaLessOrEqualThan.Size = New System.Drawing.Size(136, 32)
        Me.cmdShowZonesWithFloorAreaLessOrEqualThan.TabIndex = 18
        Me.cmdShowZonesWithFloorAreaLessOrEqualThan.Text = "Show Zones with floor area less or equal than"
        '
        'ctlnudFloorArea
        '
        Me.ctlnudFloorArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ctlnudFloorArea.DecimalPlaces = 2
        Me.ctlnudFloorArea.IncludeValueName = True
        Me.ctlnudFloorArea.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.ctlnudFloorArea.Location = New System.Drawing.Point(600, 16)
        Me.ctlnudFloorArea.Name = "ctlnudFloorArea"
        Me.ctlnudFloorArea.Size = New System.Drawing.Size(80, 20)
        Me.ctlnudFloorArea.TabIndex = 19
        Me.ctlnudFloorArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ctlnudFloorArea.UseBlankForOptional = False
        Me.ctlnudFloorArea.ValidationIconPadding = 6
        Me.ctlnudFloorArea.ValidationIcons = True
        Me.ctlnudFloorArea.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ctlnudFloorArea.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.Label
        Me.ctlnudFloorArea.ValueNameLabel = Nothing
        Me.ctlnudFloorArea.ValueNameRadioButton = Nothing
        Me.ctlnudFloorArea.ValueNameString = ""
        '
        'btnShowOpenInstances
        '
        Me.btnShowOpenInstances.Location = New System.Drawing.Point(488, 472)
        Me.btnShowOpenInstances.Name = "btnShowOpenInstances"
        Me.btnShowOpenInstances.Size = New System.Drawing.Size(272, 32)
        Me.btnShowOpenInstances.TabIndex = 20
        Me.btnShowOpenInstances.Text = "Show Open Instances"
        '
        'btnShowTreeViewRebuild
        '
        Me.btnShowTreeViewRebuild.Location = New System.Drawing.Point(8, 472)
        Me.btnShowTreeViewRebuild.Name = "btnShowTreeViewRebuild"
        Me.btnShowTreeViewRebuild.Size = New System.Drawing.Size(80, 32)
        Me.btnShowTreeViewRebuild.TabIndex = 21
        Me.btnShowTreeViewRebuild.Text = "TreeView New Rebuild"
        '
        'btnTreeViewOriginal
        '
        Me.btnTreeViewOriginal.Location = New System.Drawing.Point(96, 472)
        Me.btnTreeViewOriginal.Name = "btnTreeViewOriginal"
        Me.btnTreeViewOriginal.Size = New System.Drawing.Size(72, 32)
        Me.btnTreeViewOriginal.TabIndex = 22
        Me.btnTreeViewOriginal.Text = "TreeView Original"
        '
        'cmbComboBox1
        '
        Me.cmbComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbComboBox1.Location = New System.Drawing.Point(8, 512)
        Me.cmbComboBox1.Name = "cmbComboBox1"
        Me.cmbComboBox1.Size = New System.Drawing.Size(480, 21)
        Me.cmbComboBox1.TabIndex = 23
        '
        'cmbComboBox2
        '
        Me.cmbComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbComboBox2.Location = New System.Drawing.Point(8, 536)
        Me.cmbComboBox2.Name = "cmbComboBox2"
        Me.cmbComboBox2.Size = New System.Drawing.Size(480, 21)
        Me.cmbComboBox2.TabIndex = 24
        '
        'btnButton1
        '
        Me.btnButton1.Location = New System.Drawing.Point(496, 512)
        Me.btnButton1.Name = "btnButton1"
        Me.btnButton1.Size = New System.Drawing.Size(75, 23)
        Me.btnButton1.TabIndex = 25
        Me.btnButton1.Text = "Button1"
        '
        'btnButton2
        '
        Me.btnButton2.Location = New System.Drawing.Point(496, 536)
        Me.btnButton2.Name = "btnButton2"
        Me.btnButton2.Size = New System.Drawing.Size(75, 23)
        Me.btnButton2.TabIndex = 26
        Me.btnButton2.Text = "Button1"
        '
        'btnButton3
        '
        Me.btnButton3.Location = New System.Drawing.Point(576, 512)
        Me.btnButton3.Name = "btnButton3"
        Me.btnButton3.Size = New System.Drawing.Size(56, 24)
        Me.btnButton3.TabIndex = 27
        Me.btnButton3.Text = "Button1"
        '
        'lblLabel1
        '
        Me.lblLabel1.Location = New System.Drawing.Point(640, 512)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(100, 23)
        Me.lblLabel1.TabIndex = 28
        Me.lblLabel1.Text = "Label1"
        '
        'txtTextBox1
        '
        Me.txtTextBox1.Location = New System.Drawing.Point(8, 560)
        Me.txtTextBox1.Name = "txtTextBox1"
        Me.txtTextBox1.Size = New System.Drawing.Size(480, 20)
        Me.txtTextBox1.TabIndex = 29
        Me.txtTextBox1.Text = "TextBox1"
        '
        'btnButton4
        '
        Me.btnButton4.Location = New System.Drawing.Point(576, 544)
        Me.btnButton4.Name = "btnButton4"
        Me.btnButton4.Size = New System.Drawing.Size(72, 24)
        Me.btnButton4.TabIndex = 30
        Me.btnButton4.Text = "Button1"
        '
        'lblLabel2
        '
        Me.lblLabel2.Location = New System.Drawing.Point(8, 584)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(720, 23)
        Me.lblLabel2.TabIndex = 31
        Me.lblLabel2.Text = "Label1"
        '
        'txtTextBox2
        '
        Me.txtTextBox2.Location = New System.Drawing.Point(8, 608)
        Me.txtTextBox2.Name = "txtTextBox2"
        Me.txtTextBox2.Size = New System.Drawing.Size(416, 20)
        Me.txtTextBox2.TabIndex = 32
        Me.txtTextBox2.Text = "TextBox1"
        '
        'cmbComboBox3
        '
        Me.cmbComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbComboBox3.Location = New System.Drawing.Point(8, 640)
        Me.cmbComboBox3.Name = "cmbComboBox3"
        Me.cmbComboBox3.Size = New System.Drawing.Size(424, 21)
        Me.cmbComboBox3.TabIndex = 33
        '
        'btnButton5
        '
        Me.btnButton5.Location = New System.Drawing.Point(440, 632)
        Me.btnButton5.Name = "btnButton5"
        Me.btnButton5.Size = New System.Drawing.Size(72, 24)
        Me.btnButton5.TabIndex = 34
        Me.btnButton5.Text = "Button1"
        '
        'btnButton6
        '
        Me.btnButton6.Location = New System.Drawing.Point(536, 632)
        Me.btnButton6.Name = "btnButton6"
        Me.btnButton6.Size = New System.Drawing.Size(75, 23)
        Me.btnButton6.TabIndex = 35
        Me.btnButton6.Text = "Button1"
        '
        'btnButton7
        '
        Me.btnButton7.Location = New System.Drawing.Point(640, 640)
        Me.btnButton7.Name = "btnButton7"
        Me.btnButton7.Size = New System.Drawing.Size(75, 23)
        Me.btnButton7.TabIndex = 36
        Me.btnButton7.Text = "Button1"
        '
        'frmTesting
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(776, 709)
        Me.Controls.Add(Me.btnButton7)
        Me.Controls.Add(Me.btnButton6)
        Me.Controls.Add(Me.btnButton5)
        Me.Controls.Add(Me.cmbComboBox3)
        Me.Controls.Add(Me.txtTextBox2)
        Me.Controls.Add(Me.lblLabel2)
        Me.Controls.Add(Me.btnButton4)
        Me.Controls.Add(Me.txtTextBox1)
        Me.Controls.Add(Me.lblLabel1)
        Me.Controls.Add(Me.btnButton3)
        Me.Controls.Add(Me.btnButton2)
        Me.Controls.Add(Me.btnButton1)
        Me.Controls.Add(Me.cmbComboBox2)
        Me.Controls.Add(Me.cmbComboBox1)
        Me.Controls.Add(Me.flex)
        Me.Controls.Add(Me.btnTreeViewOriginal)
        Me.Controls.Add(Me.btnShowTreeViewRebuild)
        Me.Controls.Add(Me.btnShowOpenInstances)
        Me.Controls.Add(Me.ctlnudFloorArea)
        Me.Controls.Add(Me.cmdShowZonesWithFloorAreaLessOrEqualThan)
        Me.Controls.Add(Me.cmdShowDHWwithUniqueID)
        Me.Controls.Add(Me.cmdShowHVACwithUniqueID)
        Me.Controls.Add(Me.cmdShowMergedZones)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "frmTesting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmTesting"
        CType(Me.flex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlnudFloorArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents cmdShowMergedZones As System.Windows.Forms.Button
    Friend WithEvents flex As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmdShowHVACwithUniqueID As System.Windows.Forms.Button
    Friend WithEvents cmdShowDHWwithUniqueID As System.Windows.Forms.Button
    Friend WithEvents cmdShowZonesWithFloorAreaLessOrEqualThan As System.Windows.Forms.Button
    Friend WithEvents ctlnudFloorArea As ctlNumericUpDown
    Friend WithEvents btnShowOpenInstances As System.Windows.Forms.Button
    Friend WithEvents btnTreeViewOriginal As System.Windows.Forms.Button
    Friend WithEvents btnShowTreeViewRebuild As System.Windows.Forms.Button
    Friend WithEvents cmbComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents btnButton1 As System.Windows.Forms.Button
    Friend WithEvents btnButton2 As System.Windows.Forms.Button
    Friend WithEvents btnButton3 As System.Windows.Forms.Button
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents txtTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnButton4 As System.Windows.Forms.Button
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents txtTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents btnButton5 As System.Windows.Forms.Button
    Friend WithEvents btnButton6 As System.Windows.Forms.Button
    Friend WithEvents btnButton7 As System.Windows.Forms.Button
End Class
