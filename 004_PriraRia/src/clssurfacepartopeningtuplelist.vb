''' <summary>
''' Holds clsSurfacePartOpeningTuple objects in an ordered, zero-based list, with typed members that
''' cast and pass each call to the List property CollectionBase provides. The constructors copy
''' another list or an array by chaining to the empty constructor and then AddRange. The change
''' hooks are empty, so values are stored without checks. For Each over this type uses the shadowing
''' GetEnumerator, whose nested enumerator returns typed items.
''' </summary>
Public Class clsSurfacePartOpeningTupleList : Inherits CollectionBase


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal clsValue As clsSurfacePartOpeningTupleList)
        Me.New()
        Me.AddRange(clsValue)
    End Sub

    Public Sub AddRange(ByVal clsValue As clsSurfacePartOpeningTupleList)
        'Add each object to the end of the collection
        Dim intCount As Integer
        ' Count is evaluated only once, so adding this list to itself appends a copy of each item:
        ' 2 items become 4.
        For intCount = 0 To clsValue.Count - 1
            Me.Add(clsValue.Item(intCount))
        Next
    End Sub

    Public Sub New(ByVal clsValue() As clsSurfacePartOpeningTuple)
        Me.New()
        Me.AddRange(clsValue)
    End Sub

    Public Sub AddRange(ByVal clsValue() As clsSurfacePartOpeningTuple)
        'Add each object to the end of the collection
        Dim intCount As Integer
        ' Items keep their array order, and a Nothing array throws on Length before any item is
        ' added.
        For intCount = 0 To clsValue.Length - 1
            Me.Add(clsValue(intCount))
        Next
    End Sub

    Default Public Property Item(ByVal intIndex As Integer) As clsSurfacePartOpeningTuple
        Get
            ' The cast fails with InvalidCastException if an object of another type was put in
            ' through the IList interface.
            Dim clsItem = CType(List.Item(intIndex), clsSurfacePartOpeningTuple)
            Return clsItem
        End Get
        Set(ByVal Value As clsSurfacePartOpeningTuple)
            List.Item(intIndex) = Value
        End Set
    End Property

    Public Function Add(ByVal clsValue As clsSurfacePartOpeningTuple) As Integer
        ' The returned position is the previous Count, so the first item added to an empty list
        ' gets 0.
        Dim intResult = List.Add(clsValue)
        Return intResult
    End Function

    Public Function Contains(ByVal clsValue As clsSurfacePartOpeningTuple) As Boolean
        Dim blnResult = List.Contains(clsValue)
        Return blnResult
    End Function

    Public Overloads Sub CopyTo(ByVal clsArray() As clsSurfacePartOpeningTuple, ByVal intIndex As Integer)
        ' The target array must have room from intIndex for Count items, or ArgumentException is
        ' raised.
        List.CopyTo(clsArray, intIndex)
    End Sub

    Public Function IndexOf(ByVal clsValue As clsSurfacePartOpeningTuple) As Integer
        Dim intResult = List.IndexOf(clsValue)
        Return intResult
    End Function

    Public Sub Insert(ByVal intIndex As Integer, ByVal clsValue As clsSurfacePartOpeningTuple)
        ' intIndex may run from 0 to Count, and passing Count appends at the end.
        List.Insert(intIndex, clsValue)
    End Sub

    Public Overloads Sub Remove(ByVal clsValue As clsSurfacePartOpeningTuple)
        ' Equality follows Equals, and removing a value not in the list raises ArgumentException.
        List.Remove(clsValue)
    End Sub


    Protected Overrides Sub OnSet(ByVal intIndex As Integer, ByVal objOldValue As Object, ByVal objNewValue As Object)
    End Sub

    Protected Overrides Sub OnInsert(ByVal intIndex As Integer, ByVal objValue As Object)
    End Sub

    Protected Overrides Sub OnClear()
    End Sub

    Protected Overrides Sub OnRemove(ByVal intIndex As Integer, ByVal objValue As Object)
    End Sub

    ''' <summary>
    ''' With no call to the base, Nothing is accepted instead of raising ArgumentNullException.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal objValue As Object)
    End Sub

    Public Shadows Function GetEnumerator() As clsSurfacePartOpeningTupleEnumerator

        GetEnumerator = New clsSurfacePartOpeningTupleEnumerator(Me)
    End Function

    Public Class clsSurfacePartOpeningTupleEnumerator : Implements IEnumerator


        Private iEnBaseEnumerator As IEnumerator

        Public Sub New(ByVal clsMappings As clsSurfacePartOpeningTupleList)
            iEnBaseEnumerator = CType(clsMappings, IEnumerable).GetEnumerator()
        End Sub

        Public ReadOnly Property Current() As clsSurfacePartOpeningTuple
            Get
                ' Reading Current before the first MoveNext, or after MoveNext has returned False,
                ' throws InvalidOperationException from the wrapped enumerator.
                Current = CType(iEnBaseEnumerator.Current, clsSurfacePartOpeningTuple)
            End Get
        End Property

        Private ReadOnly Property IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                IEnumerator_Current = iEnBaseEnumerator.Current
            End Get
        End Property

        Public Function MoveNext() As Boolean
            MoveNext = iEnBaseEnumerator.MoveNext()
        End Function

        Public Function IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            IEnumerator_MoveNext = iEnBaseEnumerator.MoveNext()
        End Function

        Public Sub Reset()
            iEnBaseEnumerator.Reset()
        End Sub

        Public Sub IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            iEnBaseEnumerator.Reset()
        End Sub
    End Class
End Class
