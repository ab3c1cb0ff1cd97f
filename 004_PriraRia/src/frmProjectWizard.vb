' Runs a five-page wizard on one form, and m_WizardStep holds the current page.
' RefreshWizardScreen hides every page panel, then shows the one for that step and sets the
' caption, the page label and the button states. Next and Exit first ask CheckLeave whether the
' current page may be left, and the project settings are copied into globals only when leaving
' page 2 by Next, or by Exit after the user answers Yes. Configure buttons open editors and redraw
' the page only when the editor reports a change. A persisted setting, tied to a check box, lets
' Load skip page 1. Every handler catches exceptions and reports them in a message box.
Option Strict On
Option Explicit On

Public Class frmProjectWizard

    ''' <summary>
    ''' Total page count shown in the page label; it must match the highest Case in
    ''' RefreshWizardScreen and btnNext_Click, which treat step 5 as the Finish page.
    ''' </summary>
    Private Const NUMBER_OF_WIZARD_STEPS As Integer = 5

    ''' <summary>
    ''' Current page number, set by Load to 1 or 2 and changed only by Next (+1, stopping at 5) and
    ''' Previous (-1).
    ''' </summary>
    Private m_WizardStep As Integer

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    ''' <summary>
    ''' Rebuilds the visible page from m_WizardStep alone, so it is also called after an editor
    ''' dialog changes data, to recompute the page 3 button states.
    ''' </summary>
    Private Sub RefreshWizardScreen()

        ' Hiding every panel first means each Case only shows its own; a step outside 1 to 5
        ' leaves all panels hidden but still updates the page label.
        CtlProjectSettings1.Visible = False
        CtlRenewables1.Visible = False
        grpIntroduction.Visible = False
        grpConstructionsTypes.Visible = False
        grpFinished.Visible = False

        ' For example step 3 gives "Page 3 of 5".
        lblPage.Text = "Page " & m_WizardStep & " of " & NUMBER_OF_WIZARD_STEPS

        Select Case m_WizardStep

            Case 1

                grpIntroduction.Visible = True
                grpIntroduction.BringToFront()
                btnPrevious.Enabled = False
                ' Forces the box unchecked each time page 1 is shown; if it was checked, this
                ' raises CheckedChanged, which writes False back to DontShowWizardFirstPage.
                chkWizardFirstScreenDontShowAgain.Checked = False
                btnNext.Text = "&Next >>"
                Me.Text = "Project Wizard - Introduction"
                btnNext.Focus()

            Case 2

                CtlProjectSettings1.Visible = True
                CtlProjectSettings1.BringToFront()
                ' When page 1 is suppressed, page 2 is the first reachable page, so Previous is
                ' disabled to keep the step from going back to 1.
                If clsSettings.DontShowWizardFirstPage Then
                    btnPrevious.Enabled = False
                Else
                    btnPrevious.Enabled = True
                End If
                Me.Text = "Project Wizard - Project Settings"
                btnNext.Text = "&Next >>"

            Case 3

                grpConstructionsTypes.Visible = True
                grpConstructionsTypes.BringToFront()
                btnPrevious.Enabled = True
                Me.Text = "Project Wizard - Building Constructions and Types"
                btnNext.Text = "&Next >>"
                ' All eight page 3 buttons are handed over so their states follow the current
                ' data; this is why each editor handler calls RefreshWizardScreen after a change.
                SetupConstructionsAndTypesButtonsValidity(btnConfigureWallConstructions, _
                                                          btnConfigureDoorConstructions, _
                                                          btnConfigureFloorCeilingConstructions, _
                                                          btnConfigureRoofSettings, _
                                                          btnConfigureGlassTypes, _
                                                          btnConfigureHVACTypes, _
                                                          btnConfigureCHP, btnConfigureDHWTypes)

            Case 4

                ' Button states are refreshed before the control is shown, so they reflect data
                ' changed on earlier pages.
                CtlRenewables1.RefreshButtons()
                CtlRenewables1.Visible = True
                CtlRenewables1.BringToFront()
                Me.Text = "Project Wizard - Renewable Energy Systems"
                btnPrevious.Enabled = True
                btnNext.Text = "&Next >>"

            Case 5

                grpFinished.Visible = True
                grpFinished.BringToFront()
                Me.Text = "Project Wizard - Wizard End"
                btnPrevious.Enabled = True
                ' On the last page Next becomes Finish, and btnNext_Click hides the form instead
                ' of advancing.
                btnNext.Text = "&Finish"

        End Select
        
    End Sub

    ''' <summary>
    ''' The settings control is filled from globals before any page is shown, so page 2 starts from
    ''' the current values.
    ''' </summary>
    Private Sub frmProjectWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            CtlProjectSettings1.PopulateProjectSettingsControlFromGlobals()

            ' Choose the first page according to the persisted skip setting.
            If clsSettings.DontShowWizardFirstPage Then
                m_WizardStep = 2
            Else
                m_WizardStep = 1
            End If
            RefreshWizardScreen()

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        Try

            ' A False result (settings refused, or the user answered No) keeps the wizard on the
            ' current page with nothing committed.
            If Not CheckLeave() Then
                Exit Sub
            End If

            Select Case m_WizardStep

                Case 2

                    ' Page 2 edits reach globals here or in btnExit_Click; going Previous from
                    ' page 2 leaves them uncommitted in the control.
                    CtlProjectSettings1.PopulateGlobalsFromProjectSettingsControl()

                Case 4

                    CtlRenewables1.RefreshButtons()

                Case 5

                    ' Hide rather than Close keeps the form object alive; Exit Sub skips the
                    ' increment so the step never goes past 5.
                    Me.Hide()
                    Exit Sub

            End Select

            ' Reached only for steps 1 to 4.
            m_WizardStep = m_WizardStep + 1

            RefreshWizardScreen()

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub btnConfigureWallConstructions_Click( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                        Handles btnConfigureWallConstructions.Click

        Try

            ' The screen is redrawn only when the editor returns True, so button states update
            ' after a change.
            If EditConstructions(clsConstruction.eConstructionVariant.Wall, _
                            "Wall", Me) Then

                RefreshWizardScreen()

            End If

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub btnConfigureFloorCeilingConstructions_Click( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                        Handles btnConfigureFloorCeilingConstructions.Click

        Try

            If EditConstructions(clsConstruction.eConstructionVariant.FloorCeiling, _
                            "Floor/Ceiling", Me) Then

                RefreshWizardScreen()

            End If

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub btnConfigureDoorConstructions_Click( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                        Handles btnConfigureDoorConstructions.Click

        Try

            If EditConstructions(clsConstruction.eConstructionVariant.Door, _
                        "Door", Me) Then

                RefreshWizardScreen()

            End If

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub btnConfigureGlassTypes_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                    Handles btnConfigureGlassTypes.Click

        Try

            If EditGlassTypes(Me) Then

                RefreshWizardScreen()

            End If

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub btnConfigureHVACTypes_Click( _
                       ByVal sender As System.Object, _
                       ByVal e As System.EventArgs) _
                       Handles btnConfigureHVACTypes.Click

        Try

            If EditHVACTypes(Me) Then

                RefreshWizardScreen()

            End If

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub
    
    ''' <summary>
    ''' Returns True when the current page may be left. Page 2 defers to the settings control; pages
    ''' 3 and 4 show problems and let the user leave anyway by answering Yes; pages 1 and 5 always
    ''' pass.
    ''' </summary>
    Private Function CheckLeave() As Boolean

        Dim l_strError As String

        Select Case m_WizardStep

            Case 2

                If CtlProjectSettings1.AllowLeave() Then

                    Return True

                Else

                    Return False

                End If

            Case 3

                ' If this check fails, the user's answer is returned at once, so the DHW check
                ' below is skipped.
                If Not CheckConstructionAndGlassTypesValidity() Then

                    If YesNoDialog( _
                            "At least one of the settings on this screen is still invalid. " _
                            & "Are you sure you want to leave the screen?", Nothing) Then

                        Return True

                    Else

                        Return False

                    End If

                End If

                ' An empty string means no DHW problems; any text is put directly in front of the
                ' question with no separator added.
                l_strError = CheckDHWValidity()

                If l_strError <> "" Then

                    If YesNoDialog( _
                            l_strError & _
                            "Are you sure you want to leave the screen?", Nothing) Then

                        Return True

                    Else

                        Return False

                    End If

                End If

            Case 4

                ' Both results are joined, so a non-empty string from either check leads to a
                ' single dialog.
                l_strError = CheckSESValidity() & CheckRenewablesWarnings()

                If l_strError <> "" Then

                    If YesNoDialog( _
                            l_strError & _
                            "Are you sure you want to leave the screen?", Nothing) Then

                        Return True

                    Else

                        Return False

                    End If

                End If

        End Select

        ' Reached for pages 1 and 5, and for pages 3 and 4 when no problem was found.
        Return True

    End Function

    ''' <summary>
    ''' Exit applies the same CheckLeave gate as Next, then offers to save page 2 before hiding the
    ''' form.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        Try

            If Not CheckLeave() Then
                Exit Sub
            End If

            ' Only page 2 is checked here, because it is the only page whose edits stay in the
            ' control until they are copied to globals.
            If m_WizardStep = 2 Then

                If YesNoDialog("Do you wish to save any changes made to the Project Settings screen?", Nothing) Then

                    CtlProjectSettings1.PopulateGlobalsFromProjectSettingsControl()

                End If

            End If

            Me.Hide()

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            ' The form is hidden in the error path too, so the wizard still closes when saving
            ' fails.
            Me.Hide()

        End Try

    End Sub 'btnExit_Click

    ''' <summary>
    ''' No CheckLeave and no commit here; the step stays at 1 or above only because Previous is
    ''' disabled on the first reachable page.
    ''' </summary>
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click

        Try

            m_WizardStep = m_WizardStep - 1

            RefreshWizardScreen()

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub btnConfigureCHP_Click( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                        Handles btnConfigureCHP.Click

        Try

            ' Same pattern as the construction editors: the page is redrawn only on a reported
            ' change.
            If EditCHP(Me) Then

                RefreshWizardScreen()

            End If

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub  'btnConfigureCHP_Click

    Private Sub btnConfigureRoofSettings_Click( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                        Handles btnConfigureRoofSettings.Click

        Try

            If EditConstructions(clsConstruction.eConstructionVariant.Roof, _
                                "Roof", Me) Then

                RefreshWizardScreen()

            End If

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub btnConfigureDHWTypes_Click( _
                        ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                        Handles btnConfigureDHWTypes.Click

        Try

            ' A True result means DHW types changed, so the page 3 button states are recomputed.
            If EditDHWTypes(Me) Then

                RefreshWizardScreen()

            End If

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub  'btnConfigureDHWTypes_Click

    Private Sub chkWizardFirstScreenDontShowAgain_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWizardFirstScreenDontShowAgain.CheckedChanged

        Try

            ' The setting is written on every toggle; it decides the starting page on the next
            ' Load and whether Previous is enabled on page 2.
            clsSettings.DontShowWizardFirstPage = chkWizardFirstScreenDontShowAgain.Checked

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

End Class
