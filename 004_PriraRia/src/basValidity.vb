' Validates a building project before calculation and sets the validity colours and images of the
' main buttons. CheckBuildingValidity gathers message text from project settings, DHW and SHW
' systems, zone geometry and general checks, construction and glass counts, HVAC, CHP and solar
' collector checks, and any text at all makes the building invalid. The geometry part walks every
' layer and zone of the shared Layers collection. For each surface it compares the wall area left
' after adjacencies and percentage exclusions with the window, door and solar collector area. The
' button routines call the same Boolean and text checks to choose a colour or image index.
Option Explicit On

Module basValidity

    ''' <summary>
    ''' Error codes for HVAC type validation. UNDEFINED is the first member, so it has value 0,
    ''' which is what a variable of this type holds until it is assigned. Later members take
    ''' consecutive values in declaration order, so inserting a member shifts the number of every
    ''' member after it.
    ''' </summary>
    Enum eHVACError
        UNDEFINED
        NO_NAME_ENTERED
        HVAC_TYPE_NOT_SELECTED
        HEAT_SOURCE_NOT_SELECTED
        FUEL_TYPE_NOT_SELECTED
        HEATING_ECAS_INFORMATION_NOT_SELECTED
        HEATING_DEFAULT_HEATING_SEASONAL_EFFICIENCY_NOT_GET
        HVAC_PACK_CHILLER_TYPE_NOT_SELECTED
        HVAC_PACK_CHILLER_KW_NOT_SELECTED
        HVAC_COOLING_FUEL_TYPE_NOT_SELECTED
        COOLING_SEASONAL_EFFICIENCY_IS_ZERO
        COOLING_NOMINAL_EFFICIENCY_IS_ZERO
        HEATING_SEASONAL_EFFICIENCY_IS_ZERO
        HEATRECOVERY_NOT_SELECTED
        COOLING_DEFAULT_SEASONAL_EFFICIENCY_NOT_GET
        COOLING_DEFAULT_NOMINAL_EFFICIENCY_NOT_GET
        HEATRECOVERY_DEFAULT_SEASONAL_EFFICIENCY_NOT_GET
        AUXILIARY_ENERGY_OF_FANNED_WARM_AIR_HEATERS_NOT_GET
        RADIANT_EFFICIENCY_NOT_ENTERED
        RADIANT_EFFICIENCY_LESS_EQUAL_ZERO
        BI_VALENT_HEAT_SOURCE_NOT_SELECTED
        BI_VALENT_FUEL_TYPE_NOT_SELECTED
        BI_VALENT_GEN_SEFF_IS_ZERO
        BI_VALENT_SUM_PERCENT_LOAD_GREATER_EQUAL_100_PERCENT
    End Enum

    ''' <summary>
    ''' Error codes for domestic hot water generator validation, laid out like eHVACError: UNDEFINED
    ''' is 0 and the other codes follow in declaration order.
    ''' </summary>
    Enum eDHWError
        UNDEFINED
        NO_NAME_ENTERED
        HEAT_GENERATOR_TYPE_NOT_SELECTED
        FUEL_TYPE_NOT_SELECTED
        DEFAULT_EFFICIENCY_NOT_GET
        USER_EFFICIENCY_IS_ZERO
        BI_VALENT_HEAT_GENERATOR_TYPE_NOT_SELECTED
        BI_VALENT_FUEL_TYPE_NOT_SELECTED
        BI_VALENT_GEN_SEFF_IS_ZERO
        BI_VALENT_SUM_PERCENT_LOAD_GREATER_EQUAL_100_PERCENT
    End Enum

#Region "IsValid_*"

    ''' <summary>
    ''' Returns True only when pText is non-null, non-empty, exactly pLength characters long and
    ''' matched by pRegExStr. Every other case keeps the initial False.
    ''' </summary>
    Private Function IsValid_C_REG_NUMBER_Internal_ByRegEx(ByVal pText As String, ByVal pRegExStr As String, ByVal pLength As Integer) As Boolean
        IsValid_C_REG_NUMBER_Internal_ByRegEx = False
        If Not pText Is Nothing Then
            If Not (pText = "") Then
                ' The callers pass patterns whose match length equals pLength. Demanding this
                ' exact length therefore means any match covers the whole string, so extra
                ' characters around a valid core cannot pass.
                If pText.Length = pLength Then
                    Dim R As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex(pRegExStr)
                    IsValid_C_REG_NUMBER_Internal_ByRegEx = CType(R.IsMatch(pText), Boolean)
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' No length rule on this path. Null and empty text return False without calling
    ''' AllCharsInStringExistInOtherString; otherwise its result for pText and pCharSet is returned
    ''' as is.
    ''' </summary>
    Private Function IsValid_C_REG_NUMBER_By_CharSet(ByVal pText As String, ByVal pCharSet As String) As Boolean
        IsValid_C_REG_NUMBER_By_CharSet = False
        If Not pText Is Nothing Then
            If Not (pText = "") Then
                IsValid_C_REG_NUMBER_By_CharSet = AllCharsInStringExistInOtherString(pText, pCharSet)
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks a certifier registration number against the format for pTypeOfAnalysis. It returns
    ''' False when the type has no registration number and when pText is null or empty. It also
    ''' returns False for any type not named in the Select Case, because nothing then changes the
    ''' initial False.
    ''' </summary>
    Public Function IsValid_C_REG_NUMBER(ByVal pText As String, ByVal pTypeOfAnalysis As String) As Boolean
        Dim lCharset As String = ""
        Dim lRegExString As String = ""
        Dim lLength As Integer = 10
        IsValid_C_REG_NUMBER = False
        If IsCertifierRegistrationNumberAvailable(pTypeOfAnalysis) Then
            If Not pText Is Nothing Then
                If Not pText = "" Then
                    Select Case pTypeOfAnalysis
                        ' Four characters from A-Z, slash or underscore, then six digits, ten in
                        ' all. "ABCD123456" passes; "abcd123456" fails on lowercase; "ABC1234567"
                        ' fails because its fourth character is a digit.
                        Case "EPC England", "EPC Northern Ireland", "EPC Wales"
                            lRegExString = "[A-Z/_]{4}[0-9]{6}"
                            lLength = 10
                            IsValid_C_REG_NUMBER = IsValid_C_REG_NUMBER_Internal_ByRegEx(pText, lRegExString, lLength)

                        ' Exactly six digits: "123456" passes, and "12345" fails the length test
                        ' before the pattern is tried.
                        Case "Republic of Ireland: Building Energy Rating"
                            lRegExString = "[0-9]{6}"
                            lLength = 6
                            IsValid_C_REG_NUMBER = IsValid_C_REG_NUMBER_Internal_ByRegEx(pText, lRegExString, lLength)


                        ' Letters of both cases, digits, hyphen and slash form the allowed set.
                        ' Unlike the other two formats, no length is enforced here.
                        Case "EPC Scotland"
                            lCharset = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789-/"
                            IsValid_C_REG_NUMBER = IsValid_C_REG_NUMBER_By_CharSet(pText, lCharset)
                    End Select
                End If
            End If
        End If


    End Function

    ''' <summary>
    ''' Matches a local part of letters, digits, underscore, hyphen or dots, an at sign, then dotted
    ''' host labels or a bracketed numeric prefix. The address must end in two to four letters or
    ''' one to three digits.
    ''' </summary>
    Public Function IsValid_Email(ByVal pStr As String) As Boolean
        Dim EmailPattern As String = _
            "([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})"
        Dim R As System.Text.RegularExpressions.Regex _
            = New System.Text.RegularExpressions.Regex(EmailPattern)
        IsValid_Email = False

        ' Null and empty input return False without running the pattern.
        If Not String.IsNullOrEmpty(pStr) Then
            IsValid_Email = CType(R.IsMatch(pStr), Boolean)
        End If
    End Function

#End Region


#Region "CheckBuildingValidity"


#Region "CheckManuallySurfaceAdjacenciesValidity"
    ''' <summary>
    ''' Passes the shared Layers to RepairFile_Correct_Manual_Surface_Adjacencies, which appends its
    ''' findings to the builder and sets the three flags. The findings come back in pOutProblems,
    ''' framed by two 108-character lines of equals signs. pOutProblems is filled even when nothing
    ''' is found, so callers use the text only when the result is False.
    ''' </summary>
    Public Function CheckManuallySurfaceAdjacenciesValidity(ByRef pOutProblems As String) As Boolean
        Dim lSBProblems As New System.Text.StringBuilder
        Dim lPossibleErrors As Boolean = False
        Dim lUnresolvedErrors As Boolean = False
        Dim lAutoFixedErrors As Boolean = False

        lSBProblems.Append("="c, 108)
        lSBProblems.Append(vbCrLf.ToString)

        ' validate adjacencies in surface or surfaceparts, that are not defined
        RepairFile_Correct_Manual_Surface_Adjacencies(Layers, _
                                                     lSBProblems, _
                                                     lPossibleErrors, _
                                                     lAutoFixedErrors, _
                                                     lUnresolvedErrors, _
                                                     False)

        lSBProblems.Append("="c, 108)
        lSBProblems.Append(vbCrLf.ToString)

        pOutProblems = lSBProblems.ToString

        ' Only the unresolved flag decides the result; lPossibleErrors and lAutoFixedErrors do not
        ' affect it.
        CheckManuallySurfaceAdjacenciesValidity = Not lUnresolvedErrors
    End Function
#End Region

