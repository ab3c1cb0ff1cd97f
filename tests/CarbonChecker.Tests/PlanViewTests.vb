''' <summary>
''' The plan view: zones drawn, selected and moved with the mouse on the layer panel, layers,
''' zoom, measuring, the keys and the toolbar. Each scenario starts the program through
''' basMain.Main with a new project (see UiDriver and StartTests).
''' </summary>
<Collection("UI")>
Public Class PlanViewTests

#Region "Tests"

    <Theory>
    <InlineData("RectangleZone")>
    <InlineData("MoveZone")>
    <InlineData("SelectionNet")>
    <InlineData("AddLayer")>
    <InlineData("RemoveLayer")>
    <InlineData("Zoom")>
    <InlineData("MeasureDistance")>
    Public Sub PlanJob_Works(ByVal pScenario As String)
        Dim r = UiDriver.RunScenario(pScenario, UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Theory>
    <InlineData("ToolbarModesAndToggles")>
    <InlineData("ToolbarViewAndEdit")>
    <InlineData("ToolbarDialogs")>
    Public Sub ToolbarButtons_ReachTheirMenuItemsHandlers(ByVal pScenario As String)
        Dim r = UiDriver.RunScenario(pScenario, UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub FreehandZone_RightClickUndoesTheLastVertex_CFinishes()
        Dim r = UiDriver.RunScenario("FreehandUndo", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub ZoneChosenInTheTree_IsSelectedWithTheZoneMenu()
        Dim r = UiDriver.RunScenario("TreeSelectsZone", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub Escape_CancelsADrawing()
        Dim r = UiDriver.RunScenario("EscapeCancels", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

#End Region

#Region "Scenarios (run in the child process)"

    Private Shared ReadOnly Property Main As PriraRia.frmMain
        Get
            Return PriraRia.basMain.g_MainForm
        End Get
    End Property

    Private Shared ReadOnly Property Zones As System.Collections.ArrayList
        Get
            Return PriraRia.basGeometry.CurrentLayer.Zones
        End Get
    End Property

    Private Shared Function Zone(ByVal i As Integer) As PriraRia.clsZone
        Return CType(Zones(i), PriraRia.clsZone)
    End Function

    Private Shared Function Metres(ByVal pPixels As Single) As Single
        Return Main.Transforms.ConvertTransformAbstractToMetres(pPixels)
    End Function

    Private Shared Sub Mouse(ByVal pKind As String, ByVal pButton As System.Windows.Forms.MouseButtons, ByVal x As Integer, ByVal y As Integer)
        UiDriver.Mouse(Main.pnlLayer, pKind, pButton, x, y)
    End Sub

    ''' <summary>
    ''' A new project, with the grid and snapping off so that points fall where the mouse is.
    ''' </summary>
    Private Shared Sub NewPlan(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        s.Do("grid and snapping off", Sub()
                                           Main.Grid.UseGrid = False
                                           PriraRia.clsSettings.IntellisnapOn = False
                                       End Sub)
    End Sub

    Private Shared Sub AnswerDepthDialog(ByVal s As UiScript)
        s.WaitFor("depth dialog answered OK", Function()
                                                  Dim f = UiDriver.FindForm(Of PriraRia.frmZoneSettings)()
                                                  If f Is Nothing Then Return False
                                                  f.cmdOK.PerformClick()
                                                  Return True
                                              End Function)
    End Sub

    Private Shared Sub DrawRectangle(ByVal s As UiScript, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Dim iZones As Integer
        s.Do("rectangle mode", Sub() UiDriver.ClickToolbar(Main.btnRectangularZone))
        s.Do("drag a rectangle", Sub()
                                     iZones = Zones.Count
                                     Mouse("Down", System.Windows.Forms.MouseButtons.Left, x1, y1)
                                     Mouse("Move", System.Windows.Forms.MouseButtons.Left, x2, y2)
                                     Mouse("Up", System.Windows.Forms.MouseButtons.Left, x2, y2)
                                 End Sub)
        AnswerDepthDialog(s)
        s.WaitFor("zone added", Function() Zones.Count = iZones + 1)
    End Sub

    Private Shared Sub Scenario_RectangleZone(ByVal s As UiScript)
        NewPlan(s)
        DrawRectangle(s, 100, 100, 220, 180)
        s.Check("a zone of the dragged size, in the tree", Function() Math.Abs(Zone(0).GetFloorAreaInMetres() - Metres(120) * Metres(80)) < 0.01 _
                    AndAlso Main.tvBuilding.Nodes(0).Nodes(0).Nodes.Count = 1 AndAlso Main.Text.EndsWith("(Unsaved)") AndAlso Main.mnuZone.Enabled)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Sub Scenario_MoveZone(ByVal s As UiScript)
        Dim xBefore As New System.Collections.Generic.List(Of Single)
        NewPlan(s)
        DrawRectangle(s, 100, 100, 220, 180)
        s.Do("move mode, drag the zone by (40, 20)", Sub()
                                                        For Each v As PriraRia.cls3DCoord In Zone(0).Polyhedron.Vertices
                                                            xBefore.Add(v.X)
                                                        Next
                                                        UiDriver.ClickToolbar(Main.btnMove)
                                                        Mouse("Down", System.Windows.Forms.MouseButtons.Left, 150, 140)
                                                        Mouse("Move", System.Windows.Forms.MouseButtons.Left, 190, 160)
                                                        Mouse("Up", System.Windows.Forms.MouseButtons.Left, 190, 160)
                                                    End Sub)
        s.WaitFor("every vertex moved by the drag", Function()
                                                        Dim i As Integer = 0
                                                        For Each v As PriraRia.cls3DCoord In Zone(0).Polyhedron.Vertices
                                                            If Math.Abs(PriraRia.basGeometry.ConvertAbstractToMetres(v.X - xBefore(i)) - Metres(40)) > 0.001 Then Return False
                                                            i += 1
                                                        Next
                                                        Return i > 0
                                                    End Function)
        s.Check("the move can be undone", Function() Main.btnUndo.ToolTipText.Contains("Move Zone"))
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Sub Scenario_SelectionNet(ByVal s As UiScript)
        NewPlan(s)
        DrawRectangle(s, 60, 60, 140, 120)
        DrawRectangle(s, 300, 300, 380, 360)
        s.Do("selection mode, a net round the first zone", Sub()
                                                              UiDriver.ClickToolbar(Main.btnSelect)
                                                              Mouse("Down", System.Windows.Forms.MouseButtons.Left, 40, 40)
                                                              Mouse("Move", System.Windows.Forms.MouseButtons.Left, 160, 150)
                                                              Mouse("Up", System.Windows.Forms.MouseButtons.Left, 160, 150)
                                                          End Sub)
        s.WaitFor("only the first zone selected", Function() PriraRia.basGlobalSettings.g_ZonesSelected.Count = 1 AndAlso PriraRia.basGlobalSettings.g_ZonesSelected(0) Is Zone(0))
        s.Do("a net round both", Sub()
                                     Mouse("Down", System.Windows.Forms.MouseButtons.Left, 40, 40)
                                     Mouse("Move", System.Windows.Forms.MouseButtons.Left, 400, 400)
                                     Mouse("Up", System.Windows.Forms.MouseButtons.Left, 400, 400)
                                 End Sub)
        s.WaitFor("both selected", Function() PriraRia.basGlobalSettings.g_ZonesSelected.Count = 2)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Sub Scenario_AddLayer(ByVal s As UiScript)
        NewPlan(s)
        s.Do("Add Layer on the project node", Sub()
                                                  Main.tvBuilding.SelectedNode = Main.tvBuilding.Nodes(0)
                                                  Main.mnuAddLayer.PerformClick()
                                              End Sub)
        s.WaitFor("layer 2 in the tree", Function() Main.tvBuilding.Nodes(0).Nodes.Count = 2 AndAlso Main.tvBuilding.Nodes(0).Nodes(1).Text = "Layer 2" _
                    AndAlso PriraRia.basGlobalSettings.Layers.Count = 2)
        DrawRectangle(s, 100, 100, 220, 180)
        s.Check("drawn at once, the zone is under the current layer's node, with no error box", Function() PriraRia.basTreeView.TreeView_GetLayerNode(PriraRia.basGlobalSettings.CurrentLayerNumber).Nodes.Count = 1 _
                    AndAlso UiDriver.MessageBoxForm() Is Nothing)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Sub Scenario_RemoveLayer(ByVal s As UiScript)
        NewPlan(s)
        DrawRectangle(s, 100, 100, 220, 180)
        s.Do("Add Layer; Layer 1 > Copy Layer; project node > Paste Layer", Sub()
                                                                               Main.tvBuilding.SelectedNode = Main.tvBuilding.Nodes(0)
                                                                               Main.mnuAddLayer.PerformClick()
                                                                               Main.tvBuilding.SelectedNode = Main.tvBuilding.Nodes(0).Nodes(0)
                                                                               Main.mnuCopyLayer.PerformClick()
                                                                               Main.tvBuilding.SelectedNode = Main.tvBuilding.Nodes(0)
                                                                               Main.mnuPasteLayer.PerformClick()
                                                                           End Sub)
        s.WaitFor("layer 3 pasted", Function() Main.tvBuilding.Nodes(0).Nodes.Count = 3)
        s.Do("Layer 3 > Remove Layer", Sub()
                                            Main.tvBuilding.SelectedNode = Main.tvBuilding.Nodes(0).Nodes(2)
                                            Main.mnuRemoveLayer.PerformClick()
                                        End Sub)
        s.WaitFor("layer 2 is current and selected", Function() PriraRia.basGlobalSettings.Layers.Count = 2 AndAlso PriraRia.basGlobalSettings.CurrentLayerNumber = 2 _
                    AndAlso Main.tvBuilding.SelectedNode Is Main.tvBuilding.Nodes(0).Nodes(1))
        DrawRectangle(s, 300, 300, 380, 360)
        s.Check("the zone is on layer 2 and in its node, with no error box", Function() Zones.Count = 1 AndAlso Main.tvBuilding.Nodes(0).Nodes(1).Nodes.Count = 1 AndAlso UiDriver.MessageBoxForm() Is Nothing)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Sub Scenario_Zoom(ByVal s As UiScript)
        Dim dZoom As Double
        Dim ptBefore As System.Drawing.PointF
        NewPlan(s)
        s.Do("zoom in", Sub()
                            dZoom = Main.Transforms.ZoomValue
                            ptBefore = New System.Drawing.PointF(100, 100)
                            Main.Transforms.TransformToAbstractFromWorld(ptBefore)
                            Main.mnuZoomIn.PerformClick()
                        End Sub)
        s.WaitFor("the view transform changed", Function()
                                                    Dim pt As New System.Drawing.PointF(100, 100)
                                                    Main.Transforms.TransformToAbstractFromWorld(pt)
                                                    Return Main.Transforms.ZoomValue > dZoom AndAlso pt <> ptBefore
                                                End Function)
        s.Do("zoom out", Sub() Main.mnuZoomOut.PerformClick())
        s.WaitFor("back to the first zoom", Function() Math.Abs(Main.Transforms.ZoomValue - dZoom) < 0.000001)
        s.Do("the wheel turned towards the user over the plan", Sub()
                                                                  ' The pointer enters the plan; Mono sends the wheel to the focused control.
                                                                  UiDriver.CallProtected(Main.pnlLayer, "OnMouseEnter", EventArgs.Empty)
                                                                  Dim c As System.Windows.Forms.Control = FocusedControl(Main)
                                                                  If c IsNot Nothing Then UiDriver.CallProtected(c, "OnMouseWheel", New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.None, 0, 100, 100, -120))
                                                              End Sub)
        s.WaitFor("zoomed in", Function() Main.Transforms.ZoomValue > dZoom)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Function FocusedControl(ByVal pParent As System.Windows.Forms.Control) As System.Windows.Forms.Control
        For Each c As System.Windows.Forms.Control In pParent.Controls
            If c.Focused Then Return c
            Dim f = FocusedControl(c)
            If f IsNot Nothing Then Return f
        Next
        Return Nothing
    End Function

    Private Shared Sub Scenario_TreeSelectsZone(ByVal s As UiScript)
        NewPlan(s)
        DrawRectangle(s, 100, 100, 220, 180)
        s.Do("choose the zone node, then the layer node", Sub()
                                                             Main.tvBuilding.SelectedNode = Main.tvBuilding.Nodes(0).Nodes(0).Nodes(0)
                                                             Main.tvBuilding.SelectedNode = Main.tvBuilding.Nodes(0).Nodes(0)
                                                         End Sub)
        s.Check("no zone selected, no Zone menu", Function() PriraRia.basGlobalSettings.g_ZonesSelected.Count = 0 AndAlso Not Main.mnuZone.Enabled)
        s.Do("right-click the zone node", Sub()
                                              Dim n = Main.tvBuilding.Nodes(0).Nodes(0).Nodes(0)
                                              UiDriver.Mouse(Main.tvBuilding, "Down", System.Windows.Forms.MouseButtons.Right, n.Bounds.X + 5, n.Bounds.Y + 5)
                                          End Sub)
        s.WaitFor("the zone selected, with the Zone menu", Function() PriraRia.basGlobalSettings.g_ZonesSelected.Count = 1 AndAlso Main.mnuZone.Enabled)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Sub Scenario_MeasureDistance(ByVal s As UiScript)
        NewPlan(s)
        s.Do("measure from (100, 100)", Sub()
                                            Main.mnuMeasureDistance.PerformClick()
                                            Mouse("Down", System.Windows.Forms.MouseButtons.Left, 100, 100)
                                            Mouse("Up", System.Windows.Forms.MouseButtons.Left, 100, 100)
                                            Mouse("Move", System.Windows.Forms.MouseButtons.None, 250, 100)
                                            Main.pnlLayer.Refresh()
                                        End Sub)
        s.WaitFor("the running distance shown", Function() Main.statbarpanMain4.Text = "Distance Measured = " & Format(Metres(150), "0.####") & "m")
        s.Do("click at (250, 100)", Sub()
                                        Mouse("Down", System.Windows.Forms.MouseButtons.Left, 250, 100)
                                        Mouse("Up", System.Windows.Forms.MouseButtons.Left, 250, 100)
                                    End Sub)
        s.WaitFor("the total", Function() UiDriver.AnswerMessageBox("Total Distance Measured = " & Format(Metres(150), "0.####") & "m", "OK"))
        StartTests.CloseMain(s)
    End Sub

    Private Shared Sub Scenario_FreehandUndo(ByVal s As UiScript)
        Dim iVertices As Integer
        NewPlan(s)
        s.Do("three vertices, then a right click", Sub()
                                                       UiDriver.ClickToolbar(Main.btnFreehandZone)
                                                       For Each pt In New System.Drawing.Point() {New System.Drawing.Point(100, 100), New System.Drawing.Point(200, 100), New System.Drawing.Point(200, 200)}
                                                           Mouse("Move", System.Windows.Forms.MouseButtons.None, pt.X, pt.Y)
                                                           Mouse("Down", System.Windows.Forms.MouseButtons.Left, pt.X, pt.Y)
                                                       Next
                                                       iVertices = FreehandVertices()
                                                       Mouse("Down", System.Windows.Forms.MouseButtons.Right, 200, 200)
                                                   End Sub)
        s.Check("the last vertex is gone", Function() FreehandVertices() = iVertices - 1)
        s.Do("a third vertex, then C", Sub()
                                           Mouse("Move", System.Windows.Forms.MouseButtons.None, 100, 200)
                                           Mouse("Down", System.Windows.Forms.MouseButtons.Left, 100, 200)
                                           UiDriver.KeyUp(Main, System.Windows.Forms.Keys.C)
                                       End Sub)
        AnswerDepthDialog(s)
        s.WaitFor("a triangle without the undone vertex", Function() Zones.Count = 1 AndAlso Math.Abs(Zone(0).GetFloorAreaInMetres() - Metres(100) * Metres(100) / 2) < 0.01)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Function FreehandVertices() As Integer
        Return CType(UiDriver.GetField(Main, "m_FreehandZoneConstruction"), PriraRia.clsFreehandZoneConstruction).Zone.VertexCount2D()
    End Function

    Private Shared Sub Scenario_EscapeCancels(ByVal s As UiScript)
        NewPlan(s)
        s.Do("start a rectangle, press Esc, release", Sub()
                                                          UiDriver.ClickToolbar(Main.btnRectangularZone)
                                                          Mouse("Down", System.Windows.Forms.MouseButtons.Left, 100, 100)
                                                          Mouse("Move", System.Windows.Forms.MouseButtons.Left, 200, 200)
                                                          UiDriver.KeyUp(Main, System.Windows.Forms.Keys.Escape)
                                                          Mouse("Up", System.Windows.Forms.MouseButtons.Left, 200, 200)
                                                      End Sub)
        s.Check("no rectangle, no dialog, no zone", Function() UiDriver.GetField(Main, "m_drawRubber") Is Nothing AndAlso UiDriver.FindForm(Of PriraRia.frmZoneSettings)() Is Nothing AndAlso Zones.Count = 0)
        s.Do("start a freehand outline, press Esc", Sub()
                                                        UiDriver.ClickToolbar(Main.btnFreehandZone)
                                                        Mouse("Down", System.Windows.Forms.MouseButtons.Left, 100, 100)
                                                        UiDriver.KeyUp(Main, System.Windows.Forms.Keys.Escape)
                                                    End Sub)
        s.Check("the outline is dropped", Function() UiDriver.GetField(Main, "m_FreehandZoneConstruction") Is Nothing)
        StartTests.CloseMain(s)
    End Sub

    ''' <summary>
    ''' The mode buttons check their menu items; the toggles switch what their menu items switch.
    ''' </summary>
    Private Shared Sub Scenario_ToolbarModesAndToggles(ByVal s As UiScript)
        NewPlan(s)
        s.Check("each mode button checks its menu item", Function()
                                                             Dim pairs As New System.Collections.Generic.Dictionary(Of System.Windows.Forms.ToolBarButton, System.Windows.Forms.MenuItem) From {
                                                                 {Main.btnZoomPan, Main.mnuZoomPanMode}, {Main.btnSelect, Main.mnuSelectionMode},
                                                                 {Main.btnRectangularZone, Main.mnuCreateRectangularZoneMode}, {Main.btnFreehandZone, Main.mnuCreateFreehandZoneMode},
                                                                 {Main.btnRoof, Main.mnuCreateRoofMode}, {Main.btnMove, Main.mnuMoveResize}, {Main.btnMeasureDistance, Main.mnuMeasureDistance}}
                                                             For Each kv In pairs
                                                                 UiDriver.ClickToolbar(kv.Key)
                                                                 If Not kv.Value.Checked OrElse Not kv.Key.Pushed Then Return False
                                                             Next
                                                             Return True
                                                         End Function)
        s.Check("grid, snapping and origin buttons switch their menu items", Function()
                                                                                Dim bOriginShown As Boolean = CBool(UiDriver.GetField(Main, "m_DisplayOrigin")) = Main.mnuItemDisplayOrigin.Checked
                                                                                UiDriver.ClickToolbar(Main.btnGrid)
                                                                                Dim bGrid As Boolean = Main.mnuItemUseGrid.Checked AndAlso Main.Grid.UseGrid
                                                                                UiDriver.ClickToolbar(Main.btnIntellisnap)
                                                                                Dim bSnap As Boolean = Main.mnuitemUseIntellisnap.Checked AndAlso Not Main.mnuItemUseGrid.Checked
                                                                                UiDriver.ClickToolbar(Main.btnIntellisnap)
                                                                                UiDriver.ClickToolbar(Main.btnDisplayOrigin)
                                                                                Dim bOrigin As Boolean = Not Main.mnuItemDisplayOrigin.Checked
                                                                                UiDriver.ClickToolbar(Main.btnDisplayOrigin)
                                                                                Return bOriginShown AndAlso bGrid AndAlso bSnap AndAlso bOrigin AndAlso Main.mnuItemDisplayOrigin.Checked AndAlso Not Main.mnuitemUseIntellisnap.Checked
                                                                            End Function)
        StartTests.CloseMain(s)
    End Sub

    ''' <summary>
    ''' Zoom, pan origin, adjacencies, undo and redo, edit surface, run SBEM and historic results.
    ''' </summary>
    Private Shared Sub Scenario_ToolbarViewAndEdit(ByVal s As UiScript)
        Dim iScale As Integer
        NewPlan(s)
        s.Check("zoom in, out and extents", Function()
                                                iScale = Main.Transforms.ScaleLevel
                                                UiDriver.ClickToolbar(Main.btnZoomIn)
                                                Dim bIn As Boolean = Main.Transforms.ScaleLevel = iScale + 1
                                                UiDriver.ClickToolbar(Main.btnZoomOut)
                                                Dim bOut As Boolean = Main.Transforms.ScaleLevel = iScale
                                                Main.btnPanUp.PerformClick()
                                                UiDriver.ClickToolbar(Main.btnPanOrigin)
                                                Dim bOrigin As Boolean = Main.Transforms.PanningMatrix.IsIdentity
                                                UiDriver.ClickToolbar(Main.btnZoomExtents)
                                                Return bIn AndAlso bOut AndAlso bOrigin AndAlso Main.Transforms.ScaleLevel = 1
                                            End Function)
        s.Do("calculate adjacencies", Sub() UiDriver.ClickToolbar(Main.btnUpdateAdjacencies))
        s.WaitFor("adjacencies calculated, with an undo entry", Function() PriraRia.basGlobal.g_bAdjacenciesCalculated AndAlso Main.btnUndo.Enabled)
        s.Do("undo", Sub() UiDriver.ClickToolbar(Main.btnUndo))
        s.WaitFor("redo possible", Function() Main.btnRedo.Enabled)
        s.Do("redo", Sub() UiDriver.ClickToolbar(Main.btnRedo))
        s.WaitFor("undo possible again", Function() Main.btnUndo.Enabled AndAlso Not Main.btnRedo.Enabled)
        s.Do("edit surface", Sub() UiDriver.ClickToolbar(Main.btnEditSurface))
        s.WaitFor("no surface node", Function() UiDriver.AnswerMessageBox("No Surface Node Selected", "OK"))
        s.Do("run SBEM", Sub() UiDriver.ClickToolbar(Main.btnCalculate))
        s.WaitFor("asks for a saved project first", Function() UiDriver.AnswerMessageBox("you need to save your current Carbon Checker project", "OK"))
        s.Do("historic results", Sub() UiDriver.ClickToolbar(Main.btnShowResults))
        s.WaitFor("none yet", Function() UiDriver.AnswerMessageBox("No Historic Results Found", "OK"))
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    ''' <summary>
    ''' Waits for the dialog, clicks its button once the dialog can take the click, and waits until
    ''' it is gone.
    ''' </summary>
    Private Shared Sub CloseDialog(Of T As System.Windows.Forms.Form)(ByVal s As UiScript, ByVal pDescription As String, ByVal pButton As Func(Of T, System.Windows.Forms.Button))
        Dim bSeen As Boolean = False
        s.WaitFor(pDescription, Function()
                                    Dim f = UiDriver.FindForm(Of T)()
                                    If f Is Nothing Then Return bSeen
                                    bSeen = True
                                    If pButton(f).CanSelect Then pButton(f).PerformClick()
                                    Return False
                                End Function)
    End Sub

    Private Shared Function CloseFileDialog(ByVal pTitle As String) As Boolean
        Dim f = System.Linq.Enumerable.FirstOrDefault(UiDriver.Forms(), Function(x) x.Text = pTitle)
        If f Is Nothing Then Return False
        Return UiDriver.ClickButton(f, "Cancel")
    End Function

    ''' <summary>
    ''' The buttons that open a dialog: each opens the dialog its menu item opens.
    ''' </summary>
    Private Shared Sub Scenario_ToolbarDialogs(ByVal s As UiScript)
        ' Mono's ErrorProvider refuses the project settings' blink rate of 0 when it shows an
        ' error; the dialog opens after that message, which is not this test's subject.
        s.AlwaysAnswer("'0' is not a valid value for Interval", "OK")
        ' The licence stand-in refuses every licence, which About reports.
        s.AlwaysAnswer("License is in invalid state", "OK")
        NewPlan(s)
        s.Do("save", Sub() UiDriver.ClickToolbar(Main.btnSave))
        s.WaitFor("save dialog", Function() CloseFileDialog("Save Carbon Checker Project"))
        s.Do("open", Sub() UiDriver.ClickToolbar(Main.btnOpen))
        s.WaitFor("open dialog", Function() CloseFileDialog("Open Carbon Checker Project"))
        s.Do("CAD", Sub() UiDriver.ClickToolbar(Main.btnCAD))
        s.WaitFor("attach CAD dialog", Function() CloseFileDialog("Attach CAD File"))
        s.Check("CAD button released", Function() Not Main.btnCAD.Pushed)
        s.Do("PDF", Sub() UiDriver.ClickToolbar(Main.btnPDF))
        s.WaitFor("attach PDF dialog", Function() CloseFileDialog("Attach PDF File"))
        s.Do("picture", Sub() UiDriver.ClickToolbar(Main.btnPicture))
        s.WaitFor("attach picture dialog", Function() CloseFileDialog("Attach Picture"))
        s.Do("project settings", Sub() UiDriver.ClickToolbar(Main.btnProjectSettings))
        s.WaitFor("its buttons inside the dialog", Function()
                                                      Dim f = UiDriver.FindForm(Of PriraRia.frmProjectSettings)()
                                                      Return f IsNot Nothing AndAlso f.btnCancel.Bottom <= f.ClientSize.Height
                                                  End Function)
        CloseDialog(Of PriraRia.frmProjectSettings)(s, "project settings dialog", Function(f) f.btnCancel)
        s.Do("compass", Sub() UiDriver.ClickToolbar(Main.btnCompass))
        CloseDialog(Of PriraRia.frmCompass)(s, "compass dialog", Function(f) f.btnCancel)
        s.Do("about", Sub() UiDriver.ClickToolbar(Main.btnAbout))
        CloseDialog(Of PriraRia.frmAbout)(s, "about dialog", Function(f) f.btnOK)
        s.Do("3D view", Sub() UiDriver.ClickToolbar(Main.btn3DView))
        CloseDialog(Of PriraRia.frm3DView)(s, "3D view", Function(f) f.btnOK)
        s.Do("new", Sub() UiDriver.ClickToolbar(Main.btnNew))
        s.WaitFor("project wizard offered", Function() UiDriver.AnswerMessageBox("Project Wizard", "No"))
        StartTests.CloseMain(s)
    End Sub

#End Region

End Class
