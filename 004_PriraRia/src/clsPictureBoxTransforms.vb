Option Strict On
Option Explicit On

Imports System
Imports System.IO
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' This class handles the transforms involved with using a picturebox.
''' There are three kinds of transforms that we use: zooming, releative coords
''' and scrolling.
''' </summary>
Public Class clsPictureBoxTransforms
    Implements IDisposable
    Public Const PICTUREBOX_DEFAULT_ZOOM_LEVEL As Single = 1.0
    Public Const PICTUREBOX_ZOOM_FACTOR As Single = 0.9
    Public Const PICTUREBOX_MAX_ZOOM_LOWER_RANGE As Single = 150.0
    Public Const PICTUREBOX_MAX_ZOOM_UPPER_RANGE As Single = -100.0
    Public Const PICTUREBOX_ZOOM_MOUSE_GRANULARITY As Integer = 30
    Private m_ZoomMatrix As New System.Drawing.Drawing2D.Matrix    ' Zooming Transformation Matrix
    Private m_PanningMatrix As New System.Drawing.Drawing2D.Matrix ' Panning Transform Matrix
    Private m_OriginX As Single ' Relative Origin Coord of the InstrumentGrid
    Private m_OriginY As Single ' Relative Origin Coord of the InstrumentGrid
    Private m_ScaleLevel As Integer = 1     ' Scale Level of the Image
    Private m_ZoomValue As Double = 1.0     ' Actual zoom value derived from ScaleLevel
    Private disposedValue As Boolean = False ' To detect redundant disposed calls

    ' IDisposable
    Protected Overridable Sub Dispose(Disposing As Boolean)
        If Not Me.disposedValue Then
            If Disposing Then
                If Not (m_ZoomMatrix Is Nothing) Then
                    m_ZoomMatrix.Dispose()
                End If
                m_ZoomMatrix = Nothing
                If Not (m_PanningMatrix Is Nothing) Then
                    m_PanningMatrix.Dispose()
                End If
                m_PanningMatrix = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(Disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
    Public Sub CleanUp()
        If Not (m_ZoomMatrix Is Nothing) Then
            m_ZoomMatrix.Dispose()
        End If
        m_ZoomMatrix = Nothing
        If Not (m_PanningMatrix Is Nothing) Then
            m_PanningMatrix.Dispose()
        End If
        m_PanningMatrix = Nothing
    End Sub
    Public ReadOnly Property ScaleLevel() As Integer
        Get
            Return m_ScaleLevel
        End Get
    End Property
    Public Sub New()
        SetZoomValue()
    End Sub
    Public Sub Serialize(formatter As BinaryFormatter, stream As Stream)

        SerializeMatrix(formatter, stream, PanningMatrix)
        formatter.Serialize(stream, m_ScaleLevel)

    End Sub
    Public Sub Deserialize(formatter As BinaryFormatter, stream As Stream)

        DeserializeMatrix(formatter, stream, m_PanningMatrix)
        m_ScaleLevel = CInt(formatter.Deserialize(stream))
        SetZoomValue()

    End Sub

#Region "Origin Transforms"
    ''' <summary>
    ''' Absolute Origin position.
    ''' i.e. Left corner of image
    ''' </summary>
    Public Property OriginX() As Single
        Get
            Return m_OriginX
        End Get
        Set(value As Single)
            m_OriginX = value
        End Set
    End Property
    Public Property OriginY() As Single
        Get
            Return m_OriginY
        End Get
        Set(value As Single)
            m_OriginY = value
        End Set
    End Property
    ''' <summary>
    ''' Matrix which places an object at the coordinates
    ''' relative from an offset since this matrix serves as the
    ''' starting point for transformations.
    ''' </summary>
    ''' <remarks>Property which has no corresponding member
    ''' </remarks>
    Public ReadOnly Property OriginMatrix() As System.Drawing.Drawing2D.Matrix
        Get
            Dim m As New System.Drawing.Drawing2D.Matrix
            m.Translate(-1.0F * OriginX, -1.0F * OriginY)
            Return m
        End Get
    End Property
    ''' <summary>
    ''' Inverse of the OriginMatrix which allows us to go
    ''' back to the 'original point' which serves as the default
    ''' starting point of our world.
    ''' </summary>
    ''' <remarks>Property which has no corresponding member</remarks>
    Public ReadOnly Property InverseOriginMatrix() As System.Drawing.Drawing2D.Matrix
        Get
            Dim m As System.Drawing.Drawing2D.Matrix
            m = OriginMatrix
            m.Invert()
            Return m
        End Get
    End Property
