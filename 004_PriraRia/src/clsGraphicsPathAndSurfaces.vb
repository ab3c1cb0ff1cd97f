' Side-collection variant in which every side is a clsSurface, and the three overrides each create
' new empty surfaces. Serialization writes the base data, the side count and each surface in turn.
' Deserialize reads in that same order and passes Transforms to the base and to each surface.
Option Strict On
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class clsGraphicsPathAndSurfaces
    Inherits clsGraphicsPathAndSidesBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Shadows Sub CleanUp()
        MyBase.CleanUp()
    End Sub

    Protected Overrides Sub AddNewSide()
        Dim oSurface As clsSurface

        oSurface = New clsSurface
        m_Sides.Add(oSurface)
    End Sub

    Protected Overrides Sub AddNewSides(ByVal iNumberOfSides As Integer)
        Dim x As Integer
        Dim oSurface As clsSurface

        ' Adds iNumberOfSides surfaces at the end; a count of zero or less adds none.
        For x = 1 To iNumberOfSides
            oSurface = New clsSurface
            m_Sides.Add(oSurface)
        Next 'section of wall
    End Sub

    Protected Overrides Sub InsertNewSide(ByVal iInsertIndex As Integer)
        Dim oSurface As clsSurface

        oSurface = New clsSurface
        ' ArrayList.Insert accepts an index from 0 to Count and throws outside that range.
        m_Sides.Insert(iInsertIndex, oSurface)
    End Sub

    Public Overrides Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        Dim i As Integer
        MyBase.Serialize(formatter, stream)
        formatter.Serialize(stream, m_Sides.Count)
        For i = 0 To m_Sides.Count - 1
            CType(m_Sides.Item(i), clsSurface).Serialize(formatter, stream)
        Next i
    End Sub

    Public Overrides Sub Deserialize(ByVal Transforms As clsTransforms, ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        Dim iSidesCount As Integer
        Dim oSurface As clsSurface
        Dim i As Integer
        MyBase.Deserialize(Transforms, formatter, stream)
        iSidesCount = CType(formatter.Deserialize(stream), Integer)
        ' Existing surfaces are discarded, so the data read replaces the list rather than
        ' extending it.
        m_Sides.Clear()
        For i = 0 To iSidesCount - 1
            oSurface = New clsSurface
            oSurface.Deserialize(Transforms, formatter, stream)
            m_Sides.Add(oSurface)
        Next i
    End Sub

End Class
