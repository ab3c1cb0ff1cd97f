Public Class clsTreeNodeTagData

#Region "Constants and Statics"

    Public Const eTreeNodeTypeString_Project As String = "Project"
    Public Const eTreeNodeTypeString_Layer As String = "Layer"
    Public Const eTreeNodeTypeString_Zone As String = "Zone"
    Public Const eTreeNodeTypeString_Surface As String = "Surface"
    Public Const eTreeNodeTypeString_Surface_Whole As String = "Surface_Whole"
    Public Const eTreeNodeTypeString_Surface_Part As String = "Surface_Part"
    Public Const eTreeNodeTypeString_Opening_Surface_Whole As String = "Opening_Surface_Whole"
    Public Const eTreeNodeTypeString_Opening_Surface_Part As String = "Opening_Surface_Part"
    Public Const eTreeNodeTypeString_Adjacency_Whole As String = "Adjacency_Whole"
    Public Const eTreeNodeTypeString_Adjacency_Part As String = "Adjacency_Part"
    Public Const eTreeNodeTypeString_TSCOnSurface_Whole As String = "TSCOnSurface_Whole"
    Public Const eTreeNodeTypeString_TSCOnSurface_Part As String = "TSCOnSurface_Part"
    Public Const eTreeNodeTypeString_UNDEFINED As String = "UNDEFINED"

#End Region

#Region "Attributes"

    'Basic
    Public NodeType As eTreeNodeType = eTreeNodeType.UNDEFINED
    Public LayerNumber As Integer = -1
    Public ZoneUniqueID As Integer = -1
    Public SurfaceIdx As Integer = -1
    Public SurfacePartNumber As Integer = -1
    Public AdjacencyUniqueID As Integer = -1
    Public OpeningIdx As Integer = -1
    Public OpeningType As clsOpening.eOpeningType = clsOpening.eOpeningType.Window

    'In Case We Need It
    Public ReferencedLayer As clsLayer = Nothing
    Public ReferencedZone As clsZone = Nothing
    Public ReferencedPolyhedron As clsPolyhedron = Nothing
    Public ReferencedSurface As clsSurface = Nothing
    Public ReferencedFace As clsFace = Nothing
    Public ReferencedSurfacePart As clsSurfacePart = Nothing
    Public ReferencedAdjacency As clsAdjacency = Nothing
    Public ReferencedOpening As clsOpening = Nothing
    Public ReferencedTSCOnSurface As clsTSCOnSurface = Nothing

#End Region

