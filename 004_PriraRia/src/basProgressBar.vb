''' <summary>
''' Puts the main form into a busy state while a long operation runs, then restores it.
''' TurnProgressBarOn saves each top-level menu's Enabled state into the backup fields, disables the
''' menus, panels and toolbar, and leaves only the progress panel usable. It then calls
''' UpdateProgressBarCancelEnabled to size the bar and show or hide the cancel button.
''' TurnProgressBarOff reverses this, restoring the menus from the backups. Long-running code polls
''' g_ProgressBarCancelPressed between these calls; both the update and the turn-off clear it.
''' </summary>
Module basProgressBar
    ''' <summary>
    ''' True from TurnProgressBarOn until TurnProgressBarOff; it decides whether a new menu snapshot
    ''' is taken and whether turning off does anything.
    ''' </summary>
    Public g_ProgressBarOn As Boolean
    ''' <summary>
    ''' Set through SetProgressBarCancelPressed and read by long-running code to stop early.
    ''' </summary>
    Public g_ProgressBarCancelPressed As Boolean = False
    Public Sub SetProgressBarCancelPressed()
        g_ProgressBarCancelPressed = True
    End Sub

    Public Sub ResetProgressBarCancelPressed()
        g_ProgressBarCancelPressed = False
    End Sub

    ''' <summary>
    ''' Hold each menu's Enabled state as it was before the busy state began; they are only
    ''' meaningful while g_MenuItemEnabledStates_Saved is True.
    ''' </summary>
    Public g_BackupEnabled_mnuFile As Boolean
    Public g_BackupEnabled_mnuCAD As Boolean
    Public g_BackupEnabled_mnuEdit As Boolean
    Public g_BackupEnabled_mnu2DView As Boolean
    Public g_BackupEnabled_mnuTools As Boolean
    Public g_BackupEnabled_mnuProject As Boolean
    Public g_BackupEnabled_mnuBuilding As Boolean
    Public g_BackupEnabled_mnuRenewables As Boolean
    Public g_BackupEnabled_mnuZone As Boolean
    Public g_BackupEnabled_mnuSurface As Boolean
    Public g_BackupEnabled_mnuDoor As Boolean
    Public g_BackupEnabled_mnuWindow As Boolean
    Public g_BackupEnabled_mnuHelp As Boolean
    Public g_MenuItemEnabledStates_Saved As Boolean = False
    ''' <summary>
    ''' May be called again while the bar is already on, for example to change pEnableCancel.
    ''' pClearPanelLayer paints the layer panel black first.
    ''' </summary>
    Public Sub TurnProgressBarOn(ByVal pEnableCancel As Boolean, ByVal pClearPanelLayer As Boolean)
        If pClearPanelLayer Then
            Using gr As System.Drawing.Graphics = g_MainForm.pnlLayer.CreateGraphics
                gr.Clear(Color.Black)
            End Using
        End If
        g_MainForm.SuspendLayout()
        g_MainForm.SetProgressBarText("")
        ' The whole form is disabled while its controls are switched and re-enabled near the end,
        ' so only the controls disabled individually stay unusable.
        g_MainForm.Enabled = False
        ' Without this guard, a second call would snapshot the False values set by the first call,
        ' and TurnProgressBarOff would then leave every menu disabled.
        If Not g_ProgressBarOn Then
            g_BackupEnabled_mnuFile = g_MainForm.mnuFile.Enabled
            g_BackupEnabled_mnuCAD = g_MainForm.mnuCAD.Enabled
            g_BackupEnabled_mnuEdit = g_MainForm.mnuEdit.Enabled
            g_BackupEnabled_mnu2DView = g_MainForm.mnu2DView.Enabled
            g_BackupEnabled_mnuTools = g_MainForm.mnuTools.Enabled
            g_BackupEnabled_mnuProject = g_MainForm.mnuProject.Enabled
            g_BackupEnabled_mnuBuilding = g_MainForm.mnuBuilding.Enabled
            g_BackupEnabled_mnuRenewables = g_MainForm.mnuRenewables.Enabled
            g_BackupEnabled_mnuZone = g_MainForm.mnuZone.Enabled
            g_BackupEnabled_mnuSurface = g_MainForm.mnuSurface.Enabled
            g_BackupEnabled_mnuDoor = g_MainForm.mnuDoor.Enabled
            g_BackupEnabled_mnuWindow = g_MainForm.mnuWindow.Enabled
            g_BackupEnabled_mnuHelp = g_MainForm.mnuHelp.Enabled
            g_MenuItemEnabledStates_Saved = True  'the menu item enabled states are saved in backup variables only if they are not saved already
        End If
        g_ProgressBarOn = True
        g_MainForm.mnuFile.Enabled = False
        g_MainForm.mnuCAD.Enabled = False
        g_MainForm.mnuEdit.Enabled = False
        g_MainForm.mnu2DView.Enabled = False
        g_MainForm.mnuTools.Enabled = False
        g_MainForm.mnuProject.Enabled = False
        g_MainForm.mnuBuilding.Enabled = False
        g_MainForm.mnuRenewables.Enabled = False
        g_MainForm.mnuZone.Enabled = False
        g_MainForm.mnuSurface.Enabled = False
        g_MainForm.mnuDoor.Enabled = False
        g_MainForm.mnuWindow.Enabled = False
        g_MainForm.mnuHelp.Enabled = False
        g_MainForm.pnlButtons.Enabled = False
        g_MainForm.pnlMain.Enabled = False
        ' The progress panel is disabled along with everything else and re-enabled two lines
        ' later, so it ends up as the one usable panel and its cancel button works.
        g_MainForm.pnlProgressBar.Enabled = False
        g_MainForm.statbarMain.Enabled = False
        g_MainForm.tbrMain.Enabled = False
        g_MainForm.ToolBarButton1.Enabled = False
        g_MainForm.pnlLayer.Enabled = False
        g_MainForm.pnlProgressBar.Enabled = True
        g_MainForm.Enabled = True
        g_MainForm.ResumeLayout()
        ' Runs after the form is locked, so the cancel button state and the cancel flag reset are
        ' applied last.
        UpdateProgressBarCancelEnabled(pEnableCancel, pClearPanelLayer)
    End Sub

    Public Sub UpdateProgressBarCancelEnabled(ByVal pEnableCancel As Boolean, ByVal pClearPanelLayer As Boolean)
        If pClearPanelLayer Then
            Using gr As System.Drawing.Graphics = g_MainForm.pnlLayer.CreateGraphics
                gr.Clear(Color.Black)
            End Using
        End If
        g_MainForm.SuspendLayout()
        'Turn off progress bar before updating so we can force a redraw
        g_MainForm.pnlProgressBar.Visible = False
        If (pEnableCancel) Then
            ' Leaves room for the cancel button plus a 10-pixel gap; with a 400-pixel label and a
            ' 75-pixel button, the bar becomes 315 pixels wide.
            g_MainForm.ProgressBar1.Width = g_MainForm.lblProgressBarText.Width - g_MainForm.btnCancel.Width - 10
            g_MainForm.btnCancel.Visible = True
            g_MainForm.btnCancel.Enabled = True
        Else
            g_MainForm.ProgressBar1.Width = g_MainForm.lblProgressBarText.Width
            g_MainForm.btnCancel.Visible = False
            g_MainForm.btnCancel.Enabled = False
        End If
        'Because of our Show routine, it is entirely possible for the user to have pressed the cancel
        'button and closed the hidden (disabled) main form window.  In this case, we must ensure that the
        'flag is false before resuming.  If we left it true, we might skip important steps next time
        'around.
        g_ProgressBarCancelPressed = False
        g_MainForm.pnlProgressBar.Visible = True
        If pEnableCancel Then
            g_MainForm.pnlProgressBar.Cursor = Cursors.Default 'note: when cancel is enabled should not hourglass the progress bar, should show default cursor and perform allow the cancel button function. Otherwise should show hourglass.
        Else
            g_MainForm.pnlProgressBar.Cursor = Cursors.WaitCursor
        End If
        g_MainForm.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Does nothing unless the bar is on, so repeated calls are harmless.
    ''' </summary>
    Public Sub TurnProgressBarOff(ByVal pClearPanelLayer As Boolean)
        If Not g_ProgressBarOn Then
            Exit Sub
        End If
        g_MainForm.SuspendLayout()
        ' The layer panel is cleared and redrawn both before and after the progress panel is
        ' hidden, so it is repainted once that panel's area is uncovered.
        If pClearPanelLayer Then
            Using gr As System.Drawing.Graphics = g_MainForm.pnlLayer.CreateGraphics
                gr.Clear(Color.Black)
            End Using
        End If
        g_MainForm.RedrawLayerPanel()
        g_ProgressBarOn = False
        g_MainForm.pnlProgressBar.Visible = False
        If pClearPanelLayer Then
            Using gr As System.Drawing.Graphics = g_MainForm.pnlLayer.CreateGraphics
                gr.Clear(Color.Black)
            End Using
        End If
        g_MainForm.RedrawLayerPanel()
        ' The form is disabled while the menus are restored and re-enabled further down, mirroring
        ' TurnProgressBarOn.
        g_MainForm.Enabled = False
        If g_MenuItemEnabledStates_Saved Then 'the menu item enabled states are restored from the backup variables only if they are saved
            g_MainForm.mnuFile.Enabled = g_BackupEnabled_mnuFile
            g_MainForm.mnuCAD.Enabled = g_BackupEnabled_mnuCAD
            g_MainForm.mnuEdit.Enabled = g_BackupEnabled_mnuEdit
            g_MainForm.mnu2DView.Enabled = g_BackupEnabled_mnu2DView
            g_MainForm.mnuTools.Enabled = g_BackupEnabled_mnuTools
            g_MainForm.mnuProject.Enabled = g_BackupEnabled_mnuProject
            g_MainForm.mnuBuilding.Enabled = g_BackupEnabled_mnuBuilding
            g_MainForm.mnuRenewables.Enabled = g_BackupEnabled_mnuRenewables
            g_MainForm.mnuZone.Enabled = g_BackupEnabled_mnuZone
            g_MainForm.mnuSurface.Enabled = g_BackupEnabled_mnuSurface
            g_MainForm.mnuDoor.Enabled = g_BackupEnabled_mnuDoor
            g_MainForm.mnuWindow.Enabled = g_BackupEnabled_mnuWindow
            g_MainForm.mnuHelp.Enabled = g_BackupEnabled_mnuHelp
        End If
        ' Clearing this makes the next TurnProgressBarOn take a fresh snapshot instead of reusing
        ' stale backups.
        g_MenuItemEnabledStates_Saved = False
        g_MainForm.pnlButtons.Enabled = True
        g_MainForm.pnlMain.Enabled = True
        g_MainForm.pnlProgressBar.Enabled = True
        g_MainForm.statbarMain.Enabled = True
        g_MainForm.tbrMain.Enabled = True
        g_MainForm.ToolBarButton1.Enabled = True
        ' Unlike TurnProgressBarOn, the progress panel ends disabled here.
        g_MainForm.pnlProgressBar.Enabled = False
        g_MainForm.Enabled = True
        g_MainForm.pnlLayer.Enabled = True
        ' Clears any cancel request so it does not carry over to the next operation.
        g_ProgressBarCancelPressed = False
        g_MainForm.ResumeLayout()
        ' Processes pending window messages so the repaint and the re-enabled controls take effect
        ' before the caller continues.
        Application.DoEvents()
    End Sub


End Module
