' Runs the tool's Main on the test thread while a WinForms timer, ticking on that thread's message
' loop, clicks a chosen button on any open form, so a modal question is answered while Main waits
' on it. Each test starts the processes it needs, counts the dialogs answered and checks which
' process has exited. Whichever process should survive is killed at the end.
Imports System.Windows.Forms

''' <summary>
''' Runs KillProcessTool's Main as setup does, with stand-in processes named like the program and
''' its installer (copies of /bin/sleep), and answers its question as a user would.
''' </summary>
Public Class KillProcessToolTests

    Private Shared Function StartNamed(ByVal sName As String) As Process
        ' A fresh directory per call lets the copied executable keep exactly the name sName, which
        ' becomes its process name, without clashing with earlier copies.
        Dim sDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "KillProcessTool" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(sDir)
        Dim sExe As String = IO.Path.Combine(sDir, sName)
        IO.File.Copy("/bin/sleep", sExe)
        ' The argument 60 keeps the process alive long enough for Main and the five-second
        ' WaitForExit checks.
        Return Process.Start(New ProcessStartInfo(sExe, "60") With {.UseShellExecute = False})
    End Function

    ''' <summary>Runs Main; whenever a dialog is open, clicks its button sAnswer. Returns the dialogs seen.</summary>
    Private Shared Function RunMainAnswering(ByVal sAnswer As String) As Integer
        Dim iDialogs As Integer = 0
        Dim oTimer As New Timer With {.Interval = 200}
        AddHandler oTimer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    For Each c As Control In f.Controls
                        If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = sAnswer Then
                            iDialogs += 1
                            CType(c, Button).PerformClick()
                            ' Only the first matching button per tick is clicked, so each click
                            ' adds one to iDialogs.
                            Return
                        End If
                    Next
                Next
            End Sub
        oTimer.Start()
        KillProcessTool.basMain.Main()
        ' Disposing the timer after Main returns stops any later clicks.
        oTimer.Dispose()
        Return iDialogs
    End Function

    <Fact>
    Public Sub YesEndsTheRunningProgram()
        Dim oProgram As Process = StartNamed("CarbonChecker")
        Dim oInstaller As Process = StartNamed("CarbonCheckerInstaller")
        Assert.Equal(1, RunMainAnswering("Yes"))
        Assert.True(oProgram.WaitForExit(5000))
        Assert.False(oInstaller.HasExited)
        oInstaller.Kill()
    End Sub

    <Fact>
    Public Sub NoEndsTheInstallerAndLeavesTheProgramRunning()
        Dim oProgram As Process = StartNamed("CarbonChecker")
        Dim oInstaller As Process = StartNamed("CarbonCheckerInstaller")
        Assert.Equal(1, RunMainAnswering("No"))
        Assert.True(oInstaller.WaitForExit(5000))
        Assert.False(oProgram.HasExited)
        oProgram.Kill()
    End Sub

    <Fact>
    Public Sub WithoutTheProgramRunningEndsAtOnceWithoutAsking()
        Dim oInstaller As Process = StartNamed("CarbonCheckerInstaller")
        ' Zero means Main returned without showing a dialog.
        Assert.Equal(0, RunMainAnswering("Yes"))
        Assert.False(oInstaller.HasExited)
        oInstaller.Kill()
    End Sub

End Class
