Option Strict Off
Option Explicit On
Imports System
Imports System.Windows.Forms
Imports PriraRia.Collection
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
		
	'ThinkDesign data stuctures used by many methods within Enterprise .NET
	
	''' <summary>
	''' Raised by context menu "Edit Floor Hole & Unused Area" on an element node of type Surface Whole or Part
	''' for Surface Whole only
	''' </summary>
	''' <remarks></remarks>
	Private Sub EditFloorHoleAndUnusedAreaForSurfaceWhole()
		
		'3/10/06
		Using frm As New frmRoofOpenings
			Dim face As clsFace
			Dim zone As clsZone
			Dim iSurfaceNumberTD As Integer
			Dim nd As TreeNode = tvBuilding.SelectedNode
			Dim tagData As clsTreeNodeTagData = New clsTreeNodeTagData(nd)
			' Surface Main, Whole and Part nodes are accepted; a Part node edits its whole surface.
			' The exception is caught by the menu handler and passed to ReportError, so no dialog opens.
			If Not (tagData.IsSurfaceNodeSurfaceMainOrWhole OrElse tagData.IsSurfaceNodeSurfacePart) Then Throw New Exception( "No Surface Node Selected")
			' Must run before ReferencedZone and ReferencedFace are read, as they are filled here.
			tagData.SetReferencedObjects()
			zone = tagData.ReferencedZone
			face = tagData.ReferencedFace
			' The whole-surface area is measured against the zone polyhedron. Percentages from the
			' dialog are turned into square metres against this value.
			Dim floorArea As Single = face.GetAreaInMetres(zone.Polyhedron)
			
			'need to increment the surface number for TD purposes
			iSurfaceNumberTD = tagData.SurfaceIdx + 1
			
			'24.11.05
			'call with Surface area and existing floor hole and unused area values
			frm.initialize(floorArea, face.FloorHoleArea, face.FloorUnusedArea)
					
			' Modal dialog. The result comes back only through frm.Tag, which is read before the
			' Using block disposes the form.
			basGlobal.ShowDialogWithDoEventsAfterwards( _
				frm, _
				Me)
				
			'now check is the user clicked the OK button
			If frm.Tag = "OK" Then
				
				'user clicks OK
						
				'2. Then change the hole
				If frm.optHoleMetres.Checked Then
					' The metres option stores the value as entered. Only the area is kept for a
					' whole surface, never the percentage.
					face.FloorHoleArea = CType(frm.nudHoleMetres.Value, Single)
				Else
					' Decimal division comes first, then the cast to Single. For example, 15 % on
					' a 60 m² floor gives 0.15 * 60 = 9 m².
					face.FloorHoleArea = CType(frm.nudHolePercent.Value / 100, Single) * floorArea
				End If
						
				'3. Then change the unused area
				If frm.optUnusedMetres.Checked Then
					' Same rule as the hole area: the entered square metres are stored directly.
					face.FloorUnusedArea = CType(frm.nudUnusedMetres.Value, Single)
				Else
					' For example, 10 % of a 60 m² floor gives 6 m² of unused area.
					face.FloorUnusedArea = CType(frm.nudUnusedPercent.Value / 100, Single) * floorArea
				End If
				
				'24.1.04 recalc the polygon for the surface and all openings on that surface
				'31.1.04 update all the adjacency info for the SurfaceWhole
				zone.UpdateSurfacePolyForAllSurfaces()
				
				' Runs after the polygon rebuild, so adjacencies are worked out from the updated
				' polygons.
				zone.AdjacentToUpdate(GetZoneZoneNameAsKeyHashtable(basGlobalSettings.Layers))

				'set the flag
				SetDirty(True, _
					"Edit Floor Hole & Unused Area for Surface " & iSurfaceNumberTD & " in Zone " & zone.Name, _
					True _
					)

			End If
		End Using
		
	End Sub
	

	''' <summary>
	''' Raised by context menu "Edit Floor Hole & Unused Area" on an element node of type Surface Part
	''' for Surface Part only
	''' </summary>
	''' <remarks></remarks>
	Private Sub EditFloorHoleAndUnusedAreaForSurfacePart()
		
		'3/10/06
		Using frm As New frmRoofOpenings
			Dim pSurfacePart As clsSurfacePart
			Dim zone As clsZone
			Dim iSurfaceNumberTD As Integer
			Dim nd As TreeNode = tvBuilding.SelectedNode
			Dim tagData As clsTreeNodeTagData = New clsTreeNodeTagData(nd)
			' Only Surface Part nodes are accepted. Whole and Main nodes go through
			' EditFloorHoleAndUnusedAreaForSurfaceWhole instead.
			If Not tagData.IsSurfaceNodeSurfacePart Then Throw New Exception( "No Surface Node Selected")
			tagData.SetReferencedObjects()
			zone = tagData.ReferencedZone
			' ReferencedSurfacePart is valid only after SetReferencedObjects has run.
			pSurfacePart = tagData.ReferencedSurfacePart
			
			'need to increment the surface number for TD purposes
			iSurfaceNumberTD = tagData.SurfaceIdx + 1
			
			'11.03.06 [SURFACEPARTEDIT]
			Dim floorArea As Single = pSurfacePart.GetAreaInMetres()
			
			'24.11.05
			'call with Surface area and existing floor hole and unused area values
			frm.initialize(floorArea, _
				pSurfacePart.SurfacePartFaceData.FloorHoleAreaSurfacePart, _
				pSurfacePart.SurfacePartFaceData.FloorUnusedAreaSurfacePart)
			
			basGlobal.ShowDialogWithDoEventsAfterwards( _
				frm, _
				Me)
				
			'now check is the user clicked the OK button
			If frm.Tag = "OK" Then
				
				'user clicks OK
						
				'2. Then change the hole
				If frm.optHoleMetres.Checked Then
					' Unlike the whole surface, a part keeps both the area and the percentage, so
					' both are written on every OK.
					pSurfacePart.SurfacePartFaceData.FloorHoleAreaSurfacePart = CType(frm.nudHoleMetres.Value, Single)
					' The percentage is derived from the entered area. For example, 12 m² on a 48
					' m² part gives 12 / 48 * 100 = 25 %. This is Single division, so a part with
					' zero area gives Infinity or NaN rather than an exception.
					pSurfacePart.SurfacePartFaceData.FloorHolePercentageSurfacePart = CType(frm.nudHoleMetres.Value, Single) / floorArea * 100
				Else
					' The area is derived from the entered percentage. For example, 25 % of 48 m²
					' gives 12 m², while the percentage is stored as entered.
					pSurfacePart.SurfacePartFaceData.FloorHoleAreaSurfacePart = CType(frm.nudHolePercent.Value / 100, Single) * floorArea
					pSurfacePart.SurfacePartFaceData.FloorHolePercentageSurfacePart = CType(frm.nudHolePercent.Value, Single)
				End If
						
				'3. Then change the unused area
				If frm.optUnusedMetres.Checked Then
					' Same pairing as the hole: the entered area plus a percentage derived from
					' it.
					pSurfacePart.SurfacePartFaceData.FloorUnusedAreaSurfacePart = CType(frm.nudUnusedMetres.Value, Single)
					pSurfacePart.SurfacePartFaceData.FloorUnusedPercentageSurfacePart = CType(frm.nudUnusedMetres.Value, Single) / floorArea * 100
				Else
					' For example, 5 % of a 48 m² part gives 2.4 m² of unused area.
					pSurfacePart.SurfacePartFaceData.FloorUnusedAreaSurfacePart = CType(frm.nudUnusedPercent.Value / 100, Single) * floorArea
					pSurfacePart.SurfacePartFaceData.FloorUnusedPercentageSurfacePart = CType(frm.nudUnusedPercent.Value, Single)
				End If
				
				'24.1.04 recalc the polygon for the surface and all openings on that surface
				'31.1.04 update all the adjacency info for the SurfaceWhole
				zone.UpdateSurfacePolyForAllSurfaces()
				
				' Adjacency is refreshed for the whole zone, not only this part, after the
				' polygons are rebuilt.
				zone.AdjacentToUpdate(GetZoneZoneNameAsKeyHashtable(basGlobalSettings.Layers))
				
				'set the flag
				SetDirty(True, _
					"Edit Floor Hole & Unused Area for Part " & tagData.SurfacePartNumber & " of Surface " & iSurfaceNumberTD & _
					" in Zone " & zone.Name, _
					True _
					)

			End If
		End Using
		
	End Sub
	
	''' <summary>
	''' Edit the Construction type for a selected opening's type
	''' </summary>
	''' <param name="iDefault">from global settings</param>
	''' <param name="ConstructionsOrGlassTypes">List of Construction types</param>
	''' <param name="sText">Text to display on caption</param>
	''' <param name="bWindow">TRUE if this is editing the glass type for a window. If the selected object is
    ''' of type Glass Type then set to False. If it is a Window then the 
    ''' Glass type is only changed if the user has overridden the Glass type for the surface (cSurface.GlassType)</param>
    ''' <remarks></remarks>
	Private Sub EditOpeningDoorOrConstructionType(ByVal iDefault As Integer, _
				ByVal ConstructionsOrGlassTypes As ArrayList, _
				ByVal sText As String, _
				ByVal bWindow As Boolean)
		
		' The form is disposed at the end of the Using block, so frm.EditType must be read inside
		' it.
		Using frm As New frmEditTypeSingle
			' Relies on SetupOpening having set m_Surface and its SelectedOpeningNumber for the
			' node that was clicked.
			Dim affectedOpening As clsOpening = m_Surface.SelectedOpening
			
			'15/5/06 this is either the door/window construction name or the glass name
			Dim sConstructionOrGlassType As String = ""
			' An override window takes its glass from the surface. The value shown here, and
			' written back on OK, is then m_Surface.GlassType rather than the opening's own name.
			If affectedOpening.IsOverrideWindow Then
				sConstructionOrGlassType = m_Surface.GlassType
			Else
				' For a door this is the construction name, and for a window without override it
				' is the opening's own glass name.
				sConstructionOrGlassType = affectedOpening.ConstructionOrGlassName
			End If
			'is this editing a glass type or a window edge type - this will be true if the glass type for the 
			'Surface has been overridden but not the Door type
			frm.Initialise( _
				iDefault, _
				sConstructionOrGlassType, _
				ConstructionsOrGlassTypes, _
				bWindow _
				 )
			' sText is supplied by the menu handler, for example "Door Construction" or "Glass
			' Type".
			frm.Text = "Edit " & sText & " information"
			
			basGlobal.ShowDialogWithDoEventsAfterwards( _
				 frm, _
				 Me _
				 )
			'now check is the user clicked the OK button
			If UCase(frm.Tag) = "OK" Then
				
				'user clicks OK
				'22.5.06 also copy this into affectedOpening.ConstructionOrGlassName_ for the actual opening
				'this is the glass name when this is a window, the door construction type when it is a door
				If affectedOpening.IsOverrideWindow Then
					' Writes to the same place the starting value was read from, so an override
					' window changes the surface glass and leaves the opening's own name alone.
					m_Surface.GlassType = frm.EditType
				Else
					affectedOpening.ConstructionOrGlassName = frm.EditType
				End If
				
				'23/10/06 extra logic to allow Door overrides
				m_Surface.DistributeOpeningsToParts(m_cZone, m_Face, m_iSurfaceNumber)
				
			End If
		End Using
	End Sub
	
	''' <summary>
	''' Edit the type of a highlighted TSCOnSurface object
	''' </summary>
	''' <param name="iDefault">from global settings</param>
	''' <param name="TSCTypes">List of Collector types</param>
	''' <remarks></remarks>
	Private Sub EditTSCOnSurfaceTSCType(ByVal iDefault As Integer, _
				ByVal TSCTypes As ArrayList)
		
		Using frm As New frmEditTypeSingle
			' Set by SetupTSCOnSurface, which copies m_Surface.TSCOnSurface into
			' TSCOnSurfaceSelected.
			Dim affectedTSC As clsTSCOnSurface = m_Surface.TSCOnSurfaceSelected
			
			'this is either the surface collector type or the collector's own type
			Dim sTSCType As String = ""
			' An override collector shows and edits the surface-level TSCType. Otherwise the
			' collector's own type is used.
			If affectedTSC.IsOverrideTSC Then
				sTSCType = m_Surface.TSCType
			Else
				sTSCType = affectedTSC.TSCType
			End If
			' False is passed because a collector is never window glass.
			frm.Initialise( _
				iDefault, _
				sTSCType, _
				TSCTypes, _
				False _
				 )
			frm.Text = "Edit Solar Collector information"
			
			basGlobal.ShowDialogWithDoEventsAfterwards( _
				 frm, _
				 Me _
				 )
			'now check is the user clicked the OK button
			If UCase(frm.Tag) = "OK" Then
				
				'user clicks OK
				If affectedTSC.IsOverrideTSC Then
					' Mirrors the read above, so the new type goes back to wherever the starting
					' value came from.
					m_Surface.TSCType = frm.EditType
				Else
					affectedTSC.TSCType = frm.EditType
				End If
				
				'15/1/08 v1.5
				m_Surface.DistributeTSCOnSurfaceToParts(m_cZone, m_Face, m_iSurfaceNumber)
				
			End If
		End Using
	End Sub
	
	''' <summary>
	''' Setup the globals associated with the selected opening
	''' before treenode update routines
	''' </summary>
	''' <remarks></remarks>
	Public Sub SetupOpening()
		
		Dim tagData As clsTreeNodeTagData
		
		' tvBuilding.SelectedNode is used directly. With no node selected, the .Text read below
		' fails.
		tagData = New clsTreeNodeTagData(tvBuilding.SelectedNode)
        ' Must come before ReferencedZone is read below.
        tagData.SetReferencedObjects()
		
		'////all the globals are setup here///////////////////////
		m_OpeningNodeName = tvBuilding.SelectedNode.Text
		
		'global variables are set according to which tree node is selected
		'They are: zone, surface number and zonename
		
		'set the surface number, and pull out the selected surface and opening
		m_iSurfaceNumber = tagData.SurfaceIdx
		' The zone name and the zone object both come from the same tag, so they always match.
		m_sZoneName = tagData.ReferencedZone.Name
        m_cZone = tagData.ReferencedZone

		' The same zero-based index selects both the surface and its face.
		m_Surface = m_cZone.Surfaces.Item(m_iSurfaceNumber)
		' Faces must be in the same order as Surfaces for this to pick the matching face.
		m_Face = m_cZone.Polyhedron.Faces.Item(m_iSurfaceNumber)
				
		'22.5.06 set the Selected Number in the clsSurface object
		m_Surface.SelectedOpeningNumber = tagData.OpeningIdx + 1
		
	End Sub
	
	''' <summary>
	''' Setup the globals associated with the selected TSCOnSurface object
	''' before treenode update routines
	''' </summary>
	''' <remarks></remarks>
	Public Sub SetupTSCOnSurface()
		
		Dim tagData As clsTreeNodeTagData
		
		' Same setup as SetupOpening, but for the collector node. No opening number is set here.
		tagData = New clsTreeNodeTagData(tvBuilding.SelectedNode)
        tagData.SetReferencedObjects()
		
		'////all the globals are setup here///////////////////////
		m_TSCOnSurfaceNodeName = tvBuilding.SelectedNode.Text
		
		'global variables are set according to which tree node is selected
		'They are: zone, surface number and zonename
		
		'set the surface number, and pull out the selected surface and opening
		m_iSurfaceNumber = tagData.SurfaceIdx
		m_sZoneName = tagData.ReferencedZone.Name
		
		m_cZone = tagData.ReferencedZone
		' The surface and the face are taken with the same zero-based index.
		m_Surface = m_cZone.Surfaces.Item(m_iSurfaceNumber)
		m_Face = m_cZone.Polyhedron.Faces.Item(m_iSurfaceNumber)

        'Dependent on whether the user right clicks a top level Solar Collector node or a child node of the
        'solar collector node, copy the link to the clsTSCOnSurface object into the associated clsSurface attribute
        'This makes it possible to use exactly the same routine
		m_Surface.TSCOnSurfaceSelected = m_Surface.TSCOnSurface
		
	End Sub
	
	''' <summary>
	''' Raised by context menu "Door Settings" on a Door element node
    ''' Allow the user to edit door settings for entire surface in TANDEM mode and
    ''' then update database and TreeView with the new door information
	''' </summary>
	''' <remarks></remarks>
	Private Sub EditDoorSettings()
		
        ' The opening is edited through the form. Cancel skips both the redistribution and the
        ' dirty flag.
        Using frmTest1 As New frmDoor
            ' The opening picked by SetupOpening through SelectedOpeningNumber.
            Dim newDoor As clsOpening = m_Surface.SelectedOpening

            frmTest1.Initialise( _
                 newDoor)

            basGlobal.ShowDialogWithDoEventsAfterwards( _
                frmTest1, _
                Me _
                 )

            'now check is the user clicked the OK button
            If UCase(frmTest1.Tag) = "OK" Then

                'user clicks OK

                'distribute openings to Parts
                m_Surface.DistributeOpeningsToParts(m_cZone, m_Face, m_iSurfaceNumber)

                ' The current layer number is passed along with the undo text.
                SetDirty(True, _
                         "Edit Door Settings", _
                         True, _
                         basGeometry.CurrentLayer.LayerNumber)
            End If
        End Using

    End Sub
    
    ''' <summary>
    ''' Allow the user to edit window settings for entire surface in TANDEM mode and
    ''' then update database and TreeView with the new window information
    ''' </summary>
    ''' <param name="cOpening"></param>
    ''' <remarks></remarks>
    Private Sub EditWindowSettings(ByVal cOpening As clsOpening, _
                                   ByRef pSurface As clsSurface, _
                                   ByRef pFace As clsFace)
        ' The dialog works on the module fields m_Surface and m_Face, not on the pSurface and
        ' pFace parameters.
        Using frmTest1 As New frmWindow

            With frmTest1
                ' cOpening is the opening selected by SetupOpening.
                .Initialise(cOpening, _
                            m_Surface, _
                            m_Face)
            End With
            basGlobal.ShowDialogWithDoEventsAfterwards( _
                frmTest1, _
                Me _
                 )
            'now check is the user clicked the OK button
            If UCase(frmTest1.Tag) = "OK" Then

                'user clicks OK

                'distribute openings to Parts
                m_Surface.DistributeOpeningsToParts(m_cZone, m_Face, m_iSurfaceNumber)

                ' Set only after the openings are redistributed to parts, so the saved state
                ' includes the new distribution.
                SetDirty(True, "Edit Window Settings", True, basGeometry.CurrentLayer.LayerNumber)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Delete the selected opening
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteOpening()

        Dim pSelectedOpening As clsOpening

        ' Kept before removal so its type is still available for the dirty message after RemoveAt.
        pSelectedOpening = m_Surface.SelectedOpening
        'if surface glazing has been overriden and
        'a Window type opening is being deleted then reset the glazing override
        If (Not (m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride)) And (pSelectedOpening.OpeningType = clsOpening.eOpeningType.Window) Then
            ' A surface-wide glazing override no longer applies once a window is deleted, so it is
            ' cleared here.
            m_Surface.GlazingOverride = eGlazingOverride.DoNotOverride
        End If

        ' SelectedOpeningNumber is one-based (OpeningIdx + 1 in SetupOpening), so 1 is subtracted
        ' for the zero-based RemoveAt.
        m_Surface.Openings.RemoveAt(m_Surface.SelectedOpeningNumber - 1)

        ' Parts are rebuilt from the shortened list before the tree is refreshed, so the refresh
        ' shows the parts without this opening.
        m_Surface.DistributeOpeningsToParts(m_cZone, m_Face, m_iSurfaceNumber)

        basTreeView.TreeView_RefreshSurfaceChildNodes(Not g_bAdjacenciesCalculated, True)
        ' Only window and door openings set the dirty flag here.
        Select Case pSelectedOpening.OpeningType
            Case clsOpening.eOpeningType.Window
                SetDirty(True, "Deleted window", True, basGeometry.CurrentLayer.LayerNumber)
            Case clsOpening.eOpeningType.Door
                SetDirty(True, "Deleted door", True, basGeometry.CurrentLayer.LayerNumber)
        End Select

    End Sub
	
	''' <summary>
    ''' Delete a Solar Collector
	''' </summary>
	''' <remarks></remarks>
	Private Sub DeleteTSCOnSurface()

		' Clears any surface-wide collector override before the collector itself is removed.
		If m_Surface.TSCOnSurfaceOverride <> eTSCOnSurfaceOverride.DoNotOverride Then
            m_Surface.TSCOnSurfaceOverride = eTSCOnSurfaceOverride.DoNotOverride
		End If

        ' A surface holds a single collector reference, so clearing it removes the only collector.
        m_Surface.TSCOnSurface = Nothing

        ' The parts are redistributed after the reference is cleared, so they no longer carry the
        ' collector.
        m_Surface.DistributeTSCOnSurfaceToParts(m_cZone, m_Face, m_iSurfaceNumber)

        basTreeView.TreeView_RefreshSurfaceChildNodes(Not g_bAdjacenciesCalculated, True)
        SetDirty(True, "Delete Solar Collector", True, basGeometry.CurrentLayer.LayerNumber)


    End Sub
