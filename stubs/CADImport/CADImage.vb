' Stand-in for CAD Import .NET (CADImport.CADImage and its helper types), a CAD system that cannot
' be had here, so a plain one: it reads the LINE, LWPOLYLINE and POLYLINE entities of a DXF file's
' model space, gives their extents, and draws them as lines into a rectangle. DWG and binary DXF
' files are refused with an exception, which the program reports as a CAD file that cannot be loaded.
Namespace CADImport

    Public Enum CADDrawMode
        Normal
        Gray
    End Enum

    ''' <summary>Font settings of the CAD library; this stand-in draws no text, so they only keep the value.</summary>
    Public Class CADConst
        Public Shared Property UseMultyTTFFonts As Boolean = True
        Public Shared Property UseSHXFonts As Boolean = True
        Public Shared Property UseTTFFonts As Boolean = True
    End Class

    Public Structure DPoint
        Public X As Double
        Public Y As Double
        Public Z As Double

        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub
    End Structure

    ''' <summary>A drawing's bounds: TopLeft holds the smallest X and the largest Y.</summary>
    Public Structure DRect
        Public TopLeft As DPoint
        Public BottomRight As DPoint

        Public ReadOnly Property Width As Double
            Get
                Return BottomRight.X - TopLeft.X
            End Get
        End Property

        Public ReadOnly Property Height As Double
            Get
                Return TopLeft.Y - BottomRight.Y
            End Get
        End Property
    End Structure

    Public Class CADLayout
        Public ReadOnly Property Name As String

        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class CADImage

        ' AutoCAD colour numbers 1 to 6; 7 and "by layer" without a layer colour take DefaultColor.
        Private Shared ReadOnly IndexColours As Color() = {Color.Red, Color.Yellow, Color.Lime, Color.Cyan, Color.Blue, Color.Magenta}

        Private Class Figure
            Public Points As New List(Of PointF)
            Public Closed As Boolean
            Public ColourIndex As Integer
            Public PaperSpace As Boolean
        End Class

        Private ReadOnly m_Figures As New List(Of Figure)
        Private m_Extents As DRect
        Private m_CurrentLayoutIndex As Integer

        Public Shared Function CreateImageByExtension(fileName As String) As CADImage
            Return New CADImage()
        End Function

        Public ReadOnly Property Layouts As New List(Of CADLayout) From {New CADLayout("Model")}
        Public ReadOnly Property DefaultLayoutIndex As Integer = 0
        Public Property DefaultColor As Color = Color.Black
        Public Property BackgroundColor As Color = Color.White
        Public Property DrawMode As CADDrawMode = CADDrawMode.Normal
        Public Property TextVisible As Boolean = True
        Public Property DimensionsVisible As Boolean = True
        Public Property UseWinEllipse As Boolean = True

        Public ReadOnly Property CurrentLayoutIndex As Integer
            Get
                Return m_CurrentLayoutIndex
            End Get
        End Property

        Public Sub SetCurrentLayout(index As Integer)
            If index < 0 OrElse index >= Layouts.Count Then Throw New ArgumentOutOfRangeException(NameOf(index))
            m_CurrentLayoutIndex = index
        End Sub

        Public ReadOnly Property Extents As DRect
            Get
                Return m_Extents
            End Get
        End Property

        ''' <summary>Reads a text DXF file; throws for DWG, binary DXF and anything that is not DXF.</summary>
        Public Sub LoadFromFile(fileName As String)
            Dim head(21) As Byte
            Using s = File.OpenRead(fileName)
                s.Read(head, 0, head.Length)
            End Using
            Dim start = Text.Encoding.ASCII.GetString(head)
            If start.StartsWith("AC10") Then Throw New NotSupportedException("DWG drawings cannot be read here; please save the drawing as a DXF file.")
            If start.StartsWith("AutoCAD Binary DXF") Then Throw New NotSupportedException("Binary DXF files cannot be read here; please save the drawing as a text DXF file.")

            Dim lines = File.ReadAllLines(fileName, Text.Encoding.Default)
            Dim reader As New DxfReader()
            Dim pairs As New List(Of KeyValuePair(Of Integer, String))
            Dim entity As String = Nothing
            For i = 0 To lines.Length - 2 Step 2
                Dim code As Integer
                If Not Integer.TryParse(lines(i).Trim(), code) Then Throw New InvalidDataException("Not a DXF file: a group code was expected at line " & (i + 1) & ".")
                If code = 0 Then
                    If entity IsNot Nothing Then reader.EndEntity(entity, pairs)
                    entity = lines(i + 1).Trim()
                    pairs.Clear()
                Else
                    pairs.Add(New KeyValuePair(Of Integer, String)(code, lines(i + 1).Trim()))
                End If
            Next
            If Not reader.HasSections Then Throw New InvalidDataException("Not a DXF file: it has no SECTION.")
            m_Figures.Clear()
            m_Figures.AddRange(reader.Figures)
            m_CurrentLayoutIndex = DefaultLayoutIndex
            SetExtents()
        End Sub

        ''' <summary>Takes the DXF entities one by one (type and group pairs) and keeps the figures.</summary>
        Private Class DxfReader
            Public ReadOnly Figures As New List(Of Figure)
            Public HasSections As Boolean
            Private ReadOnly m_LayerColours As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            Private m_Section As String
            Private m_Polyline As Figure

            Public Sub EndEntity(entity As String, pairs As List(Of KeyValuePair(Of Integer, String)))
                Select Case entity
                    Case "SECTION"
                        HasSections = True
                        m_Section = Value(pairs, 2, "")
                    Case "ENDSEC"
                        m_Section = Nothing
                    Case "LAYER"
                        If m_Section = "TABLES" Then m_LayerColours(Value(pairs, 2, "")) = Math.Abs(CInt(Value(pairs, 62, "7")))
                    Case "LINE", "LWPOLYLINE"
                        If m_Section = "ENTITIES" Then Add(NewFigure(pairs, True))
                    Case "POLYLINE"
                        ' Its own 10/20 pair is only the elevation; the points come in the VERTEX entities.
                        If m_Section = "ENTITIES" Then m_Polyline = NewFigure(pairs, False)
                    Case "VERTEX"
                        If m_Polyline IsNot Nothing Then m_Polyline.Points.AddRange(NewFigure(pairs, True).Points)
                    Case "SEQEND"
                        If m_Polyline IsNot Nothing Then Add(m_Polyline)
                        m_Polyline = Nothing
                End Select
            End Sub

            Private Sub Add(figure As Figure)
                If Not figure.PaperSpace AndAlso figure.Points.Count > 1 Then Figures.Add(figure)
            End Sub

            Private Function NewFigure(pairs As List(Of KeyValuePair(Of Integer, String)), withPoints As Boolean) As Figure
                Dim f As New Figure()
                Dim layer = Value(pairs, 8, "0")
                f.ColourIndex = CInt(Value(pairs, 62, "256"))
                ' 256 is "by layer" and 0 "by block": the layer's colour is taken.
                If (f.ColourIndex = 256 OrElse f.ColourIndex = 0) AndAlso m_LayerColours.ContainsKey(layer) Then f.ColourIndex = m_LayerColours(layer)
                f.Closed = (CInt(Value(pairs, 70, "0")) And 1) = 1
                f.PaperSpace = Value(pairs, 67, "0") = "1"
                Dim x As Double
                For Each p In pairs
                    If Not withPoints Then Exit For
                    If p.Key = 10 OrElse p.Key = 11 Then x = ParseNumber(p.Value)
                    If p.Key = 20 OrElse p.Key = 21 Then f.Points.Add(New PointF(CSng(x), CSng(ParseNumber(p.Value))))
                Next
                Return f
            End Function

            Private Shared Function Value(pairs As List(Of KeyValuePair(Of Integer, String)), code As Integer, fallback As String) As String
                For Each p In pairs
                    If p.Key = code Then Return p.Value
                Next
                Return fallback
            End Function
        End Class

        Private Shared Function ParseNumber(value As String) As Double
            Return Double.Parse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture)
        End Function

        Private Sub SetExtents()
            Dim first = True
            m_Extents = New DRect()
            For Each f In m_Figures
                For Each p In f.Points
                    If first OrElse p.X < m_Extents.TopLeft.X Then m_Extents.TopLeft.X = p.X
                    If first OrElse p.Y > m_Extents.TopLeft.Y Then m_Extents.TopLeft.Y = p.Y
                    If first OrElse p.X > m_Extents.BottomRight.X Then m_Extents.BottomRight.X = p.X
                    If first OrElse p.Y < m_Extents.BottomRight.Y Then m_Extents.BottomRight.Y = p.Y
                    first = False
                Next
            Next
        End Sub

        ''' <summary>
        ''' Draws the drawing's extents into the rectangle, Y up. A negative height (the plan passes one,
        ''' its own Y running down) takes the rectangle of the same size below its top, still Y up, so the
        ''' plan shows the drawing as the CAD options preview does.
        ''' </summary>
        Public Sub Draw(g As Graphics, r As RectangleF)
            Dim h = Math.Abs(r.Height)
            Dim sx = If(m_Extents.Width > 0, r.Width / m_Extents.Width, 0.0)
            Dim sy = If(m_Extents.Height > 0, h / m_Extents.Height, 0.0)
            If sx = 0 Then sx = sy
            If sy = 0 Then sy = sx
            For Each f In m_Figures
                Dim pts(f.Points.Count - 1) As PointF
                For i = 0 To pts.Length - 1
                    Dim p = f.Points(i)
                    Dim dy = m_Extents.TopLeft.Y - p.Y
                    pts(i) = New PointF(CSng(r.X + (p.X - m_Extents.TopLeft.X) * sx), CSng(r.Y + dy * sy))
                Next
                Using pen As New Pen(FigureColour(f.ColourIndex), 1)
                    If f.Closed Then g.DrawPolygon(pen, pts) Else g.DrawLines(pen, pts)
                End Using
            Next
        End Sub

        ' In grey mode the whole drawing is one grey, which stands back behind the zones.
        Private Function FigureColour(index As Integer) As Color
            If DrawMode = CADDrawMode.Gray Then Return Color.Gray
            Return If(index >= 1 AndAlso index <= IndexColours.Length, IndexColours(index - 1), DefaultColor)
        End Function

    End Class

End Namespace
