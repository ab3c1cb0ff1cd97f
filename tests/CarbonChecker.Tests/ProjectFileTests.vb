''' <summary>
''' Project files: save, save as, open, the recent files, undo and redo, and opening files that are
''' damaged, too new, or old. The jobs run through the main window in a child process (UiDriver);
''' the recent list and the compressed undo snapshots also in this process.
''' </summary>
<Collection("UI")>
Public Class ProjectFileTests

#Region "Tests"

    <Fact>
    Public Sub DrawnProject_SavedClosedAndOpenedFromTheRecentList_IsTheSameBuilding()
        Dim sHome As String = UiDriver.NewHome()
        Dim r = UiDriver.RunScenario("SaveCloseOpenRecent", sHome, System.IO.Path.Combine(sHome, "drawn.ccz"), "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub Save_WritesTheSameFile_SaveAs_ANewOneThatLeadsTheRecentList()
        Dim sHome As String = UiDriver.NewHome()
        Dim r = UiDriver.RunScenario("SaveThenSaveAs", sHome, System.IO.Path.Combine(sHome, "first.ccz"), "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub UndoThenRedo_RestoresEachState()
        Dim r = UiDriver.RunScenario("UndoRedo", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    ''' <summary>
    ''' The newest file comes first; one opened again moves back to the top; only eight are kept,
    ''' and they come back from the registry in the same order.
    ''' </summary>
    <Fact>
    Public Sub RecentList_KeepsTheLastEightNewestFirst()
        Const KEY As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\RecentFileList"
        ' An empty list of this user's own, so none is taken over from the machine's key.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KEY).SetValue("NumberOfFiles", "0")
        Dim oList As New PriraRia.clsRecentFileList()
        For i As Integer = 1 To 10
            oList.AddFile("p" & i & ".ccz")
        Next
        oList.AddFile("p4.ccz")
        Dim asExpected = {"p3.ccz", "p5.ccz", "p6.ccz", "p7.ccz", "p8.ccz", "p9.ccz", "p10.ccz", "p4.ccz"}
        Assert.Equal(asExpected, Enumerable.Range(0, oList.Count).Select(Function(i) oList(i)).ToArray())

        oList.StoreInRegistry()
        Dim oRead As New PriraRia.clsRecentFileList()
        Assert.Equal(asExpected, Enumerable.Range(0, oRead.Count).Select(Function(i) oRead(i)).ToArray())
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(KEY)
    End Sub

    ''' <summary>
    ''' With compression on (Tools > Options), a snapshot is kept in a zip entry and read back whole.
    ''' </summary>
    <Fact>
    Public Sub CompressedUndoSnapshot_ReadsBackWhatWasWritten()
        Dim abData = Enumerable.Range(0, 50000).Select(Function(i) CByte(i Mod 7)).ToArray()
        Dim oEntry As New PriraRia.clsUndoRedoEntry(PriraRia.clsUndoRedoEntry.eUndoRedoEntryType.Compressed, "Add Zone", 1)
        oEntry.Create().Write(abData, 0, abData.Length)
        oEntry.Close()
        Assert.True(oEntry.BaseStreamForEntry.Length < abData.Length)

        Dim msRead As New System.IO.MemoryStream()
        oEntry.Open().CopyTo(msRead)
        Assert.Equal(abData, msRead.ToArray())
    End Sub

    ''' <summary>
    ''' An older unzipped .ccp: the older-version question, the repair and its log, then Save turns
    ''' it into a .ccz and keeps the old file as .ccp_old.
    ''' </summary>
    <Fact>
    Public Sub OlderCcp_IsRepairedOnOpening_AndSavedAsCcz()
        Dim sHome As String = UiDriver.NewHome()
        Dim sFile As String = System.IO.Path.Combine(sHome, "old.ccp")
        Dim r = UiDriver.RunScenario("OlderCcp", sHome, sFile, "")
        Assert.True(r.Passed, r.Output)
        Assert.True(System.IO.File.Exists(System.IO.Path.Combine(sHome, "old.ccz")))
        Assert.True(System.IO.File.Exists(System.IO.Path.Combine(sHome, "old.ccp_old")))
        Assert.False(System.IO.File.Exists(sFile))
    End Sub

    ''' <summary>
    ''' Each damaged file is refused with the program's message, and the project stays closed.
    ''' </summary>
    <Theory>
    <InlineData("Truncated.ccp")>
    <InlineData("NotAProject.ccz")>
    <InlineData("WrongPassword.ccz")>
    <InlineData("Newer.ccz")>
    <InlineData("ForeignType.ccz")>
    Public Sub BadFile_IsRefused(ByVal pFileName As String)
        Dim sHome As String = UiDriver.NewHome()
        Dim r = UiDriver.RunScenario("BadFile", sHome, System.IO.Path.Combine(sHome, pFileName), "")
        Assert.True(r.Passed, r.Output)
    End Sub

#End Region

#Region "Scenarios (run in the child process)"

    Private Shared ReadOnly Property Main As PriraRia.frmMain
        Get
            Return PriraRia.basMain.g_MainForm
        End Get
    End Property

    Private Shared ReadOnly Property File As String
        Get
            Return Environment.GetEnvironmentVariable("CC_FILE")
        End Get
    End Property

    ''' <summary>
    ''' What a user sees of the building: settings, systems, constructions, each zone's name, area,
    ''' system, surfaces and openings, and the tree's captions.
    ''' </summary>
    Private Shared Function Building() As String
        Dim sb As New System.Text.StringBuilder()
        sb.AppendLine(String.Join("|", PriraRia.basProjectVariables.g_sProjectName, PriraRia.basProjectVariables.g_sTypeOfAnalysis,
                                  PriraRia.basProjectVariables.g_sCertifierAccreditationScheme, PriraRia.basProjectVariables.g_NorthDirectionInDegrees))
        sb.AppendLine("HVAC " & PriraRia.basGlobalSettings.HVACTypes.HVACTypes.Count & " walls " & PriraRia.basGlobalSettings.WallExternalConstructions.Constructions.Count &
                      " glass " & PriraRia.basGlobalSettings.GlassTypes.GlassTypes.Count)
        For Each oLayer As PriraRia.clsLayer In PriraRia.basGlobalSettings.Layers
            For Each oZone As PriraRia.clsZone In oLayer.Zones
                sb.AppendLine(String.Format("{0} {1:0.000} {2} {3} {4}", oZone.Name, oZone.GetFloorAreaInMetres(), oZone.HVACTypeName, oZone.Surfaces.Count,
                                            oZone.Surfaces.Cast(Of PriraRia.clsSurface).Sum(Function(f) f.Openings.Count)))
            Next
        Next
        AppendNodes(sb, Main.tvBuilding.Nodes, "")
        Return sb.ToString()
    End Function

    Private Shared Sub AppendNodes(ByVal sb As System.Text.StringBuilder, ByVal pNodes As System.Windows.Forms.TreeNodeCollection, ByVal pIndent As String)
        For Each n As System.Windows.Forms.TreeNode In pNodes
            sb.AppendLine(pIndent & n.Text)
            AppendNodes(sb, n.Nodes, pIndent & " ")
        Next
    End Sub

    Private Shared Function ZoneCount() As Integer
        Return PriraRia.basGlobalSettings.Layers.Cast(Of PriraRia.clsLayer).Sum(Function(l) l.Zones.Count)
    End Function

    ''' <summary>
    ''' Create New, then what a user sets first in the project settings: a name, a type of analysis
    ''' and an accreditation scheme the reference data offers for it.
    ''' </summary>
    Private Shared Sub StartNew(ByVal s As UiScript)
        StartTests.StartWithNewProject(s)
        s.Do("grid and snapping off, project settings", Sub()
                                                            Main.Grid.UseGrid = False
                                                            PriraRia.clsSettings.IntellisnapOn = False
                                                            PriraRia.basProjectVariables.g_sProjectName = "Drawn"
                                                            PriraRia.basProjectVariables.g_sTypeOfAnalysis = "England Building Regulations Part L 2013"
                                                            PriraRia.basProjectVariables.g_sCertifierAccreditationScheme = "Energy Assessors Register North"
                                                            Main.GetType().GetMethod("UpdateProjectName", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(Main, Nothing)
                                                            Main.SetDirty(True, "Modify Project Settings")
                                                        End Sub)
    End Sub

    Private Shared Sub DrawRectangle(ByVal s As UiScript, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Dim iZones As Integer
        s.Do("draw a rectangle", Sub()
                                     iZones = ZoneCount()
                                     UiDriver.ClickToolbar(Main.btnRectangularZone)
                                     UiDriver.Mouse(Main.pnlLayer, "Down", System.Windows.Forms.MouseButtons.Left, x1, y1)
                                     UiDriver.Mouse(Main.pnlLayer, "Move", System.Windows.Forms.MouseButtons.Left, x2, y2)
                                     UiDriver.Mouse(Main.pnlLayer, "Up", System.Windows.Forms.MouseButtons.Left, x2, y2)
                                 End Sub)
        s.WaitFor("depth dialog answered OK", Function()
                                                  Dim f = UiDriver.FindForm(Of PriraRia.frmZoneSettings)()
                                                  If f Is Nothing Then Return False
                                                  f.cmdOK.PerformClick()
                                                  Return True
                                              End Function)
        s.WaitFor("zone added", Function() ZoneCount() = iZones + 1)
    End Sub

    ''' <summary>
    ''' Answers Mono's file dialog of that title with pFile.
    ''' </summary>
    Private Shared Function AnswerFileDialog(ByVal pTitle As String, ByVal pFile As String, ByVal pButton As String) As Boolean
        Dim f = UiDriver.Forms().FirstOrDefault(Function(x) x.Text = pTitle)
        If f Is Nothing Then Return False
        f.Controls.OfType(Of System.Windows.Forms.ComboBox)().Where(Function(c) c.GetType() Is GetType(System.Windows.Forms.ComboBox)).ElementAt(1).Text = pFile
        Return UiDriver.ClickButton(f, pButton)
    End Function

    Private Shared Sub SaveAs(ByVal s As UiScript, ByVal pFile As String)
        s.Do("File > Save As", Sub() Main.mnuitemSaveAs.PerformClick())
        s.WaitFor("save dialog answered", Function() AnswerFileDialog("Save Carbon Checker Project", pFile, "Save"))
        s.WaitFor("saved", Function() System.IO.File.Exists(pFile) AndAlso Main.Text.EndsWith(" - " & System.IO.Path.GetFileName(pFile)))
    End Sub

    Private Shared Sub Open(ByVal s As UiScript, ByVal pFile As String)
        s.Do("File > Open", Sub() Main.mnuitemOpen.PerformClick())
        s.WaitFor("open dialog answered", Function() AnswerFileDialog("Open Carbon Checker Project", pFile, "Open"))
    End Sub

    Private Shared Sub CloseProject(ByVal s As UiScript)
        s.Do("File > Close", Sub() Main.mnuitemClose.PerformClick())
        s.WaitFor("closed", Function()
                                UiDriver.AnswerMessageBox("save", "No")
                                Return Not Main.pnlMain.Visible
                            End Function)
    End Sub

    ''' <summary>
    ''' What frmConstructions and frmSurface add: an external wall construction, and a window on the
    ''' first zone's first wall, shown in the tree.
    ''' </summary>
    Private Shared Sub AddConstructionAndWindow()
        Dim oZone = CType(PriraRia.basGeometry.CurrentLayer.Zones(0), PriraRia.clsZone)
        Dim oSurface = CType(oZone.Surfaces(2), PriraRia.clsSurface)
        PriraRia.basGlobalSettings.WallExternalConstructions.Constructions.Add(New PriraRia.clsConstruction(PriraRia.basGlobalSettings.WallExternalConstructions.ConstructionsVariant) With {.Name = "Brick"})
        Dim oWindow As New PriraRia.clsOpening(Main.Transforms, oSurface.CenterX - 10, oSurface.CenterY - 10, 20, 20, PriraRia.eFaceType.Wall)
        oSurface.AddOpening(oWindow)
        oWindow.Enclose()
        oSurface.DistributeOpeningsToParts(oZone, CType(oZone.Polyhedron.Faces(2), PriraRia.clsFace), 2)
        PriraRia.basTreeView.TreeView_RefreshSurfaceChildNodes(True)
        Main.SetDirty(True, "Add Opening")
    End Sub

    Private Shared Sub Scenario_SaveCloseOpenRecent(ByVal s As UiScript)
        Dim sBuilding As String = ""
        StartNew(s)
        DrawRectangle(s, 100, 100, 220, 180)
        DrawRectangle(s, 220, 100, 300, 180)
        s.Do("a wall construction and a window, as their dialogs add them", Sub()
                                                                                AddConstructionAndWindow()
                                                                                sBuilding = Building()
                                                                            End Sub)
        SaveAs(s, File)
        CloseProject(s)
        s.Check("the recent list shows the file first", Function() Main.mnuRecent1.Visible AndAlso Main.mnuRecent1.Text = "&1 " & File)
        s.Do("open it from the recent list", Sub() Main.mnuRecent1.PerformClick())
        s.WaitFor("opened, with no repairs", Function() Main.pnlMain.Visible AndAlso Main.Text.EndsWith(" - drawn.ccz") AndAlso PriraRia.basGlobal.g_ProjectRepairInfosString = "")
        s.Check("the same building", Function() Building() = sBuilding)
        s.Check("its backup copy", Function() System.IO.File.ReadAllBytes(File & ".bak").SequenceEqual(System.IO.File.ReadAllBytes(File)))
        StartTests.CloseMain(s)
    End Sub

    Private Shared Sub Scenario_SaveThenSaveAs(ByVal s As UiScript)
        Dim sSecond As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(File), "second.ccz")
        StartNew(s)
        DrawRectangle(s, 100, 100, 220, 180)
        SaveAs(s, File)
        DrawRectangle(s, 220, 100, 300, 180)
        s.Do("File > Save", Sub() Main.mnuItemSave.PerformClick())
        s.WaitFor("saved without a dialog", Function() Not Main.Text.Contains("(Unsaved)"))
        SaveAs(s, sSecond)
        s.Check("the new name leads the recent list", Function() Main.mnuRecent1.Text = "&1 " & sSecond AndAlso Main.mnuRecent2.Text = "&2 " & File)
        CloseProject(s)
        s.Do("open the first file from the recent list", Sub() Main.mnuRecent2.PerformClick())
        s.WaitFor("it holds both zones", Function() Main.pnlMain.Visible AndAlso Main.Text.EndsWith(" - first.ccz") AndAlso ZoneCount() = 2)
        StartTests.CloseMain(s)
    End Sub

    Private Shared Sub Scenario_UndoRedo(ByVal s As UiScript)
        Dim lstStates As New System.Collections.Generic.List(Of String)
        StartNew(s)
        s.Do("the empty building with its settings", Sub() lstStates.Add(Building()))
        DrawRectangle(s, 100, 100, 220, 180)
        s.Do("one zone", Sub() lstStates.Add(Building()))
        DrawRectangle(s, 220, 100, 300, 180)
        s.Do("two zones", Sub() lstStates.Add(Building()))
        s.Check("nothing to redo", Function() Main.mnuItemUndo.Enabled AndAlso Not Main.mnuItemRedo.Enabled)
        For i As Integer = 1 To 0 Step -1
            Dim iState As Integer = i
            s.Do("Edit > Undo", Sub() Main.mnuItemUndo.PerformClick())
            s.WaitFor("state " & iState & " again", Function() Building() = lstStates(iState))
        Next
        For i As Integer = 1 To 2
            Dim iState As Integer = i
            s.Do("Edit > Redo", Sub() Main.mnuItemRedo.PerformClick())
            s.WaitFor("state " & iState & " again", Function() Building() = lstStates(iState))
        Next
        s.Check("nothing more to redo", Function() Main.mnuItemUndo.Enabled AndAlso Not Main.mnuItemRedo.Enabled)
        StartTests.CloseMain(s)
        s.WaitFor("not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
    End Sub

    Private Shared Sub Scenario_OlderCcp(ByVal s As UiScript)
        StartNew(s)
        DrawRectangle(s, 100, 100, 220, 180)
        s.Do("write it as an older program did, with a type of analysis no longer offered", Sub()
                                                                                                PriraRia.basProjectVariables.g_sTypeOfAnalysis = "England and Wales Building Regulations Part L 2010"
                                                                                                System.IO.File.WriteAllBytes(File, ProjectStream(76L))
                                                                                            End Sub)
        CloseProject(s)
        Open(s, File)
        s.WaitFor("asked to convert the older file", Function() UiDriver.AnswerMessageBox("older version of Carbon Checker", "Yes"))
        s.WaitFor("the repair log shown", Function()
                                              Dim f = UiDriver.FindForm(Of PriraRia.frmReportInformation)()
                                              Return f IsNot Nothing AndAlso f.txtLog.Text.Contains("no longer supported type of analysis") AndAlso UiDriver.ClickButton(f, "OK")
                                          End Function)
        s.WaitFor("opened, the type of analysis cleared", Function() Main.pnlMain.Visible AndAlso ZoneCount() = 1 AndAlso PriraRia.basProjectVariables.g_sTypeOfAnalysis = "" _
                                                                  AndAlso System.IO.File.Exists(File & ".bak"))
        s.Do("Project > Issues with the current project data", Sub() Main.mnuItemProjectViewLog.PerformClick())
        s.WaitFor("the same log", Function()
                                      Dim f = UiDriver.FindForm(Of PriraRia.frmReportInformation)()
                                      Return f IsNot Nothing AndAlso f.txtLog.Text.Contains("no longer supported type of analysis") AndAlso UiDriver.ClickButton(f, "OK")
                                  End Function)
        s.Do("File > Save", Sub() Main.mnuItemSave.PerformClick())
        s.WaitFor("told of the new format and the renamed file", Function() UiDriver.AnswerMessageBox("New name: old.ccp_old", "OK"))
        s.WaitFor("the title names the .ccz", Function() Main.Text.EndsWith(" - old.ccz"))
        StartTests.CloseMain(s)
    End Sub

    ''' <summary>
    ''' The file's name says what is wrong with it; each is refused with the program's message.
    ''' </summary>
    Private Shared Sub Scenario_BadFile(ByVal s As UiScript)
        Dim sKind As String = System.IO.Path.GetFileNameWithoutExtension(File)
        Dim sMessage As String = If(sKind = "Truncated" OrElse sKind = "ForeignType", "this project file is corrupted and can't be opened",
                                 If(sKind = "Newer", "is for a later version of Carbon Checker and cannot be opened", "Count not open invalid/corrupt file"))
        StartNew(s)
        DrawRectangle(s, 100, 100, 220, 180)
        s.Do("write the bad file", Sub() System.IO.File.WriteAllBytes(File, BadFile(sKind)))
        CloseProject(s)
        Open(s, File)
        s.WaitFor("refused with the program's message", Function() UiDriver.AnswerMessageBox(sMessage, "OK"))
        s.Check("no project open", Function() Not Main.pnlMain.Visible AndAlso Not Main.Text.Contains(System.IO.Path.GetFileName(File)))
        StartTests.CloseMain(s)
    End Sub

    ''' <summary>
    ''' The open project as Save writes it, unzipped (SaveSerialize, SaveNonUndoSerialize), with its
    ''' leading file version written as pVersion.
    ''' </summary>
    Private Shared Function ProjectStream(ByVal pVersion As Object) As Byte()
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        Dim msProject As New System.IO.MemoryStream()
        PriraRia.basSerialize.SaveSerialize(bf, msProject, PriraRia.basGlobalSettings.Layers, Main.tvBuilding.Nodes(0), Main.tvBuilding.SelectedNode, False)
        PriraRia.basSerialize.SaveNonUndoSerialize(UiDriver.GetField(Main, "m_PlanTransforms"), UiDriver.GetField(Main, "m_LeftTransforms"), UiDriver.GetField(Main, "m_FrontTransforms"),
                                                   UiDriver.GetField(Main, "m_RightTransforms"), UiDriver.GetField(Main, "m_BackTransforms"), msProject, bf)
        msProject.Position = 0
        bf.Deserialize(msProject)
        Dim msVersion As New System.IO.MemoryStream()
        bf.Serialize(msVersion, pVersion)
        Return msVersion.ToArray().Concat(msProject.ToArray().Skip(CInt(msProject.Position))).ToArray()
    End Function

    Private Shared Function Zipped(ByVal pData As Byte(), ByVal pPassword As String) As Byte()
        Dim ms As New System.IO.MemoryStream()
        Using oZip As New C1.C1Zip.C1ZipFile()
            oZip.Create(ms)
            oZip.Password = pPassword
            Using w = oZip.Entries.OpenWriter("CC_PROJECT.CCP", True)
                w.Write(pData, 0, pData.Length)
            End Using
        End Using
        Return ms.ToArray()
    End Function

    Private Shared Function BadFile(ByVal pKind As String) As Byte()
        Select Case pKind
            Case "Truncated"
                Dim ab = ProjectStream(77L)
                Return ab.Take(ab.Length \ 2).ToArray()
            Case "NotAProject"
                Return System.Text.Encoding.ASCII.GetBytes("Notes on the building, not a project.")
            Case "WrongPassword"
                Return Zipped(ProjectStream(77L), "not the program's password")
            Case "ForeignType" ' the version as a framework enum that no project file holds
                Return Zipped(ProjectStream(CType(77, DayOfWeek)), PriraRia.clsZippedProjectFile.ZIP_FILE_PASSWORD)
            Case Else ' Newer
                Return Zipped(ProjectStream(78L), PriraRia.clsZippedProjectFile.ZIP_FILE_PASSWORD)
        End Select
    End Function

#End Region

End Class
