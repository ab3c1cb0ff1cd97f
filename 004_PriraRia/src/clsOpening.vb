''' <summary>
''' Represents one window or door on a surface and handles its geometry, settings, drawing,
''' 3D-viewer data and persistence. An opening works in one of two modes. A whole-surface opening
''' uses the inherited m_Polygon, built as a clsPolygonOpening. A surface-part opening uses
''' m_GpcPolygon, and area and bounding rectangle switch on OpeningObjectType to pick the source.
''' Most thermal and shading properties pass straight through to OpeningSettings, so that object
''' must exist before they are touched. Serialize always writes the current layout, while
''' Deserialize reads the same order but gates each block on g_VersionNumber. Draw classifies the
''' opening as overlapping, off-surface or normal, and stores the result in shared flags.
''' </summary>
Public Class clsOpening
    Inherits clsObjectBase

    ''' <summary>
    ''' Kind of opening. The OpeningType setter maps Window to the Window polygon type and any other
    ''' value to Door.
    ''' </summary>
    Public Enum eOpeningType
        Window
        Door
    End Enum

    ''' <summary>
    ''' Mode of the opening, written to the stream as part of serialization. WholeSurfaceOpening
    ''' takes geometry from the base-class polygon; SurfacePartOpening takes it from m_GpcPolygon.
    ''' </summary>
    Public Enum eOpeningObjectType As Integer
        WholeSurfaceOpening = 0
        SurfacePartOpening = 1
    End Enum

#Region "Member variables"

    ''' <summary>
    ''' No constructor here assigns this, so it starts as Window, the enum's first value. That is
    ''' the type the constructors pass to clsPolygonOpening through Me.OpeningType.
    ''' </summary>
    Private m_OpeningType As eOpeningType

    'Doors and Windows
    Private m_ConstructionOrGlassName As String = ""
    ''' <summary>
    ''' Many properties dereference this without a null check. After CleanUp sets it to Nothing,
    ''' reading or writing them throws a NullReferenceException.
    ''' </summary>
    Public OpeningSettings As clsOpeningSettings = Nothing
    ''' <summary>
    ''' Refreshed by Draw and OpeningIsOffSurface, and also persisted through Serialize and
    ''' Deserialize.
    ''' </summary>
    Protected m_bOffSurface As Boolean = False

#End Region

#Region "Openings and Doors 3D Viewer"
    'OpeningsAndDoors3DTrianglesFor3DViewer : array contains 3D vertices information for the triangles that draw each window and each door.
    'We only need to construct and draw triangles for windows and door. 
    'One window or door requires 2 triangles
    Private m_Opening3DTrianglesFor3DViewer As New ArrayList 'Cartesian coordinates 
    ''' <summary>
    ''' Unlike the triangle list, this list is replaced wholesale each time
    ''' AddWindowsAndDoors3DVerticesFor3DViewer runs.
    ''' </summary>
    Private m_Opening3DVerticesFor3DViewer As New ArrayList 'Cartesian coordinates 
#End Region

#Region "Window override"
    ''' <summary>
    ''' When set, this opening is excluded from overlap tests. For windows it also switches GetArea
    ''' in part mode and forces a user-input aspect ratio.
    ''' </summary>
    Private m_bOverrideWindow As Boolean = False
    ''' <summary>
    ''' Area returned by GetArea for a part-mode override window, in place of the area measured from
    ''' the polygon.
    ''' </summary>
    Private m_OverrideWindowAreaForSurfacePart As Single = 0

#End Region

