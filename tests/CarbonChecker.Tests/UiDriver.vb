''' <summary>
''' Test helper for the start and plan view tests. Each scenario runs in a child process: this
''' assembly, started by mono with the command line the scenario needs, calls the program's own
''' basMain.Main. A timer on the UI thread carries out the scenario's steps one after another and
''' answers the program's dialogs; the child prints SCENARIO-OK when every step passed.
''' </summary>
Public Module UiDriver

    Public Class ChildResult
        Public ExitCode As Integer
        Public Output As String
        Public ReadOnly Property Passed As Boolean
            Get
                Return ExitCode = 0 AndAlso Output.Contains("SCENARIO-OK")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A fresh HOME per test keeps the recent-file list and the other per-user settings apart.
    ''' </summary>
    Public Function NewHome() As String
        Dim sHome As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "cc-ui-" & Guid.NewGuid().ToString("N"))
        System.IO.Directory.CreateDirectory(sHome)
        Return sHome
    End Function

    Public Function RunScenario(ByVal pName As String, ByVal pHome As String, ByVal pFile As String, ByVal pCommandLine As String) As ChildResult
        Dim psi As New ProcessStartInfo("mono", """" & GetType(UiDriver).Assembly.Location & """ " & pCommandLine)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        psi.EnvironmentVariables("CC_SCENARIO") = pName
        psi.EnvironmentVariables("CC_FILE") = If(pFile, "")
        psi.EnvironmentVariables("HOME") = pHome
        psi.EnvironmentVariables("MONO_IOMAP") = "all"

        Dim r As New ChildResult
        Using p As Process = Process.Start(psi)
            Dim tErr = p.StandardError.ReadToEndAsync()
            Dim sOut As String = p.StandardOutput.ReadToEnd()
            If Not p.WaitForExit(180000) Then p.Kill()
            r.ExitCode = p.ExitCode
            r.Output = sOut & tErr.Result
        End Using
        Return r
    End Function

    ''' <summary>
    ''' Entry point of the child process.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        Dim sName As String = Environment.GetEnvironmentVariable("CC_SCENARIO")
        Dim oScript As New UiScript()
        Dim oMethod As System.Reflection.MethodInfo = Nothing

        For Each t As Type In GetType(UiDriver).Assembly.GetTypes()
            oMethod = t.GetMethod("Scenario_" & sName, System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic)
            If oMethod IsNot Nothing Then Exit For
        Next
        If oMethod Is Nothing Then
            Console.WriteLine("no scenario " & sName)
            Environment.Exit(3)
        End If

        ' WMI, from which the licence code reads the system's serial, is not available under Mono.
        oScript.AlwaysAnswer("Failed to check licence information", "OK")
        oMethod.Invoke(Nothing, New Object() {oScript})
        oScript.Start()
        PriraRia.basMain.Main()
        oScript.Finish()
    End Sub

    Public Function Forms() As System.Collections.Generic.List(Of System.Windows.Forms.Form)
        Dim lst As New System.Collections.Generic.List(Of System.Windows.Forms.Form)
        For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
            If f.Visible Then lst.Add(f)
        Next
        Return lst
    End Function

    Public Function FindForm(Of T As System.Windows.Forms.Form)() As T
        Return System.Linq.Enumerable.FirstOrDefault(System.Linq.Enumerable.OfType(Of T)(Forms()))
    End Function

    Public Function MessageBoxForm() As System.Windows.Forms.Form
        Return System.Linq.Enumerable.FirstOrDefault(Forms(), Function(f) f.GetType().Name = "MessageBoxForm")
    End Function

    Public Function MessageBoxText() As String
        Dim f = MessageBoxForm()
        If f Is Nothing Then Return ""
        Return CStr(GetField(f, "msgbox_text"))
    End Function

    ''' <summary>
    ''' Clicks the open message box's button of that caption, once the box shows a text containing
    ''' pTextPart.
    ''' </summary>
    Public Function AnswerMessageBox(ByVal pTextPart As String, ByVal pButton As String) As Boolean
        Dim f = MessageBoxForm()
        If f Is Nothing OrElse Not MessageBoxText().Contains(pTextPart) Then Return False
        Return ClickButton(f, pButton)
    End Function

    Public Function ClickButton(ByVal pForm As System.Windows.Forms.Control, ByVal pCaption As String) As Boolean
        For Each c As System.Windows.Forms.Control In pForm.Controls
            If TypeOf c Is System.Windows.Forms.Button AndAlso c.Text.Replace("&", "") = pCaption Then
                CType(c, System.Windows.Forms.Button).PerformClick()
                Return True
            End If
            If ClickButton(c, pCaption) Then Return True
        Next
        Return False
    End Function

    Public Function GetField(ByVal pObject As Object, ByVal pName As String) As Object
        Dim t As Type = pObject.GetType()
        Do While t IsNot Nothing
            Dim fi = t.GetField(pName, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic)
            If fi IsNot Nothing Then Return fi.GetValue(pObject)
            t = t.BaseType
        Loop
        Throw New MissingFieldException(pObject.GetType().Name, pName)
    End Function

    Public Sub CallProtected(ByVal pObject As Object, ByVal pMethod As String, ByVal pArgument As Object)
        Dim t As Type = pObject.GetType()
        Do While t IsNot Nothing
            Dim mi = t.GetMethod(pMethod, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.DeclaredOnly)
            If mi IsNot Nothing Then
                mi.Invoke(pObject, New Object() {pArgument})
                Exit Sub
            End If
            t = t.BaseType
        Loop
        Throw New MissingMethodException(pObject.GetType().Name, pMethod)
    End Sub

    ''' <summary>
    ''' As a click on the toolbar does, a toggle button changes its state before ButtonClick.
    ''' </summary>
    Public Sub ClickToolbar(ByVal pButton As System.Windows.Forms.ToolBarButton)
        If pButton.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton Then pButton.Pushed = Not pButton.Pushed
        CallProtected(pButton.Parent, "OnButtonClick", New System.Windows.Forms.ToolBarButtonClickEventArgs(pButton))
    End Sub

    ''' <summary>
    ''' Raises a mouse event on the control as a user's mouse would: pKind is Down, Move or Up.
    ''' </summary>
    Public Sub Mouse(ByVal pControl As System.Windows.Forms.Control, ByVal pKind As String, ByVal pButton As System.Windows.Forms.MouseButtons, ByVal x As Integer, ByVal y As Integer, Optional ByVal pClicks As Integer = 1)
        CallProtected(pControl, "OnMouse" & pKind, New System.Windows.Forms.MouseEventArgs(pButton, pClicks, x, y, 0))
    End Sub

    Public Sub KeyUp(ByVal pForm As System.Windows.Forms.Form, ByVal pKey As System.Windows.Forms.Keys)
        CallProtected(pForm, "OnKeyUp", New System.Windows.Forms.KeyEventArgs(pKey))
    End Sub

End Module

''' <summary>
''' The steps of one scenario. Do posts its action to the message loop, so an action that opens a
''' modal dialog does not stop the script: the next steps answer the dialog.
''' </summary>
Public Class UiScript

    Private Class UiStep
        Public Kind As String
        Public Description As String
        Public Condition As Func(Of Boolean)
        Public Action As Action
    End Class

    Private WithEvents m_Timer As New System.Windows.Forms.Timer()
    Private ReadOnly m_Steps As New System.Collections.Generic.List(Of UiStep)
    Private m_Index As Integer
    Private m_StepStart As DateTime
    Private m_Poster As System.Windows.Forms.Control
    Private ReadOnly m_Failures As New System.Collections.Generic.List(Of String)
    Private m_Finished As Boolean
    Private ReadOnly m_StandingAnswers As New System.Collections.Generic.Dictionary(Of String, String)
    Private ReadOnly m_StandingClicks As New System.Collections.Generic.Dictionary(Of String, String)

    ''' <summary>
    ''' A message box showing this text is answered whenever it appears, whatever step runs.
    ''' </summary>
    Public Sub AlwaysAnswer(ByVal pTextPart As String, ByVal pButton As String)
        m_StandingAnswers(pTextPart) = pButton
    End Sub

    ''' <summary>
    ''' A form of this type is closed with that button whenever it appears.
    ''' </summary>
    Public Sub AlwaysClick(ByVal pFormTypeName As String, ByVal pButton As String)
        m_StandingClicks(pFormTypeName) = pButton
    End Sub

    Public Sub WaitFor(ByVal pDescription As String, ByVal pCondition As Func(Of Boolean))
        m_Steps.Add(New UiStep With {.Kind = "wait", .Description = pDescription, .Condition = pCondition})
    End Sub

    Public Sub [Do](ByVal pDescription As String, ByVal pAction As Action)
        m_Steps.Add(New UiStep With {.Kind = "do", .Description = pDescription, .Action = pAction})
    End Sub

    Public Sub Check(ByVal pDescription As String, ByVal pCondition As Func(Of Boolean))
        m_Steps.Add(New UiStep With {.Kind = "check", .Description = pDescription, .Condition = pCondition})
    End Sub

    Public Sub Start()
        m_Poster = New System.Windows.Forms.Control()
        m_Poster.CreateControl()
        Dim h = m_Poster.Handle
        m_Timer.Interval = 150
        m_StepStart = DateTime.Now
        m_Timer.Start()
    End Sub

    Public Sub Finish()
        If m_Index < m_Steps.Count Then m_Failures.Add("the program ended before step: " & m_Steps(m_Index).Description)
        Report()
    End Sub

    Private Sub Report()
        m_Finished = True
        m_Timer.Stop()
        For Each s In m_Failures
            Console.WriteLine("FAIL: " & s)
        Next
        If m_Failures.Count = 0 Then Console.WriteLine("SCENARIO-OK")
        Console.Out.Flush()
        Environment.Exit(If(m_Failures.Count = 0, 0, 1))
    End Sub

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        If m_Finished Then Exit Sub
        For Each kv In m_StandingAnswers
            UiDriver.AnswerMessageBox(kv.Key, kv.Value)
        Next
        For Each f In UiDriver.Forms()
            If m_StandingClicks.ContainsKey(f.GetType().Name) Then UiDriver.ClickButton(f, m_StandingClicks(f.GetType().Name))
        Next
        If m_Index >= m_Steps.Count Then
            If (DateTime.Now - m_StepStart).TotalSeconds > 30 Then
                m_Failures.Add("the program did not end after the last step" & OpenFormsText())
                Report()
            End If
            Exit Sub
        End If
        Dim s As UiStep = m_Steps(m_Index)
        Try
            Select Case s.Kind
                Case "wait"
                    If s.Condition() Then
                        NextStep()
                    ElseIf (DateTime.Now - m_StepStart).TotalSeconds > 60 Then
                        m_Failures.Add("timed out waiting for: " & s.Description & OpenFormsText())
                        Report()
                    End If
                Case "check"
                    If Not s.Condition() Then m_Failures.Add(s.Description)
                    NextStep()
                Case "do"
                    NextStep()
                    m_Poster.BeginInvoke(New System.Windows.Forms.MethodInvoker(Sub() RunAction(s)))
            End Select
        Catch ex As Exception
            m_Failures.Add(s.Description & ": " & ex.ToString())
            Report()
        End Try
    End Sub

    Private Sub RunAction(ByVal s As UiStep)
        Try
            s.Action()
        Catch ex As Exception
            m_Failures.Add(s.Description & ": " & ex.ToString())
        End Try
    End Sub

    Private Sub NextStep()
        Console.WriteLine("step done: " & m_Steps(m_Index).Description)
        m_Index += 1
        m_StepStart = DateTime.Now
    End Sub

    Private Shared Function OpenFormsText() As String
        Dim sb As New System.Text.StringBuilder(" (open:")
        For Each f In UiDriver.Forms()
            sb.Append(" " & f.GetType().Name & " '" & f.Text & "'")
            If f.GetType().Name = "MessageBoxForm" Then sb.Append(" """ & UiDriver.MessageBoxText() & """")
        Next
        Return sb.Append(")").ToString()
    End Function

End Class
