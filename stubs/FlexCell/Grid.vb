' Stand-in for the FlexCell grid control (FlexCell.Grid, a commercial WinForms grid that no
' registry serves). It keeps a table of cells sized by Rows/Cols, with fixed rows and columns,
' per-cell text, font, colour, alignment, border and lock state, check-box and masked columns,
' merged ranges, and raises CellChange when a cell's text changes, by the user or by the program
' (the callers guard against the latter). Only the members the project calls are here; the
' drawing and editing are in Grid.View.vb.
Namespace FlexCell

    Partial Public Class Grid
        Inherits Control

        Public Enum AlignmentEnum
            ' Horizontal part * 4 + vertical part (horizontal: 1 left, 2 centre, 3 right;
            ' vertical: 1 top, 2 centre, 3 bottom); the project also sets 6 and 14 as numbers.
            LeftTop = 5
            LeftCenter = 6
            CenterCenter = 10
            RightCenter = 14
        End Enum

        Public Enum CellTypeEnum
            TextBox = 0
            CheckBox = 2
        End Enum

        Public Enum MaskEnum
            None = 0
            Real = 6
            positive_numeric = 7
        End Enum

        Public Enum ScrollBarsEnum
            None = 0
            Horizontal = 1
            Vertical = 2
            Both = 3
        End Enum

        Public Enum EdgeEnum
            Bottom = 3
        End Enum

        Public Enum LineStyleEnum
            None = 0
            Thin = 1
        End Enum

        Public Class CellChangeEventArgs
            Inherits EventArgs

            Private ReadOnly m_Row As Integer
            Private ReadOnly m_Col As Integer

            Public Sub New(ByVal row As Integer, ByVal col As Integer)
                m_Row = row
                m_Col = col
            End Sub

            Public ReadOnly Property Row As Integer
                Get
                    Return m_Row
                End Get
            End Property

            Public ReadOnly Property Col As Integer
                Get
                    Return m_Col
                End Get
            End Property
        End Class

        ''' <summary>Raised after the text of a cell has changed.</summary>
        Public Event CellChange(ByVal Sender As Object, ByVal e As CellChangeEventArgs)

        Friend Class CellData
            Public Text As String = ""
            Public Alignment As AlignmentEnum?
            Public FontBold As Boolean?
            Public FontName As String
            Public FontSize As Single?
            Public ForeColor As Color = Color.Empty
            Public Locked As Boolean
            Public WrapText As Boolean
            Public BorderBottom As LineStyleEnum
        End Class

        Friend Class RowData
            Public Height As Integer
            Public Visible As Boolean = True
            Public Cells As New List(Of CellData)
        End Class

        Friend Class ColData
            Public Width As Integer = 64
            Public Visible As Boolean = True
            Public Alignment As AlignmentEnum?
            Public CellType As CellTypeEnum
            Public Mask As MaskEnum
            Public DecimalLength As Integer
            Public FormatString As String = ""
            Public Locked As Boolean
        End Class

        Friend ReadOnly m_Rows As New List(Of RowData)
        Friend ReadOnly m_Cols As New List(Of ColData)
        Friend ReadOnly m_Merged As New List(Of Rectangle)   ' X = col, Y = row, Width/Height = count
        Private m_FixedRows As Integer = 1
        Private m_FixedCols As Integer = 1
        Private m_ExtendLastCol As Boolean
        Private m_Locked As Boolean
        Private m_ScrollBars As ScrollBarsEnum = ScrollBarsEnum.Both
        Friend m_ActiveRow As Integer = 1
        Friend m_ActiveCol As Integer = 1

        Public Sub New()
            Cols = 5
            Rows = 10
            InitView()
        End Sub

        Public Property Rows As Integer
            Get
                Return m_Rows.Count
            End Get
            Set(ByVal value As Integer)
                EndEdit(True)
                While m_Rows.Count > Math.Max(value, 0)
                    m_Rows.RemoveAt(m_Rows.Count - 1)
                End While
                While m_Rows.Count < value
                    Dim r As New RowData With {.Height = DefaultRowHeight()}
                    For c As Integer = 0 To m_Cols.Count - 1
                        r.Cells.Add(New CellData)
                    Next
                    m_Rows.Add(r)
                End While
                m_Merged.RemoveAll(Function(m) m.Bottom > m_Rows.Count)
                Changed()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return m_Cols.Count
            End Get
            Set(ByVal value As Integer)
                EndEdit(True)
                While m_Cols.Count > Math.Max(value, 0)
                    m_Cols.RemoveAt(m_Cols.Count - 1)
                    For Each r As RowData In m_Rows
                        r.Cells.RemoveAt(r.Cells.Count - 1)
                    Next
                End While
                While m_Cols.Count < value
                    m_Cols.Add(New ColData)
                    For Each r As RowData In m_Rows
                        r.Cells.Add(New CellData)
                    Next
                End While
                m_Merged.RemoveAll(Function(m) m.Right > m_Cols.Count)
                Changed()
            End Set
        End Property

        Public Property FixedRows As Integer
            Get
                Return m_FixedRows
            End Get
            Set(ByVal value As Integer)
                m_FixedRows = value
                Changed()
            End Set
        End Property

        Public Property FixedCols As Integer
            Get
                Return m_FixedCols
            End Get
            Set(ByVal value As Integer)
                m_FixedCols = value
                Changed()
            End Set
        End Property

        ''' <summary>Stretches the last visible column over the width left in the control.</summary>
        Public Property ExtendLastCol As Boolean
            Get
                Return m_ExtendLastCol
            End Get
            Set(ByVal value As Boolean)
                m_ExtendLastCol = value
                Changed()
            End Set
        End Property

        ''' <summary>True makes every cell read-only.</summary>
        Public Property Locked As Boolean
            Get
                Return m_Locked
            End Get
            Set(ByVal value As Boolean)
                EndEdit(True)
                m_Locked = value
                Changed()
            End Set
        End Property

        Public Property ScrollBars As ScrollBarsEnum
            Get
                Return m_ScrollBars
            End Get
            Set(ByVal value As ScrollBarsEnum)
                m_ScrollBars = value
                Changed()
            End Set
        End Property

        ''' <summary>Kept for the designer; check boxes are drawn by the system (the project's
        ''' images are blank placeholders).</summary>
        Public Property CheckedImage As Image
        Public Property UncheckedImage As Image

        Public Function Cell(ByVal row As Integer, ByVal col As Integer) As Cell
            CheckIndex(row, col)
            Return New Cell(Me, row, col)
        End Function

        Public Function Column(ByVal col As Integer) As Column
            CheckIndex(0, col)
            Return New Column(Me, m_Cols(col))
        End Function

        Public Function Row(ByVal index As Integer) As Row
            CheckIndex(index, 0)
            Return New Row(Me, index)
        End Function

        Public Function Range(ByVal firstRow As Integer, ByVal firstCol As Integer, ByVal lastRow As Integer, ByVal lastCol As Integer) As Range
            Return New Range(Me, Rectangle.FromLTRB(Math.Min(firstCol, lastCol), Math.Min(firstRow, lastRow), _
                                                    Math.Max(firstCol, lastCol) + 1, Math.Max(firstRow, lastRow) + 1))
        End Function

        ''' <summary>The cell that has the focus (or was last selected).</summary>
        Public ReadOnly Property ActiveCell As Cell
            Get
                Return New Cell(Me, Math.Min(m_ActiveRow, m_Rows.Count - 1), Math.Min(m_ActiveCol, m_Cols.Count - 1))
            End Get
        End Property

        ''' <summary>Appends a row; the tab-separated texts fill it from the first non-fixed column.</summary>
        Public Sub AddItem(ByVal itemText As String, ByVal redraw As Boolean)
            Rows = m_Rows.Count + 1
            Dim parts() As String = itemText.Split(ControlChars.Tab)
            Dim r As RowData = m_Rows(m_Rows.Count - 1)
            For i As Integer = 0 To parts.Length - 1
                If m_FixedCols + i < m_Cols.Count Then r.Cells(m_FixedCols + i).Text = parts(i)
            Next
            If redraw Then Invalidate()
        End Sub

        Public Sub RemoveItem(ByVal row As Integer)
            EndEdit(True)
            CheckIndex(row, 0)
            m_Rows.RemoveAt(row)
            m_Merged.RemoveAll(Function(m) m.Bottom > m_Rows.Count)
            Changed()
        End Sub

        Private Sub CheckIndex(ByVal row As Integer, ByVal col As Integer)
            If row < 0 OrElse row >= m_Rows.Count OrElse col < 0 OrElse col >= m_Cols.Count Then
                Throw New ArgumentOutOfRangeException("row/col", String.Format("Cell ({0}, {1}) is outside the grid ({2} x {3})", row, col, m_Rows.Count, m_Cols.Count))
            End If
        End Sub

        Friend Function CellAt(ByVal row As Integer, ByVal col As Integer) As CellData
            Return m_Rows(row).Cells(col)
        End Function

        ''' <summary>Writes a cell's text; a new text raises CellChange, whether the user or the
        ''' program wrote it.</summary>
        Friend Sub SetText(ByVal row As Integer, ByVal col As Integer, ByVal text As String)
            Dim d As CellData = CellAt(row, col)
            text = If(text, "")
            If d.Text = text Then Return
            d.Text = text
            Invalidate()
            RaiseEvent CellChange(Me, New CellChangeEventArgs(row, col))
        End Sub

    End Class

    ''' <summary>One cell of a Grid (a view on the grid's storage).</summary>
    Public Class Cell
        Private ReadOnly m_Grid As Grid
        Private ReadOnly m_Row As Integer
        Private ReadOnly m_Col As Integer

        Friend Sub New(ByVal grid As Grid, ByVal row As Integer, ByVal col As Integer)
            m_Grid = grid
            m_Row = row
            m_Col = col
        End Sub

        Private ReadOnly Property Data As Grid.CellData
            Get
                Return m_Grid.CellAt(m_Row, m_Col)
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return m_Row
            End Get
        End Property

        Public Property Text As String
            Get
                Return Data.Text
            End Get
            Set(ByVal value As String)
                m_Grid.SetText(m_Row, m_Col, value)
            End Set
        End Property

        ''' <summary>The text read as a number (0 when it is empty or not a number).</summary>
        Public Property SingleValue As Single
            Get
                Dim v As Single
                If Single.TryParse(Data.Text, Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, _
                                   Globalization.CultureInfo.CurrentCulture, v) Then Return v
                Return 0
            End Get
            Set(ByVal value As Single)
                Text = value.ToString(Globalization.CultureInfo.CurrentCulture)
            End Set
        End Property

        ''' <summary>True for a ticked check box ("1", "True" or any non-zero number).</summary>
        Public ReadOnly Property BooleanValue As Boolean
            Get
                Dim b As Boolean
                If Boolean.TryParse(Data.Text, b) Then Return b
                Return SingleValue <> 0
            End Get
        End Property

        Public Property Alignment As Grid.AlignmentEnum
            Get
                Return m_Grid.EffectiveAlignment(m_Row, m_Col)
            End Get
            Set(ByVal value As Grid.AlignmentEnum)
                Data.Alignment = value
                m_Grid.Invalidate()
            End Set
        End Property

        Public Property FontBold As Boolean
            Get
                Return m_Grid.CellFont(m_Row, m_Col).Bold
            End Get
            Set(ByVal value As Boolean)
                Data.FontBold = value
                m_Grid.Invalidate()
            End Set
        End Property

        Public Property FontName As String
            Get
                Return m_Grid.CellFont(m_Row, m_Col).Name
            End Get
            Set(ByVal value As String)
                Data.FontName = value
                m_Grid.Invalidate()
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return m_Grid.CellFont(m_Row, m_Col).Size
            End Get
            Set(ByVal value As Single)
                Data.FontSize = value
                m_Grid.Invalidate()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return If(Data.ForeColor.IsEmpty, m_Grid.ForeColor, Data.ForeColor)
            End Get
            Set(ByVal value As Color)
                Data.ForeColor = value
                m_Grid.Invalidate()
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return Data.Locked
            End Get
            Set(ByVal value As Boolean)
                Data.Locked = value
            End Set
        End Property

        Public Property WrapText As Boolean
            Get
                Return Data.WrapText
            End Get
            Set(ByVal value As Boolean)
                Data.WrapText = value
                m_Grid.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The edge argument is ignored in this stub: every edge reads and writes the one
        ''' bottom-border value, unlike FlexCell, which keeps a separate line style for each edge.
        ''' </summary>
        Public Property Border(ByVal edge As Grid.EdgeEnum) As Grid.LineStyleEnum
            Get
                Return Data.BorderBottom
            End Get
            Set(ByVal value As Grid.LineStyleEnum)
                Data.BorderBottom = value
                m_Grid.Invalidate()
            End Set
        End Property

        ''' <summary>Makes this the active cell and gives the grid the focus.</summary>
        Public Sub SetFocus()
            m_Grid.SelectCell(m_Row, m_Col)
            m_Grid.Focus()
        End Sub
    End Class

    ''' <summary>One column of a Grid: its width, visibility and the kind of its cells.</summary>
    Public Class Column
        Private ReadOnly m_Grid As Grid
        Private ReadOnly m_Data As Grid.ColData

        Friend Sub New(ByVal grid As Grid, ByVal data As Grid.ColData)
            m_Grid = grid
            m_Data = data
        End Sub

        Public Property Width As Integer
            Get
                Return m_Data.Width
            End Get
            Set(ByVal value As Integer)
                m_Data.Width = value
                m_Grid.Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Data.Visible
            End Get
            Set(ByVal value As Boolean)
                m_Data.Visible = value
                m_Grid.Changed()
            End Set
        End Property

        Public Property Alignment As Grid.AlignmentEnum
            Get
                Return If(m_Data.Alignment, Grid.AlignmentEnum.LeftCenter)
            End Get
            Set(ByVal value As Grid.AlignmentEnum)
                m_Data.Alignment = value
                m_Grid.Invalidate()
            End Set
        End Property

        Public Property CellType As Grid.CellTypeEnum
            Get
                Return m_Data.CellType
            End Get
            Set(ByVal value As Grid.CellTypeEnum)
                m_Data.CellType = value
                m_Grid.Invalidate()
            End Set
        End Property

        ''' <summary>Which characters the user may type into the column's cells.</summary>
        Public Property Mask As Grid.MaskEnum
            Get
                Return m_Data.Mask
            End Get
            Set(ByVal value As Grid.MaskEnum)
                m_Data.Mask = value
            End Set
        End Property

        ''' <summary>How many decimals the user may type (0: any).</summary>
        Public Property DecimalLength As Integer
            Get
                Return m_Data.DecimalLength
            End Get
            Set(ByVal value As Integer)
                m_Data.DecimalLength = value
            End Set
        End Property

        ''' <summary>Number format the column's numeric cells are shown in.</summary>
        Public Property FormatString As String
            Get
                Return m_Data.FormatString
            End Get
            Set(ByVal value As String)
                m_Data.FormatString = If(value, "")
                m_Grid.Invalidate()
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return m_Data.Locked
            End Get
            Set(ByVal value As Boolean)
                m_Data.Locked = value
            End Set
        End Property
    End Class

    ''' <summary>One row of a Grid: its height and visibility.</summary>
    Public Class Row
        Private ReadOnly m_Grid As Grid
        Private ReadOnly m_Row As Integer

        Friend Sub New(ByVal grid As Grid, ByVal row As Integer)
            m_Grid = grid
            m_Row = row
        End Sub

        Public Property Height As Integer
            Get
                Return m_Grid.m_Rows(m_Row).Height
            End Get
            Set(ByVal value As Integer)
                m_Grid.m_Rows(m_Row).Height = value
                m_Grid.Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Grid.m_Rows(m_Row).Visible
            End Get
            Set(ByVal value As Boolean)
                m_Grid.m_Rows(m_Row).Visible = value
                m_Grid.Changed()
            End Set
        End Property

        ''' <summary>Sets the height to what the row's (wrapped) texts need.</summary>
        Public Sub AutoFit()
            Height = m_Grid.FitRowHeight(m_Row)
        End Sub
    End Class

    ''' <summary>A block of cells of a Grid that can be merged into one.</summary>
    Public Class Range
        Private ReadOnly m_Grid As Grid
        Private ReadOnly m_Area As Rectangle

        Friend Sub New(ByVal grid As Grid, ByVal area As Rectangle)
            m_Grid = grid
            m_Area = area
        End Sub

        Public Sub Merge()
            MergeCells = True
        End Sub

        ''' <summary>True merges the range into one cell showing its first cell's text;
        ''' False splits every merged block that overlaps it.</summary>
        Public WriteOnly Property MergeCells As Boolean
            Set(ByVal value As Boolean)
                m_Grid.m_Merged.RemoveAll(Function(m) m.IntersectsWith(m_Area))
                If value Then m_Grid.m_Merged.Add(m_Area)
                m_Grid.Invalidate()
            End Set
        End Property
    End Class

End Namespace