#End Region

#Region "Zoom Transforms"
    ''' <summary>
    ''' Zooming Transformation Matrix which transforms objects
    ''' relative to the current scaling factor of the display
    ''' (which will be either in a: (i) geometric progression forward;
    ''' or (ii) harmonic progression backward w.r.t its integer order.
    ''' e.g. ZoomLevel = 4 => scaling factor = (10/9)^3; whereas
    '''      ZoomLevel = -1 => scaling factor = (9/10)^2
    ''' </summary>
    Public ReadOnly Property ZoomMatrix() As System.Drawing.Drawing2D.Matrix
        Get
            Return m_ZoomMatrix
        End Get
    End Property
    ''' <summary>
    ''' Inverse of the ZoomMatrix. Uppon inversion of
    ''' our original matrix, we gain back our original bounds.
    ''' To calculate the inverse of the ZoomMatrix one must
    ''' first invert it before we attempt to transform an objects
    ''' coordinates.
    ''' </summary>
    ''' <remarks>Property which has no corresponding member</remarks>
    Public ReadOnly Property InverseZoomMatrix() As System.Drawing.Drawing2D.Matrix
        Get
            Dim m_InverseZoomMatrix As System.Drawing.Drawing2D.Matrix
            m_InverseZoomMatrix = m_ZoomMatrix.Clone
            m_InverseZoomMatrix.Invert()
            Return m_InverseZoomMatrix
        End Get
    End Property
#End Region

#Region "Panning Transforms"
    ''' <summary>
    ''' Panning Transformation Matrix which moves objects
    ''' synchronously about the display preserving the
    ''' original grid arrangement.
    ''' </summary>
    Public ReadOnly Property PanningMatrix() As System.Drawing.Drawing2D.Matrix
        Get
            Return m_PanningMatrix
        End Get
    End Property
    ''' <summary>
    ''' Inverse of the PanningMatrix which unmoves objects
    ''' synchronously about the display preserving the
    ''' original grid arrangement.
    ''' </summary>
    ''' <remarks>To calculate the inverse of the PanningMatrix
    ''' one must first invert it before we attempt to transform
    ''' an objects coordinates.</remarks>
    Public ReadOnly Property InversePanningMatrix() As System.Drawing.Drawing2D.Matrix
        Get
            Dim m_InversePanningMatrix As System.Drawing.Drawing2D.Matrix
            m_InversePanningMatrix = m_PanningMatrix.Clone
            m_InversePanningMatrix.Invert()
            Return m_InversePanningMatrix
        End Get
    End Property
#End Region

#Region "Zooming"
    Public ReadOnly Property ZoomValue() As Double
        Get
            Return m_ZoomValue
        End Get
    End Property
    Private Sub SetZoomValue()
        m_ZoomValue = CalculateZoomValue(m_ScaleLevel)
        m_ZoomMatrix.Reset()
        m_ZoomMatrix.Scale(CType(m_ZoomValue, System.Single), CType(m_ZoomValue, System.Single))
    End Sub
    Public Shared Function CalculateZoomValue(ScaleLevel As Integer) As Double
        If ScaleLevel = 1 Then
            Return 1.0
        ElseIf ScaleLevel < 1 Then
            Return Pow(PICTUREBOX_ZOOM_FACTOR, 1 - ScaleLevel)
        Else
            Return Pow(1.0F / PICTUREBOX_ZOOM_FACTOR, ScaleLevel - 1)
        End If
    End Function
    Public Sub ZoomAbsolute(ScaleLevel As Integer)
        If ScaleLevel >= PICTUREBOX_MAX_ZOOM_UPPER_RANGE And ScaleLevel < PICTUREBOX_MAX_ZOOM_LOWER_RANGE Then
            m_ScaleLevel = ScaleLevel
            SetZoomValue()
        End If
    End Sub
    Public Sub ZoomIn()
        m_ScaleLevel += 1
        SetZoomValue()
    End Sub
    Public Sub ZoomOut()
        m_ScaleLevel -= 1
        SetZoomValue()
    End Sub
    Public Sub ZoomNormal()
        m_ScaleLevel = 1
        SetZoomValue()
    End Sub
    Public Sub PanOrigin()
        PanningMatrix.Reset()
    End Sub
    Public Function CanZoomIn() As Boolean
        Return m_ScaleLevel < PICTUREBOX_MAX_ZOOM_LOWER_RANGE
    End Function
    Public Function CanZoomOut() As Boolean
        Return m_ScaleLevel > PICTUREBOX_MAX_ZOOM_UPPER_RANGE
    End Function

#End Region

#Region "Coordinate Transforms"
    Public Sub TransformToAbstractFromWorld(ByRef pt As PointF)
        Dim mOrigin As System.Drawing.Drawing2D.Matrix = OriginMatrix
        Dim mZoom As System.Drawing.Drawing2D.Matrix = InverseZoomMatrix
        Dim mPan As System.Drawing.Drawing2D.Matrix = InversePanningMatrix
        TransformPoint(mOrigin, pt)
        TransformPoint(mZoom, pt)
        TransformPoint(mPan, pt)
        mOrigin.Dispose()
        mZoom.Dispose()
        mPan.Dispose()
    End Sub
    Public Sub TransformToWorldFromAbstract(ByRef pt As PointF)
        Dim mOrigin As System.Drawing.Drawing2D.Matrix = InverseOriginMatrix
        TransformPoint(PanningMatrix, pt)
        TransformPoint(ZoomMatrix, pt)
        TransformPoint(mOrigin, pt)
        mOrigin.Dispose()
    End Sub
    Public Sub TransformToAbstractFromWorld(ByRef pt() As PointF)
        Dim mOrigin As System.Drawing.Drawing2D.Matrix = OriginMatrix
        Dim mZoom As System.Drawing.Drawing2D.Matrix = InverseZoomMatrix
        Dim mPan As System.Drawing.Drawing2D.Matrix = InversePanningMatrix
        mOrigin.TransformPoints(pt)
        mZoom.TransformPoints(pt)
        mPan.TransformPoints(pt)
        mOrigin.Dispose()
        mZoom.Dispose()
        mPan.Dispose()
    End Sub
    Public Sub TransformToWorldFromAbstract(ByRef pt() As PointF)
        Dim mOrigin As System.Drawing.Drawing2D.Matrix = InverseOriginMatrix
        PanningMatrix.TransformPoints(pt)
        ZoomMatrix.TransformPoints(pt)
        mOrigin.TransformPoints(pt)
        mOrigin.Dispose()
    End Sub
#End Region

#Region "Panning"
    Public Sub PanUp()
        PanningMatrix.Translate(0.0F, CSng(clsSettings.PanningIncrement / m_ZoomValue))
    End Sub
    Public Sub PanDown()
        PanningMatrix.Translate(0.0F, CSng(-clsSettings.PanningIncrement / m_ZoomValue))
    End Sub
    Public Sub PanLeft()
        PanningMatrix.Translate(CSng(clsSettings.PanningIncrement / m_ZoomValue), 0.0F)
    End Sub
    Public Sub PanRight()
        PanningMatrix.Translate(CSng(-clsSettings.PanningIncrement / m_ZoomValue), 0.0F)
    End Sub
    Public Sub PanMove(x As Single, y As Single)
        PanningMatrix.Translate(CSng(x / m_ZoomValue), CSng(y / m_ZoomValue))
    End Sub
    Public Function AdjustForZoom(Value As Single) As Single
        Return CSng(Value / m_ZoomValue)
    End Function
#End Region

End Class
