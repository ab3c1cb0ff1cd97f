' Menu and context-menu handlers of the surface editor, covering openings (windows and doors), the
' solar collector and surface parts. The glazing and collector override dialogs write a percentage
' or an area onto m_Surface and set one of three override modes. The override shape is then
' rebuilt as a fraction of the face area, and the mode, menus, status bar and dirty state are
' refreshed. Context menus are shaped by the current selection (SelectedOpening,
' TSCOnSurfaceSelected, m_SelectedSeperationLine, m_SelectedSurfacePart), and their items act on
' that selection. Accepted edits are recorded through SetDirty with a description, and most
' handlers report exceptions in a message box.
#Region "Imports"

Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports O2S.Components.PDFView4NET
Imports System.Drawing
Imports System.Windows.Forms
Imports Con = PriraRia.CoordinateConversionFunctions
Imports ND = PriraRia.ConnectingFaces.NeighboursData
Imports D2 = PriraRia.LocationUtils.Distance2D

#End Region 'Imports

Partial Public Class frmSurface
    Inherits System.Windows.Forms.Form


#Region "Seperation lines and parts menus and draw opening mode"


    ''' <summary>
    ''' Switches the editor into rectangular door drawing; the drawing itself is driven by the mode
    ''' that SetMode selects.
    ''' </summary>
    Private Sub mnuCreateRectangularDoorMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateRectangularDoorMode.Click
        Try

            'now activate the mode
            Me.SetMode(enumMode.modeRectangularDoor)


        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the rectangular door handler, but it enters freehand door drawing.
    ''' </summary>
    Private Sub mnuCreateFreehandDoorMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateFreehandDoorMode.Click
        Try

            'now activate the mode
            Me.SetMode(enumMode.modeFreehandDoor)


        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region 'Seperation lines and parts menus and draw opening mode

#Region "Set Glazing Percentage, Draw Solar Collector mode and update title"

    ''' <summary>
    ''' Menu entry for the glazing override dialog; failures show as a message box rather than
    ''' propagating out of the event.
    ''' </summary>
    Private Sub mnuSetGlazingPercentage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSetGlazingPercentage.Click
        Try


            SetGlazingPercentage()


        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the glazing override dialog and applies the chosen mode: DoNotOverride, Percentage or
    ''' SurfaceArea. On OK both numeric values are stored whatever the chosen mode, the mode is set,
    ''' and the override window is rebuilt from the stored value. On cancel the dialog restores its
    ''' backup.
    ''' </summary>
    Private Sub SetGlazingPercentage()
        Try

            Dim oNewGlazing As clsOpening

            Using f As New frmGlazingPercentage


                'We then need to find out whether the override opening or the default opening is the first one

                If m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride Then
                    ' With no override yet, a fresh opening of this face's type is prepared so it
                    ' can become the override window if the user picks a mode.
                    oNewGlazing = New clsOpening(m_Face.FaceType, True)
                Else
                    ' Once an override is active, the override window is taken to be the first
                    ' entry of Openings, so it is edited in place rather than replaced.
                    oNewGlazing = m_Surface.Openings(0)
                End If


                ' The dialog gets the face area in square metres so it can convert between
                ' percentage and area.
                f.Initialise(m_Surface, m_Face, oNewGlazing, m_Face.GetAreaInMetres(m_Zone.Polyhedron), m_Zone, Transforms, m_SurfacePoints)
                basGlobal.ShowDialogWithDoEventsAfterwards(f, Me)

                ' The dialog signals acceptance through its Tag, compared here in upper case.
                If UCase(f.Tag) = "OK" Then

                    ' Both figures are read before TransferFromControls and kept even when the
                    ' chosen option uses only one of them.
                    m_Surface.GlazingPercentage = Convert.ToSingle(f.nudGlazingPercentage.Value)
                    m_Surface.GlazingSurfaceArea = Convert.ToSingle(f.nudGlazingSurfaceArea.Value)
                    f.TransferFromControls()
                    If f.optDoNotOverride.Checked Then
                        'the override window may need to be deleted.
                        Dim wOverrideOpening As clsOpening = m_Surface.GetOverrideWindow

                        If (Not (wOverrideOpening Is Nothing)) Then
                            ' An override window that can still be displayed stays on the surface
                            ' as an ordinary window; only one that can't be displayed is removed.
                            If Not wOverrideOpening.CanBeDisplayed() Then
                                m_Surface.Openings.Remove(wOverrideOpening)
                            End If
                        End If

                        ' Clearing the mode and the override flag on every window returns the
                        ' surface to default glazing.
                        m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride
                        m_Surface.SetAllWindowsToNotBeOverride()
                    ElseIf f.optGlazingPercentage.Checked Then
                        'we need to set the GlazingOverride to Percentage, and the glazing percentage
                        m_Surface.GlazingOverride = eGlazingOverride.Percentage

                        ' GlazingOverride must already be Percentage here, because
                        ' UpdateOverrideWindowGeometry branches on it and does nothing in
                        ' DoNotOverride.
                        UpdateOverrideWindowGeometry(oNewGlazing)
                    Else
                        m_Surface.GlazingOverride = eGlazingOverride.SurfaceArea

                        ' Same rebuild as the percentage branch, but the helper now divides the
                        ' stored area by the face area.
                        UpdateOverrideWindowGeometry(oNewGlazing)
                    End If

                    ' After any accepted change the editor returns to opening selection, and the
                    ' menus and status bar are refreshed to match the new override mode.
                    SetMode(enumMode.modeSelectOpening)
                    Me.SetMenuMode(True)
                    Me.UpdateStatusBarPercentage()
                    Me.SetDirty("Edit Override Glazing Settings", True)
                Else
                    ' Cancel lets the dialog restore the settings it backed up when it was
                    ' initialised.
                    f.RevertToBackup()
                End If

            End Using

        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Solar collector counterpart of SetGlazingPercentage. The surface holds a single collector in
    ''' TSCOnSurface, and the same three override modes are chosen in the dialog and applied through
    ''' UpdateOverrideTSCOnSurfaceGeometry. On OK the editor switches to collector selection.
    ''' </summary>
    Private Sub SetTSCOnSurfacePercentage()
        Try

            Dim oNewTSC As clsTSCOnSurface

            Using f As New frmTSCOnSurfacePercentage


                'We then need to find out whether the override solar collector or the default one is used

                If m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride Then
                    ' A new collector is prepared to become the override one if the user picks a
                    ' mode.
                    oNewTSC = New clsTSCOnSurface(True)
                Else
                    ' With an override active, the surface's single collector is edited in place.
                    oNewTSC = m_Surface.TSCOnSurface
                End If


                f.Initialise(m_Surface, m_Face, oNewTSC, m_Face.GetAreaInMetres(m_Zone.Polyhedron), m_Zone, Transforms, m_SurfacePoints)
                basGlobal.ShowDialogWithDoEventsAfterwards(f, Me)

                If UCase(f.Tag) = "OK" Then

                    m_Surface.TSCOnSurfacePercentage = Convert.ToSingle(f.nudTSCOnSurfacePercentage.Value)
                    m_Surface.TSCOnSurfaceSurfaceArea = Convert.ToSingle(f.nudTSCOnSurfaceSurfaceArea.Value)
                    If f.optDoNotOverride.Checked Then
                        'the override solar collector may need to be deleted.
                        Dim tsc As clsTSCOnSurface = m_Surface.GetOverrideTSCOnSurface

                        If (Not tsc Is Nothing) Then
                            ' A collector that can still be displayed stays on the surface;
                            ' otherwise it is removed.
                            If Not tsc.CanBeDisplayed() Then
                                m_Surface.RemoveTSCOnSurface()
                            End If
                        End If


                        m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride
                        m_Surface.SetTSCOnSurfaceToNotBeOverride()
                    ElseIf f.optTSCOnSurfacePercentage.Checked Then
                        'we need to set the TSCOnSurfaceOverride to Percentage
                        m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.Percentage

                        ' The mode has to be set before this call, since the helper picks its
                        ' fraction from it.
                        UpdateOverrideTSCOnSurfaceGeometry(oNewTSC)
                    Else
                        m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.SurfaceArea

                        UpdateOverrideTSCOnSurfaceGeometry(oNewTSC)
                    End If

                    SetMode(enumMode.modeTSCSelect)
                    Me.SetMenuMode(True)
                    Me.UpdateStatusBarPercentage()
                    Me.SetDirty("Edit Override Solar Collector Settings", True)
                End If

            End Using

        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the stored override value into a fraction of the face and rebuilds the override window
    ''' with it, on the passed opening and in the surface. A Percentage of 25 gives 0.25, and a
    ''' SurfaceArea of 3 m² on a 12 m² face gives 3 / 12 = 0.25. In DoNotOverride nothing changes.
    ''' </summary>
    Private Sub UpdateOverrideWindowGeometry(ByRef pOverrideWindowForSettingsC As clsOpening)
        If m_Surface.GlazingOverride = eGlazingOverride.Percentage Then
            ' The passed opening gets its polygon first and is then handed to the surface, which
            ' places it as the override window with the surface's glass type.
            pOverrideWindowForSettingsC.SetPolygonFromPoints(Transforms, m_SurfacePoints, m_Surface.GlazingPercentage / 100, clsOpening.eOpeningType.Window)

            'the line below is only any good if there is not a paste in the same undo-transaction
            m_Surface.UpdateOverrideWindow(Transforms, m_SurfacePoints, m_Surface.GlazingPercentage / 100, pOverrideWindowForSettingsC, m_Surface.GlassType, m_Face, m_Zone, m_SurfaceNumber)

        ElseIf m_Surface.GlazingOverride = eGlazingOverride.SurfaceArea Then
            ' In area mode the fraction is area over face area; 6 m² on a 12 m² face gives 0.5,
            ' the same as a 50 percent setting.
            pOverrideWindowForSettingsC.SetPolygonFromPoints(Transforms, m_SurfacePoints, m_Surface.GlazingSurfaceArea / m_Face.GetAreaInMetres(m_Zone.Polyhedron), clsOpening.eOpeningType.Window)
            m_Surface.UpdateOverrideWindow(Transforms, m_SurfacePoints, m_Surface.GlazingSurfaceArea / m_Face.GetAreaInMetres(m_Zone.Polyhedron), pOverrideWindowForSettingsC, m_Surface.GlassType, m_Face, m_Zone, m_SurfaceNumber)


        End If
    End Sub

    ''' <summary>
    ''' Collector version of UpdateOverrideWindowGeometry with the same fraction rules, passing the
    ''' surface's collector type instead of a glass type.
    ''' </summary>
    Private Sub UpdateOverrideTSCOnSurfaceGeometry(ByRef pOverrideTSCForSettingsC As clsTSCOnSurface)
        If m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.Percentage Then
            pOverrideTSCForSettingsC.SetPolygonFromPoints(Transforms, m_SurfacePoints, m_Surface.TSCOnSurfacePercentage / 100)


            m_Surface.UpdateOverrideTSCOnSurface(Transforms, m_SurfacePoints, m_Surface.TSCOnSurfacePercentage / 100, pOverrideTSCForSettingsC, m_Surface.TSCType, m_Face, m_Zone, m_SurfaceNumber)
        ElseIf m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.SurfaceArea Then
            pOverrideTSCForSettingsC.SetPolygonFromPoints(Transforms, m_SurfacePoints, m_Surface.TSCOnSurfaceSurfaceArea / m_Face.GetAreaInMetres(m_Zone.Polyhedron))

            m_Surface.UpdateOverrideTSCOnSurface(Transforms, m_SurfacePoints, m_Surface.TSCOnSurfaceSurfaceArea / m_Face.GetAreaInMetres(m_Zone.Polyhedron), pOverrideTSCForSettingsC, m_Surface.TSCType, m_Face, m_Zone, m_SurfaceNumber)

        End If
    End Sub

    ''' <summary>
    ''' Writes the override summary to status bar panel 2. It is empty when neither glazing nor
    ''' collector is overridden; otherwise there is one part per overridden item, joined by ", ",
    ''' each showing the entered value and its derived counterpart. On a 12 m² face with glazing at
    ''' 25% and a 3 m² collector it reads "Glazing Percentage = 25.0% (3m²), Solar Collector Area =
    ''' 3m² (25.0%)".
    ''' </summary>
    Private Sub UpdateStatusBarPercentage()
        Dim sAll As String, fValue As Single
        Dim fSCInMetres2 As Single, fPercentage As Single
        If m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride And _
                m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride Then
            statbarMain.Panels(2).Text = ""
        Else
            sAll = ""

            'first the glazing
            Select Case m_Surface.GlazingOverride
                Case eGlazingOverride.Percentage
                    ' Area from percentage: 12 m² × 25 / 100 = 3 m².
                    fValue = m_Face.GetAreaInMetres(m_Zone.Polyhedron) * m_Surface.GlazingPercentage / 100
                    sAll = "Glazing Percentage = " & Format(m_Surface.GlazingPercentage, "0.0") & "% (" & Format(fValue, "0.##") & "m²)"
                Case eGlazingOverride.SurfaceArea
                    ' Percentage from area through Div: 3 / 12 × 100 = 25.
                    fPercentage = Div(m_Surface.GlazingSurfaceArea, m_Face.GetAreaInMetres(m_Zone.Polyhedron)) * 100
                    sAll = "Glazing Surface Area = " & Format(m_Surface.GlazingSurfaceArea, "0.##") & "m² (" & Format(fPercentage, "0.0") & "%)"
                Case eGlazingOverride.DoNotOverride
            End Select

            'Now the solar collectors
            Select Case m_Surface.TSCOnSurfaceOverride
                Case eTSCOnSurfaceOverride.Percentage
                    fSCInMetres2 = m_Face.GetAreaInMetres(m_Zone.Polyhedron) * m_Surface.TSCOnSurfacePercentage / 100
                    ' The separator is added only when glazing text came first, so a
                    ' collector-only summary has no leading comma.
                    sAll = sAll & IIf(sAll <> "", ", ", "") & "Solar Collector Percentage = " & Format(m_Surface.TSCOnSurfacePercentage, "0.0") & "%" & " (" & Format(fSCInMetres2, "0.##") & "m²" & ")"
                Case eTSCOnSurfaceOverride.SurfaceArea
                    fPercentage = Div(m_Surface.TSCOnSurfaceSurfaceArea, m_Face.GetAreaInMetres(m_Zone.Polyhedron)) * 100
                    sAll = sAll & IIf(sAll <> "", ", ", "") & "Solar Collector Area = " & Format(m_Surface.TSCOnSurfaceSurfaceArea, "0.##") & "m²" & " (" & Format(fPercentage, "0.0") & "%" & ")"

                Case eTSCOnSurfaceOverride.DoNotOverride
            End Select

            statbarMain.Panels(2).Text = sAll


        End If
    End Sub

    ''' <summary>
    ''' The surface number is held zero-based and shown one-based. Since + binds tighter than &amp;,
    ''' index 0 shows as "Edit Surface 1". The area is shown with at most three decimals.
    ''' </summary>
    Public Sub UpdateTitle(ByVal AreaInMetres As Single)
        Me.Text = "Edit Surface " & m_SurfaceNumber + 1 & " for Zone " & m_Zone.Name & ", Area = " & Format(AreaInMetres, "0.###") & "m², Surface Type = " & m_Face.FaceTypeAsString
    End Sub

    ''' <summary>
    ''' Returns True when leaving may go ahead, either because nothing is dirty or because the user
    ''' confirms abandoning the changes; it returns False only when dirty and the user answers No.
    ''' </summary>
    Private Function CheckYouAreSure() As Boolean
        If IsDirty() Then
            If basDialogs.YesNoDialog("Are you sure you want to abandon the Surface changes?", Nothing) Then
                Return True
            Else
                Return False
            End If

        End If

        Return True
    End Function

