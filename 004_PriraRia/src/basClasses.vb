' Holds a set of small helper classes that share one file. The DHW type collection keeps its
' entries in an ArrayList along with a default index. It writes both to a binary stream as the
' default index, then the count, then each entry, and reads them back in the same order. After a
' load, it re-inserts a default generator if none came back. A mouse-drawn rectangle is anchored
' at a start point, resized as the pointer moves, and then turned into zone, opening or
' solar-collector objects or into size text in metres. The rest are a four-part audit record and
' its entries, which clone themselves by a serialize-then-deserialize round trip, plus a set of
' exception types, a counter that never goes below zero, and a stopwatch that reports elapsed
' seconds.
Option Explicit On 
Option Strict On
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports System.IO

Friend Class clsDHWTypes
    ''' <summary>
    ''' Entries are clsDHWType objects. After CleanUp or CleanUpDHWTypes(False) this field is
    ''' Nothing, and every member that walks the list needs it to be replaced first, either by
    ''' CleanUpDHWTypes(True) or through the DHWTypes property.
    ''' </summary>
    Private m_DHWTypes As New ArrayList
    ''' <summary>
    ''' Index into m_DHWTypes of the default type, where -1 means none. DeleteDHWType keeps it
    ''' pointing at the same entry when earlier entries are removed, and GetOutputDHWTypeName relies
    ''' on it.
    ''' </summary>
    Private m_DHWTypesDefault As Integer = -1


    ''' <summary>
    ''' Passes the clear-results request down to every entry, and leaves the list and the default
    ''' index as they are.
    ''' </summary>
    Public Sub CALCRESULT_Clear()
        For ii As Integer = 0 To Me.m_DHWTypes.Count - 1
            Dim cDHWType As clsDHWType = CType(Me.m_DHWTypes.Item(ii), clsDHWType)
            cDHWType.CALCRESULT_Clear()
        Next
    End Sub

    Public Sub CleanUp()
        CleanUpDHWTypes(False)
    End Sub
    ''' <summary>
    ''' Each entry gets its own CleanUp before the list is emptied and dropped. Pass True to leave
    ''' an empty list behind so that later calls such as Serialize or CheckDHWValidity can still
    ''' count it.
    ''' </summary>
    Public Sub CleanUpDHWTypes(ByVal pCreateNewEmptyCollection As Boolean)
        If Me.m_DHWTypes IsNot Nothing Then
            For iii As Integer = 0 To Me.m_DHWTypes.Count - 1
                Dim cDHWType As clsDHWType = CType(Me.m_DHWTypes.Item(iii), clsDHWType)
                If cDHWType IsNot Nothing Then
                    cDHWType.CleanUp()
                End If
            Next
            Me.m_DHWTypes.Clear()
        End If
        Me.m_DHWTypes = Nothing

        If pCreateNewEmptyCollection = True Then
            Me.m_DHWTypes = New ArrayList
        End If
    End Sub

    Public Property DHWTypes() As ArrayList
        Get
            Return m_DHWTypes
        End Get
        Set(ByVal Value As ArrayList)
            m_DHWTypes = Value
        End Set
    End Property
    Public Property DHWTypesDefault() As Integer
        Get
            Return m_DHWTypesDefault
        End Get
        Set(ByVal Value As Integer)
            m_DHWTypesDefault = Value
        End Set
    End Property

    ''' <summary>
    ''' Find the DHW type which has the given unique ID.
    ''' </summary>
    Default Public ReadOnly Property DHWTypeForUniqueID(ByVal pUniqueID As Long) As clsDHWType
        Get
            ' The loop does not stop at the first match, so if two entries share an ID the later
            ' one is returned; with no match the result is Nothing.
            Dim cDHWType As clsDHWType = Nothing
            For iii As Integer = 0 To Me.m_DHWTypes.Count - 1
                Dim cDHWTypeItem As clsDHWType = CType(Me.m_DHWTypes.Item(iii), clsDHWType)
                If cDHWTypeItem.UniqueID = pUniqueID Then
                    cDHWType = cDHWTypeItem
                End If
            Next

            Return cDHWType
        End Get
    End Property

    ''' <summary>
    ''' The write order here is default index, entry count, then each entry's own data, and
    ''' Deserialize must read in exactly this order or every later value in the stream will be
    ''' misread.
    ''' </summary>
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        formatter.Serialize(stream, Me.m_DHWTypesDefault)
        formatter.Serialize(stream, Me.m_DHWTypes.Count)
        For iii As Integer = 0 To Me.m_DHWTypes.Count - 1
            CType(Me.m_DHWTypes.Item(iii), clsDHWType).Serialize(formatter, stream)
        Next
    End Sub

    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream, ByRef pOutDefaultDHWAdded As Boolean, ByRef pOutDefaultAddedDHW As clsDHWType)
        Me.m_DHWTypesDefault = CInt(formatter.Deserialize(stream))
        Dim iNumberOfEntries As Integer = CInt(formatter.Deserialize(stream))
        ' Existing entries are discarded before reading, so loading replaces the list rather than
        ' appending to it.
        Me.m_DHWTypes.Clear()

        Dim bHasDefault As Boolean = False
        pOutDefaultDHWAdded = False
        For iii As Integer = 0 To iNumberOfEntries - 1
            Dim cDHWType As New clsDHWType
            cDHWType.Deserialize(formatter, stream)
            ' The default is recognised only by this exact name, so a renamed default generator
            ' counts as missing and a new one is inserted. The stored default index is not checked
            ' here.
            If cDHWType.Name = "Default DHW generator" Then bHasDefault = True
            Me.m_DHWTypes.Add(cDHWType)
        Next

        ' The next free unique ID is recomputed from the loaded entries, so types created after a
        ' load are given IDs worked out from what was just read.
        g_GlobalNumberID_DHW = UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_DHW(Me)

        If bHasDefault = False Then ' Insert Default DHW generator if it got deleted somehow.
            ReportInformation("There is no Default DHW Generator defined. " & _
                              "One will be added for you automatically but you should check the DHW settings for " & _
                              "all zones and make sure you are happy with them. Please see the Manual or Help System for further details.", Nothing)
            pOutDefaultDHWAdded = True 'FLAG TO SAY WE HAD TO ADD IT.
            ' Only this branch passes pOutDefaultAddedDHW on to InsertDefaultDHW; when a default
            ' was found, the flag stays False and the caller should ignore that argument.
            InsertDefaultDHW(pOutDefaultAddedDHW)
        End If
    End Sub

    ''' <summary>
    ''' An empty name stands for "use the default type". For example, with the default index at 2
    ''' the result is the name of the third entry. A non-empty name is returned unchanged without
    ''' checking that such a type exists.
    ''' </summary>
    Public Function GetOutputDHWTypeName(ByVal sName As String) As String
        If sName = "" Then
            If Me.m_DHWTypesDefault = -1 Then
                ' With no default set there is no name to fall back on, so the caller gets an
                ' exception instead of an empty string.
                Throw New Exception("Could not get DHW Type Default")
            Else
                GetOutputDHWTypeName = CType(Me.m_DHWTypes(Me.m_DHWTypesDefault), clsDHWType).Name
            End If
        Else
            GetOutputDHWTypeName = sName
        End If
    End Function

    ''' <summary>
    ''' The default index is adjusted so it still points at the same entry. With [A,B,C,D] and
    ''' default 2 (C), deleting A (index 0) moves the default to 1, which is still C. Deleting C
    ''' itself leaves 2, which is now D. With default 3 (D), deleting D clamps the default to 2.
    ''' Emptying the list drives it to -1.
    ''' </summary>
    Public Sub DeleteDHWType(ByVal cDHWType As clsDHWType)
        ' The index is taken before Remove because afterwards the entry can no longer be located.
        ' For an item that is not in the list it is -1, Remove does nothing, and only the clamp
        ' below can apply.
        Dim iDeletedIndex As Integer = Me.m_DHWTypes.IndexOf(cDHWType)
        Me.m_DHWTypes.Remove(cDHWType)
        If iDeletedIndex >= 0 AndAlso iDeletedIndex < m_DHWTypesDefault Then
            m_DHWTypesDefault -= 1
        End If
        If m_DHWTypesDefault > Me.m_DHWTypes.Count - 1 Then
            m_DHWTypesDefault = Me.m_DHWTypes.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Links are matched by HVAC type name, and every DHW type naming the deleted HVAC type has its
    ''' HeatGenType blanked so that no entry is left pointing at it.
    ''' </summary>
    Public Sub HandleReferencesFromDHWToDeletedHVAC(ByVal pHVAC As clsHVACType)

        If pHVAC IsNot Nothing Then

            For iii As Integer = 0 To Me.DHWTypes.Count - 1
                Dim cDHWType As clsDHWType = CType(Me.DHWTypes(iii), clsDHWType)
                If cDHWType IsNot Nothing Then
                    Dim sReferencedHVACTypeName As String = cDHWType.GetReferencedHVACTypeName
                    If pHVAC.Name = sReferencedHVACTypeName Then
                        cDHWType.HeatGenType = ""
                    End If
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Gathers the error logs of all entries that fail Validate(False) into one message. The result
    ''' is empty when everything is valid, and the resolution hint is appended only when bReport is
    ''' True, so the returned text differs with that flag.
    ''' </summary>
    Public Function CheckDHWValidity( _
                        ByVal bReport As Boolean, _
                        ByVal pReportingOption As eReportingOption) As String
        Dim sAllErrorLogs As New System.Text.StringBuilder
        Dim sAllErrorLogsCombined As String = ""
        Dim sErrorMessage As String = ""
        ' An empty list is treated as an error in its own right, so the header below still appears
        ' even though no entry was checked.
        If Me.DHWTypes.Count = 0 Then
            sAllErrorLogs.Append("There is no DHW Type defined.")
            sAllErrorLogs.Append(vbCrLf.ToString)
        Else
            With Me.DHWTypes
                For jjj As Integer = 0 To .Count - 1
                    Dim cDHWType As clsDHWType = CType(.Item(jjj), clsDHWType)
                    Dim bIsValid As Boolean = cDHWType.Validate(False)
                    If bIsValid = False Then
                        ' Each failing type contributes a quoted name line followed by its own
                        ' ErrorCodeLog, so the log should carry its own line breaks.
                        sAllErrorLogs.Append(String.Format("DHW type: ""{0}""", cDHWType.Name))
                        sAllErrorLogs.Append(vbCrLf.ToString)
                        sAllErrorLogs.Append(cDHWType.ErrorCodeLog)
                    End If
                Next
            End With
        End If
        sAllErrorLogsCombined = sAllErrorLogs.ToString
        If sAllErrorLogsCombined.Length > 0 Then
            sErrorMessage = "The following DHW types contain errors:" & vbCrLf & vbCrLf & sAllErrorLogsCombined
            If bReport = True Then
                sErrorMessage &= vbCrLf & Get_TEXT_ANY_PROBLEMS_MUST_BE_RESOLVED(pReportingOption)
                ReportInformation(sErrorMessage, Nothing)
            End If
        End If
        CheckDHWValidity = sErrorMessage
    End Function

    ''' <summary>
    ''' A lighter check than CheckDHWValidity that only tests for an empty list and never reports.
    ''' It returns "" when at least one type exists.
    ''' </summary>
    Public Function CheckDHWAnyExisting() As String
        Dim sErrorMessage As String = ""
        If Me.DHWTypes.Count = 0 Then
            sErrorMessage &= "There is no DHW Type defined." & vbCrLf
        End If
        Return sErrorMessage
    End Function


End Class

Public Class clsDrawRectangle

    ' Based on code from Microsoft's Demo Artist solution.
    ' Artist.sln within Visual Studio 2005.
    '

    Private m_boundingRect As RectangleF
    ''' <summary>
    ''' Offset of the grab point from the rectangle's top-left corner, set by BeginDrag.
    ''' </summary>
    Private m_dragPoint As PointF
    Private m_bDragging As Boolean
    Private m_Color As Color
    ''' <summary>
    ''' Fixed corner the rectangle grows from. SizeBottomLeft measures the opposite corner against
    ''' this point, whichever direction the pointer moves.
    ''' </summary>
    Private m_StartPoint As PointF

    ''' <summary>
    ''' A rectangle starting at pt (snapped to the grid when one is given), to be sized by
    ''' SizeBottomLeft.
    ''' </summary>
    Public Sub New(ByVal pt As PointF, ByVal Grid As clsGrid, ByVal Transforms As clsTransforms)
        ' Grid snapping runs only when both the grid and the transforms are given. Otherwise the
        ' point is stored as passed.
        If Grid IsNot Nothing And Transforms IsNot Nothing Then
            Grid.SnapWorld(Transforms, pt)
        End If
        m_StartPoint = pt
        ' Starts with zero size, so ValidZoneRectangle is False until SizeBottomLeft has moved the
        ' pointer away from the start point.
        m_boundingRect = New RectangleF(pt, SizeF.Empty)
        m_Color = Color.Black
    End Sub

    Public Property dragPoint() As PointF
        Get
            Return m_dragPoint
        End Get
        Set(ByVal Value As PointF)
            m_dragPoint = Value
        End Set
    End Property

    ' Additional functionality.
    '
    Public Property Width() As Single
        Get
            Width = m_boundingRect.Width
        End Get
        Set(ByVal Value As Single)
            ' Changing Width or Height leaves X and Y as they are, so the rectangle grows or
            ' shrinks from its top-left corner.
            m_boundingRect.Width = Value
        End Set
    End Property
    Public Property Height() As Single
        Get
            Height = m_boundingRect.Height
        End Get
        Set(ByVal Value As Single)
            m_boundingRect.Height = Value
        End Set
    End Property

    Public Function IsDragging() As Boolean
        IsDragging = m_bDragging
    End Function

    Public Function HitTest(ByVal pt As Point) As Boolean
        ' The rectangle is rounded to whole units before the test, so points near a fractional
        ' edge may fall either side of it.
        Dim r As Rectangle = Rectangle.Round(m_boundingRect)

        HitTest = r.Contains(pt)
    End Function

    ' Drag-specific functionality.
    '
    Public Sub SizeBottomLeft(ByVal pt As PointF, ByVal ctrl As System.Windows.Forms.Control, Optional ByVal Grid As clsGrid = Nothing, _
                              Optional ByVal Transforms As clsTransforms = Nothing)
        ' The old area is invalidated before resizing and the new area after it, so the control
        ' repaints both where the outline was and where it now is.
        ctrl.Invalidate(Rectangle.Round(m_boundingRect), False)
        If Grid IsNot Nothing And Transforms IsNot Nothing Then
            Grid.SnapWorld(Transforms, pt)
        End If
        ' The bounds are normalised so that width and height are never negative. For example,
        ' start (10,10) with pointer (4,15) gives X=4, Width=6, Y=10, Height=5.
        If pt.X < m_StartPoint.X Then
            m_boundingRect.X = pt.X
            m_boundingRect.Width = m_StartPoint.X - pt.X
        Else
            m_boundingRect.X = m_StartPoint.X
            m_boundingRect.Width = pt.X - m_StartPoint.X
        End If
        If pt.Y < m_StartPoint.Y Then
            m_boundingRect.Y = pt.Y
            m_boundingRect.Height = m_StartPoint.Y - pt.Y
        Else
            m_boundingRect.Y = m_StartPoint.Y
            m_boundingRect.Height = pt.Y - m_StartPoint.Y
        End If
        ctrl.Invalidate(Rectangle.Round(m_boundingRect), False)
    End Sub

    ''' <summary>
    ''' Unlike the constructor, there is no Nothing check here, so both Grid and Transforms must be
    ''' supplied.
    ''' </summary>
    Public Sub BeginDrag(ByVal Grid As clsGrid, ByVal Transforms As clsTransforms, ByVal pt As PointF)
        Grid.SnapWorld(Transforms, pt)
        ' The offset is stored so that a later move can keep the same part of the rectangle under
        ' the pointer.
        m_dragPoint.X = pt.X - m_boundingRect.X
        m_dragPoint.Y = pt.Y - m_boundingRect.Y
        m_bDragging = True
    End Sub
    Public ReadOnly Property getRectangleF() As RectangleF
        Get
            Return m_boundingRect
        End Get
    End Property

    Public Sub EndDrag()
        m_bDragging = False
    End Sub

    Public Sub DrawDotted(ByVal g As System.Drawing.Graphics)

        ' RectangleF is a value type, so r is a copy and the Inflate below does not change the
        ' stored bounds.
        Dim r As RectangleF = Me.m_boundingRect
        Using p As System.Drawing.Pen = New Pen(Me.m_Color, 1)

            p.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash

            ' Shrinking by one unit on each side draws the dashed outline just inside the bounds.
            r.Inflate(-1, -1)
            ' Draw the rectangle.
            g.DrawRectangle(p, Rectangle.Round(r))

        End Using

    End Sub

    ''' <summary>
    ''' Passes the rectangle in the drawing's own units, not metres, together with the layer and the
    ''' roof parameters, to the zone constructor. The overload below omits the roof parameters.
    ''' </summary>
    Public Function GetZonePolygonFromRectangle( _
            ByVal Transforms As clsTransforms, _
            ByVal iLayerNumber As Integer, _
            ByVal StartPoint As Single, _
            ByVal ApexHeight As Single, _
            ByVal bHorizontalApex As Single, _
            ByVal RoofApexDistanceFromWall As Single) As clsZone
        Dim cNewZone As New clsZone( _
                Transforms, _
                Me.m_boundingRect.X, Me.m_boundingRect.Y, _
                Me.m_boundingRect.Width, Me.m_boundingRect.Height, _
                iLayerNumber, StartPoint, ApexHeight, bHorizontalApex, RoofApexDistanceFromWall)
        Return cNewZone
    End Function
    Public Function GetZonePolygonFromRectangle( _
            ByVal Transforms As clsTransforms, _
            ByVal iLayerNumber As Integer) As clsZone
        Dim cNewZone As New clsZone( _
                Transforms, _
                Me.m_boundingRect.X, Me.m_boundingRect.Y, _
                Me.m_boundingRect.Width, Me.m_boundingRect.Height, _
                iLayerNumber)
        Return cNewZone
    End Function
    ''' <summary>
    ''' A click without a drag leaves a zero width or height, and such a rectangle is rejected. The
    ''' same happens when the pointer returns to the start point along one axis.
    ''' </summary>
    Public Function ValidZoneRectangle() As Boolean
        Return (Me.m_boundingRect.Width > 0 And Me.m_boundingRect.Height > 0)
    End Function
    Public Function GetOpeningPolygonFromRectangle(ByVal Transforms As clsTransforms, ByVal FaceType As eFaceType) As clsOpening
        Return New clsOpening( _
                Transforms, _
                Me.m_boundingRect.X, Me.m_boundingRect.Y, _
                Me.m_boundingRect.Width, Me.m_boundingRect.Height, FaceType)
    End Function
    Public Function GetTSCOnSurfacePolygonFromRectangle(ByVal Transforms As clsTransforms) As clsTSCOnSurface
        Return New clsTSCOnSurface( _
                Transforms, _
                Me.m_boundingRect.X, Me.m_boundingRect.Y, _
                Me.m_boundingRect.Width, Me.m_boundingRect.Height)
    End Function

    Public Function GetRectangularZoneCreateText(ByVal Transforms As clsTransforms) As String
        ' Sizes are converted from drawing units to metres before display. The "0.###" format
        ' shows up to three decimals and drops trailing zeros, so 2.500 shows as 2.5.
        Dim HorizViewLength As Single = Transforms.ConvertTransformAbstractToMetres(Me.Width)
        Dim VertViewLength As Single = Transforms.ConvertTransformAbstractToMetres(Me.Height)
        Dim sCreateText As String = "Horizontal View Length = " & Format(HorizViewLength, "0.###") & "" & "m, " & _
                                  "Vertical View Length = " & Format(VertViewLength, "0.###") & "" & "m"
        Return sCreateText
    End Function
    Public Function GetRectangularOpeningCreateText(ByVal Transforms As clsTransforms, ByVal sOpeningType As String) As String
        Dim OpeningWidth As Single = Transforms.ConvertTransformAbstractToMetres(Me.Width)
        Dim OpeningHeight As Single = Transforms.ConvertTransformAbstractToMetres(Me.Height)
        ' The area is computed from the converted metre values, so 2.5 m by 1.2 m is shown as an
        ' area of 3.
        Dim OpeningArea As Single = OpeningWidth * OpeningHeight
        Dim sCreateText As String = _
            sOpeningType & " Width = " & Format(OpeningWidth, "0.###") & "m,  " & _
            sOpeningType & " Height = " & Format(OpeningHeight, "0.###") & "m,  " & _
            sOpeningType & " Area = " & Format(OpeningArea, "0.###") & "m²"
        Return sCreateText
    End Function
    Public Function GetRectangularTSCOnSurfaceCreateText(ByVal Transforms As clsTransforms) As String
        Dim OpeningWidth As Single = Transforms.ConvertTransformAbstractToMetres(Me.Width)
        Dim OpeningHeight As Single = Transforms.ConvertTransformAbstractToMetres(Me.Height)
        Dim OpeningArea As Single = OpeningWidth * OpeningHeight
        Dim sCreateText As String = "Solar Collector: Width = " & Format(OpeningWidth, "0.###") & "m,  " & _
                                        " Height = " & Format(OpeningHeight, "0.###") & "m,  " & _
                                        " Area = " & Format(OpeningArea, "0.###") & "m²"
        Return sCreateText
    End Function
    Public Function GetWidthInMetres(ByVal Transforms As clsTransforms) As Single
        Return Transforms.ConvertTransformAbstractToMetres(Me.Width)
    End Function
    Public Function GetHeightInMetres(ByVal Transforms As clsTransforms) As Single
        Return Transforms.ConvertTransformAbstractToMetres(Me.Height)
    End Function
    ''' <summary>
    ''' Converts a metre value back to drawing units and stores it through Width, so the rectangle
    ''' keeps its top-left corner.
    ''' </summary>
    Public Function SetWidthInMetres(ByVal Transforms As clsTransforms, ByVal OpeningWidth As Single) As Single
        Me.Width = Transforms.ConvertTransformMetresToAbstract(OpeningWidth)
    End Function
    Public Function SetHeightInMetres(ByVal Transforms As clsTransforms, ByVal OpeningHeight As Single) As Single
        Me.Height = Transforms.ConvertTransformMetresToAbstract(OpeningHeight)
    End Function
