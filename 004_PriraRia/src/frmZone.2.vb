Option Strict Off
Option Explicit On


Partial Public Class frmZone
	Inherits System.Windows.Forms.Form
End Class
