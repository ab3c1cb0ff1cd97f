#Region "Namespaces"
Imports Tao.OpenGL.Gl
Imports Tao.OpenGl.Glu

#End Region

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form


End Class
