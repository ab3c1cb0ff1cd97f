' Provides the surface editing form's handlers for pasting a copied opening, snapshot-based undo
' and redo, thermal bridge dialogs, keyboard finishing or cancelling of freehand drawing, and
' switching between opening, separation line and solar collector modes. Each undo entry holds a
' whole serialised copy of m_Surface written by AddUndo. Undo and Redo read an entry back into
' m_Surface and then refresh the panel, the undo/redo controls, the menus and the surface part
' buttons. When an edit leaves duplicate vertices, the RevertTo methods report it and call
' Undo(False). Dialogs that change openings call DistributeOpeningsToParts before SetDirty, so the
' recorded change matches the redistributed surface.
Imports PriraRia.CarbonChecker.Interfaces
Imports PriraRia.CarbonChecker.Globals
Imports System.IO

Partial Public Class frmSurface

    Inherits System.Windows.Forms.Form

#Region "Member Variables"


#End Region

#Region "Enums"

    ''' <summary>
    ''' Interaction modes passed to SetMode: 0 to 4 select or create windows and doors, 5 moves an
    ''' opening, 6 and 7 work on separation lines and parts, and 8 to 11 select, create or move
    ''' solar collectors.
    ''' </summary>
    Private Enum enumMode As Integer
        modeSelectOpening = 0
        modeRectangularWindow = 1
        modeFreehandWindow = 2
        modeRectangularDoor = 3
        modeFreehandDoor = 4
        modeMoveOpening = 5
        modeMoveSeperationLine = 6
        modeSelectSeperationLinesParts = 7
        modeTSCSelect = 8
        modeTSCRectangular = 9
        modeTSCFreehand = 10
        modeTSCMove = 11
    End Enum

#End Region


#Region "Form Control"


    ''' <summary>
    ''' Any failure while pasting is shown in a message box rather than passed up to the menu.
    ''' </summary>
    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        Try
            PasteOpening()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    ''' <summary>
    ''' Builds an opening from m_CopiedOpening for the current face type with CloneOpening, then
    ''' moves it to m_PastingPanelPoint in grid coordinates, so both fields must be set before a
    ''' paste.
    ''' </summary>
    Private Sub PasteOpening()


        Dim opening As clsOpening = CloneOpening(Me.Transforms, m_CopiedOpening, m_Face.FaceType)
        opening.MoveAbsolute(Grid, Me.Transforms, m_PastingPanelPoint)

        ' The panel is redrawn after the opening is added so it shows before the change is
        ' recorded.
        AddNewOpening(opening, False, True)
        RefreshSurfacePanel()

        ' Only the Window type gets the window label; every other opening type is recorded as a
        ' pasted door.
        If opening.OpeningType = clsOpening.eOpeningType.Window Then
            SetDirty("Pasted Window", True)
        Else
            SetDirty("Pasted Door", True)
        End If

    End Sub
    Private Sub frmSurface_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        'Cancel close of dialog since these dialogs don't need to unload,
        'they just need to hide because they are owned by the main form
        'and get unloaded when the main form unloads.
        e.Cancel = True

    End Sub
#End Region

#Region "Undo/Redo"

    ''' <summary>
    ''' Picks the entry type from the compression setting, asks the undo collection for a new entry
    ''' tagged with the comment and layer, and serialises the whole surface into the stream that
    ''' entry.Create returns.
    ''' </summary>
    Private Sub AddUndo(ByVal strComment As String, ByVal LayerNumber As Integer)

        Dim formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim stream As System.IO.Stream = Nothing
        Dim entry As clsUndoRedoEntry = Nothing
        Dim eUndoRedoEntryType As clsUndoRedoEntry.eUndoRedoEntryType = clsUndoRedoEntry.GetUndoRedoEntryType(clsSettings.CompressionUndoRedoSurfaceDialog)

        'Get new Undo Entry
        entry = m_UndoRedo.GetNewUndoEntry(eUndoRedoEntryType, strComment, LayerNumber)

        'Serialise current dataset
        stream = entry.Create
        m_Surface.Serialize(formatter, stream)
        ' The entry is closed before it is given to the undo collection, so the stored snapshot is
        ' finished when it is added.
        entry.Close()
        stream = Nothing

        'Variables have been set on the form so add the entry to the Undo collection
        m_UndoRedo.AddUndoEntry(entry, Me, False)

    End Sub
    ''' <summary>
    ''' bAddToRedo is passed through to m_UndoRedo.Undo; the RevertTo methods pass False because the
    ''' step being dropped is invalid.
    ''' </summary>
    Private Sub Undo(Optional ByVal bAddToRedo As Boolean = True)

        Try

            Dim formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Dim stream As System.IO.Stream = Nothing
            Dim entry As clsUndoRedoEntry = Nothing, lIndex As Integer

            'Get item to be undone
            entry = m_UndoRedo.Undo(lIndex, False, Me, bAddToRedo)

            ' When m_UndoRedo.Undo returns Nothing, m_Surface stays unchanged, but the controls
            ' below are still updated.
            If Not entry Is Nothing Then

                'Updating flag
                Updating = True

                'Force Garbage Collection to recover memory before re-serialisation
                System.GC.Collect()

                'Deserialise object from stream
                stream = entry.Open()
                ' Replaces the surface contents with the snapshot, using the form's current
                ' Transforms.
                m_Surface.Deserialize(Me.Transforms, formatter, stream)
                entry.Close()
                stream = Nothing

                RefreshSurfacePanel()

            End If

            ' These run whether or not an entry was restored, so the buttons and menus always
            ' reflect the current undo and redo state.
            SetUndoRedoControls()
            SetMenuMode(True)
            SetSurfacePartsButtons()

        Catch ex As Exception
            ' The error is rethrown with its original message and the first exception as inner, so
            ' the caller decides how to report it.
            Throw New Exception(ex.Message, ex)
        Finally
            ' Finally clears Updating even when deserialisation throws, so the flag set above
            ' cannot stay on.
            Updating = False
        End Try

    End Sub
    ''' <summary>
    ''' Follows the same steps as Undo, except that m_UndoRedo.Redo is given neither the form nor a
    ''' redo flag.
    ''' </summary>
    Private Sub Redo()

        Try

            Dim formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Dim stream As System.IO.Stream = Nothing
            Dim entry As clsUndoRedoEntry = Nothing, lIndex As Integer

            'Get item to be redone
            entry = m_UndoRedo.Redo(lIndex, False)

            If Not entry Is Nothing Then

                'Updating flag
                Updating = True

                'Force Garbage Collection to recover memory before re-serialisation
                System.GC.Collect()

                'Deserialise object from stream
                stream = entry.Open()
                m_Surface.Deserialize(Transforms, formatter, stream)
                entry.Close()
                stream = Nothing

                RefreshSurfacePanel()

            End If

            SetUndoRedoControls()
            SetMenuMode(True)
            SetSurfacePartsButtons()

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            Updating = False
        End Try

    End Sub
    Private Sub RevertToValidOpenings()
        ' GetUndoToolTip is read into the message before Undo runs, so it names the operation
        ' about to be reverted rather than the one before it.
        ReportError("2 or more Vertices are in the same position for the same Opening. " & vbCrLf &
               "This is not permitted, therefore the previous operation:" & vbCrLf &
               m_UndoRedo.GetUndoToolTip &
               vbCrLf & "will be undone." & vbCrLf & vbCrLf &
               "Note: You may have seen or see other error messages associated with this problem, e.g. ""Out of memory"" or similar." & vbCrLf &
               "They should go away once the change is automatically undone for you.")
        ' Undoing without a redo entry discards the invalid step instead of letting the user redo
        ' it.
        Undo(False)
    End Sub
    Private Sub RevertToValidTSCOnSurface()

        ' Uses the same steps as RevertToValidOpenings, with wording for a solar collector.
        ReportError("2 or more Vertices are in the same position for the Solar Collector. " & vbCrLf &
        "This is not permitted, therefore the previous operation:" & vbCrLf &
            m_UndoRedo.GetUndoToolTip &
        vbCrLf & "will be undone." & vbCrLf & vbCrLf &
        "Note: You may have seen or see other error messages associated with this problem, e.g. ""Out of memory"" or similar." & vbCrLf &
        "They should go away once the change is automatically undone for you.")
        Undo(False)

    End Sub
