''' <summary>
''' Keeps an ordered list of clsConstruction objects, the index of the default entry, and a variant
''' value that is handed to each construction rebuilt on load. Serialize writes the default index,
''' the variant, the count and then each construction in turn. Deserialize reads them back in
''' exactly that order, so the two methods must change together. A default of -1 means none is set,
''' and the name lookups throw in that case. Deleting an entry shifts the default index so that it
''' keeps pointing at the same item where it can.
''' </summary>
Public Class clsConstructions
    Private m_Constructions As New ArrayList
    ''' <summary>
    ''' -1 means no default; any other value is a position in m_Constructions.
    ''' </summary>
    Private m_ConstructionsDefault As Integer = -1
    Private m_ConstructionsVariant As clsConstruction.eConstructionVariant

    Public Sub CleanUp()
        CleanUpConstructions(False)
    End Sub

    ''' <summary>
    ''' Every non-Nothing entry gets CleanUp before the list is cleared. The list is then left as
    ''' Nothing unless pCreateNewEmptyCollection is True, so after CleanUp a new list must be set
    ''' through Constructions before Serialize, Deserialize or DeleteConstruction can use it.
    ''' </summary>
    Public Sub CleanUpConstructions(pCreateNewEmptyCollection As Boolean)
        If Not (m_Constructions Is Nothing) Then
            Dim cConstruction As clsConstruction
            Dim lInd As Integer
            For lInd = 0 To m_Constructions.Count - 1
                cConstruction = CType(m_Constructions(lInd), clsConstruction)
                If Not (cConstruction Is Nothing) Then
                    cConstruction.CleanUp()
                End If
            Next
            m_Constructions.Clear()
        End If
        m_Constructions = Nothing
        If pCreateNewEmptyCollection Then
            m_Constructions = New ArrayList
        End If
    End Sub

    Public Sub New(ConstructionsVariant As clsConstruction.eConstructionVariant)
        m_ConstructionsVariant = ConstructionsVariant
    End Sub

    Public Property Constructions() As ArrayList
        Get
            Constructions = m_Constructions
        End Get
        Set(value As ArrayList)
            m_Constructions = value
        End Set
    End Property
    Public Property ConstructionsDefault() As Integer
        Get
            ConstructionsDefault = m_ConstructionsDefault
        End Get
        Set(value As Integer)
            m_ConstructionsDefault = value
        End Set
    End Property
    Public Property ConstructionsVariant() As clsConstruction.eConstructionVariant
        Get
            ConstructionsVariant = m_ConstructionsVariant
        End Get
        Set(value As clsConstruction.eConstructionVariant)
            m_ConstructionsVariant = value
        End Set
    End Property

    Public Sub Serialize(formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, stream As System.IO.Stream)
        ' The write order here must match the read order in Deserialize.
        formatter.Serialize(stream, m_ConstructionsDefault)
        formatter.Serialize(stream, m_ConstructionsVariant)
        formatter.Serialize(stream, m_Constructions.Count)
        Dim lInd As Integer
        For lInd = 0 To m_Constructions.Count - 1
            CType(m_Constructions(lInd), clsConstruction).Serialize(formatter, stream)
        Next
    End Sub

    Public Sub Deserialize(formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, stream As System.IO.Stream)
        m_ConstructionsDefault = CInt(formatter.Deserialize(stream))
        m_ConstructionsVariant = CType(formatter.Deserialize(stream), clsConstruction.eConstructionVariant)
        Dim lInd As Integer
        Dim lCount As Integer = CInt(formatter.Deserialize(stream))
        m_Constructions.Clear()
        Dim cConstruction As clsConstruction
        For lInd = 0 To lCount - 1
            ' Each rebuilt construction gets the variant just read from the stream, not the one
            ' given to the constructor.
            cConstruction = New clsConstruction(m_ConstructionsVariant)
            cConstruction.Deserialize(formatter, stream)
            m_Constructions.Add(cConstruction)
        Next
    End Sub

    Public Function GetOutputConstructionName(sName As String) As String
        ' An empty name falls back to the default entry's name; any other name is returned
        ' unchanged.
        If sName = "" Then
            If m_ConstructionsDefault = -1 Then
                Throw New Exception("Could not get Construction Default")
            End If
            GetOutputConstructionName = CType(m_Constructions(m_ConstructionsDefault), clsConstruction).Name
        Else
            GetOutputConstructionName = sName
        End If
    End Function

    Public Function GetDefaultName() As String
        If m_ConstructionsDefault = -1 Then
            Throw New Exception("Could not get Construction Default")
        End If
        GetDefaultName = CType(m_Constructions(m_ConstructionsDefault), clsConstruction).Name
    End Function

    Public Sub DeleteConstruction(cConstruction As clsConstruction)
        ' The index is taken before Remove because the shift depends on the removed position.
        ' Example: with default 3, deleting the item at 1 gives default 2, which is still the same
        ' item. Deleting an item that is not in the list gives -1, and nothing changes.
        Dim lIndex As Integer = m_Constructions.IndexOf(cConstruction)
        m_Constructions.Remove(cConstruction)
        If lIndex >= 0 AndAlso lIndex < m_ConstructionsDefault Then
            m_ConstructionsDefault = m_ConstructionsDefault - 1
        End If
        ' If the default item itself was deleted, the index stays where it was and now names the
        ' next item, clamped to the last one. Example: with 3 items and default 2, deleting item 2
        ' gives default 1, and emptying the list gives -1.
        If m_ConstructionsDefault > m_Constructions.Count - 1 Then
            m_ConstructionsDefault = m_Constructions.Count - 1
        End If
    End Sub
End Class
