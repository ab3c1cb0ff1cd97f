' Fixed record that ties an activity number to a building type and an activity name, all set once
' by the constructor and exposed through read-only properties.
Imports System.IO.Path

Public Class clsZoneActivityInfoForOldSBEM

    ''' <summary>
    ''' These defaults are always overwritten, because the only constructor assigns all three
    ''' fields.
    ''' </summary>
    Private m_ActivityNumber As Integer = 0
    Private m_BuildingType As String = ""
    Private m_Activity As String = ""

    ReadOnly Property ActivityNumber() As Integer
        Get
            Return m_ActivityNumber
        End Get
    End Property
    ReadOnly Property BuildingType() As String
        Get
            Return m_BuildingType
        End Get
    End Property
    ReadOnly Property Activity() As String
        Get
            Return m_Activity
        End Get
    End Property

    Public Sub New(ByVal pActivityNumber As Integer, ByVal pBuildingType As String, ByVal pActivity As String)
        m_ActivityNumber = pActivityNumber
        m_BuildingType = pBuildingType
        m_Activity = pActivity
    End Sub
End Class
