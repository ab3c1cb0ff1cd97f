' Records one SBEM HVAC type name together with a list of Carbon Checker type names, each stored
' as a new string built from the characters passed in. Names are read back by zero-based index,
' and an index outside 0 to count-1 returns "" instead of raising an error.
Imports System.Collections
Public Class clsHVACTypeNoLongerSupportedInfo
  Private m_HVACTypeCarbonCheckerNames As New ArrayList
  Private m_HVACTypeSBEMName As String = ""

  Public Sub New(ByVal pHVACTypeSBEMName As String)
    m_HVACTypeSBEMName = New String(CType(pHVACTypeSBEMName, Char()))

  End Sub

  Public Sub AddHVACTypeCarbonChecker(ByVal pHVACTypeCarbonCheckerName As String)
    m_HVACTypeCarbonCheckerNames.Add(New String(CType(pHVACTypeCarbonCheckerName, Char())))
  End Sub

  Public ReadOnly Property HVACTypeCarbonCheckerCount As Integer
    Get
      Return m_HVACTypeCarbonCheckerNames.Count
    End Get
  End Property

  Public ReadOnly Property HVACTypeCarbonCheckerName(ByVal pIndex As Integer) As String
    Get
      Dim pHVACTypeCarbonCheckerName As String = ""
      If (pIndex >= 0) And (pIndex < Me.HVACTypeCarbonCheckerCount) Then
        pHVACTypeCarbonCheckerName = CType(m_HVACTypeCarbonCheckerNames(pIndex), String)
      End If
      Return pHVACTypeCarbonCheckerName
    End Get
  End Property

  Public ReadOnly Property HVACTypeSBEMName As String
    Get
      Return m_HVACTypeSBEMName
    End Get
  End Property
End Class