#Region "Properties"


    Public Function IsProjectNode() As Boolean
        Return (Me.NodeType = eTreeNodeType.Project)
    End Function

    Public Function IsLayerNode() As Boolean
        Return (Me.NodeType = eTreeNodeType.Layer)
    End Function

    Public Function IsZoneNode() As Boolean
        Return (Me.NodeType = eTreeNodeType.Zone)
    End Function

    Public Function IsSurfaceNodeSurfaceMain() As Boolean
        Return (Me.NodeType = eTreeNodeType.Surface)
    End Function


    Public Function IsSurfaceNodeSurfaceMainOrWhole() As Boolean
        Return ((Me.NodeType = eTreeNodeType.Surface) Or (Me.NodeType = eTreeNodeType.Surface_Whole))
    End Function

    Public Function IsSurfaceNodeSurfaceWhole() As Boolean
        Return (Me.NodeType = eTreeNodeType.Surface_Whole)
    End Function

    Public Function IsSurfaceNodeSurfacePart() As Boolean
        Return (Me.NodeType = eTreeNodeType.Surface_Part)
    End Function

    Public Function IsSurfaceNodeSurfaceAnyType() As Boolean
        Return ((Me.NodeType = eTreeNodeType.Surface) Or (Me.NodeType = eTreeNodeType.Surface_Part) Or (Me.NodeType = eTreeNodeType.Surface_Whole))
    End Function


    Public Function IsOpeningNodeSurfaceWhole() As Boolean
        Return (Me.NodeType = eTreeNodeType.Opening_Surface_Whole)
    End Function

    Public Function IsTSCOnSurfaceNodeSurfaceWhole() As Boolean
        Return (Me.NodeType = eTreeNodeType.TSCOnSurface_Whole)
    End Function

    Public Function IsAdjacencyNodeAnyType() As Boolean
        Return (Me.NodeType = eTreeNodeType.Adjacency_Part Or Me.NodeType = eTreeNodeType.Adjacency_Whole)
    End Function

    Public Function IsAdjacencyNodeSurfaceWhole() As Boolean
        Return (Me.NodeType = eTreeNodeType.Adjacency_Whole)
    End Function

    Public Function IsAdjacencyNodeSurfacePart() As Boolean
        Return (Me.NodeType = eTreeNodeType.Adjacency_Part)
    End Function


    Public Sub ClearReferencedObjects()
        Me.ReferencedLayer = Nothing
        Me.ReferencedZone = Nothing
        Me.ReferencedSurface = Nothing
        Me.ReferencedFace = Nothing
        Me.ReferencedSurfacePart = Nothing
        Me.ReferencedAdjacency = Nothing
        Me.ReferencedOpening = Nothing
        Me.ReferencedTSCOnSurface = Nothing
    End Sub

    Public Sub SetReferencedObjects()
        Me.ClearReferencedObjects()

        If (IsReferencingLayer()) Then
            If (Me.LayerNumber <> -1) Then
                ReferencedLayer = GetLayerByLayerNumber(Me.LayerNumber)

                If (IsReferencingZone()) Then
                    If ((Me.ReferencedLayer IsNot Nothing) AndAlso (Me.ZoneUniqueID <> -1)) Then
                        Me.ReferencedZone = Me.ReferencedLayer.GetZoneByUniqueID(Me.ZoneUniqueID)

                        If Me.ReferencedZone IsNot Nothing Then
                            Me.ReferencedPolyhedron = Me.ReferencedZone.Polyhedron

                            If (IsReferencingSurface()) Then
                                If Me.SurfaceIdx <> -1 Then
                                    Me.ReferencedSurface = DirectCast(Me.ReferencedZone.Surfaces(Me.SurfaceIdx), clsSurface)
                                    Me.ReferencedFace = DirectCast(Me.ReferencedZone.Polyhedron.Faces(Me.SurfaceIdx), clsFace)
                                End If
                            End If


                            If (Not IsReferencingSurfacePart()) Then
                                If ((Me.ReferencedSurface IsNot Nothing) AndAlso (Me.ReferencedFace IsNot Nothing)) Then

                                    '' Adjacency Specific
                                    If (IsReferencingAdjacencySurfaceWhole()) Then
                                        If (Me.AdjacencyUniqueID <> -1) Then
                                            Me.ReferencedAdjacency = Me.ReferencedZone.GetAdjacencyByAdjacencyUniqueID(Me.AdjacencyUniqueID)
                                        End If
                                    End If

                                    '' Opening Specific
                                    If (IsReferencingOpeningSurfaceWhole()) Then
                                        If (Me.OpeningIdx <> -1) Then
                                            Me.ReferencedOpening = DirectCast(Me.ReferencedSurface.Openings(Me.OpeningIdx), clsOpening)
                                        End If
                                    End If

                                    If (IsReferencingTSCOnSurfaceSurfaceWhole()) Then
                                        Me.ReferencedTSCOnSurface = Me.ReferencedSurface.TSCOnSurface
                                    End If

                                End If

                            Else
                                If ((Me.ReferencedSurface IsNot Nothing) AndAlso (Me.ReferencedFace IsNot Nothing)) Then
                                    If (IsReferencingSurfacePart()) Then

                                        If (Me.SurfacePartNumber <> -1) Then
                                            Me.ReferencedSurfacePart = Me.ReferencedSurface.PartForPartNumber(Me.SurfacePartNumber)

                                            If Me.ReferencedSurfacePart IsNot Nothing Then
                                                '' Adjacency Specific
                                                If (IsReferencingAdjacencySurfacePart()) Then
                                                    If (Me.AdjacencyUniqueID <> -1) Then
                                                        Me.ReferencedAdjacency = Me.ReferencedSurfacePart.GetAdjacencyByAdjacencyUniqueID(Me.AdjacencyUniqueID)
                                                    End If
                                                End If

                                                '' Opening Specific
                                                If (IsReferencingOpeningSurfacePart()) Then
                                                    If (OpeningIdx <> -1) Then
                                                        Me.ReferencedOpening = DirectCast(Me.ReferencedSurfacePart.OpeningsForThisSurfacePart(Me.OpeningIdx), clsOpening)
                                                    End If
                                                End If

                                                If (IsReferencingTSCOnSurfaceSurfacePart()) Then
                                                    Me.ReferencedTSCOnSurface = Me.ReferencedSurfacePart.TSCOnSurfaceForThisSurfacePart
                                                End If
                                            End If
                                        End If

                                    End If
                                End If
                            End If

                        End If
                    End If
                End If

            End If
        End If


    End Sub

