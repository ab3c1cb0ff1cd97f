' Holds one numbered layer of zones, with a flag and a number for use as a shadow layer, and draws
' the layer's origin marker as dashed lines. Zone lookups scan the Zones list by unique ID or by
' name and return the first match or Nothing. Serialize writes the shadow flag, the shadow layer
' number, the zone count and each zone. Deserialize reads them back in that order into a cleared
' list, and it takes the layer number from its argument rather than from the stream. Cleanup
' passes down to each zone before the list is emptied.
Imports Tao.OpenGl
Imports Tao.Platform.Windows
Imports System.Drawing
Imports System.IO

Public Class clsLayer
  Const DEFAULT_LAYER_HEIGHT As Single = 3 ' metres
  Private m_iLayerNumber As Integer
  ''' <summary>
  ''' The list is zero-based, while the Zone property takes a one-based position.
  ''' </summary>
  Public Zones As ArrayList
  Public ShadowLayer As Boolean
  Public ShadowLayerNumber As Integer
  Private m_AbstractOriginMarker As PointF
  Private m_NumberOfZones As Integer

  Public Sub New(ByVal iLayerNumber As Integer)
    m_iLayerNumber = iLayerNumber
    Zones = New ArrayList
  End Sub

  Public Sub DistributeAdjacenciesToSurfacesForAllZones()
    Dim cZone As clsZone
    Dim i As Integer
    For i = 0 To Zones.Count - 1
      cZone = Zones(i)
      cZone.DistributeAdjacenciesToSurfaces()
    Next
  End Sub

  Public Function GetZoneByUniqueID(ByVal pZoneUniqueID As Integer) As clsZone
    Dim cZone As clsZone, i As Integer
    Dim pFoundZone As clsZone = Nothing
    For i = 0 To Zones.Count - 1
      cZone = CType(Zones(i), clsZone)
      ' Nothing entries are skipped, and Exit For makes the first zone with that ID win.
      If Not cZone Is Nothing Then
        If cZone.UniqueID = pZoneUniqueID Then
          pFoundZone = cZone
          Exit For
        End If
      End If
    Next
    Return pFoundZone
  End Function

  Public Function GetZoneByZoneName(ByVal pZoneName As String) As clsZone
    Dim cZone As clsZone, i As Integer
    Dim pFoundZone As clsZone = Nothing
    For i = 0 To Zones.Count - 1
      cZone = CType(Zones(i), clsZone)
      If Not cZone Is Nothing Then
        ' The shared String.Equals compares ordinally and with case, so "Office" and "office" do
        ' not match.
        If String.Equals(cZone.Name, pZoneName) Then
          pFoundZone = cZone
          Exit For
        End If
      End If
    Next
    Return pFoundZone
  End Function

    ' CleanUp Zones of layer
    Public Sub CleanUp()
        CleanUpZones()
    End Sub

    Public Sub CleanUpZones(Optional ByVal pCreateNewEmptyCollection As Boolean = False)
        If Not (Zones Is Nothing) Then
            ' invoke dispose codes of all zones
            Dim cZone As clsZone
            Dim i As Integer
            For i = 0 To Zones.Count - 1
                cZone = CType(Zones(i), clsZone)
                If Not (cZone Is Nothing) Then
                    cZone.CleanUp()
                End If
            Next
            ' dispose of Zones collection
            Zones.Clear()
        End If
        ' Without the flag Zones is left as Nothing, so AddZone, the lookups and Deserialize need
        ' a new list before they run again.
        Zones = Nothing
        If pCreateNewEmptyCollection Then
            Zones = New ArrayList
        End If
    End Sub

  Public ReadOnly Property LayerNumber() As Integer
    Get
      Return m_iLayerNumber
    End Get
  End Property

  Public Property Zone(ByVal i As Integer) As clsZone
    Get
      ' Position 1 maps to list index 0. Position 0, or a position past the count, raises
      ' ArgumentOutOfRangeException from the ArrayList.
      Zone = CType(Zones(i - 1), clsZone)
    End Get
    Set(ByVal Value As clsZone)
      Zones(i - 1) = Value
    End Set
  End Property
  Public Sub AddZone(ByVal cZone As clsZone)
    Zones.Add(cZone)
  End Sub

  Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, _
                       ByVal stream As System.IO.Stream, _
                       ByVal pIncludeZoneGUID As Boolean)
    Dim i As Integer, cZone As clsZone
    formatter.Serialize(stream, Me.ShadowLayer)
    formatter.Serialize(stream, Me.ShadowLayerNumber)

    If Zones Is Nothing Then
      ' A missing list is written as a count of 0, so Deserialize reads back an empty layer
      ' instead of failing.
      formatter.Serialize(stream, 0)
    Else
      formatter.Serialize(stream, Zones.Count)
      For i = 1 To Zones.Count
        cZone = CType(Zones(i - 1), clsZone)
        cZone.Serialize(formatter, stream, pIncludeZoneGUID)
      Next
    End If
  End Sub

    Public Sub Deserialize(ByVal Transforms As clsTransforms, ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream, ByVal iLayerNumber As Integer, ByVal pIncludeZoneGUID As Boolean, ByRef pZoneActivityMapErrors As clsZoneActivityMapErrorList)
        Dim i As Integer, cZone As clsZone
        m_iLayerNumber = iLayerNumber
        Me.ShadowLayer = formatter.Deserialize(stream)
        Me.ShadowLayerNumber = formatter.Deserialize(stream)
        m_NumberOfZones = formatter.Deserialize(stream)
        ' Zones must already exist at this point, and the count read above sets how many zones
        ' follow in the stream.
        Zones.Clear()

        For i = 1 To m_NumberOfZones
            cZone = New clsZone
            cZone.Deserialize(Transforms, formatter, stream, iLayerNumber, pIncludeZoneGUID, pZoneActivityMapErrors)
            Zones.Add(cZone)
        Next

    End Sub

  Public Sub DrawOrigin(ByVal Transforms As clsTransforms, ByVal g As Graphics)
    Dim p1, p2 As PointF
    ' PointF is a structure, so the transform works on a local copy and the stored marker keeps
    ' its abstract coordinates.
    Dim pWorldOriginMarkder As PointF = m_AbstractOriginMarker

    Transforms.TransformToWorldFromAbstract(pWorldOriginMarkder)

    Using pOriginPen As Pen = New Pen(ORIGIN_COLOUR, 1)
      With pOriginPen
        .DashStyle = Drawing.Drawing2D.DashStyle.Dash
      End With

      ' Each line runs from 0 to 1600 along one axis through the transformed marker. An
      ' OverflowException raised while drawing is swallowed, so only the origin lines are skipped.
      Try
        ' horizontal line
        p1 = New PointF(0, pWorldOriginMarkder.Y)
        p2 = New PointF(1600, pWorldOriginMarkder.Y)
        g.DrawLine(pOriginPen, p1, p2)

        ' vertical line
        p1 = New PointF(pWorldOriginMarkder.X, 0)
        p2 = New PointF(pWorldOriginMarkder.X, 1600)
        g.DrawLine(pOriginPen, p1, p2)

      Catch overflowExp As System.OverflowException
        ' Do nothing
      End Try
    End Using

  End Sub

  Public Function FindZoneByName(ByVal pZoneName As String) As clsZone

    Dim cZone As clsZone
    Dim i As Integer
    Dim pFoundZone As clsZone = Nothing

    For i = 0 To Zones.Count - 1
      cZone = CType(Zones(i), clsZone)
      If String.Equals(cZone.Name, pZoneName) Then
        pFoundZone = cZone
        Exit For
      End If
    Next
    Return pFoundZone

  End Function

End Class
