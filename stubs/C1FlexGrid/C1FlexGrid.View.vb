' Stand-in for ComponentOne's C1.Win.C1FlexGrid grid control: its layout, drawing, vertical
' scrolling, hit testing, auto-sizing and selection by mouse and keyboard.
Namespace C1.Win.C1FlexGrid

    Partial Public Class C1FlexGrid

        ''' <summary>
        ''' There is only a vertical scroll bar, so columns wider than the control are clipped,
        ''' where C1FlexGrid would scroll horizontally.
        ''' </summary>
        Private m_VScroll As VScrollBar
        Private m_VShown As Boolean         ' the scroll bar is in use (Visible reads False until the form shows)
        Private m_TopRow As Integer         ' first non-fixed row shown
        Private m_ShowRow As Integer = -1   ' row to scroll into view once the layout is known

        Private Sub InitView()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw _
                     Or ControlStyles.Selectable Or ControlStyles.OptimizedDoubleBuffer, True)
            BackColor = SystemColors.Window
            m_VScroll = New VScrollBar With {.Visible = False}
            AddHandler m_VScroll.ValueChanged, Sub()
                                                   m_TopRow = m_Rows.Fixed + m_VScroll.Value
                                                   Invalidate()
                                               End Sub
            Controls.Add(m_VScroll)
            Changed()
        End Sub

        ''' <summary>The first scrollable row on screen; set, it scrolls that row to the top.</summary>
        Public Property TopRow As Integer
            Get
                Return m_TopRow
            End Get
            Set(ByVal value As Integer)
                If m_VShown Then
                    m_VScroll.Value = Math.Max(0, Math.Min(value - m_Rows.Fixed, m_VScroll.Maximum - m_VScroll.LargeChange + 1))
                End If
            End Set
        End Property

        Private Function RowHeight(ByVal r As Integer) As Integer
            Dim h As Integer = m_Rows(r).Height
            Return If(h < 0, m_Rows.DefaultSize, h)
        End Function

        Private Function ContentRect() As Rectangle
            Dim w As Integer = ClientSize.Width - 2 - If(m_VShown, m_VScroll.Width, 0)
            Return New Rectangle(1, 1, Math.Max(w, 0), Math.Max(ClientSize.Height - 2, 0))
        End Function

        ''' <summary>Left edge and width of every column (the last one stretched if asked).</summary>
        Private Sub ColumnLayout(ByVal x() As Integer, ByVal w() As Integer)
            Dim area As Rectangle = ContentRect()
            Dim pos As Integer = area.Left
            For c As Integer = 0 To m_Cols.Count - 1
                x(c) = pos
                w(c) = Math.Max(m_Cols(c).Width, 0)
                pos += w(c)
            Next
            If m_ExtendLastCol AndAlso m_Cols.Count > 0 AndAlso pos < area.Right Then w(m_Cols.Count - 1) += area.Right - pos
        End Sub

        ''' <summary>Top edge and height of every row on screen (height 0: scrolled away).</summary>
        Private Sub RowLayout(ByVal y() As Integer, ByVal h() As Integer)
            Dim pos As Integer = ContentRect().Top
            For r As Integer = 0 To m_Rows.Count - 1
                If r < m_Rows.Fixed OrElse r >= m_TopRow Then
                    y(r) = pos
                    h(r) = RowHeight(r)
                    pos += h(r)
                End If
            Next
        End Sub

        ''' <summary>Recomputes scrolling after a change, and redraws.</summary>
        Friend Sub Changed()
            If m_VScroll Is Nothing OrElse Not m_Redraw Then Return
            Dim avail As Integer = ClientSize.Height - 2
            Dim total As Integer = 0
            For r As Integer = 0 To m_Rows.Count - 1
                total += RowHeight(r)
            Next
            Dim need As Boolean = (m_ScrollBars And ScrollBars.Vertical) <> 0 AndAlso total > avail
            m_VShown = need
            m_VScroll.Visible = need
            If need Then
                For r As Integer = 0 To Math.Min(m_Rows.Fixed, m_Rows.Count) - 1
                    avail -= RowHeight(r)
                Next
                Dim top As Integer = m_Rows.Count, used As Integer = 0
                While top > m_Rows.Fixed AndAlso used + RowHeight(top - 1) <= avail
                    top -= 1
                    used += RowHeight(top)
                End While
                Dim page As Integer = Math.Max(m_Rows.Count - top, 1)
                m_VScroll.LargeChange = page
                m_VScroll.Maximum = Math.Max(top - m_Rows.Fixed, 0) + page - 1
                If m_VScroll.Value > top - m_Rows.Fixed Then m_VScroll.Value = Math.Max(top - m_Rows.Fixed, 0)
                m_VScroll.SetBounds(ClientSize.Width - 1 - m_VScroll.Width, 1, m_VScroll.Width, Math.Max(ClientSize.Height - 2, 0))
            Else
                m_VScroll.Value = 0
            End If
            m_TopRow = m_Rows.Fixed + m_VScroll.Value
            If m_ShowRow >= 0 Then
                ShowRow(m_ShowRow)
                m_ShowRow = -1
            End If
            Invalidate()
        End Sub

        Private Sub ShowRow(ByVal row As Integer)
            If Not m_VShown OrElse row < m_Rows.Fixed OrElse row >= m_Rows.Count Then Return
            Dim maxValue As Integer = m_VScroll.Maximum - m_VScroll.LargeChange + 1
            If row < m_TopRow Then
                m_VScroll.Value = row - m_Rows.Fixed
            Else
                Dim bottom As Integer = ContentRect().Bottom
                Dim y(m_Rows.Count - 1) As Integer, h(m_Rows.Count - 1) As Integer
                RowLayout(y, h)
                Dim v As Integer = m_VScroll.Value
                Dim shift As Integer = y(row) + h(row) - bottom
                Dim r As Integer = m_TopRow
                While shift > 0 AndAlso v < maxValue
                    shift -= RowHeight(r)
                    r += 1
                    v += 1
                End While
                m_VScroll.Value = v
            End If
        End Sub

        Public Function HitTest(ByVal x As Integer, ByVal y As Integer) As HitTestInfo
            Dim xs(m_Cols.Count - 1) As Integer, ws(m_Cols.Count - 1) As Integer
            Dim ys(m_Rows.Count - 1) As Integer, hs(m_Rows.Count - 1) As Integer
            ColumnLayout(xs, ws)
            RowLayout(ys, hs)
            Dim row As Integer = -1, col As Integer = -1
            If ContentRect().Contains(x, y) Then
                For r As Integer = 0 To m_Rows.Count - 1
                    If hs(r) > 0 AndAlso y >= ys(r) AndAlso y < ys(r) + hs(r) Then row = r
                Next
                For c As Integer = 0 To m_Cols.Count - 1
                    If ws(c) > 0 AndAlso x >= xs(c) AndAlso x < xs(c) + ws(c) Then col = c
                Next
            End If
            If row < 0 OrElse col < 0 Then Return New HitTestInfo(-1, -1)
            Return New HitTestInfo(row, col)
        End Function

        Private Function CellText(ByVal r As Integer, ByVal c As Integer) As String
            Dim v As Object = m_Rows(r)(c)
            Return If(v Is Nothing, "", Convert.ToString(v))
        End Function

        Private Function CellStyleOf(ByVal r As Integer, ByVal c As Integer) As CellStyle
            Return If(m_Rows(r).StyleOf(c), m_Cols(c).Style)
        End Function

        Private Function CellFlags(ByVal style As CellStyle) As TextFormatFlags
            Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.NoPadding
            Dim a As Integer = If(style Is Nothing, 1, CInt(style.TextAlign))
            Select Case a \ 3
                Case 1 : flags = flags Or TextFormatFlags.HorizontalCenter
                Case 2 : flags = flags Or TextFormatFlags.Right
            End Select
            Select Case a Mod 3
                Case 1 : flags = flags Or TextFormatFlags.VerticalCenter
                Case 2 : flags = flags Or TextFormatFlags.Bottom
            End Select
            If style IsNot Nothing AndAlso style.WordWrap Then Return flags Or TextFormatFlags.WordBreak
            Return flags Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis
        End Function

        ''' <summary>Sets the columns c1..c2 as wide as their texts in rows r1..r2.</summary>
        Public Sub AutoSizeCols(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, Optional ByVal c2 As Integer = -1, _
                                Optional ByVal extraSpace As Integer = 0, Optional ByVal flags As AutoSizeFlags = AutoSizeFlags.None)
            ' The flags argument is never read, here or in AutoSizeRows, whereas C1FlexGrid
            ' applies the AutoSizeFlags options.
            If c2 < 0 Then c2 = m_Cols.Count - 1
            For c As Integer = Math.Max(c1, 0) To Math.Min(c2, m_Cols.Count - 1)
                Dim w As Integer = 0
                For r As Integer = Math.Max(r1, 0) To Math.Min(r2, m_Rows.Count - 1)
                    Dim st As CellStyle = CellStyleOf(r, c)
                    w = Math.Max(w, TextRenderer.MeasureText(CellText(r, c), If(st?.Font, Font), Size.Empty, TextFormatFlags.SingleLine Or TextFormatFlags.NoPadding).Width)
                Next
                m_Cols(c).Width = w + 8 + extraSpace
            Next
        End Sub

        ''' <summary>Sets the rows r1..r2 as high as their (wrapped) texts in columns c1..c2.</summary>
        Public Sub AutoSizeRows(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer, _
                                Optional ByVal extraSpace As Integer = 0, Optional ByVal flags As AutoSizeFlags = AutoSizeFlags.None)
            Dim xs(m_Cols.Count - 1) As Integer, ws(m_Cols.Count - 1) As Integer
            ColumnLayout(xs, ws)
            For r As Integer = Math.Max(r1, 0) To Math.Min(r2, m_Rows.Count - 1)
                Dim h As Integer = m_Rows.DefaultSize
                For c As Integer = Math.Max(c1, 0) To Math.Min(c2, m_Cols.Count - 1)
                    Dim st As CellStyle = CellStyleOf(r, c)
                    Dim sz As Size = TextRenderer.MeasureText(CellText(r, c), If(st?.Font, Font), New Size(Math.Max(ws(c) - 4, 1), Integer.MaxValue), CellFlags(st))
                    h = Math.Max(h, sz.Height + 4 + extraSpace)
                Next
                m_Rows(r).Height = h
            Next
            Changed()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(If(m_Styles.EmptyArea.BackColor.IsEmpty, BackColor, m_Styles.EmptyArea.BackColor))
            If m_Redraw Then
                Dim area As Rectangle = ContentRect()
                Dim xs(m_Cols.Count - 1) As Integer, ws(m_Cols.Count - 1) As Integer
                Dim ys(m_Rows.Count - 1) As Integer, hs(m_Rows.Count - 1) As Integer
                ColumnLayout(xs, ws)
                RowLayout(ys, hs)
                g.SetClip(area)
                For r As Integer = 0 To m_Rows.Count - 1
                    If hs(r) > 0 AndAlso ys(r) < area.Bottom Then
                        Dim c As Integer = 0
                        While c < m_Cols.Count
                            ' with free merging, neighbours showing the same text are drawn as one cell
                            Dim last As Integer = c
                            ' Merging here joins columns of one row only and ignores the
                            ' AllowMerging settings of rows and columns, whereas C1FlexGrid merges
                            ' only where those allow it and can also merge down a column.
                            If m_AllowMerging = AllowMergingEnum.Free AndAlso CellText(r, c) <> "" Then
                                While last + 1 < m_Cols.Count AndAlso CellText(r, last + 1) = CellText(r, c)
                                    last += 1
                                End While
                            End If
                            DrawCell(g, r, c, New Rectangle(xs(c), ys(r), xs(last) + ws(last) - xs(c), hs(r)))
                            c = last + 1
                        End While
                    End If
                Next
                g.ResetClip()
            End If
            ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawCell(ByVal g As Graphics, ByVal r As Integer, ByVal c As Integer, ByVal rc As Rectangle)
            If rc.Width <= 0 Then Return
            Dim st As CellStyle = CellStyleOf(r, c)
            Dim fixedCell As Boolean = r < m_Rows.Fixed OrElse c < m_Cols.Fixed
            ' Any HighLight other than Never highlights the selection, so WithFocus also shows it
            ' while the grid has no focus, unlike C1FlexGrid.
            Dim selected As Boolean = Not fixedCell AndAlso m_HighLight <> HighLightEnum.Never AndAlso m_Selection.IsValid _
                                      AndAlso r >= Math.Min(m_Selection.r1, m_Selection.r2) AndAlso r <= Math.Max(m_Selection.r1, m_Selection.r2) _
                                      AndAlso (SelectionMode = SelectionModeEnum.Row OrElse (c >= Math.Min(m_Selection.c1, m_Selection.c2) AndAlso c <= Math.Max(m_Selection.c1, m_Selection.c2)))
            Dim back As Color = If(selected, SystemColors.Highlight, If(st IsNot Nothing AndAlso Not st.BackColor.IsEmpty, st.BackColor, If(fixedCell, SystemColors.Control, BackColor)))
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rc)
            End Using
            TextRenderer.DrawText(g, CellText(r, c), If(st?.Font, Font), Rectangle.Inflate(rc, -2, -1), _
                                  If(selected, SystemColors.HighlightText, ForeColor), back, CellFlags(st))
            Using p As New Pen(If(fixedCell, SystemColors.ControlDark, Color.LightGray))
                g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            End Using
        End Sub

        Private Sub SelectRow(ByVal row As Integer, ByVal col As Integer)
            If SelectionMode = SelectionModeEnum.Row Then
                [Select](GetCellRange(row, m_Cols.Fixed, row, m_Cols.Count - 1), True)
            Else
                [Select](GetCellRange(row, col, row, col), True)
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Focus()
            If e.Button = MouseButtons.Left Then
                Dim hti As HitTestInfo = HitTest(e.X, e.Y)
                ' A click always selects a single cell or row; dragging or Shift-clicking does not
                ' extend a range as it does in C1FlexGrid.
                If hti.Row >= m_Rows.Fixed AndAlso hti.Column >= m_Cols.Fixed Then SelectRow(hti.Row, hti.Column)
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If m_VShown Then TopRow = m_TopRow - Math.Sign(e.Delta) * 3
            MyBase.OnMouseWheel(e)
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            If keyData = Keys.Up OrElse keyData = Keys.Down Then Return True
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            ' Only Up and Down move the selection; Left, Right, Page Up, Page Down, Home and End,
            ' which C1FlexGrid handles, do nothing here.
            If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then
                Dim row As Integer = If(m_Selection.IsValid, m_Selection.r1, m_Rows.Fixed - 1) + If(e.KeyCode = Keys.Up, -1, 1)
                If row >= m_Rows.Fixed AndAlso row < m_Rows.Count Then SelectRow(row, Math.Max(m_Selection.c1, m_Cols.Fixed))
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            Changed()
            MyBase.OnResize(e)
        End Sub

    End Class

End Namespace
