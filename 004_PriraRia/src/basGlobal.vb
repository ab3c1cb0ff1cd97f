Imports CADImport
Imports O2S.Components.PDFView4NET
Imports Microsoft.Win32


Module basGlobal
#Region " Printing text files "

    Public Const TEXT_LOG_TAB_WIDTH As Integer = 4
    ''' <summary>
    ''' This is TEXT_LOG_TAB_WIDTH spaces, four at present, used in place of a tab character in text
    ''' logs.
    ''' </summary>
    Public TEXT_LOG_TAB_STRING As String = New String(" "c, TEXT_LOG_TAB_WIDTH)

#End Region

    Public g_ZoneActivityInfo_SBEM_35a As clsZoneActivityInfoForOldSBEMList
    Public g_ZoneActivityInfo_SBEM_40c As clsZoneActivityInfoForOldSBEMList
    Public g_ZoneActivityMapTable_35a_to_40c As clsZoneActivityMapTable

#Region "Project repair info"
    ' Record if project repair info is available 
    Public g_ProjectRepairInfosAvailable As Boolean

    ' Record any project repair info strings available 
    ' (Note: no limit to length applies, even though before 1.6.x there was a (characters-per-line, no-of-lines-MAX) limit
    Public g_ProjectRepairInfosString As String = ""

    Sub ResetProjectRepairInfosAvailable()
        g_ProjectRepairInfosAvailable = False
        g_ProjectRepairInfosString = ""
        ' The main form may not exist yet at startup, so the menu item is disabled only when it
        ' does.
        If Not basMain.g_MainForm Is Nothing Then
            basMain.g_MainForm.mnuItemProjectViewLog.Enabled = False
        End If
    End Sub
#End Region

    ' to store the default distance between the zone top plane and the 
    ' building's lowest point - normally something around 3 m
    Public Zone_Depth As Single = 3
    ' To store the positioning of the thermal zone
    Public Zone_Start As Single = 0

    ' stores the actual options varibles
    Public OptionSettings As New clsSettings

    ' to store the global adjacency number ID for unique identification 
    ' of adjacencies
    Public g_GlobalAdjacencyNumberID As Integer = 0

    ' to store the global zone number ID for unique identification 
    ' of zones
    Public g_GlobalNumberID_ZONE As Integer = 999

    ' to store the global HVAC number ID for unique identification 
    ' of HVACs
    Public g_GlobalNumberID_HVAC As Integer = 0

    ' to store the global DHW number ID for unique identification 
    ' of DHWs
    Public g_GlobalNumberID_DHW As Integer = 0

    ' to store the global recommendation number ID for unique identification 
    ' of recommendations
    Public g_GlobalNumberID_RECOMMENDATION As Integer = 0

    ' to store the global TSC number ID for unique identification 
    ' of Thermal Stack Columns
    Public g_GlobalNumderID_TSC As Integer = 999

    ' to store teh global Opening ID number
    Public g_GlobalNumberID_OPENING As Long = 999

