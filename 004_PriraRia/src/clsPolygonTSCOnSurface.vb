''' <summary>
''' Models a polygon of type TSCOnSurface on top of clsPolygonBase. The point constructor sets the
''' type, attaches a sides-based path object and then builds the figure from the points. The empty
''' constructor only prepares the path object, and CleanUp and Deserialize pass straight to the base
''' class.
''' </summary>
Public Class clsPolygonTSCOnSurface
    Inherits clsPolygonBase

    Public Sub CleanUp()
        MyBase.CleanUp()
    End Sub

    Public Overrides Sub Deserialize(ByVal Transforms As clsTransforms, ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        MyBase.Deserialize(Transforms, formatter, stream)
    End Sub

    Public Sub New(ByVal Transforms As clsTransforms, ByVal pointFArrayStart() As PointF, Optional ByVal bCloseFigure As Boolean = True)
        Me.PolygonType = ePolygonType.TSCOnSurface
        Me.m_GraphicsPathAbstractAndSides = New clsGraphicsPathAndSides
        Me.CreateNew(Transforms, pointFArrayStart, bCloseFigure)
    End Sub

    Public Sub New()
        Me.m_GraphicsPathAbstractAndSides = New clsGraphicsPathAndSides
        Me.CreateNew()
    End Sub

End Class
