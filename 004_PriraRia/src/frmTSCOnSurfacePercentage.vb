' Lets the user choose whether a surface's solar collector is overridden, either by a percentage
' or by a fixed area, and which collector type the override uses. Initialise must be called before
' the form is shown: it stores the surface context, takes a working copy of the surface's
' collector type and clones the override collector's settings as a backup. The option buttons
' drive which inputs are enabled through SetOverrideSettings. OK validates, writes the working
' type back to the surface and sets Tag to "OK". Cancel restores the backed-up settings and sets
' Tag to "Cancel"; both only hide the form.
Imports System.Windows.Forms
Public Class frmTSCOnSurfacePercentage
    Private m_Surface As clsSurface

    Private m_Face As clsFace
    Private m_Zone As clsZone
    Private m_Transforms As clsTransforms
    Private m_SurfacePoints() As PointF
    Private m_SurfaceAreaInMetres As Single

    Private m_OverrideTSCOnSurface As clsTSCOnSurface
    ''' <summary>
    ''' Working copy of the collector type, edited through EditInformation and written to the
    ''' surface only when OK succeeds.
    ''' </summary>
    Private m_OverrideTSCType As String = ""
    ''' <summary>
    ''' Clone taken in Initialise so that Cancel can undo any changes made to the override
    ''' collector's settings while the form was open.
    ''' </summary>
    Private m_OverrideTSCOnSurfaceSettingsBackup As clsTSCOnSurfaceSettings = Nothing


    Public Sub Initialise(ByVal cSurface As clsSurface, ByVal cFace As clsFace, ByVal OverrideTSCOnSurface As clsTSCOnSurface, _
                          ByVal SurfaceAreaInMetres As Single, ByVal cZone As clsZone, ByVal cTransforms As clsTransforms, ByVal pSurfacePoints() As PointF)
        Me.SuspendLayout()

        m_OverrideTSCOnSurface = OverrideTSCOnSurface
        m_Surface = cSurface
        m_Face = cFace
        m_Zone = cZone
        m_Transforms = cTransforms
        m_SurfacePoints = pSurfacePoints
        m_SurfaceAreaInMetres = SurfaceAreaInMetres

        m_OverrideTSCType = m_Surface.TSCType

        ' The clone is taken before any control is touched, so the backup holds the settings
        ' exactly as they were on entry.
        m_OverrideTSCOnSurfaceSettingsBackup = m_OverrideTSCOnSurface.TSCOnSurfaceSettings.Clone

        If cSurface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride Then
            optDoNotOverride.Checked = True
        ElseIf cSurface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.Percentage Then
            optTSCOnSurfacePercentage.Checked = True
        Else
            optTSCOnSurfaceSurfaceArea.Checked = True
        End If

        ' Called explicitly because setting Checked raises no CheckedChanged event when the option
        ' is already checked.
        SetOverrideSettings()

        ' NumericUpDown throws if the stored value lies outside the control's Minimum and Maximum.
        nudTSCOnSurfacePercentage.Value = cSurface.TSCOnSurfacePercentage
        nudTSCOnSurfaceSurfaceArea.Value = cSurface.TSCOnSurfaceSurfaceArea

        Me.ResumeLayout()
    End Sub

    Private Sub SetOverrideSettings()
        If optDoNotOverride.Checked Then
            nudTSCOnSurfacePercentage.Enabled = False
            nudTSCOnSurfaceSurfaceArea.Enabled = False
            btnEditTSCType.Enabled = False
        ElseIf optTSCOnSurfacePercentage.Checked Then
            nudTSCOnSurfacePercentage.Enabled = True
            nudTSCOnSurfaceSurfaceArea.Enabled = False
            btnEditTSCType.Enabled = True
        Else
            nudTSCOnSurfacePercentage.Enabled = False
            nudTSCOnSurfaceSurfaceArea.Enabled = True
            btnEditTSCType.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' True whenever the surface has any collector, whether or not it is an override.
    ''' </summary>
    Public Function TSCOnSurfaceOnSurface() As Boolean
        Dim OnSurface As Boolean = False

        If (m_Surface.TSCOnSurface IsNot Nothing) Then
            OnSurface = True
        End If

        Return OnSurface
    End Function


    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If Not (optDoNotOverride.Checked) Then
                ' For example, with a 20 m² surface and 25 entered, the error is shown and the
                ' form stays open; 20 itself is accepted.
                If (optTSCOnSurfaceSurfaceArea.Checked) AndAlso CType(nudTSCOnSurfaceSurfaceArea.Value, Single) > m_SurfaceAreaInMetres Then
                    ReportError("You are attempting to define a solar collector that is greater than the surface area (" & m_SurfaceAreaInMetres & "m²). This is not permitted. Please rectify this and try again.")
                    Exit Sub
                End If


                If (m_Surface.TSCOnSurface IsNot Nothing) Then
                    ' A confirmation is needed only when the existing collector is not already an
                    ' override.
                    If Not (m_Surface.TSCOnSurface.OverrideTSC) Then
                        If Not (YesNoDialog("There is currently a solar collector defined on this surface. It will be automatically replaced with this overriding solar collector if you continue. Do you wish to proceed?")) Then
                            Exit Sub
                        End If
                    End If
                End If
            Else
                'user is trying to reset overrides, they can not be deleted on special shapes - this situation should only occur with the percentage override though
                Dim OverrideTSCOnSurface As clsTSCOnSurface = m_Surface.GetOverrideTSCOnSurface
                If Not (OverrideTSCOnSurface Is Nothing) Then
                    ' The prompt appears only for an override collector that cannot be displayed
                    ' on the surface's shape; declining keeps the form open.
                    If OverrideTSCOnSurface.CanBeDisplayed = False Then
                        Dim sText As String
                        sText = "You have changed the solar collector override option back to ""Do Not Override Solar Collector""." & vbNewLine
                        sText &= "The override solar collector has to be deleted because it can not be displayed correctly on the special shape of the surface." & vbNewLine

                        sText &= "Do you wish to proceed?"

                        If Not (YesNoDialog(sText)) Then
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Only the type is written to the surface here; the chosen option and the numeric
            ' values stay on the controls.
            m_Surface.TSCType = m_OverrideTSCType

            Me.Tag = "OK"
            Me.Hide()
        Catch Ex As Exception
            ReportError(Ex)
        End Try
    End Sub


    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Assigns the clone back rather than copying fields; the working type is discarded
            ' because it is never written.
            m_OverrideTSCOnSurface.TSCOnSurfaceSettings = m_OverrideTSCOnSurfaceSettingsBackup

            Me.Tag = "Cancel"
            Me.Hide()
        Catch Ex As Exception
            ReportError(Ex)
        End Try
    End Sub

    Private Sub btnEditTSCType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditTSCType.Click
        Try
            EditInformation(TSCs.TSCs, "Solar Collector")
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub EditInformation(ByVal TSCTypes As ArrayList, ByVal sText As String)
        Using EditTypeForm As New frmEditTypeSingle
            ' Seeds the editor with the current working type, so repeated edits build on one
            ' another before OK or Cancel.
            EditTypeForm.Initialise(TSCs.TSCsDefaultInteger, m_OverrideTSCType, TSCTypes, False)

            EditTypeForm.Text = "Edit " & sText & " information"
            ShowDialogWithDoEventsAfterwards(EditTypeForm, Me)


            ' UCase makes the Tag check case-insensitive; any other result leaves the working type
            ' unchanged.
            If UCase(EditTypeForm.Tag) = "OK" Then
                m_OverrideTSCType = EditTypeForm.EditType
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Each option raises CheckedChanged both when checked and when unchecked; SetOverrideSettings
    ''' reads the current state each time, so repeated calls give the same result.
    ''' </summary>
    Private Sub optDoNotOverride_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDoNotOverride.CheckedChanged
        Try
            SetOverrideSettings()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub optTSCOnSurfacePercentage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTSCOnSurfacePercentage.CheckedChanged
        Try
            SetOverrideSettings()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub optGlazingSurfaceArea_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTSCOnSurfaceSurfaceArea.CheckedChanged
        Try
            SetOverrideSettings()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub


End Class