#Region "Unique IDs"
    Function UNIQUEID_GetNext_ZONE() As Integer
        g_GlobalNumberID_ZONE = g_GlobalNumberID_ZONE + 1
        Dim iNext As Integer = g_GlobalNumberID_ZONE
        UNIQUEID_GetNext_ZONE = iNext
    End Function

    Function UNIQUEID_GetNext_DHW() As Integer
        g_GlobalNumberID_DHW = g_GlobalNumberID_DHW + 1
        Dim iNext As Integer = g_GlobalNumberID_DHW
        UNIQUEID_GetNext_DHW = iNext
    End Function

    Function UNIQUEID_GetNext_HVAC() As Integer
        g_GlobalNumberID_HVAC = g_GlobalNumberID_HVAC + 1
        Dim iNext As Integer = g_GlobalNumberID_HVAC
        UNIQUEID_GetNext_HVAC = iNext
    End Function

    Function UNIQUEID_GetNext_RECOMMENDATION() As Integer
        g_GlobalNumberID_RECOMMENDATION = g_GlobalNumberID_RECOMMENDATION + 1
        Dim iNext As Integer = g_GlobalNumberID_RECOMMENDATION
        UNIQUEID_GetNext_RECOMMENDATION = iNext
    End Function

    Function UNIQUEID_GetNext_TSC() As Integer
        g_GlobalNumderID_TSC = g_GlobalNumderID_TSC + 1
        Dim iNext As Integer = g_GlobalNumderID_TSC
        UNIQUEID_GetNext_TSC = iNext
    End Function

    Function UNIQUEID_GetNext_OPENING() As Long
        g_GlobalNumberID_OPENING = g_GlobalNumberID_OPENING + 1
        ' The Long counter is narrowed with CInt, which raises OverflowException once the counter
        ' passes Integer.MaxValue.
        Dim iNext As Integer = CInt(g_GlobalNumberID_OPENING)
        UNIQUEID_GetNext_OPENING = iNext
    End Function

    Sub UNIQUEID_REPAIR_Before_CARBON_CHECKER_VERSION_1_3_STEP_0002(ByRef pLayers As Collection, ByRef pHVACTypes As clsHVACTypes, ByRef pDHWTypes As clsDHWTypes)

        ' Zone IDs restart so the first zone in layer order gets 1000, matching the 999 floor used
        ' when loading.
        g_GlobalNumberID_ZONE = 999

        Dim lay As clsLayer
        Dim iLayer As Integer
        Dim oZone As clsZone
        Dim iZone As Integer
        Dim oHVAC As clsHVACType
        Dim iHVAC As Integer
        Dim oDHW As clsDHWType
        Dim iDHW As Integer

        For iLayer = 1 To pLayers.Count
            lay = CType(pLayers(iLayer), clsLayer)
            For iZone = 0 To lay.Zones.Count - 1
                oZone = CType(lay.Zones(iZone), clsZone)
                oZone.UniqueID = UNIQUEID_GetNext_ZONE()
            Next
        Next

        ' HVAC and DHW IDs restart at 1 in list order, independently of the zone numbering above.
        g_GlobalNumberID_HVAC = 0

        For iHVAC = 0 To pHVACTypes.HVACTypes.Count - 1
            oHVAC = CType(pHVACTypes.HVACTypes(iHVAC), clsHVACType)
            oHVAC.UniqueID = UNIQUEID_GetNext_HVAC()
        Next

        g_GlobalNumberID_DHW = 0

        For iDHW = 0 To pDHWTypes.DHWTypes.Count - 1
            oDHW = CType(pDHWTypes.DHWTypes(iDHW), clsDHWType)
            oDHW.UniqueID = UNIQUEID_GetNext_DHW()
        Next

    End Sub

    Sub UNIQUEID_REPAIR_Before_CARBON_CHECKER_VERSION_1_3_STEP_0006(ByRef pRecommendations As clsRecommendations)

        g_GlobalAdjacencyNumberID = 0

        Dim oRec As clsRecommendation
        Dim iRec As Integer

        ' Recommendations are numbered in list order, continuing from the current value of the
        ' recommendation counter.
        For iRec = 0 To pRecommendations.RecCount - 1
            oRec = pRecommendations(iRec)
            oRec.UniqueID = UNIQUEID_GetNext_RECOMMENDATION()
        Next

    End Sub

    Sub UNIQUEID_REPAIR_Renumber_UniqueIDs_Zones_NEW_RiskOfOverheating(ByRef pLayers As Collection)

        g_GlobalNumberID_ZONE = 999

        Dim lay As clsLayer
        Dim iLayer As Integer
        Dim oZone As clsZone
        Dim iZone As Integer

        For iLayer = 1 To pLayers.Count
            lay = CType(pLayers(iLayer), clsLayer)
            For iZone = 0 To lay.Zones.Count - 1
                oZone = CType(lay.Zones(iZone), clsZone)
                oZone.UniqueID = UNIQUEID_GetNext_ZONE()
            Next
        Next

    End Sub

    Sub UNIQUEID_REPAIR_Renumber_UniqueIDs_Recommendations(ByRef pRecommendations As clsRecommendations)

        g_GlobalAdjacencyNumberID = 0

        Dim oRec As clsRecommendation
        Dim iRec As Integer

        ' Recommendations are numbered in list order, continuing from the current value of the
        ' recommendation counter.
        For iRec = 0 To pRecommendations.RecCount - 1
            oRec = pRecommendations(iRec)
            oRec.UniqueID = UNIQUEID_GetNext_RECOMMENDATION()
        Next

    End Sub

    Function UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_Recommendations(ByRef pRecommendations As clsRecommendations) As Integer

        ' The floor of 0 makes an empty list return 1. Existing IDs of 3 and 7 give 8.
        Dim iMax As Integer = 0
        Dim oRec As clsRecommendation
        Dim iRec As Integer

        For iRec = 0 To pRecommendations.RecCount - 1
            oRec = pRecommendations(iRec)
            If oRec.UniqueID > iMax Then
                iMax = CInt(oRec.UniqueID)
            End If
        Next

        iMax = iMax + 1

        UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_Recommendations = iMax

    End Function

    Function UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_Zones(ByRef pLayers As Collection) As Integer

        ' The floor of 999 makes an empty project return 1000, the first zone ID. Existing IDs of
        ' 1000 and 1005 give 1006.
        Dim iMax As Integer = 999
        Dim lay As clsLayer
        Dim iLayer As Integer
        Dim oZone As clsZone
        Dim iZone As Integer

        For iLayer = 1 To pLayers.Count
            lay = CType(pLayers(iLayer), clsLayer)
            For iZone = 0 To lay.Zones.Count - 1
                oZone = CType(lay.Zones(iZone), clsZone)
                If oZone.UniqueID > iMax Then
                    iMax = oZone.UniqueID
                End If
            Next
        Next

        iMax = iMax + 1

        UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_Zones = iMax

    End Function

    Function UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_DHW(ByRef pDHWTypes As clsDHWTypes) As Integer

        ' The floor of 0 makes an empty list return 1.
        Dim iMax As Integer = 0
        Dim oDHW As clsDHWType
        Dim iDHW As Integer

        For iDHW = 0 To pDHWTypes.DHWTypes.Count - 1
            oDHW = CType(pDHWTypes.DHWTypes(iDHW), clsDHWType)
            If oDHW.UniqueID > iMax Then
                iMax = oDHW.UniqueID
            End If
        Next

        iMax = iMax + 1

        UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_DHW = iMax

    End Function

    Function UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_HVAC(ByRef pHVACTypes As clsHVACTypes) As Integer

        ' The floor of 0 makes an empty list return 1.
        Dim iMax As Integer = 0
        Dim oHVAC As clsHVACType
        Dim iHVAC As Integer

        For iHVAC = 0 To pHVACTypes.HVACTypes.Count - 1
            oHVAC = CType(pHVACTypes.HVACTypes(iHVAC), clsHVACType)
            If oHVAC.UniqueID > iMax Then
                iMax = oHVAC.UniqueID
            End If
        Next

        iMax = iMax + 1

        UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_HVAC = iMax

    End Function

    Function UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_TSC(ByRef pTSCs As clsTSCs) As Integer

        ' The floor of 999 makes an empty list return 1000, matching the TSC counter's starting
        ' value.
        Dim iMax As Integer = 999
        Dim oTSC As clsTSC
        Dim iTSC As Integer

        For iTSC = 0 To pTSCs.TSCs.Count - 1
            oTSC = CType(pTSCs.TSCs(iTSC), clsTSC)
            If oTSC.UniqueID > iMax Then
                iMax = oTSC.UniqueID
            End If
        Next

        iMax = iMax + 1

        UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_TSC = iMax

    End Function

    Sub UNIQUEID_REPAIR_Renumber_UniqueIDs_Openings_Whole_Project(ByRef pLayers As Collection)

        ' Opening IDs restart so the first opening renumbered gets 1000.
        g_GlobalNumberID_OPENING = 999

        Dim lay As clsLayer
        Dim iLayer As Integer
        Dim oZone As clsZone
        Dim iZone As Integer

        For iLayer = 1 To pLayers.Count
            lay = CType(pLayers(iLayer), clsLayer)
            For iZone = 0 To lay.Zones.Count - 1
                oZone = CType(lay.Zones(iZone), clsZone)
                UNIQUEID_REPAIR_Renumber_UniqueIDs_Openings_Zone(oZone)
            Next
        Next

    End Sub

    Sub UNIQUEID_REPAIR_Renumber_UniqueIDs_Openings_Zone(ByRef pZone As clsZone)

        Dim oFace As clsFace
        Dim oSurface As clsSurface
        Dim iFace As Integer
        Dim oOpening As clsOpening
        Dim iOpening As Integer
        Dim oPart As clsSurfacePart
        Dim iPart As Integer
        Dim oPartOpening As clsOpening
        Dim iPartOpening As Integer

        For iFace = 0 To pZone.Polyhedron.Faces.Count - 1

            oFace = CType(pZone.Polyhedron.Faces(iFace), clsFace)
            ' Surfaces are read with the face index, so a zone's Surfaces list must line up
            ' one-to-one with its Polyhedron.Faces.
            oSurface = CType(pZone.Surfaces(iFace), clsSurface)

            For iOpening = 0 To oSurface.Openings.Count - 1
                oOpening = CType(oSurface.Openings(iOpening), clsOpening)
                oOpening.UniqueID = UNIQUEID_GetNext_OPENING()
                ' Setting -1 detaches each opening from any whole-surface base before the openings
                ' are redistributed below.
                oOpening.UniqueIDFromWholeSurfaceBase = -1
            Next

            For iPart = 0 To oSurface.Parts.Count - 1
                oPart = CType(oSurface.Parts(iPart), clsSurfacePart)
                For iPartOpening = 0 To oPart.OpeningsForThisSurfacePart.Count - 1
                    oPartOpening = CType(oPart.OpeningsForThisSurfacePart(iPartOpening), clsOpening)
                    oPartOpening.UniqueID = UNIQUEID_GetNext_OPENING()
                    oPartOpening.UniqueIDFromWholeSurfaceBase = -1
                Next
            Next

            ' Redistribution runs only after every opening on this face has its new ID, so the
            ' parts see the renumbered openings.
            oSurface.DistributeOpeningsToParts(pZone, oFace, iFace, Nothing)

        Next

    End Sub

    Function UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_OPENING(ByRef pLayers As Collection) As Long

        ' The scan covers whole-surface openings and surface-part openings, so the result is above
        ' every opening ID in the project. An empty project gives 1000.
        Dim lMax As Long = 999
        Dim lay As clsLayer
        Dim iLayer As Integer
        Dim oZone As clsZone
        Dim iZone As Integer
        Dim oSurface As clsSurface
        Dim iFace As Integer
        Dim oOpening As clsOpening
        Dim iOpening As Integer
        Dim oPart As clsSurfacePart
        Dim iPart As Integer
        Dim oPartOpening As clsOpening
        Dim iPartOpening As Integer

        For iLayer = 1 To pLayers.Count
            lay = CType(pLayers(iLayer), clsLayer)
            For iZone = 0 To lay.Zones.Count - 1
                oZone = CType(lay.Zones(iZone), clsZone)
                For iFace = 0 To oZone.Polyhedron.Faces.Count - 1
                    oSurface = CType(oZone.Surfaces(iFace), clsSurface)

                    For iOpening = 0 To oSurface.Openings.Count - 1
                        oOpening = CType(oSurface.Openings(iOpening), clsOpening)
                        If oOpening.UniqueID > lMax Then
                            lMax = oOpening.UniqueID
                        End If
                    Next

                    For iPart = 0 To oSurface.Parts.Count - 1
                        oPart = CType(oSurface.Parts(iPart), clsSurfacePart)
                        For iPartOpening = 0 To oPart.OpeningsForThisSurfacePart.Count - 1
                            oPartOpening = CType(oPart.OpeningsForThisSurfacePart(iPartOpening), clsOpening)
                            If oPartOpening.UniqueID > lMax Then
                                lMax = oPartOpening.UniqueID
                            End If
                        Next
                    Next
                Next
            Next
        Next

        lMax = lMax + 1

        UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_OPENING = lMax

    End Function
#End Region

