Option Strict On
Option Explicit On 

Imports System.Text
Imports System.Runtime.Serialization.Formatters.Binary

Public Class clsZoneSameSpaceSurfaceData


	'  This Class is used to manage Thermal Bridges Data for the Zone.
	'  At the Zone level we only want to manage a collection of Surfaces
	'  each of which is composed of the External WALL and Internal WALL
	'  same space rectangular surfaces

#Region "Class Level Variables"

	Private m_SurfacesSameSpace As New ArrayList

#End Region ' Class Level Variables

	Public Function Validate(ByVal pIdentTabCount As Integer) As String

		Dim vErrorString As String = ""

		'Validating each Surface in this Group
		'Same Surface Dimensions & Same Surface Type Can be found in two or more Surfaces
		Dim vSurfaceSameSpace As clsSurfaceSameSpace = Nothing
		'
		Dim vErrorMsg As New System.Text.StringBuilder
		Dim vIndex As Integer
		'
		For vIndex = 0 To (Me.SurfacesSameSpace.Count - 1)
			vSurfaceSameSpace = CType((Me.SurfacesSameSpace(vIndex)), clsSurfaceSameSpace)

			' validate all same space surface items
			vErrorString = vSurfaceSameSpace.Validate(pIdentTabCount + 1)

			If vErrorString.Length > 0 Then
				vErrorMsg.Append(vErrorString)

			End If

		Next

		' return error messages
		Return vErrorMsg.ToString()

	End Function

	Public Function Clone() As clsZoneSameSpaceSurfaceData

		Return basClone.CloneZoneSameSpaceSurfaceData(Me)

	End Function

	Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As System.IO.Stream)

		Dim vSurfaceSameSpace As clsSurfaceSameSpace = Nothing
		'
		Dim X As Integer = 0

		'items count
		formatter.Serialize(stream, Me.m_SurfacesSameSpace.Count)

		' save all items
		For X = 0 To (Me.m_SurfacesSameSpace.Count - 1)
			vSurfaceSameSpace = CType((Me.m_SurfacesSameSpace(X)), clsSurfaceSameSpace)
			vSurfaceSameSpace.Serialize(formatter, stream)
		Next

	End Sub

	Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As System.IO.Stream)

		Dim vSurfaceSameSpace As clsSurfaceSameSpace = Nothing
		'
		Dim X As Integer = 0
		Dim vItemsCount As Integer = 0
		'
		Call Me.CleanUpSurfacesSameSpace(True)

		If g_VersionNumber >= 36 Then
			vItemsCount = CType(formatter.Deserialize(stream), Integer)

			For X = 1 To vItemsCount
				vSurfaceSameSpace = New clsSurfaceSameSpace
				Call vSurfaceSameSpace.Deserialize(formatter, stream)
				m_SurfacesSameSpace.Add(vSurfaceSameSpace)
			Next
		End If

	End Sub

	Public Property SurfacesSameSpace() As System.Collections.ArrayList

		Get

			Return m_SurfacesSameSpace

		End Get

		Set(ByVal Value As System.Collections.ArrayList)

			m_SurfacesSameSpace = Value

		End Set

	End Property

	Public Sub CleanUp()

		Call CleanUpSurfacesSameSpace(False)

	End Sub

	Private Sub CleanUpSurfacesSameSpace(ByVal pCreateNewEmptyCollection As Boolean)

		Dim vSurface As clsSurfaceSameSpace = Nothing

		Dim X As Integer = 0

		' zone surfaces
		If Me.m_SurfacesSameSpace IsNot Nothing Then

			For X = 0 To (Me.m_SurfacesSameSpace.Count - 1)

				vSurface = CType(Me.m_SurfacesSameSpace(X), clsSurfaceSameSpace)

				' clean up items
				If vSurface IsNot Nothing Then
					vSurface.CleanUp()
				End If

			Next

			Me.m_SurfacesSameSpace.Clear()

		End If

		' reset collection
		Me.m_SurfacesSameSpace = Nothing

		' create new empty collection
		If pCreateNewEmptyCollection = True Then
			Me.m_SurfacesSameSpace = New ArrayList
		End If

	End Sub

	Sub RotateClockwise(ByVal pDegrees As Single)

		'#rotate specified degrees
		Dim vSurfaceSameSpace As clsSurfaceSameSpace = Nothing

		For vIndex As Integer = 0 To (Me.m_SurfacesSameSpace.Count - 1)
			vSurfaceSameSpace = CType((Me.m_SurfacesSameSpace(vIndex)), clsSurfaceSameSpace)

			'#rotate specified degrees
			vSurfaceSameSpace.RotateClockwise(pDegrees)
		Next

	End Sub

End Class
