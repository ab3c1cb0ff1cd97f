#Region "Imports"

Imports System.ComponentModel
Imports System.IO.Directory
Imports System.IO.Path
Imports System.IO.File
Imports System.Math
Imports System.Threading
Imports System.XML
Imports bTimer = System.Timers.Timer
Imports System.Security.Permissions



#End Region

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

End Class