#Region "Pay-per-click option"
    ''' <summary>
    ''' Contains an indicator if the PayPerClick maintenance
    ''' mode is enabled (temporarily by manually changing 
    ''' the constant as opposed to by a user dialog)
    ''' </summary>
    Public g_PayPerClickMaintenanceMode As Boolean = False

    ''' <summary>
    ''' Indicator if the 'BackdoorEnabled' is set to 'True'
    ''' </summary>
    Public g_PayPerClickBackdoorEnabled As Boolean = False

    ''' <summary>
    ''' Contains the backdoor password entered by the user
    ''' </summary>
    Public g_PayPerClickBackdoorPasswordEntered As String = ""

    Function IsPayPerClickBackdoorEnabled() As Boolean
        ' All three conditions must hold. The entered text is trimmed, then compared
        ' case-sensitively.
        Dim bEnabled As Boolean = g_PayPerClickMaintenanceMode And g_PayPerClickBackdoorEnabled And String.Compare(g_PayPerClickBackdoorPasswordEntered.Trim(), "<PAYPERCLICK_BACKDOOR_PASSWORD>") = 0
        IsPayPerClickBackdoorEnabled = bEnabled
    End Function
#End Region

#Region "Viewer3DForm and it's related objects"
    Public g_ZonePlane As Single = 0
    Public g_ZoneDepth As Single = 3

    Public g_Viewer3DZ As Single
    Public g_Viewer3DXrot As Single
    Public g_Viewer3DYrot As Single
    Public g_Viewer3DZrot As Single
#End Region

#Region "Plant constants"
#Region "Plant constants for option settings"

    Public Const g_SubKey_Options_Version1_0 As String = "Software\Priraria\CarbonCheckerVersion1.0\Options"
    Public Const g_SubKey_Options_Version1_1 As String = "Software\Priraria\CarbonCheckerVersion1.1\Options"
    Public Const g_SubKey_Options_Version1_2 As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.2\Options"
    Public Const g_SubKey_Options_Version1_3 As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.3\Options"
    Public Const g_SubKey_Options_Version1_3_1 As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.3.1\Options"
    Public Const g_SubKey_Options_Version1_3_2 As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.3.2\Options"
    Public Const g_SubKey_Options_Version1_3_3 As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.3.3\Options"
    Public Const g_SubKey_Options_Version1_4 As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.4\Options"
    Public Const g_SubKey_Options_Version1_5 As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.5\Options"
    Public Const g_SubKey_Options_Version1_6 As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.6\Options"
    Public Const g_SubKey_Options_Version1_7 As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.7\Options"
    Public Const g_SubKey_Options_Version1_7_1 As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.7.1\Options"
    Public Const g_SubKey_Options_Version1_7_3 As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.7.3\Options"
    Public Const g_SubKey_Options_Version1_8_0 As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.8.0\Options"
    Public Const g_SubKey_Options As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options"
    Public Const g_SubKey_RecentFiles As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\RecentFileList"
    Public Const g_SubKey_Data As String = "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Data"

#Region "Plant constants used in SBEM output "

    ''' <summary>
    ''' This runs when the module initialises, so the folder is fixed to the install location for
    ''' the whole session.
    ''' </summary>
    Public SBEM_FOLDER As String = GetAppPath() & "\" & "iSBEM_v5.2.d"
    Public iSBEM_DATABASE_NAME As String = "iSBEM_v5.2.d"

    Public SBEM_VERSION_INCORPORATED As String = "SBEM v5.2.d patch 01"
    Public SBEM_LOG_FILE_AND_FOLDER As String = SBEM_FOLDER & "\" & "SBEM.log"
    Public ERROR_LOG_FILE_AND_FOLDER As String = GetAppPath() & "\" & "CarbonCheckerErrors.log"

#End Region

#End Region
#End Region

#Region "HVAC types that are no longer available in the GUI"
    ''' <summary>
    ''' Holds the names of the HVAC types that are no longer supported
    ''' </summary>
    Public g_HVACTypesNoLongerSupportedNames As ArrayList = clsHVACType.GetNoLongerSupportedListHVACTypeNames()
#End Region

    ' Stub in main module to simulate system debug-printing.
    Public Sub debug_print(ByVal pMsg As String)
        '
    End Sub

#Region "Plant constants used in other processes"
    Public g_CADScaleAdjustment As Single = 0.001
#End Region

#Region "Thermal Bridging for temporary storage in region between various input and output forms"
    Public g_ThermalBridgeSettings As New clsThermalBridge
#End Region

    Public g_bUnheatedZone As Boolean = False
    Public g_b3dUpdate As Boolean = False
    Public g_b3DSolid As Boolean = True
    Public g_bDisplay3DOnMainScreen As Boolean = False

    Public g_bTranslucency As Boolean = False
    Public g_bLight As Boolean = True

    Public g_bShowWindowsAndDoors As Boolean = True
    Public g_bShowTSCOnSurfaces As Boolean = True

    Public g_b3DEditShowWireframeOpeningsTSC As Boolean = True
    Public g_b3DEditShowSolidOpeningsTSC As Boolean = False

    Public g_SBEMResultsArrayList As System.Collections.ArrayList = New ArrayList

    Public g_bAdjacenciesCalculated As Boolean = False
#Region "Removing some global variables from basAdjacyTypes and basGeometry - 1.6.x"
    Public g_bAdjacenciesEdited As Boolean = False
    Public EXTERIOR_ADJACENCY As String = "Exterior"
#End Region

    Public g_SnapAdjustmentMatrix As New System.Drawing.Drawing2D.Matrix()

    Public g_b3DViewFormOpen As Boolean = False

    Public g_RoofApexDistanceFromWalls As Single = 0
    Public g_bHorizontalRoofApex As Boolean = True

    Public g_PolygonHeight As Single
    Public g_PolygonWidth As Single

#Region "Cad Stuff"

#Region "CAD, PDF, picture Attach import mode"
    ''' <summary>
    ''' This enumeration type represents the three supported image import modes 
    ''' supported by the Carbon Checker application.
    ''' </summary>
    Public Enum eImportCADMode
        ''' <summary>
        ''' Choose CAD file format
        ''' </summary>
        ''' <remarks></remarks>
        CAD = 0
        ''' <summary>
        ''' Choose PDF file format
        ''' </summary>
        ''' <remarks></remarks>
        PDF = 1
        ''' <summary>
        ''' Choose Picture file format
        ''' </summary>
        ''' <remarks></remarks>
        Picture = 2
    End Enum
#End Region

#Region "Retrieving the CAD (or previously PDF)"
    ''' <summary>
    ''' For storing the contents of a CAD file
    ''' </summary>
    ''' <remarks></remarks>
    Public g_CADImage As CADImage = Nothing
#End Region

#Region "Centring mode state for CAD images"
    ''' <summary>
    ''' Used to toggle the mode for centering CAD images
    ''' around the middle of zones or using the original
    ''' centre of the image as the centre
    ''' </summary>
    ''' <remarks>
    ''' If true, you need to hold down 'Shift-Alt' for adjusting
    ''' and 'Shift' otherwise.
    ''' If false, you need to hold down 'Alt' for adjusting
    ''' and 'no-extra keys' otherwise.
    ''' </remarks>
    Public g_CADImageCenterMode As Boolean = True
#End Region

#End Region

#Region "PDF"
    ''' <summary>
    ''' Record if a PDF Document is attached to this import.
    ''' PDF Document is available in memory
    ''' </summary>
    ''' <remarks></remarks>
    Public g_PDFDocumentMemoryStream As System.IO.MemoryStream = Nothing

    ' Record the PDF document name if a PDF Document is attached to this import.
    Public g_PDFDocumentFileName As String = ""

    ' Record the selected page if a PDF Document is attached to this import.
    Public g_PDFDocumentSelectedPageNumber As Integer = -1

    ' Record the selected page image as a System.Drawing.Bitmap object.
    Public g_PDFDocumentSelectedPageImage As System.Drawing.Bitmap = Nothing

    ' Record the zoom factor (a preset one from the ComboBox) to convert the PDF pixels to metres
    Public g_PDFDocumentSelectedPageScaleFactor As Double = 1.0#
    Public g_PDFDocumentMeasureDone As Boolean = False

    Public g_PDFDocumentMeasureUnitLengthInMetres As Double = 0

    Public g_PDFDocumentMeasureStartPicPoint As System.Drawing.PointF
    Public g_PDFDocumentMeasureEndPicPoint As System.Drawing.PointF
#End Region

