' Wraps one surface type so it can sit in a combo box list; the list shows ToString, whose label
' comes from clsSurfaceSameSpace.MapSurfaceTypeToString, and SurfaceType returns the chosen value.
Option Strict On
Option Explicit On 


Public Class clsSurfaceSameSpaceSurfaceTypeComboEntry
#Region " Class Level Variables "
	Private m_SurfaceType As clsSurfaceSameSpace.eSameSurfaceType
#End Region

	' constructor function
	Public Sub New(ByVal pSurfaceType As clsSurfaceSameSpace.eSameSurfaceType)
		MyBase.New()
		m_SurfaceType = pSurfaceType
	End Sub

	Public ReadOnly Property SurfaceType() As clsSurfaceSameSpace.eSameSurfaceType
		Get
			Return CType(m_SurfaceType, clsSurfaceSameSpace.eSameSurfaceType)
		End Get
	End Property


	'Used to Display information in the ComboBox List
	Public Overrides Function ToString() As String
		Dim vResult As String = clsSurfaceSameSpace.MapSurfaceTypeToString(m_SurfaceType)
		Return vResult
	End Function


End Class
