' Collects zone settings in one of two modes: creating a new zone or editing the dimensions of an
' existing one. The Initialize overload the caller uses sets m_EditZoneDimensionsMode, and
' cmdOK_Click reads that flag to choose its path. The outcome goes back through Me.Tag ("OK" or
' "Cancel") with the form hidden rather than closed, so the caller can still read Tag and Zone
' afterwards. Creation mode writes its results to the globals g_ZoneDepth, g_ZonePlane and
' g_bUnheatedZone. Edit mode changes only a clone of the zone, which it rebuilds through
' TransferZoneDimensionsToZone.
Option Explicit On 

Public Class frmZoneSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by whichever Initialize overload was called last; True sends OK through the rebuild path
    ''' instead of the name checks.
    ''' </summary>
    Private m_EditZoneDimensionsMode As Boolean = False
    ''' <summary>
    ''' The cloned zone being edited; Nothing until the editing Initialize has run.
    ''' </summary>
    Private m_Zone As clsZone = Nothing
    ''' <summary>
    ''' Chooses how the depth, width and height spinners map onto the x, y and z axes; only the
    ''' editing Initialize assigns it.
    ''' </summary>
    Private m_CurrentView As eView2D = eView2D.Plan

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Each form in the project that displays Help should set its 
        'HelpNamespace Property with the path and name of the project's Help file.
        'This is especially important since this project uses a 
        'non-default Help file name.
        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

#Region "Declarations and properties"

    ''' <summary>
    ''' Returns the edited clone, not the zone passed to Initialize, so the caller's original stays
    ''' untouched unless it takes this one.
    ''' </summary>
    Public ReadOnly Property Zone() As clsZone
        Get
            Zone = m_Zone
        End Get
    End Property

#End Region

    ''' <summary>
    ''' In creation mode the checks run in order: depth, then a duplicate name, then a blank name.
    ''' Tag becomes "OK" only when all three pass; otherwise the form stays open.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            If Not m_EditZoneDimensionsMode Then
                If (nudDepth.Value <> 0) Then
                    If Not IsExistingZoneNameInMemory(txtZoneName.Text) Then
                        If (txtZoneName.Text <> "") Then
                            Me.Tag = "OK"
                            Me.Hide()
                        Else
                            Call ReportError("Zone name cannot be blank.")
                            txtZoneName.Focus()
                        End If
                    Else
                        Call ReportError("Zone name already exists. Please select another")
                        txtZoneName.Focus()
                    End If
                Else
                    Call ReportError("Depth cannot be zero")
                End If

                ' These lines run after validation whether it passed or not; the creation
                ' Initialize reads them back, so the next dialog starts from these values.
                g_ZoneDepth = nudDepth.Value
                g_ZonePlane = nudStartpoint.Value
            Else

                ' If the user does not accept the warnings, the form stays open and the clone is
                ' left as it was.
                If Not OpeningsSurfacePartsTSCOnSurfaceWarningsIgnoredForEditingZoneDimensions(Me) Then Exit Sub
                m_Zone.RemoveOpeningsAndSurfacePartsAndTSCOnSurface()

                TransferZoneDimensionsToZone()

                Me.Tag = "OK"
                Me.Hide()
            End If
        Catch ex As Exception
            ' Tag is not set here, so a failure leaves the form open for another try.
            Call ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Editing locks the name and hides the unheated option; width and height appear only for
    ''' rectangular zones. In Plan the extruded depth is the vertical size. Left and Right label it
    ''' as the view's width, and Front and every other view label it as the length.
    ''' </summary>
    Private Sub SetControls(ByVal pView2D As eView2D, ByVal pRectangular As Boolean, ByVal pForEditing As Boolean)
        If pForEditing Then
            Me.Text = String.Format("Edit Dimensions of {0} Zone", GetTextForEnum_eZoneCreationType(m_Zone.ZoneCreationType, True))
        Else
            Me.Text = "Zone Settings"
        End If

        txtZoneName.Enabled = Not pForEditing
        chkUnheatedZone.Visible = Not pForEditing
        nudWidth.Visible = pRectangular
        nudHeight.Visible = pRectangular
        lblHeight.Visible = pRectangular
        lblHeightMetres.Visible = pRectangular
        lblWidth.Visible = pRectangular
        lblWidthMetres.Visible = pRectangular

        If pView2D = eView2D.Plan Then
            lblDepth.Text = "Zone Height"
            lblWidth.Text = "Zone Width"
            lblHeight.Text = "Zone Length"
        ElseIf pView2D = eView2D.Left Then
            lblDepth.Text = "Zone Depth (Width in current view)"
            lblWidth.Text = "Zone Length"
            lblHeight.Text = "Zone Height"
        ElseIf pView2D = eView2D.Front Then
            lblDepth.Text = "Zone Depth (Length in current view)"
            lblWidth.Text = "Zone Width"
            lblHeight.Text = "Zone Height"
        ElseIf pView2D = eView2D.Right Then
            lblDepth.Text = "Zone Depth (Width in current view)"
            lblWidth.Text = "Zone Length"
            lblHeight.Text = "Zone Height"
        Else
            lblDepth.Text = "Zone Depth (Length in current view)"
            lblWidth.Text = "Zone Width"
            lblHeight.Text = "Zone Height"
        End If

    End Sub

    ''' <summary>
    ''' Clones pZone, strips the clone's openings, surface parts and TSC, then fills the spinners
    ''' from the clone's bounding box and abstract dimensions. The start point depends on the view:
    ''' minimum z for Plan, minimum x for Left, maximum x for Right, negated maximum y for Front and
    ''' negated minimum y for Back. For example, Front with a maximum y of 5 starts from -5 before
    ''' it is converted to metres.
    ''' </summary>
    Public Sub Initialize(ByVal pZone As clsZone, ByVal pTransforms As clsTransforms, ByVal pCurrentView As eView2D, ByVal pLayerNumber As Integer)
        ' Any creation type other than Rectangular hides the width and height spinners.
        Dim bRectangle As Boolean = pZone.ZoneCreationType = eZoneCreationType.Rectangular
        txtZoneName.Text = pZone.Name
        m_CurrentView = pCurrentView
        m_Zone = CloneZone(pTransforms, pZone, pLayerNumber)
        m_Zone.RemoveOpeningsAndSurfacePartsAndTSCOnSurface()
        m_EditZoneDimensionsMode = True
        SetControls(pCurrentView, bRectangle, m_EditZoneDimensionsMode)

        Dim bbMaxCoord As cls3DCoord = Nothing
        Dim bbMinCoord As cls3DCoord = Nothing
        With m_Zone.Polyhedron
            GetBoundingBox(.Vertices, bbMinCoord, bbMaxCoord)
            Select Case pCurrentView
                Case eView2D.Plan
                    nudStartpoint.Value = ConvertAbstractToMetres(bbMinCoord.z)
                    nudDepth.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimZ)
                    nudWidth.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimX)
                    nudHeight.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimY)
                Case eView2D.Left
                    nudStartpoint.Value = ConvertAbstractToMetres(bbMinCoord.x)
                    nudDepth.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimX)
                    nudWidth.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimY)
                    nudHeight.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimZ)
                Case eView2D.Front
                    nudStartpoint.Value = ConvertAbstractToMetres(-bbMaxCoord.y)
                    nudDepth.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimY)
                    nudWidth.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimX)
                    nudHeight.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimZ)
                Case eView2D.Right
                    nudStartpoint.Value = ConvertAbstractToMetres(bbMaxCoord.x)
                    nudDepth.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimX)
                    nudWidth.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimY)
                    nudHeight.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimZ)
                Case eView2D.Back
                    nudStartpoint.Value = ConvertAbstractToMetres(-bbMinCoord.y)
                    nudDepth.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimY)
                    nudWidth.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimX)
                    nudHeight.Value = ConvertAbstractToMetres(m_Zone.ZoneAbstractDimZ)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' A creation type other than Freehand or Rectangular gets no rebuild, even though cmdOK_Click
    ''' has already removed the openings.
    ''' </summary>
    Private Sub TransferZoneDimensionsToZone()
        Select Case m_Zone.ZoneCreationType
            Case eZoneCreationType.Freehand
                TransferZoneDimensionsToZone_Freehand()
            Case eZoneCreationType.Rectangular
                TransferZoneDimensionsToZone_Rectangular()
        End Select
    End Sub

    ''' <summary>
    ''' Reads the spinner text and converts it from metres to abstract units. It then builds a
    ''' four-point rectangle in the current view's 2D coordinates, anchored at the bounding-box
    ''' corner, and rebuilds the polyhedron from that rectangle plus the depth and start plane.
    ''' </summary>
    Private Sub TransferZoneDimensionsToZone_Rectangular()
        Dim x As Single = 0
        Dim y As Single = 0
        Dim z As Single = 0

        With m_Zone.Polyhedron
            'Get the dimensions from the form 
            Dim polygonWidth As Single = ConvertMetresToAbstract(SafeCSng(Me.nudWidth.Text, False))
            Dim polygonHeight As Single = ConvertMetresToAbstract(SafeCSng(Me.nudHeight.Text, False))
            Dim polygonDepth As Single = ConvertMetresToAbstract(SafeCSng(Me.nudDepth.Text, False))
            Dim polygonStartPlane As Single = ConvertMetresToAbstract(SafeCSng(Me.nudStartpoint.Text, False))

            Dim PolygonFirstP_Abstract(0 To 3) As PointF

            Dim bbMaxCoord As cls3DCoord = Nothing
            Dim bbMinCoord As cls3DCoord = Nothing
            Dim StartPlaneY As Single

            GetBoundingBox(.Vertices, bbMinCoord, bbMaxCoord)
            ' Used only by the side views as the vertical anchor. The top edge moves by the change
            ' in height and is negated for the 2D axis. For example, an old top of 10,
            ' ZoneAbstractDimZ of 10 and a new height of 8 give 10 - 2 = 8, which becomes -8.
            StartPlaneY = -(bbMaxCoord.z - (m_Zone.ZoneAbstractDimZ - polygonHeight))

            Select Case m_CurrentView
                Case Is = eView2D.Plan
                    z = polygonDepth
                    x = polygonWidth
                    y = polygonHeight
                    CreateRectangle(bbMinCoord.x, bbMinCoord.y, x, y, PolygonFirstP_Abstract)
                Case Is = eView2D.Left
                    x = polygonDepth
                    y = polygonWidth
                    z = polygonHeight
                    CreateRectangle(bbMinCoord.y, StartPlaneY, y, z, PolygonFirstP_Abstract)
                Case Is = eView2D.Front
                    y = polygonDepth
                    x = polygonWidth
                    z = polygonHeight
                    CreateRectangle(bbMinCoord.x, StartPlaneY, x, z, PolygonFirstP_Abstract)
                Case Is = eView2D.Right
                    x = polygonDepth
                    y = polygonWidth
                    z = polygonHeight
                    CreateRectangle(bbMinCoord.y, StartPlaneY, y, z, PolygonFirstP_Abstract)
                Case Is = eView2D.Back
                    y = polygonDepth
                    x = polygonWidth
                    z = polygonHeight
                    ' Back mirrors the horizontal axis, so the anchor is the negated maximum x
                    ' instead of the minimum x.
                    CreateRectangle(-bbMaxCoord.x, StartPlaneY, x, z, PolygonFirstP_Abstract)
            End Select

            'Pass new dimensions and old first point
            m_Zone.RecreatePolyhedron_Rectangular_Freehand(m_CurrentView, PolygonFirstP_Abstract, polygonDepth, polygonStartPlane)
        End With
    End Sub

    ''' <summary>
    ''' Keeps the existing freehand outline and changes only the extrusion depth and start plane.
    ''' The width and height spinners are hidden in this case and are not read.
    ''' </summary>
    Private Sub TransferZoneDimensionsToZone_Freehand()
        With m_Zone.Polyhedron
            'Get the dimensions from the form 
            Dim polygonDepth As Single = ConvertMetresToAbstract(SafeCSng(Me.nudDepth.Text, False))
            Dim polygonStartPlane As Single = ConvertMetresToAbstract(SafeCSng(Me.nudStartpoint.Text, False))

            Dim PolygonPoints_Abstract() As PointF
            Dim zoneVerticesPoint2DList As ArrayList = New ArrayList
            .FillPoint2DArrInArrayListForFreehandPolygon(m_Zone, zoneVerticesPoint2DList)
            ' The ArrayList holds boxed points, so ToArray with the element type is needed before
            ' the cast to PointF().
            PolygonPoints_Abstract = CType(zoneVerticesPoint2DList.ToArray(GetType(PointF)), PointF())

            'Pass new dimensions 
            m_Zone.RecreatePolyhedron_Rectangular_Freehand(m_CurrentView, PolygonPoints_Abstract, polygonDepth, polygonStartPlane)
        End With
    End Sub

    ''' <summary>
    ''' Creation mode starts depth and start plane from the globals saved by the last OK and clears
    ''' the unheated flag. Width and height are converted only for rectangles and default to 0.
    ''' </summary>
    Public Sub Initialize(ByVal sZoneName As String, ByVal Transforms As clsTransforms, ByVal bRectangle As Boolean, ByVal pCurrentView As eView2D, Optional ByVal Width As Single = 0, Optional ByVal height As Single = 0)
        m_EditZoneDimensionsMode = False

        txtZoneName.Focus()

        SetControls(pCurrentView, bRectangle, m_EditZoneDimensionsMode)

        txtZoneName.Text = sZoneName
        nudDepth.Value = g_ZoneDepth
        nudStartpoint.Value = g_ZonePlane
        ' Clearing the global here keeps an earlier zone's unheated choice from carrying over;
        ' setting Checked to False below raises the handler only if the box was ticked.
        g_bUnheatedZone = False
        chkUnheatedZone.Checked = False
        If bRectangle Then
            nudWidth.Text = Transforms.ConvertTransformAbstractToMetres(Width)
            nudHeight.Text = Transforms.ConvertTransformAbstractToMetres(height)
        End If
    End Sub

    ''' <summary>
    ''' Writes the global the moment the box changes, so Cancel does not undo it.
    ''' </summary>
    Private Sub chkUnheatedZone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUnheatedZone.CheckedChanged
        If chkUnheatedZone.Checked Then
            g_bUnheatedZone = True
        Else
            g_bUnheatedZone = False
        End If
    End Sub

    ''' <summary>
    ''' Hides instead of closing, so the caller can still read Tag; the clone and globals are left
    ''' as they were.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Tag = "Cancel"
        Me.Hide()
    End Sub

End Class
