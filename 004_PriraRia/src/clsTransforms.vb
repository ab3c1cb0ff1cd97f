' Keeps the zoom, pan and origin state of a drawing view as GDI+ matrices and converts points and
' lengths between world and abstract coordinates. An integer scale level drives the zoom factor
' through CalculateZoomValue, and SetZoomValue rebuilds the zoom matrix whenever that level
' changes. Going from abstract to world applies panning, then zoom, then the inverse origin, and
' going from world to abstract undoes these steps in reverse order. Serialize writes the panning
' matrix and then the scale level, so Deserialize must read them in that order before it rebuilds
' the zoom matrix.
Option Explicit On
Imports System.Drawing.Drawing2D
' ********************************************************************************
' Class clsTransforms
'
' Provides the functions used in applied transforms on the drawing and points
'
' The matrices here transform between application coordinate systems
' (World and Abstract).
'
' Module variables:
'   m_OriginX
'   m_OriginY
'   m_PanningMatrix
'   m_ScaleLevel
'   m_ZoomMatrix
'   m_ZoomValue
' ********************************************************************************

Public Class clsTransforms
    Implements IDisposable

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

        ' Both matrices are disposed only on the first call with disposing True, but disposedValue
        ' is set on every path, so any later call does nothing.
        If Not Me.disposedValue Then
            If disposing Then
                If Not m_ZoomMatrix Is Nothing Then
                    m_ZoomMatrix.Dispose()
                End If
                m_ZoomMatrix = Nothing
                If Not m_PanningMatrix Is Nothing Then
                    m_PanningMatrix.Dispose()
                End If
                m_PanningMatrix = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Releases the same matrices as Dispose but leaves disposedValue unset. Afterwards the zoom,
    ''' pan and transform members dereference Nothing, so the instance must not be used for them
    ''' again.
    ''' </summary>
    Public Sub CleanUp()
        If Not m_ZoomMatrix Is Nothing Then
            m_ZoomMatrix.Dispose()
        End If
        m_ZoomMatrix = Nothing
        If Not m_PanningMatrix Is Nothing Then
            m_PanningMatrix.Dispose()
        End If
        m_PanningMatrix = Nothing
    End Sub
#End Region

    Public ReadOnly Property ScaleLevel() As Integer
        Get
            ScaleLevel = m_ScaleLevel
        End Get
    End Property
    ''' <summary>
    ''' These two matrices are owned by this instance. ZoomMatrix and PanningMatrix hand out these
    ''' same objects, and the pan methods change the panning matrix in place.
    ''' </summary>
    Private m_ZoomMatrix As New Matrix
    Private m_PanningMatrix As New Matrix
    Private m_OriginX As Single
    Private m_OriginY As Single
    Private m_ScaleLevel As Integer = DEFAULT_ZOOM_LEVEL
    ''' <summary>
    ''' Stays 1 only until the constructor calls SetZoomValue for the default level.
    ''' </summary>
    Private m_ZoomValue As Double = 1.0#
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Public Sub New()
        SetZoomValue()
    End Sub

    ' Save and Retrieve

    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        SerializeMatrix(formatter, stream, PanningMatrix)
        formatter.Serialize(stream, m_ScaleLevel)
    End Sub
    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        ' The zoom matrix is never stored, only the level, so SetZoomValue must follow to rebuild
        ' it.
        DeserializeMatrix(formatter, stream, m_PanningMatrix)
        m_ScaleLevel = CInt(formatter.Deserialize(stream))
        SetZoomValue()
    End Sub

    ' DISPLAYED ORIGIN

    ' Parallel offset from real world origin of the drawing based on zoom factor - may not be current - should be
    ' copied from current Drawing object

    Public Property OriginX() As Single
        Get
            OriginX = m_OriginX
        End Get
        Set(ByVal Value As Single)
            m_OriginX = Value
        End Set
    End Property

    Public Property OriginY() As Single
        Get
            OriginY = m_OriginY
        End Get
        Set(ByVal Value As Single)
            m_OriginY = Value
        End Set
    End Property

    Public ReadOnly Property OriginMatrix() As Matrix
        Get
            ' A new matrix on each call moves points by the negative origin: with origin (10, 5),
            ' the point (10, 5) maps to (0, 0).
            Dim m As New Matrix()
            m.Translate(-1! * OriginX, -1! * OriginY)
            OriginMatrix = m
        End Get
    End Property

    Public ReadOnly Property InverseOriginMatrix() As Matrix
        Get
            Dim m As Matrix
            Using o As Matrix = OriginMatrix
                ' The temporary from OriginMatrix is disposed, and only its clone is inverted,
                ' which gives a translation by the positive origin.
                m = o.Clone
            End Using
            m.Invert()
            InverseOriginMatrix = m
        End Get
    End Property

    ' ZOOMING

    Public ReadOnly Property ZoomMatrix() As Matrix
        Get
            ZoomMatrix = m_ZoomMatrix
        End Get
    End Property
    Public ReadOnly Property InverseZoomMatrix() As Matrix
        Get
            Dim m As Matrix
            ' Inverting a clone leaves the stored zoom matrix untouched.
            m = m_ZoomMatrix.Clone
            m.Invert()
            InverseZoomMatrix = m
        End Get
    End Property
    Public ReadOnly Property PanningMatrix() As Matrix
        Get
            PanningMatrix = m_PanningMatrix
        End Get
    End Property
    Public ReadOnly Property InversePanningMatrix() As Matrix
        Get
            Dim m As Matrix
            m = m_PanningMatrix.Clone
            m.Invert()
            InversePanningMatrix = m
        End Get
    End Property

    Public ReadOnly Property ZoomValue() As Double
        Get
            ZoomValue = m_ZoomValue
        End Get
    End Property

    Private Sub SetZoomValue()
        m_ZoomValue = CalculateZoomValue(m_ScaleLevel)
        m_ZoomMatrix.Reset()
        m_ZoomMatrix.Scale(CSng(m_ZoomValue), CSng(m_ZoomValue))
    End Sub

    ''' <summary>
    ''' Level 1 gives 1, a level below 1 raises ZOOM_FACTOR to (1 - level), and a level above 1
    ''' raises its reciprocal to (level - 1). So level 3 gives (1/ZOOM_FACTOR)^2 and level -1 gives
    ''' ZOOM_FACTOR^2.
    ''' </summary>
    Public Shared Function CalculateZoomValue(ByVal ScaleLevel As Integer) As Double

        If ScaleLevel = 1 Then
            CalculateZoomValue = 1#
        ElseIf (ScaleLevel < 1) Then
            CalculateZoomValue = ZOOM_FACTOR ^ (1 - ScaleLevel)
        Else
            CalculateZoomValue = (1 / ZOOM_FACTOR) ^ (ScaleLevel - 1)
        End If
    End Function

    Public Sub ZoomAbsolute(ByVal ScaleLevel As Integer)
        ' Accepts levels from MAX_ZOOM_UPPER_RANGE inclusive up to MAX_ZOOM_LOWER_RANGE exclusive;
        ' any other level is silently ignored.
        If ScaleLevel >= MAX_ZOOM_UPPER_RANGE And ScaleLevel < MAX_ZOOM_LOWER_RANGE Then
            m_ScaleLevel = ScaleLevel
            SetZoomValue()
        End If
    End Sub
    Public Sub ZoomIn()
        ' There is no range check here; CanZoomIn and CanZoomOut are the guards callers have for
        ' stepping.
        m_ScaleLevel = m_ScaleLevel + 1
        SetZoomValue()
    End Sub

    Public Sub ZoomOut()
        m_ScaleLevel = m_ScaleLevel - 1
        SetZoomValue()
    End Sub

    Public Sub ZoomNormal()
        m_ScaleLevel = DEFAULT_ZOOM_LEVEL
        SetZoomValue()
    End Sub
    Public Sub PanOrigin()
        ' Resets only the pan to identity, leaving the zoom level and origin as they were.
        PanningMatrix.Reset()
    End Sub
    Public Function CanZoomIn() As Boolean
        CanZoomIn = m_ScaleLevel < MAX_ZOOM_LOWER_RANGE

    End Function

    Public Function CanZoomOut() As Boolean
        CanZoomOut = m_ScaleLevel > MAX_ZOOM_UPPER_RANGE

    End Function
    Public Overloads Sub TransformToAbstractFromWorld(ByRef pt As PointF)
        ' Removes the origin, then the zoom, then the pan, which is the exact reverse of
        ' TransformToWorldFromAbstract, so a round trip returns the point apart from float
        ' rounding.
        basGeometry.TransformPoint(OriginMatrix, pt)
        basGeometry.TransformPoint(InverseZoomMatrix, pt)
        basGeometry.TransformPoint(InversePanningMatrix, pt)
    End Sub

    Public Overloads Sub TransformToWorldFromAbstract(ByRef pt As PointF)
        basGeometry.TransformPoint(PanningMatrix, pt)
        basGeometry.TransformPoint(ZoomMatrix, pt)
        basGeometry.TransformPoint(InverseOriginMatrix, pt)
    End Sub
    Public Overloads Sub TransformToAbstractFromWorld(ByRef pt As PointF())
        ' The array elements are transformed in place, in the same order as the single-point
        ' overload.
        OriginMatrix.TransformPoints(pt)
        InverseZoomMatrix.TransformPoints(pt)
        InversePanningMatrix.TransformPoints(pt)
    End Sub

    Public Overloads Sub TransformToWorldFromAbstract(ByRef pt As PointF())
        PanningMatrix.TransformPoints(pt)
        ZoomMatrix.TransformPoints(pt)
        InverseOriginMatrix.TransformPoints(pt)
    End Sub
    Public Sub PanUp()
        ' The increment is divided by the zoom value because the zoom matrix is applied after
        ' panning, so the world shift equals PanningIncrement. For example, an increment of 20 at
        ' zoom value 0.5 translates by 40 abstract units.
        PanningMatrix.Translate(0, CSng(clsSettings.PanningIncrement / m_ZoomValue))

    End Sub
    Public Sub PanDown()
        PanningMatrix.Translate(0, CSng(-clsSettings.PanningIncrement / m_ZoomValue))
    End Sub

    Public Sub PanLeft()
        PanningMatrix.Translate(CSng(clsSettings.PanningIncrement / m_ZoomValue), 0)
    End Sub

    Public Sub PanRight()
        PanningMatrix.Translate(CSng(-clsSettings.PanningIncrement / m_ZoomValue), 0)
    End Sub

    Public Sub PanMove(ByVal x As Single, ByVal y As Single)
        ' x and y are world-unit offsets, scaled by the zoom value into the abstract units the
        ' panning matrix works in.
        PanningMatrix.Translate(CSng(x / m_ZoomValue), CSng(y / m_ZoomValue))
    End Sub

    Public Function GetCurrentPanningIncrementInMetres() As Single
        GetCurrentPanningIncrementInMetres = ConvertTransformAbstractToMetres(clsSettings.PanningIncrement)
    End Function
    Public Function ConvertTransformAbstractToMetres(ByVal Value As Single) As Single
        ' Turns a world length into an abstract length by dividing by the zoom value before
        ' converting it to metres.
        ConvertTransformAbstractToMetres = ConvertAbstractToMetres(CSng(Value / m_ZoomValue))
    End Function

    Public Function ConvertTransformMetresToAbstract(ByVal Value As Single) As Single
        ' Applies the zoom value in the opposite direction, multiplying the metre length before
        ' ConvertMetresToAbstract.
        ConvertTransformMetresToAbstract = ConvertMetresToAbstract(CSng(Value * m_ZoomValue))
    End Function

    Public Function AdjustForZoom(ByVal Value As Single) As Single
        ' Divides a world length by the zoom value, so 10 at zoom value 2 becomes 5.
        AdjustForZoom = CSng(Value / m_ZoomValue)
    End Function
End Class
