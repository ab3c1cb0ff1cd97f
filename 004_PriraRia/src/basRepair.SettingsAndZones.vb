' Repair steps for a loaded project, each checking one kind of outdated or inconsistent data in
' the global project settings, the zone layers or the saved tree view. Each step fixes what it can
' and appends an explanation for the user to a shared StringBuilder, after opening a section with
' MakeNewSection. Every step clears pOutCorrectionsDoneThisStep, sets it when it changed or
' reported something, and ORs it into the cumulative ByRef flags, so a True left by an earlier
' step survives. Settings repairs blank a global so the user must choose again. Zone repairs
' rename in place and ask the caller to rebuild the project tree.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Module basRepair


#Region "Repair content"


#Region "Repair content - Combos"

   ''' <summary>
   ''' Tells the user to choose the certifier related party disclosure from a predefined list. It
   ''' changes no data itself, but it still sets the step flag, and that flag feeds both cumulative
   ''' flags below.
   ''' </summary>
   Private Sub RepairFile_RelatedPartyDisclosure_COMBO(ByRef pStringBuilder As System.Text.StringBuilder, _
                                                       ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                       ByRef pOutCorrectionsDone As Boolean, _
                                                       ByRef pOutCorrectionsDoneThisStep As Boolean)


      ' Reset first so that a True left over from an earlier call cannot leak into this step's
      ' result.
      pOutCorrectionsDoneThisStep = False

      ' Runs only for files whose version on load was below 34, and only when the type of analysis
      ' offers a related party disclosure at all. For example, a file loaded at version 33 with
      ' such a type gets the message, and one loaded at version 34 does not. AndAlso skips the
      ' availability check once the version test fails.
      If ((g_VersionNumber_Original_On_Load < 34) AndAlso (IsRelatedPartyDisclosureAvailable(g_sTypeOfAnalysis))) Then

         MakeNewSection(pStringBuilder, True)

         ' The entries are written as fixed text, one per line, so they must be edited here if the
         ' selectable choices change.
         pStringBuilder.Append("The Certifier Related Party Disclosure has to be selected from the following predefined list.")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Not related to the owner")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Relative of the owner")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Relative of the professional dealing with the property transaction")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Indirect relation to the owner (e.g. relative employed/contracted by owner)")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Occupier of the property")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Owner or Director of the organisation dealing with the property transaction")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Employed by the organisation dealing with the property transaction")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Financial interest in the property")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Employed by the owner")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Contracted by the owner to provide other Energy Assessment services")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Contracted by the owner to provide other (non Energy Assessment) services")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Previous relation to the owner (e.g. employee/contractor)")
         pStringBuilder.Append(vbCrLf.ToString)

         ' The blank line separates the choices from the instruction that follows.
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("Please select the most appropriate match.")
         pStringBuilder.Append(vbCrLf.ToString)

         ' The former free-text disclosure is echoed only when it is non-empty, so the user can
         ' match it to an entry in the list above. Nothing copies it into the new selection.
         If (g_sCertifierRelatedPartyDisclosure_OLD_FreeText <> "") Then
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append("You have previously entered the following related party disclosure as free text:")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(g_sCertifierRelatedPartyDisclosure_OLD_FreeText)
            pStringBuilder.Append(vbCrLf.ToString)
         End If

         ' Set whenever the message was written, even though no value was changed here.
         pOutCorrectionsDoneThisStep = True

      End If
      ' The OR keeps any True from earlier steps. For example, True Or False stays True, so a step
      ' that finds nothing leaves both cumulative flags as they were.
      pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
      pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

   End Sub
#End Region ' "Repair content - Combos"


#Region "Repair content - Project Settings"

   ''' <summary>
   ''' Clears the two stage values no longer accepted for the Irish building energy rating type, and
   ''' tells the user which stages to choose instead.
   ''' </summary>
   Private Sub RepairFile_StageOfAnalysis_Ireland_BER(ByRef pStringBuilder As System.Text.StringBuilder, _
                                                      ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                      ByRef pOutCorrectionsDone As Boolean, _
                                                      ByRef pOutCorrectionsDoneThisStep As Boolean)


      pOutCorrectionsDoneThisStep = False

      ' Only the exact type string and the two exact stage strings trigger the repair. Any other
      ' stage, or any other type of analysis, leaves the project untouched.
      If ((g_sTypeOfAnalysis = "Republic of Ireland: Building Energy Rating") AndAlso _
          ((g_sStageOfAnalysis = "Final Building Energy Rating") Or _
          (g_sStageOfAnalysis = "Provisional Building Energy Rating"))) Then

         MakeNewSection(pStringBuilder, True)

         ' The old stage is appended before the assignment below clears it, so the message can
         ' still name the value being removed.
         pStringBuilder.Append("The stage of analysis '")
         pStringBuilder.Append(g_sStageOfAnalysis)
         pStringBuilder.Append("' is no longer supported and has been set to blank.")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("Please select either '")
         pStringBuilder.Append("Existing Building - Final")
         pStringBuilder.Append("', '")
         pStringBuilder.Append("New Building - Final")
         pStringBuilder.Append("', '")
         pStringBuilder.Append("' or '")
         pStringBuilder.Append("New Building - Provisional")
         pStringBuilder.Append("' for the stage of analysis in the project settings dialogue.")
         pStringBuilder.Append(vbCrLf.ToString)

         ' Blank is written rather than a replacement stage, so the user must pick one in the
         ' project settings dialogue.
         g_sStageOfAnalysis = ""

         pOutCorrectionsDoneThisStep = True

      End If

      ' Stage repairs count as calculation-relevant, like every other step in this module.
      pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
      pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

   End Sub

   'EPBD Asset Rating not supported
   Private Sub RepairFile_EPBD_ASSETT_RATING(ByRef pStringBuilder As System.Text.StringBuilder, _
                                             ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                             ByRef pOutCorrectionsDone As Boolean, _
                                             ByRef pOutCorrectionsDoneThisStep As Boolean)
      pOutCorrectionsDoneThisStep = False

      ' Only the exact type "EPBD Asset Rating" is affected. It is cleared before the message is
      ' written, which is harmless because the message spells the old name out literally rather
      ' than reading the global.
      If ((g_sTypeOfAnalysis = "EPBD Asset Rating")) Then
         g_sTypeOfAnalysis = ""
         MakeNewSection(pStringBuilder, True)

         pStringBuilder.Append("The type of analysis '")
         pStringBuilder.Append("EPBD Asset Rating")
         pStringBuilder.Append("' is no longer supported and has been set to blank.")
         pStringBuilder.Append(vbCrLf.ToString)
         ' The replacement types are written as fixed text here instead of being taken from
         ' PopulateTypeOfAnalysisArrayList.
         pStringBuilder.Append("Please select either '")
         pStringBuilder.Append("EPC England")
         pStringBuilder.Append("', '")
         pStringBuilder.Append("EPC Northern Ireland")
         pStringBuilder.Append("', '")
         pStringBuilder.Append("EPC Scotland")
         pStringBuilder.Append("' or '")
         pStringBuilder.Append("EPC Wales")
         pStringBuilder.Append("' for the type of analysis in the project settings dialogue.")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)

         pOutCorrectionsDoneThisStep = True

      End If

      pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
      pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

   End Sub

   ''' <summary>
   ''' Builds, but does not apply, the text shown when an Irish type of analysis is found. For any
   ''' other type it returns an empty string, because the StringBuilder is only filled inside the
   ''' check.
   ''' </summary>
   Public Function GetMessage_SBEM_v40c_No_Ireland(ByVal pTypeOfAnalysis As String) As String

      ' The list of valid types is fetched before the check, so it is built even when the result
      ' stays empty.
      Dim arrayListTypeOfAnalysis As ArrayList = PopulateTypeOfAnalysisArrayList()

      Dim sb As New System.Text.StringBuilder

      If (IsCalculationForIreland(pTypeOfAnalysis)) Then

         ' The placeholders take the running assembly's major.minor version and
         ' SBEM_VERSION_INCORPORATED, so the wording follows the build that shows it.
         sb.Append(String.Format("Calculations for the Republic of Ireland are not permitted in Carbon Checker version {0} incorporating {1}.", _
                                 GlobalAssemblyInfo.Version_Major_Minor, SBEM_VERSION_INCORPORATED))
         sb.Append(vbCrLf.ToString)
         sb.Append(vbCrLf.ToString)
         sb.Append("Please use Carbon Checker version 1.5.1 incorporating SBEM v3.5b for calculations for Republic Of Ireland.")
         sb.Append(vbCrLf.ToString)
         sb.Append(vbCrLf.ToString)
         sb.Append("The affected types of analysis are:")
         sb.Append(vbCrLf.ToString)
         sb.Append(vbCrLf.ToString)
         sb.Append(String.Format("- {0}", "Republic of Ireland: Building Regulations Part L"))
         sb.Append(vbCrLf.ToString)
         sb.Append(String.Format("- {0}", "Republic of Ireland: Building Energy Rating"))
         sb.Append(vbCrLf.ToString)
         sb.Append(vbCrLf.ToString)
         ' The text announces the reset, but this function does not perform it.
         ' RepairFile_SBEM_v40c_No_Ireland clears g_sTypeOfAnalysis after appending this message.
         sb.Append("The type of analysis was reset to blank.")
         sb.Append(vbCrLf.ToString)
         sb.Append(vbCrLf.ToString)
         sb.Append("If you want to continue, please select another type of analysis from the following list in the project settings dialogue:")
         sb.Append(vbCrLf.ToString)
         sb.Append(vbCrLf.ToString)
         ' Every entry of the populated list is printed in list order, one "- " line each. An
         ' empty list leaves the message ending at the instruction line.
         For lIndex As Integer = 0 To arrayListTypeOfAnalysis.Count - 1
            sb.Append(String.Format("- {0}", arrayListTypeOfAnalysis(lIndex)))
            sb.Append(vbCrLf.ToString)
         Next

      End If

      GetMessage_SBEM_v40c_No_Ireland = sb.ToString

   End Function

   ''' <summary>
   ''' Removes an Irish type of analysis from the project, reusing GetMessage_SBEM_v40c_No_Ireland
   ''' for the explanation.
   ''' </summary>
   Private Sub RepairFile_SBEM_v40c_No_Ireland(ByRef pStringBuilder As System.Text.StringBuilder, _
                                               ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                               ByRef pOutCorrectionsDone As Boolean, _
                                               ByRef pOutCorrectionsDoneThisStep As Boolean)

      pOutCorrectionsDoneThisStep = False

      If (IsCalculationForIreland(g_sTypeOfAnalysis)) Then

         MakeNewSection(pStringBuilder, True)

         ' The message must be built before the reset on the next line.
         ' GetMessage_SBEM_v40c_No_Ireland checks the type it is given, and a blanked type would
         ' make it return an empty string under a section that has already been opened.
         pStringBuilder.Append(GetMessage_SBEM_v40c_No_Ireland(g_sTypeOfAnalysis))
         g_sTypeOfAnalysis = ""

         pOutCorrectionsDoneThisStep = True

      End If

      pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
      pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

   End Sub

   ''' <summary>
   ''' Handles the two Northern Ireland types in separate, near-identical blocks. Each block clears
   ''' the type, raises the step flag and appends its own section listing the currently valid types.
   ''' </summary>
   Private Sub RepairFile_No_Northern_Ireland(ByRef pStringBuilder As System.Text.StringBuilder, _
                                               ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                               ByRef pOutCorrectionsDone As Boolean, _
                                               ByRef pOutCorrectionsDoneThisStep As Boolean)

      ' Fetched once up front and shared by both blocks, even when neither block applies.
      Dim lArrayListTypeOfAnalysis As ArrayList = PopulateTypeOfAnalysisArrayList()

      pOutCorrectionsDoneThisStep = False

      If g_sTypeOfAnalysis = "Northern Ireland Building Regulations Part F 2012" Then
         g_sTypeOfAnalysis = ""
         pOutCorrectionsDoneThisStep = True
         ' The type is cleared before the section is written. This does not affect the text, which
         ' names the type literally.
         MakeNewSection(pStringBuilder, True)

         pStringBuilder.Append(String.Format("Calculations for {0} are currently not permitted in Carbon Checker version {1} incorporating {2}.", _
                              "Northern Ireland Building Regulations Part F 2012", GlobalAssemblyInfo.Version_Major_Minor, SBEM_VERSION_INCORPORATED))
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("Please use Carbon Checker version 1.7.3 incorporating SBEM v4.1e ")
         ' String.Format is used only to insert the literal type name into the sentence.
         pStringBuilder.Append(String.Format("for calculations for {0}.", "Northern Ireland Building Regulations Part F 2012"))
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("The type of analysis has been reset.")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("If you wish to continue, please select another type of analysis from the following list in the project settings dialogue:")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         For lIndex As Integer = 0 To lArrayListTypeOfAnalysis.Count - 1
            pStringBuilder.Append(String.Format("- {0}", lArrayListTypeOfAnalysis(lIndex)))
            pStringBuilder.Append(vbCrLf.ToString)
         Next
      End If

      ' Checked independently of the block above, but once that block has blanked the type this
      ' test cannot match. As a result, at most one of the two sections is written per call.
      If g_sTypeOfAnalysis = "EPC Northern Ireland" Then
         g_sTypeOfAnalysis = ""
         pOutCorrectionsDoneThisStep = True
         MakeNewSection(pStringBuilder, True)

         pStringBuilder.Append(String.Format("Calculations for {0} are currently not permitted in Carbon Checker version {1} incorporating {2}.", _
                              "EPC Northern Ireland", GlobalAssemblyInfo.Version_Major_Minor, SBEM_VERSION_INCORPORATED))
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("Please use Carbon Checker version 1.7.3 incorporating SBEM v4.1e ")
         pStringBuilder.Append(String.Format("for calculations for {0}.", "EPC Northern Ireland"))
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("The type of analysis has been reset.")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("If you wish to continue, please select another type of analysis from the following list in the project settings dialogue:")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         For lIndex As Integer = 0 To lArrayListTypeOfAnalysis.Count - 1
            pStringBuilder.Append(String.Format("- {0}", lArrayListTypeOfAnalysis(lIndex)))
            pStringBuilder.Append(vbCrLf.ToString)
         Next
      End If

      pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
      pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

   End Sub


   'SBEM v5.2d and above: New Type of Analysis "Wales Building Regulations Part L 2014" added, Type of Analysis "England and Wales Building Regulations Part L 2010" has been removed from SBEM.
   Private Sub RepairFile_SBEM_v52d_TypeOfAnalysis_Wales_BuildingRegulations(ByRef pStringBuilder As System.Text.StringBuilder, _
                                               ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                               ByRef pOutCorrectionsDone As Boolean, _
                                               ByRef pOutCorrectionsDoneThisStep As Boolean)

      Dim lArrayListTypeOfAnalysis As ArrayList = PopulateTypeOfAnalysisArrayList()

      pOutCorrectionsDoneThisStep = False


      ' Only the retired combined England and Wales Part L 2010 type is cleared. The message then
      ' names two replacement types as fixed text instead of printing the full populated list.
      If (g_sTypeOfAnalysis = "England and Wales Building Regulations Part L 2010") Then

         g_sTypeOfAnalysis = ""
         pOutCorrectionsDoneThisStep = True

         ' The section is opened only after the type and flag are updated; nothing is written when
         ' the type differs.
         MakeNewSection(pStringBuilder, True)

         pStringBuilder.Append(String.Format("The type of analysis was set to the no longer supported type of analysis ""{0}"".", _
                                            "England and Wales Building Regulations Part L 2010"))
         pStringBuilder.Append(vbCrLf.ToString)

         pStringBuilder.Append("The type of analysis has been set to blank.")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("For a successfull calculation you have to select a suitable type of analysis in the project settings dialog from the following list:")
         pStringBuilder.Append(vbCrLf.ToString)

         pStringBuilder.Append("- England Building Regulations Part L 2013")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("- Wales Building Regulations Part L 2014")
         pStringBuilder.Append(vbCrLf.ToString)

      End If

      pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
      pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

   End Sub

   'SBEM v5.2a and above: New Type of Analysis "Scottish Building Regulations 2010" and "EPC Scotland" has been removed from SBEM.
   Private Sub RepairFile_SBEM_v52a_TypeOfAnalysis_No_Scotland(ByRef pStringBuilder As System.Text.StringBuilder, _
                                               ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                               ByRef pOutCorrectionsDone As Boolean, _
                                               ByRef pOutCorrectionsDoneThisStep As Boolean)

      Dim lArrayListTypeOfAnalysis As ArrayList = PopulateTypeOfAnalysisArrayList()

      pOutCorrectionsDoneThisStep = False


      ' Follows the same pattern as the Northern Ireland step: two independent exact-string
      ' checks, where clearing the type in the first block makes the second unreachable within
      ' that call.
      If (g_sTypeOfAnalysis = "Scottish Building Regulations 2010") Then

         g_sTypeOfAnalysis = ""
         pOutCorrectionsDoneThisStep = True

         MakeNewSection(pStringBuilder, True)

         ' This message fills the version placeholder from Version_Major_Minor_Revision, whereas
         ' the Irish and Northern Irish messages use Version_Major_Minor.
         pStringBuilder.Append(String.Format("Calculations for {0} are currently not permitted in Carbon Checker version {1} incorporating {2}.", _
                              "Scottish Building Regulations 2010", GlobalAssemblyInfo.Version_Major_Minor_Revision, SBEM_VERSION_INCORPORATED))
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("Please use Carbon Checker version 1.7.3 incorporating SBEM v4.1e ")
         pStringBuilder.Append(String.Format("for calculations for {0}.", "Scottish Building Regulations 2010"))
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("The type of analysis has been reset.")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("If you wish to continue, please select another type of analysis from the following list in the project settings dialogue:")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)

         For lIndex As Integer = 0 To lArrayListTypeOfAnalysis.Count - 1
            pStringBuilder.Append(String.Format("- {0}", lArrayListTypeOfAnalysis(lIndex)))
            pStringBuilder.Append(vbCrLf.ToString)
         Next

      End If

      ' Reached with a match only when the type was not the Scottish building regulations type,
      ' since that block blanks the global first.
      If (g_sTypeOfAnalysis = "EPC Scotland") Then

         g_sTypeOfAnalysis = ""
         pOutCorrectionsDoneThisStep = True

         MakeNewSection(pStringBuilder, True)


         pStringBuilder.Append(String.Format("Calculations for {0} are currently not permitted in Carbon Checker version {1} incorporating {2}.", _
                              "EPC Scotland", GlobalAssemblyInfo.Version_Major_Minor_Revision, SBEM_VERSION_INCORPORATED))
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("Please use Carbon Checker version 1.7.3 incorporating SBEM v4.1e ")
         pStringBuilder.Append(String.Format("for {0} calculations.", "EPC Scotland"))
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("The type of analysis has been reset.")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("If you wish to continue, please select another type of analysis from the following list in the project settings dialogue:")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)

         For lIndex As Integer = 0 To lArrayListTypeOfAnalysis.Count - 1
            pStringBuilder.Append(String.Format("- {0}", lArrayListTypeOfAnalysis(lIndex)))
            pStringBuilder.Append(vbCrLf.ToString)
         Next

      End If

      pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
      pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

   End Sub

   ''' <summary>
   ''' Clears a building type that is not among the currently defined types and lists the valid
   ''' ones. A null or empty type is treated as not yet chosen and is never reported.
   ''' </summary>
   Private Sub RepairFile_Project_Settings_Invalid_BuildingType(ByRef pStringBuilder As System.Text.StringBuilder, _
                                                                ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                                ByRef pOutCorrectionsDone As Boolean, _
                                                                ByRef pOutCorrectionsDoneThisStep As Boolean)


      Dim arrayListBuildingTypes As ArrayList = PopulateBuildingTypeArrayList
      Dim lstrBuildingTypeOldInvalid As String

      ' The old value is kept so the message can still quote it after the global is cleared.
      lstrBuildingTypeOldInvalid = g_sBuildingType
      pOutCorrectionsDoneThisStep = False
      If Not String.IsNullOrEmpty(g_sBuildingType) Then
         ' ArrayList.Contains compares strings with Equals, so only an exact, case-sensitive match
         ' keeps the value. For example, a type that differs only by a trailing space is cleared.
         If Not arrayListBuildingTypes.Contains(g_sBuildingType) Then
            g_sBuildingType = ""
            pOutCorrectionsDoneThisStep = True
            ' One section is written per call, listing every defined building type in the order
            ' PopulateBuildingTypeArrayList returns them.
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append(String.Format("The building type ""{0}"" set in the project settings is no longer defined or an error occured during mapping from an old to the current SBEM version:", lstrBuildingTypeOldInvalid))
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append("The building type in the project settings has been reset to blank.")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append("For a successfull calculation you have to select a suitable building type in the project settings dialog from the following list:")
            pStringBuilder.Append(vbCrLf.ToString)
            pStringBuilder.Append(vbCrLf.ToString)
            For lIndex As Integer = 0 To arrayListBuildingTypes.Count - 1
               pStringBuilder.Append(String.Format("- {0}", arrayListBuildingTypes(lIndex)))
               pStringBuilder.Append(vbCrLf.ToString)
            Next
         End If
      End If

      pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
      pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

   End Sub


