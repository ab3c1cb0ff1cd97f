<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlRenewables
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnConfigureSES As System.Windows.Forms.Button
    Friend WithEvents btnConfigureWindGenerators As System.Windows.Forms.Button
    Friend WithEvents btnConfigurePVS As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents btnConfigureSCs As Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlRenewables))
        Me.btnConfigureSES = New System.Windows.Forms.Button()
        Me.btnConfigureWindGenerators = New System.Windows.Forms.Button()
        Me.btnConfigurePVS = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnConfigureSCs = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnConfigureSES
        '
        Me.btnConfigureSES.BackColor = System.Drawing.Color.Tomato
        Me.btnConfigureSES.Location = New System.Drawing.Point(24, 8)
        Me.btnConfigureSES.Name = "btnConfigureSES"
        Me.btnConfigureSES.Size = New System.Drawing.Size(104, 56)
        Me.btnConfigureSES.TabIndex = 0
        Me.btnConfigureSES.Text = "Configure &Solar Hot Water Systems"
        Me.btnConfigureSES.UseVisualStyleBackColor = False
        '
        'btnConfigureWindGenerators
        '
        Me.btnConfigureWindGenerators.BackColor = System.Drawing.Color.Tomato
        Me.btnConfigureWindGenerators.Location = New System.Drawing.Point(338, 8)
        Me.btnConfigureWindGenerators.Name = "btnConfigureWindGenerators"
        Me.btnConfigureWindGenerators.Size = New System.Drawing.Size(108, 56)
        Me.btnConfigureWindGenerators.TabIndex = 2
        Me.btnConfigureWindGenerators.Text = "Configure &Wind Turbines"
        Me.btnConfigureWindGenerators.UseVisualStyleBackColor = False
        '
        'btnConfigurePVS
        '
        Me.btnConfigurePVS.BackColor = System.Drawing.Color.Tomato
        Me.btnConfigurePVS.Location = New System.Drawing.Point(177, 8)
        Me.btnConfigurePVS.Name = "btnConfigurePVS"
        Me.btnConfigurePVS.Size = New System.Drawing.Size(112, 56)
        Me.btnConfigurePVS.TabIndex = 1
        Me.btnConfigurePVS.Text = "Configure &Photovoltaic Systems"
        Me.btnConfigurePVS.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.PictureBox3)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(608, 200)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 136)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(592, 56)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(330, 16)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(105, 102)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 2
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(105, 102)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(169, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(107, 102)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'btnConfigureSCs
        '
        Me.btnConfigureSCs.BackColor = System.Drawing.Color.Tomato
        Me.btnConfigureSCs.Location = New System.Drawing.Point(495, 8)
        Me.btnConfigureSCs.Name = "btnConfigureSCs"
        Me.btnConfigureSCs.Size = New System.Drawing.Size(108, 56)
        Me.btnConfigureSCs.TabIndex = 3
        Me.btnConfigureSCs.Text = "Configure Solar &Collectors"
        Me.btnConfigureSCs.UseVisualStyleBackColor = False
        '
        'ctlRenewables
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.btnConfigureSCs)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnConfigureSES)
        Me.Controls.Add(Me.btnConfigureWindGenerators)
        Me.Controls.Add(Me.btnConfigurePVS)
        Me.HelpProvider1.SetHelpKeyword(Me, "RES.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "ctlRenewables"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(624, 288)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
