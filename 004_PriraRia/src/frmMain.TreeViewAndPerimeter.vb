' Routes the main form's menu clicks and building tree events to form-level routines, and
' implements 3D visibility toggling and perimeter-length editing. Tree checkbox changes cascade
' top-down: project to layers, layers to zones, zones to surfaces. Each level sets its children's
' Checked state and the Viewin3D flags on zones and polyhedron faces. Most handlers wrap their
' work in Try/Catch and pass failures to ReportError. Most tree handlers first call
' DisableCriticalEventsCalculationProgressBar with their own name and return at once when it
' reports True. The perimeter routines resolve the selected node through clsTreeNodeTagData, act
' on the referenced zone, surface or part, then refresh buttons and mark the project dirty with a
' descriptive caption.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports VB = Microsoft.VisualBasic

Imports PriraRia.ModulSupports
Imports PriraRia.FrmSupports
Imports PriraRia.CConversion
Imports PriraRia.CDelegates
Imports PriraRia.ModulHandleResultsSBEM
Imports PriraRia.FrmHandleResults
Imports PriraRia.CHandleResults
Imports PriraRia.clsSurfaceReference
Imports PriraRia.FrmTextDisplay
Imports PriraRia.modUnitConversion
Imports PriraRia.Math_Library
Imports PriraRia.ModulSBEM
Imports PriraRia.clsTolerance
Imports PriraRia.clsIlluminance
Imports PriraRia.MultiCommand
Imports PriraRia.ModulValidationFace3DNET
Imports PriraRia.ModulValidationFace3DNETDoubleChecker
Imports PriraRia.SourceGrid.Cells
Imports PriraRia.clsSurfaceSort
Imports PriraRia.basGlobalSettings.TSCs
Imports PriraRia.basSBEMCalcOutput
Imports PriraRia.CAirFlowCalculations
Imports PriraRia.clsProjectIdentifier
Imports PriraRia.CCheckerConstants
Imports PriraRia.clsCustomFolderSettings
Imports PriraRia.modFileHandlingGeneric
Imports PriraRia.modErrorHandling
Imports PriraRia.basRegistry
Imports PriraRia.CMeasurement
Imports PriraRia.basLCACalcOutput
Imports PriraRia.basQuestOutput
Imports PriraRia.CLightingCalculations
Imports PriraRia.clsBodge
Imports PriraRia.basGlobal
Imports PriraRia.basMain
Imports PriraRia.basTreeView
Imports PriraRia.basRemember
Imports System.Runtime.InteropServices