#End Region

#Region "Methods"

    Public Sub New(ByVal pNode As TreeNode)
        Me.Clean()

        If (pNode IsNot Nothing) Then
            If (pNode.Tag IsNot Nothing) Then
                If (TypeOf (pNode.Tag) Is String) Then
                    Dim lNodeTagString As String = CType(pNode.Tag, String)
                    Me.ParseNodeTagString(lNodeTagString)

                Else
                    Throw New Exception("Treeview - Node has invalid data")
                End If
            Else
                Throw New Exception("Treeview - Node has no data")
            End If
        End If
    End Sub

    Public Sub Clean()
        Me.NodeType = eTreeNodeType.UNDEFINED
        Me.LayerNumber = -1
        Me.ZoneUniqueID = -1
        Me.SurfaceIdx = -1
        Me.SurfacePartNumber = -1
        Me.AdjacencyUniqueID = -1
        Me.OpeningIdx = -1
        Me.OpeningType = clsOpening.eOpeningType.Window
    End Sub

    Private Sub ParseNodeTagString(ByVal pNodeTagString As String)
        Me.Clean()

        Dim lParam As String = Nothing
        Dim lParamValues() As String = Nothing
        Dim lParamValue As String = Nothing
        Dim lCharsToSplit() As Char = {"|"c, "="c}
        Dim i As Integer
        Dim lParamUC As String
        Dim lParamValueUC As String

        If (pNodeTagString IsNot Nothing) AndAlso (pNodeTagString <> "") Then
            lParamValues = pNodeTagString.Split(lCharsToSplit)

            If ((lParamValues IsNot Nothing) AndAlso (lParamValues.Length > 0)) Then

                For i = 0 To lParamValues.Length - 1 Step 2
                    lParam = lParamValues(i)
                    lParamValue = lParamValues(i + 1)

                    lParamUC = lParam
                    Select Case lParamUC

                        Case "NODETYPE" : Me.NodeType = ConvertNodeTypeFromStringToEnum(lParamValue)
                        Case "LAYERNUMBER" : Me.LayerNumber = Integer.Parse(lParamValue)
                        Case "ZONEUNIQUEID" : Me.ZoneUniqueID = Integer.Parse(lParamValue)
                        Case "SURFACEIDX" : Me.SurfaceIdx = Integer.Parse(lParamValue)
                        Case "SURFACEPARTNUMBER" : Me.SurfacePartNumber = Integer.Parse(lParamValue)
                        Case "ADJACENCYUNIQUEID" : Me.AdjacencyUniqueID = Integer.Parse(lParamValue)
                        Case "OPENINGIDX" : Me.OpeningIdx = Integer.Parse(lParamValue)

                        Case "OPENINGTYPE"
                            lParamValueUC = lParamValue
                            Select Case lParamValueUC
                                Case clsOpening.eOpeningType.Door.ToString : Me.OpeningType = clsOpening.eOpeningType.Door
                                Case clsOpening.eOpeningType.Window.ToString : Me.OpeningType = clsOpening.eOpeningType.Window
                            End Select


                    End Select


                Next
            End If
        End If
    End Sub

    
    Private Function IsReferencingLayer() As Boolean
        Return ((Me.NodeType = eTreeNodeType.Layer) OrElse (Me.NodeType = eTreeNodeType.Zone) OrElse (Me.NodeType = eTreeNodeType.Surface) OrElse (Me.NodeType = eTreeNodeType.Surface_Whole) OrElse (Me.NodeType = eTreeNodeType.Surface_Part) OrElse (Me.NodeType = eTreeNodeType.Opening_Surface_Whole) OrElse (Me.NodeType = eTreeNodeType.Opening_Surface_Part) OrElse (Me.NodeType = eTreeNodeType.Adjacency_Whole) OrElse (Me.NodeType = eTreeNodeType.Adjacency_Part) OrElse (Me.NodeType = eTreeNodeType.TSCOnSurface_Part) OrElse (Me.NodeType = eTreeNodeType.TSCOnSurface_Whole))
    End Function

    Private Function IsReferencingZone() As Boolean
        Return ((Me.NodeType = eTreeNodeType.Zone) OrElse (Me.NodeType = eTreeNodeType.Surface) OrElse (Me.NodeType = eTreeNodeType.Surface_Whole) OrElse (Me.NodeType = eTreeNodeType.Surface_Part) OrElse (Me.NodeType = eTreeNodeType.Opening_Surface_Whole) OrElse (Me.NodeType = eTreeNodeType.Opening_Surface_Part) OrElse (Me.NodeType = eTreeNodeType.Adjacency_Whole) OrElse (Me.NodeType = eTreeNodeType.Adjacency_Part) OrElse (Me.NodeType = eTreeNodeType.TSCOnSurface_Part) OrElse (Me.NodeType = eTreeNodeType.TSCOnSurface_Whole))
    End Function

    Private Function IsReferencingSurface() As Boolean
        Return ((Me.NodeType = eTreeNodeType.Surface) OrElse (Me.NodeType = eTreeNodeType.Surface_Whole) OrElse (Me.NodeType = eTreeNodeType.Surface_Part) OrElse (Me.NodeType = eTreeNodeType.Opening_Surface_Whole) OrElse (Me.NodeType = eTreeNodeType.Opening_Surface_Part) OrElse (Me.NodeType = eTreeNodeType.Adjacency_Whole) OrElse (Me.NodeType = eTreeNodeType.Adjacency_Part) OrElse (Me.NodeType = eTreeNodeType.TSCOnSurface_Part) OrElse (Me.NodeType = eTreeNodeType.TSCOnSurface_Whole))
    End Function

    
    
    Private Function IsReferencingSurfacePart() As Boolean
        Return ((Me.NodeType = eTreeNodeType.Surface_Part) OrElse (Me.NodeType = eTreeNodeType.Opening_Surface_Part) OrElse (Me.NodeType = eTreeNodeType.Adjacency_Part) OrElse (Me.NodeType = eTreeNodeType.TSCOnSurface_Part))
    End Function

    Private Function IsReferencingOpeningSurfaceWhole() As Boolean
        Return (Me.NodeType = eTreeNodeType.Opening_Surface_Whole)
    End Function

    Private Function IsReferencingOpeningSurfacePart() As Boolean
        Return (Me.NodeType = eTreeNodeType.Opening_Surface_Part)
    End Function

    Private Function IsReferencingTSCOnSurfaceSurfaceWhole() As Boolean
        Return (Me.NodeType = eTreeNodeType.TSCOnSurface_Whole)
    End Function

    Private Function IsReferencingTSCOnSurfaceSurfacePart() As Boolean
        Return (Me.NodeType = eTreeNodeType.TSCOnSurface_Part)
    End Function


    Private Function IsReferencingAdjacencySurfaceWhole() As Boolean
        Return (Me.NodeType = eTreeNodeType.Adjacency_Whole)
    End Function

    Private Function IsReferencingAdjacencySurfacePart() As Boolean
        Return (Me.NodeType = eTreeNodeType.Adjacency_Part)
    End Function


    Public Overrides Function ToString() As String
        Dim lStr As String = ""

        Select Case Me.NodeType

            Case eTreeNodeType.Project : lStr = CreateTreeNodeTagString(Me.NodeType)

            Case eTreeNodeType.Layer : lStr = CreateTreeNodeTagString(Me.NodeType, "LAYERNUMBER", Me.LayerNumber)

            Case eTreeNodeType.Zone : lStr = CreateTreeNodeTagString(Me.NodeType, "LAYERNUMBER", Me.LayerNumber, "ZONEUNIQUEID", ZoneUniqueID)

            Case eTreeNodeType.Surface : lStr = CreateTreeNodeTagString(Me.NodeType, "LAYERNUMBER", Me.LayerNumber, "ZONEUNIQUEID", ZoneUniqueID, "SURFACEIDX", Me.SurfaceIdx)

            Case eTreeNodeType.Surface_Whole : lStr = CreateTreeNodeTagString(Me.NodeType, "LAYERNUMBER", Me.LayerNumber, "ZONEUNIQUEID", ZoneUniqueID, "SURFACEIDX", Me.SurfaceIdx)

            Case eTreeNodeType.Surface_Part : lStr = CreateTreeNodeTagString(Me.NodeType, "LAYERNUMBER", Me.LayerNumber, "ZONEUNIQUEID", ZoneUniqueID, "SURFACEIDX", Me.SurfaceIdx, "SURFACEPARTNUMBER", Me.SurfacePartNumber)

            Case eTreeNodeType.Opening_Surface_Whole : lStr = CreateTreeNodeTagString(Me.NodeType, "LAYERNUMBER", Me.LayerNumber, "ZONEUNIQUEID", ZoneUniqueID, "SURFACEIDX", Me.SurfaceIdx, "SURFACEPARTNUMBER", -1, "OPENINGIDX", Me.OpeningIdx, "OPENINGTYPE", Me.OpeningType.ToString)

            Case eTreeNodeType.Opening_Surface_Part : lStr = CreateTreeNodeTagString(Me.NodeType, "LAYERNUMBER", Me.LayerNumber, "ZONEUNIQUEID", ZoneUniqueID, "SURFACEIDX", Me.SurfaceIdx, "SURFACEPARTNUMBER", Me.SurfacePartNumber, "OPENINGIDX", Me.OpeningIdx, "OPENINGTYPE", Me.OpeningType.ToString)

            Case eTreeNodeType.TSCOnSurface_Whole : lStr = CreateTreeNodeTagString(Me.NodeType, "LAYERNUMBER", Me.LayerNumber, "ZONEUNIQUEID", ZoneUniqueID, "SURFACEIDX", Me.SurfaceIdx, "SURFACEPARTNUMBER", -1)

            Case eTreeNodeType.TSCOnSurface_Part : lStr = CreateTreeNodeTagString(Me.NodeType, "LAYERNUMBER", Me.LayerNumber, "ZONEUNIQUEID", ZoneUniqueID, "SURFACEIDX", Me.SurfaceIdx, "SURFACEPARTNUMBER", Me.SurfacePartNumber)

            Case eTreeNodeType.Adjacency_Whole : lStr = CreateTreeNodeTagString(Me.NodeType, "LAYERNUMBER", Me.LayerNumber, "ZONEUNIQUEID", ZoneUniqueID, "SURFACEIDX", Me.SurfaceIdx, "SURFACEPARTNUMBER", -1, "ADJACENCYUNIQUEID", Me.AdjacencyUniqueID)

            Case eTreeNodeType.Adjacency_Part : lStr = CreateTreeNodeTagString(Me.NodeType, "LAYERNUMBER", Me.LayerNumber, "ZONEUNIQUEID", ZoneUniqueID, "SURFACEIDX", Me.SurfaceIdx, "SURFACEPARTNUMBER", Me.SurfacePartNumber, "ADJACENCYUNIQUEID", Me.AdjacencyUniqueID)

        End Select

        Return lStr
    End Function

    Shared Function ConvertNodeTypeFromEnumToString(ByVal pNodeType As eTreeNodeType) As String
        Dim lStr As String = eTreeNodeTypeString_UNDEFINED

        Select Case pNodeType

            Case eTreeNodeType.Project : lStr = eTreeNodeTypeString_Project
            Case eTreeNodeType.Layer : lStr = eTreeNodeTypeString_Layer
            Case eTreeNodeType.Zone : lStr = eTreeNodeTypeString_Zone

            Case eTreeNodeType.Surface : lStr = eTreeNodeTypeString_Surface
            Case eTreeNodeType.Surface_Whole : lStr = eTreeNodeTypeString_Surface_Whole
            Case eTreeNodeType.Surface_Part : lStr = eTreeNodeTypeString_Surface_Part
            Case eTreeNodeType.Opening_Surface_Whole : lStr = eTreeNodeTypeString_Opening_Surface_Whole
            Case eTreeNodeType.Opening_Surface_Part : lStr = eTreeNodeTypeString_Opening_Surface_Part
            Case eTreeNodeType.Adjacency_Whole : lStr = eTreeNodeTypeString_Adjacency_Whole
            Case eTreeNodeType.Adjacency_Part : lStr = eTreeNodeTypeString_Adjacency_Part
            Case eTreeNodeType.TSCOnSurface_Whole : lStr = eTreeNodeTypeString_TSCOnSurface_Whole
            Case eTreeNodeType.TSCOnSurface_Part : lStr = eTreeNodeTypeString_TSCOnSurface_Part

            Case Else : lStr = eTreeNodeTypeString_UNDEFINED

        End Select

        Return lStr
    End Function


    Shared Function ConvertNodeTypeFromStringToEnum(ByVal pNodeTypeString As String) As eTreeNodeType
        Dim lNodeType As eTreeNodeType = eTreeNodeType.UNDEFINED

        Select Case pNodeTypeString

            Case eTreeNodeTypeString_Project : lNodeType = eTreeNodeType.Project
            Case eTreeNodeTypeString_Layer : lNodeType = eTreeNodeType.Layer
            Case eTreeNodeTypeString_Zone : lNodeType = eTreeNodeType.Zone

            Case eTreeNodeTypeString_Surface : lNodeType = eTreeNodeType.Surface
            Case eTreeNodeTypeString_Surface_Whole : lNodeType = eTreeNodeType.Surface_Whole
            Case eTreeNodeTypeString_Surface_Part : lNodeType = eTreeNodeType.Surface_Part
            Case eTreeNodeTypeString_Opening_Surface_Whole : lNodeType = eTreeNodeType.Opening_Surface_Whole
            Case eTreeNodeTypeString_Opening_Surface_Part : lNodeType = eTreeNodeType.Opening_Surface_Part
            Case eTreeNodeTypeString_Adjacency_Whole : lNodeType = eTreeNodeType.Adjacency_Whole
            Case eTreeNodeTypeString_Adjacency_Part : lNodeType = eTreeNodeType.Adjacency_Part
            Case eTreeNodeTypeString_TSCOnSurface_Whole : lNodeType = eTreeNodeType.TSCOnSurface_Whole
            Case eTreeNodeTypeString_TSCOnSurface_Part : lNodeType = eTreeNodeType.TSCOnSurface_Part

            Case Else : lNodeType = eTreeNodeType.UNDEFINED
        End Select

        Return lNodeType
    End Function


    Public Shared Function CreateTreeNodeTagString(ByVal pNodeType As eTreeNodeType, ByVal ParamArray pParamsAdditional() As String) As String
        Dim lCountParams As Integer = 0
        Dim lParam As String = ""
        Dim lParamValue As String = ""
        Dim lNodeTypeStr As String
        Dim lSB As System.Text.StringBuilder
        Dim lResult As String = ""

        '' Create The Node Type String - Mandatory   
        lNodeTypeStr = ConvertNodeTypeFromEnumToString(pNodeType)

        '' Initialize StringBuilder
        lSB = New System.Text.StringBuilder()

        '' Create The NodeType String 
        lSB.Append("NODETYPE")
        lSB.Append("="c)
        lSB.Append(lNodeTypeStr)


        If (pParamsAdditional IsNot Nothing) Then
            lCountParams = pParamsAdditional.Length


            '' Check If Params Additional Is Valid
            If (lCountParams Mod 2 <> 0) Then
                Throw New Exception("basTreeview.CreateNodeTagString - Invalid Length For pParamsAdditional")
            End If


            '' Check If pParamsAdditional Has No Err
            For i = 1 To lCountParams - 1 Step 2
                lParam = pParamsAdditional(i - 1)
                lParamValue = pParamsAdditional(i - 1 + 1)
            Next
        End If


        For i = 1 To lCountParams - 1 Step 2
            lParam = pParamsAdditional(i - 1)
            lParamValue = pParamsAdditional(i - 1 + 1)

            '' Check If Params Additional Is Valid
            If (((lParam Is Nothing) OrElse (lParam = "")) Or ((lParamValue Is Nothing) OrElse (lParamValue = ""))) Then
                Throw New Exception("basTreeview.CreateNodeTagString - Invalid Empty Params!")
            End If

            '' When lParamValue Contains Any Of The Reserved Characters Like "|" Or "="c Then
            If (Not NoCharInStringExistInOtherString(lParamValue, "=|")) Then
                Throw New Exception("basTreeView.CreateNodeTagString - Invalid Param Value")
            End If

            '' Create Full String For Node
            lSB.Append("|"c)
            lSB.Append(lParam)
            lSB.Append("="c)
            lSB.Append(lParamValue)
        Next

        lResult = lSB.ToString()
        lSB = Nothing

        Return lResult
    End Function

#End Region

End Class
