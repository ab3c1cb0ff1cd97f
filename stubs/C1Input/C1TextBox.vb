' Stand-in for ComponentOne's C1.Win.C1Input.C1TextBox (a commercial input control that no
' registry serves): a plain WinForms TextBox with the members the project's settings form sets.
Namespace C1.Win.C1Input

    Public Class C1TextBox
        Inherits TextBox
        Implements ISupportInitialize

        ''' <summary>True when Text is kept apart from a bound value; this stand-in binds no value.</summary>
        Public Property TextDetached As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
