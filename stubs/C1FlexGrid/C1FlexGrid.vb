' Stand-in for ComponentOne's C1.Win.C1FlexGrid grid control (a commercial WinForms grid that no
' registry serves). It keeps rows of values with named columns, fixed header rows, cell styles,
' a row selection (SelChange), hit testing, auto-sizing and merging of equal neighbouring cells,
' and draws them by hand. Only the members the project calls are here. The settings for editing,
' sorting, freezing, searching, clipboard and keys are kept but have no behaviour: every caller
' switches them off.
Namespace C1.Win.C1FlexGrid

    Public Enum AllowFreezingEnum
        None = 0
    End Enum

    Public Enum AllowMergingEnum
        None = 0
        Free = 1
    End Enum

    Public Enum AllowResizingEnum
        None = 0
        Columns = 1
    End Enum

    Public Enum AllowSortingEnum
        None = 0
        SingleColumn = 1
    End Enum

    Public Enum AutoSearchEnum
        None = 0
    End Enum

    <Flags()> Public Enum AutoSizeFlags
        None = 0
    End Enum

    <Flags()> Public Enum EditFlags
        None = 0
    End Enum

    Public Enum FocusRectEnum
        None = 0
    End Enum

    Public Enum HighLightEnum
        Never = 0
        Always = 1
    End Enum

    Public Enum KeyActionEnum
        None = 0
    End Enum

    <Flags()> Public Enum ScrollFlags
        DelayedScroll = 1
    End Enum

    Public Enum SelectionModeEnum
        [Default] = 0
        Row = 1
    End Enum

    ''' <summary>Horizontal part * 3 + vertical part (0 left/top, 1 centre, 2 right/bottom).</summary>
    Public Enum TextAlignEnum
        LeftTop = 0
        RightTop = 6
    End Enum

    Public Class CellStyle
        Public Property BackColor As Color = Color.Empty
        Public Property Font As Font
        Public Property TextAlign As TextAlignEnum
        Public Property WordWrap As Boolean
    End Class

    Public Class CellStyleCollection
        Private ReadOnly m_Styles As New Dictionary(Of String, CellStyle)
        Private ReadOnly m_EmptyArea As New CellStyle With {.BackColor = SystemColors.Window}

        ''' <summary>The style of that name, made on first use.</summary>
        Public Function Add(ByVal name As String) As CellStyle
            Dim s As CellStyle = Nothing
            If Not m_Styles.TryGetValue(name, s) Then
                s = New CellStyle
                m_Styles(name) = s
            End If
            Return s
        End Function

        ''' <summary>The style of the area right of and below the cells.</summary>
        Public ReadOnly Property EmptyArea As CellStyle
            Get
                Return m_EmptyArea
            End Get
        End Property
    End Class

    Public Class Column
        Private ReadOnly m_Grid As C1FlexGrid
        Private m_Width As Integer = 85
        Private m_Style As CellStyle

        Friend Sub New(ByVal grid As C1FlexGrid)
            m_Grid = grid
        End Sub

        Public Property Name As String = ""

        Public Property Width As Integer
            Get
                Return m_Width
            End Get
            Set(ByVal value As Integer)
                m_Width = value
                m_Grid.Changed()
            End Set
        End Property

        Public Property Style As CellStyle
            Get
                Return m_Style
            End Get
            Set(ByVal value As CellStyle)
                m_Style = value
                m_Grid.Changed()
            End Set
        End Property
    End Class

    Public Class Row
        Private ReadOnly m_Grid As C1FlexGrid
        Friend ReadOnly Values As New List(Of Object)
        Friend ReadOnly Styles As New List(Of CellStyle)
        Friend Height As Integer = -1          ' -1: Rows.DefaultSize

        Friend Sub New(ByVal grid As C1FlexGrid)
            m_Grid = grid
        End Sub

        ''' <summary>
        ''' Reading a column index past the stored values gives Nothing, and writing one grows the
        ''' row's value list, even past Cols.Count; the real grid rejects a column index outside
        ''' Cols.Count.
        ''' </summary>
        Default Public Property Item(ByVal col As Integer) As Object
            Get
                Return If(col < Values.Count, Values(col), Nothing)
            End Get
            Set(ByVal value As Object)
                While Values.Count <= col
                    Values.Add(Nothing)
                End While
                Values(col) = value
                m_Grid.Changed()
            End Set
        End Property

        Default Public Property Item(ByVal colName As String) As Object
            Get
                Return Item(m_Grid.Cols.IndexOf(colName))
            End Get
            Set(ByVal value As Object)
                Item(m_Grid.Cols.IndexOf(colName)) = value
            End Set
        End Property

        ''' <summary>Any object the caller keeps with the row.</summary>
        Public Property UserData As Object

        Public Property AllowMerging As Boolean

        Friend Function StyleOf(ByVal col As Integer) As CellStyle
            Return If(col < Styles.Count, Styles(col), Nothing)
        End Function

        Friend Sub SetStyle(ByVal col As Integer, ByVal style As CellStyle)
            While Styles.Count <= col
                Styles.Add(Nothing)
            End While
            Styles(col) = style
        End Sub
    End Class

    Public Class RowCollection
        Private ReadOnly m_Grid As C1FlexGrid
        Friend ReadOnly List As New List(Of Row)
        Private m_Fixed As Integer = 1
        Private m_DefaultSize As Integer = 17

        Friend Sub New(ByVal grid As C1FlexGrid)
            m_Grid = grid
        End Sub

        Public Property Count As Integer
            Get
                Return List.Count
            End Get
            Set(ByVal value As Integer)
                While List.Count > Math.Max(value, 0)
                    List.RemoveAt(List.Count - 1)
                End While
                While List.Count < value
                    List.Add(New Row(m_Grid))
                End While
                m_Grid.Changed()
            End Set
        End Property

        ''' <summary>How many rows at the top are headers (not selectable, not scrolled).</summary>
        Public Property Fixed As Integer
            Get
                Return m_Fixed
            End Get
            Set(ByVal value As Integer)
                m_Fixed = value
                m_Grid.Changed()
            End Set
        End Property

        Public Property DefaultSize As Integer
            Get
                Return m_DefaultSize
            End Get
            Set(ByVal value As Integer)
                m_DefaultSize = value
                m_Grid.Changed()
            End Set
        End Property

        Public Function Add() As Row
            Count = List.Count + 1
            Return List(List.Count - 1)
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return List(index)
            End Get
        End Property
    End Class

    Public Class ColumnCollection
        Private ReadOnly m_Grid As C1FlexGrid
        Friend ReadOnly List As New List(Of Column)
        Private m_Fixed As Integer = 1

        Friend Sub New(ByVal grid As C1FlexGrid)
            m_Grid = grid
        End Sub

        Public Property Count As Integer
            Get
                Return List.Count
            End Get
            Set(ByVal value As Integer)
                While List.Count > Math.Max(value, 0)
                    List.RemoveAt(List.Count - 1)
                End While
                While List.Count < value
                    List.Add(New Column(m_Grid))
                End While
                m_Grid.Changed()
            End Set
        End Property

        Public Property Fixed As Integer
            Get
                Return m_Fixed
            End Get
            Set(ByVal value As Integer)
                m_Fixed = value
                m_Grid.Changed()
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return List(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Column
            Get
                Return List(IndexOf(name))
            End Get
        End Property

        Friend Function IndexOf(ByVal name As String) As Integer
            Dim i As Integer = List.FindIndex(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
            If i < 0 Then Throw New ArgumentException("No column named '" & name & "'")
            Return i
        End Function
    End Class

    ''' <summary>A block of cells, from (r1, c1) to (r2, c2).</summary>
    Public Structure CellRange
        Public r1 As Integer
        Public c1 As Integer
        Public r2 As Integer
        Public c2 As Integer
        Friend Grid As C1FlexGrid

        Public ReadOnly Property IsValid As Boolean
            Get
                Return r1 >= 0 AndAlso c1 >= 0 AndAlso r2 >= 0 AndAlso c2 >= 0
            End Get
        End Property

        ''' <summary>Gives every cell of the range this style (a range got from the grid).</summary>
        Public WriteOnly Property Style As CellStyle
            Set(ByVal value As CellStyle)
                If Grid Is Nothing Then Return
                For r As Integer = Math.Min(r1, r2) To Math.Min(Math.Max(r1, r2), Grid.Rows.Count - 1)
                    For c As Integer = Math.Min(c1, c2) To Math.Min(Math.Max(c1, c2), Grid.Cols.Count - 1)
                        Grid.Rows(r).SetStyle(c, value)
                    Next
                Next
                Grid.Changed()
            End Set
        End Property
    End Structure

    Public Structure HitTestInfo
        Private ReadOnly m_Row As Integer
        Private ReadOnly m_Column As Integer

        Friend Sub New(ByVal row As Integer, ByVal column As Integer)
            m_Row = row
            m_Column = column
        End Sub

        ''' <summary>Row under the point, -1 outside the cells.</summary>
        Public ReadOnly Property Row As Integer
            Get
                Return m_Row
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return m_Column
            End Get
        End Property
    End Structure

    Partial Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_Rows As RowCollection
        Private ReadOnly m_Cols As ColumnCollection
        Private ReadOnly m_Styles As New CellStyleCollection
        Private m_Selection As New CellRange With {.r1 = -1, .c1 = -1, .r2 = -1, .c2 = -1}
        Private m_Redraw As Boolean = True
        Private m_ColumnInfo As String = ""
        Private m_ExtendLastCol As Boolean
        Private m_AllowMerging As AllowMergingEnum
        Private m_HighLight As HighLightEnum = HighLightEnum.Always
        Private m_ScrollBars As ScrollBars = ScrollBars.Both

        ''' <summary>Raised when the selected cells change.</summary>
        Public Event SelChange As EventHandler

        Public Sub New()
            m_Rows = New RowCollection(Me)
            m_Cols = New ColumnCollection(Me)
            m_Cols.Count = 10
            ' A new grid here starts with a single row, which is the one fixed header row, whereas
            ' a new C1FlexGrid starts with 50 rows.
            m_Rows.Count = 1
            InitView()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property Rows As RowCollection
            Get
                Return m_Rows
            End Get
        End Property

        Public ReadOnly Property Cols As ColumnCollection
            Get
                Return m_Cols
            End Get
        End Property

        Public ReadOnly Property Styles As CellStyleCollection
            Get
                Return m_Styles
            End Get
        End Property

        ''' <summary>The designer's column layout: "count,fixed,...".</summary>
        Public Property ColumnInfo As String
            Get
                Return m_ColumnInfo
            End Get
            Set(ByVal value As String)
                m_ColumnInfo = value
                Dim parts() As String = If(value, "").Split(","c)
                Dim n As Integer
                If parts.Length > 1 AndAlso Integer.TryParse(parts(0), n) Then m_Cols.Count = n
                If parts.Length > 1 AndAlso Integer.TryParse(parts(1), n) Then m_Cols.Fixed = n
            End Set
        End Property

        ''' <summary>
        ''' These settings start at their zero values here, so AllowEditing starts False, whereas
        ''' C1FlexGrid starts with editing switched on.
        ''' </summary>
        Public Property AllowEditing As Boolean
        Public Property AllowFreezing As AllowFreezingEnum
        Public Property AllowResizing As AllowResizingEnum
        Public Property AllowSorting As AllowSortingEnum
        Public Property AutoClipboard As Boolean
        Public Property AutoSearch As AutoSearchEnum
        Public Property EditOptions As EditFlags
        Public Property FocusRect As FocusRectEnum
        Public Property KeyActionEnter As KeyActionEnum
        Public Property KeyActionTab As KeyActionEnum
        Public Property ScrollOptions As ScrollFlags
        Public Property SelectionMode As SelectionModeEnum

        ''' <summary>Free merges neighbouring cells of a row that show the same text.</summary>
        Public Property AllowMerging As AllowMergingEnum
            Get
                Return m_AllowMerging
            End Get
            Set(ByVal value As AllowMergingEnum)
                m_AllowMerging = value
                Invalidate()
            End Set
        End Property

        Public Property ExtendLastCol As Boolean
            Get
                Return m_ExtendLastCol
            End Get
            Set(ByVal value As Boolean)
                m_ExtendLastCol = value
                Changed()
            End Set
        End Property

        Public Property HighLight As HighLightEnum
            Get
                Return m_HighLight
            End Get
            Set(ByVal value As HighLightEnum)
                m_HighLight = value
                Invalidate()
            End Set
        End Property

        ''' <summary>False holds the drawing back until it is set True again.</summary>
        Public Property Redraw As Boolean
            Get
                Return m_Redraw
            End Get
            Set(ByVal value As Boolean)
                m_Redraw = value
                Changed()
            End Set
        End Property

        Public Property ScrollBars As ScrollBars
            Get
                Return m_ScrollBars
            End Get
            Set(ByVal value As ScrollBars)
                m_ScrollBars = value
                Changed()
            End Set
        End Property

        Public ReadOnly Property Selection As CellRange
            Get
                Return m_Selection
            End Get
        End Property

        ''' <summary>The last row of the selection.</summary>
        Public ReadOnly Property RowSel As Integer
            Get
                Return m_Selection.r2
            End Get
        End Property

        Public Function GetCellRange(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer) As CellRange
            Return New CellRange With {.r1 = r1, .c1 = c1, .r2 = r2, .c2 = c2, .Grid = Me}
        End Function

        ''' <summary>Selects the range; show scrolls it into view. Raises SelChange if it changed.</summary>
        Public Overloads Sub [Select](ByVal range As CellRange, ByVal show As Boolean)
            Dim changedSel As Boolean = range.r1 <> m_Selection.r1 OrElse range.c1 <> m_Selection.c1 _
                                        OrElse range.r2 <> m_Selection.r2 OrElse range.c2 <> m_Selection.c2
            m_Selection = GetCellRange(range.r1, range.c1, range.r2, range.c2)
            If show Then m_ShowRow = range.r1
            Changed()
            If changedSel Then OnSelChange(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnSelChange(ByVal e As EventArgs)
            RaiseEvent SelChange(Me, e)
        End Sub

    End Class

End Namespace
