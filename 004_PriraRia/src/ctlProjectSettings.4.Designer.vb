Partial Class ctlProjectSettings
    Inherits System.Windows.Forms.UserControl

End Class