#Region "Context Menu Events"
    ''' <summary>
    ''' Raised by context menu "Edit Surface" on an element node of type Surface Main
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditSurfaceMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditSurfaceMain.Click
        ' Every menu handler below wraps its call like this, so an exception is shown through
        ' ReportError instead of escaping the click event.
        Try
            EditSurface()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Edit Surface" on an element node of type Surface Whole
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditSurface_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditSurface.Click
        Try
            EditSurface()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Edit Surface" on an element node of type Surface Part
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditSurface_SurfacePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditSurface_SurfacePart.Click
        Try
            EditSurface()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Surface Thickness" on an element node of type Surface Main
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditSurfaceThicknessMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditSurfaceThicknessMain.Click
        Try
            EditSurfaceThickness()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Surface Thickness" on an element node of type Surface Whole
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditSurfaceThickness_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditSurfaceThickness.Click
        Try
            EditSurfaceThickness()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Surface Thickness" on an element node of type Surface Part
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditSurfaceThickness_SurfacePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditSurfaceThickness_SurfacePart.Click
        Try
            EditSurfaceThickness()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Edit Construction Information" on an element node of type Surface Main
    ''' for Surface Whole only
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditSurfaceConstructionInformationMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditSurfaceConstructionInformationMain.Click
        Try
            EditSurfaceConstructionInformationForSurfaceWhole()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Edit Construction Information" on an element node of type Surface Whole
    ''' for Surface Whole only
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditSurfaceConstructionInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditSurfaceConstructionInformation.Click
        Try
            EditSurfaceConstructionInformationForSurfaceWhole()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Edit Construction Information" on an element node of type Surface Part
    ''' for Surface Part only
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditSurfaceConstructionInformation_SurfacePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditSurfaceConstructionInformation_SurfacePart.Click
        Try
            EditSurfaceConstructionInformationForSurfacePart()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Manually Define External Adjacency" on an element node of type Surface Main
    ''' for Surface Whole only
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuManuallyDefineExternalAdjacencyMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuManuallyDefineExternalAdjacencyMain.Click
        Try
            ManuallyDefineExternalAdjacencyForSurfaceWhole()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Manually Define External Adjacency" on an element node of type Surface Whole
    ''' for Surface Whole only
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuManuallyDefineExternalAdjacency_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuManuallyDefineExternalAdjacency.Click
        Try
            ManuallyDefineExternalAdjacencyForSurfaceWhole()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Manually Define External Adjacency" on an element node of type Surface Part
    ''' for Surface Part only
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuManuallyDefineExternalAdjacency_SurfacePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuManuallyDefineExternalAdjacency_SurfacePart.Click
        Try
            ManuallyDefineExternalAdjacencyForSurfaceSurfacePart()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Edit Floor Hole & Unused Area" on an element node of type Surface Whole
    ''' for Surface Whole only
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditFloorHoleAndUnusedArea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditFloorHoleAndUnusedArea.Click
        Try
            EditFloorHoleAndUnusedAreaForSurfaceWhole()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Edit Floor Hole & Unused Area" on an element node of type Surface Main
    ''' for Surface Whole only
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditFloorHoleAndUnusedAreaMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditFloorHoleAndUnusedAreaMain.Click
        Try
            EditFloorHoleAndUnusedAreaForSurfaceWhole()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Edit Floor Hole & Unused Area" on an element node of type Surface Part
    ''' for Surface Part only
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfacePartDEBUGONLY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfacePartDEBUGONLY.Click
        Try
            EditFloorHoleAndUnusedAreaForSurfacePart()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Edit Floor Hole & Unused Area" on an element node of type Surface Part
    ''' for Surface Whole only
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfaceWhole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEditFloorHoleAndUnusedArea_SurfacePartForSurfaceWhole.Click
        ' This handler, on a Surface Part node, runs the whole-surface editor rather than the part
        ' editor.
        Try
            EditFloorHoleAndUnusedAreaForSurfaceWhole()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by context menu "Edit Construction Type" on an element node of type Door
	''' Calls routine to edit the Construction for the selected door opening object
	''' </summary>
	''' <remarks></remarks>
	Private Sub mnuEditDoorConstructionType_Click( _
		ByVal sender As System.Object, _
		ByVal e As System.EventArgs) _
		 Handles mnuEditDoorConstructionType.Click, mnuEditDoorConstructionMain.Click
		
		Try
			' False marks a door construction edit, so the opening's ConstructionOrGlassName is
			' the value edited.
			EditOpeningDoorOrConstructionType(basGlobalSettings.DoorConstructions.ConstructionsDefault, basGlobalSettings.DoorConstructions.Constructions, "Door Construction", False)
		Catch ex As Exception
			ReportError(ex)
		End Try
		
	End Sub
	
	''' <summary>
    ''' Raised by context menu "Edit Glass Type" on any of the following:
    ''' An element node of type Window
	''' The node "GLAZING FOR THE WHOLE SURFACE" 
    ''' An element node of type Surface:Whole
    ''' An element node of type Surface:Main
	''' Calls routine to edit the Glass Type
	''' </summary>
	''' <remarks></remarks>
	Private Sub mnuEditGlassType_Click( _
		ByVal sender As System.Object, _
		ByVal e As System.EventArgs) _
		 Handles mnuEditGlassType.Click, mnuEditGlassTypeMain.Click
		
		Try
			' True marks a glass edit, so an override window edits the surface GlassType.
			EditOpeningDoorOrConstructionType(basGlobalSettings.GlassTypes.GlassTypesDefault, basGlobalSettings.GlassTypes.GlassTypes, "Glass Type", True)
		Catch ex As Exception
			ReportError(ex)
		End Try
		
	End Sub
	
	''' <summary>
    ''' Raised by context menu "Door Settings" on any of the following:
    ''' An element node of type Door 
	''' Calls routine to edit the Door Setings - all the current values in the form are loaded up 
	''' and the user may change any or all of these values and then update the database and treeview
	''' </summary>
	''' <remarks></remarks>
	Private Sub mnuEditDoorSettings_Click( _
		ByVal sender As System.Object, _
		ByVal e As System.EventArgs) _
		 Handles mnuEditDoorSettings.Click, mnuEditDoorSettingsMain.Click
		
		Try
			EditDoorSettings()
		Catch ex As Exception
			ReportError(ex)
		End Try
	End Sub
    ''' <summary>
    ''' Raised by context menu "Window Settings" on any of the following:
    ''' An element node of type Window 
    ''' Calls routine to edit the Window Setings - all the current values in the form are loaded up 
    ''' and the user may change any or all of these values and then update the database and treeview
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuEditWindowSettings_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles mnuEditWindowSettings.Click, mnuEditWindowSettingsMain.Click

        Try
            ' Needs SetupOpening to have run for the clicked node, because the opening, surface
            ' and face all come from the module fields.
            EditWindowSettings(m_Surface.SelectedOpening, m_Surface, m_Face)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub mnuWindowEditThermalBridgeSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuWindowEditThermalBridgeSettings.Click, mnuEditWindowTHermalBMain.Click
        Try
            ' The form is initialised with the selected opening. On OK the openings are
            ' redistributed to parts. Cancel changes nothing here.
            Using form As New frmExtraThermalBridgeSettings

                form.Initialise( _
                    m_Surface.SelectedOpening _
                    )
                
                basGlobal.ShowDialogWithDoEventsAfterwards( _
                    form, _
                    Me _
                    )

                ' Compared without UCase, so only an exact "OK" counts.
                If form.Tag = "OK" Then
                    m_Surface.DistributeOpeningsToParts( _
                        m_cZone, _
                        m_Face, _
                        m_iSurfaceNumber)
                End If

            End Using
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
    Private Sub mnuDoorThermalBridgeSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuDoorThermalBridgeSettings.Click, mnuEditDoorThermalBMain.Click
        Try
            ' Same flow as the window version, applied to the selected door.
            Using form As New frmExtraThermalBridgeSettings
                form.Initialise( _
                    m_Surface.SelectedOpening _
                    )
                basGlobal.ShowDialogWithDoEventsAfterwards( _
                    form, _
                    Me _
                    )
                ' Exact "OK" match, as in the window handler.
                If form.Tag = "OK" Then
                    m_Surface.DistributeOpeningsToParts( _
                        m_cZone, _
                        m_Face, _
                        m_iSurfaceNumber)
                End If
            End Using
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub
	
	''' <summary>
	''' Raised by context menu "Delete Opening" on:
    ''' An element node of type WIndow (selected or tick box click)
    ''' An element node of type Door (selected or tick box click)
	''' </summary>
	''' <remarks>20.7.04 code modified for 2nd only delete a window</remarks>
	Private Sub mnuDeleteOpening_Click( _
		ByVal sender As System.Object, _
		ByVal e As System.EventArgs) _
		 Handles mnuDeleteWindowsMain.Click, mnuDeleteDoorMain.Click, mnuDeleteDoor.Click, mnuDeleteWindow.Click
		
		' Handles window and door delete items for both the Main and the element nodes.
		Try
			DeleteOpening()
		Catch ex As Exception
			ReportError(ex)
		End Try
	End Sub
	
