' Stand-in for the MSChart 2.0 ActiveX control (AxMSChart20Lib.AxMSChart, mschrt20.ocx), which does
' not exist outside Windows. It keeps what the program sets (ChartData, title, series colours, row
' labels) and draws the values as clustered bars through the NuGet package ZedGraph.
Namespace AxMSChart20Lib

    Public Class AxMSChart
        Inherits ZedGraph.ZedGraphControl
        Implements System.ComponentModel.ISupportInitialize

        ' Colours of the series whose colour the program does not set.
        Private Shared ReadOnly DefaultColours As Color() = {
            Color.FromArgb(0, 0, 255), Color.FromArgb(255, 0, 0), Color.FromArgb(0, 160, 0),
            Color.FromArgb(255, 200, 0), Color.FromArgb(160, 0, 160), Color.FromArgb(0, 160, 160),
            Color.FromArgb(128, 64, 0), Color.FromArgb(128, 128, 128), Color.FromArgb(255, 128, 192),
            Color.FromArgb(128, 128, 255), Color.FromArgb(128, 255, 128), Color.FromArgb(64, 0, 0)}

        Private m_ChartData As Object
        Private m_Values(,) As Double = New Double(-1, -1) {}
        Private m_SeriesTitles As New List(Of String)
        Private m_Dirty As Boolean = True
        Private m_Initializing As Boolean

        Public Sub New()
            IsShowContextMenu = False
            IsEnableZoom = False
            IsEnableWheelZoom = False
            IsEnableHPan = False
            IsEnableVPan = False
            Title = New MSChart20Lib.VtChTitle(Me)
            Plot = New MSChart20Lib.VtChPlot(Me)
            DataGrid = New MSChart20Lib.VtChDataGrid(Me)
        End Sub

        Public ReadOnly Property Title As MSChart20Lib.VtChTitle
        Public ReadOnly Property Plot As MSChart20Lib.VtChPlot
        Public ReadOnly Property DataGrid As MSChart20Lib.VtChDataGrid

        ' The saved ActiveX state of the designer; the stand-in has nothing to restore from it.
        Public Property OcxState As AxHost.State

        Public Property DataSource As Object

        ''' <summary>
        ''' A two-dimensional array: row 0 holds the series titles and column 0 the category labels
        ''' when they are strings; the other cells are the values (numbers or numeric strings).
        ''' </summary>
        Public Property ChartData As Object
            Get
                Return m_ChartData
            End Get
            Set(value As Object)
                m_ChartData = value
                ReadChartData(TryCast(value, Array))
                Changed()
            End Set
        End Property

        Private Sub ReadChartData(data As Array)
            m_SeriesTitles.Clear()
            DataGrid.RowLabels.Clear()
            m_Values = New Double(-1, -1) {}
            If data Is Nothing OrElse data.Rank <> 2 Then Return
            Dim lastRow = data.GetUpperBound(0), lastCol = data.GetUpperBound(1)
            Dim firstRow = data.GetLowerBound(0), firstCol = data.GetLowerBound(1)
            ' A string in the first column of the first data row makes that column the labels; a
            ' string in the first row makes that row the series titles.
            Dim hasRowLabels = lastRow > firstRow AndAlso TypeOf data.GetValue(firstRow + 1, firstCol) Is String
            Dim hasTitles = lastCol >= firstCol AndAlso TypeOf data.GetValue(firstRow, lastCol) Is String
            Dim r0 = firstRow + If(hasTitles, 1, 0), c0 = firstCol + If(hasRowLabels, 1, 0)
            m_Values = New Double(Math.Max(lastRow - r0, -1), Math.Max(lastCol - c0, -1)) {}
            For c = c0 To lastCol
                m_SeriesTitles.Add(If(hasTitles, CStr(data.GetValue(firstRow, c)), "C" & (c - c0 + 1)))
            Next
            For r = r0 To lastRow
                DataGrid.RowLabels.Add(If(hasRowLabels, CStr(data.GetValue(r, firstCol)), "R" & (r - r0 + 1)))
                For c = c0 To lastCol
                    m_Values(r - r0, c - c0) = ToDouble(data.GetValue(r, c))
                Next
            Next
        End Sub

        Private Shared Function ToDouble(value As Object) As Double
            Dim result As Double
            If value Is Nothing OrElse IsDBNull(value) Then Return 0
            If TypeOf value Is String Then
                Double.TryParse(CStr(value), Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, result)
                Return result
            End If
            Return Convert.ToDouble(value)
        End Function

        Friend Sub Changed()
            m_Dirty = True
            If Not m_Initializing Then Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If m_Dirty Then BuildPane(e.Graphics)
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>Fills ZedGraph's pane from the data, the title and the series colours.</summary>
        Private Sub BuildPane(g As Graphics)
            m_Dirty = False
            Dim pane = GraphPane
            pane.CurveList.Clear()
            pane.GraphObjList.Clear()
            pane.IsFontsScaled = False
            pane.XAxis.Title.IsVisible = False
            pane.YAxis.Title.IsVisible = False
            pane.YAxis.MajorGrid.IsVisible = True
            pane.XAxis.Type = ZedGraph.AxisType.Text
            pane.XAxis.MajorTic.IsBetweenLabels = True
            pane.BarSettings.Type = ZedGraph.BarType.Cluster
            pane.Legend.Position = ZedGraph.LegendPos.Right

            Dim font As New ZedGraph.FontSpec(Title.VtFont.Name, Title.VtFont.Size, Color.Black, True, False, False)
            font.Border.IsVisible = False
            font.Fill.IsVisible = False
            Dim titleShown = Not String.IsNullOrEmpty(Title.Text)
            pane.Title.Text = If(Title.Text, "")
            pane.Title.FontSpec = font
            pane.Title.IsVisible = titleShown
            If titleShown AndAlso Title.Location.LocationType = MSChart20Lib.VtChLocationType.VtChLocationTypeTopLeft Then
                ' ZedGraph centres its title: this one keeps the room, unseen, and the text goes left.
                Dim text As New ZedGraph.TextObj(Title.Text, 0.01, 0.01, ZedGraph.CoordType.PaneFraction, ZedGraph.AlignH.Left, ZedGraph.AlignV.Top)
                text.FontSpec = font.Clone()
                pane.GraphObjList.Add(text)
                pane.Title.FontSpec = font.Clone()
                pane.Title.FontSpec.FontColor = Color.Transparent
            End If

            Dim rows = m_Values.GetLength(0)
            For s = 0 To m_SeriesTitles.Count - 1
                Dim y(rows - 1) As Double
                For r = 0 To rows - 1
                    y(r) = m_Values(r, s)
                Next
                Dim points = Plot.SeriesCollection.Item(s + 1).DataPoints.Item(-1)
                Dim fill = If(points.Brush.FillColor.Value, DefaultColours(s Mod DefaultColours.Length))
                Dim bar = pane.AddBar(m_SeriesTitles(s), Nothing, y, fill)
                bar.Bar.Fill = New ZedGraph.Fill(fill)
                bar.Bar.Border.Color = If(points.EdgePen.VtColor.Value, Color.Black)
            Next
            pane.XAxis.Scale.TextLabels = DataGrid.RowLabels.ToArray()
            pane.AxisChange(g)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            m_Initializing = False
            Changed()
        End Sub

    End Class

End Namespace