#Region "Triple Picture Attach based on ImageImport O2S.Components.PDFView4NET.PDFDocument"

    ''' <summary>
    ''' Record if a Picture is attached to this import.
    ''' </summary>
    ''' <remarks></remarks>
    Public g_PictureFileName As String = ""

    ''' <summary>
    ''' Supported format see basGlobal.IsImageFormatSupported
    ''' Image is available in memory.
    ''' </summary>
    ''' <remarks></remarks>
    Public g_PictureMemoryStream As System.IO.MemoryStream = Nothing

    ' Record if a Picture is attached to this import.
    Public g_Picture As System.Drawing.Image = Nothing

    Public g_PictureScaleFactor As Double = 1.0#
    Public g_PictureMeasureDone As Boolean = False

    Public g_PictureMeasureUnitLengthInMetres As Double = 0

    Public g_PictureMeasureStartPicPoint As System.Drawing.PointF
    Public g_PictureMeasureEndPicPoint As System.Drawing.PointF
#End Region

#Region "Testing plant constants"

    Public g_bReverseZoomScrollDirection As Boolean = False
    Public g_bShowOutline As Boolean = True

    Public g_bTestCalc As Boolean = False

#End Region

#Region "Carbon Checker DLL replacement"

    Public ZOOM_MOUSE_GRANULARITY As Integer = 30

    Function NameAlreadyExistsHVAC(ByVal sName As String, ByVal pHVACs As clsHVACTypes, ByVal pCurrentUniqueID As Long) As Boolean

        Dim x As Integer
        Dim oHVACType As clsHVACType

        For x = 0 To pHVACs.HVACTypes.Count - 1

            oHVACType = pHVACs.HVACTypes.Item(x)

            If oHVACType IsNot Nothing Then
                ' The item with pCurrentUniqueID is skipped, so keeping an HVAC's own name is not
                ' a clash. Names are compared trimmed and case-insensitively.
                If oHVACType.UniqueID <> pCurrentUniqueID Then
                    If Trim(UCase(oHVACType.Name)) = Trim(UCase(sName)) Then
                        NameAlreadyExistsHVAC = True
                        Exit Function
                    End If
                End If
            End If

        Next

        NameAlreadyExistsHVAC = False

    End Function

#End Region

#Region "Still used in XML model files importer - 1.6.x"
    Function NameAlreadyExists(ByVal sName As String, _
                               ByVal ListOfObjects As System.Collections.ArrayList, _
                               ByVal oCurrent As Object) As Boolean

        Dim x As Integer
        Dim Obj As Object

        For x = 0 To ListOfObjects.Count - 1

            Obj = ListOfObjects.Item(x)

            ' The current object is excluded by reference, not by name. Obj.Name is late-bound, so
            ' every list item must expose a Name member.
            If Obj IsNot oCurrent Then

                If Trim(UCase(Obj.Name)) = Trim(UCase(sName)) Then
                    NameAlreadyExists = True
                    Exit Function
                End If
            End If

        Next

        NameAlreadyExists = False

    End Function
#End Region

#Region "Routines used in adjacency form"
    Function GetQVType(ByVal bNatural As Boolean) As String
        If bNatural = True Then
            GetQVType = "Natural Supply"
        Else
            GetQVType = "Mechanical"
        End If
    End Function

    Function GetSwitchingOrDimmingType(ByVal bSwitching As Boolean) As String

        If bSwitching = True Then
            GetSwitchingOrDimmingType = "PH-SWITCHING"
        Else
            GetSwitchingOrDimmingType = "PH-DIMMING"
        End If

    End Function

    Function GetLightControl(ByVal bLocalManualSwitching As Boolean, ByVal bPhotoelectric As Boolean) As String
        If bLocalManualSwitching = True Then
            If bPhotoelectric = True Then
                GetLightControl = "BOTH"
            Else
                GetLightControl = "MANUAL"
            End If
        Else
            If bPhotoelectric = True Then
                GetLightControl = "PHOTOELECTRIC"
            Else
                GetLightControl = "NONE"
            End If
        End If
    End Function

    Function GetAutomaticDaylightZoningAvailable(ByVal bLocalManualSwitching As Boolean, ByVal bPhotoelectric As Boolean) As Boolean
        Dim bNotIsNeither As Boolean

        ' The result is True when either manual switching or photoelectric control is present.
        bNotIsNeither = bLocalManualSwitching Or bPhotoelectric

        GetAutomaticDaylightZoningAvailable = bNotIsNeither
    End Function

    Public g_CurrentZoneAdjacencyPosition As Integer

    Sub IncrementZoneAdjacencyProgressBarPosition()
        g_CurrentZoneAdjacencyPosition = g_CurrentZoneAdjacencyPosition + 1
        ' DoEvents lets the progress display repaint during long adjacency work. It also processes
        ' pending user input in the middle of that work.
        Application.DoEvents()
    End Sub

    Function GetTypeArray(ByVal iStart As Integer, ByVal iEnd As Integer) As Byte()

        Dim ByteTypeArray() As Byte
        Dim c As Integer

        ' An upper bound of -1 gives a zero-length array. If iStart > iEnd, that empty array is
        ' returned.
        ReDim ByteTypeArray(-1)

        For c = iStart To iEnd
            ' The array grows to index c, so its length is iEnd + 1. Indices below iStart stay 0.
            ' For example, GetTypeArray(2, 4) gives {0, 0, 1, 1, 1}.
            ReDim Preserve ByteTypeArray(c)
            ByteTypeArray(c) = 1
        Next

        GetTypeArray = ByteTypeArray

    End Function
#End Region

#Region "Refactoring part II - 1.6.x"
    Function ArraylistContains(ByVal arrArrayList As ArrayList, ByVal o As Object) As Boolean

        Dim i As Integer
        Dim objCurrent As Object

        For i = 0 To arrArrayList.Count - 1
            objCurrent = arrArrayList(i)

            ' "=" on two Objects is a late-bound value comparison, not a reference check, so equal
            ' strings or numbers count as found.
            If objCurrent = o Then

                ArraylistContains = True
                Exit Function

            End If
        Next i

        ArraylistContains = False

    End Function

    Function ConvertCollectionToArraylist(ByVal colCollection As Collection) As ArrayList
        ' This function is to help 
        ' Convert the old collection types, "Collection"
        ' to the new generic arylist.

        Dim i As Integer
        Dim objCurrent As Object
        Dim arrArraylist As New ArrayList

        ' Collection is 1-based, so items are copied from index 1 to Count.
        For i = 1 To colCollection.Count
            objCurrent = colCollection(i)
            arrArraylist.Add(objCurrent)
        Next

        ConvertCollectionToArraylist = arrArraylist

    End Function

#End Region

#Region "22-08-2008"
    Function GetMaximumMainUndoRedoStackSizeInKB() As Long
        ' The setting is in megabytes. For example, 50 MB gives 51200 KB.
        GetMaximumMainUndoRedoStackSizeInKB = clsSettings.MaximumMainUndoRedoStackSizeInMB * 1024
    End Function

    Function GetMaximumSurfaceUndoRedoStackSizeInKB() As Long
        GetMaximumSurfaceUndoRedoStackSizeInKB = clsSettings.MaximumSurfaceUndoRedoStackSizeInMB * 1024
    End Function
#End Region

#Region "Old databases backward compatibility"
#Region "RGB colour to 'r,g,b' string"
    Function GetStringFromColour(ByVal col As System.Drawing.Color) As String

        Dim R, G, B As Integer
        R = col.R
        G = col.G
        B = col.B

        Return (R & "," & G & "," & B)

    End Function
#End Region
#End Region

#Region "Current file name"
    Function GetCurrentFileNameAndFolderStub() As String

        CheckCurrentFileNameValid()

        ' The last four characters are taken to be a dot and a three-letter extension. For
        ' example, "C:\Work\Test.abc" becomes "C:\Work\Test".
        Dim sStub As String = Left(basProjectVariables.g_sFileNameWithPath, basProjectVariables.g_sFileNameWithPath.Length - 4)

        GetCurrentFileNameAndFolderStub = sStub

    End Function

    Function GetCurrentFileNameAndFolderStubForOutput() As String

        Dim sFileName As String = basMain.GetFileName(basProjectVariables.g_sFileNameWithPath)
        sFileName = Left(basMain.GetFileName(basProjectVariables.g_sFileNameWithPath), sFileName.Length - 4)

        ' The result is the project stub folder plus the bare file name. For example,
        ' "C:\Work\Test.abc" gives "C:\Work\Test\Test".
        GetCurrentFileNameAndFolderStubForOutput = GetCurrentFileNameAndFolderStub() & "\" & sFileName

    End Function

    Sub CheckCurrentFileNameValid()
        If basProjectVariables.g_sFileNameWithPath = "" Then
            ' The message is meant for the user, so callers show this exception's text as is.
            Throw New Exception("In order to perform the Calculation, you need to save your current Carbon Checker project to a file. To do this, select 'File' menu and 'Save' or press CTRL-S after selecting 'OK' on this dialog.")
        End If
    End Sub
#End Region

#Region "Show dialog"
    Public Sub ShowDialogWithDoEventsAfterwards(ByVal frm As System.Windows.Forms.Form, Optional ByVal oParent As Object = Nothing)
        ' Mono enables the forms that a modal dialog disabled only when the dialog is closed, not
        ' when it is hidden as these dialogs are; the forms enabled before are enabled again below.
        Dim lstEnabledForms As New List(Of System.Windows.Forms.Form)
        For Each f As System.Windows.Forms.Form In Application.OpenForms
            If f.Enabled Then lstEnabledForms.Add(f)
        Next
        ' Mono leaves out the title bar when it sizes a form whose designer turns the control box
        ' off before the title is set, so the bottom of the dialog was cut off; the client size
        ' is laid out again with the final title bar.
        If Not frm.IsHandleCreated Then frm.ClientSize = frm.ClientSize
        If Not oParent Is Nothing Then
            frm.ShowDialog(CType(oParent, System.Windows.Forms.IWin32Window))
        Else
            frm.ShowDialog()
        End If
        For Each f As System.Windows.Forms.Form In lstEnabledForms
            If Not f.IsDisposed Then f.Enabled = True
        Next
        ' DoEvents after the dialog closes lets pending repaints of the forms underneath run
        ' before the caller continues.
        Application.DoEvents()
    End Sub
#End Region

#Region "Zone building types"
    Sub PopulateBlankZoneBuildingTypes(ByVal sBuildingType As String)

        Dim lay As clsLayer
        Dim oZone As clsZone
        Dim i, j As Integer

        For i = 1 To basGlobalSettings.Layers.Count
            lay = CType(basGlobalSettings.Layers(i), clsLayer)
            For j = 0 To lay.Zones.Count - 1
                oZone = CType(lay.Zones(j), clsZone)
                ' Only zones with an empty building type are filled. Existing values are kept.
                If oZone.ZoneBuildingType = "" Then
                    oZone.ZoneBuildingType = sBuildingType
                End If
            Next
        Next

    End Sub
#End Region

#Region " GetAppPath"
    'Used to obtain the path that the application is installed in.
    Function GetAppPath() As String
        Dim appname As String = ""
        Dim x As Integer
        appname = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' The path is cut at the last backslash, so the result is the assembly's folder without a
        ' trailing separator.
        x = InStrRev(appname, System.IO.Path.DirectorySeparatorChar)
        appname = Left(appname, x - 1)
        GetAppPath = appname
    End Function
#End Region

#Region "Temp path and timing helpers"
    Function GetTempPathAndCreateIt(ByVal pPrefix As String) As String

        GetTempPathAndCreateIt = ""

        Dim s As String = ""
        s += System.IO.Path.GetTempPath()
        s += pPrefix
        s += "_"
        ' The seconds timestamp alone could repeat within one second, so the GUID below keeps each
        ' call's folder distinct.
        s += Format$(Now(), "yyyyMMddHHmmss")
        s += "_"

        s += System.Guid.NewGuid.ToString()

        ' CreateDirectory also creates any missing parent folders and does not fail if the folder
        ' already exists. The returned path has no trailing separator.
        System.IO.Directory.CreateDirectory(s)

        GetTempPathAndCreateIt = s

    End Function

    Function ConvertTicksToSeconds(ByVal Ticks As Long) As Single

        Dim Seconds As Single
        ' A tick is 100 ns, so there are 10,000,000 per second. For example, 25,000,000 ticks =
        ' 2.5 s.
        Seconds = CType(Ticks / 10000000, Single)

        ConvertTicksToSeconds = Seconds

    End Function

#End Region

#Region "04-04-2008"

#Region "Allow users to suppress the warning message."
    ''' <summary>
    ''' Display warning message with registry-controlled "display warning message" and "I don't want to see it again" option.
    ''' </summary>
    ''' <param name="WarningMessage"></param>
    ''' <param name="RegistrySetting">If equal to "True" then the warning message is not shown.</param>
    ''' <param name="frmParent">A non-Nothing .NET Form object</param>
    ''' <returns>True if "OK" was clicked or the warning was suppressed, otherwise False if the user clicked "Cancel"</returns>
    ''' <remarks></remarks>
    Function DisplayWarning(ByVal WarningMessage As String _
                            , ByVal RegistrySetting As String _
                            , ByVal frmParent As System.Windows.Forms.Form _
                            , ByVal bOKDialog As Boolean) As Boolean

        DisplayWarning = True

        Using frmShowWarning As New frmShowWarning(False)
            frmShowWarning.Initialise(bOKDialog)

            ' A missing value reads as "False", so the warning shows by default. Any other stored
            ' value, including "True", skips the dialog and returns True.
            If basRegistry.GetRegistryValue(Registry.LocalMachine, g_SubKey_Options, RegistrySetting, "False") = "False" Then

                frmShowWarning.lblWarningMessage.Text = WarningMessage

                basGlobal.ShowDialogWithDoEventsAfterwards(frmShowWarning, frmParent)

                ' A Tag of "Yes" means the user confirmed. Any other Tag, including an unset one
                ' from closing the form, is treated as Cancel.
                If frmShowWarning.Tag = "Yes" Then

                    ' The checkbox state is written back in both branches, so showing the warning
                    ' with the box unchecked stores "False" again.
                    If frmShowWarning.chkDontShowAgain.Checked Then
                        basRegistry.SetRegistryValue(Registry.LocalMachine, g_SubKey_Options, RegistrySetting, "True")
                    Else
                        basRegistry.SetRegistryValue(Registry.LocalMachine, g_SubKey_Options, RegistrySetting, "False")
                    End If

                    DisplayWarning = True
                    Exit Function

                Else

                    If frmShowWarning.chkDontShowAgain.Checked Then
                        basRegistry.SetRegistryValue(Registry.LocalMachine, g_SubKey_Options, RegistrySetting, "True")
                    Else
                        basRegistry.SetRegistryValue(Registry.LocalMachine, g_SubKey_Options, RegistrySetting, "False")
                    End If

                    DisplayWarning = False
                    Exit Function

                End If

            End If

        End Using

    End Function
#End Region

#End Region

#Region "03-09-2008 - backwards compatible storage of HVAC and DHW settings"

    ''' <summary>
    ''' For backwards compatibility with older methods of setting the Ventilation heat recovery seasonal efficiency in the file back-end,
    ''' interpret the sentence sent and provide some user feedback. 
    ''' </summary>
    ''' <param name="Value">A string, refering to one of the descriptions of heat recovery type for HVAC showing in the frmHVACDesigner combobox </param>
    ''' <returns>A float, referring to the heat recovery seasonal efficiency</returns>
    ''' <remarks>
    ''' </remarks>
    Function FetchVentilationSeasonalEfficiencyCombo(ByVal Value As String) As Single

        ' Matching is exact and case-sensitive. Any text not listed, including an empty one, gives
        ' 0, the same as "No heat recovery".
        If Value = "No heat recovery" Then
            Return 0
        ElseIf Value = "Plate heat exchanger (Recuperator)" Then
            Return 0.65
        ElseIf Value = "Two-elements-system" Then
            Return 0.6
        ElseIf Value = "Loading cold with air-conditioning" Then
            Return 0.4
        ElseIf Value = "Heat-pipes" Then
            Return 0.6
        ElseIf Value = "Thermal wheel" Then
            Return 0.65
        ElseIf Value = "Run around coil" Then
            Return 0.5
        Else
            Return 0
        End If

    End Function

#End Region

#Region "Readme form"

    ''' <summary>
    ''' Extracts the "1.0.x" MajorMinor portion from the executing assembly
    ''' </summary>
    ''' <returns>A string of the form "Version 1.0"</returns>
    ''' <remarks></remarks>
    Function GetMajorMinor() As String

        Dim sFullVersion As String = ""
        Dim arrStrVersionComponents() As String
        Dim sMajorMinor As String = ""

        ' Start off with the full version number loaded from the assembly information
        sFullVersion = basGlobalSettings.GlobalAssemblyInfo.Version_Major_Minor_Revision_Release.ToString

        ' Split it apart at the full stops
        arrStrVersionComponents = Split(sFullVersion, ".")

        ' Return just the major/minor portion of the assembly information
        sMajorMinor = "Version " & arrStrVersionComponents(0) & "." & arrStrVersionComponents(1)

        GetMajorMinor = sMajorMinor

    End Function

    ''' <summary>
    ''' Extracts the "Build 1.0.x.y" portion from the executing assembly
    ''' </summary>
    ''' <returns>A string of the form "Build 1.0.x.y"</returns>
    ''' <remarks></remarks>
    Function GetBuild() As String

        Dim sBuild As String = ""

        sBuild = "Build " & basGlobalSettings.GlobalAssemblyInfo.Version_Major_Minor_Revision_Release.ToString

        GetBuild = sBuild

    End Function
#End Region

#Region "18-09-2008 - To Do List Issue #22"
    ''' <summary>
    ''' Runs the standard Help.ShowHelp command for the application
    ''' </summary>
    ''' <param name="Parent">
    '''         Refers to (typically) the callee form, but not necessarily (e.g menu item).
    ''' </param>
    ''' <param name="sURL">
    '''         This refers to the classification of help to be provided
    ''' </param>
    ''' <remarks>
    ''' In testing compiled version (.chm file) in English (UK), a risk to be noted is
    ''' that the wrong version of the .chm file is used.
    ''' http://msdn2.microsoft.com/en-au/library/ms171897.aspx
    ''' If there is no exact match of language, the option is to use English (US)
    ''' http://msdn2.microsoft.com/en-au/library/ms151435.aspx
    ''' ...please see http://msdn2.microsoft.com/en-au/library/x8aefdwa.aspx
    ''' with broad search pattern here:
    ''' http://msdn2.microsoft.com/en-us/Search/en-US/?query=+language+neutral+fallback&dg=microsoft_com&so=
    ''' </remarks>
    Public Sub ShowHelp(ByVal Parent As System.Windows.Forms.Control, ByVal sURL As String)
        Help.ShowHelp(Parent, GetHelpNamespace(), sURL)
    End Sub

    ''' <summary>
    ''' Returns the full path of the application's help file
    ''' </summary>
    Function GetHelpNamespace() As String
        Dim sHelpFile As String = GetAppPath() & "\Carbon Checker Help.chm"
        GetHelpNamespace = sHelpFile
    End Function
#End Region

#Region "26-09-2008"

#Region "Ductwork leakage classes global function"
    Public Function GetOverallDuctworkLeakageValue(ByVal bDefaultDuctworkLeakage As Boolean _
                                                   , ByVal sDuctworkLeakageText As String _
                                                   , ByVal bDefaultAHULeakage As Boolean _
                                                   , ByVal sAHULeakageText As String) As Single

        Dim sDuctLeakGroup As String = ""
        Dim sAHUGroup As String = ""

        ' An empty text falls back to the default class even when the default flag is off.
        If bDefaultDuctworkLeakage Or sDuctworkLeakageText = "" Then
            sDuctLeakGroup = "Tested but not achieving Class A"
        Else
            sDuctLeakGroup = sDuctworkLeakageText
        End If

        If bDefaultAHULeakage Or sAHULeakageText = "" Then
            sAHUGroup = "Class Worse than L3"
        Else
            sAHUGroup = sAHULeakageText
        End If

        ' The overall value is the ductwork lookup plus the AHU lookup.
        GetOverallDuctworkLeakageValue = basDatabase.GetDuctworkLeakageValue(sDuctLeakGroup) + basDatabase.GetAHULeakageValue(sAHUGroup)

    End Function
#End Region

#Region "Turn on or off the Heat Generation Efficiency Field based on the choice of generation type"
    Public Function GetDHWEfficiencyAvailable(ByVal sHeatGenType As String) As Boolean

        Dim bIneligible As Boolean

        ' The result is True only for a non-empty type that does not start with "Same as HVAC: ".
        ' Nothing and "" give False.
        If sHeatGenType Is Nothing Then
            bIneligible = False
        ElseIf sHeatGenType = "" Then
            bIneligible = False
        ElseIf sHeatGenType.StartsWith("Same as HVAC: ") = True Then
            bIneligible = False
        Else
            bIneligible = True
        End If

        Return bIneligible

    End Function
#End Region

#End Region

#Region "10-10-2008 - Setting the appearance of the Required control on form frmHVACDesigner"

    ''' <summary>
    ''' Provides a means to chose the right color for highlighting the required control on the form; repeated for IsNotRequired.
    ''' </summary>
    ''' <param name="pControl">A non-Nothing winforms control object, can be a combobox or a textbox for HVAC designer.</param>
    ''' <param name="pEnabled">A boolean - True to set the appropriate color for the control if it is required, and check for its empty value.</param>
    ''' <remarks></remarks>
    Public Sub SetEnabledStateAndBackColorForHVACRequiredControl(ByVal pControl As System.Windows.Forms.Control, ByVal pEnabled As Boolean)

        pControl.Enabled = pEnabled

        ' This sets the color of Required/NotRequired, having it in a separate function allows use on forms HVACDesigner
        ' and DuctworkDesigner
        If pEnabled Then
            pControl.BackColor = COLORS_HVAC_SETTINGS_INPUT_FIELD_REQUIRED_BACKCOLOR
        Else
            pControl.BackColor = COLORS_HVAC_SETTINGS_INPUT_FIELD_NOT_REQUIRED_BACKCOLOR
        End If

    End Sub

    ''' <summary>
    ''' Provides a means to set the color of the required combobox on the HVAC designer form, base on the items count.
    ''' </summary>
    ''' <param name="pComboBox">A non-Nothing combobox from form frmHVACDesigner</param>
    ''' <remarks></remarks>
    Public Sub SetEnabledStateAndBackColorForHVACRequiredComboBox(ByVal pComboBox As System.Windows.Forms.ComboBox)

        ' A combobox with no items is disabled and given the not-required colour.
        SetEnabledStateAndBackColorForHVACRequiredControl(pComboBox, pComboBox.Items.Count > 0)

    End Sub
