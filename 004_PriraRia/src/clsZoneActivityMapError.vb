''' <summary>
''' Holds small record types for logging: a zone activity mapping error with its layer, zone,
''' building type and activity plus an optional new building type, and a pair of old and new names.
''' Each record type has a strongly typed list built on CollectionBase, whose methods forward to the
''' inherited List and whose nested enumerator wraps the base enumerator. The error record converts
''' the activity number text to an Integer in its constructor, so construction fails for text CInt
''' cannot convert. Every CollectionBase hook in both lists is overridden with an empty body, so
''' nothing checks what is stored.
''' </summary>
Public Class clsZoneActivityMapError
    Private m_ErrorKind As eErrorKind = eErrorKind.MapError
    Private m_LayerNumber As Integer = 0
    Private m_sZoneName As String = ""
    Private m_sZoneBuildingType As String = ""
    Private m_sZoneActivity As String = ""
    Private m_ZoneActivityNumber As Integer = 0
    Private m_sZoneBuildingTypeNew As String = ""

    ''' <summary>
    ''' Six-argument form for errors without a new building type, which stays empty. CInt converts
    ''' the text, so "12" gives 12, "2.5" rounds to 2 by banker's rounding, and "abc" throws
    ''' InvalidCastException.
    ''' </summary>
    Public Sub New(pErrorKind As eErrorKind, _
                   pLayerNumber As Integer, _
                   pZoneName As String, _
                   pZoneBuildingType As String, _
                   pZoneActivity As String, _
                   pZoneActivityNumber As String)
        m_ErrorKind = pErrorKind
        m_LayerNumber = pLayerNumber
        m_sZoneName = pZoneName
        m_sZoneBuildingType = pZoneBuildingType
        m_sZoneActivity = pZoneActivity
        m_ZoneActivityNumber = CInt(pZoneActivityNumber)
        m_sZoneBuildingTypeNew = ""
    End Sub

    ''' <summary>
    ''' Same as the six-argument form but records the new building type as given.
    ''' </summary>
    Public Sub New(pErrorKind As eErrorKind, _
                   pLayerNumber As Integer, _
                   pZoneName As String, _
                   pZoneBuildingType As String, _
                   pZoneActivity As String, _
                   pZoneActivityNumber As String, _
                   pZoneBuildingTypeNew As String)
        m_ErrorKind = pErrorKind
        m_LayerNumber = pLayerNumber
        m_sZoneName = pZoneName
        m_sZoneBuildingType = pZoneBuildingType
        m_sZoneActivity = pZoneActivity
        m_ZoneActivityNumber = CInt(pZoneActivityNumber)
        m_sZoneBuildingTypeNew = pZoneBuildingTypeNew
    End Sub

    Public ReadOnly Property ErrorKind() As eErrorKind
        Get
            Return m_ErrorKind
        End Get
    End Property

    Public ReadOnly Property LayerNumber() As Integer
        Get
            Return m_LayerNumber
        End Get
    End Property

    Public ReadOnly Property ZoneName() As String
        Get
            Return m_sZoneName
        End Get
    End Property

    Public ReadOnly Property ZoneBuildingType() As String
        Get
            Return m_sZoneBuildingType
        End Get
    End Property

    Public ReadOnly Property ZoneActivity() As String
        Get
            Return m_sZoneActivity
        End Get
    End Property

    Public ReadOnly Property ZoneActivityNumber() As Integer
        Get
            Return m_ZoneActivityNumber
        End Get
    End Property

    Public ReadOnly Property ZoneBuildingTypeNew() As String
        Get
            Return m_sZoneBuildingTypeNew
        End Get
    End Property

    ''' <summary>
    ''' Nested in the record, so callers refer to it as clsZoneActivityMapError.eErrorKind; MapError
    ''' is also the field's initial value.
    ''' </summary>
    Public Enum eErrorKind
        MapError
        NotDefinedError
    End Enum
End Class

''' <summary>
''' Typed list of error records; storage is CollectionBase's inner list, reached through the
''' protected List property.
''' </summary>
Public Class clsZoneActivityMapErrorList
    Inherits CollectionBase
    Public Sub New()
    End Sub

#Region "constructors"
    Public Sub New(clsValue As clsZoneActivityMapErrorList)
        Me.AddRange(clsValue)
    End Sub
    ''' <summary>
    ''' The loop bound is read once, so passing this list itself appends each existing item once
    ''' more: two items become four rather than looping forever.
    ''' </summary>
    Public Sub AddRange(clsValue As clsZoneActivityMapErrorList)
        For i As Integer = 0 To clsValue.Count - 1
            Me.Add(clsValue.Item(i))
        Next

    End Sub
    Public Sub New(clsValue As clsZoneActivityMapError())
        Me.AddRange(clsValue)
    End Sub
    ''' <summary>
    ''' Adds array elements in index order; an empty array adds nothing.
    ''' </summary>
    Public Sub AddRange(clsValue As clsZoneActivityMapError())
        For i As Integer = 0 To clsValue.Length - 1
            Me.Add(clsValue(i))
        Next

    End Sub