#Region "CheckBuildingValidity"
    ''' <summary>
    ''' Runs every building check and joins their messages into one text. Any message makes the
    ''' result False. With bReport True the text is also shown in the information log, with the
    ''' closing advice appended. bTestCalc True leaves out the project warnings, so missing address
    ''' or certifier details do not fail a test calculation.
    ''' </summary>
    Public Function CheckBuildingValidity(Optional ByVal bReport As Boolean = True, Optional ByVal bTestCalc As Boolean = False) As Boolean
        Dim sErrorString As String = ""

        '-------------------------------------------
        '       Project Warnings 
        '-------------------------------------------
        If Not bTestCalc Then
            ' Project warnings go into the same text as errors. Outside test calculations, an
            ' empty owner or certifier field therefore also makes the building invalid, although
            ' CheckBuildingWarningsOK lets the user continue past the same text.
            sErrorString &= CheckProjectWarnings()
        End If

        '-------------------------------------------
        '        Project settings
        '-------------------------------------------

        If Not CheckProjectNameValidity() Then
            sErrorString &= "You have not defined a Project Name" & vbCrLf
        End If

        If Not CheckBuildingTypeValidity() Then
            sErrorString &= "You have not defined a Building Type" & vbCrLf
        End If

        If Not CheckTypeOfAnalysisValidity() Then
            sErrorString &= "You have not selected a Type of Analysis" & vbCrLf
        End If

        ' A stage is required only for analysis types that offer one.
        If IsStageOfAnalysisAvailable(g_sTypeOfAnalysis) Then

            If g_sStageOfAnalysis = "" Then
                sErrorString &= "You have not selected a Stage of Analysis" & vbCrLf
            End If
        End If

        If Not CheckWeatherZoneValidity() Then
            sErrorString &= "You have not selected a Weather Zone" & vbCrLf
        End If
        If Not CheckElectricPowerFactorValidity() Then
            sErrorString &= "You have not selected an Electric Power Factor" & vbCrLf
        End If

        '       for SBEM checking whether the air condition is installed and the total effective rated output is set
        If Not CheckAirconditionTotalEffectiveRatedOutputValidity() Then
            sErrorString &= "You have to enter a Total effective rated Output of the Air Conditioning System greater or equal 1 kW" & vbCrLf
        End If

        '-------------------------------------------
        '       DHW, SESs
        '-------------------------------------------
        sErrorString &= CheckDHWValidity()
        ' DHW and SHW checks return ready-made lines, so their text is appended as is; an empty
        ' string adds nothing.
        sErrorString &= CheckSESValidity()

        '-------------------------------------------
        '        Building Geometry and General
        '-------------------------------------------
        sErrorString &= CheckBuildingGeometryValidity()

        ' The geometry call also runs AdjacentToUpdate and CalcPerimeterLengthDefaults on every
        ' zone before CheckBuildingGeneralValidity visits the zones.
        sErrorString &= CheckBuildingGeneralValidity()

        '-------------------------------------------
        '        Wall Formats
        '-------------------------------------------
        If Not CheckWallInternalConstructionsValidity() Then
            sErrorString &= "There must be at least one Internal Wall Construction defined." & vbCrLf
        End If

        If Not CheckWallExternalConstructionsValidity() Then
            sErrorString &= "There must be at least one External Wall Construction defined." & vbCrLf
        End If

        If Not CheckFloorCeilingInternalConstructionsValidity() Then
            sErrorString &= "There must be at least one Internal Floor/Ceiling Construction defined." & vbCrLf
        End If

        If Not CheckFloorCeilingExternalConstructionsValidity() Then
            sErrorString &= "There must be at least one External Floor/Ceiling Construction defined." & vbCrLf
        End If

        If Not CheckRoofExternalConstructionsValidity() Then
            sErrorString &= "There must be at least one External Roof Construction defined." & vbCrLf
        End If

        If Not CheckDoorConstructionsValidity() Then
            sErrorString &= "There must be at least one Door Construction defined." & vbCrLf
        End If

        If Not CheckGlassTypesValidity() Then
            sErrorString &= "There must be at least one Glass Type defined." & vbCrLf
        End If

        '-------------------------------------------
        '              HVAC
        '-------------------------------------------
        If Not CheckHVACTypesValidity() Then
            sErrorString &= "There must be at least one HVAC Type defined." & vbCrLf
        End If

        If Not CheckCHPValidity() Then
            sErrorString &= "You must set up the CHP." & vbCrLf
        End If

        '-------------------------------------------
        '              TSCs
        '-------------------------------------------
        sErrorString &= CheckTSCValidity()

        ' Text from any check above, warnings included, decides the outcome. When bReport is False
        ' the text is dropped and only the Boolean reaches the caller.
        If sErrorString.Length > 0 Then
            If bReport Then
                sErrorString &= vbNewLine & Get_TEXT_ANY_PROBLEMS_MUST_BE_RESOLVED(eReportingOption.MessageBox)
                ReportInformationLog(sErrorString, g_MainForm, "Issues with building validity", "")
            End If
            CheckBuildingValidity = False
        Else
            CheckBuildingValidity = True
        End If


    End Function

    ''' <summary>
    ''' Visits every surface of every zone on every layer and gathers
    ''' CheckIndividualSurfaceExternalValidity's messages into one text, empty when all surfaces
    ''' pass. Layers is indexed from 1, while Zones and Surfaces are indexed from 0.
    ''' </summary>
    Private Function CheckSurfaceExternalValidity() As String

        Dim lLayer As clsLayer
        Dim lZone As clsZone

        Dim iLayer As Integer
        Dim iZone As Integer
        Dim iSurface As Integer

        Dim lSB As New System.Text.StringBuilder

        For iLayer = 1 To Layers.Count
            lLayer = CType(Layers.Item(iLayer), clsLayer)
            For iZone = 0 To lLayer.Zones.Count - 1
                lZone = CType(lLayer.Zones.Item(iZone), clsZone)

                For iSurface = 0 To lZone.Surfaces.Count - 1

                    CheckIndividualSurfaceExternalValidity(lSB, lZone, iSurface)
                Next iSurface

            Next iZone
        Next iLayer
        CheckSurfaceExternalValidity = lSB.ToString

    End Function

    ''' <summary>
    ''' Same traversal as CheckSurfaceExternalValidity. It collects the missing-aspect-ratio
    ''' messages of CheckIndividualSurfaceWindowAspectRatioValidity for every surface.
    ''' </summary>
    Private Function CheckSurfaceWindowAspectRatioValidity() As String

        Dim lLayer As clsLayer
        Dim lZone As clsZone

        Dim iLayer As Integer
        Dim iZone As Integer
        Dim iSurface As Integer

        Dim lSB As New System.Text.StringBuilder

        For iLayer = 1 To Layers.Count
            lLayer = CType(Layers.Item(iLayer), clsLayer)

            For iZone = 0 To lLayer.Zones.Count - 1
                lZone = CType(lLayer.Zones.Item(iZone), clsZone)

                For iSurface = 0 To lZone.Surfaces.Count - 1
                    CheckIndividualSurfaceWindowAspectRatioValidity(lSB, lZone, iSurface)
                Next iSurface

            Next iZone
        Next iLayer
        CheckSurfaceWindowAspectRatioValidity = lSB.ToString

    End Function

#Region "CheckSurfaceExternalValidity - GetWindowsDoorsTSCOnSurfaceListText"
    ''' <summary>
    ''' Builds the readable list used in the over-area messages: items are joined with commas and
    ''' the last one with " and ". All three flags give "windows, doors and solar collector"; doors
    ''' and collector alone give "doors and solar collector"; no flag gives an empty string.
    ''' </summary>
    Private Function GetWindowsDoorsTSCOnSurfaceListText(ByVal pHasWindows As Boolean, ByVal pHasDoors As Boolean, ByVal pHasTSCOnSurface As Boolean) As String
        Dim lStrings As New System.Collections.ArrayList
        Dim lSB As New System.Text.StringBuilder
        Dim iString As Integer

        If pHasWindows Then
            lStrings.Add("windows")
        End If

        If pHasDoors Then
            lStrings.Add("doors")
        End If

        If pHasTSCOnSurface Then
            lStrings.Add("solar collector")
        End If

        If lStrings.Count > 0 Then
            lSB.Append(lStrings(0))

            For iString = 1 To lStrings.Count - 1
                ' For three items, iString 1 is below Count - 1 (2), so a comma is added; iString
                ' 2 is the last item, so " and " is used. With two items the single pass uses "
                ' and ".
                If iString < lStrings.Count - 1 Then
                    lSB.Append(", ")
                Else
                    lSB.Append(" and ")
                End If
                lSB.Append(lStrings(iString))
            Next iString
        End If

        GetWindowsDoorsTSCOnSurfaceListText = lSB.ToString
    End Function