#End Region

#Region " 2009-03-14 - Issues and Bugs - Issue #18 - Uniform parsing of 'NO' and '-1' for optional input "

    ''' <summary>
    ''' Optional value check 
    ''' </summary>
    ''' <param name="sNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function OptionalValueIsValidNumeric(ByVal sNumber As String) As Boolean

        ' An empty string counts as valid because it means the optional value was left blank.
        OptionalValueIsValidNumeric = (sNumber = "" Or IsNumeric(sNumber))

    End Function

    ''' <summary>
    ''' Convert the from 'optional' string type to numeric
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function OptionalValueStringToValue(ByVal Value As String) As Single

        ' A blank optional value is stored as SNG_INVALID, and OptionalValueValueToString turns it
        ' back into "".
        If Value = "" Then
            Return SNG_INVALID
        End If

        Return SafeCSng(Value, False)

    End Function

    ''' <summary>
    ''' Convert the Optional numeric value to generate the output (System.String).
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' It returns an empty string if the value is 'SNG_INVALID' which is set to '-1'.
    ''' </remarks>
    Public Function OptionalValueValueToString(ByVal Value As Single) As String

        If Value = SNG_INVALID Then
            Return ""
        Else
            Return CStr(Value)
        End If

    End Function

    ''' <summary>
    ''' Convert the Optional numeric value to generate the output (System.String).
    ''' </summary>
    ''' <param name="pValue"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' It returns an empty string if the value is 'SNG_INVALID' which is set to '-1',
    ''' it returns the passed special text otherwise.
    ''' </remarks>
    Public Function OptionalValueValueToString(ByVal pValue As Single, ByVal pUseSpecialTextIfOptionalBlank As Boolean, ByVal pSpecialTextOptionalBlank As String) As String

        Dim sRet As String = ""

        If pValue = SNG_INVALID Then
            ' Blank values show pSpecialTextOptionalBlank only when pUseSpecialTextIfOptionalBlank
            ' is True, otherwise "".
            sRet = IIf(pUseSpecialTextIfOptionalBlank, pSpecialTextOptionalBlank, "")
        Else
            sRet = CStr(pValue)
        End If

        Return sRet

    End Function

#End Region

#Region "Test/Fix for problem with current culture decimal separator"

    Function CorrectDecimalSepInString(ByVal pString As String) As String

        Dim ci As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
        Dim strNewDecimalSep As String = (ci.NumberFormat.NumberDecimalSeparator(0))

        ' The caller's string is never modified. All the replacements below work on this local
        ' value.
        Dim strString As String = pString.Clone

        strString = Replace(strString, ",", strNewDecimalSep)

        ' Microsoft.VisualBasic.Replace returns Nothing for a zero-length input, so an empty
        ' string would otherwise reach RemoveSurplusDecimalSeperators as Nothing.
        If strString Is Nothing Then
            strString = ""
        End If

        ' Both "," and "." become the culture's decimal separator, and only the last one survives.
        ' With "." as the separator, "1,234.5" becomes "1.234.5" and then "1234.5". With "," as
        ' the separator, "1.234,5" becomes "1234,5".
        strString = Replace(strString, ".", strNewDecimalSep)

        If strString Is Nothing Then
            strString = ""
        End If

        strString = RemoveSurplusDecimalSeperators(strString, strNewDecimalSep)

        Return strString

    End Function


    Function RemoveSurplusDecimalSeperators(ByVal pNumString As String, ByVal pDecimalSep As String) As String

        Dim sRet As String = pNumString

        If Not pDecimalSep Is Nothing AndAlso Len(pDecimalSep) > 0 Then

            Dim sDecimalSep As String = Left(pDecimalSep, 1)
            Dim iLastDecPoint As Integer = sRet.LastIndexOf(sDecimalSep)

            If iLastDecPoint <> -1 Then

                Dim sb As New System.Text.StringBuilder

                ' Every separator except the one at the last index is dropped, so "1.2.3" becomes
                ' "12.3". A string with no separator is returned unchanged.
                For c As Integer = 0 To sRet.Length - 1

                    Dim sChar As String = sRet.Substring(c, 1)

                    If sChar <> sDecimalSep Then
                        sb.Append(sChar)
                    ElseIf sChar = sDecimalSep And c = iLastDecPoint Then
                        sb.Append(sChar)
                    End If

                Next

                sRet = sb.ToString

                sb = Nothing

            End If

        End If

        Return sRet

    End Function

#End Region

#Region "Get DHW for name"
    Function FindDHW(ByVal sDHWName As String) As clsDHWType

        Dim objDHW As clsDHWType

        For n As Integer = 0 To basGlobalSettings.DHWTypes.DHWTypes.Count - 1
            objDHW = CType(basGlobalSettings.DHWTypes.DHWTypes.Item(n), clsDHWType)
            ' The name must match exactly, including case. The first match is returned, and
            ' Nothing if none matches.
            If objDHW.Name = sDHWName Then Return objDHW
        Next

        Return Nothing

    End Function
#End Region

#Region "Determine if a District Heating is being used in the building - SBEM installation logo"
    Function IsDistrictHeatingPresentInBuilding() As Boolean

        Dim bPresent As Boolean = False

        Dim sHVACName As String = ""

        Dim objHVAC As clsHVACType
        Dim objDHW As clsDHWType

        Dim colHVAC As clsHVACTypes = basGlobalSettings.HVACTypes

        For i As Integer = 1 To basGlobalSettings.Layers.Count

            Dim lay As clsLayer = CType(basGlobalSettings.Layers.Item(i), clsLayer)

            If Not bPresent Then

                For j As Integer = 0 To lay.Zones.Count - 1

                    Dim Zone As clsZone = CType(lay.Zones(j), clsZone)

                    'THE ZONE LOOP
                    If bPresent = False Then

                        'check the HVAC
                        If Zone.UseHVAC = True And Zone.IsZoneUnheated = False And Zone.IsZonePlaceholder = False Then
                            sHVACName = ""
                            ' A failed lookup counts as "no HVAC" for this zone instead of
                            ' aborting the whole check.
                            Try
                                sHVACName = colHVAC.GetOutputHVACTypeName(Zone.HVACTypeName)
                            Catch ex As Exception
                                sHVACName = ""
                            End Try

                            If Not (sHVACName Is Nothing OrElse sHVACName = "") Then

                                objHVAC = basGeometry.FindHVAC(sHVACName)

                                If Not objHVAC Is Nothing Then

                                    If IsTextDistrictHeating(objHVAC.HeatSource) Then
                                        bPresent = True
                                        ' Exit For leaves only the zone loop. The bPresent test on
                                        ' the outer loop then skips the remaining layers.
                                        Exit For
                                    ElseIf IsTextDistrictHeating(objHVAC.FuelType) Then
                                        bPresent = True
                                        Exit For
                                    End If

                                End If
                            End If

                        End If

                        'check the DHW 
                        If Not Zone.IsZonePlaceholder Then
                            If Not Zone.DHWTypeName Is Nothing And Not Zone.DHWTypeName = "" Then
                                objDHW = FindDHW(Zone.DHWTypeName)
                                If Not (objDHW Is Nothing OrElse objDHW.HeatGenType Is Nothing OrElse objDHW.HeatGenType = "") Then
                                    ' Only DHW that takes its heat from an HVAC system can make
                                    ' the building count as district heated. That HVAC's
                                    ' HeatSource is tested first, then its FuelType.
                                    If objDHW.HeatGenType.StartsWith("Same as HVAC: ") Then

                                        objHVAC = Nothing
                                        Try
                                            objHVAC = GetHVACTypeObject(objDHW.HeatGenType)
                                        Catch ex As Exception
                                            objHVAC = Nothing
                                        End Try

                                        If Not objHVAC Is Nothing Then

                                            If IsTextDistrictHeating(objHVAC.HeatSource) Then
                                                bPresent = True
                                                Exit For
                                            ElseIf IsTextDistrictHeating(objHVAC.FuelType) Then
                                                bPresent = True
                                                Exit For
                                            End If

                                        End If

                                    End If
                                End If
                            End If

                        End If
                    End If
                Next

            End If

        Next

        Return bPresent

    End Function
#End Region

#Region "Div functions"
    Function Div(ByVal pA As Single, ByVal pB As Single) As Single
        ' A zero divisor returns 0 instead of Infinity or NaN. For example, Div(6, 0) = 0 and
        ' Div(6, 4) = 1.5.
        Return IIf(pB <> 0, pA / pB, 0)
    End Function

    Function Div(ByVal pA As Double, ByVal pB As Double) As Single
        ' The Double inputs are divided as Double, but the result is narrowed to Single.
        Return IIf(pB <> 0, pA / pB, 0)
    End Function
#End Region

#Region "Remove new line symbols from a string"

    ''' <summary>
    ''' Replaces any occurence of CR+LF, CR or LF by " " in the given string
    ''' </summary>
    ''' <param name="pText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function RemoveNewLinesFromString(ByVal pText As String) As String

        ' A Nothing input yields "". The result is always trimmed, so a string made only of line
        ' breaks becomes "".
        RemoveNewLinesFromString = ""

        If Not pText Is Nothing Then

            RemoveNewLinesFromString = pText

            ' CR+LF is replaced before the single characters so that each Windows line break
            ' becomes one space rather than two.
            RemoveNewLinesFromString = RemoveNewLinesFromString.Replace(vbNewLine, " ")
            RemoveNewLinesFromString = RemoveNewLinesFromString.Replace(vbCr, " ")
            RemoveNewLinesFromString = RemoveNewLinesFromString.Replace(vbLf, " ")

        End If

        RemoveNewLinesFromString = Trim(RemoveNewLinesFromString)

    End Function

#End Region

#Region "Method for cleaning up clsSBEMResult objects - version 1.8.1"

    ''' <summary>
    ''' Calls clsSBEMResult.CleanUp for every instance in the list, then clears the list
    ''' </summary>
    ''' <remarks></remarks>
    Sub CleanUpSBEMResults(ByVal pCreateNewEmptyCollection As Boolean)

        ' Check the collection
        If Not basGlobal.g_SBEMResultsArrayList Is Nothing Then

            ' Clean each object in the collection
            For x As Integer = 0 To g_SBEMResultsArrayList.Count - 1
                Dim result As clsSBEMResult = g_SBEMResultsArrayList(x)
                If Not result Is Nothing Then
                    ' Each result is cleaned up before the list is cleared, because after Clear
                    ' the list no longer holds the objects.
                    result.CleanUp()
                End If
            Next x

            ' Clear the collection
            g_SBEMResultsArrayList.Clear()

        End If

        ' Release the collection
        g_SBEMResultsArrayList = Nothing

        ' Create a new empty collection if requested
        If pCreateNewEmptyCollection = True Then
            g_SBEMResultsArrayList = New ArrayList
        End If

    End Sub

#End Region

#Region "Predefined items list check"

    ''' <summary>
    ''' Check for item name with comparison between upper-case-trimmed strings, 
    ''' return index of first hit or -1 and the string to use (item or predefined item)
    ''' </summary>
    ''' <param name="pList"></param>
    ''' <param name="pItem"></param>
    ''' <param name="pOutProperName">out: either the string from 'pList' (if found) or 'pItem' (not found)</param>
    ''' <param name="pItemIfNotDefined"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function PredefinedItemsCheckString(ByVal pList As ArrayList, ByVal pItem As String, ByRef pOutProperName As String, ByVal pItemIfNotDefined As String) As Boolean

        Dim iFoundIndex As Integer = -1

        For iIndex As Integer = 0 To pList.Count - 1

            Dim sDescr As String = CStr(pList(iIndex))
            ' Matching is on trimmed, upper-cased text and stops at the first hit. The out value
            ' takes the list's own spelling, not the caller's.
            If Trim(UCase(pItem)) = Trim(UCase(sDescr)) Then
                iFoundIndex = iIndex
                Exit For
            End If

        Next

        If iFoundIndex = -1 Then
            pOutProperName = pItemIfNotDefined
        Else
            pOutProperName = CStr(pList(iFoundIndex))
        End If

        Return iFoundIndex <> -1

    End Function

    ''' <summary>
    ''' Overload for simple check
    ''' </summary>
    ''' <param name="pList"></param>
    ''' <param name="pItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function PredefinedItemsCheckString(ByVal pList As ArrayList, ByVal pItem As String) As Boolean

        Dim sProperName As String = ""
        Dim sItemIfNotDefined As String = ""

        ' The overload only reports whether the item was found and discards the proper-name
        ' result.
        Return PredefinedItemsCheckString(pList, pItem, sProperName, sItemIfNotDefined)

    End Function

