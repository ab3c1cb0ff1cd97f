Option Strict On
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public MustInherit Class clsGraphicsPathAndSidesBase
    Implements IDisposable

    Protected m_GraphicsPath As New GraphicsPath
    Protected m_Sides As New ArrayList

    Protected MustOverride Sub AddNewSide()
    Protected MustOverride Sub AddNewSides(ByVal iNumberOfSides As Integer)
    Protected MustOverride Sub InsertNewSide(ByVal iInsertIndex As Integer)

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If m_GraphicsPath IsNot Nothing Then
                    m_GraphicsPath.Dispose()
                End If
                m_GraphicsPath = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public Sub CleanUp()
        Dim x As Integer
        Dim oSide As Object

        If m_GraphicsPath IsNot Nothing Then
            m_GraphicsPath.Dispose()
        End If
        m_GraphicsPath = Nothing
        If m_Sides IsNot Nothing Then
            For x = 0 To m_Sides.Count - 1
                oSide = m_Sides.Item(x)
                If TypeOf oSide Is clsSurface Then
                    CType(oSide, clsSurface).CleanUp()
                End If
            Next
            m_Sides.Clear()
        End If
        m_Sides = Nothing

    End Sub

    Public Property GraphicsPathAbstract() As GraphicsPath
        Get
            Return m_GraphicsPath
        End Get
        Set(ByVal Value As GraphicsPath)
            m_GraphicsPath = Value
        End Set
    End Property

    Public Function NumberOfSides() As Integer
        'DO NOT CHANGE
        '1 side for each vertex
        NumberOfSides = m_Sides.Count
    End Function

    Default Public Property Side(ByVal iIndex As Integer) As clsGraphicsPathAndSidesBase
        Get
            Return CType(m_Sides.Item(iIndex), clsGraphicsPathAndSidesBase)
        End Get
        Set(ByVal Value As clsGraphicsPathAndSidesBase)
            m_Sides.Item(iIndex) = Value
        End Set
    End Property

    Public ReadOnly Property Sides() As ArrayList
        Get
            Return m_Sides
        End Get
    End Property

    Public Function SideWidth(ByVal iIndex As Integer) As Single
        'Index is the ending point of the side being considered
        Dim ptFrom, ptTo As PointF
        Dim fWidth As Single

        If iIndex = Me.NumberOfSides Then 'sneaky trick because ending vertex points are at the end of the array, and the first (and last) vertex is at 0 in the array
            ptFrom = m_GraphicsPath.PathPoints(iIndex - 1)
            ptTo = m_GraphicsPath.PathPoints(0)
        Else
            ptFrom = m_GraphicsPath.PathPoints(iIndex - 1)
            ptTo = m_GraphicsPath.PathPoints(iIndex)
        End If
        fWidth = ConvertAbstractToMetres(DistanceBetweenPoints(ptFrom, ptTo))

        Return fWidth
    End Function

    Public Sub CreateNewAbstractGraphicsPathFromWorld(ByVal Transforms As clsTransforms, ByVal pointFArray() As PointF)
        Dim typeArray() As Byte

        typeArray = GetTypeArray(LBound(pointFArray), UBound(pointFArray))
        Transforms.TransformToAbstractFromWorld(pointFArray)
        m_GraphicsPath.Dispose()
        m_GraphicsPath = New GraphicsPath(pointFArray, typeArray)
        m_Sides = New ArrayList
        AddNewSides(m_GraphicsPath.PointCount) 'didn't need to worry about ONE side for all vertices here
    End Sub

    Public Sub CreateNewGraphicsPath(ByVal pointFArray() As PointF, Optional ByVal bClearSides As Boolean = True)
        Dim typeArray() As Byte

        typeArray = GetTypeArray(LBound(pointFArray), UBound(pointFArray))
        m_GraphicsPath.Dispose()
        m_GraphicsPath = New GraphicsPath(pointFArray, typeArray)
        If bClearSides Then
            m_Sides = New ArrayList
            AddNewSides(m_GraphicsPath.PointCount) 'didn't need to worry about ONE side for all vertices here
        End If
    End Sub

    Public Function AppendNewVertex(ByVal Transforms As clsTransforms, ByVal ptEnd As PointF) As Boolean
        'Must be called in ABSTRACT (I mean only when we've wrapped the outputcontext with a matrix of abstract transform)
        'Return true if successful

        Dim pointFArray() As PointF
        Dim iPtCountOld As Integer

        Transforms.TransformToAbstractFromWorld(ptEnd)
        If Not CheckforIntersectOrParallel(ptEnd, False) Then
            Return False 'probably illegal operation
        Else
            pointFArray = CType(m_GraphicsPath.PathPoints.Clone, PointF())
            iPtCountOld = m_GraphicsPath.PointCount

            'must redim preserve pointfarray to ubound(pointfarray) + 1
            ReDim Preserve pointFArray(iPtCountOld)

            '...and then add new point on the end
            pointFArray(iPtCountOld) = ptEnd

            m_GraphicsPath.Dispose()
            CreateNewGraphicsPath(pointFArray)
            Return True
        End If
    End Function

    Public Sub RemoveVertex()
        'Removes the last vertex
        'Must be called in ABSTRACT (I mean only when we've wrapped the outputcontext with a matrix of abstract transform)

        Dim pointFArray() As PointF
        Dim iPtCountOld As Integer

        pointFArray = CType(m_GraphicsPath.PathPoints.Clone, PointF())
        If UBound(pointFArray) > 0 Then
            iPtCountOld = m_GraphicsPath.PointCount

            ReDim Preserve pointFArray(iPtCountOld - 2)
            'This is easy the points follow the types so as you remove the last point, the last TYPE is automatically removed. CLEVER YES!!!!
        End If

        m_GraphicsPath.Dispose()
        CreateNewGraphicsPath(pointFArray)
    End Sub

    Public Function GetFirstVertex() As PointF
        'Retrieves the first vertex of the path
        'Must be called in ABSTRACT (I mean only when we've wrapped the outputcontext with a matrix of abstract transform)
        Return m_GraphicsPath.PathPoints(0)
    End Function

    Public Function GetLastVertex() As PointF
        'Retrieves the last vertex of the path
        'Must be called in ABSTRACT (I mean only when we've wrapped the outputcontext with a matrix of abstract transform)
        Return m_GraphicsPath.PathPoints(m_GraphicsPath.PointCount - 1)
    End Function

    Public Function CheckforIntersectOrParallel(ByVal ptEnd As PointF, Optional ByVal bCheckEndpoint As Boolean = False) As Boolean
        'True if O.K., False if not
        Dim p1start, p1end, p2start, p2end As PointF
        Dim x As Integer
        Dim iStart As Integer

        p1start = m_GraphicsPath.GetLastPoint
        p1end = ptEnd

        If bCheckEndpoint Then
            iStart = 1
        Else
            iStart = 0
        End If

        If m_GraphicsPath.PointCount > 2 Then
            'CHECKING FOR 'PARALLEL TO FIRST LINE' ENDPOINT CLOSURE
            If bCheckEndpoint Then
                p2start = m_GraphicsPath.PathPoints(0)
                p2end = m_GraphicsPath.PathPoints(1)
                If Collinear(p1start, p2start, p2end) Then
                    ReportError("Attempt to make last line parallel with first line.")
                    Return False 'Collinear/ Parallel
                End If
            End If
            'END CHECKING FOR END LINE = 0TH LINE

            'CHECKING FOR ATTEMPT TO CROSS SURFACES BY APPEND
            For x = iStart To m_GraphicsPath.PointCount - 3
                p2start = m_GraphicsPath.PathPoints(x)
                p2end = m_GraphicsPath.PathPoints(x + 1)
                If Intersect(p2start, p2end, p1start, p1end) Then
                    ReportError("Cannot allow two surfaces to cross." & vbNewLine & "If you're attempting to close the shape, press 'C' or 'ENTER'")
                    Return False 'Intersect
                End If
            Next x
            'END CHECKING FOR ATTEMPT TO CROSS SURFACES BY APPEND
        End If

        'CHECKING FOR ATTEMPT TO ADD NEW POINT PARALLEL TO SURFACE BEFORE LAST SURFACE
        If m_GraphicsPath.PointCount > 1 Then
            p2start = m_GraphicsPath.PathPoints(m_GraphicsPath.PointCount - 2)
            p2end = p1start
            If Collinear(p2start, p2end, p1end) Then
                ReportError("Attempt to make current line parallel with previous line.")
                Return False 'Collinear/ Parallel
            End If
        End If
        'END CHECKING FOR ATTEMPT TO ADD NEW POINT PARALLEL TO SURFACE BEFORE LAST SURFACE

        Return True 'Or first surface or no intersection
    End Function

    Public Function IsEndPointValid() As Boolean
        Return CheckforIntersectOrParallel(m_GraphicsPath.PathPoints(0), True)
    End Function

    Public Function DoesVertexAlreadyExist(ByVal Transforms As clsTransforms, ByVal ptVertex As PointF) As Boolean
        Dim x As Integer
        Dim ptExisting As PointF

        Transforms.TransformToAbstractFromWorld(ptVertex)
        If Not m_GraphicsPath Is Nothing Then
            For x = 0 To m_GraphicsPath.PointCount - 1
                ptExisting = m_GraphicsPath.PathPoints(x)
                If Are2DPointsRoughlyEqual(ptVertex, ptExisting) Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    Public Overridable Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        'Writes this class to the file with flat byte streaming
        formatter.Serialize(stream, m_GraphicsPath.PathPoints)
    End Sub

    Public Overridable Sub Deserialize(ByVal Transforms As clsTransforms, ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        'Reads this class from the file with flat byte streaming
        Dim myPointFArray As PointF()

        myPointFArray = CType(formatter.Deserialize(stream), PointF())
        CreateNewGraphicsPath(myPointFArray)
    End Sub

    Public Sub RotateClockwise(ByVal Transforms As clsTransforms, ByVal Degrees As Single, ByVal ptShift As PointF)
        'Must be called in WORLD (I mean only when we've wrapped the outputcontext with a matrix of world transform)

        Using myMatrix As New Matrix
            Using myMatrixPreShift As New Matrix
                Using myMatrixPostShift As New Matrix
                    myMatrixPreShift.Translate(-ptShift.X, -ptShift.Y)
                    myMatrix.Rotate(Degrees)
                    myMatrixPostShift.Translate(ptShift.X, ptShift.Y)
                    m_GraphicsPath.Transform(myMatrixPreShift)
                    m_GraphicsPath.Transform(myMatrix)
                    m_GraphicsPath.Transform(myMatrixPostShift)
                End Using
            End Using
        End Using
    End Sub

    Public Function GetRotationPoint() As PointF
        Dim rectBounds As RectangleF = m_GraphicsPath.GetBounds
        Return New PointF(rectBounds.X + (rectBounds.Width / 2), rectBounds.Y + (rectBounds.Height / 2))
    End Function

End Class