#End Region

#Region "Thermal Bridging"

    ''' <summary>
    ''' Handles both the window and door menu items, and opens the dialog for the currently selected
    ''' opening.
    ''' </summary>
    Private Sub EditThermalBridgeSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWindowEditThermalBridgeSettings.Click, mnuDoorThermalBridgeSettings.Click
        Try
            Using frm As frmExtraThermalBridgeSettings = New frmExtraThermalBridgeSettings

                ' The Using block disposes the dialog once ShowDialogWithDoEventsAfterwards
                ' returns.
                frm.Initialise(m_Surface.SelectedOpening)
                ShowDialogWithDoEventsAfterwards(frm, Me)

            End Using
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    Private Sub mnuEditThermalBridgeSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditThermalBridgeSettings.Click

        Try

            EditExtraThermalBridgeSettings()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the same dialog as the opening handler, but initialised with the whole surface instead
    ''' of one opening.
    ''' </summary>
    Private Sub EditExtraThermalBridgeSettings()

        Using frm As frmExtraThermalBridgeSettings = New frmExtraThermalBridgeSettings

            frm.Initialise(m_Surface)
            ShowDialogWithDoEventsAfterwards(frm, Me)

        End Using

    End Sub

#End Region

#Region "KeyUp"

    Private Sub frmSurface_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Try

            ' C or Enter finishes freehand drawing; both finish routines are called on every such
            ' key, whichever kind of shape is being drawn.
            If e.KeyCode = Keys.C Or e.KeyCode = Keys.Enter Then

                FinishFreehandOpening()
                FinishFreehandTSC()

            ElseIf e.KeyCode = Keys.Escape Then

                CancelOperations()

            End If

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
    ''' <summary>
    ''' Clears every in-progress creation state for both openings and solar collectors, together
    ''' with the rubber band shape, so Escape leaves no half-drawn shape behind.
    ''' </summary>
    Private Sub CancelOperations()

        m_FreehandOpeningConstruction = Nothing
        m_bRectangularOpeningCreateState = False
        m_bFreehandOpeningCreateState = False
        m_bOpeningCreateDragState = False

        m_FreehandTSCConstruction = Nothing
        m_bRectangularTSCCreateState = False
        m_bFreehandTSCCreateState = False
        m_bTSCCreateDragState = False

        m_drawRubber = Nothing

        ' The status prompt is cleared before the redraw, so no freehand instruction stays visible
        ' after cancelling.
        ClearFreehandText()
        RefreshSurfacePanel()

        ' Menus are reset last, after the creation flags they depend on are cleared.
        SetMenuMode(True)

    End Sub
    ''' <summary>
    ''' Freehand drawing prompts are shown in the third status bar panel; ClearFreehandText empties
    ''' the same panel.
    ''' </summary>
    Private Sub DrawFreehandText(ByVal sText As String)
        Me.statbarpanMain3.Text = sText
    End Sub
    Private Sub ClearFreehandText()
        Me.statbarpanMain3.Text = ""
    End Sub

