Partial Class gGlobalValidatedTextBoxCntrl
    Inherits System.Windows.Forms.TextBox

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mnuItemPaste As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemDelete As System.Windows.Forms.MenuItem
    Friend WithEvents _errProviderError As System.Windows.Forms.ErrorProvider
    Friend WithEvents _errProviderWarning As System.Windows.Forms.ErrorProvider
    Friend WithEvents mnuItemSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemUndo As System.Windows.Forms.MenuItem
    Friend WithEvents _contextMenu As System.Windows.Forms.ContextMenu

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(gGlobalValidatedTextBoxCntrl))
        Me.mnuItemPaste = New System.Windows.Forms.MenuItem
        Me.mnuItemCopy = New System.Windows.Forms.MenuItem
        Me.mnuItemCut = New System.Windows.Forms.MenuItem
        Me.mnuItemSelectAll = New System.Windows.Forms.MenuItem
        Me.mnuItemSep2 = New System.Windows.Forms.MenuItem
        Me.mnuItemDelete = New System.Windows.Forms.MenuItem
        Me._errProviderError = New System.Windows.Forms.ErrorProvider
        Me._errProviderWarning = New System.Windows.Forms.ErrorProvider
        Me.mnuItemSep1 = New System.Windows.Forms.MenuItem
        Me.mnuItemUndo = New System.Windows.Forms.MenuItem
        Me._contextMenu = New System.Windows.Forms.ContextMenu
        '
        'mnuItemPaste
        '
        Me.mnuItemPaste.Index = 4
        Me.mnuItemPaste.Text = "Paste"
        '
        'mnuItemCopy
        '
        Me.mnuItemCopy.Index = 3
        Me.mnuItemCopy.Text = "Copy"
        '
        'mnuItemCut
        '
        Me.mnuItemCut.Index = 2
        Me.mnuItemCut.Text = "Cut"
        '
        'mnuItemSelectAll
        '
        Me.mnuItemSelectAll.Index = 7
        Me.mnuItemSelectAll.Text = "Select all"
        '
        'mnuItemSep2
        '
        Me.mnuItemSep2.Index = 6
        Me.mnuItemSep2.Text = "-"
        '
        'mnuItemDelete
        '
        Me.mnuItemDelete.Index = 5
        Me.mnuItemDelete.Text = "Delete"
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
        'mnuItemSep1
        '
        Me.mnuItemSep1.Index = 1
        Me.mnuItemSep1.Text = "-"
        '
        'mnuItemUndo
        '
        Me.mnuItemUndo.Index = 0
        Me.mnuItemUndo.Text = "Undo"
        '
        '_contextMenu
        '
        Me._contextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemUndo, Me.mnuItemSep1, Me.mnuItemCut, Me.mnuItemCopy, Me.mnuItemPaste, Me.mnuItemDelete, Me.mnuItemSep2, Me.mnuItemSelectAll})
        '
        'gGlobalValidatedTextBoxCntrl
        '
        Me.ContextMenu = Me._contextMenu

    End Sub

End Class
