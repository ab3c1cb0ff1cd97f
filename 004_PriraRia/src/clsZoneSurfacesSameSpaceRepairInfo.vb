' Groups, for display in a list, the same-space surfaces of one zone on one layer that need
' repair. The layer and zone are fixed at construction. Surfaces are appended with
' AddSurfaceSameSpace and read back by zero-based index.
Option Strict On
Option Explicit On 


Public Class clsZoneSurfacesSameSpaceRepairInfo


#Region "Class Level Variables"

    Private m_Layer As clsLayer = Nothing
    Private m_Zone As clsZone = Nothing

    ' this collection holds clsSurfaceSameSpace objects whose area
    ' is not equal to the sum of area of rectangular surfaces that
    ' belong to this same space surface
    Private m_SurfacesSameSpace As ArrayList = New ArrayList()
#End Region

    ' constructor method
    Public Sub New(ByVal pLayer As clsLayer, ByVal pZone As clsZone)
        MyBase.New()
        m_Layer = pLayer
        m_Zone = pZone
    End Sub


    Public ReadOnly Property Layer() As clsLayer
        Get
            Return m_Layer
        End Get
    End Property


    Public ReadOnly Property Zone() As clsZone
        Get
            Return m_Zone
        End Get
    End Property


    Sub AddSurfaceSameSpace(ByVal pSurfaceSameSpace As clsSurfaceSameSpace)

        m_SurfacesSameSpace.Add(pSurfaceSameSpace)

    End Sub

    Public ReadOnly Property SurfaceSameSpaceCount() As Integer
        Get
            Return m_SurfacesSameSpace.Count
        End Get
    End Property

    Public ReadOnly Property SurfaceSameSpace(ByVal pIndex As Integer) As clsSurfaceSameSpace
        Get
            Dim vResult As clsSurfaceSameSpace = Nothing
            ' An index outside 0 to Count - 1 returns Nothing instead of raising an error, so
            ' callers must check the result.
            If pIndex >= 0 And pIndex < m_SurfacesSameSpace.Count Then
                vResult = CType(m_SurfacesSameSpace.Item(pIndex),  _
                      clsSurfaceSameSpace)
            End If
            Return vResult
        End Get
    End Property


    'Used to Identify Zone in list
    Public Overrides Function ToString() As String
        Dim vResult As String = ""
        If (Not m_Layer Is Nothing) And (Not m_Zone Is Nothing) Then
            ' Str puts a leading space before positive numbers, which Trim removes: layer 3 and
            ' zone Office give Layer 3 - Zone "Office".
            vResult = "Layer " + Trim(Str(m_Layer.LayerNumber)) + " - Zone " + Chr(34) + m_Zone.Name + Chr(34)
        End If
        Return vResult
    End Function

    Public Sub CleanUp()
        m_Layer = Nothing
        m_Zone = Nothing
        If Not m_SurfacesSameSpace Is Nothing Then
            m_SurfacesSameSpace.Clear()
        End If
        ' The list becomes Nothing, so AddSurfaceSameSpace and SurfaceSameSpaceCount fail after
        ' CleanUp, and the object should not be used again.
        m_SurfacesSameSpace = Nothing

    End Sub

End Class
