''' <summary>
''' Surfaces and openings: in the surface editor doors, parts and their constructions, separation
''' lines, solar collectors, thermal bridges, glazing percentage, undo and redo, an opening copied
''' and pasted through the context menus; from the tree the window, door, part and collector nodes,
''' surface thickness, floor holes, perimeter length; global window settings. The scenarios run
''' through basMain.Main on a zone drawn on the plan, with the helpers of GeometryTests (this is
''' more of that class).
''' </summary>
Partial Public Class GeometryTests

#Region "Tests"

    <Theory>
    <InlineData("DoorOnWall")>
    <InlineData("PartWithOwnConstruction")>
    <InlineData("SeparationLineMoved")>
    <InlineData("SolarCollectorOnWall")>
    <InlineData("ThermalBridgeKept")>
    <InlineData("GlazingPercentage")>
    <InlineData("WindowNodeSettings")>
    <InlineData("DoorNodeSettings")>
    <InlineData("WindowDeletedFromTree")>
    <InlineData("PartConstructionFromTree")>
    <InlineData("SurfaceThickness")>
    <InlineData("FloorHole")>
    <InlineData("PerimeterLength")>
    <InlineData("GlobalWindows")>
    <InlineData("UndoRedoInEditor")>
    <InlineData("CopyPasteOpening")>
    Public Sub SurfaceJob_Works(ByVal pScenario As String)
        Dim r = UiDriver.RunScenario(pScenario, UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

#End Region

#Region "Scenarios (run in the child process)"

    ''' <summary>
    ''' Opens the surface editor on the zone's surface pIndex (2: the north wall) through the
    ''' Surface menu.
    ''' </summary>
    Private Shared Sub OpenEditor(ByVal s As UiScript, ByVal pIndex As Integer)
        s.Do("Surface > Edit Surface on surface " & pIndex, Sub()
                                                                Main.tvBuilding.SelectedNode = Node(0, pIndex)
                                                                Main.mnuEditSurfaceMain.PerformClick()
                                                            End Sub)
        s.WaitFor("the surface editor", Function() UiDriver.FindForm(Of PriraRia.frmSurface)() IsNot Nothing)
    End Sub

    ''' <summary>
    ''' The centre of the edited surface on the editor's panel.
    ''' </summary>
    Private Shared Function EditorCentre(ByVal f As PriraRia.frmSurface) As System.Drawing.Point
        Dim r = CType(UiDriver.GetField(f, "m_PolygonSurface"), PriraRia.clsPolygonSurface).GraphicsPathWorld.GetBounds()
        Return New System.Drawing.Point(CInt(r.X + r.Width / 2), CInt(r.Y + r.Height / 2))
    End Function

    ''' <summary>
    ''' In the editor, presses the toolbar button and drags a small rectangle about the centre.
    ''' </summary>
    Private Shared Sub DragInEditor(ByVal s As UiScript, ByVal pDescription As String, ByVal pButton As Func(Of PriraRia.frmSurface, System.Windows.Forms.ToolBarButton))
        Answer(Of PriraRia.frmSurface)(s, pDescription, Sub(f)
                                                            Dim c = EditorCentre(f)
                                                            UiDriver.ClickToolbar(pButton(f))
                                                            UiDriver.Mouse(f.pnlSurface, "Down", System.Windows.Forms.MouseButtons.Left, c.X - 10, c.Y - 10)
                                                            UiDriver.Mouse(f.pnlSurface, "Move", System.Windows.Forms.MouseButtons.Left, c.X + 10, c.Y + 10)
                                                            UiDriver.Mouse(f.pnlSurface, "Up", System.Windows.Forms.MouseButtons.Left, c.X + 10, c.Y + 10)
                                                        End Sub)
    End Sub

    Private Shared Sub EditorOK(ByVal s As UiScript)
        s.WaitFor("back in the editor", Function() UiDriver.FindForm(Of PriraRia.frmSurface)() IsNot Nothing AndAlso UiDriver.Forms().Count = 2)
        Answer(Of PriraRia.frmSurface)(s, "OK", Sub(f) f.btnOK.PerformClick())
        s.WaitFor("the editor closed", Function() UiDriver.FindForm(Of PriraRia.frmSurface)() Is Nothing)
    End Sub

    Private Shared Function FaceArea(ByVal pIndex As Integer) As Single
        Return CType(Zone(0).Polyhedron.Faces(pIndex), PriraRia.clsFace).GetAreaInMetres(Zone(0).Polyhedron)
    End Function

    Private Shared Function HasChild(ByVal pNode As System.Windows.Forms.TreeNode, ByVal pText As String) As Boolean
        Return System.Linq.Enumerable.Any(System.Linq.Enumerable.Cast(Of System.Windows.Forms.TreeNode)(pNode.Nodes), Function(n) n.Text.Contains(pText))
    End Function

    ''' <summary>
    ''' Once the context menu shows, clicks its item as the mouse does (through Mono's menu tracker,
    ''' which ends the menu and then runs the item).
    ''' </summary>
    Private Shared Sub ClickMenuItem(ByVal s As UiScript, ByVal pDescription As String, ByVal pItem As Func(Of System.Windows.Forms.MenuItem))
        Dim Tracker As Func(Of Object) = Function() UiDriver.GetField(pItem().Parent, "tracker")
        s.WaitFor("the context menu shows " & pDescription, Function() Tracker() IsNot Nothing AndAlso CBool(UiDriver.GetField(Tracker(), "active")))
        s.Do("click " & pDescription, Sub() Tracker().GetType().GetMethod("ExecFocusedItem", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(Tracker(), New Object() {pItem().Parent, pItem()}))
    End Sub

    Private Shared Sub AddWallConstruction(ByVal s As UiScript, ByVal pName As String)
        s.Do("an external wall construction " & pName, Sub() PriraRia.basGlobalSettings.WallExternalConstructions.Constructions.Add(New PriraRia.clsConstruction(PriraRia.clsConstruction.eConstructionVariant.Wall) With {.Name = pName}))
    End Sub

    Private Shared Sub Scenario_DoorOnWall(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        OpenEditor(s, 2)
        DragInEditor(s, "rectangular door mode, drag a rectangle", Function(f) f.btnRectangularDoor)
        Answer(Of PriraRia.frmOpeningSettings)(s, "1 x 2 m", Sub(f)
                                                                SetValue(f.nudWidth, 1)
                                                                SetValue(f.nudHeight, 2)
                                                                f.cmdOK.PerformClick()
                                                            End Sub)
        EditorOK(s)
        s.WaitFor("the wall less the door's 2 m2, the door in the tree", Function() Math.Abs(FaceArea(2) * Wall(Zone(0), 2).FractionOfSurfaceWithoutDoors(Zone(0).Polyhedron.Faces(2), Zone(0).Polyhedron) - (FaceArea(2) - 2)) < 0.001 _
                      AndAlso HasChild(Node(0, 2), "Door"))
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_PartWithOwnConstruction(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        AddWallConstruction(s, "Heavy wall")
        OpenEditor(s, 2)
        Answer(Of PriraRia.frmSurface)(s, "horizontal parts", Sub(f) UiDriver.ClickToolbar(f.btnPartsHorizontal))
        Answer(Of PriraRia.frmSurfaceSepLinePos)(s, "line at 1 m", Sub(f)
                                                                      SetValue(f.nudSepLinePos, 1)
                                                                      f.btnOK.PerformClick()
                                                                  End Sub)
        Answer(Of PriraRia.frmSurface)(s, "construction of part 1", Sub(f) UiDriver.ClickToolbar(f.btnConstructionPart1))
        Answer(Of PriraRia.frmEditType)(s, "not the default", Sub(f)
                                                                 f.chkExternalUseDefault.Checked = False
                                                                 f.cboExternalType.SelectedItem = "Heavy wall"
                                                                 f.btnOK.PerformClick()
                                                             End Sub)
        EditorOK(s)
        s.WaitFor("two parts, the upper of the heavy wall, both in the tree", Function() Wall(Zone(0), 2).Parts.Count = 2 AndAlso Wall(Zone(0), 2).PartForPartNumber(1).ExternalConstructionName = "Heavy wall" _
                      AndAlso Wall(Zone(0), 2).PartForPartNumber(2).ExternalConstructionName = "" AndAlso HasChild(Node(0, 2), "Part 1 of Surface 3") AndAlso HasChild(Node(0, 2), "Part 2 of Surface 3"))
        CloseUnsaved(s)
    End Sub

    ''' <summary>
    ''' Where the editor draws the separation line: its point in panel pixels.
    ''' </summary>
    Private Shared Function LineOnPanel(ByVal f As PriraRia.frmSurface) As System.Drawing.Point
        Dim l = CType(CType(UiDriver.GetField(f, "m_Surface"), PriraRia.clsSurface).Lines(0), PriraRia.clsSurfaceSeperationLine)
        Dim pt = l.LineData.TransformAbstractToWorld(f.Transforms)
        Return New System.Drawing.Point(CInt(pt.X), CInt(pt.Y))
    End Function

    Private Shared Sub Scenario_SeparationLineMoved(ByVal s As UiScript)
        Dim x0 As Integer
        NewPlan(s)
        DrawZone(s, 100, 100)
        OpenEditor(s, 2)
        Answer(Of PriraRia.frmSurface)(s, "vertical parts", Sub(f) UiDriver.ClickToolbar(f.btnPartsVertical))
        Answer(Of PriraRia.frmSurfaceSepLinePos)(s, "in the middle", Sub(f) f.btnOK.PerformClick())
        Answer(Of PriraRia.frmSurface)(s, "move line mode, press and release on the line", Sub(f)
                                                                                             Dim p = LineOnPanel(f)
                                                                                             x0 = p.X
                                                                                             UiDriver.ClickToolbar(f.btnPartsLineMove)
                                                                                             UiDriver.Mouse(f.pnlSurface, "Down", System.Windows.Forms.MouseButtons.Left, p.X, p.Y)
                                                                                             UiDriver.Mouse(f.pnlSurface, "Up", System.Windows.Forms.MouseButtons.Left, p.X, p.Y)
                                                                                         End Sub)
        s.WaitFor("the line stays", Function() Math.Abs(LineOnPanel(UiDriver.FindForm(Of PriraRia.frmSurface)()).X - x0) <= 1)
        Answer(Of PriraRia.frmSurface)(s, "move line mode, drag the line 30 pixels right", Sub(f)
                                                                                             Dim p = LineOnPanel(f)
                                                                                             x0 = p.X
                                                                                             UiDriver.ClickToolbar(f.btnPartsLineMove)
                                                                                             UiDriver.Mouse(f.pnlSurface, "Down", System.Windows.Forms.MouseButtons.Left, p.X, p.Y)
                                                                                             UiDriver.Mouse(f.pnlSurface, "Move", System.Windows.Forms.MouseButtons.Left, p.X + 30, p.Y)
                                                                                             UiDriver.Mouse(f.pnlSurface, "Up", System.Windows.Forms.MouseButtons.Left, p.X + 30, p.Y)
                                                                                         End Sub)
        s.WaitFor("the line moved with the mouse", Function() Math.Abs(LineOnPanel(UiDriver.FindForm(Of PriraRia.frmSurface)()).X - (x0 + 30)) <= 1)
        Answer(Of PriraRia.frmSurface)(s, "select lines mode, right-click the line", Sub(f)
                                                                                       Dim p = LineOnPanel(f)
                                                                                       UiDriver.ClickToolbar(f.btnPartsLinesSelect)
                                                                                       UiDriver.Mouse(f.pnlSurface, "Down", System.Windows.Forms.MouseButtons.Right, p.X, p.Y)
                                                                                       UiDriver.Mouse(f.pnlSurface, "Up", System.Windows.Forms.MouseButtons.Right, p.X, p.Y)
                                                                                   End Sub)
        ClickMenuItem(s, "Move Line Precisely", Function() UiDriver.FindForm(Of PriraRia.frmSurface)().mnuCtxSeperationLineMoveLinePrecisely)
        Answer(Of PriraRia.frmSurfaceSepLinePos)(s, "at 0.25 m", Sub(f)
                                                                    SetValue(f.nudSepLinePos, 0.25D)
                                                                    f.btnOK.PerformClick()
                                                                End Sub)
        EditorOK(s)
        s.WaitFor("the wall's parts are 3 and 1.5 m2", Function() Math.Abs(Wall(Zone(0), 2).PartForPartNumber(1).GetAreaInMetres() - 3) < 0.001 AndAlso Math.Abs(Wall(Zone(0), 2).PartForPartNumber(2).GetAreaInMetres() - 1.5) < 0.001)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_SolarCollectorOnWall(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        OpenEditor(s, 2)
        DragInEditor(s, "rectangular collector mode, drag a rectangle", Function(f) f.btnTSCRectangular)
        Answer(Of PriraRia.frmTSCOnSurfaceSettings)(s, "1 x 1.5 m", Sub(f)
                                                                       SetValue(f.nudWidth, 1)
                                                                       SetValue(f.nudHeight, 1.5D)
                                                                       f.cmdOK.PerformClick()
                                                                   End Sub)
        EditorOK(s)
        s.WaitFor("a collector of 1.5 m2 on the wall, in the tree", Function() Wall(Zone(0), 2).TSCOnSurface IsNot Nothing AndAlso Math.Abs(Wall(Zone(0), 2).TSCOnSurface.GetArea() - 1.5) < 0.001 _
                      AndAlso HasChild(Node(0, 2), "Solar"))
        RightClickNode(s, "the collector's node", Function() ChildNode(Node(0, 2), "Solar"))
        ClickMenuItem(s, "Delete Solar Collector", Function() Main.mnuctxTSCOnSurfaceDeleteTSCOnSurface)
        s.WaitFor("no collector on the wall nor in the tree", Function() Wall(Zone(0), 2).TSCOnSurface Is Nothing AndAlso ChildNode(Node(0, 2), "Solar") Is Nothing)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_ThermalBridgeKept(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        OpenEditor(s, 2)
        Answer(Of PriraRia.frmSurface)(s, "thermal bridge settings", Sub(f) UiDriver.ClickToolbar(f.btnEditThermSettings))
        Answer(Of PriraRia.frmExtraThermalBridgeSettings)(s, "one row: 2 x 3 m at 0.5", Sub(f)
                                                                                           f.btnAdd.PerformClick()
                                                                                           f.gridExtraThermalBridgeSettings.Cell(1, 1).Text = "2"
                                                                                           f.gridExtraThermalBridgeSettings.Cell(1, 2).Text = "3"
                                                                                           f.gridExtraThermalBridgeSettings.Cell(1, 3).Text = "0.5"
                                                                                           f.gridExtraThermalBridgeSettings.Cell(1, 4).Text = "lintel"
                                                                                           f.btnOK.PerformClick()
                                                                                       End Sub)
        EditorOK(s)
        s.WaitFor("the wall keeps it", Function()
                                           Dim a = Wall(Zone(0), 2).ExtraThermalBridgeSettingsArraylist
                                           Return a.Count = 1 AndAlso CType(a(0), PriraRia.clsExtraThermalBridgeSetting).Psi = 0.5 AndAlso CType(a(0), PriraRia.clsExtraThermalBridgeSetting).Description = "lintel"
                                       End Function)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_GlazingPercentage(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        OpenEditor(s, 2)
        Answer(Of PriraRia.frmSurface)(s, "glazing percentage", Sub(f) UiDriver.ClickToolbar(f.btnGlazingPercentage))
        Answer(Of PriraRia.frmGlazingPercentage)(s, "25%", Sub(f)
                                                              f.optGlazingPercentage.Checked = True
                                                              SetValue(f.nudGlazingPercentage, 25)
                                                              SetValue(f.ctlWindowAspectRatioGlazingPercentage.nudGlazingAspectRatio, 1.5D)
                                                              f.btnOK.PerformClick()
                                                          End Sub)
        EditorOK(s)
        s.WaitFor("the wall is 75% opaque, its window's ratio 1.5, in the tree", Function() Math.Abs(OpaqueArea(Zone(0), 2) - 0.75 * FaceArea(2)) < 0.001 _
                      AndAlso Math.Abs(Wall(Zone(0), 2).GetOverrideWindow().AspectRatioForCalc - 1.5) < 0.0001 AndAlso HasChild(Node(0, 2), "Window 1"))
        CloseUnsaved(s)
    End Sub

    ''' <summary>
    ''' Draws an opening of pWidth x pHeight m on the north wall in the surface editor (the
    ''' toolbar button's mode) and closes the editor with OK.
    ''' </summary>
    Private Shared Sub AddOpening(ByVal s As UiScript, ByVal pButton As Func(Of PriraRia.frmSurface, System.Windows.Forms.ToolBarButton), ByVal pWidth As Decimal, ByVal pHeight As Decimal)
        OpenEditor(s, 2)
        DragInEditor(s, "draw an opening", pButton)
        Answer(Of PriraRia.frmOpeningSettings)(s, pWidth & " x " & pHeight & " m", Sub(f)
                                                                                     SetValue(f.nudWidth, pWidth)
                                                                                     SetValue(f.nudHeight, pHeight)
                                                                                     f.cmdOK.PerformClick()
                                                                                 End Sub)
        EditorOK(s)
    End Sub

    Private Shared Function ChildNode(ByVal pNode As System.Windows.Forms.TreeNode, ByVal pText As String) As System.Windows.Forms.TreeNode
        Return System.Linq.Enumerable.FirstOrDefault(System.Linq.Enumerable.Cast(Of System.Windows.Forms.TreeNode)(pNode.Nodes), Function(n) n.Text.StartsWith(pText))
    End Function

    Private Shared Function Opening(ByVal i As Integer) As PriraRia.clsOpening
        Return CType(Wall(Zone(0), 2).Openings(i), PriraRia.clsOpening)
    End Function

    Private Shared Sub Scenario_WindowNodeSettings(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        AddOpening(s, Function(f) f.btnRectangularWindow, 1, 1)
        s.Do("Window > Window Settings on the window's node", Sub()
                                                                   Main.tvBuilding.SelectedNode = ChildNode(Node(0, 2), "Window 1")
                                                                   Main.mnuEditWindowSettingsMain.PerformClick()
                                                               End Sub)
        Answer(Of PriraRia.frmWindow)(s, "frame factor 0.3, brise soleil", Sub(f)
                                                                            SetValue(f.nudFrameFactor, 0.3D)
                                                                            f.chkBriseSoleil.Checked = True
                                                                            f.btnOK.PerformClick()
                                                                        End Sub)
        s.WaitFor("the window has them", Function() Math.Abs(Opening(0).FrameFactor - 0.3) < 0.0001 AndAlso Opening(0).BriseSoleil)
        s.Do("Window > Window Aspect Ratio", Sub() Main.mnuEditWindowAspectRatioMain.PerformClick())
        Answer(Of PriraRia.frmWindowAspectRatio)(s, "overridden: 3, Cancel", Sub(f)
                                                                               f.ctlWindowAspectRatioSurfaceWhole.chkAspectRatioOverride.Checked = True
                                                                               SetValue(f.ctlWindowAspectRatioSurfaceWhole.nudAspectRatio, 3)
                                                                               f.btnCancel.PerformClick()
                                                                           End Sub)
        s.WaitFor("the window keeps its own ratio", Function() UiDriver.FindForm(Of PriraRia.frmWindowAspectRatio)() Is Nothing AndAlso Opening(0).AspectRatioUseDefault)
        s.Do("Window > Window Aspect Ratio again", Sub() Main.mnuEditWindowAspectRatioMain.PerformClick())
        Answer(Of PriraRia.frmWindowAspectRatio)(s, "overridden: 2", Sub(f)
                                                                       f.ctlWindowAspectRatioSurfaceWhole.chkAspectRatioOverride.Checked = True
                                                                       SetValue(f.ctlWindowAspectRatioSurfaceWhole.nudAspectRatio, 2)
                                                                       f.btnOK.PerformClick()
                                                                   End Sub)
        s.WaitFor("the calculation takes 2 for the window", Function() Not Opening(0).AspectRatioUseDefault AndAlso Math.Abs(Opening(0).AspectRatioForCalc - 2) < 0.0001)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_DoorNodeSettings(ByVal s As UiScript)
        Dim sType As String = Nothing
        NewPlan(s)
        DrawZone(s, 100, 100)
        s.Do("a door construction", Sub() PriraRia.basGlobalSettings.DoorConstructions.Constructions.Add(New PriraRia.clsConstruction(PriraRia.clsConstruction.eConstructionVariant.Door) With {.Name = "Steel door"}))
        AddOpening(s, Function(f) f.btnRectangularDoor, 1, 2)
        s.Do("Door > Edit Door Construction on the door's node", Sub()
                                                                       Main.tvBuilding.SelectedNode = ChildNode(Node(0, 2), "Door 1")
                                                                       Main.mnuEditDoorConstructionMain.PerformClick()
                                                                   End Sub)
        Answer(Of PriraRia.frmEditTypeSingle)(s, "the steel door", Sub(f)
                                                                      f.chkUseDefault.Checked = False
                                                                      f.cboType.SelectedItem = "Steel door"
                                                                      f.btnOK.PerformClick()
                                                                  End Sub)
        s.WaitFor("the door is of steel", Function() Opening(0).ConstructionOrGlassName = "Steel door")
        s.Do("Door > Door Settings", Sub() Main.mnuEditDoorSettingsMain.PerformClick())
        Answer(Of PriraRia.frmDoor)(s, "the last door type", Sub(f)
                                                                f.cboDoorType.SelectedIndex = f.cboDoorType.Items.Count - 1
                                                                sType = f.cboDoorType.Text
                                                                f.btnOK.PerformClick()
                                                            End Sub)
        s.WaitFor("the door has that type", Function() sType <> "" AndAlso Opening(0).DoorType = sType)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_WindowDeletedFromTree(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        AddOpening(s, Function(f) f.btnRectangularWindow, 1, 1)
        s.Do("Window > Delete Window on the window's node", Sub()
                                                                 Main.tvBuilding.SelectedNode = ChildNode(Node(0, 2), "Window 1")
                                                                 Main.mnuDeleteWindowsMain.PerformClick()
                                                             End Sub)
        s.WaitFor("no window on the wall nor in the tree, the wall opaque", Function() Wall(Zone(0), 2).Openings.Count = 0 AndAlso ChildNode(Node(0, 2), "Window") Is Nothing _
                      AndAlso Math.Abs(OpaqueArea(Zone(0), 2) - FaceArea(2)) < 0.001)
        CloseUnsaved(s)
    End Sub

    ''' <summary>
    ''' Right-clicks the node in the tree, as a user opens its context menu.
    ''' </summary>
    Private Shared Sub RightClickNode(ByVal s As UiScript, ByVal pDescription As String, ByVal pNode As Func(Of System.Windows.Forms.TreeNode))
        s.Do("right-click " & pDescription, Sub()
                                                Dim n = pNode()
                                                n.EnsureVisible()
                                                Dim p = New System.Drawing.Point(n.Bounds.X + 5, n.Bounds.Y + n.Bounds.Height \ 2)
                                                UiDriver.Mouse(Main.tvBuilding, "Down", System.Windows.Forms.MouseButtons.Right, p.X, p.Y)
                                                UiDriver.Mouse(Main.tvBuilding, "Up", System.Windows.Forms.MouseButtons.Right, p.X, p.Y)
                                            End Sub)
    End Sub

    Private Shared Sub Scenario_PartConstructionFromTree(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        AddWallConstruction(s, "Heavy wall")
        OpenEditor(s, 2)
        Answer(Of PriraRia.frmSurface)(s, "vertical parts", Sub(f) UiDriver.ClickToolbar(f.btnPartsVertical))
        Answer(Of PriraRia.frmSurfaceSepLinePos)(s, "in the middle", Sub(f) f.btnOK.PerformClick())
        EditorOK(s)
        RightClickNode(s, "the second part's node", Function() ChildNode(Node(0, 2), "Part 2"))
        ClickMenuItem(s, "Edit Surface Construction For Part 2", Function() Main.mnuEditSurfaceConstructionInformation_SurfacePart)
        Answer(Of PriraRia.frmEditType)(s, "the heavy wall outside", Sub(f)
                                                                        f.chkExternalUseDefault.Checked = False
                                                                        f.cboExternalType.SelectedItem = "Heavy wall"
                                                                        f.btnOK.PerformClick()
                                                                    End Sub)
        s.WaitFor("the second part is of the heavy wall, the first of the default", Function() Wall(Zone(0), 2).PartForPartNumber(2).ExternalConstructionName = "Heavy wall" _
                      AndAlso Wall(Zone(0), 2).PartForPartNumber(1).ExternalConstructionName = "")
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_SurfaceThickness(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        s.Do("Surface > Surface Thickness on the north wall", Sub()
                                                                   Main.tvBuilding.SelectedNode = Node(0, 2)
                                                                   Main.mnuEditSurfaceThicknessMain.PerformClick()
                                                               End Sub)
        Answer(Of PriraRia.frmEditSurfaceThickness)(s, "0.35 m", Sub(f)
                                                                    SetValue(f.nudThickness, 0.35D)
                                                                    f.btnOK.PerformClick()
                                                                End Sub)
        s.WaitFor("the wall is 0.35 m thick", Function() Math.Abs(InMetres(CType(Zone(0).Polyhedron.Faces(2), PriraRia.clsFace).SurfaceThickness) - 0.35) < 0.0001)
        CloseUnsaved(s)
    End Sub

    Private Shared Function FloorIndex() As Integer
        For i As Integer = 0 To Zone(0).Polyhedron.Faces.Count - 1
            If CType(Zone(0).Polyhedron.Faces(i), PriraRia.clsFace).FaceType = PriraRia.eFaceType.Floor Then Return i
        Next
        Return -1
    End Function

    Private Shared Sub Scenario_FloorHole(ByVal s As UiScript)
        Dim dFloor As Single
        NewPlan(s)
        DrawZone(s, 100, 100)
        s.Do("Surface > Edit Floor Hole on the floor", Sub()
                                                         dFloor = Zone(0).GetFloorAreaInMetres()
                                                         Main.tvBuilding.SelectedNode = Node(0, FloorIndex())
                                                         Main.mnuEditFloorHoleAndUnusedAreaMain.PerformClick()
                                                     End Sub)
        Answer(Of PriraRia.frmRoofOpenings)(s, "a hole of 0.4 m2", Sub(f)
                                                                      f.optHoleMetres.Checked = True
                                                                      SetValue(f.nudHoleMetres, 0.4D)
                                                                      f.btnOK.PerformClick()
                                                                  End Sub)
        s.WaitFor("the zone's floor area less 0.4 m2", Function() Math.Abs(Zone(0).GetFloorAreaInMetres() - (dFloor - 0.4)) < 0.001)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_PerimeterLength(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        s.Do("Surface > Edit Perimeter Length on the north wall", Sub()
                                                                       Main.tvBuilding.SelectedNode = Node(0, 2)
                                                                       Main.mnuEditPerimeterLengthMain.PerformClick()
                                                                   End Sub)
        Answer(Of PriraRia.frmPerimeterLength)(s, "exterior overridden: 4 m", Sub(f)
                                                                                 Dim v = f.ctlPerimeterLength1.vwuPerimeterLengthExterior
                                                                                 v.chkOverride.Checked = True
                                                                                 SetValue(v.nudValue, 4)
                                                                                 f.btnOK.PerformClick()
                                                                             End Sub)
        s.WaitFor("the wall's exterior perimeter is 4 m", Function() Not Wall(Zone(0), 2).AdjacenciesForThisSurfaceFromZoneNotSavedExtra.PerimeterLengthExterior.ValueUseDefault _
                      AndAlso Math.Abs(Wall(Zone(0), 2).AdjacenciesForThisSurfaceFromZoneNotSavedExtra.PerimeterLengthExterior.ValueForCalcNoUpdate - 4) < 0.001)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_GlobalWindows(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        s.Do("Project > Global Windows Settings", Sub() Main.mnuGlobalWindowsSettings.PerformClick())
        Answer(Of PriraRia.frmGlobalWindows)(s, "40% on the walls, close", Sub(f)
                                                                              f.chkIncludeWalls.Checked = True
                                                                              SetValue(f.nudGlazingAbsolute, 40)
                                                                              f.btnSetAbsolute.PerformClick()
                                                                              f.btnClose.PerformClick()
                                                                          End Sub)
        s.WaitFor("each wall 60% opaque", Function()
                                              Dim n As Integer = 0
                                              For i As Integer = 0 To Zone(0).Surfaces.Count - 1
                                                  If CType(Zone(0).Polyhedron.Faces(i), PriraRia.clsFace).FaceType = PriraRia.eFaceType.Wall Then
                                                      If Math.Abs(OpaqueArea(Zone(0), i) - 0.6 * FaceArea(i)) < 0.001 Then n += 1
                                                  End If
                                              Next
                                              Return n = 4
                                          End Function)
        CloseUnsaved(s)
    End Sub

    Private Shared Function EditedSurface() As PriraRia.clsSurface
        Return CType(UiDriver.GetField(UiDriver.FindForm(Of PriraRia.frmSurface)(), "m_Surface"), PriraRia.clsSurface)
    End Function

    Private Shared Sub Scenario_UndoRedoInEditor(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        OpenEditor(s, 2)
        DragInEditor(s, "rectangular window mode, drag a rectangle", Function(f) f.btnRectangularWindow)
        Answer(Of PriraRia.frmOpeningSettings)(s, "0.5 x 0.5 m", Sub(f) f.cmdOK.PerformClick())
        s.WaitFor("the window drawn", Function() UiDriver.FindForm(Of PriraRia.frmOpeningSettings)() Is Nothing AndAlso EditedSurface().Openings.Count = 1)
        Answer(Of PriraRia.frmSurface)(s, "Undo", Sub(f) UiDriver.ClickToolbar(f.btnUndo))
        s.WaitFor("no window", Function() EditedSurface().Openings.Count = 0 AndAlso UiDriver.FindForm(Of PriraRia.frmSurface)().btnRedo.Enabled)
        Answer(Of PriraRia.frmSurface)(s, "Edit > Redo", Sub(f) f.mnuItemRedo.PerformClick())
        s.WaitFor("the window again", Function() EditedSurface().Openings.Count = 1)
        EditorOK(s)
        s.WaitFor("the window on the wall", Function() Wall(Zone(0), 2).Openings.Count = 1)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_CopyPasteOpening(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        OpenEditor(s, 2)
        DragInEditor(s, "rectangular window mode, drag a rectangle", Function(f) f.btnRectangularWindow)
        Answer(Of PriraRia.frmOpeningSettings)(s, "0.5 x 0.5 m", Sub(f)
                                                                    SetValue(f.nudWidth, 0.5D)
                                                                    SetValue(f.nudHeight, 0.5D)
                                                                    f.cmdOK.PerformClick()
                                                                End Sub)
        Answer(Of PriraRia.frmSurface)(s, "select mode, right-click the window", Sub(f)
                                                                                   Dim c = EditorCentre(f)
                                                                                   UiDriver.ClickToolbar(f.btnSelect)
                                                                                   UiDriver.Mouse(f.pnlSurface, "Down", System.Windows.Forms.MouseButtons.Right, c.X, c.Y)
                                                                                   UiDriver.Mouse(f.pnlSurface, "Up", System.Windows.Forms.MouseButtons.Right, c.X, c.Y)
                                                                               End Sub)
        ClickMenuItem(s, "Copy", Function() UiDriver.FindForm(Of PriraRia.frmSurface)().mnuCopyWindow)
        Answer(Of PriraRia.frmSurface)(s, "right-click the wall near its left side", Sub(f)
                                                                                       Dim r = CType(UiDriver.GetField(f, "m_PolygonSurface"), PriraRia.clsPolygonSurface).GraphicsPathWorld.GetBounds()
                                                                                       UiDriver.Mouse(f.pnlSurface, "Down", System.Windows.Forms.MouseButtons.Right, CInt(r.X) + 5, CInt(r.Y) + 5)
                                                                                       UiDriver.Mouse(f.pnlSurface, "Up", System.Windows.Forms.MouseButtons.Right, CInt(r.X) + 5, CInt(r.Y) + 5)
                                                                                   End Sub)
        ClickMenuItem(s, "Paste", Function() UiDriver.FindForm(Of PriraRia.frmSurface)().mnuPaste)
        EditorOK(s)
        s.WaitFor("two windows of 0.25 m2 on the wall, in the tree", Function() Wall(Zone(0), 2).Openings.Count = 2 AndAlso Math.Abs(OpaqueArea(Zone(0), 2) - (FaceArea(2) - 0.5)) < 0.001 _
                      AndAlso ChildNode(Node(0, 2), "Window 2") IsNot Nothing)
        CloseUnsaved(s)
    End Sub

#End Region

End Class
