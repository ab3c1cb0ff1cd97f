' Checks the Unix modes that AddRightsForEveryOne.exe leaves on installs the test seeds.
' SeedInstall makes a version's registry key and install folder with owner-only modes. RunTool
' runs the tool as a mono child process, and Mode reads the modes back with stat. The shared
' constructor sets MONO_REGISTRY_PATH before any registry access, and RunAndWait sets it again for
' every child, so the test and the tool read the same key folders.
Imports Microsoft.Win32

''' <summary>
''' Runs AddRightsForEveryOne.exe as the installer does, against a registry store and an install
''' folder of the test's own (Mono keeps HKLM under MONO_REGISTRY_PATH).
''' </summary>
Public Class AddRightsForEveryOneTests

    ''' <summary>
    ''' The process id in the name gives each test process its own registry store.
    ''' </summary>
    Private Shared ReadOnly Store As String = IO.Path.Combine(IO.Path.GetTempPath(), "AddRightsStore" & Process.GetCurrentProcess().Id)

    Shared Sub New()
        ' Must be set before this process first touches the registry.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Store)
    End Sub

    ''' <summary>Makes the version's keys (private) and an install tree (private), named in the key.</summary>
    Private Shared Function SeedInstall(ByVal sVersion As String) As String
        ' A new GUID for each call keeps every seeded install apart, so one test can seed two
        ' versions.
        Dim sDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "AddRightsInstall" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(sDir, "iSBEM_v5.2.d"))
        IO.File.WriteAllText(IO.Path.Combine(sDir, "iSBEM_v5.2.d", "data.mdb"), "x")
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\PrireRel\PrireRel Carbon Checker Version " & sVersion)
            k.SetValue("Directory", sDir)
            k.CreateSubKey("Options").SetValue("A", "1")
        End Using
        ' Owner-only modes (700 on the folders, 600 on the file) are the starting point that the
        ' tool is expected to widen.
        Chmod("700", KeyFolder(sVersion))
        Chmod("700", sDir)
        Chmod("600", IO.Path.Combine(sDir, "iSBEM_v5.2.d", "data.mdb"))
        Return sDir
    End Function

    ''' <summary>
    ''' This is the lower-case folder where the test expects the key to be stored. An empty sSub
    ''' gives the version's own folder.
    ''' </summary>
    Private Shared Function KeyFolder(ByVal sVersion As String, Optional ByVal sSub As String = "") As String
        Return IO.Path.Combine(Store, "LocalMachine", "software", "prirerel", "prirerel carbon checker version " & sVersion, sSub)
    End Function

    Private Shared Sub Chmod(ByVal sMode As String, ByVal sPath As String)
        RunAndWait("chmod", sMode & " """ & sPath & """")
    End Sub

    Private Shared Function RunAndWait(ByVal sFile As String, ByVal sArgs As String) As Integer
        Dim info As New ProcessStartInfo(sFile, sArgs) With {.UseShellExecute = False, .RedirectStandardError = True}
        info.EnvironmentVariables("MONO_REGISTRY_PATH") = Store
        Using p As Process = Process.Start(info)
            ' Standard error is read to the end before WaitForExit, so a child that writes a lot
            ' to it cannot stall the wait. A non-zero exit throws with that text, so any value
            ' that is returned is 0.
            Dim sErr As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception(sErr)
            Return p.ExitCode
        End Using
    End Function

    Private Shared Sub RunTool(ByVal sArgs As String)
        Dim sExe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AddRightsForEveryOne.exe")
        Assert.Equal(0, RunAndWait("mono", """" & sExe & """ " & sArgs))
    End Sub

    Private Shared Function Mode(ByVal sPath As String) As String
        ' stat -c %a prints the octal permission bits, e.g. "777".
        Dim info As New ProcessStartInfo("stat", "-c %a """ & sPath & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            Dim s As String = p.StandardOutput.ReadToEnd().Trim()
            p.WaitForExit()
            Return s
        End Using
    End Function

    <Fact>
    Public Sub WithoutArgumentGrantsEveryoneRightsOnTheKeysAndTheInstallTreeOfVersion181()
        Dim sDir As String = SeedInstall("1.8.1")
        RunTool("")
        ' Folders are expected to become 777 and the data file 666, so execute is granted only on
        ' folders.
        Assert.Equal("777", Mode(KeyFolder("1.8.1")))
        Assert.Equal("777", Mode(KeyFolder("1.8.1", "options")))
        Assert.Equal("777", Mode(sDir))
        Assert.Equal("777", Mode(IO.Path.Combine(sDir, "iSBEM_v5.2.d")))
        Assert.Equal("666", Mode(IO.Path.Combine(sDir, "iSBEM_v5.2.d", "data.mdb")))
    End Sub

    <Fact>
    Public Sub VersionArgumentIsCutToThreePartsAndLeavesOtherVersionsAlone()
        Dim sDir As String = SeedInstall("1.9.0")
        Dim sOther As String = SeedInstall("1.9.1")
        RunTool("1.9.0.7")
        Assert.Equal("777", Mode(KeyFolder("1.9.0")))
        Assert.Equal("777", Mode(sDir))
        Assert.Equal("700", Mode(KeyFolder("1.9.1")))
        Assert.Equal("700", Mode(sOther))
    End Sub

End Class
