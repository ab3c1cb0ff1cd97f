''' <summary>
''' A panel that paints through a double buffer, so the plan, the ruler, the surface and the
''' compass redraw without flicker. Where BackColor2 is set, the background runs from BackColor
''' at the top to BackColor2 at the bottom.
''' </summary>
Public Class CustomPanel
    Inherits System.Windows.Forms.Panel

    Private m_BackColor2 As Color = Color.Empty

    Public Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
    End Sub

    Public Property BackColor2() As Color
        Get
            Return m_BackColor2
        End Get
        Set(ByVal value As Color)
            m_BackColor2 = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        If m_BackColor2.IsEmpty Or Me.ClientRectangle.Width = 0 Or Me.ClientRectangle.Height = 0 Then
            MyBase.OnPaintBackground(e)
        Else
            Using brush As New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.BackColor, m_BackColor2, Drawing2D.LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(brush, Me.ClientRectangle)
            End Using
        End If
    End Sub

End Class
