<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditAdjacency
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnOK As Button
    Friend WithEvents nudAdjacencyArea As ctlNumericUpDown
    Friend WithEvents lblAdjacencyArea As Label
    Friend WithEvents btnCancel As Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditAdjacency))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.nudAdjacencyArea = New PriraRia.ctlNumericUpDown()
        Me.lblAdjacencyArea = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.nudAdjacencyArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(67, 80)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'nudAdjacencyArea
        '
        Me.nudAdjacencyArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.nudAdjacencyArea.DecimalPlaces = 3
        Me.nudAdjacencyArea.IncludeValueName = True
        Me.nudAdjacencyArea.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAdjacencyArea.Location = New System.Drawing.Point(216, 32)
        Me.nudAdjacencyArea.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nudAdjacencyArea.Name = "nudAdjacencyArea"
        Me.nudAdjacencyArea.Size = New System.Drawing.Size(88, 20)
        Me.nudAdjacencyArea.TabIndex = 0
        Me.nudAdjacencyArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAdjacencyArea.UseBlankForOptional = False
        Me.nudAdjacencyArea.ValidationIconPadding = 6
        Me.nudAdjacencyArea.ValidationIcons = True
        Me.nudAdjacencyArea.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAdjacencyArea.ValueNameFrom = PriraRia.ctlNumericUpDown.eValueNameFrom.Label
        Me.nudAdjacencyArea.ValueNameLabel = Me.lblAdjacencyArea
        Me.nudAdjacencyArea.ValueNameRadioButton = Nothing
        Me.nudAdjacencyArea.ValueNameString = ""
        '
        'lblAdjacencyArea
        '
        Me.lblAdjacencyArea.Location = New System.Drawing.Point(67, 32)
        Me.lblAdjacencyArea.Name = "lblAdjacencyArea"
        Me.lblAdjacencyArea.Size = New System.Drawing.Size(112, 23)
        Me.lblAdjacencyArea.TabIndex = 43
        Me.lblAdjacencyArea.Text = "Adjacency Area (m²)"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Location = New System.Drawing.Point(208, 80)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'frmEditAdjacency
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(370, 136)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.nudAdjacencyArea)
        Me.Controls.Add(Me.lblAdjacencyArea)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "Treeview_adj_edit.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditAdjacency"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Adjacency"
        CType(Me.nudAdjacencyArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