#Region "Surface Parts V2"
    Private m_OpeningObjectType As eOpeningObjectType
    ''' <summary>
    ''' Holds coordinates in abstract space scaled by ABSTRACT_SPACE_SCALING on each axis, which is
    ''' why GetArea divides its area by the square of that constant.
    ''' </summary>
    Private m_GpcPolygon As New GpcWrapper.Polygon

    Public NameOfOpeningOnPart As String = ""

    ''' <summary>
    ''' Selects whether base width and height are used as-is (x) or swapped (y). Files older than
    ''' version 56 keep this initial value of x.
    ''' </summary>
    Public SurfacePolyOrientation As GpcWrapper.Polygon.ePolygonOrientation = GpcWrapper.Polygon.ePolygonOrientation.x

    ''' <summary>
    ''' Stays -1 until a constructor draws the next ID from UNIQUEID_GetNext_OPENING. Deserialize
    ''' overwrites it only for version 46 and later.
    ''' </summary>
    Private m_UniqueID As Long = -1
    ''' <summary>
    ''' Starts at -1 and changes only through its property or Deserialize for version 46 and later.
    ''' </summary>
    Private m_UniqueIDFromWholeSurfaceBase As Long = -1

    ''' <summary>
    ''' When True and the window is not overridden, AspectRatioForCalc uses the measured ratio
    ''' instead of m_AspectRatioUserInput.
    ''' </summary>
    Private m_AspectRatioUseDefault As Boolean = True
    Private m_AspectRatioUserInput As Double = 0.0

#End Region

    '=========================================================
    Public Sub UpdateSurfaceOrientation(ByVal pSurfaceOrientation As Integer)
        ' The integer is cast without a range check. A value matching neither x nor y makes
        ' GetWidthInMetres and GetHeightInMetres both return 0.
        SurfacePolyOrientation = CType(pSurfaceOrientation, GpcWrapper.Polygon.ePolygonOrientation)
    End Sub

    '=========================================================
    Public Overrides Function GetWidthInMetres() As Single
        Dim returnValue As Single = 0.0F

        ' With orientation y the base height is reported as the width. For example, a base width
        ' of 2 and height of 1 yields a width of 1.
        Select Case SurfacePolyOrientation
            Case GpcWrapper.Polygon.ePolygonOrientation.x
                returnValue = MyBase.GetWidthInMetres()
            Case GpcWrapper.Polygon.ePolygonOrientation.y
                returnValue = MyBase.GetHeightInMetres()
        End Select

        Return returnValue
    End Function

    '=========================================================
    Public Overrides Function GetHeightInMetres() As Single
        Dim returnValue As Single = 0.0F

        ' Mirrors GetWidthInMetres, so under orientation y the base width becomes the height. Any
        ' other orientation leaves the result at 0.
        Select Case SurfacePolyOrientation
            Case GpcWrapper.Polygon.ePolygonOrientation.x
                returnValue = MyBase.GetHeightInMetres()
            Case GpcWrapper.Polygon.ePolygonOrientation.y
                returnValue = MyBase.GetWidthInMetres()
        End Select

        Return returnValue
    End Function

    Public Overloads Overrides Function GetBoundingAbstractRectangle() As System.Drawing.RectangleF
        ' Whole-surface openings use the inherited geometry. Part openings take the rectangle from
        ' the Gpc polygon, so the two modes never mix sources.
        If Me.OpeningObjectType = eOpeningObjectType.WholeSurfaceOpening Then
            Return MyBase.GetBoundingAbstractRectangle()
        Else
            Return m_GpcPolygon.GetBoundingAbstractRectangle()
        End If
    End Function

#Region "Surface Parts V2"
    '=========================================================
    Public Property UniqueID() As Long
        Get
            Return m_UniqueID
        End Get
        Set(ByVal value As Long)
            m_UniqueID = value
        End Set
    End Property

    '=========================================================
    Public Property UniqueIDFromWholeSurfaceBase() As Long
        Get
            Return m_UniqueIDFromWholeSurfaceBase
        End Get
        Set(ByVal value As Long)
            m_UniqueIDFromWholeSurfaceBase = value
        End Set
    End Property

    '=========================================================
    Public Property AspectRatioUseDefault() As Boolean
        Get
            Return m_AspectRatioUseDefault
        End Get
        Set(ByVal value As Boolean)
            m_AspectRatioUseDefault = value
        End Set
    End Property

    '=========================================================
    Public Property AspectRatioUserInput() As Double
        Get
            Return m_AspectRatioUserInput
        End Get
        Set(ByVal value As Double)
            m_AspectRatioUserInput = value
        End Set
    End Property

    '=========================================================
    Public ReadOnly Property AspectRatioDefault() As Double
        Get
            Return GetAspectRatio()
        End Get
    End Property

    '=========================================================
    Public Overrides Function GetAspectRatio() As Double

        ' Both dimensions already include any orientation swap, so the ratio follows the surface
        ' orientation.
        Dim width As Single = GetWidthInMetres()
        Dim height As Single = GetHeightInMetres()

        ' Height over width. A width of 2 and a height of 1.5 give 0.75.
        Return Div(height, width)

    End Function

    '=========================================================
    Public ReadOnly Property AspectRatioForCalc() As Double
        Get
            Dim returnValue As Double = 0

            ' An override window always falls to AspectRatioUserInput, even when
            ' AspectRatioUseDefault is still True. This checks the raw OverrideWindow flag, not
            ' IsOverrideWindow.
            If AspectRatioUseDefault And Not OverrideWindow Then
                'Windows only; doors aspect ratio is always the default
                returnValue = AspectRatioDefault
            Else
                returnValue = AspectRatioUserInput
            End If

            Return returnValue
        End Get
    End Property

    '=========================================================
    Public Function IsOverrideWindow() As Boolean
        ' Both conditions must hold, so a door whose override flag is set still reports False
        ' here, though OverrideWindow would report True.
        Return m_OpeningType = eOpeningType.Window And m_bOverrideWindow
    End Function

    '=========================================================
    Public ReadOnly Property OverrideWindowAreaForSurfacePart() As Single
        Get
            Return m_OverrideWindowAreaForSurfacePart
        End Get
    End Property

#End Region

    '=========================================================
    Public Sub CleanUp()
        ' Releases owned objects and sets their fields to Nothing. Afterwards the delegating
        ' properties, GetArea in part mode and Serialize all fail until new objects are assigned.
        MyBase.CleanUp()

        m_ConstructionOrGlassName = Nothing

        If Not (OpeningSettings Is Nothing) Then
            OpeningSettings.CleanUp()
        End If
        OpeningSettings = Nothing

        If Not (m_Opening3DTrianglesFor3DViewer Is Nothing) Then
            m_Opening3DTrianglesFor3DViewer.Clear()
        End If
        m_Opening3DTrianglesFor3DViewer = Nothing

        If Not (m_Opening3DVerticesFor3DViewer Is Nothing) Then
            m_Opening3DVerticesFor3DViewer.Clear()
        End If
        m_Opening3DVerticesFor3DViewer = Nothing

        If Not (m_GpcPolygon Is Nothing) Then
            m_GpcPolygon.CleanUp()
        End If
        m_GpcPolygon = Nothing

    End Sub

#Region "Surface Parts V2"

    '=========================================================
    Public ReadOnly Property GpcPolygon() As GpcWrapper.Polygon
        Get
            Return m_GpcPolygon
        End Get
    End Property

    '=========================================================
    Public ReadOnly Property OpeningObjectType() As eOpeningObjectType
        Get
            Return m_OpeningObjectType
        End Get
    End Property

    '=========================================================
    Public Function GetArea() As Single

        Dim returnValue As Single = 0.0F

        ' A whole-surface opening defers to the base class. A part opening uses its Gpc polygon
        ' unless it is an override window. Any other enum value returns 0.
        If Me.OpeningObjectType = eOpeningObjectType.WholeSurfaceOpening Then
            'Assume surface is NOT overridden (since the base class GetArea() function will handle / flag that)
            returnValue = MyBase.GetArea()
        ElseIf Me.OpeningObjectType = eOpeningObjectType.SurfacePartOpening Then
            If Not IsOverrideWindow() Then
                ' Converts abstract area to square metres. A polygon whose abstract area is 2 ×
                ' ABSTRACT_SPACE_SCALING² gives 2.
                returnValue = CSng(m_GpcPolygon.GetArea() / (ABSTRACT_SPACE_SCALING * ABSTRACT_SPACE_SCALING))
            Else
                ' Override windows report the stored area, even if the Gpc polygon has a different
                ' shape or is empty.
                returnValue = m_OverrideWindowAreaForSurfacePart
            End If
        End If

        Return returnValue
    End Function

    '=========================================================
    Public Sub SetOpeningToPartMode(ByVal pGpcPolygon As GpcWrapper.Polygon)

        ' Switching to part mode changes the source of GetArea and GetBoundingAbstractRectangle at
        ' once. Passing Nothing gives an empty polygon, and any other input is stored as
        ' pGpcPolygon.Clone rather than the caller's instance.
        m_OpeningObjectType = eOpeningObjectType.SurfacePartOpening

        If pGpcPolygon Is Nothing Then
            m_GpcPolygon = New GpcWrapper.Polygon
        Else
            m_GpcPolygon = pGpcPolygon.Clone
        End If

        'dummy value so that no crash in set layer when polygon is nothing
        Dim dummyAbstractPoints() As PointF = New PointF() {New PointF(0, 0)}
        ' The previous opening polygon is cleaned up only when it is a clsPolygonOpening. A
        ' one-point placeholder at the origin then replaces it, and its type comes from the
        ' current OpeningType.
        If Not (m_Polygon Is Nothing) AndAlso TypeOf (m_Polygon) Is clsPolygonOpening Then
            CType(m_Polygon, clsPolygonOpening).CleanUp()
        End If
        m_Polygon = Nothing
        ' Uses the main form's global transforms, since this method receives none.
        m_Polygon = New clsPolygonOpening(g_MainForm.Transforms, dummyAbstractPoints, Me.OpeningType, True)

    End Sub

    '=========================================================
    Public Sub SetOpeningToPartModeOverrideWindow(ByVal pGpcPolygon As GpcWrapper.Polygon, ByVal pOverrideWindowArea As Single, ByVal pOverrideWindowAspectRatio As Single)

        ' All fields are set before SetOpeningToPartMode runs, so the placeholder polygon it
        ' creates is built with the Window type. Setting m_OpeningType directly avoids the
        ' OpeningType setter, which would touch the old polygon.
        m_OverrideWindowAreaForSurfacePart = pOverrideWindowArea

        m_OpeningType = eOpeningType.Window
        m_bOverrideWindow = True

        'override window can only have a user-input aspect ratio
        m_AspectRatioUseDefault = False
        ' The single-precision argument widens into the Double field. AspectRatioForCalc will
        ' return this value because m_bOverrideWindow is now True.
        m_AspectRatioUserInput = pOverrideWindowAspectRatio

        SetOpeningToPartMode(pGpcPolygon)

    End Sub

#End Region

    '=========================================================
    Public Property RoofLightCoverRatio() As Single
        Get
            ' Passes through to OpeningSettings, as do the remaining settings properties; each
            ' throws if OpeningSettings is Nothing.
            Return OpeningSettings.RoofLightCoverRatio
        End Get
        Set(ByVal Value As Single)
            OpeningSettings.RoofLightCoverRatio = Value
        End Set
    End Property

    '=========================================================
    Public Property FrameFactor() As Single
        Get
            Return OpeningSettings.FrameFactor
        End Get
        Set(ByVal Value As Single)
            OpeningSettings.FrameFactor = Value
        End Set
    End Property

    ''' <summary>
    ''' Raw flag with no check on opening type; IsOverrideWindow adds the Window condition.
    ''' </summary>
    Public Property OverrideWindow() As Boolean
        Get
            Return m_bOverrideWindow
        End Get
        Set(ByVal Value As Boolean)
            m_bOverrideWindow = Value
        End Set
    End Property

    ''' <summary>
    ''' Getting or setting this works on the list held by OpeningSettings, so changes through the
    ''' returned reference show up there.
    ''' </summary>
    Public Property ExtraThermalBridgeSettingsArraylist() As ArrayList
        Get
            Return OpeningSettings.ExtraThermalBridgeSettingsArraylist
        End Get
        Set(ByVal Value As ArrayList)
            OpeningSettings.ExtraThermalBridgeSettingsArraylist = Value
        End Set
    End Property

    '=========================================================
    'Add WindowOrDoor ExtraThermalBridgeSetting to the clsExtraThermalBridgeSetting Arraylist
    Public Sub AddThermalBridgeSetting(ByVal pExtraThermalBridgeSetting As clsExtraThermalBridgeSetting)
        ' Adding is delegated to OpeningSettings, which owns the list.
        Me.OpeningSettings.AddThermalBridgeSetting(pExtraThermalBridgeSetting)
    End Sub

    '=========================================================
    Public Sub RemoveExtraThermalBridgeSetting(ByVal pArrayListNumber As Integer)
        ' The index refers to a position in ExtraThermalBridgeSettingsArraylist. Range handling is
        ' left to OpeningSettings.
        Me.OpeningSettings.RemoveExtraThermalBridgeSetting(pArrayListNumber)
    End Sub

    '=========================================================
    Public Function IsEndPointValid() As Boolean
        ' Delegates to the opening polygon, so m_Polygon must already exist.
        Return m_Polygon.IsEndPointValid()
    End Function

    '=========================================================
    Public ReadOnly Property Opening3DTrianglesFor3DViewer() As ArrayList
        Get
            Return m_Opening3DTrianglesFor3DViewer
        End Get
    End Property

    '=========================================================
    Public ReadOnly Property Opening3DVerticesFor3DViewer() As ArrayList
        Get
            Return m_Opening3DVerticesFor3DViewer
        End Get
    End Property

    '=========================================================
    'this is specific for storing each WoD (window or door) 3D Triangles in an arraylist for 3D viewer only
    Public Sub AddWindowsAndDoors3DTrianglesFor3DViewer(ByVal Vertex1 As cls3DCoord, ByVal Vertex2 As cls3DCoord, ByVal Vertex3 As cls3DCoord, ByVal Vertex4 As cls3DCoord, ByVal Vertex5 As cls3DCoord, ByVal Vertex6 As cls3DCoord)
        'Triangle 1
        m_Opening3DTrianglesFor3DViewer.Add(Vertex1)
        m_Opening3DTrianglesFor3DViewer.Add(Vertex2)
        m_Opening3DTrianglesFor3DViewer.Add(Vertex3)

        'Triangle 2
        m_Opening3DTrianglesFor3DViewer.Add(Vertex4)
        ' The second triangle's vertices follow the first's directly. Each call appends exactly
        ' six entries, and the list stays a multiple of six when filled only through this method.
        m_Opening3DTrianglesFor3DViewer.Add(Vertex5)
        m_Opening3DTrianglesFor3DViewer.Add(Vertex6)
    End Sub

    '=========================================================
    'this is specific for storing each window or door 3D vertices in an arraylist for 3D viewer only
    Public Sub AddWindowsAndDoors3DVerticesFor3DViewer(ByVal Vertices3D As ArrayList)
        ' Replaces the list rather than appending, so earlier vertices are dropped. Each item is
        ' cast to cls3DCoord on the way in, so an item of another type throws.
        m_Opening3DVerticesFor3DViewer = New ArrayList

        For i As Integer = 0 To Vertices3D.Count - 1
            Dim Vertex As cls3DCoord = Vertices3D.Item(i)
            m_Opening3DVerticesFor3DViewer.Add(Vertex)
        Next
    End Sub

    '=========================================================
    Public Sub Clear3DFor3DViewer()
        If Not m_Opening3DVerticesFor3DViewer Is Nothing Then
            m_Opening3DTrianglesFor3DViewer.Clear()
        End If
        m_Opening3DTrianglesFor3DViewer = Nothing
        ' Both lists end up as new empty ArrayLists, even if CleanUp had set them to Nothing, so
        ' the Add methods work again afterwards.
        m_Opening3DTrianglesFor3DViewer = New ArrayList

        If Not m_Opening3DVerticesFor3DViewer Is Nothing Then
            m_Opening3DVerticesFor3DViewer.Clear()
        End If
        m_Opening3DVerticesFor3DViewer = Nothing
        m_Opening3DVerticesFor3DViewer = New ArrayList
    End Sub

    '=========================================================
    Public Property DoorType() As String
        Get
            ' Stored as a string in OpeningSettings. Legacy files before version 24 fill it from
            ' an inline field.
            Return OpeningSettings.DoorType
        End Get
        Set(ByVal Value As String)
            OpeningSettings.DoorType = Value
        End Set
    End Property

    Public Property ShadingFactor() As Single
        Get
            Return OpeningSettings.ShadingFactor
        End Get
        Set(ByVal Value As Single)
            OpeningSettings.ShadingFactor = Value
        End Set
    End Property

    Public Property BriseSoleil() As Boolean
        Get
            Return OpeningSettings.BriseSoleil
        End Get
        Set(ByVal Value As Boolean)
            OpeningSettings.BriseSoleil = Value
        End Set
    End Property

    Public Property ShadingColour() As String
        Get
            Return OpeningSettings.ShadingColour
        End Get
        Set(ByVal Value As String)
            OpeningSettings.ShadingColour = Value
        End Set
    End Property

    Public Property ShadingPosition() As String
        Get
            Return OpeningSettings.ShadingPosition
        End Get
        Set(ByVal Value As String)
            OpeningSettings.ShadingPosition = Value
        End Set
    End Property

    Public Property ShadingTransluency() As String
        Get
            Return OpeningSettings.ShadingTransluency
        End Get
        Set(ByVal Value As String)
            OpeningSettings.ShadingTransluency = Value
        End Set
    End Property

    Public Property SurfaceAreaRatio() As Single
        Get
            Return OpeningSettings.SurfaceAreaRatio
        End Get
        Set(ByVal Value As Single)
            OpeningSettings.SurfaceAreaRatio = Value
        End Set
    End Property

    ''' <summary>
    ''' Like ShadingFactor and SurfaceAreaRatio, this was stored inline before version 24 and is
    ''' copied into OpeningSettings during Deserialize.
    ''' </summary>
    Public Property DisplayWindow() As Boolean
        Get
            Return OpeningSettings.DisplayWindow
        End Get
        Set(ByVal Value As Boolean)
            OpeningSettings.DisplayWindow = Value
        End Set
    End Property

    Public Property ConstructionOrGlassName() As String
        Get
            Return m_ConstructionOrGlassName
        End Get
        Set(ByVal Value As String)
            m_ConstructionOrGlassName = Value
        End Set
    End Property

    ''' <summary>
    ''' Can be set directly, but Draw and OpeningIsOffSurface overwrite it whenever they run.
    ''' </summary>
    Public Property OffSurface() As Boolean
        Get
            Return m_bOffSurface
        End Get
        Set(ByVal Value As Boolean)
            m_bOffSurface = Value
        End Set
    End Property

    Public Property OpeningType() As eOpeningType
        Get
            Return m_OpeningType
        End Get
        Set(ByVal Value As eOpeningType)
            ' Keeps the polygon's type in step with the opening type. This requires m_Polygon to
            ' exist; Window maps to Window and every other value to Door.
            m_OpeningType = Value
            If m_OpeningType = eOpeningType.Window Then
                m_Polygon.PolygonType = clsPolygonBase.ePolygonType.Window
            Else
                m_Polygon.PolygonType = clsPolygonBase.ePolygonType.Door
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exposes the inherited polygon, so callers see whichever instance a constructor,
    ''' SetPolygonFromPoints, SetOpeningToPartMode or Deserialize last assigned.
    ''' </summary>
    Public ReadOnly Property OpeningPolygon() As clsPolygonBase
        Get
            Return m_Polygon
        End Get
    End Property

    '-------------------------------------------------------------------
    ' Constructor for windows and doors.
    Public Sub New(ByVal pFaceType As eFaceType, Optional ByVal bOverrideWindow As Boolean = False)
        ' This constructor creates no opening polygon of its own. Setting OpeningType or calling
        ' IsEndPointValid relies on m_Polygon being assigned elsewhere.
        MyBase.New()

        Try

            OpeningSettings = New clsOpeningSettings(pFaceType)
            m_bOverrideWindow = bOverrideWindow

            m_OpeningObjectType = eOpeningObjectType.WholeSurfaceOpening

            ' Every construction path draws a fresh ID. Deserialize replaces it only for version
            ' 46 and later.
            m_UniqueID = UNIQUEID_GetNext_OPENING()

        Catch Ex As Exception
            ' A failure is reported in a message box and construction still completes, possibly
            ' leaving OpeningSettings or the ID unset.
            ReportError(Ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    '-------------------------------------------------------------------
    ' Constructor for windows and doors.
    Public Sub New(ByVal Transforms As clsTransforms, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByVal pFaceType As eFaceType)
        MyBase.New()

        ' Four corners are filled by CreateRectangle from x, y, width and height in abstract
        ' units.
        Dim abstractPoints(3) As PointF
        CreateRectangle(x, y, width, height, abstractPoints)
        ' m_OpeningType has not been set yet, so the polygon is created with the default Window
        ' type.
        m_Polygon = New clsPolygonOpening(Transforms, abstractPoints, Me.OpeningType, True)

        OpeningSettings = New clsOpeningSettings(pFaceType)
        m_OpeningObjectType = eOpeningObjectType.WholeSurfaceOpening

        m_UniqueID = UNIQUEID_GetNext_OPENING()

    End Sub

    '-------------------------------------------------------------------
    ' Constructor for windows and doors.
    Public Sub New(ByVal Transforms As clsTransforms, ByVal pt As PointF, ByVal pFaceType As eFaceType)
        MyBase.New()

        ' Constructor for when we are drawing an opening.

        ' Create rectangle ready for double-clicking. (or call SetPolygonFromPoints?)
        Dim AbstractPoints(0) As PointF
        AbstractPoints(0) = pt
        ' A single-point polygon represents an opening still being drawn. Draw sees one point and
        ' skips the outline until more points are added.
        m_Polygon = New clsPolygonOpening(Transforms, AbstractPoints, Me.OpeningType, True)

        OpeningSettings = New clsOpeningSettings(pFaceType)

        m_OpeningObjectType = eOpeningObjectType.WholeSurfaceOpening

        m_UniqueID = UNIQUEID_GetNext_OPENING()

    End Sub

    ''' <summary>
    ''' Rebuilds the opening polygon from screen-shaped points, shrunk by an area fraction.
    ''' </summary>
    Public Sub SetPolygonFromPoints(ByVal pTransforms As clsTransforms, ByVal pts() As PointF, ByVal pFraction As Single, ByVal pOpeningType As eOpeningType)
        ' This happens when they have clicked on a snap point (playing card) and dragged the corner of the polygon,
        ' then they click Next.
        ' The opening is no longer a rectangle, so update the polygon.
        Using path As New Drawing2D.GraphicsPath
            path.AddPolygon(pts)

            ' Scale the rectangle by the fraction.
            pFraction = CSng(Math.Sqrt(pFraction))
            Using scaleMatrix As New Drawing2D.Matrix
                scaleMatrix.Scale(pFraction, pFraction)

                ' We want to transform the opening as it appears on the surface on the screen,
                ' and transform it by the fraction (scaleMatrix).
                path.Transform(pTransforms.ZoomMatrix)
                ' The order matters. Points go into zoomed space, are scaled about that space's
                ' origin, and then have the origin offset removed; changing the order moves the
                ' result.
                path.Transform(scaleMatrix)
                path.Transform(pTransforms.InverseOriginMatrix)
            End Using

            ' The old polygon is replaced without being cleaned up. pOpeningType sets only the
            ' polygon's type and leaves m_OpeningType unchanged.
            m_Polygon = New clsPolygonOpening(pTransforms, path.PathPoints, pOpeningType, True)

            m_bEnclosed = True

            ' Whether the opening can be displayed is judged on the original, unscaled points.
            m_bCanBeDisplayed = IsOpeningOnSurface(Me, pts)
        End Using

    End Sub

    ''' <summary>
    ''' Always writes the full current layout. Deserialize must read these values in exactly this
    ''' order for the newest version.
    ''' </summary>
    Public Overrides Sub Serialize(ByVal formatter As _
    System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, _
    ByVal stream As System.IO.Stream)

        ' Serialize the base class.
        MyBase.Serialize(formatter, stream)

        ' Serialize fields.
        formatter.Serialize(stream, m_OpeningType)
        formatter.Serialize(stream, m_bOffSurface)
        formatter.Serialize(stream, m_ConstructionOrGlassName)
        formatter.Serialize(stream, m_bOverrideWindow)

        ' The serialized clsPolygonOpening object encapsulates all points information in this clsOpening object.
        m_Polygon.Serialize(formatter, stream)

        ' Surface parts V2

        formatter.Serialize(stream, m_OpeningObjectType)
        ' Written even for whole-surface openings, so m_GpcPolygon must not be Nothing here;
        ' CleanUp leaves it Nothing.
        m_GpcPolygon.Serialize(formatter, stream)
        formatter.Serialize(stream, NameOfOpeningOnPart)

        ' Placed between the part name and the override area, matching the version 24 and later
        ' block in Deserialize.
        OpeningSettings.Serialize(formatter, stream)

        formatter.Serialize(stream, m_OverrideWindowAreaForSurfacePart)

        formatter.Serialize(stream, m_AspectRatioUseDefault)
        formatter.Serialize(stream, m_AspectRatioUserInput)

        ' Both IDs are written unconditionally; the reader expects them only from version 46.
        formatter.Serialize(stream, m_UniqueID)
        formatter.Serialize(stream, m_UniqueIDFromWholeSurfaceBase)

        'surface poly orientation
        formatter.Serialize(stream, SurfacePolyOrientation)

    End Sub

    ''' <summary>
    ''' Reads back the Serialize layout, using the global g_VersionNumber to decide which blocks
    ''' exist. Legacy values are read into locals and copied into OpeningSettings afterwards.
    ''' OpeningSettings must already exist, because version 24 and later data is read into it rather
    ''' than creating it.
    ''' </summary>
    Public Overloads Sub Deserialize(ByVal Transforms As clsTransforms, ByVal formatter As _
            System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, _
            ByVal stream As System.IO.Stream)

        ' Deserialize the base class.
        Deserialize(formatter, stream)

        ' Deserialize fields.
        m_OpeningType = formatter.Deserialize(stream)
        m_bOffSurface = formatter.Deserialize(stream)
        m_ConstructionOrGlassName = formatter.Deserialize(stream)

        'legacy
        Dim legacyDoorType As String = ""
        ' Locals that hold the inline settings of pre-24 files until OpeningSettings can receive
        ' them.
        Dim pListForExtraThermalBridgeSetting As ArrayList
        Dim legacyWindowJointRatio As String = ""
        Dim legacyShadingFactor As Single = 0.0F
        Dim legacySurfaceAreaRatio As Single = 0.0F
        Dim legacyDisplayWindow As Boolean
        Dim legacyRoofLightCoverRatio As Single

        legacyDisplayWindow = False
        legacyRoofLightCoverRatio = 0.0F
        pListForExtraThermalBridgeSetting = Nothing

        ' Before version 24 these five values sat between the glass name and the override flag.
        ' Each is read so the following reads start at the right stream position.
        If g_VersionNumber < 24 Then

            legacyDoorType = formatter.Deserialize(stream)

            legacyWindowJointRatio = formatter.Deserialize(stream)
            legacyShadingFactor = formatter.Deserialize(stream)
            legacySurfaceAreaRatio = formatter.Deserialize(stream)
            legacyDisplayWindow = formatter.Deserialize(stream)

        End If

        m_bOverrideWindow = formatter.Deserialize(stream)

        ' The serialized clsPolygonOpening object encapsulates all points information in this clsOpening object.
        m_Polygon = New clsPolygonOpening()
        ' A fresh polygon always replaces the current one, and its points are rebuilt using the
        ' supplied transforms.
        m_Polygon.Deserialize(Transforms, formatter, stream)

        If g_VersionNumber < 24 Then

            pListForExtraThermalBridgeSetting = New ArrayList
            ' Legacy thermal bridge data is a count followed by that many serialized settings. A
            ' count of 0 leaves an empty list.
            Dim thermalBridgeArrayListCount As Integer = formatter.Deserialize(stream)
            For thermalBridgeArrayListCounter As Integer = 0 To thermalBridgeArrayListCount - 1
                Dim nThermalBridge As New clsExtraThermalBridgeSetting
                nThermalBridge.Deserialize(formatter, stream)
                pListForExtraThermalBridgeSetting.Add(nThermalBridge)
            Next

        End If

        If g_VersionNumber < 24 Then

            ' Roof light ratio was stored from version 4. Older files default to 1.0.
            If g_VersionNumber >= 4 Then
                legacyRoofLightCoverRatio = formatter.Deserialize(stream)
            Else
                legacyRoofLightCoverRatio = 1.0
            End If

        End If


        'Surface Parts V2

        If g_VersionNumber >= 24 Then

            m_OpeningObjectType = formatter.Deserialize(stream)
            m_GpcPolygon = New GpcWrapper.Polygon
            m_GpcPolygon.Deserialize(formatter, stream)
            NameOfOpeningOnPart = formatter.Deserialize(stream)
        Else
            ' Files before version 24 have no part data, so they load as whole-surface openings
            ' with an empty Gpc polygon and no part name.
            m_OpeningObjectType = eOpeningObjectType.WholeSurfaceOpening
            m_GpcPolygon = New GpcWrapper.Polygon
            NameOfOpeningOnPart = ""
        End If

        If g_VersionNumber >= 24 Then

            OpeningSettings.Deserialize(formatter, stream)

            ' This area follows the settings block, matching the write order in Serialize.
            m_OverrideWindowAreaForSurfacePart = formatter.Deserialize(stream)
        Else
            'Copy legacy setting to new object
            OpeningSettings.DoorType = legacyDoorType
            OpeningSettings.ShadingFactor = legacyShadingFactor
            OpeningSettings.SurfaceAreaRatio = legacySurfaceAreaRatio
            OpeningSettings.DisplayWindow = legacyDisplayWindow
            OpeningSettings.RoofLightCoverRatio = legacyRoofLightCoverRatio
            ' Replaces any existing bridge entries. The list added here is non-Nothing because the
            ' earlier pre-24 branch always assigns it.
            OpeningSettings.ExtraThermalBridgeSettingsArraylist.Clear()
            OpeningSettings.ExtraThermalBridgeSettingsArraylist.AddRange(pListForExtraThermalBridgeSetting)
        End If

        'aspect ratio
        If g_VersionNumber >= 45 Then

            m_AspectRatioUseDefault = formatter.Deserialize(stream)
            m_AspectRatioUserInput = formatter.Deserialize(stream)

        Else
            'aspect ratio was not available before version 45
            If Me.OverrideWindow Then
                m_AspectRatioUseDefault = False
                m_AspectRatioUserInput = 0.0
            Else
                m_AspectRatioUseDefault = True
                m_AspectRatioUserInput = 0.0
            End If

        End If

        'unique ID numbers
        If g_VersionNumber >= 46 Then

            ' Older files keep whatever IDs the object already holds, including -1 for the
            ' whole-surface base ID.
            m_UniqueID = formatter.Deserialize(stream)
            m_UniqueIDFromWholeSurfaceBase = formatter.Deserialize(stream)

        End If

        ' Before version 56 the orientation keeps its current value, initially x, so width and
        ' height are not swapped.
        If g_VersionNumber >= 56 Then

            'read the surface poly orientation here
            SurfacePolyOrientation = formatter.Deserialize(stream)

        End If

    End Sub

    ''' <summary>
    ''' Colour is chosen by priority: overlap first, then off-surface, then the polygon's own
    ''' colour. When an overlap is found, OpeningIsOffSurface is not called, so m_bOffSurface keeps
    ''' its earlier value.
    ''' </summary>
    Public Sub Draw(ByVal g As Graphics, ByVal pSurface As clsSurface, ByVal PolygonSurface As clsPolygonSurface, ByVal bCheckValid As Boolean, ByVal bFill As Boolean)
        Dim brush As SolidBrush = Nothing

        Try

            If OpeningOverlapsAnotherOpeningOrTSCOnSurface(g, pSurface.Openings, pSurface.TSCOnSurface) Then
                brush = New SolidBrush(OVERLAP_COLOUR)
                m_bOverlap = True
            ElseIf OpeningIsOffSurface(g, PolygonSurface) Then
                brush = New SolidBrush(OFFTHESURFACE_SURFACEVIEW_COLOUR)
                m_bOffSurface = True
            Else
                ' This polygon has brightness, colour, etc.
                brush = New SolidBrush(m_Polygon.Colour)
                m_bOverlap = False
                m_bOffSurface = False
            End If

            ' Filling is optional, but the outline below is drawn either way.
            If bFill Then g.FillPath(brush, m_Polygon.GraphicsPathWorld)

            ' Draw the opening's permimeter lines.
            If m_Polygon.GraphicsPathWorld.PointCount > 1 Then
                ' An enclosed opening is outlined as a closed polygon. An unfinished one is drawn
                ' as an open path of the points placed so far.
                If m_bEnclosed Then
                    ' Draw the solid line ...
                    Using pen As New Pen(OBJECT_COLOUR, clsSettings.LineThicknessInPixels)
                        g.DrawPolygon(pen, m_Polygon.GraphicsPathWorld.PathPoints)
                    End Using
                    ' plus the rubber band, if we are dragging it.
                    If m_Polygon.HasRubberBanded Then
                        ' CurrentVertex n abd DraggingVertex n don't have the same value.
                        ' Draw the drag polygon.
                        Using pen As New Pen(OBJECT_COLOUR, clsSettings.LineThicknessInPixels)
                            ' The dashed outline shows the shape being dragged, alongside the
                            ' committed solid outline.
                            pen.DashStyle = Drawing2D.DashStyle.Dash
                            g.DrawPolygon(pen, m_Polygon.GraphicsPathWorldDrag.PathPoints)
                        End Using
                    End If

                Else
                    Using pen As New Pen(OBJECT_COLOUR, clsSettings.LineThicknessInPixels)
                        g.DrawPath(pen, m_Polygon.GraphicsPathWorld)
                    End Using
                End If
            End If

        Catch ex As System.Exception
            ' Errors are reported instead of thrown, and the Finally block still disposes the
            ' brush.
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        Finally
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Tests this opening against every other opening and the surface's TSC. Any single
    ''' intersection is enough, and the loop continues without stopping early.
    ''' </summary>
    Private Function OpeningOverlapsAnotherOpeningOrTSCOnSurface(ByVal g As Graphics, ByVal Openings As ArrayList, ByVal pTSCOnSurface As clsTSCOnSurface) As Boolean
        OpeningOverlapsAnotherOpeningOrTSCOnSurface = False

        For i As Integer = 0 To Openings.Count - 1
            Dim Opening As clsOpening = CType(Openings.Item(i), clsOpening)
            ' The opening skips itself, and any pair where either side is an override window is
            ' never treated as overlapping.
            If (Not (Opening Is Me)) AndAlso ((Not Opening.OverrideWindow) And (Not Me.OverrideWindow)) Then
                If RegionsIntersect(Polygon.Region, Opening.Polygon.Region, g) Then
                    OpeningOverlapsAnotherOpeningOrTSCOnSurface = True
                End If
            End If
        Next i

        ' The TSC counts only when it exists and neither it nor this opening is overridden.
        If Not (pTSCOnSurface Is Nothing) AndAlso ((Not pTSCOnSurface.OverrideTSC) And (Not Me.OverrideWindow)) AndAlso RegionsIntersect(Polygon.Region, pTSCOnSurface.Polygon.Region, g) Then
            OpeningOverlapsAnotherOpeningOrTSCOnSurface = True
        End If

        ' Cached so Draw and other readers see the latest overlap result.
        m_bOverlap = OpeningOverlapsAnotherOpeningOrTSCOnSurface
        Return m_bOverlap
    End Function

    Public Function OpeningIsOffSurface(ByVal g As Graphics, ByVal PolygonSurface As clsPolygonSurface) As Boolean

        ' Region2ContainsRegion1 receives the opening region first and the surface region second.
        ' A False result marks the opening as off-surface. This is public, so callers outside Draw
        ' can refresh the flag.
        If Region2ContainsRegion1(Polygon.Region, PolygonSurface.Region, g) Then
            m_bOffSurface = False
        Else
            m_bOffSurface = True
        End If
        Return m_bOffSurface
    End Function

End Class
