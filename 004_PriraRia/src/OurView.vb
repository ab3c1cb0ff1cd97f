' Renders the building's zones as an OpenGL 3D view inside a Windows Forms control, as filled, lit
' triangles or as wireframe edges. InitializeGraphics sets up shading, depth, light and the
' vertical centring offset once; after that each call to Draw3DScene rebuilds the projection,
' applies the camera fields (z, xrot, yrot, zrot) and walks layers, zones and faces. Per-surface
' opening, separation-line and TSC geometry is prepared by
' RefreshWindowsAndDoorsAndSeperationLinesAndTSCOnSurfaces and is rebuilt on the next draw
' whenever g_b3dUpdate is set. Zone vertices pass through one mapping: X/400, -Y/400, (Z -
' m_ZCentreAdjust)/400.
Imports Tao
Imports Tao.OpenGl
Imports Tao.Platform.Windows
Imports System.Windows.Forms

Public Class OurView
    ''' <summary>
    ''' Rotation angles in degrees, applied in Draw3DScene about X, then Y, then Z, after the
    ''' translation by z.
    ''' </summary>
    Public yrot As Single = 0
    Public xrot As Single = 0
    Public zrot As Single = 0
    ''' <summary>
    ''' Distance the scene is pushed along the view axis. The default of -1.5 lies inside the 0.1 to
    ''' 100 clip range that ResetSize sets.
    ''' </summary>
    Public z As Single = -1.5
    ''' <summary>
    ''' Vertical centre of the building in vertex units, set by InitializeGraphics. It is subtracted
    ''' from every Z so that the building's middle sits at the rotation origin.
    ''' </summary>
    Public m_ZCentreAdjust As Single

    Public LightAmbient() As Single = {0.5, 0.5, 0.5, 1.0}
    Public LightDiffuse() As Single = {1.0, 1.0, 1.0, 1.0}
    ''' <summary>
    ''' The fourth component is 1, so LIGHT1 is a positional light at (0, 0, 2) rather than a
    ''' directional one.
    ''' </summary>
    Public LightPosition() As Single = {0.0, 0.0, 2.0, 1.0}

    ''' <summary>
    ''' Position of the mouse pre-drag
    ''' </summary>
    ''' <remarks></remarks>
    Private m_MouseStartPoint As PointF

    ''' <summary>
    ''' Reads and writes the stored pre-drag mouse position; no other member of this class touches
    ''' the field.
    ''' </summary>
    Public Property MouseStartPoint() As PointF
        Get
            Return m_MouseStartPoint
        End Get
        Set(ByVal value As PointF)
            m_MouseStartPoint = value
        End Set
    End Property

    ''' <summary>
    ''' Left empty so the control's background is never painted over the GL frame; every paint
    ''' clears the whole buffer through glClear instead.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Must run before the first Draw3DScene, because the draw reads m_ZCentreAdjust and depends on
    ''' the clear colour, depth function and LIGHT1 set here.
    ''' </summary>
    Public Sub InitializeGraphics()
        ' Builds the per-surface 3D opening, separation-line and TSC lists that the face drawing
        ' reads by surface index.
        RefreshWindowsAndDoorsAndSeperationLinesAndTSCOnSurfaces()

        Gl.glShadeModel(Gl.GL_SMOOTH)
        SetBackgroundColor()
        Gl.glClearDepth(1.0) ' Depth Buffer Setup
        Gl.glDepthFunc(Gl.GL_LEQUAL) ' The Type Of Depth Testing
        Gl.glHint(Gl.GL_PERSPECTIVE_CORRECTION_HINT, Gl.GL_NICEST) ' Really Nice Perspective Calculations

        Gl.glLightfv(Gl.GL_LIGHT1, Gl.GL_AMBIENT, LightAmbient)
        Gl.glLightfv(Gl.GL_LIGHT1, Gl.GL_DIFFUSE, LightDiffuse)
        ' The position is transformed by whatever modelview matrix is current at this call, and
        ' Draw3DScene does not set it again.
        Gl.glLightfv(Gl.GL_LIGHT1, Gl.GL_POSITION, LightPosition)
        Gl.glEnable(Gl.GL_LIGHT1)

        Dim sngMinZValue As Single
        Dim sngMaxZValue As Single
        Dim iNumberOfLayers As Integer
        basGeometry.GetTopAndBottomOfBuildingInMetres(sngMinZValue, sngMaxZValue, iNumberOfLayers)

        'The center of the building
        Dim sngMidZValueInMetres As Single
        ' Midpoint between the lowest and highest Z. For example, a min of 0 m and a max of 9 m
        ' give (9 - 0) / 2 + 0 = 4.5 m.
        sngMidZValueInMetres = (sngMaxZValue - sngMinZValue) / 2 + sngMinZValue

        'The center of the building in vertex coordinates
        m_ZCentreAdjust = basGeometry.ConvertMetresToAbstract(sngMidZValueInMetres)
    End Sub

    ''' <summary>
    ''' Set through Initialise or Refresh(Boolean); when it is true and the layer number is 0, only
    ''' the axis indicator is drawn instead of the zones.
    ''' </summary>
    Private m_bDirectionIndicator As Boolean
    ''' <summary>
    ''' Zero selects drawing every layer; any other value selects that layer from the 1-based Layers
    ''' collection.
    ''' </summary>
    Public m_iLayerNumber As Integer


    ''' <summary>
    ''' Renders one frame in a fixed order: light colours, projection reset, optional geometry
    ''' rebuild, clear, camera transform, blend state, then the geometry. Any exception is reported
    ''' through a dialog rather than thrown to the paint caller.
    ''' </summary>
    Public Sub Draw3DScene()
        Try
            Gl.glLightfv(Gl.GL_LIGHT1, Gl.GL_AMBIENT, LightAmbient)
            Gl.glLightfv(Gl.GL_LIGHT1, Gl.GL_DIFFUSE, LightDiffuse)
            Gl.glEnable(Gl.GL_LIGHT1)

            ' Runs every frame, not only on resize, so the projection matrix is rebuilt and the
            ' modelview is left selected before the glLoadIdentity below.
            ResetSize()

            ' The flag is cleared only after the rebuild has run, so one change to the model
            ' causes exactly one rebuild.
            If g_b3dUpdate Then
                RefreshWindowsAndDoorsAndSeperationLinesAndTSCOnSurfaces()
                g_b3dUpdate = False
            End If

            'Clear The Screen And The Depth Buffer
            Gl.glClear(Gl.GL_COLOR_BUFFER_BIT Or Gl.GL_DEPTH_BUFFER_BIT)
            Gl.glLoadIdentity() ' Reset The View

            ' Move Into The Screen
            Gl.glTranslatef(0, 0, z)

            ' Rotate The Triangle On The X, Y, and Z axis
            Gl.glRotatef(xrot, 1.0F, 0.0F, 0.0F)
            ' Rotations compose in the order written, so the X rotation is applied to the geometry
            ' last.
            Gl.glRotatef(yrot, 0.0F, 1.0F, 0.0F)
            Gl.glRotatef(zrot, 0.0F, 0.0F, 1.0F)

            SetTranslucency()

            Dim cLayer As clsLayer
            ' OK. This is a bit of a hack. because we want to 3D view to show all
            ' layers. But g_iLayerNumber maps to a layer - so we'll fix it up here.
            ' Really we need to do the drawing/selecting differently so we always
            ' use our own Layer - but that's a much bigger fix. ok, hacking the hack.
            '
            ' OK really - you always come back as m_iLayerNumber = 0 - this may have to
            ' change later. But for now - this is fine - only Site Layouts have
            ' m_iLayerNumber = 0 ony site layouts need to show all layers in 3D
            If m_iLayerNumber = 0 Then
                If m_bDirectionIndicator Then
                    DrawDirectionIndicator()
                Else
                    Dim iLayerIdx As Integer
                    ' Layers is walked from 1 to Count, which treats it as a 1-based collection.
                    For iLayerIdx = 1 To basGlobalSettings.Layers.Count
                        cLayer = basGlobalSettings.Layers(iLayerIdx)
                        RenderZones(cLayer)
                    Next
                End If
            Else
                ' For a non-zero layer number, the layer is looked up but nothing is drawn from
                ' it.
                cLayer = basGlobalSettings.Layers(m_iLayerNumber)
            End If
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Draws three unit-length axis lines from the origin: X in green, Z in red and Y in blue.
    ''' GL_LINES pairs consecutive vertices, so each colour applies to the pair of vertices that
    ''' follows it.
    ''' </summary>
    Private Shared Sub DrawDirectionIndicator()
        Gl.glBegin(Gl.GL_LINES)
        SetGreen()
        Gl.glVertex3f(0, 0, 0)
        Gl.glVertex3f(1, 0, 0)
        SetRed()
        Gl.glVertex3f(0, 0, 0)
        Gl.glVertex3f(0, 0, 1)
        SetBlue()
        Gl.glVertex3f(0, 0, 0)
        Gl.glVertex3f(0, 1, 0)
        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' In translucent mode, depth testing is off and blending is additive (source alpha, one), so
    ''' overlapping faces brighten rather than hide each other and draw order no longer matters for
    ''' occlusion. Otherwise depth testing is used with blending off.
    ''' </summary>
    Private Shared Sub SetTranslucency()
        'Translucency
        If g_bTranslucency Then
            Gl.glDisable(Gl.GL_DEPTH_TEST) ' Disables Depth Testing
            Gl.glColor4f(1.0F, 1.0F, 1.0F, 0.05F) ' Full Brightness, 5% Alpha
            Gl.glBlendFunc(Gl.GL_SRC_ALPHA, Gl.GL_ONE) ' Blending Function For Translucency Based On Source Alpha Value
            Gl.glEnable(Gl.GL_BLEND) ' Turn Blending On
        Else
            Gl.glEnable(Gl.GL_DEPTH_TEST) ' Enables Depth Testing
            Gl.glDisable(Gl.GL_BLEND) ' Turn Blending Off
        End If
    End Sub

    ''' <summary>
    ''' Skips any zone whose zone, polyhedron or face list is Nothing. For the rest, it draws each
    ''' face flagged ViewIn3D, as solid or as wireframe according to g_b3DSolid.
    ''' </summary>
    Private Sub RenderZones(ByVal cLayer As clsLayer)
        Dim cZone As clsZone
        Dim iZoneIdx As Integer
        For iZoneIdx = 0 To cLayer.Zones.Count - 1
            cZone = cLayer.Zones(iZoneIdx)
            If Not cZone Is Nothing AndAlso Not cZone.Polyhedron Is Nothing AndAlso Not cZone.Polyhedron.Faces Is Nothing Then
                ' Reset to fill for each zone because wireframe drawing leaves the polygon mode
                ' set to lines.
                Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)

                Dim iFaceCount As Integer
                Dim iFaceIdx As Integer
                Dim cFace As clsFace
                Dim alFaces As ArrayList = cZone.Polyhedron.Faces
                If g_b3DSolid Then
                    iFaceCount = 0
                    For iFaceIdx = 0 To alFaces.Count - 1
                        cFace = alFaces(iFaceIdx)
                        If cFace.ViewIn3D Then
                            DrawSolidFace(cFace, cZone, iFaceCount)
                        End If
                        ' Counted for every face, including hidden ones, so that iFaceCount stays
                        ' equal to the face's index; that index is used to look up the matching
                        ' entry in cZone.Surfaces.
                        iFaceCount += 1
                    Next
                Else
                    iFaceCount = 0
                    For iFaceIdx = 0 To alFaces.Count - 1
                        cFace = alFaces(iFaceIdx)
                        If cFace.ViewIn3D Then
                            DrawWireFrameFace(cFace, cZone, iFaceCount, False)
                        End If
                        iFaceCount += 1
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets a highlight colour and returns True when the zone needs one. The checks run in priority
    ''' order: selected is green, under the pointer (OverZone) is blue, intersecting is red. It
    ''' returns False with the colour unchanged, leaving the caller to choose the normal colour.
    ''' </summary>
    Private Shared Function SetZoneOddColour(ByVal cZone As clsZone) As Boolean
        If cZone.IsZoneSelected Then
            SetGreen()
            Return True
        ElseIf cZone Is basGlobalSettings.OverZone Then
            SetBlue()
            Return True
        ElseIf cZone.Intersect Then
            SetRed()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' This procedure draws a single Surface of a Zone in wire frame. 
    ''' </summary>
    ''' <param name="cFace"></param>
    ''' <param name="cZone"></param>
    ''' <param name="iFaceCount"></param>
    ''' <param name="bSolidMode"></param>
    ''' <remarks></remarks>
    Private Sub DrawWireFrameFace(ByVal cFace As clsFace, _
                                  ByVal cZone As clsZone, _
                                  ByVal iFaceCount As Integer, _
                                  ByVal bSolidMode As Boolean)
        'Lighting
        If g_bLight Then
            ' Lighting is turned off so the lines take their flat glColor. A solid face drawn next
            ' turns it back on through EnableLighting.
            Gl.glDisable(Gl.GL_LIGHTING) ' Turn Lighting Off
        End If

        ' This tells openGl only to draw lines, not to fill faces.
        Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_LINE)
        Gl.glLineWidth(2)

        Gl.glCullFace(Gl.GL_BACK)

        Gl.glBegin(Gl.GL_LINES)

        ' With bSolidMode True (outline over a solid face), the edges come out black; otherwise
        ' they use the zone highlight colour or white.
        DrawFace(cFace, cZone, iFaceCount, bSolidMode)

        'End Drawing
        Gl.glEnd()

        ' Drawn after glEnd because a glBegin block cannot be nested inside another.
        DrawSurfacePartSeperationLines(cFace, cZone, iFaceCount)
    End Sub

    ''' <summary>
    ''' Draws every segment of every separation line on the surface paired with this face, in red.
    ''' The same /400, Y-flip and Z-centring mapping is used as for zone vertices. Requires
    ''' cZone.Surfaces to hold an entry at iFaceCount.
    ''' </summary>
    Private Sub DrawSurfacePartSeperationLines(ByVal cFace As clsFace, _
                ByVal cZone As clsZone, _
                ByVal iFaceCount As Integer)
        Gl.glBegin(Gl.GL_LINES)
        Gl.glColor3f(1, 0, 0)
        Gl.glLineWidth(2)

        Dim cSurface As clsSurface
        cSurface = cZone.Surfaces(iFaceCount)

        Dim iLineCount As Integer
        For iLineCount = 0 To cSurface.Lines.Count - 1
            Dim cCurrentSeperationLine As clsSurfaceSeperationLine
            cCurrentSeperationLine = cSurface.Lines(iLineCount)
            Dim cLineData As clsSurfaceSeperationLineData
            cLineData = cCurrentSeperationLine.LineData
            Dim iSegmentCount As Integer
            For iSegmentCount = 0 To cLineData.LineSegments.Count - 1
                Dim cCurrentSeperationLineDataSegment As PriraRia.clsSurfaceSeperationLineDataSegment
                cCurrentSeperationLineDataSegment = cLineData.LineSegments(iSegmentCount)
                ' Example of the mapping: a point (800, 400, m_ZCentreAdjust + 200) becomes (2,
                ' -1, 0.5).
                Gl.glVertex3f(cCurrentSeperationLineDataSegment.P13D.X / 400, -cCurrentSeperationLineDataSegment.P13D.Y / 400, (cCurrentSeperationLineDataSegment.P13D.Z - m_ZCentreAdjust) / 400)
                Gl.glVertex3f(cCurrentSeperationLineDataSegment.P23D.X / 400, -cCurrentSeperationLineDataSegment.P23D.Y / 400, (cCurrentSeperationLineDataSegment.P23D.Z - m_ZCentreAdjust) / 400)
            Next
        Next

        Gl.glEnd()
    End Sub

    ''' <summary>
    ''' Draw a solid face using triangles.
    ''' </summary>
    ''' <param name="cFace"></param>
    ''' <param name="cZone"></param>
    ''' <param name="iFaceCount"></param>
    ''' <remarks></remarks>
    Private Sub DrawSolidFace(ByVal cFace As clsFace, _
                              ByVal cZone As clsZone, _
                              ByVal iFaceCount As Integer)
        ' Fill is set again because a preceding outline pass leaves the polygon mode set to lines.
        Gl.glPolygonMode(Gl.GL_FRONT_AND_BACK, Gl.GL_FILL)
        If g_bLight Then
            ' Colour material makes each glColor call drive both the ambient and diffuse material,
            ' so the face colours chosen later stay visible under lighting.
            EnableLighting()
        End If

        Gl.glBegin(Gl.GL_TRIANGLES)
        DrawTriangulatedFace(cFace, cZone, iFaceCount)

        'End Drawing
        Gl.glEnd()

        DrawSurfacePartSeperationLines(cFace, cZone, iFaceCount)

        If g_bShowOutline Then
            ' The outline is drawn last, with bSolidMode True, so black edges are laid over the
            ' filled face.
            DrawWireFrameFace(cFace, cZone, iFaceCount, True)
        End If
    End Sub

    ''' <summary>
    ''' Draw the face - ok - whether this is wireframe or solid just depends on how
    ''' those above call it - the basic procedure just draws the faces. 
    ''' </summary>
    ''' <param name="cFace"></param>
    ''' <remarks></remarks>
    Private Sub DrawFace(ByVal cFace As clsFace, _
                         ByVal cZone As clsZone, _
                         ByVal iFaceCount As Integer, _
                         ByVal bSolidMode As Boolean)

        ' In outline mode, the edges and any opening or TSC loops are all forced to black;
        ' otherwise the zone highlight colour or white is used for the edges.
        If bSolidMode Then
            SetBlack()
        Else
            If Not SetZoneOddColour(cZone) Then
                SetWhite()
            End If
        End If

        ' Loop through vertices
        Dim iVertexIdx As Integer
        ' Emits each edge as a pair of vertices inside the caller's GL_LINES block. The Forward
        ' flag swaps the endpoints so that the edges follow the face's winding.
        For iVertexIdx = 0 To cFace.EdgesList.Count - 1

            Dim cEdgeIndexWithDirection As clsEdgeIndexWithDirection
            cEdgeIndexWithDirection = cFace.EdgesList.Item(iVertexIdx)
            Dim cEdge As clsEdge
            cEdge = cZone.Polyhedron.Edges.Item(cEdgeIndexWithDirection.EdgeIndex)
            Dim alVertices As ArrayList
            alVertices = cZone.Polyhedron.Vertices

            Dim c3DCoordFirstVertex As cls3DCoord
            Dim c3DCoordSecondVertex As cls3DCoord
            If cEdgeIndexWithDirection.Forward Then
                c3DCoordFirstVertex = alVertices(cEdge.Vertex1Index)
                c3DCoordSecondVertex = alVertices(cEdge.Vertex2Index)
            Else
                c3DCoordFirstVertex = alVertices(cEdge.Vertex2Index)
                c3DCoordSecondVertex = alVertices(cEdge.Vertex1Index)
            End If

            ' The mapping here matches the one used for separation lines and triangles, so edges
            ' line up with the filled faces.
            Gl.glVertex3f(c3DCoordFirstVertex.X / 400, -c3DCoordFirstVertex.Y / 400, (c3DCoordFirstVertex.Z - m_ZCentreAdjust) / 400)
            Gl.glVertex3f(c3DCoordSecondVertex.X / 400, -c3DCoordSecondVertex.Y / 400, (c3DCoordSecondVertex.Z - m_ZCentreAdjust) / 400)
        Next

        ' Need to draw a lines for walls around windows
        If g_bShowWindowsAndDoors Then
            Dim cSurface As clsSurface
            cSurface = cZone.Surfaces(iFaceCount)
            Dim cCurrentOpening As clsOpening
            Dim iOpeningCounter As Integer
            For iOpeningCounter = 0 To cSurface.Openings.Count - 1
                cCurrentOpening = cSurface.Openings.Item(iOpeningCounter)

                If bSolidMode Then
                    SetBlack()
                Else
                    If cCurrentOpening.OpeningType = clsOpening.eOpeningType.Door Then
                        SetDoorColour()
                    Else
                        SetWindowColour()
                    End If
                End If

                Dim iVertexCounter As Integer
                ' Walks only the first half of the vertex list, joining each entry to the next and
                ' the last back to entry 0 to close the loop. For example, 8 entries give the
                ' segments 0-1, 1-2, 2-3 and 3-0.
                For iVertexCounter = 0 To (cCurrentOpening.Opening3DVerticesFor3DViewer.Count / 2) - 1
                    Dim cCurrent As cls3DCoord
                    cCurrent = cCurrentOpening.Opening3DVerticesFor3DViewer(iVertexCounter)

                    ' If on the final pass through - use the first coordinate to close the polygon
                    Dim cFirst As cls3DCoord
                    If iVertexCounter = (cCurrentOpening.Opening3DVerticesFor3DViewer.Count / 2 - 1) Then
                        cFirst = cCurrentOpening.Opening3DVerticesFor3DViewer(0)
                    Else
                        cFirst = cCurrentOpening.Opening3DVerticesFor3DViewer(iVertexCounter + 1)
                    End If

                    ' X and Y are used as stored. Z is reduced by m_ZCentreAdjust / 400, because
                    ' division binds before subtraction.
                    Gl.glVertex3f(cCurrent.X, cCurrent.Y, cCurrent.Z - m_ZCentreAdjust / 400)
                    Gl.glVertex3f(cFirst.X, cFirst.Y, cFirst.Z - m_ZCentreAdjust / 400)

                Next iVertexCounter

            Next iOpeningCounter
        End If

        If g_bShowTSCOnSurfaces Then
            Dim cSurface As clsSurface
            cSurface = cZone.Surfaces(iFaceCount)
            ' A surface without a TSC object is skipped, so only surfaces that carry one get the
            ' extra loop.
            If cSurface.TSCOnSurface Is Nothing = False Then
                If bSolidMode Then
                    SetBlack()
                Else
                    SetTSCOnSurfaceColour()
                End If

                Dim iVertexCounter As Integer
                ' Uses the same half-list closed-loop walk as the openings above.
                For iVertexCounter = 0 To (cSurface.TSCOnSurface.TSC3DVerticesFor3DViewer.Count / 2) - 1
                    Dim cCurrent As cls3DCoord
                    cCurrent = cSurface.TSCOnSurface.TSC3DVerticesFor3DViewer(iVertexCounter)

                    ' If on the final pass through - use the first coordinate to close the polygon
                    Dim cFirst As cls3DCoord
                    If iVertexCounter = (cSurface.TSCOnSurface.TSC3DVerticesFor3DViewer.Count / 2 - 1) Then
                        cFirst = cSurface.TSCOnSurface.TSC3DVerticesFor3DViewer(0)
                    Else
                        cFirst = cSurface.TSCOnSurface.TSC3DVerticesFor3DViewer(iVertexCounter + 1)
                    End If

                    Gl.glVertex3f(cCurrent.X, cCurrent.Y, cCurrent.Z - m_ZCentreAdjust / 400)
                    Gl.glVertex3f(cFirst.X, cFirst.Y, cFirst.Z - m_ZCentreAdjust / 400)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Emits, inside the caller's GL_TRIANGLES block, the opening and TSC triangles, then the
    ''' face's own triangles, then the opening and TSC triangles again. Each group sets its own
    ''' colour first.
    ''' </summary>
    Private Sub DrawTriangulatedFace(ByVal cFace As clsFace, _
                                     ByVal cZone As clsZone, _
                                     ByVal iFaceCount As Integer)
        If g_bLight Then
            ' The normal is (-X, Y, -Z), which is the negation of the unit normal mapped the same
            ' way as the vertices (X, -Y, Z).
            Gl.glNormal3f(-cFace.UnitNormal.X, cFace.UnitNormal.Y, -cFace.UnitNormal.Z)
        End If

        If g_bShowWindowsAndDoors Then
            Dim cSurface As clsSurface
            cSurface = cZone.Surfaces(iFaceCount)
            Dim iOpeningCount As Integer
            For iOpeningCount = 0 To cSurface.Openings.Count - 1
                Dim cCurrentOpeningObject As clsOpening
                cCurrentOpeningObject = cSurface.Openings(iOpeningCount)

                If cCurrentOpeningObject.OpeningType = clsOpening.eOpeningType.Door Then
                    SetDoorColour()
                Else
                    SetWindowColour()
                End If

                If g_bLight Then
                    Gl.glNormal3f(-cFace.UnitNormal.X, cFace.UnitNormal.Y, -cFace.UnitNormal.Z)
                End If

                Dim iVertexCount As Integer
                ' Entries are read in groups of three, one triangle each, so the list length has
                ' to be a multiple of three.
                For iVertexCount = 0 To cCurrentOpeningObject.Opening3DTrianglesFor3DViewer.Count - 1 Step 3
                    Dim c3DCoord1stPoint As cls3DCoord
                    Dim c3DCoord2ndPoint As cls3DCoord
                    Dim c3DCoord3rdPoint As cls3DCoord
                    c3DCoord1stPoint = cCurrentOpeningObject.Opening3DTrianglesFor3DViewer(iVertexCount)
                    c3DCoord2ndPoint = cCurrentOpeningObject.Opening3DTrianglesFor3DViewer(iVertexCount + 1)
                    c3DCoord3rdPoint = cCurrentOpeningObject.Opening3DTrianglesFor3DViewer(iVertexCount + 2)

                    Gl.glVertex3f(c3DCoord1stPoint.X, c3DCoord1stPoint.Y, c3DCoord1stPoint.Z - m_ZCentreAdjust / 400)
                    Gl.glVertex3f(c3DCoord2ndPoint.X, c3DCoord2ndPoint.Y, c3DCoord2ndPoint.Z - m_ZCentreAdjust / 400)
                    Gl.glVertex3f(c3DCoord3rdPoint.X, c3DCoord3rdPoint.Y, c3DCoord3rdPoint.Z - m_ZCentreAdjust / 400)
                Next
            Next
        End If

        If g_bShowTSCOnSurfaces Then
            Dim cSurface As clsSurface
            cSurface = cZone.Surfaces(iFaceCount)
            If cSurface.TSCOnSurface Is Nothing = False Then
                SetTSCOnSurfaceColour()

                If g_bLight Then
                    Gl.glNormal3f(-cFace.UnitNormal.X, cFace.UnitNormal.Y, -cFace.UnitNormal.Z)
                End If

                Dim iVertexCount As Integer
                For iVertexCount = 0 To cSurface.TSCOnSurface.TSC3DTrianglesFor3DViewer.Count - 1 Step 3
                    Dim c3DCoord1stPoint As cls3DCoord
                    Dim c3DCoord2ndPoint As cls3DCoord
                    Dim c3DCoord3rdPoint As cls3DCoord
                    c3DCoord1stPoint = cSurface.TSCOnSurface.TSC3DTrianglesFor3DViewer(iVertexCount)
                    c3DCoord2ndPoint = cSurface.TSCOnSurface.TSC3DTrianglesFor3DViewer(iVertexCount + 1)
                    c3DCoord3rdPoint = cSurface.TSCOnSurface.TSC3DTrianglesFor3DViewer(iVertexCount + 2)

                    Gl.glVertex3f(c3DCoord1stPoint.X, c3DCoord1stPoint.Y, c3DCoord1stPoint.Z - m_ZCentreAdjust / 400)
                    Gl.glVertex3f(c3DCoord2ndPoint.X, c3DCoord2ndPoint.Y, c3DCoord2ndPoint.Z - m_ZCentreAdjust / 400)
                    Gl.glVertex3f(c3DCoord3rdPoint.X, c3DCoord3rdPoint.Y, c3DCoord3rdPoint.Z - m_ZCentreAdjust / 400)
                Next
            End If
        End If


        ' A non-floor, non-wall face of any type gets the roof colour, unless a zone highlight
        ' applies.
        If cFace.FaceType = eFaceType.Floor Then
            If Not SetZoneOddColour(cZone) Then
                SetFloorColor()
            End If
        ElseIf cFace.FaceType = eFaceType.Wall Then
            If Not SetZoneOddColour(cZone) Then
                SetWallColour()
            End If
        Else
            If Not SetZoneOddColour(cZone) Then
                SetRoofColour()
            End If
        End If

        Dim iTriangleCount As Integer
        ' Each clsTriangle3D supplies exactly three vertices, indexed 0 to 2.
        For iTriangleCount = 0 To cFace.TrianglesList.Count - 1
            Dim cTriangle3D As clsTriangle3D
            cTriangle3D = cFace.TrianglesList(iTriangleCount)

            Dim c3DCoord1stPoint As cls3DCoord
            Dim c3DCoord2ndPoint As cls3DCoord
            Dim c3DCoord3rdPoint As cls3DCoord
            c3DCoord1stPoint = cTriangle3D.Vertices3D(0)
            c3DCoord2ndPoint = cTriangle3D.Vertices3D(1)
            c3DCoord3rdPoint = cTriangle3D.Vertices3D(2)

            Gl.glVertex3f(c3DCoord1stPoint.X / 400, -c3DCoord1stPoint.Y / 400, (c3DCoord1stPoint.Z - m_ZCentreAdjust) / 400)
            Gl.glVertex3f(c3DCoord2ndPoint.X / 400, -c3DCoord2ndPoint.Y / 400, (c3DCoord2ndPoint.Z - m_ZCentreAdjust) / 400)
            Gl.glVertex3f(c3DCoord3rdPoint.X / 400, -c3DCoord3rdPoint.Y / 400, (c3DCoord3rdPoint.Z - m_ZCentreAdjust) / 400)
        Next

        ' These triangles come after the face's triangles. With GL_LEQUAL depth testing, a
        ' triangle lying in the face plane and drawn later passes the test at equal depth, so it
        ' shows over the face.
        If g_bShowWindowsAndDoors Then
            Dim cSurface As clsSurface
            cSurface = cZone.Surfaces(iFaceCount)
            Dim iOpeningCount As Integer
            For iOpeningCount = 0 To cSurface.Openings.Count - 1
                Dim cCurrentOpeningObject As clsOpening
                cCurrentOpeningObject = cSurface.Openings(iOpeningCount)

                If cCurrentOpeningObject.OpeningType = clsOpening.eOpeningType.Door Then
                    SetDoorColour()
                Else
                    SetWindowColour()
                End If

                If g_bLight Then
                    Gl.glNormal3f(-cFace.UnitNormal.X, cFace.UnitNormal.Y, -cFace.UnitNormal.Z)
                End If

                Dim iVertexCount As Integer
                For iVertexCount = 0 To cCurrentOpeningObject.Opening3DTrianglesFor3DViewer.Count - 1 Step 3
                    Dim c3DCoord1stPoint As cls3DCoord
                    Dim c3DCoord2ndPoint As cls3DCoord
                    Dim c3DCoord3rdPoint As cls3DCoord
                    c3DCoord1stPoint = cCurrentOpeningObject.Opening3DTrianglesFor3DViewer(iVertexCount)
                    c3DCoord2ndPoint = cCurrentOpeningObject.Opening3DTrianglesFor3DViewer(iVertexCount + 1)
                    c3DCoord3rdPoint = cCurrentOpeningObject.Opening3DTrianglesFor3DViewer(iVertexCount + 2)

                    Gl.glVertex3f(c3DCoord1stPoint.X, c3DCoord1stPoint.Y, c3DCoord1stPoint.Z - m_ZCentreAdjust / 400)
                    Gl.glVertex3f(c3DCoord2ndPoint.X, c3DCoord2ndPoint.Y, c3DCoord2ndPoint.Z - m_ZCentreAdjust / 400)
                    Gl.glVertex3f(c3DCoord3rdPoint.X, c3DCoord3rdPoint.Y, c3DCoord3rdPoint.Z - m_ZCentreAdjust / 400)
                Next
            Next
        End If

        If g_bShowTSCOnSurfaces Then
            Dim cSurface As clsSurface
            cSurface = cZone.Surfaces(iFaceCount)
            If cSurface.TSCOnSurface Is Nothing = False Then
                SetTSCOnSurfaceColour()

                If g_bLight Then
                    Gl.glNormal3f(-cFace.UnitNormal.X, cFace.UnitNormal.Y, -cFace.UnitNormal.Z)
                End If

                Dim iVertexCount As Integer
                For iVertexCount = 0 To cSurface.TSCOnSurface.TSC3DTrianglesFor3DViewer.Count - 1 Step 3
                    Dim c3DCoord1stPoint As cls3DCoord
                    Dim c3DCoord2ndPoint As cls3DCoord
                    Dim c3DCoord3rdPoint As cls3DCoord
                    c3DCoord1stPoint = cSurface.TSCOnSurface.TSC3DTrianglesFor3DViewer(iVertexCount)
                    c3DCoord2ndPoint = cSurface.TSCOnSurface.TSC3DTrianglesFor3DViewer(iVertexCount + 1)
                    c3DCoord3rdPoint = cSurface.TSCOnSurface.TSC3DTrianglesFor3DViewer(iVertexCount + 2)

                    Gl.glVertex3f(c3DCoord1stPoint.X, c3DCoord1stPoint.Y, c3DCoord1stPoint.Z - m_ZCentreAdjust / 400)
                    Gl.glVertex3f(c3DCoord2ndPoint.X, c3DCoord2ndPoint.Y, c3DCoord2ndPoint.Z - m_ZCentreAdjust / 400)
                    Gl.glVertex3f(c3DCoord3rdPoint.X, c3DCoord3rdPoint.Y, c3DCoord3rdPoint.Z - m_ZCentreAdjust / 400)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the viewport and projection matched to the new client size immediately, without
    ''' waiting for the next draw.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        MyBase.OnSizeChanged(e)
        ResetSize()
    End Sub

    ''' <summary>
    ''' Resets the size of the GL view
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetSize()
        ' Sets a viewport covering the whole control with a 45-degree vertical field of view. For
        ' example, a size of 800 by 600 gives an aspect ratio of 1.333. The method finishes with
        ' an identity modelview selected.
        Dim cSize As Size = Size

        Gl.glViewport(0, 0, cSize.Width, cSize.Height)
        Gl.glMatrixMode(Gl.GL_PROJECTION)
        Gl.glLoadIdentity()
        Glu.gluPerspective(45.0, CDbl(cSize.Width) / CDbl(cSize.Height), 0.1, 100.0)
        Gl.glMatrixMode(Gl.GL_MODELVIEW)
        Gl.glLoadIdentity()
    End Sub


    ''' <summary>
    ''' Builds a column-major 4x4 matrix that scales Y by -1, then multiplies it onto whichever
    ''' matrix is current.
    ''' </summary>
    Private Shared Sub SetUpYAxisReflection()
        Dim mv(15) As Single

        mv(0) = 1.0F : mv(1) = 0.0F : mv(2) = 0.0F : mv(3) = 0.0F
        mv(4) = 0.0F : mv(5) = -1.0F : mv(6) = 0.0F : mv(7) = 0.0F
        mv(8) = 0.0F : mv(9) = 0.0F : mv(10) = 1.0F : mv(11) = 0.0F
        mv(12) = 0.0F : mv(13) = 0.0F : mv(14) = 0.0F : mv(15) = 1.0F

        Gl.glMultMatrixf(mv)
    End Sub

    ''' <summary>
    ''' Also used to turn lighting back on after a wireframe outline has turned it off.
    ''' </summary>
    Private Shared Sub EnableLighting()
        Gl.glEnable(Gl.GL_LIGHTING) ' Turn Lighting On
        Gl.glColorMaterial(Gl.GL_FRONT_AND_BACK, Gl.GL_AMBIENT_AND_DIFFUSE)
        Gl.glEnable(Gl.GL_COLOR_MATERIAL)
    End Sub

    Private Shared Sub SetBlack()
        Gl.glColor3f(0.0!, 0.0!, 0.0!)
    End Sub

    Private Shared Sub SetFloorColor()
        Dim rRed As Single
        Dim rGreen As Single
        Dim rBlue As Single

        ' Colour channels are divided by 255 using VB floating division. For example, 255 becomes
        ' 1.0 and 128 becomes about 0.502.
        Dim cColor As Color = clsSettings.GetFloorColor3D()
        rRed = CSng(cColor.R / 255)
        rGreen = CSng(cColor.G / 255)
        rBlue = CSng(cColor.B / 255)

        Gl.glColor3f(rRed, rGreen, rBlue)
    End Sub

    Private Shared Sub SetRed()
        Gl.glColor3f(1.0, 0.0, 0.0)
    End Sub

    Private Shared Sub SetGreen()
        Gl.glColor3f(0.0, 0.5, 0.0)
    End Sub

    Private Shared Sub SetBlue()
        Gl.glColor3f(0.0, 0.0, 0.7)
    End Sub

    Private Shared Sub SetWindowColour()
        Dim rRed As Single
        Dim rGreen As Single
        Dim rBlue As Single

        Dim cColor As Color = clsSettings.GetWindowColor3D()
        rRed = CSng(cColor.R / 255)
        rGreen = CSng(cColor.G / 255)
        rBlue = CSng(cColor.B / 255)

        Gl.glColor3f(rRed, rGreen, rBlue)
    End Sub

    Private Shared Sub SetWallColour()
        Dim rRed As Single
        Dim rGreen As Single
        Dim rBlue As Single

        Dim cColor As Color = clsSettings.GetWallColor3D()
        rRed = CSng(cColor.R / 255)
        rGreen = CSng(cColor.G / 255)
        rBlue = CSng(cColor.B / 255)

        Gl.glColor3f(rRed, rGreen, rBlue)
    End Sub

    Private Shared Sub SetRoofColour()
        Dim rRed As Single
        Dim rGreen As Single
        Dim rBlue As Single

        Dim cColor As Color = clsSettings.GetRoofColor3D()
        rRed = CSng(cColor.R / 255)
        rGreen = CSng(cColor.G / 255)
        rBlue = CSng(cColor.B / 255)

        Gl.glColor3f(rRed, rGreen, rBlue)
    End Sub

    Private Shared Sub SetDoorColour()
        Dim rRed As Single
        Dim rGreen As Single
        Dim rBlue As Single

        Dim cColor As Color = clsSettings.GetDoorColor3D
        rRed = CSng(cColor.R / 255)
        rGreen = CSng(cColor.G / 255)
        rBlue = CSng(cColor.B / 255)

        Gl.glColor3f(rRed, rGreen, rBlue)
    End Sub

    Private Shared Sub SetTSCOnSurfaceColour()
        Dim rRed As Single
        Dim rGreen As Single
        Dim rBlue As Single

        Dim cColor As Color = clsSettings.GetTSCOnSurfaceColor3D
        rRed = CSng(cColor.R / 255)
        rGreen = CSng(cColor.G / 255)
        rBlue = CSng(cColor.B / 255)

        Gl.glColor3f(rRed, rGreen, rBlue)
    End Sub

    ''' <summary>
    ''' Depicts Background Colour
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Sub SetBackgroundColor()
        Dim rRed As Single
        Dim rGreen As Single
        Dim rBlue As Single

        ' The same 0 to 255 to 0.0 to 1.0 conversion is used. The result becomes the clear colour,
        ' which glClear applies at the start of each frame.
        Dim cColor As Color = clsSettings.GetBackgroundColor3D()
        rRed = CSng(cColor.R / 255)
        rGreen = CSng(cColor.G / 255)
        rBlue = CSng(cColor.B / 255)

        Gl.glClearColor(rRed, rGreen, rBlue, 0.5) ' Number 1 Colour For Clearing The Screen
    End Sub

    Private Shared Sub SetWhite()
        Gl.glColor3f(1.0, 1.0, 1.0)
    End Sub

    ''' <summary>
    ''' Turns on double buffering and all-in-WM_PAINT user painting, and stores whether this view
    ''' shows only the axis indicator.
    ''' </summary>
    Public Sub Initialise(ByVal bDirectionIndicator As Boolean)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)
        m_bDirectionIndicator = bDirectionIndicator
    End Sub

    ''' <summary>
    ''' For every layer (1-based), zone and surface, it pairs surface i with polyhedron face i and
    ''' recomputes that surface's 3D opening, separation-line and TSC lists. The drawing methods
    ''' then read these lists. Each zone's Faces must therefore have at least as many entries as its
    ''' Surfaces.
    ''' </summary>
    Public Shared Sub RefreshWindowsAndDoorsAndSeperationLinesAndTSCOnSurfaces()

        Dim iLayerNumber As Integer
        For iLayerNumber = 1 To basGlobalSettings.Layers.Count
            Dim cLayer As clsLayer
            Dim iZoneCount As Integer
            Dim iSurfaceCounter As Integer
            cLayer = DirectCast(basGlobalSettings.Layers.Item(iLayerNumber), clsLayer)
            For iZoneCount = 0 To cLayer.Zones.Count - 1
                Dim cZone As clsZone = DirectCast(cLayer.Zones.Item(iZoneCount), clsZone)

                For iSurfaceCounter = 0 To cZone.Surfaces.Count - 1
                    Dim cSurface As clsSurface
                    cSurface = DirectCast(cZone.Surfaces(iSurfaceCounter), clsSurface)
                    Dim cFace As clsFace
                    cFace = DirectCast(cZone.Polyhedron.Faces(iSurfaceCounter), clsFace)
                    cSurface.Set3DOpeningsFor3DViewer(cFace, cZone.Polyhedron)
                    cSurface.Set3DSeperationLinesFor3DViewer(cFace, cSurface, cZone.Polyhedron)
                    cSurface.Set3DTscOnSurfaceFor3DViewer(cFace, cZone.Polyhedron)
                Next
            Next
        Next
    End Sub


    ''' <summary>
    ''' Updates the indicator mode, then calls the base Control.Refresh, which invalidates and
    ''' repaints the control at once.
    ''' </summary>
    Public Overloads Sub Refresh(ByVal bDirectionIndicator As Boolean)
        m_bDirectionIndicator = bDirectionIndicator

        Refresh()
    End Sub

    ''' <summary>
    ''' Takes the focus as soon as the pointer enters, so keyboard input reaches this view without a
    ''' click.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        Focus()
    End Sub
End Class
