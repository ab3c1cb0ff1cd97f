' Renames every stored name reference to a building-model object after that object has been
' renamed, so that zones, surfaces, openings, recommendations and global settings keep pointing at
' it. RenameObjectReferences is the single entry point: it takes the name the object had before
' and the object itself, whose Name already holds the new value, and picks a private handler by
' the object's type and, for constructions, by variant and side. Each handler walks the shared
' model in basGlobalSettings (Layers, then each layer's Zones, then their surfaces, parts and
' openings, plus global lists) and replaces each exact match of the old name with the new one.
' Blank references are never filled in. Late binding from Option Strict Off lets some collection
' items be assigned without a cast.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Module basRenaming
    ''' <summary>
    ''' Tells the construction handlers which side of the envelope a renamed construction is used
    ''' on. For wall, floor/ceiling and roof constructions NOT_DEFINED makes the dispatcher do
    ''' nothing. Door constructions ignore the value.
    ''' </summary>
    Public Enum eExternalInternal
        NOT_DEFINED
        Internal
        External
    End Enum
    ''' <summary>
    ''' Must be called after the object's Name has been changed, with pOriginalName holding the name
    ''' it had before, because every handler reads the new name from the object itself. Example: a
    ''' wall construction renamed from "W1" to "W2" and passed with Internal goes to
    ''' RenameObjectReferences_WallInternal, which calls RenameConstruction(Wall, Internal, "W1",
    ''' "W2"). An object whose type matches none of the branches below leaves the model unchanged.
    ''' </summary>
    Public Sub RenameObjectReferences(ByVal pOriginalName As String, ByVal pCurrentNamedObject As ICCBaseObject, Optional ByVal pExternalInternal As eExternalInternal = eExternalInternal.NOT_DEFINED)
        ' An empty old name could only match blank references, and those are deliberately never
        ' overwritten, so there is nothing to rename.
        If pOriginalName Is Nothing OrElse pOriginalName = "" Then Exit Sub

        If TypeOf pCurrentNamedObject Is clsConstruction Then
            Select Case CType(pCurrentNamedObject, clsConstruction).ConstructionVariant
                Case clsConstruction.eConstructionVariant.Wall
                    Select Case pExternalInternal
                        ' A wall rename without a side does nothing. Callers must pass External or
                        ' Internal for wall, floor/ceiling and roof constructions.
                        Case eExternalInternal.NOT_DEFINED
                        Case eExternalInternal.External
                            Call RenameObjectReferences_WallExternal(pOriginalName, CType(pCurrentNamedObject, clsConstruction))
                        Case eExternalInternal.Internal
                            Call RenameObjectReferences_WallInternal(pOriginalName, CType(pCurrentNamedObject, clsConstruction))
                    End Select
                Case clsConstruction.eConstructionVariant.FloorCeiling
                    Select Case pExternalInternal
                        Case eExternalInternal.NOT_DEFINED
                        Case eExternalInternal.External
                            Call RenameObjectReferences_FloorCeilingExternal(pOriginalName, CType(pCurrentNamedObject, clsConstruction))
                        Case eExternalInternal.Internal
                            Call RenameObjectReferences_FloorCeilingInternal(pOriginalName, CType(pCurrentNamedObject, clsConstruction))
                    End Select
                Case clsConstruction.eConstructionVariant.Roof
                    Select Case pExternalInternal
                        Case eExternalInternal.NOT_DEFINED
                        Case eExternalInternal.External
                            Call RenameObjectReferences_RoofExternal(pOriginalName, CType(pCurrentNamedObject, clsConstruction))
                        Case eExternalInternal.Internal
                            'No internal roof constructions at this time.
                    End Select
                ' Door constructions go to one handler whatever pExternalInternal holds, because
                ' door references sit on openings rather than on a side of a surface.
                Case clsConstruction.eConstructionVariant.Door
                    Call RenameObjectReferences_DoorConstruction(pOriginalName, CType(pCurrentNamedObject, clsConstruction))
            End Select
        ElseIf TypeOf pCurrentNamedObject Is clsGlassType Then
            ' The glass type handler touches surface glass types, window openings and two global
            ' glass settings.
            Call RenameObjectReferences_GlassType(pOriginalName, CType(pCurrentNamedObject, clsGlassType))
        ElseIf TypeOf pCurrentNamedObject Is clsHVACType Then
            Call RenameObjectReferences_HVAC(pOriginalName, CType(pCurrentNamedObject, clsHVACType))
        ElseIf TypeOf pCurrentNamedObject Is clsDHWType Then
            Call RenameObjectReferences_DHW(pOriginalName, CType(pCurrentNamedObject, clsDHWType))
        ElseIf TypeOf pCurrentNamedObject Is clsSES Then
            Call RenameObjectReferences_SES(pOriginalName, CType(pCurrentNamedObject, clsSES))
        ElseIf TypeOf pCurrentNamedObject Is clsPVS Then
            Call RenameObjectReferences_PV(pOriginalName, CType(pCurrentNamedObject, clsPVS))
        ElseIf TypeOf pCurrentNamedObject Is clsWindGen Then
            Call RenameObjectReferences_Windgen(pOriginalName, CType(pCurrentNamedObject, clsWindGen))
        ElseIf TypeOf pCurrentNamedObject Is clsZone Then
            Call RenameObjectReferences_Zone(pOriginalName, CType(pCurrentNamedObject, clsZone))
        ElseIf TypeOf pCurrentNamedObject Is clsTSC Then
            Call RenameObjectReferences_TSC(pOriginalName, CType(pCurrentNamedObject, clsTSC))
        End If
    End Sub
    ''' <summary>
    ''' Scans the whole model for references to a construction of one variant and side and replaces
    ''' pOldName with pNewName. It covers three kinds of holder: same-space surface records, which
    ''' store an internal construction name; the zone's surfaces, which rename their own
    ''' construction fields through their handler methods; and door openings on each surface and on
    ''' each surface part. Which holders are touched depends on pConstructionVariant and
    ''' pExternalInternal, as traced below.
    ''' </summary>
    Private Sub RenameConstruction(ByVal pConstructionVariant As clsConstruction.eConstructionVariant, ByVal pExternalInternal As eExternalInternal, ByVal pOldName As String, ByVal pNewName As String)
        Dim oCurrentLayer As clsLayer
        Dim oCurrentZone As clsZone
        Dim oSameSpaceSurfacesArrayList As ArrayList
        Dim oSurfaceSameSpace As clsSurfaceSameSpace
        Dim oCurrentSurface As clsSurface
        Dim oFace As clsFace
        Dim oSurfacePart As clsSurfacePart
        Dim oCurrentOpening As clsOpening
        Dim lLayerCount As Integer
        Dim lZoneCount As Integer
        Dim lSameSpaceSurfaceCount As Integer
        Dim lSurfaceCount As Integer
        Dim lOpeningCount As Integer
        Dim lSurfacePartCount As Integer
        Dim lOpeningForThisSurfacePartCount As Integer

        ' Layers is iterated from 1 to Count, while Zones and the lists inside each zone are
        ' iterated from 0 to Count - 1. The bounds have to stay matched to each collection's base.
        For lLayerCount = 1 To basGlobalSettings.Layers.Count
            oCurrentLayer = CType(basGlobalSettings.Layers(lLayerCount), clsLayer)
            For lZoneCount = 0 To oCurrentLayer.Zones.Count - 1
                oCurrentZone = CType(oCurrentLayer.Zones(lZoneCount), clsZone)

                'Look for same space surface references
                oSameSpaceSurfacesArrayList = oCurrentZone.SameSpaceSurfaceData.SurfacesSameSpace
                For lSameSpaceSurfaceCount = 0 To oSameSpaceSurfacesArrayList.Count - 1
                    oSurfaceSameSpace = CType(oSameSpaceSurfacesArrayList(lSameSpaceSurfaceCount), clsSurfaceSameSpace)
                    ' The helper decides from the same-space surface's type whether this variant
                    ' and side can be stored here. Only InternalConstructionName is ever changed,
                    ' so whether an External rename reaches these records depends wholly on the
                    ' helper's answer.
                    If MatchesSurfaceSameSpaceTypeToConstructionVariant(oSurfaceSameSpace.SurfaceType, pConstructionVariant, pExternalInternal) Then
                        ' A blank name is skipped rather than compared, so an empty reference is
                        ' never turned into the new name.
                        If Not oSurfaceSameSpace.InternalConstructionName Is Nothing AndAlso oSurfaceSameSpace.InternalConstructionName <> "" Then
                            If oSurfaceSameSpace.InternalConstructionName = pOldName Then
                                oSurfaceSameSpace.InternalConstructionName = pNewName
                            End If
                        End If
                    End If
                Next

                'Now, are we renaming an actual surface construction? If so, do it here...
                For lSurfaceCount = 0 To oCurrentZone.Surfaces.Count - 1
                    oCurrentSurface = CType(oCurrentZone.Surfaces(lSurfaceCount), clsSurface)
                    ' Faces is indexed with the surface index. This relies on the polyhedron's
                    ' Faces list running parallel to Surfaces, so that face n describes surface n.
                    ' The face type, not the surface, decides whether the construction variant
                    ' applies.
                    oFace = CType(oCurrentZone.Polyhedron.Faces(lSurfaceCount), clsFace)
                    If MatchesFaceTypeToConstructionVariant(oFace.FaceType, pConstructionVariant, pExternalInternal) Then
                        ' The surface itself decides which of its construction fields hold the old
                        ' name. A door rename passes NOT_DEFINED and falls to Case Else, so door
                        ' renames never change surface constructions.
                        Select Case pExternalInternal
                            Case eExternalInternal.External
                                oCurrentSurface.HandleRenamingConstructionsExternal(pOldName, pNewName)
                            Case eExternalInternal.Internal
                                oCurrentSurface.HandleRenamingConstructionsInternal(pOldName, pNewName)
                            Case Else
                        End Select
                    End If
                    'Look for door construction references
                    For lOpeningCount = 0 To oCurrentSurface.Openings.Count - 1
                        oCurrentOpening = CType(oCurrentSurface.Openings(lOpeningCount), clsOpening)
                        ' ConstructionOrGlassName holds a glass type for windows and a
                        ' construction for doors, so only door openings are considered here.
                        ' Example: renaming door construction "D1" to "D2" leaves a window whose
                        ' glass type is also called "D1" unchanged.
                        Select Case oCurrentOpening.OpeningType
                            Case clsOpening.eOpeningType.Window
                                'continue
                            Case clsOpening.eOpeningType.Door
                                ' Only a Door rename reaches opening names. A wall or roof rename
                                ' never alters a door opening, even if the door uses a
                                ' construction of the same name.
                                Select Case pConstructionVariant
                                    Case clsConstruction.eConstructionVariant.Door
                                        If Not oCurrentOpening.ConstructionOrGlassName Is Nothing AndAlso oCurrentOpening.ConstructionOrGlassName <> "" Then
                                            If oCurrentOpening.ConstructionOrGlassName = pOldName Then
                                                oCurrentOpening.ConstructionOrGlassName = pNewName
                                            End If
                                        End If
                                End Select
                        End Select
                    Next lOpeningCount

                    'Look for surface parts
                    For lSurfacePartCount = 0 To oCurrentSurface.Parts.Count - 1
                        ' Surface parts keep their own opening lists, which are searched in
                        ' addition to the surface's Openings with the same door-only rule.
                        oSurfacePart = CType(oCurrentSurface.Parts(lSurfacePartCount), clsSurfacePart)
                        'Look for door construction references
                        For lOpeningForThisSurfacePartCount = 0 To oSurfacePart.OpeningsForThisSurfacePart.Count - 1
                            oCurrentOpening = CType(oSurfacePart.OpeningsForThisSurfacePart(lOpeningForThisSurfacePartCount), clsOpening)
                            Select Case oCurrentOpening.OpeningType
                                Case clsOpening.eOpeningType.Window
                                    'continue
                                Case clsOpening.eOpeningType.Door
                                    Select Case pConstructionVariant
                                        Case clsConstruction.eConstructionVariant.Door
                                            If Not oCurrentOpening.ConstructionOrGlassName Is Nothing AndAlso oCurrentOpening.ConstructionOrGlassName <> "" Then
                                                If oCurrentOpening.ConstructionOrGlassName = pOldName Then
                                                    oCurrentOpening.ConstructionOrGlassName = pNewName
                                                End If
                                            End If
                                    End Select
                            End Select
                        Next lOpeningForThisSurfacePartCount
                    Next lSurfacePartCount
                Next lSurfaceCount
            Next lZoneCount
        Next lLayerCount
    End Sub
    ''' <summary>
    ''' Each wrapper fixes one variant and side for RenameConstruction and takes the new name from
    ''' the construction's Name property.
    ''' </summary>
    Private Sub RenameObjectReferences_WallExternal(ByVal pOriginalName As String, ByVal pCurrentNamedConstruction As clsConstruction)
        If pOriginalName Is Nothing OrElse pOriginalName = "" Then Exit Sub

        Call RenameConstruction(clsConstruction.eConstructionVariant.Wall, eExternalInternal.External, pOriginalName, pCurrentNamedConstruction.Name)
    End Sub
    ''' <summary>
    ''' The internal wall rename passes Internal, so surfaces rename through
    ''' HandleRenamingConstructionsInternal.
    ''' </summary>
    Private Sub RenameObjectReferences_WallInternal(ByVal pOriginalName As String, ByVal pCurrentNamedConstruction As clsConstruction)
        If pOriginalName Is Nothing OrElse pOriginalName = "" Then Exit Sub

        Call RenameConstruction(clsConstruction.eConstructionVariant.Wall, eExternalInternal.Internal, pOriginalName, pCurrentNamedConstruction.Name)
    End Sub
    ''' <summary>
    ''' Floor/ceiling constructions are renamed separately for the external and internal side, like
    ''' walls.
    ''' </summary>
    Private Sub RenameObjectReferences_FloorCeilingExternal(ByVal pOriginalName As String, ByVal pCurrentNamedConstruction As clsConstruction)
        If pOriginalName Is Nothing OrElse pOriginalName = "" Then Exit Sub

        Call RenameConstruction(clsConstruction.eConstructionVariant.FloorCeiling, eExternalInternal.External, pOriginalName, pCurrentNamedConstruction.Name)
    End Sub
    Private Sub RenameObjectReferences_FloorCeilingInternal(ByVal pOriginalName As String, ByVal pCurrentNamedConstruction As clsConstruction)
        If pOriginalName Is Nothing OrElse pOriginalName = "" Then Exit Sub

        Call RenameConstruction(clsConstruction.eConstructionVariant.FloorCeiling, eExternalInternal.Internal, pOriginalName, pCurrentNamedConstruction.Name)
    End Sub
    ''' <summary>
    ''' Only the external roof case exists, matching the dispatcher, which does nothing for internal
    ''' roofs.
    ''' </summary>
    Private Sub RenameObjectReferences_RoofExternal(ByVal pOriginalName As String, ByVal pCurrentNamedConstruction As clsConstruction)
        If pOriginalName Is Nothing OrElse pOriginalName = "" Then Exit Sub

        Call RenameConstruction(clsConstruction.eConstructionVariant.Roof, eExternalInternal.External, pOriginalName, pCurrentNamedConstruction.Name)
    End Sub
    Private Sub RenameObjectReferences_DoorConstruction(ByVal pOriginalName As String, ByVal pCurrentNamedConstruction As clsConstruction)
        If pOriginalName Is Nothing OrElse pOriginalName = "" Then Exit Sub

        ' NOT_DEFINED is passed on purpose. RenameConstruction then skips both surface handlers
        ' and only renames door openings.
        Call RenameConstruction(clsConstruction.eConstructionVariant.Door, eExternalInternal.NOT_DEFINED, pOriginalName, pCurrentNamedConstruction.Name)
    End Sub
    ''' <summary>
    ''' Replaces an old glass type name with the glass type's new Name. It covers each surface's
    ''' GlassType, window openings on surfaces and surface parts, and the two global glass type
    ''' settings. Like the other handlers, it compares whole names and leaves blank references
    ''' alone.
    ''' </summary>
    Private Sub RenameObjectReferences_GlassType(ByVal pOriginalName As String, ByVal pCurrentNamedGlassType As clsGlassType)
        If pOriginalName Is Nothing OrElse pOriginalName = "" Then Exit Sub

        Dim sOldName As String
        Dim sNewName As String
        Dim oCurrentLayer As clsLayer
        Dim oCurrentZone As clsZone
        Dim oCurrentSurface As clsSurface
        Dim oCurrentOpening As clsOpening
        Dim oSurfacePart As clsSurfacePart
        Dim lLayerCount As Integer
        Dim lZoneCount As Integer
        Dim lSurfaceCount As Integer
        Dim lOpeningCount As Integer
        Dim lSurfacePartCount As Integer
        Dim lOpeningForThisSurfacePartCount As Integer

        sOldName = pOriginalName
        sNewName = pCurrentNamedGlassType.Name
        For lLayerCount = 1 To basGlobalSettings.Layers.Count
            oCurrentLayer = CType(basGlobalSettings.Layers(lLayerCount), clsLayer)
            For lZoneCount = 0 To oCurrentLayer.Zones.Count - 1
                oCurrentZone = CType(oCurrentLayer.Zones(lZoneCount), clsZone)
                For lSurfaceCount = 0 To oCurrentZone.Surfaces.Count - 1
                    oCurrentSurface = CType(oCurrentZone.Surfaces(lSurfaceCount), clsSurface)

                    ' A surface's own GlassType is renamed regardless of its openings.
                    If Not (oCurrentSurface.GlassType Is Nothing OrElse oCurrentSurface.GlassType = "") Then
                        If oCurrentSurface.GlassType = sOldName Then
                            oCurrentSurface.GlassType = sNewName
                        End If
                    End If

                    'Look for door glass type references within simple surface data: Cannot name door constructions...
                    For lOpeningCount = 0 To oCurrentSurface.Openings.Count - 1
                        oCurrentOpening = CType(oCurrentSurface.Openings(lOpeningCount), clsOpening)
                        ' Continue For inside this Select applies to the innermost For, so door
                        ' and any other opening type jump to the next opening. Only windows reach
                        ' the rename below. Example: renaming glass "G1" to "G2" leaves a door
                        ' whose construction is also named "G1" as "G1".
                        Select Case oCurrentOpening.OpeningType
                            Case clsOpening.eOpeningType.Window
                                'continue
                            Case clsOpening.eOpeningType.Door
                                Continue For
                            Case Else
                                Continue For
                        End Select
                        If Not oCurrentOpening.ConstructionOrGlassName Is Nothing AndAlso oCurrentOpening.ConstructionOrGlassName <> "" Then
                            If oCurrentOpening.ConstructionOrGlassName = sOldName Then
                                oCurrentOpening.ConstructionOrGlassName = sNewName
                            End If
                        End If
                    Next lOpeningCount

                    'Look for surface parts
                    For lSurfacePartCount = 0 To oCurrentSurface.Parts.Count - 1
                        oSurfacePart = CType(oCurrentSurface.Parts(lSurfacePartCount), clsSurfacePart)
                        For lOpeningForThisSurfacePartCount = 0 To oSurfacePart.OpeningsForThisSurfacePart.Count - 1
                            oCurrentOpening = CType(oSurfacePart.OpeningsForThisSurfacePart(lOpeningForThisSurfacePartCount), clsOpening)
                            ' Same window-only filter for openings listed under a surface part.
                            ' Continue For moves to the part's next opening, not the next part.
                            Select Case oCurrentOpening.OpeningType
                                Case clsOpening.eOpeningType.Window
                                    'continue
                                Case clsOpening.eOpeningType.Door
                                    Continue For
                                Case Else
                                    Continue For
                            End Select
                            If Not oCurrentOpening.ConstructionOrGlassName Is Nothing AndAlso oCurrentOpening.ConstructionOrGlassName <> "" Then
                                If oCurrentOpening.ConstructionOrGlassName = sOldName Then
                                    oCurrentOpening.ConstructionOrGlassName = sNewName
                                End If
                            End If
                        Next lOpeningForThisSurfacePartCount
                    Next lSurfacePartCount
                Next lSurfaceCount
            Next lZoneCount
        Next lLayerCount

        ' The two global glass settings also store a glass type by name and must follow the
        ' rename. String.IsNullOrEmpty keeps a blank setting blank.
        If Not String.IsNullOrEmpty(basGlobalSettings.GlobalGlassTypeAbsolutePercentageChange) AndAlso basGlobalSettings.GlobalGlassTypeAbsolutePercentageChange = sOldName Then
            basGlobalSettings.GlobalGlassTypeAbsolutePercentageChange = sNewName
        End If
        If Not String.IsNullOrEmpty(basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings) AndAlso basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings = sOldName Then
            basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings = sNewName
        End If
    End Sub
    ''' <summary>
    ''' Replaces an old HVAC type name in three places: each zone's HVACTypeName, recommendations
    ''' that refer to an HVAC object, and DHW types that point at an HVAC type.
    ''' </summary>
    Private Sub RenameObjectReferences_HVAC(ByVal pOriginalName As String, ByVal pCurrentNamedHVAC As clsHVACType)
        If pOriginalName Is Nothing OrElse pOriginalName = "" Then Exit Sub

        Dim sOldName As String
        Dim sNewName As String

        sOldName = pOriginalName
        sNewName = pCurrentNamedHVAC.Name

        Dim oCurrentLayer As clsLayer
        Dim oCurrentZone As clsZone
        Dim oRecommendation As clsRecommendation
        Dim oDHWType As clsDHWType
        Dim sHVACName As String
        Dim lLayerCount As Integer
        Dim lZoneCount As Integer
        Dim lRecCount As Integer
        Dim lDHWTypeCount As Integer

        'zones
        For lLayerCount = 1 To basGlobalSettings.Layers.Count
            oCurrentLayer = CType(basGlobalSettings.Layers(lLayerCount), clsLayer)
            For lZoneCount = 0 To oCurrentLayer.Zones.Count - 1
                oCurrentZone = CType(oCurrentLayer.Zones(lZoneCount), clsZone)
                ' A zone with no HVAC type is skipped and keeps its blank name.
                If Not (oCurrentZone.HVACTypeName Is Nothing OrElse oCurrentZone.HVACTypeName = "") Then
                    If oCurrentZone.HVACTypeName = sOldName Then
                        oCurrentZone.HVACTypeName = sNewName
                    End If
                End If
            Next lZoneCount
        Next lLayerCount

        'recommendation groups
        For lRecCount = 0 To basGlobalSettings.Recommendations.RecCount - 1
            ' Recommendations are indexed from 0 to RecCount - 1. Filtering on RefObjectType HVAC
            ' keeps a recommendation for a DHW or other object with the same name from being
            ' renamed.
            oRecommendation = basGlobalSettings.Recommendations(lRecCount)
            If oRecommendation.RefObjectType = basConst.eRecommendationRefObjectType.HVAC Then
                If Not (oRecommendation.RefObjectName Is Nothing OrElse oRecommendation.RefObjectName = "") Then
                    If oRecommendation.RefObjectName = sOldName Then
                        oRecommendation.RefObjectName = sNewName
                    End If
                End If
            End If
        Next lRecCount

        'DHW Types
        For lDHWTypeCount = 0 To basGlobalSettings.DHWTypes.DHWTypes.Count - 1
            oDHWType = CType(basGlobalSettings.DHWTypes.DHWTypes(lDHWTypeCount), clsDHWType)
            ' DHW types expose the referenced HVAC type only as a name, but the match re-links
            ' them through SetReferencedHVACType with the renamed object itself. In Visual Basic a
            ' Nothing string compares equal to "", so a DHW type with no referenced HVAC fails
            ' this test and is skipped.
            sHVACName = oDHWType.GetReferencedHVACTypeName()
            If sHVACName <> "" Then
                If sHVACName = sOldName Then
                    oDHWType.SetReferencedHVACType(pCurrentNamedHVAC)
                End If
            End If
        Next lDHWTypeCount
    End Sub
    ''' <summary>
    ''' Replaces an old TSC name with the new one in four places within each zone. These are the
    ''' zone's TSC list, each surface's TSCType, the optional TSCOnSurface object of each surface,
    ''' and the optional TSCOnSurfaceForThisSurfacePart object of each surface part.
    ''' </summary>
    Private Sub RenameObjectReferences_TSC(ByVal pOriginalName As String, ByVal pCurrentNamedTSC As clsTSC)
        If pOriginalName Is Nothing OrElse pOriginalName = "" Then Exit Sub

        Dim sOldName As String
        Dim sNewName As String
        Dim oCurrentLayer As clsLayer
        Dim oCurrentZone As clsZone
        Dim oCurrentZoneTSC As clsZoneTSC
        Dim oCurrentSurface As clsSurface
        Dim oCurrentSurfacePart As clsSurfacePart
        Dim lLayerCount As Integer
        Dim lZoneCount As Integer
        Dim lZoneTSCCount As Integer
        Dim lSurfaceCount As Integer
        Dim lSurfacePartCount As Integer

        sOldName = pOriginalName
        sNewName = pCurrentNamedTSC.Name
        For lLayerCount = 1 To basGlobalSettings.Layers.Count
            oCurrentLayer = CType(basGlobalSettings.Layers(lLayerCount), clsLayer)
            For lZoneCount = 0 To oCurrentLayer.Zones.Count - 1
                oCurrentZone = CType(oCurrentLayer.Zones(lZoneCount), clsZone)

                'check the zonetsc object
                For lZoneTSCCount = 0 To oCurrentZone.ZoneTSCData.ZoneTSCs.Count - 1
                    ' Each entry in the zone's TSC list stores the type by name in TSCType.
                    oCurrentZoneTSC = CType(oCurrentZone.ZoneTSCData.ZoneTSCs(lZoneTSCCount), clsZoneTSC)
                    If Not (oCurrentZoneTSC.TSCType Is Nothing OrElse oCurrentZoneTSC.TSCType = "") Then
                        If oCurrentZoneTSC.TSCType = sOldName Then
                            oCurrentZoneTSC.TSCType = sNewName
                        End If
                    End If
                Next lZoneTSCCount

                'check the surface and surface part objects
                For lSurfaceCount = 0 To oCurrentZone.Surfaces.Count - 1
                    oCurrentSurface = CType(oCurrentZone.Surfaces(lSurfaceCount), clsSurface)
                    ' The surface's own TSCType is separate from the TSCOnSurface object checked
                    ' next. Both may hold the name and both are updated.
                    If Not String.IsNullOrEmpty(oCurrentSurface.TSCType) Then
                        If oCurrentSurface.TSCType = sOldName Then
                            oCurrentSurface.TSCType = sNewName
                        End If
                    End If
                    ' TSCOnSurface may be absent, so it is tested for Nothing before its TSCType
                    ' is read.
                    If Not (oCurrentSurface.TSCOnSurface Is Nothing) Then
                        'Check if the surface has a TSCOnSurface
                        If Not (oCurrentSurface.TSCOnSurface.TSCType Is Nothing OrElse oCurrentSurface.TSCOnSurface.TSCType = "") Then
                            If oCurrentSurface.TSCOnSurface.TSCType = sOldName Then
                                oCurrentSurface.TSCOnSurface.TSCType = sNewName
                            End If
                        End If
                    End If
                    For lSurfacePartCount = 0 To oCurrentSurface.Parts.Count - 1
                        oCurrentSurfacePart = CType(oCurrentSurface.Parts(lSurfacePartCount), clsSurfacePart)
                        ' The per-part TSC object is also optional and is guarded the same way.
                        If Not (oCurrentSurfacePart.TSCOnSurfaceForThisSurfacePart Is Nothing) Then
                            'Check if the surfacepart has a TSCOnSurfaceForTHisSurfacePart
                            If Not (oCurrentSurfacePart.TSCOnSurfaceForThisSurfacePart.TSCType Is Nothing OrElse oCurrentSurfacePart.TSCOnSurfaceForThisSurfacePart.TSCType = "") Then
                                If oCurrentSurfacePart.TSCOnSurfaceForThisSurfacePart.TSCType = sOldName Then
                                    oCurrentSurfacePart.TSCOnSurfaceForThisSurfacePart.TSCType = sNewName
                                End If
                            End If
                        End If
                    Next lSurfacePartCount
                Next lSurfaceCount
            Next lZoneCount
        Next lLayerCount
    End Sub
    ''' <summary>
    ''' Replaces an old DHW type name in each zone's DHWTypeName, in recommendations that refer to a
    ''' DHW object, and in the DHWGen name stored on each SES.
    ''' </summary>
    Private Sub RenameObjectReferences_DHW(ByVal pOriginalName As String, ByVal pCurrentNamedDHW As clsDHWType)
        If pOriginalName Is Nothing OrElse pOriginalName = "" Then Exit Sub

        Dim sOldName As String
        Dim sNewName As String

        sOldName = pOriginalName
        sNewName = pCurrentNamedDHW.Name

        Dim oCurrentLayer As clsLayer
        Dim oCurrentZone As clsZone
        Dim oRecommendation As clsRecommendation
        Dim oSES As clsSES
        Dim lLayerCount As Integer
        Dim lZoneCount As Integer
        Dim lRecommendationCount As Integer
        Dim lSESCount As Integer

        'Zone DHWName
        For lLayerCount = 1 To basGlobalSettings.Layers.Count
            oCurrentLayer = CType(basGlobalSettings.Layers(lLayerCount), clsLayer)
            For lZoneCount = 0 To oCurrentLayer.Zones.Count - 1
                oCurrentZone = CType(oCurrentLayer.Zones(lZoneCount), clsZone)
                ' Zones without a DHW type are left blank.
                If Not (oCurrentZone.DHWTypeName Is Nothing OrElse oCurrentZone.DHWTypeName = "") Then
                    If oCurrentZone.DHWTypeName = sOldName Then
                        oCurrentZone.DHWTypeName = sNewName
                    End If
                End If
            Next lZoneCount
        Next lLayerCount

        'recommendations
        For lRecommendationCount = 0 To basGlobalSettings.Recommendations.RecCount - 1
            oRecommendation = basGlobalSettings.Recommendations(lRecommendationCount)
            ' Only recommendations whose RefObjectType is DHW are compared, so an HVAC
            ' recommendation sharing the name is untouched.
            If oRecommendation.RefObjectType = basConst.eRecommendationRefObjectType.DHW Then
                If Not (oRecommendation.RefObjectName Is Nothing OrElse oRecommendation.RefObjectName = "") Then
                    If oRecommendation.RefObjectName = sOldName Then
                        oRecommendation.RefObjectName = sNewName
                    End If
                End If
            End If
        Next lRecommendationCount

        'SES DHWGEN Name
        For lSESCount = 0 To basGlobalSettings.SESs.Count - 1
            ' The SES list is global and is indexed from 0, separately from the layer and zone
            ' walk above.
            oSES = CType(basGlobalSettings.SESs(lSESCount), clsSES)
            If oSES.DHWGen Is Nothing And oSES.DHWGen = "" Then Continue For
            If oSES.DHWGen = sOldName Then
                oSES.DHWGen = sNewName
            End If
        Next lSESCount
    End Sub
    ''' <summary>
    ''' The body is empty. A renamed SES reaches this handler from the dispatcher and no references
    ''' are changed.
    ''' </summary>
    Private Sub RenameObjectReferences_SES(ByVal pOriginalName As String, ByVal pSES As clsSES)

    End Sub
    ''' <summary>
    ''' The body is empty, so renaming a PV object changes no references.
    ''' </summary>
    Private Sub RenameObjectReferences_PV(ByVal pOriginalName As String, ByVal pPV As clsPVS)

    End Sub
    ''' <summary>
    ''' The body is empty, so renaming a wind generator changes no references.
    ''' </summary>
    Private Sub RenameObjectReferences_Windgen(ByVal pOriginalName As String, ByVal pWindgen As clsWindGen)

    End Sub
    ''' <summary>
    ''' Zones name their master zone by string in MasterZone. This repoints every zone whose
    ''' MasterZone equals the old name to the new name, across all layers.
    ''' </summary>
    Private Sub UpdateSlaves(ByVal sOriginalName As String, ByVal sNewName As String)
        'check if the zone is a slave of any another zone. If yes, update the reference to that zone from the slave zone...
        If sOriginalName Is Nothing OrElse sOriginalName = "" Then Exit Sub

        Dim oLayer As clsLayer
        Dim oZone As clsZone
        Dim i As Integer
        Dim j As Integer

        ' Layers runs from 1 to Count here too, and each layer's Zones from 0.
        For i = 1 To basGlobalSettings.Layers.Count
            oLayer = basGlobalSettings.Layers(i)
            For j = 0 To oLayer.Zones.Count - 1
                oZone = CType(oLayer.Zones(j), clsZone)
                If Not (oZone.MasterZone Is Nothing OrElse oZone.MasterZone = "") Then
                    If oZone.MasterZone = sOriginalName Then
                        oZone.MasterZone = sNewName
                    End If
                End If
            Next j
        Next i

    End Sub
    ''' <summary>
    ''' Renaming a zone updates master-zone links through UpdateSlaves, then both ends of every
    ''' adjacency and very close adjacency. The two steps change different fields, so their order
    ''' does not affect the result. The new name comes from the zone's Name, so it must already be
    ''' set.
    ''' </summary>
    Private Sub RenameObjectReferences_Zone(ByVal pOriginalName As String, ByVal pCurrentNamedZone As clsZone)
        If pOriginalName Is Nothing OrElse pOriginalName = "" Then Exit Sub

        Call UpdateSlaves(pOriginalName, pCurrentNamedZone.Name)

        Dim sOldName As String
        Dim sNewName As String
        Dim oCurrentLayer As clsLayer
        Dim oCurrentZone As clsZone
        Dim oCurrentAdj As clsAdjacency
        Dim oCurrentVCAdj As clsAdjacency
        Dim lLayerCount As Integer
        Dim lZoneCount As Integer
        Dim lAdjacencyCount As Integer
        Dim lVCAdjacencyCount As Integer

        sOldName = pOriginalName
        sNewName = pCurrentNamedZone.Name
        For lLayerCount = 1 To basGlobalSettings.Layers.Count
            oCurrentLayer = CType(basGlobalSettings.Layers(lLayerCount), clsLayer)
            For lZoneCount = 0 To oCurrentLayer.Zones.Count - 1
                oCurrentZone = CType(oCurrentLayer.Zones(lZoneCount), clsZone)

                'check if the zone is an adjacent zone.
                'adjacencies
                For lAdjacencyCount = 1 To oCurrentZone.Adjacencies.Count
                    oCurrentAdj = CType(oCurrentZone.Adjacencies(lAdjacencyCount), clsAdjacency)
                    If Not (oCurrentAdj.ThisZoneName Is Nothing Or oCurrentAdj.ThisZoneName = "") Then
                        If oCurrentAdj.ThisZoneName = sOldName Then
                            oCurrentAdj.ThisZoneName = sNewName
                        End If
                    End If
                    If Not (oCurrentAdj.AdjacentZoneName Is Nothing Or oCurrentAdj.AdjacentZoneName = "") Then
                        If oCurrentAdj.AdjacentZoneName = sOldName Then
                            oCurrentAdj.AdjacentZoneName = sNewName
                        End If
                    End If
                Next lAdjacencyCount
                'VC adjacencies
                For lVCAdjacencyCount = 1 To oCurrentZone.VeryCloseAdjacencies.Count
                    oCurrentVCAdj = CType(oCurrentZone.VeryCloseAdjacencies(lVCAdjacencyCount), clsAdjacency)
                    If Not (oCurrentVCAdj.ThisZoneName Is Nothing Or oCurrentVCAdj.ThisZoneName = "") Then
                        If oCurrentVCAdj.ThisZoneName = sOldName Then
                            oCurrentVCAdj.ThisZoneName = sNewName
                        End If
                    End If
                    If Not (oCurrentVCAdj.AdjacentZoneName Is Nothing Or oCurrentVCAdj.AdjacentZoneName = "") Then
                        If oCurrentVCAdj.AdjacentZoneName = sOldName Then
                            oCurrentVCAdj.AdjacentZoneName = sNewName
                        End If
                    End If
                Next lVCAdjacencyCount
            Next lZoneCount
        Next lLayerCount
    End Sub


End Module
