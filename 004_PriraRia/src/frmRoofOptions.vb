''' <summary>
''' Collects the dimensions of a zone with a pitched roof and apex, working in one of two modes
''' chosen by which Initialize overload the caller runs first. The string overload prepares creation
''' of a new zone, seeding the controls from global settings; the clsZone overload clones an
''' existing zone so its dimensions can be edited. cmdOK_Click validates the input and then either
''' writes the values back to those globals (create) or rebuilds the clone's polyhedron through
''' TransferZoneDimensionsToZone (edit). The form only hides itself, so the caller reads Tag ("OK"
''' or "Cancel") and, when editing, takes the rebuilt clone from Zone.
''' </summary>
Public Class frmRoofOptions
    ''' <summary>
    ''' Set only by the Initialize overloads; SetControls and cmdOK_Click branch on it.
    ''' </summary>
    Private m_EditZoneDimensionsMode As Boolean = False
    ''' <summary>
    ''' Remains Nothing in create mode, so Zone returns Nothing unless the editing overload ran.
    ''' </summary>
    Private m_Zone As clsZone = Nothing
    Private m_CurrentView As eView2D = eView2D.Plan
    ''' <summary>
    ''' Written by cmdOK_Click just before TransferZoneDimensionsToZone reads it, so that order must
    ''' be kept.
    ''' </summary>
    Private m_ApexDistanceFromWall As Single = 0.0F

    Sub New()
        MyBase.New()
        InitializeComponent()
        HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub

    ''' <summary>
    ''' Returns the edited clone, never the zone passed to Initialize, so the original stays
    ''' unchanged until the caller adopts this one.
    ''' </summary>
    Public ReadOnly Property Zone() As clsZone
        Get
            Return m_Zone
        End Get
    End Property


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' Name checks run only when creating, because the name box is disabled while editing.
            If Not (m_EditZoneDimensionsMode) Then  'yf 930
                If IsExistingZoneNameInMemory(txtZoneName.Text) = False Then
                    If txtZoneName.Text <> "" Then
                    Else
                        ReportError("Zone name cannot be blank.")
                        txtZoneName.Focus()
                        Exit Sub
                    End If
                Else ' Zone name already exists
                    ReportError("Zone name already exists. Please select another")
                    txtZoneName.Focus()
                    Exit Sub
                End If
            End If

            ' Applies in both modes, unlike the name checks above.
            If nudApexHeight.Value <= 0 Then
                ReportError("Apex Height must be greater than zero")
                Exit Sub
            End If

            'Convert values to irregular polygon form. Do so cautiously. 
            Dim sngMaxHoriz As Single
            Dim sngMaxVert As Single
            Dim sngDistanceFromWall As Single
            sngDistanceFromWall = SafeCSng(nudApexDistanceFromWall.Value, False)
            sngMaxHoriz = SafeCSng(nudWidth.Value, False)
            sngMaxVert = SafeCSng(nudHeight.Value, False)

            ' The apex distance is limited to half the width for a horizontal apex and half the
            ' height otherwise. For example, with width 10, a distance of 6 is rejected, while
            ' exactly 5 is nudged to 4.9999, so later steps always get a value strictly below
            ' half.
            If optHorizontal.Checked = True Then
                If sngDistanceFromWall > (sngMaxHoriz / 2) Then
                    ReportError("The Distance From Walls value you have defined is greater than half the horizontal length of the zone. Please rectify this and try again.")
                    Exit Sub
                ElseIf sngDistanceFromWall = (sngMaxHoriz / 2) Then
                    sngDistanceFromWall = sngDistanceFromWall - 0.0001F 'y1089
                End If
            Else
                If sngDistanceFromWall > (sngMaxVert / 2) Then
                    ReportError("The Distance From Walls value you have defined is greater than half the vertical length of the zone. Please rectify this and try again.")
                    Exit Sub
                ElseIf sngDistanceFromWall = (sngMaxVert / 2) Then
                    sngDistanceFromWall = sngDistanceFromWall - 0.0001F 'y1089
                End If
            End If

            ' The globals set here also seed the controls on the next create-mode Initialize call.
            If Not (m_EditZoneDimensionsMode) Then
                'store variables globally (for Zone.Polygon.Draw or for creating sandards)

                'always store user m dims globally or 0
                g_ZoneDepth = SafeCSng(nudApexHeight.Value, False)
                g_ZonePlane = SafeCSng(nudStartpoint.Value, False)
                g_PolygonWidth = SafeCSng(nudWidth.Value, False)
                g_PolygonHeight = SafeCSng(nudHeight.Value, False)
                g_RoofApexDistanceFromWalls = sngDistanceFromWall
                g_bHorizontalRoofApex = optHorizontal.Checked

                Me.Hide()
                Me.Tag = "OK"
            Else
                'Ok button pressed for editing zone dimensions mode

                If OpeningsSurfacePartsTSCOnSurfaceWarningsIgnoredForEditingZoneDimensions(Me) = False Then Exit Sub 'y711
                ' Only the clone loses its openings, surface parts and TSC; the caller's zone
                ' keeps them.
                Me.m_Zone.RemoveOpeningsAndSurfacePartsAndTSCOnSurface()
                ' Must be set before the transfer below, which reads this field rather than the
                ' control.
                m_ApexDistanceFromWall = sngDistanceFromWall
                TransferZoneDimensionsToZone()

                Me.Tag = "OK" 'Y751
                Me.Hide()
            End If

        Catch ex As Exception
            ' Any failure is shown in a message box and the form stays open with Tag unchanged.
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the global immediately, not on OK, so pressing Cancel does not restore its previous
    ''' value.
    ''' </summary>
    Private Sub chkUnheatedSpace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUnheatedSpace.CheckedChanged
        If chkUnheatedSpace.Checked = True Then
            g_bUnheatedZone = True
        Else
            g_bUnheatedZone = False
        End If
    End Sub

    ''' <summary>
    ''' The edit-mode title reads m_Zone, so m_Zone must already be set when pForEditing is True.
    ''' </summary>
    Private Sub SetControls(ByVal pForEditing As Boolean)
        If pForEditing = True Then
            Me.Text = String.Format("Edit Dimensions of {0} Zone", GetTextForEnum_eZoneCreationType(m_Zone.ZoneCreationType, True))
        Else
            Me.Text = "Zone Settings"
        End If
        txtZoneName.Enabled = Not pForEditing
        chkUnheatedSpace.Visible = Not pForEditing
    End Sub

    ''' <summary>
    ''' Create-mode setup; assigning a NumericUpDown Value outside its Minimum and Maximum throws,
    ''' so the globals must lie within the control ranges.
    ''' </summary>
    Public Sub Initialize(ByVal sZoneName As String)
        'Standard initialization when Zone.Polygon Option chosen

        'initialise
        m_EditZoneDimensionsMode = False
        SetControls(m_EditZoneDimensionsMode)
        nudApexHeight.Value = g_ZoneDepth
        nudStartpoint.Value = g_ZonePlane
        nudApexDistanceFromWall.Value = g_RoofApexDistanceFromWalls
        ' Resets the global to True on every create-mode setup.
        g_bUnheatedZone = True

        If g_bHorizontalRoofApex = True Then
            optHorizontal.Checked = True
        Else
            optVerticalApex.Checked = True
        End If

        nudHeight.Value = g_PolygonHeight
        nudWidth.Value = g_PolygonWidth

        txtZoneName.Text = sZoneName
        txtZoneName.Focus()
    End Sub

    ''' <summary>
    ''' Edit-mode setup; the controls show the clone's stored dimensions, converted from abstract
    ''' units to metres.
    ''' </summary>
    Public Sub Initialize(ByVal pZone As clsZone, _
                          ByVal pTransforms As clsTransforms, _
                          ByVal pCurrentView As eView2D, _
                          ByVal pLayerNumber As Integer)
        'A clone is created from which the dimensions values are taken. 
        'This allows the clone to be checked for drawing surfaces.

        Dim polyhedron As clsPolyhedron
        Dim oMinPoint As cls3DCoord = Nothing
        Dim oMaxPoint As cls3DCoord = Nothing

        ' Later changes go to the clone, so cancelling leaves pZone untouched.
        m_Zone = CloneZone(pTransforms, pZone, pLayerNumber)
        m_Zone.RemoveOpeningsAndSurfacePartsAndTSCOnSurface()
        m_EditZoneDimensionsMode = True
        SetControls(m_EditZoneDimensionsMode)
        txtZoneName.Text = pZone.Name
        m_CurrentView = pCurrentView

        'get MBB (metric) coords
        polyhedron = m_Zone.Polyhedron

        ' The bounding box's lowest Z gives the start plane shown in nudStartpoint.
        GetBoundingBox(polyhedron.Vertices, oMinPoint, oMaxPoint)
        nudStartpoint.Value = ConvertAbstractToMetres(oMinPoint.Z)
        nudApexHeight.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimZ)
        nudApexDistanceFromWall.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimRoofApexFromWall)

        'get largest dims of external boundary
        nudWidth.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimX)
        nudHeight.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimY)

        'find out whether could be horizontal roof
        Select Case m_Zone.ZoneRoofApexOrientation
            ' A zone with no defined apex orientation is shown as horizontal, just like an X
            ' orientation.
            Case eZoneRoofApexOrientation.UNDEFINED
                optHorizontal.Checked = True
            Case eZoneRoofApexOrientation.X
                optHorizontal.Checked = True
            Case eZoneRoofApexOrientation.Y
                optVerticalApex.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Converts the control values to abstract units, builds a rectangle at the old bounding box's
    ''' minimum X and Y using the new width and height, and then gets the apex points and parapet
    ''' flag from CalcRoofSettings. Finally, it asks the clone to rebuild its polyhedron as a roof
    ''' from these values.
    ''' </summary>
    Private Sub TransferZoneDimensionsToZone()
        Dim polyhedron As clsPolyhedron
        Dim oPointF1 As PointF
        Dim oPointF2 As PointF
        Dim sngRoofDepth As Single
        Dim sngApexOffsetFromWall As Single
        Dim sngVertDimAbs As Single
        Dim sngHorizDimAbs As Single
        Dim sngPlaneAbs As Single
        Dim oMinPoint As cls3DCoord = Nothing
        Dim oMaxPoint As cls3DCoord = Nothing
        Dim polygonvertex() As PointF
        Dim bHorizontalApex As Boolean

        'get gable apex
        polyhedron = m_Zone.Polyhedron

        sngRoofDepth = 0.0
        sngHorizDimAbs = 0.0
        sngVertDimAbs = 0.0

        ' Reads each control's Text instead of Value and passes it through SafeCSng before
        ' converting from metres.
        sngHorizDimAbs = ConvertMetresToAbstract(SafeCSng(nudWidth.Text, False))
        sngVertDimAbs = ConvertMetresToAbstract(SafeCSng(nudHeight.Text, False))
        sngRoofDepth = ConvertMetresToAbstract(SafeCSng(nudApexHeight.Text, False))
        sngPlaneAbs = ConvertMetresToAbstract(SafeCSng(nudStartpoint.Text, False))
        sngApexOffsetFromWall = ConvertMetresToAbstract(m_ApexDistanceFromWall)

        ' Sized for the four corners of the rectangle, indices 0 to 3.
        ReDim polygonvertex(3)

        bHorizontalApex = optHorizontal.Checked 'Y676 set from form

        'get RegularPolygon values
        sngRoofDepth = sngRoofDepth
        sngHorizDimAbs = sngHorizDimAbs
        sngVertDimAbs = sngVertDimAbs


        'get MBB (Abstract) coords
        GetBoundingBox(polyhedron.Vertices, oMinPoint, oMaxPoint)

        'make Regular Polygon
        CreateRectangle(oMinPoint.X, oMinPoint.Y, _
                        sngHorizDimAbs, sngVertDimAbs, polygonvertex)

        'Get the apex coords from the Regular Polygon, the result depending upon orientation
        Dim bParapet As Boolean = False
        ' The two apex points and bParapet filled here are passed straight on to
        ' RecreatePolyhedron_Roof together with the apex offset.
        CalcRoofSettings(polygonvertex, sngApexOffsetFromWall, bHorizontalApex, _
                                       sngHorizDimAbs, sngVertDimAbs, oPointF1, oPointF2, _
                                       bParapet)

        'Now change the zone polyhedron  to result of roof ridge splitting the existing polyhedron
        m_Zone.RecreatePolyhedron_Roof(m_CurrentView, _
                                        polygonvertex, _
                                        sngRoofDepth, _
                                        sngPlaneAbs, _
                                        bHorizontalApex, oPointF1, oPointF2, _
                                        bParapet, sngApexOffsetFromWall)
    End Sub

    ''' <summary>
    ''' Tag marks the result for the caller; hiding the form keeps the instance available to be
    ''' read.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Tag = "Cancel"
        Me.Hide()
    End Sub
End Class
