Partial Class ctlNumericUpDown
    Inherits System.Windows.Forms.NumericUpDown

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents _contextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuItemUndo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemPaste As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents _errProviderError As System.Windows.Forms.ErrorProvider
    Friend WithEvents _errProviderWarning As System.Windows.Forms.ErrorProvider

    '''<summary>
    '''Vom Windows Form-Designer benötigte Methode - Der Inhalt der Methode kann mit dem Code-Editor geändert werden.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctlNumericUpDown))
        Me._errProviderError = New System.Windows.Forms.ErrorProvider()
        Me._contextMenu = New System.Windows.Forms.ContextMenu()
        Me.mnuItemUndo = New System.Windows.Forms.MenuItem()
        Me.mnuItemSep1 = New System.Windows.Forms.MenuItem()
        Me.mnuItemCut = New System.Windows.Forms.MenuItem()
        Me.mnuItemCopy = New System.Windows.Forms.MenuItem()
        Me.mnuItemPaste = New System.Windows.Forms.MenuItem()
        Me.mnuItemDelete = New System.Windows.Forms.MenuItem()
        Me.mnuItemSep2 = New System.Windows.Forms.MenuItem()
        Me.mnuItemSelectAll = New System.Windows.Forms.MenuItem()
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me._errProviderWarning = New System.Windows.Forms.ErrorProvider()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        '_errProviderError
        '
        Me._errProviderError.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me._errProviderError.ContainerControl = Me
        '
        '_contextMenu
        '
        Me._contextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemUndo, Me.mnuItemSep1, Me.mnuItemCut, Me.mnuItemCopy, Me.mnuItemPaste, Me.mnuItemDelete, Me.mnuItemSep2, Me.mnuItemSelectAll})
        '
        'mnuItemUndo
        '
        Me.mnuItemUndo.Index = 0
        Me.mnuItemUndo.Text = "Undo"
        '
        'mnuItemSep1
        '
        Me.mnuItemSep1.Index = 1
        Me.mnuItemSep1.Text = "-"
        '
        'mnuItemCut
        '
        Me.mnuItemCut.Index = 2
        Me.mnuItemCut.Text = "Cut"
        '
        'mnuItemCopy
        '
        Me.mnuItemCopy.Index = 3
        Me.mnuItemCopy.Text = "Copy"
        '
        'mnuItemPaste
        '
        Me.mnuItemPaste.Index = 4
        Me.mnuItemPaste.Text = "Paste"
        '
        'mnuItemDelete
        '
        Me.mnuItemDelete.Index = 5
        Me.mnuItemDelete.Text = "Delete"
        '
        'mnuItemSep2
        '
        Me.mnuItemSep2.Index = 6
        Me.mnuItemSep2.Text = "-"
        '
        'mnuItemSelectAll
        '
        Me.mnuItemSelectAll.Index = 7
        Me.mnuItemSelectAll.Text = "Select all"
        '
        'imgList
        '
        Me.imgList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        '
        '_errProviderWarning
        '
        Me._errProviderWarning.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me._errProviderWarning.ContainerControl = Me
        Me._errProviderWarning.Icon = CType(resources.GetObject("_errProviderWarning.Icon"), System.Drawing.Icon)
        '
        'ctlNumericUpDown
        '
        Me.ContextMenu = Me._contextMenu
        Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class
