''' <summary>
''' Builds and maintains the building tree in the main form's tvBuilding control. The tree runs
''' project, layers, zones and surfaces; under each surface sit whole-surface or part nodes,
''' adjacencies, windows, doors and a solar collector. Every node gets a string tag from
''' clsTreeNodeTagData.CreateTreeNodeTagString, and most lookups, menu setup and icon refreshes read
''' identities back through clsTreeNodeTagData; ConvertTags and some finders parse captions such as
''' "Layer 3" instead. TreeView_RebuildTreeView creates the whole tree from
''' basGlobalSettings.Layers, while TreeView_RefreshSurfaceChildNodes keeps layer, zone and surface
''' nodes and regenerates only their children, using clsTreeViewExpandedState to restore expansion
''' by tag.
''' </summary>
Public Module basTreeView

    'INDEX FOR THE TREEVIEW IMAGES
    Private Const IMAGE_INDEX_TREEVIEW_ADJACENCY As Integer = 4 'Must match the ImageList index.
    Private Const IMAGE_INDEX_TREEVIEW_DOOR As Integer = 9 'Must match the ImageList index.
    ''' <summary>
    ''' Shared by layer nodes and by floor surfaces, so layers and floors always show the same icon.
    ''' </summary>
    Private Const IMAGE_INDEX_TREEVIEW_LAYER_FLOOR As Integer = 1 'Must match the ImageList index.
    Private Const IMAGE_INDEX_TREEVIEW_PROJECT As Integer = 0 'Must match the ImageList index.
    Private Const IMAGE_INDEX_TREEVIEW_ROOF_OR_CEILING As Integer = 5 'Must match the ImageList index.
    Private Const IMAGE_INDEX_TREEVIEW_SURFACEPARTS As Integer = 6 'Must match the ImageList index.
    Private Const IMAGE_INDEX_TREEVIEW_WALL As Integer = 3 'Must match the ImageList index.
    Private Const IMAGE_INDEX_TREEVIEW_WINDOW As Integer = 8 'Must match the ImageList index.
    ''' <summary>
    ''' Used for both MASTER and SLAVE zones; only NOTMERGED zones get the other zone icon.
    ''' </summary>
    Private Const IMAGE_INDEX_TREEVIEW_ZONE_MERGED As Integer = 7 'Must match the ImageList index.
    Private Const IMAGE_INDEX_TREEVIEW_ZONE_NOT_MERGED As Integer = 2 'Must match the ImageList index.
    ''' <summary>
    ''' Icon for solar collector nodes, set by CreateTreeNode_TSCOnSurface and by the icon refresh
    ''' after load, undo or redo.
    ''' </summary>
    Private Const IMAGE_INDEX_TREEVIEW_TSC As Integer = 10    '2011.01.21

    'TREENODE TAG PARAMETERS
    Public Const CHARS_NOT_ALLOWED_IN_TAG_PARAM_VALUES As String = "=|"  'These chars serve as separators in a build up tag parameter list. They cannot pop up in tag parameter values. CHECKED OK
    Public Const TAG_PARAM_SPLIT As Char = "|"c 'The split char in a treenode tag parameter list. CHECKED OK
    Public Const TAG_PARAM_NAME_VALUE_SPLIT As Char = "="c 'The split char between a treenode tag parameter name and its value. CHECKED OK
    Public Const TAG_PARAM_NAME_NODETYPE As String = "NODETYPE" 'The nodetype is us stored in the tag. CHECKED OK
    Public Const TAG_PARAM_NAME_LAYERNUMBER As String = "LAYERNUMBER" 'This is the name of a parameter. . CHECKED OK
    Public Const TAG_PARAM_NAME_ZONEUNIQUEID As String = "ZONEUNIQUEID" 'This is the name of a parameter. . CHECKED OK
    ''' <summary>
    ''' Holds the 0-based face index, while captions show the index plus one, so face index 2 is
    ''' tagged 2 but captioned "Surface 3".
    ''' </summary>
    Public Const TAG_PARAM_NAME_SURFACEIDX As String = "SURFACEIDX" 'This is the name of a parameter. . CHECKED OK
    ''' <summary>
    ''' Holds the part's PartNumber, or -1 on opening, solar collector and adjacency nodes that
    ''' belong to the whole surface rather than to a part.
    ''' </summary>
    Public Const TAG_PARAM_NAME_SURFACEPARTNUMBER As String = "SURFACEPARTNUMBER" 'This is the name of a parameter. . CHECKED OK
    ''' <summary>
    ''' Holds the adjacency's UniqueID, or -1 on the placeholder node shown when adjacencies have
    ''' not been calculated.
    ''' </summary>
    Public Const TAG_PARAM_NAME_ADJACENCYUNIQUEID As String = "ADJACENCYUNIQUEID" 'This is the name of a parameter. . CHECKED OK
    ''' <summary>
    ''' Holds the opening's position in the openings list it came from, not the per-type window or
    ''' door number shown in the caption.
    ''' </summary>
    Public Const TAG_PARAM_NAME_OPENINGIDX As String = "OPENINGIDX" 'This is the name of a parameter. . CHECKED OK
    ''' <summary>
    ''' Holds the opening type's enum name produced by ToString, such as "Window" or "Door".
    ''' </summary>
    Public Const TAG_PARAM_NAME_OPENINGTYPE As String = "OPENINGTYPE" 'This is the name of a parameter. . CHECKED OK


    ''' <summary>
    ''' Remembers which nodes of one TreeView are expanded, keyed by tag string, so expansion
    ''' survives when child nodes are cleared and recreated. Call SaveExpandedState, change the
    ''' tree, then RestoreExpandedState; every node visited must carry a String tag or both passes
    ''' throw. After CleanUp the instance can no longer be used.
    ''' </summary>
    Public Class clsTreeViewExpandedState
        ''' <summary>
        ''' Set of tags of expanded nodes; each tag is stored as both key and value, and only key
        ''' membership is ever consulted.
        ''' </summary>
        Private m_TagExpandedHashtable As Hashtable = (New Hashtable)
        ''' <summary>
        ''' The TreeView whose Nodes collection both passes walk; set once by the constructor and
        ''' cleared by CleanUp.
        ''' </summary>
        Private m_TreeViewHandled As TreeView = Nothing

        ''' <summary>
        ''' Drops the snapshot and the TreeView reference. Afterwards SaveExpandedState fails on the
        ''' cleared table and RestoreExpandedState throws its "not set" exception, so a new instance
        ''' is needed for the next refresh.
        ''' </summary>
        Public Sub CleanUp()
            If Me.m_TagExpandedHashtable IsNot Nothing Then
                Call Me.m_TagExpandedHashtable.Clear()
            End If
            Me.m_TagExpandedHashtable = Nothing
            Me.m_TreeViewHandled = Nothing
        End Sub

        ''' <summary>
        ''' Rejects a missing TreeView up front so that the later save and restore calls always have
        ''' a tree to walk.
        ''' </summary>
        Public Sub New(ByVal pTreeViewHandled As TreeView)
            MyBase.New()
            If pTreeViewHandled Is Nothing Then
                Throw New ArgumentException("Treeview to be handled is nothing.")
            End If
            Me.m_TreeViewHandled = pTreeViewHandled
        End Sub

        ''' <summary>
        ''' Clears any earlier snapshot first, so each call records only the expansion present right
        ''' now, then walks the whole tree from its top-level nodes.
        ''' </summary>
        Public Sub SaveExpandedState()
            Me.m_TagExpandedHashtable.Clear()
            If Me.m_TreeViewHandled IsNot Nothing Then
                Call SaveExpandedStateInternal(Me.m_TreeViewHandled.Nodes)
            Else
                Throw New Exception("Treeview to be handled is not set.")
            End If
        End Sub

        ''' <summary>
        ''' Applies the last snapshot to the whole tree; calling it without a prior save collapses
        ''' every node, since the table is empty.
        ''' </summary>
        Public Sub RestoreExpandedState()
            If Me.m_TreeViewHandled IsNot Nothing Then
                Call Me.RestoreExpandedStateInternal(Me.m_TreeViewHandled.Nodes)
            Else
                Throw New Exception("Treeview to be handled is not set.")
            End If
        End Sub
        ''' <summary>
        ''' Depth-first walk over a node collection. A null or empty collection is skipped; a node
        ''' without a tag, or with a tag that is not a String, aborts the whole save with an
        ''' exception, leaving the snapshot only partly filled.
        ''' </summary>
        Private Sub SaveExpandedStateInternal(ByVal pTreeNodeCollection As TreeNodeCollection)
            Dim i As Integer
            Dim tempTreeNode As TreeNode
            Dim tempTagObj As Object
            Dim sTempTag As String

            If Not pTreeNodeCollection Is Nothing AndAlso pTreeNodeCollection.Count > 0 Then

                For i = 0 To pTreeNodeCollection.Count - 1
                    tempTreeNode = pTreeNodeCollection.Item(i)

                    If tempTreeNode IsNot Nothing Then
                        ' corrupt treeview if node without tag is found
                        tempTagObj = tempTreeNode.Tag
                        If tempTagObj Is Nothing Then
                            ' actively throw exception - I do believe corrupt treeview is a grave situation
                            Throw New Exception("Corrupt treeview - Treenode found without a tag")
                        End If
                        ' this "type safety" is here only for myself
                        ' if not being "type-safe", hereby I mean code-wise and not runtime-wise, being
                        ' sloppy here would result in boxing and un-boxing everytime constructing the hashkey 
                        ' below and I do firmly believe that in the end this would hurt performance badly
                        ' and this piece of code - together with the corresponding code to restore expanded
                        ' state - is really time critical !!!
                        If TypeOf tempTagObj Is String Then
                            sTempTag = CStr(tempTagObj)
                            ' Only expanded nodes are recorded. Hashtable.Add rejects a key
                            ' already present, so two expanded nodes carrying the same tag make
                            ' the save throw; tags of expanded nodes must therefore be unique
                            ' within the tree.
                            If tempTreeNode.IsExpanded Then
                                ' treenode is expanded - so add the treenode as path to a valid node to the hashtable
                                ' (one reason for creating the tag as a representation of the path to the treenode
                                ' was: treenode objects itself are not static accross reloading the treeview, so they
                                ' were not suitable to be sored in the hashtable)
                                Me.m_TagExpandedHashtable.Add(sTempTag, sTempTag)
                            End If
                        Else
                            ' if not string: try to throw an exception - the programmer shall be informed at this stage im my life cycle
                            Throw New Exception("Corrupt treeview - Treenode found with a tag, that is no string")
                        End If

                        ' if current treenode has subnodes: recursively call this function
                        If tempTreeNode.Nodes.Count > 0 Then
                            ' Children are visited whether or not their parent is expanded, so an
                            ' expanded node inside a collapsed branch is still remembered and
                            ' restored.
                            Call SaveExpandedStateInternal(tempTreeNode.Nodes)
                        End If
                    End If
                Next i
            End If
        End Sub

        ''' <summary>
        ''' Mirror of the save walk: each node is expanded or collapsed from the snapshot before its
        ''' children are handled. The same tag checks apply, and a bad tag stops the walk with nodes
        ''' visited earlier already changed.
        ''' </summary>
        Private Sub RestoreExpandedStateInternal(ByVal pTreeNodeCollection As TreeNodeCollection)
            Dim i As Integer
            Dim bExpanded As Boolean
            Dim tempTreeNode As TreeNode
            Dim tempTagObj As Object
            Dim sTempTag As String

            If Not pTreeNodeCollection Is Nothing AndAlso pTreeNodeCollection.Count > 0 Then

                For i = 0 To pTreeNodeCollection.Count - 1
                    tempTreeNode = pTreeNodeCollection.Item(i)

                    If tempTreeNode IsNot Nothing Then
                        ' corrupt treeview if node without tag is found
                        tempTagObj = tempTreeNode.Tag
                        If tempTagObj Is Nothing Then
                            ' actively throw exception - I do believe corrupt treeview is a grave situation
                            Throw New Exception("Corrupt treeview - Treenode found without a tag")
                        End If
                        ' this "type safety" is here only for myself
                        ' if not being "type-safe", hereby I mean code-wise and not runtime-wise, being
                        ' sloppy here would result in boxing and un-boxing everytime constructing the hashkey 
                        ' below and I do firmly believe that in the end this would hurt performance badly
                        ' and this piece of code - together with the corresponding code to save expanded
                        ' state - is really time critical !!!
                        If TypeOf tempTagObj Is String Then
                            sTempTag = CStr(tempTagObj)
                            ' Membership alone decides the outcome, so a node created after the
                            ' save, or whose tag text changed, ends up collapsed even if its
                            ' predecessor was open.
                            bExpanded = Me.m_TagExpandedHashtable.ContainsKey(sTempTag)
                            ' The parent's state is set before recursing, and every child is then
                            ' set explicitly, so no node inherits expansion from a previous
                            ' layout.
                            If bExpanded Then
                                ' treenode was "expanded"
                                tempTreeNode.Expand()
                            Else
                                ' treenode was not "expanded"
                                tempTreeNode.Collapse()
                            End If
                        Else
                            ' if not string: try to throw an exception - the programmer shall be informed at this stage im my life cycle
                            Throw New Exception("Corrupt treeview - Treenode found with a tag, that is no string")
                        End If

                        ' if current treenode has subnodes: recursively call this function
                        If tempTreeNode.Nodes.Count > 0 Then
                            Call Me.RestoreExpandedStateInternal(tempTreeNode.Nodes)
                        End If
                    End If
                Next i
            End If
        End Sub

    End Class


#Region "Function CreateTreeNode"

    ''' <summary>
    ''' Root node of the tree; the caption shows the global project name and the tag carries only
    ''' the node type, with no parameters.
    ''' </summary>
    Public Function CreateTreeNode_Project() As TreeNode
        Dim pReturnedNode As TreeNode = Nothing
        Dim pNode As TreeNode = Nothing
        ' For a project named "Office", the caption becomes "Project: Office".
        Dim sCaption As String = "Project: " & basProjectVariables.g_sProjectName

        pNode = New TreeNode(sCaption, basTreeView.IMAGE_INDEX_TREEVIEW_PROJECT, basTreeView.IMAGE_INDEX_TREEVIEW_PROJECT)
        pNode.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Project)
        pReturnedNode = pNode
        Return pReturnedNode
    End Function 'CreateTreeNode_Project

    ''' <summary>
    ''' Caption "Layer " plus the layer number, for example "Layer 2".
    ''' ConvertTags_GetLayerNumberFromNode, TreeView_GetLayerNodeForLayerNumber and
    ''' TreeView_FindLayerNode parse that exact prefix back, so the caption format must not change.
    ''' </summary>
    Public Function CreateTreeNode_Layer(ByRef pLayer As clsLayer) As TreeNode
        Dim pReturnedNode As TreeNode = Nothing
        Dim pNode As TreeNode = Nothing
        Dim sCaption As String = "Layer " & pLayer.LayerNumber

        pNode = New TreeNode(sCaption, basTreeView.IMAGE_INDEX_TREEVIEW_LAYER_FLOOR, basTreeView.IMAGE_INDEX_TREEVIEW_LAYER_FLOOR)
        ' The tag repeats the layer number, which is how TreeView_GetLayerNode and the refresh
        ' code identify layers without parsing captions.
        pNode.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Layer, basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(pLayer.LayerNumber))

        pReturnedNode = pNode
        Return pReturnedNode
    End Function

    ''' <summary>
    ''' The zone node's caption is the zone name; ShowMergedZonesOnTreeView, SelectNode and the
    ''' name-based finders depend on that. The tag pins the zone by UniqueID, which stays valid when
    ''' zone objects are recreated.
    ''' </summary>
    Public Function CreateTreeNode_Zone(ByVal pLayer As clsLayer, ByVal pZone As clsZone) As TreeNode
        Dim pReturnedNode As TreeNode
        Dim sCaption As String = pZone.Name
        Dim zonetypeImageIndex As Integer

        ' Starts from the not-merged icon, so a zone type not named below still gets a valid
        ' image.
        zonetypeImageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ZONE_NOT_MERGED
        Select Case pZone.ZoneType
            Case eZoneType.MASTER
                zonetypeImageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ZONE_MERGED
            Case eZoneType.SLAVE
                zonetypeImageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ZONE_MERGED
            Case eZoneType.NOTMERGED
                zonetypeImageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ZONE_NOT_MERGED
        End Select
        pReturnedNode = New TreeNode(sCaption, zonetypeImageIndex, zonetypeImageIndex)
        pReturnedNode.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Zone, _
                                                                       basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(pLayer.LayerNumber), _
                                                                       basTreeView.TAG_PARAM_NAME_ZONEUNIQUEID, CStr(pZone.UniqueID))
        Return pReturnedNode
    End Function

    ''' <summary>
    ''' Surface node for face pFaceIdx of the zone's polyhedron. The caption from GetSurfaceText
    ''' shows pFaceIdx plus one, so face 0 reads "Surface 1 - Area = ..."; the tag keeps the 0-based
    ''' index that indexes both Polyhedron.Faces and Surfaces.
    ''' </summary>
    Public Function CreateTreeNode_Surface(ByVal pLayer As clsLayer, ByVal pZone As clsZone, ByVal pFace As clsFace, ByVal pFaceIdx As Integer) As TreeNode
        Dim pReturnedNode As TreeNode
        Dim sCaption As String = GetSurfaceText(pZone, pFace, pFaceIdx + 1, True)
        Dim imageindexSurface As Integer

        ' Index 0 is the project icon, which remains for any face type other than wall, roof or
        ' ceiling, and floor.
        imageindexSurface = 0
        Select Case pFace.FaceType
            Case eFaceType.Wall
                imageindexSurface = basTreeView.IMAGE_INDEX_TREEVIEW_WALL
            Case eFaceType.RooforCeiling
                imageindexSurface = basTreeView.IMAGE_INDEX_TREEVIEW_ROOF_OR_CEILING
            Case eFaceType.Floor
                imageindexSurface = basTreeView.IMAGE_INDEX_TREEVIEW_LAYER_FLOOR
        End Select

        pReturnedNode = New TreeNode(sCaption, imageindexSurface, imageindexSurface)
        pReturnedNode.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Surface, _
                                                                       basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(pLayer.LayerNumber), _
                                                                       basTreeView.TAG_PARAM_NAME_ZONEUNIQUEID, CStr(pZone.UniqueID), _
                                                                       basTreeView.TAG_PARAM_NAME_SURFACEIDX, CStr(pFaceIdx))
        Return pReturnedNode

    End Function

    ''' <summary>
    ''' Node standing for the whole surface when the surface is split into parts;
    ''' TreeView_FillTreeViewSurfaceChildNodes hangs the surface-level adjacencies, openings and
    ''' solar collector beneath it.
    ''' </summary>
    Public Function CreateTreeNode_Surface_WholeSurface(ByVal pLayer As clsLayer, ByVal pZone As clsZone, ByVal pFace As clsFace, ByVal pFaceIdx As Integer) As TreeNode
        Dim pReturnedNode As TreeNode
        Dim sngSurfaceAreaInMetres As Single = pFace.GetAreaInMetres(pZone.Polyhedron)
        ' Format "0.##" keeps up to two decimals and drops trailing zeros, so 12.5 shows as "Whole
        ' Surface - Area = 12.5m²" and 12.0 as "12m²".
        Dim sCaption As String = "Whole Surface - Area = " & Format(sngSurfaceAreaInMetres, "0.##") & "m²"

        pReturnedNode = New TreeNode(sCaption, basTreeView.IMAGE_INDEX_TREEVIEW_SURFACEPARTS, basTreeView.IMAGE_INDEX_TREEVIEW_SURFACEPARTS)
        pReturnedNode.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Surface_Whole, _
                                                                       basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(pLayer.LayerNumber), _
                                                                       basTreeView.TAG_PARAM_NAME_ZONEUNIQUEID, CStr(pZone.UniqueID), _
                                                                       basTreeView.TAG_PARAM_NAME_SURFACEIDX, CStr(pFaceIdx))
        pReturnedNode.Checked = False
        Return pReturnedNode
    End Function
    ''' <summary>
    ''' One node per surface part. For part 2 of face index 0 with 3.456 m² the caption is "Part 2
    ''' of Surface 1 - Area = 3.46m²"; the tag adds SURFACEPARTNUMBER so later lookups can find the
    ''' part.
    ''' </summary>
    Public Function CreateTreeNode_Surface_SurfacePart(ByVal pLayer As clsLayer, _
                                                        ByVal pZone As clsZone, _
                                                        ByVal pFaceIdx As Integer, _
                                                        ByRef pSurfacePart As clsSurfacePart) As TreeNode
        Dim pReturnedNode As TreeNode
        Dim sCaption As String = "Part " & pSurfacePart.PartNumber & " of Surface " & CStr(pFaceIdx + 1) & " - Area = " & Format(pSurfacePart.GetAreaInMetres(), "0.##") & "m²"

        pReturnedNode = New TreeNode(sCaption, basTreeView.IMAGE_INDEX_TREEVIEW_SURFACEPARTS, basTreeView.IMAGE_INDEX_TREEVIEW_SURFACEPARTS)
        pReturnedNode.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Surface_Part, _
                                                                       basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(pLayer.LayerNumber), _
                                                                       basTreeView.TAG_PARAM_NAME_ZONEUNIQUEID, CStr(pZone.UniqueID), _
                                                                       basTreeView.TAG_PARAM_NAME_SURFACEIDX, CStr(pFaceIdx), _
                                                                       basTreeView.TAG_PARAM_NAME_SURFACEPARTNUMBER, CStr(pSurfacePart.PartNumber))
        pReturnedNode.Checked = False
        Return pReturnedNode
    End Function
    ''' <summary>
    ''' Window or door node. pPart decides the tag type: Nothing gives Opening_Surface_Whole with
    ''' part number -1, otherwise Opening_Surface_Part with the part's number. pIdxOpening is the
    ''' position in the list passed in, pWindowDoorNumber the running number shown in the caption.
    ''' </summary>
    Public Function CreateTreeNode_Opening(ByVal pLayer As clsLayer, _
                                            ByVal pZone As clsZone, _
                                            ByVal pFaceIdx As Integer, _
                                            ByVal pSurfacePart As clsSurfacePart, _
                                            ByVal pOpening As clsOpening, _
                                            ByVal pIdxOpening As Integer, _
                                            ByVal pWindowDoorNumber As Integer) As TreeNode
        Dim pReturnedNode As TreeNode
        Dim sCaption As String = Nothing
        ' The window icon is the default for opening types other than window and door.
        Dim imageindexWindowDoor As Integer = IMAGE_INDEX_TREEVIEW_WINDOW
        ' Areas here use "0.###", three decimals, where surface captions use two; 1.2345 m² reads
        ' " - Area = 1.235m²" here.
        Dim sNodeText As String = " - Area = " & Format(pOpening.GetArea(), "0.###") & "m²"
        Dim treenodetype As eTreeNodeType = eTreeNodeType.Opening_Surface_Whole
        Dim nIdxPart As Integer = -1

        If pSurfacePart IsNot Nothing Then
            nIdxPart = pSurfacePart.PartNumber
            treenodetype = eTreeNodeType.Opening_Surface_Part
        End If

        Select Case pOpening.OpeningType
            Case clsOpening.eOpeningType.Window
                imageindexWindowDoor = basTreeView.IMAGE_INDEX_TREEVIEW_WINDOW
            Case clsOpening.eOpeningType.Door
                imageindexWindowDoor = basTreeView.IMAGE_INDEX_TREEVIEW_DOOR
        End Select

        ' Openings spanning a whole surface are captioned "Window n" or "Door n" from the running
        ' number; openings on a part take the name they carry in NameOfOpeningOnPart.
        Select Case pOpening.OpeningObjectType
            Case clsOpening.eOpeningObjectType.WholeSurfaceOpening
                Select Case pOpening.OpeningType
                    Case clsOpening.eOpeningType.Window
                        sCaption = "Window " & CStr(pWindowDoorNumber) & sNodeText
                    Case clsOpening.eOpeningType.Door
                        sCaption = "Door " & CStr(pWindowDoorNumber) & sNodeText
                End Select
            Case clsOpening.eOpeningObjectType.SurfacePartOpening
                sCaption = pOpening.NameOfOpeningOnPart & sNodeText
        End Select

        pReturnedNode = New TreeNode(sCaption, imageindexWindowDoor, imageindexWindowDoor)
        ' Unlike surface and adjacency tags, the opening tag also records the opening type name,
        ' which TreeView_SetTreeviewSettings and the icon refresh read to tell windows from doors.
        pReturnedNode.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(treenodetype, _
                                                                       basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(pLayer.LayerNumber), _
                                                                       basTreeView.TAG_PARAM_NAME_ZONEUNIQUEID, CStr(pZone.UniqueID), _
                                                                       basTreeView.TAG_PARAM_NAME_SURFACEIDX, CStr(pFaceIdx), _
                                                                       basTreeView.TAG_PARAM_NAME_SURFACEPARTNUMBER, CStr(nIdxPart), _
                                                                       basTreeView.TAG_PARAM_NAME_OPENINGIDX, CStr(pIdxOpening), _
                                                                       basTreeView.TAG_PARAM_NAME_OPENINGTYPE, CStr(pOpening.OpeningType.ToString))
        Return pReturnedNode
    End Function
    ''' <summary>
    ''' Solar collector node, always captioned "Solar Collector - Area = ..." with three decimals.
    ''' Like openings it is tagged as belonging to the whole surface, with part -1, unless a part is
    ''' given.
    ''' </summary>
    Public Function CreateTreeNode_TSCOnSurface(ByVal pLayer As clsLayer, _
                                                ByVal pZone As clsZone, _
                                                ByVal pFaceIdx As Integer, _
                                                ByVal pSurfacePart As clsSurfacePart, _
                                                ByVal pTSCOnSurface As clsTSCOnSurface) As TreeNode
        Dim pReturnedNode As TreeNode
        Dim sCaption As String = Nothing
        Dim imageindexWindowDoor As Integer = IMAGE_INDEX_TREEVIEW_TSC
        Dim sNodeText As String = " - Area = " & Format(pTSCOnSurface.GetArea(), "0.###") & "m²"
        Dim treenodetype As eTreeNodeType = eTreeNodeType.TSCOnSurface_Whole
        Dim nIdxPart As Integer = -1

        If pSurfacePart IsNot Nothing Then
            nIdxPart = pSurfacePart.PartNumber
            treenodetype = eTreeNodeType.TSCOnSurface_Part
        End If

        sCaption = "Solar Collector" & sNodeText

        pReturnedNode = New TreeNode(sCaption, imageindexWindowDoor, imageindexWindowDoor)
        pReturnedNode.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(treenodetype, _
                                                                       basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(pLayer.LayerNumber), _
                                                                       basTreeView.TAG_PARAM_NAME_ZONEUNIQUEID, CStr(pZone.UniqueID), _
                                                                       basTreeView.TAG_PARAM_NAME_SURFACEIDX, CStr(pFaceIdx), _
                                                                       basTreeView.TAG_PARAM_NAME_SURFACEPARTNUMBER, CStr(nIdxPart))
        Return pReturnedNode
    End Function

    ''' <summary>
    ''' Caption text for a real adjacency. A material adjacency gives "Adjacent to Material - Area =
    ''' 4.5m²"; otherwise zone "Office" surface 3 with 4.5 m² gives "Adjacent to Zone Office Surface
    ''' 3 Internal Area = 4.5m²".
    ''' </summary>
    Public Function TreeView_GetAdjacencyNodeText(ByVal pAdjacency As clsAdjacency) As String
        Dim strNodeAdjacencyText As String = ""
        Dim strResult As String

        If pAdjacency.IsMaterialAdjacency Then
            strNodeAdjacencyText = "Adjacent to Material - Area = " & Format(pAdjacency.AreaInMetres, "0.###") & "m²"
        Else
            strNodeAdjacencyText = "Adjacent to Zone " & pAdjacency.AdjacentZoneName & " Surface " & CStr(pAdjacency.AdjacentSurfaceNumber) & " Internal Area = " & Format(pAdjacency.AreaInMetres, "0.###") & "m²"
        End If
        strResult = strNodeAdjacencyText
        Return strResult
    End Function

    ''' <summary>
    ''' Placeholder shown in place of real adjacencies when they have not been calculated. Its tag
    ''' carries adjacency id -1, the same value ConvertTags_GetAdjacencyUniqueIDFromNode returns for
    ''' "No Adjacency" tags.
    ''' </summary>
    Public Function CreateTreeNode_Adjacency_NoAdjacencies(ByVal pLayer As clsLayer, _
                                                            ByVal pZone As clsZone, _
                                                            ByVal pFaceIdx As Integer, _
                                                            ByVal pSurfacePart As clsSurfacePart) As TreeNode
        Dim pTreeNode As TreeNode
        Dim sCaption As String = "NO ADJACENCY INFORMATION. PLEASE RECALCULATE"
        Dim nTreeNodeType As eTreeNodeType
        Dim nSurfacePartNumber As Integer = -1

        If pSurfacePart IsNot Nothing Then
            nSurfacePartNumber = pSurfacePart.PartNumber
        End If
        ' Whole or part node type follows solely from whether a part was passed;
        ' nSurfacePartNumber stays -1 for whole surfaces.
        nTreeNodeType = CType(IIf(pSurfacePart Is Nothing, eTreeNodeType.Adjacency_Whole, eTreeNodeType.Adjacency_Part), eTreeNodeType)

        pTreeNode = New TreeNode(sCaption, basTreeView.IMAGE_INDEX_TREEVIEW_ADJACENCY, basTreeView.IMAGE_INDEX_TREEVIEW_ADJACENCY)
        pTreeNode.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(nTreeNodeType, _
                                                                   basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(pLayer.LayerNumber), _
                                                                   basTreeView.TAG_PARAM_NAME_ZONEUNIQUEID, CStr(pZone.UniqueID), _
                                                                   basTreeView.TAG_PARAM_NAME_SURFACEIDX, CStr(pFaceIdx), _
                                                                   basTreeView.TAG_PARAM_NAME_SURFACEPARTNUMBER, CStr(nSurfacePartNumber), _
                                                                   basTreeView.TAG_PARAM_NAME_ADJACENCYUNIQUEID, CStr(-1))
        Return pTreeNode
    End Function

    ''' <summary>
    ''' Real adjacency node; identical in shape to the placeholder except for its caption and the
    ''' adjacency's UniqueID in the tag.
    ''' </summary>
    Public Function CreateTreeNode_Adjacency(ByVal pLayer As clsLayer, _
                                                ByVal pZone As clsZone, _
                                                ByVal pFaceIdx As Integer, _
                                                ByVal pSurfacePart As clsSurfacePart, _
                                                ByVal cAdjacency As clsAdjacency) As TreeNode
        Dim pTreeNode As TreeNode
        Dim sCaption As String
        Dim nTreeNodeType As eTreeNodeType
        Dim nSurfacePartNumber As Integer = -1

        If pSurfacePart IsNot Nothing Then
            nSurfacePartNumber = pSurfacePart.PartNumber
        End If
        nTreeNodeType = CType(IIf(pSurfacePart Is Nothing, eTreeNodeType.Adjacency_Whole, eTreeNodeType.Adjacency_Part), eTreeNodeType)
        sCaption = TreeView_GetAdjacencyNodeText(cAdjacency)

        pTreeNode = New TreeNode(sCaption, basTreeView.IMAGE_INDEX_TREEVIEW_ADJACENCY, basTreeView.IMAGE_INDEX_TREEVIEW_ADJACENCY)
        pTreeNode.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(nTreeNodeType, _
                                                                   basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(pLayer.LayerNumber), _
                                                                   basTreeView.TAG_PARAM_NAME_ZONEUNIQUEID, CStr(pZone.UniqueID), _
                                                                   basTreeView.TAG_PARAM_NAME_SURFACEIDX, CStr(pFaceIdx), _
                                                                   basTreeView.TAG_PARAM_NAME_SURFACEPARTNUMBER, CStr(nSurfacePartNumber), _
                                                                   basTreeView.TAG_PARAM_NAME_ADJACENCYUNIQUEID, CStr(cAdjacency.UniqueID))
        Return pTreeNode
    End Function
    ''' <summary>
    ''' Builds a complete detached tree from basGlobalSettings.Layers and returns its root through
    ''' pOutTreeNode. Layers form a 1-based Collection while zones and faces are 0-based. Project,
    ''' layer and zone nodes start checked. With pAddNoAdjacencyNodes True every surface gets a
    ''' placeholder instead of its adjacency nodes.
    ''' </summary>
    Public Sub TreeView_RebuildTreeView(ByRef pOutTreeNode As TreeNode, ByVal pAddNoAdjacencyNodes As Boolean)
        Dim pLayer As clsLayer
        Dim pZone As clsZone
        Dim pFace As clsFace
        Dim pSurface As clsSurface
        Dim pNodeProject As TreeNode = Nothing
        Dim pNodeLayer As TreeNode = Nothing
        Dim pNodeZone As TreeNode = Nothing
        Dim pNodeSurface As TreeNode = Nothing
        Dim pLayers As Collection = basGlobalSettings.Layers

        pNodeProject = basTreeView.CreateTreeNode_Project
        pNodeProject.Checked = True
        For j As Integer = 1 To pLayers.Count
            pLayer = CType(pLayers.Item(j), clsLayer)
            pNodeLayer = basTreeView.CreateTreeNode_Layer(pLayer)
            pNodeLayer.Checked = True
            pNodeProject.Nodes.Add(pNodeLayer)

            For p As Integer = 0 To pLayer.Zones.Count - 1
                pZone = CType(pLayer.Zones.Item(p), clsZone)
                ' Adjacencies are distributed to the zone's surfaces before any surface node is
                ' built, because the adjacency child nodes read the per-surface lists this fills.
                pZone.DistributeAdjacenciesToSurfaces()

                pNodeZone = basTreeView.CreateTreeNode_Zone(pLayer, pZone)
                pNodeZone.Checked = True
                pNodeLayer.Nodes.Add(pNodeZone)
                For f As Integer = 0 To pZone.Polyhedron.Faces.Count - 1
                    pFace = CType(pZone.Polyhedron.Faces.Item(f), clsFace)
                    ' Faces and Surfaces are read at the same index f, so the two lists must stay
                    ' in step: face f and surface f describe the same surface.
                    pSurface = CType(pZone.Surfaces.Item(f), clsSurface)
                    pNodeSurface = basTreeView.CreateTreeNode_Surface(pLayer, pZone, pFace, f)
                    pNodeZone.Nodes.Add(pNodeSurface)
                    Call basTreeView.TreeView_FillTreeViewSurfaceChildNodes(pAddNoAdjacencyNodes, pNodeSurface, pLayer, pZone, pFace, pSurface, f)
                Next f
            Next p
        Next j
        pOutTreeNode = pNodeProject
    End Sub 'TreeView_RebuildTreeView

    ''' <summary>
    ''' Building happens before BeginUpdate, so the visible tree is only locked while the old nodes
    ''' are swapped for the new root.
    ''' </summary>
    Public Sub TreeView_RebuildTreeView(ByRef pTreeView As TreeView, ByVal pAddNoAdjacencyNodes As Boolean)
        Dim pTreeNodeProject As TreeNode = Nothing

        Call TreeView_RebuildTreeView(pTreeNodeProject, pAddNoAdjacencyNodes)
        pTreeView.BeginUpdate()
        pTreeView.Nodes.Clear()
        pTreeView.Nodes.Add(pTreeNodeProject)
        pTreeView.EndUpdate()
    End Sub

    ''' <summary>
    ''' Adds the children of one surface node without clearing existing ones; callers that refill
    ''' must clear first. With no parts, adjacencies, openings and solar collector go straight under
    ''' the surface node. With parts, the surface gets a "Whole Surface" node holding those, then
    ''' one node per part with the part's own adjacencies, openings and solar collector.
    ''' </summary>
    Public Sub TreeView_FillTreeViewSurfaceChildNodes(ByVal pAddNoAdjacencyNodes As Boolean, _
                                                        ByRef pNodeSurface As TreeNode, _
                                                        ByRef pLayer As clsLayer, _
                                                        ByRef pZone As clsZone, _
                                                        ByRef pFace As clsFace, _
                                                        ByRef pSurface As clsSurface, _
                                                        ByVal pIdxFace As Integer)
        Dim pNodeSurfacePart As TreeNode = Nothing
        Dim pNodeSurfaceWholeOrMain As TreeNode = Nothing

        ' for faces having no parts - pNodeSurfaceWholeOrMain is whole surface
        ' for faces having parts - pNodeSurfaceWholeOrMain is main surface
        If pSurface.Parts.Count = 0 Then
            ' Without parts the surface node itself receives the surface-level children, so the
            ' tree has one level fewer.
            pNodeSurfaceWholeOrMain = pNodeSurface
        Else
            ' A surface split into two parts thus ends up with three children: the whole-surface
            ' node first, then the two part nodes.
            pNodeSurfaceWholeOrMain = CreateTreeNode_Surface_WholeSurface(pLayer, pZone, pFace, pIdxFace)
            pNodeSurface.Nodes.Add(pNodeSurfaceWholeOrMain)
        End If

        ' process whole surface or main surface
        With pSurface
            ' whole surface or main surface adjacencies
            Call TreeView_FillTreeViewAdjacencies(pAddNoAdjacencyNodes, pSurface, pNodeSurfaceWholeOrMain, pLayer, pZone, pIdxFace)

            ' add surface openings to treeview
            Call TreeView_FillTreeViewOpenings(pSurface.Openings, pNodeSurfaceWholeOrMain, pLayer, pZone, pIdxFace, Nothing)

            ' solar collector
            Call TreeView_FillTreeViewTSCOnSurface(.TSCOnSurface, pNodeSurfaceWholeOrMain, pLayer, pZone, pIdxFace, Nothing)

        End With

        ' go through parts - if any
        If pSurface.Parts.Count > 0 Then
            ' Each part node is added before its children are filled, so the parts appear in Parts
            ' order after the whole-surface node.
            Dim surfacePart As clsSurfacePart
            For idxPart As Integer = 0 To pSurface.Parts.Count - 1
                surfacePart = CType(pSurface.Parts.Item(idxPart), clsSurfacePart)
                pNodeSurfacePart = CreateTreeNode_Surface_SurfacePart(pLayer, pZone, pIdxFace, surfacePart)
                pNodeSurface.Nodes.Add(pNodeSurfacePart)

                ' adjacencies of surfacepart
                Call TreeView_FillTreeViewAdjacencies(pAddNoAdjacencyNodes, surfacePart, pNodeSurfacePart, pLayer, pZone, pIdxFace, surfacePart)
                ' openings of surfacepart
                Call TreeView_FillTreeViewOpenings(surfacePart.OpeningsForThisSurfacePart, pNodeSurfacePart, pLayer, pZone, pIdxFace, surfacePart)
                ' solar collector
                Call TreeView_FillTreeViewTSCOnSurface(surfacePart.TSCOnSurfaceForThisSurfacePart, pNodeSurfacePart, pLayer, pZone, pIdxFace, surfacePart)
            Next idxPart
        End If

    End Sub

    ''' <summary>
    ''' Surface-level overload. With pAddNoAdjacencyNodes True a single unchecked placeholder is
    ''' added; otherwise one unchecked node per adjacency in the surface's list, and an empty list
    ''' adds nothing. Nodes are tagged as whole-surface adjacencies.
    ''' </summary>
    Public Sub TreeView_FillTreeViewAdjacencies(ByVal pAddNoAdjacencyNodes As Boolean, _
                                                ByRef pSurface As clsSurface, _
                                                ByRef pParentNode As TreeNode, _
                                                ByVal pLayer As clsLayer, _
                                                ByVal pZone As clsZone, _
                                                ByVal pIdxSurface As Integer)
        Dim pNodeAdjacency As TreeNode = Nothing
        Dim cAdjacency As clsAdjacency

        If Not pAddNoAdjacencyNodes Then
            ' add treenode for every adjacency
            For idxAdjacency As Integer = 0 To pSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.Count - 1
                ' Each node is built with part Nothing, so it is tagged Adjacency_Whole with part
                ' number -1.
                cAdjacency = pSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra.Item(idxAdjacency)
                pNodeAdjacency = CreateTreeNode_Adjacency(pLayer, pZone, pIdxSurface, Nothing, cAdjacency)
                pNodeAdjacency.Checked = False
                pParentNode.Nodes.Add(pNodeAdjacency)
            Next idxAdjacency
        Else
            pNodeAdjacency = CreateTreeNode_Adjacency_NoAdjacencies(pLayer, pZone, pIdxSurface, Nothing)
            pNodeAdjacency.Checked = False
            pParentNode.Nodes.Add(pNodeAdjacency)
        End If

    End Sub

    ''' <summary>
    ''' Part-level overload chosen by the extra pPart argument. It reads the part's own adjacency
    ''' list; callers pass the same part as pSurfacePart and pPart, the latter only supplying the
    ''' part number for the tags.
    ''' </summary>
    Public Sub TreeView_FillTreeViewAdjacencies(ByVal pAddNoAdjacencyNodes As Boolean, _
                                                ByRef pSurfacePart As clsSurfacePart, _
                                                ByRef pParentNode As TreeNode, _
                                                ByVal pLayer As clsLayer, _
                                                ByRef pZone As clsZone, _
                                                ByVal pIdxSurface As Integer, _
                                                ByVal pPart As clsSurfacePart)
        Dim pNodeAdjacency As TreeNode = Nothing
        Dim cAdjacency As clsAdjacency

        If Not pAddNoAdjacencyNodes Then
            For idxAdjacency As Integer = 0 To pSurfacePart.AdjacenciesForThisSurfacePart.Count - 1
                cAdjacency = pSurfacePart.AdjacenciesForThisSurfacePart.Item(idxAdjacency)
                pNodeAdjacency = CreateTreeNode_Adjacency(pLayer, pZone, pIdxSurface, pPart, cAdjacency)
                pNodeAdjacency.Checked = False
                pParentNode.Nodes.Add(pNodeAdjacency)
            Next idxAdjacency
        Else
            pNodeAdjacency = CreateTreeNode_Adjacency_NoAdjacencies(pLayer, pZone, pIdxSurface, pPart)
            pNodeAdjacency.Checked = False
            pParentNode.Nodes.Add(pNodeAdjacency)
        End If
    End Sub

    ''' <summary>
    ''' Adds the openings of one surface or part in two passes so all windows come before all doors,
    ''' each numbered from 1 in list order. For the list [Door, Window, Window] the nodes are Window
    ''' 1 (index 1), Window 2 (index 2), Door 1 (index 0). Opening types other than window and door
    ''' get no node.
    ''' </summary>
    Public Sub TreeView_FillTreeViewOpenings(ByRef pOpenings As ArrayList, _
                                                ByRef pParentNode As TreeNode, _
                                                ByVal pLayer As clsLayer, _
                                                ByVal pZone As clsZone, _
                                                ByVal pIdxSurface As Integer, _
                                                ByVal pPart As clsSurfacePart)
        Dim idxFace As Integer
        Dim pNodeOpening As TreeNode = Nothing
        Dim sngWindowNumber As Integer = 1
        Dim sngDoorNumber As Integer = 1
        Dim pCurrentOpening As clsOpening

        For idxFace = 0 To pOpenings.Count - 1
            ' add only windows of the currently selected face
            pCurrentOpening = CType(pOpenings.Item(idxFace), clsOpening)
            If pCurrentOpening.OpeningType = clsOpening.eOpeningType.Window Then
                pNodeOpening = CreateTreeNode_Opening(pLayer, pZone, pIdxSurface, pPart, _
                                                        pCurrentOpening, idxFace, sngWindowNumber)
                pNodeOpening.Checked = False
                pParentNode.Nodes.Add(pNodeOpening)
                ' The window counter only advances for windows, so numbering is per type and not
                ' per list position.
                sngWindowNumber = sngWindowNumber + 1
            End If
        Next idxFace

        For idxFace = 0 To pOpenings.Count - 1
            ' add only doors of the currently selected face
            pCurrentOpening = CType(pOpenings.Item(idxFace), clsOpening)
            If pCurrentOpening.OpeningType = clsOpening.eOpeningType.Door Then
                pNodeOpening = CreateTreeNode_Opening(pLayer, pZone, pIdxSurface, pPart, _
                                                        pCurrentOpening, idxFace, sngDoorNumber)
                pNodeOpening.Checked = False
                pParentNode.Nodes.Add(pNodeOpening)
                ' The door counter is separate, so the first door is "Door 1" however many windows
                ' precede it.
                sngDoorNumber = sngDoorNumber + 1
            End If
        Next idxFace

    End Sub

    ' solar collector
    Public Sub TreeView_FillTreeViewTSCOnSurface(ByRef pTSCOnSurface As clsTSCOnSurface, _
                                                ByRef pParentNode As TreeNode, _
                                                ByVal pLayer As clsLayer, _
                                                ByVal pZone As clsZone, _
                                                ByVal pIdxSurface As Integer, _
                                                ByVal pPart As clsSurfacePart)
        ' At most one solar collector node per surface or part; a Nothing collector adds no node.
        Dim pNodeOpening As TreeNode = Nothing
        If pTSCOnSurface IsNot Nothing Then
            pNodeOpening = CreateTreeNode_TSCOnSurface(pLayer, pZone, pIdxSurface, pPart, pTSCOnSurface)
            pNodeOpening.Checked = False
            pParentNode.Nodes.Add(pNodeOpening)
        End If
    End Sub