#End Region


    ''' <summary>
    ''' Writes problems for one zone surface into pSB. First, for the whole surface or for each
    ''' part, it compares the wall left after adjacencies and the ground, conditioned, unheated and
    ''' strongly ventilated percentages with the window, door and collector area. Second, it lists
    ''' openings and the collector that are not fully inside the surface outline. iSurfaceNumber is
    ''' 0-based and indexes both faces and surfaces; messages show it plus one.
    ''' </summary>
    Public Sub CheckIndividualSurfaceExternalValidity(ByRef pSB As System.Text.StringBuilder, cZone As clsZone, iSurfaceNumber As Integer)
        Dim sErrorString As String = ""
        Dim lFace As clsFace = CType(cZone.Polyhedron.Faces.Item(iSurfaceNumber), clsFace)
        Dim lSurface As clsSurface = CType(cZone.Surfaces.Item(iSurfaceNumber), clsSurface)
        ' Area of the whole face in square metres. It is the base for the collector and glazing
        ' overrides and the divisor of the relative tolerance in both branches.
        Dim lSinglePartArea As Single = lFace.GetAreaInMetres(cZone.Polyhedron)
        Dim lNumoWindowsonSurface As Integer
        Dim lNumoDoorsonSurface As Integer

        Dim iWindow As Integer

        Dim lSurfacePartArea As Single
        Dim lSurfaceArea As Single
        Dim iPart As Integer
        Dim lWindowsAndDoorsToAllRestArea As Single
        Dim lWindowsAndDoorsArea As Single
        Dim lWindowsAndDoorsAndTSCOnSurfaceArea As Single
        Dim lTSCOnSurfaceArea As Single

        Dim lWindowsAndDoorsOrTSCOnSurfaceListText As String

        Dim lSurfacePart As clsSurfacePart
        Dim iPartOpening As Integer
        Dim lPartWndandDoorArea As Single
        Dim lTSCOnSurfaceSinglePartArea As Single

        Dim lPartOpening As clsOpening
        Dim iAdjPart As Integer
        Dim lPartAdjacency As clsAdjacency

        Dim i As Integer
        Dim lAdjacency As clsAdjacency
        Dim lPartAdjacency_area As Single

        ' A surface without parts is checked as one piece. Otherwise each part is checked alone,
        ' with only its own adjacencies, openings and collector share.
        If lSurface.Parts.Count = 0 Then

            '2. Adjacencies
            lSurfacePartArea = lSinglePartArea

            For i = 1 To cZone.Adjacencies.Count
                lAdjacency = CType(cZone.Adjacencies.Item(i), clsAdjacency)
                ' Adjacency surface numbers are 1-based, hence the plus one against the 0-based
                ' iSurfaceNumber. The area of every matching adjacency is removed.
                If lAdjacency.ThisSurfaceNumber = iSurfaceNumber + 1 Then
                    lSurfacePartArea -= lAdjacency.AreaInMetres
                End If
            Next i

            '3. Underground, Heated, Ventilated Surface
            lPartAdjacency_area = (lFace.GroundPercentage + lFace.ConditionedPercentage + lFace.UnheatedPercentage + lFace.StrongVentilationPercentage) / 100 * lSurfacePartArea

            ' The four face percentages apply to what remains after adjacencies: a 20 m² face with
            ' 5 m² of adjacency and 20% ground leaves 15 − 3 = 12 m².
            lSurfacePartArea -= lPartAdjacency_area

            '4. Windows, Doors

            lNumoWindowsonSurface = 0
            lNumoDoorsonSurface = 0
            ' lSurfaceArea keeps the area after all exclusions, for the comparison and the message
            ' below.
            lSurfaceArea = lSurfacePartArea

            '4. TSCOnSurface
            lTSCOnSurfaceArea = TSCOnSurfaceAreaForSurface(lSurface, lSinglePartArea)

            ' count windows and doors on surface
            For iWindow = 0 To lSurface.Openings.Count - 1
                ' Only counts are needed here, to decide whether the area check runs and which
                ' words the message uses. The areas themselves come from
                ' WindowsAndDoorsAreaForSurface.
                lPartOpening = CType(lSurface.Openings.Item(iWindow), clsOpening)
                If lPartOpening.OpeningType = clsOpening.eOpeningType.Window Then
                    lNumoWindowsonSurface += 1
                ElseIf lPartOpening.OpeningType = clsOpening.eOpeningType.Door Then
                    lNumoDoorsonSurface += 1
                End If
            Next iWindow

            ' A surface with no window, no door and no collector area has nothing that could
            ' exceed it, and is skipped.
            If lNumoWindowsonSurface > 0 Or lNumoDoorsonSurface > 0 Or lTSCOnSurfaceArea > 0 Then

                'Get sum of all doors and windows

                lWindowsAndDoorsArea = WindowsAndDoorsAreaForSurface(lSurface, lSinglePartArea)
                lWindowsAndDoorsAndTSCOnSurfaceArea = lWindowsAndDoorsArea + lTSCOnSurfaceArea
                ' Negative when openings and collector need more than the remaining wall.
                ' Continuing the 12 m² example, 10 m² of windows and doors plus 3 m² of collector
                ' give 12 − 13 = −1 m².
                lWindowsAndDoorsToAllRestArea = lSurfaceArea - lWindowsAndDoorsAndTSCOnSurfaceArea

                lWindowsAndDoorsOrTSCOnSurfaceListText = GetWindowsDoorsTSCOnSurfaceListText(lNumoWindowsonSurface > 0, _
                                                                                             lNumoDoorsonSurface > 0, _
                                                                                             lTSCOnSurfaceArea > 0)

                ' The overflow must exceed one ten-thousandth of the whole face area, so rounding
                ' noise is ignored. −1 m² on a 20 m² face is 0.05 and is reported as exceeding by
                ' 1m². −0.001 m² on the same face is 0.00005 and is not reported.
                If lWindowsAndDoorsToAllRestArea < 0 AndAlso Math.Abs(lWindowsAndDoorsToAllRestArea) / lSinglePartArea > 0.0001 Then
                    sErrorString = "Zone " & cZone.Name
                    sErrorString &= ", Surface " & (iSurfaceNumber + 1)
                    sErrorString &= ":" & vbNewLine & TEXT_LOG_TAB_STRING & "- The area of " & _
                                    lWindowsAndDoorsOrTSCOnSurfaceListText & " exceeds the external wall " & _
                                    " area by " & Format(lWindowsAndDoorsAndTSCOnSurfaceArea - lSurfaceArea, "0.###") & "m²" & vbNewLine

                    pSB.Append(sErrorString)
                End If
            End If

        Else
            ' -> the surface is already divided into surface parts

            For iPart = 0 To lSurface.Parts.Count - 1
                ' Each part uses its own area, its own adjacencies and the face percentages, and
                ' is reported with a 1-based part number.
                lSurfacePart = CType(lSurface.Parts.Item(iPart), clsSurfacePart)

                lSurfacePartArea = lSurfacePart.GetAreaInMetres

                'subtract adjacencies of single surface part from whole surfacePartArea
                For iAdjPart = 0 To lSurfacePart.AdjacenciesForThisSurfacePart.Count - 1
                    lPartAdjacency = lSurfacePart.AdjacenciesForThisSurfacePart.Item(iAdjPart)

                    lSurfacePartArea = lSurfacePartArea - lPartAdjacency.AreaInMetres
                Next iAdjPart

                ' The face percentages are applied again to each part's remaining area, so every
                ' part loses the same share of its own area, not a share of the whole face.
                lPartAdjacency_area = (lFace.GroundPercentage + lFace.ConditionedPercentage + lFace.UnheatedPercentage + lFace.StrongVentilationPercentage) / 100 * lSurfacePartArea

                'subtract unheated, ventilated, underground surface parts
                lSurfacePartArea = lSurfacePartArea - lPartAdjacency_area

                ' count windows and doors on surface part
                lNumoWindowsonSurface = 0
                lNumoDoorsonSurface = 0

                '4. TSCOnSurface
                lTSCOnSurfaceSinglePartArea = TSCOnSurfaceAreaForSurfacePart(lSurface, lSinglePartArea, lSurfacePart)

                ' Counts use only the openings attached to this part.
                For iPartOpening = 0 To lSurfacePart.OpeningsForThisSurfacePart.Count - 1
                    lPartOpening = CType(lSurfacePart.OpeningsForThisSurfacePart(iPartOpening), clsOpening)
                    If lPartOpening.OpeningType = clsOpening.eOpeningType.Window Then
                        lNumoWindowsonSurface += 1

                    ElseIf lPartOpening.OpeningType = clsOpening.eOpeningType.Door Then
                        lNumoDoorsonSurface += 1
                    End If
                Next iPartOpening

                If lNumoWindowsonSurface > 0 Or lNumoDoorsonSurface > 0 Or lTSCOnSurfaceSinglePartArea > 0 Then

                    'Get sum of all doors and windows

                    lWindowsAndDoorsArea = WindowsAndDoorsAreaForSurfacePart(lSurface, lSinglePartArea, lSurfacePart)
                    lPartWndandDoorArea = lWindowsAndDoorsArea + lTSCOnSurfaceSinglePartArea

                    ' Negative when this part's window, door and collector share exceeds what
                    ' remains of the part.
                    lWindowsAndDoorsToAllRestArea = lSurfacePartArea - lPartWndandDoorArea

                    lWindowsAndDoorsOrTSCOnSurfaceListText = GetWindowsDoorsTSCOnSurfaceListText(lNumoWindowsonSurface > 0, _
                                                                                                 lNumoDoorsonSurface > 0, _
                                                                                                 lTSCOnSurfaceSinglePartArea > 0)

                    ' The tolerance still divides by the whole face area, not the part's. A small
                    ' part's overflow must therefore exceed one ten-thousandth of the full face to
                    ' be reported.
                    If lWindowsAndDoorsToAllRestArea < 0 AndAlso Math.Abs(lWindowsAndDoorsToAllRestArea) / lSinglePartArea > 0.0001 Then
                        sErrorString = "Zone " & cZone.Name
                        sErrorString &= ", Surface " & Trim(Str(iSurfaceNumber + 1))
                        sErrorString &= ", Part " & Trim(Str(iPart + 1))
                        sErrorString &= ", " & vbNewLine & TEXT_LOG_TAB_STRING & "- The area of " & lWindowsAndDoorsOrTSCOnSurfaceListText & _
                                        " exceeds the external wall " & _
                                        " area by " & _
                                        Format(lPartWndandDoorArea - lSurfacePartArea, "0.###") & "m²" & _
                                        vbNewLine

                        pSB.Append(sErrorString)
                    End If
                End If
            Next iPart
        End If


        ' Second check, run for every surface whether or not the area check reported anything.
        ' Each opening is tested against the surface outline in 2D. Failures collect in a local
        ' builder, so the zone and surface heading is written only when something is found.
        Dim lSurfacePoints As PointF()
        Dim lNumWindow As Integer = 1
        Dim lNumDoor As Integer = 1
        Dim iOpening As Integer
        lSurfacePoints = cZone.GetSurface2DPoints(iSurfaceNumber)

        Dim lSB As New System.Text.StringBuilder

        For iOpening = 0 To lSurface.Openings.Count - 1
            lPartOpening = CType(lSurface.Openings.Item(iOpening), clsOpening)

            ' lNumWindow and lNumDoor advance only when an opening fails, so the number in the
            ' message counts failing windows or doors. Every opening that is not a window is
            ' reported as a door.
            If Not IsOpeningOnSurface(lPartOpening, lSurfacePoints) Then
                If lPartOpening.OpeningType = clsOpening.eOpeningType.Window Then
                    sErrorString = TEXT_LOG_TAB_STRING & "- Window " & lNumWindow & " is not fully on the surface." & vbCrLf
                    lSB.Append(sErrorString)
                    lNumWindow = lNumWindow + 1
                Else
                    sErrorString = TEXT_LOG_TAB_STRING & "- Door " & lNumDoor & " is not fully on the surface." & vbCrLf
                    lSB.Append(sErrorString)
                    lNumDoor = lNumDoor + 1
                End If
            End If
        Next iOpening

        ' The collector is tested only when the surface has one; its line follows any opening
        ' lines under the same heading.
        If Not lSurface.TSCOnSurface Is Nothing AndAlso Not IsTSCOnSurfaceOnSurface(lSurface.TSCOnSurface, lSurfacePoints) Then
            sErrorString = TEXT_LOG_TAB_STRING & "- Solar collector is not fully on the surface." & vbCrLf
            lSB.Append(sErrorString)
        End If

        If lSB.ToString.Length > 0 Then

            sErrorString = "Zone " & cZone.Name
            sErrorString &= ", Surface " & (iSurfaceNumber + 1)
            sErrorString &= ":" & vbNewLine

            pSB.Append(sErrorString)
            pSB.Append(lSB.ToString)

        End If

    End Sub

    ''' <summary>
    ''' Lists windows on one surface that need a user aspect ratio but have none: first the
    ''' surface's own openings, then those attached to its parts. A window needs one when it is
    ''' overridden or not using the default, and the entry counts as missing only when it is exactly
    ''' 0. Messages collect locally and go under a zone and surface heading only if any exist.
    ''' </summary>
    Public Sub CheckIndividualSurfaceWindowAspectRatioValidity(ByRef pSB As System.Text.StringBuilder, cZone As clsZone, iSurfaceNumber As Integer)

        Dim sErrorString As String = ""
        Dim lSurface As clsSurface = CType(cZone.Surfaces.Item(iSurfaceNumber), clsSurface)

        Dim iOpening As Integer
        Dim iWindow As Integer
        Dim lPartOpening As clsOpening
        Dim lSurfacePart As clsSurfacePart
        Dim iPart As Integer
        Dim iPartOpening As Integer
        Dim lSB As New System.Text.StringBuilder


        For iOpening = 0 To lSurface.Openings.Count - 1
            lPartOpening = CType(lSurface.Openings.Item(iOpening), clsOpening)
            If lPartOpening.OpeningType = clsOpening.eOpeningType.Window Then
                If (lPartOpening.OverrideWindow Or Not lPartOpening.AspectRatioUseDefault) AndAlso lPartOpening.AspectRatioUserInput = 0 Then
                    sErrorString = TEXT_LOG_TAB_STRING & "- Window " & iWindow + 1 & ": You have to enter the aspect ratio." & vbCrLf
                    lSB.Append(sErrorString)
                End If
                ' iWindow starts at 0 and advances for every window, valid or not, so the message
                ' number is the window's 1-based position among the surface's windows.
                iWindow += 1
            End If
        Next iOpening

        ' Part windows are named by NameOfOpeningOnPart instead of a running number.
        For iPart = 0 To lSurface.Parts.Count - 1
            lSurfacePart = CType(lSurface.Parts.Item(iPart), clsSurfacePart)

            For iPartOpening = 0 To lSurfacePart.OpeningsForThisSurfacePart.Count - 1
                lPartOpening = CType(lSurfacePart.OpeningsForThisSurfacePart.Item(iPartOpening), clsOpening)
                If lPartOpening.OpeningType = clsOpening.eOpeningType.Window Then
                    If (lPartOpening.OverrideWindow Or Not lPartOpening.AspectRatioUseDefault) AndAlso lPartOpening.AspectRatioUserInput = 0 Then
                        sErrorString = TEXT_LOG_TAB_STRING & "- " & lPartOpening.NameOfOpeningOnPart & ": You have to enter the aspect ratio." & vbCrLf
                        lSB.Append(sErrorString)
                    End If
                End If
            Next iPartOpening
        Next iPart

        If lSB.ToString.Length > 0 Then

            sErrorString = "Zone " & cZone.Name
            sErrorString &= ", Surface " & (iSurfaceNumber + 1)
            sErrorString &= ":" & vbNewLine

            pSB.Append(sErrorString)
            pSB.Append(lSB.ToString)

        End If
    End Sub

#Region "CheckSurfaceExternalValidity - WindowsAndDoorsAreaForSurface"
    ''' <summary>
    ''' Total window and door area on a whole surface, depending on the glazing override. Without an
    ''' override, both areas are summed from the drawn openings. With Percentage or SurfaceArea, the
    ''' override gives the window area and only drawn doors are added. Any other override value
    ''' leaves both sums at 0.
    ''' </summary>
    Private Function WindowsAndDoorsAreaForSurface(ByVal pSurface As clsSurface, pSurfaceArea As Single) As Single
        Dim lOpening As clsOpening
        Dim iOpening As Integer
        Dim lWindowArea As Single = 0
        Dim lDoorArea As Single = 0
        Dim lWindowsAndDoorsArea As Single = 0

        '         different between types of surfaces:
        If pSurface.GlazingOverride = eGlazingOverride.DoNotOverride Then
            ' get areas of windows and doors
            For iOpening = 0 To pSurface.Openings.Count - 1
                lOpening = CType(pSurface.Openings.Item(iOpening), clsOpening)
                If lOpening.OpeningType = clsOpening.eOpeningType.Window Then
                    lWindowArea += lOpening.GetArea
                ElseIf lOpening.OpeningType = clsOpening.eOpeningType.Door Then
                    lDoorArea += lOpening.GetArea
                End If
            Next iOpening
        ElseIf pSurface.GlazingOverride = eGlazingOverride.Percentage Then
            ' pSurfaceArea is the whole face area: 25% of a 20 m² face gives 5 m² of window, plus
            ' the drawn doors.
            lWindowArea = pSurfaceArea * (pSurface.GlazingPercentage / 100)
            ' get areas of doors   
            For iOpening = 0 To pSurface.Openings.Count - 1
                lOpening = CType(pSurface.Openings.Item(iOpening), clsOpening)
                If lOpening.OpeningType = clsOpening.eOpeningType.Door Then
                    lDoorArea += lOpening.GetArea
                End If
            Next iOpening
        ElseIf pSurface.GlazingOverride = eGlazingOverride.SurfaceArea Then
            ' The override value is used directly as the window area; pSurfaceArea plays no part
            ' here.
            lWindowArea = pSurface.GlazingSurfaceArea
            ' get areas of doors   
            For iOpening = 0 To pSurface.Openings.Count - 1
                lOpening = CType(pSurface.Openings.Item(iOpening), clsOpening)
                If lOpening.OpeningType = clsOpening.eOpeningType.Door Then
                    lDoorArea += lOpening.GetArea
                End If
            Next iOpening
        End If

        ' get sum of all doors and windows
        lWindowsAndDoorsArea += lDoorArea + lWindowArea

        WindowsAndDoorsAreaForSurface = lWindowsAndDoorsArea
    End Function

    ''' <summary>
    ''' Per-part version of WindowsAndDoorsAreaForSurface. It reads only the part's openings and
    ''' scales surface-wide overrides to the part.
    ''' </summary>
    Public Function WindowsAndDoorsAreaForSurfacePart(ByVal pSurface As clsSurface, pSurfaceArea As Single, ByVal pSurfacePart As clsSurfacePart) As Single
        Dim lOpening As clsOpening
        Dim iOpening As Integer
        Dim lWindowArea As Single = 0
        Dim lDoorArea As Single = 0
        Dim lWindowsAndDoorsArea As Single = 0
        Dim lOpeningList As System.Collections.ArrayList

        lOpeningList = pSurfacePart.OpeningsForThisSurfacePart
        '                                 different between types of surfaces:
        If pSurface.GlazingOverride = eGlazingOverride.DoNotOverride Then
            ' get areas of windows and doors
            For iOpening = 0 To lOpeningList.Count - 1
                lOpening = CType(lOpeningList.Item(iOpening), clsOpening)
                If lOpening.OpeningType = clsOpening.eOpeningType.Window Then
                    lWindowArea += lOpening.GetArea
                ElseIf lOpening.OpeningType = clsOpening.eOpeningType.Door Then
                    lDoorArea += lOpening.GetArea
                End If
            Next iOpening
        ElseIf pSurface.GlazingOverride = eGlazingOverride.Percentage Then
            ' The percentage applies to the part's own area rather than to the surface area passed
            ' in.
            lWindowArea = pSurfacePart.GetAreaInMetres * (pSurface.GlazingPercentage / 100)
            ' get areas of doors    
            For iOpening = 0 To lOpeningList.Count - 1
                lOpening = CType(lOpeningList.Item(iOpening), clsOpening)
                If lOpening.OpeningType = clsOpening.eOpeningType.Door Then
                    lDoorArea += lOpening.GetArea
                End If
            Next iOpening
        ElseIf pSurface.GlazingOverride = eGlazingOverride.SurfaceArea Then
            ' The surface-wide glazing area is shared in proportion to area: a 5 m² part of a 20
            ' m² surface with an 8 m² override gets 5 × 8 / 20 = 2 m².
            lWindowArea = pSurfacePart.GetAreaInMetres * (pSurface.GlazingSurfaceArea / pSurfaceArea)
            ' get areas of doors    
            For iOpening = 0 To lOpeningList.Count - 1
                lOpening = CType(lOpeningList.Item(iOpening), clsOpening)
                If lOpening.OpeningType = clsOpening.eOpeningType.Door Then
                    lDoorArea += lOpening.GetArea
                End If
            Next iOpening
        End If

        ' get sum of all doors and windows
        lWindowsAndDoorsArea += lDoorArea + lWindowArea

        WindowsAndDoorsAreaForSurfacePart = lWindowsAndDoorsArea
    End Function
#End Region


    ''' <summary>
    ''' Solar collector area on a whole surface under the collector override. It is the drawn
    ''' collector's area when not overridden (0 if none), a percentage of pSurfaceArea, or the fixed
    ''' override area. Any other override value gives 0.
    ''' </summary>
    Public Function TSCOnSurfaceAreaForSurface(ByVal pSurface As clsSurface, pSurfaceArea As Single) As Single
        Dim lTSCOnSurfaceArea As Single = 0
        If pSurface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride Then
            If Not pSurface.TSCOnSurface Is Nothing Then
                lTSCOnSurfaceArea = pSurface.TSCOnSurface.GetArea()
            End If
        ElseIf pSurface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.Percentage Then
            ' For example, 10% of a 20 m² face gives 2 m².
            lTSCOnSurfaceArea = pSurfaceArea * pSurface.TSCOnSurfacePercentage / 100
        ElseIf pSurface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.SurfaceArea Then
            lTSCOnSurfaceArea = pSurface.TSCOnSurfaceSurfaceArea
        End If

        TSCOnSurfaceAreaForSurface = lTSCOnSurfaceArea
    End Function

    ''' <summary>
    ''' Per-part collector area: the collector drawn on this part when not overridden, otherwise the
    ''' surface override scaled to the part.
    ''' </summary>
    Public Function TSCOnSurfaceAreaForSurfacePart(ByVal pSurface As clsSurface, ByVal pSurfaceArea As Single, ByVal pSurfacePart As clsSurfacePart) As Single
        Dim lTSCOnSurfaceArea As Single = 0
        If pSurface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride Then
            If Not pSurfacePart.TSCOnSurfaceForThisSurfacePart Is Nothing Then
                lTSCOnSurfaceArea = pSurfacePart.TSCOnSurfaceForThisSurfacePart.GetArea()
            End If
        ElseIf pSurface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.Percentage Then
            lTSCOnSurfaceArea = pSurfacePart.GetAreaInMetres * pSurface.TSCOnSurfacePercentage / 100
        ElseIf pSurface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.SurfaceArea Then
            ' The fixed collector area is shared by area: a 5 m² part of a 20 m² surface with a 4
            ' m² override gets 1 m².
            lTSCOnSurfaceArea = pSurfacePart.GetAreaInMetres * (pSurface.TSCOnSurfaceSurfaceArea / pSurfaceArea)
        End If

        TSCOnSurfaceAreaForSurfacePart = lTSCOnSurfaceArea
    End Function

    ''' <summary>
    ''' Shows project and renewables warnings in a dialog and returns whether calculation should go
    ''' on. With no warning text, or a stored option other than "True", it returns True without a
    ''' dialog. When the dialog is shown, a don't-show-again choice is stored as "False". The result
    ''' is then True only when the dialog's Tag equals "Yes".
    ''' </summary>
    Public Function CheckBuildingWarningsOK() As Boolean
        Dim sErrorString As String = ""

        ' Using disposes the warning form on every return path, including the early Return True
        ' branches.
        Using lWarningForm As New frmShowWarning(True)

            '-------------------------------------------
            '       Project Warnings 
            '-------------------------------------------
            sErrorString &= CheckProjectWarnings()

            '-------------------------------------------
            '              Renewables
            '-------------------------------------------
            sErrorString &= CheckRenewablesWarnings()

            Dim bShowWarning As Boolean = True
            bShowWarning = True
            Dim sRegKeyValue As String = ""
            If bShowWarning Then
                ' The option is read from the local-machine registry under the Options key; only a
                ' value of exactly "True" lets the dialog appear below.
                sRegKeyValue = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, _
                         "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", _
                          "ShowBuildingWarning", "True")

                ' And evaluates both sides; the dialog needs both warning text and the stored
                ' option.
                If sErrorString.Length > 0 And sRegKeyValue = "True" Then
                    sErrorString &= vbNewLine & _
                        "These warnings can be ignored but may have an effect on the readibility" & _
                        " of the Reports produced following calculation." & vbNewLine & _
                        "They also may draw your attention to factors worth considering" & _
                        " in the design of your building. " & vbNewLine & _
                        "Do you wish to continue with the calculation anyway?"

                    lWarningForm.lblWarningMessage.Text = sErrorString
                    ShowDialogWithDoEventsAfterwards(lWarningForm)

                    ' Once "False" is stored, later calls return True at once without a dialog,
                    ' whatever the warnings.
                    If lWarningForm.chkDontShowAgain.Checked Then
                        SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, _
                                  "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", _
                                   "ShowBuildingWarning", "False")
                    End If

                    ' Tag is compared with the string "Yes"; any other value gives False.
                    If lWarningForm.Tag = "Yes" Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            Else
                Return True
            End If


        End Using
    End Function
    ''' <summary>
    ''' Builds one line for each missing project detail: the building address, owner and certifier
    ''' fields, then analysis-specific items. These include accreditation scheme, registration
    ''' number, trading details, disclosure, transaction type, qualifications, insurance and UPRN or
    ''' MPRN. Each item is asked for only when its Is...Available test for g_sTypeOfAnalysis is
    ''' True. An empty result means no warnings.
    ''' </summary>
    Public Function CheckProjectWarnings() As String

        Dim sErrorString As String = ""

        '-------------------------------------------
        '        Project settings
        '-------------------------------------------

        If g_sBuildingAddress = "" And _
           g_sBuildingAddressCont1 = "" And _
           g_sBuildingAddressCont2 = "" And _
           g_sBuildingAddressCont3 = "" Then
            ' Reached only when all four building address lines are empty; one filled line is
            ' enough to suppress it.
            sErrorString &= "You have not defined a Building Address" & vbCrLf
        End If
        If IsAddressCityPostCodeAvailable(g_sTypeOfAnalysis) Then
            If g_sBuildingCity = "" Then
                sErrorString &= "You have not defined a Building City" & vbCrLf
            End If
            If g_sBuildingPostcode = "" Then
                sErrorString &= "You have not defined a Building Postcode" & vbCrLf
            End If
        End If

        If IsAddressCountyAvailable(g_sTypeOfAnalysis) Then
            If g_sBuildingCounty = "" Then
                sErrorString &= "You have not defined a Building County" & vbCrLf
            End If
        End If

        If g_sOwnerName = "" Then
            sErrorString &= "You have not defined a Owner Name" & vbCrLf
        End If
        If g_sOwnerPhoneNo = "" Then
            sErrorString &= "You have not defined a Owner Phone Number" & vbCrLf
        End If

        If g_sOwnerAddress = "" Then
            sErrorString &= "You have not defined a Owner Address" & vbCrLf
        End If

        If IsAddressCityPostCodeAvailable(g_sTypeOfAnalysis) Then
            If g_sOwnerCity = "" Then
                sErrorString &= "You have not defined a Owner City" & vbCrLf
            End If
            If g_sOwnerPostcode = "" Then
                sErrorString &= "You have not defined a Owner Postcode" & vbCrLf
            End If
        End If

        If IsAddressCountyAvailable(g_sTypeOfAnalysis) Then
            If g_sOwnerCounty = "" Then
                sErrorString &= "You have not defined a Owner County" & vbCrLf
            End If
        End If

        If g_sCertifierName = "" Then
            sErrorString &= "You have not defined a Certifier Name" & vbCrLf
        End If
        If g_sCertifierPhoneNo = "" Then
            sErrorString &= "You have not defined a Certifier Phone Number" & vbCrLf
        End If
        If g_sCertifierAddress = "" Then
            sErrorString &= "You have not defined a Certifier Address" & vbCrLf
        End If
        If IsCertifierEmailAddressAvailable(g_sTypeOfAnalysis) Then
        End If


        If IsAddressCityPostCodeAvailable(g_sTypeOfAnalysis) Then
            If g_sCertifierCity = "" Then
                sErrorString &= "You have not defined a Certifier City" & vbCrLf
            End If
            If g_sCertifierPostcode = "" Then
                sErrorString &= "You have not defined a Certifier Postcode" & vbCrLf
            End If
        End If

        If IsAddressCountyAvailable(g_sTypeOfAnalysis) Then
            If g_sCertifierCounty = "" Then
                sErrorString &= "You have not defined a Certifier County" & vbCrLf
            End If
        End If

        ' An empty scheme and an unsupported scheme give different lines; support is judged for
        ' each analysis type.
        If IsCertifierAccreditationSchemeAvailable(g_sTypeOfAnalysis) Then
            If g_sCertifierAccreditationScheme = "" Then
                sErrorString &= "You have not defined a Certifier Accreditation Scheme" & vbCrLf
            ElseIf Not IsCertifierAccreditationSchemeSupported(g_sTypeOfAnalysis, g_sCertifierAccreditationScheme) Then
                sErrorString &= "You have defined a Certifier Accreditation Scheme, that is not supported for "
                sErrorString &= "the selected type of analysis """ & g_sTypeOfAnalysis & """." & vbCrLf
            End If

        End If

        ' Check registration number
        If IsCertifierRegistrationNumberAvailable(g_sTypeOfAnalysis) Then
            ' The label comes from C_REG_Number_Name, so the message uses the analysis-specific
            ' name. A non-empty value is then checked with IsValid_C_REG_NUMBER.
            Dim sRegistrationNumberName As String = C_REG_Number_Name(g_sTypeOfAnalysis)
            If g_sCertifierRegistrationNumber = "" Then
                sErrorString &= "You have not defined a " & sRegistrationNumberName & vbCrLf
            ElseIf Not IsValid_C_REG_NUMBER(g_sCertifierRegistrationNumber, g_sTypeOfAnalysis) Then
                sErrorString &= "You have not defined a valid " & sRegistrationNumberName & vbCrLf
            End If

        End If


        If IsCertifierTradingNameAvailable(g_sTypeOfAnalysis) Then
            If g_sCertifierTradingName = "" Then
                sErrorString &= "You have not defined a Certifier Trading Name" & vbCrLf
            End If
        End If

        If IsCertifierTradingAddressAvailable(g_sTypeOfAnalysis) Then
            If g_sCertifierTradingAddress = "" Then
                sErrorString &= "You have not defined a Certifier Trading Address" & vbCrLf
            End If
        End If

        If IsCertifierTradingNumberAvailable(g_sTypeOfAnalysis) Then
            If g_sCertifierTradingNumber = "" Then
                sErrorString &= "You have not defined a Certifier Trading Number" & vbCrLf
            End If
        End If

        If IsRelatedPartyDisclosureAvailable(g_sTypeOfAnalysis) Then
            ' The combo box placeholder text counts as not selected, as does an empty value.
            If g_sCertifierRelatedPartyDisclosure_NEW_Combo = "<Choose one of the following options>" Or g_sCertifierRelatedPartyDisclosure_NEW_Combo = "" Then
                sErrorString &= "You have not selected a Certifier Related Party Disclosure" & vbCrLf
            End If
        End If

        If IsTransactionTypeAvailable(g_sTypeOfAnalysis) Then
            If g_sTransactionType = "<Choose one of the following options>" Or g_sTransactionType = "" Then
                sErrorString &= "You have not selected a Certifier Transaction Type" & vbCrLf
            End If
        End If

        If IsCertifierQualificationsAvailable(g_sTypeOfAnalysis) Then
            If g_sCertifierQualifications = "" Then
                sErrorString &= "You have not defined a Certifier Qualifications" & vbCrLf
            End If
        End If

        If IsInsuranceAvailabe(g_sTypeOfAnalysis) Then
            If g_sCertifierInsuranceCompany = "" Then
                sErrorString &= "You have not defined a Certifier Insurance Company" & vbCrLf
            End If

            If g_sCertifierInsurancePolicyNumber = "" Then
                sErrorString &= "You have not defined a Certifier Insurance Policy Number" & vbCrLf
            End If

            ' A cover limit of 0 counts as not entered.
            If g_sCertifierInsurancePolicyCoverLimit = 0 Then
                sErrorString &= "You have not defined a Certifier Insurance Policy Cover Limit" & vbCrLf
            End If
        End If

        ' The analysis type picks one of three identifier rules. UPRN needs at least 12
        ' characters; MPRN needs at least 12 and a leading 0; Scottish UPRN needs at least 10.
        ' Each rule also rejects an all-zero value of exactly its length.
        If IsUPRN_MPRN_Available(g_sTypeOfAnalysis) Then
            Dim lUPRN_MPRN As eUPRN_MPRN = GetUPRN_OR_MPRN_OR_UPRN_SCOTLAND(g_sTypeOfAnalysis)
            Select Case lUPRN_MPRN
                Case eUPRN_MPRN.UPRN
                    Dim sText As String = g_sUPRN
                    ' Underscores are removed before counting, so "1234________" counts as four
                    ' characters and is reported as too short.
                    sText = Replace(g_sUPRN, "_", "")
                    If sText Is Nothing Then
                        sText = ""
                    End If
                    sText = Trim(sText)
                    If sText Is Nothing Then
                        sText = ""
                    End If

                    If sText = "" Then
                        sErrorString &= "You have not entered a UPRN of the building" & vbCrLf
                    ElseIf Len(sText) < 12 Then
                        sErrorString &= "You have entered the UPRN of the building with less than " & Trim(Str(12)) & " digits" & vbCrLf
                    ElseIf sText = StrDup(12, "0") Then
                        sErrorString &= "You have entered a UPRN of the building, which is not different from the default value """ & StrDup(12, "0") & """" & vbCrLf
                    End If
                Case eUPRN_MPRN.MPRN
                    Dim sText As String = g_sMPRN
                    sText = Replace(g_sMPRN, "_", "")
                    If sText Is Nothing Then
                        sText = ""
                    End If
                    sText = Trim(sText)
                    If sText = "" Then
                        sErrorString &= "You have not entered a MPRN of the building" & vbCrLf
                    ElseIf Len(sText) < 12 Then
                        sErrorString &= "You have entered the MPRN of the building with less than " & Trim(Str(12)) & " digits" & vbCrLf
                    ElseIf sText = StrDup(12, "0") Then
                        sErrorString &= "You have entered a MPRN of the building, which is not different from the default value """ & StrDup(12, "0") & """" & vbCrLf
                    ElseIf Mid(sText, 1, 1) <> "0" Then
                        sErrorString &= "You have entered the MPRN """ & sText & """ of the building, which does not start with 0." & vbCrLf
                    End If
                Case eUPRN_MPRN.UPRN_SCOTLAND
                    Dim sText As String = g_sUPRN_Scotland
                    sText = Replace(g_sUPRN_Scotland, "_", "")
                    If sText Is Nothing Then
                        sText = ""
                    End If
                    sText = Trim(sText)
                    If sText = "" Then
                        sErrorString &= "You have not entered a UPRN of the building" & vbCrLf
                    ElseIf Len(sText) < 10 Then
                        sErrorString &= "You have entered the UPRN of the building with less than " & Trim(Str(10)) & " digits" & vbCrLf
                    ElseIf sText = StrDup(10, "0") Then
                        sErrorString &= "You have entered a UPRN of the building, which is not different from the default value """ & StrDup(10, "0") & """" & vbCrLf
                    End If
            End Select
        End If

        Return sErrorString

    End Function

    ''' <summary>
    ''' Checks each SHW system for an assigned DHW, where the literal "&lt;Unassigned&gt;" means
    ''' none, and for an area above 0. One system can add both lines. Empty text means every system
    ''' passes, and an empty SESs collection also gives empty text.
    ''' </summary>
    Public Function CheckSESValidity() As String
        Dim lSES As clsSES
        Dim lSB As New System.Text.StringBuilder

        For Each lSES In SESs
            If lSES.DHWGen = "<Unassigned>" Then
                lSB.Append("SHW System '")
                lSB.Append(lSES.Name)
                lSB.Append("' does not have an assigned DHW.")
                lSB.Append(vbCrLf)
            End If

            If lSES.Area <= 0 Then
                lSB.Append("SHW System '")
                lSB.Append(lSES.Name)
                lSB.Append("' does not have an area > 0m².")
                lSB.Append(vbCrLf)
            End If
        Next lSES

        Return lSB.ToString
    End Function
    ''' <summary>
    ''' Collects geometry problems in this order: per-zone checks, a missing-zone line, surface area
    ''' and aspect-ratio messages, then the framed blocks from the adjacency, floor-area and
    ''' same-space checks. For each zone, AdjacentToUpdate and CalcPerimeterLengthDefaults run
    ''' before CheckZoneGeometryValidity. Empty text means the geometry is valid.
    ''' </summary>
    Public Function CheckBuildingGeometryValidity() As String

        Dim lLayer As clsLayer
        Dim lZone As clsZone
        Dim lNumZones As Integer = 0
        ' Built once from all layers and handed to all three calls on every zone.
        Dim lNames As Hashtable = GetZoneZoneNameAsKeyHashtable(Layers)
        Dim lSB As New System.Text.StringBuilder
        Dim sLogText As String
        Dim lLogText As String

        Dim iLayer As Integer
        Dim iZone As Integer


        For iLayer = 1 To Layers.Count
            lLayer = CType(Layers.Item(iLayer), clsLayer)
            For iZone = 0 To lLayer.Zones.Count - 1
                lZone = CType(lLayer.Zones.Item(iZone), clsZone)

                lZone.AdjacentToUpdate(lNames)
                lZone.CalcPerimeterLengthDefaults(lNames)
                lZone.CheckZoneGeometryValidity(lLayer.LayerNumber, lNames, lSB)

                lNumZones += 1

            Next iZone
        Next iLayer

        ' The zone counter exists only for this test; it counts zones across all layers.
        If lNumZones = 0 Then
            lSB.Append("There must be at least one Zone defined.")
            lSB.Append(vbCrLf.ToString)
        End If

        lSB.Append(CheckSurfaceExternalValidity())
        lSB.Append(CheckSurfaceWindowAspectRatioValidity())

        sLogText = ""
        ' The framed blocks from these three checks are appended only when the check fails; on
        ' success their text is ignored.
        If Not CheckManuallySurfaceAdjacenciesValidity(sLogText) Then
            lSB.Append(sLogText)
        End If

        lLogText = ""
        If Not CheckZoneFloorAreaValidity(lLogText) Then
            lSB.Append(lLogText)
        End If

        Dim lSameSpaceSurfaceLogText As String = ""
        If Not CheckZoneSurfaceSameSpaceValidity(lSameSpaceSurfaceLogText) Then
            lSB.Append(lSameSpaceSurfaceLogText)
        End If

        CheckBuildingGeometryValidity = lSB.ToString

    End Function

    ''' <summary>
    ''' Returns one layer-and-zone entry for each zone in pLayers whose floor area is exactly 0. The
    ''' list is empty when no zone qualifies.
    ''' </summary>
    Public Function GetZoneInfosZoneFloorAreaZero(ByRef pLayers As Collection) As System.Collections.ArrayList
        Dim lResult As New System.Collections.ArrayList

        Dim lLayer As clsLayer
        Dim iLayer As Integer

        Dim lZone As clsZone
        Dim iZone As Integer

        Dim lZoneRepairInfoLayerZone As clsZoneRepairInfoLayerZone

        Dim lZoneFloorArZone As Single

        For iLayer = 1 To pLayers.Count
            lLayer = CType(pLayers.Item(iLayer), clsLayer)

            For iZone = 0 To lLayer.Zones.Count - 1

                lZone = CType(lLayer.Zones.Item(iZone), clsZone)

                lZoneFloorArZone = lZone.GetFloorAreaInMetres

                ' Exact equality on a Single, so a tiny non-zero area is not listed.
                If lZoneFloorArZone = 0 Then
                    lZoneRepairInfoLayerZone = New clsZoneRepairInfoLayerZone(lLayer, lZone)
                    lResult.Add(lZoneRepairInfoLayerZone)
                End If

            Next iZone

        Next iLayer


        GetZoneInfosZoneFloorAreaZero = lResult
    End Function

    ''' <summary>
    ''' Turns the zero-floor-area zones into a framed message that names the layer number and zone
    ''' name of each. When there are none, pString is set to "" and the result is True.
    ''' </summary>
    Public Function CheckZoneFloorAreaValidity(ByRef pString As String) As Boolean
        Dim lZoneRepairInfoLayerZones As System.Collections.ArrayList = GetZoneInfosZoneFloorAreaZero(Layers)
        Dim lSBReturnString As New System.Text.StringBuilder
        Dim lValid As Boolean = True
        Dim lZoneRepairInfoLayerZone As clsZoneRepairInfoLayerZone
        Dim iZoneRepairInfoLayerZone As System.Int32


        If lZoneRepairInfoLayerZones.Count > 0 Then
            lSBReturnString.Append("="c, 108)
            lSBReturnString.Append(vbCrLf.ToString)

            lSBReturnString.Append(vbCrLf.ToString)

            lSBReturnString.Append("The following zones have a resulting floor area of 0m²:")
            lSBReturnString.Append(vbCrLf.ToString)

            lSBReturnString.Append(vbCrLf.ToString)

            For iZoneRepairInfoLayerZone = 0 To lZoneRepairInfoLayerZones.Count - 1
                lZoneRepairInfoLayerZone = CType(lZoneRepairInfoLayerZones.Item(iZoneRepairInfoLayerZone), clsZoneRepairInfoLayerZone)
                lSBReturnString.Append("- Layer ")
                lSBReturnString.Append(lZoneRepairInfoLayerZone.Layer.LayerNumber)
                lSBReturnString.Append(", Zone """)
                lSBReturnString.Append(lZoneRepairInfoLayerZone.Zone.Name)
                lSBReturnString.Append("""")
                lSBReturnString.Append(vbCrLf.ToString)

            Next iZoneRepairInfoLayerZone

            lSBReturnString.Append(vbCrLf.ToString)

            lSBReturnString.Append("A floor area of 0m² can result from vertical merging of zones or ")
            lSBReturnString.Append("definition of size of hole in floor or ")
            lSBReturnString.Append("unheated floor space for the full floor area of the zone.")
            lSBReturnString.Append(vbCrLf.ToString)

            lSBReturnString.Append(vbCrLf.ToString)

            lSBReturnString.Append("="c, 108)
            lSBReturnString.Append(vbCrLf.ToString)

            pString = lSBReturnString.ToString
            lValid = False
        Else
            pString = ""
            lValid = True
        End If

        CheckZoneFloorAreaValidity = lValid
    End Function

    ''' <summary>
    ''' Asks each zone's SameSpaceSurfaceData to validate and gathers the non-empty answers under a
    ''' layer and zone heading, framed by separator lines. pString is "" and the result True when
    ''' every zone answers with an empty string.
    ''' </summary>
    Public Function CheckZoneSurfaceSameSpaceValidity(ByRef pString As String) As Boolean
        Dim lValid As Boolean = True
        Dim l_SB_InvalidZones As New System.Text.StringBuilder
        Dim lSBReturnString As New System.Text.StringBuilder

        Dim lText As String = ""

        Dim lLayer As clsLayer
        Dim iLayer As Integer

        Dim lZone As clsZone
        Dim iZone As Integer


        For iLayer = 1 To Layers.Count
            lLayer = CType(Layers.Item(iLayer), clsLayer)

            For iZone = 0 To lLayer.Zones.Count - 1
                lZone = CType(lLayer.Zones.Item(iZone), clsZone)

                lText = lZone.SameSpaceSurfaceData.Validate(1)
                If lText <> "" Then
                    l_SB_InvalidZones.Append("- Layer ")
                    l_SB_InvalidZones.Append(lLayer.LayerNumber)

                    l_SB_InvalidZones.Append(" - Zone """)
                    l_SB_InvalidZones.Append(lZone.Name)
                    l_SB_InvalidZones.Append(""":")
                    l_SB_InvalidZones.Append(vbCrLf.ToString)

                    l_SB_InvalidZones.Append(lText.ToString)
                End If
            Next iZone
        Next iLayer

        If l_SB_InvalidZones.ToString.Length > 0 Then
            lSBReturnString.Append("="c, 108)
            lSBReturnString.Append(vbCrLf.ToString)


            lSBReturnString.Append(vbCrLf.ToString)

            lSBReturnString.Append("You have to resolve the following issues ")
            lSBReturnString.Append("with the surfaces inside zone:")
            lSBReturnString.Append(vbCrLf.ToString)

            lSBReturnString.Append(vbCrLf.ToString)

            lSBReturnString.Append(l_SB_InvalidZones.ToString)

            lSBReturnString.Append(vbCrLf.ToString)

            lSBReturnString.Append("="c, 108)
            lSBReturnString.Append(vbCrLf.ToString)

            pString = lSBReturnString.ToString
            lValid = False
        Else
            pString = ""
            lValid = True
        End If

        CheckZoneSurfaceSameSpaceValidity = lValid
    End Function

    ''' <summary>
    ''' Concatenates CheckZoneGeneralValidity's text for each zone on each layer. The text is empty
    ''' when every zone returns empty text, and also when there are no zones.
    ''' </summary>
    Public Function CheckBuildingGeneralValidity() As String

        Dim lLayer As clsLayer
        Dim lZone As clsZone
        Dim lNumZones As Integer = 0

        Dim lSB As New System.Text.StringBuilder

        Dim iLayer As Integer
        Dim iZone As Integer

        For iLayer = 1 To Layers.Count
            lLayer = CType(Layers.Item(iLayer), clsLayer)

            For iZone = 0 To lLayer.Zones.Count - 1

                lZone = CType(lLayer.Zones.Item(iZone), clsZone)

                lSB.Append(lZone.CheckZoneGeneralValidity(lLayer.LayerNumber))

                lNumZones += 1

            Next iZone
        Next iLayer


        CheckBuildingGeneralValidity = lSB.ToString

    End Function

    ''' <summary>
    ''' Returns one message for the first problem found on a surface, or "" when there is none. It
    ''' checks, in order, the first opening that is off the surface or overlapping, then the
    ''' collector off the surface or overlapping. Last it tests whether window, door and collector
    ''' area together exceed the face area.
    ''' </summary>
    Public Function CheckSurfaceValidity(ByVal cSurface As clsSurface, pFace As clsFace, pPolyhedron As clsPolyhedron) As String

        Dim iOpening As Integer
        Dim lOpening As clsOpening

        For iOpening = 0 To cSurface.Openings.Count - 1

            lOpening = CType(cSurface.Openings.Item(iOpening), clsOpening)

            ' An opening that is both off the surface and overlapping gets only the off-surface
            ' message. The overlap wording mentions the collector only when the surface has one.
            If lOpening.OffSurface Then
                If lOpening.OpeningType = clsOpening.eOpeningType.Window Then
                    CheckSurfaceValidity = "There is at least one window off the Surface"
                Else
                    CheckSurfaceValidity = "There is at least one door off the Surface"
                End If
                Exit Function
            ElseIf lOpening.Overlap Then
                If lOpening.OpeningType = clsOpening.eOpeningType.Window Then
                    If cSurface.TSCOnSurface Is Nothing Then
                        CheckSurfaceValidity = "There is at least one window overlapping another opening"
                    Else
                        CheckSurfaceValidity = "There is at least one window overlapping another opening or the Solar Collector"
                    End If
                Else
                    If cSurface.TSCOnSurface Is Nothing Then
                        CheckSurfaceValidity = "There is at least one door overlapping another opening"
                    Else
                        CheckSurfaceValidity = "There is at least one door overlapping another opening or the Solar Collector"
                    End If
                End If
                Exit Function

            End If

        Next iOpening

        If Not cSurface.TSCOnSurface Is Nothing Then
            If cSurface.TSCOnSurface.OffSurface Then
                CheckSurfaceValidity = "The solar collector is off the Surface"
                Exit Function
            ElseIf cSurface.TSCOnSurface.Overlap Then
                CheckSurfaceValidity = "The solar collector is overlapping another opening."
                Exit Function
            End If
        End If

        ' All three areas are rounded to four decimals before comparing, so a sum equal to the
        ' face passes and only a strictly greater sum fails. For example, 12.00004 m² of openings
        ' on a 12 m² face rounds to 12 and passes.
        Dim lSurfaceArea As Single = CType(Math.Round(pFace.GetAreaInMetres(pPolyhedron), 4), Single)

        Dim lWindowsAndDoorsArea As Single = CType(Math.Round(WindowsAndDoorsAreaForSurface(cSurface, lSurfaceArea), 4), Single)
        Dim lTSCOnSurfaceArea As Single = CType(Math.Round(TSCOnSurfaceAreaForSurface(cSurface, lSurfaceArea), 4), Single)
        If lTSCOnSurfaceArea + lWindowsAndDoorsArea > lSurfaceArea Then
            CheckSurfaceValidity = "The sum of window/door area " & _
                                    Format(lWindowsAndDoorsArea, "0.####") & "m² " & _
                                    " and solar collector area " & _
                                     Format(lTSCOnSurfaceArea, "0.####") & "m² is greater" & _
                                    " than the total surface area " & _
                                    Format(lSurfaceArea, "0.####") & "m²"
        Else
            CheckSurfaceValidity = ""
        End If

    End Function

    ''' <summary>
    ''' Each construction check is True when at least one construction of that kind exists; the
    ''' constructions' contents are not inspected.
    ''' </summary>
    Public Function CheckWallInternalConstructionsValidity() As Boolean
        CheckWallInternalConstructionsValidity = WallInternalConstructions.Constructions.Count > 0
    End Function

    Public Function CheckWallExternalConstructionsValidity() As Boolean
        CheckWallExternalConstructionsValidity = WallExternalConstructions.Constructions.Count > 0
    End Function

    Public Function CheckDoorConstructionsValidity() As Boolean
        CheckDoorConstructionsValidity = DoorConstructions.Constructions.Count > 0
    End Function

    Public Function CheckFloorCeilingInternalConstructionsValidity() As Boolean
        CheckFloorCeilingInternalConstructionsValidity = FloorCeilingInternalConstructions.Constructions.Count > 0
    End Function

    Public Function CheckFloorCeilingExternalConstructionsValidity() As Boolean
        CheckFloorCeilingExternalConstructionsValidity = FloorCeilingExternalConstructions.Constructions.Count > 0
    End Function

    Public Function CheckRoofExternalConstructionsValidity() As Boolean
        CheckRoofExternalConstructionsValidity = RoofExternalConstructions.Constructions.Count > 0
    End Function

    Public Function CheckGlassTypesValidity() As Boolean
        CheckGlassTypesValidity = GlassTypes.GlassTypes.Count > 0
    End Function

#Region "CheckHVACTypes"
    ''' <summary>
    ''' True when at least one HVAC type exists; the types themselves are not validated here.
    ''' </summary>
    Public Function CheckHVACTypes_DEFINED() As Boolean
        CheckHVACTypes_DEFINED = HVACTypes.HVACTypes.Count > 0
    End Function

    ''' <summary>
    ''' Existence test only; content errors in HVAC types are found by CheckHVACTypes_VALID.
    ''' </summary>
    Public Function CheckHVACTypesValidity() As Boolean
        Dim lValid As Boolean
        lValid = CheckHVACTypes_DEFINED()

        CheckHVACTypesValidity = lValid

    End Function

    ''' <summary>
    ''' A missing collector definition is an error only when IsTSCUsed reports collectors in use.
    ''' And evaluates both operands, so IsTSCUsed runs every time.
    ''' </summary>
    Public Function CheckTSCValidity() As String
        Dim sErrorString As String = ""

        If IsTSCUsed() And TSCs.TSCs.Count = 0 Then
            sErrorString &= "There must be at least one Solar Collector defined, as they are used in zones and/or surfaces." & vbCrLf
        End If

        CheckTSCValidity = sErrorString
    End Function

    ''' <summary>
    ''' Validates each HVAC type and lists the name and error log of each one that fails. Returns ""
    ''' when all pass or none exist; otherwise the text starts with a heading. With bReport True,
    ''' the advice for pReportingOption is added and the text is shown.
    ''' </summary>
    Public Function CheckHVACTypes_VALID(ByVal bReport As Boolean, ByVal pReportingOption As eReportingOption) As String
        Dim lHVACType As clsHVACType

        Dim lError As eHVACError

        Dim sError As String
        Dim sLog As String = ""
        Dim lSBLog As New System.Text.StringBuilder

        Dim lValid As Boolean


        sError = ""
        With HVACTypes
            Dim iHVACType As Integer
            For iHVACType = 0 To .HVACTypes.Count - 1
                lHVACType = CType(.HVACTypes.Item(iHVACType), clsHVACType)
                ' ErrorCodeLog is read after Validate has run for the same type.
                lValid = lHVACType.Validate(False)

                If Not lValid Then
                    lSBLog.Append(String.Format("HVAC type: ""{0}""", lHVACType.Name))
                    lSBLog.Append(vbCrLf.ToString)
                    lSBLog.Append(lHVACType.ErrorCodeLog)
                End If
            Next iHVACType
        End With


        sLog = lSBLog.ToString

        If sLog.Length > 0 Then
            sError = "The following HVAC types contain errors:" & vbCrLf & vbCrLf & sLog
            If bReport Then
                sError = sError & vbCrLf & Get_TEXT_ANY_PROBLEMS_MUST_BE_RESOLVED(pReportingOption)
                ReportInformation(sError, Nothing)
            End If
        End If

        CheckHVACTypes_VALID = sError

    End Function


