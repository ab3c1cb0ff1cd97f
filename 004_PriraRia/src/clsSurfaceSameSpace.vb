' Holds one surface that shares its zone's space: its type, orientation, area, multiplier, wall
' perimeter and pitch. Shared helpers map between surface types, pitches and display strings. The
' default pitch comes from GetPitchDefaultFromSameSpaceSurfaceType, both when an object is built
' and when an older stream has no stored pitch. Serialize and Deserialize must keep the same field
' order, and Deserialize branches on the global version number to read older layouts. Validate
' returns problems as indented text for a larger error listing.
Option Strict On
Option Explicit On 

Imports System.Text
Imports System.Runtime.Serialization.Formatters.Binary

Public Class clsSurfaceSameSpace

#Region "Class Member Variables"
	' surface name 
	Private m_Name As String = ""
	' Surface Type
	Private m_SurfaceType As eSameSurfaceType = eSameSurfaceType.Wall
	' if the internal construction name is empty means that this surface 
	' represents an EXERNAL WALL in contact with the ambient in the Zone
	' different from an INTERNAL WALL representing the surface in contact
	' with an adjacent unconditioned zone

	Private m_InternalConstructionName As String = ""
	' if the zone is rectangular the orientation can be set only
	' if the zone is NOT rectangular we have the choice of entering an 
	' "Orientation Degrees" value
	Private m_OrientationOption As eOrientationOption = eOrientationOption.OrientationInDegress
	Private m_OrientationDegrees As Single = 0
	'Area In Metres must refer to the rectangular surface
	Private m_Multiplier As Integer = 1
	Private m_AreaInMetres As Single = 0
	'Wall Perimeter Length in Meters
	Private m_WallPerimeterLength As Single = 0
	'Pitch - used to categorize surfaces by WALLs or FLOORS/CEILINGs
	Private m_Pitch As Single = GetPitchDefaultFromSameSpaceSurfaceType(m_SurfaceType, m_OrientationOption)

