<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectWizard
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

    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents CtlProjectSettings1 As ctlProjectSettings
    Friend WithEvents btnConfigureWallConstructions As System.Windows.Forms.Button
    Friend WithEvents btnConfigureFloorCeilingConstructions As System.Windows.Forms.Button
    Friend WithEvents btnConfigureRoofSettings As System.Windows.Forms.Button
    Friend WithEvents grpConstructionsTypes As System.Windows.Forms.GroupBox
    Friend WithEvents btnConfigureDoorConstructions As System.Windows.Forms.Button
    Friend WithEvents btnConfigureGlassTypes As System.Windows.Forms.Button
    Friend WithEvents btnConfigureHVACTypes As System.Windows.Forms.Button
    Friend WithEvents lblInformation As System.Windows.Forms.Label
    Friend WithEvents grpFinished As System.Windows.Forms.GroupBox
    Friend WithEvents lblCalculations As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblComplete As System.Windows.Forms.Label
    Friend WithEvents lblFinished As System.Windows.Forms.Label
    Friend WithEvents btnConfigureCHP As System.Windows.Forms.Button
    Friend WithEvents btnConfigureDHWTypes As System.Windows.Forms.Button
    Friend WithEvents CtlRenewables1 As ctlRenewables
    Friend WithEvents grpIntroduction As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents chkWizardFirstScreenDontShowAgain As System.Windows.Forms.CheckBox
    Friend WithEvents lblPage As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectWizard))
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.grpConstructionsTypes = New System.Windows.Forms.GroupBox()
        Me.btnConfigureDHWTypes = New System.Windows.Forms.Button()
        Me.btnConfigureCHP = New System.Windows.Forms.Button()
        Me.btnConfigureWallConstructions = New System.Windows.Forms.Button()
        Me.lblInformation = New System.Windows.Forms.Label()
        Me.btnConfigureHVACTypes = New System.Windows.Forms.Button()
        Me.btnConfigureGlassTypes = New System.Windows.Forms.Button()
        Me.btnConfigureDoorConstructions = New System.Windows.Forms.Button()
        Me.btnConfigureRoofSettings = New System.Windows.Forms.Button()
        Me.btnConfigureFloorCeilingConstructions = New System.Windows.Forms.Button()
        Me.CtlProjectSettings1 = New PriraRia.ctlProjectSettings()
        Me.grpFinished = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lblCalculations = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblComplete = New System.Windows.Forms.Label()
        Me.lblFinished = New System.Windows.Forms.Label()
        Me.CtlRenewables1 = New PriraRia.ctlRenewables()
        Me.grpIntroduction = New System.Windows.Forms.GroupBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.chkWizardFirstScreenDontShowAgain = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblPage = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.pnlPanel1 = New System.Windows.Forms.Panel()
        Me.grpConstructionsTypes.SuspendLayout()
        Me.grpFinished.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpIntroduction.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.SystemColors.Control
        Me.btnNext.Location = New System.Drawing.Point(664, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(96, 23)
        Me.btnNext.TabIndex = 7
        Me.btnNext.Text = "&Next >>"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnPrevious
        '
        Me.btnPrevious.BackColor = System.Drawing.SystemColors.Control
        Me.btnPrevious.Location = New System.Drawing.Point(544, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(96, 23)
        Me.btnPrevious.TabIndex = 6
        Me.btnPrevious.Text = "<< &Previous"
        Me.btnPrevious.UseVisualStyleBackColor = False
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.SystemColors.Control
        Me.btnExit.Location = New System.Drawing.Point(416, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(96, 23)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "&Exit"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'grpConstructionsTypes
        '
        Me.grpConstructionsTypes.Controls.Add(Me.btnConfigureDHWTypes)
        Me.grpConstructionsTypes.Controls.Add(Me.btnConfigureCHP)
        Me.grpConstructionsTypes.Controls.Add(Me.btnConfigureWallConstructions)
        Me.grpConstructionsTypes.Controls.Add(Me.lblInformation)
        Me.grpConstructionsTypes.Controls.Add(Me.btnConfigureHVACTypes)
        Me.grpConstructionsTypes.Controls.Add(Me.btnConfigureGlassTypes)
        Me.grpConstructionsTypes.Controls.Add(Me.btnConfigureDoorConstructions)
        Me.grpConstructionsTypes.Controls.Add(Me.btnConfigureRoofSettings)
        Me.grpConstructionsTypes.Controls.Add(Me.btnConfigureFloorCeilingConstructions)
        Me.HelpProvider1.SetHelpKeyword(Me.grpConstructionsTypes, "PW_building_const.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.grpConstructionsTypes, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpConstructionsTypes.Location = New System.Drawing.Point(8, 8)
        Me.grpConstructionsTypes.Name = "grpConstructionsTypes"
        Me.HelpProvider1.SetShowHelp(Me.grpConstructionsTypes, True)
        Me.grpConstructionsTypes.Size = New System.Drawing.Size(680, 472)
        Me.grpConstructionsTypes.TabIndex = 3
        Me.grpConstructionsTypes.TabStop = False
        Me.grpConstructionsTypes.Text = "Constructions/Types"
        '
        'btnConfigureDHWTypes
        '
        Me.btnConfigureDHWTypes.BackColor = System.Drawing.Color.Tomato
        Me.btnConfigureDHWTypes.Location = New System.Drawing.Point(504, 184)
        Me.btnConfigureDHWTypes.Name = "btnConfigureDHWTypes"
        Me.btnConfigureDHWTypes.Size = New System.Drawing.Size(104, 56)
        Me.btnConfigureDHWTypes.TabIndex = 7
        Me.btnConfigureDHWTypes.Text = "Configure DH&W Types"
        Me.btnConfigureDHWTypes.UseVisualStyleBackColor = False
        '
        'btnConfigureCHP
        '
        Me.btnConfigureCHP.BackColor = System.Drawing.Color.Tomato
        Me.btnConfigureCHP.Location = New System.Drawing.Point(504, 72)
        Me.btnConfigureCHP.Name = "btnConfigureCHP"
        Me.btnConfigureCHP.Size = New System.Drawing.Size(104, 56)
        Me.btnConfigureCHP.TabIndex = 3
        Me.btnConfigureCHP.Text = "Configure CH&P"
        Me.btnConfigureCHP.UseVisualStyleBackColor = False
        '
        'btnConfigureWallConstructions
        '
        Me.btnConfigureWallConstructions.BackColor = System.Drawing.Color.Tomato
        Me.btnConfigureWallConstructions.Location = New System.Drawing.Point(80, 72)
        Me.btnConfigureWallConstructions.Name = "btnConfigureWallConstructions"
        Me.btnConfigureWallConstructions.Size = New System.Drawing.Size(104, 56)
        Me.btnConfigureWallConstructions.TabIndex = 0
        Me.btnConfigureWallConstructions.Text = "&Configure Wall Constructions"
        Me.btnConfigureWallConstructions.UseVisualStyleBackColor = False
        '
        'lblInformation
        '
        Me.lblInformation.Location = New System.Drawing.Point(64, 344)
        Me.lblInformation.Name = "lblInformation"
        Me.lblInformation.Size = New System.Drawing.Size(576, 64)
        Me.lblInformation.TabIndex = 6
        Me.lblInformation.Text = resources.GetString("lblInformation.Text")
        '
        'btnConfigureHVACTypes
        '
        Me.btnConfigureHVACTypes.BackColor = System.Drawing.Color.Tomato
        Me.btnConfigureHVACTypes.Location = New System.Drawing.Point(360, 184)
        Me.btnConfigureHVACTypes.Name = "btnConfigureHVACTypes"
        Me.btnConfigureHVACTypes.Size = New System.Drawing.Size(104, 56)
        Me.btnConfigureHVACTypes.TabIndex = 6
        Me.btnConfigureHVACTypes.Text = "Configure &HVAC Types"
        Me.btnConfigureHVACTypes.UseVisualStyleBackColor = False
        '
        'btnConfigureGlassTypes
        '
        Me.btnConfigureGlassTypes.BackColor = System.Drawing.Color.Tomato
        Me.btnConfigureGlassTypes.Location = New System.Drawing.Point(216, 184)
        Me.btnConfigureGlassTypes.Name = "btnConfigureGlassTypes"
        Me.btnConfigureGlassTypes.Size = New System.Drawing.Size(104, 56)
        Me.btnConfigureGlassTypes.TabIndex = 5
        Me.btnConfigureGlassTypes.Text = "Configure &Glass Types"
        Me.btnConfigureGlassTypes.UseVisualStyleBackColor = False
        '
        'btnConfigureDoorConstructions
        '
        Me.btnConfigureDoorConstructions.BackColor = System.Drawing.Color.Tomato
        Me.btnConfigureDoorConstructions.Location = New System.Drawing.Point(80, 184)
        Me.btnConfigureDoorConstructions.Name = "btnConfigureDoorConstructions"
        Me.btnConfigureDoorConstructions.Size = New System.Drawing.Size(104, 56)
        Me.btnConfigureDoorConstructions.TabIndex = 4
        Me.btnConfigureDoorConstructions.Text = "Configure &Door Constructions"
        Me.btnConfigureDoorConstructions.UseVisualStyleBackColor = False
        '
        'btnConfigureRoofSettings
        '
        Me.btnConfigureRoofSettings.BackColor = System.Drawing.Color.Tomato
        Me.btnConfigureRoofSettings.Location = New System.Drawing.Point(360, 72)
        Me.btnConfigureRoofSettings.Name = "btnConfigureRoofSettings"
        Me.btnConfigureRoofSettings.Size = New System.Drawing.Size(104, 56)
        Me.btnConfigureRoofSettings.TabIndex = 2
        Me.btnConfigureRoofSettings.Text = "Configure &Roof Constructions"
        Me.btnConfigureRoofSettings.UseVisualStyleBackColor = False
        '
        'btnConfigureFloorCeilingConstructions
        '
        Me.btnConfigureFloorCeilingConstructions.BackColor = System.Drawing.Color.Tomato
        Me.btnConfigureFloorCeilingConstructions.Location = New System.Drawing.Point(216, 72)
        Me.btnConfigureFloorCeilingConstructions.Name = "btnConfigureFloorCeilingConstructions"
        Me.btnConfigureFloorCeilingConstructions.Size = New System.Drawing.Size(104, 56)
        Me.btnConfigureFloorCeilingConstructions.TabIndex = 1
        Me.btnConfigureFloorCeilingConstructions.Text = "Configure &Floor/Ceiling Constructions"
        Me.btnConfigureFloorCeilingConstructions.UseVisualStyleBackColor = False
        '
        'CtlProjectSettings1
        '
        Me.CtlProjectSettings1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.HelpProvider1.SetHelpKeyword(Me.CtlProjectSettings1, "PW_project%20settings.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.CtlProjectSettings1, System.Windows.Forms.HelpNavigator.Topic)
        Me.CtlProjectSettings1.Location = New System.Drawing.Point(8, 8)
        Me.CtlProjectSettings1.Name = "CtlProjectSettings1"
        Me.HelpProvider1.SetShowHelp(Me.CtlProjectSettings1, True)
        Me.CtlProjectSettings1.Size = New System.Drawing.Size(760, 648)
        Me.CtlProjectSettings1.TabIndex = 1
        '
        'grpFinished
        '
        Me.grpFinished.Controls.Add(Me.Label1)
        Me.grpFinished.Controls.Add(Me.PictureBox3)
        Me.grpFinished.Controls.Add(Me.lblCalculations)
        Me.grpFinished.Controls.Add(Me.PictureBox1)
        Me.grpFinished.Controls.Add(Me.lblComplete)
        Me.grpFinished.Controls.Add(Me.lblFinished)
        Me.HelpProvider1.SetHelpKeyword(Me.grpFinished, "PW_end.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.grpFinished, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpFinished.Location = New System.Drawing.Point(8, 8)
        Me.grpFinished.Name = "grpFinished"
        Me.HelpProvider1.SetShowHelp(Me.grpFinished, True)
        Me.grpFinished.Size = New System.Drawing.Size(680, 488)
        Me.grpFinished.TabIndex = 4
        Me.grpFinished.TabStop = False
        Me.grpFinished.Text = "Finished Basic Settings"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 232)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(344, 32)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "You will then be able to perform calculations on the building."
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(424, 8)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(248, 464)
        Me.PictureBox3.TabIndex = 4
        Me.PictureBox3.TabStop = False
        '
        'lblCalculations
        '
        Me.lblCalculations.Location = New System.Drawing.Point(16, 288)
        Me.lblCalculations.Name = "lblCalculations"
        Me.lblCalculations.Size = New System.Drawing.Size(344, 32)
        Me.lblCalculations.TabIndex = 3
        Me.lblCalculations.Text = "Press ""Finish"" to exit the Wizard."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(368, 216)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'lblComplete
        '
        Me.lblComplete.Location = New System.Drawing.Point(16, 200)
        Me.lblComplete.Name = "lblComplete"
        Me.lblComplete.Size = New System.Drawing.Size(360, 40)
        Me.lblComplete.TabIndex = 1
        Me.lblComplete.Text = "When you have a valid project with all the necessary minimum settings etc, then t" & _
            "he ‘Run SBEM’ button on the Toolbar will turn green like this:"
        '
        'lblFinished
        '
        Me.lblFinished.Location = New System.Drawing.Point(16, 48)
        Me.lblFinished.Name = "lblFinished"
        Me.lblFinished.Size = New System.Drawing.Size(376, 120)
        Me.lblFinished.TabIndex = 0
        Me.lblFinished.Text = resources.GetString("lblFinished.Text")
        '
        'CtlRenewables1
        '
        Me.CtlRenewables1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.HelpProvider1.SetHelpKeyword(Me.CtlRenewables1, "PW_RES.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.CtlRenewables1, System.Windows.Forms.HelpNavigator.Topic)
        Me.CtlRenewables1.Location = New System.Drawing.Point(8, 64)
        Me.CtlRenewables1.Name = "CtlRenewables1"
        Me.HelpProvider1.SetShowHelp(Me.CtlRenewables1, True)
        Me.CtlRenewables1.Size = New System.Drawing.Size(632, 304)
        Me.CtlRenewables1.TabIndex = 3
        '
        'grpIntroduction
        '
        Me.grpIntroduction.Controls.Add(Me.PictureBox2)
        Me.grpIntroduction.Controls.Add(Me.chkWizardFirstScreenDontShowAgain)
        Me.grpIntroduction.Controls.Add(Me.TextBox1)
        Me.grpIntroduction.Controls.Add(Me.Label2)
        Me.grpIntroduction.Controls.Add(Me.Label3)
        Me.HelpProvider1.SetHelpKeyword(Me.grpIntroduction, "PW_introduction.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.grpIntroduction, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpIntroduction.Location = New System.Drawing.Point(8, 8)
        Me.grpIntroduction.Name = "grpIntroduction"
        Me.HelpProvider1.SetShowHelp(Me.grpIntroduction, True)
        Me.grpIntroduction.Size = New System.Drawing.Size(680, 496)
        Me.grpIntroduction.TabIndex = 0
        Me.grpIntroduction.TabStop = False
        Me.grpIntroduction.Text = "Introduction"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(424, 16)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(248, 464)
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'chkWizardFirstScreenDontShowAgain
        '
        Me.chkWizardFirstScreenDontShowAgain.Location = New System.Drawing.Point(168, 448)
        Me.chkWizardFirstScreenDontShowAgain.Name = "chkWizardFirstScreenDontShowAgain"
        Me.chkWizardFirstScreenDontShowAgain.Size = New System.Drawing.Size(160, 24)
        Me.chkWizardFirstScreenDontShowAgain.TabIndex = 0
        Me.chkWizardFirstScreenDontShowAgain.Text = "Don't Show This Again"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Location = New System.Drawing.Point(24, 48)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(352, 112)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.TabStop = False
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 192)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(352, 80)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 296)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(352, 40)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "The resulting report will indicate whether the building complies with Building Reg" & _
            "ulations Part L2A. "
        '
        'lblPage
        '
        Me.lblPage.AutoSize = True
        Me.lblPage.Location = New System.Drawing.Point(16, 3)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(32, 13)
        Me.lblPage.TabIndex = 33
        Me.lblPage.Text = "Page"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'pnlPanel1
        '
        Me.pnlPanel1.Controls.Add(Me.btnPrevious)
        Me.pnlPanel1.Controls.Add(Me.btnNext)
        Me.pnlPanel1.Controls.Add(Me.lblPage)
        Me.pnlPanel1.Controls.Add(Me.btnExit)
        Me.pnlPanel1.Location = New System.Drawing.Point(8, 664)
        Me.pnlPanel1.Name = "pnlPanel1"
        Me.pnlPanel1.Size = New System.Drawing.Size(760, 24)
        Me.pnlPanel1.TabIndex = 34
        '
        'frmProjectWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(776, 698)
        Me.ControlBox = False
        Me.Controls.Add(Me.CtlRenewables1)
        Me.Controls.Add(Me.pnlPanel1)
        Me.Controls.Add(Me.CtlProjectSettings1)
        Me.Controls.Add(Me.grpConstructionsTypes)
        Me.Controls.Add(Me.grpFinished)
        Me.Controls.Add(Me.grpIntroduction)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "PW.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProjectWizard"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Project Wizard"
        Me.grpConstructionsTypes.ResumeLayout(False)
        Me.grpFinished.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpIntroduction.ResumeLayout(False)
        Me.grpIntroduction.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPanel1.ResumeLayout(False)
        Me.pnlPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
