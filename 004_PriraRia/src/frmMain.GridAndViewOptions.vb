' Handles the main form's grid painting, the view toggles for grid, intellisnap, origin marker and
' attached CAD, PDF and picture backgrounds, panning, the options, shadow-layer and compass
' dialogs, and copying of layers and zones. Most toggles come in pairs: a button version reads the
' button's new Pushed state, and a menu version inverts the menu's current check. Both versions
' keep the model flag, the toolbar button and the menu check in step, then redraw. Grid and
' intellisnap are kept mutually exclusive, so switching one on switches the other off. Dialogs
' share one pattern: show modally, apply only when Tag is "OK", then refresh.
Option Explicit On

Imports System.IO
Imports System.Windows.Forms.DialogResult
Imports System.ComponentModel.ToolboxItemAttribute
Imports System.Drawing.Font
Imports System.Drawing.Point
Imports System.Math
Imports System.Drawing
Imports System.Web

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "  Windows Form Designer generated code "

#End Region

#Region "Variables"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Paints the grid over the pnlLayer area, either as single-pixel dots at every grid
    ''' intersection or as full-length vertical then horizontal lines, solid or dashed, spaced by
    ''' the zoom-scaled screen grid size.
    ''' </summary>
    Private Sub DrawGrid(ByVal g As Graphics)

        Dim i As Single
        Dim j As Single
        Dim p As PointF

        Dim sngTmpGridX As Single = GetScreenGridX()
        Dim sngTmpGridY As Single = GetScreenGridY()

        ' When zoomed out so far that either screen spacing is below GRID_DRAW_GRANULARITY_LIMIT,
        ' nothing is drawn; this also bounds the loop step sizes below by that limit.
        If sngTmpGridX < GRID_DRAW_GRANULARITY_LIMIT Or sngTmpGridY < GRID_DRAW_GRANULARITY_LIMIT Then Exit Sub

        ' Starting from screen point (1,1), the grid snap supplies the first grid position near
        ' the panel's top-left, which then seeds both the dot loops and the line loops.
        p = New PointF(1, 1)

        Grid.SnapWorldForceBottomRight(Transforms, p)

        Using oPen As New Pen(GRID_COLOUR)

            i = CSng(p.X)
            j = CSng(p.Y)

            If Grid.GridType = clsGrid.eGridType.GridDots Then

                Using oBrush As New SolidBrush(GRID_COLOUR)

                    'Left To Right
                    While i < pnlLayer.Width
                        'Top to bottom
                        j = CSng(p.Y)
                        ' j is reset before each column so every column starts on the same top
                        ' row; e.g. with spacing 10, p = (3,5) and a 25-pixel-wide panel, columns
                        ' fall at X = 3, 13 and 23.
                        While j < pnlLayer.Height
                            ' A 1 by 1 filled rectangle is used to draw a single-pixel dot.
                            g.FillRectangle(oBrush, i, j, 1, 1)
                            j += sngTmpGridY
                        End While
                        i += sngTmpGridX
                    End While

                End Using

            Else

                ' Only the dashed type changes the pen; GridCrissCross and any other non-dot type
                ' draw with the default solid pen.
                If Grid.GridType = clsGrid.eGridType.GridCrissCrossDashed Then
                    oPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                End If

                ' Vertical lines span the full panel height at each X step, then horizontal lines
                ' span the full width; i and j were both seeded from p, so the two loops do not
                ' depend on each other.
                While i < pnlLayer.Width
                    g.DrawLine(oPen, i, CSng(0), i, CSng(pnlLayer.Height))
                    i += sngTmpGridX
                End While
                While j < pnlLayer.Height
                    g.DrawLine(oPen, CSng(0), j, CSng(pnlLayer.Width), j)
                    j += sngTmpGridY
                End While
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Each grid-style menu item passes its own grid type to SetGridMode, and any exception is
    ''' shown in a message box.
    ''' </summary>
    Private Sub mnuItemGridDots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemGridDots.Click

        Try

            SetGridMode(clsGrid.eGridType.GridDots)

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub mnuItemGridLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemGridLines.Click

        Try

            SetGridMode(clsGrid.eGridType.GridCrissCross)

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub mnuItemGridDashedLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemGridDashedLines.Click

        Try

            SetGridMode(clsGrid.eGridType.GridCrissCrossDashed)

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Runs after the toolbar button has already changed, so btnGrid.Pushed is read as the wanted
    ''' state and copied to Grid.UseGrid and the menu check. Turning the grid on also turns
    ''' intellisnap off in the button, settings and menu; turning it off leaves intellisnap as it
    ''' is.
    ''' </summary>
    Private Sub GridSelectedThroughButton()

        If Not btnGrid.Pushed Then
            Grid.UseGrid = False
            mnuItemUseGrid.Checked = False

            btnGrid.Pushed = False
        Else
            Grid.UseGrid = True
            mnuItemUseGrid.Checked = True

            btnGrid.Pushed = True

            btnIntellisnap.Pushed = False
            clsSettings.IntellisnapOn = False
            mnuitemUseIntellisnap.Checked = False

        End If

        SetMenuMode(True)
        RedrawLayerPanel()

    End Sub

    ''' <summary>
    ''' The menu check is read as the state before the click and inverted, so a checked item means
    ''' the grid is being switched off. Switching it on also records UseGrid in settings and turns
    ''' intellisnap off.
    ''' </summary>
    Private Sub GridSelectedThroughMenu()

        If mnuItemUseGrid.Checked Then
            Grid.UseGrid = False
            btnGrid.Pushed = False
            mnuItemUseGrid.Checked = False
        Else
            Grid.UseGrid = True
            btnGrid.Pushed = True
            clsSettings.UseGrid = True

            mnuItemUseGrid.Checked = True

            clsSettings.IntellisnapOn = True
            ' By the end of this branch clsSettings.IntellisnapOn is False, and the intellisnap
            ' button and menu are cleared.
            btnIntellisnap.Pushed = False
            clsSettings.IntellisnapOn = False
            mnuitemUseIntellisnap.Checked = False

        End If

        SetMenuMode(True)
        RedrawLayerPanel()

    End Sub

    ''' <summary>
    ''' Mirrors the intellisnap button's new state into settings and the menu; switching intellisnap
    ''' on clears the grid button, menu and Grid.UseGrid. RedrawLayerPanel sits outside the Try, so
    ''' the panel is redrawn even after a reported error.
    ''' </summary>
    Private Sub IntellisnapSelectedThroughButton()

        Try

            If Not btnIntellisnap.Pushed Then
                clsSettings.IntellisnapOn = False
                mnuitemUseIntellisnap.Checked = False

                clsSettings.IntellisnapOn = False
                btnIntellisnap.Pushed = False
            Else
                clsSettings.IntellisnapOn = True
                mnuitemUseIntellisnap.Checked = True

                clsSettings.IntellisnapOn = True
                btnIntellisnap.Pushed = True
                Grid.UseGrid = False
                btnGrid.Pushed = False
                mnuItemUseGrid.Checked = False
            End If

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

        RedrawLayerPanel()

    End Sub

    ''' <summary>
    ''' Menu version of the intellisnap toggle: the current check is the old state and gets
    ''' inverted, with the same grid-clearing rule when intellisnap is switched on.
    ''' </summary>
    Private Sub IntellisnapSelectedThroughMenu()

        Try

            If mnuitemUseIntellisnap.Checked Then
                clsSettings.IntellisnapOn = False
                mnuitemUseIntellisnap.Checked = False

                clsSettings.IntellisnapOn = False
                btnIntellisnap.Pushed = False
            Else
                clsSettings.IntellisnapOn = True
                mnuitemUseIntellisnap.Checked = True

                clsSettings.IntellisnapOn = True
                btnIntellisnap.Pushed = True
                Grid.UseGrid = False
                btnGrid.Pushed = False
                mnuItemUseGrid.Checked = False
            End If

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

        RedrawLayerPanel()

    End Sub

    ''' <summary>
    ''' m_DisplayOrigin and the menu check follow the button's Pushed state, and the button's
    ''' Enabled flag is set to that same value.
    ''' </summary>
    Private Sub SelectDisplayOriginThroughButton()

        If btnDisplayOrigin.Pushed Then
            m_DisplayOrigin = True
            mnuItemDisplayOrigin.Checked = True
            btnDisplayOrigin.Enabled = True
        Else
            m_DisplayOrigin = False
            mnuItemDisplayOrigin.Checked = False
            btnDisplayOrigin.Enabled = False
        End If
        SetMenuMode(True)
        RedrawLayerPanel()

    End Sub

    ''' <summary>
    ''' Menu version of the origin toggle; a checked item means the origin is being hidden.
    ''' </summary>
    Private Sub SelectDisplayOriginThroughMenu()

        If mnuItemDisplayOrigin.Checked Then
            m_DisplayOrigin = False
            mnuItemDisplayOrigin.Checked = False
            btnDisplayOrigin.Enabled = False
        Else
            m_DisplayOrigin = True
            mnuItemDisplayOrigin.Checked = True
            btnDisplayOrigin.Enabled = True
        End If
        SetMenuMode(True)
        RedrawLayerPanel()

    End Sub

    ''' <summary>
    ''' Pressing the CAD button with no CAD image loaded first tries AttachCADFile; if that fails,
    ''' the button is popped back up and nothing else changes, so m_ViewCAD is never set without an
    ''' image. Releasing it only hides the image, which stays attached.
    ''' </summary>
    Private Sub CADSelectedThroughButton()

        If btnCAD.Pushed Then
            If g_CADImage Is Nothing Then
                If Not AttachCADFile() Then
                    btnCAD.Pushed = False
                    Exit Sub
                End If
            End If
            m_ViewCAD = True
            mnuItemViewCADFile.Checked = True
            mnuItemDetachCAD.Enabled = True
            mnuCADOptions.Enabled = True
            mnuCADTextOn.Enabled = True
        Else
            m_ViewCAD = False
            mnuItemViewCADFile.Checked = False
        End If
        SetMenuMode(True)
        RedrawLayerPanel()

    End Sub

    ''' <summary>
    ''' bShow True forces the CAD image visible, as when shown automatically; bShow False toggles
    ''' visibility from the menu's current check. Either way an image is attached first if none is
    ''' loaded.
    ''' </summary>
    Private Sub CADSelectedThroughMenuOrAutomatically(ByVal bShow As Boolean)

        Dim bCADImageAttached As Boolean

        ' Captured before any attach attempt, so the warning further down appears only if an image
        ' was already loaded; e.g. with no image, bShow True and a successful attach, this stays
        ' False and no message is shown.
        bCADImageAttached = Not (g_CADImage Is Nothing)

        'If no CAD file is attahced
        'and attach CAD file return false,
        'i.e. if failed then just return for any case.
        If g_CADImage Is Nothing Then
            ' If the user cancels or the attach fails, the menu is unchecked and the method
            ' returns without touching the button or redrawing.
            If Not AttachCADFile() Then
                mnuItemViewCADFile.Checked = False
                Exit Sub
            End If
        End If

        If bShow Then
            m_ViewCAD = True
            btnCAD.Pushed = True
            mnuItemViewCADFile.Checked = True
            mnuItemDetachCAD.Enabled = True
            mnuCADOptions.Enabled = True
            mnuCADTextOn.Enabled = True
            If bCADImageAttached Then
                MsgBox("A CAD files is already attached." & vbCrLf & _
           "For attaching another CAD file please detach the CAD file first.", MsgBoxStyle.Information)
            End If
        Else
            ' Toggle path: a checked item means the image is currently shown, so it is hidden; an
            ' unchecked item makes it shown.
            If mnuItemViewCADFile.Checked Then
                mnuItemViewCADFile.Checked = False
                m_ViewCAD = False
                btnCAD.Pushed = False
            Else
                mnuItemViewCADFile.Checked = True
                m_ViewCAD = True
                btnCAD.Pushed = True
            End If
            ' The CAD options menu follows whether an image is now attached.
            mnuCADOptions.Enabled = Not (g_CADImage Is Nothing)
        End If

        SetMenuMode(True)
        RedrawLayerPanel()

    End Sub

    ''' <summary>
    ''' Same pattern as the CAD button: attach a PDF on first press, undo the press if attaching
    ''' fails, and only hide on release. The CAD options menu is re-derived from g_CADImage at the
    ''' same time.
    ''' </summary>
    Private Sub PDFSelectedThroughButton()

        If btnPDF.Pushed Then
            If Not IsPDFDocumentAttached() Then
                If Not AttachPDFFile() Then
                    btnPDF.Pushed = False
                    Exit Sub
                End If
            End If
            m_ViewPDF = True
            mnuItemViewPDFFile.Checked = True
            mnuItemDetachPDF.Enabled = True
            mnuCADOptions.Enabled = Not (g_CADImage Is Nothing)
            mnuPDFOptions.Enabled = True
        Else
            m_ViewPDF = False
            mnuItemViewPDFFile.Checked = False
        End If
        SetMenuMode(True)
        RedrawLayerPanel()

    End Sub

    ''' <summary>
    ''' Same pattern as CADSelectedThroughMenuOrAutomatically: bShow True forces the PDF visible and
    ''' warns if one was already attached, while False toggles from the menu check. It ends with
    ''' RedrawLayerPanel and does not call SetMenuMode.
    ''' </summary>
    Private Sub PDFSelectedThroughMenuOrAutomatically(ByVal bShow As Boolean)

        Dim bPDFAttached As Boolean

        ' Taken before any attach, so a PDF attached during this call does not trigger the
        ' "already attached" message.
        bPDFAttached = IsPDFDocumentAttached()

        'If no PDF file is attahced
        'and attach PDF file return false,
        'i.e. if failed then just return for any case.
        If Not IsPDFDocumentAttached() Then
            If Not AttachPDFFile() Then
                mnuItemViewPDFFile.Checked = False
                Exit Sub
            End If
        End If

        If bShow Then
            m_ViewPDF = True
            btnPDF.Pushed = True
            mnuItemViewPDFFile.Checked = True
            mnuItemDetachPDF.Enabled = True
            mnuPDFOptions.Enabled = True
            If bPDFAttached Then
                MsgBox("A PDF file is already attached." & vbCrLf & _
                               "For attaching another PDF file please detach the PDF file first.", MsgBoxStyle.Information)
            End If
        Else
            If mnuItemViewPDFFile.Checked Then
                mnuItemViewPDFFile.Checked = False
                m_ViewPDF = False
                btnPDF.Pushed = False
            Else
                mnuItemViewPDFFile.Checked = True
                m_ViewPDF = True
                btnPDF.Pushed = True
            End If
            ' PDF options stay enabled only while a document is attached.
            mnuPDFOptions.Enabled = IsPDFDocumentAttached()
        End If

        RedrawLayerPanel()

    End Sub

    ''' <summary>
    ''' Picture counterpart of the CAD and PDF buttons: a first press attaches a picture, a failed
    ''' attach pops the button back up, and release only hides.
    ''' </summary>
    Private Sub PictureSelectedThroughButton()

        If btnPicture.Pushed Then
            If Not IsPictureAttached() Then
                If Not AttachPictureFile() Then
                    btnPicture.Pushed = False
                    Exit Sub
                End If
            End If
            m_ViewPicture = True
            mnuItemViewPicture.Checked = True
            mnuItemDetachPicture.Enabled = True
            mnuPictureOptions.Enabled = True
        Else
            m_ViewPicture = False
            mnuItemViewPicture.Checked = False
        End If
        SetMenuMode(True)
        RedrawLayerPanel()

    End Sub

    ''' <summary>
    ''' Picture counterpart of the menu-or-automatic routine: bShow True forces it visible with a
    ''' warning if a picture was already attached before the call, while False toggles from the menu
    ''' check.
    ''' </summary>
    Private Sub PictureSelectedThroughMenuOrAutomatically(ByVal bShow As Boolean)

        Dim bPictureAttached As Boolean

        ' Recorded before any attach attempt, so the warning distinguishes a picture that was
        ' already present from one just attached.
        bPictureAttached = IsPictureAttached()

        'If no path image is attached
        'and attach path image file return false,
        'i.e. if failed then just return for any case.
        If Not IsPictureAttached() Then
            If Not AttachPictureFile() Then
                mnuItemViewPicture.Checked = False
                Exit Sub
            End If
        End If

        If bShow Then
            m_ViewPicture = True
            btnPicture.Pushed = True
            mnuItemViewPicture.Checked = True
            mnuItemDetachPicture.Enabled = True
            mnuPictureOptions.Enabled = True
            If bPictureAttached Then
                MsgBox("A picture file is already attached." & vbCrLf & _
                                          "For attaching another picture file please detach the picture file first.", MsgBoxStyle.Information)
            End If
        Else
            If mnuItemViewPicture.Checked Then
                mnuItemViewPicture.Checked = False
                m_ViewPicture = False
                btnPicture.Pushed = False
            Else
                mnuItemViewPicture.Checked = True
                m_ViewPicture = True
                btnPicture.Pushed = True
            End If
            ' Picture options are enabled only while a picture is attached.
            mnuPictureOptions.Enabled = IsPictureAttached()
        End If

        RedrawLayerPanel()

    End Sub

    ''' <summary>
    ''' Puts the origin of all five view transforms (plan, left, front, right, back) at the centre
    ''' of pnlLayer; e.g. an 800 by 600 panel gives (400, 300). The division is floating point, so
    ''' an 801-pixel width gives 400.5.
    ''' </summary>
    Private Sub SetOrigins()

        'Set origins for transforms.
        m_PlanTransforms.OriginX = CSng(pnlLayer.Width / 2)
        m_PlanTransforms.OriginY = CSng(pnlLayer.Height / 2)

        m_LeftTransforms.OriginX = CSng(pnlLayer.Width / 2)
        m_LeftTransforms.OriginY = CSng(pnlLayer.Height / 2)

        m_FrontTransforms.OriginX = CSng(pnlLayer.Width / 2)
        m_FrontTransforms.OriginY = CSng(pnlLayer.Height / 2)

        m_RightTransforms.OriginX = CSng(pnlLayer.Width / 2)
        m_RightTransforms.OriginY = CSng(pnlLayer.Height / 2)

        m_BackTransforms.OriginX = CSng(pnlLayer.Width / 2)
        m_BackTransforms.OriginY = CSng(pnlLayer.Height / 2)

    End Sub

    ''' <summary>
    ''' Example: an abstract spacing of 0.5 at zoom 40 gives 20 screen pixels between grid lines.
    ''' </summary>
    Private Function GetScreenGridX() As Single

        Dim sngGridX As Single

        'In order to make the grid independent of a zoom value
        'we scale the screen grid size to reflect a constant grid size,
        ' rather than scaling the grid for different zoom levels.
        sngGridX = CSng(Grid.GetAbstractGridX * Transforms.ZoomValue)

        Return sngGridX

    End Function

    ''' <summary>
    ''' Y counterpart of GetScreenGridX, scaled by the same zoom value, so X and Y spacing keep
    ''' their ratio at every zoom level.
    ''' </summary>
    Private Function GetScreenGridY() As Single

        Dim sngGridY As Single

        'See comment attached in Function GetScreenGridX
        sngGridY = CSng(Grid.GetAbstractGridY * Transforms.ZoomValue)

        Return sngGridY

    End Function

#End Region

    ''' <summary>
    ''' Switches the editor into freehand zone mode; errors are shown in a message box.
    ''' </summary>
    Private Sub mnuCreateFreehandZoneMode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCreateFreehandZoneMode.Click

        Try

            SetMode(enumMode.modeFreehandZone)

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' The ruler is painted only while m_UseRuler is set, and it uses the current Transforms and
    ''' pnlLayer so its marks line up with the drawing panel.
    ''' </summary>
    Private Sub pnlRuler_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles pnlRuler.Paint

        If m_UseRuler Then
            DrawRuler(eventArgs.Graphics, Transforms, pnlLayer)
        End If

    End Sub


    ''' <summary>
    ''' Opens the options dialog seeded from Grid; the Tag check is case-insensitive through UCase.
    ''' On OK both spacings go through SetSettingsGridX/Y so settings and the live grid change
    ''' together; any other result leaves both unchanged. The Using block disposes the dialog.
    ''' </summary>
    Private Sub mnuItemOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemOptions.Click
        Try

            Using frmInstance As New frmOptions

                'Initialise form with Grid
                frmInstance.Initialise(Grid)

                ShowDialogWithDoEventsAfterwards(frmInstance, Me)

                If UCase(frmInstance.Tag) = "OK" Then

                    'Set the grid spacing
                    SetSettingsGridX(CSng(frmInstance.nudXAxisGridSpacing.Value))
                    SetSettingsGridY(CSng(frmInstance.nudYAxisGridSpacing.Value))

                    RefreshLayerPanel()

                End If
            End Using

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
 
    ''' <summary>
    ''' One handler serves both shadow-layer menu items.
    ''' </summary>
    Private Sub mnuConfigureShadowLayer2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuConfigureShadowLayer2.Click, mnuConfigureShadowLayer.Click
        Try
            ConfigureShadowLayer()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shadow-layer dialog for CurrentLayerNumber; on OK the document is marked dirty
    ''' with a description naming that layer number, then the panel is refreshed.
    ''' </summary>
    Private Sub ConfigureShadowLayer()
        Try
            Using frmInstance As New frmConfigureShadowLayer
                frmInstance.Initialise(CurrentLayerNumber)
                ShowDialogWithDoEventsAfterwards(frmInstance, Me)
                If UCase(frmInstance.Tag) = "OK" Then
                    SetDirty(True, "Set Shadow Layer for Layer " & CStr(CurrentLayerNumber), True, 0)
                    RefreshLayerPanel()
                End If
            End Using
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#Region "Pan Menus and buttons"

    ''' <summary>
    ''' Each pan button moves the view by one step through Transforms, brings dependent state into
    ''' line with ViewAdjustment, then calls SetDirty with False as its first argument, where
    ''' content edits such as the shadow layer and compass pass True.
    ''' </summary>
    Private Sub btnPanUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPanUp.Click
        Try
            Transforms.PanUp()
            ViewAdjustment()
            SetDirty(False, "Pan Up", True, 0)
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnPanDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPanDown.Click
        Try
            Transforms.PanDown()
            ViewAdjustment()
            SetDirty(False, "Pan down", True, 0)
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnPanLeft_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPanLeft.Click
        Try
            Transforms.PanLeft()
            ViewAdjustment()
            SetDirty(False, "Pan Left", True, 0)
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnPanRight_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPanRight.Click
        Try
            Transforms.PanRight()
            ViewAdjustment()
            SetDirty(False, "Pan Right", True, 0)
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Zoom extents and pan-to-origin are followed by the same SetDirty(False, ...) call as the pan
    ''' buttons.
    ''' </summary>
    Private Sub mnuZoomExtents_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuZoomExtents.Click
        Try
            ZoomExtents()
            SetDirty(False, "Zoom Normal", True, 0)
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub mnuPanOrigin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPanOrigin.Click
        Try
            PanOrigin()
            SetDirty(False, "Pan Normal", True, 0)
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Run after any pan or zoom step. A freehand zone still under construction has its world
    ''' points recomputed from the current Transforms before the refresh, so the refresh draws it in
    ''' the new view.
    ''' </summary>
    Private Sub ViewAdjustment()

        If Not m_FreehandZoneConstruction Is Nothing Then
            m_FreehandZoneConstruction.RecalculateWorld(Transforms)
        End If

        'Redraw ruler for pan and zoom actions.
        m_bUpdateRuler = True

        ' The refresh comes before the menu update, after the ruler has been flagged for
        ' redrawing.
        RefreshLayerPanel()
        UpdateZoomAndPanMenuItems(True)

    End Sub

