''' <summary>
''' The browser host of frmFullComplianceDocument. Nothing opens that form's browser here, so this
''' is a plain control with the properties its designer sets.
''' </summary>
Public Class WebOCHostCtrl
    Inherits System.Windows.Forms.UserControl

    Private m_BrowserContextMenu As Boolean = True

    ''' <summary>
    ''' Whether the browser's own context menu is offered.
    ''' </summary>
    Public Property BrowserContextMenu() As Boolean
        Get
            Return m_BrowserContextMenu
        End Get
        Set(ByVal value As Boolean)
            m_BrowserContextMenu = value
        End Set
    End Property

End Class