End Class

Public Class clsEPBDAudit
    ''' <summary>
    ''' The audit is split into four entries of the same type, one per assessment area. Each is
    ''' created here, and CleanUp sets each to Nothing.
    ''' </summary>
    Private m_clsGeometry As New clsEPBDAuditEntry
    Private m_clsConstruction As New clsEPBDAuditEntry
    Private m_clsHVAC_DHW As New clsEPBDAuditEntry
    Private m_clsLighting As New clsEPBDAuditEntry

    ''' <summary>
    ''' Every entry is cleaned and then dropped. After this, Clear, Serialize and Deserialize need
    ''' the entries to be assigned again through the properties.
    ''' </summary>
    Public Sub CleanUp()
        If Me.m_clsGeometry IsNot Nothing Then Me.m_clsGeometry.CleanUp()
        Me.m_clsGeometry = Nothing
        If Me.m_clsConstruction IsNot Nothing Then Me.m_clsConstruction.CleanUp()
        Me.m_clsConstruction = Nothing
        If Me.m_clsHVAC_DHW IsNot Nothing Then Me.m_clsHVAC_DHW.CleanUp()
        Me.m_clsHVAC_DHW = Nothing
        If Me.m_clsLighting IsNot Nothing Then Me.m_clsLighting.CleanUp()
        Me.m_clsLighting = Nothing
    End Sub
    Public Function Clone() As clsEPBDAudit
        ' Cloning serializes this object into an in-memory stream and reads it into a fresh
        ' instance, so the copy receives every value that Serialize writes.
        Dim context As New StreamingContext(StreamingContextStates.Clone)
        Dim formatter As New BinaryFormatter( _
                  Nothing, context)
        Dim cCPD As New clsEPBDAudit
        Using stream As New MemoryStream()
            Serialize(formatter, stream)
            ' The stream is rewound so that Deserialize reads from the first byte that Serialize
            ' wrote.
            stream.Seek(0, SeekOrigin.Begin)
            cCPD.Deserialize(formatter, stream)
        End Using
        Clone = cCPD
    End Function
    Public Sub Clear()
        Call Me.Construction.Clear()
        Call Me.Geometry.Clear()
        Call Me.HVAC_DHW.Clear()
        Call Me.Lighting.Clear()
    End Sub

    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)

        ' Entries are written as Construction, Geometry, HVAC_DHW, Lighting, which is not the
        ' order the fields are declared in, and Deserialize must follow this same order.
        Me.Construction.Serialize(formatter, stream)
        Me.Geometry.Serialize(formatter, stream)
        Me.HVAC_DHW.Serialize(formatter, stream)
        Me.Lighting.Serialize(formatter, stream)

    End Sub

    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)

        Me.Construction.Deserialize(formatter, stream)
        Me.Geometry.Deserialize(formatter, stream)
        Me.HVAC_DHW.Deserialize(formatter, stream)
        Me.Lighting.Deserialize(formatter, stream)

    End Sub

    Public Property Construction() As clsEPBDAuditEntry
        Get
            Return Me.m_clsConstruction
        End Get
        Set(ByVal Value As clsEPBDAuditEntry)
            Me.m_clsConstruction = Value
        End Set
    End Property
    Public Property Geometry() As clsEPBDAuditEntry
        Get
            Return Me.m_clsGeometry
        End Get
        Set(ByVal Value As clsEPBDAuditEntry)
            Me.m_clsGeometry = Value
        End Set
    End Property
    Public Property HVAC_DHW() As clsEPBDAuditEntry
        Get
            Return Me.m_clsHVAC_DHW
        End Get
        Set(ByVal Value As clsEPBDAuditEntry)
            Me.m_clsHVAC_DHW = Value
        End Set
    End Property
    Public Property Lighting() As clsEPBDAuditEntry
        Get
            Return Me.m_clsLighting
        End Get
        Set(ByVal Value As clsEPBDAuditEntry)
            Me.m_clsLighting = Value
        End Set
    End Property


