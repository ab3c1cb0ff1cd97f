''' <summary>
''' Represents a hole-type polygon tied to a layer number. It can be built from a point array or
''' created empty. Cleanup and deserialization are passed on to the base class, after any layer
''' number is stored.
''' </summary>
Public Class clsPolygonHole
    Inherits clsPolygonBase

    Private m_LayerNumber As Integer

    Public Overloads Sub CleanUp()
        MyBase.CleanUp()
    End Sub

    Public Overloads Sub Deserialize(ByVal Transforms As clsTransforms, ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByRef stream As System.IO.Stream, ByVal iLayerNumber As Integer)
        ' The layer number is stored before the base class reads the stream.
        m_LayerNumber = iLayerNumber
        MyBase.Deserialize(Transforms, formatter, stream)
    End Sub

    Public Sub New(ByVal Transforms As clsTransforms, ByVal pointFArrayStart() As PointF, ByVal iLayerNumber As Integer, Optional ByVal bCloseFigure As Boolean = True)
        m_LayerNumber = iLayerNumber
        PolygonType = ePolygonType.Hole
        m_GraphicsPathAbstractAndSides = New clsGraphicsPathAndSurfaces()
        m_Colour = basConst.OBJECT_COLOUR
        ' Type, path container and colour are set first, so they are already in place when
        ' CreateNew runs.
        CreateNew(Transforms, pointFArrayStart, bCloseFigure)
    End Sub
    Public Sub New()
        m_GraphicsPathAbstractAndSides = New clsGraphicsPathAndSurfaces()
        PolygonType = ePolygonType.Hole
        m_Colour = basConst.OBJECT_COLOUR
        CreateNew()
    End Sub

End Class
