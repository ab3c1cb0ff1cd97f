''' <summary>
''' Declares a public class that adds no fields, properties or methods here.
''' </summary>
Public Class TEMPFORM

End Class