Partial Friend Class frmMain
  Inherits System.Windows.Forms.Form

  Private Sub mnuItemRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemRedo.Click
    Try
      Redo()
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    Try
      ResizeControls()
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuAddLayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddLayer.Click
    Try
      AddLayer()
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuRemoveLayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveLayer.Click
    Try
      RemoveLayer()
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub tvBuilding_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvBuilding.AfterCheck
    Try
      If DisableCriticalEventsCalculationProgressBar("tvBuilding_AfterCheck") Then Exit Sub
      '---------
      RefreshLayerPanel()
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub tvBuilding_BeforeCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvBuilding.BeforeCheck
    Try
      If DisableCriticalEventsCalculationProgressBar("tvBuilding_BeforeCheck") Then Exit Sub
      '---------
      Dim tagdata As New clsTreeNodeTagData(e.Node)

      ' TreeViewAction.Unknown is zero, so only user clicks or key presses pass this test. The
      ' Checked assignments made inside the Set*3DVisibility routines raise BeforeCheck again with
      ' Action Unknown and are skipped, so the cascade does not recurse through this handler.
      If e.Action Then
        If tagdata.IsProjectNode() Then
          ' e.Node.Checked still holds the state before the change. A node that is currently
          ' checked is being unchecked, so its contents are hidden (False), and the reverse.
          If e.Node.Checked Then
            SetAll3DVisibility(e.Node, False)
          Else
            SetAll3DVisibility(e.Node, True)
          End If
        ElseIf tagdata.IsLayerNode Then
          If e.Node.Checked Then
            SetLayer3DVisibility(e.Node, False)
          Else
            SetLayer3DVisibility(e.Node, True)
          End If
        ElseIf tagdata.IsZoneNode Then
          If e.Node.Checked Then
            SetZone3DVisibility(e.Node, False)
          Else
            SetZone3DVisibility(e.Node, True)
          End If
        ElseIf tagdata.IsSurfaceNodeSurfaceMain Then
          ' The owning zone is found by the parent node's text, so a surface node must sit
          ' directly under a zone node whose text equals the zone name.
          Dim cZone As clsZone = FindZone(e.Node.Parent.Text)

          If e.Node.Checked Then
            SetSurface3DVisibility(cZone, e.Node, False)
          Else
            SetSurface3DVisibility(cZone, e.Node, True)
          End If
        Else
          ' Any other node kind, such as an opening or a surface part, has its user-initiated
          ' check change refused, so only project, layer, zone and main surface nodes can toggle
          ' visibility.
          e.Cancel = True
        End If
      End If
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Sets the Viewin3D flag of one polyhedron face, using the node's SurfaceIdx as a zero-based
  ''' index into cZone.Polyhedron.Faces.
  ''' </summary>
  Private Shared Sub SetSurface3DVisibility(ByVal cZone As clsZone, ByVal pNode As TreeNode, ByVal bViewIn3D As Boolean)
    If pNode Is Nothing Then
      Exit Sub
    End If
    Dim _tagdata As New clsTreeNodeTagData(pNode)

    ' A SurfaceIdx of -1 means the node carries no surface, which is true of non-surface children
    ' under a zone, so those are skipped without error.
    If _tagdata.SurfaceIdx = -1 Then
      Exit Sub
    End If
    '--------------------------------------------

    cZone.Polyhedron.Faces.Item(_tagdata.SurfaceIdx).Viewin3D = bViewIn3D
  End Sub

  Private Shared Sub SetZone3DVisibility(ByVal Node As TreeNode, ByVal bViewIn3D As Boolean)
    Try
      ' The zone name is taken from the node text, and the zone's own flag is set before its child
      ' nodes are walked.
      Dim cZone As clsZone = FindZone(Node.Text)

      '-----------------------------------
      cZone.Viewin3D = bViewIn3D
      '----------------------
      Dim n As Integer
      Dim sNode As TreeNode
      For n = 0 To Node.Nodes.Count - 1
        sNode = Node.Nodes.Item(n)
        ' Setting Checked here raises BeforeCheck with Action Unknown, which the handler ignores,
        ' so the face flag must be set explicitly on the next line.
        sNode.Checked = bViewIn3D
        SetSurface3DVisibility(cZone, sNode, bViewIn3D)
      Next
    Catch ex As Exception
      ReportError(ex)

    End Try
  End Sub

  ''' <summary>
  ''' Cascades one layer's visibility to each zone node beneath it, which in turn cascades to that
  ''' zone's surfaces.
  ''' </summary>
  Private Shared Sub SetLayer3DVisibility(ByVal Node As TreeNode, ByVal bViewIn3D As Boolean)
    Try
      Dim n As Integer
      Dim zNode As TreeNode
      For n = 0 To Node.Nodes.Count - 1
        zNode = Node.Nodes.Item(n)
        zNode.Checked = bViewIn3D
        SetZone3DVisibility(zNode, bViewIn3D)
      Next
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Cascades from the project node through every layer. Unlike the layer and zone routines, a
  ''' failure here is rethrown wrapped in a new Exception, so it reaches ReportError in
  ''' tvBuilding_BeforeCheck.
  ''' </summary>
  Private Shared Sub SetAll3DVisibility(ByVal Node As TreeNode, ByVal bViewIn3D As Boolean)
    Try
      Dim n As Integer
      Dim lNode As TreeNode
      For n = 0 To Node.Nodes.Count - 1
        lNode = Node.Nodes.Item(n)
        lNode.Checked = bViewIn3D
        SetLayer3DVisibility(lNode, bViewIn3D)
      Next
    Catch ex As Exception
      Throw New Exception(ex.Message, ex)
    End Try
  End Sub

  Private Sub tvBuilding_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvBuilding.BeforeLabelEdit
    Try
      ' Every label edit is cancelled before it starts, so the tree's in-place editor never opens
      ' from a user action on this control.
      e.CancelEdit = True

    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub tvBuilding_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvBuilding.AfterLabelEdit
    Try
      If DisableCriticalEventsCalculationProgressBar("tvBuilding_AfterLabelEdit") Then Exit Sub
      '--------
      If FindZone(e.Label) IsNot Nothing Then
        MsgBox("Zone Name " & e.Label & " already exists")
        e.CancelEdit = True
        Exit Sub
      End If

      ' e.Label is Nothing when the edit ended without a new text, and then no rename takes place.
      If Not e.Label Is Nothing Then
        'You MUST call this to get the tree to redraw properly in vb10
        e.Node.EndEdit(True)
        ' The old name is read from the selected node, so this assumes the node being edited is
        ' the selected one.
        ChangeZoneName(tvBuilding.SelectedNode.Text, e.Label)
      End If
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub


  Private Sub tvBuilding_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvBuilding.AfterSelect
    Try
      If DisableCriticalEventsCalculationProgressBar("tvBuilding_AfterSelect") Then Exit Sub
      '-----------------

      'Make sure when a new node is selected in the treeview, knowledge of the number selected in the other
      'parts of the application is cleared.
      TreeView_SetTreeviewSettings(e.Node)

      ' Runs after the tree settings are reset, so the status bar text reflects the newly selected
      ' node.
      UpdateStatusBarViewText()

      'Make sure necessary zone menu stuff e.g. (copy points to clipboard etc) are enabled/disabled correctly
      UpdateZoneMenuState()
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub tvBuilding_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvBuilding.DoubleClick
    Try
      If DisableCriticalEventsCalculationProgressBar("tvBuilding_DoubleClick") Then Exit Sub

      '-------
      If TreeView_IsSurfaceNodeSurfaceMainOrWhole(tvBuilding.SelectedNode) Then
        EditSurface()

      ElseIf TreeView_IsOpeningNodeSurfaceWhole(tvBuilding.SelectedNode) Then
        ' SetupOpening runs before the branch reads m_Surface.SelectedOpening, because the choice
        ' between the window and door editors is made from that opening's type.
        SetupOpening()
        If m_Surface.SelectedOpening.OpeningType = clsOpening.eOpeningType.Window Then
          EditWindowSettings(m_Surface.SelectedOpening, m_Surface, m_Face)
        Else
          EditDoorSettings()
        End If

      ElseIf TreeView_IsTSCOnSurfaceNodeSurfaceWhole(tvBuilding.SelectedNode) Then
        SetupTSCOnSurface()
      End If
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub tvBuilding_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvBuilding.MouseDown
    Try
      If DisableCriticalEventsCalculationProgressBar("tvBuilding_MouseDown") Then Exit Sub
      '------
      If e.Button = Windows.Forms.MouseButtons.Right Then
        ' A right click selects the node under the cursor, so the context menu built on MouseUp
        ' acts on that node. A click on empty space returns Nothing and leaves the tree with no
        ' selection.
        tvBuilding.SelectedNode = tvBuilding.GetNodeAt(e.X, e.Y)
        If tvBuilding.SelectedNode IsNot Nothing Then
          ' Only zone nodes refresh the tree settings and zone menu state here. Other node kinds
          ' keep the settings from the last AfterSelect.
          If TreeView_IsZoneNode(tvBuilding.SelectedNode) Then
            TreeView_SetTreeviewSettings(tvBuilding.SelectedNode)
            UpdateZoneMenuState()
          End If
        End If
      End If
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub tvBuilding_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvBuilding.MouseEnter
    Try
      If DisableCriticalEventsCalculationProgressBar("tvBuilding_MouseEnter") Then Exit Sub

      '------
      Me.tvBuilding.Focus()
      ' m_bOverTreeView is form state that records whether the pointer is over the tree. Focus is
      ' taken on entry so keyboard and wheel input go to the tree.
      m_bOverTreeView = True
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub tvBuilding_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvBuilding.MouseLeave
    Try
      If DisableCriticalEventsCalculationProgressBar("tvBuilding_MouseLeave") Then Exit Sub
      '---------
      m_bOverTreeView = False
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub tvBuilding_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvBuilding.MouseMove
    Try
      If DisableCriticalEventsCalculationProgressBar("tvBuilding_MouseMove") Then Exit Sub
      '-------
      m_bOverTreeView = True
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub tvBuilding_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvBuilding.MouseUp
    Try
      If DisableCriticalEventsCalculationProgressBar("tvBuilding_MouseUp") Then Exit Sub
      '------
      If e.Button = Windows.Forms.MouseButtons.Right Then
        'Make sure that if the copied points are overwritten that we know we are no longer pasting them.
        m_bCopyAndPastePointSet = False

        ' The menu is built at the client coordinates of the click, after MouseDown has already
        ' moved the selection to the node under the cursor.
        BuildingContextMenu(tvBuilding, New Drawing.Point(e.X, e.Y))
      End If
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuItemLANSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemLANSettings.Click
    Try
      ' The Using block disposes the settings dialog once Display returns.
      Using LANSettings As New frmLANSettings
        LANSettings.Display(Me)
      End Using
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuItemMaintenanceShowExeVersionLastSaved_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItemMaintenanceShowExeVersionLastSaved.Click
    Try
      Dim sString As String = ""
      If m_bProjectOpen Then
        ' An empty file path means the open project has never been saved, which is checked before
        ' the version string is looked at.
        If g_sFileNameWithPath = "" Then
          sString = ("This is a new project which has not been saved yet.")
        ElseIf g_sVersionExeLastSaved Is Nothing Or g_sVersionExeLastSaved = "" Or g_sVersionExeLastSaved = "-" Then
          sString = ("Project was last saved in: No information about version of Carbon Checker available.")
        Else
          sString = ("Project was last saved in: Carbon Checker Version " & g_sVersionExeLastSaved)
        End If
      Else
        sString = ("No project is opened.")
      End If
      MsgBox(sString, MsgBoxStyle.Information)
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuItemCCOnTheWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemCCOnTheWeb.Click
    Try
      InvokeBrowser("http://www.vendor.example/our+software/carbon+checker+(sbem)")
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuItemPayPerClickMaintenancePayPerClickBackDoor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemPayPerClickMaintenancePayPerClickBackDoor.Click
    ' Unlike the neighbouring menu handlers, this one has no Try/Catch, so an exception from the
    ' dialog is not routed to ReportError.
    Using presentor As New frmPayPerClickBackDoor
      presentor.Display(Me)
    End Using
  End Sub

  Private Sub mnuItemCCeShop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemCCeShop.Click
    Try
      InvokeBrowser("https://secure.vendor.example")
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuctxTSCOnSurfaceDeleteTSCOnSurface_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuctxTSCOnSurfaceDeleteTSCOnSurface.Click
    Try
      DeleteTSCOnSurface()
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuctxTSCOnSurfaceEditTSCOnSurfaceType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuctxTSCOnSurfaceEditTSCOnSurfaceType.Click
    Try
      ' Passes the default TSC index and the TSC list from the TSCs settings to the type editor
      ' for the TSC selected on a surface.
      EditTSCOnSurfaceTSCType(TSCs.TSCsDefaultInteger, TSCs.TSCs)
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuEditWindowAspectRatioMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditWindowAspectRatioMain.Click
    Try
      EditWindowAspectRatio()
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub
  Private Sub mnuEditWindowAspectRatio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditWindowAspectRatio.Click
    Try
      EditWindowAspectRatio()
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub


  ''' <summary>
  ''' Shared by the main menu and the context menu item. It depends on m_Surface, m_cZone, m_Face
  ''' and m_iSurfaceNumber already describing the current selection, and a missing m_Surface raises
  ''' an exception that the calling handler reports.
  ''' </summary>
  Private Sub EditWindowAspectRatio()
    Dim Result As DialogResult = DialogResult.Cancel

    '---------------
    If Not (m_Surface.SelectedOpening.OverrideWindow) Then
      Using EditAspectRatio As New frmWindowAspectRatio
        Result = EditAspectRatio.MyDisplay(m_Surface.SelectedOpening, m_Surface, Me)
        If Result Then
          ' After the dialog, the surface's openings are redistributed across its parts. The
          ' project is then marked dirty with an undo caption on the current layer.
          m_Surface.DistributeOpeningsToParts(m_cZone, m_Face, m_iSurfaceNumber)
          SetDirty(True, "Edited Window Aspect Ratio", True, CurrentLayer.LayerNumber)
        End If
      End Using
    Else
      Using EditAspectRatio As New frmWindowAspectRatioGlazingPercentage
        Result = EditAspectRatio.MyDisplay(m_Surface, Me)
        If Result Then
          m_Surface.DistributeOpeningsToParts(m_cZone, m_Face, m_iSurfaceNumber)
          SetDirty(True, "Edited Window Aspect Ratio", True, CurrentLayer.LayerNumber)
        End If
      End Using
    End If
  End Sub

  Private Sub mnuEditPerimeterLength_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditPerimeterLength.Click
    ' These perimeter menu handlers have no Try/Catch, so the "No Surface Node Selected" exception
    ' propagates out of the click handler.
    EditPerimeterLengthSurfaceWhole()
  End Sub

  Private Sub mnuEditPerimeterLength_SurfacePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditPerimeterLength_SurfacePart.Click
    EditPerimeterLengthSurfacePart()
  End Sub

  Private Sub mnuEditPerimeterLengthMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditPerimeterLengthMain.Click
    EditPerimeterLengthSurfaceWhole()
  End Sub

  ''' <summary>
  ''' Accepts a main or whole surface node only. Any other selection throws before the dialog is
  ''' shown.
  ''' </summary>
  Private Sub EditPerimeterLengthSurfaceWhole()
    Using presentor As New frmPerimeterLength
      Dim tagdata As New clsTreeNodeTagData(tvBuilding.SelectedNode)

      If Not tagdata.IsSurfaceNodeSurfaceMainOrWhole Then
        Throw New Exception("No Surface Node Selected")
      End If
      ' SetReferencedObjects must run before the Referenced* properties are read, because those
      ' properties supply the zone, face and surface used below.
      tagdata.SetReferencedObjects()
      Dim cZone As clsZone = tagdata.ReferencedZone
      Dim Face As clsFace = tagdata.ReferencedFace
      Dim Surface As clsSurface = tagdata.ReferencedSurface
      ' SurfaceIdx is zero-based, so 1 is added for the caption. For example, index 2 is shown as
      ' Surface 3.
      Dim iSurface As Integer = tagdata.SurfaceIdx + 1
      '--------------
      Dim frmCaption As String = ("Edit Perimeter Length for Surface " & iSurface & " in Zone " & cZone.Name)
      presentor.Initialise(Face, Surface, frmCaption)
      ' Buttons are refreshed whatever the outcome, but the dialog signals acceptance by setting
      ' Tag to "OK", and only then is the project marked dirty.
      ShowDialogWithDoEventsAfterwards(presentor, Nothing)
      RefreshProjectButtonsOnDraw()
      If presentor.Tag = "OK" Then
        SetDirty(True, frmCaption, True)
      End If
    End Using
  End Sub

  ''' <summary>
  ''' Same flow as the whole-surface version, but the node must be a surface part. The dialog is
  ''' initialised with the part alone instead of a face and surface.
  ''' </summary>
  Private Sub EditPerimeterLengthSurfacePart()
    Using presentor As New frmPerimeterLength
      Dim tagdata As New clsTreeNodeTagData(tvBuilding.SelectedNode)

      If Not tagdata.IsSurfaceNodeSurfacePart Then
        Throw New Exception("No Surface Part Node Selected")
      End If
      tagdata.SetReferencedObjects()
      Dim cZone As clsZone = tagdata.ReferencedZone
      Dim iSurface As Integer = tagdata.SurfaceIdx + 1

      Dim SurfacePart As clsSurfacePart = tagdata.ReferencedSurfacePart
      '--------------
      Dim frmCaption As String = ("Edit Perimeter Length for Part " & tagdata.SurfacePartNumber & " of Surface " & iSurface & " in Zone " & cZone.Name)
      presentor.Initialise(SurfacePart, frmCaption)
      ShowDialogWithDoEventsAfterwards(presentor, Nothing)
      RefreshProjectButtonsOnDraw()
      If presentor.Tag = "OK" Then
        SetDirty(True, frmCaption, True)
      End If
    End Using
  End Sub

  Private Sub mnuZoneSurfacesPerimeterLengthToDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoneSurfacesPerimeterLengthToDefault.Click
    SetPerimeterLengthToDefaultZone()
  End Sub

  Private Sub mnuZoneSurfacesPerimeterLengthToDefaultMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoneSurfacesPerimeterLengthToDefaultMain.Click
    SetPerimeterLengthToDefaultZone()
  End Sub

  Private Sub mnuSurfacePerimeterLengthToDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSurfacePerimeterLengthToDefault.Click
    SetPerimeterLengthToDefaultSurface()
  End Sub

  Private Sub mnuSurfacePerimeterLengthToDefaultMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSurfacePerimeterLengthToDefaultMain.Click
    SetPerimeterLengthToDefaultSurface()
  End Sub

  Private Sub mnuSurfacePartPerimeterLengthToDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSurfacePartPerimeterLengthToDefault.Click
    SetPerimeterLengthToDefaultSurfacePart()
  End Sub
  ''' <summary>
  ''' Works from the multi-selection rather than the tree node. It refuses with an information
  ''' message unless exactly one zone is selected.
  ''' </summary>
  Private Sub SetPerimeterLengthToDefaultZone()
    If Not IsOneZoneSelected() Then
      ReportInformation("You can only set the perimeter length for a zone to defaults if only one zone is selected", Nothing)
      Exit Sub
    End If
    '--------------
    Dim cZone As clsZone = GetFirstMultiSelectedZone()

    ' Receives a lookup of zone objects keyed by zone name, built from all layers, and resets
    ' every surface in the zone at once.
    cZone.SetPerimeterLengthToDefaultsForAllSurfaces(GetZoneZoneNameAsKeyHashtable(Layers))
    RefreshProjectButtonsOnDraw()
    '------------------
    Dim sCaption As String = ("Set Perimeter Length To Use Default for Zone " & cZone.Name)
    SetDirty(True, sCaption, True)

  End Sub

  Private Sub SetPerimeterLengthToDefaultSurface()
    Dim tagdata As New clsTreeNodeTagData(tvBuilding.SelectedNode)
    '----------

    If Not tagdata.IsSurfaceNodeSurfaceMainOrWhole() Then
      Throw New Exception("No Surface Node Selected")
    End If
    tagdata.SetReferencedObjects()
    Dim cZone As clsZone = tagdata.ReferencedZone
    Dim iSurface As Integer = tagdata.SurfaceIdx + 1
    Dim Surface As clsSurface = tagdata.ReferencedSurface
    '----------
    Dim sCaption As String = ("Set Perimeter Length To Use Default for Surface " & iSurface & " in Zone " & cZone.Name)
    ' Same reset as the zone-level routine but limited to one surface. The caption uses the
    ' one-based surface number.
    Surface.SetPerimeterLengthToDefaults(GetZoneZoneNameAsKeyHashtable(Layers))
    RefreshProjectButtonsOnDraw()
    SetDirty(True, sCaption, True)
  End Sub

  Private Sub SetPerimeterLengthToDefaultSurfacePart()
    Dim tagdata As New clsTreeNodeTagData(tvBuilding.SelectedNode)

    If Not tagdata.IsSurfaceNodeSurfacePart() Then
      Throw New Exception("No Surface Part Node Selected")
    End If
    tagdata.SetReferencedObjects()
    Dim cZone As clsZone = tagdata.ReferencedZone
    Dim iSurface As Integer = tagdata.SurfaceIdx + 1
    Dim SurfacePart As clsSurfacePart = tagdata.ReferencedSurfacePart
    '--------------
    Dim sCaption As String = ("Set Perimeter Length To Use Default for Part " & tagdata.SurfacePartNumber & " of Surface " & iSurface & " in Zone " & cZone.Name)
    ' Resets only the selected part. The node must be a surface part, otherwise an exception is
    ' thrown before anything changes.
    SurfacePart.SetPerimeterLengthToDefaults(GetZoneZoneNameAsKeyHashtable(Layers))
    RefreshProjectButtonsOnDraw()
    SetDirty(True, sCaption, True)
  End Sub


  Private Sub mnuItemAttachPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemAttachPDF.Click
    Try
      ' The attach and view menu items share this routine. True here attaches a file, while the
      ' view handler below passes False.
      PDFSelectedThroughMenuOrAutomatically(True)
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuItemDetachPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemDetachPDF.Click
    Try
      ' The True argument is passed on to DetachPDF unchanged.
      DetachPDF(True)
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuItemViewPDFFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemViewPDFFile.Click
    Try
      PDFSelectedThroughMenuOrAutomatically(False)
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuPDFOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPDFOptions.Click
    Try
      ShowPDFOptions()
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

  Private Sub mnuItemAttachPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemAttachPicture.Click
    Try
      ' Follows the same pattern as the PDF attach, with True selecting the attach path of the
      ' shared picture routine.
      PictureSelectedThroughMenuOrAutomatically(True)
    Catch ex As Exception
      ReportError(ex)
    End Try
  End Sub

End Class
