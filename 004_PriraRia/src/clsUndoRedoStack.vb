''' <summary>
''' Holds undo/redo entries with the oldest at index 0 and caps their combined stream size in
''' kilobytes instead of their count. When asked to check size, Push reads the limit for the main or
''' surface stack and evicts bottom entries, calling CleanUp on each, until the new entry fits. If
''' even a lone remaining entry must go, the new entry is stored alone and the user is warned that
''' the action cannot be undone. CleanUp releases every entry before clearing the list.
''' PopulateCombo lists entries newest first by popping a temporary copy filled without size checks.
''' </summary>
Public Class clsUndoRedoStack
    Inherits ArrayList

    Public Sub CleanUp()
        Dim i As Integer
        Dim oObject As Object
        For i = 0 To Count - 1
            oObject = Me(i)
            If TypeOf oObject Is clsUndoRedoEntry Then
                CType(oObject, clsUndoRedoEntry).CleanUp()
            End If
        Next i
        Clear()
    End Sub

    Private Function GetCurrentStackSizeInKB() As Long
        Dim lTotalSize As Long
        Dim i As Integer
        Dim oEntry As clsUndoRedoEntry
        lTotalSize = 0
        For i = 0 To Count - 1
            oEntry = Me(i)
            ' Each size is divided as a floating value and the sum is rounded into the Long at
            ' every step, so the total is approximate. The assignment to oEntry needs every item
            ' to be a clsUndoRedoEntry.
            lTotalSize = lTotalSize + oEntry.BaseStreamForEntry.Length / 1024
        Next i
        GetCurrentStackSizeInKB = lTotalSize
    End Function


    Public Sub Push(ByVal UndoRedoItem As clsUndoRedoEntry, ByVal bCheckSize As Boolean, ByVal bMain As Boolean, Optional ByVal frm As Windows.Forms.Form = Nothing)
        Dim lCurrentStackSize As Long
        Dim lMaximumStackSize As Long
        ' An empty stack skips the check, so a first entry is stored whatever its size.
        If bCheckSize And Count > 0 Then
            lCurrentStackSize = GetCurrentStackSizeInKB()
            If bMain Then
                lMaximumStackSize = GetMaximumMainUndoRedoStackSizeInKB()
            Else
                lMaximumStackSize = GetMaximumSurfaceUndoRedoStackSizeInKB()
            End If
            ' Example: with a 100 KB limit, 80 KB stored and a 30 KB new entry, bottom entries are
            ' removed and the total is recomputed until the sum is 100 or less.
            While (lCurrentStackSize + UndoRedoItem.BaseStreamForEntry.Length / 1024 > lMaximumStackSize)
                ' When one entry remains and the new one still does not fit, that entry is
                ' released, the new entry is kept alone, the progress bar is switched off and the
                ' warning is shown.
                If Count = 1 Then
                    PopFromBottom().CleanUp()
                    Add(UndoRedoItem)
                    TurnProgressBarOff(False)
                    DisplayWarning("The action just performed cannot be undone. This may be because your current project is particularly large, or because the amount of memory allocated for the Undo/Redo feature is too small.Please look under Tools/Options to increase this allocation if you wish.", "StackSizeWarning", frm, True)
                    Exit Sub
                End If
                PopFromBottom().CleanUp()
                lCurrentStackSize = GetCurrentStackSizeInKB()
            End While
        End If
        Add(UndoRedoItem)
    End Sub

    Public Function Pop() As clsUndoRedoEntry
        Dim iLastPosition As Integer
        Dim oTempObject As clsUndoRedoEntry
        ' Throws on an empty stack, unlike Peek, which returns Nothing.
        iLastPosition = Count - 1
        oTempObject = Me(iLastPosition)
        RemoveAt(iLastPosition)
        Pop = oTempObject
    End Function

    Public Function PopFromBottom() As clsUndoRedoEntry
        PopFromBottom = Nothing
        If Count > 0 Then
            PopFromBottom = Me(0)
            RemoveAt(0)
        End If
    End Function

    Public Function Peek() As clsUndoRedoEntry
        Peek = Nothing
        If Count > 0 Then
            Peek = Me(Count - 1)
        End If
    End Function

    Public Function PeekBottom() As clsUndoRedoEntry
        PeekBottom = Nothing
        If Count > 0 Then
            PeekBottom = Me(0)
        End If
    End Function

    Private Sub Copy(ByVal cUndoRedoStack As clsUndoRedoStack, ByVal bMain As Boolean)
        Dim i As Integer
        ' Clears this stack, releasing its own entries through CleanUp, before adding the source's
        ' entries in order without size checks.
        CleanUp()
        For i = 0 To cUndoRedoStack.Count - 1
            Push((CType(cUndoRedoStack(i), clsUndoRedoEntry)), False, bMain)
        Next i
    End Sub

    Public Sub PopulateCombo(ByRef oCombo As System.Windows.Forms.ComboBox, ByVal bMain As Boolean)
        Dim tempStack As New clsUndoRedoStack
        tempStack.Copy(Me, bMain)
        oCombo.Items.Clear()
        While tempStack.Count > 0
            oCombo.Items.Add(tempStack.Pop)
        End While
    End Sub
End Class
