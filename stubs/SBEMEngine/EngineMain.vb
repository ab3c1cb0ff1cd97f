' Stand-in for the calculation engine: SBEM.EXE, EPCgen.EXE and BERgen.EXE, another maker's programs
' that the program starts from <app>\iSBEM_v5.2.d as  "<folder>\X.EXE" /I "<folder>\X.INI".
' One exe under three names; it knows which one it is from its own file name. The INI holds three
' lines: the engine folder, the input file, the engine folder. Paths come Windows-style (backslashes,
' maybe a drive letter); they are turned into local paths before use. It reaches no server.

Friend Class Messages
    Public ReadOnly Errors As New List(Of String)
    Public ReadOnly Warnings As New List(Of String)
    Public ReadOnly Notes As New List(Of String)

    Public Sub Fail(ByVal text As String)
        If Not Errors.Contains(text) Then Errors.Add(text)
    End Sub
    Public Sub Warn(ByVal text As String)
        If Not Warnings.Contains(text) Then Warnings.Add(text)
    End Sub
    Public Sub Note(ByVal text As String)
        If Not Notes.Contains(text) Then Notes.Add(text)
    End Sub

    ''' <summary>The .err file: the three count lines the program parses, then the messages.</summary>
    Public Function ErrLines(ByVal title As String) As List(Of String)
        Dim l As New List(Of String) From {title, "",
            "*** ERRORS     *** Number of errors: " & Errors.Count,
            "*** WARNINGS   *** Number of warnings: " & Warnings.Count,
            "*** CWARNINGS  *** Number of cwarnings: " & Notes.Count, ""}
        For Each e As String In Errors : l.Add("Error: " & e) : Next
        For Each e As String In Warnings : l.Add("Warning: " & e) : Next
        For Each e As String In Notes : l.Add("Note: " & e) : Next
        Return l
    End Function
End Class

Friend Module EngineMain

    Public Log As New List(Of String)

    Public Function Main(ByVal args As String()) As Integer
        Dim exeName As String = Path.GetFileNameWithoutExtension(Reflection.Assembly.GetEntryAssembly().Location)
        Dim exeDir As String = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location)
        Dim role As String = exeName.ToUpperInvariant()
        If role <> "EPCGEN" AndAlso role <> "BERGEN" Then role = "SBEM"
        Dim logName As String = If(role = "SBEM", "SBEM", If(role = "EPCGEN", "EPCgen", "BERgen"))
        Dim folder As String = exeDir
        Log.Add(logName & " (calculation engine stand-in) started " & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
        Dim ok As Boolean = False
        Try
            ' "/I <ini>" as the program passes it; an INI of the exe's own name beside it otherwise
            Dim ini As String = Path.Combine(exeDir, logName & ".INI")
            For i As Integer = 0 To args.Length - 2
                If args(i).ToUpperInvariant() = "/I" Then ini = LocalPath(args(i + 1))
            Next
            Log.Add("INI file: " & ini)
            Dim lines As String() = File.ReadAllLines(ini)
            If lines.Length < 2 Then Throw New Exception("The INI file needs the engine folder and the input file on its first two lines.")
            If lines(0).Trim() <> "" Then folder = LocalPath(lines(0).Trim())
            Dim input As String = LocalPath(lines(1).Trim())
            Log.Add("Input file: " & input)
            If role = "SBEM" Then
                ok = SbemRun.Run(input)
            Else
                ok = EpcRun.Run(input, role = "BERGEN")
            End If
        Catch ex As Exception
            Log.Add("Error: " & ex.Message)
        End Try
        Log.Add(If(ok, "Finished.", "Stopped."))
        Try
            File.WriteAllLines(Path.Combine(folder, logName & ".log"), Log)
        Catch ex As Exception
            Console.Error.WriteLine(String.Join(Environment.NewLine, Log))
        End Try
        Return If(ok, 0, 1)
    End Function

    ''' <summary>A path as the program writes it, usable here: "\" becomes "/" and a drive letter goes.</summary>
    Public Function LocalPath(ByVal p As String) As String
        p = p.Trim().Trim(""""c)
        If Path.DirectorySeparatorChar = "\"c Then Return p
        p = p.Replace("\"c, "/"c)
        If p.Length >= 2 AndAlso p(1) = ":"c AndAlso Char.IsLetter(p(0)) Then p = p.Substring(2)
        Do While p.Contains("//") : p = p.Replace("//", "/") : Loop
        Return p
    End Function

    ''' <summary>The output stub: the input path less its ending (".inp", "_epc.inp", "_ber.inp").</summary>
    Public Function Stub(ByVal input As String, ByVal ending As String) As String
        If input.EndsWith(ending, StringComparison.OrdinalIgnoreCase) Then Return input.Substring(0, input.Length - ending.Length)
        Return Path.Combine(Path.GetDirectoryName(input), Path.GetFileNameWithoutExtension(input))
    End Function

    Public Sub WriteLines(ByVal fileName As String, ByVal lines As IEnumerable(Of String))
        File.WriteAllText(fileName, String.Join(vbCrLf, lines) & vbCrLf, New UTF8Encoding(False))
        Log.Add("Written: " & fileName)
    End Sub

    ''' <summary>A number as the result files write it: "." as decimal separator, two decimals.</summary>
    Public Function F(ByVal d As Double) As String
        Return d.ToString("0.00", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Text for a comma-separated line: the readers split on every comma.</summary>
    Public Function Csv(ByVal text As String) As String
        Return text.Replace(","c, ";"c)
    End Function

    ''' <summary>Asset rating band: A+ below 0, then steps of 25 from A to G.</summary>
    Public Function Band(ByVal rating As Double) As String
        If rating < 0 Then Return "A+"
        Dim bands As String() = {"A", "B", "C", "D", "E", "F", "G"}
        Return bands(CInt(Math.Min(6, Math.Max(0, Math.Ceiling(Math.Round(rating, 0) / 25) - 1))))
    End Function

End Module
