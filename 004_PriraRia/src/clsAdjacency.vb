Imports System.Math

Public Class clsAdjacency
    Public ThisZoneName As String                  'The zone that this adjacency is part of
    Public AdjacentZoneName As String              'The zone that is adjacent to this zone
    Public ThisSurfaceNumber As Integer       'Surface number that this adjacency is part of
    Public AdjacentSurfaceNumber As Integer       'Surface number that this zone is adjacent to
    Public ThisSurfacePartNumber As Integer   'Surface part number that this material has been split into
    Public AreaInMetres As Single              'Area of this adjacency
    Public UniqueID As Integer                'A unique number for this adjacency

    Public AreaPolygons2D As New ArrayList        'Area polygons in 2D, identifying this adjacency

    Public MaterialAdjacencyGpcPolygon As New GpcWrapper.Polygon 'If this adjacency is a material definition of thickness, thenthis records the polygon countour of the material adjacency, in 2D projected on the surfaces plane

    Public AreaInMetresCalcCorrected As Boolean = False   'Use to record if the area has been corrected
    Public AreaInMetresCalcValueOriginal As Single = 0    'Use to record what the areas value was before it got corrected.

    ''' <summary>
    ''' Records that this adjacencies area is as its calculated value (not edited)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AreaInMetresSetOriginalToCalculated()
        AreaInMetresCalcValueOriginal = AreaInMetres
    End Sub

    Public Function IsAdjacencyOfSurfacePartBasedOnSurfaceAdjacency(ByRef pSurfaceAdjacency As clsAdjacency) As Boolean
        Dim bReturn As Boolean

        bReturn = (Me.ThisZoneName = pSurfaceAdjacency.ThisZoneName And
                   Me.AdjacentZoneName = pSurfaceAdjacency.AdjacentZoneName And
                   Me.ThisSurfaceNumber = pSurfaceAdjacency.ThisSurfaceNumber And
                   Me.AdjacentSurfaceNumber = pSurfaceAdjacency.AdjacentSurfaceNumber)

        Return bReturn
    End Function

    'Function to get the area of the adjacency in meters, calculated from its polygons
    Public Function GetAreaInMetresDefaultFromPolygons() As Single
        Dim fReturn As Single = 0

        'If this is NOT a material adjacency, then calculate its area based on the maximum polygon pattern 
        If IsMaterialAdjacency() = False Then
            Dim pPolygon As New PriraRia.GpcWrapper.Polygon
            Dim iLoop1 As Integer
            Dim pVertexList As PriraRia.GpcWrapper.VertexList
            Dim ptf2DPoints() As PointF

            For iLoop1 = 0 To AreaPolygons2D.Count - 1
                ptf2DPoints = CType(AreaPolygons2D.Item(iLoop1), PointF())
                pVertexList = New GpcWrapper.VertexList(ptf2DPoints)
                pPolygon.AddContour(pVertexList, False)
            Next

            fReturn = pPolygon.GetAreaInMetres
        Else
            'Must be as adjacency is a material adjacency, us the defined polygon to calculate the area.
            fReturn = MaterialAdjacencyGpcPolygon.GetAreaInMetres()
        End If

        Return fReturn
    End Function

    Public Function IsEditedManually() As Boolean
        Dim dbNewValue, dbOriginalValue As Double
        Dim iRoundDecimalPlaces As Integer
        Dim bReturn As Boolean

        'Set basic values for compare
        iRoundDecimalPlaces = 3
        bReturn = False

        dbNewValue = Math.Round(Me.AreaInMetres, iRoundDecimalPlaces)
        dbOriginalValue = Math.Round(Me.AreaInMetresCalcValueOriginal, iRoundDecimalPlaces)

        'Make comparisons
        If (dbNewValue <> dbOriginalValue) Then
            bReturn = True
        End If

        Return bReturn
    End Function

    Public Function IsCorrectedDuringCalc() As Boolean
        Dim bReturn As Boolean = False

        bReturn = AreaInMetresCalcCorrected

        Return bReturn
    End Function

    'Function to get the width of the adjacency in meters.  
    Public Function GetWidthInMetres() As Single
        Dim fReturn As Single = 0

        'If this is NOT a material adjacency, then calculate its width based on the maximum polygon pattern 
        If IsMaterialAdjacency() = False Then
            Dim pPolygon As New PriraRia.GpcWrapper.Polygon
            Dim iLoop1 As Integer
            Dim pVertexList As PriraRia.GpcWrapper.VertexList
            Dim ptf2DPoints() As PointF

            For iLoop1 = 0 To AreaPolygons2D.Count - 1
                ptf2DPoints = CType(AreaPolygons2D.Item(iLoop1), PointF())
                pVertexList = New GpcWrapper.VertexList(ptf2DPoints)
                pPolygon.AddContour(pVertexList, False)
            Next

            fReturn = pPolygon.GetWidthInMetres
        Else
            'Must be as adjacency is a material adjacency, us the defined polygon to calculate the width.
            fReturn = MaterialAdjacencyGpcPolygon.GetWidthInMetres()
        End If

        Return fReturn
    End Function

    'Function to get the height of the adjacency in meters.  
    Public Function GetHeightInMetres() As Single
        Dim fReturn As Single = 0

        'If this is NOT a material adjacency, then calculate its height based on the maximum polygon pattern 
        If IsMaterialAdjacency() = False Then
            Dim pPolygon As New PriraRia.GpcWrapper.Polygon
            Dim iLoop1 As Integer
            Dim pVertexList As PriraRia.GpcWrapper.VertexList
            Dim ptf2DPoints() As PointF

            For iLoop1 = 0 To AreaPolygons2D.Count - 1
                ptf2DPoints = CType(AreaPolygons2D.Item(iLoop1), PointF())
                pVertexList = New GpcWrapper.VertexList(ptf2DPoints)
                pPolygon.AddContour(pVertexList, False)
            Next

            fReturn = pPolygon.GetHeightInMetres
        Else
            'Must be as adjacency is a material adjacency, us the defined polygon to calculate the height.
            fReturn = MaterialAdjacencyGpcPolygon.GetHeightInMetres()
        End If

        Return fReturn
    End Function



    'Routine to reset an adjacency's variables when it is no longer in use so that
    'its memory is free
    Public Sub CleanUp()
        ThisZoneName = vbNullString
        AdjacentZoneName = vbNullString

        If AreaPolygons2D IsNot Nothing Then
            AreaPolygons2D.Clear()
        End If
        AreaPolygons2D = Nothing

        If MaterialAdjacencyGpcPolygon IsNot Nothing Then
            MaterialAdjacencyGpcPolygon.CleanUp()
        End If
        MaterialAdjacencyGpcPolygon = Nothing
    End Sub


    'Constructor
    Public Sub New(ByVal pThisZone As clsZone, ByVal pAdjacentZone As clsZone, _
                   ByVal pThisSurfaceNumber As Integer, ByVal pAdjacentSurfaceNumber As Integer, _
                   ByVal pAreaPolygons2D As ArrayList, ByVal pAbstractArea As Single, ByVal pThisSurfacePartNumber As Integer)

        Me.ThisZoneName = pThisZone.Name
        Me.AdjacentZoneName = pAdjacentZone.Name
        Me.ThisSurfaceNumber = pThisSurfaceNumber
        Me.AdjacentSurfaceNumber = pAdjacentSurfaceNumber
        Me.ThisSurfacePartNumber = pThisSurfacePartNumber
        Me.UniqueID = g_GlobalAdjacencyNumberID                        'Allocate a unique number to this adjacency
        g_GlobalAdjacencyNumberID += 1                                    'Increment in readyness for the next adjacency
        Me.AreaInMetres = ConvertAbstractSquaredToMetresSquared(pAbstractArea)
        Me.AreaPolygons2D = pAreaPolygons2D
        Me.MaterialAdjacencyGpcPolygon = New GpcWrapper.Polygon
        Me.AreaInMetresCalcCorrected = False
        Me.AreaInMetresCalcValueOriginal = 0
    End Sub

    'Constructor - if the material has more than 1 layer in it
    Public Sub New(ByVal pThisZone As clsZone, _
                   ByVal pThisSurfaceNumber As Integer, _
                   ByVal pAbstractAreaInMetres As Single, _
                   ByVal pMaterialAdjacencyGpcPolygon As GpcWrapper.Polygon, ByVal pThisSurfacePartNumber As Integer)

        Me.ThisZoneName = pThisZone.Name
        Me.AdjacentZoneName = "" 'there is no adjacent zone
        Me.ThisSurfaceNumber = pThisSurfaceNumber
        Me.AdjacentSurfaceNumber = -1   'Set adjacent surface(of the material adjacency) to be -1 to clearly indicate that this is different to an 'Adjacency'
        Me.ThisSurfacePartNumber = pThisSurfacePartNumber
        Me.AreaInMetres = pAbstractAreaInMetres
        Me.UniqueID = g_GlobalAdjacencyNumberID                        'Allocate a unique number to this adjacency
        g_GlobalAdjacencyNumberID += 1                                    'Increment in readyness for the next adjacency

        Me.MaterialAdjacencyGpcPolygon = pMaterialAdjacencyGpcPolygon
        Me.AreaInMetresCalcCorrected = False
        Me.AreaInMetresCalcValueOriginal = 0
    End Sub

    'Constructor
    Public Sub New()
    End Sub

    'Use to test if this adjacency defines a valid adjacency on a surface
    'If the area is too small, then it is not valid
    Public Function IsValidAdjacency() As Boolean
        Dim bReturn As Boolean

        bReturn = (AreaInMetres >= 0.01)

        Return bReturn
    End Function


    'Save this object to a file stream
    Sub Serialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        formatter.Serialize(stream, Me.ThisZoneName)
        formatter.Serialize(stream, Me.AdjacentZoneName)
        formatter.Serialize(stream, Me.ThisSurfaceNumber)
        formatter.Serialize(stream, Me.AdjacentSurfaceNumber)
        formatter.Serialize(stream, Me.AreaInMetres)
        formatter.Serialize(stream, Me.UniqueID)

        'Serialise the AreaPolygons2D ArrayList
        formatter.Serialize(stream, Me.AreaPolygons2D)

        'Serialise the AdjacencyMaterialPolygon object
        Me.MaterialAdjacencyGpcPolygon.Serialize(formatter, stream)

        'Added in v0.0.48
        formatter.Serialize(stream, Me.ThisSurfacePartNumber)

        'Added in v0.0.54
        formatter.Serialize(stream, Me.AreaInMetresCalcCorrected)
        formatter.Serialize(stream, Me.AreaInMetresCalcValueOriginal)

    End Sub

    'Open this object from a file stream
    Sub Deserialize(ByVal formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, ByVal stream As System.IO.Stream)
        Me.ThisZoneName = formatter.Deserialize(stream)
        Me.AdjacentZoneName = formatter.Deserialize(stream)
        Me.ThisSurfaceNumber = formatter.Deserialize(stream)
        Me.AdjacentSurfaceNumber = formatter.Deserialize(stream)
        Me.AreaInMetres = formatter.Deserialize(stream)
        Me.UniqueID = formatter.Deserialize(stream)

        If g_VersionNumber >= 24 Then
            Me.AreaPolygons2D = CType(formatter.Deserialize(stream), ArrayList)
            Me.MaterialAdjacencyGpcPolygon = New GpcWrapper.Polygon
            Me.MaterialAdjacencyGpcPolygon.Deserialize(formatter, stream)
        Else
            Me.AreaPolygons2D.Clear()
            Me.MaterialAdjacencyGpcPolygon = New GpcWrapper.Polygon
        End If


        If g_VersionNumber >= 48 Then
            Me.ThisSurfacePartNumber = formatter.Deserialize(stream)
        Else
            Me.ThisSurfacePartNumber = -1
        End If

        If g_VersionNumber >= 54 Then
            Me.AreaInMetresCalcCorrected = formatter.Deserialize(stream)
            Me.AreaInMetresCalcValueOriginal = formatter.Deserialize(stream)

            If g_VersionNumber < 58 Then
                Me.AreaInMetresCalcCorrected = False
                Me.AreaInMetresCalcValueOriginal = 0
            End If

        Else
            Me.AreaInMetresCalcCorrected = False
            Me.AreaInMetresCalcValueOriginal = 0
        End If

    End Sub

    Function IsMaterialAdjacency() As Boolean
        Dim bIsMaterialAdjacency As Boolean

        bIsMaterialAdjacency = (Me.AdjacentZoneName = "" Or Me.AdjacentSurfaceNumber = -1)

        Return bIsMaterialAdjacency
    End Function

    Function Clone() As PriraRia.clsAdjacency
        Dim pReturn As PriraRia.clsAdjacency
        pReturn = Nothing

        pReturn = CloneAdjacency(Me)
        Return pReturn
    End Function
End Class
