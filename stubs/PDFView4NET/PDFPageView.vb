' Stand-in for PDFView4NET's viewer control (O2S.Components.PDFView4NET.PDFPageView) and the
' annotation and colour types that the PDF options form declares. Plain: it keeps the page number,
' zoom and modes that are set and raises their change events; it shows no page.
Namespace O2S.Components.PDFView4NET

    Public Enum PDFZoomMode
        FitVisible
        FitWidth
        FitHeight
        Custom
    End Enum

    Public Enum UserInteractiveWorkMode
        Pan
        ZoomIn
        ZoomOut
        Marquee
        AddLine
    End Enum

    Public Enum PDFPageDisplayLayout
        OneColumn
    End Enum

    Public Class PDFRectangle
        Public Property Width As Double
        Public Property Height As Double

        Public Overrides Function ToString() As String
            Return String.Format("Width = {0}, Height = {1}", Width, Height)
        End Function
    End Class

    Public Class BeforeAnnotationAddEventArgs
        Inherits EventArgs
        Public Property Annotation As Annotations.PDFAnnotation
    End Class

    Public Class AfterAnnotationAddEventArgs
        Inherits EventArgs
    End Class

    Public Class AfterAnnotationMoveEventArgs
        Inherits EventArgs
    End Class

    Public Class AfterAnnotationResizeEventArgs
        Inherits EventArgs
    End Class

    Public Class AnnotationClickEventArgs
        Inherits EventArgs
    End Class

    Public Class AnnotationContextMenuEventArgs
        Inherits EventArgs
    End Class

    Public Class AnnotationToolTipDrawEventArgs
        Inherits EventArgs
    End Class

    Public Class AnnotationToolTipPopupEventArgs
        Inherits EventArgs
    End Class

    Public Class PDFPageView
        Inherits UserControl

        Private m_PageNumber As Integer
        Private m_Zoom As Double = 100

        Public Event PageNumberChanged As EventHandler
        Public Event ZoomChanged As EventHandler
        Public Event BeforeAnnotationAdd As EventHandler(Of BeforeAnnotationAddEventArgs)
        Public Event AfterAnnotationAdd As EventHandler(Of AfterAnnotationAddEventArgs)
        Public Event AfterAnnotationMove As EventHandler(Of AfterAnnotationMoveEventArgs)
        Public Event AfterAnnotationResize As EventHandler(Of AfterAnnotationResizeEventArgs)
        Public Event AnnotationClick As EventHandler(Of AnnotationClickEventArgs)
        Public Event AnnotationDoubleClick As EventHandler(Of AnnotationClickEventArgs)
        Public Event AnnotationContextMenu As EventHandler(Of AnnotationContextMenuEventArgs)
        Public Event AnnotationToolTipDraw As EventHandler(Of AnnotationToolTipDrawEventArgs)
        Public Event AnnotationToolTipPopup As EventHandler(Of AnnotationToolTipPopupEventArgs)

        Public Property Document As PDFDocument
        Public Property ZoomMode As PDFZoomMode
        Public Property WorkMode As UserInteractiveWorkMode
        Public Property PageDisplayLayout As PDFPageDisplayLayout
        Public Property DefaultEllipseAnnotationBorderWidth As Double = 1
        Public Property DefaultInkAnnotationWidth As Double = 1
        Public Property DefaultRectangleAnnotationBorderWidth As Double = 1
        Public Property DownscaleLargeImages As Boolean
        Public Property EnableRepeatedKeys As Boolean
        Public Property RenderingProgressColor As Color
        Public Property RequiredFormFieldHighlightColor As Color
        Public Property ScrollPosition As Point
        Public Property SubstituteFonts As Object

        ''' <summary>The page shown, numbered from 0.</summary>
        Public Property PageNumber As Integer
            Get
                Return m_PageNumber
            End Get
            Set(value As Integer)
                If value = m_PageNumber Then Return
                m_PageNumber = value
                RaiseEvent PageNumberChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The zoom in percent.</summary>
        Public Property Zoom As Double
            Get
                Return m_Zoom
            End Get
            Set(value As Double)
                If value = m_Zoom Then Return
                m_Zoom = value
                RaiseEvent ZoomChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private ReadOnly Property LastPage As Integer
            Get
                Return If(Document Is Nothing, 0, Math.Max(Document.PageCount - 1, 0))
            End Get
        End Property

        Public Sub GoToFirstPage()
            PageNumber = 0
        End Sub

        Public Sub GoToLastPage()
            PageNumber = LastPage
        End Sub

        Public Sub GoToNextPage()
            PageNumber = Math.Min(PageNumber + 1, LastPage)
        End Sub

        Public Sub GoToPrevPage()
            PageNumber = Math.Max(PageNumber - 1, 0)
        End Sub

    End Class

End Namespace

Namespace O2S.Components.PDFView4NET.Annotations

    Public Enum PDFLineEndingStyle
        None
    End Enum

    Public Class PDFAnnotation
        Public Property Author As String
        Public Property Subject As String
    End Class

    Public Class PDFLineAnnotation
        Inherits PDFAnnotation
        Public Property LineWidth As Double
        Public Property BeginLineStyle As PDFLineEndingStyle
        Public Property EndLineStyle As PDFLineEndingStyle
        Public Property InteriorColor As Graphics.PDFRgbColor
        Public Property PDFRectangle As New PDFRectangle()
    End Class

    Public Class PDFAnnotationCollection
        Inherits System.Collections.ObjectModel.Collection(Of PDFAnnotation)
    End Class

End Namespace

Namespace O2S.Components.PDFView4NET.Graphics

    Public Class PDFRgbColor
        Public Sub New(red As Byte, green As Byte, blue As Byte)
            Me.Color = System.Drawing.Color.FromArgb(red, green, blue)
        End Sub

        Public ReadOnly Property Color As System.Drawing.Color
    End Class

End Namespace
