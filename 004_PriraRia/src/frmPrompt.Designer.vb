<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrompt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblProjectName As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtProjectName As gGlobalValidatedTextBoxCntrl


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrompt))
        Me.lblProjectName = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.txtProjectName = New PriraRia.gGlobalValidatedTextBoxCntrl
        Me.SuspendLayout()
        '
        'lblProjectName
        '
        Me.lblProjectName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblProjectName.Location = New System.Drawing.Point(100, 16)
        Me.lblProjectName.Name = "lblProjectName"
        Me.lblProjectName.Size = New System.Drawing.Size(188, 16)
        Me.lblProjectName.TabIndex = 0
        Me.lblProjectName.Text = "Please Enter a Name for the Project"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(72, 96)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 32)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(224, 96)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 32)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'txtProjectName
        '
        Me.txtProjectName.AllowCharAt = False
        Me.txtProjectName.AutoCorrectEnabled = False
        Me.txtProjectName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtProjectName.CheckMinMax = False
        Me.txtProjectName.ConvertLettersToUpperCase = False
        Me.txtProjectName.DecimalPlaces = 0
        Me.txtProjectName.IncludeValueName = True
        Me.txtProjectName.InputCharSet = ""
        Me.txtProjectName.InputCharSetExclude = """@"
        Me.txtProjectName.InputType = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
        Me.txtProjectName.InputTypeExclude = PriraRia.gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        Me.txtProjectName.Location = New System.Drawing.Point(24, 48)
        Me.txtProjectName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtProjectName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtProjectName.Name = "txtProjectName"
        Me.txtProjectName.Size = New System.Drawing.Size(344, 20)
        Me.txtProjectName.TabIndex = 1
        Me.txtProjectName.UseBlankForOptional = False
        Me.txtProjectName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtProjectName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtProjectName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtProjectName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtProjectName.ValidationIconPadding = 6
        Me.txtProjectName.ValidationIcons = True
        Me.txtProjectName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtProjectName.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.[String]
        Me.txtProjectName.ValueNameLabel = Me.lblProjectName
        Me.txtProjectName.ValueNameRadioButton = Nothing
        Me.txtProjectName.ValueNameString = "Name for the Project"
        '
        'frmPrompt
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(402, 144)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtProjectName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblProjectName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmPrompt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Project Name"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
