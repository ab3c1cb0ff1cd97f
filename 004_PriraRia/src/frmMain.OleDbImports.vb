Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.String
Imports System.Math
Imports CarbonChecker.ShadingDeviceReader

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

End Class
