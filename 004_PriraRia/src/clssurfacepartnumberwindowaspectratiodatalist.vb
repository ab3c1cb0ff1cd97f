''' <summary>
''' Keeps an ordered, zero-based list of clsSurfacePartNumberWindowAspectRatioData objects. Storage
''' and bounds checks come from the List property inherited from CollectionBase, and each typed
''' member casts and forwards to it. Items arrive through the copying constructors, which chain to
''' the empty constructor and then call AddRange, or through Add, Insert and the indexer setter.
''' Reads go through the indexer or, in For Each, through the nested enumerator that the shadowing
''' GetEnumerator returns.
''' </summary>
Public Class clsSurfacePartNumberWindowAspectRatioDataList : Inherits CollectionBase


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal clsValue As clsSurfacePartNumberWindowAspectRatioDataList)
        Me.New()
        Me.AddRange(clsValue)
    End Sub

    Public Sub AddRange(ByVal clsValue As clsSurfacePartNumberWindowAspectRatioDataList)
        'Add each object to the end of the collection
        Dim intCount As Integer
        ' The upper bound is read once before the loop starts, so passing this same list doubles
        ' it rather than looping forever: a list of 3 added to itself ends with 6 items.
        For intCount = 0 To clsValue.Count - 1
            Me.Add(clsValue.Item(intCount))
        Next
    End Sub

    Public Sub New(ByVal clsValue() As clsSurfacePartNumberWindowAspectRatioData)
        Me.New()
        Me.AddRange(clsValue)
    End Sub

    Public Sub AddRange(ByVal clsValue() As clsSurfacePartNumberWindowAspectRatioData)
        'Add each object to the end of the collection
        Dim intCount As Integer
        ' A Nothing array fails here on Length before anything is added; an empty array adds
        ' nothing.
        For intCount = 0 To clsValue.Length - 1
            Me.Add(clsValue(intCount))
        Next
    End Sub

    Default Public Property Item(ByVal intIndex As Integer) As clsSurfacePartNumberWindowAspectRatioData
        Get
            ' An index outside 0 to Count - 1 throws ArgumentOutOfRangeException, and the cast
            ' throws InvalidCastException if another type was stored through the IList interface.
            Dim clsItem = CType(List.Item(intIndex), clsSurfacePartNumberWindowAspectRatioData)
            Return clsItem
        End Get
        Set(ByVal Value As clsSurfacePartNumberWindowAspectRatioData)
            List.Item(intIndex) = Value
        End Set
    End Property

    Public Function Add(ByVal clsValue As clsSurfacePartNumberWindowAspectRatioData) As Integer
        ' The result is the zero-based position of the new item, which equals the old Count:
        ' adding to a list of 2 items returns 2.
        Dim intResult = List.Add(clsValue)
        Return intResult
    End Function

    Public Function Contains(ByVal clsValue As clsSurfacePartNumberWindowAspectRatioData) As Boolean
        Dim blnResult = List.Contains(clsValue)
        Return blnResult
    End Function

    Public Overloads Sub CopyTo(ByVal clsArray() As clsSurfacePartNumberWindowAspectRatioData, ByVal intIndex As Integer)
        List.CopyTo(clsArray, intIndex)
    End Sub

    ''' <summary>
    ''' A match is found with the item's Equals, and -1 comes back when there is none.
    ''' </summary>
    Public Function IndexOf(ByVal clsValue As clsSurfacePartNumberWindowAspectRatioData) As Integer
        Dim intResult = List.IndexOf(clsValue)
        Return intResult
    End Function

    Public Sub Insert(ByVal intIndex As Integer, ByVal clsValue As clsSurfacePartNumberWindowAspectRatioData)
        List.Insert(intIndex, clsValue)
    End Sub

    Public Overloads Sub Remove(ByVal clsValue As clsSurfacePartNumberWindowAspectRatioData)
        ' Only the first equal item is removed, and a value not in the list raises
        ' ArgumentException.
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
    ''' Because this override does not call the base, the ArgumentNullException that CollectionBase
    ''' raises for Nothing is skipped, so Nothing can be stored.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal objValue As Object)
    End Sub

    Public Shadows Function GetEnumerator() As clsSurfacePartNumberWindowAspectRatioDataEnumerator

        GetEnumerator = New clsSurfacePartNumberWindowAspectRatioDataEnumerator(Me)
    End Function

    Public Class clsSurfacePartNumberWindowAspectRatioDataEnumerator : Implements IEnumerator


        Private iEnBaseEnumerator As IEnumerator

        Public Sub New(ByVal clsMappings As clsSurfacePartNumberWindowAspectRatioDataList)
            ' The wrapped enumerator belongs to the underlying list, so any change to the list
            ' after this call makes the next MoveNext throw InvalidOperationException.
            iEnBaseEnumerator = CType(clsMappings, IEnumerable).GetEnumerator()
        End Sub

        Public ReadOnly Property Current() As clsSurfacePartNumberWindowAspectRatioData
            Get
                Current = CType(iEnBaseEnumerator.Current, clsSurfacePartNumberWindowAspectRatioData)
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

        ''' <summary>
        ''' Both MoveNext methods step the same wrapped enumerator, so calling both advances two
        ''' items.
        ''' </summary>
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