#End Region

    Private Sub mnuItemCompass_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemCompass.Click
        Try
            ShowCompass()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' On OK the new north direction is stored in g_NorthDirectionInDegrees before surfaces are
    ''' recalculated, because the recalculation runs after the global has changed; the change is
    ''' then marked dirty and the panel refreshed.
    ''' </summary>
    Private Sub ShowCompass()
        Try
            Using frmInstance As New frmCompass
                frmInstance.Initialise(g_NorthDirectionInDegrees)
                ShowDialogWithDoEventsAfterwards(frmInstance, Me)
                If UCase(frmInstance.Tag) = "OK" Then
                    g_NorthDirectionInDegrees = frmInstance.NorthDirectionInDegrees

                    'Any zones constructed in zone mode and
                    'extant surfaces need to be recalculated
                    UpdateSurfaceNodesForCompassDirectionChange()

                    SetDirty(True, "Change Compass Direction", True, 0)
                    RefreshLayerPanel()
                End If
            End Using
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Walks two levels below the project node: for each child, each of its own children's Text is
    ''' looked up as a zone and that zone's surface nodes are rebuilt. An exception stops the walk
    ''' at that point and is reported once.
    ''' </summary>
    Private Sub UpdateSurfaceNodesForCompassDirectionChange()

        Dim oLayerNode As TreeNode
        Dim oZoneNode As TreeNode
        Dim oSurfaceTypeNode As TreeNode
        Dim oZone As clsZone
        Dim j As Integer
        Dim k As Integer

        Try

            'For every layer
            oLayerNode = TreeView_GetProjectNode()
            For j = 0 To oLayerNode.Nodes.Count - 1
                'In every layer for every zone
                oZoneNode = oLayerNode.Nodes.Item(j)
                For k = 0 To oZoneNode.Nodes.Count - 1
                    'In every layer for every zone
                    'refresh the extant surfaces
                    oSurfaceTypeNode = oZoneNode.Nodes.Item(k)
                    oZone = FindZone(oSurfaceTypeNode.Text)             'Find Zone is very slow
                    TreeView_RefreshSurfacesInZoneNode(oZone, False)    'Pass in the zone so that the extant surface look-up is only done once
                Next k
            Next j

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#Region "Initialise Option Settings"

    ''' <summary>
    ''' Restores grid spacing and grid mode from clsSettings into Grid, and sets the intellisnap and
    ''' grid buttons and menu checks from the saved flags.
    ''' </summary>
    Private Sub InitialiseOptionSettings()

        'Set Grid & Intellisnap settings with saved settings again
        Grid.GridX = clsSettings.GridXSpacing
        Grid.GridY = clsSettings.GridYSpacing

        Grid.UseGrid = clsSettings.UseGrid

        If clsSettings.IntellisnapOn Then
            btnIntellisnap.Pushed = True
            mnuitemUseIntellisnap.Checked = True
        Else
            btnIntellisnap.Pushed = False
            mnuitemUseIntellisnap.Checked = False
        End If

        If clsSettings.UseGrid Then
            btnGrid.Pushed = True
            mnuItemUseGrid.Checked = True
        Else
            btnGrid.Pushed = False
            mnuItemUseGrid.Checked = False
        End If

        'Restore the window state, size and position from saved settings
        Me.WindowState = clsSettings.WindowState
        Me.Height = clsSettings.FormHeight
        Me.Width = clsSettings.FormWidth
        Me.Location = New Point(clsSettings.FormLocationX, clsSettings.FormLocationY)

        'Added for making the split control and its horizontal scroll bar
        'dependent on the resizing of the windows.
        Me.pnlViews.Width = clsSettings.SplitterLocationX
        ResizeControls()

    End Sub

    ''' <summary>
    ''' Writes the spacing to both the persisted settings and the live grid, so the next
    ''' InitialiseOptionSettings restores the same value that is in use now.
    ''' </summary>
    Private Sub SetSettingsGridX(ByVal X As Single)

        clsSettings.GridXSpacing = X
        Grid.GridX = X

    End Sub

    Private Sub SetSettingsGridY(ByVal Y As Single)

        clsSettings.GridYSpacing = Y
        Grid.GridY = Y

    End Sub

