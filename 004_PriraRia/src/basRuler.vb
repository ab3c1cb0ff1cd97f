' Draws rulers along the top and left edges of the drawing panel: DrawRuler works out where the
' ticks fall, and DrawMainRulerOutput paints each tick and its label. DrawRuler turns the panel's
' corner into abstract coordinates and picks a tick spacing in metres from the zoom using
' basMaths.FindNextPowerOf10. It aligns the first tick to a multiple of that spacing, then steps
' along in abstract units and converts each tick back to screen pixels until the ticks pass the
' panel's edge. Labels are formatted in metres by FormatRulerOutput.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D

Module basRuler

    ''' <summary>
    ''' RulerTransforms must map both ways between world (screen) and abstract coordinates. Ticks
    ''' are computed in abstract units and converted to pixels only for drawing.
    ''' </summary>
    Public Sub DrawRuler(ByVal g As Graphics, ByVal RulerTransforms As clsTransforms, ByVal pnlDrawArea As CustomPanel)
        Dim Width As Integer
        Dim Height As Integer
        Dim RulerStart As PointF
        Dim RulerEnd As PointF
        Dim RulerStartX As Single
        Dim RulerStartY As Single
        Dim fNextPowerOf10 As Single
        Dim fDistanceFromZero As Single
        Dim fRulerStart As Single
        Dim pointStart As PointF
        Dim pointStartAsAbs As PointF

        Width = pnlDrawArea.Width
        Height = pnlDrawArea.Height

        RulerStart = New PointF(1, 1)
        RulerEnd = New PointF(Width, Height)

        ' After these calls RulerStart is read as the abstract position of the panel's top-left
        ' pixel.
        RulerTransforms.TransformToAbstractFromWorld(RulerStart)
        RulerTransforms.TransformToAbstractFromWorld(RulerEnd)

        RulerStartX = RulerStart.X
        RulerStartY = RulerStart.Y

        'The closest next power of 10. (e.g. 105 = 100)
        fNextPowerOf10 = basMaths.FindNextPowerOf10(CSng(1 / RulerTransforms.ZoomValue))

        'Vertical
        fDistanceFromZero = Math.Abs(ConvertAbstractToMetres(RulerStartX)) Mod fNextPowerOf10

        ' Only start drawing lines after the next power of 10 onscreen after '0'
        If RulerStartX < 0 Then
            ' The start moves to the nearest multiple of the spacing toward zero. With a start of
            ' -3.7 m and 1 m spacing, the offset is 0.7 and the first tick is at -3 m. With +3.7
            ' m, the first tick is at 3 m, just before the panel edge.
            fRulerStart = RulerStartX + ConvertMetresToAbstract(fDistanceFromZero)
        ElseIf RulerStartX > 0 Then
            fRulerStart = RulerStartX - ConvertMetresToAbstract(fDistanceFromZero)
        End If

        pointStart = New PointF(fRulerStart, 0)
        ' PointF is a structure, so this copy can be transformed to pixels while pointStart stays
        ' in abstract units for stepping.
        pointStartAsAbs = pointStart
        RulerTransforms.TransformToWorldFromAbstract(pointStartAsAbs)

        ' Each step adds one spacing in abstract units, and the loop ends once the converted pixel
        ' X reaches the panel width.
        Do Until pointStartAsAbs.X >= Width
            DrawMainRulerOutput(g, pointStartAsAbs.X, ConvertAbstractToMetres(pointStart.X), True)
            pointStart.X += ConvertMetresToAbstract(fNextPowerOf10)
            pointStartAsAbs = pointStart
            RulerTransforms.TransformToWorldFromAbstract(pointStartAsAbs)
        Loop

        'Horizontal
        'The amount the line is from a 10 dividable value

        fDistanceFromZero = Math.Abs(ConvertAbstractToMetres(RulerStartY)) Mod fNextPowerOf10

        ' The same alignment is applied to Y, and a start exactly at zero sets fRulerStart to 0
        ' explicitly.
        If RulerStartY < 0 Then
            fRulerStart = RulerStartY + ConvertMetresToAbstract(fDistanceFromZero)
        ElseIf RulerStartY > 0 Then
            fRulerStart = RulerStartY - ConvertMetresToAbstract(fDistanceFromZero)
        Else
            fRulerStart = 0
        End If
        pointStart = New PointF(0, fRulerStart)

        pointStartAsAbs = pointStart

        RulerTransforms.TransformToWorldFromAbstract(pointStartAsAbs)

        Do Until pointStartAsAbs.Y >= Height
            ' These ticks are drawn with bHorizontal False, which gives horizontal lines at the
            ' left edge with rotated labels.
            DrawMainRulerOutput(g, pointStartAsAbs.Y, ConvertAbstractToMetres(pointStart.Y), False)
            pointStart.Y += ConvertMetresToAbstract(fNextPowerOf10)
            pointStartAsAbs = pointStart
            RulerTransforms.TransformToWorldFromAbstract(pointStartAsAbs)
        Loop

    End Sub

    ''' <summary>
    ''' XorY is a pixel position along the ruler and RulerValue is the metre value to label. Both
    ''' branches offset the tick by RULER_GAP_IN_PIXELS. The pen, brush and font are created and
    ''' disposed on every call, so once per tick.
    ''' </summary>
    Public Sub DrawMainRulerOutput(ByVal g As Graphics, ByVal XorY As Single,
                                   ByVal RulerValue As Single, ByVal bHorizontal As Boolean)
        Dim sTextToDraw As String = ""
        Dim TextSigificantfigures As String
        'The below Using statements ensure the objects incinerated after leaving the block of code
        Using pRulerPen As New Pen(basConst.RULER_LINE_COLOUR)
            Using pRulerGraphicsBrush As New SolidBrush(basConst.RULER_TEXT_COLOUR)
                Using pRulerFont As New Font(basConst.RULER_FONT, basConst.RULER_TEXT_SIZE)
                    If bHorizontal = True Then

                        ' Find the text size
                        TextSigificantfigures = FormatRulerOutput(RulerValue)

                        'Draw the correct number of 0's at start
                        sTextToDraw = TextSigificantfigures + "m"

                        'Line
                        g.DrawLine(pRulerPen, XorY + RULER_GAP_IN_PIXELS, 0, XorY + RULER_GAP_IN_PIXELS, MAIN_RULER_LINE_LENGTH)

                        'get the size of the string to draw via the graphics object directly.
                        Dim mTextSize As SizeF = g.MeasureString(sTextToDraw, pRulerFont)

                        ' Subtracting half the measured width centres the label under the tick
                        ' line.
                        g.DrawString(sTextToDraw, pRulerFont, pRulerGraphicsBrush, XorY + RULER_GAP_IN_PIXELS - mTextSize.Width / 2, MAIN_RULER_LINE_LENGTH)
                    Else
                        ' The label is negated on this ruler, so a RulerValue of 2 prints as -2m.
                        Using stringFormat As New StringFormat()
                            ' Find the text size
                            Dim TextSigificantfiguresNeg As String = FormatRulerOutput(-RulerValue)

                            'Draw the correct number of 0's at start
                            stringFormat.FormatFlags = StringFormatFlags.DirectionVertical

                            sTextToDraw = TextSigificantfiguresNeg + "m"

                            'Line
                            g.DrawLine(pRulerPen, 0, XorY + RULER_GAP_IN_PIXELS, MAIN_RULER_LINE_LENGTH, XorY + RULER_GAP_IN_PIXELS)

                            'get the size of the string to draw via the graphics object directly.
                            Dim mTextSize As SizeF = g.MeasureString(sTextToDraw, pRulerFont)

                            ' With DirectionVertical the text runs down the ruler, so the
                            ' unrotated measured width is its length along Y, and halving it
                            ' centres the label on the tick.
                            g.DrawString(sTextToDraw, pRulerFont, pRulerGraphicsBrush, MAIN_RULER_LINE_LENGTH - 2, XorY + RULER_GAP_IN_PIXELS - mTextSize.Width / 2,
                                         stringFormat)
                        End Using
                    End If
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The 0.#### pattern keeps up to four decimals and drops trailing zeros, so 3 becomes "3",
    ''' 2.50 becomes "2.5" and 1.23456 becomes "1.2346". The decimal separator follows the current
    ''' culture.
    ''' </summary>
    Private Function FormatRulerOutput(ByVal RulerValue As Single) As String
        Dim sReturn As String
        'Convert to String and remove zeros
        sReturn = Format(RulerValue, "0.####")
        Return sReturn
    End Function

End Module
