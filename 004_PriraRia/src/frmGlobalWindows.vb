''' <summary>
''' A dialog that applies bulk glazing changes, filtered by the Walls and Roofs checkboxes and by
''' compass-direction and Flat checkboxes. Each apply button passes the current checkbox states,
''' plus any value entered, to a shared routine (ChangeGlobalGlazing, SetGlobalGlazingAbsolute or
''' SetGlazingAndWindowSettings). When that routine returns without error, the button marks the form
''' dirty. Other buttons open sub-dialogs that edit the glass types and window settings held in the
''' shared Global... variables. Closing only hides the form and sets Tag to "OK", so the caller can
''' still read IsDirty afterwards, and errors in every handler go to ReportError instead of
''' propagating.
''' </summary>
Public Class frmGlobalWindows

    ''' <summary>
    ''' Set to True only after an apply routine finishes without throwing, and never reset here, so
    ''' once any change succeeds it stays True for the life of this instance.
    ''' </summary>
    Private m_bDirty As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    ''' <summary>
    ''' The caller reads this after the dialog is hidden to decide whether the model changed;
    ''' opening the glass type or window settings editors alone does not set it.
    ''' </summary>
    Public Function IsDirty() As Boolean
        Return m_bDirty
    End Function

    ''' <summary>
    ''' Wired to btnClose.Click despite its name. Hiding instead of closing keeps the instance and
    ''' m_bDirty alive for the caller, and Tag "OK" is the value callers of these forms test.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Tag = "OK"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub btnChangeIncrease_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangeIncrease.Click
        Try
            ' The final True selects an increase; the decrease button sends the same percentage
            ' with False.
            ChangeGlobalGlazing(nudGlazingPercentageChange.Value, _
                                chkIncludeWalls.Checked, chkIncludeRoofs.Checked, _
                                chkIncludeNorth.Checked, chkIncludeSouth.Checked, chkIncludeEast.Checked, chkIncludeWest.Checked, _
                                chkIncludeNorthWest.Checked, chkIncludeNorthEast.Checked, chkIncludeSouthWest.Checked, chkIncludeSouthEast.Checked, _
                                chkIncludeFlat.Checked, True)
            ' Skipped if the call throws, so a failed change leaves the dirty flag as it was.
            m_bDirty = True
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub btnSetAbsolute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetAbsolute.Click
        Try
            SetGlobalGlazingAbsolute(nudGlazingAbsolute.Value, _
                                     chkIncludeWalls.Checked, chkIncludeRoofs.Checked, _
                                     chkIncludeNorth.Checked, chkIncludeSouth.Checked, chkIncludeEast.Checked, chkIncludeWest.Checked, _
                                     chkIncludeNorthWest.Checked, chkIncludeNorthEast.Checked, chkIncludeSouthWest.Checked, chkIncludeSouthEast.Checked, _
                                     chkIncludeFlat.Checked)
            m_bDirty = True
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub btnChangeDecrease_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangeDecrease.Click
        Try
            ' The control's Decimal value is converted to Single only for the range check; the
            ' call below still passes the original control value.
            Dim sngGlazingChange As Single = nudGlazingPercentageChange.Value
            ' Anything above 99 is refused with a message and nothing changes. For example, 99.5
            ' or 100 is refused, while 99 goes through.
            If sngGlazingChange > 99 Then
                ReportInformation("Cannot decrease the window area by more than 99%")
            Else
                ChangeGlobalGlazing(nudGlazingPercentageChange.Value, _
                                    chkIncludeWalls.Checked, chkIncludeRoofs.Checked, _
                                    chkIncludeNorth.Checked, chkIncludeSouth.Checked, chkIncludeEast.Checked, chkIncludeWest.Checked, _
                                    chkIncludeNorthWest.Checked, chkIncludeNorthEast.Checked, chkIncludeSouthWest.Checked, chkIncludeSouthEast.Checked, _
                                    chkIncludeFlat.Checked, False)
                m_bDirty = True
            End If
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub btnEditGlassTypeAbsolutePercentageChange_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles btnEditGlassTypeAbsolutePercentageChange.Click
        Try
            EditInformationAbsolutePercentageChange(GlassTypes.GlassTypes, "Glass Type for Absolute Percentage Change")
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The sub-form receives the default glass type list, the current global choice and the list to
    ''' pick from. The global is replaced only when the sub-form returns Tag "OK", so cancelling
    ''' leaves it untouched, and Using disposes the sub-form either way.
    ''' </summary>
    Private Sub EditInformationAbsolutePercentageChange(ByVal ConstructionsOrGlassTypes As ArrayList, ByVal sText As String)
        Using frm As New frmEditTypeSingle
            frm.Initialise(GlassTypes.GlassTypesDefault, _
                           GlobalGlassTypeAbsolutePercentageChange, _
                           ConstructionsOrGlassTypes, _
                           True)
            frm.Text = "Edit " & sText & " information"
            ShowDialogWithDoEventsAfterwards(frm, Me)
            ' UCase makes the Tag test case-insensitive, so "ok" and "OK" both count as accepted.
            If UCase(frm.Tag) = "OK" Then
                GlobalGlassTypeAbsolutePercentageChange = frm.EditType
            End If
        End Using
    End Sub

    Private Sub btnEditDefaultWindowSettings_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles btnEditWindowSettingsAbsolutPercentageChange.Click
        Try
            EditWindowSettings(GlobalWindowAbsolutePercentageChange)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the glass type editors, nothing is read back from frmWindow and its Tag is not
    ''' checked, so the object passed in is left as that form leaves it.
    ''' </summary>
    Private Sub EditWindowSettings(ByVal cOpening As clsOpening)
        Using frm As New frmWindow
            frm.Initialise(cOpening, Nothing, Nothing)
            ShowDialogWithDoEventsAfterwards(frm, Me)
        End Using
    End Sub

    ''' <summary>
    ''' Clears only the eight direction boxes and Flat; Walls and Roofs keep their state. Nothing is
    ''' applied, so the dirty flag is not touched.
    ''' </summary>
    Private Sub btnTurnOffAllDirections_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTurnOffAllDirections.Click
        Try
            chkIncludeNorth.Checked = False
            chkIncludeNorthWest.Checked = False
            chkIncludeWest.Checked = False
            chkIncludeSouthWest.Checked = False
            chkIncludeSouth.Checked = False
            chkIncludeSouthEast.Checked = False
            chkIncludeEast.Checked = False
            chkIncludeNorthEast.Checked = False
            chkIncludeFlat.Checked = False
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub btnEditGlassTypeSetGlazingAndWindowSettings_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles btnEditGlassTypeSetGlazingAndWindowSettings.Click
        Try
            EditInformationSetGlazingAndWindowSettings(GlassTypes.GlassTypes, "Glass Type for Setting Glazing and Window Settings")
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as EditInformationAbsolutePercentageChange but stores the accepted choice in
    ''' GlobalGlassTypeSetGlazingAndWindowSettings.
    ''' </summary>
    Private Sub EditInformationSetGlazingAndWindowSettings(ByVal ConstructionsOrGlassTypes As ArrayList, ByVal sText As String)
        Using frm As New frmEditTypeSingle
            frm.Initialise(GlassTypes.GlassTypesDefault, _
                           GlobalGlassTypeSetGlazingAndWindowSettings, _
                           ConstructionsOrGlassTypes, _
                           True)
            frm.Text = "Edit " & sText & " information"
            ShowDialogWithDoEventsAfterwards(frm, Me)
            If UCase(frm.Tag) = "OK" Then
                GlobalGlassTypeSetGlazingAndWindowSettings = frm.EditType
            End If
        End Using
    End Sub

    Private Sub btnEditWindowSettingsSetGlazingAndWindowSettings_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles btnEditWindowSettingsSetGlazingAndWindowSettings.Click
        Try
            EditWindowSettings(GlobalWindowSetGlazingAndWindowSettings)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub btnApplyGlazingAndWindowSettings_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles btnApplyGlazingAndWindowSettings.Click
        Try
            ' Takes only the filter checkboxes; no numeric value from this form is passed.
            SetGlazingAndWindowSettings(chkIncludeWalls.Checked, chkIncludeRoofs.Checked, _
                                     chkIncludeNorth.Checked, chkIncludeSouth.Checked, chkIncludeEast.Checked, chkIncludeWest.Checked, _
                                     chkIncludeNorthWest.Checked, chkIncludeNorthEast.Checked, chkIncludeSouthWest.Checked, chkIncludeSouthEast.Checked, _
                                     chkIncludeFlat.Checked)
            m_bDirty = True
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

End Class
