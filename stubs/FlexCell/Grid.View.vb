' Stand-in for the FlexCell grid control (FlexCell.Grid): its drawing, scrolling and editing.
' Cells are drawn by hand; a TextBox over the cell edits text and a click ticks a check-box cell.
Namespace FlexCell

    Partial Public Class Grid

        Private m_VScroll As VScrollBar
        Private m_HScroll As HScrollBar
        Private m_VShown As Boolean       ' the scroll bars are in use (Visible reads False until the form shows)
        Private m_HShown As Boolean
        Private m_Editor As TextBox
        Private m_EditRow As Integer = -1
        Private m_EditCol As Integer
        Private m_TopRow As Integer       ' first non-fixed row shown
        Private m_LeftCol As Integer      ' first non-fixed column shown
        Private ReadOnly m_Fonts As New Dictionary(Of String, Font)

        Private Sub InitView()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw _
                     Or ControlStyles.Selectable Or ControlStyles.OptimizedDoubleBuffer, True)
            BackColor = SystemColors.Window
            m_VScroll = New VScrollBar With {.Visible = False}
            m_HScroll = New HScrollBar With {.Visible = False}
            m_Editor = New TextBox With {.Visible = False, .BorderStyle = BorderStyle.None}
            AddHandler m_VScroll.ValueChanged, Sub() ScrollTo(m_FixedRows + m_VScroll.Value, m_LeftCol)
            AddHandler m_HScroll.ValueChanged, Sub() ScrollTo(m_TopRow, m_FixedCols + m_HScroll.Value)
            AddHandler m_Editor.KeyDown, AddressOf Editor_KeyDown
            AddHandler m_Editor.KeyPress, AddressOf Editor_KeyPress
            AddHandler m_Editor.LostFocus, Sub() EndEdit(True)
            Controls.AddRange(New Control() {m_VScroll, m_HScroll, m_Editor})
            Changed()
        End Sub

        Friend Function DefaultRowHeight() As Integer
            Return Font.Height + 6
        End Function

        Friend Function EffectiveAlignment(ByVal row As Integer, ByVal col As Integer) As AlignmentEnum
            Dim a As AlignmentEnum? = CellAt(row, col).Alignment
            If Not a.HasValue Then a = m_Cols(col).Alignment
            If Not a.HasValue Then a = If(IsFixed(row, col), AlignmentEnum.CenterCenter, AlignmentEnum.LeftCenter)
            Return a.Value
        End Function

        Friend Function CellFont(ByVal row As Integer, ByVal col As Integer) As Font
            Dim d As CellData = CellAt(row, col)
            Dim name As String = If(d.FontName, Font.Name)
            Dim size As Single = If(d.FontSize, Font.Size)
            Dim bold As Boolean = If(d.FontBold, Font.Bold)
            Dim key As String = name & "|" & size & "|" & bold
            Dim f As Font = Nothing
            If Not m_Fonts.TryGetValue(key, f) Then
                f = New Font(name, size, If(bold, FontStyle.Bold, FontStyle.Regular))
                m_Fonts(key) = f
            End If
            Return f
        End Function

        Private Function IsFixed(ByVal row As Integer, ByVal col As Integer) As Boolean
            Return row < m_FixedRows OrElse col < m_FixedCols
        End Function

        Private Function IsCheckBox(ByVal row As Integer, ByVal col As Integer) As Boolean
            Return m_Cols(col).CellType = CellTypeEnum.CheckBox AndAlso Not IsFixed(row, col)
        End Function

        Private Function CanEdit(ByVal row As Integer, ByVal col As Integer) As Boolean
            Return Not m_Locked AndAlso Not IsFixed(row, col) AndAlso Not m_Cols(col).Locked AndAlso Not CellAt(row, col).Locked
        End Function

        Private Function DisplayText(ByVal row As Integer, ByVal col As Integer) As String
            Dim text As String = CellAt(row, col).Text
            Dim value As Double
            If m_Cols(col).FormatString <> "" AndAlso Not IsFixed(row, col) AndAlso Double.TryParse(text, value) Then
                Return value.ToString(m_Cols(col).FormatString)
            End If
            Return text
        End Function

        Friend Function FitRowHeight(ByVal row As Integer) As Integer
            Dim h As Integer = DefaultRowHeight()
            Dim x(m_Cols.Count - 1) As Integer, w(m_Cols.Count - 1) As Integer
            ColumnLayout(x, w)
            For c As Integer = 0 To m_Cols.Count - 1
                If m_Cols(c).Visible Then
                    Dim f As Font = CellFont(row, c)
                    Dim flags As TextFormatFlags = TextFormatFlags.NoPadding Or If(CellAt(row, c).WrapText, TextFormatFlags.WordBreak, TextFormatFlags.SingleLine)
                    Dim width As Integer = If(w(c) > 0, w(c), m_Cols(c).Width)
                    Dim sz As Size = TextRenderer.MeasureText(DisplayText(row, c), f, New Size(Math.Max(width - 4, 1), Integer.MaxValue), flags)
                    h = Math.Max(h, sz.Height + 6)
                End If
            Next
            Return h
        End Function

        ' ---- layout ---------------------------------------------------------------------------

        Private Function ContentRect() As Rectangle
            Dim w As Integer = ClientSize.Width - 2 - If(m_VShown, m_VScroll.Width, 0)
            Dim h As Integer = ClientSize.Height - 2 - If(m_HShown, m_HScroll.Height, 0)
            Return New Rectangle(1, 1, Math.Max(w, 0), Math.Max(h, 0))
        End Function

        ''' <summary>Left edge and width of every column on screen (width 0: not shown).</summary>
        Private Sub ColumnLayout(ByVal x() As Integer, ByVal w() As Integer)
            Dim area As Rectangle = ContentRect()
            Dim pos As Integer = area.Left
            Dim last As Integer = -1
            For c As Integer = 0 To m_Cols.Count - 1
                If m_Cols(c).Visible AndAlso (c < m_FixedCols OrElse c >= m_LeftCol) Then
                    x(c) = pos
                    w(c) = m_Cols(c).Width
                    pos += w(c)
                    last = c
                End If
            Next
            If m_ExtendLastCol AndAlso last >= 0 AndAlso pos < area.Right Then w(last) += area.Right - pos
        End Sub

        Private Sub RowLayout(ByVal y() As Integer, ByVal h() As Integer)
            Dim pos As Integer = ContentRect().Top
            For r As Integer = 0 To m_Rows.Count - 1
                If m_Rows(r).Visible AndAlso (r < m_FixedRows OrElse r >= m_TopRow) Then
                    y(r) = pos
                    h(r) = m_Rows(r).Height
                    pos += h(r)
                End If
            Next
        End Sub

        ''' <summary>Recomputes scrolling after a change of size, and redraws.</summary>
        Friend Sub Changed()
            If m_VScroll Is Nothing Then Return
            Dim totalH As Integer = 0, totalW As Integer = 0
            For Each r As RowData In m_Rows
                If r.Visible Then totalH += r.Height
            Next
            For Each c As ColData In m_Cols
                If c.Visible Then totalW += c.Width
            Next
            Dim availW As Integer = ClientSize.Width - 2, availH As Integer = ClientSize.Height - 2
            Dim allowV As Boolean = (m_ScrollBars And ScrollBarsEnum.Vertical) <> 0
            Dim allowH As Boolean = (m_ScrollBars And ScrollBarsEnum.Horizontal) <> 0
            Dim needV As Boolean = allowV AndAlso totalH > availH
            If needV Then availW -= m_VScroll.Width
            Dim needH As Boolean = allowH AndAlso Not m_ExtendLastCol AndAlso totalW > availW
            If needH Then availH -= m_HScroll.Height
            If Not needV AndAlso allowV AndAlso totalH > availH Then
                needV = True
                availW -= m_VScroll.Width
            End If
            m_VShown = needV
            m_HShown = needH
            SetupBar(m_VScroll, needV, m_FixedRows, m_Rows.Count, Function(i) If(m_Rows(i).Visible, m_Rows(i).Height, 0), availH)
            SetupBar(m_HScroll, needH, m_FixedCols, m_Cols.Count, Function(i) If(m_Cols(i).Visible, m_Cols(i).Width, 0), availW)
            m_VScroll.SetBounds(ClientSize.Width - 1 - m_VScroll.Width, 1, m_VScroll.Width, Math.Max(availH, 0))
            m_HScroll.SetBounds(1, ClientSize.Height - 1 - m_HScroll.Height, Math.Max(availW, 0), m_HScroll.Height)
            m_TopRow = m_FixedRows + If(needV, m_VScroll.Value, 0)
            m_LeftCol = m_FixedCols + If(needH, m_HScroll.Value, 0)
            Invalidate()
        End Sub

        ''' <summary>Sets a scroll bar over the items first..count-1 so that the last one can
        ''' be scrolled to the end of the available space.</summary>
        Private Sub SetupBar(ByVal bar As ScrollBar, ByVal need As Boolean, ByVal first As Integer, ByVal count As Integer, _
                             ByVal size As Func(Of Integer, Integer), ByVal avail As Integer)
            bar.Visible = need
            If Not need Then
                bar.Value = 0
                Return
            End If
            For i As Integer = 0 To first - 1
                If i < count Then avail -= size(i)
            Next
            ' the top item from which the rest fits
            Dim top As Integer = count, used As Integer = 0
            While top > first AndAlso used + size(top - 1) <= avail
                top -= 1
                used += size(top)
            End While
            Dim page As Integer = Math.Max(count - top, 1)
            bar.Minimum = 0
            bar.LargeChange = page
            bar.SmallChange = 1
            bar.Maximum = Math.Max(top - first, 0) + page - 1
            If bar.Value > top - first Then bar.Value = Math.Max(top - first, 0)
        End Sub

        Private Sub ScrollTo(ByVal topRow As Integer, ByVal leftCol As Integer)
            EndEdit(True)
            m_TopRow = topRow
            m_LeftCol = leftCol
            Invalidate()
        End Sub

        ''' <summary>Scrolls so that the cell is on screen.</summary>
        Private Sub EnsureVisible(ByVal row As Integer, ByVal col As Integer)
            Dim area As Rectangle = ContentRect()
            If m_VShown AndAlso row >= m_FixedRows Then
                Dim v As Integer = Math.Min(m_VScroll.Value, row - m_FixedRows)
                Dim y(m_Rows.Count - 1) As Integer, h(m_Rows.Count - 1) As Integer
                m_TopRow = m_FixedRows + v
                RowLayout(y, h)
                While h(row) > 0 AndAlso y(row) + h(row) > area.Bottom AndAlso v < m_VScroll.Maximum - m_VScroll.LargeChange + 1
                    v += 1
                    m_TopRow = m_FixedRows + v
                    RowLayout(y, h)
                End While
                m_VScroll.Value = v
            End If
            If m_HShown AndAlso col >= m_FixedCols Then
                Dim v As Integer = Math.Min(m_HScroll.Value, col - m_FixedCols)
                Dim x(m_Cols.Count - 1) As Integer, w(m_Cols.Count - 1) As Integer
                m_LeftCol = m_FixedCols + v
                ColumnLayout(x, w)
                While w(col) > 0 AndAlso x(col) + w(col) > area.Right AndAlso v < m_HScroll.Maximum - m_HScroll.LargeChange + 1
                    v += 1
                    m_LeftCol = m_FixedCols + v
                    ColumnLayout(x, w)
                End While
                m_HScroll.Value = v
            End If
        End Sub

        ''' <summary>The merged block holding a cell, or the cell alone.</summary>
        Private Function BlockOf(ByVal row As Integer, ByVal col As Integer) As Rectangle
            For Each m As Rectangle In m_Merged
                If m.Contains(col, row) Then Return m
            Next
            Return New Rectangle(col, row, 1, 1)
        End Function

        ''' <summary>Screen rectangle of a cell's block (empty when nothing of it is shown).</summary>
        Private Function BlockRect(ByVal block As Rectangle, ByVal x() As Integer, ByVal w() As Integer, ByVal y() As Integer, ByVal h() As Integer) As Rectangle
            Dim result As Rectangle = Rectangle.Empty
            For r As Integer = block.Top To block.Bottom - 1
                For c As Integer = block.Left To block.Right - 1
                    If r < m_Rows.Count AndAlso c < m_Cols.Count AndAlso h(r) > 0 AndAlso w(c) > 0 Then
                        Dim rc As New Rectangle(x(c), y(r), w(c), h(r))
                        result = If(result.IsEmpty, rc, Rectangle.Union(result, rc))
                    End If
                Next
            Next
            Return result
        End Function

        Private Function HitCell(ByVal pt As Point, ByRef row As Integer, ByRef col As Integer) As Boolean
            Dim x(m_Cols.Count - 1) As Integer, w(m_Cols.Count - 1) As Integer
            Dim y(m_Rows.Count - 1) As Integer, h(m_Rows.Count - 1) As Integer
            ColumnLayout(x, w)
            RowLayout(y, h)
            row = -1
            col = -1
            For r As Integer = 0 To m_Rows.Count - 1
                If h(r) > 0 AndAlso pt.Y >= y(r) AndAlso pt.Y < y(r) + h(r) Then row = r
            Next
            For c As Integer = 0 To m_Cols.Count - 1
                If w(c) > 0 AndAlso pt.X >= x(c) AndAlso pt.X < x(c) + w(c) Then col = c
            Next
            If row < 0 OrElse col < 0 OrElse Not ContentRect().Contains(pt) Then Return False
            Dim block As Rectangle = BlockOf(row, col)
            row = block.Top
            col = block.Left
            Return True
        End Function

        ' ---- drawing --------------------------------------------------------------------------

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim area As Rectangle = ContentRect()
            Dim x(m_Cols.Count - 1) As Integer, w(m_Cols.Count - 1) As Integer
            Dim y(m_Rows.Count - 1) As Integer, h(m_Rows.Count - 1) As Integer
            ColumnLayout(x, w)
            RowLayout(y, h)
            g.SetClip(area)
            For r As Integer = 0 To m_Rows.Count - 1
                If h(r) > 0 AndAlso y(r) < area.Bottom Then
                    For c As Integer = 0 To m_Cols.Count - 1
                        If w(c) > 0 AndAlso x(c) < area.Right Then
                            Dim block As Rectangle = BlockOf(r, c)
                            If block.Width = 1 AndAlso block.Height = 1 Then DrawCell(g, r, c, New Rectangle(x(c), y(r), w(c), h(r)))
                        End If
                    Next
                End If
            Next
            For Each m As Rectangle In m_Merged
                Dim rc As Rectangle = BlockRect(m, x, w, y, h)
                If Not rc.IsEmpty Then DrawCell(g, m.Top, m.Left, rc)
            Next
            If Not m_Locked AndAlso Focused AndAlso m_ActiveRow < m_Rows.Count AndAlso m_ActiveCol < m_Cols.Count Then
                Dim rc As Rectangle = BlockRect(BlockOf(m_ActiveRow, m_ActiveCol), x, w, y, h)
                If Not rc.IsEmpty Then
                    Using p As New Pen(SystemColors.Highlight, 2)
                        g.DrawRectangle(p, rc.X + 1, rc.Y + 1, rc.Width - 2, rc.Height - 2)
                    End Using
                End If
            End If
            g.ResetClip()
            ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawCell(ByVal g As Graphics, ByVal row As Integer, ByVal col As Integer, ByVal rc As Rectangle)
            Dim d As CellData = CellAt(row, col)
            Dim fixedCell As Boolean = IsFixed(row, col)
            If fixedCell Then
                Using b As New SolidBrush(SystemColors.Control)
                    g.FillRectangle(b, rc)
                End Using
            End If
            If IsCheckBox(row, col) Then
                Dim box As Integer = Math.Min(13, Math.Min(rc.Width, rc.Height) - 2)
                If box > 0 Then
                    Dim state As ButtonState = If(New Cell(Me, row, col).BooleanValue, ButtonState.Checked, ButtonState.Normal) _
                                               Or If(CanEdit(row, col), ButtonState.Normal, ButtonState.Inactive)
                    ControlPaint.DrawCheckBox(g, rc.X + (rc.Width - box) \ 2, rc.Y + (rc.Height - box) \ 2, box, box, state Or ButtonState.Flat)
                End If
            Else
                Dim a As Integer = EffectiveAlignment(row, col)
                Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.NoPadding
                Select Case a \ 4
                    Case 2 : flags = flags Or TextFormatFlags.HorizontalCenter
                    Case 3 : flags = flags Or TextFormatFlags.Right
                End Select
                Select Case a Mod 4
                    Case 1 : flags = flags Or TextFormatFlags.Top
                    Case 3 : flags = flags Or TextFormatFlags.Bottom
                    Case Else : flags = flags Or TextFormatFlags.VerticalCenter
                End Select
                flags = flags Or If(d.WrapText, TextFormatFlags.WordBreak, TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
                Dim fore As Color = If(d.ForeColor.IsEmpty, ForeColor, d.ForeColor)
                TextRenderer.DrawText(g, DisplayText(row, col), CellFont(row, col), Rectangle.Inflate(rc, -2, -1), fore, flags)
            End If
            Using p As New Pen(If(fixedCell, SystemColors.ControlDark, Color.LightGray))
                g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            End Using
            If d.BorderBottom = LineStyleEnum.Thin Then
                Using p As New Pen(ForeColor)
                    g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
                End Using
            End If
        End Sub

        ' ---- user input -----------------------------------------------------------------------

        Friend Sub SelectCell(ByVal row As Integer, ByVal col As Integer)
            EndEdit(True)
            m_ActiveRow = row
            m_ActiveCol = col
            EnsureVisible(row, col)
            Invalidate()
        End Sub

        Private Sub ToggleCheckBox(ByVal row As Integer, ByVal col As Integer)
            SetText(row, col, If(New Cell(Me, row, col).BooleanValue, "0", "1"))
        End Sub

        Private Sub BeginEdit(ByVal row As Integer, ByVal col As Integer, ByVal typed As String)
            If Not CanEdit(row, col) Then Return
            If IsCheckBox(row, col) Then
                ToggleCheckBox(row, col)
                Return
            End If
            EnsureVisible(row, col)
            Dim x(m_Cols.Count - 1) As Integer, w(m_Cols.Count - 1) As Integer
            Dim y(m_Rows.Count - 1) As Integer, h(m_Rows.Count - 1) As Integer
            ColumnLayout(x, w)
            RowLayout(y, h)
            Dim rc As Rectangle = BlockRect(BlockOf(row, col), x, w, y, h)
            If rc.IsEmpty Then Return
            m_EditRow = row
            m_EditCol = col
            m_Editor.Font = CellFont(row, col)
            m_Editor.TextAlign = If(EffectiveAlignment(row, col) \ 4 = 3, HorizontalAlignment.Right, HorizontalAlignment.Left)
            m_Editor.Bounds = New Rectangle(rc.X + 2, rc.Y + Math.Max((rc.Height - m_Editor.PreferredHeight) \ 2, 1), rc.Width - 4, Math.Min(m_Editor.PreferredHeight, rc.Height - 2))
            m_Editor.Text = If(typed, CellAt(row, col).Text)
            m_Editor.Visible = True
            m_Editor.Focus()
            If typed Is Nothing Then m_Editor.SelectAll() Else m_Editor.SelectionStart = m_Editor.TextLength
        End Sub

        ''' <summary>Closes the editor; a committed new text raises CellChange.</summary>
        Friend Sub EndEdit(ByVal commit As Boolean)
            If m_EditRow < 0 Then Return
            Dim row As Integer = m_EditRow, col As Integer = m_EditCol
            m_EditRow = -1
            Dim hadFocus As Boolean = m_Editor.Focused
            m_Editor.Visible = False
            If hadFocus Then Focus()
            If commit AndAlso row < m_Rows.Count AndAlso col < m_Cols.Count Then SetText(row, col, m_Editor.Text)
        End Sub

        Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter, Keys.Tab
                    e.SuppressKeyPress = True
                    EndEdit(True)
                Case Keys.Escape
                    e.SuppressKeyPress = True
                    EndEdit(False)
                Case Keys.Up, Keys.Down
                    e.SuppressKeyPress = True
                    EndEdit(True)
                    MoveActive(If(e.KeyCode = Keys.Up, -1, 1), 0)
            End Select
        End Sub

        ''' <summary>Lets through only what the column's mask and decimal length allow.</summary>
        Private Sub Editor_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If m_EditRow < 0 OrElse Char.IsControl(e.KeyChar) Then Return
            Dim col As ColData = m_Cols(m_EditCol)
            If col.Mask = MaskEnum.None Then Return
            Dim sep As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            Dim text As String = m_Editor.Text.Remove(m_Editor.SelectionStart, m_Editor.SelectionLength)
            Dim caret As Integer = m_Editor.SelectionStart
            Dim ok As Boolean
            If Char.IsDigit(e.KeyChar) Then
                Dim dot As Integer = text.IndexOf(sep)
                ok = col.DecimalLength <= 0 OrElse dot < 0 OrElse caret <= dot OrElse text.Length - dot - sep.Length < col.DecimalLength
            ElseIf e.KeyChar.ToString() = sep Then
                ok = Not text.Contains(sep)
            ElseIf e.KeyChar = "-"c Then
                ok = col.Mask = MaskEnum.Real AndAlso caret = 0 AndAlso Not text.Contains("-")
            End If
            e.Handled = Not ok
        End Sub

        Private Sub MoveActive(ByVal dRow As Integer, ByVal dCol As Integer)
            Dim r As Integer = Math.Min(m_ActiveRow, m_Rows.Count), c As Integer = Math.Min(m_ActiveCol, m_Cols.Count)
            Do
                r += dRow
                c += dCol
                If r < m_FixedRows OrElse r >= m_Rows.Count OrElse c < m_FixedCols OrElse c >= m_Cols.Count Then Return
            Loop Until m_Rows(r).Visible AndAlso m_Cols(c).Visible
            SelectCell(r, c)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Focus()
            Dim row, col As Integer
            If e.Button = MouseButtons.Left AndAlso HitCell(e.Location, row, col) AndAlso Not IsFixed(row, col) Then
                SelectCell(row, col)
                BeginEdit(row, col, Nothing)
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If m_VShown Then
                Dim v As Integer = m_VScroll.Value - Math.Sign(e.Delta) * 3
                m_VScroll.Value = Math.Max(0, Math.Min(v, m_VScroll.Maximum - m_VScroll.LargeChange + 1))
            End If
            MyBase.OnMouseWheel(e)
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Up : MoveActive(-1, 0)
                Case Keys.Down : MoveActive(1, 0)
                Case Keys.Left : MoveActive(0, -1)
                Case Keys.Right : MoveActive(0, 1)
                Case Keys.Enter, Keys.F2, Keys.Space
                    If m_ActiveRow < m_Rows.Count AndAlso m_ActiveCol < m_Cols.Count Then BeginEdit(m_ActiveRow, m_ActiveCol, Nothing)
            End Select
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso e.KeyChar <> " "c AndAlso m_ActiveRow < m_Rows.Count AndAlso m_ActiveCol < m_Cols.Count _
               AndAlso Not IsCheckBox(m_ActiveRow, m_ActiveCol) Then
                BeginEdit(m_ActiveRow, m_ActiveCol, e.KeyChar.ToString())
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            Invalidate()
            MyBase.OnGotFocus(e)
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            Invalidate()
            MyBase.OnLostFocus(e)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            EndEdit(True)
            Changed()
            MyBase.OnResize(e)
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            m_Fonts.Clear()
            Changed()
            MyBase.OnFontChanged(e)
        End Sub

    End Class

End Namespace
