' Snaps points to a rectangular grid whose spacing, GridX and GridY, is held in metres and
' converted to abstract units by ConvertMetresToAbstract. GetGridCoordinateAdjustmentMatrix works
' out, one axis at a time, a translation that moves a point onto a grid line. It returns an
' identity matrix when UseGrid is off. Snap applies that translation to a point already in
' abstract units. SnapWorld and SnapWorldForceBottomRight first convert a world point to abstract
' units through clsTransforms, snap it, then convert it back.
Option Strict On
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary

Public Class clsGrid

    Public Enum eGridType
        GridCrissCross = 0
        GridCrissCrossDashed = 1
        GridDots = 2
    End Enum

    ''' <summary>
    ''' Spacing in metres, as GetAbstractGridX and GetAbstractGridY convert it from metres.
    ''' </summary>
    Private m_GridX As Single = 0.25
    Private m_GridY As Single = 0.25
    Private m_UseGrid As Boolean
    Private m_GridType As eGridType = eGridType.GridDots

    Public Property GridType() As eGridType
        Get
            Return m_GridType
        End Get
        Set(ByVal Value As eGridType)
            m_GridType = Value
        End Set
    End Property

    Public Property UseGrid() As Boolean
        Get
            Return m_UseGrid
        End Get
        Set(ByVal Value As Boolean)
            m_UseGrid = Value
        End Set
    End Property

    Public Property GridX() As Single
        Get
            Return m_GridX
        End Get
        Set(ByVal Value As Single)
            m_GridX = Value
        End Set
    End Property

    Public Property GridY() As Single
        Get
            Return m_GridY
        End Get
        Set(ByVal Value As Single)
            m_GridY = Value
        End Set
    End Property

    ''' <summary>
    ''' Works in abstract units. With bForceBottomRight False it moves each coordinate to the
    ''' nearest line. With True it moves each coordinate toward the larger value instead.
    ''' </summary>
    Public Function GetGridCoordinateAdjustmentMatrix(ByVal pt As PointF, Optional ByVal bForceBottomRight As Boolean = False) As Matrix
        Dim fDeltaX As Single = 0
        Dim fDeltaY As Single = 0
        Dim myMatrix As New Matrix

        If m_UseGrid Then
            Dim fGridAbsX As Single
            Dim fGridAbsY As Single
            Dim fModX As Single = 0
            Dim fModY As Single = 0

            'Scale to graphic of the specific viewing extents of the year

            fGridAbsX = GetAbstractGridX()
            fGridAbsY = GetAbstractGridY()

            'X
            fModX = pt.X Mod fGridAbsX

            ' Example with spacing 1: X = -2.7 has a remainder of 0.7, which is more than half, so
            ' the delta is -0.3 and X becomes -3. X = -2.3 gets +0.3 and becomes -2. A remainder
            ' of exactly half rounds toward zero.
            If pt.X < 0 Then
                If bForceBottomRight Then
                    fDeltaX = Math.Abs(fModX)
                Else
                    If Math.Abs(fModX) > fGridAbsX / 2 Then
                        fDeltaX = -1.0! * (fGridAbsX - Math.Abs(fModX))
                    Else
                        fDeltaX = Math.Abs(fModX)
                    End If
                End If
            ElseIf pt.X > 0 Then
                If bForceBottomRight Then
                    fDeltaX = fGridAbsX - Math.Abs(fModX)
                Else
                    If Math.Abs(fModX) > fGridAbsX / 2 Then
                        fDeltaX = fGridAbsX - Math.Abs(fModX)
                    Else
                        fDeltaX = -1.0! * Math.Abs(fModX)
                    End If
                End If
            End If

            'Y
            fModY = pt.Y Mod fGridAbsY

            If pt.Y < 0 Then
                If bForceBottomRight Then
                    fDeltaY = Math.Abs(fModY)
                Else
                    If Math.Abs(fModY) > fGridAbsY / 2 Then
                        fDeltaY = -1.0! * (fGridAbsY - Math.Abs(fModY))
                    Else
                        fDeltaY = Math.Abs(fModY)
                    End If
                End If
            ElseIf pt.Y > 0 Then
                If bForceBottomRight Then
                    fDeltaY = fGridAbsY - Math.Abs(fModY)
                Else
                    If Math.Abs(fModY) > fGridAbsY / 2 Then
                        fDeltaY = fGridAbsY - Math.Abs(fModY)
                    Else
                        fDeltaY = -1.0! * Math.Abs(fModY)
                    End If
                End If
            End If

            ' The X and Y deltas go into a single translation, so the caller needs one matrix
            ' transform.
            myMatrix.Translate(fDeltaX, fDeltaY)

        End If

        Return myMatrix

    End Function

    Public Sub Snap(ByVal GridTransforms As clsTransforms, ByRef pt As PointF)
        'If there is a grid then
        'finds nearest grid intersection neatly and quickly even if clause is unusual in this app
        Dim myMatrix As Matrix
        myMatrix = GetGridCoordinateAdjustmentMatrix(pt)
        TransformPoint(myMatrix, pt)
        ' Matrix wraps a GDI+ object, so it is disposed once the point has been moved.
        myMatrix.Dispose()
        myMatrix = Nothing
    End Sub

    Public Sub SnapWorld(ByVal GridTransforms As clsTransforms, ByRef pt As PointF)
        Dim myMatrix As Matrix

        ' The grid spacing is in abstract units, so the point must be in abstract space before the
        ' remainders are taken. It is converted back to world space afterwards.
        GridTransforms.TransformToAbstractFromWorld(pt)
        myMatrix = GetGridCoordinateAdjustmentMatrix(pt)
        TransformPoint(myMatrix, pt)
        GridTransforms.TransformToWorldFromAbstract(pt)
        myMatrix.Dispose()
        myMatrix = Nothing
    End Sub

    Public Sub SnapWorldForceBottomRight(ByVal GridTransforms As clsTransforms, ByRef pt As PointF)
        Dim myMatrix As Matrix

        GridTransforms.TransformToAbstractFromWorld(pt)
        ' Passing True makes each coordinate move toward the larger value instead of to the
        ' nearest line.
        myMatrix = GetGridCoordinateAdjustmentMatrix(pt, True)
        TransformPoint(myMatrix, pt)
        GridTransforms.TransformToWorldFromAbstract(pt)
        myMatrix.Dispose()
        myMatrix = Nothing
    End Sub

    ''' <summary>
    ''' Converts GridX from metres to the abstract units that GetGridCoordinateAdjustmentMatrix uses
    ''' for the remainder on each axis.
    ''' </summary>
    Public Function GetAbstractGridX() As Single
        'Scale to graphic of the specific viewing extents of the year
        Return ConvertMetresToAbstract(m_GridX)
    End Function

    Public Function GetAbstractGridY() As Single
        'Scale to graphic of the specific viewing extents of the year
        Return ConvertMetresToAbstract(m_GridY)
    End Function

End Class
