Partial Class frmResults
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PriraRia.frmResults))
        Me.btnOK = New System.Windows.Forms.Button
        Me.tabctrlResults = New System.Windows.Forms.TabControl
        Me.tabcompliance = New System.Windows.Forms.TabPage
        Me.btnDataReflectionActualPDF = New System.Windows.Forms.Button
        Me.btnComplianceDocumentAdditional = New System.Windows.Forms.Button
        Me.GridSBEMSummary = New FlexCell.Grid
        Me.btnRemoveAll = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnCompare = New System.Windows.Forms.Button
        Me.btnEPC_SREC = New System.Windows.Forms.Button
        Me.btnEPC_REC = New System.Windows.Forms.Button
        Me.btnEPC = New System.Windows.Forms.Button
        Me.lblRule = New System.Windows.Forms.Label
        Me.lblPartLNote = New System.Windows.Forms.Label
        Me.lblCurrentAndPrevious = New System.Windows.Forms.Label
        Me.btnSBEMOutputs = New System.Windows.Forms.Button
        Me.GridCurrentResult = New FlexCell.Grid
        Me.btnDataReflectionActual = New System.Windows.Forms.Button
        Me.btnDataReflectionNotional = New System.Windows.Forms.Button
        Me.btnComplianceDocument = New System.Windows.Forms.Button
        Me.tabMonthlyEnergyConsumptionbyFuelType = New System.Windows.Forms.TabPage
        Me.AxMSChartMonthFuelType = New AxMSChart20Lib.AxMSChart
        Me.tabEnergyConsumptionbyEndUses = New System.Windows.Forms.TabPage
        Me.AxMSChartEndUses = New AxMSChart20Lib.AxMSChart
        Me.tabAssetRating = New System.Windows.Forms.TabPage
        Me.lblAssetRatingCO2Emission = New System.Windows.Forms.Label
        Me.lblAssetRatingBuilding = New System.Windows.Forms.Label
        Me.GridC02Emmisions = New FlexCell.Grid
        Me.GridAssetRatings = New FlexCell.Grid
        Me.tabPageGraphicalAssettRating = New System.Windows.Forms.TabPage
        Me.lblGraphicalAssettRatingHint = New System.Windows.Forms.Label
        Me.ctlGraphicalAssettRating = New PriraRia.ctlGraphicalAssettRating
        Me.tabMonthlyEnergyConsumptionbyEndUses = New System.Windows.Forms.TabPage
        Me.AxMSChartMonthEndUses = New AxMSChart20Lib.AxMSChart
        Me.TabPageOverheatingRisk = New System.Windows.Forms.TabPage
        Me.lblOverheatingRiskHistoric = New System.Windows.Forms.Label
        Me.lblOverheatingRiskNoResult = New System.Windows.Forms.Label
        Me.lblOverheatingRiskHeadLine = New System.Windows.Forms.Label
        Me.flexOverheating = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.txtResults = New System.Windows.Forms.TextBox
        Me.btnSaveImage = New System.Windows.Forms.Button
        Me.btnCopyImage = New System.Windows.Forms.Button
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.tabctrlResults.SuspendLayout()
        Me.tabcompliance.SuspendLayout()
        Me.tabMonthlyEnergyConsumptionbyFuelType.SuspendLayout()
        CType(Me.AxMSChartMonthFuelType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEnergyConsumptionbyEndUses.SuspendLayout()
        CType(Me.AxMSChartEndUses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAssetRating.SuspendLayout()
        Me.tabPageGraphicalAssettRating.SuspendLayout()
        Me.tabMonthlyEnergyConsumptionbyEndUses.SuspendLayout()
        CType(Me.AxMSChartMonthEndUses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageOverheatingRisk.SuspendLayout()
        CType(Me.flexOverheating, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Location = New System.Drawing.Point(352, 664)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'tabctrlResults
        '
        Me.tabctrlResults.Controls.Add(Me.tabcompliance)
        Me.tabctrlResults.Controls.Add(Me.tabMonthlyEnergyConsumptionbyFuelType)
        Me.tabctrlResults.Controls.Add(Me.tabEnergyConsumptionbyEndUses)
        Me.tabctrlResults.Controls.Add(Me.tabAssetRating)
        Me.tabctrlResults.Controls.Add(Me.tabPageGraphicalAssettRating)
        Me.tabctrlResults.Controls.Add(Me.tabMonthlyEnergyConsumptionbyEndUses)
        Me.tabctrlResults.Controls.Add(Me.TabPageOverheatingRisk)
        Me.tabctrlResults.Location = New System.Drawing.Point(8, 8)
        Me.tabctrlResults.Name = "tabctrlResults"
        Me.tabctrlResults.SelectedIndex = 0
        Me.tabctrlResults.Size = New System.Drawing.Size(1000, 648)
        Me.tabctrlResults.TabIndex = 0
        '
        'tabcompliance
        '
        Me.tabcompliance.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabcompliance.Controls.Add(Me.btnDataReflectionActualPDF)
        Me.tabcompliance.Controls.Add(Me.btnComplianceDocumentAdditional)
        Me.tabcompliance.Controls.Add(Me.GridSBEMSummary)
        Me.tabcompliance.Controls.Add(Me.btnRemoveAll)
        Me.tabcompliance.Controls.Add(Me.btnRemove)
        Me.tabcompliance.Controls.Add(Me.btnCompare)
        Me.tabcompliance.Controls.Add(Me.btnEPC_SREC)
        Me.tabcompliance.Controls.Add(Me.btnEPC_REC)
        Me.tabcompliance.Controls.Add(Me.btnEPC)
        Me.tabcompliance.Controls.Add(Me.lblRule)
        Me.tabcompliance.Controls.Add(Me.lblPartLNote)
        Me.tabcompliance.Controls.Add(Me.lblCurrentAndPrevious)
        Me.tabcompliance.Controls.Add(Me.btnSBEMOutputs)
        Me.tabcompliance.Controls.Add(Me.GridCurrentResult)
        Me.tabcompliance.Controls.Add(Me.btnDataReflectionActual)
        Me.tabcompliance.Controls.Add(Me.btnDataReflectionNotional)
        Me.tabcompliance.Controls.Add(Me.btnComplianceDocument)
        Me.tabcompliance.Location = New System.Drawing.Point(4, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL)
        Me.tabcompliance.Name = "tabcompliance"
        Me.tabcompliance.Size = New System.Drawing.Size(992, 622)
        Me.tabcompliance.TabIndex = 3
        Me.tabcompliance.Text = "Compliance"
        '
        'btnDataReflectionActualPDF
        '
        Me.btnDataReflectionActualPDF.BackColor = System.Drawing.SystemColors.Control
        Me.btnDataReflectionActualPDF.Location = New System.Drawing.Point(790, 41)
        Me.btnDataReflectionActualPDF.Name = "btnDataReflectionActualPDF"
        Me.btnDataReflectionActualPDF.Size = New System.Drawing.Size(194, 34)
        Me.btnDataReflectionActualPDF.TabIndex = 4
        Me.btnDataReflectionActualPDF.Text = "Data Reflection Report - Actual &Building as PDF"
        Me.btnDataReflectionActualPDF.UseVisualStyleBackColor = False
        '
        'btnComplianceDocumentAdditional
        '
        Me.btnComplianceDocumentAdditional.BackColor = System.Drawing.SystemColors.Control
        Me.btnComplianceDocumentAdditional.Location = New System.Drawing.Point(790, 190)
        Me.btnComplianceDocumentAdditional.Name = "btnComplianceDocumentAdditional"
        Me.btnComplianceDocumentAdditional.Size = New System.Drawing.Size(194, 34)
        Me.btnComplianceDocumentAdditional.TabIndex = 8
        Me.btnComplianceDocumentAdditional.Text = "Additional Details on Project Parameters as Input b&y the Certifier"
        Me.btnComplianceDocumentAdditional.UseVisualStyleBackColor = False
        '
        'GridSBEMSummary
        '
        Me.GridSBEMSummary.CheckedImage = CType(resources.GetObject("GridSBEMSummary.CheckedImage"), System.Drawing.Bitmap)
        Me.GridSBEMSummary.Location = New System.Drawing.Point(8, 320)
        Me.GridSBEMSummary.Name = "GridSBEMSummary"
        Me.GridSBEMSummary.Size = New System.Drawing.Size(976, 264)
        Me.GridSBEMSummary.TabIndex = RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING
        Me.GridSBEMSummary.UncheckedImage = CType(resources.GetObject("GridSBEMSummary.UncheckedImage"), System.Drawing.Bitmap)
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnRemoveAll.Location = New System.Drawing.Point(448, 592)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(176, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL)
        Me.btnRemoveAll.TabIndex = 16
        Me.btnRemoveAll.Text = "Remove &All Previous Results"
        Me.btnRemoveAll.UseVisualStyleBackColor = False
        '
        'btnRemove
        '
        Me.btnRemove.BackColor = System.Drawing.SystemColors.Control
        Me.btnRemove.Location = New System.Drawing.Point(208, 592)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(224, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL)
        Me.btnRemove.TabIndex = RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_TARGET
        Me.btnRemove.Text = "&Remove Selected Result(s)"
        Me.btnRemove.UseVisualStyleBackColor = False
        '
        'btnCompare
        '
        Me.btnCompare.BackColor = System.Drawing.SystemColors.Control
        Me.btnCompare.Location = New System.Drawing.Point(8, 592)
        Me.btnCompare.Name = "btnCompare"
        Me.btnCompare.Size = New System.Drawing.Size(184, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL)
        Me.btnCompare.TabIndex = RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_REFERENCE
        Me.btnCompare.Text = "&Compare Selected Results"
        Me.btnCompare.UseVisualStyleBackColor = False
        '
        'btnEPC_SREC
        '
        Me.btnEPC_SREC.BackColor = System.Drawing.SystemColors.Control
        Me.btnEPC_SREC.Location = New System.Drawing.Point(790, 288)
        Me.btnEPC_SREC.Name = "btnEPC_SREC"
        Me.btnEPC_SREC.Size = New System.Drawing.Size(194, RESULT_HISTORY_GRID_COL_CO2_PASS)
        Me.btnEPC_SREC.TabIndex = RESULT_HISTORY_GRID_COL_EPC_RATING
        Me.btnEPC_SREC.Text = "EPC Sec&ondary Recommendations Report"
        Me.btnEPC_SREC.UseVisualStyleBackColor = False
        '
        'btnEPC_REC
        '
        Me.btnEPC_REC.BackColor = System.Drawing.SystemColors.Control
        Me.btnEPC_REC.Location = New System.Drawing.Point(790, 259)
        Me.btnEPC_REC.Name = "btnEPC_REC"
        Me.btnEPC_REC.Size = New System.Drawing.Size(194, RESULT_HISTORY_GRID_COL_CO2_PASS)
        Me.btnEPC_REC.TabIndex = RESULT_HISTORY_GRID_COL_RESULT
        Me.btnEPC_REC.Text = "EPC &Recommendations Report"
        Me.btnEPC_REC.UseVisualStyleBackColor = False
        '
        'btnEPC
        '
        Me.btnEPC.BackColor = System.Drawing.SystemColors.Control
        Me.btnEPC.Location = New System.Drawing.Point(790, 230)
        Me.btnEPC.Name = "btnEPC"
        Me.btnEPC.Size = New System.Drawing.Size(194, RESULT_HISTORY_GRID_COL_CO2_PASS)
        Me.btnEPC.TabIndex = 9
        Me.btnEPC.Text = "Energy &Performance Certificate"
        Me.btnEPC.UseVisualStyleBackColor = False
        '
        'lblRule
        '
        Me.lblRule.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRule.Location = New System.Drawing.Point(8, 8)
        Me.lblRule.Name = "lblRule"
        Me.lblRule.Size = New System.Drawing.Size(584, 32)
        Me.lblRule.TabIndex = 0
        Me.lblRule.Text = "England and Wales Building Regulations Part L 2010"
        Me.lblRule.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblPartLNote
        '
        Me.lblPartLNote.Location = New System.Drawing.Point(600, 16)
        Me.lblPartLNote.Name = "lblPartLNote"
        Me.lblPartLNote.Size = New System.Drawing.Size(184, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL)
        Me.lblPartLNote.TabIndex = 1
        Me.lblPartLNote.Text = "Please note that these results only deal with criterion 1 of Part L2A"
        Me.lblPartLNote.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblCurrentAndPrevious
        '
        Me.lblCurrentAndPrevious.Location = New System.Drawing.Point(8, 251)
        Me.lblCurrentAndPrevious.Name = "lblCurrentAndPrevious"
        Me.lblCurrentAndPrevious.Size = New System.Drawing.Size(774, 66)
        Me.lblCurrentAndPrevious.TabIndex = RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL
        Me.lblCurrentAndPrevious.Text = "Current and Previous Results"
        '
        'btnSBEMOutputs
        '
        Me.btnSBEMOutputs.BackColor = System.Drawing.SystemColors.Control
        Me.btnSBEMOutputs.Location = New System.Drawing.Point(790, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL)
        Me.btnSBEMOutputs.Name = "btnSBEMOutputs"
        Me.btnSBEMOutputs.Size = New System.Drawing.Size(194, RESULT_HISTORY_GRID_COL_CO2_PASS)
        Me.btnSBEMOutputs.TabIndex = 3
        Me.btnSBEMOutputs.Text = "&SBEM Outputs"
        Me.btnSBEMOutputs.UseVisualStyleBackColor = False
        '
        'GridCurrentResult
        '
        Me.GridCurrentResult.CheckedImage = CType(resources.GetObject("GridCurrentResult.CheckedImage"), System.Drawing.Bitmap)
        Me.GridCurrentResult.Location = New System.Drawing.Point(8, 40)
        Me.GridCurrentResult.Name = "GridCurrentResult"
        Me.GridCurrentResult.Size = New System.Drawing.Size(774, 208)
        Me.GridCurrentResult.TabIndex = 2
        Me.GridCurrentResult.TabStop = False
        Me.GridCurrentResult.UncheckedImage = CType(resources.GetObject("GridCurrentResult.UncheckedImage"), System.Drawing.Bitmap)
        '
        'btnDataReflectionActual
        '
        Me.btnDataReflectionActual.BackColor = System.Drawing.SystemColors.Control
        Me.btnDataReflectionActual.Location = New System.Drawing.Point(790, 81)
        Me.btnDataReflectionActual.Name = "btnDataReflectionActual"
        Me.btnDataReflectionActual.Size = New System.Drawing.Size(194, 34)
        Me.btnDataReflectionActual.TabIndex = 5
        Me.btnDataReflectionActual.Text = "Data Reflection Report - Actual &Building as HTML"
        Me.btnDataReflectionActual.UseVisualStyleBackColor = False
        '
        'btnDataReflectionNotional
        '
        Me.btnDataReflectionNotional.BackColor = System.Drawing.SystemColors.Control
        Me.btnDataReflectionNotional.Location = New System.Drawing.Point(790, 121)
        Me.btnDataReflectionNotional.Name = "btnDataReflectionNotional"
        Me.btnDataReflectionNotional.Size = New System.Drawing.Size(194, 34)
        Me.btnDataReflectionNotional.TabIndex = 6
        Me.btnDataReflectionNotional.Text = "Data Reflection Report - &Notional Building as HTML"
        Me.btnDataReflectionNotional.UseVisualStyleBackColor = False
        '
        'btnComplianceDocument
        '
        Me.btnComplianceDocument.BackColor = System.Drawing.SystemColors.Control
        Me.btnComplianceDocument.Location = New System.Drawing.Point(790, 161)
        Me.btnComplianceDocument.Name = "btnComplianceDocument"
        Me.btnComplianceDocument.Size = New System.Drawing.Size(194, RESULT_HISTORY_GRID_COL_CO2_PASS)
        Me.btnComplianceDocument.TabIndex = 7
        Me.btnComplianceDocument.Text = "Compliance &Document"
        Me.btnComplianceDocument.UseVisualStyleBackColor = False
        '
        'tabMonthlyEnergyConsumptionbyFuelType
        '
        Me.tabMonthlyEnergyConsumptionbyFuelType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabMonthlyEnergyConsumptionbyFuelType.Controls.Add(Me.AxMSChartMonthFuelType)
        Me.tabMonthlyEnergyConsumptionbyFuelType.Location = New System.Drawing.Point(4, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL)
        Me.tabMonthlyEnergyConsumptionbyFuelType.Name = "tabMonthlyEnergyConsumptionbyFuelType"
        Me.tabMonthlyEnergyConsumptionbyFuelType.Size = New System.Drawing.Size(992, 622)
        Me.tabMonthlyEnergyConsumptionbyFuelType.TabIndex = 1
        Me.tabMonthlyEnergyConsumptionbyFuelType.Text = "Monthly Energy Consumption by Fuel Type"
        Me.tabMonthlyEnergyConsumptionbyFuelType.Visible = False
        '
        'AxMSChartMonthFuelType
        '
        Me.AxMSChartMonthFuelType.DataSource = Nothing
        Me.AxMSChartMonthFuelType.Location = New System.Drawing.Point(8, 8)
        Me.AxMSChartMonthFuelType.Name = "AxMSChartMonthFuelType"
        Me.AxMSChartMonthFuelType.OcxState = CType(resources.GetObject("AxMSChartMonthFuelType.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMSChartMonthFuelType.Size = New System.Drawing.Size(972, 602)
        Me.AxMSChartMonthFuelType.TabIndex = 5
        '
        'tabEnergyConsumptionbyEndUses
        '
        Me.tabEnergyConsumptionbyEndUses.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabEnergyConsumptionbyEndUses.Controls.Add(Me.AxMSChartEndUses)
        Me.tabEnergyConsumptionbyEndUses.Location = New System.Drawing.Point(4, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL)
        Me.tabEnergyConsumptionbyEndUses.Name = "tabEnergyConsumptionbyEndUses"
        Me.tabEnergyConsumptionbyEndUses.Size = New System.Drawing.Size(992, 622)
        Me.tabEnergyConsumptionbyEndUses.TabIndex = 2
        Me.tabEnergyConsumptionbyEndUses.Text = "Energy Consumption by End Uses"
        Me.tabEnergyConsumptionbyEndUses.Visible = False
        '
        'AxMSChartEndUses
        '
        Me.AxMSChartEndUses.DataSource = Nothing
        Me.AxMSChartEndUses.Location = New System.Drawing.Point(8, 8)
        Me.AxMSChartEndUses.Name = "AxMSChartEndUses"
        Me.AxMSChartEndUses.OcxState = CType(resources.GetObject("AxMSChartEndUses.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMSChartEndUses.Size = New System.Drawing.Size(972, 602)
        Me.AxMSChartEndUses.TabIndex = 5
        '
        'tabAssetRating
        '
        Me.tabAssetRating.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabAssetRating.Controls.Add(Me.lblAssetRatingCO2Emission)
        Me.tabAssetRating.Controls.Add(Me.lblAssetRatingBuilding)
        Me.tabAssetRating.Controls.Add(Me.GridC02Emmisions)
        Me.tabAssetRating.Controls.Add(Me.GridAssetRatings)
        Me.tabAssetRating.Location = New System.Drawing.Point(4, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL)
        Me.tabAssetRating.Name = "tabAssetRating"
        Me.tabAssetRating.Size = New System.Drawing.Size(992, 622)
        Me.tabAssetRating.TabIndex = 4
        Me.tabAssetRating.Text = "Key Results"
        '
        'lblAssetRatingCO2Emission
        '
        Me.lblAssetRatingCO2Emission.AutoSize = True
        Me.lblAssetRatingCO2Emission.Location = New System.Drawing.Point(RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL, 312)
        Me.lblAssetRatingCO2Emission.Name = "lblAssetRatingCO2Emission"
        Me.lblAssetRatingCO2Emission.Size = New System.Drawing.Size(148, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING)
        Me.lblAssetRatingCO2Emission.TabIndex = 30
        Me.lblAssetRatingCO2Emission.Text = "CO2 Emissions (kgCO2/m²/yr)"
        '
        'lblAssetRatingBuilding
        '
        Me.lblAssetRatingBuilding.AutoSize = True
        Me.lblAssetRatingBuilding.Location = New System.Drawing.Point(RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL)
        Me.lblAssetRatingBuilding.Name = "lblAssetRatingBuilding"
        Me.lblAssetRatingBuilding.Size = New System.Drawing.Size(144, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING)
        Me.lblAssetRatingBuilding.TabIndex = RESULT_HISTORY_GRID_COL_DESCRIPTION
        Me.lblAssetRatingBuilding.Text = "Building Ratings (kWh/m²/yr)"
        '
        'GridC02Emmisions
        '
        Me.GridC02Emmisions.CheckedImage = CType(resources.GetObject("GridC02Emmisions.CheckedImage"), System.Drawing.Bitmap)
        Me.GridC02Emmisions.Location = New System.Drawing.Point(RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL, 336)
        Me.GridC02Emmisions.Name = "GridC02Emmisions"
        Me.GridC02Emmisions.Size = New System.Drawing.Size(848, 72)
        Me.GridC02Emmisions.TabIndex = RESULT_HISTORY_GRID_COL_EPC_RATING
        Me.GridC02Emmisions.TabStop = False
        Me.GridC02Emmisions.UncheckedImage = CType(resources.GetObject("GridC02Emmisions.UncheckedImage"), System.Drawing.Bitmap)
        '
        'GridAssetRatings
        '
        Me.GridAssetRatings.CheckedImage = CType(resources.GetObject("GridAssetRatings.CheckedImage"), System.Drawing.Bitmap)
        Me.GridAssetRatings.Location = New System.Drawing.Point(RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL, 48)
        Me.GridAssetRatings.Name = "GridAssetRatings"
        Me.GridAssetRatings.Size = New System.Drawing.Size(712, 224)
        Me.GridAssetRatings.TabIndex = RESULT_HISTORY_GRID_COL_RESULT
        Me.GridAssetRatings.TabStop = False
        Me.GridAssetRatings.UncheckedImage = CType(resources.GetObject("GridAssetRatings.UncheckedImage"), System.Drawing.Bitmap)
        '
        'tabPageGraphicalAssettRating
        '
        Me.tabPageGraphicalAssettRating.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabPageGraphicalAssettRating.Controls.Add(Me.lblGraphicalAssettRatingHint)
        Me.tabPageGraphicalAssettRating.Controls.Add(Me.ctlGraphicalAssettRating)
        Me.tabPageGraphicalAssettRating.Location = New System.Drawing.Point(4, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL)
        Me.tabPageGraphicalAssettRating.Name = "tabPageGraphicalAssettRating"
        Me.tabPageGraphicalAssettRating.Size = New System.Drawing.Size(992, 622)
        Me.tabPageGraphicalAssettRating.TabIndex = 5
        Me.tabPageGraphicalAssettRating.Text = "Graphic Rating"
        '
        'lblGraphicalAssettRatingHint
        '
        Me.lblGraphicalAssettRatingHint.Location = New System.Drawing.Point(16, 8)
        Me.lblGraphicalAssettRatingHint.Name = "lblGraphicalAssettRatingHint"
        Me.lblGraphicalAssettRatingHint.Size = New System.Drawing.Size(912, 16)
        Me.lblGraphicalAssettRatingHint.TabIndex = 1
        Me.lblGraphicalAssettRatingHint.Text = "The values for TER and Typical are recalculated values based on a fixed reference" & _
            " value of 50 as shown on the energy performance certificate."
        '
        'ctlGraphicalAssettRating
        '
        Me.ctlGraphicalAssettRating.BackColor = System.Drawing.Color.White
        Me.ctlGraphicalAssettRating.EPC_RATING = 73.0!
        Me.ctlGraphicalAssettRating.EPC_RATING_BAND = "C"
        Me.ctlGraphicalAssettRating.Location = New System.Drawing.Point(8, 32)
        Me.ctlGraphicalAssettRating.Name = "ctlGraphicalAssettRating"
        Me.ctlGraphicalAssettRating.REFERENCE = 50.0!
        Me.ctlGraphicalAssettRating.REFERENCE_BAND = "B"
        Me.ctlGraphicalAssettRating.Size = New System.Drawing.Size(972, 578)
        Me.ctlGraphicalAssettRating.TabIndex = 0
        Me.ctlGraphicalAssettRating.TER = 63.0!
        Me.ctlGraphicalAssettRating.TER_BAND = "C"
        Me.ctlGraphicalAssettRating.TYPICAL = 141.0!
        Me.ctlGraphicalAssettRating.TYPICAL_BAND = "F"
        '
        'tabMonthlyEnergyConsumptionbyEndUses
        '
        Me.tabMonthlyEnergyConsumptionbyEndUses.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tabMonthlyEnergyConsumptionbyEndUses.Controls.Add(Me.AxMSChartMonthEndUses)
        Me.tabMonthlyEnergyConsumptionbyEndUses.Location = New System.Drawing.Point(4, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL)
        Me.tabMonthlyEnergyConsumptionbyEndUses.Name = "tabMonthlyEnergyConsumptionbyEndUses"
        Me.tabMonthlyEnergyConsumptionbyEndUses.Size = New System.Drawing.Size(992, 622)
        Me.tabMonthlyEnergyConsumptionbyEndUses.TabIndex = 0
        Me.tabMonthlyEnergyConsumptionbyEndUses.Text = "Monthly Energy Consumption by End Uses"
        Me.tabMonthlyEnergyConsumptionbyEndUses.Visible = False
        '
        'AxMSChartMonthEndUses
        '
        Me.AxMSChartMonthEndUses.DataSource = Nothing
        Me.AxMSChartMonthEndUses.Location = New System.Drawing.Point(8, 8)
        Me.AxMSChartMonthEndUses.Name = "AxMSChartMonthEndUses"
        Me.AxMSChartMonthEndUses.OcxState = CType(resources.GetObject("AxMSChartMonthEndUses.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMSChartMonthEndUses.Size = New System.Drawing.Size(972, 602)
        Me.AxMSChartMonthEndUses.TabIndex = 4
        '
        'TabPageOverheatingRisk
        '
        Me.TabPageOverheatingRisk.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TabPageOverheatingRisk.Controls.Add(Me.lblOverheatingRiskHistoric)
        Me.TabPageOverheatingRisk.Controls.Add(Me.lblOverheatingRiskNoResult)
        Me.TabPageOverheatingRisk.Controls.Add(Me.lblOverheatingRiskHeadLine)
        Me.TabPageOverheatingRisk.Controls.Add(Me.flexOverheating)
        Me.TabPageOverheatingRisk.Location = New System.Drawing.Point(4, RESULT_HISTORY_GRID_COL_CO2_NOTIONAL)
        Me.TabPageOverheatingRisk.Name = "TabPageOverheatingRisk"
        Me.TabPageOverheatingRisk.Size = New System.Drawing.Size(992, 622)
        Me.TabPageOverheatingRisk.TabIndex = 6
        Me.TabPageOverheatingRisk.Text = "Overheating risk"
        '
        'lblOverheatingRiskHistoric
        '
        Me.lblOverheatingRiskHistoric.Location = New System.Drawing.Point(RESULT_HISTORY_GRID_COL_EPC_RATING, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL)
        Me.lblOverheatingRiskHistoric.Name = "lblOverheatingRiskHistoric"
        Me.lblOverheatingRiskHistoric.Size = New System.Drawing.Size(976, 32)
        Me.lblOverheatingRiskHistoric.TabIndex = 3
        Me.lblOverheatingRiskHistoric.Text = resources.GetString("lblOverheatingRiskHistoric.Text")
        '
        'lblOverheatingRiskNoResult
        '
        Me.lblOverheatingRiskNoResult.AutoSize = True
        Me.lblOverheatingRiskNoResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOverheatingRiskNoResult.Location = New System.Drawing.Point(272, 296)
        Me.lblOverheatingRiskNoResult.Name = "lblOverheatingRiskNoResult"
        Me.lblOverheatingRiskNoResult.Size = New System.Drawing.Size(475, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING)
        Me.lblOverheatingRiskNoResult.TabIndex = 2
        Me.lblOverheatingRiskNoResult.Text = "No results for overheating risk are available. Please try to run a SBEM calculati" & _
            "on."
        Me.lblOverheatingRiskNoResult.Visible = False
        '
        'lblOverheatingRiskHeadLine
        '
        Me.lblOverheatingRiskHeadLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOverheatingRiskHeadLine.Location = New System.Drawing.Point(RESULT_HISTORY_GRID_COL_EPC_RATING, 8)
        Me.lblOverheatingRiskHeadLine.Name = "lblOverheatingRiskHeadLine"
        Me.lblOverheatingRiskHeadLine.Size = New System.Drawing.Size(976, 16)
        Me.lblOverheatingRiskHeadLine.TabIndex = 1
        Me.lblOverheatingRiskHeadLine.Text = "Overheating risk of zones (result of last calculation)"
        '
        'flexOverheating
        '
        Me.flexOverheating.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.flexOverheating.Location = New System.Drawing.Point(RESULT_HISTORY_GRID_COL_EPC_RATING, 56)
        Me.flexOverheating.Name = "flexOverheating"
        Me.flexOverheating.Rows.DefaultSize = RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_PASS
        Me.flexOverheating.Size = New System.Drawing.Size(976, 554)
        Me.flexOverheating.TabIndex = 0
        Me.flexOverheating.Visible = False
        '
        'txtResults
        '
        Me.txtResults.AllowDrop = True
        Me.txtResults.Location = New System.Drawing.Point(8, 8)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ReadOnly = True
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResults.Size = New System.Drawing.Size(1000, 632)
        Me.txtResults.TabIndex = 1
        '
        'btnSaveImage
        '
        Me.btnSaveImage.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSaveImage.BackColor = System.Drawing.SystemColors.Control
        Me.btnSaveImage.Location = New System.Drawing.Point(512, 664)
        Me.btnSaveImage.Name = "btnSaveImage"
        Me.btnSaveImage.Size = New System.Drawing.Size(96, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL)
        Me.btnSaveImage.TabIndex = 2
        Me.btnSaveImage.Text = "&Save Image"
        Me.btnSaveImage.UseVisualStyleBackColor = False
        '
        'btnCopyImage
        '
        Me.btnCopyImage.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCopyImage.BackColor = System.Drawing.SystemColors.Control
        Me.btnCopyImage.Location = New System.Drawing.Point(648, 664)
        Me.btnCopyImage.Name = "btnCopyImage"
        Me.btnCopyImage.Size = New System.Drawing.Size(96, RESULT_HISTORY_GRID_COL_WALES_PEC_ACTUAL)
        Me.btnCopyImage.TabIndex = 3
        Me.btnCopyImage.Text = "&Copy Image"
        Me.btnCopyImage.UseVisualStyleBackColor = False
        '
        'frmResults
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, RESULT_HISTORY_GRID_COL_PRIMARY_ENERGY_ACTUAL_RATING)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1014, 695)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSaveImage)
        Me.Controls.Add(Me.btnCopyImage)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabctrlResults)
        Me.Controls.Add(Me.txtResults)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmResults"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Results"
        Me.tabctrlResults.ResumeLayout(False)
        Me.tabcompliance.ResumeLayout(False)
        Me.tabMonthlyEnergyConsumptionbyFuelType.ResumeLayout(False)
        CType(Me.AxMSChartMonthFuelType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEnergyConsumptionbyEndUses.ResumeLayout(False)
        CType(Me.AxMSChartEndUses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAssetRating.ResumeLayout(False)
        Me.tabAssetRating.PerformLayout()
        Me.tabPageGraphicalAssettRating.ResumeLayout(False)
        Me.tabMonthlyEnergyConsumptionbyEndUses.ResumeLayout(False)
        CType(Me.AxMSChartMonthEndUses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageOverheatingRisk.ResumeLayout(False)
        Me.TabPageOverheatingRisk.PerformLayout()
        CType(Me.flexOverheating, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
