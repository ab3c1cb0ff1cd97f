<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRoofOpenings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRoofOpenings))
        Me.nudHoleMetres = New ctlNumericUpDown()
        Me.nudHolePercent = New ctlNumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optHoleMetres = New System.Windows.Forms.RadioButton()
        Me.optHolePercent = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblSurfaceArea = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.grpHole = New System.Windows.Forms.GroupBox()
        Me.grpUnused = New System.Windows.Forms.GroupBox()
        Me.nudUnusedMetres = New ctlNumericUpDown()
        Me.nudUnusedPercent = New ctlNumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.optUnusedMetres = New System.Windows.Forms.RadioButton()
        Me.optUnusedPercent = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.nudHoleMetres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHolePercent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHole.SuspendLayout()
        Me.grpUnused.SuspendLayout()
        CType(Me.nudUnusedMetres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUnusedPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nudHoleMetres
        '
        Me.nudHoleMetres.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudHoleMetres.DecimalPlaces = 4
        Me.nudHoleMetres.IncludeValueName = True
        Me.nudHoleMetres.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudHoleMetres.Location = New System.Drawing.Point(64, 64)
        Me.nudHoleMetres.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudHoleMetres.Name = "nudHoleMetres"
        Me.nudHoleMetres.Size = New System.Drawing.Size(96, 20)
        Me.nudHoleMetres.TabIndex = 3
        Me.nudHoleMetres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHoleMetres.UseBlankForOptional = False
        Me.nudHoleMetres.ValidationIconPadding = 16
        Me.nudHoleMetres.ValidationIcons = True
        Me.nudHoleMetres.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHoleMetres.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudHoleMetres.ValueNameLabel = Nothing
        Me.nudHoleMetres.ValueNameRadioButton = Nothing
        Me.nudHoleMetres.ValueNameString = "Size of hole in floor in m²"
        '
        'nudHolePercent
        '
        Me.nudHolePercent.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudHolePercent.DecimalPlaces = 4
        Me.nudHolePercent.IncludeValueName = True
        Me.nudHolePercent.Location = New System.Drawing.Point(64, 32)
        Me.nudHolePercent.Name = "nudHolePercent"
        Me.nudHolePercent.Size = New System.Drawing.Size(96, 20)
        Me.nudHolePercent.TabIndex = 1
        Me.nudHolePercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHolePercent.UseBlankForOptional = False
        Me.nudHolePercent.ValidationIconPadding = 16
        Me.nudHolePercent.ValidationIcons = True
        Me.nudHolePercent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudHolePercent.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudHolePercent.ValueNameLabel = Nothing
        Me.nudHolePercent.ValueNameRadioButton = Nothing
        Me.nudHolePercent.ValueNameString = "Size of hole in floor in %"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(160, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "m²"
        '
        'optHoleMetres
        '
        Me.optHoleMetres.Location = New System.Drawing.Point(32, 64)
        Me.optHoleMetres.Name = "optHoleMetres"
        Me.optHoleMetres.Size = New System.Drawing.Size(16, 24)
        Me.optHoleMetres.TabIndex = 2
        '
        'optHolePercent
        '
        Me.optHolePercent.Location = New System.Drawing.Point(32, 32)
        Me.optHolePercent.Name = "optHolePercent"
        Me.optHolePercent.Size = New System.Drawing.Size(16, 24)
        Me.optHolePercent.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(160, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 23)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "%"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(267, 176)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(131, 176)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblSurfaceArea
        '
        Me.lblSurfaceArea.Location = New System.Drawing.Point(24, 16)
        Me.lblSurfaceArea.Name = "lblSurfaceArea"
        Me.lblSurfaceArea.Size = New System.Drawing.Size(320, 24)
        Me.lblSurfaceArea.TabIndex = 8
        Me.lblSurfaceArea.Text = "Label3"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'grpHole
        '
        Me.grpHole.Controls.Add(Me.nudHoleMetres)
        Me.grpHole.Controls.Add(Me.nudHolePercent)
        Me.grpHole.Controls.Add(Me.Label1)
        Me.grpHole.Controls.Add(Me.optHoleMetres)
        Me.grpHole.Controls.Add(Me.optHolePercent)
        Me.grpHole.Controls.Add(Me.Label2)
        Me.grpHole.Location = New System.Drawing.Point(24, 48)
        Me.grpHole.Name = "grpHole"
        Me.grpHole.Size = New System.Drawing.Size(200, 104)
        Me.grpHole.TabIndex = 10
        Me.grpHole.TabStop = False
        Me.grpHole.Text = "Enter size of hole in floor:"
        '
        'grpUnused
        '
        Me.grpUnused.Controls.Add(Me.nudUnusedMetres)
        Me.grpUnused.Controls.Add(Me.nudUnusedPercent)
        Me.grpUnused.Controls.Add(Me.Label3)
        Me.grpUnused.Controls.Add(Me.optUnusedMetres)
        Me.grpUnused.Controls.Add(Me.optUnusedPercent)
        Me.grpUnused.Controls.Add(Me.Label4)
        Me.grpUnused.Location = New System.Drawing.Point(256, 48)
        Me.grpUnused.Name = "grpUnused"
        Me.grpUnused.Size = New System.Drawing.Size(200, 104)
        Me.grpUnused.TabIndex = 11
        Me.grpUnused.TabStop = False
        Me.grpUnused.Text = "Enter amount of unused floor space"
        '
        'nudUnusedMetres
        '
        Me.nudUnusedMetres.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudUnusedMetres.DecimalPlaces = 4
        Me.nudUnusedMetres.IncludeValueName = True
        Me.nudUnusedMetres.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudUnusedMetres.Location = New System.Drawing.Point(64, 64)
        Me.nudUnusedMetres.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudUnusedMetres.Name = "nudUnusedMetres"
        Me.nudUnusedMetres.Size = New System.Drawing.Size(96, 20)
        Me.nudUnusedMetres.TabIndex = 3
        Me.nudUnusedMetres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudUnusedMetres.UseBlankForOptional = False
        Me.nudUnusedMetres.ValidationIconPadding = 16
        Me.nudUnusedMetres.ValidationIcons = True
        Me.nudUnusedMetres.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudUnusedMetres.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudUnusedMetres.ValueNameLabel = Nothing
        Me.nudUnusedMetres.ValueNameRadioButton = Nothing
        Me.nudUnusedMetres.ValueNameString = "Amount of unused floor space in m²"
        '
        'nudUnusedPercent
        '
        Me.nudUnusedPercent.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.nudUnusedPercent.DecimalPlaces = 4
        Me.nudUnusedPercent.IncludeValueName = True
        Me.nudUnusedPercent.Location = New System.Drawing.Point(64, 32)
        Me.nudUnusedPercent.Name = "nudUnusedPercent"
        Me.nudUnusedPercent.Size = New System.Drawing.Size(96, 20)
        Me.nudUnusedPercent.TabIndex = 1
        Me.nudUnusedPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudUnusedPercent.UseBlankForOptional = False
        Me.nudUnusedPercent.ValidationIconPadding = 16
        Me.nudUnusedPercent.ValidationIcons = True
        Me.nudUnusedPercent.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudUnusedPercent.ValueNameFrom = ctlNumericUpDown.eValueNameFrom.[String]
        Me.nudUnusedPercent.ValueNameLabel = Nothing
        Me.nudUnusedPercent.ValueNameRadioButton = Nothing
        Me.nudUnusedPercent.ValueNameString = "Amount of unused floor space in %"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(160, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "m²"
        '
        'optUnusedMetres
        '
        Me.optUnusedMetres.Location = New System.Drawing.Point(32, 64)
        Me.optUnusedMetres.Name = "optUnusedMetres"
        Me.optUnusedMetres.Size = New System.Drawing.Size(16, 24)
        Me.optUnusedMetres.TabIndex = 2
        '
        'optUnusedPercent
        '
        Me.optUnusedPercent.Location = New System.Drawing.Point(32, 32)
        Me.optUnusedPercent.Name = "optUnusedPercent"
        Me.optUnusedPercent.Size = New System.Drawing.Size(16, 24)
        Me.optUnusedPercent.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(160, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 23)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "%"
        '
        'frmRoofOpenings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(224, 255, 224)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(472, 222)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpUnused)
        Me.Controls.Add(Me.grpHole)
        Me.Controls.Add(Me.lblSurfaceArea)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.HelpProvider1.SetHelpKeyword(Me, "Surfaces_edit_floor_hole.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRoofOpenings"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Floor"
        CType(Me.nudHoleMetres, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHolePercent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHole.ResumeLayout(False)
        Me.grpUnused.ResumeLayout(False)
        CType(Me.nudUnusedMetres, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUnusedPercent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblSurfaceArea As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents nudHoleMetres As ctlNumericUpDown
    Friend WithEvents nudHolePercent As ctlNumericUpDown
    Friend WithEvents optHoleMetres As System.Windows.Forms.RadioButton
    Friend WithEvents optHolePercent As System.Windows.Forms.RadioButton
    Friend WithEvents grpHole As System.Windows.Forms.GroupBox
    Friend WithEvents grpUnused As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents optUnusedPercent As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudUnusedMetres As ctlNumericUpDown
    Friend WithEvents nudUnusedPercent As ctlNumericUpDown
    Friend WithEvents optUnusedMetres As System.Windows.Forms.RadioButton
End Class
