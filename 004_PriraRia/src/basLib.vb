''' <summary>
''' Makes deep copies of the model's objects by round-tripping them through an in-memory binary
''' stream, and draws a north pointer for plans. Each stream-based clone function builds a
''' BinaryFormatter whose streaming context is flagged Clone, constructs an empty target object, and
''' has the source write itself with its own Serialize. It then rewinds the stream to position zero
''' and has the target read the bytes back with its own Deserialize, so the target class decides
''' what is rebuilt and how. CloneZones and Clone3DVertices apply per-item copying over an
''' ArrayList. For the compass, GetDisplayDegrees converts a clockwise bearing into a
''' counterclockwise screen angle, GetCompassEndPoint turns that angle into a tip point and two
''' arrowhead points, and DrawCompass strokes them and centres an "N" label beyond the tip.
''' </summary>
Module basClone

	''' <summary>
	''' Only the clone and the stream live here; the copy is whatever clsLayer.Deserialize rebuilds
	''' from the bytes clsLayer.Serialize wrote, so both methods must agree on the stream layout.
	''' The caller's iLayerNumber, not the source's LayerNumber, is what reaches Deserialize,
	''' together with the Transforms.
	''' </summary>
	Function CloneLayer(ByVal Transforms As clsTransforms, cLayer As clsLayer, ByVal iLayerNumber As Integer) As clsLayer
		'Returns a clone of the passed object
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		' The clone is constructed with the source's LayerNumber; the layer number given to
		' Deserialize is passed separately and may differ from it.
		Dim cLayerClone As New clsLayer(cLayer.LayerNumber)

		Using oStream As New IO.MemoryStream
			cLayer.Serialize(objFormatter, oStream, False)
			' Serialize leaves the stream position at the end of the written bytes, so without
			' rewinding, Deserialize would start reading where there is no data.
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cLayerClone.Deserialize(Transforms, objFormatter, oStream, iLayerNumber, False, Nothing)
		End Using
		Return cLayerClone

	End Function

	''' <summary>
	''' Follows the same round trip as CloneLayer, but the clone starts from the parameterless
	''' constructor, and the Transforms and iLayerNumber are handed to Deserialize.
	''' </summary>
	Function CloneZone(ByVal Transforms As clsTransforms, cZone As clsZone, ByVal iLayerNumber As Integer) As clsZone
		'Returns a clone of the passed object
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cZoneClone As New clsZone

		Using oStream As New IO.MemoryStream
			cZone.Serialize(objFormatter, oStream, False)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cZoneClone.Deserialize(Transforms, objFormatter, oStream, iLayerNumber, False, Nothing)
		End Using
		Return cZoneClone

	End Function

	''' <summary>
	''' Builds a new list in the same order and with the same count as Zones; an empty Zones gives
	''' an empty list, and the original list and zones are left untouched.
	''' </summary>
	Function CloneZones(ByVal Transforms As clsTransforms, Zones As ArrayList, ByVal iLayerNumber As Integer) As ArrayList
		'Returns a clone of the passed array of zones
		Dim cZoneClone As clsZone
		Dim cZone As clsZone
		Dim alZonesClone As New ArrayList
		Dim i As Integer

		For i = 0 To Zones.Count - 1
			' The ArrayList element is converted to clsZone on assignment, so an element of
			' another type raises an InvalidCastException here, and a Nothing element fails when
			' CloneZone calls Serialize on it.
			cZone = Zones(i)
			' Every zone in the list receives the same Transforms and iLayerNumber.
			cZoneClone = CloneZone(Transforms, cZone, iLayerNumber)
			alZonesClone.Add(cZoneClone)
		Next

		Return alZonesClone

	End Function

	''' <summary>
	''' Unlike the other functions here, no stream is used; each vertex is copied by
	''' cls3DCoord.Clone, so that method alone decides how deep the copy goes.
	''' </summary>
	Function Clone3DVertices(Vertices As ArrayList) As ArrayList
		'Returns a clone of the passed array of vertices
		Dim p3DCoord As cls3DCoord
		Dim cClone3DCoord As cls3DCoord
		Dim alClone3DVertices As New ArrayList
		Dim i As Integer

		For i = 0 To Vertices.Count - 1
			p3DCoord = Vertices(i)
			cClone3DCoord = p3DCoord.Clone
			alClone3DVertices.Add(cClone3DCoord)
		Next

		Return alClone3DVertices

	End Function

	''' <summary>
	''' A polyhedron's Serialize and Deserialize take only the formatter and stream, so no
	''' transforms or layer context reach the copy.
	''' </summary>
	Function ClonePolyhedron(cPolyhedron As clsPolyhedron) As clsPolyhedron
		'Returns a clone of the passed polyhedron
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cPolyhedronClone As New clsPolyhedron

		Using oStream As New IO.MemoryStream
			cPolyhedron.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cPolyhedronClone.Deserialize(objFormatter, oStream)
		End Using
		Return cPolyhedronClone

	End Function

	''' <summary>
	''' FaceType is used only to construct the empty clone; Deserialize receives the Transforms, and
	''' the rest of the opening's state comes from the stream.
	''' </summary>
	Function CloneOpening(ByVal Transforms As clsTransforms, cOpening As clsOpening, FaceType As eFaceType) As clsOpening
		'Returns a clone of the passed opening
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cOpeningClone As New clsOpening(FaceType, False)

		Using oStream As New IO.MemoryStream
			cOpening.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cOpeningClone.Deserialize(Transforms, objFormatter, oStream)
			' Clearing the local reference has no effect on the copy; BinaryFormatter holds no
			' resources that need disposing, and the formatter is not used again.
			objFormatter = Nothing
		End Using

		Return cOpeningClone

	End Function

	''' <summary>
	''' pFaceType only reaches the constructor of the empty settings object; everything else is read
	''' back from the stream.
	''' </summary>
	Function CloneOpeningSettings(cOpeningSettings As clsOpeningSettings, ByVal pFaceType As eFaceType) As clsOpeningSettings
		'Returns a clone of the passed object
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cOpeningSettingsClone As New clsOpeningSettings(pFaceType)

		Using oStream As New IO.MemoryStream
			cOpeningSettings.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cOpeningSettingsClone.Deserialize(objFormatter, oStream)
			objFormatter = Nothing
		End Using

		Return cOpeningSettingsClone

	End Function

	''' <summary>
	''' Same formatter-and-stream round trip as the other context-free clones; this class's
	''' Deserialize needs no transforms or layer number.
	''' </summary>
	Function CloneSurfaceSameSpace(cSurfaceSameSpace As clsSurfaceSameSpace) As clsSurfaceSameSpace
		'Returns a clone of the passed adjacency
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cSurfaceSameSpaceClone As New clsSurfaceSameSpace

		Using oStream As New IO.MemoryStream
			cSurfaceSameSpace.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cSurfaceSameSpaceClone.Deserialize(objFormatter, oStream)
			objFormatter = Nothing
		End Using

		Return cSurfaceSameSpaceClone

	End Function

	''' <summary>
	''' The copy is built entirely from what clsZoneTSC.Serialize writes, so any field that method
	''' skips keeps its constructor default in the clone.
	''' </summary>
	Function CloneZoneTSC(cZoneTSC As clsZoneTSC) As clsZoneTSC
		'Returns a clone of the passed thermal bridge (zone-based)
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cZoneTSCClone As New clsZoneTSC

		Using oStream As New IO.MemoryStream
			cZoneTSC.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cZoneTSCClone.Deserialize(objFormatter, oStream)
			objFormatter = Nothing
		End Using

		Return cZoneTSCClone

	End Function

	''' <summary>
	''' Identical in shape to CloneZoneTSC, applied to the per-zone data object rather than the
	''' zone-level one.
	''' </summary>
	Function CloneZoneTSCData(cZoneTSCData As clsZoneTSCData) As clsZoneTSCData
		'Returns a clone of the passed thermal bridge (zone-based)
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cZoneTSCDataClone As New clsZoneTSCData

		Using oStream As New IO.MemoryStream
			cZoneTSCData.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cZoneTSCDataClone.Deserialize(objFormatter, oStream)
			objFormatter = Nothing
		End Using

		Return cZoneTSCDataClone

	End Function
	''' <summary>
	''' Copies bivalent heating data through the stream; the source object is read only.
	''' </summary>
	Function CloneHVACBivalentData(cHVACBivalentData As clsHVACBivalentData) As clsHVACBivalentData
		'Returns a clone of the passed HVAC bivalent data (zone-based)
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cHVACBivalentDataClone As New clsHVACBivalentData

		Using oStream As New IO.MemoryStream
			cHVACBivalentData.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cHVACBivalentDataClone.Deserialize(objFormatter, oStream)
			objFormatter = Nothing
		End Using

		Return cHVACBivalentDataClone

	End Function

	''' <summary>
	''' Same round trip for the bivalent heating object itself.
	''' </summary>
	Function CloneHVACBivalent(cHVACBivalent As clsHVACBivalent) As clsHVACBivalent
		'Returns a clone of the passed HVAC bivalent (zone-based)
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cHVACBivalentClone As New clsHVACBivalent

		Using oStream As New IO.MemoryStream
			cHVACBivalent.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cHVACBivalentClone.Deserialize(objFormatter, oStream)
			objFormatter = Nothing
		End Using

		Return cHVACBivalentClone

	End Function

	''' <summary>
	''' Same round trip for the hot-water bivalent data.
	''' </summary>
	Function CloneDHWBivalentData(cDHWBivalentData As clsDHWBivalentData) As clsDHWBivalentData
		'Returns a clone of the passed DHW bivalent data (zone-based)
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cDHWBivalentDataClone As New clsDHWBivalentData

		Using oStream As New IO.MemoryStream
			cDHWBivalentData.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cDHWBivalentDataClone.Deserialize(objFormatter, oStream)
			objFormatter = Nothing
		End Using

		Return cDHWBivalentDataClone

	End Function

	''' <summary>
	''' Same round trip for the hot-water bivalent object.
	''' </summary>
	Function CloneDHWBivalent(cDHWBivalent As clsDHWBivalent) As clsDHWBivalent
		'Returns a clone of the passed DHW bivalent (zone-based)
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cDHWBivalentClone As New clsDHWBivalent

		Using oStream As New IO.MemoryStream
			cDHWBivalent.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cDHWBivalentClone.Deserialize(objFormatter, oStream)
			objFormatter = Nothing
		End Using

		Return cDHWBivalentClone

	End Function

	''' <summary>
	''' Copies same-space surface data; the parameter is the source and the new object the target.
	''' </summary>
	Function CloneZoneSameSpaceSurfaceData(cSameSpaceSurfaceData As clsZoneSameSpaceSurfaceData) As clsZoneSameSpaceSurfaceData
		'Returns a clone of the passed same-space surface data
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cZoneSameSpaceSurfaceDataClone As New clsZoneSameSpaceSurfaceData

		Using oStream As New IO.MemoryStream
			cSameSpaceSurfaceData.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cZoneSameSpaceSurfaceDataClone.Deserialize(objFormatter, oStream)
			objFormatter = Nothing
		End Using

		Return cZoneSameSpaceSurfaceDataClone

	End Function

	''' <summary>
	''' The Transforms argument reaches only Deserialize, so the surface is rebuilt against whatever
	''' transforms the caller supplies.
	''' </summary>
	Function CloneSurface(ByVal Transforms As clsTransforms, cSurface As clsSurface) As clsSurface
		'Returns a clone of the passed surface 
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cSurfaceClone As New clsSurface

		Using oStream As New IO.MemoryStream
			cSurface.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cSurfaceClone.Deserialize(Transforms, objFormatter, oStream)
			objFormatter = Nothing
		End Using

		Return cSurfaceClone

	End Function

	''' <summary>
	''' Same round trip for a surface part's face data, with no extra context passed to Deserialize.
	''' </summary>
	Function CloneSurfacePartFaceData(pSurfacePartFaceData As clsSurfacePartFaceData) As clsSurfacePartFaceData
		'Returns a clone of the passed surface part 
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cSurfacePartFaceDataClone As New clsSurfacePartFaceData

		Using oStream As New IO.MemoryStream
			pSurfacePartFaceData.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cSurfacePartFaceDataClone.Deserialize(objFormatter, oStream)
			objFormatter = Nothing
		End Using

		Return cSurfacePartFaceDataClone

	End Function

	''' <summary>
	''' This is the only clone function in the module that checks its argument; a Nothing bridge
	''' yields Nothing instead of failing on Serialize, so callers can pass an optional bridge
	''' straight through.
	''' </summary>
	Public Function CloneThermalBridge(cThermalBridge As clsThermalBridge) As clsThermalBridge
		'Returns a clone of the passed thermal bridge (zone-based)
		If cThermalBridge Is Nothing Then
			Return Nothing
		End If
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cThermalBridgeClone As New clsThermalBridge

		Using oStream As New IO.MemoryStream
			cThermalBridge.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cThermalBridgeClone.Deserialize(objFormatter, oStream)
		End Using

		Return cThermalBridgeClone

	End Function

	''' <summary>
	''' clsHVACType.Deserialize takes three further arguments after the stream; passing Nothing for
	''' all of them leaves their handling to that method.
	''' </summary>
	Function CloneHVACType(pHVACType As clsHVACType) As clsHVACType
		'Returns a clone of the passed hvacdata
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cHVACTypeClone As New clsHVACType

		Using oStream As New IO.MemoryStream
			pHVACType.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cHVACTypeClone.Deserialize(objFormatter, oStream, Nothing, Nothing, Nothing)
		End Using

		Return cHVACTypeClone

	End Function

	''' <summary>
	''' Same round trip for a hot-water type, with only the formatter and stream passed.
	''' </summary>
	Function CloneDHWType(pDHWType As clsDHWType) As clsDHWType
		'Returns a clone of the passed dhwdata
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cDHWTypeClone As New clsDHWType

		Using oStream As New IO.MemoryStream
			pDHWType.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cDHWTypeClone.Deserialize(objFormatter, oStream)
		End Using

		Return cDHWTypeClone

	End Function

	''' <summary>
	''' Copies a single clsTSC through the stream.
	''' </summary>
	Function CloneTSC(pTSC As clsTSC) As clsTSC
		'Returns a clone of the passed tsc
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cTSCClone As New clsTSC

		Using oStream As New IO.MemoryStream
			pTSC.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cTSCClone.Deserialize(objFormatter, oStream)
		End Using

		Return cTSCClone

	End Function

	''' <summary>
	''' The collection is cloned as one object, so its members are copied by whatever
	''' clsTSCs.Serialize writes, not one by one here.
	''' </summary>
	Function CloneTSCs(pTSCs As clsTSCs) As clsTSCs
		'Returns a clone of the passed tscs
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cTSCsClone As New clsTSCs

		Using oStream As New IO.MemoryStream
			pTSCs.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cTSCsClone.Deserialize(objFormatter, oStream)
		End Using

		Return cTSCsClone

	End Function

	''' <summary>
	''' The function name is plural but it copies one clsExtraThermalBridgeSetting.
	''' </summary>
	Function CloneExtraThermalBridgeSettings(pTB As clsExtraThermalBridgeSetting) As clsExtraThermalBridgeSetting
		'Returns a clone of the passed extra thermal bridge setting
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cExtraThermalBridgeSetting As New clsExtraThermalBridgeSetting

		Using oStream As New IO.MemoryStream
			pTB.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cExtraThermalBridgeSetting.Deserialize(objFormatter, oStream)
		End Using

		Return cExtraThermalBridgeSetting

	End Function

	''' <summary>
	''' Copies one adjacency through the stream with no context arguments.
	''' </summary>
	Function CloneAdjacency(pAdjacency As clsAdjacency) As clsAdjacency
		'Returns a clone of the passed adjacency
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cAdjacencyClone As New clsAdjacency

		Using oStream As New IO.MemoryStream
			pAdjacency.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cAdjacencyClone.Deserialize(objFormatter, oStream)
		End Using

		Return cAdjacencyClone

	End Function

	''' <summary>
	''' The empty target is constructed with False before the stream fills it, and the Transforms
	''' are handed to Deserialize.
	''' </summary>
	Function CloneTSCOnSurface(ByVal Transforms As clsTransforms, pTSCOnSurface As clsTSCOnSurface) As clsTSCOnSurface
		'Returns a clone of the passed object
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cTSCOnSurfaceClone As New clsTSCOnSurface(False)

		Using oStream As New IO.MemoryStream
			pTSCOnSurface.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cTSCOnSurfaceClone.Deserialize(Transforms, objFormatter, oStream)
		End Using

		Return cTSCOnSurfaceClone

	End Function

	''' <summary>
	''' Same round trip for the settings that accompany a TSC on a surface.
	''' </summary>
	Function CloneTSCOnSurfaceSettings(pTSCOnSurfaceSettings As clsTSCOnSurfaceSettings) As clsTSCOnSurfaceSettings
		'Returns a clone of the passed object
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cTSCOnSurfaceSettingsClone As New clsTSCOnSurfaceSettings

		Using oStream As New IO.MemoryStream
			pTSCOnSurfaceSettings.Serialize(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cTSCOnSurfaceSettingsClone.Deserialize(objFormatter, oStream)
		End Using

		Return cTSCOnSurfaceSettingsClone

	End Function

	''' <summary>
	''' Writer and reader are the WithoutAdjacencies pair on both sides, so the bytes match the
	''' layout the reader expects; the copy holds only what that pair transfers.
	''' </summary>
	Function CloneAdjacencyListWithoutAdjacencies(pAdjacencyList As clsAdjacencyList) As clsAdjacencyList
		'Returns a clone of the passed adjacency
		Dim objFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
				 New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
		Dim cAdjacencyListClone As New clsAdjacencyList

		Using oStream As New IO.MemoryStream
			pAdjacencyList.SerializeWithoutAdjacencies(objFormatter, oStream)
			oStream.Seek(0, IO.SeekOrigin.Begin)
			cAdjacencyListClone.DeserializeWithoutAdjacencies(objFormatter, oStream)
		End Using

		Return cAdjacencyListClone

	End Function

End Module

Module basCompass
	''' <summary>
	''' Works for any bearing without normalising: 0 (north) gives 90 (straight up), 90 (east) gives
	''' 0 (right), 180 gives -90 (down), 270 gives -180 (left); cosine and sine accept negative
	''' angles, so no wrap to 0-359 is needed.
	''' </summary>
	Public Function GetDisplayDegrees(ByVal iDegrees As Integer) As Integer
		'Given a clockwise compass angle, with 0 = north, return the angle relative to the 'screen/printer'
		'Screen/printer: 0 = 3 o'clock, 90 = 12 o'clock
		Return (90 - iDegrees)
	End Function

	''' <summary>
	''' The pen, brush and font are created and disposed within one Using block; iTextSize sets the
	''' font size and also how far beyond the pointer tip the label sits.
	''' </summary>
	Public Sub DrawCompass(ByVal g As Graphics, ByVal ptCentre As PointF, ByVal Radius As Single, ByVal iNorthDirectionInDegrees As Integer, _
		ByVal CompassColour As Color, ByVal iTextSize As Integer, ByVal sFont As String, ByVal TextColour As Color, ByVal iThickness As Integer)
		'Draw a compass centred at ptCentre, radius Radius, and at iDirectionDegrees (Relative to 0, with clockwise anglemeasurement
		Dim ptEndOfPointer As PointF
		Dim ptLeftArrow As PointF
		Dim ptRightArrow As PointF
		Dim ptLabel As PointF

		Using p As New Pen(CompassColour, iThickness), Brush As SolidBrush = New SolidBrush(TextColour), _
				 fnt As New Font(sFont, iTextSize)
			' "N" is measured once so the label can be centred on its anchor point by subtracting
			' half its width and height.
			Dim LabelsFontSize As SizeF = g.MeasureString("N", fnt)

			'Draw "North"-pointer
			GetCompassEndPoint(GetDisplayDegrees(iNorthDirectionInDegrees), Radius, ptCentre, ptEndOfPointer, ptLeftArrow, ptRightArrow)
			g.DrawLine(p, ptCentre, ptEndOfPointer)
			g.DrawLine(p, ptEndOfPointer, ptLeftArrow)
			g.DrawLine(p, ptEndOfPointer, ptRightArrow)

			'Draw text indicating north
			GetCompassEndPoint(GetDisplayDegrees(iNorthDirectionInDegrees), Radius + iTextSize, ptCentre, ptLabel, ptLeftArrow, ptRightArrow)
			' Shifting left by half the width and up by half the height centres the text on
			' ptLabel, since DrawString places the top-left corner at the given point.
			g.DrawString("N", fnt, Brush, ptLabel.X - LabelsFontSize.Width / 2, ptLabel.Y - LabelsFontSize.Height / 2)

		End Using
	End Sub

	''' <summary>
	''' Returns its results through the three ByRef points; Radius is ByVal, so shrinking it later
	''' for the arrowheads does not affect the caller.
	''' </summary>
	Private Sub GetCompassEndPoint(ByVal Degrees As Single, ByVal Radius As Single, ByVal Center As PointF, ByRef ptEnd As PointF, ByRef ptLeftArrow As PointF, ByRef ptRightArrow As PointF)

		'Given a degree (with x-axis = 0 and angle measured counterclockwise), return a point on a circle with radius Radius and center Center located at angle Degrees
		Dim Radians As Double
		Dim leftarrowdegrees As Single
		Dim rightarrowdegrees As Single

		' Multiplying by 2π/360, that is π/180, converts degrees to radians; for example, 90
		' becomes π/2.
		Radians = Degrees * (2 * Math.PI / 360)

		' X grows with cosine, but Y subtracts sine because screen Y increases downward, so a
		' positive angle moves the point up. Example: centre (100,100), radius 50, angle 90 gives
		' cosine ~0 and sine 1, so the tip is (100,50). Math.Round rounds halves to even before
		' the value is stored.
		ptEnd.X = CInt(Center.X + (Math.Round(Radius * Math.Cos(Radians))))
		ptEnd.Y = CInt(Center.Y - (Math.Round(Radius * Math.Sin(Radians))))

		'Arrows
		Radius = Radius * 0.8
		' Each side point is 10 degrees off the pointer. Continuing the example, a reduced radius
		' of 40 at 80 degrees gives (107,61) and at 100 degrees gives (93,61), about 7 pixels
		' either side of the shaft and 11 below the tip.
		leftarrowdegrees = Degrees - 10
		rightarrowdegrees = Degrees + 10

		Radians = leftarrowdegrees * (2 * Math.PI / 360)
		ptLeftArrow.X = CInt(Center.X + (Math.Round(Radius * Math.Cos(Radians))))
		ptLeftArrow.Y = CInt(Center.Y - (Math.Round(Radius * Math.Sin(Radians))))

		Radians = rightarrowdegrees * (2 * Math.PI / 360)
		ptRightArrow.X = CInt(Center.X + (Math.Round(Radius * Math.Cos(Radians))))
		ptRightArrow.Y = CInt(Center.Y - (Math.Round(Radius * Math.Sin(Radians))))

	End Sub

End Module