#End Region

#Region "Move Seperation Line"

    Private Sub mnuCtxSeperationLineMoveLinePrecisely_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCtxSeperationLineMoveLinePrecisely.Click

        Try
            ' Any error from the precise line move is reported in a message box.
            PartsMoveLinePrecisely()

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

#End Region

#Region "Select Parts/Lines Mode"

    Private Sub mnuSelectLinesParts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectLinesParts.Click

        Try
            ' Mode changes go through SetMode, which receives one value from enumMode.
            SetMode(enumMode.modeSelectSeperationLinesParts)

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
    Private Sub mnuMoveSeperationLineMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMoveSeperationLineMode.Click

        Try

            SetMode(enumMode.modeMoveSeperationLine)

        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

#End Region

#Region "TSCs"

    ''' <summary>
    ''' These wrappers give the menu handlers one call per solar collector mode.
    ''' </summary>
    Private Sub TSCSelect()
        SetMode(enumMode.modeTSCSelect)
    End Sub
    Private Sub TSCMove()
        SetMode(enumMode.modeTSCMove)
    End Sub
    Private Sub TSCCreateRectangular()
        SetMode(enumMode.modeTSCRectangular)
    End Sub
    Private Sub TSCCreateFreehand()
        SetMode(enumMode.modeTSCFreehand)
    End Sub
    Private Sub mnuTSCSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTSCSelect.Click
        TSCSelect()
    End Sub
    Private Sub mnuTSCCreateRectangular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTSCCreateRectangular.Click
        TSCCreateRectangular()
    End Sub
    Private Sub mnuTSCCreateFreehand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTSCCreateFreehand.Click
        TSCCreateFreehand()
    End Sub
    Private Sub mnuTSCMove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTSCMove.Click
        TSCMove()
    End Sub
    Private Sub mnuctxTSCOnSurfaceEditTSCOnSurfaceType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuctxTSCOnSurfaceEditTSCOnSurfaceType.Click
        ' Passes the default integer and the collection from TSCs to the editor for the type of
        ' the solar collector.
        With TSCs
            EditTSCOnSurfaceInformation(.TSCsDefaultInteger, .TSCs)
        End With
    End Sub
    Private Sub mnuctxTSCOnSurfaceDeleteTSCOnSurface_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuctxTSCOnSurfaceDeleteTSCOnSurface.Click
        DeleteTSCOnSurface()
    End Sub

#End Region

#Region "Toolbar Buttons"

    Private Sub mnuSetTSCPercentage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSetTSCPercentage.Click
        SetTSCOnSurfacePercentage()
    End Sub
    Private Sub mnuEditWindowAspectRatio_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditWindowAspectRatio.Click
        EditWindowAspectRatio()
    End Sub
    ''' <summary>
    ''' Assumes an opening is selected, since OverrideWindow is read from it without a check. When
    ''' OverrideWindow is False, the aspect ratio is edited for that one opening; otherwise the
    ''' glazing percentage dialog edits the aspect ratio for the whole surface.
    ''' </summary>
    Private Sub EditWindowAspectRatio()

        Dim opening As clsOpening = m_Surface.SelectedOpening
        Dim DialogResult As DialogResult = DialogResult.Cancel

        If opening.OverrideWindow = False Then
            Using f As frmWindowAspectRatio = New frmWindowAspectRatio
                DialogResult = f.MyDisplay(opening, m_Surface, Me)

                ' On OK, openings are redistributed across the parts for this zone, face and
                ' surface number before the change is marked dirty; on Cancel the surface is left
                ' as it was.
                If DialogResult = Windows.Forms.DialogResult.OK Then
                    m_Surface.DistributeOpeningsToParts(m_Zone, m_Face, m_SurfaceNumber, Nothing)
                    SetDirty("Edited Aspect Ratio from Window", True)
                End If
            End Using
        Else
            Using f As frmWindowAspectRatioGlazingPercentage = New frmWindowAspectRatioGlazingPercentage
                DialogResult = f.MyDisplay(m_Surface, Me)


                ' As in the per-window branch, the surface is redistributed and marked dirty
                ' only on OK.
                If DialogResult = Windows.Forms.DialogResult.OK Then
                    m_Surface.DistributeOpeningsToParts(m_Zone, m_Face, m_SurfaceNumber, Nothing)
                    SetDirty("Edited Aspect Ratio from Window", True)
                End If


            End Using

        End If
    End Sub

#End Region


End Class