End Class
Public Class clsEPBDAuditEntry

    ' Assessment method
    Private m_sAcceptDefaults As String = ""
    Private m_sAssessorWalkthroughInspection As String = ""
    Private m_sInspectionByOther_SalesParticulars As String = ""
    Private m_sInspectionByOther_TechnicalInspection As String = ""
    Private m_sOnSiteMeasurements As String = ""
    Private m_sDesignOrAsBuiltDocumentation As String = ""
    Private m_sOtherSources As String = ""
    ' Comments
    Private m_sComments As String = ""


    ''' <summary>
    ''' CleanUp sets every field to Nothing, whereas Clear sets them to empty strings.
    ''' </summary>
    Public Sub CleanUp()
        Me.m_sAcceptDefaults = CType(Nothing, String)
        Me.m_sAssessorWalkthroughInspection = CType(Nothing, String)
        Me.m_sInspectionByOther_SalesParticulars = CType(Nothing, String)
        Me.m_sInspectionByOther_TechnicalInspection = CType(Nothing, String)
        Me.m_sOnSiteMeasurements = CType(Nothing, String)
        Me.m_sDesignOrAsBuiltDocumentation = CType(Nothing, String)
        Me.m_sOtherSources = CType(Nothing, String)
        Me.m_sComments = CType(Nothing, String)
    End Sub
    Public Sub Clear()
        Me.AcceptDefaults = ""
        Me.AssessorWalkthroughInspection = ""
        Me.InspectionByOther_SalesParticular = ""
        Me.InspectionByOther_TechnicalInspection = ""
        Me.OnSiteMeasurements = ""
        Me.DesignOrAsBuiltDocumentation = ""
        Me.OtherSources = ""
        Me.Comments = ""
    End Sub
    Public Function Clone() As clsEPBDAuditEntry
        Dim context As New StreamingContext(StreamingContextStates.Clone)
        Dim formatter As New BinaryFormatter( _
                  Nothing, context)
        Dim cCPD As New clsEPBDAuditEntry
        Using stream As New MemoryStream()
            ' Uses the same round trip as the audit Clone: write this entry to memory, rewind,
            ' then read it into a new instance.
            Serialize(formatter, stream)
            stream.Seek(0, SeekOrigin.Begin)
            cCPD.Deserialize(formatter, stream)
        End Using
        Clone = cCPD
    End Function
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        ' The eight strings are written in a fixed order with no field names, so Deserialize must
        ' read them back in the same order.
        formatter.Serialize(stream, Me.m_sAcceptDefaults)
        formatter.Serialize(stream, Me.m_sAssessorWalkthroughInspection)
        formatter.Serialize(stream, Me.m_sInspectionByOther_SalesParticulars)
        formatter.Serialize(stream, Me.m_sInspectionByOther_TechnicalInspection)
        formatter.Serialize(stream, Me.m_sOnSiteMeasurements)
        formatter.Serialize(stream, Me.m_sDesignOrAsBuiltDocumentation)
        formatter.Serialize(stream, Me.m_sOtherSources)
        formatter.Serialize(stream, Me.m_sComments)
    End Sub

    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
        ' Each value is read back and converted with CStr in the order it was written. Adding or
        ' reordering a field breaks the reading of data written in the old order.
        Me.m_sAcceptDefaults = CStr(formatter.Deserialize(stream))
        Me.m_sAssessorWalkthroughInspection = CStr(formatter.Deserialize(stream))
        Me.m_sInspectionByOther_SalesParticulars = CStr(formatter.Deserialize(stream))
        Me.m_sInspectionByOther_TechnicalInspection = CStr(formatter.Deserialize(stream))
        Me.m_sOnSiteMeasurements = CStr(formatter.Deserialize(stream))
        Me.m_sDesignOrAsBuiltDocumentation = CStr(formatter.Deserialize(stream))
        Me.m_sOtherSources = CStr(formatter.Deserialize(stream))
        Me.m_sComments = CStr(formatter.Deserialize(stream))
    End Sub

    Public Property AcceptDefaults() As String
        Get
            Return Me.m_sAcceptDefaults
        End Get
        Set(ByVal Value As String)
            Me.m_sAcceptDefaults = Value
        End Set
    End Property
    Public Property AssessorWalkthroughInspection() As String
        Get
            Return Me.m_sAssessorWalkthroughInspection
        End Get
        Set(ByVal Value As String)
            Me.m_sAssessorWalkthroughInspection = Value
        End Set
    End Property
    Public Property InspectionByOther_SalesParticular() As String
        Get
            Return Me.m_sInspectionByOther_SalesParticulars
        End Get
        Set(ByVal Value As String)
            Me.m_sInspectionByOther_SalesParticulars = Value
        End Set
    End Property
    Public Property InspectionByOther_TechnicalInspection() As String
        Get
            Return Me.m_sInspectionByOther_TechnicalInspection
        End Get
        Set(ByVal Value As String)
            Me.m_sInspectionByOther_TechnicalInspection = Value
        End Set
    End Property
    Public Property OnSiteMeasurements() As String
        Get
            Return Me.m_sOnSiteMeasurements
        End Get
        Set(ByVal Value As String)
            Me.m_sOnSiteMeasurements = Value
        End Set
    End Property
    Public Property DesignOrAsBuiltDocumentation() As String
        Get
            Return Me.m_sDesignOrAsBuiltDocumentation
        End Get
        Set(ByVal Value As String)
            Me.m_sDesignOrAsBuiltDocumentation = Value
        End Set
    End Property
    Public Property OtherSources() As String
        Get
            Return Me.m_sOtherSources
        End Get
        Set(ByVal Value As String)
            Me.m_sOtherSources = Value
        End Set
    End Property
    Public Property Comments() As String
        Get
            Return Me.m_sComments
        End Get
        Set(ByVal Value As String)
            Me.m_sComments = Value
        End Set
    End Property
End Class

Public Class clsZoneNameDuplicateException
    Inherits Exception
    Public Sub New(ByVal sZoneName As String)
        MyBase.New("Duplicate zone name """ & sZoneName & """ encountered.")
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
Public Class clsZoneIsAdjacentToItself
    Inherits Exception

    Public Sub New(ByVal sZoneName As String)
        MyBase.New("At least one of the surfaces in " & sZoneName & " is adjacent to another surface in the same zone. This is not allowed. please rectify this before retrying this operation.")
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
Public Class clsPDFFileLoadErrorException
    Inherits Exception
    Public Sub New(ByVal pPDFFileName As String, ByVal pInnerException As Exception)
        ' The message quotes the file name and then appends the inner exception's message, so a
        ' non-null inner exception is required.
        MyBase.New(String.Format("Error occured on loading PDF file ""{0}""." & vbCrLf & "Perhaps the file is not a valid PDF file." & vbCrLf & "The error reported was: ", pPDFFileName) & pInnerException.Message, pInnerException)
    End Sub
End Class
Public Class clsPictureLoadErrorException
    Inherits Exception
    Public Sub New(ByVal pPictureFileName As String, ByVal pInnerException As Exception)
        ' The list of supported picture formats appears only in this message text; nothing here
        ' checks the file extension against it.
        MyBase.New(String.Format( _
                    "Error occured on loading picture file ""{0}""." & vbCrLf & _
                    "Perhaps the file is not a valid picture file." & vbCrLf & _
                    "Supported picture formats are: " & vbCrLf & _
                    "Windows Bitmap files (*.bmp); JPEG files (*.jpg|*.jpeg); PNG files (*.png); TIFF files (*.tiff)" & _
                    vbCrLf & "The error reported was: ", pPictureFileName) & pInnerException.Message, pInnerException)
    End Sub
End Class
Public Class clsCADFileLoadErrorException
    Inherits Exception
    Public Sub New(ByVal pCADFileName As String, ByVal pInnerException As Exception)
        MyBase.New(String.Format("Error occured on loading CAD file ""{0}""." & vbCrLf & "Perhaps the file is not a valid CAD file." & vbCrLf & "The error reported was: ", pCADFileName) & pInnerException.Message, pInnerException)
    End Sub
End Class

Public Class clsZoneExternalTrianglesCannotBeRefreshedException
    Inherits Exception
    Public Sub New(ByVal sZoneName As String)
        MyBase.New( _
            String.Format( _
             "Adjacencies cannot be calculated for zone {0}. Please check this zone for points that are very near to each other. You could also try editing the zone using ""Edit Zone in 3D"", or you could try deleting and recreating the zone.", _
             sZoneName))
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
Public Class clsRayIntersectionAttemptsExhaustedException
    Inherits Exception
    Public Sub New()
        ' Takes no details, so the message gives no zone or surface name.
        MyBase.New("Ray intersection attempts exhausted. There is an internal problem with the model.")
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class


Public Class clsProgressBarCancelException
    Inherits Exception
    Public Sub New()
        ' Raised to stop a long operation when the stop button is pressed. Its fixed message lets
        ' handlers tell a cancellation apart from a real error.
        MyBase.New("STOP BUTTON PRESSED")
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class

Public Class clsCounter
    Private m_Name As String = ""
    Private m_Value As Integer
    Public Sub CleanUp()
        Me.m_Name = CType(Nothing, String)
    End Sub

    Public Sub New()

    End Sub
    ''' <summary>
    ''' A Nothing name leaves the name as the empty string set at declaration.
    ''' </summary>
    Public Sub New(ByVal pName As String)
        If pName IsNot Nothing Then
            Me.m_Name = CStr(pName.Clone)
        End If
    End Sub
    Public Sub New(ByVal pName As String, ByVal pValue As Integer)
        If pName IsNot Nothing Then
            Me.m_Name = CStr(pName.Clone)
        End If
        Me.m_Value = pValue
    End Sub
    Public ReadOnly Property Value() As Integer
        Get
            Return Me.m_Value
        End Get
    End Property
    Public Sub Up()
        Me.m_Value += 1
    End Sub
    ''' <summary>
    ''' The value stops at zero, so extra Down calls cannot make it negative and IsZero stays True.
    ''' </summary>
    Public Sub Down()
        If Me.m_Value > 0 Then
            Me.m_Value -= 1
        End If
    End Sub
    Public Function IsZero() As Boolean
        Return (Me.m_Value = 0)
    End Function
    Public ReadOnly Property Name() As String
        Get
            Return Me.m_Name
        End Get
    End Property

End Class

Public Class clsStopWatch
    Private m_Name As String = ""

    ''' <summary>
    ''' DateTime.MinValue is used as "not set" for both times, and Reset puts both back to it.
    ''' </summary>
    Private m_StartTime As New DateTime
    Private m_EndTime As New DateTime
    Public Sub CleanUp()
        Me.m_Name = CType(Nothing, String)
        Me.m_StartTime = CType(Nothing, DateTime)
        Me.m_EndTime = CType(Nothing, DateTime)
    End Sub

    Public Sub New()
        Reset()
    End Sub
    Public Sub New(ByVal pName As String)
        If pName IsNot Nothing Then
            Me.m_Name = CStr(pName.Clone)
        End If
        Reset()
    End Sub
    Public Sub Reset()
        Me.m_StartTime = DateTime.MinValue
        Me.m_EndTime = DateTime.MinValue
    End Sub

    ''' <summary>
    ''' Returns -1 unless both start and end have been recorded, and ToString uses that to print the
    ''' not-measured marker.
    ''' </summary>
    Private Function GetSeconds() As Double
        GetSeconds = -1
        Dim tsSpan As New TimeSpan
        If DateTime.Compare(Me.m_StartTime, DateTime.MinValue) <> 0 AndAlso _
           DateTime.Compare(Me.m_EndTime, DateTime.MinValue) <> 0 Then
            tsSpan = Me.m_EndTime.Subtract(Me.m_StartTime)
            GetSeconds = tsSpan.TotalSeconds
        End If
    End Function
    Public Sub StartTimer()
        ' Resetting first clears any end time left from an earlier run, so no elapsed time is
        ' reported until EndTimer is called again.
        Reset()
        Me.m_StartTime = Date.Now
    End Sub
    Public Sub EndTimer()
        Me.m_EndTime = Date.Now
    End Sub
    Public Overrides Function ToString() As String
        Dim sb = New System.Text.StringBuilder
        sb.Append("[")
        ' The name is read directly, so ToString must not be called after CleanUp has set it to
        ' Nothing.
        If Me.m_Name.Length <> 0 Then
            sb.Append(Me.m_Name.ToString)
        Else
            sb.Append("---- PERFORMANCE COUNTER NOT NAMED ----")
        End If
        sb.Append("] [")
        If GetSeconds() >= 0 Then
            ' The format always shows at least one decimal place, so an elapsed time of 2 seconds
            ' prints as 2.0.
            sb.Append(Format(GetSeconds, "###############0.0################### seconds"))
        Else
            sb.Append("======== NOT MEASURED ========")
        End If
        sb.Append("]")
        ToString = sb.ToString
    End Function

End Class