#End Region
    ''' <summary>
    ''' Passes when no HVAC type uses an available CHP; otherwise the CHP needs a non-empty fuel
    ''' type.
    ''' </summary>
    Public Function CheckCHPValidity() As Boolean
        If IsCHP_Used_And_Available() Then

            CheckCHPValidity = CHP.FuelType <> ""
        Else
            CheckCHPValidity = True
        End If

    End Function
#End Region


#Region "Buttons"


#Region "Set Button Colour"
    ''' <summary>
    ''' Colour helpers for the Setup routines: green for valid, orange for warnings, tomato for
    ''' invalid, and the system control colour for a disabled button.
    ''' </summary>
    Public Sub SetValidButton(ByRef btn As Button)
        btn.BackColor = Color.LightGreen
    End Sub

    Public Sub SetAmberButton(ByRef btn As Button)
        btn.BackColor = Color.Orange
    End Sub

    Public Sub SetInvalidButton(ByRef btn As Button)
        btn.BackColor = Color.Tomato
    End Sub

    Public Sub SetDisbaledColourButton(ByRef btn As Button)
        btn.BackColor = SystemColors.Control
    End Sub
#End Region

#Region "Constructions"
    ''' <summary>
    ''' Colours each construction and type button from the Boolean checks; walls and floors/ceilings
    ''' need both internal and external constructions. The CHP button is enabled and coloured only
    ''' when a CHP is in use. The DHW button turns invalid when CheckDHWValidity returns any text.
    ''' </summary>
    Public Sub SetupConstructionsAndTypesButtonsValidity( _
                        ByRef btnWall As Button, _
                        ByRef btnDoor As Button, _
                        ByRef btnFloorCeiling As Button, _
                        ByRef btnRoof As Button, _
                        ByRef btnGlass As Button, _
                        ByRef btnHVAC As Button, _
                        ByRef btnCHP As Button, _
                        ByRef btnDHW As Button)

        'Validate the input data for each of the buttons
        If (CheckWallInternalConstructionsValidity() And CheckWallExternalConstructionsValidity()) Then
            SetValidButton(btnWall)
        Else
            SetInvalidButton(btnWall)
        End If

        If CheckDoorConstructionsValidity() Then
            SetValidButton(btnDoor)
        Else
            SetInvalidButton(btnDoor)
        End If

        If (CheckFloorCeilingInternalConstructionsValidity() And CheckFloorCeilingExternalConstructionsValidity()) Then
            SetValidButton(btnFloorCeiling)
        Else
            SetInvalidButton(btnFloorCeiling)
        End If

        If CheckRoofExternalConstructionsValidity() Then
            SetValidButton(btnRoof)
        Else
            SetInvalidButton(btnRoof)
        End If

        If CheckGlassTypesValidity() Then
            SetValidButton(btnGlass)
        Else
            SetInvalidButton(btnGlass)
        End If

        If CheckHVACTypesValidity() Then
            SetValidButton(btnHVAC)
        Else
            SetInvalidButton(btnHVAC)
        End If

        If IsCHP_Used_And_Available() Then
            btnCHP.Enabled = True
            If CheckCHPValidity() Then
                SetValidButton(btnCHP)
            Else
                SetInvalidButton(btnCHP)
            End If
        Else
            btnCHP.Enabled = False
            SetDisbaledColourButton(btnCHP)
        End If

        If CheckDHWValidity() <> "" Then
            SetInvalidButton(btnDHW)
        Else
            SetValidButton(btnDHW)
        End If
    End Sub
#End Region

#Region "Renewables"
    ''' <summary>
    ''' Only the SHW button depends on a check; the PV, wind generator and solar collector buttons
    ''' are always set green.
    ''' </summary>
    Public Sub SetupRenewableButtonsValidity(ByRef btnSES As Button, _
                                      ByRef btnPVS As Button, _
                                    ByRef btnWindGen As Button, _
                                    ByRef btnTSCs As Button)

        If CheckSESValidity() = "" Then
            SetValidButton(btnSES)
        Else
            SetInvalidButton(btnSES)
        End If

        SetValidButton(btnPVS)
        SetValidButton(btnWindGen)
        SetValidButton(btnTSCs)
    End Sub
    ''' <summary>
    ''' Three states: invalid when an SHW system fails, amber when SHW passes but no renewable of
    ''' any kind exists, otherwise valid.
    ''' </summary>
    Public Sub SetupRenewableButtonValidity(ByRef btnRenewable As Button)

        If CheckSESValidity() = "" Then
            If CheckRenewablesWarnings() <> "" Then
                SetAmberButton(btnRenewable)
            Else
                SetValidButton(btnRenewable)
            End If

        Else
            SetInvalidButton(btnRenewable)
        End If

    End Sub
    ''' <summary>
    ''' Image version of SetupRenewableButtonValidity. The warning and invalid states both select
    ''' image 2; only the fully valid state selects 3.
    ''' </summary>
    Public Sub SetupRenewableButtonValidityPicture(ByRef btn As Button)

        If CheckSESValidity() = "" Then
            If CheckRenewablesWarnings() <> "" Then
                btn.ImageIndex = 2
            Else
                btn.ImageIndex = 3
            End If

        Else
            btn.ImageIndex = 2
        End If

    End Sub
#End Region

#Region "Buttons Pictures"
    ''' <summary>
    ''' Each picture routine picks one of two image indexes from the same check as the matching
    ''' colour routine. The higher index of each pair goes with the passing check.
    ''' </summary>
    Public Sub SetupWallConstructionsValidityPicture(ByVal btn As Button)
        If (CheckWallInternalConstructionsValidity() And CheckWallExternalConstructionsValidity()) Then
            btn.ImageIndex = 7
        Else
            btn.ImageIndex = 6
        End If
    End Sub
    Public Sub SetupDoorConstructionsValidityPicture(ByVal btn As Button)
        If CheckDoorConstructionsValidity() Then
            btn.ImageIndex = 11
        Else
            btn.ImageIndex = 10
        End If
    End Sub
    Public Sub SetupFloorCeilingConstructionsValidityPicture(ByVal btn As Button)
        If (CheckFloorCeilingInternalConstructionsValidity() And CheckFloorCeilingExternalConstructionsValidity()) Then
            btn.ImageIndex = 9
        Else
            btn.ImageIndex = 8
        End If
    End Sub
    Public Sub SetupGlassTypesValidityPicture(ByVal btn As Button)
        If CheckGlassTypesValidity() Then
            btn.ImageIndex = 13
        Else
            btn.ImageIndex = 12
        End If
    End Sub
    Public Sub SetupRoofSettingsValidityPicture(ByVal btn As Button)
        If CheckRoofExternalConstructionsValidity() Then
            btn.ImageIndex = 15
        Else
            btn.ImageIndex = 14
        End If
    End Sub
    Public Sub SetupHVACTypesValidityPicture(ByVal btn As Button)
        'Validate the input data for each of the buttons
        If CheckHVACTypesValidity() Then
            btn.ImageIndex = 17
        Else
            btn.ImageIndex = 16
        End If
    End Sub
    ''' <summary>
    ''' When no CHP is in use the button is only disabled, and its image index stays as it was.
    ''' </summary>
    Public Sub SetupCHPValidityPicture(ByVal btn As Button)
        'Validate the input data for each of the buttons
        If IsCHP_Used_And_Available() Then
            btn.Enabled = True
            If CheckCHPValidity() Then
                btn.ImageIndex = 21
            Else
                btn.ImageIndex = 20
            End If
        Else
            btn.Enabled = False
        End If
    End Sub
    Public Sub SetupDHWTypesValidityPicture(ByVal btn As Button)
        'Validate the input data for each of the buttons

        If CheckDHWValidity() <> "" Then
            btn.ImageIndex = 18
        Else
            btn.ImageIndex = 19
        End If
    End Sub

