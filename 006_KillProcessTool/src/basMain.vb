''' <summary>
''' Before an install goes ahead, Main finds the running target-application processes and asks the
''' user through YesNoDialog whether to close them. A Yes kills them, and a No kills the installer's
''' processes instead.
''' </summary>
Module basMain
    Public Function YesNoDialog(ByVal sMessage As String,
                       Optional sTitle As String = Nothing) As Boolean
        ' A YesNo box can return only Yes or No; any other result would fall through and return
        ' False.
        Select Case MsgBox(sMessage, MsgBoxStyle.YesNo +
                           MsgBoxStyle.Question, sTitle)
            Case MsgBoxResult.Yes : Return True
            Case MsgBoxResult.No : Return False
        End Select
    End Function
    Public Sub Main()
        Try
            Dim procs() As Process
            Dim proc As Process
            Dim withoutInstaller() As Process
            Dim warningMessage As String = ""

            procs = Process.GetProcessesByName("CarbonChecker")
            ' When no process matches, the array is empty, UBound gives -1 and the count becomes
            ' 0.
            Dim numberOfCCProcesses As Integer = UBound(procs) + 1

            If numberOfCCProcesses > 0 Then
                If numberOfCCProcesses = 1 Then
                    warningMessage = "Warning - There is currently an instance of Carbon Checker running. If you continue, this instance will be closed. Are you sure you wish to continue with the installation?"
                Else
                    warningMessage = "Warning - There are currently instances of Carbon Checker running. If you continue, these instances will be closed. Are you sure you wish to continue with the installation?"
                End If
            End If

            If numberOfCCProcesses > 0 Then
                If YesNoDialog(warningMessage, "Carbon Checker Installation") Then
                    For Each proc In procs
                        proc.Kill()
                    Next
                Else
                    ' Declining stops the installation by ending the installer itself.
                    withoutInstaller = Process.GetProcessesByName("CarbonCheckerInstaller")
                    For Each proc In withoutInstaller
                        proc.Kill()
                    Next
                End If
            End If
        Catch ex As Exception
            ' A Kill failure, such as a process that has already exited, is shown to the user
            ' rather than ending the program.
            MsgBox(ex.Message)
        End Try
    End Sub

End Module
