''' <summary>
''' Keeps a bounded list of arbitrary objects on top of ArrayList, with index 0 as the bottom and
''' Count-1 as the top. Push appends an item and, once Count passes the limit set in the
''' constructor, drops the bottom item, so the oldest entries are lost first. FloatToTop and
''' PopulateCombo work on a temporary copy built through the private Copy. Copy replays items
''' bottom-to-top through Push, so the copy keeps the same limit. Combo boxes are filled newest
''' first because items are popped off the copy.
''' </summary>
Public Class clsSpecialStack
    Inherits ArrayList

    ''' <summary>
    ''' Never below 1, because the constructor replaces a zero or negative size with 1.
    ''' </summary>
    Private m_MaximumStackSize As Integer
    Public Sub CleanUp()
        Clear()
    End Sub

    Public Sub Push(ByVal o As Object)
        Add(o)
        If Count > m_MaximumStackSize Then
            PopFromBottom()
        End If
    End Sub

    Public Function Pop() As Object
        Dim iLastPosition As Integer
        Dim oTempObject As Object
        ' On an empty stack the index is -1, so Me(iLastPosition) throws instead of returning
        ' Nothing as Peek does.
        iLastPosition = Count - 1
        oTempObject = Me(iLastPosition)
        RemoveAt(iLastPosition)
        Pop = oTempObject
    End Function

    Public Function PopFromBottom() As Object
        PopFromBottom = Nothing
        If Count > 0 Then
            PopFromBottom = Me(0)
            RemoveAt(0)
        End If
    End Function

    Public Function Peek() As Object
        Peek = Nothing
        If Count > 0 Then
            Peek = Me(Count - 1)
        End If
    End Function

    Public Function PeekBottom() As Object
        PeekBottom = Nothing
        If Count > 0 Then
            PeekBottom = Me(0)
        End If
    End Function

    Public Sub New(ByVal iMaximumStackSize As Integer)
        MyBase.New()
        If iMaximumStackSize > 0 Then
            m_MaximumStackSize = iMaximumStackSize
        Else
            m_MaximumStackSize = 1
        End If
    End Sub

    Public Sub FloatToTop(ByVal o As Object)
        Dim oReturnObject As Object
        Dim tempStack As New clsSpecialStack(m_MaximumStackSize)
        Dim tempStack2 As New clsSpecialStack(m_MaximumStackSize)
        tempStack.Copy(Me)
        ' The copy is taken before this check, and with nothing to search the stack is left
        ' unchanged.
        If Count = 0 Then
            Exit Sub
        End If
        tempStack2.Push(tempStack.Pop)
        ' Example: with A,B,C (C on top) and o = A, tempStack2 receives C, B, then A and stops
        ' once A is on its top. If o is absent, the sub exits at the check below and Me keeps its
        ' order.
        While (Not Object.Equals(tempStack2.Peek, o))
            If tempStack.Count = 0 Then
                Exit Sub
            End If
            tempStack2.Push(tempStack.Pop)
        End While
        oReturnObject = tempStack2.Pop
        ' Moving C and B back restores their order, giving B,C before A is pushed, so the result
        ' is B,C,A.
        While (tempStack2.Count > 0)
            tempStack.Push(tempStack2.Pop)
        End While
        tempStack.Push(oReturnObject)
        Copy(tempStack)
    End Sub

    Private Sub Copy(ByVal cSpecialStack As clsSpecialStack)
        Dim i As Integer
        Clear()
        For i = 0 To cSpecialStack.Count - 1
            Push(cSpecialStack(i))
        Next i
    End Sub

    Public Sub PopulateCombo(ByRef oCombo As System.Windows.Forms.ComboBox)
        Dim tempStack As New clsSpecialStack(m_MaximumStackSize)
        tempStack.Copy(Me)
        oCombo.Items.Clear()
        While tempStack.Count > 0
            oCombo.Items.Add(tempStack.Pop)
        End While
    End Sub
End Class
