Option Strict Off
Option Explicit On

''' <summary>
''' Plain window whose list box fills it; no logic here.
''' </summary>
Public Class frmOpenInstances

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

End Class
