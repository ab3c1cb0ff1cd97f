' Builds the SBEM input text in one StringBuilder and writes it to the path returned by
' GET_FileAndFolder_SBEM_INP, overwriting any existing file. CreateSBEMInputFile appends global
' sections in a fixed order, then sorts every zone into buckets: no HVAC or unheated, default HVAC
' type, or one bucket per other HVAC type. Each non-empty bucket emits its HVAC block followed by
' its zones' settings and surfaces. HVAC types referenced only by DHW types are appended
' afterwards, and a list of written types prevents duplicate blocks.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Module basSBEMOutput

    ''' <summary>
    ''' Prefix passed to OutputHVACType for every HVAC block, whether it is reached through a zone
    ''' bucket or through a DHW reference.
    ''' </summary>
    Private Const PREFIX_HVAC_SYSTEM As String = "HVACTYPE - "



    ''' <summary>
    ''' pOutCancelled is reset to False and set True only when a clsProgressBarCancelException
    ''' escapes. The file write is the last step in the Try, so a cancellation raised earlier leaves
    ''' no file written by this call.
    ''' </summary>
    Public Sub CreateSBEMInputFile(ByRef pOutCancelled As Boolean)

        pOutCancelled = False

        Dim pDHWType As clsDHWType
        Dim pHVACType As clsHVACType
        Dim pLayer As clsLayer

        Dim pZonesOutputHVACTypes() As Collection
        Dim pZonesOutputDefaultHVACType As Collection
        Dim pZonesOutputNoHVAC As Collection
        Dim pZone As clsZone

        Dim pEncoding As System.Text.Encoding

        Try

            Dim iArrayLoop As Integer = 0

            Dim sOutput As New System.Text.StringBuilder
            Dim bItemsOutput As Boolean = False

            ' Runs before any section is built, so HVAC blocks written later reflect whatever this
            ' repair changes.
            Call basGlobalSettings.HVACTypes.Repair_HVACs_District_Heating()

            OutputIntroduction(sOutput)
            System.Windows.Forms.Application.DoEvents()

            OutputGeneralSettings(sOutput)
            System.Windows.Forms.Application.DoEvents()

            OutputComplianceSettings(sOutput)
            System.Windows.Forms.Application.DoEvents()

            OutputConstructions(sOutput, basGlobalSettings.WallInternalConstructions.Constructions, "WALL - ")
            System.Windows.Forms.Application.DoEvents()
            OutputConstructions(sOutput, basGlobalSettings.WallExternalConstructions.Constructions, "WALL - ")
            System.Windows.Forms.Application.DoEvents()
            OutputConstructions(sOutput, basGlobalSettings.RoofExternalConstructions.Constructions, "ROOF - ")
            System.Windows.Forms.Application.DoEvents()
            OutputConstructions(sOutput, basGlobalSettings.FloorCeilingInternalConstructions.Constructions, "FLOORCEILING - ")
            System.Windows.Forms.Application.DoEvents()
            OutputConstructions(sOutput, basGlobalSettings.FloorCeilingExternalConstructions.Constructions, "FLOORCEILING - ")
            System.Windows.Forms.Application.DoEvents()
            OutputConstructions(sOutput, basGlobalSettings.DoorConstructions.Constructions, "DOOR - ")
            System.Windows.Forms.Application.DoEvents()

            OutputGlassTypes(sOutput, basGlobalSettings.GlassTypes.GlassTypes, "GLASSTYPE - ")
            System.Windows.Forms.Application.DoEvents()

            ' The CHP block is written only when this check passes; the DoEvents after it runs
            ' either way.
            If basValidity.IsCHP_Used_And_Available Then
                OutputCHPSetting(sOutput)
            End If
            System.Windows.Forms.Application.DoEvents()

            OutputDHWSettings(sOutput)
            System.Windows.Forms.Application.DoEvents()

            OutputPVSSettings(sOutput)
            System.Windows.Forms.Application.DoEvents()

            OutputWindGenSettings(sOutput)
            System.Windows.Forms.Application.DoEvents()

            OutputTSCSettings(sOutput)
            System.Windows.Forms.Application.DoEvents()

            ' An upper bound of Count gives Count + 1 slots. The For Each fills slots 0 to Count -
            ' 1, and the last slot stays Nothing, so the later loop must test for Nothing. For
            ' example, 3 HVAC types give slots 0..3, with slot 3 unused.
            ReDim pZonesOutputHVACTypes(basGlobalSettings.HVACTypes.HVACTypes.Count)
            pZonesOutputDefaultHVACType = New Collection
            pZonesOutputNoHVAC = New Collection

            ' Holds every HVAC type already written, so the DHW pass near the end does not emit a
            ' second block for the same type.
            Dim aHVACsBeingOutput As New ArrayList

            For Each pHVACType In basGlobalSettings.HVACTypes.HVACTypes

                pZonesOutputHVACTypes(iArrayLoop) = New Collection

                ' The default type's bucket is left empty here; its zones are gathered in the next
                ' pass, which also catches zones flagged by IsDefaultHVAC.
                If pHVACType Is basGlobalSettings.HVACTypes.HVACTypesDefault Then

                    'collect zones to output with the default HVAC later on
                Else

                    ' Layers are walked from 1 to Count, while each layer's Zones are walked from
                    ' 0 to Count - 1.
                    For iLayer As Integer = 1 To basGlobalSettings.Layers.Count

                        pLayer = CType(basGlobalSettings.Layers(iLayer), clsLayer)

                        'add the zones that have this HVAC type to this output array element
                        For iZone As Integer = 0 To pLayer.Zones.Count - 1

                            pZone = CType(pLayer.Zones.Item(iZone), clsZone)

                            ' Zones are matched to the type by name, and only heated zones that
                            ' use HVAC qualify. VB's And evaluates all three operands rather than
                            ' short-circuiting.
                            If pHVACType.Name = pZone.HVACTypeName And pZone.UseHVAC And Not pZone.IsZoneUnheated Then

                                pZonesOutputHVACTypes(iArrayLoop).Add(pZone)
                            End If

                        Next
                        System.Windows.Forms.Application.DoEvents()
                    Next

                    System.Windows.Forms.Application.DoEvents()
                End If

                iArrayLoop = iArrayLoop + 1

                System.Windows.Forms.Application.DoEvents()
            Next

            For iLayer As Integer = 1 To basGlobalSettings.Layers.Count

                pLayer = CType(basGlobalSettings.Layers(iLayer), clsLayer)

                For iZone As Integer = 0 To pLayer.Zones.Count - 1

                    pZone = CType(pLayer.Zones.Item(iZone), clsZone)

                    ' A zone qualifies if it is flagged default or its type name equals the
                    ' default type's name, with the same heated-and-uses-HVAC test as the named
                    ' buckets.
                    If (pZone.IsDefaultHVAC() Or pZone.HVACTypeName = basGlobalSettings.HVACTypes.HVACTypesDefault.Name) And pZone.UseHVAC And Not pZone.IsZoneUnheated Then

                        pZonesOutputDefaultHVACType.Add(pZone)
                    End If

                    System.Windows.Forms.Application.DoEvents()
                Next

                System.Windows.Forms.Application.DoEvents()
            Next

            For iLayer As Integer = 1 To basGlobalSettings.Layers.Count

                pLayer = CType(basGlobalSettings.Layers(iLayer), clsLayer)

                For iZone As Integer = 0 To pLayer.Zones.Count - 1

                    pZone = CType(pLayer.Zones.Item(iZone), clsZone)

                    ' This is the complement of the heated-with-HVAC test, so every zone with
                    ' UseHVAC False or marked unheated lands here.
                    If pZone.UseHVAC = False Or pZone.IsZoneUnheated Then

                        pZonesOutputNoHVAC.Add(pZone)
                    End If

                    System.Windows.Forms.Application.DoEvents()
                Next

                System.Windows.Forms.Application.DoEvents()
            Next

            ' The output order is the no-HVAC group first, then the default type, then the
            ' remaining types in collection order. The no-HVAC header is written once, before all
            ' of its zones.
            If pZonesOutputNoHVAC.Count > 0 Then

                OutputNoHVACType(sOutput)

                For Each pZone In pZonesOutputNoHVAC
                    System.Windows.Forms.Application.DoEvents()
                    ' Placeholder zones still count toward the bucket size and so trigger the
                    ' header, but their own settings and surfaces are not written.
                    If Not pZone.IsZonePlaceholder Then

                        OutputMainZoneSettings(sOutput, pZone)
                        OutputAllSurfaceSettings(sOutput, pZone)
                        OutputSurfacesSameSpace(sOutput, pZone)

                    End If
                    System.Windows.Forms.Application.DoEvents()
                Next

            End If

            If pZonesOutputDefaultHVACType.Count > 0 Then

                OutputHVACType(sOutput, basGlobalSettings.HVACTypes.HVACTypesDefault, PREFIX_HVAC_SYSTEM)

                If Not aHVACsBeingOutput.Contains(basGlobalSettings.HVACTypes.HVACTypesDefault) Then
                    aHVACsBeingOutput.Add(basGlobalSettings.HVACTypes.HVACTypesDefault)
                End If

                For Each pZone In pZonesOutputDefaultHVACType
                    If Not pZone.IsZonePlaceholder Then

                        OutputMainZoneSettings(sOutput, pZone)
                        OutputAllSurfaceSettings(sOutput, pZone)
                        OutputSurfacesSameSpace(sOutput, pZone)

                    End If
                    System.Windows.Forms.Application.DoEvents()
                Next

                System.Windows.Forms.Application.DoEvents()
            End If

            ' Runs to Count inclusive, covering the extra slot that the Nothing check skips. Slot
            ' i pairs with HVACTypes.Item(i), the type whose zones filled it.
            For iArrayLoop = 0 To basGlobalSettings.HVACTypes.HVACTypes.Count

                If Not pZonesOutputHVACTypes(iArrayLoop) Is Nothing Then

                    If pZonesOutputHVACTypes(iArrayLoop).Count > 0 Then

                        OutputHVACType(sOutput, CType(basGlobalSettings.HVACTypes.HVACTypes.Item(iArrayLoop), clsHVACType), PREFIX_HVAC_SYSTEM)

                        'add it to the list of HVAC types being output
                        If Not aHVACsBeingOutput.Contains(basGlobalSettings.HVACTypes.HVACTypes.Item(iArrayLoop)) Then
                            aHVACsBeingOutput.Add(basGlobalSettings.HVACTypes.HVACTypes.Item(iArrayLoop))
                        End If

                        ' VB Collection items are 1-based, so the loop runs from 1 to Count.
                        For iZone As Integer = 1 To pZonesOutputHVACTypes(iArrayLoop).Count

                            pZone = CType(pZonesOutputHVACTypes(iArrayLoop).Item(iZone), clsZone)
                            If Not pZone.IsZonePlaceholder Then

                                OutputMainZoneSettings(sOutput, pZone)
                                OutputAllSurfaceSettings(sOutput, pZone)
                                OutputSurfacesSameSpace(sOutput, pZone)

                            End If
                            System.Windows.Forms.Application.DoEvents()
                        Next
                    End If

                End If

                System.Windows.Forms.Application.DoEvents()
            Next

            For Each pDHWType In basGlobalSettings.DHWTypes.DHWTypes
                'check if Hvac has been added

                If Not pDHWType.HeatGenType Is Nothing Then

                    If pDHWType.HeatGenType <> "" Then

                        ' A DHW type whose generator is "Same as HVAC: …" needs that HVAC block in
                        ' the file even when no zone uses the type.
                        If pDHWType.HeatGenType.StartsWith("Same as HVAC: ") = True Then

                            pHVACType = Nothing
                            Try
                                ' Any failure to resolve the name is treated as not found, so that
                                ' DHW type adds no block.
                                pHVACType = GetHVACTypeObject(pDHWType.HeatGenType)
                            Catch ex As Exception
                                pHVACType = Nothing
                            End Try
                            If Not pHVACType Is Nothing Then
                                If Not aHVACsBeingOutput.Contains(pHVACType) Then

                                    OutputHVACType(sOutput, pHVACType, PREFIX_HVAC_SYSTEM)

                                    'add it to the list of HVAC types being output
                                    If Not aHVACsBeingOutput.Contains(pHVACType) Then
                                        aHVACsBeingOutput.Add(pHVACType)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' Released once every HVAC block has been written; nothing after this point reads the
            ' list.
            aHVACsBeingOutput = Nothing

            Call OutputRecommendations(sOutput)

            ' LINE_END is appended after the recommendations as the final content of the file.
            sOutput.Append(LINE_END.ToString())

            ' Encoding.Default uses the system's default encoding, so the bytes written depend on
            ' the machine's settings.
            pEncoding = System.Text.Encoding.Default
            ' The False argument makes the StreamWriter overwrite an existing file instead of
            ' appending to it.
            Using sw As StreamWriter = New IO.StreamWriter(GET_FileAndFolder_SBEM_INP(), False, pEncoding)
                sw.Write(sOutput.ToString())
                sw.Flush()
                sw.Flush()
                sw.Close()
            End Using


        Catch exEX As clsProgressBarCancelException

            pOutCancelled = True


        Catch ex As Exception
            ' The rethrown exception keeps the same message and carries the original as
            ' InnerException; a cancellation never reaches here because the earlier Catch handles
            ' it.
            Throw New Exception(ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Writes four "$" lines: two empty markers around the version line and a creation line. Now()
    ''' is the local time, formatted according to the current culture.
    ''' </summary>
    Private Sub OutputIntroduction(ByRef sOutput As System.Text.StringBuilder)

        AddToOutput(sOutput, "$", False)

        AddToOutput(sOutput, "$ File created by Carbon Checker v" & basGlobalSettings.GlobalAssemblyInfo.Version_Major_Minor_Revision_Release, False)

        AddToOutput(sOutput, "$ Input file for SBEM created on " & Now(), False)

        AddToOutput(sOutput, "$", False)

    End Sub

End Module
