' Stand-in for the MSChart 2.0 type library (MSChart20Lib): the title, plot, series, colour and data
' grid objects that the program sets on AxMSChart20Lib.AxMSChart. Each change redraws the chart.
Namespace MSChart20Lib

    Public Enum VtChLocationType
        VtChLocationTypeTop = 0
        VtChLocationTypeTopLeft = 1
    End Enum

    ''' <summary>Base of the chart's parts: tells the chart that it must be drawn again.</summary>
    Public MustInherit Class VtChPart
        Friend ReadOnly Chart As AxMSChart20Lib.AxMSChart

        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            Me.Chart = chart
        End Sub

        Protected Sub Changed()
            Chart.Changed()
        End Sub
    End Class

    Public Class VtColor
        Inherits VtChPart

        Friend Value As Color?

        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            MyBase.New(chart)
        End Sub

        Public Sub [Set](red As Short, green As Short, blue As Short)
            Value = Color.FromArgb(red, green, blue)
            Changed()
        End Sub
    End Class

    Public Class VtFont
        Inherits VtChPart

        Private m_Name As String = "Arial"
        Private m_Size As Single = 12

        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            MyBase.New(chart)
        End Sub

        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
                Changed()
            End Set
        End Property

        Public Property Size As Single
            Get
                Return m_Size
            End Get
            Set(value As Single)
                m_Size = value
                Changed()
            End Set
        End Property
    End Class

    Public Class VtChLocation
        Inherits VtChPart

        Private m_LocationType As VtChLocationType = VtChLocationType.VtChLocationTypeTop

        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            MyBase.New(chart)
        End Sub

        Public Property LocationType As VtChLocationType
            Get
                Return m_LocationType
            End Get
            Set(value As VtChLocationType)
                m_LocationType = value
                Changed()
            End Set
        End Property
    End Class

    Public Class VtChTitle
        Inherits VtChPart

        Private m_Text As String = ""

        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            MyBase.New(chart)
            VtFont = New VtFont(chart)
            Location = New VtChLocation(chart)
        End Sub

        Public ReadOnly Property VtFont As VtFont
        Public ReadOnly Property Location As VtChLocation

        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = value
                Changed()
            End Set
        End Property
    End Class

    Public Class VtChBrush
        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            FillColor = New VtColor(chart)
        End Sub

        Public ReadOnly Property FillColor As VtColor
    End Class

    Public Class VtChPen
        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            VtColor = New VtColor(chart)
        End Sub

        Public ReadOnly Property VtColor As VtColor
    End Class

    Public Class VtChDataPoint
        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            Brush = New VtChBrush(chart)
            EdgePen = New VtChPen(chart)
        End Sub

        Public ReadOnly Property Brush As VtChBrush
        Public ReadOnly Property EdgePen As VtChPen
    End Class

    Public Class VtChDataPoints
        Private ReadOnly m_All As VtChDataPoint

        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            m_All = New VtChDataPoint(chart)
        End Sub

        ''' <summary>Index -1 stands for every point of the series, the only form the program uses.</summary>
        Default Public ReadOnly Property Item(index As Integer) As VtChDataPoint
            Get
                If index <> -1 Then Throw New ArgumentOutOfRangeException(NameOf(index), "Only -1 (all points of the series) is kept.")
                Return m_All
            End Get
        End Property
    End Class

    Public Class VtChSeries
        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            DataPoints = New VtChDataPoints(chart)
        End Sub

        Public ReadOnly Property DataPoints As VtChDataPoints
    End Class

    Public Class VtChSeriesCollection
        Inherits VtChPart

        Private ReadOnly m_Series As New Dictionary(Of Integer, VtChSeries)

        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            MyBase.New(chart)
        End Sub

        ''' <summary>Series are numbered from 1; a colour may be set before the data arrives.</summary>
        Default Public ReadOnly Property Item(index As Integer) As VtChSeries
            Get
                If index < 1 Then Throw New ArgumentOutOfRangeException(NameOf(index))
                If Not m_Series.ContainsKey(index) Then m_Series(index) = New VtChSeries(Chart)
                Return m_Series(index)
            End Get
        End Property
    End Class

    Public Class VtChPlot
        Inherits VtChPart

        Private m_AutoLayout As Boolean = True

        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            MyBase.New(chart)
            SeriesCollection = New VtChSeriesCollection(chart)
        End Sub

        Public ReadOnly Property SeriesCollection As VtChSeriesCollection

        ' ZedGraph lays the chart out by itself, which is what automatic layout asks for.
        Public Property AutoLayout As Boolean
            Get
                Return m_AutoLayout
            End Get
            Set(value As Boolean)
                m_AutoLayout = value
                Changed()
            End Set
        End Property
    End Class

    Public Class VtChDataGrid
        Inherits VtChPart

        Friend ReadOnly RowLabels As New List(Of String)

        Friend Sub New(chart As AxMSChart20Lib.AxMSChart)
            MyBase.New(chart)
        End Sub

        ''' <summary>The category label of a data row (rows from 1); one level of labels is kept.</summary>
        Public Property RowLabel(row As Short, labelIndex As Short) As String
            Get
                Return RowLabels(row - 1)
            End Get
            Set(value As String)
                RowLabels(row - 1) = value
                Changed()
            End Set
        End Property
    End Class

End Namespace
