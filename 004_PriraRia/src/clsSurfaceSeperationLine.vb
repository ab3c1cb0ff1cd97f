Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.Serialization.Formatters.Binary

Public Class clsSurfaceSeperationLineDataSegment
    Public P12D As PointF
    Public P22D As PointF

    Public P13D As cls3DCoord
    Public P23D As cls3DCoord

    Public Sub New()
        P13D = New cls3DCoord
        P23D = New cls3DCoord

        PointFAssign(P12D, 0, 0)
        PointFAssign(P22D, 0, 0)
    End Sub

    Public Sub New(ByVal pP12D As PointF, ByVal pP22D As PointF)
        P13D = New cls3DCoord
        P23D = New cls3DCoord

        PointFAssign(P12D, pP12D)
        PointFAssign(P22D, pP22D)
    End Sub

    Public Sub New(ByVal pX1 As Single, ByVal pY1 As Single, ByVal pX2 As Single, ByVal pY2 As Single)
        P13D = New cls3DCoord
        P23D = New cls3DCoord

        PointFAssign(P12D, pX1, pY1)
        PointFAssign(P22D, pX2, pY2)
    End Sub

    Public Function Clone() As clsSurfaceSeperationLineDataSegment
        Dim lData As New clsSurfaceSeperationLineDataSegment(P12D, P22D)
        lData.P13D = P13D.Clone()
        lData.P23D = P23D.Clone()
        Clone = lData
    End Function

    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)
        formatter.Serialize(stream, P12D.X)
        formatter.Serialize(stream, P12D.Y)
        formatter.Serialize(stream, P22D.X)
        formatter.Serialize(stream, P22D.Y)
        P13D.Serialize(formatter, stream)
        P23D.Serialize(formatter, stream)
    End Sub

    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)
        P12D.X = CSng(formatter.Deserialize(stream))
        P12D.Y = CSng(formatter.Deserialize(stream))
        P22D.X = CSng(formatter.Deserialize(stream))
        P22D.Y = CSng(formatter.Deserialize(stream))
        P13D.Deserialize(formatter, stream)
        P23D.Deserialize(formatter, stream)
    End Sub
