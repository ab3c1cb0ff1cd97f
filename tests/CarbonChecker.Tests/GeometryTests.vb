''' <summary>
''' Geometry: zone editing, the zone clipboard, merging, adjacencies, surfaces and openings, the
''' validity report, the compass, the 3D view and the tracing backgrounds. The jobs run as UI
''' scenarios through basMain.Main on zones drawn on the plan (see UiDriver and PlanViewTests).
''' </summary>
<Collection("UI")>
Partial Public Class GeometryTests

#Region "Tests"

    <Theory>
    <InlineData("EditZoneDimensions")>
    <InlineData("EditZoneIn3D")>
    <InlineData("EditZoneIn3DRefused")>
    <InlineData("CopyPasteWithDepth")>
    <InlineData("RotateMoveDelete")>
    <InlineData("ZoneAttributesAndMerge")>
    <InlineData("Adjacencies")>
    <InlineData("VeryCloseAdjacencyOfASlantingWall")>
    <InlineData("OverlapInValidityReport")>
    <InlineData("Compass")>
    <InlineData("View3D")>
    <InlineData("CADBackground")>
    <InlineData("PictureBackground")>
    <InlineData("PDFBackground")>
    <InlineData("WindowOnWall")>
    Public Sub ZoneJob_Works(ByVal pScenario As String)
        Dim r = UiDriver.RunScenario(pScenario, UiDriver.NewHome(), Nothing, "")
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

    Private Shared Sub Mouse(ByVal pKind As String, ByVal x As Integer, ByVal y As Integer)
        UiDriver.Mouse(Main.pnlLayer, pKind, System.Windows.Forms.MouseButtons.Left, x, y)
    End Sub

    ''' <summary>
    ''' Answers the first open dialog of type T: pAction fills it in and clicks its button.
    ''' </summary>
    Private Shared Sub Answer(Of T As System.Windows.Forms.Form)(ByVal s As UiScript, ByVal pDescription As String, ByVal pAction As Action(Of T))
        s.WaitFor(pDescription, Function() UiDriver.FindForm(Of T)() IsNot Nothing)
        s.Do(pDescription, Sub() pAction(UiDriver.FindForm(Of T)()))
    End Sub

    Private Shared Sub SetValue(ByVal pNud As System.Windows.Forms.NumericUpDown, ByVal pValue As Decimal)
        pNud.Value = pValue
        pNud.Text = pValue.ToString()
    End Sub

    ''' <summary>
    ''' A new project and a rectangle zone of 120 x 80 pixels at (x, y), 3 m deep.
    ''' </summary>
    Private Shared Sub NewPlan(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        s.Do("grid and snapping off", Sub()
                                           Main.Grid.UseGrid = False
                                           PriraRia.clsSettings.IntellisnapOn = False
                                       End Sub)
    End Sub

    Private Shared Sub DrawZone(ByVal s As UiScript, ByVal x As Integer, ByVal y As Integer)
        Dim iZones As Integer
        s.Do("rectangle mode, drag a rectangle", Sub()
                                                     iZones = Zones.Count
                                                     UiDriver.ClickToolbar(Main.btnRectangularZone)
                                                     Mouse("Down", x, y)
                                                     Mouse("Move", x + 120, y + 80)
                                                     Mouse("Up", x + 120, y + 80)
                                                 End Sub)
        Answer(Of PriraRia.frmZoneSettings)(s, "depth 3 m", Sub(f)
                                                             SetValue(f.nudDepth, 3)
                                                             f.cmdOK.PerformClick()
                                                         End Sub)
        s.WaitFor("zone added", Function() Zones.Count = iZones + 1)
    End Sub

    ''' <summary>
    ''' Selects the zone under (x, y) in selection mode, as a click does.
    ''' </summary>
    Private Shared Sub SelectAt(ByVal s As UiScript, ByVal x As Integer, ByVal y As Integer, Optional ByVal pAdd As Boolean = False)
        s.Do("click the zone at " & x & "," & y, Sub()
                                                      UiDriver.ClickToolbar(Main.btnSelect)
                                                      If Not pAdd Then PriraRia.basGeometry.DeSelectAllZones()
                                                      Mouse("Down", x, y)
                                                      Mouse("Up", x, y)
                                                  End Sub)
    End Sub

    Private Shared Sub CloseUnsaved(ByVal s As UiScript)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Sub Scenario_EditZoneDimensions(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        SelectAt(s, 150, 140)
        s.Do("Zone > Edit Zone Dimensions", Sub() Main.mnuEditZoneViaDimensionsMain.PerformClick())
        Answer(Of PriraRia.frmZoneSettings)(s, "width 10 m, height 5 m", Sub(f)
                                                                            SetValue(f.nudWidth, 10)
                                                                            SetValue(f.nudHeight, 5)
                                                                            f.cmdOK.PerformClick()
                                                                        End Sub)
        s.WaitFor("openings will be removed", Function() UiDriver.FindForm(Of PriraRia.frmShowWarning)() IsNot Nothing)
        s.Check("the whole warning shows, above the check box", Function()
                                                                    Dim f = UiDriver.FindForm(Of PriraRia.frmShowWarning)()
                                                                    Dim l = f.lblWarningMessage
                                                                    Return l.Height >= System.Windows.Forms.TextRenderer.MeasureText(l.Text, l.Font, New System.Drawing.Size(l.Width, 0), System.Windows.Forms.TextFormatFlags.WordBreak).Height _
                                                                        AndAlso l.Bottom <= f.pnlMessage.ClientSize.Height
                                                                End Function)
        s.Do("OK", Sub() UiDriver.ClickButton(UiDriver.FindForm(Of PriraRia.frmShowWarning)(), "OK"))
        s.WaitFor("the zone is 10 x 5 m, 150 m3", Function() Math.Abs(Zone(0).GetFloorAreaInMetres() - 50) < 0.01 AndAlso Math.Abs(Zone(0).GetVolumeInMetres() - 150) < 0.1)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_EditZoneIn3D(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        SelectAt(s, 150, 140)
        s.Do("Zone > Edit Zone in 3D", Sub() Main.mnuEditZoneIn3DMain.PerformClick())
        Dim dVolume As Single
        Answer(Of PriraRia.frm3DZone)(s, "tick the top vertices' z, adjust by 1 m, OK", Sub(f)
                                                                                          dVolume = Zone(0).GetVolumeInMetres()
                                                                                          For iRow As Integer = 1 To f.Grid1.Rows - 1
                                                                                              If PriraRia.basMain.SafeCSng(f.Grid1.Cell(iRow, 6).Text) > 2.9 Then f.Grid1.Cell(iRow, 5).Text = "1"
                                                                                          Next
                                                                                          SetValue(f.nudAdjust, 1)
                                                                                          f.btnAdjustSelected.PerformClick()
                                                                                          f.btnOK.PerformClick()
                                                                                      End Sub)
        Answer(Of PriraRia.frmShowWarning)(s, "no longer edited by dimensions: OK", Sub(f) UiDriver.ClickButton(f, "OK"))
        s.WaitFor("the zone is 4 m high", Function() Math.Abs(Zone(0).GetVolumeInMetres() - dVolume * 4 / 3) < 0.1 AndAlso Zone(0).ZoneEditedIn3D)
        CloseUnsaved(s)
    End Sub

    ''' <summary>
    ''' One top vertex raised: the editor refuses the crooked faces, and after the refusal's OK it
    ''' still answers Cancel.
    ''' </summary>
    Private Shared Sub Scenario_EditZoneIn3DRefused(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        SelectAt(s, 150, 140)
        s.Do("Zone > Edit Zone in 3D", Sub() Main.mnuEditZoneIn3DMain.PerformClick())
        Answer(Of PriraRia.frm3DZone)(s, "raise one top vertex by 1 m, OK", Sub(f)
                                                                              For iRow As Integer = 1 To f.Grid1.Rows - 1
                                                                                  If PriraRia.basMain.SafeCSng(f.Grid1.Cell(iRow, 6).Text) > 2.9 Then f.Grid1.Cell(iRow, 5).Text = "1" : Exit For
                                                                              Next
                                                                              SetValue(f.nudAdjust, 1)
                                                                              f.btnAdjustSelected.PerformClick()
                                                                              f.btnOK.PerformClick()
                                                                          End Sub)
        Answer(Of PriraRia.frmShowWarning)(s, "no longer edited by dimensions: OK", Sub(f) UiDriver.ClickButton(f, "OK"))
        Answer(Of PriraRia.frmReportVerticesOfFace)(s, "the refusal: OK", Sub(f) f.btnOK.PerformClick())
        s.WaitFor("the refusal is closed", Function() UiDriver.FindForm(Of PriraRia.frmReportVerticesOfFace)() Is Nothing)
        Answer(Of PriraRia.frm3DZone)(s, "Cancel", Sub(f) f.btnCancel.PerformClick())
        s.WaitFor("the editor is closed, the zone unchanged", Function() UiDriver.FindForm(Of PriraRia.frm3DZone)() Is Nothing AndAlso Not Zone(0).ZoneEditedIn3D)
        CloseUnsaved(s)
    End Sub

    Private Shared Function BoundingBox(ByVal pZone As PriraRia.clsZone) As PriraRia.cls3DCoord()
        Dim bbMin As PriraRia.cls3DCoord = Nothing
        Dim bbMax As PriraRia.cls3DCoord = Nothing
        PriraRia.basGraphics.GetBoundingBox(pZone.Polyhedron.Vertices, bbMin, bbMax)
        Return New PriraRia.cls3DCoord() {bbMin, bbMax}
    End Function

    Private Shared Function InMetres(ByVal pAbstract As Single) As Single
        Return PriraRia.basGeometry.ConvertAbstractToMetres(pAbstract)
    End Function

    Private Shared Sub Scenario_CopyPasteWithDepth(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        SelectAt(s, 150, 140)
        s.Do("Zone > Copy, Zone > Paste", Sub()
                                              Main.mnuCopyZoneMain.PerformClick()
                                              Main.mnuPasteZoneMain.PerformClick()
                                          End Sub)
        Answer(Of PriraRia.frmPasteDepthChange)(s, "depth change 2 m", Sub(f)
                                                                           SetValue(f.nudDepth, 2)
                                                                           f.cmdOK.PerformClick()
                                                                       End Sub)
        s.WaitFor("a second zone of the same size, 2 m higher, selected and in the tree", Function() Zones.Count = 2 AndAlso Zone(1).Name <> Zone(0).Name _
                      AndAlso Math.Abs(Zone(1).GetVolumeInMetres() - Zone(0).GetVolumeInMetres()) < 0.001 _
                      AndAlso Math.Abs(InMetres(BoundingBox(Zone(1))(0).Z - BoundingBox(Zone(0))(0).Z) - 2) < 0.001 _
                      AndAlso PriraRia.basGlobalSettings.g_ZonesSelected.Contains(Zone(1)) AndAlso Main.tvBuilding.Nodes(0).Nodes(0).Nodes.Count = 2)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_RotateMoveDelete(ByVal s As UiScript)
        Dim bb() As PriraRia.cls3DCoord = Nothing
        NewPlan(s)
        DrawZone(s, 100, 100)
        DrawZone(s, 300, 100)
        SelectAt(s, 150, 140)
        s.Do("Zone > Rotate", Sub()
                                  bb = BoundingBox(Zone(0))
                                  Main.mnuRotateZoneMain.PerformClick()
                              End Sub)
        Answer(Of PriraRia.frmRotate)(s, "90 degrees", Sub(f)
                                                           SetValue(f.nudRotate, 90)
                                                           f.btnOK.PerformClick()
                                                       End Sub)
        s.WaitFor("width and depth swapped", Function()
                                                 Dim bbNow = BoundingBox(Zone(0))
                                                 Return Math.Abs((bbNow(1).X - bbNow(0).X) - (bb(1).Y - bb(0).Y)) < 0.01 AndAlso Math.Abs((bbNow(1).Y - bbNow(0).Y) - (bb(1).X - bb(0).X)) < 0.01
                                             End Function)
        s.Do("Zone > Move Zones Precisely", Sub()
                                                bb = BoundingBox(Zone(0))
                                                Main.mnuMoveZonesMain.PerformClick()
                                            End Sub)
        Answer(Of PriraRia.frmMoveZonesPrecisely)(s, "by (1, 2, 3) m", Sub(f)
                                                                          SetValue(f.nudXCoordinateShift, 1)
                                                                          SetValue(f.nudYCoordinateShift, 2)
                                                                          SetValue(f.nudZCoordinateShift, 3)
                                                                          f.btnOK.PerformClick()
                                                                      End Sub)
        s.WaitFor("moved by (1, -2, 3) m in the model's axes", Function()
                                                                   Dim bbNow = BoundingBox(Zone(0))
                                                                   Return Math.Abs(InMetres(bbNow(0).X - bb(0).X) - 1) < 0.001 AndAlso Math.Abs(InMetres(bbNow(0).Y - bb(0).Y) + 2) < 0.001 _
                                                                       AndAlso Math.Abs(InMetres(bbNow(0).Z - bb(0).Z) - 3) < 0.001
                                                               End Function)
        SelectAt(s, 350, 140)
        s.Do("Zone > Delete", Sub() Main.mnuDeleteZoneMain.PerformClick())
        s.WaitFor("delete confirmed", Function() UiDriver.AnswerMessageBox("", "Yes") OrElse (Zones.Count = 1))
        s.WaitFor("one zone left, the first, one node", Function() Zones.Count = 1 AndAlso Zone(0).Name = "New Zone" AndAlso Main.tvBuilding.Nodes(0).Nodes(0).Nodes.Count = 1)
        CloseUnsaved(s)
    End Sub

    ''' <summary>
    ''' Two zones side by side: the first at (100, 100), the second sharing its right-hand wall.
    ''' </summary>
    Private Shared Sub TwoZones(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        DrawZone(s, 220, 100)
    End Sub

    Private Shared Sub Scenario_ZoneAttributesAndMerge(ByVal s As UiScript)
        TwoZones(s)
        SelectAt(s, 150, 140)
        s.Do("copy the first zone's attributes", Sub()
                                                     Zone(0).MechanicalExhaust = True
                                                     Zone(0).HepaFilters = True
                                                     Main.mnuCopyZoneAttributesMain.PerformClick()
                                                 End Sub)
        SelectAt(s, 280, 140)
        s.Do("paste them on the second", Sub() Main.mnuPasteZoneAttributesMain.PerformClick())
        Answer(Of PriraRia.frmZonePasteAttribSel)(s, "ventilation and exhaust only", Sub(f)
                                                                                        f.ctlZonePasteAttribSel.ZoneAttribSelNone()
                                                                                        f.ctlZonePasteAttribSel.chkZonePasteAttrib_Ventilation_Exhaust.Checked = True
                                                                                        f.btnOK.PerformClick()
                                                                                    End Sub)
        s.WaitFor("the second zone has the first's exhaust and filters", Function() Zone(1).MechanicalExhaust AndAlso Zone(1).HepaFilters)
        SelectAt(s, 150, 140)
        s.Do("Zone > Merge Zone", Sub() Main.mnuMergeZoneMain.PerformClick())
        Answer(Of PriraRia.frmMergeZone)(s, "tick the neighbour", Sub(f)
                                                                      f.lstAdjacentZones.SetItemChecked(f.lstAdjacentZones.Items.IndexOf(Zone(1).Name), True)
                                                                      f.btnOK.PerformClick()
                                                                  End Sub)
        s.WaitFor("the first is the master of the second", Function() Zone(0).ZoneType = PriraRia.eZoneType.MASTER AndAlso Zone(1).ZoneType = PriraRia.eZoneType.SLAVE AndAlso Zone(1).MasterZone = Zone(0).Name)
        SelectAt(s, 280, 140)
        s.Do("Zone > Remove Merge on the second", Sub() Main.mnuRemoveMergeMain.PerformClick())
        s.WaitFor("both unmerged", Function() Zone(0).ZoneType = PriraRia.eZoneType.NOTMERGED AndAlso Zone(1).ZoneType = PriraRia.eZoneType.NOTMERGED AndAlso Zone(1).MasterZone = "")
        CloseUnsaved(s)
    End Sub

    Private Shared Function Node(ByVal ParamArray pPath() As Integer) As System.Windows.Forms.TreeNode
        Dim n As System.Windows.Forms.TreeNode = Main.tvBuilding.Nodes(0).Nodes(0)
        For Each i In pPath
            n = n.Nodes(i)
        Next
        Return n
    End Function

    Private Shared Function Adjacencies(ByVal pZone As PriraRia.clsZone) As System.Collections.Generic.List(Of PriraRia.clsAdjacency)
        Return System.Linq.Enumerable.ToList(System.Linq.Enumerable.Cast(Of PriraRia.clsAdjacency)(pZone.Adjacencies))
    End Function

    Private Shared Sub Scenario_Adjacencies(ByVal s As UiScript)
        Dim dWall As Single
        TwoZones(s)
        s.Do("Project > Calculate Adjacencies", Sub()
                                                    dWall = Metres(80) * 3
                                                    Main.mnuUpdateAdjacencies.PerformClick()
                                                End Sub)
        s.WaitFor("one adjacency each way, of the shared wall's area, under the east and west walls", Function() PriraRia.basGlobal.g_bAdjacenciesCalculated _
                      AndAlso Adjacencies(Zone(0)).Count = 1 AndAlso Adjacencies(Zone(0))(0).AdjacentZoneName = Zone(1).Name AndAlso Math.Abs(Adjacencies(Zone(0))(0).AreaInMetres - dWall) < 0.01 _
                      AndAlso Adjacencies(Zone(1)).Count = 1 AndAlso Adjacencies(Zone(1))(0).AdjacentZoneName = Zone(0).Name AndAlso Math.Abs(Adjacencies(Zone(1))(0).AreaInMetres - dWall) < 0.01 _
                      AndAlso Node(0, 3).Text.Contains("(East)") AndAlso Node(0, 3).Nodes.Count = 1 AndAlso Node(1, 5).Nodes.Count = 1)
        s.Do("Edit Adjacency on the east wall's adjacency node", Sub()
                                                                     Main.tvBuilding.SelectedNode = Node(0, 3, 0)
                                                                     Main.mnuEditAdjacency.PerformClick()
                                                                 End Sub)
        Answer(Of PriraRia.frmEditAdjacency)(s, "area 2 m2", Sub(f)
                                                                 SetValue(f.nudAdjacencyArea, 2)
                                                                 f.btnOK.PerformClick()
                                                             End Sub)
        s.WaitFor("the adjacency is 2 m2, marked as edited", Function() Math.Abs(Adjacencies(Zone(0))(0).AreaInMetres - 2) < 0.001 AndAlso Node(0, 3, 0).Text.Contains("2m") AndAlso PriraRia.basGlobal.g_bAdjacenciesEdited)
        s.Do("Surface > Manually Define External Adjacency on the north wall", Sub()
                                                                                   Main.tvBuilding.SelectedNode = Node(0, 2)
                                                                                   Main.mnuManuallyDefineExternalAdjacencyMain.PerformClick()
                                                                               End Sub)
        Answer(Of PriraRia.frmEditManualSurfaceAdjacency)(s, "40% to the ground", Sub(f)
                                                                                     SetValue(f.nudGroundPercentage, 40)
                                                                                     f.btnOK.PerformClick()
                                                                                 End Sub)
        s.WaitFor("the north wall is 40% underground", Function() Math.Abs(CType(Zone(0).Surfaces(2), PriraRia.clsSurface).AdjacenciesForThisSurfaceFromZoneNotSavedExtra.UndergroundAdjacencyAreaInMetres - 0.4 * Metres(120) * 3) < 0.01)
        CloseUnsaved(s)
    End Sub

    ''' <summary>
    ''' The second zone's west wall slants from 1 px east to 1 px west of the first zone's east wall.
    ''' The very close adjacency takes the slant from 0.375 px inside the east wall to 0.4 px
    ''' outside it, 0.775 px of the 2 px across the wall's 80 px.
    ''' </summary>
    Private Shared Sub Scenario_VeryCloseAdjacencyOfASlantingWall(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        s.Do("freehand mode, four corners east of the first zone, then C", Sub()
                                                                                UiDriver.ClickToolbar(Main.btnFreehandZone)
                                                                                For Each pt In New System.Drawing.Point() {New System.Drawing.Point(221, 100), New System.Drawing.Point(340, 100), New System.Drawing.Point(340, 180), New System.Drawing.Point(219, 180)}
                                                                                    UiDriver.Mouse(Main.pnlLayer, "Move", System.Windows.Forms.MouseButtons.None, pt.X, pt.Y)
                                                                                    UiDriver.Mouse(Main.pnlLayer, "Down", System.Windows.Forms.MouseButtons.Left, pt.X, pt.Y)
                                                                                Next
                                                                                UiDriver.KeyUp(Main, System.Windows.Forms.Keys.C)
                                                                            End Sub)
        Answer(Of PriraRia.frmZoneSettings)(s, "depth 3 m", Sub(f)
                                                             SetValue(f.nudDepth, 3)
                                                             f.cmdOK.PerformClick()
                                                         End Sub)
        s.WaitFor("zone added", Function() Zones.Count = 2)
        s.Do("Project > Calculate Adjacencies", Sub() Main.mnuUpdateAdjacencies.PerformClick())
        s.WaitFor("one very close adjacency, 31 px of the slanting wall", Function() PriraRia.basGlobal.g_bAdjacenciesCalculated AndAlso Zone(0).VeryCloseAdjacencies.Count = 1 _
                      AndAlso Math.Abs(CType(Zone(0).VeryCloseAdjacencies(1), PriraRia.clsAdjacency).AreaInMetres - Metres(40 * 0.775) * 3) < 0.01)
        CloseUnsaved(s)
    End Sub

    Private Shared Sub Scenario_OverlapInValidityReport(ByVal s As UiScript)
        NewPlan(s)
        DrawZone(s, 100, 100)
        DrawZone(s, 160, 140)
        s.Check("both zones marked as intersecting", Function() Zone(0).Intersect AndAlso Zone(1).Intersect)
        s.Do("the side Geometry button", Sub() Main.btnBuildingGeometry.PerformClick())
        Dim sLog As String = ""
        Answer(Of PriraRia.frmReportInformation)(s, "the report", Sub(f)
                                                                     sLog = f.txtLog.Text
                                                                     f.btnOK.PerformClick()
                                                                 End Sub)
        s.WaitFor("names both zones as intersecting", Function() sLog.Contains("Zone New Zone on Layer 1 intersects with another zone.") AndAlso sLog.Contains("Zone New Zone(1) on Layer 1 intersects with another zone."))
        CloseUnsaved(s)
    End Sub

    Private Shared Function WallOrientations(ByVal pZone As PriraRia.clsZone) As System.Collections.Generic.List(Of Single)
        Dim lst As New System.Collections.Generic.List(Of Single)
        For Each f As PriraRia.clsFace In pZone.Polyhedron.Faces
            If f.FaceType = PriraRia.eFaceType.Wall Then lst.Add(f.GetOrientationInDegrees())
        Next
        Return lst
    End Function

    Private Shared Sub Scenario_Compass(ByVal s As UiScript)
        Dim lstBefore As System.Collections.Generic.List(Of Single) = Nothing
        NewPlan(s)
        DrawZone(s, 100, 100)
        s.Do("Tools > Compass", Sub()
                                    lstBefore = WallOrientations(Zone(0))
                                    Main.mnuItemCompass.PerformClick()
                                End Sub)
        Answer(Of PriraRia.frmCompass)(s, "north at 30 degrees", Sub(f)
                                                                     SetValue(f.nudNorthDirectionInDegrees, 30)
                                                                     f.btnSet.PerformClick()
                                                                     f.btnOK.PerformClick()
                                                                 End Sub)
        s.WaitFor("each wall turned by 30 degrees, the tree too", Function()
                                                                      Dim lstNow = WallOrientations(Zone(0))
                                                                      For i As Integer = 0 To lstNow.Count - 1
                                                                          If Math.Abs(lstNow(i) - (lstBefore(i) + 330) Mod 360) > 0.01 Then Return False
                                                                      Next
                                                                      Return lstNow.Count = 4 AndAlso Node(0, 2).Text.Contains("Degrees from North = 330 ")
                                                                  End Function)
        CloseUnsaved(s)
    End Sub

    ''' <summary>
    ''' Answers the open file dialog (Mono's) with pFile: its second combo box holds the file name.
    ''' </summary>
    Private Shared Function AnswerFileDialog(ByVal pFile As String, ByVal pButton As String) As Boolean
        Dim f = System.Linq.Enumerable.FirstOrDefault(UiDriver.Forms(), Function(x) x.GetType().FullName.Contains("CommonDialog"))
        If f Is Nothing Then Return False
        System.Linq.Enumerable.ElementAt(System.Linq.Enumerable.Where(System.Linq.Enumerable.OfType(Of System.Windows.Forms.ComboBox)(f.Controls), Function(c) c.GetType() Is GetType(System.Windows.Forms.ComboBox)), 1).Text = pFile
        Return UiDriver.ClickButton(f, pButton)
    End Function

    ''' <summary>
    ''' How many pixels (of every fourth) differ from the picture's corner, its background.
    ''' </summary>
    Private Shared Function DrawnPixels(ByVal pFile As String) As Integer
        Dim n As Integer = 0
        Using bm As New System.Drawing.Bitmap(pFile)
            Dim cBack = bm.GetPixel(0, 0)
            For x As Integer = 0 To bm.Width - 1 Step 2
                For y As Integer = 0 To bm.Height - 1 Step 2
                    If bm.GetPixel(x, y) <> cBack Then n += 1
                Next
            Next
        End Using
        Return n
    End Function

    Private Shared Sub Scenario_View3D(ByVal s As UiScript)
        Dim sFile As String = System.IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "view3d.jpg")
        NewPlan(s)
        DrawZone(s, 100, 100)
        s.Do("Project > 3D View", Sub() Main.mnu3DView.PerformClick())
        Answer(Of PriraRia.frm3DView)(s, "solid and translucent, isometric, save the image", Sub(f)
                                                                                               f.chkSolid.Checked = True
                                                                                               f.chkTranslucency.Checked = True
                                                                                               f.btnResetPlanView.PerformClick()
                                                                                               f.btnResetIsometricView.PerformClick()
                                                                                               f.btnSaveImage.PerformClick()
                                                                                           End Sub)
        s.WaitFor("saved as a JPEG", Function() AnswerFileDialog(sFile, "Save"))
        s.WaitFor("the image shows the zone", Function() System.IO.File.Exists(sFile) AndAlso DrawnPixels(sFile) > 100)
        Answer(Of PriraRia.frm3DView)(s, "outline only, copy the image, OK", Sub(f)
                                                                             f.chkSolid.Checked = False
                                                                             f.chkOutline.Checked = True
                                                                             f.btnCopyImage.PerformClick()
                                                                             f.btnOK.PerformClick()
                                                                         End Sub)
        ' Mono's X11 clipboard takes no images, so the copy is only seen to end without an error.
        s.WaitFor("closed without an error", Function() UiDriver.FindForm(Of PriraRia.frm3DView)() Is Nothing AndAlso UiDriver.MessageBoxForm() Is Nothing)
        s.Do("Project > 3D View again", Sub() Main.mnu3DView.PerformClick())
        Answer(Of PriraRia.frm3DView)(s, "solid again, OK", Sub(f)
                                                                f.chkSolid.Checked = True
                                                                f.btnOK.PerformClick()
                                                            End Sub)
        s.WaitFor("closed, still translucent", Function() UiDriver.FindForm(Of PriraRia.frm3DView)() Is Nothing AndAlso PriraRia.basGlobal.g_bTranslucency)
        CloseUnsaved(s)
    End Sub

    ''' <summary>
    ''' A DXF drawing 10000 x 5000 units: its outline and a diagonal up to the right.
    ''' </summary>
    Private Shared Function WriteDxf() As String
        Dim sFile As String = System.IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "plan.dxf")
        System.IO.File.WriteAllText(sFile, String.Join(vbLf, New String() {"0", "SECTION", "2", "ENTITIES",
            "0", "LWPOLYLINE", "8", "0", "70", "1", "10", "0", "20", "0", "10", "10000", "20", "0", "10", "10000", "20", "5000", "10", "0", "20", "5000",
            "0", "LINE", "8", "0", "10", "0", "20", "0", "11", "2000", "21", "5000",
            "0", "ENDSEC", "0", "EOF"}) & vbLf)
        Return sFile
    End Function

    Private Shared Sub Scenario_CADBackground(ByVal s As UiScript)
        Dim sFile As String = Nothing
        NewPlan(s)
        DrawZone(s, 100, 100)
        s.Do("CAD Import > Attach CAD File", Sub()
                                                 sFile = WriteDxf()
                                                 Main.mnuItemAttachCAD.PerformClick()
                                             End Sub)
        s.WaitFor("the DXF chosen", Function() AnswerFileDialog(sFile, "Open"))
        Answer(Of PriraRia.frmCADOptions)(s, "in millimetres", Sub(f)
                                                                   f.optMillimetres.Checked = True
                                                                   f.btnOK.PerformClick()
                                                               End Sub)
        Answer(Of PriraRia.frmShowWarning)(s, "you may need to zoom: OK", Sub(f) UiDriver.ClickButton(f, "OK"))
        s.WaitFor("attached and shown, 10 x 5 m", Function() PriraRia.basGlobal.g_CADImage IsNot Nothing AndAlso Main.mnuItemViewCADFile.Checked _
                      AndAlso Math.Abs(CSng(UiDriver.GetField(Main, "m_CADWorldWidthInMetres")) - 10) < 0.001 AndAlso Math.Abs(CSng(UiDriver.GetField(Main, "m_CADWorldHeightInMetres")) - 5) < 0.001)
        s.Do("CAD Import > CAD Options", Sub() Main.mnuCADOptions.PerformClick())
        Answer(Of PriraRia.frmCADOptions)(s, "a scale of 1:500 of metres", Sub(f)
                                                                                f.optUserDefined.Checked = True
                                                                                SetValue(f.nudUserDefined, 0.0005D)
                                                                                f.btnOK.PerformClick()
                                                                            End Sub)
        s.WaitFor("the user defined scale confirmed", Function() UiDriver.AnswerMessageBox("user defined scale", "Yes"))
        s.WaitFor("5 x 2.5 m", Function() Math.Abs(CSng(UiDriver.GetField(Main, "m_CADWorldWidthInMetres")) - 5) < 0.001 AndAlso Math.Abs(CSng(UiDriver.GetField(Main, "m_CADWorldHeightInMetres")) - 2.5) < 0.001)
        s.Do("CAD Import > View CAD File off, then Detach", Sub()
                                                                 Main.mnuItemViewCADFile.PerformClick()
                                                                 Main.mnuItemDetachCAD.PerformClick()
                                                             End Sub)
        s.WaitFor("detached", Function() PriraRia.basGlobal.g_CADImage Is Nothing AndAlso Not Main.mnuItemDetachCAD.Enabled)
        CloseUnsaved(s)
    End Sub

    ''' <summary>
    ''' Measures a line on a tracing background's picture: two clicks 200 pixels apart in measuring
    ''' mode, then its length, 1.5 m. Returns the line's length in picture units.
    ''' </summary>
    Private Shared Function MeasureUnitOfMetres(ByVal pPanel As System.Windows.Forms.Control, ByVal pAddMeasureUnit As System.Windows.Forms.ToolStripButton, ByVal pControl As Object) As Double
        pAddMeasureUnit.PerformClick()
        For Each x In New Integer() {100, 300}
            UiDriver.Mouse(pPanel, "Down", System.Windows.Forms.MouseButtons.Left, x, 120)
            UiDriver.Mouse(pPanel, "Up", System.Windows.Forms.MouseButtons.Left, x, 120)
        Next
        pControl.MeasureLengthInMetres = 1.5
        Return 200 / CType(UiDriver.GetField(pControl, "_transforms"), PriraRia.clsPictureBoxTransforms).ZoomValue
    End Function

    Private Shared Sub Scenario_PictureBackground(ByVal s As UiScript)
        Dim sFile As String = System.IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "plan.png")
        Dim dLine As Double
        NewPlan(s)
        s.Do("CAD Import > Attach Picture", Sub()
                                                Using bm As New System.Drawing.Bitmap(400, 200)
                                                    Using g = System.Drawing.Graphics.FromImage(bm)
                                                        g.Clear(System.Drawing.Color.White)
                                                        g.DrawRectangle(System.Drawing.Pens.Blue, 20, 20, 360, 160)
                                                    End Using
                                                    bm.Save(sFile, System.Drawing.Imaging.ImageFormat.Png)
                                                End Using
                                                Main.mnuItemAttachPicture.PerformClick()
                                            End Sub)
        s.WaitFor("the picture chosen", Function() AnswerFileDialog(sFile, "Open"))
        Answer(Of PriraRia.frmPictureOptions)(s, "a measure unit of 1.5 m", Sub(f)
                                                                              dLine = MeasureUnitOfMetres(f.ctlPictureBoxMeasure.pnlPictureBox, f.ctlPictureBoxMeasure.tbBtnAddMeasureUnit, f.ctlPictureBoxMeasure)
                                                                              f.cmdOK.PerformClick()
                                                                          End Sub)
        Answer(Of PriraRia.frmShowWarning)(s, "you may need to zoom: OK", Sub(f) UiDriver.ClickButton(f, "OK"))
        s.WaitFor("attached and shown, 1.5 m to the line", Function() PriraRia.basGlobal.g_Picture IsNot Nothing AndAlso Main.mnuItemViewPicture.Checked AndAlso Main.Enabled _
                      AndAlso Math.Abs(PriraRia.basGlobal.g_PictureScaleFactor * dLine - 1.5) < 0.001)
        s.Do("CAD Import > Detach Picture", Sub() Main.mnuItemDetachPicture.PerformClick())
        s.WaitFor("detached", Function() PriraRia.basGlobal.g_Picture Is Nothing AndAlso Not Main.mnuItemDetachPicture.Enabled)
        StartTests.CloseMain(s)
    End Sub

    ''' <summary>
    ''' A PDF of one page, 400 x 200 points, with a frame.
    ''' </summary>
    Private Shared Function WritePdf() As String
        Dim sFile As String = System.IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "plan.pdf")
        Dim sContent As String = "0 0 1 RG 20 20 360 160 re S"
        Dim objs() As String = {"<</Type/Catalog/Pages 2 0 R>>", "<</Type/Pages/Kids[3 0 R]/Count 1>>",
            "<</Type/Page/Parent 2 0 R/MediaBox[0 0 400 200]/Contents 4 0 R>>",
            "<</Length " & sContent.Length & ">>" & vbLf & "stream" & vbLf & sContent & vbLf & "endstream"}
        Dim sb As New System.Text.StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New System.Collections.Generic.List(Of Integer)
        For i As Integer = 0 To objs.Length - 1
            offsets.Add(sb.Length)
            sb.Append((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
        Next
        Dim iXref As Integer = sb.Length
        sb.Append("xref" & vbLf & "0 " & (objs.Length + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each o In offsets
            sb.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        sb.Append("trailer" & vbLf & "<</Size " & (objs.Length + 1) & "/Root 1 0 R>>" & vbLf & "startxref" & vbLf & iXref & vbLf & "%%EOF" & vbLf)
        System.IO.File.WriteAllText(sFile, sb.ToString(), System.Text.Encoding.ASCII)
        Return sFile
    End Function

    Private Shared Sub Scenario_PDFBackground(ByVal s As UiScript)
        Dim sFile As String = Nothing
        Dim dLine As Double
        NewPlan(s)
        s.Do("CAD Import > Attach PDF File", Sub()
                                                 sFile = WritePdf()
                                                 Main.mnuItemAttachPDF.PerformClick()
                                             End Sub)
        s.WaitFor("the PDF chosen", Function() AnswerFileDialog(sFile, "Open"))
        Answer(Of PriraRia.frmPDFOptionsPicBoxMeasure)(s, "a measure unit of 1.5 m", Sub(f)
                                                                                       dLine = MeasureUnitOfMetres(f.ctlPDFPictureBoxMeasure.pnlPictureBox, f.ctlPDFPictureBoxMeasure.tbBtnAddMeasureUnit, f.ctlPDFPictureBoxMeasure)
                                                                                       f.cmdOK.PerformClick()
                                                                                   End Sub)
        Answer(Of PriraRia.frmShowWarning)(s, "you may need to zoom: OK", Sub(f) UiDriver.ClickButton(f, "OK"))
        s.WaitFor("attached and shown", Function() PriraRia.basGlobal.g_PDFDocumentSelectedPageImage IsNot Nothing AndAlso Main.mnuItemViewPDFFile.Checked AndAlso Main.Enabled _
                      AndAlso PriraRia.basGlobal.g_PDFDocumentMeasureDone AndAlso Math.Abs(PriraRia.basGlobal.g_PDFDocumentMeasureUnitLengthInMetres - 1.5) < 0.001)
        s.Do("CAD Import > Detach PDF File", Sub() Main.mnuItemDetachPDF.PerformClick())
        s.WaitFor("detached", Function() PriraRia.basGlobal.g_PDFDocumentSelectedPageImage Is Nothing AndAlso Not Main.mnuItemDetachPDF.Enabled)
        StartTests.CloseMain(s)
    End Sub

    Private Shared Function Wall(ByVal pZone As PriraRia.clsZone, ByVal pIndex As Integer) As PriraRia.clsSurface
        Return CType(pZone.Surfaces(pIndex), PriraRia.clsSurface)
    End Function

    ''' <summary>
    ''' The opaque area of a zone's surface: its area less its windows'.
    ''' </summary>
    Private Shared Function OpaqueArea(ByVal pZone As PriraRia.clsZone, ByVal pIndex As Integer) As Single
        Dim oFace = CType(pZone.Polyhedron.Faces(pIndex), PriraRia.clsFace)
        Return oFace.GetAreaInMetres(pZone.Polyhedron) * (1 - Wall(pZone, pIndex).GetCurrentGlazingFraction(oFace, pZone.Polyhedron))
    End Function

    Private Shared Sub Scenario_WindowOnWall(ByVal s As UiScript)
        Dim dOpaque As Single
        NewPlan(s)
        DrawZone(s, 100, 100)
        s.Do("Surface > Edit Surface on the north wall", Sub()
                                                             dOpaque = OpaqueArea(Zone(0), 2)
                                                             Main.tvBuilding.SelectedNode = Node(0, 2)
                                                             Main.mnuEditSurfaceMain.PerformClick()
                                                         End Sub)
        Answer(Of PriraRia.frmSurface)(s, "rectangular window mode, drag a rectangle", Sub(f)
                                                                                            Dim p = f.pnlSurface
                                                                                            Dim rWall = CType(UiDriver.GetField(f, "m_PolygonSurface"), PriraRia.clsPolygonSurface).GraphicsPathWorld.GetBounds()
                                                                                            Dim x = CInt(rWall.X + rWall.Width / 2), y = CInt(rWall.Y + rWall.Height / 2)
                                                                                            UiDriver.ClickToolbar(f.btnRectangularWindow)
                                                                                            UiDriver.Mouse(p, "Down", System.Windows.Forms.MouseButtons.Left, x - 10, y - 10)
                                                                                            UiDriver.Mouse(p, "Move", System.Windows.Forms.MouseButtons.Left, x + 10, y + 10)
                                                                                            UiDriver.Mouse(p, "Up", System.Windows.Forms.MouseButtons.Left, x + 10, y + 10)
                                                                                        End Sub)
        Answer(Of PriraRia.frmOpeningSettings)(s, "0.5 x 0.5 m", Sub(f)
                                                                    SetValue(f.nudWidth, 0.5D)
                                                                    SetValue(f.nudHeight, 0.5D)
                                                                    f.cmdOK.PerformClick()
                                                                End Sub)
        s.WaitFor("the window in the editor", Function() UiDriver.FindForm(Of PriraRia.frmSurface)() IsNot Nothing AndAlso UiDriver.FindForm(Of PriraRia.frmOpeningSettings)() Is Nothing)
        Answer(Of PriraRia.frmSurface)(s, "OK", Sub(f)
                                                    f.btnOK.PerformClick()
                                                End Sub)
        s.WaitFor("the wall's opaque area less by 0.25 m2, the window in the tree", Function() UiDriver.FindForm(Of PriraRia.frmSurface)() Is Nothing _
                      AndAlso Math.Abs(OpaqueArea(Zone(0), 2) - (dOpaque - 0.25)) < 0.001 _
                      AndAlso System.Linq.Enumerable.Any(System.Linq.Enumerable.Cast(Of System.Windows.Forms.TreeNode)(Node(0, 2).Nodes), Function(n) n.Text.Contains("Window")))
        CloseUnsaved(s)
    End Sub


#End Region

End Class

''' <summary>
''' Rules of the geometry the jobs rest on, in-process: orientation sectors, the areas of an
''' adjacency taken through the polygon wrapper, and when an adjacency counts as edited.
''' </summary>
Public Class GeometryRulesTests

    <Theory>
    <InlineData(0.0F, "North")>
    <InlineData(22.49F, "North")>
    <InlineData(22.5F, "North_East")>
    <InlineData(112.5F, "South_East")>
    <InlineData(202.5F, "South_West")>
    <InlineData(337.49F, "North_West")>
    <InlineData(337.5F, "North")>
    <InlineData(-1.0F, "Horizontal")>
    Public Sub Orientation_FallsInTheSectorCentredOnItsCompassPoint(ByVal pDegrees As Single, ByVal pExpected As String)
        Assert.Equal(pExpected, PriraRia.basGeometry.MapOrientationToOrientationSBEM(pDegrees).ToString())
    End Sub

    <Fact>
    Public Sub Orientation_NotANumber_IsRefused()
        ' A degenerate face's normal gives no angle; it falls in no sector.
        Assert.Throws(Of Exception)(Function() PriraRia.basGeometry.MapOrientationToOrientationSBEM(Single.NaN))
    End Sub

    ''' <summary>
    ''' An adjacency of two side by side polygons, 2 x 1 m and 1 x 1 m, in abstract units.
    ''' </summary>
    Private Shared Function TwoPartAdjacency(ByVal pAdjacentZone As String) As PriraRia.clsAdjacency
        Dim m As Single = PriraRia.basGeometry.ConvertMetresToAbstract(1)
        Dim a As New PriraRia.clsAdjacency With {.ThisZoneName = "A", .AdjacentZoneName = pAdjacentZone, .AdjacentSurfaceNumber = 3}
        a.AreaPolygons2D.Add(New System.Drawing.PointF() {New System.Drawing.PointF(0, 0), New System.Drawing.PointF(2 * m, 0), New System.Drawing.PointF(2 * m, m), New System.Drawing.PointF(0, m)})
        a.AreaPolygons2D.Add(New System.Drawing.PointF() {New System.Drawing.PointF(2 * m, 0), New System.Drawing.PointF(3 * m, 0), New System.Drawing.PointF(3 * m, m), New System.Drawing.PointF(2 * m, m)})
        Return a
    End Function

    <Fact>
    Public Sub AdjacencyArea_IsTheSumOfItsPolygons_InMetres()
        Dim a = TwoPartAdjacency("B")
        Assert.Equal(3.0, a.GetAreaInMetresDefaultFromPolygons(), 3)
        Assert.Equal(3.0, a.GetWidthInMetres(), 3)
        Assert.Equal(1.0, a.GetHeightInMetres(), 3)
    End Sub

    <Fact>
    Public Sub AdjacencyArea_OfAMaterialAdjacency_IsItsMaterialPolygons()
        ' Without an adjacent zone the adjacency is one of material: its own polygon counts, not
        ' the area polygons.
        Dim a = TwoPartAdjacency("")
        Dim m As Single = PriraRia.basGeometry.ConvertMetresToAbstract(1)
        a.MaterialAdjacencyGpcPolygon.AddContour(New PriraRia.GpcWrapper.VertexList(New System.Drawing.PointF() {
            New System.Drawing.PointF(0, 0), New System.Drawing.PointF(m, 0), New System.Drawing.PointF(m, 0.5F * m), New System.Drawing.PointF(0, 0.5F * m)}), False)
        Assert.Equal(0.5, a.GetAreaInMetresDefaultFromPolygons(), 3)
    End Sub

    <Fact>
    Public Sub Adjacency_CountsAsEdited_OnlyBeyondThreeDecimals()
        Dim a = TwoPartAdjacency("B")
        a.AreaInMetres = 3.0F
        a.AreaInMetresSetOriginalToCalculated()
        a.AreaInMetres = 3.0004F
        Assert.False(a.IsEditedManually())
        a.AreaInMetres = 2.0F
        Assert.True(a.IsEditedManually())
    End Sub

End Class
