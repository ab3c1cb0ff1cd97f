''' <summary>
''' A panel that paints through a double buffer, so the plan, the ruler, the surface and the
''' compass redraw without flicker.
''' </summary>
Public Class CustomPanel
    Inherits System.Windows.Forms.Panel

    Public Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
    End Sub

End Class