#End Region

	''' <summary>
	''' Returns an empty string when nothing is wrong. Otherwise it returns a header line naming the
	''' surface, followed by detail lines one level deeper. With pIdentTabCount = 2 the header gets
	''' 8 spaces and each detail line gets 12.
	''' </summary>
	Public Function Validate(ByVal pIdentTabCount As Integer) As String

		'Validating the Name Field
		Dim vIdent As String = New String(" "c, 4 * pIdentTabCount)
		Dim vIdent_Plus_One As String = New String(" "c, 4 * (pIdentTabCount + 1))

		Dim vErrorSummary As New System.Text.StringBuilder
		Dim vErrorDetail As New System.Text.StringBuilder

		Dim vErrorString As String = ""

		Select Case Me.SurfaceType

			Case eSameSurfaceType.UNDEFINED

				With vErrorDetail
					.Append(vIdent_Plus_One.ToString)
					.Append("- Surface Type is UNDEFINED")
					.Append(vbNewLine.ToString)

				End With

			Case eSameSurfaceType.Wall

				' wall perimeter length must be greater than zero
				If Me.AreaInMetres > 0 And _
				Me.WallPerimeterLength = 0 Then

					' A wall with area but zero perimeter is an error; a zero-area wall passes
					' even without a perimeter.
					With vErrorDetail
						.Append(vIdent_Plus_One.ToString)
						.Append("- You have to enter the Perimeter length for this wall.")
						.Append(vbNewLine.ToString)

					End With
				End If

			' Floors and ceilings have no checks here, so they never add detail lines.
			Case eSameSurfaceType.FloorOrCeiling

		End Select

		' error details for this surface group
		vErrorString = vErrorDetail.ToString

		If vErrorString.ToString.Length > 0 Then

			With vErrorSummary
				.Append(vIdent.ToString)
				.Append("- Surface inside zone " & Chr(34))
				.Append(Me.Name)
				.Append(Chr(34) & ":")
				.Append(vbNewLine.ToString)
				.Append(vErrorString)

			End With

		End If

		Return vErrorSummary.ToString

	End Function

	Public Sub New()
		MyBase.New()

	End Sub

	Sub RotateClockwise(ByVal pDegrees As Single)

		' VB's Mod keeps the sign of the dividend, so adding 360000 (a multiple of 360) keeps
		' negative rotations of that size or smaller positive before Mod. For example, 350 + 20
		' gives 360370 Mod 360 = 10. The two checks below catch any result still outside 0 up to
		' below 360.
		Dim vOrientationDegrees As Single = Me.OrientationDegrees
		'#rotate specified degrees
		vOrientationDegrees = (vOrientationDegrees + pDegrees + 360000) Mod 360
		If vOrientationDegrees < 0 Then vOrientationDegrees += 360
		If vOrientationDegrees >= 360 Then vOrientationDegrees -= 360
		Me.OrientationDegrees = vOrientationDegrees
	End Sub

	Public Function Clone() As clsSurfaceSameSpace

		Return basClone.CloneSurfaceSameSpace(Me)

	End Function

	Public ReadOnly Property Orientation_SBEM() As String
		Get
			Dim vResult As String = ""

			Select Case Me.OrientationOption

				Case eOrientationOption.Horizontal

					' Horizontal surfaces pass -1 instead of the stored degrees, so
					' OrientationDegrees has no effect on their SBEM orientation string.
					vResult = MapOrientationToOrientationSBEMString(-1)

				Case eOrientationOption.OrientationInDegress

					vResult = MapOrientationToOrientationSBEMString(Me.OrientationDegrees)

			End Select

			Return vResult
		End Get
	End Property

	Public Sub Serialize(ByVal formatter As BinaryFormatter, _
						 ByVal stream As System.IO.Stream)

		' The write order here is the read order Deserialize expects; this always writes the
		' newest layout, including perimeter and pitch.
		formatter.Serialize(stream, Me.m_Name)
		formatter.Serialize(stream, Me.m_SurfaceType)
		formatter.Serialize(stream, Me.m_InternalConstructionName)
		formatter.Serialize(stream, Me.m_OrientationOption)
		formatter.Serialize(stream, Me.m_OrientationDegrees)
		formatter.Serialize(stream, Me.m_Multiplier)
		formatter.Serialize(stream, Me.m_AreaInMetres)
		formatter.Serialize(stream, Me.m_WallPerimeterLength)
		formatter.Serialize(stream, Me.m_Pitch)

	End Sub

	Public Sub Deserialize(ByVal formatter As BinaryFormatter, _
						   ByVal stream As System.IO.Stream)

		Dim vExtraThermalBridgeSetting As clsExtraThermalBridgeSetting = Nothing
		Dim vHowManyExtraTB As Integer = 0
		'
		Dim X As Integer = 0

		Me.m_Name = CType(formatter.Deserialize(stream), String)
		'Read an integer and cast into Enum
		Me.m_SurfaceType = CType(formatter.Deserialize(stream), eSameSurfaceType)
		Me.m_InternalConstructionName = CType(formatter.Deserialize(stream), String)
		'Read an integer and cast into Enum
		Me.m_OrientationOption = CType(formatter.Deserialize(stream), eOrientationOption)
		Me.m_OrientationDegrees = CType(formatter.Deserialize(stream), Single)
		Me.m_Multiplier = CType(formatter.Deserialize(stream), Int32)
		Me.m_AreaInMetres = CType(formatter.Deserialize(stream), Single)

		' Streams older than version 37 carry a count and that many thermal bridge settings; they
		' are read only to move the stream past them and are then discarded.
		If g_VersionNumber < 37 Then

			vHowManyExtraTB = CType(formatter.Deserialize(stream), Integer)

			For X = 0 To vHowManyExtraTB - 1

				vExtraThermalBridgeSetting = New clsExtraThermalBridgeSetting
				Call vExtraThermalBridgeSetting.Deserialize(formatter, stream)

			Next

		End If

		' Perimeter and pitch exist only from version 42 on; for older data the perimeter is zero
		' and the pitch is rebuilt from the type and orientation option just read.
		If g_VersionNumber >= 42 Then
			Me.m_WallPerimeterLength = CType(formatter.Deserialize(stream), Single)
			Me.m_Pitch = CType(formatter.Deserialize(stream), Single)
		Else
			Me.m_WallPerimeterLength = 0
			Me.m_Pitch = GetPitchDefaultFromSameSpaceSurfaceType(m_SurfaceType, m_OrientationOption)
		End If

	End Sub

	''' <summary>
	''' Floors and ceilings default to Horizontal; walls and UNDEFINED default to
	''' OrientationInDegress.
	''' </summary>
	Public Shared Function GetDefaultOrientationOptionForSurfaceType(ByVal pSurfaceType As eSameSurfaceType) As eOrientationOption

		Dim vResult As eOrientationOption

		' default result
		vResult = eOrientationOption.OrientationInDegress

		Select Case pSurfaceType

			Case eSameSurfaceType.UNDEFINED

				vResult = eOrientationOption.OrientationInDegress

			Case eSameSurfaceType.Wall

				vResult = eOrientationOption.OrientationInDegress

			Case eSameSurfaceType.FloorOrCeiling

				vResult = eOrientationOption.Horizontal

		End Select

		Return vResult

	End Function

	''' <summary>
	''' Returns the enum value as a Single. The pitch is reduced Mod 180, and 70 to 110 counts as a
	''' wall: 270 gives 90, a Wall, while 200 gives 20, a FloorOrCeiling.
	''' </summary>
	Public Shared Function GetSameSpaceSurfaceTypeFromPitch(ByVal pPitch As Single) As Single

		Dim vResult As Single
		Dim vAdjustedPitch As Single = pPitch Mod 180
		Dim vSurfaceType As eSameSurfaceType = eSameSurfaceType.UNDEFINED

		If vAdjustedPitch >= 70 And vAdjustedPitch <= 110 Then
			vSurfaceType = eSameSurfaceType.Wall
		Else
			vSurfaceType = eSameSurfaceType.FloorOrCeiling
		End If

		vResult = CInt(vSurfaceType)

		Return vResult

	End Function

	''' <summary>
	''' Wall gives 90, a horizontal floor or ceiling gives 0, a floor or ceiling with orientation in
	''' degrees gives 45, and UNDEFINED gives 0.
	''' </summary>
	Public Shared Function GetPitchDefaultFromSameSpaceSurfaceType(ByVal pType As eSameSurfaceType, ByVal pOrientationOption As eOrientationOption) As Single

		Dim vResult As Single = 0

		Select Case pType

			Case eSameSurfaceType.UNDEFINED

				vResult = 0

			Case eSameSurfaceType.Wall

				vResult = 90

			Case eSameSurfaceType.FloorOrCeiling
				Select Case pOrientationOption
					Case eOrientationOption.Horizontal

						vResult = 0

					Case eOrientationOption.OrientationInDegress

						vResult = 45

				End Select

		End Select

		Return vResult

	End Function


	''' <summary>
	''' After this, Name and InternalConstructionName return Nothing rather than empty strings.
	''' </summary>
	Public Sub CleanUp()
		m_Name = Nothing
		m_InternalConstructionName = Nothing
	End Sub

	Public Enum eOrientationOption

		Horizontal
		OrientationInDegress

	End Enum

	Public Enum eSameSurfaceType

		UNDEFINED
		Wall
		FloorOrCeiling

	End Enum

	Public Property Name() As String

		Get

			Return m_Name

		End Get

		Set(ByVal Value As String)

			m_Name = Value

		End Set

	End Property

	Public Property SurfaceType() As eSameSurfaceType

		Get

			Return m_SurfaceType

		End Get

		Set(ByVal Value As eSameSurfaceType)

			m_SurfaceType = Value

		End Set

	End Property

	Public ReadOnly Property SurfaceType_As_String() As String

		Get

			Return MapSurfaceTypeToString(Me.SurfaceType)

		End Get

	End Property

	Public Property InternalConstructionName() As String

		Get

			Return m_InternalConstructionName

		End Get

		Set(ByVal Value As String)

			m_InternalConstructionName = Value

		End Set

	End Property

	Public Property OrientationDegrees() As Single

		Get

			Return m_OrientationDegrees

		End Get

		Set(ByVal Value As Single)

			m_OrientationDegrees = Value

		End Set

	End Property

	Public Property OrientationOption() As eOrientationOption

		Get

			Return m_OrientationOption

		End Get

		Set(ByVal Value As eOrientationOption)

			m_OrientationOption = Value

		End Set

	End Property

	Public Property AreaInMetres() As Single

		Get

			Return m_AreaInMetres

		End Get

		Set(ByVal Value As Single)

			m_AreaInMetres = Value

		End Set

	End Property

	Public Property Multiplier() As Integer

		Get

			Return m_Multiplier

		End Get

		Set(ByVal Value As Integer)

			m_Multiplier = Value

		End Set

	End Property

	Public Property WallPerimeterLength() As Single

		Get

			Return m_WallPerimeterLength

		End Get

		Set(ByVal Value As Single)

			m_WallPerimeterLength = Value

		End Set

	End Property

	Public Property Pitch() As Single

		Get

			Return m_Pitch

		End Get

		Set(ByVal Value As Single)

			m_Pitch = Value

		End Set

	End Property

	''' <summary>
	''' A stored pitch of 270 is sent as 90; values from 0 up to below 180 pass unchanged.
	''' </summary>
	Public ReadOnly Property PitchForSBEM() As Single

		Get

			Return (m_Pitch Mod 180)

		End Get

	End Property


	''' <summary>
	''' UNDEFINED, or any value not listed, gives an empty string.
	''' </summary>
	Public Shared Function MapSurfaceTypeToString(ByVal pSurfaceType As eSameSurfaceType) As String

		Dim vResult As String = ""

		' this function maps parameter values into descriptions

		Select Case pSurfaceType

			Case eSameSurfaceType.Wall
				vResult = "Wall"

			Case eSameSurfaceType.FloorOrCeiling
				vResult = "Floor or Ceiling"

		End Select

		Return vResult

	End Function

End Class
