' Turns the building model into blocks of SBEM input text, and reads back simulation results. The
' Output routines cover wall, roof and floor surfaces, doors, windows, same-space surfaces,
' thermal bridges and recommendations. Each block is a quoted name with a keyword header, then key
' = value lines, then a section break, all appended through AddToOutput and AddSectionBreak to one
' shared StringBuilder. OutputIndividualSurface reports whether it wrote a roof through
' pOutIsOnRoof, and a caller can pass that flag to OutputWindowSettings as pIsOnRoof. The result
' routines check whether the hot-water and overheating output files exist, copy hot-water figures
' into the CALCRESULT fields of the global DHW types, and reset or look up zones across all layers
' of basGlobalSettings.
Partial Module basSBEMOutput

    ''' <summary>
    ''' Writes one WALL block for a single face, choosing the TYPE-ENV and the construction list
    ''' from the face type and bInternal. The ByRef pOutIsOnRoof is set True only when an external
    ''' roof block is written.
    ''' </summary>
    Private Sub OutputIndividualSurface(ByRef sOutput As Text.StringBuilder, _
                                        ByVal cZone As clsZone, _
                                        ByVal cFace As clsFace, _
                                        ByVal iSurfaceNumber As Integer, _
                                        ByVal sType As String, _
                                        ByVal sConstructionName As String, _
                                        ByVal AreaInMetres As Single, _
                                        ByVal sSurfaceOrientation As String, _
                                        ByVal bInternal As Boolean, _
                                        ByRef pOutIsOnRoof As Boolean, _
                                        ByVal pSurfaceNamePart As String, _
                                        ByVal pTSCOnSurface As clsTSCOnSurface, _
                                        ByVal pPerimeterLength As Single, _
                                        ByVal pSurface As clsSurface)

        ' The flag is cleared before the area test, so a surface too small to be written always
        ' reports that it is not on a roof.
        pOutIsOnRoof = False

        ' Surfaces of 0.01 m² or less produce no block at all. For example, an area of 0.008
        ' writes nothing, not even a section break.
        If AreaInMetres > 0.01 Then
            ' The block name joins the name part and the type. For example, "Z1_Surface_3" with
            ' type "Exterior" gives "Z1_Surface_3_Exterior" = WALL. Header lines in this module
            ' pass False, while key lines use the default.
            AddToOutput(sOutput, Chr(34) & pSurfaceNamePart & "_" & sType & Chr(34) & " = WALL", False)

            AddToOutput(sOutput, "MULTIPLIER = 1")
            AddToOutput(sOutput, "TYPE = " & sType)
            ' The "0.###" format rounds to at most three decimals and drops trailing zeros, so
            ' 12.3456 becomes "12.346" and 5 becomes "5". The converter then adapts the number
            ' string for SBEM.
            AddToOutput(sOutput, "AREA = " & ConvertNumberFormatToSBEM(Format(AreaInMetres, "0.###")))

            AddToOutput(sOutput, "ORIENTATION = " & sSurfaceOrientation)

            ' There are three branches. Wall faces get wall constructions plus LENGTH, roof or
            ' ceiling faces become a roof or an internal floor/ceiling, and every other face type
            ' is written as a floor or ceiling.
            If cFace.FaceType = eFaceType.Wall Then
                AddToOutput(sOutput, "TYPE-ENV = Wall")
                ' Internal walls always write SC-SYSTEM = NO. Only external walls can report the
                ' surface's TSC data.
                If bInternal Then
                    AddToOutput(sOutput, "CONSTRUCTION = ""WALL - " & basGlobalSettings.WallInternalConstructions.GetOutputConstructionName(sConstructionName) & """")
                    AddToOutput(sOutput, "SC-SYSTEM = NO")
                Else
                    AddToOutput(sOutput, "CONSTRUCTION = ""WALL - " & basGlobalSettings.WallExternalConstructions.GetOutputConstructionName(sConstructionName) & """")

                    ' SC-SYSTEM is YES only when a TSC object exists and its area is at least
                    ' 0.001. A missing TSC or a smaller area both write NO.
                    If pTSCOnSurface Is Nothing Then
                        AddToOutput(sOutput, "SC-SYSTEM = NO")
                    ElseIf pTSCOnSurface.GetArea() >= 0.001 Then
                        AddToOutput(sOutput, "SC-SYSTEM = YES")
                        ' With the override set, the TSC name comes from the surface's own TSCType
                        ' instead of the TSC object's type. SC-AREA still uses the TSC object's
                        ' area.
                        If pTSCOnSurface.IsOverrideTSC Then
                            AddToOutput(sOutput, "SC = """ & basGlobalSettings.TSCs.GetOutputTSCName(pSurface.TSCType) & """")
                        Else
                            AddToOutput(sOutput, "SC = """ & basGlobalSettings.TSCs.GetOutputTSCName(pTSCOnSurface.TSCType) & """")
                        End If
                        AddToOutput(sOutput, "SC-AREA = " & ConvertNumberFormatToSBEM(Format(pTSCOnSurface.GetArea(), "0.###")))
                    Else
                        AddToOutput(sOutput, "SC-SYSTEM = NO")
                    End If

                End If
                ' LENGTH is written for walls only, whether internal or external. PITCH is the
                ' face's angle from horizontal, rounded to two decimals.
                AddToOutput(sOutput, "LENGTH = " & ConvertNumberFormatToSBEM(Format(pPerimeterLength, "0.###")))

                AddToOutput(sOutput, "PITCH = " & ConvertNumberFormatToSBEM(Format(cFace.GetDegreesFromHorizontal(), "0.##")))
            ElseIf cFace.FaceType = eFaceType.RooforCeiling Then
                ' An internal roof/ceiling face is written as a floor or ceiling using the
                ' internal floor/ceiling list. Only the external case is a roof and raises
                ' pOutIsOnRoof.
                If bInternal Then
                    AddToOutput(sOutput, "TYPE-ENV = Floor or Ceiling")
                    AddToOutput(sOutput, "CONSTRUCTION = ""FLOORCEILING - " & basGlobalSettings.FloorCeilingInternalConstructions.GetOutputConstructionName(sConstructionName) & """")
                Else
                    AddToOutput(sOutput, "TYPE-ENV = Roof")
                    AddToOutput(sOutput, "CONSTRUCTION = ""ROOF - " & basGlobalSettings.RoofExternalConstructions.GetOutputConstructionName(sConstructionName) & """")
                    pOutIsOnRoof = True
                End If
                AddToOutput(sOutput, "PITCH = " & ConvertNumberFormatToSBEM(Format(cFace.GetDegreesFromHorizontal(), "0.##")))
                ' Non-wall faces never carry TSC data and never write LENGTH.
                AddToOutput(sOutput, "SC-SYSTEM = NO")
            Else
                ' This branch writes "Floor or Ceiling" for any face type that is neither a wall
                ' nor a roof/ceiling, so an unexpected type falls here instead of being skipped.
                AddToOutput(sOutput, "TYPE-ENV = Floor or Ceiling")
                If bInternal Then
                    AddToOutput(sOutput, "CONSTRUCTION = ""FLOORCEILING - " & basGlobalSettings.FloorCeilingInternalConstructions.GetOutputConstructionName(sConstructionName) & """")
                Else
                    AddToOutput(sOutput, "CONSTRUCTION = ""FLOORCEILING - " & basGlobalSettings.FloorCeilingExternalConstructions.GetOutputConstructionName(sConstructionName) & """")
                End If
                AddToOutput(sOutput, "PITCH = " & ConvertNumberFormatToSBEM(Format(cFace.GetDegreesFromHorizontal(), "0.##")))
                AddToOutput(sOutput, "SC-SYSTEM = NO")
            End If
            ' The break closes only a block that was actually written, because it sits inside the
            ' area test.
            AddSectionBreak(sOutput)
        End If

    End Sub

    ''' <summary>
    ''' Writes one DOOR block for an opening, named from the surface name part and the door number,
    ''' for example "Z1_Surface_3_Door2".
    ''' </summary>
    Private Sub OutputDoorSettings(ByRef sOutput As Text.StringBuilder, _
                                   ByVal cZone As clsZone, _
                                   ByVal cOpening As clsOpening, _
                                   ByVal iSurfaceNumber As Integer, _
                                   ByVal iDoorNumber As Integer, _
                                    ByVal pSurfaceNamePart As String)

        ' The door threshold is a strict 0.001 m², much lower than the 0.01 m² used for surfaces.
        ' A door of exactly 0.001 is skipped.
        If cOpening.GetArea() > 0.001 Then

            AddToOutput(sOutput, Chr(34) & pSurfaceNamePart & "_Door" & iDoorNumber & Chr(34) & " = DOOR", False)

            AddToOutput(sOutput, "MULTIPLIER = 1")
            AddToOutput(sOutput, "TYPE = " & cOpening.DoorType)
            AddToOutput(sOutput, "AREA = " & ConvertNumberFormatToSBEM(Format(cOpening.GetArea(), "0.###")))

            ' Doors keep their construction in ConstructionOrGlassName, which is looked up in the
            ' door construction list.
            AddToOutput(sOutput, "CONSTRUCTION = ""DOOR - " & basGlobalSettings.DoorConstructions.GetOutputConstructionName(cOpening.ConstructionOrGlassName) & """")


            AddSectionBreak(sOutput)
        End If
    End Sub

    ''' <summary>
    ''' Writes one WINDOW block with glazing, shading and rooflight settings, named like
    ''' "Z1_Surface_3_Window1".
    ''' </summary>
    Private Sub OutputWindowSettings(ByRef sOutput As Text.StringBuilder, _
                                    ByVal cZone As clsZone, _
                                    ByVal cOpening As clsOpening, _
                                    ByVal iSurfaceNumber As Integer, _
                                    ByVal iWindowNumber As Integer, _
                                    ByVal cSurface As clsSurface, _
                                    ByVal pIsOnRoof As Boolean, _
                                    ByVal pSurfaceNamePart As String)

        ' Openings at or below this area are treated as absent, and nothing is written for them.
        Const NO_WINDOW_THRESH As Single = 0.001

        If cOpening.GetArea() > NO_WINDOW_THRESH Then


            AddToOutput(sOutput, Chr(34) & pSurfaceNamePart & "_Window" & iWindowNumber & Chr(34) & " = WINDOW", False)


            AddToOutput(sOutput, "MULTIPLIER = 1")
            AddToOutput(sOutput, "AREA = " & ConvertNumberFormatToSBEM(Format(cOpening.GetArea(), "0.###")))
            ' Frame factor and the ratios go straight to the converter without the three-decimal
            ' rounding that area gets.
            AddToOutput(sOutput, "FRAME-FACTOR = " & ConvertNumberFormatToSBEM(cOpening.FrameFactor))
            AddToOutput(sOutput, "DEV-PROJ-RATIO = " & ConvertNumberFormatToSBEM(cOpening.SurfaceAreaRatio))

            'BEWARE: Change in SBEM 4.3
            'rooflight covers are now set to 1 in the SBEM files, but this
            'value is taken as a correction factor for the area of the rooflight.
            If pIsOnRoof Then
                ' Only a window on a roof writes its own cover ratio.
                AddToOutput(sOutput, "ROOF-LIGHT-COVER = " & ConvertNumberFormatToSBEM(cOpening.RoofLightCoverRatio))
            Else
                ' Windows not on a roof always get the fixed value 1, whatever their stored ratio
                ' is.
                AddToOutput(sOutput, "ROOF-LIGHT-COVER = 1")
            End If
            AddToOutput(sOutput, "SHADING-FACTOR = " & ConvertNumberFormatToSBEM(cOpening.ShadingFactor))

            ' Boolean flags are written through GetYesNo instead of as raw True/False text.
            AddToOutput(sOutput, "DISP-WIND = " & GetYesNo(cOpening.DisplayWindow))

            ' With OverrideWindow set, the glass type comes from the host surface's GlassType.
            ' Otherwise the opening's own ConstructionOrGlassName is used, the same field that
            ' doors use for their construction.
            If cOpening.OverrideWindow Then
                AddToOutput(sOutput, "GLASS = ""GLASSTYPE - " & basGlobalSettings.GlassTypes.GetOutputGlassTypeName(cSurface.GlassType) & """")
            Else
                AddToOutput(sOutput, "GLASS = ""GLASSTYPE - " & basGlobalSettings.GlassTypes.GetOutputGlassTypeName(cOpening.ConstructionOrGlassName) & """")
            End If


            ' The aspect ratio keeps up to four decimals, one more than areas.
            AddToOutput(sOutput, "ASPECT-RATIO = " & ConvertNumberFormatToSBEM(Format(cOpening.AspectRatioForCalc, "0.####")))
            ' The three shading values are written as stored, with no conversion or quoting.
            AddToOutput(sOutput, "SHADING-COLOUR = " & cOpening.ShadingColour)
            AddToOutput(sOutput, "SHADING-POSITION = " & cOpening.ShadingPosition)
            AddToOutput(sOutput, "SHADING-TRANSLUCENCY = " & cOpening.ShadingTransluency)
            AddToOutput(sOutput, "BRISE-SOLEIL = " & GetYesNo(cOpening.BriseSoleil))

            AddSectionBreak(sOutput)
        End If


    End Sub

    ''' <summary>
    ''' Writes a block for every same-space surface of the zone, in collection order, passing the
    ''' zero-based index that numbers each one.
    ''' </summary>
    Private Sub OutputSurfacesSameSpace(ByRef sOutput As Text.StringBuilder, _
                                  ByVal cZone As clsZone)

        Dim iSSSurface As Integer
        Dim cSurfaceSameSpace As clsSurfaceSameSpace

        For iSSSurface = 0 To cZone.SameSpaceSurfaceData.SurfacesSameSpace.Count - 1
            cSurfaceSameSpace = cZone.SameSpaceSurfaceData.SurfacesSameSpace.Item(iSSSurface)
            'format without zone name
            OutputSurfaceSameSpace(sOutput, cZone, iSSSurface, cSurfaceSameSpace)
        Next

    End Sub

    ''' <summary>
    ''' Writes one "Same space" WALL block. Its TYPE-ENV and construction depend on whether the
    ''' surface is a wall or a floor/ceiling.
    ''' </summary>
    Private Sub OutputSurfaceSameSpace(ByRef sOutput As Text.StringBuilder, _
                                       ByVal cZone As clsZone, _
                                       ByVal pSurfaceSameSpaceIdx As Integer, _
                                       ByVal cSurfaceSameSpace As clsSurfaceSameSpace)

        Dim sSurfaceNamePart As String
        Dim sConstructionName As String
        ' Numbering carries on after the zone's ordinary surfaces. For example, zone "Z1" with 6
        ' surfaces and index 0 for "Office" gives "Z1_Surface_7_Same Space_Office". Trim also
        ' turns the integer into text.
        sSurfaceNamePart = cZone.Name & "_Surface_" & Trim(cZone.Surfaces.Count + 1 + pSurfaceSameSpaceIdx) & "_Same Space_" & cSurfaceSameSpace.Name

        ' The construction name stays empty unless one of the two case branches below sets it.
        sConstructionName = ""
        ' The same 0.01 m² cut-off as ordinary surfaces applies, so tiny same-space surfaces are
        ' skipped.
        If cSurfaceSameSpace.AreaInMetres > 0.01 Then

            AddToOutput(sOutput, Chr(34) & sSurfaceNamePart & Chr(34) & " = WALL", False)

            AddToOutput(sOutput, "MULTIPLIER = 1")
            AddToOutput(sOutput, "TYPE = Same space")
            AddToOutput(sOutput, "AREA = " & ConvertNumberFormatToSBEM(Format(cSurfaceSameSpace.AreaInMetres, "0.###")))
            AddToOutput(sOutput, "ORIENTATION = " & cSurfaceSameSpace.Orientation_SBEM)
            AddToOutput(sOutput, "PITCH = " & ConvertNumberFormatToSBEM(Format(cSurfaceSameSpace.PitchForSBEM, "0.##")))

            ' Only walls get LENGTH. A surface type matching neither case still writes its block
            ' and break, but without TYPE-ENV or CONSTRUCTION.
            Select Case cSurfaceSameSpace.SurfaceType
                Case clsSurfaceSameSpace.eSameSurfaceType.Wall
                    sConstructionName = cSurfaceSameSpace.InternalConstructionName
                    AddToOutput(sOutput, "TYPE-ENV = Wall")
                    AddToOutput(sOutput, "CONSTRUCTION = ""WALL - " & basGlobalSettings.WallInternalConstructions.GetOutputConstructionName(sConstructionName) & """")
                    AddToOutput(sOutput, "LENGTH = " & ConvertNumberFormatToSBEM(Format(cSurfaceSameSpace.WallPerimeterLength, "0.###")))

                Case clsSurfaceSameSpace.eSameSurfaceType.FloorOrCeiling
                    sConstructionName = cSurfaceSameSpace.InternalConstructionName
                    AddToOutput(sOutput, "TYPE-ENV = Floor or Ceiling")
                    AddToOutput(sOutput, "CONSTRUCTION = ""FLOORCEILING - " & basGlobalSettings.FloorCeilingInternalConstructions.GetOutputConstructionName(sConstructionName) & """")
            End Select
            AddSectionBreak(sOutput)
        End If

    End Sub

    ''' <summary>
    ''' Writes a REC-USER block for each recommendation that the user has added, edited or taken
    ''' out. NCM recommendations the user never touched are not written.
    ''' </summary>
    Public Sub OutputRecommendations(ByRef sOutput As Text.StringBuilder)
        Dim Rec As clsRecommendation
        Dim Recs As clsRecommendations
        Dim RecIdx As Integer
        Dim DoOutput As Boolean

        Recs = basGlobalSettings.Recommendations

        For RecIdx = 0 To Recs.RecCount - 1
            ' Each recommendation's default payback is overwritten with -1 before the output test,
            ' so this loop changes global state even for recommendations it does not write.
            Rec = Recs(RecIdx)

            'overwrite default payback (< 1 year)
            Rec.PaybackNum_DEFAULT = -1

            ' The rules are: an NCM recommendation is written if it was edited or taken out, and a
            ' user recommendation is always written. One that is neither kind is skipped.
            DoOutput = False
            If Rec.IsRecNCM Then
                If Rec.Edited Then
                    DoOutput = True
                End If
                If Rec.UserTakenOut Then
                    DoOutput = True
                End If
            ElseIf Rec.IsRecUser Then
                DoOutput = True
            End If

            If DoOutput Then

                ' Both kinds use the REC-USER keyword and differ only in the name prefix. Str puts
                ' a leading space before positive numbers, which Trim removes, so ID 12 gives
                ' "REC-NCM-12".
                If Rec.IsRecNCM Then
                    AddToOutput(sOutput, Chr(34) & "REC-NCM-" & Trim(Str(Rec.UniqueID)) & Chr(34) & " = REC-USER", False)
                Else
                    AddToOutput(sOutput, Chr(34) & "REC-USER-" & Trim(Str(Rec.UniqueID)) & Chr(34) & " = REC-USER", False)
                End If

                AddToOutput(sOutput, "CATEGORY            = " & Rec.Category_SBEMString)
                AddToOutput(sOutput, "CODE                = " & Rec.Code_SBEMString)
                ' Newlines are removed so the quoted text stays on the single line the format
                ' expects.
                AddToOutput(sOutput, "REC-TEXT            = " & Chr(34) & basGlobal.RemoveNewLinesFromString(Rec.RecText) & Chr(34))

                ' Taken-out wins over edited, so an NCM recommendation that is both writes OUT.
                ' The case where neither holds cannot reach here, because the output test already
                ' excluded it.
                If Rec.IsRecNCM Then
                    If Rec.UserTakenOut Then
                        AddToOutput(sOutput, "USER-IN-OUT         = OUT")
                    ElseIf Rec.Edited Then
                        AddToOutput(sOutput, "USER-IN-OUT         = IN")
                    End If
                Else
                    AddToOutput(sOutput, "USER-IN-OUT         = IN")
                End If

                AddToOutput(sOutput, "REC-COMMENT         = " & Chr(34) & basGlobal.RemoveNewLinesFromString(Rec.RecComment_ACTIVE) & Chr(34))
                AddToOutput(sOutput, "ENERGY-IMPACT       = " & Rec.EnergyImpact_SBEMString_ACTIVE)
                AddToOutput(sOutput, "CO2-IMPACT          = " & Rec.CO2Impact_SBEMString_ACTIVE)

                ' An unedited NCM recommendation writes only CALC. An active payback of -1 writes
                ' CALC plus the PAY-BACK text. Any other value is user-set, so 3.5 writes USER and
                ' PAY-BACK-NUM = 3.5.
                If Rec.IsRecNCM Then
                    If Rec.Edited = False Then
                        AddToOutput(sOutput, "PAY-BACK-SC         = CALC")
                    ElseIf Rec.PaybackNum_ACTIVE = -1 Then
                        AddToOutput(sOutput, "PAY-BACK-SC         = CALC")
                        AddToOutput(sOutput, "PAY-BACK            = " & Rec.Payback_SBEMString_ACTIVE)
                    Else
                        AddToOutput(sOutput, "PAY-BACK-SC         = USER")
                        AddToOutput(sOutput, "PAY-BACK-NUM        = " & ConvertNumberFormatToSBEM(Rec.PaybackNum_ACTIVE))
                    End If
                Else

                    If Rec.PaybackNum_ACTIVE = -1 Then
                        AddToOutput(sOutput, "PAY-BACK-SC         = CALC")
                        AddToOutput(sOutput, "PAY-BACK            = " & Rec.Payback_SBEMString_ACTIVE)

                    Else
                        AddToOutput(sOutput, "PAY-BACK-SC         = USER")
                        AddToOutput(sOutput, "PAY-BACK-NUM        = " & ConvertNumberFormatToSBEM(Rec.PaybackNum_ACTIVE))
                    End If

                End If


                AddToOutput(sOutput, "CO2-SAVE-POUND      = " & Rec.CO2SavePound_SBEMString_ACTIVE)

                ' Only HVAC and DHW references write REF-OBJECT lines. HVAC names get the
                ' "HVACTYPE - " prefix, while DHW names are written bare. BUILDING,
                ' UNDEFINED_FILTER and any other value add nothing.
                Select Case Rec.RefObjectType
                    Case eRecommendationRefObjectType.BUILDING

                    Case eRecommendationRefObjectType.HVAC
                        AddToOutput(sOutput, "REF-OBJECT-TYPE     = " & Rec.RefObjectType_SBEMString_SBEM_INPUT_FILE)
                        AddToOutput(sOutput, "REF-OBJECT          = ""HVACTYPE - " & Rec.RefObjectName & """")
                    Case eRecommendationRefObjectType.DHW
                        AddToOutput(sOutput, "REF-OBJECT-TYPE     = " & Rec.RefObjectType_SBEMString_SBEM_INPUT_FILE)
                        AddToOutput(sOutput, "REF-OBJECT          = """ & Rec.RefObjectName & """")
                    Case eRecommendationRefObjectType.UNDEFINED_FILTER

                End Select

                AddSectionBreak(sOutput)
            End If
            ' DoEvents runs once per recommendation so the window keeps processing messages during
            ' a long loop.
            Application.DoEvents()
        Next
    End Sub


#Region "RIUNIONE 21/02/08"
    ''' <summary>
    ''' Returns True only when the hot-water simulation output file exists. Any exception while
    ''' building the path or checking the file gives False.
    ''' </summary>
    Public Function DHW_IsResultFileExisting() As Boolean
        DHW_IsResultFileExisting = False

        Try
            Dim sFname As String
            Dim bExists As Boolean
            sFname = GET_FileAndFolder_SBEM_Output_SIM_HWS()
            bExists = IO.File.Exists(sFname)
            DHW_IsResultFileExisting = bExists
        Catch ex As Exception
            DHW_IsResultFileExisting = False
        End Try
    End Function

    ''' <summary>
    ''' Copies hot-water storage and secondary circulation figures from the simulation output into
    ''' the matching DHW types. Every line is read into a one-based Collection first, then scanned
    ''' for report headers.
    ''' </summary>
    Public Sub DHW_ParseResultFile_SBEM_CALC_RESULTS()

        Dim sFname As String = GET_FileAndFolder_SBEM_Output_SIM_HWS()

        Dim s As IO.StreamReader = Nothing
        Dim sLine As String = ""
        Dim s_Output_Secondary_Circulation_present As String = ""
        Dim s_Storage_system_index_number_for_HWS As String = ""
        Dim s_Store_volume_l_day_STORE_CIRC_LOSS_BOLTZMANN_SECONDARY As String = ""
        Dim s_Standing_loss_kWh_day As String = ""
        Dim s_System_supplemented_by_solar As String = ""
        Dim s_Circ_loss_kWh_day As String = ""
        Dim s_Sec_circ_pump_power_kW_CIRC_LOSS_BOLTZMANN_SECONDARY As String = ""
        Dim s_Sec_circ_pipe_loop_length_m_CIRC_LOSS_BOLTZMANN_SECONDARY As String = ""
        Dim sOutput_Secondary_Circulation_present_and_loss_taken_into_account As Boolean = False
        Dim iStorage_system_index_number_for_HWS As Long = -1
        Dim rStore_volume_l_day_STORE_CIRC_LOSS_BOLTZMANN_SECONDARY As Single = 0.0#
        Dim rStanding_loss_kWh_day As Single = 0.0#
        Dim iSystem_supplemented_by_solar As Boolean = False
        Dim rCirc_loss_kWh_day As Single = 0.0#
        Dim rSec_circ_pump_power_kW_CIRC_LOSS_BOLTZMANN_SECONDARY As Single = 0.0
        Dim rSec_circ_pipe_loop_length_m_CIRC_LOSS_BOLTZMANN_SECONDARY As Single = 0.0
        Dim cDHWType As clsDHWType
        Dim cDHWTypes As clsDHWTypes

        cDHWTypes = basGlobalSettings.DHWTypes
        ' Results are cleared before parsing, so DHW types that the file does not mention end up
        ' with no results instead of old ones.
        cDHWTypes.CALCRESULT_Clear()

        Try
            s = New IO.StreamReader(sFname)
            Dim coll As Collection
            Dim s_lineFromFile As String = ""
            coll = New Collection

            While s.Peek > 0
                s_lineFromFile = s.ReadLine
                coll.Add(s_lineFromFile)
            End While

            s.Close()
            s = Nothing

            ' Collection is one-based, so the index starts at 1 and runs up to Count.
            Dim i As Integer = 1
            Dim ct As Integer = coll.Count
            Dim bTrouvato As Boolean = False
            Dim bBreak As Boolean = False
            Dim sVal As String = ""
            Dim arr() As String

            While Not bBreak
                If i > coll.Count Then
                    bBreak = True
                End If
                If bBreak = False Then
                    bTrouvato = False
                    ' If no further header exists, the inner loop stops with i at Count + 1. The
                    ' bounds test below then fails, and the outer loop ends on its next check.
                    While Not bTrouvato
                        If i > coll.Count Then
                            bTrouvato = True
                        End If

                        If Not bTrouvato Then
                            sVal = coll.Item(i)
                            If sVal.StartsWith("REPORT- Details of Storage System and Secondary Circulation for HWS:") Then
                                bTrouvato = True
                            End If

                            If Not bTrouvato Then
                                i += 1
                            End If
                        End If
                    End While


                    'skip 4 lines
                    i += 4

                    ' This guard stops the jump of four lines from reading past the end when a
                    ' header is among the last lines of the file.
                    If i >= 1 And i <= ct Then
                        sVal = coll.Item(i)

                        ' The row is split on commas and the fields are used by position. Column 4
                        ' is never read. Split does not trim, so spaces stay inside the fields.
                        arr = sVal.Split(","c)


                        If Not arr Is Nothing Then
                            If arr.Length > 0 Then

                                s_Output_Secondary_Circulation_present = basGlobalToolsM.SafeGetStringFromArray(arr, 0)
                                s_Storage_system_index_number_for_HWS = basGlobalToolsM.SafeGetStringFromArray(arr, 1)
                                s_Store_volume_l_day_STORE_CIRC_LOSS_BOLTZMANN_SECONDARY = basGlobalToolsM.SafeGetStringFromArray(arr, 2)
                                s_Standing_loss_kWh_day = basGlobalToolsM.SafeGetStringFromArray(arr, 3)
                                s_System_supplemented_by_solar = basGlobalToolsM.SafeGetStringFromArray(arr, 5)
                                s_Circ_loss_kWh_day = basGlobalToolsM.SafeGetStringFromArray(arr, 6)
                                s_Sec_circ_pump_power_kW_CIRC_LOSS_BOLTZMANN_SECONDARY = basGlobalToolsM.SafeGetStringFromArray(arr, 7)
                                s_Sec_circ_pipe_loop_length_m_CIRC_LOSS_BOLTZMANN_SECONDARY = basGlobalToolsM.SafeGetStringFromArray(arr, 8)

                                iStorage_system_index_number_for_HWS = -1
                                Try
                                    ' A missing or non-numeric storage index becomes -1, which
                                    ' leaves cDHWType as Nothing, and the row is ignored.
                                    iStorage_system_index_number_for_HWS = Long.Parse(s_Storage_system_index_number_for_HWS)
                                Catch ex As Exception
                                    iStorage_system_index_number_for_HWS = -1
                                End Try

                                ' Both flags need the field to be exactly "YES". A leading space
                                ' or a different case makes them False.
                                sOutput_Secondary_Circulation_present_and_loss_taken_into_account = s_Output_Secondary_Circulation_present = "YES"

                                rStore_volume_l_day_STORE_CIRC_LOSS_BOLTZMANN_SECONDARY = basMain.SafeCSng(s_Store_volume_l_day_STORE_CIRC_LOSS_BOLTZMANN_SECONDARY, False)
                                rStanding_loss_kWh_day = basMain.SafeCSng(s_Standing_loss_kWh_day, False)

                                iSystem_supplemented_by_solar = s_System_supplemented_by_solar = "YES"

                                rCirc_loss_kWh_day = basMain.SafeCSng(s_Circ_loss_kWh_day, False)
                                rSec_circ_pump_power_kW_CIRC_LOSS_BOLTZMANN_SECONDARY = basMain.SafeCSng(s_Sec_circ_pump_power_kW_CIRC_LOSS_BOLTZMANN_SECONDARY, False)
                                rSec_circ_pipe_loop_length_m_CIRC_LOSS_BOLTZMANN_SECONDARY = basMain.SafeCSng(s_Sec_circ_pipe_loop_length_m_CIRC_LOSS_BOLTZMANN_SECONDARY, False)

                                cDHWType = Nothing
                                If iStorage_system_index_number_for_HWS >= 0 Then
                                    ' The parsed storage index is used directly as the index into
                                    ' the DHW types collection.
                                    cDHWType = cDHWTypes(iStorage_system_index_number_for_HWS)
                                End If

                                If Not cDHWType Is Nothing Then
                                    ' Nothing is stored unless secondary circulation is YES.
                                    ' Circulation loss, pump power and loop length also need the
                                    ' solar flag to be YES. Each value is stored only when its
                                    ' field is non-empty and parses to at least zero, so negative
                                    ' numbers leave the field unchanged.
                                    If sOutput_Secondary_Circulation_present_and_loss_taken_into_account Then
                                        If s_Store_volume_l_day_STORE_CIRC_LOSS_BOLTZMANN_SECONDARY <> "" Then
                                            If rStore_volume_l_day_STORE_CIRC_LOSS_BOLTZMANN_SECONDARY >= 0.0 Then
                                                cDHWType.CALCRESULT_StoreVol = rStore_volume_l_day_STORE_CIRC_LOSS_BOLTZMANN_SECONDARY
                                            End If
                                        End If

                                        If s_Standing_loss_kWh_day <> "" Then
                                            If rStanding_loss_kWh_day >= 0.0 Then
                                                cDHWType.CALCRESULT_StoreLoss = rStanding_loss_kWh_day
                                            End If
                                        End If

                                        If iSystem_supplemented_by_solar Then
                                            If s_Circ_loss_kWh_day <> "" Then
                                                If rCirc_loss_kWh_day >= 0.0 Then
                                                    cDHWType.CALCRESULT_CircLoss = rCirc_loss_kWh_day
                                                End If
                                            End If
                                            If s_Sec_circ_pump_power_kW_CIRC_LOSS_BOLTZMANN_SECONDARY <> "" Then
                                                If rSec_circ_pump_power_kW_CIRC_LOSS_BOLTZMANN_SECONDARY >= 0.0 Then
                                                    cDHWType.CALCRESULT_SecPumpPower = rSec_circ_pump_power_kW_CIRC_LOSS_BOLTZMANN_SECONDARY
                                                End If
                                            End If

                                            If s_Sec_circ_pipe_loop_length_m_CIRC_LOSS_BOLTZMANN_SECONDARY <> "" Then
                                                If rSec_circ_pipe_loop_length_m_CIRC_LOSS_BOLTZMANN_SECONDARY >= 0.0 Then
                                                    cDHWType.CALCRESULT_SecLoopLength = rSec_circ_pipe_loop_length_m_CIRC_LOSS_BOLTZMANN_SECONDARY
                                                End If
                                            End If
                                        End If

                                    End If

                                End If
                            End If
                        End If

                    End If

                End If

                i += 1

            End While

        Catch ex As Exception
            ' Any failure, whether opening the file or parsing a row, wipes all results, including
            ' those already stored from earlier rows.
            basGlobalSettings.DHWTypes.CALCRESULT_Clear()
        Finally
            ' After a normal read the reader was already closed and set to Nothing, so disposal
            ' here only happens when an exception left it open.
            If Not s Is Nothing Then
                s.Dispose()
            End If
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Writes one block of the given keyword for each thermal bridge entry with a positive
    ''' multiplier, named sNameStart plus a dot and a running number.
    ''' </summary>
    Private Sub OutputExtraThermalBridgeSettings(ByRef sOutput As Text.StringBuilder, _
                                                ByVal sNameStart As String, _
                                                 ByVal sType As String, _
                                                 ByVal ExtraThermalBridgeSettingsArraylist As ArrayList)

        Dim cExtraThermalBridgeSetting As clsExtraThermalBridgeSetting
        Dim iLineaThermalBridgeNumber As Integer

        iLineaThermalBridgeNumber = 1

        For Each cExtraThermalBridgeSetting In ExtraThermalBridgeSettingsArraylist
            If cExtraThermalBridgeSetting.Multiplier > 0 Then

                AddToOutput(sOutput, Chr(34) & sNameStart & "." & iLineaThermalBridgeNumber & Chr(34) & " = " & sType, False)

                AddToOutput(sOutput, "PSI                 = " & ConvertNumberFormatToSBEM(cExtraThermalBridgeSetting.Psi))
                AddToOutput(sOutput, "L                   = " & ConvertNumberFormatToSBEM(cExtraThermalBridgeSetting.Length))
                AddToOutput(sOutput, "MULTIPLIER          = " & ConvertNumberFormatToSBEM(cExtraThermalBridgeSetting.Multiplier))

                AddSectionBreak(sOutput)
            End If

            ' The counter advances for skipped entries too, so the numbering follows list
            ' position. For example, multipliers 1, 0, 2 produce ".1" and ".3".
            iLineaThermalBridgeNumber += 1
        Next

    End Sub

    ''' <summary>
    ''' Appends one entry by growing the array by one slot, so pEntries must already be allocated.
    ''' Starting from an array holding only index 0, seven calls fill indexes 1 to 7, which
    ''' OutputThermalBridgeAccDetails reads.
    ''' </summary>
    Private Sub AddThermBridgeExport(ByRef pEntries() As ThermalBridgeSBEMExportType, _
                                     ByVal pUserValue As Single, _
                                     ByVal pAccreditedDetail As Single)

        Dim idx As Integer
        idx = 1 + UBound(pEntries, 1)

        ReDim Preserve pEntries(idx)

        pEntries(idx).UserValue = pUserValue
        pEntries(idx).AccreditedDetail = pAccreditedDetail

    End Sub

    ''' <summary>
    ''' Builds a seven-value list such as "{0, 1, -1, 1, 0, 0, 1}" from entries 1 to 7. Entry 0 is
    ''' never read, and fewer than eight slots would throw.
    ''' </summary>
    Private Sub OutputThermalBridgeAccDetails(ByRef sOutput As Text.StringBuilder, _
                                              pKeyword As String, _
                                              ByRef pThermBridgeExportArr() As ThermalBridgeSBEMExportType)
        Dim output As String
        Dim i As Integer

        output = "{"
        For i = 1 To 7
            Dim sRiga As Integer = 0
            ' When accredited details are available, a UserValue of 9999999 gives 0. Otherwise
            ' AccreditedDetail 0 gives -1, 1 gives 1, and any other value gives 0.
            If (IsThermalBridgesAccreditedDetailsAvailable(basProjectVariables.g_sTypeOfAnalysis)) Then
                If (pThermBridgeExportArr(i).UserValue = 9999999.0F) Then
                    sRiga = 0
                Else
                    sRiga = 0
                    If (pThermBridgeExportArr(i).AccreditedDetail = 0) Then
                        sRiga = -1
                    ElseIf (pThermBridgeExportArr(i).AccreditedDetail = 1) Then
                        sRiga = 1
                    End If
                End If


            Else 'detailed or front
                ' Without accredited details, a UserValue of 9999999 gives 0 and any other value
                ' gives 1.
                If (pThermBridgeExportArr(i).UserValue = 9999999.0F) Then
                    sRiga = 0
                Else
                    sRiga = 1
                End If
            End If

            ' A comma and space follow every value except the seventh, so the list has no trailing
            ' separator.
            output = output & sRiga.ToString.Trim & IIf(i < 7, ", ", "")
            'change for Accredited Construction
        Next
        output = output & "}"
        ' This line passes True, unlike the block headers, which pass False.
        AddToOutput(sOutput, pKeyword & " = " & output, True)
    End Sub

    ''' <summary>
    ''' Marks every zone on every layer as not yet calculated. Layers are indexed from 1, while each
    ''' layer's zones are indexed from 0.
    ''' </summary>
    Public Sub RiskOfOverheating_ResetAllZonesNotCalculatedYet()

        '=======================================================================
        'declarations
        Dim cZone As clsZone
        Dim iZoneNumber As Integer
        Dim iLayerNumber As Integer
        Dim cLayer As clsLayer

        For iLayerNumber = 1 To basGlobalSettings.Layers.Count
            cLayer = basGlobalSettings.Layers(iLayerNumber)

            For iZoneNumber = 0 To cLayer.Zones.Count - 1
                cZone = cLayer.Zones.Item(iZoneNumber)
                cZone.RiskOfOverheating = "Not calculated yet"
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns False both when the overheating output file is absent and when the path lookup or
    ''' the check throws.
    ''' </summary>
    Public Function RiskOfOverheating_IsResultFileExisting() As Boolean

        'Return True if the risk of overheating simulation has been run and the output file exists

        '=======================================================================
        'declarations
        Dim sFname As String
        RiskOfOverheating_IsResultFileExisting = False

        Try
            Dim bExists As Boolean
            sFname = GET_FileAndFolder_SBEM_Output_SIM_OVH()
            bExists = IO.File.Exists(sFname)
            RiskOfOverheating_IsResultFileExisting = bExists
        Catch ex As Exception
            RiskOfOverheating_IsResultFileExisting = False
        End Try


    End Function

    ''' <summary>
    ''' Returns the first zone, in layer and zone order, whose UniqueID matches, or Nothing if none
    ''' matches. Null zones are skipped.
    ''' </summary>
    Public Function RiskOfOverheating_FindZoneForUniqueID(ByVal pUniqueIdZone As Integer) As clsZone

        Dim cResultZone As clsZone = Nothing
        '=======================================================================
        'declarations
        Dim cZone As clsZone
        Dim iZoneNumber As Integer
        Dim iLayerNumber As Integer
        Dim cLayer As clsLayer

        For iLayerNumber = 1 To basGlobalSettings.Layers.Count
            cLayer = basGlobalSettings.Layers(iLayerNumber)

            ' Exit For only leaves the zone loop, so this test is what skips the remaining layers
            ' once a match is found.
            If cResultZone Is Nothing Then
                For iZoneNumber = 0 To cLayer.Zones.Count - 1
                    cZone = cLayer.Zones.Item(iZoneNumber)
                    If Not cZone Is Nothing Then
                        If cZone.UniqueID = pUniqueIdZone Then
                            cResultZone = cZone
                            Exit For
                        End If

                    End If
                Next
            End If
        Next

        RiskOfOverheating_FindZoneForUniqueID = cResultZone

    End Function


End Module
