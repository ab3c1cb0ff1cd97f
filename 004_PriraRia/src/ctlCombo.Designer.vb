Partial Class ctlCombo
    Inherits ComboBox

    'ErrorProviders
    Friend WithEvents _errProviderError As System.Windows.Forms.ErrorProvider
    Friend WithEvents _errProviderWarning As System.Windows.Forms.ErrorProvider
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Private components As System.ComponentModel.IContainer

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Component Designer generated code "

    'Required by the Windows Form Designer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlCombo))
        Me._errProviderError = New System.Windows.Forms.ErrorProvider(Me.components)
        Me._errProviderWarning = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        '
        '_errProviderError
        '
        Me._errProviderError.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        '
        '_errProviderWarning
        '
        Me._errProviderWarning.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me._errProviderWarning.Icon = CType(resources.GetObject("_errProviderWarning.Icon"), System.Drawing.Icon)
        '
        'imgList
        '
        Me.imgList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.Size = New System.Drawing.Size(121, 21)

    End Sub

#End Region

End Class