#End Region

#Region "Functions for reading tag"

    ''' <summary>
    ''' Parses the layer number from a layer caption: "Layer 12" loses its first six characters,
    ''' "Layer ", leaving "12", which becomes 12. A caption with anything but digits after the
    ''' prefix makes CInt throw.
    ''' </summary>
    Public Function ConvertTags_GetLayerNumberFromNode(ByVal sLayerName As String) As Integer
        Dim iReturn As Integer
        Dim sNumber As String

        sNumber = sLayerName.Remove(0, "Layer ".Length)
        iReturn = CInt(sNumber)
        Return iReturn
    End Function

    ''' <summary>
    ''' Parses the 1-based surface number from a caption such as "Surface 3 - Area = 12.5m²":
    ''' removing "Surface " leaves "3 - Area = ...", cutting at the first blank leaves the leading
    ''' number, and CInt turns it into 3. ConvertTags subtracts one to get the face index.
    ''' </summary>
    Public Function ConvertTags_GetSurfaceNumberFromNode(ByVal sSurfaceName As String) As Integer
        Dim nReturn As Integer
        Dim lngPos As Integer
        Dim sSurfaceNumberText As String

        sSurfaceNumberText = sSurfaceName.Remove(0, "Surface".Length + 1)
        lngPos = InStr(sSurfaceNumberText, " ")
        If lngPos > 0 Then
            sSurfaceNumberText = sSurfaceNumberText.Remove(lngPos, sSurfaceNumberText.Length - lngPos)
        End If
        nReturn = CInt(sSurfaceNumberText)
        Return nReturn
    End Function

    ''' <summary>
    ''' Reads the opening index from a plain tag of the form "Opening n": "Opening 4" has its blank
    ''' at position 7, the substring after it is "4", and the result is 4. A missing node, missing
    ''' tag or non-matching tag returns -1; a non-numeric remainder makes Int32.Parse throw.
    ''' </summary>
    Public Function ConvertTags_GetOpeningIndexFromNode(ByVal pOpeningNode As TreeNode) As Integer
        Dim nReturn As Integer
        Dim sTag As String = Nothing
        Dim sOpeningNumber As String = Nothing
        Dim nIndexOfBlank As Integer = -1
        Dim nOpeningNumber As Integer = -1
        Dim nHasTag As Integer

        If pOpeningNode IsNot Nothing AndAlso pOpeningNode.Tag IsNot Nothing Then
            nHasTag = 1
        Else
            nHasTag = 0
        End If
        ' nHasTag is converted to Boolean here, and AndAlso keeps the Like test from running on a
        ' missing node or tag.
        If nHasTag AndAlso pOpeningNode.Tag Like "Opening *" Then
            sTag = CStr(pOpeningNode.Tag)
            nIndexOfBlank = sTag.IndexOfAny(" ")
            If nIndexOfBlank > 0 Then
                sOpeningNumber = sTag.Substring(nIndexOfBlank + 1)
                nOpeningNumber = Int32.Parse(sOpeningNumber)
            End If
        End If
        nReturn = nOpeningNumber
        Return nReturn
    End Function

    ''' <summary>
    ''' Reads an adjacency id from a plain numeric tag: "17" gives 17, while "No Adjacency", any
    ''' other non-numeric text, or a missing node or tag gives -1, the same id the placeholder nodes
    ''' carry.
    ''' </summary>
    Public Function ConvertTags_GetAdjacencyUniqueIDFromNode(ByVal pAdjacencyNode As TreeNode) As Integer
        Dim nReturn As Integer
        Dim sTag As String = Nothing
        Dim nUniqueID As Integer = -1

        If pAdjacencyNode IsNot Nothing AndAlso pAdjacencyNode.Tag IsNot Nothing Then
            sTag = CStr(pAdjacencyNode.Tag)
            If String.Equals(sTag, "No Adjacency") Then
                nUniqueID = -1
            Else
                If IsNumeric(sTag) Then
                    nUniqueID = Int32.Parse(sTag)
                Else
                    nUniqueID = -1
                End If
            End If
        End If
        nReturn = nUniqueID
        Return nReturn
    End Function