#End Region


    ''' <summary>
    ''' An out-of-range index throws ArgumentOutOfRangeException from the inner list, unlike the
    ''' Nothing-returning tables in the other files.
    ''' </summary>
    Default Public Property Item(intIndex As Integer) As clsZoneActivityMapError
        Get
            Return DirectCast(Me.List.Item(intIndex), clsZoneActivityMapError)
        End Get
        Set(Value As clsZoneActivityMapError)
            Me.List.Item(intIndex) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the index where the item landed, which equals the Count before the call.
    ''' </summary>
    Public Function Add(clsValue As clsZoneActivityMapError) As Integer
        Return Me.List.Add(clsValue)
    End Function

    ''' <summary>
    ''' Contains, IndexOf and Remove match through Equals, which this record does not override, so
    ''' two errors with identical fields are still different items.
    ''' </summary>
    Public Function Contains(clsValue As clsZoneActivityMapError) As Boolean
        Return Me.List.Contains(clsValue)
    End Function

    Public Sub CopyTo(clsArray As clsZoneActivityMapError(), intIndex As Integer)
        Me.List.CopyTo(clsArray, intIndex)
    End Sub

    Public Function IndexOf(clsValue As clsZoneActivityMapError) As Integer
        Return Me.List.IndexOf(clsValue)
    End Function

    Public Sub Insert(intIndex As Integer, clsValue As clsZoneActivityMapError)
        Me.List.Insert(intIndex, clsValue)
    End Sub

    Public Sub Remove(clsValue As clsZoneActivityMapError)
        Me.List.Remove(clsValue)
    End Sub

    Protected Overrides Sub OnSet(intIndex As Integer, objOldValue As Object, objNewValue As Object)
    End Sub

    Protected Overrides Sub OnInsert(intIndex As Integer, objValue As Object)
    End Sub

    Protected Overrides Sub OnClear()
    End Sub

    Protected Overrides Sub OnRemove(intIndex As Integer, objValue As Object)
    End Sub

    ''' <summary>
    ''' An empty body replaces the base OnValidate and its null check, so Nothing can be added or
    ''' set.
    ''' </summary>
    Protected Overrides Sub OnValidate(objValue As Object)
    End Sub

    ''' <summary>
    ''' Current returns clsZoneActivityMapError directly, while the interface members forward to the
    ''' same base enumerator.
    ''' </summary>
    Public Class clsZoneActivityMapToSBEM40cFailedForZoneInfoEnumerator
        Implements System.Collections.IEnumerator
        Dim iEnBaseEnumerator As IEnumerator

        Public Sub New(clsMappings As clsZoneActivityMapErrorList)
            ' The cast to IEnumerable reaches CollectionBase's own GetEnumerator rather than the
            ' typed GetEnumerator below, avoiding recursion; that base enumerator throws
            ' InvalidOperationException if the list changes during enumeration.
            iEnBaseEnumerator = CType(clsMappings, IEnumerable).GetEnumerator()
        End Sub

        Public ReadOnly Property Current() As clsZoneActivityMapError
            Get
                Return CType(iEnBaseEnumerator.Current, clsZoneActivityMapError)
            End Get
        End Property

        Private ReadOnly Property IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return iEnBaseEnumerator.Current
            End Get
        End Property

        Public Function MoveNext() As Boolean
            Return iEnBaseEnumerator.MoveNext()
        End Function

        Public Function IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Return iEnBaseEnumerator.MoveNext
        End Function

        Public Sub Reset()
            iEnBaseEnumerator.Reset()
        End Sub

        Public Sub IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            iEnBaseEnumerator.Reset()
        End Sub

    End Class

    ''' <summary>
    ''' Hides the inherited GetEnumerator for callers typed as this list, so they get the typed
    ''' enumerator; code holding the list as IEnumerable still gets the base one.
    ''' </summary>
    Public Function GetEnumerator() As clsZoneActivityMapToSBEM40cFailedForZoneInfoEnumerator
        Dim iEnum As New clsZoneActivityMapToSBEM40cFailedForZoneInfoEnumerator(Me)
        Return iEnum
    End Function

End Class

''' <summary>
''' Old and new name pair; both start as empty strings and remain writable.
''' </summary>
Public Class clsAccreditationSchemeChangeTuple
    Private _nameOld As String = ""
    Private _nameNew As String = ""

    Public Sub New()

    End Sub

    Public Sub New(pNameOld As String, _
                   pNameNew As String)
        _nameOld = pNameOld
        _nameNew = pNameNew
    End Sub

    Public Property NameOld As String
        Get
            Return _nameOld
        End Get
        Set(value As String)
            _nameOld = value
        End Set
    End Property
    Public Property NameNew As String
        Get
            Return _nameNew
        End Get
        Set(value As String)
            _nameNew = value
        End Set
    End Property