#End Region
#Region "Menu Items Events"


    ''' <summary>
    ''' Called from the File > About menu item
    ''' Displays an 'About' dialog box
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuitemAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles mnuitemAbout.Click
        Try
            About()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub


	''' <summary>
	''' Called from the File > New menu item
	''' Creates a NEW project
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub mnuitemNew_Click(ByVal sender As System.Object, _
		ByVal e As System.EventArgs) Handles mnuitemNew.Click
		
		Try
			CreateNewProject()
		Catch ex As Exception
			ReportError(ex)
		End Try
		
	End Sub
	
	''' <summary>
    ''' Called from File > Close menu item
    ''' Clean up database and treeview without clearing variables
	''' </summary>
	''' <remarks>Used when closing a project, but before deciding to save project, and when
	''' opening a new project - we only clear the variables once the new file is selected for
	''' opening</remarks>
	Private Sub mnuitemClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuitemClose.Click
		Try
			CloseProject()
		Catch ex As Exception
			ReportError(ex)
		End Try
		
	End Sub
	
	''' <summary>
    ''' Called from File > Save menu item
    ''' then saves the project. 28.4.05 - save project when a file is unzipped.
	''' </summary>
	''' <remarks></remarks>
	Private Sub mnuItemSave_Click _
		(ByVal sender As System.Object, _
		 ByVal e As System.EventArgs) _
		 Handles mnuItemSave.Click
        
		' An empty path means the project has never been saved, so the Save As dialog is forced.
		Try
			
			'if filename is "" then the project has not been saved before and needs a Save As dialog
			If basProjectVariables.g_sFileNameWithPath = "" Then
				'13.05.05 v1.0.1.4 set filetype to save as zip by default in Save As dialog *.zip
				SaveFileZippedProject(True)
			Else
				' With a path already set, the project is saved to that path with no dialog.
				SaveFileZippedProject()
			End If
			
		Catch ex As Exception
			ReportError(ex)
		End Try
		
	End Sub
	
	
	''' <summary>
	''' Raised by menu option File>Open
	''' Initiates the Open dialog and loads the selected project.
	''' Errors are reported to the user
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub mnuitemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuitemOpen.Click
        Try

            'call method to load a file
            LoadFileZippedOrUnzippedProject()

		Catch ex As Exception
			ReportError(ex)
		End Try
		
	End Sub
	
	''' <summary>
	''' Raised by menu item File>SaveAs for zipped file type
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub mnuitemSaveAs_Click _
		(ByVal sender As System.Object, _
		 ByVal e As System.EventArgs) _
		 Handles mnuitemSaveAs.Click
        
        Try
            'v1.0.1.4 13.05.05 set filetype to save as zip by default in Save As dialog *.zip
            SaveFileZippedProject(True)

        Catch ex As Exception
            ReportError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Raised by menu item Help>SFOnTheWeb
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuitemSFOnTheWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuitemSFOnTheWeb.Click

        Try
            ' A failure to start the browser is reported to the user, not thrown.
            InvokeBrowser("http://www.vendor-site.example")
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

	''' <summary>
	''' Raised by menu item Edit>Undo
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub mnuItemUndo_Click( _
		ByVal sender As System.Object, _
		ByVal e As System.EventArgs) Handles mnuItemUndo.Click
        
        Try
            Undo(True)
		Catch ex As Exception
            ReportError(ex)
        End Try

    End Sub
#End Region
	
End Class
