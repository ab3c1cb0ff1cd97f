' Stand-in for the ProcessCaller library's ProgressForm: starts a program, shows a modal form with a
' message and a Cancel button while the program runs, and tells how the run ended.
Namespace ProcessCaller

    ''' <summary>How a run through ProgressForm.CallProcess ended.</summary>
    Public Enum CallProcessResult
        ' The program ran to its end by itself.
        Success
        ' The user pressed Cancel and the program was stopped.
        Cancelled
        ' The program could not be started (for example, it does not exist).
        Failed
    End Enum

    Public Class ProgressForm
        Inherits Form

        Private ReadOnly m_Owner As IWin32Window
        Private ReadOnly m_Message As Label
        Private ReadOnly m_Progress As ProgressBar
        Private ReadOnly m_Cancel As Button
        Private ReadOnly m_Timer As Timer
        Private m_Process As Process
        Private m_Result As CallProcessResult

        Public Sub New(ByVal owner As IWin32Window)
            m_Owner = owner
            Me.Text = "Please wait"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.ControlBox = False
            Me.MinimizeBox = False
            Me.MaximizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(420, 130)

            m_Message = New Label With {.Location = New Point(12, 12), .Size = New Size(396, 36)}
            m_Progress = New ProgressBar With {.Location = New Point(12, 54), .Size = New Size(396, 20), _
                                               .Style = ProgressBarStyle.Marquee, .MarqueeAnimationSpeed = 50}
            m_Cancel = New Button With {.Location = New Point(258, 90), .Size = New Size(150, 28)}
            Me.Controls.AddRange(New Control() {m_Message, m_Progress, m_Cancel})
            Me.CancelButton = m_Cancel
            AddHandler m_Cancel.Click, AddressOf CancelClicked

            m_Timer = New Timer With {.Interval = 100}
            AddHandler m_Timer.Tick, AddressOf TimerTick
        End Sub

        ''' <summary>
        ''' Runs the program (its path may be given in quotes) with the arguments, showing the text
        ''' and a Cancel button with cancelText until it ends.
        ''' </summary>
        Public Function CallProcess(ByVal executable As String, ByVal arguments As String, _
                                    ByVal text As String, ByVal cancelText As String) As CallProcessResult
            Dim fileName As String = executable.Trim().Trim(Chr(34))
            Dim startInfo As New ProcessStartInfo(fileName, arguments)
            startInfo.UseShellExecute = False
            startInfo.CreateNoWindow = True
            Dim folder As String = IO.Path.GetDirectoryName(fileName)
            If folder <> "" Then
                startInfo.WorkingDirectory = folder
            End If

            Try
                m_Process = Process.Start(startInfo)
            Catch ex As Exception
                m_Process = Nothing
            End Try
            If m_Process Is Nothing Then
                Return CallProcessResult.Failed
            End If

            Try
                m_Message.Text = text
                m_Cancel.Text = cancelText
                m_Cancel.Enabled = True
                m_Result = CallProcessResult.Success
                m_Timer.Start()
                Me.ShowDialog(m_Owner)
            Finally
                m_Timer.Stop()
                m_Process.Dispose()
                m_Process = Nothing
            End Try
            Return m_Result
        End Function

        ' Closes the form once the program has ended.
        Private Sub TimerTick(ByVal sender As Object, ByVal e As EventArgs)
            If m_Process IsNot Nothing AndAlso m_Process.HasExited Then
                m_Timer.Stop()
                Me.Close()
            End If
        End Sub

        Private Sub CancelClicked(ByVal sender As Object, ByVal e As EventArgs)
            m_Cancel.Enabled = False
            If m_Process IsNot Nothing AndAlso Not m_Process.HasExited Then
                Try
                    m_Process.Kill()
                    m_Process.WaitForExit()
                Catch ex As InvalidOperationException
                    ' It ended by itself in the meantime.
                End Try
                m_Result = CallProcessResult.Cancelled
            End If
            m_Timer.Stop()
            Me.Close()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                m_Timer.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
