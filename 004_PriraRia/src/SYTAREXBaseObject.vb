''' <summary>
''' Base of the zone class (clsZone). It holds nothing of its own.
''' </summary>
Public Class SYTAREXBaseObject

    Public Sub New()
    End Sub

End Class
