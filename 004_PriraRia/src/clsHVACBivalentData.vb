' Keeps an ordered list of bivalent entries and runs checks across the whole list: whether every
' entry has a heat source, a fuel type and a non-zero SEFF, and whether the load shares add up to
' less than 100. Serialize writes the entry count and then each entry. Deserialize first resets
' the list to a new empty one. It then reads the count and the entries back only when the global
' g_VersionNumber is 39 or more, so older data gives an empty list. The checks reach the list
' through the HVACBivalents property and cast each item to clsHVACBivalent.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

''' <summary>
''' This a collection of HVAC bi-valent system components
''' </summary>
''' <remarks></remarks>
Public Class clsHVACBivalentData

  Private m_HVACBivalents As New ArrayList

  Public Function Clone() As clsHVACBivalentData
    Return CloneHVACBivalentData(Me)
  End Function

  ' this is a collection of HVAC bi-valent system data
  Public Sub Serialize(ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, _
                       ByVal stream As System.IO.Stream)
    Dim i As Integer
    formatter.Serialize(stream, m_HVACBivalents.Count)
    For i = 0 To m_HVACBivalents.Count - 1
      CType(m_HVACBivalents(i), clsHVACBivalent).Serialize(formatter, stream)
    Next i
  End Sub

  Public Sub Deserialize(ByVal formatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter, _
                         ByVal stream As System.IO.Stream)

    Dim cBiValent As clsHVACBivalent, _Count As Integer, i As Integer

    ' Passing True leaves a fresh empty list instead of Nothing, so the list is still usable when
    ' the version gate below reads nothing.
    Me.CleanUpHVACBivalents(True)

    If g_VersionNumber >= 39 Then
      _Count = formatter.Deserialize(stream)
      For i = 1 To _Count
        cBiValent = New clsHVACBivalent
        cBiValent.Deserialize(formatter, stream)
        m_HVACBivalents.Add(cBiValent)
      Next i
    End If
  End Sub

  Public Property HVACBivalents() As ArrayList
    Get
      Return m_HVACBivalents
    End Get
    Set(ByVal Value As ArrayList)
      m_HVACBivalents = Value
    End Set
  End Property

  ' clean up
  Public Sub CleanUp()
    ' Without the flag the list ends as Nothing, so the checks and Serialize need a new list
    ' assigned through HVACBivalents before they are used again.
    CleanUpHVACBivalents()
  End Sub

  ' clean up
  Private Sub CleanUpHVACBivalents(Optional ByVal pCreateNewEmptyCollection As Boolean = False)
    If Not (m_HVACBivalents Is Nothing) Then
      Dim cHVACBivalent As clsHVACBivalent, i As Integer
      For i = 0 To m_HVACBivalents.Count - 1
        cHVACBivalent = CType(m_HVACBivalents(i), clsHVACBivalent)
        If Not (cHVACBivalent Is Nothing) Then
          cHVACBivalent.CleanUp()
        End If
      Next
      m_HVACBivalents.Clear()
    End If
    m_HVACBivalents = Nothing

    If pCreateNewEmptyCollection Then
      m_HVACBivalents = New ArrayList
    End If
  End Sub

  Public Function IsHeatSourceSelectedForAll() As Boolean
    Dim result As Boolean = True
    For i As Integer = 0 To (HVACBivalents.Count - 1)
      Dim cHVACBivalent As clsHVACBivalent = CType(HVACBivalents.Item(i), clsHVACBivalent)
      ' Nothing and "" both count as not chosen. The loop stops at the first such entry, and an
      ' empty list gives True.
      If ((cHVACBivalent.HeatSource Is Nothing) Or (cHVACBivalent.HeatSource = "")) Then
        result = False
        Exit For
      End If
    Next i
    Return result
  End Function
  Public Function IsFuelTypeSelectedForAll() As Boolean
    Dim result As Boolean = True
    For i As Integer = 0 To (HVACBivalents.Count - 1)
      Dim cHVACBivalent As clsHVACBivalent = CType(HVACBivalents.Item(i), clsHVACBivalent)
      If ((cHVACBivalent.FuelType Is Nothing) Or (cHVACBivalent.FuelType = "")) Then
        result = False
        Exit For
      End If
    Next i
    Return result
  End Function
  Public Function IsGenSEFFGreaterZeroForAll() As Boolean
    Dim result As Boolean = True
    For i As Integer = 0 To (HVACBivalents.Count - 1)
      Dim cHVACBivalent As clsHVACBivalent = CType(HVACBivalents.Item(i), clsHVACBivalent)
      ' Only an exact 0 fails this test, and an empty list gives True.
      If (cHVACBivalent.GenSEFF = 0) Then
        result = False
        Exit For
      End If
    Next i
    Return result
  End Function
  Public Function IsSumPercentageLess100Percent() As Boolean
    Dim result As Boolean
    ' The comparison is strict. Shares of 60 and 40 sum to 100 and give False, while 60 and 30
    ' give True. An empty list sums to 0 and gives True.
    result = (Me.GetSumPercentLoad < 100)
    Return result
  End Function
  Public Function GetSumPercentLoad() As Single
    Dim result As Single = 0
    For i As Integer = 0 To (HVACBivalents.Count - 1)
      Dim cHVACBivalent As clsHVACBivalent = CType(HVACBivalents.Item(i), clsHVACBivalent)
      result += cHVACBivalent.PercentLoad
    Next i
    Return result
  End Function
End Class
