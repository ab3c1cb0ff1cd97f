Public Class frmLandmarkEnvironmentTest

    ''' <summary>
    ''' The password box holds at most 32 characters.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
