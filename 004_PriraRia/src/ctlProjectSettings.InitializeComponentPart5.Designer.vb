Partial Class ctlProjectSettings
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.chkS6NVCredit.Text = "Building is fully naturally ventilated and will not overheat without the need for any mechanical ventilation"
        '
        'cboS6Type
        '
        Me.cboS6Type.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboS6Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboS6Type.Enabled = False
        Me.cboS6Type.Location = New System.Drawing.Point(465, 18)
        Me.cboS6Type.Name = "cboS6Type"
        Me.cboS6Type.Size = New System.Drawing.Size(271, 21)
        Me.cboS6Type.TabIndex = 3
        '
        'lblS6Type
        '
        Me.lblS6Type.AutoSize = True
        Me.lblS6Type.Enabled = False
        Me.lblS6Type.Location = New System.Drawing.Point(345, 22)
        Me.lblS6Type.Name = "lblS6Type"
        Me.lblS6Type.Size = New System.Drawing.Size(83, 13)
        Me.lblS6Type.TabIndex = 2
        Me.lblS6Type.Text = "Type of Building"
        Me.lblS6Type.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkGasAvailability
        '
        Me.chkGasAvailability.Location = New System.Drawing.Point(0, 120)
        Me.chkGasAvailability.Name = "chkGasAvailability"
        Me.chkGasAvailability.Size = New System.Drawing.Size(304, 17)
        Me.chkGasAvailability.TabIndex = 14
        Me.chkGasAvailability.Text = "Tick if main gas supply is available to development site"
        '
        'lblNOSLevel
        '
        Me.lblNOSLevel.AutoSize = True
        Me.lblNOSLevel.Location = New System.Drawing.Point(504, 76)
        Me.lblNOSLevel.Name = "lblNOSLevel"
        Me.lblNOSLevel.Size = New System.Drawing.Size(59, 13)
        Me.lblNOSLevel.TabIndex = 10
        Me.lblNOSLevel.Text = "NOS Level"
        '
        'cboNOSLevel
        '
        Me.cboNOSLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNOSLevel.Location = New System.Drawing.Point(592, 72)
        Me.cboNOSLevel.Name = "cboNOSLevel"
        Me.cboNOSLevel.Size = New System.Drawing.Size(144, 21)
        Me.cboNOSLevel.TabIndex = 11
        '
        'chkEPCAdditionalBuildingRegulationCheck
        '
        Me.chkEPCAdditionalBuildingRegulationCheck.Location = New System.Drawing.Point(0, 96)
        Me.chkEPCAdditionalBuildingRegulationCheck.Name = "chkEPCAdditionalBuildingRegulationCheck"
        Me.chkEPCAdditionalBuildingRegulationCheck.Size = New System.Drawing.Size(224, 18)
        Me.chkEPCAdditionalBuildingRegulationCheck.TabIndex = 12
        Me.chkEPCAdditionalBuildingRegulationCheck.Text = "Additional check of Building Regulation"
        '
        'chkEPCinWelshLanguage
        '
        Me.chkEPCinWelshLanguage.Location = New System.Drawing.Point(323, 96)
        Me.chkEPCinWelshLanguage.Name = "chkEPCinWelshLanguage"
        Me.chkEPCinWelshLanguage.Size = New System.Drawing.Size(208, 18)
        Me.chkEPCinWelshLanguage.TabIndex = 13
        Me.chkEPCinWelshLanguage.Text = "EPC is produced in Welsh language"
        '
        'errorProviderCertifierRegistrationNumber
        '
        Me.errorProviderCertifierRegistrationNumber.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.errorProviderCertifierRegistrationNumber.ContainerControl = Me
        '
        'btnXmlImport
        '
        Me.btnXmlImport.BackColor = System.Drawing.SystemColors.Control
        Me.btnXmlImport.Location = New System.Drawing.Point(80, 239)
        Me.btnXmlImport.Name = "btnXmlImport"
        Me.btnXmlImport.Size = New System.Drawing.Size(120, 24)
        Me.btnXmlImport.TabIndex = 18
        Me.btnXmlImport.Text = "Import project details"
        Me.btnXmlImport.UseVisualStyleBackColor = False
        '
        'dlgCertifierLoad
        '
        Me.dlgCertifierLoad.DefaultExt = "xml"
        Me.dlgCertifierLoad.Filter = "XML files (*.xml)|*.xml"
        '
        'dlgCertifierSave
        '
        Me.dlgCertifierSave.Filter = "XML files (*.xml)|*.xml"
        '
        'errorProviderCertifierAccreditationScheme
        '
        Me.errorProviderCertifierAccreditationScheme.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.errorProviderCertifierAccreditationScheme.ContainerControl = Me
        '
        'chkCreateHTMLDataReflectionReports
        '
        Me.chkCreateHTMLDataReflectionReports.Location = New System.Drawing.Point(323, 119)
        Me.chkCreateHTMLDataReflectionReports.Name = "chkCreateHTMLDataReflectionReports"
        Me.chkCreateHTMLDataReflectionReports.Size = New System.Drawing.Size(224, 18)
        Me.chkCreateHTMLDataReflectionReports.TabIndex = 15
        Me.chkCreateHTMLDataReflectionReports.Text = "Create HTML Data Reflection Reports"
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
        Me.txtProjectName.Location = New System.Drawing.Point(88, 0)
        Me.txtProjectName.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtProjectName.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtProjectName.Name = "txtProjectName"
        Me.txtProjectName.Size = New System.Drawing.Size(648, 20)
        Me.txtProjectName.TabIndex = 1
        Me.txtProjectName.UseBlankForOptional = False
        Me.txtProjectName.UseBlankForOptionalSpecialTextReadonlyText = ""
        Me.txtProjectName.UseBlankForOptionalSpecialTextReadonlyUsed = False
        Me.txtProjectName.UseGlobalSettingsInputTypeCharSetAutoComplete = True
        Me.txtProjectName.ValidationIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.txtProjectName.ValidationIconPadding = 6
        Me.txtProjectName.ValidationIcons = True
        Me.txtProjectName.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtProjectName.ValueNameFrom = PriraRia.gGlobalValidatedTextBoxCntrl.eValueNameFrom.Label
        Me.txtProjectName.ValueNameLabel = Me.lblProjectName
        Me.txtProjectName.ValueNameRadioButton = Nothing
        Me.txtProjectName.ValueNameString = ""
        '
        'ctlProjectSettings
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Controls.Add(Me.chkCreateHTMLDataReflectionReports)
        Me.Controls.Add(Me.btnXmlImport)
        Me.Controls.Add(Me.chkEPCinWelshLanguage)
        Me.Controls.Add(Me.chkEPCAdditionalBuildingRegulationCheck)
        Me.Controls.Add(Me.chkGasAvailability)
        Me.Controls.Add(Me.cboStageOfAnalysis)
        Me.Controls.Add(Me.cboNOSLevel)
        Me.Controls.Add(Me.lblNOSLevel)
        Me.Controls.Add(Me.grpS6Parameters)
        Me.Controls.Add(Me.lblTypeOfAnalysis)
        Me.Controls.Add(Me.cboTypeOfAnalysis)
        Me.Controls.Add(Me.tabctrlProjectDetails)
        Me.Controls.Add(Me.cboWeatherZone)
        Me.Controls.Add(Me.lblWeatherZone)
        Me.Controls.Add(Me.cboBuildingType)
        Me.Controls.Add(Me.lblBuildingType)
        Me.Controls.Add(Me.lblProjectDetails)
        Me.Controls.Add(Me.txtProjectName)
        Me.Controls.Add(Me.lblProjectName)
        Me.Controls.Add(Me.lblStageOfAnalysis)
        Me.helpProvider1.SetHelpKeyword(Me, "PS.htm")
        Me.helpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "ctlProjectSettings"
        Me.helpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(760, 648)
        Me.tabctrlProjectDetails.ResumeLayout(False)
        Me.tabBuildingDetails.ResumeLayout(False)
        Me.tabBuildingDetails.PerformLayout()
        Me.pnlRestrictedAccessXMLCombo.ResumeLayout(False)
        Me.pnlRestrictedAccessXMLCombo.PerformLayout()
        Me.pnlGeneralUPRNScotland.ResumeLayout(False)
        Me.pnlGeneralUPRNScotland.PerformLayout()
        CType(Me.txtGeneralUPRNScotland, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlBConsDate.ResumeLayout(False)
        Me.PnlBConsDate.PerformLayout()
        Me.pnlBInspDate.ResumeLayout(False)
        Me.pnlBInspDate.PerformLayout()
        Me.pnlGeneralMPRN.ResumeLayout(False)
        Me.pnlGeneralMPRN.PerformLayout()
        CType(Me.TxtGeneralMPRN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGeneralUPRN.ResumeLayout(False)
        Me.pnlGeneralUPRN.PerformLayout()
        CType(Me.txtGeneralUPRN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlJobReference.ResumeLayout(False)
        Me.pnlJobReference.PerformLayout()
        Me.pnlBuildingCity.ResumeLayout(False)
        Me.pnlBuildingCity.PerformLayout()
        Me.pnlBuildingPostCode.ResumeLayout(False)
        Me.pnlBuildingPostCode.PerformLayout()
        Me.pnlBuildingCounty.ResumeLayout(False)
        Me.pnlBuildingCounty.PerformLayout()
        Me.tabSpecialConsiderations.ResumeLayout(False)
        Me.grpSpecConsModPort.ResumeLayout(False)
        Me.grpSpecConsModPort.PerformLayout()
        Me.tabCertifierDetails.ResumeLayout(False)
        Me.tabctrlProjectDetailsCertifier.ResumeLayout(False)
        Me.tabPageCertifierDetails.ResumeLayout(False)
        Me.tabPageCertifierDetails.PerformLayout()
        Me.pnlCertifierPostCode.ResumeLayout(False)
        Me.pnlCertifierPostCode.PerformLayout()
        Me.pnlCertifierCity.ResumeLayout(False)
        Me.pnlCertifierCity.PerformLayout()
        Me.pnlCertifierCounty.ResumeLayout(False)
        Me.pnlCertifierCounty.PerformLayout()
        Me.tabPageCertifierInsurance.ResumeLayout(False)
        Me.tabPageCertifierInsurance.PerformLayout()
        CType(Me.nudCertifierInsurancePiLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageRelatedTabPageDisclosure.ResumeLayout(False)
        Me.pnlCertifierRelatedPartyDisclosure.ResumeLayout(False)
        Me.pnlCertifierRelatedPartyDisclosure.PerformLayout()
        Me.pnlCertifierTransactionType.ResumeLayout(False)
        Me.pnlCertifierTransactionType.PerformLayout()
        Me.pnlCertifierRelatedPartyDisclosureFreeTextOLD.ResumeLayout(False)
        Me.pnlCertifierRelatedPartyDisclosureFreeTextOLD.PerformLayout()
        Me.TabThermalBridgesNonMC.ResumeLayout(False)
        Me.TabPageBuildingSettings.ResumeLayout(False)
        Me.pnlMaxNumberStoreys.ResumeLayout(False)
        Me.pnlMaxNumberStoreys.PerformLayout()
        CType(Me.nudMaxNumberStoreys, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlElectricPowerFactor.ResumeLayout(False)
        Me.pnlElectricPowerFactor.PerformLayout()
        Me.pnlBuildingVolume.ResumeLayout(False)
        Me.pnlBuildingVolume.PerformLayout()
        CType(Me.nudBuildingVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPanel1.ResumeLayout(False)
        Me.pnlPanel1.PerformLayout()
        CType(Me.nudBuildingFloorArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAirPermeabilityDefault.ResumeLayout(False)
        Me.GrpAirPermeabilityDefault.PerformLayout()
        CType(Me.nudAirPermeabilityGlobalManual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageAirConditioningInspection.ResumeLayout(False)
        Me.TabPageAirConditioningInspection.PerformLayout()
        Me.pnlAirConditionEstimated.ResumeLayout(False)
        Me.pnlAirConditionEstimated.PerformLayout()
        Me.pnlAirConditionTotalEffective.ResumeLayout(False)
        Me.pnlAirConditionTotalEffective.PerformLayout()
        CType(Me.nudAirConditionTotalEffectiveRatedOutput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAirConditionInspection.ResumeLayout(False)
        Me.tabThermalBridgesMC.ResumeLayout(False)
        Me.tabOwnerDetails.ResumeLayout(False)
        Me.tabOwnerDetails.PerformLayout()
        Me.pnlOwnerPostCode.ResumeLayout(False)
        Me.pnlOwnerPostCode.PerformLayout()
        Me.pnlOwnerCity.ResumeLayout(False)
        Me.pnlOwnerCity.PerformLayout()
        Me.pnlOwnerCounty.ResumeLayout(False)
        Me.pnlOwnerCounty.PerformLayout()
        Me.TabPageDistrictHeatingParams.ResumeLayout(False)
        Me.grpDHConversionPrim.ResumeLayout(False)
        Me.grpDHConversionPrim.PerformLayout()
        CType(Me.nudDHConversionPrimManual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpExhaustSpecificFanPower.ResumeLayout(False)
        CType(Me.nudDHCO2F, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageEPBDRecast.ResumeLayout(False)
        Me.TabPageEPBDRecast.PerformLayout()
        Me.grpS6Parameters.ResumeLayout(False)
        Me.grpS6Parameters.PerformLayout()
        CType(Me.errorProviderCertifierRegistrationNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.errorProviderCertifierAccreditationScheme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
