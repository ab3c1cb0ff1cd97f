' Represents a window or door opening as a polygon built on clsPolygonBase. The point constructor
' maps the opening kind to a polygon type, attaches a sides-based path object, then builds the
' shape from the points. The empty constructor only prepares the path object before
' deserialization.
Imports System.IO
Imports System.Math

Public Class clsPolygonOpening
    Inherits clsPolygonBase

    Public Sub CleanUp()
        MyBase.CleanUp()

    End Sub

    Public Overrides Sub Deserialize(ByVal Transforms As clsTransforms, ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As Stream)
        MyBase.Deserialize(Transforms, formatter, stream)
    End Sub

    Public Sub New(ByVal Transforms As clsTransforms, ByVal pointFArrayStart() As PointF, ByVal OpeningType As clsOpening.eOpeningType, Optional ByVal bCloseFigure As Boolean = True)
        ' Only Window maps to the window polygon type; every other opening kind is stored as Door.
        If OpeningType = clsOpening.eOpeningType.Window Then
            PolygonType = ePolygonType.Window
        Else
            PolygonType = ePolygonType.Door
        End If
        ' The path object is assigned before CreateNew runs.
        Me.m_GraphicsPathAbstractAndSides = New clsGraphicsPathAndSides
        Me.CreateNew(Transforms, pointFArrayStart, bCloseFigure)
    End Sub

    ''' <summary>
    ''' Sets no PolygonType here.
    ''' </summary>
    Public Sub New()
        Me.m_GraphicsPathAbstractAndSides = New clsGraphicsPathAndSides
        Me.CreateNew()
    End Sub

End Class
