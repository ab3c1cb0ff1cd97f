Public Class RefreshSBEMLinksTests

    ''' <summary>
    ''' The installer runs the tool with -SETUP and the folder it installed to: the links of that
    ''' folder's database then point at its own iNCT folder.
    ''' </summary>
    <Fact>
    Public Sub SetupModeRelinksTheDatabaseOfTheGivenFolder()
        Dim sName As String = "iSBEM_v" & RefreshSBEMLinks.basMain.g_SBEM_VERION
        Dim sBin As String = Path.GetDirectoryName(GetType(RefreshSBEMLinks.frmMain).Assembly.Location)
        Dim sInstall As String = Path.Combine(Path.GetTempPath(), "RefreshSBEMLinksTest" & Guid.NewGuid().ToString("N"))
        For Each sFile As String In Directory.GetFiles(Path.Combine(sBin, sName), "*", SearchOption.AllDirectories)
            Dim sTarget As String = sInstall & sFile.Substring(sBin.Length)
            Directory.CreateDirectory(Path.GetDirectoryName(sTarget))
            File.Copy(sFile, sTarget)
        Next
        ' The paths as the tool joins them.
        Dim sFolder As String = sInstall & "\" & sName
        Assert.False(RefreshSBEMLinks.basMain.AreSBEMLinkedLinkedTablesLinkedProperly(sFolder & "\" & sName & ".mdb", sFolder & "\iNCT"))

        Dim oStart As New ProcessStartInfo("mono", """" & Path.Combine(sBin, "RefreshSBEMLinks.exe") & """ -SETUP -VERSION1.8.1 -SBEMVERSION" &
                                           RefreshSBEMLinks.basMain.g_SBEM_VERION & " ""-INSTALLDIR" & sInstall & """")
        oStart.UseShellExecute = False
        oStart.EnvironmentVariables("MONO_IOMAP") = "all"
        Using oProcess As Process = Process.Start(oStart)
            Assert.True(oProcess.WaitForExit(60000))
        End Using

        Assert.True(RefreshSBEMLinks.basMain.AreSBEMLinkedLinkedTablesLinkedProperly(sFolder & "\" & sName & ".mdb", sFolder & "\iNCT"))
        Directory.Delete(sInstall, True)
    End Sub

    ''' <summary>
    ''' A database file that the provider cannot open (here not a database at all): the check and
    ''' the relink fail with the provider's own error, which the tool shows the user.
    ''' </summary>
    <Fact>
    Public Sub DatabaseThatCannotBeOpened_FailsWithTheProvidersError()
        Dim sFile As String = Path.Combine(Path.GetTempPath(), "RefreshSBEMLinksTest" & Guid.NewGuid().ToString("N") & ".mdb")
        File.WriteAllText(sFile, New String("x"c, 4096))
        Dim oCheck = Assert.ThrowsAny(Of Exception)(Sub() RefreshSBEMLinks.basMain.AreSBEMLinkedLinkedTablesLinkedProperly(sFile, Path.GetTempPath()))
        Assert.Contains("not a database", oCheck.Message)
        Dim oRelink = Assert.ThrowsAny(Of Exception)(Sub() RefreshSBEMLinks.basMain.RefreshSBEMLinkedTables(sFile, Path.GetTempPath()))
        Assert.Contains("not a database", oRelink.Message)
        File.Delete(sFile)
    End Sub

End Class
