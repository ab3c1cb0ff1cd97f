''' <summary>
''' Holds the per-opening settings: door type, shading details, surface-area ratio, frame factor,
''' rooflight cover ratio and a list of extra thermal bridge settings. The constructor fills every
''' field with defaults, and then NewOpeningSBEMSettings adjusts the surface-area ratio and frame
''' factor by face type, so roof openings start with different values from other openings. Serialize
''' and Deserialize must stay in step field by field. Deserialize checks g_VersionNumber to skip or
''' default fields that older streams lack. The Transfer methods copy every scalar setting between
''' two instances but leave the thermal bridge list alone.
''' </summary>
Public Class clsOpeningSettings
    Private Const DEFAULT_DOOR_TYPE As String = "Personnel Doors"
    Private Const DEFAULT_SHADING_FACTOR As Single = 1
    Private Const DEFAULT_DISPLAY_WINDOW As Boolean = False
    Private m_DoorType As String
    Private m_BriseSoleil As Boolean
    Private m_ShadingColour As String
    Private m_ShadingPosition As String
    Private m_ShadingTransluency As String
    Private m_ShadingFactor As Single
    Private m_SurfaceAreaRatio As Single
    Private m_DisplayWindow As Boolean
    ''' <summary>
    ''' NewOpeningSBEMSettings also uses this as the surface-area ratio for faces that are not
    ''' roofs, so changing it changes both defaults.
    ''' </summary>
    Public Const DEFAULT_ROOFLIGHT_COVER_RATIO As Single = 1 'Default is 100%
    Private m_RoofLightCoverRatio As Single
    ''' <summary>
    ''' Created empty by the constructor and set to Nothing by CleanUp. Serialize, Deserialize,
    ''' AddThermalBridgeSetting and RemoveExtraThermalBridgeSetting all dereference it, so none of
    ''' them can run after CleanUp.
    ''' </summary>
    Private m_ExtraThermalBridgeSettingsArraylist As ArrayList
    Public Const DEFAULT_FRAME_FACTOR_FOR_WINDOW As Single = 0.1
    Public Const DEFAULT_FRAME_FACTOR_FOR_ROOFLIGHT As Single = 0.3
    Private m_FrameFactor As Single

    ''' <summary>
    ''' Always passes eFaceType.Wall to CloneOpeningSettings, whatever face this instance was
    ''' created for.
    ''' </summary>
    Public Function Clone() As clsOpeningSettings
        'Used to turn off RHS edits.
        Clone = CloneOpeningSettings(Me, eFaceType.Wall)

    End Function

    ''' <summary>
    ''' Copies every scalar field to the other instance through its property setters. The other
    ''' instance's thermal bridge list is left unchanged.
    ''' </summary>
    Public Sub TransferOpeningSettingsToOtherWithoutThermalBridges(pOtherOpeningSettings As clsOpeningSettings)
        pOtherOpeningSettings.DoorType = Me.DoorType
        pOtherOpeningSettings.ShadingFactor = Me.ShadingFactor
        pOtherOpeningSettings.ShadingColour = Me.ShadingColour
        pOtherOpeningSettings.ShadingPosition = Me.ShadingPosition
        pOtherOpeningSettings.ShadingTransluency = Me.ShadingTransluency
        pOtherOpeningSettings.BriseSoleil = Me.BriseSoleil
        pOtherOpeningSettings.SurfaceAreaRatio = Me.SurfaceAreaRatio
        pOtherOpeningSettings.DisplayWindow = Me.DisplayWindow
        pOtherOpeningSettings.RoofLightCoverRatio = Me.RoofLightCoverRatio
        pOtherOpeningSettings.FrameFactor = Me.FrameFactor
    End Sub

    ''' <summary>
    ''' Asks the source to push its values into this instance, so both directions copy exactly the
    ''' same set of fields.
    ''' </summary>
    Public Sub TransferOpeningSettingsFromOtherWithoutThermalBridges(ByVal pOtherOpeningSettings As clsOpeningSettings)
        pOtherOpeningSettings.TransferOpeningSettingsToOtherWithoutThermalBridges(Me)
    End Sub

    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)

        formatter.Serialize(stream, m_DoorType)
        formatter.Serialize(stream, m_ShadingFactor)

        formatter.Serialize(stream, m_ShadingColour)
        formatter.Serialize(stream, m_ShadingPosition)
        formatter.Serialize(stream, m_ShadingTransluency)
        formatter.Serialize(stream, m_BriseSoleil)

        formatter.Serialize(stream, m_SurfaceAreaRatio)
        formatter.Serialize(stream, m_DisplayWindow)
        formatter.Serialize(stream, m_RoofLightCoverRatio)
        formatter.Serialize(stream, m_FrameFactor)
        Dim iIndex As Integer
        Dim ExtraThermalBridgeSetting As clsExtraThermalBridgeSetting

        Dim UBound As Integer
        ' The count is written before the items so Deserialize knows how many to read back. Each
        ' setting then writes its own data.
        UBound = m_ExtraThermalBridgeSettingsArraylist.Count
        formatter.Serialize(stream, UBound)
        For iIndex = 0 To m_ExtraThermalBridgeSettingsArraylist.Count - 1
            ExtraThermalBridgeSetting = CType(m_ExtraThermalBridgeSettingsArraylist.Item(iIndex), clsExtraThermalBridgeSetting)
            ExtraThermalBridgeSetting.Serialize(formatter, stream)
        Next


    End Sub

    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)

        m_DoorType = CStr(formatter.Deserialize(stream))
        ' Streams older than version 64 hold one extra value after the door type. It is read and
        ' discarded so that the reads after it stay aligned.
        If g_VersionNumber < 64 Then
            Dim DeletedValue As Object = formatter.Deserialize(stream)
        End If

        m_ShadingFactor = CSng(formatter.Deserialize(stream))
        ' The three shading strings and the brise-soleil flag exist only from version 64 onward.
        ' Older streams get the same values the constructor uses.
        If g_VersionNumber >= 64 Then
            m_ShadingColour = CStr(formatter.Deserialize(stream))
            m_ShadingPosition = CStr(formatter.Deserialize(stream))
            m_ShadingTransluency = CStr(formatter.Deserialize(stream))

            m_BriseSoleil = CBool(formatter.Deserialize(stream))
        Else
            m_ShadingColour = "Black"
            m_ShadingPosition = "None (no shading)"
            m_ShadingTransluency = "High translucent"
            m_BriseSoleil = False
        End If

        m_SurfaceAreaRatio = CSng(formatter.Deserialize(stream))
        m_DisplayWindow = CBool(formatter.Deserialize(stream))
        m_RoofLightCoverRatio = CSng(formatter.Deserialize(stream))
        ' Only version 35 and later store the frame factor. For older streams the field keeps its
        ' current value, which on a fresh instance is the constructor's face-type default.
        If g_VersionNumber >= 35 Then
            m_FrameFactor = CSng(formatter.Deserialize(stream))
        End If
        Dim iIndex As Integer
        Dim NElements As Integer
        NElements = CInt(formatter.Deserialize(stream))
        Dim ExtraThermalBridgeSetting As clsExtraThermalBridgeSetting

        ' Loaded settings are appended to the existing list rather than replacing it.
        ' Deserializing into an instance that already has entries keeps those entries first.
        For iIndex = 0 To NElements - 1
            ExtraThermalBridgeSetting = New clsExtraThermalBridgeSetting
            ExtraThermalBridgeSetting.Deserialize(formatter, stream)
            m_ExtraThermalBridgeSettingsArraylist.Add(ExtraThermalBridgeSetting)
        Next

    End Sub

    ''' <summary>
    ''' Roof or ceiling openings get a surface-area ratio of 1.3 and frame factor 0.3. Every other
    ''' face type gets a ratio of 1 and frame factor 0.1.
    ''' </summary>
    Public Sub NewOpeningSBEMSettings(ByVal pFaceType As eFaceType)

        If pFaceType = eFaceType.RooforCeiling Then
            m_SurfaceAreaRatio = 1.3
            m_FrameFactor = DEFAULT_FRAME_FACTOR_FOR_ROOFLIGHT
        Else
            m_SurfaceAreaRatio = DEFAULT_ROOFLIGHT_COVER_RATIO 'Default is 100%
            m_FrameFactor = DEFAULT_FRAME_FACTOR_FOR_WINDOW
        End If
    End Sub


    ''' <summary>
    ''' Order matters here: the general defaults are set first, and NewOpeningSBEMSettings then
    ''' overwrites the ratio and frame factor. For a roof face, the surface-area ratio therefore
    ''' ends at 1.3, not 1.
    ''' </summary>
    Public Sub New(ByVal pFaceType As eFaceType)
        m_DoorType = DEFAULT_DOOR_TYPE
        m_BriseSoleil = False

        m_ShadingColour = "Black"
        m_ShadingPosition = "None (no shading)"
        m_ShadingTransluency = "High translucent"
        m_ShadingFactor = DEFAULT_SHADING_FACTOR
        m_SurfaceAreaRatio = DEFAULT_ROOFLIGHT_COVER_RATIO
        m_DisplayWindow = DEFAULT_DISPLAY_WINDOW
        m_RoofLightCoverRatio = DEFAULT_ROOFLIGHT_COVER_RATIO
        m_ExtraThermalBridgeSettingsArraylist = New ArrayList
        m_FrameFactor = DEFAULT_FRAME_FACTOR_FOR_WINDOW
        NewOpeningSBEMSettings(pFaceType)
    End Sub

    ''' <summary>
    ''' Releases the thermal bridge list and two of the strings. All other fields keep their values.
    ''' </summary>
    Public Sub CleanUp()
        m_DoorType = Nothing
        m_ShadingColour = Nothing
        If m_ExtraThermalBridgeSettingsArraylist IsNot Nothing Then
            m_ExtraThermalBridgeSettingsArraylist.Clear()
        End If
        m_ExtraThermalBridgeSettingsArraylist = Nothing
    End Sub

    Public Property DoorType() As String
        Get
            DoorType = m_DoorType
        End Get
        Set(ByVal sNewDoorType As String)
            m_DoorType = sNewDoorType
        End Set
    End Property

    Public Property ShadingFactor() As Single
        Get
            ShadingFactor = m_ShadingFactor
        End Get
        Set(ByVal sNewShadingFactor As Single)
            m_ShadingFactor = sNewShadingFactor
        End Set
    End Property

    Public Property ShadingColour() As String
        Get
            ShadingColour = m_ShadingColour
        End Get
        Set(ByVal sNewShadingColour As String)
            m_ShadingColour = sNewShadingColour
        End Set
    End Property

    Public Property ShadingPosition() As String
        Get
            ShadingPosition = m_ShadingPosition
        End Get
        Set(ByVal sNewShadingPosition As String)
            m_ShadingPosition = sNewShadingPosition
        End Set
    End Property

    Public Property ShadingTransluency() As String
        Get
            ShadingTransluency = m_ShadingTransluency
        End Get
        Set(ByVal sNewShadingTransluency As String)
            m_ShadingTransluency = sNewShadingTransluency
        End Set
    End Property

    Public Property BriseSoleil() As Boolean
        Get
            BriseSoleil = m_BriseSoleil
        End Get
        Set(ByVal bNewBriseSoleil As Boolean)
            m_BriseSoleil = bNewBriseSoleil
        End Set
    End Property

    Public Property SurfaceAreaRatio() As Single
        Get
            SurfaceAreaRatio = m_SurfaceAreaRatio
        End Get
        Set(ByVal sNewSurfaceAreaRatio As Single)
            m_SurfaceAreaRatio = sNewSurfaceAreaRatio
        End Set
    End Property

    Public Property DisplayWindow() As Boolean
        Get
            DisplayWindow = m_DisplayWindow
        End Get
        Set(ByVal bNewDisplayWindow As Boolean)
            m_DisplayWindow = bNewDisplayWindow
        End Set
    End Property

    Public Property RoofLightCoverRatio() As Single
        Get
            RoofLightCoverRatio = m_RoofLightCoverRatio
        End Get
        Set(ByVal sNewRoofLightCoverRatio As Single)
            m_RoofLightCoverRatio = sNewRoofLightCoverRatio
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the live list rather than a copy, so callers that add or remove items
    ''' change this instance directly.
    ''' </summary>
    Public Property ExtraThermalBridgeSettingsArraylist() As ArrayList
        Get
            ExtraThermalBridgeSettingsArraylist = m_ExtraThermalBridgeSettingsArraylist
        End Get
        Set(ByVal newExtraThermalBridgeSettingsArraylist As ArrayList)
            m_ExtraThermalBridgeSettingsArraylist = newExtraThermalBridgeSettingsArraylist
        End Set
    End Property

    Public Property FrameFactor() As Single
        Get
            FrameFactor = m_FrameFactor
        End Get
        Set(ByVal sNewFrameFactor As Single)
            m_FrameFactor = sNewFrameFactor
        End Set
    End Property

    Public Sub AddThermalBridgeSetting(ByVal ExtraThermalBridgeSetting As clsExtraThermalBridgeSetting)
        m_ExtraThermalBridgeSettingsArraylist.Add(ExtraThermalBridgeSetting)
    End Sub

    Public Sub RemoveExtraThermalBridgeSetting(ByVal ArrayListNumber As Integer)
        ' ArrayListNumber is one-based, so passing 1 removes the first entry. Passing 0 or a
        ' number above Count makes RemoveAt throw ArgumentOutOfRangeException.
        m_ExtraThermalBridgeSettingsArraylist.RemoveAt(ArrayListNumber - 1)
    End Sub

End Class
