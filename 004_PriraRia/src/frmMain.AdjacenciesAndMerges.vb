' Recalculates zone adjacencies for the whole building and handles the menu commands that depend
' on them: roof settings, pasting zone attributes, editing one adjacency, merging and unmerging
' zones, and switching to roof or measure mode. UpdateAdjacencies is the hub. It cleans and
' rebuilds the face intersection solids of every zone, runs four per-zone passes in layer order,
' validates the results and then spreads the adjacencies onto each zone's surfaces. The
' global-windows and merge commands call it first so they work on current adjacency data, and
' editing an adjacency sets g_bAdjacenciesEdited, which the next forced recalculation checks.
' Shared state is g_bAdjacenciesCalculated, g_bAdjacenciesEdited and the
' m_InUpdateAdjacenciesCalculation counter, which must be raised and lowered in pairs. Handlers
' catch their own exceptions and report them with ReportError, and changes are recorded as undo
' steps through SetDirty or SetLayerDirty.
Option Strict Off
Option Explicit On


Imports C1.Win.C1FlexGrid


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Class Level Variables"

#End Region 'Class Level Variables

#Region "Global Procedures - Geometry"

    ''' <summary>
    ''' Returns True when adjacencies are current, either because they were already calculated and
    ''' no recalculation was forced, or because all four passes finished. It returns False when the
    ''' user declines the edited-adjacency warning, cancels, or an error occurs. Cancellation and
    ''' errors are caught at the outer level, where ResetAdjacencies discards partial results, so
    ''' callers only see the Boolean. bCreateUndo decides whether an undo step is recorded, and
    ''' pEnableCancel decides whether the pass 1 progress bar offers cancel.
    ''' </summary>
    Private Function UpdateAdjacencies(ByVal bForceRecalculation As Boolean, ByVal bCreateUndo As Boolean, ByVal pEnableCancel As Boolean) As Boolean


        Dim bCancelled As Boolean = False
        ' Records whether this call has raised m_InUpdateAdjacenciesCalculation. Every Down is
        ' paired with clearing this flag, so the many catch blocks and the Finally block can each
        ' try to lower the counter while it is actually lowered only once per call.
        Dim bCounterRaised As Boolean = False
        Try

            Dim bUseAdjacencyWithMaterial As Boolean
            Dim oFace As clsFace
            Dim lFaceCount As Integer
            Dim lLayerCount As Integer
            Dim oLayer As clsLayer
            Dim lZoneCount As Integer
            Dim oZone As clsZone
            Dim lZoneCounters As Integer
            Dim sinZoneCountAsSingle As Single
            Dim bProcessCancelled As Boolean
            Dim col As Collection
            Dim colZoneNameHash As Hashtable
            Dim sZoneList As String
            Dim sMessage As System.Text.StringBuilder
            Dim sAdjacencyMessage As String

            'have surfaces already been calculated?
            'AND do we want to recalculate surfaces anyway?

            col = Layers
            ' Built once and handed to ResetAdjacencies, pass 4, AdjacentToUpdate and
            ' CalcPerimeterLengthDefaults, so every zone-name lookup in this run uses the same
            ' table.
            colZoneNameHash = GetZoneZoneNameAsKeyHashtable(Layers)

            ' A forced run asks for confirmation only when adjacencies were edited by hand, and it
            ' returns False if the user does not accept, so callers such as
            ' SetGlobalWindowsSettings abort. A non-forced run returns True at once if a
            ' calculation already exists and otherwise falls through to a full calculation.
            If bForceRecalculation Then
                If (g_bAdjacenciesEdited AndAlso Not AdjacencyWarningIgnored(Me)) Then
                    UpdateAdjacencies = False
                    Exit Function
                End If
            Else
                If g_bAdjacenciesCalculated Then
                    UpdateAdjacencies = True
                    Exit Function
                End If
            End If

            g_ADJACENCY_MaximumSurfaceThickness = GetMaximumSurfaceThickness()

            'Increment the in update adjacencies calculation queueing variable
            m_InUpdateAdjacenciesCalculation.Up()
            ' Set immediately after Up so that any exception from here on lets the handlers know
            ' the counter must be lowered.
            bCounterRaised = True

            'Turn the progress bar on
            TurnProgressBarOn(False, True)

            ' get total zone count
            sinZoneCountAsSingle = 0
            ' Totals zones across all layers. The total is the progress maximum for the cleaning,
            ' refreshing and pass 2 to 4 sweeps, and its square is the maximum for pass 1. For
            ' example, layers holding 4, 5 and 6 zones give 15, so pass 1 runs against a range of
            ' 225.
            For lLayerCount = 1 To Layers.Count
                oLayer = CType(Layers(lLayerCount), clsLayer)
                sinZoneCountAsSingle = sinZoneCountAsSingle + oLayer.Zones.Count
            Next lLayerCount

            ' Initialise the progress bar for the first pass
            g_CurrentZoneAdjacencyPosition = 0
            ' Every zone is reset and every face cleaned in this loop before the next loop
            ' refreshes any face, so no refresh runs while another zone still holds stale
            ' intersection solids or external adjacency polygons. The progress bar advances one
            ' step per zone.
            InitialiseAdjacencyCalc("Cleaning Surface Information. Please Wait... ", CInt(sinZoneCountAsSingle))

            ' clean up intersection solids
            For lLayerCount = 1 To Layers.Count
                oLayer = CType(Layers(lLayerCount), clsLayer)
                For lZoneCounters = 0 To oLayer.Zones.Count - 1
                    oZone = CType(oLayer.Zones.Item(lZoneCounters), clsZone)
                    oZone.ResetAdjacencies(colZoneNameHash)
                    For lFaceCount = 0 To oZone.Polyhedron.Faces.Count - 1
                        oFace = CType(oZone.Polyhedron.Faces.Item(lFaceCount), clsFace)
                        oFace.CleanUpIntersectionCheckSolids()
                        oFace.CleanUpExternalAdjacencyPolygons(True)
                    Next lFaceCount
                    IncrementZoneAdjacencyProgressBarPosition()
                Next lZoneCounters
            Next lLayerCount

            ' second pass to refresh intersection solids
            g_CurrentZoneAdjacencyPosition = 0
            ' The second sweep rebuilds each face's intersection-check solids and resets its
            ' external adjacencies, again advancing one progress step per zone from a position
            ' reset to zero.
            InitialiseAdjacencyCalc("Calculating Surface Information. Please Wait... ", CInt(sinZoneCountAsSingle))
            For lLayerCount = 1 To Layers.Count
                oLayer = CType(Layers(lLayerCount), clsLayer)
                For lZoneCounters = 0 To oLayer.Zones.Count - 1
                    oZone = CType(oLayer.Zones.Item(lZoneCounters), clsZone)

                    'now refresh and re-process it
                    For lFaceCount = 0 To oZone.Polyhedron.Faces.Count - 1
                        oFace = CType(oZone.Polyhedron.Faces.Item(lFaceCount), clsFace)
                        oFace.RefreshIntersectionCheckSolids()
                        oFace.ResetExternalAdjacencies()
                    Next lFaceCount
                    IncrementZoneAdjacencyProgressBarPosition()
                Next lZoneCounters
            Next lLayerCount

            ' initialise the progress bar for the first pass
            g_CurrentZoneAdjacencyPosition = 0
            ' The position is reset to zero and the maximum becomes the squared zone count. This
            ' is also the only progress bar that is turned on with the caller's cancel option.
            InitialiseAdjacencyCalc("Performing Adjacency Calculation Pass 1. Please wait... ", CInt(sinZoneCountAsSingle * sinZoneCountAsSingle))
            TurnProgressBarOn(pEnableCancel, True)

            ' reset the adjacency numbering id
            g_GlobalAdjacencyNumberID = 0
            ' As the methods we are calling are heavy duty and cannot be interrupted (other than by the progress bar class)
            ' process them a zone at a time and Application.DoEvents (can be user interrupted)

            bUseAdjacencyWithMaterial = clsSettings.UseAdjacencyWithMaterial

            ' Pass 1 is the detection of candidate adjacencies
            bProcessCancelled = False
            ' After each zone the message queue is pumped so a cancel request can be processed,
            ' and bProcessCancelled is checked. Once it is set, both the zone loop and the layer
            ' loop exit, and no later zone is processed.
            Try
                For lLayerCount = 1 To Layers.Count
                    oLayer = CType(Layers(lLayerCount), clsLayer)
                    If Not bProcessCancelled Then
                        For lZoneCounters = 0 To oLayer.Zones.Count - 1
                            oZone = CType(oLayer.Zones.Item(lZoneCounters), clsZone)
                            oZone.GetZoneAdjacenciesPass1(bUseAdjacencyWithMaterial, bProcessCancelled)

                            'Pump the message queue. This is done here so that I can check the interrupt flags.
                            Application.DoEvents()
                            If bProcessCancelled Then
                                Exit For
                            End If

                        Next lZoneCounters
                    End If
                    If bProcessCancelled Then
                        Exit For
                    End If
                Next lLayerCount

                ' This throw lands in the clsProgressBarCancelException catch of the same Try just
                ' below. There the panel is refreshed again, but the cleared bCounterRaised
                ' prevents a second Down, and the exception is rethrown to the outer cancel
                ' handler.
                If bProcessCancelled Then
                    If bCounterRaised Then Me.m_InUpdateAdjacenciesCalculation.Down() : bCounterRaised = False
                    RefreshLayerPanel()
                    Application.DoEvents()
                    Throw New clsProgressBarCancelException
                End If
            Catch ex As clsZoneIsAdjacentToItself
                Throw New clsZoneIsAdjacentToItself(ex.Message, ex)
            Catch ex As clsZoneExternalTrianglesCannotBeRefreshedException
                Throw New clsZoneExternalTrianglesCannotBeRefreshedException(ex.Message, ex)
            Catch ex As clsProgressBarCancelException
                If bCounterRaised Then Me.m_InUpdateAdjacenciesCalculation.Down() : bCounterRaised = False
                RefreshLayerPanel()
                Application.DoEvents()
                Throw New clsProgressBarCancelException(ex.Message, ex)
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try

            ' initialise the progress bar for the second pass
            InitialiseProgressBar("Performing Adjacency Calculation Pass 2. Please wait.", CInt(sinZoneCountAsSingle))

            ' Pass 2 Assigns adjacency numbers
            lZoneCount = 1
            ' Pass 2 starts only after pass 1 has covered every zone on every layer. lZoneCount
            ' runs across layers, so the third zone of the second layer in the 4, 5, 6 example
            ' shows "Processing Zone 7 of 15". This loop does not pump messages, so cancellation
            ' comes only from the flag the zone call sets.
            Try
                bProcessCancelled = False
                For lLayerCount = 1 To Layers.Count
                    oLayer = CType(Layers(lLayerCount), clsLayer)
                    If Not bProcessCancelled Then
                        For lZoneCounters = 0 To oLayer.Zones.Count - 1
                            oZone = CType(oLayer.Zones.Item(lZoneCounters), clsZone)
                            UpdateProgressBarGeneral("Performing Adjacency Calculation Pass 2. Please wait. Processing Zone " & CStr(lZoneCount) & " of " & CStr(sinZoneCountAsSingle))
                            oZone.GetZoneAdjacenciesPass2(bProcessCancelled)
                            lZoneCount = lZoneCount + 1
                            If bProcessCancelled Then
                                Exit For
                            End If
                        Next lZoneCounters
                    End If
                    If bProcessCancelled Then
                        Exit For
                    End If
                Next lLayerCount

                ' allow cancel for the adjacency calcs
                If bProcessCancelled Then
                    If bCounterRaised Then Me.m_InUpdateAdjacenciesCalculation.Down() : bCounterRaised = False
                    RefreshLayerPanel()
                    Application.DoEvents()
                    Throw New clsProgressBarCancelException()
                End If
            Catch ex As clsProgressBarCancelException
                If bCounterRaised Then Me.m_InUpdateAdjacenciesCalculation.Down() : bCounterRaised = False
                RefreshLayerPanel()
                Application.DoEvents()
                Throw New clsProgressBarCancelException(ex.Message, ex)
            Catch ex As Exception
                ' In passes 2 to 4, only cancellation keeps its type. Any other exception,
                ' whatever its class, is rewrapped as a plain Exception and goes to the general
                ' outer handler rather than the clsZoneExternalTrianglesCannotBeRefreshedException
                ' one.
                Throw New Exception(ex.Message, ex)
            End Try

            ' initialise the progress bar for the third pass
            InitialiseProgressBar("Performing Adjacency Calculation Pass 3. Please wait.", CInt(sinZoneCountAsSingle))

            ' Pass 3 
            lZoneCount = 1
            ' Pass 3 follows the same cancel and wrapping pattern as pass 2, and like pass 1 it
            ' receives the material setting read before pass 1.
            bProcessCancelled = False
            Try
                For lLayerCount = 1 To Layers.Count
                    oLayer = CType(Layers(lLayerCount), clsLayer)
                    If Not bProcessCancelled Then
                        For lZoneCounters = 0 To oLayer.Zones.Count - 1
                            oZone = CType(oLayer.Zones.Item(lZoneCounters), clsZone)
                            UpdateProgressBarGeneral("Performing Adjacency Calculation Pass 3. Please wait. Processing Zone " & CStr(lZoneCount) & " of " & CStr(sinZoneCountAsSingle))
                            oZone.GetZoneAdjacenciesPass3(bUseAdjacencyWithMaterial, bProcessCancelled)
                            lZoneCount = lZoneCount + 1
                            If bProcessCancelled Then
                                Exit For
                            End If
                        Next lZoneCounters
                    End If
                    If bProcessCancelled Then
                        Exit For
                    End If
                Next lLayerCount

                ' allow cancel for the adjacency calcs
                If bProcessCancelled Then
                    If bCounterRaised Then Me.m_InUpdateAdjacenciesCalculation.Down() : bCounterRaised = False
                    RefreshLayerPanel()
                    Application.DoEvents()
                    Throw New clsProgressBarCancelException
                End If
            Catch ex As clsProgressBarCancelException
                If bCounterRaised Then Me.m_InUpdateAdjacenciesCalculation.Down() : bCounterRaised = False
                RefreshLayerPanel()
                Application.DoEvents()
                Throw New clsProgressBarCancelException(ex.Message, ex)
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try

            ' initialise the progress bar for the fourth pass
            InitialiseProgressBar("Performing Adjacency Calculation Pass 4. Please wait.", CInt(sinZoneCountAsSingle))

            '''' perform pass 4 - assign actual numbers to adjacencies
            lZoneCount = 1
            bProcessCancelled = False
            Try
                For lLayerCount = 1 To Layers.Count
                    oLayer = CType(Layers(lLayerCount), clsLayer)
                    If Not bProcessCancelled Then
                        For lZoneCounters = 0 To oLayer.Zones.Count - 1
                            oZone = CType(oLayer.Zones.Item(lZoneCounters), clsZone)
                            UpdateProgressBarGeneral("Performing Adjacency Calculation Pass 4. Please wait. Processing Zone " & CStr(lZoneCount) & " of " & CStr(sinZoneCountAsSingle))
                            ' Pass 4 is the only pass given the Transforms collection and the
                            ' zone-name table.
                            oZone.GetZoneAdjacenciesPass4(bProcessCancelled, Transforms, colZoneNameHash)
                            lZoneCount = lZoneCount + 1
                            If bProcessCancelled Then
                                Exit For
                            End If
                        Next lZoneCounters
                    End If
                    If bProcessCancelled Then
                        Exit For
                    End If
                Next lLayerCount

                ' Unlike passes 1 to 3, nothing is cleaned up before this throw. The local catch
                ' below lowers the counter, refreshes the panel and rethrows.
                If bProcessCancelled Then
                    Throw New clsProgressBarCancelException
                End If
            Catch ex As clsProgressBarCancelException
                If bCounterRaised Then Me.m_InUpdateAdjacenciesCalculation.Down() : bCounterRaised = False
                RefreshLayerPanel()
                Application.DoEvents()
                Throw New clsProgressBarCancelException(ex.Message, ex)
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try

            ' Turn off Progress Bar
            TurnProgressBarOff(True)

            'Turn off the in update adjacencies calculations
            If bCounterRaised Then Me.m_InUpdateAdjacenciesCalculation.Down() : bCounterRaised = False

            ' redraw
            RedrawLayerPanel()

            ' Set Global Flag
            g_bAdjacenciesCalculated = True

            'Assume that the adjacencies are not edited anymore
            g_bAdjacenciesEdited = False


            ' updates heirarchy information, e.g. supply, surfaces etc.
            TreeView_RefreshSurfaceChildNodes((Not g_bAdjacenciesCalculated), True)

            'Check to see if any of the surfaces have a thickness calculated that is bigger than the surface. If they are,
            'Set to the value of the surface - 0.0001
            sZoneList = ""
            ' Each zone returns text from EnsureAdjacenciesAreValid. The texts are concatenated,
            ' and only a non-empty result triggers the report, so zones that return empty strings
            ' add nothing.
            sMessage = New System.Text.StringBuilder()
            For lLayerCount = 1 To Layers.Count
                oLayer = CType(Layers(lLayerCount), clsLayer)
                For lZoneCounters = 0 To oLayer.Zones.Count - 1
                    oZone = CType(oLayer.Zones.Item(lZoneCounters), clsZone)
                    sMessage.Append(oZone.EnsureAdjacenciesAreValid())
                Next
            Next
            sZoneList = sMessage.ToString()

            If sZoneList <> "" Then
                sAdjacencyMessage = "There were problems with the adjacencies on the following surface being calculated as larger than the surface they pertain to:" & vbNewLine & vbNewLine &
                                    sZoneList &
                                    vbNewLine & "This may be due to very slight inaccuracies in the calculations or strangely arranged zones, e.g. sloping away from each other. " &
                                    "They have been adjusted accordingly but you may want to check these yourself and perhaps adjust them manually using the Treeview."
                ' The adjustments are reported to the information log rather than raised as an
                ' error, so the calculation still counts as successful and the final surface loop
                ' still runs.
                ReportInformationLog(sAdjacencyMessage, Me, "Issues of Adjacency Caluclation", "")

            End If
            'This is done on a separate loop as it is causing problems with this loop being skipped very early

            For lLayerCount = 1 To col.Count
                ' col is the same Layers collection captured at the start. For each zone, surfaces
                ' are updated before adjacencies are distributed to them, and the original
                ' adjacent-to area is taken after distribution. Adjacent-to values are reset
                ' before AdjacentToUpdate recomputes them with the shared name table, and
                ' perimeter length defaults come last.
                oLayer = CType(col.Item(lLayerCount), clsLayer)
                For lZoneCounters = 0 To oLayer.Zones.Count - 1
                    oZone = CType(oLayer.Zones.Item(lZoneCounters), clsZone)
                    oZone.UpdateSurfacePolyForAllSurfaces()

                    oZone.DistributeAdjacenciesToSurfaces()

                    'Get Adjacent to original from Surface
                    oZone.AdjacentToSetAreaInMetresOriginal()

                    oZone.AdjacentToReset()
                    oZone.AdjacentToUpdate(colZoneNameHash)
                    oZone.CalcPerimeterLengthDefaults(colZoneNameHash)

                Next
            Next
            ' An undo step is recorded only when the caller asks for one. All callers in this
            ' class pass True.
            If bCreateUndo Then
                SetDirty(True, "Update Adjacencies", True, 0)
            End If

        Catch exCancel As clsProgressBarCancelException
            ' Cancellation is silent: it marks adjacencies as not calculated, discards partial
            ' results with ResetAdjacencies and makes the function return False without showing an
            ' error.
            g_bAdjacenciesCalculated = False
            bCancelled = True
            ResetAdjacencies()
            If bCounterRaised Then Me.m_InUpdateAdjacenciesCalculation.Down() : bCounterRaised = False
            RefreshLayerPanel()
            Application.DoEvents()

        Catch exZoneCannotBeRefreshed As clsZoneExternalTrianglesCannotBeRefreshedException
            ' The counter is not lowered here. The Finally block does that, guarded by
            ' bCounterRaised.
            ResetAdjacencies()
            g_bAdjacenciesCalculated = False
            bCancelled = True
            ReportError(exZoneCannotBeRefreshed, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        Catch ex As Exception
            ' Errors from any pass that were wrapped as plain Exception end here. Adjacencies are
            ' reset, the error is shown and the function returns False.
            ResetAdjacencies()
            bCancelled = True
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

            If bCounterRaised Then Me.m_InUpdateAdjacenciesCalculation.Down() : bCounterRaised = False
            RefreshLayerPanel()
            Application.DoEvents()
        Finally
            ' Runs on success as well as on failure, so the progress bar is switched off and the
            ' panel redrawn again after the success path already did so. The tree is refreshed
            ' with Not g_bAdjacenciesCalculated, so after a cancel its surface nodes reflect the
            ' uncalculated state.
            DeinitialiseProgressBar()

            ' allow for cancel during adjacency calcs
            TurnProgressBarOff(True)

            'Turn off the in adjacency calculation flag 
            If bCounterRaised Then Me.m_InUpdateAdjacenciesCalculation.Down() : bCounterRaised = False

            ' redraw
            RedrawLayerPanel()

            'updates heirarchy information, e.g. supply, surfaces etc.
            TreeView_RefreshSurfaceChildNodes((Not g_bAdjacenciesCalculated), True)

        End Try
        ' bCancelled is set by every outer Catch, so any exception in the Try returns False.
        UpdateAdjacencies = Not bCancelled

    End Function

#End Region 'Global Procedures - Geometry

#Region "btnConfigureRoofSettings"

    Private Sub btnConfigureRoofSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnConfigureRoofSettings.Click
        Try
            ' Marks the document dirty only when EditConstructions returns True for the roof
            ' construction variant.
            If (EditConstructions(clsConstruction.eConstructionVariant.Roof, "Roof", Me)) Then
                SetDirty(True, "Edit Roof Constructions", True, 0)
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


#End Region

#Region "mnuCreateRoofMode"

    Private Sub mnuCreateRoofMode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCreateRoofMode.Click
        Try
            ' Mode switching errors are reported here rather than escaping the click handler.
            SetMode(frmMain.enumMode.modeRoof)
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region 'mnuCreateRoofMode

#Region "mnuUpdateAdjacencies"

    Private Sub mnuUpdateAdjacencies_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuUpdateAdjacencies.Click
        ' Forces a full recalculation with an undo step and cancel enabled. The Boolean result is
        ' not used because UpdateAdjacencies reports its own errors.
        UpdateAdjacencies(True, True, True)
    End Sub

#End Region 'mnuUpdateAdjacencies

#Region "Copy and Paste Zone Attributes"

#Region "mnuCopyZoneAttributes"


    Private Sub mnuCopyZoneAttributes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCopyZoneAttributes.Click
        Try

            CopyZoneAttributes("")

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region 'mnuCopyZoneAttributes


#Region "Paste Zone Attributes"

#Region "mnuPasteZoneAttributes"

    ''' <summary>
    ''' The single-zone and multi-zone paste menu items share PasteZoneAttributes, which works over
    ''' however many zones are selected.
    ''' </summary>
    Private Sub mnuPasteZoneAttributes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPasteZoneAttributes.Click
        Try

            PasteZoneAttributes()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region 'mnuPasteZoneAttributes

#Region "mnuPasteZoneAttributesMulti"

    Private Sub mnuPasteZoneAttributesMulti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPasteZoneAttributesMulti.Click
        Try

            PasteZoneAttributes()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region 'mnuPasteZoneAttributesMulti

    ''' <summary>
    ''' Preconditions are at least one selected zone and a previously copied source zone. Otherwise
    ''' an information message is shown and nothing changes. The user picks which attributes to
    ''' paste, and NONE is treated as a cancel: the panel is refreshed and no zone is touched.
    ''' </summary>
    Private Sub PasteZoneAttributes()
        If Not IsAtLeastOneZoneSelected() Then
            ReportInformation("No zone selected", Nothing)
            Exit Sub
        End If
        If m_CopiedZoneForAttributes Is Nothing Then
            ReportInformation("No zone attributes currently copied", Nothing)
            Exit Sub
        End If
        'Show Zone Paste attribute selection form
        Dim eZonePasteAttribSel As clsZone.eZonePasteAttribSel = clsZone.eZonePasteAttribSel.NONE
        eZonePasteAttribSel = frmZonePasteAttribSel.GetZonePasteAttribSel(Me)

        If eZonePasteAttribSel = clsZone.eZonePasteAttribSel.NONE Then
            RefreshLayerPanel()
            Exit Sub
        End If

        ' Pastes the chosen attributes from the copied zone into each selected zone and then
        ' updates that zone's surfaces, so surface data matches the new attributes before
        ' adjacent-to values are recomputed.
        For lZoneCount As Integer = 0 To g_ZonesSelected.Count - 1
            Dim oZone As clsZone = CType(g_ZonesSelected.Item(lZoneCount), clsZone)
            oZone.PasteZoneAttributes(m_CopiedZoneForAttributes, eZonePasteAttribSel)
            oZone.UpdateSurfacePolyForAllSurfaces()
        Next lZoneCount

        'Update adjacent to settings for all zones (not only selected)
        Dim colZoneNameHash As Hashtable = Nothing
        ' Adjacent-to settings and perimeter defaults are recalculated for every zone, not just
        ' the selected ones, because a pasted change can affect zones adjacent to the targets.
        AdjacentToUpdateAllZones(colZoneNameHash)
        'Update the perimter lengths
        colZoneNameHash = Nothing
        CalcPerimeterLengthDefaultsForAllZones(colZoneNameHash)

        Dim oTempZone As clsZone
        ' The undo description names the target zone when exactly one zone is selected and
        ' otherwise says multiple zones.
        If IsOneZoneSelected() Then
            oTempZone = GetFirstMultiSelectedZone()
            SetLayerDirty("Paste Attributes from Zone " & m_CopiedZoneForAttributes.Name & " to Zone " & oTempZone.Name)
        Else
            SetLayerDirty("Paste Attributes from Zone " & m_CopiedZoneForAttributes.Name & " to multiple zones")
        End If

        RefreshLayerPanel()

    End Sub
