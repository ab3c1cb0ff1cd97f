''' <summary>
''' Holds plain public fields for one surface part: percentage and area figures, two construction
''' names and a glazing aspect ratio, all zero or empty after New. Serialize and Deserialize move
''' the fields through a BinaryFormatter in one shared fixed order. Clone hands the object to
''' CloneSurfacePartFaceData to make its copy.
''' </summary>
Public Class clsSurfacePartFaceData
    ' Used when changing orientations to determine likely proportions of surface conditioned etc.
    Public GroundPercentageSurfacePart As Single
    Public ConditionedPercentageSurfacePart As Single
    Public UnheatedPercentageSurfacePart As Single
    Public StrongVentilationPercentageSurfacePart As Single
    Public FloorHoleAreaSurfacePart As Single
    Public FloorHolePercentageSurfacePart As Single
    Public FloorUnusedAreaSurfacePart As Single
    Public FloorUnusedPercentageSurfacePart As Single
    Public ExternalConstructionName As String
    Public InternalConstructionName As String
    Public GlazingAspectRatio As Double 'VERSION 1.7_46

    Public Sub New()
        GroundPercentageSurfacePart = 0
        ConditionedPercentageSurfacePart = 0
        UnheatedPercentageSurfacePart = 0
        StrongVentilationPercentageSurfacePart = 0
        FloorHoleAreaSurfacePart = 0
        FloorHolePercentageSurfacePart = 0
        FloorUnusedAreaSurfacePart = 0
        FloorUnusedPercentageSurfacePart = 0
        ExternalConstructionName = ""
        InternalConstructionName = ""
        GlazingAspectRatio = 0
    End Sub

    ''' <summary>
    ''' Sets only the two name strings to Nothing. The eight percentage and area fields and
    ''' GlazingAspectRatio keep their values.
    ''' </summary>
    Public Sub CleanUp()
        ExternalConstructionName = Nothing
        InternalConstructionName = Nothing
    End Sub

    ''' <summary>
    ''' The order written here is the stream format. GlazingAspectRatio comes last, which lets
    ''' Deserialize skip it for older streams without disturbing the ten fields before it.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        formatter.Serialize(stream, GroundPercentageSurfacePart)
        formatter.Serialize(stream, ConditionedPercentageSurfacePart)
        formatter.Serialize(stream, UnheatedPercentageSurfacePart)
        formatter.Serialize(stream, StrongVentilationPercentageSurfacePart)
        formatter.Serialize(stream, FloorHoleAreaSurfacePart)
        formatter.Serialize(stream, FloorHolePercentageSurfacePart)
        formatter.Serialize(stream, FloorUnusedAreaSurfacePart)
        formatter.Serialize(stream, FloorUnusedPercentageSurfacePart)
        formatter.Serialize(stream, ExternalConstructionName)
        formatter.Serialize(stream, InternalConstructionName)
        formatter.Serialize(stream, GlazingAspectRatio)
    End Sub

    Public Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        GroundPercentageSurfacePart = formatter.Deserialize(stream)
        ConditionedPercentageSurfacePart = formatter.Deserialize(stream)
        UnheatedPercentageSurfacePart = formatter.Deserialize(stream)
        StrongVentilationPercentageSurfacePart = formatter.Deserialize(stream)
        FloorHoleAreaSurfacePart = formatter.Deserialize(stream)
        FloorHolePercentageSurfacePart = formatter.Deserialize(stream)
        FloorUnusedAreaSurfacePart = formatter.Deserialize(stream)
        FloorUnusedPercentageSurfacePart = formatter.Deserialize(stream)
        ExternalConstructionName = formatter.Deserialize(stream)
        InternalConstructionName = formatter.Deserialize(stream)
        ' GlazingAspectRatio is read only when g_VersionNumber is 47 or more. At 46 or below the
        ' stream ends after InternalConstructionName, and the ratio is set to 0, the same value
        ' New gives.
        If g_VersionNumber >= 47 Then 'VERSION 1.7_46
            GlazingAspectRatio = formatter.Deserialize(stream)
        Else
            GlazingAspectRatio = 0
        End If
    End Sub
    ''' <summary>
    ''' Returns whatever CloneSurfacePartFaceData builds from this object, so the copying rules live
    ''' in that function rather than in this class.
    ''' </summary>
    Public Function Clone() As clsSurfacePartFaceData
        Clone = CloneSurfacePartFaceData(Me)
    End Function

End Class
