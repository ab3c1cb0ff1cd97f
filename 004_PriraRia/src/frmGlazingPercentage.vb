''' <summary>
''' A dialog for choosing how the glazing on one surface is overridden: not at all, by a percentage
''' of the surface, or by an absolute glazing area. It also lets the user edit the override window's
''' settings, its glass type, and one aspect-ratio/glazing control for the whole surface plus one
''' per surface part. Initialise must run before the form is shown, because it stores the model
''' objects, backs up the override window's opening settings and builds the part controls. OK
''' validates, writes the glass type and every control's values into the model, and sets Tag to
''' "OK". Cancel restores the backed-up opening settings and sets Tag to "Cancel". Both only hide
''' the form, so the caller reads Tag afterwards.
''' </summary>
Public Class frmGlazingPercentage

  Private m_Surface As clsSurface
  Private m_Face As clsFace
  Private m_Zone As clsZone
  Private m_Transforms As clsTransforms
  Private m_SurfacePoints() As System.Drawing.PointF
  Private m_SurfaceAreaInMetres As Single
  Private m_OverrideWindow As clsOpening
  ''' <summary>
  ''' Working copy of the glass type. It is written to m_Surface.GlassType only by OK, so cancelling
  ''' leaves the surface's glass type unchanged.
  ''' </summary>
  Private m_OverrideWindowGlassType As String = ""
  ''' <summary>
  ''' Cancel assigns this back as a whole to m_OverrideWindow.OpeningSettings. OK leaves the edited
  ''' settings in place.
  ''' </summary>
  Private m_OverrideWindowSettingsBackup As clsOpeningSettings = Nothing ' Backup of settings in case user cancels.

  ''' <summary>
  ''' Element 0 is the designer-placed whole-surface control. The elements after it are the per-part
  ''' controls, in m_Surface.Parts order. Every loop casts the elements to
  ''' ctlWindowAspectRatioGlazingPercentage.
  ''' </summary>
  Private m_ctlWindowAspectRatioGlazingPercentageList As New ArrayList

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    HelpProvider1.HelpNamespace = GetHelpNamespace()

  End Sub

  ''' <summary>
  ''' OverrideWindow must not be Nothing, because its OpeningSettings are cloned straight away.
  ''' Layout is suspended while part controls are created and is resumed at the end.
  ''' </summary>
  Public Sub Initialise(ByVal cSurface As clsSurface, _
                        ByVal cFace As clsFace, _
                        ByVal OverrideWindow As clsOpening, _
                        ByVal SurfaceAreaInMetres As Single, _
                        ByVal cZone As clsZone, _
                        ByVal cTransforms As clsTransforms, _
                        ByVal pSurfacePoints() As System.Drawing.PointF)

    Dim PartIndex As Integer
    Dim SpacingVertical As Integer = 4
    Dim SurfacePart As clsSurfacePart
    Dim Top As Integer

    Dim ctlWindowAspectRatioGlazingPercentage_Temp As ctlWindowAspectRatioGlazingPercentage


    Me.SuspendLayout()

    m_OverrideWindow = OverrideWindow

    m_Surface = cSurface
    m_Face = cFace
    m_Zone = cZone
    m_Transforms = cTransforms
    m_SurfacePoints = pSurfacePoints
    m_SurfaceAreaInMetres = SurfaceAreaInMetres

    m_OverrideWindowGlassType = m_Surface.GlassType
    m_OverrideWindowSettingsBackup = m_OverrideWindow.OpeningSettings.Clone() ' Backup the settings so the user can cancel their changes.

    ' Override control values.
    If cSurface.GlazingOverride = eGlazingOverride.DoNotOverride Then
      ' Changing Checked here raises CheckedChanged, which runs SetOverrideSettings. At that point
      ' the control list is still empty, so the part controls get their Enabled state from the
      ' explicit call further down.
      optDoNotOverride.Checked = True
    ElseIf cSurface.GlazingOverride = eGlazingOverride.Percentage Then
      optGlazingPercentage.Checked = True
    Else
      optGlazingSurfaceArea.Checked = True
    End If

    ' Initialise the first glazing aspect ratio part control for the whole surface.
    Me.ctlWindowAspectRatioGlazingPercentage.Init(m_Surface, Nothing)

    ' Add first glazing aspect ratio part control to the list.
    m_ctlWindowAspectRatioGlazingPercentageList.Add(Me.ctlWindowAspectRatioGlazingPercentage)

    ' Create other glazing aspect ratio parts.
    Top = 0
    ' The panel is cleared and hidden, and is shown again only if the surface has at least one
    ' part.
    pnlGlazingAspectRatioParts.Visible = False
    pnlGlazingAspectRatioParts.Controls.Clear()
    If m_Surface.Parts.Count > 0 Then
      For PartIndex = 0 To m_Surface.Parts.Count - 1
        SurfacePart = DirectCast(m_Surface.Parts(PartIndex), clsSurfacePart)
        ctlWindowAspectRatioGlazingPercentage_Temp = New ctlWindowAspectRatioGlazingPercentage
        ctlWindowAspectRatioGlazingPercentage_Temp.Top = Top
        ctlWindowAspectRatioGlazingPercentage_Temp.Left = 0
        ctlWindowAspectRatioGlazingPercentage_Temp.Visible = True
        ctlWindowAspectRatioGlazingPercentage_Temp.Init(m_Surface, SurfacePart)

        pnlGlazingAspectRatioParts.Controls.Add(ctlWindowAspectRatioGlazingPercentage_Temp)

        m_ctlWindowAspectRatioGlazingPercentageList.Add(ctlWindowAspectRatioGlazingPercentage_Temp)

        ' Controls are stacked with a 4-pixel gap between neighbours and none after the last one.
        ' For example, with three 60-pixel controls the tops are 0, 64 and 128.
        Top += ctlWindowAspectRatioGlazingPercentage_Temp.Height
        If PartIndex < m_Surface.Parts.Count - 1 Then
          Top += SpacingVertical
        End If
      Next
      pnlGlazingAspectRatioParts.Visible = True
    End If

    ' Called after every control is in the list, so the whole-surface and part controls all get
    ' the Enabled state that matches the checked option.
    SetOverrideSettings()

    ' Assigning a NumericUpDown Value outside its Minimum..Maximum range throws
    ' ArgumentOutOfRangeException.
    nudGlazingPercentage.Value = cSurface.GlazingPercentage
    nudGlazingSurfaceArea.Value = cSurface.GlazingSurfaceArea

    ' A ratio already changed from exactly 1 is kept. The 1.3 default is set before the user can
    ' open the window-settings dialog.
    If cSurface.GlazingOverride = eGlazingOverride.DoNotOverride _
        AndAlso cFace.FaceType = eFaceType.RooforCeiling _
        AndAlso m_OverrideWindow.SurfaceAreaRatio = 1 Then
      ' Ratio not set, set the initial ratio for a roof. 
      m_OverrideWindow.SurfaceAreaRatio = 1.3F
    End If

    Me.ResumeLayout()

  End Sub

  ''' <summary>
  ''' Calls TransferFromControl on every control in the list, including the whole-surface control at
  ''' index 0.
  ''' </summary>
  Public Sub TransferFromControls()

    Dim ctlWindowAspectRatioGlazingPercentage_Temp As ctlWindowAspectRatioGlazingPercentage = Nothing
    Dim CtlGlazingIndex As Integer

    ' Note that some of the parts may not be asked to transfer, they are tranfered as soon as they are changed by the user.

    For CtlGlazingIndex = 0 To m_ctlWindowAspectRatioGlazingPercentageList.Count - 1
      ctlWindowAspectRatioGlazingPercentage_Temp = DirectCast(m_ctlWindowAspectRatioGlazingPercentageList(CtlGlazingIndex), ctlWindowAspectRatioGlazingPercentage)
      ctlWindowAspectRatioGlazingPercentage_Temp.TransferFromControl()
    Next

  End Sub

  ''' <summary>
  ''' Reverts only the glazing controls. The override window's opening settings are restored by
  ''' btnCancel_Click, not here.
  ''' </summary>
  Public Sub RevertToBackup()

    Dim ctlWindowAspectRatioGlazingPercentage_Temp As ctlWindowAspectRatioGlazingPercentage = Nothing
    Dim CtlGlazingIndex As Integer

    For CtlGlazingIndex = 0 To m_ctlWindowAspectRatioGlazingPercentageList.Count - 1
      ctlWindowAspectRatioGlazingPercentage_Temp = DirectCast(m_ctlWindowAspectRatioGlazingPercentageList(CtlGlazingIndex), ctlWindowAspectRatioGlazingPercentage)
      ctlWindowAspectRatioGlazingPercentage_Temp.RevertToBackup()
    Next

  End Sub

  Private Sub SetWindowAspectRatioEnabled(ByVal pEnabled As Boolean)

    Dim ctlWindowAspectRatioGlazingPercentage_Temp As ctlWindowAspectRatioGlazingPercentage = Nothing
    Dim CtlGlazingIndex As Integer

    For CtlGlazingIndex = 0 To m_ctlWindowAspectRatioGlazingPercentageList.Count - 1
      ctlWindowAspectRatioGlazingPercentage_Temp = DirectCast(m_ctlWindowAspectRatioGlazingPercentageList(CtlGlazingIndex), ctlWindowAspectRatioGlazingPercentage)
      ctlWindowAspectRatioGlazingPercentage_Temp.Enabled = pEnabled
    Next

  End Sub

  ''' <summary>
  ''' Do Not Override disables all editors. Percentage enables only the percentage box, and Surface
  ''' Area enables only the area box. Both override modes enable the window-settings button, the
  ''' glass-type button and all glazing controls.
  ''' </summary>
  Private Sub SetOverrideSettings()

    If optDoNotOverride.Checked Then
      nudGlazingPercentage.Enabled = False
      nudGlazingSurfaceArea.Enabled = False
      btnEditWindowSettings.Enabled = False

      btnEditGlassType.Enabled = False

      SetWindowAspectRatioEnabled(False)

    ElseIf optGlazingPercentage.Checked Then
      nudGlazingPercentage.Enabled = True
      nudGlazingSurfaceArea.Enabled = False
      btnEditWindowSettings.Enabled = True

      btnEditGlassType.Enabled = True

      SetWindowAspectRatioEnabled(True)

    Else ' Surface area option
      nudGlazingPercentage.Enabled = False
      nudGlazingSurfaceArea.Enabled = True
      btnEditWindowSettings.Enabled = True

      btnEditGlassType.Enabled = True

      SetWindowAspectRatioEnabled(True)

    End If

  End Sub

  ''' <summary>
  ''' Scans the openings and stops at the first one of type Window. It returns False when the
  ''' surface has no openings.
  ''' </summary>
  Public Function WindowsOnSurface() As Boolean
    ' Return true if one or more windows are defined on the surface.

    Dim OpeningIndex As Integer
    Dim Opening As clsOpening
    Dim FoundWindow As Boolean

    If m_Surface.Openings.Count > 0 Then
      For OpeningIndex = 0 To m_Surface.Openings.Count - 1
        Opening = DirectCast(m_Surface.Openings(OpeningIndex), clsOpening)
        If Opening.OpeningType = clsOpening.eOpeningType.Window Then
          FoundWindow = True
          Exit For
        End If
      Next
    End If

    WindowsOnSurface = FoundWindow

  End Function

  ''' <summary>
  ''' Each failed check calls Exit Sub before anything is written to the model, so the dialog stays
  ''' open and Tag is unchanged.
  ''' </summary>
  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

    Dim ErrorMessageToUse As String = ""
    Dim ctlWindowAspectRatioGlazingPercentage_Temp As ctlWindowAspectRatioGlazingPercentage = Nothing
    Dim NumberOfWindows As Integer
    Dim OneOpening As clsOpening
    Dim Opening As clsOpening
    Dim CtlGlazingIndex As Integer

    Try
      ' Assume all controls have validated.

      NumberOfWindows = m_Surface.GetNumberOfWindows()

      If optDoNotOverride.Checked = False Then
        ' Don't relect the window setting if the glazing surface area override is greater then the surface area.
        If optGlazingSurfaceArea.Checked Then
          ' The comparison is strict. On a 12 m² surface, 12.5 is rejected and 12 is accepted.
          If Convert.ToSingle(nudGlazingSurfaceArea.Value) > m_SurfaceAreaInMetres Then
            ReportError("You are attempting to define a glazing area that is greater than the surface area (" & CStr(m_SurfaceAreaInMetres) & "m²). This is not permitted. Please rectify this and try again.")
            Exit Sub
          End If
        End If

        If NumberOfWindows > 0 Then
          ' Only the first opening's OverrideWindow flag is checked. If it is already an override
          ' window, no confirmation is asked.
          OneOpening = DirectCast(m_Surface.Openings(0), clsOpening)
          ' If the override is not an override window, tell the user that any other windows may be deleted.
          If OneOpening.OverrideWindow = False Then
            If YesNoDialog("There are currently " & NumberOfWindows & " windows defined on this surface. They will be automatically replaced with this overriding window if you continue. Do you wish to proceed?") = False Then
              Exit Sub
            End If
          End If
        End If

        ' Validate the glazing percentage information.
        For CtlGlazingIndex = 0 To m_ctlWindowAspectRatioGlazingPercentageList.Count - 1
          ctlWindowAspectRatioGlazingPercentage_Temp = DirectCast(m_ctlWindowAspectRatioGlazingPercentageList(CtlGlazingIndex), ctlWindowAspectRatioGlazingPercentage)
          If Not ctlWindowAspectRatioGlazingPercentage_Temp.ValidateControl(ErrorMessageToUse) Then
            ReportError(ErrorMessageToUse)
            Exit Sub
          End If
        Next CtlGlazingIndex
      Else
        ' Check whether user can still proceed
        ' Get override window
        Opening = m_Surface.GetOverrideWindow()
        ' In Do Not Override mode, the user is asked only when an override window exists and
        ' reports that it cannot be displayed.
        If Not Opening Is Nothing Then
          ' Check the overridewindow can still be displayed.
          If Opening.CanBeDisplayed = False Then
            ErrorMessageToUse = "You have changed the glazing override option back to ""Do Not Override Glazing""." & vbCrLf & _
                      "The override window has to be deleted because it can not be displayed correctly on the special shape of the surface." & vbCrLf & _
                      "Do you wish to proceed?"
            If YesNoDialog(ErrorMessageToUse) = False Then
              Exit Sub
            End If
          End If
        End If

      End If

      ' Transfer glass type and dropdown data into model 
      m_Surface.GlassType = m_OverrideWindowGlassType

      ctlWindowAspectRatioGlazingPercentage.TransferFromControl()
      ' Transfer glazing percentage information into the model.
      For CtlGlazingIndex = 0 To m_ctlWindowAspectRatioGlazingPercentageList.Count - 1
        ' Values reach the model only after every check above has passed.
        ctlWindowAspectRatioGlazingPercentage_Temp = DirectCast(m_ctlWindowAspectRatioGlazingPercentageList(CtlGlazingIndex), ctlWindowAspectRatioGlazingPercentage)
        ctlWindowAspectRatioGlazingPercentage_Temp.TransferFromControl()
      Next CtlGlazingIndex

      ' OK.
      Me.Tag = "OK"
      ' Hidden rather than closed, so the caller can still read Tag and the form's state.
      Me.Hide()

    Catch ex As Exception
      ' On an exception the error is reported and the form stays open with Tag unchanged.
      ReportError(ex)
    End Try

  End Sub

  ''' <summary>
  ''' The glass-type working copy is simply dropped, because it was never written to the surface.
  ''' The glazing controls are not reverted here.
  ''' </summary>
  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    Try
      ' Revert back to the original window settings.
      m_OverrideWindow.OpeningSettings = m_OverrideWindowSettingsBackup

      ' Cancel.
      Me.Tag = "Cancel"
      Me.Hide()

    Catch ex As Exception
      ReportError(ex)
    End Try

  End Sub

  Private Sub btnEditGlassType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditGlassType.Click
    ' Edit the glass type.

    Try
      EditInformation(GlassTypes.GlassTypes, "Glass Type", True)

    Catch ex As Exception
      ReportError(ex)
    End Try

  End Sub


  ''' <summary>
  ''' Opens the editor with the current working glass type. On OK it stores the chosen EditType in
  ''' the working copy only. Tag is compared in upper case, so "ok" also counts.
  ''' </summary>
  Private Sub EditInformation(ByVal ConstructionsOrGlassTypes As ArrayList, _
                              ByVal sText As String, _
                              ByVal bWindow As Boolean)

    Using Editor As New frmEditTypeSingle
      Editor.Initialise(GlassTypes.GlassTypesDefault, m_OverrideWindowGlassType, ConstructionsOrGlassTypes, bWindow)
      Editor.Text = "Edit " & sText & " information"
      ShowDialogWithDoEventsAfterwards(Editor, Me)
      If UCase(Editor.Tag) = "OK" Then
        ' Edit glazingt type.
        m_OverrideWindowGlassType = Editor.EditType
      End If
    End Using

  End Sub

  Private Sub btnEditWindowSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditWindowSettings.Click

    Try
      EditWindowSettings(m_OverrideWindow)

    Catch ex As Exception
      ReportError(ex)
    End Try

  End Sub

  ''' <summary>
  ''' Before the window dialog opens, the opening's polygon is rebuilt from the surface points,
  ''' scaled to the current fraction. In Do Not Override mode the button is disabled, so the polygon
  ''' is left as it was.
  ''' </summary>
  Private Sub EditWindowSettings(cOpening As clsOpening)

    Dim GlazingPercentage As Single = 0.0F

    Using frm As New frmWindow

      If optGlazingPercentage.Checked Then
        ' The percentage box holds whole percent. For example, 25 becomes a fraction of 0.25.
        GlazingPercentage = nudGlazingPercentage.Value / 100
        cOpening.SetPolygonFromPoints(m_Transforms, m_SurfacePoints, GlazingPercentage, clsOpening.eOpeningType.Window)
      ElseIf optGlazingSurfaceArea.Checked Then
        ' The area is turned into a fraction of the face's area. For example, 6 m² on a 24 m² face
        ' gives 0.25.
        GlazingPercentage = nudGlazingSurfaceArea.Value / m_Face.GetAreaInMetres(m_Zone.Polyhedron)
        cOpening.SetPolygonFromPoints(m_Transforms, m_SurfacePoints, GlazingPercentage, clsOpening.eOpeningType.Window)
      End If

      frm.Initialise(cOpening, m_Surface, m_Face)

      ShowDialogWithDoEventsAfterwards(frm, Me)

    End Using

  End Sub

  ''' <summary>
  ''' Switching options raises CheckedChanged on both the old and the new radio button.
  ''' SetOverrideSettings depends only on which option is checked at that moment.
  ''' </summary>
  Private Sub optDoNotOverride_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDoNotOverride.CheckedChanged

    Try
      SetOverrideSettings()

    Catch ex As Exception
      ReportError(ex)
    End Try

  End Sub

  Private Sub optGlazingPercentage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGlazingPercentage.CheckedChanged

    Try
      SetOverrideSettings()

    Catch ex As Exception
      ReportError(ex)
    End Try

  End Sub

  Private Sub optGlazingSurfaceArea_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGlazingSurfaceArea.CheckedChanged

    Try
      SetOverrideSettings()

    Catch ex As Exception
      ReportError(ex)
    End Try

  End Sub

End Class
