' Draws three optional backdrop layers (a CAD drawing, a selected PDF page and a raster picture)
' onto the layer panel. It also holds the main form's zone-rotation, project-reset, detach and
' toolbar-refresh code. Each draw routine converts a size in metres with ConvertMetresToAbstract
' and multiplies it by Transforms.ZoomValue. It then places the result against the panel centre
' plus the zoomed panning offset, so each backdrop follows the same zoom and pan. ClearSettings
' returns the global project state to defaults and ends by detaching all three backdrops without
' repainting. Menu handlers catch exceptions and pass them to ReportError, and the edit handlers
' mark the project dirty only when their editor returns True.
Option Strict Off
Option Explicit On

Imports System.IO
Imports CADImport
Imports Tao.OpenGl
Imports Tao.Platform.Windows

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Draws the attached CAD image into a RectangleF built from the extents m_frectExtentsCAD,
    ''' scaled by g_CADScaleAdjustment and the zoom. It returns True on success, or False after
    ''' reporting the exception, so the caller can tell whether drawing worked.
    ''' </summary>
    Private Function DrawCADImage(ByVal g As Graphics) As Boolean
        Try

            'Get width and height of the display in abstract units
            Dim rPtTL As New PointF(0, 0)
            Dim rPtBR As New PointF(pnlLayer.Width, pnlLayer.Height)

            Dim pWidth As Single
            Dim pHeight As Single

            'Get the origin of the rectangle
            Dim pX As Single
            Dim pY As Single

            ' In centre mode the drawing's middle sits on the panel centre. Sqrt(d^2) is the
            ' absolute span of the extents, and half of the zoomed span is the offset. For
            ' example, a converted width of 400 at zoom 2 gives pX = -400*2/2 = -400.
            If g_CADImageCenterMode Then
                Dim pDrawingWidth As Single = ConvertMetresToAbstract(Math.Sqrt((m_frectExtentsCAD.BottomRight.X - m_frectExtentsCAD.TopLeft.X) ^ 2) * g_CADScaleAdjustment)
                Dim pDrawingHeight As Single = ConvertMetresToAbstract(Math.Sqrt((m_frectExtentsCAD.BottomRight.Y - m_frectExtentsCAD.TopLeft.Y) ^ 2) * g_CADScaleAdjustment)

                pX = -pDrawingWidth * Transforms.ZoomValue / 2
                pY = -pDrawingHeight * Transforms.ZoomValue / 2 'because we are drawing upside down
            Else
                ' Without centre mode, the extents' own top-left corner sets the origin. Y is
                ' negated here to match the negated height below.
                pX = ConvertMetresToAbstract(m_frectExtentsCAD.TopLeft.X * g_CADScaleAdjustment) * Transforms.ZoomValue
                pY = ConvertMetresToAbstract(-m_frectExtentsCAD.TopLeft.Y * g_CADScaleAdjustment) * Transforms.ZoomValue 'because we are drawing upside down
            End If

            'Get the width of the rectangle
            pWidth = ConvertMetresToAbstract(m_frectExtentsCAD.Width * g_CADScaleAdjustment) * Transforms.ZoomValue
            ' The negated height pairs with the negated Y origin, so the rectangle handed to Draw
            ' carries the upside-down orientation the comments describe.
            pHeight = ConvertMetresToAbstract(-m_frectExtentsCAD.Height * g_CADScaleAdjustment) * Transforms.ZoomValue  'because we are drawing upside down

            ' The colours are set again on every draw, so whatever the image held before has no
            ' effect on this call.
            g_CADImage.DefaultColor = System.Drawing.Color.White
            g_CADImage.BackgroundColor = System.Drawing.Color.Black

            'Set the rectangle
            With g_CADImage
                Dim rect As RectangleF
                ' Screen position is the origin offset plus the panel centre plus the panning
                ' offset scaled by zoom. Example: a panel 800 wide, pX -400, OffsetX 10 and zoom 2
                ' give X = -400 + 400 + 20 = 20.
                rect = New RectangleF(
                    pX + (pnlLayer.Width / 2) + (Transforms.PanningMatrix.OffsetX * Transforms.ZoomValue),
                    pY + (pnlLayer.Height / 2) + (Transforms.PanningMatrix.OffsetY * Transforms.ZoomValue),
                    pWidth, pHeight)
                .Draw(g, rect)
            End With
            Return True

        Catch ex As Exception
            ' Any failure in sizing or drawing is reported with a hint to reattach the file using
            ' a different scale, and the method then returns False.
            ReportError("Unable to set Scale for CAD File. Internal Error reported was: " + vbNewLine + ex.Message + vbNewLine + "NOTE: This may be resolved by trying to attach again but this time selecting a different Scale.")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Draws the selected PDF page bitmap so that, before panning, its centre lands on the panel
    ''' centre. Its size is the pixel width and height times g_PDFDocumentSelectedPageScaleFactor,
    ''' passed through ConvertMetresToAbstract and the zoom.
    ''' </summary>
    Private Function DrawPDFImage(ByVal g As Graphics) As Boolean
        Try

            'Get width and height of the display in abstract units
            Dim rPtTL As New PointF(0, 0)
            Dim rPtBR As New PointF(pnlLayer.Width, pnlLayer.Height)

            Dim pWidth As Single
            Dim pHeight As Single

            'Get the origin of the rectangle
            Dim pX As Single
            Dim pY As Single
            Dim pPDFScale As Double

            ' The scale factor is read before the attachment check. When no PDF is attached,
            ' nothing is drawn and the method still returns True.
            pPDFScale = g_PDFDocumentSelectedPageScaleFactor

            If IsPDFDocumentAttached() = True Then


                'Get the width of the rectangle
                pWidth = ConvertMetresToAbstract(g_PDFDocumentSelectedPageImage.Width * pPDFScale) * Transforms.ZoomValue
                pHeight = ConvertMetresToAbstract(g_PDFDocumentSelectedPageImage.Height * pPDFScale) * Transforms.ZoomValue

                'Get the origin of the rectangle
                pX = -(ConvertMetresToAbstract(g_PDFDocumentSelectedPageImage.Width * pPDFScale) * Transforms.ZoomValue / 2)
                ' The origin is minus half the zoomed size on each axis, which is what centres the
                ' page. When rDest is built, CInt rounds each coordinate to whole pixels.
                pY = -(ConvertMetresToAbstract(g_PDFDocumentSelectedPageImage.Height * pPDFScale) * Transforms.ZoomValue / 2)

                'Set the rectangle
                Dim rDest As New Rectangle(CInt(pX + (pnlLayer.Width / 2) + (Transforms.PanningMatrix.OffsetX * Transforms.ZoomValue)), CInt(pY + (pnlLayer.Height / 2) + (Transforms.PanningMatrix.OffsetY * Transforms.ZoomValue)), CInt(pWidth), CInt(pHeight))

                'Draw the picture
                Using ia As New System.Drawing.Imaging.ImageAttributes
                    ' The same colour remap applies to both PDF pages and pictures. The Using
                    ' block disposes the ImageAttributes once the page has been drawn.
                    SetColorRemapTableForPDFPictureImport(ia)
                    ' The whole source bitmap, measured in pixels, is stretched into rDest, so
                    ' zooming only changes the destination rectangle.
                    g.DrawImage(g_PDFDocumentSelectedPageImage, rDest, 0, 0, g_PDFDocumentSelectedPageImage.Width, g_PDFDocumentSelectedPageImage.Height, GraphicsUnit.Pixel, ia)
                End Using
            End If

            ' True is returned both after drawing and when no PDF is attached.
            Return True

        Catch ex As Exception
            ReportError("Unable to draw selected page from PDF file. Internal Error reported was:" + vbNewLine + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like DrawPDFImage, but uses g_Picture and g_PictureScaleFactor. The picture is centred
    ''' on the panel, shifted by the zoomed pan, and drawn through the same colour remap.
    ''' </summary>
    Private Function DrawPicture(ByVal g As Graphics) As Boolean
        Try

            'Get width and height of the display in abstract units
            Dim rPtTL As New PointF(0, 0)
            Dim rPtBR As New PointF(pnlLayer.Width, pnlLayer.Height)

            Dim pWidth As Single
            Dim pHeight As Single

            'Get the origin of the rectangle
            Dim pX As Single
            Dim pY As Single
            Dim pScale As Double

            pScale = g_PictureScaleFactor

            ' Nothing is drawn unless a picture is attached, and True is still returned in that
            ' case.
            If IsPictureAttached() = True Then


                'Get the width of the rectangle
                pWidth = ConvertMetresToAbstract(g_Picture.Width * pScale) * Transforms.ZoomValue
                pHeight = ConvertMetresToAbstract(g_Picture.Height * pScale) * Transforms.ZoomValue

                'Get the origin of the rectangle
                pX = -(ConvertMetresToAbstract(g_Picture.Width * pScale) * Transforms.ZoomValue / 2)
                pY = -(ConvertMetresToAbstract(g_Picture.Height * pScale) * Transforms.ZoomValue / 2)

                'Set the rectangle
                Dim rDest As New Rectangle(CInt(pX + (pnlLayer.Width / 2) + (Transforms.PanningMatrix.OffsetX * Transforms.ZoomValue)), CInt(pY + (pnlLayer.Height / 2) + (Transforms.PanningMatrix.OffsetY * Transforms.ZoomValue)), CInt(pWidth), CInt(pHeight))

                'Draw the picture
                Using ia As New System.Drawing.Imaging.ImageAttributes
                    SetColorRemapTableForPDFPictureImport(ia)
                    ' The full picture, in pixel units, is scaled into the rounded destination
                    ' rectangle.
                    g.DrawImage(g_Picture, rDest, 0, 0, g_Picture.Width, g_Picture.Height, GraphicsUnit.Pixel, ia)
                End Using
            End If

            Return True

        Catch ex As Exception
            ReportError("Unable to draw selected page from PDF file. Internal Error reported was:" + vbNewLine + ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Menu entry for choosing the display origin. Any exception is reported instead of being
    ''' allowed to propagate.
    ''' </summary>
    Private Sub mnuItemDisplayOrigin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemDisplayOrigin.Click
        Try
            SelectDisplayOriginThroughMenu()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub mnuRotateZone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRotateZone.Click
        Try
            RotateZone()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rotation runs only when IsOneZoneSelected returns True and AdjacencyWarningIgnored(Me) also
    ''' returns True. AndAlso skips the warning check when the selection test fails.
    ''' </summary>
    Private Sub RotateZone()
        If IsOneZoneSelected() AndAlso AdjacencyWarningIgnored(Me) Then
            Dim Zone As clsZone = GetFirstMultiSelectedZone()
            ' The name is captured up front so it can go into the dirty-state description after
            ' the rotation.
            Dim zoneName As String = Zone.Name

            Using frmrot As New frmRotate
                ShowDialogWithDoEventsAfterwards(frmrot, Me)
                ' The dialog signals acceptance by setting Tag to "OK". Any other tag, including
                ' Nothing (CStr gives an empty string), leaves the zone unchanged.
                If CStr(frmrot.Tag) = "OK" Then
                    ' The angle is normalised into the range 0 to below 360 before rotating. For
                    ' example, -90 Mod 360 = -90, and adding 360 gives 270. An input of 450 gives
                    ' 90. Mod keeps the sign of the input, which is why the negative case needs
                    ' the extra step.
                    Dim pAngle As Single
                    'Normalise angle to be between 0 and 359.9999 & -359.99999 degrees
                    pAngle = frmrot.nudRotate.Value Mod 360
                    'If it is now less than 0 add 360 degrees
                    If pAngle < 0 Then pAngle += 360
                    'If it is still 360 degrees subtract - just in case 360
                    If pAngle >= 360 Then pAngle -= 360
                    'Now rotate the selected Zones
                    Zone.RotateClockwise(Transforms, pAngle, Zone.GetRotationPoint)
                    'And update
                    TreeView_RefreshSurfacesInZoneNode(Zone, True)
                    ' The tree, the 2D panel and the 3D view are refreshed straight after the
                    ' geometry changes.
                    RefreshLayerPanel()
                    Update3DView()
                    '
                    TreeView_DefaultAdjacencyNodes()
                    ' The zone's surface polygons are rebuilt first. Adjacency and
                    ' perimeter-length defaults are then recomputed for all zones, because moving
                    ' one zone can change its neighbours' shared surfaces.
                    Zone.UpdateSurfacePolyForAllSurfaces()
                    AdjacentToUpdateAllZones()
                    CalcPerimeterLengthDefaultsForAllZones()
                    ' The description records the normalised angle, for example "Rotate Zone Z1
                    ' 270 degrees Clockwise".
                    SetLayerDirty("Rotate Zone " + zoneName + " " + CStr(pAngle) + " degrees Clockwise")
                End If
            End Using
        End If

    End Sub


    Private Sub mnuEditZoneHVACSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditZoneHVACSettings.Click
        Try
            ' Opens the zone settings editor with the HVAC settings tab selected.
            EditZoneSettings(frmZone.eZoneSettingsTab.Tab_2_HVACSettings)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub mnuEditFloorCeilingConstructions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFloorCeilingConstructions.Click
        Try
            ' The project is marked dirty only when EditConstructions returns True for the
            ' floor/ceiling variant.
            If EditConstructions(clsConstruction.eConstructionVariant.FloorCeiling, "Floor/Ceiling", Me) Then
                SetDirty(True, "Edit Floor/Ceiling Constructions", True)
            End If
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub mnuEditDoorConstructions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditDoorConstructions.Click
        Try
            ' The same rule applies for door constructions: the project is marked dirty only on a
            ' True result.
            If EditConstructions(clsConstruction.eConstructionVariant.Door, "Door", Me) Then
                SetDirty(True, "Edit Door Constructions", True)
            End If
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub


    Private Sub mnuEditGlassTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditGlassTypes.Click
        Try
            ' Glass-type edits mark the project dirty only when EditGlassTypes returns True.
            If EditGlassTypes(Me) Then
                SetDirty(True, "Edit Glass Types", True)
            End If
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Resets every piece of project state to its defaults. The file path is blanked only when
    ''' pClearFileName is True, so a caller can reset the content while keeping the current path.
    ''' </summary>
    Private Sub ClearSettings(ByVal pClearCopiedLayerZones As Boolean, ByVal pClearFileName As Boolean)

        ' Cached recommendations, results, audit, CHP and category data are cleaned up before the
        ' model objects they may refer to are cleared.
        CleanUpRecommendations(True)
        CleanUpSBEMResults(True)
        CleanUpEPBDAudit(True)
        CleanUpCHP(True)
        CleanUpRecCategories(True)
        CleanUpRecommendationsDefault(True)
        ' ID counters restart at fixed values: DHW and HVAC at 0; zone, TSC and opening at 999.
        g_GlobalNumberID_DHW = 0
        g_GlobalNumberID_HVAC = 0
        g_GlobalNumberID_ZONE = 999
        ResetProjectRepairInfosAvailable()
        ' Layers and zones are cleared before the construction, glass, HVAC, DHW, RES and TSC
        ' libraries.
        ClearLayersAndZones()
        ClearConstructions()
        ClearGlassTypes()
        ClearHVACTypes()
        ClearDHWTypes()
        ClearRESTypes()
        ClearTSCs()
        g_GlobalNumderID_TSC = 999
        g_GlobalNumberID_OPENING = 999

        ' Selection and hover state are reset once the zones are gone, so nothing keeps pointing
        ' at a cleared zone.
        DeSelectAllZones()
        ResetOverZone()
        ' A fresh thermal bridge object replaces the old one rather than the old one being cleared
        ' field by field.
        g_ThermalBridgeSettings = New clsThermalBridge
        g_bAdjacenciesCalculated = False
        g_bAdjacenciesEdited = False
        g_sProjectName = "<Blank>"
        If pClearFileName Then g_sFileNameWithPath = ""
        g_sWeatherZone = ""
        g_sElectricPowerFactor = "<0.9"
        g_bLightMetering = False
        m_bCreatingFreehandZoneNow = False
        m_FreehandZoneConstruction = Nothing
        ' An unfinished freehand zone is abandoned, and the freehand creation mode is switched
        ' off.
        SetFreehandZoneCreateState(False)
    g_sTypeOfAnalysis = "England and Wales Building Regulations Part L"
    g_sStageOfAnalysis = "As designed"
    g_bEPCAdditionalBuildingRegulationCheck = False
    g_sS6Type = "Other buildings"
    g_bS6NVCredit = False
    g_bGasAvailability = False
    g_sS6RenewableMain = "From calculation"
    g_lNumberOfZones = 0
    g_sBuildingType = ""
    g_ZoneDepth = 3
    g_ZonePlane = 0
    ' CleanUp is called on the copied layer and on each non-null copied zone before the references
    ' and list are dropped, so a later paste finds nothing.
    If Not m_CopiedLayer Is Nothing Then
      m_CopiedLayer.CleanUp()
    End If
    m_CopiedLayer = Nothing
    If Not m_CopiedZones Is Nothing Then
      For i = 0 To m_CopiedZones.Count - 1
        Dim pZone As clsZone = CType(m_CopiedZones.Item(i), clsZone)
        If Not pZone Is Nothing Then
          pZone.CleanUp()
        End If
      Next
      m_CopiedZones.Clear()
    End If
    If Not m_CopiedZoneForAttributes Is Nothing Then
      m_CopiedZoneForAttributes.CleanUp()
    End If
    m_CopiedZoneForAttributes = Nothing
    m_CopiedLayer = Nothing
    m_bSelectedZonesCopied = False
    g_bAdjacenciesCalculated = False
    g_sBuildingAddress = ""
    g_sBuildingCity = ""
    g_sBuildingPostcode = ""
    g_sOwnerName = ""
    g_sOwnerPhoneNo = ""
    g_sOwnerAddress = ""
    g_sOwnerCity = ""
    g_sOwnerPostcode = ""
    g_sCertifierName = ""
    g_sCertifierPhoneNo = ""
    g_sCertifierAddress = ""
    g_sCertifierCity = ""
    g_sCertifierPostcode = ""
    g_sCertifierAccreditationScheme = "Not accredited"
    g_sCertifierRegistrationNumber = "____000000"
    g_sCertifierTradingName = ""
    g_sCertifierTradingAddress = ""
    g_sCertifierRelatedPartyDisclosure_OLD_FreeText = ""
        g_dConstructionDate = Today
        ' StrDup repeats "0" NO_OF_CALCULATE_COMPLIANCE_OPERATIONS times. The UPRN below is filled
        ' the same way, while the Scotland UPRN is fixed at 10 characters.
        g_sMPRN = StrDup(NO_OF_CALCULATE_COMPLIANCE_OPERATIONS, "0")
        g_sCertifierRelatedPartyDisclosure_NEW_Combo = "<Choose one of the following options>"
        g_sTransactionType = "<Choose one of the following options>"
        g_sCertifierQualifications = "NOS3"
        g_sCertifierInsuranceCompany = ""
        g_sCertifierInsurancePolicyNumber = ""
        ' Insurance, construction and inspection dates default to the current day.
        g_sCertifierInsuranceEffectiveStartDate = Today
        g_sCertifierInsurancePolicyExpiryDate = Today
        g_sCertifierInsurancePolicyCoverLimit = 0
        g_sBuildingAddressCont1 = ""
        g_sBuildingAddressCont2 = ""
        g_sBuildingAddressCont3 = ""
        g_sBuildingLocationDescription = ""
        g_sNOSLevel = "Level 3"
        g_DH_CO2F_UserValue = 0.293
        g_bDH_CO2F_UseDefault = True
        ' Restores the default 3D camera distance and rotations, and switches the 2D view back to
        ' plan.
        g_Viewer3DZ = -7.0
        g_Viewer3DXrot = -80.0
        g_Viewer3DYrot = 0.0
        g_Viewer3DZrot = 45.0
        View2D = eView2D.Plan
        ' The unique face and triangle ID counters restart at zero for the new project.
        g_UniqueID_FaceCounter = 0
        g_UniqueID_TriangleCounter = 0
        g_bSpecialConservationStatus = False
        g_bEPCinWelshLanguage = False
        EPBDAudit.Clear()
        g_sUPRN = StrDup(NO_OF_CALCULATE_COMPLIANCE_OPERATIONS, "0")
        g_dInspectionDate = Today
        g_NorthDirectionInDegrees = 0
        g_AirPermeabilityGlobalUseDefault = True
        g_AirPermeabilityGlobalManual = 10
        g_bOutOfRangeWarning = False
        g_S_EPC_PER = -1
        g_bLightingVoltageReductionSchemeScotland = False
        ' Default project recommendations are added back after the clean-ups above have emptied
        ' them.
        Recommendations.AddRecsForProjectNCM()
        g_sCertifierStatus = "Registered"
        g_sOwnerCounty = ""
        g_sBuildingCounty = ""
        g_sCertifierCounty = ""
        g_sCertifierTradingNumber = ""
        g_sJobReference = ""
        g_bAirConditionInstalled = False
        g_bAirConditionActualOutputUnknown = True
        g_AirConditionTotalEffectiveRatedOutput = 0
        g_sAirConditionEstimated = "Greater than 250kW"
        g_sAirConditionInspection = "Don't know"
        g_DH_PrimaryEnergyConversionF_UserValue = 1.2
        g_bDH_PrimaryEnergyConversionF_UseDefault = True
        g_bCreateHTMLDataReflectionReports = False
        g_sVersionExeLastSaved = "-"
        g_bOverrideBuildingArea = False
        g_bBuildingShellAndCore = False
        g_bSpecConsModPortBuildingModularPortable = False
        g_sSpecConsModPortPlannedTime = "Less than 2 years"
        g_bSpecConsModPortMoreThan70Percent = False
        g_bSpecConsModPortTERBERNotAvailablePriorOct2010 = False
        g_sSpecConsModPortDateOfManufacture = "After 31 July 2014"
        g_bSpecConsModPortDistressPurchase = False
        g_sUPRN_Scotland = StrDup(10, "0")
        g_Scotland_AssetRatingEW = -1
        g_sRestrictedAccessXml = "No restriction"
        g_sCertifierEmailAddress = ""
        g_sCertifierAccredSchemeWebSite = ""
        g_bEPCRecast_ALT_SYS_CONSIDER_0 = False
        g_bEPCRecast_ALT_SYS_CONSIDER_1 = False
        g_bEPCRecast_ALT_SYS_CONSIDER_2 = False
        g_bEPCRecast_ALT_SYS_CONSIDER_3 = False
        g_bEPCRecast_ALT_SYS_CONSIDER_4 = False
        g_bEPCRecast_ALT_SYS_CONSIDER_5 = False
        gb_LeniCalc = False
        gs_S_EPC_TYPE = "Actual"
        GlobalGlassTypeAbsolutePercentageChange = ""
        ' Each placeholder is a new 1 by 1 wall opening on TempTransforms, so no window settings
        ' carry over from the previous project.
        GlobalWindowAbsolutePercentageChange = New clsOpening(TempTransforms, 0, 0, 1, 1, eFaceType.Wall)

        GlobalGlassTypeSetGlazingAndWindowSettings = ""
        GlobalWindowSetGlazingAndWindowSettings = New clsOpening(TempTransforms, 0, 0, 1, 1, eFaceType.Wall)
        ' Detaching with False avoids three separate panel repaints during the reset.
        DetachCAD(False)
        DetachPDF(False)
        DetachPicture(False)
    End Sub

    Private Sub mnuItemDetachCAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemDetachCAD.Click
        Try
            DetachCAD(True)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the CAD view off and drops the image reference. It also releases the toolbar button
    ''' and disables the CAD menus, and repaints only when asked.
    ''' </summary>
    Private Sub DetachCAD(ByVal pRefreshLayerPanel As Boolean)
        m_ViewCAD = False
        g_CADImage = Nothing
        btnCAD.Pushed = False
        mnuItemDetachCAD.Enabled = False
        mnuCADOptions.Enabled = False
        mnuCADTextOn.Enabled = False
        mnuItemViewCADFile.Checked = False
        If pRefreshLayerPanel Then RefreshLayerPanel()
    End Sub

    ''' <summary>
    ''' Unlike DetachCAD, this calls CleanUpPDF rather than only dropping a reference, then resets
    ''' the PDF toolbar and menus.
    ''' </summary>
    Private Sub DetachPDF(ByVal pRefreshLayerPanel As Boolean)
        m_ViewPDF = False
        CleanUpPDF()
        btnPDF.Pushed = False
        mnuItemDetachPDF.Enabled = False
        mnuPDFOptions.Enabled = False
        mnuItemViewPDFFile.Checked = False
        If pRefreshLayerPanel Then RefreshLayerPanel()
    End Sub

    ''' <summary>
    ''' Mirrors DetachPDF for the picture: CleanUpPicture releases it, then the picture controls are
    ''' reset.
    ''' </summary>
    Private Sub DetachPicture(ByVal pRefreshLayerPanel As Boolean)
        m_ViewPicture = False
        CleanUpPicture()
        btnPicture.Pushed = False
        mnuItemDetachPicture.Enabled = False
        mnuPictureOptions.Enabled = False
        mnuItemViewPicture.Checked = False
        If pRefreshLayerPanel Then RefreshLayerPanel()
    End Sub

    Private Sub mnu3DView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3DView.Click
        Try
            View3D()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared routine. It sets g_b3DViewFormOpen before showing the dialog, and the Using block
    ''' disposes the form. Errors raised while the form is in use are reported here instead of
    ''' reaching the menu handler.
    ''' </summary>
    Private Shared Sub View3D()
        Using frmView3D As New frm3DView
            Try
                g_b3DViewFormOpen = True
                frmView3D.InitialiseSettings()
                ShowDialogWithDoEventsAfterwards(frmView3D)
            Catch ex As Exception
                ReportError(ex)
            Finally
            End Try
        End Using
    End Sub

    Private Sub mnuEditHVACTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditHVACTypes.Click
        Try
            If EditHVACTypes(Me) Then
                SetDirty(True, "Edit HVAC Types", True)
            End If
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub mnuProjectWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProjectWizard.Click
        Try
            ProjectWizard()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the title and marks the project dirty whatever way the wizard was closed.
    ''' </summary>
    Private Sub ProjectWizard()
        Using frmWiz As New frmProjectWizard
            ShowDialogWithDoEventsAfterwards(frmWiz, Me)
            'Update the project name in the title bar
            UpdateProjectName()
            SetDirty(True, "Project Wizard Settings", True)
        End Using
    End Sub

    ''' <summary>
    ''' When the panel is visible, this sets m_bRefreshProjectButtons and requests a panel refresh
    ''' instead of updating at once. Otherwise it updates the buttons directly.
    ''' </summary>
    Private Sub RefreshProjectButtons()
        If pnlLayer.Visible Then
            m_bRefreshProjectButtons = True
            RefreshLayerPanel()
        Else
            RefreshProjectButtonsOnDraw()
        End If
    End Sub

    ''' <summary>
    ''' Each Setup call sets the validity image of one configuration button. After that, the
    ''' calculate buttons' images follow a two-stage CheckBuildingValidity test.
    ''' </summary>
    Private Sub RefreshProjectButtonsOnDraw()
        SetupWallConstructionsValidityPicture(btnConfigureWallConstructions)
        SetupDoorConstructionsValidityPicture(btnConfigureDoorConstructions)
        SetupFloorCeilingConstructionsValidityPicture(btnConfigureFloorCeilingConstructions)
        SetupGlassTypesValidityPicture(btnConfigureGlassTypes)
        SetupRoofSettingsValidityPicture(btnConfigureRoofSettings)
        SetupHVACTypesValidityPicture(btnConfigureHVACTypes)
        SetupCHPValidityPicture(btnConfigureCHP)
        SetupDHWTypesValidityPicture(btnConfigureDHWTypes)
        SetupRenewableButtonValidityPicture(btnConfigureRenewables)
        SetupProjectSettingsButtonValidityPicture(btnFormProjectSettings)
        SetupBuildingGeometryButtonValidityPicture(btnBuildingGeometry)
        SetupBuildingGeneralButtonValidityPicture(btnConfigZones)
        'Project buttons
        If CheckBuildingValidity(False) = True Then
            'Validate/Test Compliance enabled
            'Calculate enabled
            btnTestCompliance.ImageIndex = 26
            ' The full validity check passed, so both calculate buttons show their enabled images
            ' (0 and 4).
            btnFormCalculate.ImageIndex = 0
            btnCalculate.ImageIndex = 4
        Else
            ' This is a second check with the extra argument True. If only it passes, test
            ' compliance keeps image 26 while both calculate buttons show images 1 and 24.
            If CheckBuildingValidity(False, True) = True Then
                'Validate/Test Compliance enabled
                'Calculate disabled
                btnTestCompliance.ImageIndex = 26
                btnFormCalculate.ImageIndex = 1
                btnCalculate.ImageIndex = 24
            Else
                'Validate/Test Compliance disabled
                'Calculate disabled
                btnTestCompliance.ImageIndex = 25
                btnFormCalculate.ImageIndex = 1
                btnCalculate.ImageIndex = 24
            End If
        End If
        ' The recommendation and audit buttons are enabled only when IsEPC accepts the current
        ' analysis type.
        btnRec.Enabled = IsEPC(g_sTypeOfAnalysis)
        btnEPBDAudit.Enabled = IsEPC(g_sTypeOfAnalysis)
    End Sub

    ''' <summary>
    ''' Image indices 0 and 1 match those RefreshProjectButtonsOnDraw gives btnFormCalculate for the
    ''' valid and invalid states.
    ''' </summary>
    Public Shared Sub SetValidCalculateButton(ByRef btn As Button)
        btn.ImageIndex = 0
    End Sub

    Public Shared Sub SetInvalidCalculateButton(ByRef btn As Button)
        btn.ImageIndex = 1
    End Sub

End Class
