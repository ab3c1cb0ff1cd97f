' Stand-in for CADImport.FaceModule.CADPictureBox of CAD Import .NET: a scrollable, optionally
' double-buffered surface that the program paints a CADImage on through its Paint event, and whose
' mouse events it handles for panning and zooming.
Namespace CADImport.FaceModule

    Public Class CADPictureBox
        Inherits ScrollableControl

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
        End Sub

        Public Property DoubleBuffering As Boolean
            Get
                Return DoubleBuffered
            End Get
            Set(value As Boolean)
                DoubleBuffered = value
            End Set
        End Property

        ''' <summary>The blank margin kept on each side of the picture.</summary>
        Public Property BorderSize As Size
            Get
                Return New Size(Padding.Left, Padding.Top)
            End Get
            Set(value As Size)
                Padding = New Padding(value.Width, value.Height, value.Width, value.Height)
            End Set
        End Property

        ''' <summary>The size of the whole scrollable picture; (0, 0) shows no scroll bars.</summary>
        Public Property VirtualSize As Size
            Get
                Return AutoScrollMinSize
            End Get
            Set(value As Size)
                AutoScroll = Not value.IsEmpty
                AutoScrollMinSize = value
            End Set
        End Property

        ''' <summary>The scroll position: the point of the picture shown at the top left.</summary>
        Public Property Position As Point
            Get
                Return New Point(-AutoScrollPosition.X, -AutoScrollPosition.Y)
            End Get
            Set(value As Point)
                AutoScrollPosition = value
            End Set
        End Property

    End Class

End Namespace
