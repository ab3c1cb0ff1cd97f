' Keeps a list of glass types and the index of the default one. Serialize writes the default
' index, then the count, then each item, and Deserialize reads them back in that same order.
' DeleteGlassType shifts the default index so that it keeps pointing at an item in the list, and
' GetOutputGlassTypeName falls back to that default's name. CleanUpGlassTypes calls CleanUp on
' every item before dropping the list.
Option Strict On
Option Explicit On

Public Class clsGlassTypes
    Private m_GlassTypes As New ArrayList
    ''' <summary>
    ''' Index into m_GlassTypes of the default glass type. -1 means no default, and
    ''' GetOutputGlassTypeName then throws.
    ''' </summary>
    Private m_GlassTypesDefault As Integer = -1

    Public Sub CleanUp()
        CleanUpGlassTypes(False)
    End Sub

    ''' <summary>
    ''' After a call with False the list is Nothing, so the other members that use it need a new
    ''' list set through GlassTypes first.
    ''' </summary>
    Public Sub CleanUpGlassTypes(ByVal pCreateNewEmptyCollection As Boolean)
        Dim x As Integer
        Dim oGlassType As clsGlassType

        If m_GlassTypes IsNot Nothing Then
            For x = 0 To m_GlassTypes.Count - 1
                oGlassType = CType(m_GlassTypes(x), clsGlassType)
                If oGlassType IsNot Nothing Then
                    oGlassType.CleanUp()
                End If
            Next
            m_GlassTypes.Clear()
        End If
        m_GlassTypes = Nothing

        If pCreateNewEmptyCollection Then
            m_GlassTypes = New ArrayList
        End If
    End Sub

    Public Property GlassTypes() As ArrayList
        Get
            Return m_GlassTypes
        End Get
        Set(ByVal Value As ArrayList)
            m_GlassTypes = Value
        End Set
    End Property

    Public Property GlassTypesDefault() As Integer
        Get
            Return m_GlassTypesDefault
        End Get
        Set(ByVal Value As Integer)
            m_GlassTypesDefault = Value
        End Set
    End Property

    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        Dim i As Integer
        ' The write order here must match the read order in Deserialize, or the stream is misread.
        formatter.Serialize(stream, m_GlassTypesDefault)
        formatter.Serialize(stream, m_GlassTypes.Count)
        For i = 0 To m_GlassTypes.Count - 1
            CType(m_GlassTypes(i), clsGlassType).Serialize(formatter, stream)
        Next i
    End Sub

    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        Dim iGlassTypesCount As Integer
        Dim oGlassType As clsGlassType
        Dim i As Integer

        m_GlassTypesDefault = CType(formatter.Deserialize(stream), Integer)
        iGlassTypesCount = CType(formatter.Deserialize(stream), Integer)
        ' Existing entries are replaced rather than merged, so loading twice does not duplicate
        ' items.
        m_GlassTypes.Clear()
        For i = 0 To iGlassTypesCount - 1
            oGlassType = New clsGlassType
            oGlassType.Deserialize(formatter, stream)
            m_GlassTypes.Add(oGlassType)
        Next i
    End Sub

    Public Function GetOutputGlassTypeName(ByVal sName As String) As String
        ' An empty name means "use the default glass type". Any other name is returned unchanged,
        ' without checking it against the list.
        If sName = "" Then
            If m_GlassTypesDefault = -1 Then
                Throw New Exception("Could not get Glass Type Default")
            End If
            ' Only -1 is checked. Any other out-of-range default makes the ArrayList indexer
            ' throw.
            GetOutputGlassTypeName = CType(m_GlassTypes(m_GlassTypesDefault), clsGlassType).Name
        Else
            GetOutputGlassTypeName = sName
        End If
    End Function

    Public Sub DeleteGlassType(ByVal cGlassType As clsGlassType)
        ' The index is taken before removal so the default can be shifted. An item not in the list
        ' gives -1 and leaves the default alone.
        Dim iIndex As Integer = m_GlassTypes.IndexOf(cGlassType)
        m_GlassTypes.Remove(cGlassType)
        ' Items before the default move down one slot. Example: with A,B,C and default 2 (C),
        ' deleting A gives default 1, still C. Deleting the default itself leaves the index
        ' unchanged, so it then names the next item.
        If iIndex >= 0 AndAlso iIndex < m_GlassTypesDefault Then
            m_GlassTypesDefault -= 1
        End If
        ' Clamp when the default ran past the end. Example: with A,B,C and default 2, deleting C
        ' leaves count 2 and default 1. Emptying the list gives -1.
        If m_GlassTypesDefault > m_GlassTypes.Count - 1 Then
            m_GlassTypesDefault = m_GlassTypes.Count - 1
        End If
    End Sub
End Class
