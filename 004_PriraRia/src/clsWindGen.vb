' Holds the settings of one wind generator: name, terrain type, diameter, hub height, power,
' multiplier and area. AreaInputOption records whether the size was entered as a diameter or as an
' area. The shared helpers convert between diameter and circle area, but the class does not keep
' Diameter and Area in step itself, so whoever changes one must update the other. Serialize writes
' the eight fields in a fixed order and Deserialize reads them back in that same order; the last
' two fields are present only from version 6 on.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

Class clsWindGen
    Implements ICCBaseObject
    ''' <summary>
    ''' Used as the terrain type of every new instance in New.
    ''' </summary>
    Const DEFAULT_TERRAIN_TYPE = "Suburban or industrial area"
    ' clsWindGen object contains attributes to define wind generator
    Private m_sName As String
    Private m_sTerrainType As String
    Private m_Diameter As Single
    Private m_HubHeight As Single
    Private m_Power As Single
    Private m_Multiplier As Integer
    Private m_AreaInputOption As eWIND_GENERATOR_AREA_INPUT_OPTION

    ' area of the wind generator
    Private m_Area As Single
    '==============================================================================
    Public Sub CleanUp() Implements ICCBaseObject.CleanUp
        ' Only the two strings are released; the numeric fields keep their values.
        m_sName = Nothing
        m_sTerrainType = Nothing
    End Sub
    '==============================================================================
    Public Sub New()
        ' Defaults are diameter 1, hub height 10, power 50 and multiplier 1, with the size entered
        ' as a diameter.
        m_sName = ""
        m_sTerrainType = DEFAULT_TERRAIN_TYPE
        m_Diameter = 1.0!
        m_HubHeight = 10.0!
        m_Power = 50.0!
        m_Multiplier = 1
        m_AreaInputOption = eWIND_GENERATOR_AREA_INPUT_OPTION.DIAMETER
    End Sub
    '==============================================================================
    Public Property AreaInputOption() As eWIND_GENERATOR_AREA_INPUT_OPTION
        Get
            AreaInputOption = m_AreaInputOption
        End Get

        Set(ByVal Value As eWIND_GENERATOR_AREA_INPUT_OPTION)
            m_AreaInputOption = Value
        End Set
    End Property
    '==============================================================================
    Public Property Area() As Single
        Get
            Area = m_Area
        End Get

        Set(ByVal Value As Single)
            m_Area = Value
        End Set
    End Property
    '==============================================================================
    Public Property Multiplier() As Integer
        Get
            Multiplier = m_Multiplier
        End Get

        Set(ByVal Value As Integer)
            m_Multiplier = Value
        End Set
    End Property
    '==============================================================================
    Public Property Name() As String Implements ICCBaseObject.Name
        Get
            Name = m_sName
        End Get

        Set(ByVal Value As String)
            m_sName = Value
        End Set
    End Property
    '==============================================================================
    Public Property TerrainType() As String
        Get
            TerrainType = m_sTerrainType
        End Get

        Set(ByVal Value As String)
            m_sTerrainType = Value
        End Set
    End Property
    '==============================================================================
    Public Property Diameter() As Single
        Get
            Diameter = m_Diameter
        End Get

        Set(ByVal Value As Single)
            m_Diameter = Value
        End Set
    End Property
    '==============================================================================
    Public Property HubHeight() As Single
        Get
            HubHeight = m_HubHeight
        End Get

        Set(ByVal Value As Single)
            m_HubHeight = Value
        End Set
    End Property
    '==============================================================================
    Public Property Power() As Single
        Get
            Power = m_Power
        End Get

        Set(ByVal Value As Single)
            m_Power = Value
        End Set
    End Property
    '==============================================================================
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        ' Field order here must match Deserialize exactly.
        formatter.Serialize(stream, m_sName)
        formatter.Serialize(stream, m_sTerrainType)
        formatter.Serialize(stream, m_Diameter)
        formatter.Serialize(stream, m_HubHeight)
        formatter.Serialize(stream, m_Power)
        formatter.Serialize(stream, m_Multiplier)
        formatter.Serialize(stream, m_AreaInputOption)
        formatter.Serialize(stream, m_Area)
    End Sub
    '==============================================================================
    Public Shared Function CalcAreaForDiameter(ByVal pDiameter As Single) As Single
        ' Circle area from diameter, d^2·π/4. Example: diameter 2 gives π, about 3.1416. The
        ' result is computed in Double and narrowed to Single.
        CalcAreaForDiameter = CSng((pDiameter ^ 2 * Math.PI / 4))
    End Function
    '==============================================================================
    Public Shared Function CalcDiameterForArea(ByVal pArea As Single) As Single
        ' Inverse of CalcAreaForDiameter, sqrt(4A/π). Example: area 3.1416 gives about 2.
        Dim dblDiameter As Single = 0.0!

        ' A negative area returns 0 instead of passing a negative number to Math.Sqrt.
        If (pArea >= 0) Then
            dblDiameter = CSng(Math.Sqrt((4 * pArea / Math.PI)))
        End If

        CalcDiameterForArea = dblDiameter
    End Function
    '==============================================================================
    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        m_sName = CStr(formatter.Deserialize(stream))
        m_sTerrainType = CStr(formatter.Deserialize(stream))
        m_Diameter = CSng(formatter.Deserialize(stream))
        m_HubHeight = CSng(formatter.Deserialize(stream))
        m_Power = CSng(formatter.Deserialize(stream))
        m_Multiplier = CInt(formatter.Deserialize(stream))

        ' Data written before version 6 ends after the multiplier. In that case the option
        ' defaults to DIAMETER and the area to 0.
        If g_VersionNumber >= 6 Then
            m_AreaInputOption = CType(formatter.Deserialize(stream), eWIND_GENERATOR_AREA_INPUT_OPTION)
            m_Area = CSng(formatter.Deserialize(stream))
        Else
            m_AreaInputOption = eWIND_GENERATOR_AREA_INPUT_OPTION.DIAMETER
            m_Area = 0.0!
        End If
    End Sub
    '=====================================================================================
End Class
