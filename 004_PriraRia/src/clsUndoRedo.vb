' Keeps two stacks of clsUndoRedoEntry objects, one for undo and one for redo. The bottom entry of
' the undo stack is the starting state, so a caller must push that state with AddUndoEntry before
' any edits are recorded. Each later AddUndoEntry pushes a new state and empties the redo stack.
' Undo moves the top entry to the redo stack and returns the entry now on top, which is the state
' to restore. Redo moves the redo top back and returns it. Most methods report exceptions through
' ReportError instead of throwing.
Option Strict On


Public Class clsUndoRedo
    Public m_stkUndo As clsUndoRedoStack
    Public m_stkRedo As clsUndoRedoStack


    ''' <summary>
    ''' Drops both stacks entirely. After this, later calls hit a null reference that their Try
    ''' blocks report, and CanUndo and CanRedo then return False.
    ''' </summary>
    Public Sub CleanUp()
        If Not m_stkUndo Is Nothing Then
            m_stkUndo.CleanUp
        End If
        m_stkUndo = Nothing

        If Not m_stkRedo Is Nothing Then
            m_stkRedo.CleanUp
        End If
        m_stkRedo = Nothing
    End Sub


    Public Function CanUndo() As Boolean
        Dim iCountUndoStack As Integer

        Try
            ' iCountUndoStack has to be grater that 1
            ' because m_stkUndo.Count - 1 is the first state
            ' of the stack (which is not undoable)
            iCountUndoStack = m_stkUndo.Count
            ' Example: with entries [start, A] the count is 2, so exactly one undo is possible.
            CanUndo = (iCountUndoStack > 1)
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Function


    Public Function CanRedo() As Boolean
        Dim iCountRedoStack As Integer

        Try
            iCountRedoStack = m_stkRedo.Count
            CanRedo = iCountRedoStack > 0
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Function


    Public Sub New()
        Try
            m_stkUndo = New clsUndoRedoStack
            m_stkRedo = New clsUndoRedoStack
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    ''' <summary>
    ''' Only constructs the entry. Nothing is recorded until AddUndoEntry is called with it.
    ''' </summary>
    Public Function GetNewUndoEntry(ByVal pUndoRedoEntryType As clsUndoRedoEntry.eUndoRedoEntryType, _
        ByVal strComment As String, _
        ByVal iLayerNumber As Integer) As clsUndoRedoEntry
        Dim pUndoRedoEntry As clsUndoRedoEntry

        pUndoRedoEntry = Nothing

        pUndoRedoEntry = New clsUndoRedoEntry(pUndoRedoEntryType, strComment, iLayerNumber)

        GetNewUndoEntry = pUndoRedoEntry
    End Function


    Public Sub AddUndoEntry(ByVal pUndoEntryEntry As clsUndoRedoEntry, ByVal frm As System.Windows.Forms.Form, _
                            ByVal bMain As Boolean)
        Try
            ' add the undo entry to the undo stack
            m_stkUndo.Push(pUndoEntryEntry, True, bMain, frm)

            ' A new edit branches off the history, so states that were undone can no longer be
            ' redone.
            ClearRedos()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    ''' <summary>
    ''' Empties the undo stack but keeps the stack object, unlike CleanUp, which sets it to Nothing.
    ''' </summary>
    Private Sub ClearUndos()
        Try
            m_stkUndo.CleanUp()

            GC.Collect()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    Private Sub ClearRedos()
        Try
            m_stkRedo.CleanUp()

            GC.Collect()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    ''' <summary>
    ''' After a reset, CanUndo stays False until two entries are pushed again; the first of them
    ''' becomes the new starting state.
    ''' </summary>
    Public Sub ResetUndoRedo()
        Try
            ClearUndos()
            ClearRedos()
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    ''' <summary>
    ''' Example: undo stack [start, A, B] takes LayerNumber from B, moves B onto the redo stack and
    ''' returns A. With bAddToRedo False, B is dropped instead. LayerNumber comes from the entry
    ''' being undone, not from the returned one.
    ''' </summary>
    Public Function Undo(ByRef LayerNumber As Integer, ByVal bMain As Boolean, ByVal frm As System.Windows.Forms.Form, _
        Optional ByVal bAddToRedo As Boolean = True) As clsUndoRedoEntry
        Dim pUndoRedoEntry As clsUndoRedoEntry

        Try
            pUndoRedoEntry = Nothing

            ' build in security
            If m_stkUndo.Count = 1 Then
                Undo = Nothing
                Exit Function
            End If


            pUndoRedoEntry = m_stkUndo.Peek
            LayerNumber = pUndoRedoEntry.LayerNumber

            If bAddToRedo Then
                ' add current undo entry to top of redo stack
                ' which is same as the pop of the next undo item
                m_stkRedo.Push(m_stkUndo.Pop, True, bMain, frm)
            Else
                m_stkUndo.Pop()
            End If


            pUndoRedoEntry = m_stkUndo.Peek

            Undo = pUndoRedoEntry
            Exit Function

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

        Undo = Nothing
    End Function


    ''' <summary>
    ''' The redo top is pushed straight onto the undo stack, so the returned entry is the one taken
    ''' from the redo stack. Example: redo [B] moves B back to give undo [start, A, B] and returns
    ''' B.
    ''' </summary>
    Public Function Redo(ByRef LayerNumber As Integer, ByVal bMain As Boolean) As clsUndoRedoEntry
        Dim pUndoRedoEntry As clsUndoRedoEntry

        Try
            pUndoRedoEntry = Nothing

            If m_stkRedo.Count = 0 Then
                Redo = Nothing
                Exit Function
            End If

            pUndoRedoEntry = m_stkRedo.Peek
            LayerNumber = pUndoRedoEntry.LayerNumber

            ' add current redo entry to undo stack
            ' which is same as a pop of the next redo item
            ' then pop the redo entry and return
            m_stkUndo.Push(m_stkRedo.Pop, False, bMain, Nothing)

            ' then do the undo
            pUndoRedoEntry = m_stkUndo.Peek

            Redo = pUndoRedoEntry
            Exit Function

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

        Redo = Nothing
    End Function


    ''' <summary>
    ''' Names the change that Undo would take back, which is the Comment of the top undo entry. The
    ''' result is empty when nothing can be undone.
    ''' </summary>
    Public Function GetUndoToolTip() As String
        Dim pUndoEntry As clsUndoRedoEntry
        Dim strToolTip As String

        strToolTip = ""

        Try
            If CanUndo Then
                pUndoEntry = m_stkUndo.Peek
                strToolTip = pUndoEntry.Comment
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

        GetUndoToolTip = strToolTip
    End Function


    ''' <summary>
    ''' Names the change that Redo would reapply, or is empty when the redo stack is empty.
    ''' </summary>
    Public Function GetRedoToolTip() As String
        Dim pRedoEntry As clsUndoRedoEntry
        Dim strToolTip As String

        strToolTip = ""

        Try
            If CanRedo Then
                pRedoEntry = m_stkRedo.Peek
                strToolTip = pRedoEntry.Comment
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

        GetRedoToolTip = strToolTip
    End Function
End Class