#End Region


#Region "Repair content - Intermediate files"

#Region "Repair content - Zones"

   ''' <summary>
   ''' Repair
   ''' </summary>
   Private Sub RepairFile_Duplicate_Names_Zones(ByRef pLayers As Collection, _
                                                ByRef pStringBuilder As System.Text.StringBuilder, _
                                                ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                ByRef pOutCorrectionsDone As Boolean, _
                                                ByRef pOutCorrectionsDoneThisStep As Boolean, _
                                                ByRef pOutClearAdjacenciesRebuildProjectTree As Boolean)


      Dim lLayer As clsLayer
      Dim lZone As clsZone
      Dim lHashtableZoneRepairInfo As Hashtable 'Key = Zone Name, Item = clsZoneRepairInfo
      Dim lZoneRepairInfo As clsZoneRepairInfo
      Dim lZoneRepairInfoLayerZone As clsZoneRepairInfoLayerZone
      Dim lArrayListZoneRepairInfo As ArrayList
      Dim lArrayListZoneRepairInfoWithDuplicates As ArrayList
      Dim lArrayListNamesOfDuplicateZones As ArrayList
      Dim lLayerIndex As Integer
      Dim lZoneIndex As Integer
      Dim lIndex1 As Integer
      Dim lIndex2 As Integer

      ' Finds zone names used more than once across all layers and renames every occurrence
      ' through GetNewZoneNameRepair, including the first occurrence.
      pOutCorrectionsDoneThisStep = False

      ' The hashtable groups zones by exact name for lookup, while the ArrayList keeps the groups
      ' in first-seen order, so the report and the renaming follow layer and zone order.
      lHashtableZoneRepairInfo = New Hashtable
      lArrayListZoneRepairInfo = New ArrayList
      lArrayListZoneRepairInfoWithDuplicates = New ArrayList
      lArrayListNamesOfDuplicateZones = New ArrayList

      ' pLayers is a VB Collection, so it is indexed from 1 to Count, while each layer's Zones
      ' list is indexed from 0.
      For lLayerIndex = 1 To pLayers.Count
         lLayer = pLayers.Item(lLayerIndex)

         For lZoneIndex = 0 To lLayer.Zones.Count - 1
            lZone = CType(lLayer.Zones(lZoneIndex), clsZone)

            ' The first sighting of a name creates its group, and later sightings, on the same
            ' layer or another, are added to that group. For example, "Office" once on layer 1 and
            ' twice on layer 2 gives one group with three entries.
            If Not (lHashtableZoneRepairInfo.ContainsKey(lZone.Name)) Then
               lZoneRepairInfo = New clsZoneRepairInfo(lZone.Name)
               lHashtableZoneRepairInfo.Add(lZone.Name, lZoneRepairInfo)
               lArrayListZoneRepairInfo.Add(lZoneRepairInfo)
            Else
               lZoneRepairInfo = CType(lHashtableZoneRepairInfo.Item(lZone.Name), clsZoneRepairInfo)
            End If

            lZoneRepairInfo.ZoneLayerInfoAdd(lLayer, lZone)
         Next

      Next

      ' The hashtable is needed only while grouping. From here on, the ordered ArrayList carries
      ' the groups.
      lHashtableZoneRepairInfo.Clear()
      lHashtableZoneRepairInfo = Nothing

      For lIndex1 = 0 To lArrayListZoneRepairInfo.Count - 1
         lZoneRepairInfo = CType(lArrayListZoneRepairInfo.Item(lIndex1), clsZoneRepairInfo)

         ' Only groups with more than one entry are duplicates, so a name used once is never
         ' touched.
         If (lZoneRepairInfo.ZoneLayerInfoCount > 1) Then
            lArrayListZoneRepairInfoWithDuplicates.Add(lZoneRepairInfo)
         End If
      Next

      lArrayListZoneRepairInfo.Clear()
      lArrayListZoneRepairInfo = Nothing

      ' No section is opened when no duplicates exist, so a clean file adds nothing to the report.
      If (lArrayListZoneRepairInfoWithDuplicates.Count > 0) Then

         MakeNewSection(pStringBuilder, True)

         pStringBuilder.Append("Duplicate zone names detected in project file:")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)

         ' Each duplicate group is processed in first-seen order, and all of its zones are renamed
         ' before the next group.
         For lIndex1 = 0 To lArrayListZoneRepairInfoWithDuplicates.Count - 1
            lZoneRepairInfo = CType(lArrayListZoneRepairInfoWithDuplicates.Item(lIndex1), clsZoneRepairInfo)

            lArrayListNamesOfDuplicateZones.Add(lZoneRepairInfo.ZoneName)

            ' lIndex2 restarts at 0 for each group. In the "Office" example, the three zones are
            ' renamed with GetNewZoneNameRepair("Office", 0), then 1, then 2, all based on the
            ' grouped name.
            For lIndex2 = 0 To lZoneRepairInfo.ZoneLayerInfoCount - 1
               lZoneRepairInfoLayerZone = lZoneRepairInfo(lIndex2)

               pStringBuilder.Append("Layer ")
               pStringBuilder.Append(lZoneRepairInfoLayerZone.Layer.LayerNumber)
               pStringBuilder.Append(" - Zone """)
               ' The current name is appended before the rename, so each report line shows both
               ' the old and the new name.
               pStringBuilder.Append(lZoneRepairInfoLayerZone.Zone.Name)
               pStringBuilder.Append("""")

               ' The new name is written through the group entry's Zone, then read back for the
               ' report line.
               lZoneRepairInfoLayerZone.Zone.Name = GetNewZoneNameRepair(lZoneRepairInfo.ZoneName, lIndex2)

               pStringBuilder.Append(" renamed to """)
               pStringBuilder.Append(lZoneRepairInfoLayerZone.Zone.Name)
               pStringBuilder.Append("""")
               pStringBuilder.Append(vbCrLf.ToString)
            Next
         Next

         pOutCorrectionsDoneThisStep = True

      End If

      pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
      pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

      ' A duplicate repair additionally asks the caller to clear adjacencies and rebuild the
      ' project tree.
      pOutClearAdjacenciesRebuildProjectTree = pOutClearAdjacenciesRebuildProjectTree Or pOutCorrectionsDoneThisStep

   End Sub

   ''' <summary>
   ''' Repairs zone names that GetTextRepaired reports as corrupted, gives them new names through
   ''' GetNewZoneNameInvalidCharacters, passes the change to RenameObjectReferences and reports
   ''' everything under one caption.
   ''' </summary>
   Private Sub RepairFile_Invalid_Characters_Zones(ByRef pLayers As Collection, _
                                                   ByRef pStringBuilder As System.Text.StringBuilder, _
                                                   ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                   ByRef pOutCorrectionsDone As Boolean, _
                                                   ByRef pOutCorrectionsDoneThisStep As Boolean, _
                                                   ByRef pOutRebuildProjectTree As Boolean)


      Dim lLayer As clsLayer
      Dim lZone As clsZone
      Dim lLayerIndex As Integer
      Dim lZoneIndex As Integer
      Dim lIndex As Integer
      Dim lIsZoneNameCorrupted As Boolean
      Dim lZoneNameOld As String
      Dim lZoneNameNew As String
      Dim lZoneNameInvalidCaption As String = "Zones with invalid characters detected in project file:"
      Dim lObjectNamePrefix As String = OBJECT_NAME_PREFIX_ZONE
      ' Report lines are collected here first, so the caption and section are written only when at
      ' least one zone was renamed.
      Dim lSb As StringBuilder = New StringBuilder

      pOutCorrectionsDoneThisStep = False

      lZoneNameOld = ""

      lZoneNameNew = ""

      For lLayerIndex = 1 To pLayers.Count
         lLayer = pLayers.Item(lLayerIndex)

         lIndex = 0

         For lZoneIndex = 0 To lLayer.Zones.Count - 1
            lZone = CType(lLayer.Zones(lZoneIndex), clsZone)

            lZoneNameOld = lZone.Name

            ' GetTextRepaired returns the cleaned text and sets lIsZoneNameCorrupted through its
            ' argument. That flag, not a comparison of old and new text, decides whether the zone
            ' is renamed, so a name that only needs trimming stays as it is.
            lZoneNameNew = GetTextRepaired(lZoneNameOld, lIsZoneNameCorrupted)

            lZoneNameNew = Trim(lZoneNameNew)

            ' A name that is blank after repair and Trim falls back to OBJECT_NAME_PREFIX_ZONE
            ' rather than an empty string.
            If (lZoneNameNew = "") Then lZoneNameNew = lObjectNamePrefix

            ' The OR keeps the step flag True once any zone in any layer was found corrupted.
            pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or lIsZoneNameCorrupted

            If (lIsZoneNameCorrupted) Then
               ' Append
               lSb.Append("Layer ")
               lSb.Append(lLayer.LayerNumber)
               lSb.Append(" - Zone """)
               ' Appended before the rename, so this shows the original name.
               lSb.Append(lZone.Name)
               lSb.Append("""")
               lSb.Append(" renamed to """)
               lZone.Name = GetNewZoneNameInvalidCharacters(lZoneNameNew, lIndex)
               ' Receives the old name together with the zone that now carries the new name, after
               ' the assignment above.
               Call RenameObjectReferences(lZoneNameOld, lZone, eExternalInternal.NOT_DEFINED)
               lSb.Append(lZone.Name)
               lSb.Append("""")
               lSb.Append(vbCrLf.ToString)
            End If

         Next
      Next

      ' One section holds every renamed zone from all layers, followed by a trailing blank line.
      If (pOutCorrectionsDoneThisStep) Then
         MakeNewSection(pStringBuilder, True)

         pStringBuilder.Append(lZoneNameInvalidCaption)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append(lSb.ToString)
         pStringBuilder.Append(vbCrLf.ToString)
      End If

      pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
      pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

      ' Unlike the duplicate step, only a tree rebuild is requested; adjacencies are not flagged
      ' for clearing.
      pOutRebuildProjectTree = pOutRebuildProjectTree Or pOutCorrectionsDoneThisStep

   End Sub

#End Region ' Repair content - Zones


#Region "Repair content - TreeView"

   ''' <summary>
   ''' Counts zone nodes in the saved tree view whose text FindZone cannot resolve, and reports
   ''' them. It neither deletes zones nor edits nodes; the flag to clear adjacencies and rebuild the
   ''' tree is set for the caller.
   ''' </summary>
   Private Sub RepairFile_TreeView_ZoneNodes_For_No_Longer_Existing_Zones(ByRef pLayers As Collection, ByVal pRootNode As TreeNode, _
                                                ByRef pStringBuilder As System.Text.StringBuilder, _
                                                ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                ByRef pOutCorrectionsDone As Boolean, _
                                                ByRef pOutCorrectionsDoneThisStep As Boolean, _
                                                ByRef pOutClearAdjacenciesRebuildProjectTree As Boolean)

      Dim lLayerNode As TreeNode
      Dim lZoneNode As TreeNode
      Dim lZone As clsZone
      Dim lIndex1 As Integer
      Dim lIndex2 As Integer
      Dim lCount As Integer

      lCount = 0

      pOutCorrectionsDoneThisStep = False

      ' Only two levels are scanned: the root's children are taken as layer nodes, and their
      ' children as zone nodes. Deeper nodes are not examined.
      For lIndex1 = 0 To pRootNode.Nodes.Count - 1
         lLayerNode = pRootNode.Nodes.Item(lIndex1)

         For lIndex2 = 0 To lLayerNode.Nodes.Count - 1
            lZoneNode = lLayerNode.Nodes.Item(lIndex2)

            ' A node counts when FindZone returns Nothing for its text. For example, two such
            ' nodes give lCount = 2, yet a single section is written whatever the count.
            lZone = FindZone(lZoneNode.Text)
            If lZone Is Nothing Then
               lCount = lCount + 1
            End If
         Next

      Next

      ' The count decides only whether the message appears. The number itself is not reported.
      If (lCount > 0) Then
         MakeNewSection(pStringBuilder, True)
         pStringBuilder.Append("In the saved treeview nodes were found for zones, which do not exist in the saved project.")
         pStringBuilder.Append(vbCrLf.ToString)
         pStringBuilder.Append("No zones will be deleted.")
         pStringBuilder.Append(vbCrLf.ToString)
         pOutCorrectionsDoneThisStep = True
      End If

      pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
      pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

      ' Raising this flag is what gets the stale nodes replaced, since the tree is rebuilt from
      ' the zones that do exist.
      pOutClearAdjacenciesRebuildProjectTree = pOutClearAdjacenciesRebuildProjectTree Or pOutCorrectionsDoneThisStep


   End Sub

#End Region ' Repair content - TreeView

#End Region 'Repair content - Intermediate files

#End Region ' Repair content

End Module