End Class

Public Class clsAccreditationSchemeChangeTupleList
    Inherits System.Collections.CollectionBase
    ''' <summary>
    ''' Builds the tuple and hands it to the typed Add overload, returning the new item's index.
    ''' </summary>
    Public Function Add(pNameOld As String, _
                        pNameNew As String) As Integer
        Dim changeTuple_new As New clsAccreditationSchemeChangeTuple(pNameOld, pNameNew)

        Return Me.Add(changeTuple_new)
    End Function

    Public Sub New()
    End Sub

#Region "constructors"
    Public Sub New(clsValue As clsAccreditationSchemeChangeTupleList)
        Me.AddRange(clsValue)
    End Sub
    ''' <summary>
    ''' Same single-read loop bound as the error list, so appending this list to itself doubles it
    ''' once.
    ''' </summary>
    Public Sub AddRange(clsValue As clsAccreditationSchemeChangeTupleList)
        For i As Integer = 0 To clsValue.Count - 1
            Me.Add(clsValue.Item(i))
        Next

    End Sub
    Public Sub New(clsValue As clsAccreditationSchemeChangeTuple())
        Me.AddRange(clsValue)
    End Sub
    Public Sub AddRange(clsValue As clsAccreditationSchemeChangeTuple())
        For i As Integer = 0 To clsValue.Length - 1
            Me.Add(clsValue(i))
        Next

    End Sub
#End Region


    ''' <summary>
    ''' Throws for an out-of-range index, as the error list does.
    ''' </summary>
    Default Public Property Item(intIndex As Integer) As clsAccreditationSchemeChangeTuple
        Get
            Return DirectCast(Me.List.Item(intIndex), clsAccreditationSchemeChangeTuple)
        End Get
        Set(Value As clsAccreditationSchemeChangeTuple)
            Me.List.Item(intIndex) = Value
        End Set
    End Property

    Public Function Add(clsValue As clsAccreditationSchemeChangeTuple) As Integer
        Return Me.List.Add(clsValue)
    End Function

    Public Function Contains(clsValue As clsAccreditationSchemeChangeTuple) As Boolean
        Return Me.List.Contains(clsValue)
    End Function

    Public Sub CopyTo(clsArray As clsAccreditationSchemeChangeTuple(), intIndex As Integer)
        Me.List.CopyTo(clsArray, intIndex)
    End Sub

    Public Function IndexOf(clsValue As clsAccreditationSchemeChangeTuple) As Integer
        Return Me.List.IndexOf(clsValue)
    End Function

    Public Sub Insert(intIndex As Integer, clsValue As clsAccreditationSchemeChangeTuple)
        Me.List.Insert(intIndex, clsValue)
    End Sub

    Public Sub Remove(clsValue As clsAccreditationSchemeChangeTuple)
        Me.List.Remove(clsValue)
    End Sub

    Protected Overrides Sub OnSet(intIndex As Integer, objOldValue As Object, objNewValue As Object)
    End Sub

    Protected Overrides Sub OnInsert(intIndex As Integer, objValue As Object)
    End Sub

    Protected Overrides Sub OnClear()
    End Sub

    Protected Overrides Sub OnRemove(intIndex As Integer, objValue As Object)
    End Sub

    ''' <summary>
    ''' The empty override drops the base null check here too, so Nothing can be stored.
    ''' </summary>
    Protected Overrides Sub OnValidate(objValue As Object)
    End Sub

    Public Class clsAccreditationSchemeChangeTupleEnumerator
        Implements System.Collections.IEnumerator
        Dim iEnBaseEnumerator As IEnumerator

        Public Sub New(clsMappings As clsAccreditationSchemeChangeTupleList)
            ' Same cast to reach the base enumerator as in the error list's enumerator, so there
            ' is no recursion into the typed GetEnumerator.
            iEnBaseEnumerator = CType(clsMappings, IEnumerable).GetEnumerator()
        End Sub

        Public ReadOnly Property Current() As clsAccreditationSchemeChangeTuple
            Get
                Return CType(iEnBaseEnumerator.Current, clsAccreditationSchemeChangeTuple)
            End Get
        End Property

        Private ReadOnly Property IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return iEnBaseEnumerator.Current
            End Get
        End Property

        Public Function MoveNext() As Boolean
            Return iEnBaseEnumerator.MoveNext()
        End Function

        Public Function IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Return iEnBaseEnumerator.MoveNext
        End Function

        Public Sub Reset()
            iEnBaseEnumerator.Reset()
        End Sub

        Public Sub IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            iEnBaseEnumerator.Reset()
        End Sub

    End Class

    Public Function GetEnumerator() As clsAccreditationSchemeChangeTupleEnumerator
        Dim iEnum As New clsAccreditationSchemeChangeTupleEnumerator(Me)
        Return iEnum
    End Function

End Class
