' Repairs a loaded project in place and writes a readable report of each change into a shared
' StringBuilder log. It replaces invalid characters in the project-settings and recommendation
' texts, and renames old accreditation scheme names. It also checks the accreditation scheme and
' the building county against predefined lists, caps glass transmittances at 1.0 and replaces the
' zone space type "Same space". Each RepairFile_ step clears its pOutCorrectionsDoneThisStep flag,
' opens a log section through MakeNewSection when it changes something, and ORs its result into
' pOutCorrectionsDone, so a flag set by an earlier step is never cleared. The name helpers build
' unique " RENAMED (n)" names by counting up from a given index until no existing name matches.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Module basRepair

    Private Const OBJECT_NAME_PREFIX_CONSTRUCTION_WALL_EXTERNAL As String = "External wall"
    Private Const OBJECT_NAME_PREFIX_CONSTRUCTION_WALL_INTERNAL As String = "Internal wall"
    Private Const OBJECT_NAME_PREFIX_CONSTRUCTION_ROOF As String = "Roof"
    Private Const OBJECT_NAME_PREFIX_CONSTRUCTION_FLOOR_CEILING_EXTERNAL As String = "Floor/Ceiling external"
    Private Const OBJECT_NAME_PREFIX_CONSTRUCTION_FLOOR_CEILING_INTERNAL As String = "Floor/Ceiling internal"
    Private Const OBJECT_NAME_PREFIX_CONSTRUCTION_DOOR As String = "Door"
    Private Const OBJECT_NAME_PREFIX_ZONE As String = "Zone"

    Private Const OBJECT_NAME_PREFIX_GLASS_TYPE As String = "Glass"

    Private Const OBJECT_NAME_PREFIX_HVAC_TYPE As String = "HVAC"
    Private Const OBJECT_NAME_PREFIX_DHW_TYPE As String = "DHW Type"

    Private Const OBJECT_NAME_PREFIX_SES As String = "Solar hot water system"
    Private Const OBJECT_NAME_PREFIX_PVS As String = "Photovoltaic System"
    Private Const OBJECT_NAME_PREFIX_WINDGEN As String = "Wind Turbine"

    ' Konstanten für Validated TextBox (Names und Othere Fields)
    Private Const basRepairInputType As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Character_Numeric
    Private Const basRepairInputTypeExclude As gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude = egGlobalValidatedTextBoxInputTypeExclude.SBEM
    Private Const basRepairInputCharSet As String = ""
    Private Const basRepairInputCharSetExclude As String = ""
    ''' <summary>
    ''' GetTextRepaired passes these three switches to DoAutoCorrection_Detailed in this order, as
    ''' its consider-auto-corrections, consider-char-sets and consider-global-char-sets arguments,
    ''' together with the input type, exclude type and the two empty character sets above. As a
    ''' result, every free-text field repaired through GetTextRepaired is corrected with the same
    ''' fixed configuration.
    ''' </summary>
    Private Const basRepairConsiderAutoCorrections As Boolean = True
    Private Const basRepairConsiderCharSets As Boolean = True
    Private Const basRepairConsiderCharSetsGlobal As Boolean = True

    ''' <summary>
    ''' Textkorrektur anhand des Zeichensatzes
    ''' </summary>
    ''' <param name="pText"></param>
    ''' <param name="pOutCorrectionsDone"></param>
    ''' <returns></returns>
    Private Function GetTextRepaired(ByVal pText As String, ByRef pOutCorrectionsDone As Boolean) As String
        ' Hands the text to DoAutoCorrection_Detailed with this module's fixed settings and
        ' returns its result unchanged. pOutCorrectionsDone is passed straight through ByRef, so
        ' whether it reports a change is decided entirely by that call; callers read it right
        ' after each call.
        Dim ReturnValue As String = ""

        ReturnValue = globalValidatedTextBoxAutoCorrectC.DoAutoCorrection_Detailed(pText, pOutCorrectionsDone, basRepairConsiderAutoCorrections, basRepairConsiderCharSets, basRepairConsiderCharSetsGlobal, basRepairInputType, basRepairInputCharSet, basRepairInputTypeExclude, basRepairInputCharSetExclude)

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Textkorrektur Verifier Registration Number anhand des Zeichensatzes
    ''' </summary>
    ''' <param name="pCertifierRegistrationNumber"></param>
    ''' <param name="pOutCorrectionsDone"></param>
    ''' <returns></returns>
    Private Function GetTextRepairedCertifierRegistrationNumber(ByVal pCertifierRegistrationNumber As String, ByRef pOutCorrectionsDone As Boolean) As String
        ' Uses a stricter configuration than GetTextRepaired. The allowed set is user-defined:
        ' ASCII letters, digits, "/", "_" and "-". There is no exclude set, and auto corrections
        ' and global character sets are switched off.
        Dim certifierRegistrationNumberAux As String
        With globalValidatedTextBoxAutoCorrectC

            certifierRegistrationNumberAux = .DoAutoCorrection_Detailed(pCertifierRegistrationNumber, pOutCorrectionsDone, False, True, False, egGlobalValidatedTextBoxInputType.UserDefined, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz/_0123456789-", egGlobalValidatedTextBoxInputTypeExclude.None, "")

            ' The result is upper-cased and then trimmed, so " ab-12 " comes back as "AB-12". The
            ' correction flag is set only by DoAutoCorrection_Detailed, so it does not report
            ' changes made by this case folding or trimming.
            Return Trim(UCase(certifierRegistrationNumberAux))

        End With
    End Function


    ''' <summary>
    ''' SuffixIndex is a String, but with Option Strict Off "SuffixIndex + 1" converts it to a
    ''' number, adds 1 and stores the sum back as text. For example, pNameDup "Wall" with
    ''' pDuplicateIndex 2 tries "Wall RENAMED (3)" first, then "(4)" and so on, until
    ''' NameAlreadyExists finds no match in pObjectList. The loop ends only when a free name is
    ''' found, and the first candidate is always index + 1, never the index itself.
    ''' </summary>
    Public Function GetNewObjectNameRepair(ByVal pNameDup As String, ByVal pDuplicateIndex As Integer, ByVal pObjectList As ArrayList) As String
        Dim SuffixIndex As String = CStr(pDuplicateIndex)
        Dim NameTmp As String = ""

        Do
            SuffixIndex = SuffixIndex + 1
            NameTmp = pNameDup & " RENAMED (" & Trim(SuffixIndex) & ")"

        Loop Until Not NameAlreadyExists(NameTmp, pObjectList, Nothing)


        GetNewObjectNameRepair = NameTmp

    End Function

    ''' <summary>
    ''' Same counting scheme as GetNewObjectNameRepair, used for names renamed because of invalid
    ''' characters. For example, "Door" with pInvalidIndex 0 tries "Door RENAMED (1)" first and then
    ''' counts up until the name is not yet in pObjectList.
    ''' </summary>
    Public Function GetNewObjectNameInvalidCharacters(ByVal pNameDup As String, ByVal pInvalidIndex As Integer, ByVal pObjectList As ArrayList) As String
        Dim SuffixIndex As String = CStr(pInvalidIndex)
        Dim NameTmp As String = ""

        Do
            SuffixIndex = SuffixIndex + 1
            NameTmp = pNameDup & " RENAMED (" & Trim(SuffixIndex) & ")"

        Loop Until Not NameAlreadyExists(NameTmp, pObjectList, Nothing)


        GetNewObjectNameInvalidCharacters = NameTmp

    End Function

    ''' <summary>
    ''' Zone variant of the renaming scheme. It keeps an Integer counter and checks uniqueness with
    ''' IsExistingZoneNameInMemory instead of a passed list. For example, "Office" with
    ''' pDuplicateIndex 0 yields "Office RENAMED (1)" unless that zone name already exists, in which
    ''' case it tries "(2)" and so on.
    ''' </summary>
    Private Function GetNewZoneNameRepair(ByVal pZoneNameDup As String, ByVal pDuplicateIndex As Integer) As String

        Dim i As Integer = pDuplicateIndex
        Dim NameTmp As String = ""


        Do
            i = i + 1
            NameTmp = pZoneNameDup & " RENAMED (" & CStr(i) & ")"
        Loop Until IsExistingZoneNameInMemory(NameTmp) = False


        GetNewZoneNameRepair = NameTmp


    End Function

    ''' <summary>
    ''' Identical to GetNewZoneNameRepair, but the starting index comes from the invalid-character
    ''' count. The first candidate is pInvalidIndex + 1.
    ''' </summary>
    Private Function GetNewZoneNameInvalidCharacters(ByVal pZoneNameDup As String, ByVal pInvalidIndex As Integer) As String

        Dim i As Integer = pInvalidIndex
        Dim NameTmp As String = ""

        Do
            i = i + 1
            NameTmp = pZoneNameDup & " RENAMED (" & CStr(i) & ")"
        Loop Until IsExistingZoneNameInMemory(NameTmp) = False


        GetNewZoneNameInvalidCharacters = NameTmp

    End Function

    Private Sub RepairFile_Invalid_Characters_Project_Settings(ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)
        ' Each project, building, owner and certifier text is read from its global field, passed
        ' through the character repair and written back, even when nothing changed. The same
        ' temporary flag is reused for every field, and its value after each call is ORed into the
        ' step flag, so one corrected field is enough to report the whole step. This step never
        ' touches pOutErrorsRelevantForCalculationFound, so character fixes are not counted as
        ' calculation-relevant.
        pOutCorrectionsDoneThisStep = False

        Dim strTextRepaired As String
        Dim sTextTmp As String = ""

        strTextRepaired = ""

        Dim pDuplicateNameCorrectionsDoneTmp As Boolean = False
        sTextTmp = g_sProjectName
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sProjectName = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp

        sTextTmp = g_sBuildingAddress
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sBuildingAddress = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp

        sTextTmp = g_sBuildingAddressCont1
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sBuildingAddressCont1 = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp

        sTextTmp = g_sBuildingAddressCont2
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sBuildingAddressCont2 = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp

        sTextTmp = g_sBuildingAddressCont3
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sBuildingAddressCont3 = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp

        sTextTmp = g_sBuildingLocationDescription
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sBuildingLocationDescription = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sBuildingCity
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sBuildingCity = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp

        sTextTmp = g_sBuildingPostcode
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sBuildingPostcode = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp

        sTextTmp = g_sBuildingCounty
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sBuildingCounty = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        '"Owner Details" 
        sTextTmp = g_sOwnerName
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sOwnerName = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sOwnerPhoneNo
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sOwnerPhoneNo = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sOwnerAddress
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sOwnerAddress = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sOwnerCity
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sOwnerCity = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sOwnerPostcode
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sOwnerPostcode = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sOwnerCounty
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sOwnerCounty = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        ' "Certifier Details" 
        sTextTmp = g_sCertifierName
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierName = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sCertifierPhoneNo
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierPhoneNo = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sCertifierAddress
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierAddress = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sCertifierCity
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierCity = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sCertifierPostcode
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierPostcode = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp

        sTextTmp = g_sCertifierCounty
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierCounty = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sCertifierAccreditationScheme
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierAccreditationScheme = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sCertifierRegistrationNumber
        ' The registration number goes through the restricted character set and upper-casing
        ' instead of the general text repair, so it is the only project-settings field whose case
        ' can change.
        strTextRepaired = GetTextRepairedCertifierRegistrationNumber(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierRegistrationNumber = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sCertifierTradingName
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierTradingName = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sCertifierTradingAddress
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierTradingAddress = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        sTextTmp = g_sCertifierTradingNumber
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierTradingNumber = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp

        sTextTmp = g_sCertifierInsuranceCompany
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierInsuranceCompany = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp

        sTextTmp = g_sCertifierInsurancePolicyNumber
        strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
        g_sCertifierInsurancePolicyNumber = strTextRepaired
        pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp


        ' A single summary section covers all fields and does not name which field was changed.
        If pOutCorrectionsDoneThisStep = True Then
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("Entered texts in the project settings contained invalid characters.")
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("Invalid characters have been replaced.")
            pStringBuilder.Append("" & vbNewLine)

        End If
        ' Uses OR so that corrections already reported by earlier repair steps stay reported.
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub


    Private Sub RepairFile_Invalid_Characters_Recommendations(ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)
        ' Walks every recommendation from index 0 to RecCount - 1, so an empty collection logs
        ' nothing and leaves the flags false. Each recommendation has three texts repaired: the
        ' default comment, the user-edited comment and the recommendation text. Each one is
        ' written back through pRec after its flag has been ORed into the step flag.
        pOutCorrectionsDoneThisStep = False

        Dim strTextRepaired As String
        Dim sTextTmp As String = ""

        strTextRepaired = ""

        Dim pDuplicateNameCorrectionsDoneTmp As Boolean = False

        ' Recommendations 
        Dim pRecommendations As clsRecommendations = Recommendations

        With pRecommendations

            Dim pRec As clsRecommendation

            Dim i As Integer

            For i = 0 To .RecCount - 1
                pRec = .Rec(i)

                sTextTmp = pRec.RecComment_DEFAULT
                strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
                pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp
                pRec.RecComment_DEFAULT = strTextRepaired

                sTextTmp = pRec.RecComment_USEREDIT
                strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
                pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp
                pRec.RecComment_USEREDIT = strTextRepaired

                sTextTmp = pRec.RecText
                strTextRepaired = GetTextRepaired(sTextTmp, pDuplicateNameCorrectionsDoneTmp)
                pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or pDuplicateNameCorrectionsDoneTmp
                pRec.RecText = strTextRepaired

            Next

        End With


        ' As in the project-settings step, the log states only that some recommendation text
        ' changed and does not say which one.
        If pOutCorrectionsDoneThisStep = True Then
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("Entered recommendations contained invalid characters.")
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("Invalid characters have been replaced.")
            pStringBuilder.Append("" & vbNewLine)

        End If
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub


    ''' <summary>
    ''' Map the accuditation schemes from sbem41c to sbem41d
    ''' </summary>
    ''' <param name="pOldName">The old Name from file</param>
    ''' <param name="pOutNewName">The new Name from file or pOldName</param>
    ''' <param name="pOutMapped">Has a Name been Mapped</param>
    ''' <remarks></remarks>
    Public Sub Map_AccreditionScheme_to_SBEM_41d(ByVal pOldName As String, ByRef pOutNewName As String, ByRef pOutMapped As Boolean)
        ' The old-to-new name table is rebuilt on every call. Only the listed old names are
        ' renamed.
        Dim pAccreditationSchemeChangeTupleList As New clsAccreditationSchemeChangeTupleList

        pAccreditationSchemeChangeTupleList.Add("BRE Global", "Bre")
        pAccreditationSchemeChangeTupleList.Add("Elmhurst Energy Systems Ltd", "Elmhurst Energy Systems")
        pAccreditationSchemeChangeTupleList.Add("Northgate Land and Property Solutions Ltd", "Northgate Information Solutions")
        pAccreditationSchemeChangeTupleList.Add("Royal Institution of Chartered Surveyors", "RICS")
        pAccreditationSchemeChangeTupleList.Add("ECMK Ltd", "ECMK")
        pAccreditationSchemeChangeTupleList.Add("Quidos Ltd", "Quidos")
        pAccreditationSchemeChangeTupleList.Add("CIBSE Certification Ltd", "CIBSE Certification Limited")
        pAccreditationSchemeChangeTupleList.Add("Stroma Accreditation Ltd", "Stroma Accreditation")
        pAccreditationSchemeChangeTupleList.Add("Sterling Accreditation", "Sterling Accreditation Ltd")


        ' The mapped flag is cleared first, so a value left over in the caller's variable cannot
        ' report a mapping that did not happen. The loop takes the first entry whose NameOld
        ' equals pOldName under the "=" comparison. For example, "Quidos Ltd" gives "Quidos" with
        ' pOutMapped True, while a name not in the table comes back unchanged with pOutMapped
        ' False.
        pOutMapped = False
        For i = 0 To pAccreditationSchemeChangeTupleList.Count - 1
            Dim elt As clsAccreditationSchemeChangeTuple = pAccreditationSchemeChangeTupleList.Item(i)
            If elt.NameOld = pOldName Then
                pOutNewName = elt.NameNew
                pOutMapped = True
                Exit For
            End If
        Next
        If Not pOutMapped Then
            pOutNewName = pOldName
        End If
    End Sub

    ''' <summary>
    ''' Mapt alten geladenen Namen der Accrediation scheme von sbem 41c auf sbem 41d
    ''' </summary>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutErrorsRelevantForCalculationFound"></param>
    ''' <param name="pOutCorrectionsDone"></param>
    ''' <param name="pOutCorrectionsDoneThisStep"></param>
    ''' <remarks></remarks>
    Private Sub RepairFile_Map_AccreditionScheme_SBEM_41c_to_41d(ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)
        ' Reads the current scheme from g_sCertifierAccreditationScheme and runs it through the
        ' rename table. The global and the log are changed only when a rename happened, and the
        ' message quotes both the old and the new name. The step flag is simply the mapped result,
        ' so an unlisted name leaves everything unchanged and reports no correction.
        Dim pHasBeenMapped As Boolean
        Dim pOutNewName As String
        Dim pOldName As String = g_sCertifierAccreditationScheme
        pOutNewName = ""
        pHasBeenMapped = False
        Map_AccreditionScheme_to_SBEM_41d(pOldName, pOutNewName, pHasBeenMapped)
        pOutCorrectionsDoneThisStep = pHasBeenMapped
        If pOutCorrectionsDoneThisStep Then
            If pHasBeenMapped Then
                g_sCertifierAccreditationScheme = pOutNewName
            End If
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("The previously entered Certifier Accreditation Scheme ")
            pStringBuilder.Append("""" & pOldName & """")
            pStringBuilder.Append(" has been renamed to ")
            pStringBuilder.Append("""" & pOutNewName & """")
            pStringBuilder.Append(".")
            pStringBuilder.Append("" & vbNewLine)
        End If

        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub


    ''' <summary>
    ''' Repairs Accreditation Schemes if not compliant with Type Of Analysis
    ''' </summary>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutErrorsRelevantForCalculationFound"></param>
    ''' <param name="pOutCorrectionsDone"></param>
    ''' <param name="pOutCorrectionsDoneThisStep"></param>
    ''' <param name="pHasBeenRenamedByMappingToSBEMv41d"></param>
    ''' <remarks></remarks>
    Private Sub RepairFile_Predefined_Accreditation_Schemes(ByRef pStringBuilder As System.Text.StringBuilder, _
                                                               ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                               ByRef pOutCorrectionsDone As Boolean, _
                                                               ByRef pOutCorrectionsDoneThisStep As Boolean, _
                                                               ByVal pHasBeenRenamedByMappingToSBEMv41d As Boolean _
                                                               )

        ' Abhängig vom gewählten "Type of Analysis" ('AssessmentType'=pAssessmentType)
        ' enthalten die möglichen Akkreditationsgesellschaften ('AccreditationSchemeName') 
        ' ist der akutell im g_... gesetzte Text 
        ' nicht in den 'AccreditationSchemeName' enthalten, dann diesen auf %leer% setzen.
        pOutCorrectionsDoneThisStep = False

        ' Gets the scheme names allowed for the current g_sTypeOfAnalysis and lets
        ' PredefinedItemsCheckString decide whether the stored scheme is acceptable, returning a
        ' fallback name. If a match is found and the fallback equals the stored text, nothing is
        ' logged or changed. If a match is found but the text differs, it is replaced and logged
        ' as "corrected". If no match is found, the fallback is always written and the allowed
        ' names are listed. pOutErrorsRelevantForCalculationFound is never set here.
        Dim pOutFallbackAccreditationSchemeName As String = ""

        Dim pOutAccreditationSchemeNames As ArrayList
        Dim pAssessmentType As String = g_sTypeOfAnalysis
        Dim pPredefTextOld As String = g_sCertifierAccreditationScheme
        Dim pAccreditationSchemeName As String = pPredefTextOld
        ' "Not accredited" is passed to PredefinedItemsCheckString as its query default value.
        Dim pPredefQueryDefaultValue As String = "Not accredited"

        pOutAccreditationSchemeNames = GetAccreditationSchemeNameList(pAssessmentType)

        Dim DefFound As Boolean = PredefinedItemsCheckString(pOutAccreditationSchemeNames, _
                                                       pAccreditationSchemeName, _
                                                       pOutFallbackAccreditationSchemeName, _
                                                       pPredefQueryDefaultValue) ' DB bestimmt den Item-Wert ("Leer")

        ' Bei Bedarf explizit den Namen nachprüfen und setzen
        If DefFound = True Then
            ' Standardwert gefunden

            If pOutFallbackAccreditationSchemeName <> pPredefTextOld Then
                ' Korrektur durchführen

                MakeNewSection(pStringBuilder, True)

                ' pHasBeenRenamedByMappingToSBEMv41d changes only the wording of the message. When
                ' it is true, "previously entered" is left out, because the stored name is no
                ' longer the one the user typed.
                If pHasBeenRenamedByMappingToSBEMv41d = False Then
                    pStringBuilder.Append("The previously entered Certifier Accreditation Scheme ")
                Else
                    pStringBuilder.Append("The Certifier Accreditation Scheme ")
                End If

                pStringBuilder.Append("""" & pPredefTextOld & """")
                pStringBuilder.Append(" was corrected to ")
                pStringBuilder.Append("""" & pOutFallbackAccreditationSchemeName & """" & ".")
                pStringBuilder.Append("" & vbNewLine)

                ' hier explizit den Namen setzen
                g_sCertifierAccreditationScheme = pOutFallbackAccreditationSchemeName

                pOutCorrectionsDoneThisStep = True

            End If

        Else
            ' Standardwert konnte in Datenbank NICHT gefunden werden

            MakeNewSection(pStringBuilder, True)

            ' Same wording switch as in the found branch.
            If pHasBeenRenamedByMappingToSBEMv41d = False Then
                pStringBuilder.Append("The previously entered Certifier Accreditation Scheme ")
            Else
                pStringBuilder.Append("The Certifier Accreditation Scheme ")
            End If

            pStringBuilder.Append("""" & pPredefTextOld & """")
            pStringBuilder.Append(" is not available for the Type Of Analysis ")
            pStringBuilder.Append("""" & g_sTypeOfAnalysis & """")
            pStringBuilder.Append(".")
            pStringBuilder.Append("" & vbNewLine)

            pStringBuilder.Append("The Certifier Accreditation Scheme was changed to ")
            pStringBuilder.Append("""" & pOutFallbackAccreditationSchemeName & """")
            pStringBuilder.Append(".")
            pStringBuilder.Append("" & vbNewLine)

            pStringBuilder.Append("" & vbNewLine)

            pStringBuilder.Append("For the selected Type Of Analysis ")
            pStringBuilder.Append("""" & g_sTypeOfAnalysis & """")
            pStringBuilder.Append(" the following Certifier Accreditation Schemes are available.")
            pStringBuilder.Append("" & vbNewLine)

            pStringBuilder.Append(PredefinedItemsToString(pOutAccreditationSchemeNames))
            pStringBuilder.Append("" & vbNewLine)

            ' In this branch the fallback is assigned without comparing it to the old text, so the
            ' step always reports a correction here, even if the two are the same.
            g_sCertifierAccreditationScheme = pOutFallbackAccreditationSchemeName

            pOutCorrectionsDoneThisStep = True

        End If

        ' Only pOutCorrectionsDone is updated. This step does not mark the change as relevant to
        ' the calculation.
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub

    ''' <summary>
    ''' if the current select county is not in list the a possible list will display
    ''' </summary>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutCorrectionsDone"></param>
    ''' <param name="pCounty"></param>
    ''' <param name="pCountyDescription"></param>
    ''' <param name="pOutNotDefined">if DB value not found, "Not defined".</param>
    ''' <remarks></remarks>
    Private Sub RepairFile_Predefined_County(ByRef pStringBuilder As System.Text.StringBuilder, _
                                             ByRef pOutCorrectionsDone As Boolean, _
                                             ByRef pCounty As String, _
                                             ByRef pCountyDescription As String, _
                                             ByRef pOutNotDefined As Boolean _
                                           )

        ' pCounty is ByRef and may be overwritten below. pCountyTmp keeps the original text for
        ' the comparison and for the messages; strings are immutable, so reassigning pCounty does
        ' not alter it.
        Dim pFallbackCounty As String = ""
        Dim pCountyNames As ArrayList
        Dim pCountyTmp As String = pCounty.Clone

        pCountyNames = GetCountyList()

        ' An empty string is passed as the query default, unlike the accreditation check, which
        ' passes "Not accredited".
        Dim DefFound As Boolean = PredefinedItemsCheckString(pCountyNames, _
                                                       pCountyTmp, _
                                                       pFallbackCounty, _
                                                       "") ' DB bestimmt den Item-Wert ("Not defined")

        ' If a match is found and the fallback equals the original, nothing happens and the flags
        ' are left alone. If a match is found but the fallback differs, pCounty is replaced and
        ' the change is logged as a correction.
        If DefFound = True Then

            If pCountyTmp <> pFallbackCounty Then
                MakeNewSection(pStringBuilder, True)
                pStringBuilder.Append(String.Format("The previously entered "))
                pStringBuilder.Append(pCountyDescription)
                pStringBuilder.Append(" """ & pCountyTmp & """")
                pStringBuilder.Append(" was corrected to ")
                pStringBuilder.Append("""" & pFallbackCounty & """" & ".")
                pStringBuilder.Append("" & vbNewLine)

                pCounty = pFallbackCounty
                ' The correction flag is assigned True rather than ORed and is never set False
                ' here, so the caller must initialise it.
                pOutCorrectionsDone = True
            End If

        Else

            ' A non-blank county that is not accepted is reported as "not available" in its own
            ' section. A blank county only gets the "is blank" reminder, and that reminder is
            ' appended without calling MakeNewSection.
            If pCountyTmp <> "" Then
                MakeNewSection(pStringBuilder, True)
                pStringBuilder.Append(String.Format("The previously entered "))
                pStringBuilder.Append(pCountyDescription)
                pStringBuilder.Append(" """ & pCountyTmp & """")
                pStringBuilder.Append(" is not available.")
                pStringBuilder.Append("" & vbNewLine)

                pStringBuilder.Append(String.Format("The {0} was set to blank. Please select an appropriate county for running a successful calculation.", pCountyDescription))
                pStringBuilder.Append("" & vbNewLine)
                pStringBuilder.Append("" & vbNewLine)
            Else
                pStringBuilder.Append(String.Format("The {0} is blank. Please select an appropriate county for running a successful calculation.", pCountyDescription))
                pStringBuilder.Append("" & vbNewLine)
                pStringBuilder.Append("" & vbNewLine)
            End If

            ' In both not-found cases pCounty is set to the fallback and both flags are set.
            ' pOutNotDefined tells the caller to append the list of available counties.
            pCounty = pFallbackCounty
            pOutCorrectionsDone = True
            pOutNotDefined = True

        End If

    End Sub


    ''' <summary>
    '''  Repairs counties
    ''' </summary>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutErrorsRelevantForCalculationFound"></param>
    ''' <param name="pOutCorrectionsDone"></param>
    ''' <param name="pOutCorrectionsDoneThisStep"></param>
    ''' <remarks></remarks>
    Private Sub RepairFile_Predefined_Countys(ByRef pStringBuilder As System.Text.StringBuilder, _
                                        ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                        ByRef pOutCorrectionsDone As Boolean, _
                                        ByRef pOutCorrectionsDoneThisStep As Boolean, _
                                        ByVal pFrmReportInformation As frmReportInformation _
                                        )

        ' Only the building county is checked. Its messages are collected in the private pSBText
        ' and reach the main log only when something changed and
        ' IsCalculationForIreland(g_sTypeOfAnalysis) holds. g_sBuildingCounty is passed ByRef, so
        ' it can already have been replaced before that check. The Ireland check decides only
        ' whether the change is reported and counted.
        Dim pOutNotDefined As Boolean = False
        Dim pErrorsFound As Boolean = False
        Dim pCountyList As ArrayList
        ' The full county list is fetched here so that it can be printed if the county turns out
        ' to be not defined.
        pCountyList = GetCountyList()

        Dim pSBText = New System.Text.StringBuilder
        pOutCorrectionsDoneThisStep = False


        RepairFile_Predefined_County(pSBText, _
                                               pErrorsFound, _
                                                    g_sBuildingCounty, _
                                                    "County of Building Address", _
                                                    pOutNotDefined _
                                                    )


        If (pErrorsFound = True) AndAlso (IsCalculationForIreland(g_sTypeOfAnalysis)) Then
            MakeNewSection(pStringBuilder, True)

            pStringBuilder.Append(pSBText.ToString)

            If pOutNotDefined = True Then
                pStringBuilder.Append("The following counties are available:")
                pStringBuilder.Append("" & vbNewLine)
                ' The available counties are word-wrapped to fit pFrmReportInformation.txtLog. The
                ' form must therefore not be Nothing whenever this branch runs.
                pStringBuilder.Append(PredefinedItemsToStringWithWordwrapForTextBox(pCountyList, pFrmReportInformation.txtLog))
            End If

            pOutCorrectionsDoneThisStep = True
        End If

        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub


    ''' <summary>
    ''' Repairs the glasstype limits.
    ''' </summary>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutErrorsRelevantForCalculationFound"></param>
    ''' <param name="pOutCorrectionsDone"></param>
    ''' <param name="pOutCorrectionsDoneThisStep"></param>
    ''' <remarks></remarks>
    Private Sub RepairFile_GlassTypes_Transmittance(ByRef pStringBuilder As System.Text.StringBuilder, _
                                                 ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                 ByRef pOutCorrectionsDone As Boolean, _
                                                 ByRef pOutCorrectionsDoneThisStep As Boolean)

        ' Goes through every glass type and enforces only the upper bound of 1.0 on TotSolarTrans
        ' and VisSolarTrans. For example, a TotSolarTrans of 1.25 is logged as "Old Value: 1.250"
        ' and set to 1.0. Per-glass details are collected in sb first, so they appear after the
        ' summary header written at the end.
        Dim pGlassTypes As ArrayList = GlassTypes.GlassTypes
        Dim pGlass As clsGlassType = Nothing
        Dim sb As New System.Text.StringBuilder

        pOutCorrectionsDoneThisStep = False

        For i As Integer = 0 To pGlassTypes.Count - 1


            pGlass = pGlassTypes.Item(i)
            ' Exactly 1.0 is accepted; only values strictly greater than 1.0 are corrected.
            Dim valuesAreNOKTotSolarTrans As Boolean = (pGlass.TotSolarTrans > 1.0F)
            Dim valuesAreNOKVisSolarTrans As Boolean = (pGlass.VisSolarTrans > 1.0F)

            If (valuesAreNOKTotSolarTrans Or valuesAreNOKVisSolarTrans) Then

                pOutCorrectionsDoneThisStep = True

                sb.Append("- Glass type " + """" + pGlass.Name + """")
                sb.Append("" & vbNewLine)

                If valuesAreNOKTotSolarTrans Then
                    sb.Append(TEXT_LOG_TAB_STRING)
                    sb.Append("- Total Solar Transmittance: ")
                    sb.Append("Old Value: ")
                    sb.Append(Format(pGlass.TotSolarTrans, "0.000"))
                    sb.Append("" & vbNewLine)

                    ' Wert auf obere Grenze setzen
                    pGlass.TotSolarTrans = 1.0F
                End If

                If valuesAreNOKVisSolarTrans Then
                    sb.Append(TEXT_LOG_TAB_STRING)
                    sb.Append("- Visible Solar Transmittance: ")
                    sb.Append("Old Value: ")
                    sb.Append(Format(pGlass.VisSolarTrans, "0.000"))
                    sb.Append("" & vbNewLine)

                    ' Wert auf obere Grenze setzen
                    pGlass.VisSolarTrans = 1.0F
                End If


            End If

        Next

        ' The header is written only if at least one glass type was clamped. The collected detail
        ' lines follow after a blank line.
        If pOutCorrectionsDoneThisStep = True Then
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("Glass types with values for the Visible Solar Transmittance or ")
            pStringBuilder.Append("the Total Solar Transmittance greater than the maximum value of ")
            pStringBuilder.Append(Format(1.0F, "0.000"))
            pStringBuilder.Append(" detected in project file. ")
            pStringBuilder.Append("The Total Solar Transmittance and/or the Visible Solar Transmittance ")
            pStringBuilder.Append("were corrected to the maximum value of ")
            pStringBuilder.Append(Format(1.0F, "0.000"))
            pStringBuilder.Append(".")
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append(sb.ToString)
        End If
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
        ' Unlike the text and name steps, clamped transmittances are also flagged as errors
        ' relevant to the calculation.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
    End Sub

    ''' <summary>
    ''' Setzt Zone Space Type 'Same Space' auf 'Conditioned adjoining space'
    ''' </summary>
    ''' <param name="pStringBuilder"></param>
    ''' <param name="pOutErrorsRelevantForCalculationFound"></param>
    ''' <param name="pOutCorrectionsDone"></param>
    ''' <param name="pOutCorrectionsDoneThisStep"></param>
    ''' <remarks></remarks>
    Private Sub RepairFile_Zone_Invalid_SpaceType_SameSpace(ByRef pLayers As Collection, ByRef pStringBuilder As System.Text.StringBuilder, _
                                                                 ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                                 ByRef pOutCorrectionsDone As Boolean, _
                                                                 ByRef pOutCorrectionsDoneThisStep As Boolean)
        ' Every zone whose ZoneSpaceType is "Same space" is switched to "Conditioned adjoining
        ' space" immediately, while the loop runs. Each changed zone is stored with its layer so
        ' that the log can list all affected zones afterwards. Both the correction flag and the
        ' calculation-relevant flag are set when any zone changed.
        Dim zoneList As New ArrayList

        pOutCorrectionsDoneThisStep = False

        ' pLayers is a VB Collection and is therefore indexed from 1 to Count. Each layer's Zones
        ' list is indexed from 0.
        For j = 1 To pLayers.Count
            Dim pLayer As clsLayer = pLayers(j)

            For i = 0 To pLayer.Zones.Count - 1

                Dim pZone As clsZone = pLayer.Zones(i)

                ' String.Equals is an ordinal, case-sensitive comparison, so only the exact text
                ' "Same space" matches. ZoneSpaceType must not be Nothing, because calling Equals
                ' on it would throw.
                If pZone.ZoneSpaceType.Equals("Same space") Then

                    pZone.ZoneSpaceType = "Conditioned adjoining space"

                    Dim z As New clsZoneRepairInfoLayerZone(pLayer, pZone)
                    zoneList.Add(z)

                End If

            Next i
        Next j

        ' The affected zones are listed one per line, each using its
        ' clsZoneRepairInfoLayerZone.ToString text.
        If zoneList.Count > 0 Then
            pOutCorrectionsDoneThisStep = True


            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("There exist zones with the invalid Zone Space Type ")
            pStringBuilder.Append("""Same space""" & ".")
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("For the affected zones the Zone Space Type will be set to ")
            pStringBuilder.Append("""Conditioned adjoining space""" & ".")
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("Please select another Zone Space Type for the affected zones if you wish.")
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("The affected zones are:")
            pStringBuilder.Append("" & vbNewLine)
            pStringBuilder.Append("" & vbNewLine)
            For i = 0 To zoneList.Count - 1
                Dim rec As clsZoneRepairInfoLayerZone = zoneList(i)
                pStringBuilder.Append("- " & rec.ToString)
                pStringBuilder.Append("" & vbNewLine)
            Next

        End If

        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep

    End Sub


End Module
