<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEPBDAuditEntry
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblAssessorWalkthroughInspection As System.Windows.Forms.Label
    Friend WithEvents lblAcceptDefaults As System.Windows.Forms.Label
    Friend WithEvents txtAssessorWalkthroughInspection As System.Windows.Forms.TextBox
    Friend WithEvents txtAcceptDefaults As System.Windows.Forms.TextBox
    Friend WithEvents lblOnsiteMeasurements As System.Windows.Forms.Label
    Friend WithEvents lblTechnicalInspection As System.Windows.Forms.Label
    Friend WithEvents lblSalesParticulars As System.Windows.Forms.Label
    Friend WithEvents lblInspectionByOthersTechnicalInspection As System.Windows.Forms.Label
    Friend WithEvents lblInspectionByOtherSalesParticulars As System.Windows.Forms.Label
    Friend WithEvents txtOnsiteMeasurements As System.Windows.Forms.TextBox
    Friend WithEvents lblDesignOrAsBuiltDocumentation As System.Windows.Forms.Label
    Friend WithEvents txtDesignOrAsBuiltDocumentation As System.Windows.Forms.TextBox
    Friend WithEvents lblOtherSources As System.Windows.Forms.Label
    Friend WithEvents txtOtherSources As System.Windows.Forms.TextBox
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents txtInspectionByOther_TechnicalInspection As System.Windows.Forms.TextBox
    Friend WithEvents txtInspectionByOther_Salesparticulars As System.Windows.Forms.TextBox
    Friend WithEvents lblTopic As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel = New System.Windows.Forms.Panel
        Me.lblComments = New System.Windows.Forms.Label
        Me.lblOtherSources = New System.Windows.Forms.Label
        Me.lblDesignOrAsBuiltDocumentation = New System.Windows.Forms.Label
        Me.lblOnsiteMeasurements = New System.Windows.Forms.Label
        Me.lblTechnicalInspection = New System.Windows.Forms.Label
        Me.lblSalesParticulars = New System.Windows.Forms.Label
        Me.lblInspectionByOthersTechnicalInspection = New System.Windows.Forms.Label
        Me.lblInspectionByOtherSalesParticulars = New System.Windows.Forms.Label
        Me.lblAssessorWalkthroughInspection = New System.Windows.Forms.Label
        Me.lblAcceptDefaults = New System.Windows.Forms.Label
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.txtOtherSources = New System.Windows.Forms.TextBox
        Me.txtDesignOrAsBuiltDocumentation = New System.Windows.Forms.TextBox
        Me.txtOnsiteMeasurements = New System.Windows.Forms.TextBox
        Me.txtInspectionByOther_TechnicalInspection = New System.Windows.Forms.TextBox
        Me.txtInspectionByOther_Salesparticulars = New System.Windows.Forms.TextBox
        Me.txtAssessorWalkthroughInspection = New System.Windows.Forms.TextBox
        Me.txtAcceptDefaults = New System.Windows.Forms.TextBox
        Me.lblTopic = New System.Windows.Forms.Label
        Me.Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel.Controls.Add(Me.lblComments)
        Me.Panel.Controls.Add(Me.lblOtherSources)
        Me.Panel.Controls.Add(Me.lblDesignOrAsBuiltDocumentation)
        Me.Panel.Controls.Add(Me.lblOnsiteMeasurements)
        Me.Panel.Controls.Add(Me.lblTechnicalInspection)
        Me.Panel.Controls.Add(Me.lblSalesParticulars)
        Me.Panel.Controls.Add(Me.lblInspectionByOthersTechnicalInspection)
        Me.Panel.Controls.Add(Me.lblInspectionByOtherSalesParticulars)
        Me.Panel.Controls.Add(Me.lblAssessorWalkthroughInspection)
        Me.Panel.Controls.Add(Me.lblAcceptDefaults)
        Me.Panel.Controls.Add(Me.txtComments)
        Me.Panel.Controls.Add(Me.txtOtherSources)
        Me.Panel.Controls.Add(Me.txtDesignOrAsBuiltDocumentation)
        Me.Panel.Controls.Add(Me.txtOnsiteMeasurements)
        Me.Panel.Controls.Add(Me.txtInspectionByOther_TechnicalInspection)
        Me.Panel.Controls.Add(Me.txtInspectionByOther_Salesparticulars)
        Me.Panel.Controls.Add(Me.txtAssessorWalkthroughInspection)
        Me.Panel.Controls.Add(Me.txtAcceptDefaults)
        Me.Panel.Location = New System.Drawing.Point(0, 24)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(656, 440)
        Me.Panel.TabIndex = 1
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(0, 392)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(64, 16)
        Me.lblComments.TabIndex = 16
        Me.lblComments.Text = "Comments"
        '
        'lblOtherSources
        '
        Me.lblOtherSources.Location = New System.Drawing.Point(0, 336)
        Me.lblOtherSources.Name = "lblOtherSources"
        Me.lblOtherSources.Size = New System.Drawing.Size(80, 24)
        Me.lblOtherSources.TabIndex = 14
        Me.lblOtherSources.Text = "Other sources"
        '
        'lblDesignOrAsBuiltDocumentation
        '
        Me.lblDesignOrAsBuiltDocumentation.Location = New System.Drawing.Point(0, 280)
        Me.lblDesignOrAsBuiltDocumentation.Name = "lblDesignOrAsBuiltDocumentation"
        Me.lblDesignOrAsBuiltDocumentation.Size = New System.Drawing.Size(96, 32)
        Me.lblDesignOrAsBuiltDocumentation.TabIndex = 12
        Me.lblDesignOrAsBuiltDocumentation.Text = "Design or as-built documentation"
        '
        'lblOnsiteMeasurements
        '
        Me.lblOnsiteMeasurements.Location = New System.Drawing.Point(0, 224)
        Me.lblOnsiteMeasurements.Name = "lblOnsiteMeasurements"
        Me.lblOnsiteMeasurements.Size = New System.Drawing.Size(160, 32)
        Me.lblOnsiteMeasurements.TabIndex = 10
        Me.lblOnsiteMeasurements.Text = "On-site measurements of input parameters for assessment"
        '
        'lblTechnicalInspection
        '
        Me.lblTechnicalInspection.Location = New System.Drawing.Point(88, 168)
        Me.lblTechnicalInspection.Name = "lblTechnicalInspection"
        Me.lblTechnicalInspection.Size = New System.Drawing.Size(56, 32)
        Me.lblTechnicalInspection.TabIndex = 8
        Me.lblTechnicalInspection.Text = "Technical inspection"
        '
        'lblSalesParticulars
        '
        Me.lblSalesParticulars.Location = New System.Drawing.Point(88, 112)
        Me.lblSalesParticulars.Name = "lblSalesParticulars"
        Me.lblSalesParticulars.Size = New System.Drawing.Size(64, 32)
        Me.lblSalesParticulars.TabIndex = 5
        Me.lblSalesParticulars.Text = "Sales particulars"
        '
        'lblInspectionByOthersTechnicalInspection
        '
        Me.lblInspectionByOthersTechnicalInspection.Location = New System.Drawing.Point(0, 168)
        Me.lblInspectionByOthersTechnicalInspection.Name = "lblInspectionByOthersTechnicalInspection"
        Me.lblInspectionByOthersTechnicalInspection.Size = New System.Drawing.Size(56, 32)
        Me.lblInspectionByOthersTechnicalInspection.TabIndex = 7
        Me.lblInspectionByOthersTechnicalInspection.Text = "Inspection by others"
        '
        'lblInspectionByOtherSalesParticulars
        '
        Me.lblInspectionByOtherSalesParticulars.Location = New System.Drawing.Point(0, 112)
        Me.lblInspectionByOtherSalesParticulars.Name = "lblInspectionByOtherSalesParticulars"
        Me.lblInspectionByOtherSalesParticulars.Size = New System.Drawing.Size(56, 32)
        Me.lblInspectionByOtherSalesParticulars.TabIndex = 4
        Me.lblInspectionByOtherSalesParticulars.Text = "Inspection by others"
        '
        'lblAssessorWalkthroughInspection
        '
        Me.lblAssessorWalkthroughInspection.Location = New System.Drawing.Point(0, 56)
        Me.lblAssessorWalkthroughInspection.Name = "lblAssessorWalkthroughInspection"
        Me.lblAssessorWalkthroughInspection.Size = New System.Drawing.Size(104, 32)
        Me.lblAssessorWalkthroughInspection.TabIndex = 2
        Me.lblAssessorWalkthroughInspection.Text = "Assessor walk-through inspection"
        '
        'lblAcceptDefaults
        '
        Me.lblAcceptDefaults.Location = New System.Drawing.Point(0, 0)
        Me.lblAcceptDefaults.Name = "lblAcceptDefaults"
        Me.lblAcceptDefaults.Size = New System.Drawing.Size(80, 24)
        Me.lblAcceptDefaults.TabIndex = 0
        Me.lblAcceptDefaults.Text = "Accept default"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(168, 392)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(488, 48)
        Me.txtComments.TabIndex = 17
        '
        'txtOtherSources
        '
        Me.txtOtherSources.Location = New System.Drawing.Point(168, 336)
        Me.txtOtherSources.Multiline = True
        Me.txtOtherSources.Name = "txtOtherSources"
        Me.txtOtherSources.Size = New System.Drawing.Size(488, 48)
        Me.txtOtherSources.TabIndex = 15
        '
        'txtDesignOrAsBuiltDocumentation
        '
        Me.txtDesignOrAsBuiltDocumentation.Location = New System.Drawing.Point(168, 280)
        Me.txtDesignOrAsBuiltDocumentation.Multiline = True
        Me.txtDesignOrAsBuiltDocumentation.Name = "txtDesignOrAsBuiltDocumentation"
        Me.txtDesignOrAsBuiltDocumentation.Size = New System.Drawing.Size(488, 48)
        Me.txtDesignOrAsBuiltDocumentation.TabIndex = 13
        '
        'txtOnsiteMeasurements
        '
        Me.txtOnsiteMeasurements.Location = New System.Drawing.Point(168, 224)
        Me.txtOnsiteMeasurements.Multiline = True
        Me.txtOnsiteMeasurements.Name = "txtOnsiteMeasurements"
        Me.txtOnsiteMeasurements.Size = New System.Drawing.Size(488, 48)
        Me.txtOnsiteMeasurements.TabIndex = 11
        '
        'txtInspectionByOther_TechnicalInspection
        '
        Me.txtInspectionByOther_TechnicalInspection.Location = New System.Drawing.Point(168, 168)
        Me.txtInspectionByOther_TechnicalInspection.Multiline = True
        Me.txtInspectionByOther_TechnicalInspection.Name = "txtInspectionByOther_TechnicalInspection"
        Me.txtInspectionByOther_TechnicalInspection.Size = New System.Drawing.Size(488, 48)
        Me.txtInspectionByOther_TechnicalInspection.TabIndex = 9
        '
        'txtInspectionByOther_Salesparticulars
        '
        Me.txtInspectionByOther_Salesparticulars.Location = New System.Drawing.Point(168, 112)
        Me.txtInspectionByOther_Salesparticulars.Multiline = True
        Me.txtInspectionByOther_Salesparticulars.Name = "txtInspectionByOther_Salesparticulars"
        Me.txtInspectionByOther_Salesparticulars.Size = New System.Drawing.Size(488, 48)
        Me.txtInspectionByOther_Salesparticulars.TabIndex = 6
        '
        'txtAssessorWalkthroughInspection
        '
        Me.txtAssessorWalkthroughInspection.Location = New System.Drawing.Point(168, 56)
        Me.txtAssessorWalkthroughInspection.Multiline = True
        Me.txtAssessorWalkthroughInspection.Name = "txtAssessorWalkthroughInspection"
        Me.txtAssessorWalkthroughInspection.Size = New System.Drawing.Size(488, 48)
        Me.txtAssessorWalkthroughInspection.TabIndex = 3
        '
        'txtAcceptDefaults
        '
        Me.txtAcceptDefaults.Location = New System.Drawing.Point(168, 0)
        Me.txtAcceptDefaults.Multiline = True
        Me.txtAcceptDefaults.Name = "txtAcceptDefaults"
        Me.txtAcceptDefaults.Size = New System.Drawing.Size(488, 48)
        Me.txtAcceptDefaults.TabIndex = 1
        '
        'lblTopic
        '
        Me.lblTopic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTopic.Location = New System.Drawing.Point(0, 0)
        Me.lblTopic.Name = "lblTopic"
        Me.lblTopic.Size = New System.Drawing.Size(648, 16)
        Me.lblTopic.TabIndex = 0
        Me.lblTopic.Text = "Please introduce concise supporting evidence for over-writing default values"
        '
        'ctlEPBDAuditEntry
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.lblTopic)
        Me.Controls.Add(Me.Panel)
        Me.Name = "ctlEPBDAuditEntry"
        Me.Size = New System.Drawing.Size(656, 464)
        Me.Panel.ResumeLayout(False)
        Me.Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
