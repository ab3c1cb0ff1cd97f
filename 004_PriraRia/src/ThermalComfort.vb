' Holds the settings of solar air collectors, lists which collector types apply to a zone and in
' what share, and keeps a settings class for collectors on surfaces that has no state. clsTSC
' stores one collector's settings. It can work out a default design air flow by scanning every
' layer, zone and surface in the global model for collectors whose resolved output name equals its
' Name. Each class writes its values to a BinaryFormatter stream and reads them back in the same
' order. Deserialize checks g_VersionNumber to skip values that older streams never contained.
' Clone calls helper functions defined elsewhere.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

''' <summary>
''' One named collector definition; its string settings are free text with defaults, and its Name is
''' the key that surfaces are matched against.
''' </summary>
Public Class clsTSC
    Implements basRenaming.ICCBaseObject

    Private m_UniqueID As Integer

    Private m_Name As String = ""
    ''' <summary>
    ''' These initial values are repeated in Deserialize for streams older than version 34, so a
    ''' change here must be made there too.
    ''' </summary>
    Private m_CollectorType As String = "Transpired"
    Private m_CollectorHeight As Single = 1
    Private m_AirTemperaturCoeff As Single = 0.08
    Private m_AirFlowRateCoeff As Single = 20
    Private m_Type As String = "Standard operation"
    Private m_Operation As String = "Constant flow"
    Private m_ControlType As String = "Only manual"
    Private m_Absorptivity As String = "Good"

    Private m_ShadingFactor As Single = 1
    Private m_IndipendentFan As Boolean = False
    Private m_Supply_SFP_UseDefault As Boolean = True
    Private m_Supply_SFP_UserInput As Single = 1.5

    Private m_DesignAirFlowRate_UseDefault As Boolean = True
    Private m_DesignAirFlowRate_UserInput As Single = 1.5



    ''' <summary>
    ''' Sums the collector area of every surface whose collector resolves to this object's Name,
    ''' then multiplies by the per-type database value and rounds to one decimal place; surfaces
    ''' that match no name add nothing, so an unused collector returns 0.
    ''' </summary>
    Public Function GetDefaultAirFlowRateDefaultValue(ByVal pType As String, ByVal pTSCs As clsTSCs) As Single
        Dim pArea As Single
        Dim pTotalDesignFlowRate As Single
        Dim pNewResult As Single

        '//Calculate total area of this surface type
        Dim pName As String
        ' Looked up once, before the scan, since it depends only on pType and not on any surface.
        Dim pDefaultValue As Single = basDatabase.GetSolarCollectorDesignAirFlowValue(pType)
        Dim pRounded As Decimal
        Dim pAreaInDecimal As Decimal

        ' Despite its name this accumulates collector area, not flow; the flow is only formed
        ' after the loops.
        pTotalDesignFlowRate = 0
        pNewResult = 0

        ' Layers are indexed from 1, while zones and surfaces below are indexed from 0.
        For iLayer As Integer = 1 To basGlobalSettings.Layers.Count
            Dim mLayer As clsLayer
            mLayer = basGlobalSettings.Layers(iLayer)

            With mLayer
                For iZone As Integer = 0 To mLayer.Zones.Count - 1
                    Dim mZone As clsZone = mLayer.Zones(iZone)

                    With mZone
                        For iSurface As Integer = 0 To mZone.Surfaces.Count - 1
                            Dim mSurface As clsSurface = mZone.Surfaces(iSurface)

                            With mSurface
                                If Not mSurface.TSCOnSurface Is Nothing Then
                                    pName = ""

                                    ' The output name is only resolved when TSCsDefaultInteger is
                                    ' a valid index into pTSCs.TSCs; otherwise the name stays
                                    ' empty and the surface is not counted under a non-empty Name.
                                    If pTSCs.TSCsDefaultInteger >= 0 And pTSCs.TSCsDefaultInteger < pTSCs.TSCs.Count Then
                                        Try
                                            ' An override collector takes its type from the
                                            ' surface's own TSCType, not from the collector placed
                                            ' on it.
                                            If mSurface.TSCOnSurface.IsOverrideTSC() Then
                                                pName = pTSCs.GetOutputTSCName(mSurface.TSCType)
                                            Else
                                                pName = pTSCs.GetOutputTSCName(mSurface.TSCOnSurface.TSCType)
                                            End If
                                        Catch ex As Exception
                                            pName = ""
                                        End Try
                                    Else
                                        pName = ""
                                    End If


                                    If Me.Name = pName Then
                                        pTotalDesignFlowRate = pTotalDesignFlowRate + mSurface.TSCOnSurface.GetArea()
                                    End If
                                End If
                            End With
                        Next
                    End With


                Next
            End With
        Next

        ' Example: areas of 4 and 6.34 sum to 10.34; with a database value of 1.5 the product is
        ' 15.51, which rounds to 15.5.
        pArea = pTotalDesignFlowRate * pDefaultValue
        '//Round to 1 dp
        pAreaInDecimal = CDec(pArea)

        ' Rounding happens on a Decimal copy, and Decimal Math.Round uses round-half-to-even by
        ' default, so 2.25 gives 2.2 and 2.35 gives 2.4.
        pRounded = Math.Round(pAreaInDecimal, 1)

        pNewResult = CSng(pRounded)

        Return pNewResult
    End Function

    ''' <summary>
    ''' Releases only the string settings; the numeric and Boolean values keep their last contents.
    ''' </summary>
    Public Sub CleanUp() Implements basRenaming.ICCBaseObject.CleanUp

        m_Name = Nothing
        m_Type = Nothing
        m_Operation = Nothing
        m_ControlType = Nothing
        m_Absorptivity = Nothing

    End Sub


    Public Function Clone() As clsTSC
        Return CloneTSC(Me)
    End Function

    ''' <summary>
    ''' Writes all 16 values every time, in an order that Deserialize must read back unchanged;
    ''' adding a field needs a matching read, guarded by a version check.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)

        formatter.Serialize(stream, m_UniqueID)
        formatter.Serialize(stream, m_Name)
        formatter.Serialize(stream, m_CollectorType)
        formatter.Serialize(stream, m_CollectorHeight)
        formatter.Serialize(stream, m_AirTemperaturCoeff)
        formatter.Serialize(stream, m_AirFlowRateCoeff)
        formatter.Serialize(stream, m_Type)
        formatter.Serialize(stream, m_Operation)
        formatter.Serialize(stream, m_ControlType)
        formatter.Serialize(stream, m_Absorptivity)
        formatter.Serialize(stream, m_ShadingFactor)
        formatter.Serialize(stream, m_IndipendentFan)
        formatter.Serialize(stream, m_Supply_SFP_UseDefault)
        formatter.Serialize(stream, m_Supply_SFP_UserInput)
        formatter.Serialize(stream, m_DesignAirFlowRate_UseDefault)
        formatter.Serialize(stream, m_DesignAirFlowRate_UserInput)

    End Sub

    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)

        ' Each value comes back as Object and is converted implicitly to the field's type, so a
        ' mismatch in order surfaces as a cast error or wrong data.
        m_UniqueID = formatter.Deserialize(stream)
        m_Name = formatter.Deserialize(stream)

        ' Streams below version 34 do not contain the four collector geometry values, so they are
        ' not read, and the defaults are restored so that values from an earlier object do not
        ' linger.
        If g_VersionNumber >= 34 Then
            m_CollectorType = formatter.Deserialize(stream)
            m_CollectorHeight = formatter.Deserialize(stream)
            m_AirTemperaturCoeff = formatter.Deserialize(stream)
            m_AirFlowRateCoeff = formatter.Deserialize(stream)
        Else
            m_CollectorType = "Transpired"
            m_CollectorHeight = 1
            m_AirTemperaturCoeff = 0.08
            m_AirFlowRateCoeff = 20
        End If

        m_Type = formatter.Deserialize(stream)
        m_Operation = formatter.Deserialize(stream)
        m_ControlType = formatter.Deserialize(stream)
        m_Absorptivity = formatter.Deserialize(stream)
        m_ShadingFactor = formatter.Deserialize(stream)
        m_IndipendentFan = formatter.Deserialize(stream)

        m_Supply_SFP_UseDefault = formatter.Deserialize(stream)
        m_Supply_SFP_UserInput = formatter.Deserialize(stream)
        m_DesignAirFlowRate_UseDefault = formatter.Deserialize(stream)
        m_DesignAirFlowRate_UserInput = formatter.Deserialize(stream)

    End Sub

    Public Property CollectorType() As String
        Get
            Return m_CollectorType
        End Get
        Set(ByVal Value As String)
            m_CollectorType = Value
        End Set
    End Property

    Public Property CollectorHeight() As Single
        Get
            Return m_CollectorHeight
        End Get
        Set(ByVal Value As Single)
            m_CollectorHeight = Value
        End Set
    End Property

    Public Property AirTemperaturCoeff() As Single
        Get
            Return m_AirTemperaturCoeff
        End Get
        Set(ByVal Value As Single)
            m_AirTemperaturCoeff = Value
        End Set
    End Property

    Public Property AirFlowRateCoeff() As Single
        Get
            Return m_AirFlowRateCoeff
        End Get
        Set(ByVal Value As Single)
            m_AirFlowRateCoeff = Value
        End Set
    End Property


    Public Property UniqueID() As Integer
        Get
            Return m_UniqueID
        End Get
        Set(ByVal Value As Integer)
            m_UniqueID = Value
        End Set
    End Property


    ''' <summary>
    ''' The value GetDefaultAirFlowRateDefaultValue compares with the resolved output names of
    ''' surfaces.
    ''' </summary>
    Public Property Name() As String Implements basRenaming.ICCBaseObject.Name
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property


    Public Property Type() As String
        Get
            Return m_Type
        End Get
        Set(ByVal Value As String)
            m_Type = Value
        End Set
    End Property

    Public Property Operation() As String
        Get
            Return m_Operation
        End Get
        Set(ByVal Value As String)
            m_Operation = Value
        End Set
    End Property

    Public Property ControlType() As String
        Get
            Return m_ControlType
        End Get
        Set(ByVal Value As String)
            m_ControlType = Value
        End Set
    End Property

    Public Property Absorptivity() As String
        Get
            Return m_Absorptivity
        End Get
        Set(ByVal Value As String)
            m_Absorptivity = Value
        End Set
    End Property

    Public Property ShadingFactor() As Single
        Get
            Return m_ShadingFactor
        End Get
        Set(ByVal Value As Single)
            m_ShadingFactor = Value
        End Set
    End Property

    Public Property IndipendentFan() As Boolean
        Get
            Return m_IndipendentFan
        End Get
        Set(ByVal Value As Boolean)
            m_IndipendentFan = Value
        End Set
    End Property

    Public Property Supply_SFP_UseDefault() As Boolean
        Get
            Return m_Supply_SFP_UseDefault
        End Get
        Set(ByVal Value As Boolean)
            m_Supply_SFP_UseDefault = Value
        End Set
    End Property

    Public Property Supply_SFP_UserInput() As Single
        Get
            Return m_Supply_SFP_UserInput
        End Get
        Set(ByVal Value As Single)
            m_Supply_SFP_UserInput = Value
        End Set
    End Property

    Public Property DesignAirFlowRate_UseDefault() As Boolean
        Get
            Return m_DesignAirFlowRate_UseDefault
        End Get
        Set(ByVal Value As Boolean)
            m_DesignAirFlowRate_UseDefault = Value
        End Set
    End Property

    Public Property DesignAirFlowRate_UserInput() As Single
        Get
            Return m_DesignAirFlowRate_UserInput
        End Get
        Set(ByVal Value As Single)
            m_DesignAirFlowRate_UserInput = Value
        End Set
    End Property
End Class

''' <summary>
''' Owns the list of clsZoneTSC entries for a zone and writes it as a count followed by each entry.
''' </summary>
Public Class clsZoneTSCData

    Private m_ZoneTSCs As ArrayList

    Public Sub New()
        m_ZoneTSCs = New ArrayList()
    End Sub

    Public Function Clone() As clsZoneTSCData
        Return CloneZoneTSCData(Me)
    End Function

    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)
        ' The count prefix tells Deserialize how many entries to read back.
        formatter.Serialize(stream, m_ZoneTSCs.Count)

        For i As Integer = 0 To m_ZoneTSCs.Count - 1
            CType(m_ZoneTSCs(i), clsZoneTSC).Serialize(formatter, stream)
        Next
    End Sub

    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)
        ' Old entries are cleaned and replaced by a new empty list, so loading never adds to
        ' existing data.
        CleanUpZoneTSCs(True)

        ' Streams below version 39 carry no zone collector data, so the list stays empty and
        ' nothing is read.
        If g_VersionNumber >= 39 Then
            Dim newCount As Integer = formatter.Deserialize(stream)

            Dim pZoneTSC As clsZoneTSC
            ' Runs from 1 to newCount, so a stored count of 0 adds nothing.
            For i As Integer = 1 To newCount
                pZoneTSC = New clsZoneTSC()
                pZoneTSC.Deserialize(formatter, stream)
                m_ZoneTSCs.Add(pZoneTSC)
            Next
        End If

    End Sub

    ''' <summary>
    ''' The setter swaps in the given list without cleaning the old one and accepts Nothing.
    ''' </summary>
    Public Property ZoneTSCs() As ArrayList
        Get
            Return m_ZoneTSCs
        End Get
        Set(ByVal value As ArrayList)
            m_ZoneTSCs = value
        End Set
    End Property

    ''' <summary>
    ''' After this call the list reference is Nothing, so ZoneTSCs returns Nothing until it is set
    ''' again or Deserialize runs.
    ''' </summary>
    Public Sub CleanUp()
        CleanUpZoneTSCs(False)
    End Sub

    ''' <summary>
    ''' Cleans each entry and clears the list, then drops the reference; a new empty list is created
    ''' only when pCreateNewEmptyCollection is True.
    ''' </summary>
    Private Sub CleanUpZoneTSCs(ByVal pCreateNewEmptyCollection As Boolean)

        If m_ZoneTSCs Is Nothing = False Then


            Dim pZoneTSC As clsZoneTSC
            For i As Integer = 0 To m_ZoneTSCs.Count - 1

                ' Each item is cast to clsZoneTSC, so any other object in the list raises a cast
                ' error here.
                pZoneTSC = CType(m_ZoneTSCs(i), clsZoneTSC)
                If Not pZoneTSC Is Nothing Then
                    pZoneTSC.CleanUp()
                End If

            Next i
            m_ZoneTSCs.Clear()
        End If

        m_ZoneTSCs = Nothing

        If pCreateNewEmptyCollection Then
            m_ZoneTSCs = New ArrayList()
        End If

    End Sub
End Class

''' <summary>
''' Links a collector type name to the percentage of a zone it applies to.
''' </summary>
Public Class clsZoneTSC
    Private m_TSCType As String = ""
    Private m_ZonePercentage As Single = 0

    Public Sub New()

    End Sub

    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)
        ' Type first, then percentage; Deserialize reads the two values in that order.
        formatter.Serialize(stream, m_TSCType)
        formatter.Serialize(stream, m_ZonePercentage)
    End Sub

    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)

        m_TSCType = formatter.Deserialize(stream)
        m_ZonePercentage = formatter.Deserialize(stream)

    End Sub

    Public Function Clone() As clsZoneTSC
        Return CloneZoneTSC(Me)
    End Function

    ''' <summary>
    ''' Clears only the type name; the percentage keeps its value.
    ''' </summary>
    Public Sub CleanUp()
        m_TSCType = Nothing
    End Sub

    Public Property TSCType() As String
        Get
            Return m_TSCType
        End Get
        Set(ByVal Value As String)
            m_TSCType = Value
        End Set
    End Property

    Public Property ZonePercentage() As Single
        Get
            Return m_ZonePercentage
        End Get
        Set(ByVal Value As Single)
            m_ZonePercentage = Value
        End Set
    End Property
End Class

''' <summary>
''' Carries no fields, so Serialize and Deserialize neither write nor read anything and add no bytes
''' to the stream.
''' </summary>
Public Class clsTSCOnSurfaceSettings

    Public Function Clone() As clsTSCOnSurfaceSettings
        Return CloneTSCOnSurfaceSettings(Me)
    End Function

    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)

    End Sub

    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As IO.Stream)

    End Sub

    Public Sub NewTSCOnSurfaceSettings()

    End Sub

    ''' <summary>
    ''' The constructor only calls NewTSCOnSurfaceSettings, which has an empty body.
    ''' </summary>
    Public Sub New()
        Call NewTSCOnSurfaceSettings()
    End Sub

    Public Sub CleanUp()

    End Sub

End Class