#End Region


#Region "CheckConstructionAndGlassTypesValidity"

    ''' <summary>
    ''' The nine checks are joined with And, which evaluates every operand, so each check runs even
    ''' after one has failed.
    ''' </summary>
    Public Function CheckConstructionAndGlassTypesValidity() As Boolean
        CheckConstructionAndGlassTypesValidity = CheckWallInternalConstructionsValidity() And _
                                                 CheckWallExternalConstructionsValidity() And _
                                                 CheckDoorConstructionsValidity() And _
                                                 CheckFloorCeilingInternalConstructionsValidity() And _
                                                 CheckFloorCeilingExternalConstructionsValidity() And _
                                                 CheckRoofExternalConstructionsValidity() And _
                                                 CheckGlassTypesValidity() And _
                                                 CheckHVACTypesValidity() And _
                                                 CheckCHPValidity()

    End Function
#End Region

#End Region

#Region "Project Settings"

#Region "GEN"
    ''' <summary>
    ''' Covers the required project settings only. Text from CheckProjectWarnings does not affect
    ''' this result.
    ''' </summary>
    Public Function CheckProjectSettingsValidity() As Boolean
        CheckProjectSettingsValidity = CheckProjectNameValidity() And _
                              CheckBuildingTypeValidity() And _
                              CheckWeatherZoneValidity() And _
                              CheckElectricPowerFactorValidity() And _
                              CheckTypeOfAnalysisValidity() And _
                              CheckAirconditionTotalEffectiveRatedOutputValidity()
    End Function
    Public Function CheckProjectNameValidity() As Boolean
        CheckProjectNameValidity = Not g_sProjectName = ""
    End Function

    Public Function CheckBuildingTypeValidity() As Boolean
        CheckBuildingTypeValidity = Not g_sBuildingType = ""
    End Function

    Public Function CheckWeatherZoneValidity() As Boolean
        CheckWeatherZoneValidity = Not g_sWeatherZone = ""
    End Function
    Public Function CheckElectricPowerFactorValidity() As Boolean
        CheckElectricPowerFactorValidity = Not g_sElectricPowerFactor = ""
    End Function

    ''' <summary>
    ''' Fails only when air conditioning is offered for the analysis type, is installed, has a known
    ''' output, and the entered output is below 1 kW. So 0.5 fails and 1 passes, while an unknown
    ''' output passes whatever the entered value.
    ''' </summary>
    Public Function CheckAirconditionTotalEffectiveRatedOutputValidity() As Boolean
        If IsAirConditionAvailable(g_sTypeOfAnalysis) Then
            If g_bAirConditionInstalled Then
                If g_bAirConditionActualOutputUnknown Then
                    Return True
                Else
                    Return g_AirConditionTotalEffectiveRatedOutput >= 1
                End If
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    Public Function CheckTypeOfAnalysisValidity() As Boolean
        CheckTypeOfAnalysisValidity = Not (g_sTypeOfAnalysis = "")
    End Function
    ''' <summary>
    ''' Red when a required setting is missing, amber when settings are complete but
    ''' CheckProjectWarnings returns text, green otherwise.
    ''' </summary>
    Public Sub SetupProjectSettingsButtonValidity(ByRef btn As Button)
        If CheckProjectSettingsValidity() Then
            If CheckProjectWarnings() <> "" Then
                SetAmberButton(btn)
            Else
                SetValidButton(btn)
            End If

        Else
            SetInvalidButton(btn)
        End If

    End Sub
    ''' <summary>
    ''' Picture version of the same three states: index 0 when invalid, 22 with warnings, 1 when
    ''' valid.
    ''' </summary>
    Public Sub SetupProjectSettingsButtonValidityPicture(ByRef btn As Button)
        'Validate the input data for each of the buttons
        If CheckProjectSettingsValidity() Then
            If CheckProjectWarnings() <> "" Then
                btn.ImageIndex = 22
            Else
                btn.ImageIndex = 1
            End If
        Else
            btn.ImageIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Runs the full geometry check to choose the image, including the per-zone update calls and
    ''' the surface checks; any text selects 4.
    ''' </summary>
    Public Sub SetupBuildingGeometryButtonValidityPicture(ByRef btn As Button)
        'Validate the input data for each of the buttons
        If CheckBuildingGeometryValidity() = "" Then
            btn.ImageIndex = 5
        Else
            btn.ImageIndex = 4
        End If
    End Sub
    ''' <summary>
    ''' Valid only when every zone passes its general check and at least one zone exists. Without
    ''' the zone count test, an empty building would give empty text and look valid.
    ''' </summary>
    Public Sub SetupBuildingGeneralButtonValidityPicture(ByRef btn As Button)
        'Validate the input data for each of the buttons

        If CheckBuildingGeneralValidity() = "" And Not TotalNumberofZones() = 0 Then
            btn.ImageIndex = 24
        Else
            btn.ImageIndex = 23
        End If
    End Sub
#End Region

#End Region

#Region "HVAC - Carbon"


    ''' <summary>
    ''' True as soon as one HVAC type reports CHP_Used_AND_Available, and the loop stops at that
    ''' type. False when there are no HVAC types.
    ''' </summary>
    Public Function IsCHP_Used_And_Available() As Boolean

        Dim lCHPUsedAndAvailable As Boolean = False
        Dim lHVACType As clsHVACType

        With HVACTypes

            Dim iHVACType As Integer
            For iHVACType = 0 To .HVACTypes.Count - 1
                lHVACType = CType(.HVACTypes.Item(iHVACType), clsHVACType)
                If lHVACType.CHP_Used_AND_Available = True Then
                    lCHPUsedAndAvailable = True
                    Exit For
                End If
            Next
        End With

        IsCHP_Used_And_Available = lCHPUsedAndAvailable

    End Function

#End Region



#Region "DHW"

#Region "CheckDHWAnyExisting"
    ''' <summary>
    ''' Delegates to DHWTypes and returns its text unchanged.
    ''' </summary>
    Public Function CheckDHWAnyExisting() As String
        Dim lErrorString As String = ""
        lErrorString = DHWTypes.CheckDHWAnyExisting()
        CheckDHWAnyExisting = lErrorString
    End Function
#End Region

#Region "CheckDHWValidity"
    ''' <summary>
    ''' Delegates to DHWTypes without reporting and with the repair-file text log option; callers
    ''' treat any non-empty text as invalid.
    ''' </summary>
    Public Function CheckDHWValidity() As String
        Dim lErrorString As String = ""
        lErrorString = DHWTypes.CheckDHWValidity(False, eReportingOption.RepairFileTextLog)
        CheckDHWValidity = lErrorString
    End Function

#End Region

#End Region
#End Region

#Region "Renewables"

#Region "CheckRenewables"
    ''' <summary>
    ''' Gives a single warning only when SHW systems, PV systems, wind generators and solar
    ''' collectors are all absent; one renewable of any kind clears it.
    ''' </summary>
    Public Function CheckRenewablesWarnings() As String
        Dim lErrorString As String = ""

        If SESs.Count = 0 And PVSs.Count = 0 And WindGens.Count = 0 And TSCs.TSCs.Count = 0 Then
            lErrorString &= "There are no Renewables defined." & vbCrLf
        End If

        CheckRenewablesWarnings = lErrorString

    End Function

#End Region


#End Region


End Module
