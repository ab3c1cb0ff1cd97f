' Imports assessor, insurance and project details from XML files into the project-settings form,
' saves the assessor and insurance fields back to XML, and checks the assessor's registration
' number and accreditation scheme. Each import asks for confirmation, picks a file, loads it, and
' fills the form only when the schema name compared after loading is one of the listed ones. Once
' the fields are filled, the scheme is revalidated against the selected Type Of Analysis, which
' may replace it with "Not accredited" and set error texts. The InTransfer counter is raised
' around programmatic updates, so the scheme combo's SelectedIndexChanged handler does not
' revalidate while this code is writing to the form.
Option Explicit On
Imports System.IO
Imports System.Text

Partial Public Class ctlProjectSettings
    Inherits System.Windows.Forms.UserControl


   '========================================
#Region "Certifier XML Load/Save"
   '========================================

   Private Sub cmdCertifierLoadFromXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles cmdCertifierLoadFromXML.Click
      ' The outer Try reports any failure, including one thrown by the dialog, without letting it
      ' escape the click handler.
      Try
         Dim vMsg As String

         Dim vXMLFileName As String = ""

         vMsg = "About to import details for the assessor, overwriting existing data. Continue?"

         ' Any answer other than Yes leaves the form unchanged.
         If MsgBox(vMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Return

         ' Reset clears any settings left over from an earlier use of this shared dialog before it
         ' is configured again.
         With dlgCertifierLoad
            '--- Restore previously selected directory, by setting this property
            '    in advance of calling ShowDialog
            '    No action necessary to save the previously selected
            '    directory, because this action is automatically handled by the OpenFileDialog

            .Reset()

            .CheckFileExists = True
            .CheckPathExists = True
            .DereferenceLinks = True
            .Multiselect = False
            ' RestoreDirectory is False, so the folder the user browses to becomes the process's
            ' current directory; the remembered certifier folder is still applied through
            ' InitialDirectory below.
            .RestoreDirectory = False

            .Title = "Load Certifier & Insurance Details from XML file"


            .InitialDirectory = clsSettings.CommonDataCertifierDataFolder
            .Filter = "XML files (*.xml)|*.xml"
            .FilterIndex = 1
            .DefaultExt = ".xml"

            Dim vResult As System.Windows.Forms.DialogResult = .ShowDialog()
            If vResult = Windows.Forms.DialogResult.OK Then
               vXMLFileName = .FileName
               ' If the chosen file has vanished since the dialog closed, nothing happens and no
               ' error is shown.
               If IO.File.Exists(vXMLFileName) Then
                  Dim vXmlImportCertifier As New clsXmlImportExportCertifierData
                  Dim vSuccess As Boolean
                  Dim vXsdFileName As String = ""
                  Try
                     vSuccess = vXmlImportCertifier.Load(vXMLFileName, vXsdFileName)
                     If vSuccess Then
                        ' The folder is remembered whenever Load succeeds, even if the schema name
                        ' below matches none of the handled versions.
                        clsSettings.CommonDataCertifierDataFolder = GetFolderName(vXMLFileName)

                        ' All five recognised schema names lead to the same handler. Any other
                        ' value, including the empty string the variable starts with, loads
                        ' nothing into the form.
                        If vXsdFileName = "BDCC_CertifierData_0001.xsd" Then
                           '--- Handle_XML_Import
                           Handle_Xml_Import_Certifier(pXmlImport:=vXmlImportCertifier)
                        End If

                        If vXsdFileName = "BDCC_CertifierData_0002.xsd" Then
                           Handle_Xml_Import_Certifier(pXmlImport:=vXmlImportCertifier)
                        End If

                        If vXsdFileName = "BDCC_CertifierData_0003.xsd" Then
                           Handle_Xml_Import_Certifier(pXmlImport:=vXmlImportCertifier)
                        End If

                        If vXsdFileName = "BDCC_CertifierData_0004.xsd" Then
                           Handle_Xml_Import_Certifier(pXmlImport:=vXmlImportCertifier)
                        End If

                        If vXsdFileName = "BDCC_CertifierData_0005.xsd" Then
                           Handle_Xml_Import_Certifier(pXmlImport:=vXmlImportCertifier)
                        End If

                     End If

                  Catch ex As Exception
                     ' Errors from loading or from filling the form are reported here, so the
                     ' status visibility below is still refreshed.
                     ReportError(ex)
                  End Try
               End If
            End If
         End With

         ' This runs even after Cancel or a failed import, so the status label and combo always
         ' match the scheme text currently shown.
         lblCertifierStatus.Visible = IsCertifierStatusAvailable(ctlCboCertifierAccreditationScheme.Text)
         cboCertifierStatus.Visible = IsCertifierStatusAvailable(ctlCboCertifierAccreditationScheme.Text)

      Catch ex As Exception
         ReportError(ex)
      End Try
   End Sub


   ''' <summary>
   ''' Copies every assessor and insurance field from a loaded certifier file into the form, then
   ''' revalidates the scheme and registration number. The counter is raised for the whole fill and
   ''' lowered in Finally, so it stays balanced even when a conversion throws. The counter stops
   ''' scheme-combo events from revalidating part-way through, but the registration-number
   ''' TextChanged handler does not check it and still runs.
   ''' </summary>
   Private Sub Handle_Xml_Import_Certifier(ByRef pXmlImport As clsXmlImportExportCertifierData)
      ' Set by ValidateCertifierAccreditationScheme when the scheme was renamed or rejected; it
      ' then brings the certifier details tab to the front.
      Dim vInvokeExtraStep2andC As Boolean = False

      InTransfer.Up()
      Try

      txtCertifierName.Text = pXmlImport.CertifierName
      txtCertifierEmailAddress.Text = pXmlImport.CertifierEmailAddress
      txtCertifierPhoneNo.Text = pXmlImport.CertifierPhoneNo
      txtCertifierAddress.Text = pXmlImport.CertifierAddress
      txtCertifierCity.Text = pXmlImport.CertifierCity
      txtCertifierPostcode.Text = pXmlImport.CertifierPostCode
      txtCertifierCounty.Text = pXmlImport.CertifierCounty

      txtCertifierRegistrationNumber.Text = pXmlImport.CertifierRegistrationNumber
      Dim vAccredSchemeXml As String = pXmlImport.CertifierAccreditationScheme
      Dim vAccredSchemeSBEM As String = ""
      Dim vResultOfMapping As Boolean = False
      ' Tries to translate the scheme name from the file into the form's current naming. The
      ' boolean reports whether a mapping was found; without one the file's text is shown
      ' unchanged.
      Map_AccreditionScheme_to_SBEM_41d(vAccredSchemeXml, vAccredSchemeSBEM, vResultOfMapping)
      If vResultOfMapping Then
         ctlCboCertifierAccreditationScheme.Text = vAccredSchemeSBEM
      Else
         ctlCboCertifierAccreditationScheme.Text = vAccredSchemeXml
      End If


      txtCertifierAccredSchemeWebSite.Text = pXmlImport.CertifierAccreditationSchemeWebSite

      cboCertifierQualifications.Text = pXmlImport.CertifierQualifications
      cboCertifierStatus.Text = pXmlImport.CertifierStatus


      txtCertifierTradingName.Text = pXmlImport.CertifierEmpTradingName
      txtCertifierTradingAddress.Text = pXmlImport.CertifierEmpTradingAddress
      txtCertifierTradingNumber.Text = pXmlImport.CertifierEmpTradingNumber

      txtCertifierInsuranceCompany.Text = pXmlImport.CertifierInsurerCompany
      txtCertifierInsurancePolicyNumber.Text = pXmlImport.CertifierInsurerPolicyNumber
      ' Assigning a date outside the picker's MinDate to MaxDate range throws, and the exception
      ' goes to the caller's Catch.
      dtpCertifierInsuranceEffectiveStartDate.Value = pXmlImport.CertifierInsurerEffectiveDate
      dtpCertifierInsuranceExpiryDate.Value = pXmlImport.CertifierInsurerExpiryDate
      ' CDec throws if the stored limit is not numeric. The saved value is written with CStr of
      ' this control's Decimal, so a file saved by this form reads back.
      nudCertifierInsurancePiLimit.Value = CDec(pXmlImport.CertifierInsurerPILimit)

      txtRelatedPartyDisclosure.Text = pXmlImport.CertifierRelatedPartyDisclosure_FREE_TEXT

      ' An empty value from the file is shown as the placeholder prompt rather than as a blank
      ' combo.
      If pXmlImport.CertifierRelatedPartyDisclosure_COMBO = "" Then
         cboCRelPartDisc.Text = "<Choose one of the following options>"
      Else
         cboCRelPartDisc.Text = pXmlImport.CertifierRelatedPartyDisclosure_COMBO
      End If

      If pXmlImport.CertifierTransactionType = "" Then
         cboTransactionType.Text = "<Choose one of the following options>"
      Else
         cboTransactionType.Text = pXmlImport.CertifierTransactionType
      End If

      ' Validation comes after every field is set because it reads cboTypeOfAnalysis and may
      ' overwrite the scheme combo. When a mapping was applied, the old name is passed so the
      ' error text can report the rename.
      If vResultOfMapping Then
         ValidateCertifierAccreditationScheme(pAccreditationScheme:=vAccredSchemeSBEM, _
                                              pOutShowCertifierTab:=vInvokeExtraStep2andC, _
                                              pHasBeenMappedDuringImport:=True, _
                                              pAccreditationSchemeOLD:=vAccredSchemeXml)
      Else
         ValidateCertifierAccreditationScheme(pAccreditationScheme:=vAccredSchemeXml, _
                                              pOutShowCertifierTab:=vInvokeExtraStep2andC)
      End If

      ' Registration-number validity depends on the Type Of Analysis, so it is checked again after
      ' the import.
      ValidateCertifierRegistrationNumber()

      UpdateDisplayCertifierRelatedPartyDisclosure()

      SetControlStates()

      ' Example: a file naming a scheme that is not in the list for the current analysis type sets
      ' the flag, and the user is taken to the tab showing the error.
      If vInvokeExtraStep2andC Then
         tabctrlProjectDetailsCertifier.SelectedTab = tabPageCertifierDetails
      End If

      Finally
         InTransfer.Down()
      End Try
   End Sub

   ''' <summary>
   ''' Builds a certifier data object from the form and writes it to the chosen file. This is the
   ''' mirror of Handle_Xml_Import_Certifier, field for field, except that the scheme is saved
   ''' exactly as displayed.
   ''' </summary>
   Private Sub cmdCertifierDataSaveToXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles cmdCertifierDataSaveToXML.Click
      Dim vSuccess As Boolean = True

      With dlgCertifierSave
         .AddExtension = True
         .CheckPathExists = True
         .DereferenceLinks = True
         .OverwritePrompt = True
         ' As in the load handler, the certifier folder is supplied each time through
         ' InitialDirectory, not remembered by the dialog.
         .RestoreDirectory = False

         .Title = "Save Certifier & Insurance Details to XML file"


         .InitialDirectory = clsSettings.CommonDataCertifierDataFolder
         .Filter = "XML files (*.xml)|*.xml"
         .FilterIndex = 1
         .DefaultExt = ".xml"
      End With

      Dim vResult As System.Windows.Forms.DialogResult = dlgCertifierSave.ShowDialog()

      If vResult = Windows.Forms.DialogResult.OK Then
         '--- Get the new name and add the file extension manually
         Dim vXmlSaveCertifier As New clsXmlImportExportCertifierData

         Try
            Dim vXMLFileName As String = dlgCertifierSave.FileName
            ' The case-insensitive check only looks at a trimmed copy, and the extension is
            ' appended to the untrimmed name. Example: "report" becomes "report.XML", while
            ' "Report.xml" is left as it is.
            If Not Trim(UCase(vXMLFileName)).EndsWith(".XML") Then
               vXMLFileName &= ".XML"
            End If

            vXmlSaveCertifier.CertifierName = txtCertifierName.Text
            vXmlSaveCertifier.CertifierEmailAddress = txtCertifierEmailAddress.Text
            vXmlSaveCertifier.CertifierPhoneNo = txtCertifierPhoneNo.Text
            vXmlSaveCertifier.CertifierAddress = txtCertifierAddress.Text
            vXmlSaveCertifier.CertifierCity = txtCertifierCity.Text
            vXmlSaveCertifier.CertifierPostCode = txtCertifierPostcode.Text
            vXmlSaveCertifier.CertifierCounty = txtCertifierCounty.Text

            vXmlSaveCertifier.CertifierRegistrationNumber = txtCertifierRegistrationNumber.Text
            vXmlSaveCertifier.CertifierAccreditationScheme = ctlCboCertifierAccreditationScheme.Text
            vXmlSaveCertifier.CertifierAccreditationSchemeWebSite = txtCertifierAccredSchemeWebSite.Text

            vXmlSaveCertifier.CertifierQualifications = cboCertifierQualifications.Text
            vXmlSaveCertifier.CertifierStatus = cboCertifierStatus.Text

            vXmlSaveCertifier.CertifierEmpTradingName = txtCertifierTradingName.Text
            vXmlSaveCertifier.CertifierEmpTradingAddress = txtCertifierTradingAddress.Text
            vXmlSaveCertifier.CertifierEmpTradingNumber = txtCertifierTradingNumber.Text

            vXmlSaveCertifier.CertifierInsurerCompany = txtCertifierInsuranceCompany.Text
            vXmlSaveCertifier.CertifierInsurerPolicyNumber = txtCertifierInsurancePolicyNumber.Text
            vXmlSaveCertifier.CertifierInsurerEffectiveDate = dtpCertifierInsuranceEffectiveStartDate.Value
            vXmlSaveCertifier.CertifierInsurerExpiryDate = dtpCertifierInsuranceExpiryDate.Value
            vXmlSaveCertifier.CertifierInsurerPILimit = CStr(Me.nudCertifierInsurancePiLimit.Value)

            vXmlSaveCertifier.CertifierRelatedPartyDisclosure_FREE_TEXT = Me.txtRelatedPartyDisclosure.Text
            vXmlSaveCertifier.CertifierRelatedPartyDisclosure_COMBO = Me.cboCRelPartDisc.Text

            vXmlSaveCertifier.CertifierTransactionType = Me.cboTransactionType.Text


            ' The folder is remembered only when Save reports success. An exception skips this and
            ' is reported instead.
            vSuccess = vXmlSaveCertifier.Save(vXMLFileName)
            If vSuccess Then
               clsSettings.CommonDataCertifierDataFolder = GetFolderName(vXMLFileName)
            End If
         Catch ex As Exception
            ReportError(ex)
         End Try
      End If
   End Sub


#Region "HandleXmlImportProjectDetails_Torledor"
   ''' <summary>
   ''' Fills building, assessor and insurance fields from a project-settings file. Certifier fields
   ''' that this file format does not carry are cleared rather than left as they were. Unlike the
   ''' certifier import, the InTransfer counter is not raised here, so control events may fire while
   ''' fields are set. Layout is suspended for the whole fill and resumed in Finally.
   ''' </summary>
   Private Sub HandleXmlImportProjectDetails_Torledor(ByRef pXmlImport As clsXmlImportProjectSettings)

      Dim vInvokeExtraStep2andC As Boolean = False

      ' UPRN and MPRN boxes are enabled during the fill and set back to these saved states at the
      ' end of the normal path.
      Dim vSavedUpdatedIsEnabledForUPRN As Boolean = Me.txtGeneralUPRN.Enabled
      Dim vSavedUpdatedIsEnabledForMPRN As Boolean = Me.TxtGeneralMPRN.Enabled

      ' Switches to the building tab before the fill starts.
      Me.tabctrlProjectDetails.SelectedTab = Me.tabBuildingDetails

      Me.SuspendLayout()
      Try

      Me.txtGeneralUPRN.Enabled = True
      Me.TxtGeneralMPRN.Enabled = True

      txtBuildingAddress.Text = pXmlImport.Property_Address_AddressLine1
      txtBuildingAddressCont1.Text = pXmlImport.Property_Address_AddressLine2
      txtBuildingAddressCont2.Text = pXmlImport.Property_Address_AddressLine3
      txtBuildingAddressCont3.Text = pXmlImport.Property_Address_AddressLine4
      txtBuildingCity.Text = pXmlImport.Property_Address_PostTown
      txtBuildingPostcode.Text = pXmlImport.Property_Address_PostCode
      txtBuildingLocationDescription.Text = ""

      txtGeneralUPRN.Text = pXmlImport.Property_UPRN
      TxtGeneralMPRN.Text = pXmlImport.Property_MPRN

      ' Only the AAAA004 schema carries the inspection and construction dates; for the other
      ' versions both pickers are reset to today through their Text.
      If pXmlImport.Referenced_XsdFileName <> "CommercialEPCPrireRelXML_AAAA004.xsd" Then
         Me.dtpBInspDate.Text = CStr(Date.Today)
         Me.dtpBConsDate.Text = CStr(Date.Today)
      End If


      Me.ctlCboBuildingCounty.Text = pXmlImport.Property_Address_PostCounty

      Me.txtCertifierName.Text = pXmlImport.EnergyAssessor_Name
      txtCertifierEmailAddress.Text = ""
      txtCertifierPhoneNo.Text = ""
      txtCertifierAddress.Text = ""
      txtCertifierCity.Text = ""
      txtCertifierPostcode.Text = ""
      txtCertifierCounty.Text = ""

      ' Setting this text fires the TextChanged handler, which validates against the Type Of
      ' Analysis shown at this moment.
      txtCertifierRegistrationNumber.Text = pXmlImport.EnergyAssessor_CertificateNumber
      Dim vAccredSchemeXml As String = pXmlImport.EnergyAssessor_AccreditationScheme
      Dim vAccredSchemeSBEM As String = ""
      Dim vResultOfMapping As Boolean = False
      Map_AccreditionScheme_to_SBEM_41d(vAccredSchemeXml, vAccredSchemeSBEM, vResultOfMapping)
      If vResultOfMapping Then
         ctlCboCertifierAccreditationScheme.Text = vAccredSchemeSBEM
      Else
         ctlCboCertifierAccreditationScheme.Text = vAccredSchemeXml
      End If

      cboCertifierQualifications.Text = pXmlImport.EnergyAssessor_Qualifications
      cboCertifierStatus.Text = pXmlImport.EnergyAssessor_Status


      txtCertifierTradingName.Text = pXmlImport.EnergyAssessor_SchemeName
      txtCertifierTradingAddress.Text = pXmlImport.EnergyAssessor_TradingAddress
      txtCertifierTradingNumber.Text = ""

      ' For AAAA004 files this check runs before cboTypeOfAnalysis is updated from the file, so it
      ' uses the analysis type that was already selected.
      ValidateCertifierRegistrationNumber()

      txtRelatedPartyDisclosure.Text = pXmlImport.EnergyAssessor_RelatedPartyDisclosure_FREE_TEXT
      If pXmlImport.EnergyAssessor_RelatedPartyDisclosure_COMBO = "" Then
         cboCRelPartDisc.Text = "<Choose one of the following options>"
      Else
         cboCRelPartDisc.Text = pXmlImport.EnergyAssessor_RelatedPartyDisclosure_COMBO
      End If

      ' The transaction type is not in this file, so it is always reset to the placeholder.
      cboTransactionType.Text = "<Choose one of the following options>"


      txtCertifierInsuranceCompany.Text = pXmlImport.InsuranceDetails_Insurer
      txtCertifierInsurancePolicyNumber.Text = pXmlImport.InsuranceDetails_PolicyNo
      dtpCertifierInsuranceEffectiveStartDate.Value = pXmlImport.InsuranceDetails_EffectiveDate
      dtpCertifierInsuranceExpiryDate.Value = pXmlImport.InsuranceDetails_ExpiryDate
      ' The PI limit is set through Text here, whereas the certifier import converts it and sets
      ' Value.
      nudCertifierInsurancePiLimit.Text = pXmlImport.InsuranceDetails_PI_Limit


      '--- New field
      txtJobReference.Text = pXmlImport.Property_JobReference

      ' The project name, building type, analysis settings, NOS level and dates below are only
      ' read from AAAA004 files; older versions leave those fields unchanged.
      If pXmlImport.Referenced_XsdFileName = "CommercialEPCPrireRelXML_AAAA004.xsd" Then
         '--- All new fields
         Me.txtProjectName.Text = pXmlImport.ProjectDetails_ProjectName

         Me.cboBuildingType.Text = pXmlImport.ProjectDetails_BuildingType

         Me.cboTypeOfAnalysis.Text = pXmlImport.ProjectDetails_TypeOfAnalysis
         ' Stage and weather zone are set only after HandleTypeOfAnalysisChanged has run for the
         ' new type, and are skipped when the file has no analysis type.
         If Me.cboTypeOfAnalysis.Text <> "" Then
            HandleTypeOfAnalysisChanged(False, pXmlImport.ProjectDetails_TypeOfAnalysis, vInvokeExtraStep2andC)
            Me.cboStageOfAnalysis.Text = pXmlImport.ProjectDetails_StageOfAnalysis

            Me.cboWeatherZone.Text = pXmlImport.ProjectDetails_WeatherZone
         End If
         Me.cboNOSLevel.Text = pXmlImport.ProjectDetails_NOSLevel

         ' When a date is flagged as present, CDate converts its text and throws if it cannot be
         ' parsed; otherwise today is used.
         If pXmlImport.Property_InspectionDateIncluded Then
            Me.dtpBInspDate.Value = CDate(pXmlImport.Property_InspectionDate)
         Else
            Me.dtpBInspDate.Value = Date.Today
         End If

         If pXmlImport.Property_ConstructionDateIncluded Then
            Me.dtpBConsDate.Value = CDate(pXmlImport.Property_ConstructionDate)
         Else
            Me.dtpBConsDate.Value = Date.Today
         End If


      End If

      ' The scheme is validated last because the list of allowed schemes depends on the Type Of
      ' Analysis, which may just have been set from the file.
      If vResultOfMapping Then
         ValidateCertifierAccreditationScheme(pAccreditationScheme:=vAccredSchemeSBEM, _
                                              pOutShowCertifierTab:=vInvokeExtraStep2andC, _
                                              pHasBeenMappedDuringImport:=True, _
                                              pAccreditationSchemeOLD:=vAccredSchemeXml)
      Else
         ValidateCertifierAccreditationScheme(pAccreditationScheme:=vAccredSchemeXml, _
                                              pOutShowCertifierTab:=vInvokeExtraStep2andC)
      End If
      SetControlStates()

      ' Restoring the saved states undoes the temporary enabling from the start of the fill.
      Me.txtGeneralUPRN.Enabled = vSavedUpdatedIsEnabledForUPRN
      Me.TxtGeneralMPRN.Enabled = vSavedUpdatedIsEnabledForMPRN

      Finally
         Me.ResumeLayout()
      End Try

   End Sub

#End Region

   ''' <summary>
   ''' Imports building and assessor details from a project-settings XML file after confirmation.
   ''' This is the only caller shown for HandleXmlImportProjectDetails_Torledor.
   ''' </summary>
   Private Sub btnXmlImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles btnXmlImport.Click
      Dim vMsg As String

      Dim vXMLFileName As String = ""

      vMsg = "About to import details for the property and details for the assessor, overwriting existing data. Continue?"

      If MsgBox(vMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Return

      With Me.dlgOpenFile
         .CheckFileExists = True
         .CheckPathExists = True
         .DefaultExt = ".xml"
         .DereferenceLinks = True
         .Filter = "XML files (*.xml)|*.xml"
         .FilterIndex = 1
         .Multiselect = False
         ' Unlike the certifier dialogs, this one restores the current directory when it closes
         ' and does not start in a remembered folder.
         .RestoreDirectory = True
         .ValidateNames = True

         .Title = "Selection of an XML file for Import Building Details, Certifier & Insurance Details"
      End With

      Try
      Dim vResult As System.Windows.Forms.DialogResult = Me.dlgOpenFile.ShowDialog()
      If vResult = Windows.Forms.DialogResult.OK Then
         vXMLFileName = Me.dlgOpenFile.FileName
         If IO.File.Exists(vXMLFileName) Then
            ' The file name is given to the constructor, and Load takes only the schema-name
            ' variable, which is compared afterwards.
            Dim vXmlImport As New clsXmlImportProjectSettings(vXMLFileName)
            Dim vSuccess As Boolean
            Dim vXsdFileName As String = ""
            vSuccess = vXmlImport.Load(vXsdFileName)
            If vSuccess Then
               ' Versions AAAA001 to AAAA004 share one handler, which branches on the schema name
               ' itself. Any other name means nothing is imported.
               If vXsdFileName = "CommercialEPCPrireRelXML_AAAA001.xsd" Then
                  HandleXmlImportProjectDetails_Torledor(pXmlImport:=vXmlImport)
               End If

               If vXsdFileName = "CommercialEPCPrireRelXML_AAAA002.xsd" Then
                  HandleXmlImportProjectDetails_Torledor(pXmlImport:=vXmlImport)
               End If

               If vXsdFileName = "CommercialEPCPrireRelXML_AAAA003.xsd" Then
                  HandleXmlImportProjectDetails_Torledor(pXmlImport:=vXmlImport)
               End If

               If vXsdFileName = "CommercialEPCPrireRelXML_AAAA004.xsd" Then
                  HandleXmlImportProjectDetails_Torledor(pXmlImport:=vXmlImport)
               End If

            End If
         End If
      End If
      Catch ex As Exception
         ReportError(ex)
      End Try

      ' This is refreshed whether or not an import happened, as in the certifier load handler.
      lblCertifierStatus.Visible = IsCertifierStatusAvailable(ctlCboCertifierAccreditationScheme.Text)
      cboCertifierStatus.Visible = IsCertifierStatusAvailable(ctlCboCertifierAccreditationScheme.Text)

   End Sub
#End Region


#Region "Certifier-Accreditation-Scheme handling"

#Region "ValidateCertifierRegistrationNumber"
   ''' <summary>
   ''' Clears the registration-number error and sets it again only when a number is expected and
   ''' invalid for the current Type Of Analysis. It is called on every text change, after imports,
   ''' and after the Type Of Analysis has been set.
   ''' </summary>
   Private Sub ValidateCertifierRegistrationNumber()
      '--- It is not possible to validate the Common.Certifier's Registration Number,
      '--- because it is not standardized
      '--- The value of errorProviderCertifierRegistrationNumber potentially
      '    overwrites other types of error messages.
      '--- It also clears other error messages, and thereby it is
      '    necessary to re-run each time any of the involved other component value checks occurs
      With Me.errorProviderCertifierRegistrationNumber
         ' The error is cleared first, so a number that has become valid, or an analysis type that
         ' needs no number, leaves no stale message.
         .SetError(txtCertifierRegistrationNumber, "")
         .SetIconAlignment(txtCertifierRegistrationNumber, ErrorIconAlignment.MiddleRight)
         .SetIconPadding(txtCertifierRegistrationNumber, 24)
         .BlinkStyle = ErrorBlinkStyle.NeverBlink
      End With

      Dim vCertifierRegistrationNumber As String = ""
      vCertifierRegistrationNumber = txtCertifierRegistrationNumber.Text

      ' The Type Of Analysis combo supplies the value passed to both the availability check and
      ' the format check.
      Dim vStageOfAnalysisStr As String = Me.cboTypeOfAnalysis.Text

      If IsCertifierRegistrationNumberAvailable(vStageOfAnalysisStr) Then
         If Not IsValid_C_REG_NUMBER(vCertifierRegistrationNumber, vStageOfAnalysisStr) Then
            Dim vErrorMessageNow As String

            '--- This line of text is copied twice, in a cut-and-paste style
            Dim vTypeOfAnalysisStr As String = Me.cboTypeOfAnalysis.Text

            ' The display name of the number depends on the analysis type, so the same message
            ' fits whichever kind of number is expected.
            Dim vCertifierRegistrationNumberName As String = _
            C_REG_Number_Name(vTypeOfAnalysisStr)

            vErrorMessageNow = _
            "You have not defined a valid " & vCertifierRegistrationNumberName & "." & vbCrLf & _
            "You will not be able to run a SBEM calculation, unless the " & vCertifierRegistrationNumberName & " is corrected." & vbCrLf & _
            TEXT_C_REG_NUMBER_FORMAT(vStageOfAnalysisStr)
            ' A non-empty error string shows the provider's icon beside the text box, with the
            ' message as its tooltip.
            Me.errorProviderCertifierRegistrationNumber.SetError(txtCertifierRegistrationNumber, vErrorMessageNow)
         End If
      End If

   End Sub
#End Region

#Region "ValidateCertifierAccreditationScheme"
   ''' <summary>
   ''' Checks a scheme name against the schemes allowed for the current Type Of Analysis and writes
   ''' the accepted or fallback name into the combo. It also sets error texts on the combo and, on
   ''' rejection, on the Type Of Analysis combo. The ByRef flag comes back True when either the
   ''' rename notice or the rejection notice was produced. Every call resets it first, so callers
   ''' always receive a fresh result.
   ''' </summary>
   Private Sub ValidateCertifierAccreditationScheme(ByVal pAccreditationScheme As String, ByRef pOutShowCertifierTab As Boolean, _
         Optional ByVal pHasBeenMappedDuringImport As Boolean = False, _
         Optional ByVal pAccreditationSchemeOLD As String = "")
      '=========================================
      '--- Calls
      '---     IsCertifierStatusAvailable
      '---
      '--- Is called from XML-Import
      '--- Is called from SelectedIndexChanged-event
      '=========================================

      '--- Use InTransfer-counter to to suppress execution of events from
      '    any Select Case and Text Property Setting code,
      '    that could lead to never ending recursive calls
      InTransfer.Up()

      pOutShowCertifierTab = False

      ' The caller's value is used for checking, while the unchanged parameter is quoted in the
      ' messages.
      Dim vAccreditationScheme As String = pAccreditationScheme

      Dim vCorrectCertifierAccreditationScheme As String = ""
      Dim vList As ArrayList
      Dim vOK As Boolean

      Dim vStageOfAnalysisString As String = Me.cboTypeOfAnalysis.Text
      ' The allowed list is chosen by the Type Of Analysis text, so changing the analysis type can
      ' invalidate a scheme that was accepted before.
      vList = GetAccreditationSchemeNameList(vStageOfAnalysisString)

      vOK = False

      '--- Remove existing error-labels
      With Me.errorProviderCertifierAccreditationScheme
         .BlinkStyle = ErrorBlinkStyle.NeverBlink

         .SetError(Me.ctlCboCertifierAccreditationScheme, "")   '--- Clear error message
         .SetError(Me.cboTypeOfAnalysis, "")   '--- Clear error message
         .SetIconAlignment(Me.ctlCboCertifierAccreditationScheme, ErrorIconAlignment.MiddleRight)
         .SetIconAlignment(Me.cboTypeOfAnalysis, ErrorIconAlignment.MiddleRight)
         .SetIconPadding(Me.ctlCboCertifierAccreditationScheme, 6)
         .SetIconPadding(Me.cboTypeOfAnalysis, 6)
      End With

      '--- vErrorSB will hold error text
      Dim vErrorSB As StringBuilder = New StringBuilder

      '--- Part 1  - If the Scheme has been mapped from the XML file
      If pHasBeenMappedDuringImport Then
         pOutShowCertifierTab = True   '--- Ensure that Certifier-Tab is being shown
         vErrorSB.Append("The previously selected ")
         vErrorSB.Append("Accreditation Scheme")
         vErrorSB.Append(vbCrLf.ToString)
         vErrorSB.Append("""" & pAccreditationSchemeOLD & """")
         vErrorSB.Append(vbCrLf.ToString)
         vErrorSB.Append("has been renamed to ")
         vErrorSB.Append(vbCrLf.ToString)
         vErrorSB.Append(""""): vErrorSB.Append(pAccreditationScheme): vErrorSB.Append(""".")
      End If

      ' Returns whether the name is in the list and, through the third argument, the name to use:
      ' the matching entry when accepted, otherwise the "Not accredited" fallback given last.
      vOK = PredefinedItemsCheckString(vList, vAccreditationScheme, vCorrectCertifierAccreditationScheme, "Not accredited")

      '--- Part 2 - If the scheme is not acceptable for the typeOfAnalysis selected.
      If Not vOK Then

         pOutShowCertifierTab = True

         '--- Add necessary enters to finsh the previous line
         If vErrorSB.ToString.Length > 0 Then
            vErrorSB.Append(vbCrLf.ToString)
            vErrorSB.Append(vbCrLf.ToString)
         End If

         If pHasBeenMappedDuringImport = False Then
            vErrorSB.Append("The previously selected ")
            vErrorSB.Append("Accreditation Scheme")
         Else
            vErrorSB.Append("The Accreditation Scheme")
         End If
         vErrorSB.Append(vbCrLf.ToString)
         vErrorSB.Append(""""): vErrorSB.Append(pAccreditationScheme): vErrorSB.Append("""")
         vErrorSB.Append(vbCrLf.ToString)
         vErrorSB.Append("is not supported for the selected Type Of Analysis")
         vErrorSB.Append(vbCrLf.ToString)
         vErrorSB.Append(""""): vErrorSB.Append(vStageOfAnalysisString): vErrorSB.Append(""" and was changed to """)
         vErrorSB.Append(vCorrectCertifierAccreditationScheme): vErrorSB.Append(""".")
         vErrorSB.Append(vbCrLf.ToString)
         vErrorSB.Append("Only the following Accreditation Schemes are allowed:")
         vErrorSB.Append(vbCrLf.ToString)
         ' The message ends with every allowed scheme, so the user can see the valid choices in
         ' the tooltip.
         vErrorSB.Append(PredefinedItemsToString(vList))

         ' Writing Text here would fire SelectedIndexChanged, but the raised counter makes that
         ' handler skip, so this method does not call itself.
         ctlCboCertifierAccreditationScheme.Text = "Not accredited"
      Else
         '--- This means that the value of pAccreditationScheme is allowed
         ctlCboCertifierAccreditationScheme.Text = vCorrectCertifierAccreditationScheme
      End If

      With Me.errorProviderCertifierAccreditationScheme
         ' When the scheme is accepted and no rename occurred, the builder is empty and this
         ' clears the error.
         .SetError(Me.ctlCboCertifierAccreditationScheme, vErrorSB.ToString)
         If Not vOK Then
            .SetError(Me.cboTypeOfAnalysis, vErrorSB.ToString)
            '--- also display problem in "cboTypeOfAnalysis"
         Else
            .SetError(Me.cboTypeOfAnalysis, "")   '--- Clear error message
         End If
      End With

      ' Status visibility is based on the scheme text as it stands after any replacement above.
      Me.lblCertifierStatus.Visible = IsCertifierStatusAvailable(Me.ctlCboCertifierAccreditationScheme.Text)
      Me.cboCertifierStatus.Visible = IsCertifierStatusAvailable(Me.ctlCboCertifierAccreditationScheme.Text)

      InTransfer.Down()
   End Sub

#End Region

#Region "EventHandlers"

   ''' <summary>
   ''' Revalidates only when the user changes the selection. The check on InTransfer.IsZero skips
   ''' changes made by imports or by the validation itself. The tab flag is not used here, because
   ''' the user is already on the combo.
   ''' </summary>
   Private Sub ctlCboCertifierAccreditationScheme_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlCboCertifierAccreditationScheme.SelectedIndexChanged
      If InTransfer.IsZero Then

         Dim vShowCertifierAccreditationTab As Boolean = False
         ValidateCertifierAccreditationScheme(pAccreditationScheme:=Me.ctlCboCertifierAccreditationScheme.Text, _
                                                        pOutShowCertifierTab:=vShowCertifierAccreditationTab)


      End If
   End Sub

   ''' <summary>
   ''' This handler does not check InTransfer, so it also runs for every text set during an import.
   ''' </summary>
   Private Sub txtCertifierRegistrationNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCertifierRegistrationNumber.TextChanged
      ValidateCertifierRegistrationNumber()
   End Sub

#End Region

#End Region
End Class
