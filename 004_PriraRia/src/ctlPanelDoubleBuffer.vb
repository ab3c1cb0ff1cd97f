''' <summary>
''' A panel that paints through a double buffer: the picture of the measuring controls
''' (ctlPictureBoxMeasure, ctlPDFPictureBoxMeasure) redraws without flicker.
''' </summary>
Public Class ctlPanelDoubleBuffer
    Inherits System.Windows.Forms.Panel

    Public Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
    End Sub

End Class