#End Region

    ''' <summary>
    ''' Rewrites the tags of a four-level tree whose nodes carry plain captions and plain tags into
    ''' parameter tags. Identities come from captions: layer number from "Layer n", zone by name
    ''' within that layer, face index from "Surface n" minus one. Surface children tagged like
    ''' "Opening*" become whole-surface openings; every other child becomes a whole-surface
    ''' adjacency. Every layer number and zone name must resolve to a model object, otherwise the
    ''' following member accesses throw.
    ''' </summary>
    Public Sub ConvertTags(ByRef pRootNode As TreeNode)
        Dim tnRoot As TreeNode = Nothing
        Dim tnLayer As TreeNode = Nothing
        Dim tnSurface As TreeNode = Nothing
        Dim idxSurface As Integer = 0
        Dim item As TreeNode = Nothing
        Dim idxLayer As Integer
        Dim idxItem As Integer
        Dim idxChild As Integer
        Dim grandChild As TreeNode = Nothing
        Dim idxGrandChild As Integer
        Dim openingTag As TreeNode = Nothing
        Dim openingtype As clsOpening.eOpeningType
        Dim idxOpening As Integer
        Dim surfaceNumber As Integer
        Dim layer As clsLayer = Nothing
        Dim layerNumber As Integer
        Dim uniqueID As Integer
        Dim adjacencyTag As TreeNode = Nothing
        Dim zone As clsZone = Nothing

        tnRoot = pRootNode
        ' The root gets its tag first and needs nothing from its caption.
        tnRoot.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Project)

        ' iterate layer nodes
        For idxLayer = 0 To pRootNode.Nodes.Count - 1
            tnLayer = pRootNode.Nodes.Item(idxLayer)
            layerNumber = ConvertTags_GetLayerNumberFromNode(tnLayer.Text)
            ' The layer tag is written before the layer is looked up, so this node is already
            ' converted even if the lookup below fails.
            tnLayer.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Layer, _
                                                                     basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(layerNumber))

            layer = basGlobalSettings.GetLayerByLayerNumber(layerNumber)

            ' iterate zone nodes in current layer node
            For idxChild = 0 To tnLayer.Nodes.Count - 1
                ' child nodes of layer nodes should be zones
                tnSurface = tnLayer.Nodes.Item(idxChild)
                ' tnSurface holds the zone node here; the zone is found by its caption, so two
                ' zones with the same name in one layer would share the first match's UniqueID.
                zone = layer.GetZoneByZoneName(tnSurface.Text)
                tnSurface.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Zone, _
                                                                     basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(layer.LayerNumber), _
                                                                     basTreeView.TAG_PARAM_NAME_ZONEUNIQUEID, CStr(zone.UniqueID))

                ' iterate surface nodes in current zone node
                For idxGrandChild = 0 To tnSurface.Nodes.Count - 1
                    grandChild = tnSurface.Nodes.Item(idxGrandChild)
                    ' For "Surface 3 ..." this yields 3, and the tag below stores face index 2.
                    surfaceNumber = ConvertTags_GetSurfaceNumberFromNode(grandChild.Text)
                    idxSurface = surfaceNumber - 1
                    ' child nodes of surface nodes may be adjacencies or openings
                    grandChild.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Surface, _
                                                                     basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(layer.LayerNumber), _
                                                                     basTreeView.TAG_PARAM_NAME_ZONEUNIQUEID, CStr(zone.UniqueID), _
                                                                     basTreeView.TAG_PARAM_NAME_SURFACEIDX, CStr(idxSurface))
                    ' iterate objects (surface/opening) in current batch of adjacency treenode
                    For idxItem = 0 To grandChild.Nodes.Count - 1
                        item = grandChild.Nodes.Item(idxItem)
                        ' reset
                        openingTag = Nothing
                        adjacencyTag = Nothing
                        ' is the child of surface node an opening?
                        If item.Tag Like "Opening*" Then
                            ' Openings keep only the index parsed from their old tag; their part
                            ' number is always written as -1, so any opening converted here is
                            ' treated as lying on the whole surface.
                            openingTag = item
                            idxOpening = ConvertTags_GetOpeningIndexFromNode(openingTag)
                            ' Window is the default: only a caption starting with "Door" makes the
                            ' opening a door.
                            openingtype = clsOpening.eOpeningType.Window
                            If openingTag.Text Like "Window*" Then
                                openingtype = clsOpening.eOpeningType.Window
                            ElseIf openingTag.Text Like "Door*" Then
                                openingtype = clsOpening.eOpeningType.Door
                            End If
                            openingTag.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Opening_Surface_Whole, _
                                                                     basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(layer.LayerNumber), _
                                                                     basTreeView.TAG_PARAM_NAME_ZONEUNIQUEID, CStr(zone.UniqueID), _
                                                                     basTreeView.TAG_PARAM_NAME_SURFACEIDX, CStr(idxSurface), _
                                                                     basTreeView.TAG_PARAM_NAME_SURFACEPARTNUMBER, CStr(-1), _
                                                                     basTreeView.TAG_PARAM_NAME_OPENINGIDX, CStr(idxOpening), _
                                                                     basTreeView.TAG_PARAM_NAME_OPENINGTYPE, CStr(openingtype.ToString))
                        Else
                            ' must be an adjacency
                            adjacencyTag = item
                            ' A "No Adjacency" or non-numeric tag converts to adjacency id -1.
                            ' Unlike CreateTreeNode_Adjacency, this tag carries no
                            ' SURFACEPARTNUMBER parameter.
                            uniqueID = ConvertTags_GetAdjacencyUniqueIDFromNode(adjacencyTag)
                            adjacencyTag.Tag = clsTreeNodeTagData.CreateTreeNodeTagString(eTreeNodeType.Adjacency_Whole, _
                                                                     basTreeView.TAG_PARAM_NAME_LAYERNUMBER, CStr(layer.LayerNumber), _
                                                                     basTreeView.TAG_PARAM_NAME_ZONEUNIQUEID, CStr(zone.UniqueID), _
                                                                     basTreeView.TAG_PARAM_NAME_SURFACEIDX, CStr(idxSurface), _
                                                                     basTreeView.TAG_PARAM_NAME_ADJACENCYUNIQUEID, CStr(uniqueID))
                        End If
                    Next idxItem
                Next idxGrandChild
            Next idxChild
        Next idxLayer
    End Sub
    