#End Region

#Region "Array list to string"

    Function PredefinedItemsToString(ByVal pList As ArrayList) As String

        Dim sb As New System.Text.StringBuilder

        If Not pList Is Nothing Then

            Dim listFiltered As New ArrayList

            For i As Integer = 0 To pList.Count - 1
                Dim sElement As String = CStr(pList(i))
                ' Nothing and empty entries are dropped before joining, so they never produce a
                ' bare "- " line.
                If Not sElement Is Nothing AndAlso sElement <> "" Then
                    listFiltered.Add(sElement)
                End If
            Next

            For j As Integer = 0 To listFiltered.Count - 1
                Dim sElement As String = CStr(listFiltered(j))
                sb.Append("- ")
                sb.Append(sElement)
                ' Lines are separated by CRLF with none after the last, so an empty or Nothing
                ' list returns "".
                If j < listFiltered.Count - 1 Then
                    sb.Append(vbCrLf.ToString)
                End If
            Next

        End If

        Return sb.ToString

    End Function

    Function PredefinedItemsToStringWithWordwrapForTextBox(ByVal pList As ArrayList, ByVal pTextBox As TextBox) As String

        Dim g As System.Drawing.Graphics
        Dim sizeText As New System.Drawing.SizeF

        Dim sb As New System.Text.StringBuilder
        Dim sbLine As System.Text.StringBuilder
        Dim sSeperator As String = ""
        Dim iWidthMax As Integer

        g = pTextBox.CreateGraphics

        ' The scroll bar width and 5 pixels are kept free so that text does not run under the
        ' vertical scroll bar.
        iWidthMax = pTextBox.Width - System.Windows.Forms.SystemInformation.VerticalScrollBarWidth - 5 'Filled in a bit for trailing blank at end

        If Not pList Is Nothing Then

            Dim listFiltered As New ArrayList

            For i As Integer = 0 To pList.Count - 1
                Dim sElement As String = CStr(pList(i))
                If Not sElement Is Nothing AndAlso sElement <> "" Then
                    listFiltered.Add(sElement)
                    iWidthMax = basTools.Max(iWidthMax, sElement.Length)
                End If
            Next

            sbLine = New System.Text.StringBuilder

            For j As Integer = 0 To listFiltered.Count - 1

                Dim sElement As String = CStr(listFiltered(j))

                ' Is this a list insert, or last in list?
                sSeperator = IIf(j < listFiltered.Count - 1, ", ", "")

                ' This measures the total size of the string to be inserted
                sizeText = g.MeasureString(sbLine.ToString() + sElement.ToString() + sSeperator.ToString(), pTextBox.Font)

                ' Add in the string if it fits, otherwise, create a new line and start Stringbuilder again
                If sizeText.Width <= iWidthMax Then

                    sbLine.Append(sElement)
                    sbLine.Append(sSeperator)

                Else
                    sb.Append(sbLine.ToString())
                    sb.Append(vbCrLf.ToString)
                    sbLine = New System.Text.StringBuilder
                    sbLine.Append(sElement)
                    sbLine.Append(sSeperator)

                End If

            Next

            ' The final line is always followed by CRLF.
            sb.Append(sbLine.ToString())
            sb.Append(vbCrLf.ToString)

        End If

        g.Dispose()

        Return sb.ToString

    End Function

