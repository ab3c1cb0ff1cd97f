<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSurfaceOptions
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
    Friend WithEvents grpGrid As System.Windows.Forms.GroupBox
    Friend WithEvents nudXAxisGridSpacing As ctlNumericUpDown
    Friend WithEvents lblYAxisGridSpacing As System.Windows.Forms.Label
    Friend WithEvents lblXAxisGridSpacing As System.Windows.Forms.Label
    Friend WithEvents nudYAxisGridSpacing As ctlNumericUpDown
    Friend WithEvents nudUndoRedoStackSizeMB As ctlNumericUpDown
    Friend WithEvents lblUndoRedoStackSizeMB As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents gpUndo As System.Windows.Forms.GroupBox
    Friend WithEvents chkUndoRedoCompress As System.Windows.Forms.CheckBox
    Friend WithEvents lblUndoRedoCompress As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSurfaceOptions))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpGrid = New System.Windows.Forms.GroupBox()
        Me.nudYAxisGridSpacing = New PriraRia.ctlNumericUpDown()
        Me.lblYAxisGridSpacing = New System.Windows.Forms.Label()
        Me.nudXAxisGridSpacing = New PriraRia.ctlNumericUpDown()
        Me.lblXAxisGridSpacing = New System.Windows.Forms.Label()
        Me.nudUndoRedoStackSizeMB = New PriraRia.ctlNumericUpDown()
        Me.lblUndoRedoStackSizeMB = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.gpUndo = New System.Windows.Forms.GroupBox()
        Me.lblUndoRedoCompress = New System.Windows.Forms.Label()
        Me.chkUndoRedoCompress = New System.Windows.Forms.CheckBox()
        Me.grpGrid.SuspendLayout()
        CType(Me.nudYAxisGridSpacing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudXAxisGridSpacing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUndoRedoStackSizeMB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpUndo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(104, 256)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(232, 256)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'grpGrid
        '
        Me.grpGrid.Controls.Add(Me.nudYAxisGridSpacing)
        Me.grpGrid.Controls.Add(Me.nudXAxisGridSpacing)
        Me.grpGrid.Controls.Add(Me.lblYAxisGridSpacing)
        Me.grpGrid.Controls.Add(Me.lblXAxisGridSpacing)
        Me.grpGrid.Location = New System.Drawing.Point(8, 8)
        Me.grpGrid.Name = "grpGrid"
        Me.grpGrid.Size = New System.Drawing.Size(424, 100)
        Me.grpGrid.TabIndex = 0
        Me.grpGrid.TabStop = False
        Me.grpGrid.Text = "Grid Settings"
        '
        'nudYAxisGridSpacing
        '
        Me.nudYAxisGridSpacing.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudYAxisGridSpacing.DecimalPlaces = 3
        Me.nudYAxisGridSpacing.IncludeValueName = True
        Me.nudYAxisGridSpacing.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudYAxisGridSpacing.Location = New System.Drawing.Point(296, 64)
        Me.nudYAxisGridSpacing.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudYAxisGridSpacing.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudYAxisGridSpacing.Name = "nudYAxisGridSpacing"
        Me.nudYAxisGridSpacing.Size = New System.Drawing.Size(72, 20)
        Me.nudYAxisGridSpacing.TabIndex = 1
        Me.nudYAxisGridSpacing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudYAxisGridSpacing.UseBlankForOptional = False
        Me.nudYAxisGridSpacing.ValidationIconPadding = 6
        Me.nudYAxisGridSpacing.ValidationIcons = True
        Me.nudYAxisGridSpacing.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudYAxisGridSpacing.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudYAxisGridSpacing.ValueNameLabel = Me.lblYAxisGridSpacing
        Me.nudYAxisGridSpacing.ValueNameRadioButton = Nothing
        Me.nudYAxisGridSpacing.ValueNameString = ""
        '
        'lblYAxisGridSpacing
        '
        Me.lblYAxisGridSpacing.AutoSize = True
        Me.lblYAxisGridSpacing.Location = New System.Drawing.Point(32, 66)
        Me.lblYAxisGridSpacing.Name = "lblYAxisGridSpacing"
        Me.lblYAxisGridSpacing.Size = New System.Drawing.Size(117, 13)
        Me.lblYAxisGridSpacing.TabIndex = 31
        Me.lblYAxisGridSpacing.Text = "Y-Axis Grid Spacing (m)"
        '
        'nudXAxisGridSpacing
        '
        Me.nudXAxisGridSpacing.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudXAxisGridSpacing.DecimalPlaces = 3
        Me.nudXAxisGridSpacing.IncludeValueName = True
        Me.nudXAxisGridSpacing.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudXAxisGridSpacing.Location = New System.Drawing.Point(296, 32)
        Me.nudXAxisGridSpacing.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudXAxisGridSpacing.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudXAxisGridSpacing.Name = "nudXAxisGridSpacing"
        Me.nudXAxisGridSpacing.Size = New System.Drawing.Size(72, 20)
        Me.nudXAxisGridSpacing.TabIndex = 0
        Me.nudXAxisGridSpacing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudXAxisGridSpacing.UseBlankForOptional = False
        Me.nudXAxisGridSpacing.ValidationIconPadding = 6
        Me.nudXAxisGridSpacing.ValidationIcons = True
        Me.nudXAxisGridSpacing.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudXAxisGridSpacing.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudXAxisGridSpacing.ValueNameLabel = Me.lblXAxisGridSpacing
        Me.nudXAxisGridSpacing.ValueNameRadioButton = Nothing
        Me.nudXAxisGridSpacing.ValueNameString = ""
        '
        'lblXAxisGridSpacing
        '
        Me.lblXAxisGridSpacing.AutoSize = True
        Me.lblXAxisGridSpacing.Location = New System.Drawing.Point(32, 34)
        Me.lblXAxisGridSpacing.Name = "lblXAxisGridSpacing"
        Me.lblXAxisGridSpacing.Size = New System.Drawing.Size(117, 13)
        Me.lblXAxisGridSpacing.TabIndex = 30
        Me.lblXAxisGridSpacing.Text = "X-Axis Grid Spacing (m)"
        '
        'nudUndoRedoStackSizeMB
        '
        Me.nudUndoRedoStackSizeMB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudUndoRedoStackSizeMB.IncludeValueName = True
        Me.nudUndoRedoStackSizeMB.Location = New System.Drawing.Point(288, 32)
        Me.nudUndoRedoStackSizeMB.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudUndoRedoStackSizeMB.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUndoRedoStackSizeMB.Name = "nudUndoRedoStackSizeMB"
        Me.nudUndoRedoStackSizeMB.Size = New System.Drawing.Size(72, 20)
        Me.nudUndoRedoStackSizeMB.TabIndex = 1
        Me.nudUndoRedoStackSizeMB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudUndoRedoStackSizeMB.UseBlankForOptional = False
        Me.nudUndoRedoStackSizeMB.ValidationIconPadding = 6
        Me.nudUndoRedoStackSizeMB.ValidationIcons = True
        Me.nudUndoRedoStackSizeMB.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUndoRedoStackSizeMB.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudUndoRedoStackSizeMB.ValueNameLabel = Me.lblUndoRedoStackSizeMB
        Me.nudUndoRedoStackSizeMB.ValueNameRadioButton = Nothing
        Me.nudUndoRedoStackSizeMB.ValueNameString = ""
        '
        'lblUndoRedoStackSizeMB
        '
        Me.lblUndoRedoStackSizeMB.Location = New System.Drawing.Point(32, 32)
        Me.lblUndoRedoStackSizeMB.Name = "lblUndoRedoStackSizeMB"
        Me.lblUndoRedoStackSizeMB.Size = New System.Drawing.Size(232, 16)
        Me.lblUndoRedoStackSizeMB.TabIndex = 32
        Me.lblUndoRedoStackSizeMB.Text = "Surface Undo/Redo Memory Allocation (MB)"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'gpUndo
        '
        Me.gpUndo.Controls.Add(Me.lblUndoRedoCompress)
        Me.gpUndo.Controls.Add(Me.chkUndoRedoCompress)
        Me.gpUndo.Controls.Add(Me.nudUndoRedoStackSizeMB)
        Me.gpUndo.Controls.Add(Me.lblUndoRedoStackSizeMB)
        Me.gpUndo.Location = New System.Drawing.Point(8, 112)
        Me.gpUndo.Name = "gpUndo"
        Me.gpUndo.Size = New System.Drawing.Size(416, 128)
        Me.gpUndo.TabIndex = 44
        Me.gpUndo.TabStop = False
        Me.gpUndo.Text = "Settings for Undo / Redo"
        '
        'lblUndoRedoCompress
        '
        Me.lblUndoRedoCompress.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblUndoRedoCompress.Location = New System.Drawing.Point(32, 80)
        Me.lblUndoRedoCompress.Name = "lblUndoRedoCompress"
        Me.lblUndoRedoCompress.Size = New System.Drawing.Size(352, 32)
        Me.lblUndoRedoCompress.TabIndex = 34
        Me.lblUndoRedoCompress.Text = "Ticking this option reduces the amount of memory, that is used for undo/redo, but" & _
            " decreases the performance"
        '
        'chkUndoRedoCompress
        '
        Me.chkUndoRedoCompress.Location = New System.Drawing.Point(32, 56)
        Me.chkUndoRedoCompress.Name = "chkUndoRedoCompress"
        Me.chkUndoRedoCompress.Size = New System.Drawing.Size(296, 16)
        Me.chkUndoRedoCompress.TabIndex = 33
        Me.chkUndoRedoCompress.Text = "Compress Undo/Redo Entries"
        '
        'frmSurfaceOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(442, 295)
        Me.ControlBox = False
        Me.Controls.Add(Me.gpUndo)
        Me.Controls.Add(Me.grpGrid)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "Surfaces_Options.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSurfaceOptions"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Surface Options"
        Me.grpGrid.ResumeLayout(False)
        Me.grpGrid.PerformLayout()
        CType(Me.nudYAxisGridSpacing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudXAxisGridSpacing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUndoRedoStackSizeMB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpUndo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
