' Holds an ordered list of HVAC type objects and the position of the default one, and keeps that
' position in step as items are deleted or reloaded. Serialize writes the default index, then the
' count, then each item in turn, and Deserialize reads them back in the same order to rebuild the
' list. Lookups turn a blank name into the default item's name and find items by unique ID.
Imports System.Collections.Generic
Imports System.Linq

Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO


Class clsHVACTypes


    ''' <summary>
    ''' Items are stored untyped and cast to clsHVACType on each access.
    ''' </summary>
    Dim m_HVACTypes As New ArrayList
    ''' <summary>
    ''' Zero-based position of the default item in m_HVACTypes; -1 means no default is set.
    ''' </summary>
    Dim m_HVACTypesDefault As Integer = -1

    Public Sub CleanUp()
        CleanUpHVACTypes()
    End Sub

    ''' <summary>
    ''' Each item's own CleanUp runs before the list is emptied. Pass True to leave a new empty list
    ''' in place; otherwise the field stays Nothing until it is assigned through HVACTypes.
    ''' </summary>
    Public Sub CleanUpHVACTypes(Optional ByVal pCreateNewEmptyCollection As Boolean = False)
        If Not (m_HVACTypes Is Nothing) Then
            Dim cHVACType As clsHVACType, i As Integer
            For i = 0 To m_HVACTypes.Count - 1
                cHVACType = CType(m_HVACTypes(i), clsHVACType)
                If Not (cHVACType Is Nothing) Then
                    cHVACType.CleanUp()
                End If
            Next
            m_HVACTypes.Clear()
        End If
        m_HVACTypes = Nothing

        If pCreateNewEmptyCollection Then
            m_HVACTypes = New ArrayList
        End If
    End Sub

  ''' <summary>
  ''' Only items flagged as district heating change: each gets its HEAT_GEN_SEFF default set, as
  ''' text, to the value its own getter returns, and its use-default flag turned on.
  ''' </summary>
  Public Sub Repair_HVACs_District_Heating()

    For i As Integer = 0 To (m_HVACTypes.Count - 1)
      Dim cHVACType As clsHVACType = CType(m_HVACTypes(i), clsHVACType)
      If (cHVACType.IsDistrictHeating = True) Then
        Dim newHVAC_District_Heating_HEAT_GEN_SEFF_Default As Single = cHVACType.Repair_HVAC_District_Heating_HEAT_GEN_SEFF_Default_GetFromDB()
        cHVACType.HEAT_GEN_SEFF_UseDefault = True
        cHVACType.HEAT_GEN_SEFF_Default = newHVAC_District_Heating_HEAT_GEN_SEFF_Default.ToString
      End If
    Next i

  End Sub

  Public Property HVACTypes() As ArrayList
        Get
            HVACTypes = m_HVACTypes
        End Get
        Set(ByVal Value As ArrayList)
            m_HVACTypes = Value
        End Set
    End Property

    Public ReadOnly Property HVACTypesDefault() As clsHVACType
        Get
            ' When a default is set, the index is used directly, so it must lie within the list's
            ' range.
            If m_HVACTypesDefault = -1 Then
                Return Nothing
            Else
                Return CType(m_HVACTypes(m_HVACTypesDefault), clsHVACType)
            End If
        End Get
    End Property

    Public Property HVACTypesDefaultInteger() As Integer
        Get
            HVACTypesDefaultInteger = m_HVACTypesDefault
        End Get
        Set(ByVal Value As Integer)
            m_HVACTypesDefault = Value
        End Set
    End Property

    ''' <summary>
    ''' Deserialize depends on this exact order: default index, count, then the items.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        Dim i As Integer
        formatter.Serialize(stream, m_HVACTypesDefault)
        formatter.Serialize(stream, m_HVACTypes.Count)
        For i = 0 To m_HVACTypes.Count - 1
            CType(m_HVACTypes(i), clsHVACType).Serialize(formatter, stream)
        Next i
    End Sub
  ''' <summary>
  ''' The three pHVACTypeNoLongerSupported arguments are passed unchanged to each item's
  ''' Deserialize, and the old items are dropped with Clear rather than CleanUp.
  ''' </summary>
  Public Sub Deserialize(ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream, ByVal pHVACTypeNoLongerSupportedNames As ArrayList, ByVal pHVACTypeNoLongerSupportedHashtable As Hashtable, ByVal pHVACTypeNoLongerSupportedList As ArrayList)

    Dim _Count As Integer, i As Integer, cHVACType As clsHVACType
    m_HVACTypesDefault = formatter.Deserialize(stream)
    _Count = formatter.Deserialize(stream)
    m_HVACTypes.Clear()
    For i = 0 To _Count - 1
      cHVACType = New clsHVACType
      cHVACType.Deserialize(formatter, stream, pHVACTypeNoLongerSupportedNames, pHVACTypeNoLongerSupportedHashtable, pHVACTypeNoLongerSupportedList)
      m_HVACTypes.Add(cHVACType)
    Next i

  End Sub

  ''' <summary>
  ''' A blank name stands for the default: with a default index of 2, "" returns the third item's
  ''' Name, while any other name is returned unchanged.
  ''' </summary>
  Public Function GetOutputHVACTypeName(ByVal sName As String) As String
    If sName = "" Then
      If m_HVACTypesDefault = -1 Then
        Throw New Exception("Could not get HVAC Type Default")
      End If
      Return CType(m_HVACTypes(m_HVACTypesDefault), clsHVACType).Name
    Else
      Return sName
    End If
  End Function

  Public Function GetDefaultName() As String
    If m_HVACTypesDefault = -1 Then
      Throw New Exception("Could not get HVAC Type Default")
    End If
    Return CType(m_HVACTypes(m_HVACTypesDefault), clsHVACType).Name
  End Function

  ''' <summary>
  ''' This is the default property, so callers can write collection(id). The scan has no early exit,
  ''' so if IDs repeat the last match wins, and Nothing is returned when none match.
  ''' </summary>
  Default Public ReadOnly Property HVACTypeForUniqueID(ByVal pUniqueID As Long) As clsHVACType
    Get
      Dim pFoundHVACType As clsHVACType = Nothing
      For i As Integer = 0 To (m_HVACTypes.Count - 1)
        Dim cHVACType As clsHVACType = CType(m_HVACTypes(i), clsHVACType)
        If cHVACType.UniqueID = pUniqueID Then
          pFoundHVACType = cHVACType
        End If
      Next i
      Return pFoundHVACType
    End Get
  End Property

  Public Sub DeleteHVACType(ByVal cHVACType As clsHVACType)
        Dim idx As Integer = m_HVACTypes.IndexOf(cHVACType)
        m_HVACTypes.Remove(cHVACType)
        ' This keeps the default on the same item: with a default of 3, deleting index 1 gives 2.
        ' If the default item itself is deleted, the index now points at the next item.
        If idx >= 0 AndAlso idx < m_HVACTypesDefault Then
            m_HVACTypesDefault -= 1
        End If
        ' This clamps the index to the last item, so emptying the list leaves -1.
        If m_HVACTypesDefault > (m_HVACTypes.Count - 1) Then m_HVACTypesDefault = (m_HVACTypes.Count - 1)
    End Sub


End Class