#End Region

#Region "Predicate to check if a PDF Document is loaded"

    Function IsPDFDocumentLoaded() As Boolean
        IsPDFDocumentLoaded = Not g_PDFDocumentMemoryStream Is Nothing
    End Function

    Function IsCADImageAttached() As Boolean
        IsCADImageAttached = Not g_CADImage Is Nothing
    End Function

    Function IsPDFDocumentAttached() As Boolean
        ' A PDF counts as attached only when the stream, file name, selected page and rendered
        ' page image are all set. A loaded but unselected document does not count.
        IsPDFDocumentAttached = IsPDFDocumentLoaded() AndAlso _
                                    g_PDFDocumentFileName <> "" AndAlso _
                                    g_PDFDocumentSelectedPageNumber <> -1 AndAlso _
                                    Not g_PDFDocumentSelectedPageImage Is Nothing
    End Function

    Function IsPictureAttached() As Boolean
        ' All three parts must be set. The picture, its stream and its file name are recorded
        ' together.
        IsPictureAttached = Not g_Picture Is Nothing And _
                            Not g_PictureMemoryStream Is Nothing And _
                            g_PictureFileName <> ""
    End Function

    Function IsImageFormatSupported(ByVal pImage As System.Drawing.Image) As Boolean
        Dim rf As System.Drawing.Imaging.ImageFormat = pImage.RawFormat
        ' RawFormat reflects the decoded source. An image created in memory rather than loaded
        ' from a file does not match any of these formats and returns False.
        IsImageFormatSupported = rf.Equals(Imaging.ImageFormat.Bmp) Or _
                                 rf.Equals(Imaging.ImageFormat.Gif) Or _
                                 rf.Equals(Imaging.ImageFormat.Jpeg) Or _
                                 rf.Equals(Imaging.ImageFormat.Png) Or _
                                 rf.Equals(Imaging.ImageFormat.Tiff)
    End Function

