''' <summary>
''' Lets the user edit a working copy of the global glass type list and its default, shown as names
''' in a combo box whose item order matches the list order, so a combo index is also a list index.
''' Initialise copies the list and default index from basGlobalSettings; Add, Edit, Delete and Make
''' Default change only the copy. OK writes the copy back and Cancel does not; both set Tag to "OK"
''' or "Cancel" and hide the form so the caller can read Tag afterwards.
''' </summary>
Public Class frmGlassTypes
#Region "Class variables"

  ''' <summary>
  ''' Holds the working list and the default, which is stored as a list index rather than a name.
  ''' </summary>
  Private m_GlassTypes As clsGlassTypes

#End Region

#Region "Public functions"

  Public Sub New()
    MyBase.New()

    ' Created before InitializeComponent, so any handler that runs during form setup already finds
    ' an object here.
    Me.m_GlassTypes = New clsGlassTypes

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    Me.HelpProvider1.HelpNamespace = basGlobal.GetHelpNamespace()
  End Sub

  Public Sub Initialise()
    ' ArrayList.Clone copies the list but not its items, so adding or removing entries here leaves
    ' the global list alone, while the clsGlassType objects themselves are shared.
    Me.m_GlassTypes.GlassTypes = CType(basGlobalSettings.GlassTypes.GlassTypes.Clone, ArrayList)
    Me.m_GlassTypes.GlassTypesDefault = basGlobalSettings.GlassTypes.GlassTypesDefault
    PopulateFormFromGlassTypes()

  End Sub

#End Region

