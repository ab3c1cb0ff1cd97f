' Models a zone polygon that carries a layer number and uses a surfaces-based path object instead
' of a sides-based one. Both constructors fix the type and colour.
Imports System.IO
Imports System.Math

Public Class clsPolygonZone
    Inherits clsPolygonBase

    ''' <summary>
    ''' Can be set only by the point constructor or the Deserialize overload. It stays 0 when the
    ''' object comes from the empty constructor and is read through the inherited three-argument
    ''' Deserialize.
    ''' </summary>
    Private m_LayerNumber As Integer

    Public Sub CleanUp()
        MyBase.CleanUp()
    End Sub

    Public ReadOnly Property LayerNumber() As Integer
        Get
            Return Me.m_LayerNumber
        End Get
    End Property

    ''' <summary>
    ''' Overloads the base Deserialize by adding the layer argument.
    ''' </summary>
    Public Overloads Sub Deserialize(ByVal Transforms As clsTransforms, ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As Stream, ByVal iLayerNumber As Integer)
        ' Recorded before the base call so the layer is already in place while base
        ' deserialization runs.
        Me.m_LayerNumber = iLayerNumber
        MyBase.Deserialize(Transforms, formatter, stream)
    End Sub

    Public Sub New(ByVal Transforms As clsTransforms, ByVal pointFArrayStart() As PointF, ByVal iLayerNumber As Integer, Optional ByVal bCloseFigure As Boolean = True)
        Me.m_LayerNumber = iLayerNumber
        Me.PolygonType = ePolygonType.Zone
        Me.m_GraphicsPathAbstractAndSides = New clsGraphicsPathAndSurfaces
        Me.m_Colour = OBJECT_COLOUR
        Me.CreateNew(Transforms, pointFArrayStart, bCloseFigure)
    End Sub

    Public Sub New()
        Me.m_GraphicsPathAbstractAndSides = New clsGraphicsPathAndSurfaces
        ' Unlike the other polygon classes, the empty constructor also sets the type and colour.
        Me.PolygonType = ePolygonType.Zone
        Me.m_Colour = OBJECT_COLOUR
        Me.CreateNew()
    End Sub


End Class