#Region "Check if a picture can be PDF attached"
    ''' <summary>
    ''' Predicate to check if the picture can be PDF attached
    ''' </summary>
    ''' <param name="pDesiredCADImportMode">The import mode the user wants to attach</param>
    ''' <param name="pOutMsg">A message to be shown to the user in the UI file-attached event handler</param>
    ''' <returns>True if picture can be attached, false otherwise.</returns>
    ''' <remarks>
    ''' Carbon Checker version 1.6.5 requires at most one of each CAD/PDF/Picture attached
    ''' Is only picture attached at all? Can we add a new PDF with the consequence of them 
    ''' being deleted?
    ''' </remarks>
    Function IsCADPdfPictureAttachingAllowed(ByVal pDesiredCADImportMode As eImportCADMode, _
                                   ByRef pOutMsg As String) As Boolean

        Dim sb, sbwhat As System.Text.StringBuilder
        sb = New System.Text.StringBuilder
        sbwhat = New System.Text.StringBuilder

        Dim l As List(Of String)
        l = New List(Of String)

        Dim ba As Boolean
        ba = False

        Dim bCADCheck, bPDFCheck, bPictureCheck As Boolean
        bCADCheck = IsCADImageAttached()
        bPDFCheck = IsPDFDocumentAttached()
        bPictureCheck = IsPictureAttached()

        ' An attachment of the same type as the one being added does not block it. Only the other
        ' two types are listed.
        If bCADCheck And (Not pDesiredCADImportMode = eImportCADMode.CAD) Then
            l.Add("CAD file")
        End If

        If bPDFCheck And (Not pDesiredCADImportMode = eImportCADMode.PDF) Then
            l.Add("PDF file")
        End If

        If bPictureCheck And (Not pDesiredCADImportMode = eImportCADMode.Picture) Then
            l.Add("picture file")
        End If

        If l.Count = 0 Then

            ba = True

        Else

            ' Add what' and 'CAD file', 'PDF file' and 'picture file'

            Dim i As Integer

            For i = 0 To l.Count - 1

                sbwhat.Append(l(i))

                ' Items are joined as "A, B and C". Two items give "CAD file and picture file".
                If i < l.Count - 1 Then
                    If (i < l.Count - 2) Then
                        sbwhat.Append(", ")
                    Else
                        sbwhat.Append(" and ")
                    End If
                End If

            Next

            sb.Append("A ")
            sb.Append(sbwhat.ToString)
            sb.Append(" is already attached.")
            sb.Append(vbCrLf.ToString)

            sb.Append("For attaching a ")

            Select Case pDesiredCADImportMode
                Case eImportCADMode.CAD
                    sb.Append("CAD file")
                Case eImportCADMode.PDF
                    sb.Append("PDF file")
                Case eImportCADMode.Picture
                    sb.Append("picture file")
            End Select

            sb.Append(" the ")
            sb.Append(sbwhat.ToString)
            sb.Append(" have to be detached first.")
            sb.Append(vbCrLf.ToString)
            sb.Append("Do you want to detach the ")
            sb.Append(sbwhat.ToString)
            sb.Append(" now?")

        End If

        ' pOutMsg is empty when attaching is allowed and holds the detach question otherwise.
        pOutMsg = sb.ToString

        Return ba

    End Function
#End Region

#End Region

#Region "PDFView4NET license"
    ''' <summary>
    ''' Licenses the rendering capabilities of a new <see cref="PDFDocument"/> control.
    ''' </summary>
    ''' <remarks></remarks>
    Sub LicensePDFView4NET(ByVal pPdfDoc As O2S.Components.PDFView4NET.PDFDocument)

        pPdfDoc.SerialNumber = "<PDFVIEW4NET_SERIAL_NUMBER>"

    End Sub
#End Region

#Region "Enumerations"
    Public Enum eHorizVert
        Neither = 0
        Horizontal = 1
        Vertical = 2
    End Enum

    Public Enum eValueNameFrom
        [String] = 0
        Label = 1
    End Enum
#End Region

End Module
