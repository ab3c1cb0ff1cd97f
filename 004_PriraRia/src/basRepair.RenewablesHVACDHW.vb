' Repairs project data for DHW types, solar hot water systems, photovoltaic systems, wind turbines
' and HVAC types. Each routine fixes one kind of problem directly on the loaded objects and
' appends a readable report section to the shared StringBuilder. All routines share the same ByRef
' flags: the ThisStep flag is reset at entry, set when the routine changed or reported something,
' and OR-ed into the cumulative pOutCorrectionsDone. Some routines also OR it into
' pOutErrorsRelevantForCalculationFound, so a caller can run the routines in sequence and the
' flags only ever accumulate. Name repairs come in two forms: invalid-character cleanup, which
' also moves references through RenameObjectReferences, and duplicate-name repair, which groups
' objects by name and renames every member of each group. With Option Strict Off, items taken from
' untyped ArrayLists go into typed variables without explicit casts, so an item of another type
' fails only at run time.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Collections
Imports System.Object


Partial Module basRepair

    ''' <summary>
    ''' Cleans invalid characters out of every DHW type name in pDHWTypes, renames the affected
    ''' types and their references, and writes one report section listing each rename as old name
    ''' followed by new name. Only correction flags are set; pOutErrorsRelevantForCalculationFound
    ''' keeps whatever value the caller passed in.
    ''' </summary>
    Private Sub RepairFile_Invalid_Characters_DHW(ByRef pDHWTypes As clsDHWTypes, ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)

        Dim i As Integer

        'From which object the names are taken:
        Dim LObjectNamesCarbonChecker As String = OBJECT_NAME_PREFIX_DHW_TYPE

        'Object name prefixes used in file to repair and in CC_Settings.xml:
        Dim LObjectNamePrefix As String = OBJECT_NAME_PREFIX_DHW_TYPE

        Dim lCarbonCheckers As Collections.ArrayList
        Dim LCarbonChecker As clsDHWType

        Dim LTextPart1 As String = "DHW types with invalid characters detected in project file:"
        ' Rename lines are collected here first, so the section heading and MakeNewSection are
        ' written only when at least one name actually changed.
        Dim LText As New System.Text.StringBuilder

        Dim LObjectName As String
        Dim LObjectNameOld As String


        ' Per-object flag that GetTextRepaired reports through its second argument; it is read
        ' right after each call, so every iteration sees a fresh value.
        Dim bCorrectionDoneThisObject As Boolean

        ' Reset before the loop so this step reports only its own corrections, not those of an
        ' earlier step.
        pOutCorrectionsDoneThisStep = False

        LObjectNameOld = ""
        LObjectName = ""


        'BEGIN********* Insert here all object types **********
        '****************************************************************

        lCarbonCheckers = pDHWTypes.DHWTypes

        ' Walks the list by index while names inside it are being replaced; only the Name property
        ' changes, so Count and positions stay stable.
        For i = 0 To lCarbonCheckers.Count - 1
            LCarbonChecker = lCarbonCheckers.Item(i)
            ' Restarted at zero for every object, so no index carries over from the previous
            ' rename.
            Dim LNameIndex As Integer = 0
            LObjectNameOld = LCarbonChecker.Name
            ' Returns the cleaned name and raises bCorrectionDoneThisObject when the original
            ' contained something that had to be repaired.
            LObjectName = GetTextRepaired(LObjectNameOld, bCorrectionDoneThisObject)
            LObjectName = Trim(LObjectName)
            ' If the cleaned and trimmed name is empty, the type prefix is used as the base name,
            ' so a renamed object never ends up with an empty name.
            If LObjectName = "" Then
                LObjectName = LObjectNamePrefix
            End If
            ' Accumulates across objects: one repaired name is enough to make the whole step count
            ' as corrected.
            pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or bCorrectionDoneThisObject

            ' Objects whose flag stays off keep their original Name; the trimmed value computed
            ' above is discarded for them.
            If bCorrectionDoneThisObject Then
                LText.Append(LObjectNamesCarbonChecker)
                LText.Append(" """)
                ' The old name is written before the assignment below overwrites Name, so each
                ' report line reads old name first, then new name.
                LText.Append(LCarbonChecker.Name)
                LText.Append("""")
                LText.Append(" renamed to """)
                ' The new name is built from the cleaned base, the index and the full DHW type
                ' list. RenameObjectReferences runs after this assignment and receives both the
                ' old name and the already renamed object.
                LCarbonChecker.Name = GetNewObjectNameInvalidCharacters(LObjectName, _
                                                                      LNameIndex, _
                                                                      lCarbonCheckers)
                'Rename also all references:
                RenameObjectReferences(LObjectNameOld, _
                                       LCarbonChecker, _
                                       eExternalInternal.NOT_DEFINED)

                ' Read back after the assignment, so the report shows the name actually stored,
                ' not the cleaned base.
                LText.Append(LCarbonChecker.Name)
                LText.Append("""")
                LText.Append(vbCrLf)

            End If

        Next i

        '****************************************************************
        'END********* Insert here all object types **********



        If pOutCorrectionsDoneThisStep Then

            ' Opens a separate section in the shared report before the heading is written.
            MakeNewSection(pStringBuilder, True)

            pStringBuilder.Append(LTextPart1)
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append(vbCrLf)
            ' Appends the collected rename lines below the heading and one blank line.
            pStringBuilder.Append(LText.ToString)
        End If

        ' Cumulative flag: it stays True if an earlier step set it, even when this step changed
        ' nothing.
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub

    ''' <summary>
    ''' Finds solar hot water systems that share a name and renames every member of each such group.
    ''' Each rename is reported, and the step counts both as a correction and as an error relevant
    ''' for calculation.
    ''' </summary>
    Private Sub RepairFile_Duplicate_Names_SES(ByRef pSESs As clsRenewablesArraylist, ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)

        pOutCorrectionsDoneThisStep = False


        Dim LSES As clsSES
        Dim LSESRepairInfo As clsSESRepairInfo

        ' Maps each name to its group. Hashtable compares string keys exactly, so names that
        ' differ only in letter case form separate groups. A system whose Name is Nothing would
        ' make ContainsKey throw.
        Dim lSESRepairInfos As Hashtable = New Hashtable
        ' Holds the groups in the order their names first appear, because enumerating the
        ' Hashtable would give an order that is not defined; the report follows this list.
        Dim lSESsAllSESRepairInfos As ArrayList = New ArrayList
        ' Only groups with more than one member end up here; they drive both the renaming and the
        ' report.
        Dim lSESRepairInfosWhereDuplicatesFound As ArrayList = New ArrayList

        Dim j As Integer
        Dim k As Integer


        ' Grouping pass. Example: names A, B, A give group A with two systems and group B with
        ' one, listed in the order A, B.
        For j = 0 To pSESs.Count - 1
            LSES = pSESs.Item(j)

            ' The first system with a given name creates its group; later systems with that name
            ' join the existing group.
            If Not lSESRepairInfos.ContainsKey(LSES.Name) Then
                LSESRepairInfo = New clsSESRepairInfo(LSES.Name)
                lSESRepairInfos.Add(LSES.Name, LSESRepairInfo)
                lSESsAllSESRepairInfos.Add(LSESRepairInfo)
            Else
                LSESRepairInfo = lSESRepairInfos.Item(LSES.Name)
            End If
            ' Every system is added, the first one included, so a group's count equals the number
            ' of systems sharing that name.
            LSESRepairInfo.SESAdd(LSES)
        Next j
        ' The lookup table is needed only for grouping; the ordered list still holds every group
        ' after this.
        lSESRepairInfos.Clear()
        lSESRepairInfos = Nothing

        For k = 0 To lSESsAllSESRepairInfos.Count - 1
            LSESRepairInfo = lSESsAllSESRepairInfos.Item(k)
            ' A group with exactly one member has a unique name and is left alone.
            If LSESRepairInfo.SESCount > 1 Then
                lSESRepairInfosWhereDuplicatesFound.Add(LSESRepairInfo)
            End If
        Next k

        lSESsAllSESRepairInfos.Clear()
        lSESsAllSESRepairInfos = Nothing

        ' Without duplicates, nothing is written and the ThisStep flag stays False.
        If lSESRepairInfosWhereDuplicatesFound.Count > 0 Then

            Dim l As Integer

            ' Starts the report section once, before any rename line for this object kind.
            MakeNewSection(pStringBuilder, True)

            Dim LTextPart1 As String = ""

            Dim LObjectNamesCarbonChecker As String = ""
            'From which object the names are taken:
            LTextPart1 = "Duplicate names of solar hot water systems detected in project file:"
            ' Label printed in front of each old name in the report lines.
            LObjectNamesCarbonChecker = "Solar Hot Water System"

            ' Name list from the global settings, handed to GetNewObjectNameRepair with every
            ' rename.
            Dim lObjectNames As ArrayList = basGlobalSettings.SESs

            pStringBuilder.Append(LTextPart1)
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append(vbCrLf)

            For k = 0 To lSESRepairInfosWhereDuplicatesFound.Count - 1
                LSESRepairInfo = lSESRepairInfosWhereDuplicatesFound.Item(k)

                ' All members of a group are renamed, the first one included, with l running from
                ' 0 to count minus one. Example: three systems named A are renamed with indices 0,
                ' 1 and 2.
                For l = 0 To LSESRepairInfo.SESCount - 1
                    LSES = LSESRepairInfo(l)
                    pStringBuilder.Append(LObjectNamesCarbonChecker)
                    pStringBuilder.Append(" """)
                    ' Written before the assignment below, so each line shows the shared old name
                    ' and then the new one.
                    pStringBuilder.Append(LSES.Name)
                    pStringBuilder.Append("""")
                    pStringBuilder.Append(" renamed to """)
                    ' The position inside the group is passed as the index, so members of the same
                    ' group never share an index.
                    LSES.Name = GetNewObjectNameRepair(LSES.Name, _
                                                     l, _
                                                     lObjectNames)

                    pStringBuilder.Append(LSES.Name)
                    pStringBuilder.Append("""")
                    pStringBuilder.Append(vbCrLf)

                Next l

            Next k

            ' Set only after at least one group was renamed.
            pOutCorrectionsDoneThisStep = True

        End If

        ' Duplicate names are treated as errors relevant for calculation, in addition to being
        ' recorded as corrections.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub

    ''' <summary>
    ''' Same invalid-character repair as for DHW types, applied to the solar hot water system list.
    ''' The renamed systems are reported in one section, and only correction flags are set.
    ''' </summary>
    Private Sub RepairFile_Invalid_Characters_SES(ByRef pSESs As clsRenewablesArraylist, ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)

        Dim i As Integer

        'From which object the names are taken:
        Dim LObjectNamesCarbonChecker As String = OBJECT_NAME_PREFIX_SES

        'Object name prefixes used in file to repair and in CC_Settings.xml:
        Dim LObjectNamePrefix As String = OBJECT_NAME_PREFIX_SES

        Dim lCarbonCheckers As ArrayList
        Dim LCarbonChecker As clsSES

        Dim LTextPart1 As String = "Solar hot water systems with invalid characters detected in project file:"
        ' Buffers the rename lines so the heading appears only if at least one system was renamed.
        Dim LText As New System.Text.StringBuilder

        Dim LObjectName As String
        Dim LObjectNameOld As String


        Dim bCorrectionDoneThisObject As Boolean

        ' Reset at entry so a True value coming from the caller cannot leak into this step's
        ' result.
        pOutCorrectionsDoneThisStep = False

        LObjectNameOld = ""
        LObjectName = ""


        'BEGIN********* Insert here all object types **********
        '****************************************************************

        lCarbonCheckers = pSESs

        ' The list being repaired is also the list passed to GetNewObjectNameInvalidCharacters, so
        ' renames made earlier in this loop are already in that list when later names are built.
        For i = 0 To lCarbonCheckers.Count - 1
            LCarbonChecker = lCarbonCheckers.Item(i)
            ' Reinitialised for each system before the rename call.
            Dim LNameIndex As Integer = 0
            LObjectNameOld = LCarbonChecker.Name
            ' The cleaned name comes back as the result; the flag tells whether anything had to be
            ' repaired.
            LObjectName = GetTextRepaired(LObjectNameOld, bCorrectionDoneThisObject)
            LObjectName = Trim(LObjectName)
            ' Fallback for names that are empty after cleaning and trimming: the solar hot water
            ' system prefix becomes the base name.
            If LObjectName = "" Then
                LObjectName = LObjectNamePrefix
            End If

            ' Once any system is corrected, the step stays marked as corrected for the rest of the
            ' loop.
            pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or bCorrectionDoneThisObject

            ' Systems that needed no repair keep their stored name untouched.
            If bCorrectionDoneThisObject Then
                LText.Append(LObjectNamesCarbonChecker)
                LText.Append(" """)
                ' Captured before Name is reassigned, which keeps the old name in the report line.
                LText.Append(LCarbonChecker.Name)
                LText.Append("""")
                LText.Append(" renamed to """)
                ' RenameObjectReferences follows with the old name and the renamed system, so
                ' references are updated only after the new name is in place.
                LCarbonChecker.Name = GetNewObjectNameInvalidCharacters(LObjectName, _
                                                                      LNameIndex, _
                                                                      lCarbonCheckers)
                'Rename also all references:
                RenameObjectReferences(LObjectNameOld, _
                                       LCarbonChecker, _
                                       eExternalInternal.NOT_DEFINED)

                ' The final stored name completes the line begun above.
                LText.Append(LCarbonChecker.Name)
                LText.Append("""")
                LText.Append(vbCrLf)

            End If

        Next i

        '****************************************************************
        'END********* Insert here all object types **********


        If pOutCorrectionsDoneThisStep Then

            ' A new section is opened only when the buffered text is about to be written.
            MakeNewSection(pStringBuilder, True)

            pStringBuilder.Append(LTextPart1)
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append(LText.ToString)
        End If


        ' Only the cumulative correction flag is raised; the errors flag is left as it was passed
        ' in.
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep


    End Sub

    ''' <summary>
    ''' Groups photovoltaic systems by name and renames every member of each group of duplicates.
    ''' Each rename is reported, and both outgoing flags are raised when any rename happened.
    ''' </summary>
    Private Sub RepairFile_Duplicate_Names_PVS(ByRef pPVSs As clsRenewablesArraylist, ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)

        pOutCorrectionsDoneThisStep = False


        Dim LPVS As clsPVS
        Dim LPVSRepairInfo As clsPVSRepairInfo

        ' Lookup from name to group, with exact key comparison; a Nothing name would make
        ' ContainsKey throw.
        Dim lPVSRepairInfos As Hashtable = New Hashtable
        ' Keeps the groups in first-seen order so the report order is predictable.
        Dim lPVSsAllPVSRepairInfos As ArrayList = New ArrayList
        Dim lPVSRepairInfosWhereDuplicatesFound As ArrayList = New ArrayList

        Dim j As Integer
        Dim k As Integer


        ' Example: names P1, P1, P2 give group P1 with two systems and group P2 with one; only P1
        ' is renamed.
        For j = 0 To pPVSs.Count - 1
            LPVS = pPVSs.Item(j)

            ' Creates a group on first sight of a name and registers it both in the lookup and in
            ' the ordered list.
            If Not lPVSRepairInfos.ContainsKey(LPVS.Name) Then
                LPVSRepairInfo = New clsPVSRepairInfo(LPVS.Name)
                lPVSRepairInfos.Add(LPVS.Name, LPVSRepairInfo)
                lPVSsAllPVSRepairInfos.Add(LPVSRepairInfo)
            Else
                LPVSRepairInfo = lPVSRepairInfos.Item(LPVS.Name)
            End If
            ' Every system is added, including the one that created the group.
            LPVSRepairInfo.PVSAdd(LPVS)
        Next j
        ' The lookup is dropped once grouping is complete; the ordered list still holds all
        ' groups.
        lPVSRepairInfos.Clear()
        lPVSRepairInfos = Nothing

        For k = 0 To lPVSsAllPVSRepairInfos.Count - 1
            LPVSRepairInfo = lPVSsAllPVSRepairInfos.Item(k)
            ' Keeps only names used by two or more systems.
            If LPVSRepairInfo.PVSCount > 1 Then
                lPVSRepairInfosWhereDuplicatesFound.Add(LPVSRepairInfo)
            End If
        Next k

        lPVSsAllPVSRepairInfos.Clear()
        lPVSsAllPVSRepairInfos = Nothing

        ' The report section and the renames happen only when duplicates exist.
        If lPVSRepairInfosWhereDuplicatesFound.Count > 0 Then

            Dim l As Integer

            MakeNewSection(pStringBuilder, True)

            Dim LTextPart1 As String = ""

            Dim LObjectNamesCarbonChecker As String = ""
            'From which object the names are taken:
            LTextPart1 = "Duplicate names of photovoltaic systems detected in project file:"
            ' The type prefix serves as the label in each report line.
            LObjectNamesCarbonChecker = OBJECT_NAME_PREFIX_PVS

            ' Global name list passed to GetNewObjectNameRepair for each new name.
            Dim lObjectNames As ArrayList = basGlobalSettings.PVSs

            pStringBuilder.Append(LTextPart1)
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append(vbCrLf)

            For k = 0 To lPVSRepairInfosWhereDuplicatesFound.Count - 1
                LPVSRepairInfo = lPVSRepairInfosWhereDuplicatesFound.Item(k)

                ' Renames all members of a group, using their position 0, 1, 2 and so on as the
                ' index.
                For l = 0 To LPVSRepairInfo.PVSCount - 1
                    LPVS = LPVSRepairInfo(l)
                    pStringBuilder.Append(LObjectNamesCarbonChecker)
                    pStringBuilder.Append(" """)
                    ' Old name recorded before it is replaced.
                    pStringBuilder.Append(LPVS.Name)
                    pStringBuilder.Append("""")
                    pStringBuilder.Append(" renamed to """)
                    ' The index differs for each member of the same group, so the members are
                    ' passed distinct arguments.
                    LPVS.Name = GetNewObjectNameRepair(LPVS.Name, _
                                                     l, _
                                                     lObjectNames)

                    pStringBuilder.Append(LPVS.Name)
                    pStringBuilder.Append("""")
                    pStringBuilder.Append(vbCrLf)

                Next l

            Next k

            ' Marks the step as corrected only after the renames above.
            pOutCorrectionsDoneThisStep = True

        End If


        ' Duplicate photovoltaic names count as calculation-relevant errors as well as
        ' corrections.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub

    ''' <summary>
    ''' Invalid-character repair for photovoltaic system names. It cleans each name, renames the
    ''' flagged systems and their references, and reports them in one section.
    ''' </summary>
    Private Sub RepairFile_Invalid_Characters_PVS(ByRef pPVSs As clsRenewablesArraylist, ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)

        Dim i As Integer

        'From which object the names are taken:
        Dim LObjectNamesCarbonChecker As String = OBJECT_NAME_PREFIX_PVS

        'Object name prefixes used in file to repair and in CC_Settings.xml:
        Dim LObjectNamePrefix As String = OBJECT_NAME_PREFIX_PVS

        Dim lCarbonCheckers As ArrayList
        Dim LCarbonChecker As clsPVS

        Dim LTextPart1 As String = "Photovoltaic systems with invalid characters detected in project file:"
        ' Lines accumulate here and reach the shared report only if some name changed.
        Dim LText As New System.Text.StringBuilder

        Dim LObjectName As String
        Dim LObjectNameOld As String


        Dim bCorrectionDoneThisObject As Boolean

        ' Cleared at entry so this step's result depends only on this list.
        pOutCorrectionsDoneThisStep = False

        LObjectNameOld = ""
        LObjectName = ""


        'BEGIN********* Insert here all object types **********
        '****************************************************************

        lCarbonCheckers = pPVSs

        ' Index loop over the photovoltaic list; renaming only replaces Name, so the loop bounds
        ' stay valid.
        For i = 0 To lCarbonCheckers.Count - 1
            LCarbonChecker = lCarbonCheckers.Item(i)
            ' Fresh index for each system.
            Dim LNameIndex As Integer = 0
            LObjectNameOld = LCarbonChecker.Name
            ' Returns the cleaned name and sets the per-object flag when something was repaired.
            LObjectName = GetTextRepaired(LObjectNameOld, bCorrectionDoneThisObject)
            LObjectName = Trim(LObjectName)
            ' An empty result after cleaning falls back to the photovoltaic prefix as the base
            ' name.
            If LObjectName = "" Then
                LObjectName = LObjectNamePrefix
            End If
            ' Any single correction marks the whole step as corrected.
            pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or bCorrectionDoneThisObject

            ' Unflagged systems keep their original, untrimmed name.
            If bCorrectionDoneThisObject Then
                LText.Append(LObjectNamesCarbonChecker)
                LText.Append(" """)
                ' The old name is appended before the assignment replaces it.
                LText.Append(LCarbonChecker.Name)
                LText.Append("""")
                LText.Append(" renamed to """)
                ' The new name is built from the cleaned base, the index and the photovoltaic
                ' list. References are renamed afterwards from the old name.
                LCarbonChecker.Name = GetNewObjectNameInvalidCharacters(LObjectName, _
                                                                      LNameIndex, _
                                                                      lCarbonCheckers)
                'Rename also all references:
                RenameObjectReferences(LObjectNameOld, _
                                       LCarbonChecker, _
                                       eExternalInternal.NOT_DEFINED)

                ' Appends the name as actually stored after the rename.
                LText.Append(LCarbonChecker.Name)
                LText.Append("""")
                LText.Append(vbCrLf)

            End If

        Next i

        '****************************************************************
        'END********* Insert here all object types **********



        If pOutCorrectionsDoneThisStep Then

            ' Separates this block from earlier text in the shared report.
            MakeNewSection(pStringBuilder, True)

            pStringBuilder.Append(LTextPart1)
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append(LText.ToString)
        End If

        ' Only the cumulative correction flag is updated here.
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub

    ''' <summary>
    ''' Finds wind turbines that share a name and renames every member of each such group. Each
    ''' rename is reported, and both flags are raised when duplicates are found.
    ''' </summary>
    Private Sub RepairFile_Duplicate_Names_WindGen(ByRef pWindGens As clsRenewablesArraylist, ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)

        pOutCorrectionsDoneThisStep = False


        Dim LWindgen As clsWindGen
        Dim LWindgenRepairInfo As clsWindgenRepairInfo

        ' Name-to-group lookup with exact key comparison; a turbine whose Name is Nothing would
        ' make ContainsKey throw.
        Dim lWindgenRepairInfos As Hashtable = New Hashtable
        ' Records the groups in the order their names first occur, which fixes the order of the
        ' report lines.
        Dim lWindgensAllWindgenRepairInfos As ArrayList = New ArrayList
        Dim lWindgenRepairInfosWhereDuplicatesFound As ArrayList = New ArrayList

        Dim j As Integer
        Dim k As Integer


        ' Example: names W, W, W form one group of three, and all three turbines are renamed
        ' below.
        For j = 0 To pWindGens.Count - 1
            LWindgen = pWindGens.Item(j)

            ' A group is created on the first turbine with a name; later ones reuse it.
            If Not lWindgenRepairInfos.ContainsKey(LWindgen.Name) Then
                LWindgenRepairInfo = New clsWindgenRepairInfo(LWindgen.Name)
                lWindgenRepairInfos.Add(LWindgen.Name, LWindgenRepairInfo)
                lWindgensAllWindgenRepairInfos.Add(LWindgenRepairInfo)
            Else
                LWindgenRepairInfo = lWindgenRepairInfos.Item(LWindgen.Name)
            End If
            ' Adds each turbine to its group, so the group count equals the number of turbines
            ' with that name.
            LWindgenRepairInfo.WindgenAdd(LWindgen)
        Next j
        ' Lookup no longer needed after grouping.
        lWindgenRepairInfos.Clear()
        lWindgenRepairInfos = Nothing

        For k = 0 To lWindgensAllWindgenRepairInfos.Count - 1
            LWindgenRepairInfo = lWindgensAllWindgenRepairInfos.Item(k)
            ' Groups of one are unique names and stay untouched.
            If LWindgenRepairInfo.WindgenCount > 1 Then
                lWindgenRepairInfosWhereDuplicatesFound.Add(LWindgenRepairInfo)
            End If
        Next k

        lWindgensAllWindgenRepairInfos.Clear()
        lWindgensAllWindgenRepairInfos = Nothing

        ' Everything below runs only when at least one duplicate group exists.
        If lWindgenRepairInfosWhereDuplicatesFound.Count > 0 Then

            Dim l As Integer

            MakeNewSection(pStringBuilder, True)

            Dim LTextPart1 As String = ""

            Dim LObjectNamesCarbonChecker As String = ""
            'From which object the names are taken:
            LTextPart1 = "Duplicate names of wind turbines detected in project file:"
            ' Label printed before each old name.
            LObjectNamesCarbonChecker = OBJECT_NAME_PREFIX_WINDGEN

            ' Global wind turbine name list passed to the renaming helper.
            Dim lObjectNames As ArrayList = basGlobalSettings.WindGens

            pStringBuilder.Append(LTextPart1)
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append(vbCrLf)

            For k = 0 To lWindgenRepairInfosWhereDuplicatesFound.Count - 1
                LWindgenRepairInfo = lWindgenRepairInfosWhereDuplicatesFound.Item(k)

                ' All members get new names, the first one included, with indices 0 up to count
                ' minus one.
                For l = 0 To LWindgenRepairInfo.WindgenCount - 1
                    LWindgen = LWindgenRepairInfo(l)
                    pStringBuilder.Append(LObjectNamesCarbonChecker)
                    pStringBuilder.Append(" """)
                    ' Old name written before the reassignment.
                    pStringBuilder.Append(LWindgen.Name)
                    pStringBuilder.Append("""")
                    pStringBuilder.Append(" renamed to """)
                    ' The group position serves as the index, so turbines in the same group get
                    ' distinct arguments.
                    LWindgen.Name = GetNewObjectNameRepair(LWindgen.Name, _
                                                     l, _
                                                     lObjectNames)

                    pStringBuilder.Append(LWindgen.Name)
                    pStringBuilder.Append("""")
                    pStringBuilder.Append(vbCrLf)

                Next l

            Next k

            ' Set only once renames were written.
            pOutCorrectionsDoneThisStep = True

        End If

        ' Duplicates count as calculation-relevant errors as well as corrections.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub

    ''' <summary>
    ''' Invalid-character repair for wind turbine names, following the same clean, rename, move
    ''' references and report order as the other object kinds.
    ''' </summary>
    Private Sub RepairFile_Invalid_Characters_WindGen(ByRef pWindGens As clsRenewablesArraylist, ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)

        Dim i As Integer

        'From which object the names are taken:
        Dim LObjectNamesCarbonChecker As String = OBJECT_NAME_PREFIX_WINDGEN

        'Object name prefixes used in file to repair and in CC_Settings.xml:
        Dim LObjectNamePrefix As String = OBJECT_NAME_PREFIX_WINDGEN

        Dim lCarbonCheckers As ArrayList
        Dim LCarbonChecker As clsWindGen

        Dim LTextPart1 As String = "Wind turbines with invalid characters detected in project file:"
        ' Buffers the report lines until it is known whether any turbine was renamed.
        Dim LText As New System.Text.StringBuilder

        Dim LObjectName As String
        Dim LObjectNameOld As String


        Dim bCorrectionDoneThisObject As Boolean

        ' Reset at entry so the step reflects only this list.
        pOutCorrectionsDoneThisStep = False

        LObjectNameOld = ""
        LObjectName = ""


        'BEGIN********* Insert here all object types **********
        '****************************************************************

        lCarbonCheckers = pWindGens

        ' Walks the turbines by index; renaming does not change Count.
        For i = 0 To lCarbonCheckers.Count - 1
            LCarbonChecker = lCarbonCheckers.Item(i)
            ' Index restarted for each turbine.
            Dim LNameIndex As Integer = 0
            LObjectNameOld = LCarbonChecker.Name
            ' The cleaned name comes back from the helper, and the per-object flag is raised on
            ' repair.
            LObjectName = GetTextRepaired(LObjectNameOld, bCorrectionDoneThisObject)
            LObjectName = Trim(LObjectName)
            ' An empty cleaned name falls back to the wind turbine prefix.
            If LObjectName = "" Then
                LObjectName = LObjectNamePrefix
            End If
            ' Accumulates per-turbine corrections into the step flag.
            pOutCorrectionsDoneThisStep = pOutCorrectionsDoneThisStep Or bCorrectionDoneThisObject

            ' Only flagged turbines are renamed; the others keep their stored name.
            If bCorrectionDoneThisObject Then
                LText.Append(LObjectNamesCarbonChecker)
                LText.Append(" """)
                ' Old name first, captured before Name changes.
                LText.Append(LCarbonChecker.Name)
                LText.Append("""")
                LText.Append(" renamed to """)
                ' The new name is built from the cleaned base, the index and the turbine list.
                ' References follow with the old name once this assignment is done.
                LCarbonChecker.Name = GetNewObjectNameInvalidCharacters(LObjectName, _
                                                                      LNameIndex, _
                                                                      lCarbonCheckers)
                'Rename also all references:
                RenameObjectReferences(LObjectNameOld, _
                                       LCarbonChecker, _
                                       eExternalInternal.NOT_DEFINED)

                ' Completes the report line with the stored new name.
                LText.Append(LCarbonChecker.Name)
                LText.Append("""")
                LText.Append(vbCrLf)

            End If

        Next i

        '****************************************************************
        'END********* Insert here all object types **********



        If pOutCorrectionsDoneThisStep Then

            ' Section separator written just before the heading.
            MakeNewSection(pStringBuilder, True)

            pStringBuilder.Append(LTextPart1)
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append(LText.ToString)
        End If

        ' Raises only the cumulative correction flag.
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub


    ''' <summary>
    ''' Writes a notice for HVAC systems that are no longer supported, using the list it is given,
    ''' then runs the HVAC type validation in repair-log mode and appends its text as a separate
    ''' section. This method changes no HVAC type itself.
    ''' </summary>
    Private Sub RepairFile_HVAC_Types(ByVal pHVACTypeNoLongerSupportedList As ArrayList, _
                                      ByRef pStringBuilder As System.Text.StringBuilder, _
                                      ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                      ByRef pOutCorrectionsDone As Boolean, _
                                      ByRef pOutCorrectionsDoneThisStep As Boolean)

        Dim i As Integer
        Dim ii As Integer
        ' Always True, so both overall flags are raised whenever the unsupported list is not
        ' empty.
        Dim LBoolean As Boolean = True

        pOutCorrectionsDoneThisStep = False

        Dim LTextPart1 As String

        ' The whole notice, including its general explanation, is written only when the list has
        ' entries.
        If pHVACTypeNoLongerSupportedList.Count > 0 Then

            ' One section holds the general explanation and every affected system.
            MakeNewSection(pStringBuilder, True)

            pStringBuilder.Append("The project contains HVAC systems that are no longer supported.")
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append("For the affected HVAC types, the HVAC system was set to blank.")
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append("Please redefine the HVAC systems used in the affected HVAC types.")
            pStringBuilder.Append(vbCrLf)

            Dim LHVACType As String = ""

            Dim LHVACTypeNoLongerSupportedInfo As clsHVACTypeNoLongerSupportedInfo

            For i = 0 To pHVACTypeNoLongerSupportedList.Count - 1

                LHVACTypeNoLongerSupportedInfo = pHVACTypeNoLongerSupportedList.Item(i)

                ' Entries without any affected HVAC type add nothing to the report.
                If LHVACTypeNoLongerSupportedInfo.HVACTypeCarbonCheckerCount > 0 Then


                    ' Puts a blank line between this block and the text before it.
                    If pStringBuilder.ToString.Length > 0 Then
                        pStringBuilder.Append(vbCrLf)
                    End If

                    ' The affected system appears in quotes, followed by a dash-prefixed line for
                    ' each HVAC type that uses it.
                    LTextPart1 = String.Format("The following HVAC types use the ""{0}"" HVAC system, which is no longer supported:", _
                                              LHVACTypeNoLongerSupportedInfo.HVACTypeSBEMName)
                    pStringBuilder.Append(LTextPart1)
                    pStringBuilder.Append(vbCrLf)

                    pStringBuilder.Append(vbCrLf)
                    ' One line per affected HVAC type, in the order the info object returns them.
                    For ii = 0 To LHVACTypeNoLongerSupportedInfo.HVACTypeCarbonCheckerCount - 1
                        LHVACType = LHVACTypeNoLongerSupportedInfo.HVACTypeCarbonCheckerName(ii)
                        pStringBuilder.Append("- ")
                        pStringBuilder.Append(String.Format("HVAC type: ""{0}""", _
                                                 LHVACType))
                        pStringBuilder.Append(vbCrLf)

                    Next ii

                End If
            Next i


            ' The notice raises the overall flags directly but not pOutCorrectionsDoneThisStep;
            ' that flag depends only on the validation below.
            pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or LBoolean
            pOutCorrectionsDone = pOutCorrectionsDone Or LBoolean

        End If

        Dim LResult As String = ""
        ' Runs whether or not unsupported systems were found. An empty result means the validation
        ' had nothing to log.
        LResult = CheckHVACTypes_VALID(False, eReportingOption.RepairFileTextLog)
        If LResult.Length > 0 Then
            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append(LResult)
            ' Non-empty validation output is the only thing that sets this step's flag.
            pOutCorrectionsDoneThisStep = True
        End If

        ' ORs the validation outcome into both cumulative flags.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound _
                                                Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub

    ''' <summary>
    ''' Clears the DHW heat generator type "Direct (or off-peak) electricity" on every global DHW
    ''' type that uses it and lists the affected types. Since the setting becomes blank, the step
    ''' also counts as a calculation-relevant error.
    ''' </summary>
    Private Sub RepairFile_DHW_No_Longer_Supported_HeatGenType(ByRef pStringBuilder As System.Text.StringBuilder, _
                                                               ByRef pOutErrorsRelevantForCalculationFound As Boolean, _
                                                               ByRef pOutCorrectionsDone As Boolean, _
                                                               ByRef pOutCorrectionsDoneThisStep As Boolean)

        Dim j As Integer
        Dim i As Integer

        pOutCorrectionsDoneThisStep = False

        Dim LDHWType As clsDHWType

        ' Collects the DHW types that were changed, so they can be listed once all types have been
        ' checked.
        Dim LDHWTypesWithNoLongerSupportedHeatGeneratorType As New ArrayList
        Dim LDHWTypeForCalc As clsDHWType

        ' Works on the global DHW type list, not on a parameter, so the change is made directly on
        ' the loaded project.
        For j = 0 To basGlobalSettings.DHWTypes.DHWTypes.Count - 1
            LDHWType = basGlobalSettings.DHWTypes.DHWTypes.Item(j)
            ' Only an exact match with this text is treated as the unsupported type.
            If LDHWType.HeatGenType = "Direct (or off-peak) electricity" Then
                LDHWTypesWithNoLongerSupportedHeatGeneratorType.Add(LDHWType)
                ' Cleared in the same pass that finds it; the report below names the types but not
                ' their former value.
                LDHWType.HeatGenType = ""
            End If
        Next j


        ' Section and flags only when at least one DHW type was reset.
        If LDHWTypesWithNoLongerSupportedHeatGeneratorType.Count > 0 Then
            MakeNewSection(pStringBuilder, True)

            pStringBuilder.Append("For DHW the Heat Generator Type ""Direct (or off-peak) electricity"" " & _
                                  "is no longer supported and was reset to blank.")
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append("Please select an appropriate Heat Generator Type for the affected DHW " & _
                                  "before running a calculation.")
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append(vbCrLf)
            pStringBuilder.Append("The following DHW are affected:")
            pStringBuilder.Append(vbCrLf)

            ' Lists each reset type by name, indented with "  - ".
            For i = 0 To LDHWTypesWithNoLongerSupportedHeatGeneratorType.Count - 1
                LDHWTypeForCalc = LDHWTypesWithNoLongerSupportedHeatGeneratorType.Item(i)
                pStringBuilder.Append("  - " & LDHWTypeForCalc.Name)
                pStringBuilder.Append(vbCrLf)
            Next i

            ' The flag is raised only after the list was written.
            pOutCorrectionsDoneThisStep = True
        End If


        ' A blank heat generator type means the DHW needs attention before calculation, so the
        ' errors flag is raised too.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep


    End Sub

    ''' <summary>
    ''' Checks five optional numeric settings of every global DHW type. Values above 999999 are
    ''' clamped, and values with too many decimals are rounded in place. The per-type changes are
    ''' reported in one section that opens with a list of affected type names and then gives the
    ''' details.
    ''' </summary>
    Private Sub RepairFile_DHW_SETTINGS(ByRef pStringBuilder As System.Text.StringBuilder, ByRef pOutErrorsRelevantForCalculationFound As Boolean, ByRef pOutCorrectionsDone As Boolean, ByRef pOutCorrectionsDoneThisStep As Boolean)

        Dim ljj As Integer
        Dim lDHWType As clsDHWType
        Dim lDHWTypes As ArrayList
        Dim bChangeDone As Boolean

        pOutCorrectionsDoneThisStep = False

        ' Names of the changed DHW types, one per line, for the summary part of the report.
        Dim LChangeListOfLineItems As New System.Text.StringBuilder
        ' Detail part: each changed type's name followed by its buffered explanation lines.
        Dim LCorrectionList1 As New System.Text.StringBuilder
        ' Final section text: heading, then the name summary, then the details.
        Dim LCorrectionList2 As New System.Text.StringBuilder

        LCorrectionList2.Append("Optional settings of DHW Types were corrected:")
        LCorrectionList2.Append(vbCrLf)
        LCorrectionList2.Append(vbCrLf)

        ' Counts the changed DHW types; the section is written only when this is above zero.
        ljj = 0

        lDHWTypes = basGlobalSettings.DHWTypes.DHWTypes
        bChangeDone = False

        ' Each DHW type is checked separately; bChangeDone and the detail buffer start fresh for
        ' every type.
        For jjj As Integer = 0 To lDHWTypes.Count - 1
            lDHWType = lDHWTypes.Item(jjj)
            bChangeDone = False
            'Store volume:

            Dim LLineItemName As String
            Dim LValue As Single
            Dim LValueMax As Single
            Dim LLineItemAccuracy As Integer
            Dim LValueRounded As Single
            ' Declared with New inside the loop, so each DHW type starts with an empty buffer of
            ' detail lines.
            Dim LDHWBuffer As New System.Text.StringBuilder

            LLineItemName = "Storage Volume (litres)"
            LValue = lDHWType.StoreVol
            LValueMax = 999999
            LLineItemAccuracy = 2

            ' -1 marks an unset optional value and is skipped. Other negative values are not
            ' clamped and go through rounding only.
            If LValue <> -1 Then
                ' Clamp check. Example: 1500000 becomes 999999 and is reported with both numbers.
                If LValue > LValueMax Then
                    lDHWType.StoreVol = 999999
                    bChangeDone = True
                    LDHWBuffer.Append("  - ")
                    LDHWBuffer.Append(String.Format("{0}: Value {1} exceeds maximum value {2} and was set to maximum.", LLineItemName, LValue.ToString, LValueMax.ToString))
                    LDHWBuffer.Append(vbCrLf)
                Else
                    ' Math.Round works on Double and, under Option Strict Off, the result is
                    ' narrowed back to Single. Example: 12.345678 becomes 12.35, while 1.5 is
                    ' unchanged and produces no entry.
                    LValueRounded = Math.Round(LValue, LLineItemAccuracy)
                    ' Compared as Single, so a value that already has no more than two decimals
                    ' rounds back to itself and is not reported.
                    If LValue <> LValueRounded Then
                        lDHWType.StoreVol = LValueRounded
                        bChangeDone = True
                        LDHWBuffer.Append("  - ")
                        LDHWBuffer.Append(String.Format("{0}: Too many decimal places in {1}, the maximum decimals are {2}. The value was rounded to {3}.", _
                                                        LLineItemName, _
                                                        LValue.ToString, _
                                                        LLineItemAccuracy.ToString, _
                                                        LValueRounded.ToString))
                        LDHWBuffer.Append(vbCrLf)
                    End If
                End If
            End If


            '------------------------
            'Storage Losses MJ/month):
            LLineItemName = "Storage Losses MJ/month)"
            LValue = lDHWType.StoreLoss
            LValueMax = 999999
            LLineItemAccuracy = 2

            ' Same sentinel, clamp and two-decimal rounding as the storage volume, applied to
            ' storage losses.
            If LValue <> -1 Then
                If LValue > LValueMax Then
                    lDHWType.StoreLoss = 999999
                    bChangeDone = True
                    LDHWBuffer.Append("  - ")
                    LDHWBuffer.Append(String.Format("{0}: Value {1} exceeds maximum value {2} and was set to maximum.", LLineItemName, LValue.ToString, LValueMax.ToString))
                    LDHWBuffer.Append(vbCrLf)
                Else
                    LValueRounded = Math.Round(LValue, LLineItemAccuracy)
                    If LValue <> LValueRounded Then
                        lDHWType.StoreLoss = LValueRounded
                        bChangeDone = True
                        LDHWBuffer.Append("  - ")
                        LDHWBuffer.Append(String.Format("{0}: Too many decimal places in {1}, the maximum decimals are {2}. The value was rounded to {3}.", _
                                                        LLineItemName, _
                                                        LValue.ToString, _
                                                        LLineItemAccuracy.ToString, _
                                                        LValueRounded.ToString))
                        LDHWBuffer.Append(vbCrLf)
                    End If
                End If
            End If


            '------------------------
            'Circulation Losses (W/m):
            LLineItemName = "Circulation Losses (W/m)"
            LValue = lDHWType.CircLoss
            LValueMax = 999999
            LLineItemAccuracy = 2

            ' Circulation losses follow the same rules: -1 is skipped, values above 999999 are
            ' clamped, and others are rounded to two decimals.
            If LValue <> -1 Then
                If LValue > LValueMax Then
                    lDHWType.CircLoss = 999999
                    bChangeDone = True
                    LDHWBuffer.Append("  - ")
                    LDHWBuffer.Append(String.Format("{0}: Value {1} exceeds maximum value {2} and was set to maximum.", LLineItemName, LValue.ToString, LValueMax.ToString))
                    LDHWBuffer.Append(vbCrLf)
                Else
                    LValueRounded = Math.Round(LValue, LLineItemAccuracy)
                    If LValue <> LValueRounded Then
                        lDHWType.CircLoss = LValueRounded
                        bChangeDone = True
                        LDHWBuffer.Append("  - ")
                        LDHWBuffer.Append(String.Format("{0}: Too many decimal places in {1}, the maximum decimals are {2}. The value was rounded to {3}.", _
                                                        LLineItemName, _
                                                        LValue.ToString, _
                                                        LLineItemAccuracy.ToString, _
                                                        LValueRounded.ToString))
                        LDHWBuffer.Append(vbCrLf)
                    End If
                End If
            End If


            '------------------------
            'Pump Power (kW):
            LLineItemName = "Pump Power (kW)"
            LValue = lDHWType.SecPumpPower
            LValueMax = 999999
            ' Pump power keeps three decimals instead of two. Example: 0.12345 becomes 0.123.
            LLineItemAccuracy = 3

            If LValue <> -1 Then
                If LValue > LValueMax Then
                    lDHWType.SecPumpPower = 999999
                    bChangeDone = True
                    LDHWBuffer.Append("  - ")
                    LDHWBuffer.Append(String.Format("{0}: Value {1} exceeds maximum value {2} and was set to maximum.", LLineItemName, LValue.ToString, LValueMax.ToString))
                    LDHWBuffer.Append(vbCrLf)
                Else
                    LValueRounded = Math.Round(LValue, LLineItemAccuracy)
                    If LValue <> LValueRounded Then
                        lDHWType.SecPumpPower = LValueRounded
                        bChangeDone = True
                        LDHWBuffer.Append("  - ")
                        LDHWBuffer.Append(String.Format("{0}: Too many decimal places in {1}, the maximum decimals are {2}. The value was rounded to {3}.", _
                                                        LLineItemName, _
                                                        LValue.ToString, _
                                                        LLineItemAccuracy.ToString, _
                                                        LValueRounded.ToString))
                        LDHWBuffer.Append(vbCrLf)
                    End If
                End If
            End If


            '------------------------
            'Loop Length (m):
            LLineItemName = "Loop Length (m)"
            LValue = lDHWType.SecLoopLength
            LValueMax = 999999
            LLineItemAccuracy = 2

            ' Loop length uses the same skip, clamp and two-decimal rounding as the other lengths
            ' and volumes.
            If LValue <> -1 Then
                If LValue > LValueMax Then
                    lDHWType.SecLoopLength = 999999
                    bChangeDone = True
                    LDHWBuffer.Append("  - ")
                    LDHWBuffer.Append(String.Format("{0}: Value {1} exceeds maximum value {2} and was set to maximum.", LLineItemName, LValue.ToString, LValueMax.ToString))
                    LDHWBuffer.Append(vbCrLf)
                Else
                    LValueRounded = Math.Round(LValue, LLineItemAccuracy)
                    If LValue <> LValueRounded Then
                        lDHWType.SecLoopLength = LValueRounded
                        bChangeDone = True
                        LDHWBuffer.Append("  - ")
                        LDHWBuffer.Append(String.Format("{0}: Too many decimal places in {1}, the maximum decimals are {2}. The value was rounded to {3}.", _
                                                        LLineItemName, _
                                                        LValue.ToString, _
                                                        LLineItemAccuracy.ToString, _
                                                        LValueRounded.ToString))
                        LDHWBuffer.Append(vbCrLf)
                    End If
                End If
            End If

            ' Only types with at least one adjusted value show up in the summary or the details.
            If bChangeDone Then

                LChangeListOfLineItems.Append("- ")
                LChangeListOfLineItems.Append(lDHWType.Name)
                LChangeListOfLineItems.Append(vbCrLf)

                LCorrectionList1.Append("- ")
                LCorrectionList1.Append(lDHWType.Name)
                LCorrectionList1.Append(vbCrLf)

                ' The detail lines for this type go directly under its name.
                LCorrectionList1.Append(LDHWBuffer.ToString)

                ' One count per changed type, not per changed value.
                ljj = ljj + 1
            End If
            ' Drops this type's buffer; the next iteration creates a new one.
            LDHWBuffer = Nothing
        Next
        'lDHWTypes ended

        LCorrectionList2.Append(LChangeListOfLineItems.ToString)
        ' The summary and the details are separated by a blank line.
        LCorrectionList2.Append(vbCrLf)
        LCorrectionList2.Append(vbCrLf)
        LCorrectionList2.Append(LCorrectionList1.ToString)


        ' With no changed type, the prepared heading is discarded and nothing is written.
        If ljj > 0 Then

            MakeNewSection(pStringBuilder, True)
            pStringBuilder.Append(LCorrectionList2.ToString)

            pOutCorrectionsDoneThisStep = True

        End If

        ' Adjusted DHW settings count both as corrections and as calculation-relevant errors.
        pOutErrorsRelevantForCalculationFound = pOutErrorsRelevantForCalculationFound Or pOutCorrectionsDoneThisStep
        pOutCorrectionsDone = pOutCorrectionsDone Or pOutCorrectionsDoneThisStep

    End Sub

End Module
