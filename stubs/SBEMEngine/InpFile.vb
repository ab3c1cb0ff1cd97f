' Stand-in for the calculation engine (SBEM, EPCgen, BERgen): reader of the engine input file.
' The file is a list of objects: a header line "name" = TYPE (the HVAC-SYSTEM header is indented),
' then KEYWORD = value lines, closed by a line "..". Lines starting with $ are comments.
' Each object gets a parent from the order the program writes them in: a ZONE belongs to the
' HVAC-SYSTEM above it, a WALL and the thermal bridges to the ZONE above, a WINDOW or DOOR to the
' WALL above, an SES to the DHW-GENERATOR above.

Friend Class InpObject

    Public Name As String
    Public Type As String
    Public Parent As InpObject
    Public ReadOnly Children As New List(Of InpObject)
    Public ReadOnly Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Function Has(ByVal key As String) As Boolean
        Return Values.ContainsKey(key)
    End Function

    ''' <summary>The value as text, without surrounding quotes; "" when the keyword is absent.</summary>
    Public Function Str(ByVal key As String) As String
        Dim v As String = Nothing
        If Not Values.TryGetValue(key, v) Then Return ""
        v = v.Trim()
        If v.Length >= 2 AndAlso v.StartsWith("""") AndAlso v.EndsWith("""") Then v = v.Substring(1, v.Length - 2)
        Return v
    End Function

    ''' <summary>The value as a number (the file always uses "." as decimal separator).</summary>
    Public Function Num(ByVal key As String, ByVal defaultValue As Double) As Double
        Dim d As Double
        If Double.TryParse(Str(key), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
        Return defaultValue
    End Function

    Public Function IsYes(ByVal key As String) As Boolean
        Return Str(key).ToUpperInvariant() = "YES"
    End Function

End Class

Friend Class InpFile

    Public ReadOnly Objects As New List(Of InpObject)
    Public Text As String = ""

    Public Shared Function Load(ByVal path As String) As InpFile
        Dim f As New InpFile
        f.Text = File.ReadAllText(path)
        Dim current As InpObject = Nothing
        Dim last As New Dictionary(Of String, InpObject)(StringComparer.OrdinalIgnoreCase)
        For Each raw As String In f.Text.Split({vbCrLf, vbLf}, StringSplitOptions.None)
            Dim line As String = raw.Trim()
            If line = "" OrElse line.StartsWith("$") Then Continue For
            If line = ".." Then
                current = Nothing
                Continue For
            End If
            If line.StartsWith("""") Then
                Dim closing As Integer = line.IndexOf(""""c, 1)
                Dim rest As String = If(closing > 0, line.Substring(closing + 1).Trim(), "")
                If rest.StartsWith("=") Then
                    current = New InpObject With {.Name = line.Substring(1, closing - 1), .Type = rest.Substring(1).Trim().ToUpperInvariant()}
                    current.Parent = f.ParentFor(current.Type, last)
                    If current.Parent IsNot Nothing Then current.Parent.Children.Add(current)
                    f.Objects.Add(current)
                    last(current.Type) = current
                    Continue For
                End If
            End If
            Dim eq As Integer = line.IndexOf("="c)
            If current IsNot Nothing AndAlso eq > 0 Then current.Values(line.Substring(0, eq).Trim()) = line.Substring(eq + 1).Trim()
        Next
        Return f
    End Function

    Private Function ParentFor(ByVal type As String, ByVal last As Dictionary(Of String, InpObject)) As InpObject
        Dim p As InpObject = Nothing
        Select Case type
            Case "ZONE" : last.TryGetValue("HVAC-SYSTEM", p)
            Case "WALL", "WALL-TM-BRIDGE", "WINDOW-TM-BRIDGE", "DOOR-TM-BRIDGE" : last.TryGetValue("ZONE", p)
            Case "WINDOW", "DOOR" : last.TryGetValue("WALL", p)
            Case "SES" : last.TryGetValue("DHW-GENERATOR", p)
        End Select
        Return p
    End Function

    Public Function OfType(ByVal type As String) As List(Of InpObject)
        Return Objects.FindAll(Function(o) o.Type = type)
    End Function

    ''' <summary>The first object of the given type and name, or Nothing.</summary>
    Public Function Find(ByVal type As String, ByVal name As String) As InpObject
        Return Objects.Find(Function(o) o.Type = type AndAlso o.Name = name)
    End Function

    ''' <summary>The first object of a type (GENERAL, COMPLIANCE, RESULTS), or an empty one.</summary>
    Public Function First(ByVal type As String) As InpObject
        Dim o As InpObject = Objects.Find(Function(x) x.Type = type)
        Return If(o, New InpObject With {.Name = "", .Type = type})
    End Function

End Class