#End Region

    ''' <summary>
    ''' The menu toggle has no Try, so exceptions from GridSelectedThroughMenu are not caught here.
    ''' </summary>
    Private Sub mnuItemUseGrid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemUseGrid.Click
        GridSelectedThroughMenu()
    End Sub

    ''' <summary>
    ''' The View CAD menu item always takes the toggle path (bShow False) rather than forcing the
    ''' image visible.
    ''' </summary>
    Private Sub mnuItemViewCADFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemViewCADFile.Click
        Try
            CADSelectedThroughMenuOrAutomatically(False)
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#Region "Copy And Paste"

    Private Sub mnuCopyLayer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCopyLayer.Click
        Try
            CopyLayer()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Works only when the selected tree node is a layer node; the layer number comes from that
    ''' node's tag data. Any previous copy is cleaned up before it is replaced by a fresh clone, so
    ''' only one copied layer is held at a time.
    ''' </summary>
    Private Sub CopyLayer()

        Dim iLayer As Integer

        If Not TreeView_IsLayerNode(tvBuilding.SelectedNode) Then Exit Sub

        iLayer = New clsTreeNodeTagData(tvBuilding.SelectedNode).LayerNumber

        If Not m_CopiedLayer Is Nothing Then m_CopiedLayer.CleanUp()
        m_CopiedLayer = Nothing

        m_CopiedLayer = CloneLayer(Transforms, CType(Layers(iLayer), clsLayer), iLayer)

    End Sub

    ''' <summary>
    ''' Refuses when nothing is selected or when more than one merged zone is selected, reporting
    ''' why. It then fixes the copy reference point, replaces any earlier copies with clones of the
    ''' selection, and detaches the clones from any merge.
    ''' </summary>
    Private Sub CopyZones()

        Dim oZone As clsZone
        Dim iZone As Integer

        If g_ZonesSelected Is Nothing Then
            ReportError("No Zones Selected")
            Exit Sub
        End If

        'Can only copy 1 merged zone
        If MultipleMergedZones() Then
            ReportError("Cannot copy more than 1 merged zone")
            Exit Sub
        End If

        'If we are not using right click
        'to copy, m_bCopyAndPastePointSet will be false
        If Not m_bCopyAndPastePointSet Then
            'Get the top left point of the selected zones
            m_CopyPoint = GetAbstractTopLeftOfSelectedZones()
        Else
            'Else we use right click
            'and work out the abstr. top left
            'from the point of interest
            m_CopyPoint.X = m_ctxMnuPoint.X
            m_CopyPoint.Y = m_ctxMnuPoint.Y
            Transforms.TransformToAbstractFromWorld(m_CopyPoint)
            Grid.Snap(Transforms, m_CopyPoint)

        End If

        'Erase any previously saved copied zones
        If Not m_CopiedZones Is Nothing Then
            For iZone = 0 To m_CopiedZones.Count - 1
                oZone = CType(m_CopiedZones.Item(iZone), clsZone)
                If Not oZone Is Nothing Then oZone.CleanUp()
            Next iZone
            m_CopiedZones.Clear()
        End If
        m_CopiedZones = Nothing

        'Copy the selected zones
        m_CopiedZones = CloneZones(Transforms, g_ZonesSelected, CurrentLayerNumber)

        'Make them loose i.e. remove master/slave relationship status
        For iZone = 0 To m_CopiedZones.Count - 1
            oZone = CType(m_CopiedZones.Item(iZone), clsZone)
            oZone.MasterZone = ""
            oZone.ZoneType = eZoneType.NOTMERGED
        Next iZone

        statbarpanMain4.Text = "Number of Zones Copied = " & CStr(m_CopiedZones.Count)

        ' Set after the status bar shows the copied count, to record that zones are available to
        ' paste.
        m_bSelectedZonesCopied = True

    End Sub

#End Region

End Class
