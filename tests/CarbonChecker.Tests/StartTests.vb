''' <summary>
''' The start of the program: splash, start dialog, main window, the command line, New and Close.
''' The UI scenarios run through basMain.Main in a child process (see UiDriver).
''' </summary>
<Collection("UI")>
Public Class StartTests

#Region "Tests"

    ''' <summary>
    ''' Runs the Start scenario in a fresh home with no project file and no command line. r.Output
    ''' is the assertion message, so a failure shows the child process's log of the step that
    ''' stopped.
    ''' </summary>
    <Fact>
    Public Sub Start_ShowsSplashThenStartDialogThenMainWindow()
        Dim r = UiDriver.RunScenario("Start", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub StartDialog_NewOpenExistingAndRecentFile()
        ' The three runs share this one home, and their order matters. The first creates the
        ' project file and the second opens it. The third expects the file to be offered as the
        ' recent file, which only holds if the earlier runs left it on record in this home.
        Dim sHome As String = UiDriver.NewHome()
        Dim sFile As String = System.IO.Path.Combine(sHome, "start test.ccz")

        Dim r = UiDriver.RunScenario("StartNewAndSave", sHome, sFile, "")
        Assert.True(r.Passed, r.Output)
        ' The file is also checked from the test process, because the two later runs need it on
        ' disk.
        Assert.True(System.IO.File.Exists(sFile))

        r = UiDriver.RunScenario("StartOpenExisting", sHome, sFile, "")
        Assert.True(r.Passed, r.Output)

        r = UiDriver.RunScenario("StartOpenRecent", sHome, sFile, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub CommandLine_ProjectFileIsOpenedWithoutStartDialog()
        Dim sHome As String = UiDriver.NewHome()
        Dim sFile As String = System.IO.Path.Combine(sHome, "cmd.ccz")
        ' Only the save run's result is checked here; the file it writes is what the next run
        ' needs.
        Assert.True(UiDriver.RunScenario("StartNewAndSave", sHome, sFile, "").Passed)

        ' A second fresh home means the file can't come from a recent list there. The path is
        ' wrapped in quotes so a home path with spaces still arrives as one argument, which the
        ' parser accepts as a quoted name (see the parser test below).
        Dim r = UiDriver.RunScenario("OpenFromCommandLine", UiDriver.NewHome(), sFile, """" & sFile & """")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub FileNew_GivesAnEmptyBuildingWithItsFirstLayer()
        Dim r = UiDriver.RunScenario("FileNew", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub FileClose_WithAChangedProject_AsksToSave()
        Dim r = UiDriver.RunScenario("CloseDirty", UiDriver.NewHome(), Nothing, "")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub MaintenanceSwitches_ShowTheirMenus()
        ' The switch reaches the program as its command line, and each run gets its own home.
        Dim r = UiDriver.RunScenario("Maintenance", UiDriver.NewHome(), Nothing, "/MAINTENANCE")
        Assert.True(r.Passed, r.Output)

        ' The mixed case is needed: this switch is only recognised when written exactly like this.
        r = UiDriver.RunScenario("PayPerClickMaintenance", UiDriver.NewHome(), Nothing, "/PAYperCLICKmaintenance")
        Assert.True(r.Passed, r.Output)
    End Sub

    <Fact>
    Public Sub CommandLineParser_SwitchesAndTheirCase()
        ' One parser serves every call, so each Parse has to clear what the previous one found.
        ' After the maintenance switch, parsing the pay-per-click switch must leave
        ' IsMaintenanceMode False.
        Dim p As New PriraRia.clsCmdLineParser()

        ' Both the "/" and the "-" prefix are accepted, in any case.
        p.Parse("/maintenance")
        Assert.True(p.IsMaintenanceMode)
        p.Parse("-MAINTENANCE")
        Assert.True(p.IsMaintenanceMode)

        ' The pay-per-click switch is matched exactly, case included.
        p.Parse("/PAYperCLICKmaintenance")
        Assert.True(p.IsPayPerClickMaintenanceMode)
        Assert.False(p.IsMaintenanceMode)
        ' The same switch in lower case is not recognised.
        p.Parse("/payperclickmaintenance")
        Assert.False(p.IsPayPerClickMaintenanceMode)

        ' A quoted name with a space stays one name, and a switch between file names is still
        ' seen. The first file name, unquoted, becomes ProjectFileName.
        p.Parse("""my project.ccz"" /MAINTENANCE second.ccz")
        Assert.Equal("my project.ccz", p.ProjectFileName)
        Assert.True(p.IsMaintenanceMode)

        ' An existing file whose path starts with "/" is a project file, not a switch.
        Dim sFile As String = System.IO.Path.GetTempFileName()
        ' GetTempFileName creates the file, so it exists. On a system whose paths begin with "/",
        ' the path looks like a switch but must still be taken as the project file.
        p.Parse(sFile)
        Assert.Equal(sFile, p.ProjectFileName)
        ' A "/" path to a file that doesn't exist is not taken as the project file, which is left
        ' as the empty string.
        p.Parse("/nofile.ccz")
        Assert.Equal("", p.ProjectFileName)
    End Sub

    <Fact>
    Public Sub GetAppPath_IsTheProgramsFolder()
        ' The program's folder is the folder of the assembly that holds frmMain, as the test
        ' process loads it.
        Assert.Equal(System.IO.Path.GetDirectoryName(GetType(PriraRia.frmMain).Assembly.Location), PriraRia.basGlobal.GetAppPath())
    End Sub

#End Region

#Region "Scenarios (run in the child process)"

    ''' <summary>
    ''' The program's main window, as held in basMain.g_MainForm. It is Nothing until the program
    ''' has created it, which is why the waits test it for Nothing before using it.
    ''' </summary>
    Friend Shared ReadOnly Property Main As PriraRia.frmMain
        Get
            Return PriraRia.basMain.g_MainForm
        End Get
    End Property

    Friend Shared ReadOnly Property File As String
        Get
            ' The project file path given to the scenario, read from the child process's
            ' environment; Nothing when the variable isn't set.
            Return Environment.GetEnvironmentVariable("CC_FILE")
        End Get
    End Property

    Friend Shared Function StartDialog() As PriraRia.frmStartDialog
        ' Nothing while no start dialog is open; the waits poll this until the dialog appears.
        Return UiDriver.FindForm(Of PriraRia.frmStartDialog)()
    End Function

    Friend Shared Sub CancelStartDialog(ByVal s As UiScript)
        ' Wait, act, then wait again: the scenario continues only once the main window is visible
        ' after the cancel.
        s.WaitFor("start dialog", Function() StartDialog() IsNot Nothing)
        s.Do("cancel the start dialog", Sub() StartDialog().btnCancel.PerformClick())
        s.WaitFor("main window", Function() Main IsNot Nothing AndAlso Main.Visible)
    End Sub

    ''' <summary>
    ''' Create New in the start dialog, and No to the offered project wizard.
    ''' </summary>
    Friend Shared Sub StartWithNewProject(ByVal s As UiScript)
        s.WaitFor("start dialog", Function() StartDialog() IsNot Nothing)
        s.Do("choose Create New", Sub()
                                      StartDialog().optCreateNew.Checked = True
                                      StartDialog().btnOK.PerformClick()
                                  End Sub)
        ' AnswerMessageBox returns whether it found and answered the box. The wait therefore keeps
        ' polling until the wizard offer appears and has been answered No.
        s.WaitFor("project wizard offered", Function() UiDriver.AnswerMessageBox("Project Wizard", "No"))
        ' A visible pnlMain marks a project on screen. With no project the panel is hidden and
        ' picBackground shows instead (see the Start scenario's check).
        s.WaitFor("main window with the project", Function() Main IsNot Nothing AndAlso Main.Visible AndAlso Main.pnlMain.Visible)
    End Sub

    ''' <summary>
    ''' Every scenario ends with this, whatever it opened.
    ''' </summary>
    Friend Shared Sub CloseMain(ByVal s As UiScript)
        s.Do("close the main window", Sub() Main.Close())
    End Sub

    Friend Shared Function HasNewBuilding() As Boolean
        ' Tree and model must agree: exactly one root named for the blank project, exactly one
        ' child "Layer 1", and exactly one layer in the global layer list. A second layer anywhere
        ' makes this False.
        Dim nodes = Main.tvBuilding.Nodes
        Return nodes.Count = 1 AndAlso nodes(0).Text = "Project: <Blank>" AndAlso nodes(0).Nodes.Count = 1 _
            AndAlso nodes(0).Nodes(0).Text = "Layer 1" AndAlso PriraRia.basGlobalSettings.Layers.Count = 1
    End Function

    ''' <summary>
    ''' Opening a file may show the log of what was repaired on loading; it is acknowledged.
    ''' </summary>
    Friend Shared Sub AcknowledgeRepairLog(ByVal s As UiScript)
        ' This is registered as a standing click rather than a wait, because the repair log may or
        ' may not appear. When it does appear, its OK is pressed.
        s.AlwaysClick("frmReportInformation", "OK")
    End Sub

    Friend Shared Function TitleShowsFile() As Boolean
        ' Only the file name, not the whole path, has to appear in the title. For a File ending in
        ' "start test.ccz", the title must contain "start test.ccz".
        Return Main IsNot Nothing AndAlso Main.Visible AndAlso Main.pnlMain.Visible AndAlso Main.Text.Contains(System.IO.Path.GetFileName(File))
    End Function

    Friend Shared Sub Scenario_Start(ByVal s As UiScript)
        ' The splash must be seen first, and the start dialog only counts once the splash is gone.
        ' This fixes the order: splash, then start dialog, then main window.
        s.WaitFor("splash screen", Function() UiDriver.FindForm(Of PriraRia.frmSplash)() IsNot Nothing)
        s.Check("the splash shows product and version", Function()
                                                            Dim f = UiDriver.FindForm(Of PriraRia.frmSplash)()
                                                            Return f.lblProduct.Text = "PrireRel Carbon Checker" AndAlso f.lblVersion.Text = "Version 1.8.1"
                                                        End Function)
        s.WaitFor("start dialog after the splash", Function() UiDriver.FindForm(Of PriraRia.frmSplash)() Is Nothing AndAlso StartDialog() IsNot Nothing)
        CancelStartDialog(s)
        ' The counts are exact, so adding or removing a top-level menu or a toolbar button fails
        ' this check. With no project, the logo shows, the project panel is hidden, New is enabled
        ' and Save is not.
        s.Check("menus, toolbar, logo and no project", Function() Main.Menu.MenuItems.Count = 16 AndAlso Main.tbrMain.Buttons.Count = 45 _
                    AndAlso Main.picBackground.Visible AndAlso Not Main.pnlMain.Visible AndAlso Main.mnuitemNew.Enabled AndAlso Not Main.mnuItemSave.Enabled _
                    AndAlso Main.Text = "PrireRel Carbon Checker v1.8.1")
        CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_StartNewAndSave(ByVal s As UiScript)
        StartWithNewProject(s)
        s.Check("an empty building with its first layer", Function() HasNewBuilding())
        s.Do("save", Sub()
                         ' The global file name is set before saving, so SaveFileZippedProject
                         ' writes to the scenario's file.
                         PriraRia.basProjectVariables.g_sFileNameWithPath = File
                         Main.SaveFileZippedProject()
                     End Sub)
        ' Saved means both that the file exists on disk and that "(Unsaved)" has gone from the
        ' title.
        s.WaitFor("file saved", Function() System.IO.File.Exists(File) AndAlso Not Main.Text.Contains("(Unsaved)"))
        CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_StartOpenExisting(ByVal s As UiScript)
        ' This is set up first, so a repair log shown while loading doesn't stall the later waits.
        AcknowledgeRepairLog(s)
        s.WaitFor("start dialog", Function() StartDialog() IsNot Nothing)
        s.Do("choose Open Existing", Sub()
                                         StartDialog().optOpenExisting.Checked = True
                                         StartDialog().btnOK.PerformClick()
                                     End Sub)
        s.WaitFor("file dialog answered", Function()
                                              ' The open-file dialog is found by its title among
                                              ' all open forms. The wait returns False, and polls
                                              ' again, until the dialog is there.
                                              Dim f = System.Linq.Enumerable.FirstOrDefault(UiDriver.Forms(), Function(x) x.Text = "Open Carbon Checker Project")
                                              If f Is Nothing Then Return False
                                              ' Only controls whose type is exactly ComboBox
                                              ' count, not subclasses. The file name goes into the
                                              ' second of them, so this step depends on the
                                              ' dialog's control order.
                                              Dim cbos = System.Linq.Enumerable.ToList(System.Linq.Enumerable.Where(System.Linq.Enumerable.OfType(Of System.Windows.Forms.ComboBox)(f.Controls), Function(c) c.GetType() Is GetType(System.Windows.Forms.ComboBox)))
                                              cbos(1).Text = File
                                              ' The wait ends only when the Open button has been
                                              ' clicked.
                                              Return UiDriver.ClickButton(f, "Open")
                                          End Function)
        s.WaitFor("project opened", Function() TitleShowsFile())
        ' The reopened file must hold the same building the save run created.
        s.Check("its building", Function() HasNewBuilding())
        CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_StartOpenRecent(ByVal s As UiScript)
        AcknowledgeRepairLog(s)
        s.WaitFor("start dialog", Function() StartDialog() IsNot Nothing)
        ' The recent option must already be selected, showing the file from the earlier runs in
        ' this same home.
        s.Check("the recent file is offered", Function() StartDialog().optOpenRecent.Checked AndAlso StartDialog().cboRecentFiles.Text = File)
        s.Do("open it", Sub() StartDialog().btnOK.PerformClick())
        s.WaitFor("project opened", Function() TitleShowsFile())
        CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_OpenFromCommandLine(ByVal s As UiScript)
        AcknowledgeRepairLog(s)
        ' There is no start dialog step: with a project file on the command line, the project must
        ' open directly.
        s.WaitFor("project opened without the start dialog", Function() TitleShowsFile())
        s.Check("its building", Function() HasNewBuilding())
        CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_FileNew(ByVal s As UiScript)
        CancelStartDialog(s)
        s.Do("File > New", Sub() Main.mnuitemNew.PerformClick())
        s.WaitFor("project wizard offered", Function() UiDriver.AnswerMessageBox("Project Wizard", "No"))
        s.WaitFor("the project shown", Function() Main.pnlMain.Visible)
        ' Beyond the new building, the first layer must be selected, the title must have no
        ' "(Unsaved)", and both Save and the rectangular zone tool must be enabled.
        s.Check("an empty building with its first layer selected, unchanged", Function() HasNewBuilding() _
                    AndAlso Main.tvBuilding.SelectedNode Is Main.tvBuilding.Nodes(0).Nodes(0) _
                    AndAlso Not Main.Text.Contains("(Unsaved)") AndAlso Main.mnuItemSave.Enabled AndAlso Main.btnRectangularZone.Enabled)
        CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_CloseDirty(ByVal s As UiScript)
        StartWithNewProject(s)
        ' A zoom is enough to mark the project as changed, as the wait on the title shows.
        s.Do("zoom in", Sub() UiDriver.ClickToolbar(Main.btnZoomIn))
        s.WaitFor("title marks the change", Function() Main.Text.EndsWith("(Unsaved)"))
        s.Do("File > Close", Sub() Main.mnuitemClose.PerformClick())
        ' Cancel on the save question must leave the project open with its building.
        s.WaitFor("asked to save, cancelled", Function() UiDriver.AnswerMessageBox("save", "Cancel"))
        s.Check("still open", Function() Main.pnlMain.Visible AndAlso Main.tvBuilding.Nodes.Count = 1)
        s.Do("File > Close", Sub() Main.mnuitemClose.PerformClick())
        ' No closes the project without saving.
        s.WaitFor("asked to save, not saved", Function() UiDriver.AnswerMessageBox("save", "No"))
        s.WaitFor("closed", Function() Not Main.pnlMain.Visible)
        ' After closing, the tree and the global layer list are both empty, and the screen is back
        ' in the no-project state.
        s.Check("the view is empty", Function() Main.tvBuilding.Nodes.Count = 0 AndAlso PriraRia.basGlobalSettings.Layers.Count = 0 _
                    AndAlso Main.picBackground.Visible AndAlso Not Main.mnuItemSave.Enabled AndAlso Not Main.Text.Contains("(Unsaved)"))
        CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_Maintenance(ByVal s As UiScript)
        CancelStartDialog(s)
        ' /MAINTENANCE shows its own menu and not the pay-per-click one.
        s.Check("MAINTENANCE shown, pay-per-click not", Function() Main.mnuItemMaintenance.Visible AndAlso Not Main.mnuItemPayPerClickMaintenance.Visible)
        s.Do("MAINTENANCE > Show Version", Sub() Main.mnuItemMaintenanceShowExeVersionLastSaved.PerformClick())
        ' With no project open, the Show Version item answers with this message.
        s.WaitFor("its answer", Function() UiDriver.AnswerMessageBox("No project is opened.", "OK"))
        CloseMain(s)
    End Sub

    Friend Shared Sub Scenario_PayPerClickMaintenance(ByVal s As UiScript)
        CancelStartDialog(s)
        ' The switch also sets the global g_PayPerClickMaintenanceMode flag, while the other
        ' maintenance menu stays hidden.
        s.Check("pay-per-click menu shown", Function() Main.mnuItemPayPerClickMaintenance.Visible AndAlso Main.mnuItemPayPerClickMaintenancePayPerClickBackDoor.Visible _
                    AndAlso PriraRia.basGlobal.g_PayPerClickMaintenanceMode AndAlso Not Main.mnuItemMaintenance.Visible)
        CloseMain(s)
    End Sub

#End Region

End Class