#End Region 'Paste Zone Attributes

#End Region 'Copy and Paste Zone Attributes

#Region "mnuGlobalWindowsSettings"

    Private Sub mnuGlobalWindowsSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGlobalWindowsSettings.Click
        Try
            SetGlobalWindowsSettings()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure adjacencies exist first, with a non-forced call that returns at once if they are
    ''' already calculated. If that returns False the dialog is never shown, and the Using block
    ''' still disposes the form. The document is marked dirty only when the dialog closes with OK
    ''' and reports changes, while the tree is refreshed in every case where the dialog was shown.
    ''' </summary>
    Private Sub SetGlobalWindowsSettings()
        Using form As New frmGlobalWindows
            If Not UpdateAdjacencies(False, True, True) Then Exit Sub
            ShowDialogWithDoEventsAfterwards(form, Me)
            If UCase(form.Tag) = "OK" Then
                If form.IsDirty Then
                    SetDirty(True, "Updated Global Window Settings", True, 0)
                End If
            End If
            TreeView_RefreshSurfaceChildNodes((Not g_bAdjacenciesCalculated), True)
        End Using
    End Sub
#End Region

#Region "mnuEditAdjacency"

    Private Sub mnuEditAdjacency_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditAdjacency.Click
        Try
            EditAdjacency()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Works on the adjacency referenced by the selected tree node. The two thrown exceptions, for
    ''' a node that is not an adjacency node and for an adjacency that cannot be found, are reported
    ''' by the click handler.
    ''' </summary>
    Private Sub EditAdjacency()
        Using form As New frmEditAdjacency

            Dim oTreeNode As System.Windows.Forms.TreeNode
            Dim oAdjacency As clsAdjacency
            Dim oZone As clsZone


            oTreeNode = tvBuilding.SelectedNode
            If Not TreeView_IsAdjacencyNodeAnyType(oTreeNode) Then Throw New Exception("Adjacency Node not selected")
            Dim oTagData As New clsTreeNodeTagData(oTreeNode)
            oTagData.SetReferencedObjects()
            oAdjacency = oTagData.ReferencedAdjacency
            oZone = oTagData.ReferencedZone
            If oAdjacency Is Nothing Then Throw New Exception("Internal Error - Could not find Adjacency" & vbNewLine & oTagData.ToString)

            ' The dialog starts from the adjacency's current area in metres.
            form.Initialize(oAdjacency.AreaInMetres)

            'show form
            ShowDialogWithDoEventsAfterwards(form, Me)
            ' user info
            If UCase(form.Tag) = "OK" Then

                ' The new area is stored as Single, and the node text is rebuilt so the tree shows
                ' it.
                oAdjacency.AreaInMetres = CSng(form.nudAdjacencyArea.Value)
                ' update tree node
                oTreeNode.Text = TreeView_GetAdjacencyNodeText(oAdjacency)

                ' The referenced zone's surfaces and adjacent-to values are recomputed with a
                ' fresh name table, so the edited area flows into that zone's figures.
                oZone.UpdateSurfacePolyForAllSurfaces()
                'Changed because was taking the min of 2 Zone Areas of the adjacency selected for
                'recalculation when clicking into the Adjacent To text box
                'Should be taken of the Zone selected in Right Hand Drop down as that is the Zone that is referred to
                oZone.AdjacentToUpdate(GetZoneZoneNameAsKeyHashtable(Layers))
                'TreeView changes do not register as Dirty so this needs forcing.
                g_bAdjacenciesEdited = True
                ' g_bAdjacenciesEdited, set just before this, makes the next forced
                ' UpdateAdjacencies ask before overwriting this manual edit.
                SetDirty(True, "Edit Adjacency", True, 0)

            End If

        End Using
    End Sub

#End Region 'mnuEditAdjacency

#Region "mnuMergeZone"

    Private Sub mnuMergeZone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMergeZone.Click
        Try
            MergeZone()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' AndAlso means UpdateAdjacencies runs only when no calculation exists, and then it is forced.
    ''' A False result, such as a cancel, aborts before the merge dialog opens.
    ''' </summary>
    Private Sub MergeZone()
        Try

            'Need the Adjacency Calculations to be updated prior to using this
            If Not g_bAdjacenciesCalculated AndAlso Not UpdateAdjacencies(True, True, True) Then Exit Sub

            Using form As New frmMergeZone

                ' The dialog is initialised with the first selected zone. The document is then
                ' marked dirty against the current layer and the tree redrawn to show merges.
                form.Initialise(GetFirstMultiSelectedZone())

                'show form
                ShowDialogWithDoEventsAfterwards(form, Nothing)

                'user info
                SetDirty(True, "Merge Zones", True, CurrentLayer.LayerNumber)
                ShowMergedZonesOnTreeView()

            End Using

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
#End Region

#Region "mnuRemoveMerge"

    Private Sub mnuRemoveMerge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRemoveMerge.Click
        Try
            RemoveMerge()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Clears a merge group. If the selected zone is not merged, the tree display is refreshed and
    ''' nothing is marked dirty. If it is a slave, its master is found by name. For example, with
    ''' master A and slaves B and C, selecting B finds A, and A, B and C all become NOTMERGED with
    ''' empty master names.
    ''' </summary>
    Private Sub RemoveMerge()
        Dim oZone As clsZone, oSelectedZone As clsZone, oTempZone As clsZone, lZoneCount As Integer
        Try

            'use gecomtery function now, seems that getfirstmultiselectzone didnt work when adjacency calculated.
            oSelectedZone = GetFirstMultiSelectedZone()

            If oSelectedZone.ZoneType = eZoneType.NOTMERGED Then
                DisplayZoneNodes(True, True, False)
                SetTreeViewOption(g_eTreeViewOptions)
                Exit Sub
            End If


            If oSelectedZone.ZoneType = eZoneType.SLAVE Then
                ' if slave, master zone clicked
                oZone = FindZone(oSelectedZone.MasterZone)
            Else
                oZone = oSelectedZone
            End If

            'Loop through and remove all slave zones and add the select zone area to the master zone
            If Not oZone Is Nothing Then

                oZone.ZoneType = eZoneType.NOTMERGED
                oZone.MasterZone = ""

                ' Only zones on the current layer are scanned for slaves whose MasterZone matches
                ' the master's name.
                For lZoneCount = 0 To CurrentLayer.Zones.Count - 1
                    oTempZone = CType(CurrentLayer.Zones(lZoneCount), clsZone)
                    If oTempZone.MasterZone = oZone.Name Then
                        'Found a Slave Zone of selected zone
                        oTempZone.ZoneType = eZoneType.NOTMERGED
                        oTempZone.MasterZone = ""

                    End If
                Next lZoneCount
            End If
            SetDirty(True, "Remove Merge", True, CurrentLayer.LayerNumber)
            'Refresh Tree View
            ShowMergedZonesOnTreeView()


        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

#End Region 'mnuRemoveMerge

    ''' <summary>
    ''' The single-zone and multi-zone menu items both call PasteZones.
    ''' </summary>
    Private Sub mnuPasteZoneOnZone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPasteZoneOnZone.Click
        Try
            PasteZones()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub mnuPasteZoneOnZoneMulti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPasteZoneOnZoneMulti.Click
        Try
            PasteZones()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub mnuMeasureDistance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMeasureDistance.Click
        Try
            ' Errors from entering measure mode are reported rather than escaping the click
            ' handler.
            SetMode(frmMain.enumMode.modeMeasure)
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

End Class
