''' <summary>
''' Shows and logs errors and asks yes/no questions for the application. The exception overload of
''' ReportError builds a short message, and in verbose mode it adds the stack traces of the whole
''' inner-exception chain. It then hands off to the string overload, which writes the error log and
''' displays the text either in a message box or in the report form. Only errors reported without a
''' custom message are stored, with their time, in m_ErrorHistory. After each such report,
''' CheckRepeatedErrorProblem tests whether the last four stored errors share the same text within
''' ten seconds, and if so offers to save the project and close.
''' </summary>
Module basDialogs


    ''' <summary>
    ''' The number of most recent history entries compared, and the time window in seconds they must
    ''' fall within, before the save-and-exit prompt appears.
    ''' </summary>
    Private TOTAL_ERRORS_TO_CHECK_DUPLICATES As Integer = 4
    Private TIME_USED_TO_CHECK_DUPLICATE_ERRORS_IN_SECONDS As Integer = 10
    ''' <summary>
    ''' Holds clsErrorReportInformation entries for the life of the process. Entries are only added,
    ''' never removed.
    ''' </summary>
    Private m_ErrorHistory As New ArrayList

    ''' <summary>
    ''' Re-enables the main form and hides its progress panel first, so an operation that failed
    ''' mid-way does not leave the window locked.
    ''' </summary>
    Public Sub ReportError(ByVal ex As Exception, Optional ByVal sMessage As String = Nothing, Optional ByVal pReportErrorKind As eReportErrorKind = basDialogs.eReportErrorKind.MessageBox_Default)

        Try
            If g_MainForm IsNot Nothing Then
                g_MainForm.Enabled = True
                g_MainForm.pnlProgressBar.Visible = False
            End If

            Dim sShortMessage As String = ""
            ' Only the generic message is recorded in the history. Calls that pass their own
            ' message never count toward the repeated-error check.
            If sMessage Is Nothing Then
                sShortMessage = "An unexpected error has occurred." & ControlChars.CrLf & _
                   "If this problem persists, please contact " & GlobalAssemblyInfo.Company & "." & ControlChars.CrLf & _
                   "Details of error are below:" & ControlChars.CrLf & _
                   ex.Message

                Dim ErrorReportInformation As New clsErrorReportInformation(sShortMessage)
                m_ErrorHistory.Add(ErrorReportInformation)
            Else
                sShortMessage = sMessage & ControlChars.CrLf & _
                  ex.Message
            End If

            If clsSettings.VerboseErrorMessages Then
                Dim sbTemp As New System.Text.StringBuilder
                Dim ExceptionArray As New ArrayList
                Dim ExceptionLocal As Exception
                ExceptionLocal = ex
                ' Collects the chain from the outer exception inward. The reverse loop below then
                ' writes the innermost trace first. For example, ex with inner A and A's inner B
                ' gives the B trace, a marker, the A trace, a marker, and then the ex trace.
                While ExceptionLocal IsNot Nothing
                    ExceptionArray.Add(ExceptionLocal)
                    ExceptionLocal = ExceptionLocal.InnerException
                End While
                If ExceptionArray.Count > 0 Then
                    For iCount As Integer = ExceptionArray.Count - 1 To 0 Step -1
                        ExceptionLocal = CType(ExceptionArray(iCount), Exception)
                        sbTemp.Append(ExceptionLocal.StackTrace)
                        sbTemp.Append(ControlChars.CrLf)

                        If iCount > 0 Then
                            sbTemp.Append("--- END OF INNER EXCEPTION ---")
                            sbTemp.Append(ControlChars.CrLf)
                        End If
                    Next
                End If

                Dim LongMessage As String = ""
                LongMessage = sbTemp.ToString()
                ExceptionArray.Clear()
                ExceptionArray = Nothing
                ' The collected traces travel as sStackTrace, while sShortMessage stays free of
                ' them.
                ReportError(sShortMessage, LongMessage, Nothing, pReportErrorKind)
            Else
                ReportError(sShortMessage, "", Nothing, pReportErrorKind)
            End If

            ' The history is checked only after the error has been shown, so any save-and-exit
            ' prompt follows the error display.
            CheckRepeatedErrorProblem()

        Catch ex2 As Exception
            MsgBox("Could not report error!" & ControlChars.CrLf & ex2.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The log is written before anything is displayed. If writing fails, a warning is appended so
    ''' the user sees that this error is missing from the log. The kind then chooses between a
    ''' message box and the report form, and verbose mode appends the trace.
    ''' </summary>
    Public Sub ReportError(ByVal sMessage As String, ByVal sStackTrace As String, Optional ByVal sTitle As String = Nothing, Optional ByVal pReportErrorKind As eReportErrorKind = basDialogs.eReportErrorKind.MessageBox_Default)
        Try
            If Not WriteToErrorLog(sMessage, sStackTrace) Then
                sMessage = sMessage & ControlChars.CrLf & "WARNING: This message could not be written to the error log file."
            End If

            Select Case pReportErrorKind
                Case eReportErrorKind.MessageBox_Default
                    If clsSettings.VerboseErrorMessages Then
                        MsgBox(sMessage & ControlChars.CrLf & sStackTrace, MsgBoxStyle.Exclamation, sTitle)
                    Else
                        MsgBox(sMessage, MsgBoxStyle.Exclamation, sTitle)
                    End If
                Case eReportErrorKind.TextLog
                    If clsSettings.VerboseErrorMessages Then
                        ReportInformationLog(sMessage & ControlChars.CrLf & sStackTrace, Nothing, "", sTitle)
                    Else
                        ReportInformationLog(sMessage, Nothing, "", sTitle)
                    End If

            End Select
        Catch ex As Exception
            MsgBox("Could not report error! (ReportError Exception)")
        End Try

    End Sub

    ''' <summary>
    ''' Wrapper with no stack trace, no title and the default message-box kind.
    ''' </summary>
    Public Sub ReportError(ByVal sMessage As String)
        Try
            ReportError(sMessage, "", Nothing)
        Catch ex As Exception
            MsgBox("Could not report error! (ReportError String)")
        End Try

    End Sub

    Public Sub ReportErrorWithTitle(ByVal sMessage As String, ByVal sTitle As String)
        Try
            ReportError(sMessage, "", sTitle)
        Catch ex As Exception
            MsgBox("Could not report error! (ReportErrorWithTitle)")
        End Try

    End Sub

    Public Sub ReportInformation(ByVal sMessage As String, Optional ByVal sTitle As String = Nothing)
        Try
            MsgBox(sMessage, MsgBoxStyle.Information, sTitle)
        Catch ex As Exception
            MsgBox("Could not report information!")
        End Try

    End Sub


    ''' <summary>
    ''' Shows the text in a frmReportInformation that is disposed by Using. A failure here goes back
    ''' through ReportError with the default message-box kind, so it does not loop back into this
    ''' form.
    ''' </summary>
    Public Sub ReportInformationLog(ByVal pTextLog As String, Optional ByVal pOwner As IWin32Window = Nothing, Optional ByVal pMessage As String = "", Optional ByVal pTitle As String = "")

        Try
            Using reportForm As frmReportInformation = New frmReportInformation
                reportForm.Display(pTextLog, pOwner, pMessage, pTitle, True)
            End Using
        Catch ex As Exception
            ReportError(ex, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Yes returns True and No returns False. Any other result falls through and returns the
    ''' Boolean default, False.
    ''' </summary>
    Public Function YesNoDialog(ByVal sMessage As String, Optional ByVal sTitle As String = Nothing) As Boolean
        Dim mbResult As MsgBoxResult

        mbResult = MsgBox(sMessage, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, sTitle)
        If mbResult = MsgBoxResult.Yes Then
            Return True
        ElseIf mbResult = MsgBoxResult.No Then
            Return False
        End If
    End Function


    Public Enum eReportErrorKind
        MessageBox_Default
        TextLog

    End Enum

    ''' <summary>
    ''' Needs at least four history entries. It walks the newest four from the end backward and
    ''' leaves as soon as one has text different from the newest. lLastTicks ends on the oldest of
    ''' the four, so the difference is the span they cover. For example, identical errors at 0, 2, 5
    ''' and 7 seconds span 7 seconds, which is under 10, so two confirmations are asked before the
    ''' project is saved and the main form closed.
    ''' </summary>
    Private Sub CheckRepeatedErrorProblem()
        Try
            If m_ErrorHistory.Count < TOTAL_ERRORS_TO_CHECK_DUPLICATES Then
                Exit Sub
            End If

            Dim iCount As Integer
            Dim sErrorText As String = ""
            Dim lTicks As Long
            Dim lLastTicks As Long
            Dim fDiffInSeconds As Single
            Dim ErrorReportInformation As clsErrorReportInformation
            ' The ArrayList holds Object, so ErrorTimeTicks is read here through late binding.
            lTicks = CLng(m_ErrorHistory(m_ErrorHistory.Count - 1).ErrorTimeTicks)

            For iCount = m_ErrorHistory.Count - 1 To m_ErrorHistory.Count - TOTAL_ERRORS_TO_CHECK_DUPLICATES Step -1
                ErrorReportInformation = CType(m_ErrorHistory(iCount), clsErrorReportInformation)
                If sErrorText = "" Then
                    sErrorText = ErrorReportInformation.ErrorText
                End If
                If sErrorText = ErrorReportInformation.ErrorText Then
                    lLastTicks = ErrorReportInformation.ErrorTimeTicks
                Else
                    Exit Sub
                End If

            Next
            fDiffInSeconds = ConvertTicksToSeconds(lTicks - lLastTicks)
            If fDiffInSeconds < TIME_USED_TO_CHECK_DUPLICATE_ERRORS_IN_SECONDS Then
                If YesNoDialog("You have had a number of repeated errors in a short amount of time. This could indicate an unrecoverable problem. One possible way to resolve this is to save the file and exit the application, then restart and see if you are then OK. If you do this, it is strongly advised to save to a new file and leave the old one intact in case the problem is unrecoverable following a restart. Do you wish to save and exit?") Then
                    If YesNoDialog("Are you sure you wish to save and exit?") Then
                        g_MainForm.SaveFileZippedProject(True, Nothing)
                        g_MainForm.Close()
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Records one generic error's text together with the moment it was created. The history check
    ''' uses these to compare repeats.
    ''' </summary>
    Private Class clsErrorReportInformation

        Private m_sErrorText As String
        Private m_ErrorTimeTicks As Long

        Public ReadOnly Property ErrorText As String
            Get
                Return m_sErrorText
            End Get

        End Property

        Public ReadOnly Property ErrorTimeTicks As Long
            Get
                Return m_ErrorTimeTicks
            End Get

        End Property

        Public Sub New(ByVal sErrorText As String)
            m_sErrorText = sErrorText
            ' DateTime ticks are 100-nanosecond units, taken when the error is reported.
            m_ErrorTimeTicks = DateTime.Now.Ticks

        End Sub

    End Class

End Module
