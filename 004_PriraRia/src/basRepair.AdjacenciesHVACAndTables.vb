' Checks and repairs a loaded project and appends a readable report of each finding to a shared
' StringBuilder. Each step walks one kind of project data: the layers, zones and polyhedron faces,
' or the global HVAC and DHW type lists. A step may change the entries it flags, then writes a
' section describing them. Most steps share one flag pattern: they clear their ByRef "this step"
' flag at the start, set it when something is found, and OR it into the caller's cumulative flags,
' so a chain of steps can only switch those flags from False to True. MakeNewSection separates the
' sections, and the two Output routines render prebuilt log tables into the same builder, either
' as a short list or with zone and surface detail.
Option Strict Off
Option Explicit On

Partial Module basRepair

    ''' <summary>
    ''' Finds faces whose four manual adjacency percentages (ground, conditioned, unheated, strongly
    ''' ventilated) add up to more than 100, and reports them. It first scans every face of every
    ''' zone in every layer and records the entered values in a log grouped by zone and face. It
    ''' then prints that log, and only if at least one face was found. The face values themselves
    ''' are never changed. The step still counts as both a calculation-relevant error and a
    ''' correction, so the caller stops for user action.
    ''' </summary>
    Public Sub RepairFile_Correct_Manual_Surface_Adjacencies(ByRef pLayers As Collection, ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean, ByRef pOutMakeNewSectionAtBeginningIfNeeded As Boolean)
        ' The indent unit is four spaces, and the number format always shows four decimals, so
        ' 33.3 is printed as "33.3000".
        Dim lStringIdent As String = New String(CChar(" "), 4), lStringFormat As String = "0.0000"
        Dim ii As Integer, lZone As clsZone, lFace As clsFace, lLayer As clsLayer, lPolyhedron As clsPolyhedron, lFaces As ArrayList, jj As Integer
        Dim lPercentageExitingSum As Single
        Dim lCorrectManualSurfaceAdjacencyInfo As clsCorrectManualSurfaceAdjacencyLogInfo
        Dim lCorrectManualSurfaceAdjacencyInfoZone As clsCorrectManualSurfaceAdjacencyLogInfoZone
        Dim lCorrectManualSurfaceAdjacencyInfoFace As clsCorrectManualSurfaceAdjacencyLogInfoFace
        Dim i As Integer, ii2 As Integer

        pOutCorrectionsDoneThisStep = False
        lCorrectManualSurfaceAdjacencyInfo = New clsCorrectManualSurfaceAdjacencyLogInfo()

        ' pLayers is a VB Collection and is indexed from 1, while Zones and Faces are indexed from
        ' 0; the loop bounds differ for that reason.
        For ii = 1 To pLayers.Count
            lLayer = pLayers.Item(ii)
            For jj = 0 To lLayer.Zones.Count - 1
                lZone = lLayer.Zones.Item(jj)
                lPolyhedron = lZone.Polyhedron
                lFaces = lPolyhedron.Faces
                For i = 0 To lFaces.Count - 1
                    lFace = lFaces.Item(i)
                    lPercentageExitingSum = 0
                    ' The test is strictly greater than 100, so a face totalling exactly 100 (for
                    ' example 50 + 50 + 0 + 0) is accepted. One at 60 + 30 + 20 + 0 = 110 is
                    ' logged.
                    lPercentageExitingSum = lFace.GroundPercentage + lFace.ConditionedPercentage + lFace.UnheatedPercentage + lFace.StrongVentilationPercentage
                    If lPercentageExitingSum > 100 Then
                        ' The zone entry is fetched or created before the face entry, so all
                        ' offending faces of one zone are listed under a single "Layer - Zone"
                        ' header. The face index i is stored so the report can name the surface.
                        lCorrectManualSurfaceAdjacencyInfoZone = lCorrectManualSurfaceAdjacencyInfo.AddNewOrGetExistingZoneInfo(lLayer, lZone)
                        lCorrectManualSurfaceAdjacencyInfoFace = lCorrectManualSurfaceAdjacencyInfoZone.AddNewOrGetExistingSurfaceInfo(lFace, i)

                        ' The values are copied into the log so the report shows exactly what was
                        ' entered. The face is not modified by this step.
                        lCorrectManualSurfaceAdjacencyInfoFace.ConditionedPercentage_Original = lFace.ConditionedPercentage
                        lCorrectManualSurfaceAdjacencyInfoFace.GroundPercentage_Original = lFace.GroundPercentage
                        lCorrectManualSurfaceAdjacencyInfoFace.StrongVentilationPercentage_Original = lFace.StrongVentilationPercentage
                        lCorrectManualSurfaceAdjacencyInfoFace.UnheatedPercentage_Original = lFace.UnheatedPercentage
                        pOutCorrectionsDoneThisStep = True
                    End If
                Next
            Next
        Next

        If pOutCorrectionsDoneThisStep Then
            ' Only this step lets the caller suppress the section separator. The other steps in
            ' this module that write a report call MakeNewSection unconditionally.
            If pOutMakeNewSectionAtBeginningIfNeeded Then MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append("In several surface(s) of zone(s) percentage values for manually edited were found, where the sum of the percentage values adjacent to ")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("Ground, Strongly Ventilated Space, Conditioned Space and Unheated Space exceeds 100 percent.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("Please correct these percentage values for the affected surfaces by use of the function ""Manually Define External Adjacency..."".")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("These percentage values have to be corrected, before a calculation can be done.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("The affected surfaces are listed below with the entered percentage values:")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append(vbNewLine.ToString)
            ' Prints the grouped log: one header line per zone, then for each face its surface
            ' text, the four labelled percentages, and a sum line.
            For ii = 0 To lCorrectManualSurfaceAdjacencyInfo.ZoneEntryCount - 1
                lCorrectManualSurfaceAdjacencyInfoZone = lCorrectManualSurfaceAdjacencyInfo(ii)
                pStringBuilder.Append(lStringIdent)
                pStringBuilder.Append("- Layer ")
                pStringBuilder.Append(lCorrectManualSurfaceAdjacencyInfoZone.Layer.LayerNumber)
                pStringBuilder.Append(" - Zone '")
                pStringBuilder.Append(lCorrectManualSurfaceAdjacencyInfoZone.Zone.Name)
                pStringBuilder.Append("'")
                pStringBuilder.Append(vbNewLine.ToString)
                For ii2 = 0 To lCorrectManualSurfaceAdjacencyInfoZone.FaceEntryCount - 1
                    lCorrectManualSurfaceAdjacencyInfoFace = lCorrectManualSurfaceAdjacencyInfoZone(ii2)
                    pStringBuilder.Append(lStringIdent)
                    pStringBuilder.Append(lStringIdent)
                    pStringBuilder.Append("- ")
                    ' FaceIndex is stored 0-based from the scan loop, so 1 is added to give the
                    ' 1-based surface number used in the displayed text.
                    pStringBuilder.Append(basTreeView.GetSurfaceText(lCorrectManualSurfaceAdjacencyInfoZone.Zone, lCorrectManualSurfaceAdjacencyInfoFace.Face, lCorrectManualSurfaceAdjacencyInfoFace.FaceIndex + 1, True))
                    pStringBuilder.Append(vbNewLine.ToString)
                    RepairFile_Correct_Manual_Surface_Adjacencies_OutputPercentageValue(pStringBuilder, "Percentage of External Surface Directly Adjacent to Ground", lCorrectManualSurfaceAdjacencyInfoFace.GroundPercentage_Original)
                    RepairFile_Correct_Manual_Surface_Adjacencies_OutputPercentageValue(pStringBuilder, "Percentage of External Surface Directly Adjacent to Strongly Ventilated Space", lCorrectManualSurfaceAdjacencyInfoFace.StrongVentilationPercentage_Original)
                    RepairFile_Correct_Manual_Surface_Adjacencies_OutputPercentageValue(pStringBuilder, "Percentage of External Surface Adjacent to Conditioned Space", lCorrectManualSurfaceAdjacencyInfoFace.ConditionedPercentage_Original)
                    RepairFile_Correct_Manual_Surface_Adjacencies_OutputPercentageValue(pStringBuilder, "Percentage of External Surface Adjacent to Unheated Space", lCorrectManualSurfaceAdjacencyInfoFace.UnheatedPercentage_Original)
                    lPercentageExitingSum = 0
                    ' The sum is recomputed from the stored values in the same order they are
                    ' printed below, so the printed addends always match the printed total.
                    lPercentageExitingSum = lCorrectManualSurfaceAdjacencyInfoFace.GroundPercentage_Original + lCorrectManualSurfaceAdjacencyInfoFace.StrongVentilationPercentage_Original + lCorrectManualSurfaceAdjacencyInfoFace.ConditionedPercentage_Original + lCorrectManualSurfaceAdjacencyInfoFace.UnheatedPercentage_Original
                    pStringBuilder.Append(lStringIdent)
                    pStringBuilder.Append(lStringIdent)
                    pStringBuilder.Append(lStringIdent)
                    pStringBuilder.Append("- ")
                    pStringBuilder.Append("Sum of percentage of exterior adjacency to Ground, Strongly Ventilated Space, Conditioned Space and Unheated Space")
                    pStringBuilder.Append(vbNewLine.ToString)
                    pStringBuilder.Append(lStringIdent)
                    pStringBuilder.Append(lStringIdent)
                    pStringBuilder.Append(lStringIdent)
                    pStringBuilder.Append(lStringIdent)
                    ' Produces a line such as "Original entered values: 60.0000 + 30.0000 +
                    ' 20.0000 + 0.0000 = 110.0000", deeper indented than the label line above it.
                    pStringBuilder.Append("- Original entered values: ")
                    pStringBuilder.Append(Format(lCorrectManualSurfaceAdjacencyInfoFace.GroundPercentage_Original, lStringFormat))
                    pStringBuilder.Append(" + ")
                    pStringBuilder.Append(Format(lCorrectManualSurfaceAdjacencyInfoFace.StrongVentilationPercentage_Original, lStringFormat))
                    pStringBuilder.Append(" + ")
                    pStringBuilder.Append(Format(lCorrectManualSurfaceAdjacencyInfoFace.ConditionedPercentage_Original, lStringFormat))
                    pStringBuilder.Append(" + ")
                    pStringBuilder.Append(Format(lCorrectManualSurfaceAdjacencyInfoFace.UnheatedPercentage_Original, lStringFormat))
                    pStringBuilder.Append(" = ")
                    pStringBuilder.Append(Format(lPercentageExitingSum, lStringFormat))
                    pStringBuilder.Append(vbNewLine.ToString)

                Next
            Next
        End If

        ' Uses OR so a False from this step never clears a True set by an earlier step.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub

    ''' <summary>
    ''' Clears the CHP flag on every global HVAC type that claims CHP although CHP is not available
    ''' for it. Each affected type is changed during the scan and listed in a helper builder. The
    ''' report section is written afterwards, and only when at least one type was changed, so the
    ''' header always comes before the list.
    ''' </summary>
    Private Sub RepairFile_HVAC_Types_CHP_NotAvailable(ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim i As Integer, lCount As Integer, lHVACTypes As clsHVACTypes, lHVACType As clsHVACType, lName As String, lStringBuilderHelp As System.Text.StringBuilder
        Dim lCHP_Available As Boolean, lCHP_Used As Boolean
        Dim lStringIdent As String = New String(CChar(" "), 4)

        pOutCorrectionsDoneThisStep = False

        ' Entries are collected separately because the header and the section separator are
        ' written only once the count is known to be non-zero.
        lStringBuilderHelp = New System.Text.StringBuilder
        lHVACTypes = basGlobalSettings.HVACTypes
        lCount = 0
        For i = 0 To lHVACTypes.HVACTypes.Count - 1
            lHVACType = lHVACTypes.HVACTypes(i)
            lCHP_Used = lHVACType.CHP_Used
            lCHP_Available = lHVACType.CHP_Available
            lName = lHVACType.Name

            ' And and AndAlso have equal precedence and are evaluated left to right, so this reads
            ' (used And Not available) AndAlso code <> "". Types with a blank code are left
            ' untouched. In VB string comparison a Nothing code also equals "".
            If lCHP_Used And Not lCHP_Available AndAlso lHVACType.HVACType <> "" Then
                ' The type is changed here, before anything is reported. An exception later in the
                ' step would leave the change in place with no report text.
                lHVACType.CHP_Used = False
                lCount = lCount + 1
                lStringBuilderHelp.Append("- ")
                lStringBuilderHelp.Append(String.Format("HVAC type: ""{0}""", lName))
                lStringBuilderHelp.Append(vbNewLine.ToString)
                lStringBuilderHelp.Append(lStringIdent.ToString)
                lStringBuilderHelp.Append("- Type: """ & lHVACType.HVACType & """")
                lStringBuilderHelp.Append(vbNewLine.ToString)
            End If
        Next

        If lCount > 0 Then
            Call MakeNewSection(pStringBuilder)
            pStringBuilder.Append("Some HVAC types were described as having CHP, even though CHP is not applicable.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("These systems have been automatically edited so they no longer specify CHP. ")
            pStringBuilder.Append("(This might affect some calculation results.)")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("The HVAC types affected are listed below.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append(lStringBuilderHelp.ToString)
            pOutCorrectionsDoneThisStep = True
        End If

        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub

    ''' <summary>
    ''' Works the same way as the CHP step, but for the mixed mode operation flag. Inconsistent
    ''' types with a non-blank code have MixedMode_Used cleared and are listed under a header
    ''' written only when the count is above zero.
    ''' </summary>
    Private Sub RepairFile_HVAC_Types_Mixed_Mode_NotAvailable(ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim i As Integer, lCount As Integer, lHVACTypes As clsHVACTypes, lHVACType As clsHVACType, lName As String, lStringBuilderHelp As System.Text.StringBuilder, lStringIdent As New String(CChar(" "), 4)
        Dim lMixedMode_Used As Boolean, lMixedMode_Available As Boolean

        pOutCorrectionsDoneThisStep = False

        lStringBuilderHelp = New System.Text.StringBuilder
        lHVACTypes = basGlobalSettings.HVACTypes
        lCount = 0
        For i = 0 To lHVACTypes.HVACTypes.Count - 1
            lHVACType = lHVACTypes.HVACTypes(i)
            lMixedMode_Used = lHVACType.MixedMode_Used
            lMixedMode_Available = lHVACType.MixedMode_Available
            lName = lHVACType.Name

            ' Follows the same precedence as in the CHP step: (used And Not available) AndAlso
            ' code <> "", so types with a blank or Nothing code are skipped.
            If lMixedMode_Used And Not lMixedMode_Available AndAlso lHVACType.HVACType <> "" Then
                lHVACType.MixedMode_Used = False
                lCount = lCount + 1
                lStringBuilderHelp.Append("- ")
                lStringBuilderHelp.Append(String.Format("HVAC type: ""{0}""", lName))
                lStringBuilderHelp.Append(vbNewLine.ToString)
                lStringBuilderHelp.Append(lStringIdent.ToString)
                lStringBuilderHelp.Append("- Type: """ & lHVACType.HVACType & """")
                lStringBuilderHelp.Append(vbNewLine.ToString)
            End If
        Next

        If lCount > 0 Then
            Call MakeNewSection(pStringBuilder)
            pStringBuilder.Append("Some HVAC types were described as having mixed mode operation strategy, even though not applicable.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("These systems have been automatically edited so they no longer specify mixed mode operation strategy.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("(This might affect some calculation results.)")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("The HVAC types affected are listed below.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append(lStringBuilderHelp.ToString)
            pOutCorrectionsDoneThisStep = True
        End If

        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub


    ''' <summary>
    ''' For each district heating type, sets the seasonal efficiency default to the value the type
    ''' reads from the database and switches it to use that default. This step writes no report text
    ''' and never sets any flag. Its "this step" flag is always False on return, and the cumulative
    ''' flags are left as they were.
    ''' </summary>
    Private Sub RepairFile_HVAC_Types_District_Heating(ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim i As Integer, lHVACTypes As clsHVACTypes, lHVACType As clsHVACType, lValue As Single

        pOutCorrectionsDoneThisStep = False

        lHVACTypes = basGlobalSettings.HVACTypes

        For i = 0 To lHVACTypes.HVACTypes.Count - 1
            lHVACType = lHVACTypes.HVACTypes(i)
            If lHVACType.IsDistrictHeating Then
                lValue = lHVACType.Repair_HVAC_District_Heating_HEAT_GEN_SEFF_Default_GetFromDB()
                lHVACType.HEAT_GEN_SEFF_UseDefault = True
                ' Single.ToString uses the current culture, so a value such as 0.9 is stored as
                ' "0,9" under a culture that uses a decimal comma.
                lHVACType.HEAT_GEN_SEFF_Default = lValue.ToString
            End If
        Next

    End Sub

    ''' <summary>
    ''' Finds DHW types whose referenced HVAC type name no longer resolves to an existing HVAC type.
    ''' It blanks their heat generator type and reports each one with its previous value. A blank
    ''' reference is treated as "no reference" and is not reported.
    ''' </summary>
    Private Sub RepairFile_Lost_References_DHW_HVAC(ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)
        Dim lDHWType As clsDHWType, i As Integer, lHVACType As clsHVACType, lList As ArrayList, lDHWTypes As clsDHWTypes, lHeatGenTypeName As String
        Dim lStringIdent As String = New String(CChar(" "), 4)

        pOutCorrectionsDoneThisStep = False
        lList = New ArrayList
        lDHWTypes = basGlobalSettings.DHWTypes
        lHeatGenTypeName = ""
        lHVACType = Nothing

        ' Nothing entries in the DHW list are skipped here, and again in the reporting loop.
        For i = 0 To lDHWTypes.DHWTypes.Count - 1
            lDHWType = lDHWTypes.DHWTypes.Item(i)
            If Not lDHWType Is Nothing Then
                lHeatGenTypeName = lDHWType.GetReferencedHVACTypeName
                If lHeatGenTypeName <> "" Then
                    ' FindHVAC returning Nothing is what marks the reference as dangling. If the
                    ' name is found, the DHW type is left alone.
                    lHVACType = basGeometry.FindHVAC(lHeatGenTypeName)
                    If lHVACType Is Nothing Then
                        ' The Contains check keeps a DHW object that appears more than once in the
                        ' source list from being reported and reset twice.
                        If Not lList.Contains(lDHWType) Then lList.Add(lDHWType)
                    End If
                End If
            End If
        Next

        ' Unlike the HVAC steps, the repair happens inside the reporting loop: each type's old
        ' value is printed first and only then cleared. Swapping those two steps would lose the
        ' original value from the report.
        If lList.Count > 0 Then
            pOutCorrectionsDoneThisStep = True
            MakeNewSection(pStringBuilder)
            pStringBuilder.Append("The project contains DHW types that refer to HVAC types that no longer exist.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("The selected Heat Generator Type of the DHW will be set to blank.")
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append(vbNewLine.ToString)
            For i = 0 To lList.Count - 1
                lDHWType = lList.Item(i)
                If Not lDHWType Is Nothing Then
                    pStringBuilder.Append("- DHW Type """ & lDHWType.Name & """")
                    pStringBuilder.Append(vbNewLine.ToString)

                    pStringBuilder.Append(lStringIdent.ToString)
                    ' The value logged is the HeatGenType property as it stands just before it is
                    ' blanked on the next line, not the name returned by
                    ' GetReferencedHVACTypeName.
                    pStringBuilder.Append("- Original Heat Generator Type: """ & lDHWType.HeatGenType & """")
                    pStringBuilder.Append(vbNewLine.ToString)
                    lDHWType.HeatGenType = ""
                End If
            Next
            pStringBuilder.Append(vbNewLine.ToString)
            pStringBuilder.Append("Please select a suitable type of Heat Generator for the affected DHW type.")
            pStringBuilder.Append(vbNewLine.ToString)
        End If

        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep
    End Sub

    ''' <summary>
    ''' Starts a new report section. On an empty builder it does nothing, so the first section has
    ''' no leading separator. Otherwise, with pIncludeLine, it appends a newline, a rule of 108 "="
    ''' characters and a newline, and in every case ends with one more newline, which leaves a blank
    ''' line before the next text.
    ''' </summary>
    Public Sub MakeNewSection(ByRef lStringBuilderMsg As System.Text.StringBuilder, Optional ByVal pIncludeLine As Boolean = True)
        If lStringBuilderMsg.ToString.Length > 0 Then
            If pIncludeLine Then
                lStringBuilderMsg.Append(vbNewLine.ToString)
                ' StringBuilder.Append(Char, Integer) appends the character repeated that many
                ' times, here 108.
                lStringBuilderMsg.Append(CChar("="), 108)
                lStringBuilderMsg.Append(vbNewLine.ToString)
            End If
            lStringBuilderMsg.Append(vbNewLine.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Renders an HVAC/DHW repair table. Each entry gets a header line by kind. An entry whose kind
    ''' is neither HVAC nor DHW gets no header, but its detail lines are still written. In detailed
    ''' mode the entry's solar hot water systems are listed first, then its layer and zone usages,
    ''' each indented one level. The builder is passed ByVal, but it is a reference type, so the
    ''' appends are visible to the caller.
    ''' </summary>
    Public Sub OutputHVACorDHWTable(ByVal pTable As clsHVACandDHWRepairTable, ByVal pStringBuilder As System.Text.StringBuilder, ByVal pDetailed As Boolean)
        Dim i As Integer, iZone As Integer, iSES As Integer
        Dim lStringIndent As String = New String(CChar(" "), 4)
        Dim lEntry As clsHVACandDHWRepairTableEntry, lEntryZone As clsHVACandDHWRepairTableEntryLayerZone, lEntrySES As clsHVACandDHWRepairTableEntrySES


        For i = 0 To pTable.EntryCount - 1
            lEntry = pTable(i)
            Select Case lEntry.HVACandDHWRepairInfoKind
                Case Is = eHVACandDHWRepairInfoKind.HVAC
                    pStringBuilder.Append(String.Format("- HVAC type ""{0}""", lEntry.HVACorDHWName))
                    pStringBuilder.Append(vbNewLine.ToString)
                Case Is = eHVACandDHWRepairInfoKind.DHW
                    pStringBuilder.Append(String.Format("- DHW type ""{0}""", lEntry.HVACorDHWName))
                    pStringBuilder.Append(vbNewLine.ToString)
            End Select
            ' When pDetailed is False, only the one-line headers are written.
            If pDetailed Then
                For iSES = 0 To lEntry.EntryCountSES - 1
                    lEntrySES = lEntry.EntrySES(iSES)
                    pStringBuilder.Append(lStringIndent.ToString)
                    pStringBuilder.Append("- Solar Hot Water System """ & lEntrySES.SES.Name & """")
                    pStringBuilder.Append(vbNewLine.ToString)
                Next
                For iZone = 0 To lEntry.EntryCount - 1
                    lEntryZone = lEntry(iZone)
                    pStringBuilder.Append(lStringIndent.ToString)
                    pStringBuilder.Append("- Layer ")
                    pStringBuilder.Append(lEntryZone.Layer.LayerNumber)
                    pStringBuilder.Append(" - Zone """ & lEntryZone.Zone.Name & """")
                    pStringBuilder.Append(vbNewLine.ToString)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Renders a table of construction or glass types that no longer exist. The label ("Glass
    ''' type", "Door construction" and so on) comes from the table's InfoKind rather than from each
    ''' entry, so every entry in one table shares the same label. Detailed mode adds global window
    ''' setting usages (for glass types only), then zones, surfaces and per-surface usages, with a
    ''' blank line after each entry. Summary mode writes only the label and name line for each
    ''' entry.
    ''' </summary>
    Private Sub OutputConstructionGlassTypeTable(ByVal pConstructionGlassTypeNotExistTable As clsConstructionGlassTypeLogInfoTable, ByVal pStringBuilder As System.Text.StringBuilder, ByVal pDetailed As Boolean)
        Dim i As Integer, iZone As Integer, iSurface As Integer, iEntry As Integer
        Dim lEntry As clsConstructionGlassTypeLogInfo
        Dim lEntryZone As clsConstructionGlassTypeLogInfoZone
        Dim lEntrySurface As clsConstructionGlassTypeLogInfoSurface
        Dim lEntrySurfaceEntry As clsConstructionGlassTypeLogInfoSurfaceEntry
        Dim lStringIndent As String = New String(CChar(" "), 4)
        Dim lStringHelp As String
        Dim JJ As Integer, lOpening As clsOpening

        If pDetailed Then
            For i = 0 To pConstructionGlassTypeNotExistTable.EntryCount - 1
                lEntry = pConstructionGlassTypeNotExistTable(i)
                Select Case pConstructionGlassTypeNotExistTable.InfoKind
                    Case Is = eRepairConstructionGlassTypeInfoKind.GlassType
                        pStringBuilder.Append("- Glass type '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.DoorConstruction
                        pStringBuilder.Append("- Door construction '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.WallExternalConstruction
                        pStringBuilder.Append("- External wall construction '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.WallInternalConstruction
                        pStringBuilder.Append("- Internal wall construction '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.FloorCeilingExternalConstruction
                        pStringBuilder.Append("- External floor/ceiling construction '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.FloorCeilingInternalConstruction
                        pStringBuilder.Append("- Internal floor/ceiling construction '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.RoofExternalConstruction
                        pStringBuilder.Append("- Roof construction '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.TSC
                        pStringBuilder.Append("- Solar collector '")
                End Select
                pStringBuilder.Append(lEntry.ConstructionGlassTypeName)
                pStringBuilder.Append("'")
                pStringBuilder.Append(vbNewLine.ToString)
                ' Only glass types can be referenced by the global window settings, so these two
                ' lines are checked only for that table kind.
                If pConstructionGlassTypeNotExistTable.InfoKind = eRepairConstructionGlassTypeInfoKind.GlassType Then
                    If lEntry.UsedForGlobalWindowsGlassTypeAbsolutePercentageChange Then
                        pStringBuilder.Append(lStringIndent)
                        pStringBuilder.Append("- Global Window Settings - Glass Type For Absolute Percentage Change")
                        pStringBuilder.Append(vbNewLine.ToString)
                    End If
                    If lEntry.UsedForGlobalWindowsGlassTypeSetGlazingAndWindowSettings Then
                        pStringBuilder.Append(lStringIndent)
                        pStringBuilder.Append("- Global Window Settings - Glass Type For Set Glazing And Window Settings")
                        pStringBuilder.Append(vbNewLine.ToString)
                    End If

                End If
                For iZone = 0 To lEntry.ZoneEntryCount - 1
                    lEntryZone = lEntry(iZone)
                    pStringBuilder.Append(lStringIndent)
                    pStringBuilder.Append("- Layer ")
                    pStringBuilder.Append(lEntryZone.Layer.LayerNumber)
                    pStringBuilder.Append(" - Zone '")
                    pStringBuilder.Append(lEntryZone.Zone.Name)
                    pStringBuilder.Append("'")
                    pStringBuilder.Append(vbNewLine.ToString)

                    For iSurface = 0 To lEntryZone.SurfaceEntryCount - 1
                        lEntrySurface = lEntryZone(iSurface)
                        ' A negative SurfaceIndex marks usages that are not tied to one polyhedron
                        ' face. These are grouped under "Surfaces inside zone" instead of a
                        ' numbered surface.
                        If lEntrySurface.SurfaceIndex >= 0 Then
                            pStringBuilder.Append(lStringIndent)
                            pStringBuilder.Append(lStringIndent)
                            pStringBuilder.Append("- ")
                            pStringBuilder.Append(basTreeView.GetSurfaceText(lEntryZone.Zone, lEntrySurface.Face, lEntrySurface.SurfaceIndex + 1, True))
                            pStringBuilder.Append(vbNewLine.ToString)
                        Else
                            pStringBuilder.Append(lStringIndent)
                            pStringBuilder.Append(lStringIndent)
                            pStringBuilder.Append("- ")
                            pStringBuilder.Append("Surfaces inside zone")
                            pStringBuilder.Append(vbNewLine.ToString)
                        End If

                        ' Each surface entry is written three indents deep. The wording depends on
                        ' EntryKind, and the suffix built just below depends on
                        ' SurfaceOrSurfacePart.
                        For iEntry = 0 To lEntrySurface.EntryCount - 1
                            lEntrySurfaceEntry = lEntrySurface(iEntry)
                            ' The suffix is appended only for the wall, floor/ceiling and roof
                            ' construction kinds. The opening and override kinds ignore it. For
                            ' example, surface part 2 yields "Used as external construction type
                            ' for surface part 2".
                            lStringHelp = ""
                            Select Case lEntrySurfaceEntry.SurfaceOrSurfacePart
                                Case Is = eConstructionGlassTypeLogInfoSurfaceOrSurfacePart.SurfacePart
                                    lStringHelp = " for surface part " & lEntrySurfaceEntry.SurfacePartNumber
                                Case Is = eConstructionGlassTypeLogInfoSurfaceOrSurfacePart.SurfaceWhole
                                    lStringHelp = " for whole surface"
                                Case Is = eConstructionGlassTypeLogInfoSurfaceOrSurfacePart.UNDEFINED
                                    lStringHelp = ""
                                Case Is = eConstructionGlassTypeLogInfoSurfaceOrSurfacePart.SurfaceSameSpace
                                    lStringHelp = " for surface inside zone '" & lEntrySurfaceEntry.SurfaceSameSpaceName & "'"
                            End Select
                            pStringBuilder.Append(lStringIndent)
                            pStringBuilder.Append(lStringIndent)
                            pStringBuilder.Append(lStringIndent)
                            pStringBuilder.Append("- ")
                            Select Case lEntrySurfaceEntry.EntryKind
                                Case Is = eConstructionGlassTypeLogInfoSurfaceEntryKind.TSCTypeNotExistingOverride
                                    pStringBuilder.Append("Used for solar collector override")
                                Case Is = eConstructionGlassTypeLogInfoSurfaceEntryKind.GlassTypeNotExistingOverride
                                    pStringBuilder.Append("Used for glass override")
                                Case Is = eConstructionGlassTypeLogInfoSurfaceEntryKind.GlassTypeNotExistingOpening
                                    lOpening = lEntrySurfaceEntry.Opening
                                    pStringBuilder.Append("Used in Window ")
                                    pStringBuilder.Append(lEntrySurfaceEntry.WindowDoorNumber)
                                    pStringBuilder.Append(" - Area = ")
                                    ' The "0.##" format shows at most two decimals and drops
                                    ' trailing zeros, so an area of 2.5 prints as "2.5m²" and 3 as
                                    ' "3m²".
                                    pStringBuilder.Append(Format(lOpening.GetArea, "0.##"))
                                    pStringBuilder.Append("m²")
                                Case Is = eConstructionGlassTypeLogInfoSurfaceEntryKind.DoorConstructionNotExistingOpening
                                    lOpening = lEntrySurfaceEntry.Opening
                                    pStringBuilder.Append("Used in Door ")
                                    pStringBuilder.Append(lEntrySurfaceEntry.WindowDoorNumber)
                                    pStringBuilder.Append(" - Area = ")
                                    pStringBuilder.Append(Format(lOpening.GetArea, "0.##"))
                                    pStringBuilder.Append("m²")
                                Case Is = eConstructionGlassTypeLogInfoSurfaceEntryKind.WallExternalConstructionNotExistingOnSurface
                                    pStringBuilder.Append("Used as external construction type")
                                    pStringBuilder.Append(lStringHelp)
                                Case Is = eConstructionGlassTypeLogInfoSurfaceEntryKind.WallInternalConstructionNotExistingOnSurface
                                    pStringBuilder.Append("Used as internal construction type")
                                    pStringBuilder.Append(lStringHelp)
                                Case Is = eConstructionGlassTypeLogInfoSurfaceEntryKind.FloorCeilingExternalConstructionNotExistingOnSurface
                                    pStringBuilder.Append("Used as external construction type")
                                    pStringBuilder.Append(lStringHelp)
                                Case Is = eConstructionGlassTypeLogInfoSurfaceEntryKind.FloorCeilingInternalConstructionNotExistingOnSurface
                                    pStringBuilder.Append("Used as internal construction type")
                                    pStringBuilder.Append(lStringHelp)
                                Case Is = eConstructionGlassTypeLogInfoSurfaceEntryKind.RoofExternalConstructionNotExistingOnSurface
                                    pStringBuilder.Append("Used as external construction type")
                                    pStringBuilder.Append(lStringHelp)
                            End Select
                            pStringBuilder.Append(vbNewLine.ToString)
                        Next
                    Next
                Next
                ' This blank line separates entries in detailed mode only. The summary list below
                ' has no gaps.
                pStringBuilder.Append(vbNewLine.ToString)
            Next
        Else
            ' Summary mode repeats the same label selection as the detailed branch but writes only
            ' one line per entry.
            For JJ = 0 To pConstructionGlassTypeNotExistTable.EntryCount - 1
                lEntry = pConstructionGlassTypeNotExistTable(JJ)
                Select Case pConstructionGlassTypeNotExistTable.InfoKind
                    Case Is = eRepairConstructionGlassTypeInfoKind.GlassType
                        pStringBuilder.Append("- Glass type '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.DoorConstruction
                        pStringBuilder.Append("- Door construction '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.WallExternalConstruction
                        pStringBuilder.Append("- External wall construction '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.WallInternalConstruction
                        pStringBuilder.Append("- Internal wall construction '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.FloorCeilingExternalConstruction
                        pStringBuilder.Append("- External floor/ceiling construction '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.FloorCeilingInternalConstruction
                        pStringBuilder.Append("- Internal floor/ceiling construction '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.RoofExternalConstruction
                        pStringBuilder.Append("- Roof construction '")
                    Case Is = eRepairConstructionGlassTypeInfoKind.TSC
                        pStringBuilder.Append("- Solar collector '")
                End Select
                pStringBuilder.Append(lEntry.ConstructionGlassTypeName)
                pStringBuilder.Append("'")
                pStringBuilder.Append(vbNewLine.ToString)
            Next
        End If

    End Sub

End Module