End Class
Public Class clsSurfaceSeperationLineData
    Public X As Single
    Public Y As Single
    Public Type As eSurfaceSeperationLineType
    Private m_LineSegments As New Collections.ArrayList

    ReadOnly Property LineSegments() As Collections.ArrayList
        Get
            LineSegments = m_LineSegments
        End Get
    End Property
    Property Position() As Single
        Get
            Position = 0
            Select Case Type

                Case eSurfaceSeperationLineType.Horizontal
                    Position = Y * -1

                Case eSurfaceSeperationLineType.Vertical
                    Position = X

            End Select

        End Get
        Set(ByVal Value As Single)
            Select Case Type

                Case eSurfaceSeperationLineType.Horizontal
                    Y = Value * -1

                Case eSurfaceSeperationLineType.Vertical
                    X = Value
            End Select

        End Set
    End Property
    Property PositionInMetres() As Single
        Get
            PositionInMetres = 0
            Select Case Type

                Case eSurfaceSeperationLineType.Horizontal

                    PositionInMetres = (Y / ABSTRACT_SPACE_SCALING) * -1

                Case eSurfaceSeperationLineType.Vertical

                    PositionInMetres = X / ABSTRACT_SPACE_SCALING

            End Select
        End Get
        Set(ByVal Value As Single)
            Dim Pos As Single = Value * ABSTRACT_SPACE_SCALING * -1
            Select Case Type

                Case eSurfaceSeperationLineType.Horizontal
                    Y = Pos
                Case eSurfaceSeperationLineType.Vertical
                    X = Pos * -1
            End Select
        End Set
    End Property

    Public Sub CleanUp()
        m_Parent = Nothing
    End Sub
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)
        formatter.Serialize(stream, X)
        formatter.Serialize(stream, Y)
        formatter.Serialize(stream, Type)
        formatter.Serialize(stream, LineSegments.Count)
        For li As Integer = 0 To LineSegments.Count - 1
            Dim ls As clsSurfaceSeperationLineDataSegment = CType(LineSegments.Item(li), clsSurfaceSeperationLineDataSegment)
            ls.Serialize(formatter, stream)
        Next
    End Sub
    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)
        X = CSng(formatter.Deserialize(stream))
        Y = CSng(formatter.Deserialize(stream))
        Type = CType(CInt(formatter.Deserialize(stream)), eSurfaceSeperationLineType)
        LineSegments.Clear()
        If g_VersionNumber >= 27 Then
            Dim lCount As Integer = CInt(formatter.Deserialize(stream))
            For k As Integer = 0 To lCount - 1
                Dim ls As New clsSurfaceSeperationLineDataSegment
                ls.Deserialize(formatter, stream)
                LineSegments.Add(ls)
            Next
        End If
    End Sub

    Private m_Parent As clsSurfaceSeperationLine

    Public ReadOnly Property Parent() As clsSurfaceSeperationLine
        Get
            Parent = m_Parent
        End Get
    End Property

    Public Sub New(ByVal pParent As clsSurfaceSeperationLine)
        m_Parent = pParent

        X = 0
        Y = 0
    End Sub
    Public Function Clone() As clsSurfaceSeperationLineData
        Dim copyClass As New clsSurfaceSeperationLineData(Me.m_Parent)

        copyClass.X = Me.X
        copyClass.Y = Me.Y
        copyClass.Type = Me.Type

        For li As Integer = 0 To Me.LineSegments.Count - 1
            Dim ls As clsSurfaceSeperationLineDataSegment = CType(Me.LineSegments.Item(li), clsSurfaceSeperationLineDataSegment)
            copyClass.LineSegments.Add(ls.Clone)
        Next

        Clone = copyClass
    End Function
    Public Sub Drag(ByVal pDragToPoint As PointF, ByVal pTransforms As clsTransforms)

        pTransforms.TransformToAbstractFromWorld(pDragToPoint)

        Dim VicinityOfSideOfSurface As Single = 0.01 * ABSTRACT_SPACE_SCALING
        Select Case Me.Type
            Case eSurfaceSeperationLineType.Horizontal
                If pDragToPoint.Y < Me.Parent.Parent.MinY + VicinityOfSideOfSurface Then pDragToPoint.Y = Me.Parent.Parent.MinY + VicinityOfSideOfSurface
                If pDragToPoint.Y > Me.Parent.Parent.MaxY - VicinityOfSideOfSurface Then pDragToPoint.Y = Me.Parent.Parent.MaxY - VicinityOfSideOfSurface
                If pDragToPoint.Y < Me.Parent.Parent.MinY Then pDragToPoint.Y = Me.Parent.Parent.MinY
                If pDragToPoint.Y > Me.Parent.Parent.MaxY Then pDragToPoint.Y = Me.Parent.Parent.MaxY
                Me.Y = pDragToPoint.Y
            Case eSurfaceSeperationLineType.Vertical
                If pDragToPoint.X < Me.Parent.Parent.MinX + VicinityOfSideOfSurface Then pDragToPoint.X = Me.Parent.Parent.MinX + VicinityOfSideOfSurface
                If pDragToPoint.X > Me.Parent.Parent.MaxX - VicinityOfSideOfSurface Then pDragToPoint.X = Me.Parent.Parent.MaxX - VicinityOfSideOfSurface
                If pDragToPoint.X < Me.Parent.Parent.MinX Then pDragToPoint.X = Me.Parent.Parent.MinX
                If pDragToPoint.X > Me.Parent.Parent.MaxX Then pDragToPoint.X = Me.Parent.Parent.MaxX
                Me.X = pDragToPoint.X
        End Select

    End Sub
    Public Sub Copy(ByVal pLineData As clsSurfaceSeperationLineData)
        X = pLineData.X
        Y = pLineData.Y
        Type = pLineData.Type
        LineSegments.Clear()
        For li As Integer = 0 To pLineData.LineSegments.Count - 1
            Dim ls As clsSurfaceSeperationLineDataSegment = CType(pLineData.LineSegments.Item(li), clsSurfaceSeperationLineDataSegment)
            LineSegments.Add(ls.Clone)
        Next
    End Sub
    Public ReadOnly Property TransformAbstractToWorld(ByVal pTransforms As clsTransforms) As PointF
        Get
            Dim lPoint As New PointF

            lPoint.X = Me.X
            lPoint.Y = Me.Y

            pTransforms.TransformToWorldFromAbstract(lPoint)

            TransformAbstractToWorld = lPoint
        End Get
    End Property
