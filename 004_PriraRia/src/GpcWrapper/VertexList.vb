' VertexList stores one contour as an ordered list of Vertex objects and converts it to PointF
' arrays and GraphicsPath figures for drawing. Polygon builds these lists, reads them by index and
' clones them.
#Region " VertexList Class "
Namespace GpcWrapper

    '''------------------------------------------------------------------------------
    ''' TITLE	 : VertexList
    ''' One contour of a Polygon: its vertices in order, the last joined back to the first.
    Public Class VertexList
        ' Fields
        Private m_Vertices As New List(Of Vertex)

        ' Constructors
        Friend Sub New()
        End Sub

        Public Sub New(ByVal points As PointF())
            ' A null array gives an empty contour.
            If points IsNot Nothing Then
                For Each p As PointF In points
                    m_Vertices.Add(New Vertex(p.X, p.Y))
                Next
            End If
        End Sub

        ' Properties
        Public ReadOnly Property NofVertices() As Integer
            Get
                Return m_Vertices.Count
            End Get
        End Property

        Public ReadOnly Property Vertex(ByVal index As Integer) As Vertex
            Get
                Return m_Vertices(index)
            End Get
        End Property

        ' Methods
        Public Sub AppendVertex(ByVal v As Vertex)
            m_Vertices.Add(v)
        End Sub

        Public Function Clone() As VertexList
            Dim copy As New VertexList
            ' The copy gets its own list, so appending to it leaves this contour as it was.
            copy.m_Vertices.AddRange(m_Vertices)
            Return copy
        End Function

        Public Function ToPoints() As PointF()
            ' Coordinates are narrowed from Double to Single. With no vertices the array bounds
            ' are 0 to -1, which gives an empty array.
            Dim points(m_Vertices.Count - 1) As PointF
            For i As Integer = 0 To m_Vertices.Count - 1
                points(i) = New PointF(CSng(m_Vertices(i).X), CSng(m_Vertices(i).Y))
            Next
            Return points
        End Function

        ''' <summary>The contour as one closed figure (an open line when it has only two vertices).</summary>
        Public Function ToGraphicsPath() As Drawing2D.GraphicsPath
            Dim path As New Drawing2D.GraphicsPath
            Dim points() As PointF = ToPoints()
            ' A contour with fewer than two vertices gives an empty path.
            If points.Length > 2 Then
                path.AddPolygon(points)
            ElseIf points.Length = 2 Then
                path.AddLines(points)
            End If
            Return path
        End Function

    End Class

End Namespace

#End Region
