''' <summary>
''' Surfaces and openings: the surface editor's doors, parts, separation lines, solar collectors,
''' thermal bridges and glazing percentage; the window, door and part nodes of the tree; floor
''' holes. The scenarios run through basMain.Main on a zone drawn on the plan, with the helpers of
''' GeometryTests (this is more of that class).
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
                                                                      Console.WriteLine("line min " & f.nudPosMin.Value & " max " & f.nudPosMax.Value & " val " & f.nudSepLinePos.Value)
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
        s.WaitFor("two parts, the first of the heavy wall, in the tree", Function()
                                                                     Dim w = Wall(Zone(0), 2)
                                                                     For Each n As System.Windows.Forms.TreeNode In Node(0, 2).Nodes
                                                                         Console.WriteLine("node " & n.Text)
                                                                     Next
                                                                     Return w.Parts.Count = 2 AndAlso w.PartForPartNumber(1).ExternalConstructionName = "Heavy wall" AndAlso w.PartForPartNumber(2).ExternalConstructionName = ""
                                                                 End Function)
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
        Answer(Of PriraRia.frmSurface)(s, "move line mode, drag the line 30 pixels right", Sub(f)
                                                                                             Dim p = LineOnPanel(f)
                                                                                             x0 = p.X
                                                                                             UiDriver.ClickToolbar(f.btnPartsLineMove)
                                                                                             UiDriver.Mouse(f.pnlSurface, "Down", System.Windows.Forms.MouseButtons.Left, p.X, p.Y)
                                                                                             UiDriver.Mouse(f.pnlSurface, "Move", System.Windows.Forms.MouseButtons.Left, p.X + 30, p.Y)
                                                                                             UiDriver.Mouse(f.pnlSurface, "Up", System.Windows.Forms.MouseButtons.Left, p.X + 30, p.Y)
                                                                                         End Sub)
        s.WaitFor("the line moved", Function()
                                        Dim f = UiDriver.FindForm(Of PriraRia.frmSurface)()
                                        Console.WriteLine("x " & x0 & " -> " & LineOnPanel(f).X)
                                        Return Math.Abs(LineOnPanel(f).X - (x0 + 30)) <= 1
                                    End Function)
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
        s.WaitFor("the wall's parts are 3 and 1.5 m2", Function()
                                                         Dim w = Wall(Zone(0), 2)
                                                         Console.WriteLine("areas " & w.PartForPartNumber(1).GetAreaInMetres() & " " & w.PartForPartNumber(2).GetAreaInMetres())
                                                         Return Math.Abs(w.PartForPartNumber(1).GetAreaInMetres() - 3) < 0.001 AndAlso Math.Abs(w.PartForPartNumber(2).GetAreaInMetres() - 1.5) < 0.001
                                                     End Function)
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
        s.WaitFor("a collector of 1.5 m2 on the wall, in the tree", Function()
                                                                        Console.WriteLine("tsc " & (Wall(Zone(0), 2).TSCOnSurface IsNot Nothing))
                                                                        Return Wall(Zone(0), 2).TSCOnSurface IsNot Nothing AndAlso Math.Abs(Wall(Zone(0), 2).TSCOnSurface.GetArea() - 1.5) < 0.001 AndAlso HasChild(Node(0, 2), "Solar")
                                                                    End Function)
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
                                           Console.WriteLine("tb " & a.Count)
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
        s.WaitFor("the wall is 75% opaque", Function()
                                                Console.WriteLine("opaque " & OpaqueArea(Zone(0), 2) & " of " & FaceArea(2))
                                                For Each n As System.Windows.Forms.TreeNode In Node(0, 2).Nodes
                                                    Console.WriteLine("node " & n.Text)
                                                Next
                                                Console.WriteLine("ar " & Wall(Zone(0), 2).GetOverrideWindow().AspectRatioForCalc)
                                                Return Math.Abs(OpaqueArea(Zone(0), 2) - 0.75 * FaceArea(2)) < 0.001
                                            End Function)
        CloseUnsaved(s)
    End Sub

#End Region

End Class
