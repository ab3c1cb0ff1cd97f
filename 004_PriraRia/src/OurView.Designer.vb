Partial Class OurView
    Inherits Tao.Platform.Windows.SimpleOpenGlControl

    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    Private Sub InitializeComponent()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Carbon Checker Help.chm"
        '
        'OurView
        '
        Me.Name = "OurView"

    End Sub
End Class
