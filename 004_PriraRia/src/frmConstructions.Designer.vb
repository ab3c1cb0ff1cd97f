<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConstructions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblInternalConstructionName As System.Windows.Forms.Label
    Friend WithEvents grpInternalConstructions As System.Windows.Forms.GroupBox
    Friend WithEvents cboInternalConstructionName As System.Windows.Forms.ComboBox
    Friend WithEvents btnEditInternal As System.Windows.Forms.Button
    Friend WithEvents btnAddInternal As System.Windows.Forms.Button
    Friend WithEvents lblInternalDefault As System.Windows.Forms.Label
    Friend WithEvents btnMakeInternalDefault As System.Windows.Forms.Button
    Friend WithEvents grpExternalConstructions As System.Windows.Forms.GroupBox
    Friend WithEvents cboExternalConstructionName As System.Windows.Forms.ComboBox
    Friend WithEvents lblExternalConstructionName As System.Windows.Forms.Label
    Friend WithEvents btnMakeExternalDefault As System.Windows.Forms.Button
    Friend WithEvents btnEditExternal As System.Windows.Forms.Button
    Friend WithEvents lblExternalDefault As System.Windows.Forms.Label
    Friend WithEvents btnAddExternal As System.Windows.Forms.Button
    Friend WithEvents btnDeleteInternal As System.Windows.Forms.Button
    Friend WithEvents btnDeleteExternal As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConstructions))
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblInternalConstructionName = New System.Windows.Forms.Label
        Me.cboInternalConstructionName = New System.Windows.Forms.ComboBox
        Me.btnEditInternal = New System.Windows.Forms.Button
        Me.btnAddInternal = New System.Windows.Forms.Button
        Me.lblInternalDefault = New System.Windows.Forms.Label
        Me.btnMakeInternalDefault = New System.Windows.Forms.Button
        Me.grpInternalConstructions = New System.Windows.Forms.GroupBox
        Me.btnDeleteInternal = New System.Windows.Forms.Button
        Me.grpExternalConstructions = New System.Windows.Forms.GroupBox
        Me.btnEditExternal = New System.Windows.Forms.Button
        Me.cboExternalConstructionName = New System.Windows.Forms.ComboBox
        Me.lblExternalConstructionName = New System.Windows.Forms.Label
        Me.btnMakeExternalDefault = New System.Windows.Forms.Button
        Me.lblExternalDefault = New System.Windows.Forms.Label
        Me.btnAddExternal = New System.Windows.Forms.Button
        Me.btnDeleteExternal = New System.Windows.Forms.Button
        Me.grpInternalConstructions.SuspendLayout()
        Me.grpExternalConstructions.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(273, 276)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 24)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblInternalConstructionName
        '
        Me.lblInternalConstructionName.AutoSize = True
        Me.lblInternalConstructionName.Location = New System.Drawing.Point(13, 52)
        Me.lblInternalConstructionName.Name = "lblInternalConstructionName"
        Me.lblInternalConstructionName.Size = New System.Drawing.Size(97, 13)
        Me.lblInternalConstructionName.TabIndex = 0
        Me.lblInternalConstructionName.Text = "Construction Name"
        '
        'cboInternalConstructionName
        '
        Me.cboInternalConstructionName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboInternalConstructionName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInternalConstructionName.Location = New System.Drawing.Point(127, 48)
        Me.cboInternalConstructionName.Name = "cboInternalConstructionName"
        Me.cboInternalConstructionName.Size = New System.Drawing.Size(369, 21)
        Me.cboInternalConstructionName.TabIndex = 1
        '
        'btnEditInternal
        '
        Me.btnEditInternal.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditInternal.Location = New System.Drawing.Point(127, 75)
        Me.btnEditInternal.Name = "btnEditInternal"
        Me.btnEditInternal.Size = New System.Drawing.Size(96, 24)
        Me.btnEditInternal.TabIndex = 2
        Me.btnEditInternal.Text = "Edit"
        Me.btnEditInternal.UseVisualStyleBackColor = False
        '
        'btnAddInternal
        '
        Me.btnAddInternal.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddInternal.Location = New System.Drawing.Point(263, 75)
        Me.btnAddInternal.Name = "btnAddInternal"
        Me.btnAddInternal.Size = New System.Drawing.Size(96, 24)
        Me.btnAddInternal.TabIndex = 3
        Me.btnAddInternal.Text = "Add"
        Me.btnAddInternal.UseVisualStyleBackColor = False
        '
        'lblInternalDefault
        '
        Me.lblInternalDefault.AutoSize = True
        Me.lblInternalDefault.Location = New System.Drawing.Point(504, 52)
        Me.lblInternalDefault.Name = "lblInternalDefault"
        Me.lblInternalDefault.Size = New System.Drawing.Size(41, 13)
        Me.lblInternalDefault.TabIndex = 6
        Me.lblInternalDefault.Text = "Default"
        '
        'btnMakeInternalDefault
        '
        Me.btnMakeInternalDefault.BackColor = System.Drawing.SystemColors.Control
        Me.btnMakeInternalDefault.Location = New System.Drawing.Point(400, 16)
        Me.btnMakeInternalDefault.Name = "btnMakeInternalDefault"
        Me.btnMakeInternalDefault.Size = New System.Drawing.Size(96, 24)
        Me.btnMakeInternalDefault.TabIndex = 5
        Me.btnMakeInternalDefault.Text = "&Make Default"
        Me.btnMakeInternalDefault.UseVisualStyleBackColor = False
        '
        'grpInternalConstructions
        '
        Me.grpInternalConstructions.Controls.Add(Me.btnEditInternal)
        Me.grpInternalConstructions.Controls.Add(Me.cboInternalConstructionName)
        Me.grpInternalConstructions.Controls.Add(Me.lblInternalConstructionName)
        Me.grpInternalConstructions.Controls.Add(Me.btnMakeInternalDefault)
        Me.grpInternalConstructions.Controls.Add(Me.lblInternalDefault)
        Me.grpInternalConstructions.Controls.Add(Me.btnAddInternal)
        Me.grpInternalConstructions.Controls.Add(Me.btnDeleteInternal)
        Me.grpInternalConstructions.Location = New System.Drawing.Point(10, 133)
        Me.grpInternalConstructions.Name = "grpInternalConstructions"
        Me.grpInternalConstructions.Size = New System.Drawing.Size(562, 120)
        Me.grpInternalConstructions.TabIndex = 1
        Me.grpInternalConstructions.TabStop = False
        Me.grpInternalConstructions.Text = "Internal Constructions"
        '
        'btnDeleteInternal
        '
        Me.btnDeleteInternal.BackColor = System.Drawing.SystemColors.Control
        Me.btnDeleteInternal.Location = New System.Drawing.Point(399, 75)
        Me.btnDeleteInternal.Name = "btnDeleteInternal"
        Me.btnDeleteInternal.Size = New System.Drawing.Size(96, 24)
        Me.btnDeleteInternal.TabIndex = 4
        Me.btnDeleteInternal.Text = "Delete"
        Me.btnDeleteInternal.UseVisualStyleBackColor = False
        '
        'grpExternalConstructions
        '
        Me.grpExternalConstructions.Controls.Add(Me.btnEditExternal)
        Me.grpExternalConstructions.Controls.Add(Me.cboExternalConstructionName)
        Me.grpExternalConstructions.Controls.Add(Me.lblExternalConstructionName)
        Me.grpExternalConstructions.Controls.Add(Me.btnMakeExternalDefault)
        Me.grpExternalConstructions.Controls.Add(Me.lblExternalDefault)
        Me.grpExternalConstructions.Controls.Add(Me.btnAddExternal)
        Me.grpExternalConstructions.Controls.Add(Me.btnDeleteExternal)
        Me.grpExternalConstructions.Location = New System.Drawing.Point(10, 12)
        Me.grpExternalConstructions.Name = "grpExternalConstructions"
        Me.grpExternalConstructions.Size = New System.Drawing.Size(562, 115)
        Me.grpExternalConstructions.TabIndex = 0
        Me.grpExternalConstructions.TabStop = False
        Me.grpExternalConstructions.Text = "External Constructions"
        '
        'btnEditExternal
        '
        Me.btnEditExternal.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditExternal.Location = New System.Drawing.Point(127, 75)
        Me.btnEditExternal.Name = "btnEditExternal"
        Me.btnEditExternal.Size = New System.Drawing.Size(96, 24)
        Me.btnEditExternal.TabIndex = 2
        Me.btnEditExternal.Text = "Edit"
        Me.btnEditExternal.UseVisualStyleBackColor = False
        '
        'cboExternalConstructionName
        '
        Me.cboExternalConstructionName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboExternalConstructionName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExternalConstructionName.Location = New System.Drawing.Point(127, 48)
        Me.cboExternalConstructionName.Name = "cboExternalConstructionName"
        Me.cboExternalConstructionName.Size = New System.Drawing.Size(369, 21)
        Me.cboExternalConstructionName.TabIndex = 1
        '
        'lblExternalConstructionName
        '
        Me.lblExternalConstructionName.AutoSize = True
        Me.lblExternalConstructionName.Location = New System.Drawing.Point(13, 52)
        Me.lblExternalConstructionName.Name = "lblExternalConstructionName"
        Me.lblExternalConstructionName.Size = New System.Drawing.Size(97, 13)
        Me.lblExternalConstructionName.TabIndex = 0
        Me.lblExternalConstructionName.Text = "Construction Name"
        '
        'btnMakeExternalDefault
        '
        Me.btnMakeExternalDefault.BackColor = System.Drawing.SystemColors.Control
        Me.btnMakeExternalDefault.Location = New System.Drawing.Point(399, 18)
        Me.btnMakeExternalDefault.Name = "btnMakeExternalDefault"
        Me.btnMakeExternalDefault.Size = New System.Drawing.Size(96, 24)
        Me.btnMakeExternalDefault.TabIndex = 5
        Me.btnMakeExternalDefault.Text = "&Make Default"
        Me.btnMakeExternalDefault.UseVisualStyleBackColor = False
        '
        'lblExternalDefault
        '
        Me.lblExternalDefault.AutoSize = True
        Me.lblExternalDefault.Location = New System.Drawing.Point(502, 52)
        Me.lblExternalDefault.Name = "lblExternalDefault"
        Me.lblExternalDefault.Size = New System.Drawing.Size(41, 13)
        Me.lblExternalDefault.TabIndex = 6
        Me.lblExternalDefault.Text = "Default"
        '
        'btnAddExternal
        '
        Me.btnAddExternal.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddExternal.Location = New System.Drawing.Point(263, 75)
        Me.btnAddExternal.Name = "btnAddExternal"
        Me.btnAddExternal.Size = New System.Drawing.Size(96, 24)
        Me.btnAddExternal.TabIndex = 3
        Me.btnAddExternal.Text = "Add"
        Me.btnAddExternal.UseVisualStyleBackColor = False
        '
        'btnDeleteExternal
        '
        Me.btnDeleteExternal.BackColor = System.Drawing.SystemColors.Control
        Me.btnDeleteExternal.Location = New System.Drawing.Point(399, 75)
        Me.btnDeleteExternal.Name = "btnDeleteExternal"
        Me.btnDeleteExternal.Size = New System.Drawing.Size(96, 24)
        Me.btnDeleteExternal.TabIndex = 4
        Me.btnDeleteExternal.Text = "Delete"
        Me.btnDeleteExternal.UseVisualStyleBackColor = False
        '
        'frmConstructions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(584, 312)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpExternalConstructions)
        Me.Controls.Add(Me.grpInternalConstructions)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConstructions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wall Constructions"
        Me.grpInternalConstructions.ResumeLayout(False)
        Me.grpInternalConstructions.PerformLayout()
        Me.grpExternalConstructions.ResumeLayout(False)
        Me.grpExternalConstructions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