End Class
Public Class clsSurfaceSeperationLine
    Public LineData As clsSurfaceSeperationLineData = Nothing
    Public LineDataDrag As clsSurfaceSeperationLineData = Nothing

    Private m_dragFromPoint As PointF
    Private m_dragToPoint As PointF
    Private m_dragging As Boolean = False

    Public Sub ClearLineSegments()
        If Not (Me.LineData Is Nothing) Then Me.LineData.LineSegments.Clear()
        If Not (Me.LineDataDrag Is Nothing) Then Me.LineDataDrag.LineSegments.Clear()
    End Sub
    Public Sub CleanUp()
        Me.LineData = Nothing
        Me.LineDataDrag = Nothing
        Me.m_Parent = Nothing
    End Sub
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)
        LineData.Serialize(formatter, stream)
    End Sub
    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)
        LineData = New clsSurfaceSeperationLineData(Me)
        LineData.Deserialize(formatter, stream)
    End Sub

    Private m_Parent As clsSurface = Nothing

    Public ReadOnly Property Parent() As clsSurface
        Get
            Parent = m_Parent
        End Get
    End Property

    ReadOnly Property IsDragging() As Boolean
        Get
            IsDragging = m_dragging
        End Get
    End Property

    Public Sub BeginDrag(ByVal pPt As PointF)
        m_dragging = True
        m_dragFromPoint.X = pPt.X
        m_dragFromPoint.Y = pPt.Y
        m_dragToPoint = pPt

        LineDataDrag = LineData.Clone
    End Sub
    Public Sub PerformDrag(ByVal pPt As PointF, ByVal pTransforms As clsTransforms)
        Me.m_dragToPoint = pPt
        LineDataDrag.Copy(LineData)
        LineDataDrag.Drag(pPt, pTransforms)
    End Sub
    Public Sub EndDrag(ByVal pTransforms As clsTransforms)
        LineData.Drag(Me.m_dragToPoint, pTransforms)

        LineDataDrag = Nothing
        m_dragging = False
    End Sub
    Public Sub CancelDrag()
        LineDataDrag = Nothing
        m_dragging = False
    End Sub

    Public Sub New(ByVal pParent As clsSurface)
        LineData = New clsSurfaceSeperationLineData(Me)
        Me.m_Parent = pParent
    End Sub
    Public Sub New(ByVal pParent As clsSurface, ByVal pType As eSurfaceSeperationLineType, ByVal pVerticalXorHorizontalY As Single)
        LineData = New clsSurfaceSeperationLineData(Me)
        LineData.Type = pType
        Select Case pType
            Case eSurfaceSeperationLineType.Horizontal
                Me.Y = pVerticalXorHorizontalY
            Case eSurfaceSeperationLineType.Vertical
                Me.X = pVerticalXorHorizontalY
        End Select
        Me.m_Parent = pParent
    End Sub
    Property Position() As Single
        Get
            Position = 0
            Select Case Me.Type

                Case eSurfaceSeperationLineType.Horizontal
                    Position = Y

                Case eSurfaceSeperationLineType.Vertical
                    Position = X

            End Select
        End Get
        Set(ByVal Value As Single)
            Select Case Me.Type
                Case eSurfaceSeperationLineType.Horizontal
                    Y = Value
                Case eSurfaceSeperationLineType.Vertical
                    X = Value
            End Select
        End Set
    End Property
    Property PositionInMetres() As Single
        Get
            PositionInMetres = 0
            Dim l As clsSurfaceSeperationLineData = Me.LineDataActive
            If Not l Is Nothing Then
                PositionInMetres = l.PositionInMetres
            End If
        End Get
        Set(ByVal Value As Single)
            Dim l As clsSurfaceSeperationLineData = Me.LineDataActive
            If Not l Is Nothing Then
                l.PositionInMetres = Value
            End If
        End Set
    End Property
    ReadOnly Property LineDataActive() As clsSurfaceSeperationLineData
        Get
            LineDataActive = CType(IIf(Not IsDragging, LineData, LineDataDrag), clsSurfaceSeperationLineData)
        End Get
    End Property
    Property X() As Single
        Get
            X = 0
            Dim l As clsSurfaceSeperationLineData = Me.LineDataActive
            If Not l Is Nothing Then
                X = l.X
            End If
        End Get
        Set(ByVal Value As Single)
            Dim l As clsSurfaceSeperationLineData = Me.LineDataActive
            If Not l Is Nothing Then
                l.X = Value
            End If

        End Set
    End Property
    Property Y() As Single
        Get
            Y = 0
            Dim l As clsSurfaceSeperationLineData = Me.LineDataActive
            If Not l Is Nothing Then
                Y = l.Y
            End If
        End Get
        Set(ByVal Value As Single)
            Dim l As clsSurfaceSeperationLineData = Me.LineDataActive
            If Not l Is Nothing Then
                l.Y = Value
            End If
        End Set
    End Property
    Property Type() As eSurfaceSeperationLineType
        Get
            Type = eSurfaceSeperationLineType.Horizontal
            If Not LineData Is Nothing Then Type = LineData.Type
        End Get
        Set(ByVal Value As eSurfaceSeperationLineType)
            If Not LineData Is Nothing Then LineData.Type = Value
        End Set
    End Property
    Public Sub Draw(ByVal pTransforms As clsTransforms, ByRef pGraphics As Graphics, ByVal pPanel As System.Windows.Forms.Panel)
        Dim lLineEndPt1SegmentInWorld As PointF
        Dim lLineEndPt2SegmentInWorld As PointF

        Using lPen As New Drawing.Pen(Color.White)

            lPen.DashStyle = Drawing2D.DashStyle.Dash

            If Not m_dragging Then

                Dim Pt As PointF = LineData.TransformAbstractToWorld(pTransforms)
                Select Case LineData.Type

                    Case eSurfaceSeperationLineType.Horizontal
                        pGraphics.DrawLine(lPen, 0, Pt.Y, pPanel.Width, Pt.Y)
                    Case eSurfaceSeperationLineType.Vertical
                        pGraphics.DrawLine(lPen, Pt.X, 0, Pt.X, pPanel.Height)
                End Select
                For li As Integer = 0 To LineData.LineSegments.Count - 1
                    Dim ls As clsSurfaceSeperationLineDataSegment = CType(LineData.LineSegments.Item(li), clsSurfaceSeperationLineDataSegment)
                    PointFAssign(lLineEndPt1SegmentInWorld, ls.P12D)
                    PointFAssign(lLineEndPt2SegmentInWorld, ls.P22D)
                    pTransforms.TransformToWorldFromAbstract(lLineEndPt1SegmentInWorld)
                    pTransforms.TransformToWorldFromAbstract(lLineEndPt2SegmentInWorld)
                    Using lPenSegment As Drawing.Pen = New Drawing.Pen(Color.DarkRed, 3)
                        pGraphics.DrawLine(lPenSegment, lLineEndPt1SegmentInWorld, lLineEndPt2SegmentInWorld)
                    End Using
                Next

            Else

                Dim Pt As PointF = LineDataDrag.TransformAbstractToWorld(pTransforms)
                Select Case LineDataDrag.Type

                    Case eSurfaceSeperationLineType.Horizontal
                        pGraphics.DrawLine(lPen, 0, Pt.Y, pPanel.Width, Pt.Y)
                    Case eSurfaceSeperationLineType.Vertical
                        pGraphics.DrawLine(lPen, Pt.X, 0, Pt.X, pPanel.Height)
                End Select

            End If
        End Using

    End Sub
    Public Function HitTest(ByVal pPoint As PointF, ByVal pPanel As System.Windows.Forms.Panel, ByVal pTransforms As clsTransforms, ByRef pOutCursor As System.Windows.Forms.Cursor) As Boolean
        HitTest = False
        Dim Pt As PointF
        Using LinePoly As New Drawing2D.GraphicsPath
            Dim rc As New RectangleF
            If Not IsDragging Then
                Pt = Me.LineData.TransformAbstractToWorld(pTransforms)
            Else
                Pt = Me.LineDataDrag.TransformAbstractToWorld(pTransforms)
            End If
            Select Case Me.Type

                Case eSurfaceSeperationLineType.Horizontal
                    rc.X = 0
                    rc.Y = Pt.Y - SIDE_PROXIMITY / 2
                    rc.Width = pPanel.Width
                    rc.Height = SIDE_PROXIMITY

                Case eSurfaceSeperationLineType.Vertical
                    rc.X = Pt.X - SIDE_PROXIMITY / 2
                    rc.Y = 0
                    rc.Width = SIDE_PROXIMITY   ' will define line half side proximity wide each side of surface line plan centre
                    rc.Height = pPanel.Height
            End Select
            LinePoly.AddRectangle(rc)

            pOutCursor = pPanel.Cursor

            HitTest = LinePoly.IsVisible(pPoint)
            ' *************************************************************************************************************************
            ' *** Now set the cursor according to the line type ...
            ' *************************************************************************************************************************
            If HitTest Then
                Select Case Me.Type

                    Case eSurfaceSeperationLineType.Horizontal
                        pOutCursor = System.Windows.Forms.Cursors.SizeNS

                    Case eSurfaceSeperationLineType.Vertical
                        pOutCursor = System.Windows.Forms.Cursors.SizeWE

                End Select
            End If

        End Using
    End Function
    Public Function GetSurfaceLinePosInMetres() As Single
        Dim lLinePositionInMetres As Single
        Dim lCoord As PointF
        If IsDragging Then
            lCoord = New PointF(Me.LineDataDrag.X, Me.LineDataDrag.Y)
        Else
            lCoord = New PointF(Me.LineData.X, Me.LineData.Y)
        End If
        lLinePositionInMetres = 0
        Select Case Me.Type
            Case eSurfaceSeperationLineType.Horizontal
                lLinePositionInMetres = ConvertAbstractToMetres(lCoord.Y * -1)
            Case eSurfaceSeperationLineType.Vertical
                lLinePositionInMetres = ConvertAbstractToMetres(lCoord.X)
        End Select
        GetSurfaceLinePosInMetres = lLinePositionInMetres
    End Function
    Public Function GetSurfaceLinePosText() As String
        GetSurfaceLinePosText = ""
        Dim lCoord As PointF
        If IsDragging Then
            lCoord = New PointF(Me.LineDataDrag.X, Me.LineDataDrag.Y)
        Else
            lCoord = New PointF(Me.LineData.X, Me.LineData.Y)
        End If
        Dim lLinePositionInMetres As Single = 0
        Select Case Me.Type
            Case eSurfaceSeperationLineType.Horizontal
                lLinePositionInMetres = ConvertAbstractToMetres(lCoord.Y * -1)
                GetSurfaceLinePosText = "Horizontal Separation Line Position = "
                GetSurfaceLinePosText = GetSurfaceLinePosText & Format(lLinePositionInMetres, "0.####") & " m"

            Case eSurfaceSeperationLineType.Vertical
                lLinePositionInMetres = ConvertAbstractToMetres(lCoord.X)
                GetSurfaceLinePosText = "Vertical Separation Line Position = "
                GetSurfaceLinePosText = GetSurfaceLinePosText & Format(lLinePositionInMetres, "0.####") & " m"
        End Select
    End Function
End Class