#End Region 'Set Glazing Percentage, Draw Solar Collector mode and update title

#Region "Edit menu"

    ''' <summary>
    ''' Shows the door or window menu for the selected opening at the mouse position inside control
    ''' c; it relies on an opening being selected.
    ''' </summary>
    Private Sub ShowOpeningContextMenu(ByVal c As Control, ByVal e As MouseEventArgs)

        Dim p As Point
        Dim oOpening As clsOpening

        p.X = e.X
        p.Y = e.Y

        oOpening = m_Surface.SelectedOpening
        If oOpening.OpeningType = clsOpening.eOpeningType.Door Then

            If m_Surface.GlazingOverride <> eGlazingOverride.DoNotOverride Then
                ' While an override is active, the door menu item at index 4 is hidden for this
                ' showing only and made visible again after Show returns.
                Me.ctxmnuDoor.MenuItems(4).Visible = False
            End If
            Me.ctxmnuDoor.Show(c, p)
            If m_Surface.GlazingOverride <> eGlazingOverride.DoNotOverride Then
                Me.ctxmnuDoor.MenuItems(4).Visible = True
            End If
        Else
            'WINDOW NECESSARY
            If oOpening.OverrideWindow Then
                mnuEditGlassType.Visible = False
                mnuEditWindowSettings.Visible = False
                mnuEditWindowAspectRatio.Visible = False
                mnuWindowEditThermalBridgeSettings.Visible = False
                mnuWindowSep.Visible = False

                mnuCopyWindow.Visible = False
                mnuDeleteWindow.Visible = True

            Else
                mnuEditGlassType.Visible = True
                mnuEditWindowSettings.Visible = True
                mnuEditWindowAspectRatio.Visible = True
                mnuWindowEditThermalBridgeSettings.Visible = True
                mnuWindowSep.Visible = True
                mnuCopyWindow.Visible = True
                mnuDeleteWindow.Visible = True

            End If
            Me.ctxmnuWindow.Show(c, p)

        End If


    End Sub

    ''' <summary>
    ''' Shows the collector menu only when a collector is selected; for an override collector, type
    ''' editing and its separator are hidden.
    ''' </summary>
    Private Sub ShowTSCOnSurfaceContextMenu(ByVal c As Control, ByVal e As MouseEventArgs)

        Dim p As Point
        Dim oTSCOnSurface As clsTSCOnSurface

        p.X = e.X
        p.Y = e.Y

        oTSCOnSurface = m_Surface.TSCOnSurfaceSelected
        If Not oTSCOnSurface Is Nothing Then

            If oTSCOnSurface.OverrideTSC Then
                mnuctxTSCOnSurfaceEditTSCOnSurfaceType.Visible = False
                mnuctxTSCOnSurfaceSep.Visible = False
            Else
                mnuctxTSCOnSurfaceEditTSCOnSurfaceType.Visible = True
                mnuctxTSCOnSurfaceSep.Visible = True
            End If

            Me.ctxmnuTSConSurface.Show(c, p)
        End If
    End Sub


    ''' <summary>
    ''' Glass type and door construction editing share EditOpeningInformation; each passes its
    ''' default index, its list of choices and the label used for the title and the dirty
    ''' description.
    ''' </summary>
    Private Sub mnuEditGlassType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditGlassType.Click
        EditOpeningInformation(basGlobalSettings.GlassTypes.GlassTypesDefault, basGlobalSettings.GlassTypes.GlassTypes, "Glass Type")

    End Sub

    Private Sub mnuEditDoorConstructionType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditDoorConstructionType.Click
        EditOpeningInformation(basGlobalSettings.DoorConstructions.ConstructionsDefault, basGlobalSettings.DoorConstructions.Constructions, "Door Construction")
    End Sub

    ''' <summary>
    ''' Opens the single-type picker for the selected opening, starting from its current name, and
    ''' on OK writes the chosen name back. The label "Glass Type" gives the title "Edit Glass Type
    ''' information" and the same dirty text.
    ''' </summary>
    Private Sub EditOpeningInformation(ByVal iDefault As Integer, ByVal ConstructionsOrGlassTypes As ArrayList, ByVal sText As String)
        Using f As New frmEditTypeSingle
            Dim bIsWindowC As Boolean

            Dim oOpening As clsOpening

            oOpening = m_Surface.SelectedOpening
            ' The window flag tells the picker whether it is choosing a glass type or a door
            ' construction.
            If oOpening.OpeningType = clsOpening.eOpeningType.Window Then
                bIsWindowC = True
            Else
                bIsWindowC = False
            End If

            f.Initialise(iDefault, oOpening.ConstructionOrGlassName, ConstructionsOrGlassTypes, bIsWindowC)

            f.Text = "Edit " & sText & " information"
            basGlobal.ShowDialogWithDoEventsAfterwards(f, Me)
            If UCase(f.Tag) = "OK" Then
                oOpening.ConstructionOrGlassName = f.EditType
                SetDirty("Edit " & sText & " information", True)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Same pattern as EditOpeningInformation for the selected collector's type; the picker is told
    ''' it is not a window.
    ''' </summary>
    Private Sub EditTSCOnSurfaceInformation(ByVal iDefault As Integer, ByVal TSCTypes As ArrayList)
        Using f As New frmEditTypeSingle

            Dim oTSCOnSurface As clsTSCOnSurface

            oTSCOnSurface = m_Surface.TSCOnSurfaceSelected
            f.Initialise(iDefault, oTSCOnSurface.TSCType, TSCTypes, False)

            f.Text = "Edit Solar Collector Type information"
            basGlobal.ShowDialogWithDoEventsAfterwards(f, Me)

            If UCase(f.Tag) = "OK" Then

                oTSCOnSurface.TSCType = f.EditType
                SetDirty("Edit Solar Collector Type information", True)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Window settings always act on the opening currently selected on the surface.
    ''' </summary>
    Private Sub mnuEditWindowSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditWindowSettings.Click
        Try

            EditWindowSettings(m_Surface.SelectedOpening)


        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub mnuEditDoorSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditDoorSettings.Click
        Try


            EditDoorSettings()


        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' The door dialog receives the selected opening itself; nothing is copied back here, so OK
    ''' only records the dirty state.
    ''' </summary>
    Private Sub EditDoorSettings()
        Using f As New frmDoor
            Dim oCandidate As clsOpening

            oCandidate = m_Surface.SelectedOpening
            f.Initialise(oCandidate)
            basGlobal.ShowDialogWithDoEventsAfterwards(f, Me)

            If UCase(f.Tag) = "OK" Then
                SetDirty("Edit Door Settings", True)


            End If
        End Using
    End Sub

    ''' <summary>
    ''' Like EditDoorSettings, the dialog is given the opening together with surface and face, and
    ''' OK only marks the surface dirty.
    ''' </summary>
    Private Sub EditWindowSettings(ByVal cOpening As clsOpening)
        Using f As New frmWindow

            f.Initialise(cOpening, m_Surface, m_Face)

            'Showing dialog with do events
            basGlobal.ShowDialogWithDoEventsAfterwards(f, Me)

            If UCase(f.Tag) = "OK" Then

                SetDirty("Edit Window Settings", True)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Removes the selected opening. Deleting a window while a glazing override is active ends the
    ''' override first, and menus and status bar follow; deleting a door leaves the override mode
    ''' unchanged. Openings are then redistributed to the surface parts and the panel is refreshed.
    ''' </summary>
    Private Sub DeleteOpening()

        Dim oOpening As clsOpening

        'OK DELETE THE OPENING
        oOpening = m_Surface.SelectedOpening
        If (m_Surface.GlazingOverride <> eGlazingOverride.DoNotOverride) And oOpening.OpeningType = clsOpening.eOpeningType.Window Then
            'this is no longer an override surface
            m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride
            SetMenuMode(True)
            UpdateStatusBarPercentage()

        End If
        ' SelectedOpeningNumber counts from 1, so opening number 1 is list index 0.
        m_Surface.Openings.RemoveAt(m_Surface.SelectedOpeningNumber - 1)

        'Now need to redistribute all default windows


        '27-11-2011 THE CALL BELOW IS FOR WHEN A GRAPHICAL SURFACE PART ALTERNATIVE HAS BEEN CREATED. 
        'NOT FOR SURFACE AREA OVERRIDE. IF SURFACE AREA OVERRIDE IS ENABLED, AND PART LINES ARE CREATED 
        'OPENINGS ARE MANAGED ONLY WHEN SET GEOMETRY FOR SURFACE AREAS IS CALLED AGAIN
        m_Surface.DistributeOpeningsToParts(m_Zone, m_Face, m_SurfaceNumber, Nothing)


        RefreshSurfacePanel()

        SetDirty("Deleted Opening", True)
    End Sub

    Private Sub DeleteTSCOnSurface()
        If m_Surface.TSCOnSurfaceOverride <> eTSCOnSurfaceOverride.DoNotOverride Then
            'this is no longer an override surface
            m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride
            SetMenuMode(True)
            UpdateStatusBarPercentage()

        End If
        ' The surface holds a single collector, so clearing this property removes it whether or
        ' not it was an override.
        m_Surface.TSCOnSurface = Nothing



        RefreshSurfacePanel()
        SetMenuMode(True)
        ' Runs after the collector is cleared, so the parts are redistributed from a surface
        ' without it.
        m_Surface.DistributeTSCOnSurfaceToParts(m_Zone, m_Face, m_SurfaceNumber)

        SetDirty("Deleted Solar Collector", True)

    End Sub


    ''' <summary>
    ''' One handler serves Delete on both the window and the door menu, since DeleteOpening works on
    ''' whichever opening is selected.
    ''' </summary>
    Private Sub DeleteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteWindow.Click, mnuDeleteDoor.Click
        Try


            DeleteOpening()


        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Invalidate only queues a repaint; the panel redraws on its next paint.
    ''' </summary>
    Private Sub RedrawSurfacePanel()
        Me.pnlSurface.Invalidate()
    End Sub

    Private Sub CopyOpeningClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyWindow.Click, mnuCopyDoor.Click
        Try

            CopyOpening()


        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Stores a clone of the selected opening, made for this face's type, in m_CopiedOpening. It
    ''' stays there until a later copy replaces it, and while it is set Paste is enabled in
    ''' ShowSurfaceContextMenu.
    ''' </summary>
    Private Sub CopyOpening()
        Dim oOpeningToBeCopied As clsOpening


        'first remember what is copied
        oOpeningToBeCopied = m_Surface.SelectedOpening

        'Then need to deep copy the object
        m_CopiedOpening = basClone.CloneOpening(Transforms, oOpeningToBeCopied, m_Face.FaceType)


    End Sub

    ''' <summary>
    ''' Shows the separation line menu only when a line is selected, then refreshes the panel. CInt
    ''' rounds halves to even, so 10.5 becomes 10 and 11.5 becomes 12.
    ''' </summary>
    Private Sub ShowSeperationLineContextMenu(ByVal c As Control, ByVal pt As PointF)
        Dim Pointi As Point
        Pointi = New Point(CInt(pt.X), CInt(pt.Y))
        If m_SelectedSeperationLine Is Nothing Then
            Exit Sub
        End If

        ctxmnuSeperationLine.Show(c, Pointi)


        RefreshSurfacePanel()
    End Sub

    ''' <summary>
    ''' The menu of the surface itself (right click where no opening or collector is): Paste puts
    ''' the copied opening at the point clicked, so it is offered only once an opening is copied.
    ''' </summary>
    Private Sub ShowSurfaceContextMenu(ByVal c As Control, ByVal pt As Point)
        ' Kept as a PointF in the clicked control's coordinates for the Paste handler to use.
        m_PastingPanelPoint = New PointF(pt.X, pt.Y)
        mnuPaste.Enabled = Not (m_CopiedOpening Is Nothing)
        ctxmnuSurface.Show(c, pt)
    End Sub

    ''' <summary>
    ''' Builds the surface part menu. With no parts, only editing the whole surface and creating a
    ''' vertical or horizontal split are offered. With parts, Remove is offered, plus editing the
    ''' selected part if one is selected. With two parts and part 2 selected, it shows "Edit Surface
    ''' Construction Information For &amp;Part 2" and Remove.
    ''' </summary>
    Private Sub ShowSurfaceOrSurfacePartContextMenu(ByVal c As Control, ByVal pt As PointF)
        Dim Pointi As Point
        Pointi = New Point(CInt(pt.X), CInt(pt.Y))

        Dim bVisible As Boolean
        bVisible = True
        If m_Surface.Parts.Count = 0 Then
            bVisible = False
        End If

        If m_SelectedSurfacePart Is Nothing Then
            bVisible = False
        End If

        mnuCtxSurfacePartSurfacePart.Visible = bVisible
        If bVisible Then
            ' The & before Part makes P the access key of the item.
            mnuCtxSurfacePartSurfacePart.Text = "Edit Surface Construction Information For &Part " & m_SelectedSurfacePart.PartNumber.ToString.Trim
        End If

        ' Each visibility comes from the part count alone, so the whole-surface and create entries
        ' never appear together with Remove.
        mnuCtxSurfacePartSurfaceWhole.Visible = m_Surface.Parts.Count = 0

        'Either horiz or vert can be created if there are no parts. 
        'WE need to be careful rubbing off of room if horiz or vert created
        mnuCtxSurfacePartCreateVertical.Visible = m_Surface.Parts.Count = 0
        mnuCtxSurfacePartCreateHorizontal.Visible = m_Surface.Parts.Count = 0

        mnuCtxSurfacePartRemove.Visible = m_Surface.Parts.Count > 0

        ctxmnuSurfacePart.Show(c, Pointi)

        'RESET surface THAT THE WHOLE SURFACE PART IS NOT DISPLAYED
        RefreshSurfacePanel()


    End Sub

    ''' <summary>
    ''' Horizontal and vertical splitting are only offered when the surface has no parts yet.
    ''' </summary>
    Private Sub mnuCtxSurfacePartCreateHorizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCtxSurfacePartCreateHorizontal.Click
        Try


            PartsHorizontal()


        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub mnuCtxSurfacePartCreateVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCtxSurfacePartCreateVertical.Click
        Try


            PartsVertical()


        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub mnuCtxSurfacePartRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCtxSurfacePartRemove.Click
        Try


            PartsNone()

        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    Private Sub mnuCtxSurfaceOrSurfacePartSurfaceWhole_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCtxSurfacePartSurfaceWhole.Click
        Try

            EditConstructionInformationSurface()

        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Only parts numbered 1 and 2 have construction editors; any other part number does nothing.
    ''' </summary>
    Private Sub mnuCtxSurfaceOrSurfacePartSurfacePart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCtxSurfacePartSurfacePart.Click
        Try

            If Not m_SelectedSurfacePart Is Nothing Then
                Select Case m_SelectedSurfacePart.PartNumber
                    Case 1
                        EditConstructionInformationPart1()
                    Case 2
                        EditConstructionInformationPart2()
                End Select
            End If


        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    ''' <summary>
    ''' Deleting the separation line removes the parts, the same action as Remove on the part menu.
    ''' </summary>
    Private Sub mnuCtxSeperationLineDeleteLine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCtxSeperationLineDeleteLine.Click
        PartsNone()
    End Sub


#End Region 'Edit menu


End Class