#Region "Private functions"

  ''' <summary>
  ''' Rebuilds the combo from the list in order, selects the first entry and then refreshes the
  ''' buttons, so any earlier selection is lost.
  ''' </summary>
  Private Sub PopulateFormFromGlassTypes()

    Dim sGlassType As clsGlassType

    If Not (Me.m_GlassTypes.GlassTypes Is Nothing) Then
      Me.cboGlassTypeName.Items.Clear()
      For Each sGlassType In Me.m_GlassTypes.GlassTypes
        Me.cboGlassTypeName.Items.Add(sGlassType.Name)
      Next
    End If
    If Me.cboGlassTypeName.Items.Count > 0 Then
      Me.cboGlassTypeName.SelectedIndex = 0
    End If
    UpdateState()
  End Sub

  ''' <summary>
  ''' Edit and Delete both read the combo selection, so they are disabled when the combo is empty.
  ''' </summary>
  Private Sub UpdateState()
    If Me.cboGlassTypeName.Items.Count = 0 Then
      Me.btnEdit.Enabled = False
      Me.btnDelete.Enabled = False
    Else
      Me.btnEdit.Enabled = True
      Me.btnDelete.Enabled = True
    End If

    SetDefault()
  End Sub

  ''' <summary>
  ''' With exactly one entry, that entry is forced to be the default; with none, the stored default
  ''' stays as it was.
  ''' </summary>
  Private Sub PopulateGlassTypesFromForm()

    If Me.cboGlassTypeName.Items.Count = 1 Then
      Me.cboGlassTypeName.SelectedIndex = 0
      Me.m_GlassTypes.GlassTypesDefault = 0
    End If

    basGlobalSettings.GlassTypes.GlassTypes = CType(Me.m_GlassTypes.GlassTypes.Clone, ArrayList)
    basGlobalSettings.GlassTypes.GlassTypesDefault = Me.m_GlassTypes.GlassTypesDefault
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    'handles the OK button Click event
    Try
      PopulateGlassTypesFromForm()

      ' Hide rather than Close keeps the form and its Tag available to the caller.
      Me.Tag = "OK"
      Me.Hide()
    Catch ex As Exception
      basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub


  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    'handles the Cancel button Click event
    Try
      ' Nothing is copied back, so the global settings keep their earlier list and default.
      Me.Tag = "Cancel"
      Me.Hide()
    Catch ex As Exception
      basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click
    Try
      EditGlassTypeInformation()
    Catch ex As Exception
      basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  ''' <summary>
  ''' frmGlassType edits the selected object in place. On OK the combo is rebuilt to pick up a
  ''' changed name, and the old selection is restored because the rebuild resets it to index 0.
  ''' </summary>
  Private Sub EditGlassTypeInformation()
    Dim iIndex As Integer
    Dim pGlassType As clsGlassType
    Using frmSub As New frmGlassType
      iIndex = Me.cboGlassTypeName.SelectedIndex
      pGlassType = CType(Me.m_GlassTypes.GlassTypes.Item(cboGlassTypeName.SelectedIndex), clsGlassType)
      frmSub.Initialise(pGlassType, Me.m_GlassTypes.GlassTypes)
      frmSub.Text = "Edit Glazing information for " & pGlassType.Name
      basGlobal.ShowDialogWithDoEventsAfterwards(frmSub, Me)
      If frmSub.Tag = "OK" Then
        PopulateFormFromGlassTypes()
        If iIndex >= 0 Then cboGlassTypeName.SelectedIndex = iIndex
      End If
    End Using
  End Sub

  Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
    Try
      AddGlassType()
    Catch ex As Exception
      basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  ''' <summary>
  ''' The new object is added to the list only when the sub form returns OK, and its name is added
  ''' to the combo at the same time so the indices stay aligned. If it is the only entry, it becomes
  ''' the default; otherwise it is selected. For example, with three entries the new one becomes
  ''' index 3.
  ''' </summary>
  Private Sub AddGlassType()
    Dim pGlassType As clsGlassType

    Using frmSub As New frmGlassType
      pGlassType = New clsGlassType
      frmSub.Initialise(pGlassType, Me.m_GlassTypes.GlassTypes)
      frmSub.Text = "Edit Glazing information for new Glass Type"
      basGlobal.ShowDialogWithDoEventsAfterwards(frmSub, Me)
      If UCase(frmSub.Tag) = "OK" Then
        Me.m_GlassTypes.GlassTypes.Add(pGlassType)
        Me.cboGlassTypeName.Items.Add(pGlassType.Name)
        If Me.cboGlassTypeName.Items.Count = 1 Then
          Me.cboGlassTypeName.SelectedIndex = 0
          Me.m_GlassTypes.GlassTypesDefault = 0
        ElseIf Me.cboGlassTypeName.Items.Count > 0 Then
          Me.cboGlassTypeName.SelectedIndex = Me.cboGlassTypeName.Items.Count - 1
        End If
        UpdateState()
      End If
    End Using
  End Sub

  Private Sub cboGlassTypeName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGlassTypeName.SelectedIndexChanged
    'handles the cboGlassTypeName SelectedIndexChanged event
    Try
      SetDefault()
    Catch ex As Exception
      basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  ''' <summary>
  ''' The label shows "Default" when the selection equals the stored default index. For example,
  ''' with default 2 and selection 1 the label is blank and Make Default is enabled. With an empty
  ''' combo, both the label and the button are off.
  ''' </summary>
  Private Sub SetDefault()
    If Me.cboGlassTypeName.Items.Count > 0 Then
      If Me.cboGlassTypeName.SelectedIndex = Me.m_GlassTypes.GlassTypesDefault Then
        SetDefaultState(True, True)
      Else
        SetDefaultState(False, True)
      End If
    Else
      SetDefaultState(False, False)
    End If
  End Sub

  Private Sub btnMakeDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakeDefault.Click

    'handles the Make Default button Click event
    Try
      ' The default is saved as a position, so it refers to whichever entry sits at that index in
      ' the list.
      Me.m_GlassTypes.GlassTypesDefault = Me.cboGlassTypeName.SelectedIndex
      SetDefault()
    Catch ex As Exception
      basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  Private Sub SetDefaultState(ByVal bDefault As Boolean, ByVal pEnableMakeDefault As Boolean)
    If bDefault Then
      'show as Default
      Me.lblDefault.Text = "Default"
    Else
      'show nothing
      Me.lblDefault.Text = ""
    End If
    ' The button is enabled only when items exist and the current selection is not already the
    ' default.
    Me.btnMakeDefault.Enabled = Not bDefault And pEnableMakeDefault
  End Sub

  Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
    Try
      DeleteGlassTypeInformation()
    Catch ex As Exception
      basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub
  ''' <summary>
  ''' After confirmation, every reference to the type's name in all layers, zones and surfaces is
  ''' cleared to an empty string, along with the matching global settings. The type is then removed
  ''' and the combo is rebuilt.
  ''' </summary>
  Private Sub DeleteGlassTypeInformation()
    Dim pGlassType As clsGlassType
    Dim pFace As clsFace

    pGlassType = CType(Me.m_GlassTypes.GlassTypes.Item(Me.cboGlassTypeName.SelectedIndex), clsGlassType)

    If basDialogs.YesNoDialog("Warning - You are about to delete this Glass Type. Any windows that use this type will be set to use the default. Do you wish to continue?", Nothing) Then
      Dim iLayer As Integer
      Dim pLayer As clsLayer
      Dim pZone As clsZone
      Dim pSurface As clsSurface
      Dim pOpening As clsOpening
      Dim pSurfacePart As clsSurfacePart

      Dim iZone As Integer
      Dim iSurface As Integer
      Dim iOpening As Integer
      Dim iPart As Integer

      'remove from any existing windows / openings
      For iLayer = 1 To basGlobalSettings.Layers.Count
        pLayer = CType(basGlobalSettings.Layers.Item(iLayer), clsLayer)
        For iZone = 0 To pLayer.Zones.Count - 1
          pZone = CType(pLayer.Zones.Item(iZone), clsZone)
          For iSurface = 0 To pZone.Surfaces.Count - 1
            pSurface = CType(pZone.Surfaces.Item(iSurface), clsSurface)
            ' The face is taken at the surface's index, so this relies on a zone's Surfaces and
            ' its Polyhedron.Faces lists being in the same order.
            pFace = CType(pZone.Polyhedron.Faces.Item(iSurface), clsFace)

            If pSurface.GlassType = pGlassType.Name Then pSurface.GlassType = ""
            'loop Openings
            For iOpening = 0 To pSurface.Openings.Count - 1
              pOpening = CType(pSurface.Openings.Item(iOpening), clsOpening)
              ' Only window openings are cleared; a door's ConstructionOrGlassName is left
              ' unchanged.
              Select Case pOpening.OpeningType
                Case clsOpening.eOpeningType.Door
                  'do nothing - only want to process Windows
                Case clsOpening.eOpeningType.Window
                  If pOpening.ConstructionOrGlassName = pGlassType.Name Then pOpening.ConstructionOrGlassName = ""
              End Select
            Next iOpening

            ' Openings are also held per surface part, so those copies are cleared as well.
            For iPart = 0 To pSurface.Parts.Count - 1
              pSurfacePart = CType(pSurface.Parts.Item(iPart), clsSurfacePart)
              For iOpening = 0 To pSurfacePart.OpeningsForThisSurfacePart.Count - 1
                pOpening = CType(pSurfacePart.OpeningsForThisSurfacePart.Item(iOpening), clsOpening)
                Select Case pOpening.OpeningType
                  Case clsOpening.eOpeningType.Door
                    'do nothing - only want to process Windows
                  Case clsOpening.eOpeningType.Window
                    If pOpening.ConstructionOrGlassName = pGlassType.Name Then pOpening.ConstructionOrGlassName = ""
                End Select
              Next iOpening
            Next iPart

            ' Once the names are cleared, the openings and extra thermal bridge settings are
            ' spread across the surface's parts again using the zone, face and index.
            pSurface.DistributeOpeningsToParts(pZone, pFace, iSurface, Nothing)

            pSurface.DistributeSurfaceExtraThermalBridgeSettingsToSurfaceParts(pZone, pFace, iSurface)

          Next iSurface
        Next iZone
      Next iLayer

      ' These global settings hold a glass type name, so they are cleared if they name the deleted
      ' type.
      If basGlobalSettings.GlobalGlassTypeAbsolutePercentageChange = pGlassType.Name Then basGlobalSettings.GlobalGlassTypeAbsolutePercentageChange = ""
      If basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings = pGlassType.Name Then basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings = ""

      Me.m_GlassTypes.DeleteGlassType(pGlassType)
      ' The rebuild selects the first remaining entry, or leaves the combo empty with Edit and
      ' Delete disabled.
      PopulateFormFromGlassTypes()
    End If
  End Sub
#End Region

End Class