#Region "Functions for changing tree view image on zone node - in response to merging"

    ''' <summary>
    ''' Both the normal and the selected image are set, so the icon does not change when the node is
    ''' selected.
    ''' </summary>
    Public Sub SetTreeNode_Zone_To_Merged(ByRef pNode As TreeNode)
        pNode.ImageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ZONE_MERGED
        pNode.SelectedImageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ZONE_MERGED
    End Sub
    Public Sub SetTreeNode_Zone_To_NotMerged(ByRef pNode As TreeNode)
        pNode.ImageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ZONE_NOT_MERGED
        pNode.SelectedImageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ZONE_NOT_MERGED
    End Sub

#End Region

    ''' <summary>
    ''' Regenerates the children of every existing surface node while keeping project, layer, zone
    ''' and surface nodes. Identities come from tags: layer number from the layer node, zone
    ''' UniqueID from the zone node, face index from the surface node; each surface node is cleared
    ''' and refilled by TreeView_FillTreeViewSurfaceChildNodes. Expansion is saved before and
    ''' restored after. Any exception ends the update and is reported instead of propagating.
    ''' </summary>
    Public Sub TreeView_RefreshSurfaceChildNodes(ByVal pAddNoAdjacencyNodes As Boolean, Optional ByVal pCallBeginUpdateEndUpdate As Boolean = True)
        Dim pFace As clsFace
        Dim pLayer As clsLayer
        Dim pSurface As clsSurface
        Dim pZone As clsZone
        Dim pNodeSurface As TreeNode
        Dim nLayerNumber As Integer
        Dim pNodeProject As TreeNode
        Dim nSurfaceIdx As Integer
        Dim pNodeSurfaceMain As TreeNode
        Dim pTreeView As TreeView = Nothing
        Dim refreshState As clsTreeViewExpandedState
        Dim pNodeSurfacePart As TreeNode
        Dim nZoneUniqueID As Integer

        Try
            ' begin updating the treeview
            pTreeView = TreeView_GetTreeView
            ' Callers already inside their own BeginUpdate can pass False so this method leaves
            ' the update bracket to them.
            If pCallBeginUpdateEndUpdate Then
                pTreeView.BeginUpdate()
            End If

            ' saving "expanded state" is expensive in computing time, but
            ' it fixes a big layoutissue with the treeview
            refreshState = New clsTreeViewExpandedState(pTreeView)
            ' The snapshot must be taken before any children are cleared, otherwise expanded
            ' adjacency or part nodes would be lost from it.
            refreshState.SaveExpandedState()

            pNodeProject = TreeView_GetProjectNode
            ' go through all treenodes in treeview and find the surfacenodes
            For idxLayer As Integer = 0 To pNodeProject.Nodes.Count - 1
                ' In this loop pNodeSurface holds a layer node, pNodeSurfacePart a zone node and
                ' pNodeSurfaceMain a surface node.
                pNodeSurface = pNodeProject.Nodes(idxLayer)
                With New clsTreeNodeTagData(pNodeSurface)
                    nLayerNumber = .LayerNumber
                End With
                pLayer = basGlobalSettings.GetLayerByLayerNumber(nLayerNumber)
                For idxZone As Integer = 0 To pNodeSurface.Nodes.Count - 1
                    pNodeSurfacePart = pNodeSurface.Nodes(idxZone)
                    ' because of the recreated nature of zone objects, one MUST retrieve
                    ' the associated zone via the uniqueID in the treenode - retrieving it
                    ' from the "parent" treenode is INVALID because the zone would be the
                    ' WRONG object
                    With New clsTreeNodeTagData(pNodeSurfacePart)
                        nZoneUniqueID = .ZoneUniqueID
                    End With
                    pZone = pLayer.GetZoneByUniqueID(nZoneUniqueID)
                    For idxSufacePart As Integer = 0 To pNodeSurfacePart.Nodes.Count - 1
                        pNodeSurfaceMain = pNodeSurfacePart.Nodes(idxSufacePart)
                        With New clsTreeNodeTagData(pNodeSurfaceMain)
                            nSurfaceIdx = .SurfaceIdx
                        End With
                        ' again: this requires zone object (otherwise the action would be done on a surface
                        ' BEFORE its instance is recreated in the RECREATEDOBJECTS() sub in this form
                        pFace = CType(pZone.Polyhedron.Faces.Item(nSurfaceIdx), clsFace)
                        pSurface = CType(pZone.Surfaces.Item(nSurfaceIdx), clsSurface)
                        ' this function has to fill comepletely new all child nodes of a surface node
                        ' without adding a new faceNode (by CreateTreeNode_Surface) - the face node
                        ' is the pNodeSurfaceMain - all previously existing subnodes on that face node
                        ' are no longer in use they have to be removed and ONLY THEN filled with
                        ' new treenodes
                        pNodeSurfaceMain.Nodes.Clear()
                        ' pNodeSurfaceMain keeps its own tag and caption; only its children are
                        ' new, so tag-based lookups of surface nodes stay valid across the
                        ' refresh.
                        Call TreeView_FillTreeViewSurfaceChildNodes(pAddNoAdjacencyNodes, pNodeSurfaceMain, pLayer, pZone, pFace, pSurface, nSurfaceIdx)
                    Next idxSufacePart
                Next idxZone
            Next idxLayer

            ' restore "expanded state" - this is expensive in computing time, but
            ' it fixes a big layoutissue with the treeview
            refreshState.RestoreExpandedState()

            ' cleanup
            refreshState.CleanUp()

            ' stop updating the treeview
            If pCallBeginUpdateEndUpdate Then
                ' Reached only on success; the catch block below performs the matching EndUpdate
                ' when an exception interrupts the refresh, and leaves the expansion snapshot
                ' unapplied.
                pTreeView.EndUpdate()
            End If

        Catch ex As Exception
            ' The TreeView check covers a failure inside TreeView_GetTreeView itself, before
            ' BeginUpdate was ever called.
            If pCallBeginUpdateEndUpdate AndAlso pTreeView IsNot Nothing Then
                pTreeView.EndUpdate()
            End If
            Call basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#Region "treeview query functions"

    ''' <summary>
    ''' Returns the node type from the node's tag, or UNDEFINED when the node or its tag is missing;
    ''' the Is... helpers below follow the same pattern and return False in that case.
    ''' </summary>
    Public Function TreeView_GetNodeType(ByVal pNode As TreeNode) As eTreeNodeType
        Dim eReturnedNodeType As eTreeNodeType = eTreeNodeType.UNDEFINED
        Dim myTagData As clsTreeNodeTagData
        Dim eNodeType As eTreeNodeType

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            eNodeType = myTagData.NodeType
            eReturnedNodeType = eNodeType
        End If

        Return eReturnedNodeType
    End Function

    ''' <summary>
    ''' Delegates to clsTreeNodeTagData, which decides what counts as an adjacency node; whole and
    ''' part adjacencies are also available separately below.
    ''' </summary>
    Public Function TreeView_IsAdjacencyNodeAnyType(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsAdjacencyNodeAnyType
        End If

        Return blnResult

    End Function
    Public Function TreeView_IsAdjacencyNodeSurfaceWhole(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsAdjacencyNodeSurfaceWhole
        End If

        Return blnResult

    End Function

    Public Function TreeView_IsAdjacencyNodeSurfacePart(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsAdjacencyNodeSurfacePart
        End If

        Return blnResult

    End Function
    Public Function TreeView_IsSurfaceNodeSurfaceMain(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsSurfaceNodeSurfaceMain
        End If

        Return blnResult

    End Function

    Public Function TreeView_IsSurfaceNodeSurfaceWhole(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsSurfaceNodeSurfaceWhole
        End If

        Return blnResult

    End Function
    ''' <summary>
    ''' Convenience check combining main and whole surface nodes as defined by clsTreeNodeTagData.
    ''' </summary>
    Public Function TreeView_IsSurfaceNodeSurfaceMainOrWhole(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsSurfaceNodeSurfaceMainOrWhole
        End If

        Return blnResult

    End Function

    Public Function TreeView_IsSurfaceNodeSurfacePart(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsSurfaceNodeSurfacePart
        End If

        Return blnResult

    End Function
    Public Function TreeView_IsSurfaceNodeSurfaceAnyType(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsSurfaceNodeSurfaceAnyType
        End If

        Return blnResult

    End Function
    Public Function TreeView_IsOpeningNodeSurfaceWhole(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsOpeningNodeSurfaceWhole
        End If

        Return blnResult
    End Function

    Public Function TreeView_IsTSCOnSurfaceNodeSurfaceWhole(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsTSCOnSurfaceNodeSurfaceWhole
        End If

        Return blnResult
    End Function

    Public Function TreeView_IsLayerNode(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsLayerNode
        End If

        Return blnResult

    End Function

    Public Function TreeView_IsZoneNode(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsZoneNode
        End If

        Return blnResult

    End Function

    Public Function TreeView_IsProjectNode(ByVal pNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        Dim myTagData As clsTreeNodeTagData

        If Not pNode Is Nothing AndAlso Not pNode.Tag Is Nothing Then
            myTagData = New clsTreeNodeTagData(pNode)
            blnResult = myTagData.IsProjectNode
        End If

        Return blnResult

    End Function

    ''' <summary>
    ''' Every tree helper here works on the single tvBuilding control of the main form; there is no
    ''' other tree.
    ''' </summary>
    Public Function TreeView_GetTreeView() As TreeView
        Dim pResult As TreeView
        pResult = basMain.g_MainForm.tvBuilding
        Return pResult
    End Function

    ''' <summary>
    ''' Assumes the project node is the first top-level node; an empty tree makes Item(0) throw.
    ''' </summary>
    Public Function TreeView_GetProjectNode() As TreeNode
        Dim pResult As TreeNode
        pResult = basMain.g_MainForm.tvBuilding.Nodes.Item(0)
        Return pResult
    End Function

    ''' <summary>
    ''' Finds a layer node by the layer number stored in its tag, returning the first match among
    ''' the project node's children, or Nothing when none matches.
    ''' </summary>
    Public Function TreeView_GetLayerNode(ByVal pLayerNumber As Integer) As TreeNode
        Dim pResult As TreeNode = Nothing
        Dim pRoot As TreeNode
        Dim pNode As TreeNode
        Dim pTagData As clsTreeNodeTagData

        pRoot = TreeView_GetProjectNode
        For idxNode As Integer = 0 To pRoot.Nodes.Count - 1
            pNode = pRoot.Nodes.Item(idxNode)
            pTagData = New clsTreeNodeTagData(pNode)
            If pTagData.IsLayerNode Then
                If pTagData.LayerNumber = pLayerNumber Then
                    pResult = pNode
                    Exit For
                End If
            End If
        Next idxNode
        Return pResult
    End Function

    ''' <summary>
    ''' Same search as above but by caption: every child of pRootNode must be captioned "Layer n",
    ''' otherwise parsing throws before a match is reached. Returns Nothing when no layer matches.
    ''' </summary>
    Public Function TreeView_GetLayerNodeForLayerNumber(ByVal pRootNode As TreeNode, ByVal pLayerNumber As Integer) As TreeNode
        Dim tnFound As TreeNode = Nothing
        Dim tnCurrent As TreeNode = Nothing
        Dim levelNumber1 As Integer = 0
        Dim idx1 As Integer = 0
        Dim tnReturned As TreeNode

        ' initialising local vars
        tnCurrent = Nothing
        levelNumber1 = 0

        ' iterating layers
        For idx1 = 0 To pRootNode.Nodes.Count - 1
            tnCurrent = pRootNode.Nodes.Item(idx1)
            levelNumber1 = ConvertTags_GetLayerNumberFromNode(tnCurrent.Text)
            If levelNumber1 = pLayerNumber Then
                tnFound = tnCurrent
                Exit For
            End If
        Next idx1
        tnReturned = tnFound
        Return tnReturned
    End Function

    ''' <summary>
    ''' Two-step lookup: layer node by caption, then the zone node with exactly that name inside it;
    ''' Nothing if either step finds nothing.
    ''' </summary>
    Public Function TreeView_GetZoneNodeForZoneNameInRootNode(ByVal pRootNode As TreeNode, ByVal pLayerNumber As Integer, ByVal pZoneName As String) As TreeNode
        Dim pResult As TreeNode = Nothing
        Dim pLayerNode As TreeNode

        pLayerNode = TreeView_GetLayerNodeForLayerNumber(pRootNode, pLayerNumber)
        If pLayerNode IsNot Nothing Then
            pResult = TreeView_GetZoneNodeForZoneNameInLayerNode(pLayerNode, pZoneName)
        End If
        Return pResult
    End Function

    ''' <summary>
    ''' Compares captions exactly; the first zone node with the given name wins.
    ''' </summary>
    Public Function TreeView_GetZoneNodeForZoneNameInLayerNode(ByVal pLayerNode As TreeNode, ByVal pZoneName As String) As TreeNode
        Dim pResult As TreeNode = Nothing
        Dim pNode As TreeNode
        If pLayerNode IsNot Nothing Then
            For idxNode As Integer = 0 To pLayerNode.Nodes.Count - 1
                pNode = pLayerNode.Nodes.Item(idxNode)
                If pNode.Text = pZoneName Then
                    pResult = pNode
                    Exit For
                End If
            Next
        End If
        Return pResult
    End Function

    ''' <summary>
    ''' Finds the layer node above any node by the layer number in its tag; a layer number of -1
    ''' returns Nothing without searching.
    ''' </summary>
    Public Function TreeView_GetLayerNode(ByVal pCurrentNode As TreeNode) As TreeNode
        Dim pResult As TreeNode
        ' This function seeks the current layer node for the passed node.
        Dim myTagData As New clsTreeNodeTagData(pCurrentNode)
        pResult = Nothing
        If myTagData.LayerNumber <> -1 Then
            pResult = TreeView_GetLayerNodeForLayerNumber(TreeView_GetProjectNode, myTagData.LayerNumber)
        End If
        Return pResult
    End Function

    ''' <summary>
    ''' When the selection is below layer level, moves it up to that node's layer; project and layer
    ''' selections stay. If the layer cannot be found, the selection is set to Nothing.
    ''' </summary>
    Public Sub TreeView_ResetSelectedNode()
        With basMain.g_MainForm
            If .tvBuilding.SelectedNode IsNot Nothing Then
                If (Not TreeView_IsProjectNode(.tvBuilding.SelectedNode)) And (Not TreeView_IsLayerNode(.tvBuilding.SelectedNode)) Then
                    .tvBuilding.SelectedNode = TreeView_GetLayerNode(.tvBuilding.SelectedNode)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Replaces the whole tree with pRootNode, refreshes merged-zone icons, regenerates surface
    ''' children (placeholders when adjacencies are not calculated), then reselects a node with the
    ''' same caption as pSelectedNode.
    ''' </summary>
    Public Sub TreeView_RefreshTreeview(ByVal pRootNode As TreeNode, ByVal pSelectedNode As TreeNode)

        Call basMain.g_MainForm.tvBuilding.BeginUpdate()

        Call basMain.g_MainForm.tvBuilding.Nodes.Clear()
        Call basMain.g_MainForm.tvBuilding.Nodes.Add(pRootNode)

        Call ShowMergedZonesOnTreeView()
        Call TreeView_RefreshSurfaceChildNodes(Not basGlobal.g_bAdjacenciesCalculated, True)

        If pSelectedNode IsNot Nothing Then
            ' Selection is by caption text, so if several nodes share that caption, the first one
            ' found by TreeView_FindNode is selected, not necessarily the passed node.
            SelectNode(pSelectedNode.Text)
        End If

        Call basMain.g_MainForm.tvBuilding.EndUpdate()

    End Sub

    ''' <summary>
    ''' Updates the surface nodes of one zone found by UniqueID. With bClear True the zone's
    ''' children are replaced by fresh, checked surface nodes that have no children of their own;
    ''' with False only the captions of the existing nodes are rewritten, assuming node i belongs to
    ''' face i. The zone must already be in the tree.
    ''' </summary>
    Public Sub TreeView_RefreshSurfacesInZoneNode(ByVal pZone As clsZone, Optional ByVal bClear As Boolean = True)
        Dim pFace As clsFace
        Dim idxFace As Integer
        Dim sCaption As String
        Dim iSurfaceNumber As Integer = 1
        Dim pNodeSurface As TreeNode
        Dim pTagData As clsTreeNodeTagData
        Dim pZoneNode As TreeNode

        Call basMain.g_MainForm.tvBuilding.BeginUpdate()

        pZoneNode = TreeView_FindZoneNodeByZoneUniqueID(TreeView_GetProjectNode, pZone.UniqueID)
        pTagData = New clsTreeNodeTagData(pZoneNode)
        ' Resolves the layer object from the zone node's tag; ReferencedLayer is needed to build
        ' new surface nodes.
        pTagData.SetReferencedObjects()
        If bClear Then
            pZoneNode.Nodes.Clear()
        End If

        ' iterate Surfaces
        For idxFace = 0 To pZone.Polyhedron.Faces.Count - 1
            ' idxFace is 0-based and iSurfaceNumber 1-based: face 0 gets "Surface 1" and node 0.
            pFace = CType(pZone.Polyhedron.Faces.Item(idxFace), clsFace)
            sCaption = GetSurfaceText(pZone, pFace, iSurfaceNumber, True)
            If bClear Then
                pNodeSurface = CreateTreeNode_Surface(pTagData.ReferencedLayer, pZone, pFace, idxFace)
                pNodeSurface.Checked = True
                pZoneNode.Nodes.Add(pNodeSurface)
            Else
                ' Without clearing, the zone node must have at least as many children as the
                ' polyhedron has faces, or Item throws.
                pNodeSurface = pZoneNode.Nodes.Item(iSurfaceNumber - 1)
                pNodeSurface.Text = sCaption
            End If
            iSurfaceNumber = iSurfaceNumber + 1
        Next idxFace

        Call basMain.g_MainForm.tvBuilding.EndUpdate()
    End Sub

    ''' <summary>
    ''' Sets menus and global selection state for the selected node. All node-specific menus and the
    ''' selected face are reset first, so only the branch matching the node type re-enables
    ''' anything. The project node switches menu mode off and returns; every other node sets the
    ''' current layer from its tag.
    ''' </summary>
    Public Sub TreeView_SetTreeviewSettings(ByVal pSelectedNode As TreeNode)
        ' This procedure sets the treeview according to node type.
        ' Note that windows / doors / zones are treated obly in the else clause
        ' even though they "would" be part of the surface functionality too
        ' because of the way the treeview reacts to clicks, the "extra"
        ' functionality for windows / doors is not needed.

        Dim pFace As clsFace
        Dim pSurface As clsSurface
        Dim pZone As clsZone
        Dim pTagData As clsTreeNodeTagData

        basMain.g_MainForm.mnuSurface.Enabled = False
        basMain.g_MainForm.mnuWindow.Enabled = False
        basMain.g_MainForm.mnuDoor.Enabled = False
        basMain.g_MainForm.mnuZone.Enabled = False
        basGlobalSettings.g_FaceSelected = Nothing

        pTagData = New clsTreeNodeTagData(pSelectedNode)
        ' Resolves zone, surface and face from the tag before the type checks, so each branch can
        ' use them directly.
        pTagData.SetReferencedObjects()
        pZone = pTagData.ReferencedZone
        pSurface = pTagData.ReferencedSurface
        pFace = pTagData.ReferencedFace

        If pTagData.IsProjectNode Then
            Call basMain.g_MainForm.SetMenuMode(False)
            Exit Sub
        Else
            basGlobalSettings.CurrentLayerNumber = pTagData.LayerNumber
            Call basMain.g_MainForm.SetMenuMode(True)
            If pTagData.IsZoneNode Then
                basMain.g_MainForm.SelectZoneOnLayerPlan(pSelectedNode)
                basMain.g_MainForm.UpdateStatusBarZoneInformation()
                basMain.g_MainForm.mnuZoneSurfacesPerimeterLengthToDefaultMain.Text = basPerimeter.GetMenuItemTextPerimeterLengthSetToDefault(pZone)
            ElseIf pTagData.IsSurfaceNodeSurfaceAnyType Then
                basGlobalSettings.g_FaceSelected = pTagData.ReferencedFace
                ' The floor hole and unused area menu is offered only when the selected surface is
                ' a floor.
                If (basGlobalSettings.g_FaceSelected.FaceType = eFaceType.Floor) Then
                    basMain.g_MainForm.mnuEditFloorHoleAndUnusedAreaMain.Enabled = True
                Else
                    basMain.g_MainForm.mnuEditFloorHoleAndUnusedAreaMain.Enabled = False
                End If
                basMain.g_MainForm.mnuSurface.Enabled = True
                basMain.g_MainForm.mnuEditPerimeterLengthMain.Visible = basPerimeter.IsPerimeterLengthPossibleEdit(pSurface, pFace)
                basMain.g_MainForm.mnuSurfacePerimeterLengthToDefaultMain.Visible = basPerimeter.IsPerimeterLengthPossibleSetToDefault(pSurface, pFace)
                basMain.g_MainForm.mnuEditPerimeterLengthMain.Text = basPerimeter.GetMenuItemTextPerimeterLengthEdit(pSurface, pFace)
                basMain.g_MainForm.mnuSurfacePerimeterLengthToDefaultMain.Text = basPerimeter.GetMenuItemTextPerimeterLengthSetToDefault(pSurface, pFace)
            ElseIf pTagData.IsSurfaceNodeSurfacePart Then
            ElseIf pTagData.IsLayerNode Then
                Call basGeometry.DeSelectAllZones()
                basMain.g_MainForm.UpdateStatusBarZoneInformation()
            ElseIf pTagData.IsOpeningNodeSurfaceWhole Then
                ' The opening type from the tag decides whether the window or the door menu is
                ' enabled; the other stays disabled from the reset above.
                Select Case pTagData.OpeningType
                    Case clsOpening.eOpeningType.Window
                        basMain.g_MainForm.mnuWindow.Enabled = True
                    Case clsOpening.eOpeningType.Door
                        basMain.g_MainForm.mnuDoor.Enabled = True
                End Select
                Call basMain.g_MainForm.SetupOpening()
            ElseIf pTagData.IsTSCOnSurfaceNodeSurfaceWhole Then
                Call basMain.g_MainForm.SetupTSCOnSurface()
            End If

        End If

    End Sub

    ''' <summary>
    ''' True for any node without a parent, which includes every top-level node of a TreeView and
    ''' any detached node such as a freshly built root.
    ''' </summary>
    Public Function TreeView_IsRootNode(ByVal pRootNode As TreeNode) As Boolean
        Dim blnResult As Boolean = False
        If (pRootNode IsNot Nothing) AndAlso (pRootNode.Parent Is Nothing) Then
            blnResult = True
        End If
        Return blnResult
    End Function

    ''' <summary>
    ''' Like TreeView_GetLayerNodeForLayerNumber, but throws when the node passed is missing or has
    ''' a parent. Layers are matched by their "Layer n" captions; Nothing is returned when none
    ''' matches.
    ''' </summary>
    Public Function TreeView_FindLayerNode(ByVal pRootNode As TreeNode, ByVal pLayerNumber As Integer) As TreeNode
        Dim tnFound As TreeNode = Nothing
        Dim tnCurrent As TreeNode = Nothing
        Dim levelNumber1 As Integer = 0
        Dim idx1 As Integer = 0
        Dim tnReturned As TreeNode

        ' initialising local vars
        tnCurrent = Nothing
        levelNumber1 = 0

        If (pRootNode IsNot Nothing) AndAlso TreeView_IsRootNode(pRootNode) Then
            ' iterating layers
            For idx1 = 0 To pRootNode.Nodes.Count - 1
                tnCurrent = pRootNode.Nodes.Item(idx1)
                levelNumber1 = ConvertTags_GetLayerNumberFromNode(tnCurrent.Text)
                If levelNumber1 = pLayerNumber Then
                    tnFound = tnCurrent
                    Exit For
                End If
            Next idx1
        Else
            Throw New Exception("Search for Layer Node - passed node is not root node")
        End If
        tnReturned = tnFound
        Return tnReturned
    End Function

    ''' <summary>
    ''' Scans every layer's zone nodes for an exact caption match and returns the first one,
    ''' searching layers in order; Nothing if no zone has that name. Throws when the node passed is
    ''' not a root.
    ''' </summary>
    Public Function TreeView_FindZoneNodeByZoneName(ByVal pRootNode As TreeNode, ByVal pZoneName As String) As TreeNode
        Dim tnFound As TreeNode = Nothing
        Dim tnCurrentLayer As TreeNode
        Dim tnCurrentZone As TreeNode
        Dim tnReturned As TreeNode

        If (pRootNode IsNot Nothing) AndAlso TreeView_IsRootNode(pRootNode) Then
            ' iterating layers
            For idx1 As Integer = 0 To pRootNode.Nodes.Count - 1
                ' Once a match is set, the next layer iteration leaves the outer loop, so later
                ' layers are not scanned.
                If tnFound Is Nothing Then
                    tnCurrentLayer = pRootNode.Nodes.Item(idx1)
                    ' iterating zones
                    For idx2 As Integer = 0 To tnCurrentLayer.Nodes.Count - 1
                        tnCurrentZone = tnCurrentLayer.Nodes.Item(idx2)
                        If String.Equals(tnCurrentZone.Text, pZoneName) Then
                            tnFound = tnCurrentZone
                            Exit For
                        End If
                    Next idx2
                Else
                    ' if here, then tnFound is not nothing any more and therefore
                    ' is the result - so exit for
                    Exit For
                End If
            Next idx1
        Else
            Throw New Exception("Search for Layer Node - passed node is not root node")
        End If
        tnReturned = tnFound
        Return tnReturned
    End Function

    ''' <summary>
    ''' Same scan as the name search, but compares the zone UniqueID read from each zone node's tag,
    ''' which stays valid when zone names or objects change.
    ''' </summary>
    Public Function TreeView_FindZoneNodeByZoneUniqueID(ByVal pRootNode As TreeNode, ByVal pZoneUniqueID As Integer) As TreeNode
        Dim tnFound As TreeNode = Nothing
        Dim tnCurrentLayer As TreeNode
        Dim tnCurrentZone As TreeNode
        Dim tnReturned As TreeNode
        Dim pTagData As clsTreeNodeTagData

        If (pRootNode IsNot Nothing) AndAlso TreeView_IsRootNode(pRootNode) Then
            ' iterating layers
            For idx1 As Integer = 0 To pRootNode.Nodes.Count - 1
                If tnFound Is Nothing Then
                    tnCurrentLayer = pRootNode.Nodes.Item(idx1)
                    ' iterating zones
                    For idx2 As Integer = 0 To tnCurrentLayer.Nodes.Count - 1
                        tnCurrentZone = tnCurrentLayer.Nodes.Item(idx2)
                        pTagData = New clsTreeNodeTagData(tnCurrentZone)
                        If pZoneUniqueID = pTagData.ZoneUniqueID Then
                            tnFound = tnCurrentZone
                            Exit For
                        End If
                    Next idx2
                Else
                    ' if here, then tnFound is not nothing any more and therefore
                    ' is the result - so exit for
                    Exit For
                End If
            Next idx1
        Else
            Throw New Exception("Search for Layer Node - passed node is not root node")
        End If
        tnReturned = tnFound
        Return tnReturned
    End Function

    ''' <summary>
    ''' Recursive caption search. From CurrentNode it checks the node itself, then the later
    ''' siblings and their subtrees, then its own subtree. For a root with children A and B, the
    ''' search visits root, A, B, B's subtree, then A's subtree. With bStartsWith, "Layer 1" also
    ''' matches "Layer 12". Recursion depth grows with the number of siblings.
    ''' </summary>
    Public Function TreeView_FindNode(ByVal CurrentNode As TreeNode, ByVal sNodeName As String, Optional ByVal bStartsWith As Boolean = False) As TreeNode
        Dim pTreeNodeResult As TreeNode
        Dim pParam As TreeNode
        Dim bNodeMatches As Boolean

        ' Using recursive call for function, search for node by name, and return it.
        If CurrentNode Is Nothing Then
            pTreeNodeResult = Nothing
            Return pTreeNodeResult
        End If

        bNodeMatches = False
        If bStartsWith Then
            bNodeMatches = CurrentNode.Text.StartsWith(sNodeName)
        Else
            bNodeMatches = (CurrentNode.Text = sNodeName)
        End If

        If bNodeMatches Then
            ' if current node matches the search string: then return it
            pTreeNodeResult = CurrentNode
        Else
            ' if current node doesn't match the search string:
            ' first check any sibling node left to the current node
            If Not CurrentNode.NextNode Is Nothing Then
                ' A match among the later siblings or their subtrees is returned before this
                ' node's own children are examined.
                pParam = TreeView_FindNode(CurrentNode.NextNode, sNodeName, bStartsWith)
                ' if a match is found by recursive call: then return what is resvurned
                If Not pParam Is Nothing Then
                    pTreeNodeResult = pParam
                    Return pTreeNodeResult
                End If
            End If


            ' If nothing is found in a "next node" of sibling way, 
            '  then recursively call the function for it's first subnode, then quit the function.
            '  The following call will either return the last found TreeNode object, or Nothing.
            If Not CurrentNode.FirstNode Is Nothing Then
                ' Result of the child search is returned as is, including Nothing.
                pParam = TreeView_FindNode(CurrentNode.FirstNode, sNodeName, bStartsWith)
                pTreeNodeResult = pParam
            Else
                ' if here, then the function ENDS in this branch with "NOT FOUND" result
                pTreeNodeResult = Nothing
            End If
        End If
        Return pTreeNodeResult
    End Function

    ''' <summary>
    ''' Same visit order as TreeView_FindNode but compares the whole tag string. Every visited node
    ''' must carry a String tag or the search throws.
    ''' </summary>
    Private Function TreeView_FindNodeByTag(ByVal pCurrentNode As TreeNode, ByVal pTag As String) As TreeNode
        Dim pTreeNodeResult As TreeNode
        Dim pParam As TreeNode
        Dim bNodeMatches As Boolean

        ' Using recursive call for function, search for node by name, and return it.
        If pCurrentNode Is Nothing Then
            pTreeNodeResult = Nothing
            Return pTreeNodeResult
        End If

        If (pCurrentNode.Tag Is Nothing) OrElse (Not (TypeOf pCurrentNode.Tag Is String)) Then
            Throw New Exception("TreeView_FindNodeByTag - TreeNode without Tag")
        End If

        bNodeMatches = False
        bNodeMatches = (pCurrentNode.Tag = pTag)

        If bNodeMatches Then
            ' if current node matches the search string: then return it
            pTreeNodeResult = pCurrentNode
        Else
            ' if current node doesn't match the search string:
            ' first check any sibling node left to the current node
            If Not pCurrentNode.NextNode Is Nothing Then
                pParam = TreeView_FindNodeByTag(pCurrentNode.NextNode, pTag)
                ' if a match is found by recursive call: then return what is resvurned
                If Not pParam Is Nothing Then
                    pTreeNodeResult = pParam
                    Return pTreeNodeResult
                End If
            End If


            ' If nothing is found in a "next node" of sibling way, 
            '  then recursively call the function for it's first subnode, then quit the function.
            '  The following call will either return the last found TreeNode object, or Nothing.
            If Not pCurrentNode.FirstNode Is Nothing Then
                pParam = TreeView_FindNodeByTag(pCurrentNode.FirstNode, pTag)
                pTreeNodeResult = pParam
            Else
                ' if here, then the function ENDS in this branch with "NOT FOUND" result
                pTreeNodeResult = Nothing
            End If
        End If
        Return pTreeNodeResult
    End Function

    ''' <summary>
    ''' Starts at the project node; since it is the only top-level node, the search covers the whole
    ''' tree.
    ''' </summary>
    Public Function TreeView_FindNodeByTag(ByVal pTag As String) As TreeNode
        Dim pTreeNodeResult As TreeNode = Nothing
        Dim pTreeNodeCurrent As TreeNode

        pTreeNodeCurrent = TreeView_GetProjectNode
        pTreeNodeResult = TreeView_FindNodeByTag(pTreeNodeCurrent, pTag)

        Return pTreeNodeResult

    End Function


#End Region

    ''' <summary>
    ''' Discards all calculated adjacencies: clears both adjacency flags, resets every zone's
    ''' adjacencies using a hashtable of zones keyed by name, then regenerates every surface's
    ''' children with placeholder adjacency nodes. Errors are reported rather than thrown.
    ''' </summary>
    Public Sub TreeView_DefaultAdjacencyNodes(Optional ByVal pCallBeginUpdateEndUpdate As Boolean = True)
        Dim pHash As Hashtable
        Dim pLayer As clsLayer
        Dim pZone As clsZone
        Dim pLayers As Collection

        Try
            pHash = Nothing
            ' The name-keyed table of all zones is built once and handed to every zone's reset.
            pHash = basGeometry.GetZoneZoneNameAsKeyHashtable(basGlobalSettings.Layers)
            basGlobal.g_bAdjacenciesCalculated = False
            basGlobal.g_bAdjacenciesEdited = False

            ' first step: delete all existing adjacencies - otherwise find new adjacencies would produce
            ' false results in some cases (existing faulty adjacencies and having zone 'i' as searched zone
            ' in zone 'j' prevented new faulty adjacencies and previously determined GOOD adjacencies
            ' from being removed (like in calculate adjacencies mode 2 or 3)
            pLayers = basGlobalSettings.Layers
            ' Layers form a 1-based Collection; missing entries are skipped.
            For idxLayer As Integer = 1 To pLayers.Count
                pLayer = CType(pLayers.Item(idxLayer), clsLayer)
                If pLayer IsNot Nothing Then
                    For idxZone As Integer = 0 To pLayer.Zones.Count - 1
                        pZone = CType(pLayer.Zones.Item(idxZone), clsZone)
                        Call pZone.ResetAdjacencies(pHash)
                    Next idxZone
                End If
            Next idxLayer

            ' after added adjacency treenodes and removed real adjacency treeNodes -
            ' so there will be no change in tags and hence treeNodes of zones and surfaces

            ' remove real adjacencies
            ' add adjacency treeNodes (treeNode.tag == "No Adjacency")
            ' -> refresh surface child nodes - this procedure refreshes the opening AND the adjacency treenodes
            Call TreeView_RefreshSurfaceChildNodes(True, pCallBeginUpdateEndUpdate)

        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#Region "Find and select layer and surface"

    ''' <summary>
    ''' Display name of a face type; a type other than wall, floor, and roof or ceiling yields an
    ''' empty string.
    ''' </summary>
    Public Function GetSurfaceTypeText(ByVal pFaceType As eFaceType) As String
        Dim myResult As String = ""

        Select Case pFaceType
            Case eFaceType.Wall
                myResult = "Wall"
            Case eFaceType.Floor
                myResult = "Floor"
            Case eFaceType.RooforCeiling
                myResult = "Roof or Ceiling"
        End Select
        Return myResult
    End Function

    ''' <summary>
    ''' Builds a surface caption for surface number iCount. Any face that is neither wall nor floor
    ''' is labelled "Roof or Ceiling". The short form is "Surface 3 - Area = 12.5m²"; the detailed
    ''' form appends the type and angles, either only degrees from horizontal for flat faces or also
    ''' degrees from north with its orientation name.
    ''' </summary>
    Public Function GetSurfaceText(ByVal cZone As clsZone, ByVal cFace As clsFace, ByVal iCount As Integer, ByVal pDetailed As Boolean) As String
        Dim sCaption As String = ""

        If cFace.FaceType = eFaceType.Wall Then
            sCaption = "Wall"
        ElseIf cFace.FaceType = eFaceType.Floor Then
            sCaption = "Floor"
        Else
            sCaption = "Roof or Ceiling"
        End If

        Dim sngOrientation As Single = cFace.GetOrientationInDegrees()
        Dim sngDegreesFromHorizontal As Single = cFace.GetDegreesFromHorizontal()
        Dim sOrientationSBEM As String = basGeometry.MapOrientationToOrientationSBEMString(sngOrientation)
        Dim sIsFlat As String = ""

        If cFace.IsFlat() Then
            sIsFlat = " Flat Surface,  Degrees from Horizontal = " & Format(sngDegreesFromHorizontal, "0.##")
        Else
            sIsFlat = " Degrees from North = " & Format(sngOrientation, "0.##") & " (" & sOrientationSBEM & "),  Degrees from Horizontal = " & Format(sngDegreesFromHorizontal, "0.##")
        End If

        Dim sCaptionReturned As String

        If pDetailed Then
            ' The leading "Surface n " is what ConvertTags_GetSurfaceNumberFromNode parses back,
            ' so detail must only be appended after it.
            sCaptionReturned = "Surface " & CStr(iCount) & " - Area = " & Format(cFace.GetAreaInMetres(cZone.Polyhedron), "0.##") & "m²  (" & sCaption & "),  " & sIsFlat
        Else
            sCaptionReturned = "Surface " & CStr(iCount) & " - Area = " & Format(cFace.GetAreaInMetres(cZone.Polyhedron), "0.##") & "m²"
        End If
        Return sCaptionReturned
    End Function

    ''' <summary>
    ''' Sets each zone node's icon from the zone found by the node's caption: merged for MASTER and
    ''' SLAVE, not merged otherwise. Zone nodes whose name finds no zone keep their icon. Errors are
    ''' reported, not thrown.
    ''' </summary>
    Public Sub ShowMergedZonesOnTreeView()
        Dim tnRoot As TreeNode
        Dim tnLayer As TreeNode
        Dim tnZone As TreeNode
        Dim pZone As clsZone

        Try
            tnRoot = TreeView_GetProjectNode()

            For idxChild1 As Integer = 0 To tnRoot.Nodes.Count - 1
                tnLayer = tnRoot.Nodes.Item(idxChild1)
                For idxChild2 As Integer = 0 To tnLayer.Nodes.Count - 1
                    tnZone = tnLayer.Nodes.Item(idxChild2)
                    pZone = basGeometry.FindZone(tnZone.Text)
                    If pZone IsNot Nothing Then
                        If pZone.ZoneType = eZoneType.MASTER Then
                            SetTreeNode_Zone_To_Merged(tnZone)
                        ElseIf pZone.ZoneType = eZoneType.SLAVE Then
                            SetTreeNode_Zone_To_Merged(tnZone)
                        Else
                            SetTreeNode_Zone_To_NotMerged(tnZone)
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the current layer and selects the layer node, found by its "Layer n" caption; throws
    ''' when no layer node matches.
    ''' </summary>
    Public Sub TreeView_SelectLayer(ByVal iLayerNumber As Integer)
        Dim pRoot As TreeNode
        Dim pNode As TreeNode

        pRoot = TreeView_GetProjectNode
        pNode = Nothing

        pNode = TreeView_FindLayerNode(pRoot, iLayerNumber)

        If pNode IsNot Nothing Then
            basGlobalSettings.CurrentLayerNumber = iLayerNumber
            ' Reselection goes through the caption, so the first node captioned like this layer is
            ' selected.
            Call SelectNode(pNode.Text)
        Else
            Throw New Exception("Selection of layer - no tree node for for layer " & iLayerNumber)
        End If
    End Sub

    ''' <summary>
    ''' Selects the first node with exactly this caption; if none is found the selection is cleared.
    ''' </summary>
    Public Sub SelectNode(ByVal SelectedNodeText As String)
        Dim tnSelect As TreeNode

        tnSelect = TreeView_FindNode(TreeView_GetProjectNode, SelectedNodeText, False)
        basMain.g_MainForm.tvBuilding.SelectedNode = tnSelect
    End Sub

#End Region

    ''' <summary>
    ''' Recomputes icons from the tags of this node and its subtree. UNDEFINED and unknown types get
    ''' the project icon, and MASTER and SLAVE zones get the merged icon. A surface whose
    ''' face cannot be resolved keeps index 0, the project icon.
    ''' </summary>
    Public Sub TreeView_RefreshIcons_After_Load_Undo_Redo(ByRef pTreeNode As TreeNode)
        ' setting property image and property selectedimage at treenode is done by
        ' treenode.property and not treenodes treeview.imagelist.images.item.property
        Dim pTagData As clsTreeNodeTagData = Nothing
        ' UNDEFINED stays as the fallback type when tag parsing throws.
        Dim treenodetype As eTreeNodeType = eTreeNodeType.UNDEFINED
        ' Stays 0, the project icon, for node types whose branch below assigns nothing.
        Dim imageIndex As Integer = 0
        Dim pSubTreeNode As TreeNode
        Dim idxSubNode As Integer

        If Not pTreeNode Is Nothing Then
            Try
                pTagData = New clsTreeNodeTagData(pTreeNode)
                treenodetype = pTagData.NodeType

                Select Case treenodetype
                    Case eTreeNodeType.UNDEFINED
                        imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_PROJECT
                    Case eTreeNodeType.Project
                        imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_PROJECT
                    Case eTreeNodeType.Layer
                        imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_LAYER_FLOOR
                    Case eTreeNodeType.Zone
                        ' Zone and surface nodes need the model objects resolved from their tag; a
                        ' zone that cannot be resolved falls back to the not-merged icon.
                        pTagData.SetReferencedObjects()
                        If pTagData.ReferencedZone IsNot Nothing Then
                            Select Case pTagData.ReferencedZone.ZoneType
                                Case eZoneType.NOTMERGED
                                    imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ZONE_NOT_MERGED
                                Case eZoneType.MASTER
                                    imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ZONE_MERGED
                                Case eZoneType.SLAVE
                                    imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ZONE_MERGED
                            End Select
                        Else
                            imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ZONE_NOT_MERGED
                        End If
                    Case eTreeNodeType.Surface
                        pTagData.SetReferencedObjects()
                        If pTagData.ReferencedFace IsNot Nothing Then
                            Select Case pTagData.ReferencedFace.FaceType
                                Case eFaceType.Wall
                                    imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_WALL
                                Case eFaceType.RooforCeiling
                                    imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ROOF_OR_CEILING
                                Case eFaceType.Floor
                                    imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_LAYER_FLOOR
                            End Select
                        End If
                    Case eTreeNodeType.Surface_Whole
                        imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_SURFACEPARTS
                    Case eTreeNodeType.Surface_Part
                        imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_SURFACEPARTS
                    Case eTreeNodeType.Opening_Surface_Whole
                        ' Opening types other than window and door leave the icon at index 0.
                        Select Case pTagData.OpeningType
                            Case clsOpening.eOpeningType.Window
                                imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_WINDOW
                            Case clsOpening.eOpeningType.Door
                                imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_DOOR
                        End Select
                    Case eTreeNodeType.Opening_Surface_Part
                        Select Case pTagData.OpeningType
                            Case clsOpening.eOpeningType.Window
                                imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_WINDOW
                            Case clsOpening.eOpeningType.Door
                                imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_DOOR
                        End Select
                    Case eTreeNodeType.Adjacency_Whole
                        imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ADJACENCY
                    Case eTreeNodeType.Adjacency_Part
                        imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_ADJACENCY
                    Case eTreeNodeType.TSCOnSurface_Whole
                        imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_TSC
                    Case eTreeNodeType.TSCOnSurface_Part
                        imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_TSC
                    Case Else
                        imageIndex = basTreeView.IMAGE_INDEX_TREEVIEW_PROJECT
                End Select

                ' Setting both images keeps the icon unchanged while the node is selected.
                pTreeNode.ImageIndex = imageIndex
                pTreeNode.SelectedImageIndex = imageIndex

                ' RECURSIVITY
                For idxSubNode = 0 To pTreeNode.Nodes.Count - 1
                    ' Each child runs in its own call with its own exception handler, so a node
                    ' whose tag cannot be read keeps its old icon, and so does its subtree, while
                    ' its siblings are still refreshed.
                    pSubTreeNode = pTreeNode.Nodes.Item(idxSubNode)
                    Call TreeView_RefreshIcons_After_Load_Undo_Redo(pSubTreeNode)
                Next idxSubNode

                'initialize tempo variables to clean up memories
                pTagData = Nothing
            Catch ex As Exception
                ' Failures are absorbed here and nothing is reported.
                treenodetype = eTreeNodeType.UNDEFINED
            End Try
        End If

    End Sub


End Module
