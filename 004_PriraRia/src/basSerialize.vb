' Writes and reads a whole project as one ordered sequence of BinaryFormatter objects, and
' converts files saved in older layouts while reading them. SaveSerialize always writes the
' current layout: a version number, then project details, global settings, the construction and
' system collections, layers, id counters, the project tree and the results. LoadSerialize reads
' the same sequence back, but at every point where the layout changed it checks g_VersionNumber
' and reads, skips or defaults values to match the file. CheckFileVersion or SetCurrentVersion has
' to set g_VersionNumber before LoadSerialize runs. A separate pair of methods saves and restores
' the view transforms and viewer angles for undo and redo.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports C1.C1Zip
Imports System.IO
Imports System.Drawing.Drawing2D

Module basSerialize

#Region "File version id"

    'The version of the file save/load format
    'Add a new constant and increment FILE_VERSION each time the save or the load functions are changed
    Public Const CARBON_CHECKER_VERSION_1_0 As Long = 1
    ''' <summary>
    ''' Each constant is one higher than the one above it. That lets the loader use plain &lt; and
    ''' &gt;= comparisons to ask whether a file was written before or after a given layout change. A
    ''' gap or a reordered value would make those checks take the wrong branch.
    ''' </summary>
    Public Const CARBON_CHECKER_VERSION_1_1 As Long = 2
    Public Const CARBON_CHECKER_VERSION_1_2 As Long = 3
    Public Const CARBON_CHECKER_VERSION_1_3_STEP_0001 As Long = 4
    Public Const CARBON_CHECKER_VERSION_1_3_STEP_0002 As Long = 5
    Public Const CARBON_CHECKER_VERSION_1_3_STEP_0003 As Long = 6
    Public Const CARBON_CHECKER_VERSION_1_3_STEP_0004 As Long = 7
    Public Const CARBON_CHECKER_VERSION_1_3_STEP_0005 As Long = 8
    Public Const CARBON_CHECKER_VERSION_1_3_STEP_0006 As Long = 9
    Public Const CARBON_CHECKER_VERSION_1_3_STEP_0007 As Long = 10
    Public Const CARBON_CHECKER_VERSION_1_3_STEP_0008 As Long = 11
    Public Const CARBON_CHECKER_VERSION_1_3_STEP_0009 As Long = 12
    Public Const CARBON_CHECKER_VERSION_1_3_STEP_0010 As Long = 13
    Public Const CARBON_CHECKER_VERSION_1_3_STEP_0011 As Long = 14
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0001 As Long = 15
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0002 As Long = 16
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0003 As Long = 17
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0004 As Long = 18
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0005 As Long = 19
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0006 As Long = 20
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0007 As Long = 21
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0008 As Long = 22
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0009 As Long = 23
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0010 As Long = 24
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0011 As Long = 25
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0012 As Long = 26
    Public Const CARBON_CHECKER_VERSION_1_3_2_STEP_0013 As Long = 27
    Public Const CARBON_CHECKER_VERSION_1_3_3_STEP_0001 As Long = 28
    Public Const CARBON_CHECKER_VERSION_1_3_3_STEP_0002 As Long = 29
    Public Const CARBON_CHECKER_VERSION_1_4_0_STEP_0001 As Long = 30
    Public Const CARBON_CHECKER_VERSION_1_4_0_STEP_0002 As Long = 31
    Public Const CARBON_CHECKER_VERSION_1_4_0_STEP_0003 As Long = 32
    Public Const CARBON_CHECKER_VERSION_1_4_0_STEP_0004 As Long = 33
    Public Const CARBON_CHECKER_VERSION_1_5_0_STEP_0001 As Long = 34
    Public Const CARBON_CHECKER_VERSION_1_5_0_STEP_0002 As Long = 35
    Public Const CARBON_CHECKER_VERSION_1_5_0_STEP_0003 As Long = 36
    Public Const CARBON_CHECKER_VERSION_1_5_0_STEP_0004 As Long = 37
    Public Const CARBON_CHECKER_VERSION_1_5_0_STEP_0005 As Long = 38
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0001 As Long = 39
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0002 As Long = 40
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0003 As Long = 41
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0004 As Long = 42
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0005 As Long = 43
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0006 As Long = 44
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0007 As Long = 45
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0008 As Long = 46
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0009 As Long = 47
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0010 As Long = 48
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0011 As Long = 49
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0012 As Long = 50
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0013 As Long = 51
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0014 As Long = 52
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0015 As Long = 53
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0016 As Long = 54
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0017 As Long = 55
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0018 As Long = 56
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0019 As Long = 57
    Public Const CARBON_CHECKER_VERSION_1_6_0_STEP_0020 As Long = 58
    Public Const CARBON_CHECKER_VERSION_1_7_0_STEP_0001 As Long = 59
    Public Const CARBON_CHECKER_VERSION_1_7_1_STEP_0001 As Long = 60
    Public Const CARBON_CHECKER_VERSION_1_7_1_STEP_0002 As Long = 61
    Public Const CARBON_CHECKER_VERSION_1_7_2_STEP_0001_NET_4_0 As Long = 62
    Public Const CARBON_CHECKER_VERSION_1_7_2_SBEM_V_4_1_E_STEP_0001 As Long = 63
    Public Const CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0001 As Long = 64
    Public Const CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0002 As Long = 65
    Public Const CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0003 As Long = 66
    Public Const CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0004 As Long = 67
    Public Const CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0005 As Long = 68
    Public Const CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0006 As Long = 69
    Public Const CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0007 As Long = 70
    Public Const CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0008 As Long = 71
    Public Const CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0009 As Long = 72
    Public Const CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0010 As Long = 73
    Public Const CARBON_CHECKER_VERSION_1_8_1_SBEM_V_5_2_D_STEP_0001 As Long = 74
    Public Const CARBON_CHECKER_VERSION_1_8_1_SBEM_V_5_2_D_STEP_0002 As Long = 75
    Public Const CARBON_CHECKER_VERSION_1_8_1_SBEM_V_5_2_D_STEP_0003 As Long = 76
    ''' <summary>
    ''' The last constant has the same value as FILE_VERSION, which SaveSerialize writes. A file
    ''' saved now therefore passes every &gt;= check in the loader and none of the &lt; checks.
    ''' </summary>
    Public Const CARBON_CHECKER_VERSION_1_8_1_SBEM_V_5_2_D_STEP_0004 As Long = 77

    'Private constant that stores the current version of the file that
    'CarbonChecker saves
    Private Const FILE_VERSION As Long = 77

    'The current version number of the file being loaded.
    'This is possibly different from the FILE_VERSION if the load operation is for
    'a previous version of the file
    Public g_VersionNumber As Long = 0
    ''' <summary>
    ''' Only CheckFileVersion sets this, together with g_VersionNumber. SetCurrentVersion changes
    ''' g_VersionNumber but not this value, so after a load this still holds the version the file
    ''' was written with.
    ''' </summary>
    Public g_VersionNumber_Original_On_Load As Long = 0

#End Region

#Region "Variant - Serialize for Undo/Redo uses Tf.Serialize and off load the rest to here"

    ''' <summary>
    ''' Writes the five view transforms in the fixed order plan, left, front, right, back, then the
    ''' 2D view choice and the four 3D viewer values. No marker or count is written.
    ''' LoadNonUndoSerialize can read the data back only from the same stream position and with the
    ''' transforms in the same order.
    ''' </summary>
    Public Sub SaveNonUndoSerialize(ByVal PlanTransforms As clsTransforms, ByVal LeftTransforms As clsTransforms, ByVal FrontTransforms As clsTransforms, ByVal RightTransforms As clsTransforms, ByVal BackTransforms As clsTransforms, ByVal Stream As Stream, ByVal formatter As BinaryFormatter)

        'Undo redo variant for standard serialize function.

        'NB TO ensure consistency all the transforms MUST be in the same order here as in the load sub
        PlanTransforms.Serialize(formatter, Stream)
        LeftTransforms.Serialize(formatter, Stream)
        FrontTransforms.Serialize(formatter, Stream)
        RightTransforms.Serialize(formatter, Stream)
        BackTransforms.Serialize(formatter, Stream)

        ' These five values follow the transforms directly. LoadNonUndoSerialize reads View2D back
        ' as eView2D and each viewer value as a Single, so they must stay in this order.
        formatter.Serialize(Stream, View2D)
        formatter.Serialize(Stream, g_Viewer3DZ)
        formatter.Serialize(Stream, g_Viewer3DXrot)
        formatter.Serialize(Stream, g_Viewer3DYrot)
        formatter.Serialize(Stream, g_Viewer3DZrot)

    End Sub

    ''' <summary>
    ''' Reads back what SaveNonUndoSerialize wrote, in the same sequence. Each transform is
    ''' deserialized into the object passed in; no new transform objects are created. The method
    ''' then overwrites the shared View2D and 3D viewer globals. No version number is read here, so
    ''' this layout cannot vary.
    ''' </summary>
    Public Sub LoadNonUndoSerialize(ByVal PlanTransforms As clsTransforms, ByVal LeftTransforms As clsTransforms, ByVal FrontTransforms As clsTransforms, ByVal RightTransforms As clsTransforms, ByVal BackTransforms As clsTransforms, ByVal Stream As Stream, ByVal formatter As BinaryFormatter)

        'Undo redo variant for standard Deserialize function.

        'Load the transforms (and set them) then assign to the variables
        'NB TO ensure consistency all the transforms MUST be in the same order as in the Save sub
        PlanTransforms.Deserialize(formatter, Stream)
        LeftTransforms.Deserialize(formatter, Stream)
        FrontTransforms.Deserialize(formatter, Stream)
        RightTransforms.Deserialize(formatter, Stream)
        BackTransforms.Deserialize(formatter, Stream)

        View2D = CType(formatter.Deserialize(Stream), eView2D)

        'Retrieve the 3D view values
        g_Viewer3DZ = CSng(formatter.Deserialize(Stream))
        ' CSng converts whichever numeric object was stored, so each of the four viewer values
        ' comes back as a Single.
        g_Viewer3DXrot = CSng(formatter.Deserialize(Stream))
        g_Viewer3DYrot = CSng(formatter.Deserialize(Stream))
        g_Viewer3DZrot = CSng(formatter.Deserialize(Stream))

    End Sub

#End Region


    '***************************************************************************************
    ' POINT OF ENTRY FOR SAVING ALL
    '***************************************************************************************

#Region "SaveSerialize"

    ''' <summary>
    ''' Writes the full project to the stream in the current layout. This sequence is the contract
    ''' with LoadSerialize: each Serialize call here has a matching read there, at the same position
    ''' and, for the current version, with the same type. To add a value, write it here and read it
    ''' in LoadSerialize under a check against a new version constant, with a default in the Else
    ''' branch for older files.
    ''' </summary>
    Public Sub SaveSerialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream, ByVal Layers As Collection, ByVal RootNode As TreeNode, ByVal SelectedNode As TreeNode, ByVal pIncludeZoneGUID As Boolean)

        ' The check comes before the version number is written, so a missing stream leaves nothing
        ' half written. The other arguments are not checked: a Nothing formatter or Layers fails
        ' at its first use.
        If stream Is Nothing Then
            Throw New System.ArgumentException("SaveSerialize - stream is nothing!")
        End If

        '******************************************************************************************************************
        'REMEMBER TO UPDATE THE FILE_VERSION CONSTANT WHEN YOU CHANGE THIS!
        'Increment FILE_VERSION by one to keep track of the different changes
        '******************************************************************************************************************

        'Start the serialization with the version number
        formatter.Serialize(stream, FILE_VERSION)

        'Save the version of the exe that saved the file
        formatter.Serialize(stream, g_sVersionExeLastSaved)

        'Save the project info
        SerializeProjectDetails(formatter, stream)

        ' LoadSerialize reads the adjacency flags, north direction and weather zone with no
        ' version check, so every file version holds them at this position.
        formatter.Serialize(stream, g_bAdjacenciesCalculated)

        formatter.Serialize(stream, g_bAdjacenciesEdited)

        formatter.Serialize(stream, g_NorthDirectionInDegrees)

        'Save project wide weather settings
        formatter.Serialize(stream, g_sWeatherZone)

        'Save global air permeability and electric power factor
        formatter.Serialize(stream, g_AirPermeabilityGlobalManual)
        formatter.Serialize(stream, g_sElectricPowerFactor)

        'Save the lighting metering global value
        formatter.Serialize(stream, g_bLightMetering)

        'Save the out of range warning global value
        formatter.Serialize(stream, g_bOutOfRangeWarning)

        ' These are written for every save, but LoadSerialize reads the type and stage of analysis
        ' only for files newer than the first version. First-version files hold a single legacy
        ' Boolean here instead.
        formatter.Serialize(stream, g_sTypeOfAnalysis)

        formatter.Serialize(stream, g_sStageOfAnalysis)

        'Has local defaults been used for the vent and infil?
        formatter.Serialize(stream, g_AirPermeabilityGlobalUseDefault)

        formatter.Serialize(stream, g_bEPCAdditionalBuildingRegulationCheck)

        ' LoadSerialize reads these two only for versions above CARBON_CHECKER_VERSION_1_1. For
        ' versions before CARBON_CHECKER_VERSION_1_6_0_STEP_0002 it also reads a legacy Boolean
        ' between them, so the two values are adjacent only in newer files.
        formatter.Serialize(stream, g_sS6Type)
        formatter.Serialize(stream, g_bS6NVCredit)

        formatter.Serialize(stream, g_bGasAvailability)
        formatter.Serialize(stream, g_sS6RenewableMain)

        ' These two values and the EPBD audit block are read back only from
        ' CARBON_CHECKER_VERSION_1_3_STEP_0001 on. Older files leave these globals and the audit
        ' object with the values they held before the load.
        formatter.Serialize(stream, g_DH_CO2F_UserValue)
        formatter.Serialize(stream, g_bDH_CO2F_UseDefault)

#Region "Save the EPBD Audit values"

        'Store the modified EPBD Audit values
        basGlobalSettings.EPBDAudit.Serialize(formatter, stream)

#End Region

#Region "SAVE NEW CONSTRUCTIONS CLASSES"

        'Save the different construction types
        basGlobalSettings.WallInternalConstructions.Serialize(formatter, stream)
        ' LoadSerialize reads the six construction collections and then the glass types in this
        ' exact order, with no version check around them.
        basGlobalSettings.WallExternalConstructions.Serialize(formatter, stream)
        basGlobalSettings.RoofExternalConstructions.Serialize(formatter, stream)
        basGlobalSettings.FloorCeilingInternalConstructions.Serialize(formatter, stream)
        basGlobalSettings.FloorCeilingExternalConstructions.Serialize(formatter, stream)
        basGlobalSettings.DoorConstructions.Serialize(formatter, stream)

#End Region

#Region "SAVE GLASS AND WINDOW SETTINGS"

        'Save the glass types
        basGlobalSettings.GlassTypes.Serialize(formatter, stream)

        'Serialise the global window absolute change class
        GlobalWindowAbsolutePercentageChange.Serialize(formatter, stream)

        ' This is written as a plain object. LoadSerialize converts it with CStr and reads it for
        ' every file version, directly after the window absolute change object.
        formatter.Serialize(stream, GlobalGlassTypeAbsolutePercentageChange)

        'Save the global window and glazing settings
        basGlobalSettings.GlobalWindowSetGlazingAndWindowSettings.Serialize(formatter, stream)

        ' Unlike the pair above, LoadSerialize reads this pair only for files from
        ' CARBON_CHECKER_VERSION_1_8_1_SBEM_V_5_2_D_STEP_0001 on. For older files it builds a
        ' default opening and uses an empty glass type name.
        formatter.Serialize(stream, basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings)

#End Region

#Region "SAVE CHP SETTINGS"

        'Save the CHP settings
        basGlobalSettings.CHP.Serialize(formatter, stream)

#End Region

#Region "SAVE HVAC TYPES SETTINGS"

        'Save the systems
        basGlobalSettings.HVACTypes.Serialize(formatter, stream)

#End Region


#Region "Save the global DHW Types"

        ' LoadSerialize reads this back through DHWTypes.Deserialize. That call also receives the
        ' two locals that later decide whether DHW recommendations are added once the
        ' recommendations have loaded.
        basGlobalSettings.DHWTypes.Serialize(formatter, stream)

#End Region

#Region "Save the global SESs"

        ' The SES, PVS and wind generator collections are read back with DeserializeSES,
        ' DeserializePVS and DeserializeWindGen, not with a method named Deserialize.
        basGlobalSettings.SESs.Serialize(formatter, stream)

#End Region

#Region "Save the global PVSs"

        basGlobalSettings.PVSs.Serialize(formatter, stream)

#End Region

#Region "Save the global WindGens"

        basGlobalSettings.WindGens.Serialize(formatter, stream)

#End Region


        'Write the layer collection
        'The first thing that needs to be written is the number of layers
        formatter.Serialize(stream, Layers.Count)

        'Loop through each layer
        Dim i As Integer
        ' Layers is a VB Collection, so its indices run from 1 to Count. The count is written
        ' first so the loader knows how many layer records follow. Each layer gets the zone GUID
        ' flag the caller passed in.
        For i = 1 To Layers.Count

            'Get a pointer to the current layer
            Dim objCurLayer As clsLayer = DirectCast(Layers(i), clsLayer)

            'Save the current layer
            objCurLayer.Serialize(formatter, stream, pIncludeZoneGUID)
        Next

        'Save the unique id counters
        formatter.Serialize(stream, g_GlobalNumberID_ZONE)
        ' The loader reads the zone, HVAC and DHW counters only for files from
        ' CARBON_CHECKER_VERSION_1_3_STEP_0003 on, and reads the recommendation counter
        ' separately, just before the recommendations. It then recomputes all four from the loaded
        ' objects, so the stored values are replaced but must still be present to keep the
        ' positions aligned.
        formatter.Serialize(stream, g_GlobalNumberID_HVAC)
        formatter.Serialize(stream, g_GlobalNumberID_DHW)
        formatter.Serialize(stream, g_GlobalNumberID_RECOMMENDATION)

#Region "Save the recs"

        basGlobalSettings.Recommendations.Serialize(formatter, stream)

#End Region

#Region "Save the next TSC ID and the TSCs"

        ' The TSC counter is written before the TSC collection, matching the loader. The loader
        ' reads both only from CARBON_CHECKER_VERSION_1_6_0_STEP_0001 on and then recomputes the
        ' counter.
        formatter.Serialize(stream, g_GlobalNumderID_TSC)

        basGlobalSettings.TSCs.Serialize(formatter, stream)

#End Region

        ' The loader reads the opening counter from CARBON_CHECKER_VERSION_1_6_0_STEP_0008 on. For
        ' older files it renumbers the openings and distributes them to surface parts instead.
        formatter.Serialize(stream, g_GlobalNumberID_OPENING)

        'Save project tree info
        UseTreeNodeSurrogateOnMono(formatter)
        ' On Mono the formatter first gets a TreeNode surrogate, so the tree is written under the
        ' field names .NET uses. On .NET the node goes through TreeNode's own serialization.
        formatter.Serialize(stream, RootNode)
        ' A missing selection is replaced by the root. The stream therefore always holds a second
        ' node here, which keeps the loader's two reads aligned.
        If SelectedNode Is Nothing Then
            SelectedNode = RootNode
        End If
        ' Each Serialize call writes a separate object graph, so the selected node is written as
        ' its own copy. After loading it is a distinct TreeNode, not the matching node inside the
        ' root's tree.
        formatter.Serialize(stream, SelectedNode)

        'Save the results
        SerializeSBEMResults(formatter, stream)

    End Sub

    ''' <summary>
    ''' Reads the first object in the stream as the file's version number and decides whether the
    ''' file can be opened. Converting an older file needs the user's consent, and a newer file is
    ''' refused with an error message. Only an accepted file updates g_VersionNumber and
    ''' g_VersionNumber_Original_On_Load, which LoadSerialize depends on. The stream is left one
    ''' object further on.
    ''' </summary>
    Public Function CheckFileVersion(ByVal formatter As BinaryFormatter, ByVal stream As Stream)

        Dim lngVersionNumber As Long

        'Get the version number of the file being loaded
        lngVersionNumber = CLng(formatter.Deserialize(stream))

        ' An equal version skips both branches and goes straight to storing the number.
        If lngVersionNumber < FILE_VERSION Then

            Dim bWarnOnOlderVersion As Boolean = True
            bWarnOnOlderVersion = True

            ' A No answer returns False before the version globals change, so they keep the values
            ' from the last accepted file.
            If bWarnOnOlderVersion AndAlso Not YesNoDialog("Warning, the file version you are attempting to load is from an older version of Carbon Checker. If you continue the file will be converted to be compatible with the latest version. However, you need to bear in mind that if you save the newly converted version over the original file, you will no longer be able to open this file with older versions of Carbon Checker. " & vbCrLf & vbCrLf & "Please Note: If you do convert this file, you should pay particular attention to ensuring that the DHW settings are correct in the converted version - See the manual or help system for further details on this." & vbCrLf & vbCrLf & "Do you wish to continue?", Nothing) Then
                Return (False)
            End If

        ElseIf lngVersionNumber > FILE_VERSION Then

            ' The loader has branches only up to FILE_VERSION, so a later layout would be read at
            ' the wrong positions. The method returns False without storing the number.
            Dim sbMessage As New StringBuilder()
            sbMessage.Append("The file you are attempting to load is for a later version of Carbon Checker and cannot be opened.")
            ReportError(sbMessage.ToString())
            Return (False)

        End If

        'Store the version number for use later
        g_VersionNumber = lngVersionNumber
        g_VersionNumber_Original_On_Load = lngVersionNumber

        'Loaded OK so return true
        Return (True)

    End Function

#End Region

#Region "LoadSerialize"


    ''' <summary>
    ''' Rebuilds the whole project from a stream written by SaveSerialize, using the version held in
    ''' g_VersionNumber. Global settings and the collections in basGlobalSettings are filled in
    ''' place; the layers, tree root and selected node come back through the ByRef arguments. After
    ''' reading, it repairs the unique id counters, renumbers or redistributes objects, and updates
    ''' adjacency, surface and TSC data for older files. The HVAC arguments and
    ''' pZoneActivityMapErrors are passed through to the collection and layer loaders.
    ''' </summary>
    Public Sub LoadSerialize(ByVal pTransforms As clsTransforms, ByVal formatter As BinaryFormatter, ByVal stream As Stream, ByRef pLayers As Collection, ByRef pRootNode As TreeNode, ByRef pSelectedNode As TreeNode, ByVal pHVACTypeNoLongerSupportedNames As ArrayList, ByVal pHVACTypeNoLongerSupportedHashtable As Hashtable, ByVal pHVACTypeNoLongerSupportedList As ArrayList, ByVal pIncludeZoneGUID As Boolean, ByRef pZoneActivityMapErrors As clsZoneActivityMapErrorList)


        If stream Is Nothing Then
            Throw New System.ArgumentException("LoadSerialize - stream is nothing!")
        End If

        'Move the stream to the beginning
        'special case for Undo-Redo
        If (TypeOf stream Is C1.C1Zip.C1ZStreamReader) = False Then
            ' Rewinding makes the read below start at the version number SaveSerialize wrote
            ' first, even if the caller has already read from this stream. A C1ZStreamReader is
            ' not rewound; it is read from its current position.
            stream.Seek(0, SeekOrigin.Begin)
        End If

        Dim objLayer As clsLayer
        Dim intLayer As Integer
        Dim intLayerCount As Integer
        Dim objDHWTypeForRecs As clsDHWType
        Dim bAddDHWRecs As Boolean

        'Get the version number from the file
        Dim lngFileVersion As Long = CLng(formatter.Deserialize(stream))

        ' lngFileVersion decides only whether the saved exe version string is present. Every later
        ' branch tests g_VersionNumber instead, so the caller must already have set that global to
        ' this file's version, through CheckFileVersion or SetCurrentVersion.
        If lngFileVersion >= CARBON_CHECKER_VERSION_1_4_0_STEP_0001 Then
            g_sVersionExeLastSaved = CStr(formatter.Deserialize(stream))
        Else
            ' Files older than CARBON_CHECKER_VERSION_1_4_0_STEP_0001 hold no exe version, so a
            ' dash is stored. GetExeVersionNumberForFileVersionNumberBeforeCC_1_4 maps those file
            ' versions to exe version ranges.
            g_sVersionExeLastSaved = "-"
        End If

#Region "Load the project info"

        ' Project details follow the version data, as in SaveSerialize. DeserializeProjectDetails
        ' applies its own version checks.
        DeserializeProjectDetails(formatter, stream)

#End Region

        ' These reads have no version check because every file version wrote these values at this
        ' position. CBool, CInt, CSng and CStr convert the boxed objects to the globals' types.
        g_bAdjacenciesCalculated = CBool(formatter.Deserialize(stream))

        g_bAdjacenciesEdited = CBool(formatter.Deserialize(stream))

        g_NorthDirectionInDegrees = CInt(formatter.Deserialize(stream))

        g_sWeatherZone = CStr(formatter.Deserialize(stream))

        'Load global air permeability and electric power factor
        g_AirPermeabilityGlobalManual = CSng(formatter.Deserialize(stream))

        g_sElectricPowerFactor = CStr(formatter.Deserialize(stream))

        'Load the lighting metering global value
        g_bLightMetering = CBool(formatter.Deserialize(stream))

        'Load the out of range warning global value
        g_bOutOfRangeWarning = CBool(formatter.Deserialize(stream))


        ' The first file version stored one Boolean here instead of the type and stage of
        ' analysis. It is read and dropped, and the two globals keep whatever values they had
        ' before the load.
        If g_VersionNumber = CARBON_CHECKER_VERSION_1_0 Then

            'Legacy value no longer used
            Dim bUnsoundSBEMv20x As Boolean = CBool(formatter.Deserialize(stream))

        Else

            ' Older labels for the type of analysis are replaced with the labels now in use. Two
            ' different old Scottish labels map to the same result, and so do two Northern Ireland
            ' labels. The tests run in sequence, and no replacement label matches a later test.
            g_sTypeOfAnalysis = CStr(formatter.Deserialize(stream))
            'Update to take account for changes in the SBEM software menu
            If g_sTypeOfAnalysis = "Scottish Building Regulations Section 6" Then
                g_sTypeOfAnalysis = "Scottish Building Regulations 2010"
            End If
            If g_sTypeOfAnalysis = "England and Wales Building Regulations Part L" Then
                g_sTypeOfAnalysis = "England Building Regulations Part L 2013"
            End If
            If g_sTypeOfAnalysis = "Northern Ireland Building Regulations Part F" Then
                g_sTypeOfAnalysis = "Northern Ireland Building Regulations Part F 2012"
            End If
            If g_sTypeOfAnalysis = "Scottish Building Regulations" Then
                g_sTypeOfAnalysis = "Scottish Building Regulations 2010"
            End If
            If g_sTypeOfAnalysis = "Northern Ireland Building Regulations Part F 2010" Then
                g_sTypeOfAnalysis = "Northern Ireland Building Regulations Part F 2012"
            End If

            g_sStageOfAnalysis = CStr(formatter.Deserialize(stream))
        End If

#Region "Air permeability local default"

        'Has local defaults been used for the vent and infil?
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_3_STEP_0001 Then
            ' Older files get False.
            g_AirPermeabilityGlobalUseDefault = CBool(formatter.Deserialize(stream))
        Else
            g_AirPermeabilityGlobalUseDefault = False
        End If

#End Region

        'See if project contains additional check requirements for EPC accredited building regulation checkers
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_STEP_0001 Then
            ' There is no Else branch, so files before CARBON_CHECKER_VERSION_1_3_STEP_0001 leave
            ' this global with its value from before the load. The same holds for the two DH_CO2F
            ' values and the audit read further down.
            g_bEPCAdditionalBuildingRegulationCheck = CBool(formatter.Deserialize(stream))
        End If

#Region "Scotland S6 settings"

        ' Files of the first two versions hold no S6 values. Versions 3 to 39 hold three objects
        ' here: the type, a dropped Boolean and the credit. From
        ' CARBON_CHECKER_VERSION_1_6_0_STEP_0002 (40) on there are two.
        If g_VersionNumber > CARBON_CHECKER_VERSION_1_1 Then

            g_sS6Type = CStr(formatter.Deserialize(stream))

            If g_VersionNumber < CARBON_CHECKER_VERSION_1_6_0_STEP_0002 Then
                'Legacy value still present in older files so read it to keep the positions correct
                Dim bLegacyS6Value As Boolean = CBool(formatter.Deserialize(stream))
            End If

            g_bS6NVCredit = CBool(formatter.Deserialize(stream))

        Else

            'Default to buildings other for everything
            g_sS6Type = "Other buildings"

            ' Older files get the default S6 type and no NV credit.
            g_bS6NVCredit = False

        End If

#End Region

        'Legacy values only present in the first file version
        If g_VersionNumber = CARBON_CHECKER_VERSION_1_0 Then
            ' First-version files hold two strings here. They are read into locals and dropped,
            ' only to move the stream past them.
            Dim sCOL_SURROUNDING_HSPC_TOUCHED_TYPE As String
            Dim sSURROUNDINGTOUNHEATEDSPACETYPE As String = CStr(formatter.Deserialize(stream))
            sCOL_SURROUNDING_HSPC_TOUCHED_TYPE = CStr(formatter.Deserialize(stream))
        End If

        ' Gas availability and the S6 renewable setting arrived together at
        ' CARBON_CHECKER_VERSION_1_6_0_STEP_0002, the same version that removed the legacy S6
        ' Boolean above.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_6_0_STEP_0002 Then
            g_bGasAvailability = CBool(formatter.Deserialize(stream))
            g_sS6RenewableMain = CStr(formatter.Deserialize(stream))
        Else
            g_bGasAvailability = False
            g_sS6RenewableMain = "From calculation"
        End If

        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_STEP_0001 Then
            g_DH_CO2F_UserValue = CSng(formatter.Deserialize(stream))
            g_bDH_CO2F_UseDefault = CBool(formatter.Deserialize(stream))
        End If

        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_STEP_0001 Then
            basGlobalSettings.EPBDAudit.Deserialize(formatter, stream)
        End If

        'Load the different construction types
        basGlobalSettings.WallInternalConstructions.Deserialize(formatter, stream)
        ' These reads must stay in the same order as the construction collections in
        ' SaveSerialize. None of them is version gated here.
        basGlobalSettings.WallExternalConstructions.Deserialize(formatter, stream)
        basGlobalSettings.RoofExternalConstructions.Deserialize(formatter, stream)
        basGlobalSettings.FloorCeilingInternalConstructions.Deserialize(formatter, stream)
        basGlobalSettings.FloorCeilingExternalConstructions.Deserialize(formatter, stream)
        basGlobalSettings.DoorConstructions.Deserialize(formatter, stream)

        'Load the glass types
        basGlobalSettings.GlassTypes.Deserialize(formatter, stream)

        ' The window absolute change object is deserialized with a temporary clsTransforms, which
        ' is disposed as soon as the call returns. The object itself stays in basGlobalSettings.
        Using tfWindowAbsolute As New clsTransforms()
            basGlobalSettings.GlobalWindowAbsolutePercentageChange.Deserialize(tfWindowAbsolute, formatter, stream)
        End Using
        basGlobalSettings.GlobalGlassTypeAbsolutePercentageChange = CStr(formatter.Deserialize(stream))

        ' From CARBON_CHECKER_VERSION_1_8_1_SBEM_V_5_2_D_STEP_0001 (74) on, the window settings
        ' object and its glass type name follow.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_8_1_SBEM_V_5_2_D_STEP_0001 Then
            Using tfWindowSettings As New clsTransforms()
                basGlobalSettings.GlobalWindowSetGlazingAndWindowSettings.Deserialize(tfWindowSettings, formatter, stream)
            End Using
            basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings = CStr(formatter.Deserialize(stream))
        Else
            Using tfDefaultWindow As New clsTransforms()
                ' Older files get a new clsOpening built with the arguments 0, 0, 1, 1 and a wall
                ' face type, plus an empty glass type name. The global therefore always holds an
                ' object after loading an old file.
                basGlobalSettings.GlobalWindowSetGlazingAndWindowSettings = New clsOpening(tfDefaultWindow, 0, 0, 1, 1, eFaceType.Wall)
            End Using
            basGlobalSettings.GlobalGlassTypeSetGlazingAndWindowSettings = ""
        End If

        'Load the CHP settings
        basGlobalSettings.CHP.Deserialize(formatter, stream)

        'Load the systems
        g_GlobalNumberID_HVAC = 0
        ' The HVAC counter is reset to zero before the HVAC types load. It is replaced later, from
        ' the file or by a repair, and then by the recomputed value. The three no-longer-supported
        ' arguments go straight to HVACTypes.Deserialize.
        basGlobalSettings.HVACTypes.Deserialize(formatter, stream, pHVACTypeNoLongerSupportedNames, pHVACTypeNoLongerSupportedHashtable, pHVACTypeNoLongerSupportedList)

        'Load the DHW types
        g_GlobalNumberID_DHW = 0
        ' Both locals start cleared and can change only through the DHWTypes.Deserialize call.
        ' They are checked after the recommendations exist, so any DHW recommendations are added
        ' to the list read or created further down.
        bAddDHWRecs = False
        objDHWTypeForRecs = Nothing
        basGlobalSettings.DHWTypes.Deserialize(formatter, stream, bAddDHWRecs, objDHWTypeForRecs)

        ' The SES, PVS and wind generator collections follow the DHW types in the same order
        ' SaveSerialize wrote them.
        basGlobalSettings.SESs.DeserializeSES(formatter, stream)
        basGlobalSettings.PVSs.DeserializePVS(formatter, stream)
        basGlobalSettings.WindGens.DeserializeWindGen(formatter, stream)

        'Read the number of layers
        intLayerCount = CInt(formatter.Deserialize(stream))

        ' The zone counter is set before the layers are read. Its value is replaced later, from
        ' the file or by a repair, and then recomputed from the loaded layers.
        g_GlobalNumberID_ZONE = 999

        'Load the layers
        pLayers = New Collection
        ' Layer indices start at 1 to match the Collection, and each new clsLayer gets its index,
        ' so layer numbering follows the order in the file.
        For intLayer = 1 To intLayerCount
            objLayer = New clsLayer(intLayer)
            objLayer.Deserialize(pTransforms, formatter, stream, intLayer, pIncludeZoneGUID, pZoneActivityMapErrors)
            pLayers.Add(objLayer)
        Next

        'Load or repair the unique id counters
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_STEP_0003 Then
            ' From CARBON_CHECKER_VERSION_1_3_STEP_0003 on, the zone, HVAC and DHW counters are
            ' stored. They are superseded a few lines below but must be read to keep the stream
            ' position.
            g_GlobalNumberID_ZONE = CInt(formatter.Deserialize(stream))
            g_GlobalNumberID_HVAC = CInt(formatter.Deserialize(stream))
            g_GlobalNumberID_DHW = CInt(formatter.Deserialize(stream))
        Else
            ' Older files hold no stored counters, so unique ids in the layers, HVAC types and DHW
            ' types are repaired instead.
            UNIQUEID_REPAIR_Before_CARBON_CHECKER_VERSION_1_3_STEP_0002(pLayers, basGlobalSettings.HVACTypes, basGlobalSettings.DHWTypes)
        End If

        'Load the recommendations
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_STEP_0006 Then
            ' From CARBON_CHECKER_VERSION_1_3_STEP_0006 on, the recommendation counter and list
            ' are stored. Older files get the project recommendations created afresh and their ids
            ' repaired.
            g_GlobalNumberID_RECOMMENDATION = CInt(formatter.Deserialize(stream))
            basGlobalSettings.Recommendations.Deserialize(formatter, stream)
        Else
            basGlobalSettings.Recommendations.AddRecsForProjectNCM()
            UNIQUEID_REPAIR_Before_CARBON_CHECKER_VERSION_1_3_STEP_0006(basGlobalSettings.Recommendations)
        End If

        ' Runs only when DHWTypes.Deserialize set the flag and supplied a DHW type, and only after
        ' the recommendation list exists from either branch above.
        If bAddDHWRecs AndAlso objDHWTypeForRecs IsNot Nothing Then
            basGlobalSettings.Recommendations.AddRecsForDHWNCM(objDHWTypeForRecs)
        End If

        ' Recommendation ids are renumbered for every file version. All four counters are then
        ' recomputed from the loaded objects, overriding whatever was read or repaired above.
        UNIQUEID_REPAIR_Renumber_UniqueIDs_Recommendations(basGlobalSettings.Recommendations)

        g_GlobalNumberID_ZONE = UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_Zones(pLayers)
        g_GlobalNumberID_RECOMMENDATION = UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_Recommendations(basGlobalSettings.Recommendations)
        g_GlobalNumberID_HVAC = UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_HVAC(basGlobalSettings.HVACTypes)
        g_GlobalNumberID_DHW = UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_DHW(basGlobalSettings.DHWTypes)

        'Load the TSCs
        basGlobalSettings.TSCs = New clsTSCs()
        ' The TSC collection is replaced before the read, so files older than
        ' CARBON_CHECKER_VERSION_1_6_0_STEP_0001 end up with an empty collection. The counter is
        ' then recomputed in both cases.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_6_0_STEP_0001 Then
            g_GlobalNumderID_TSC = CInt(formatter.Deserialize(stream))
            basGlobalSettings.TSCs.Deserialize(formatter, stream)
        End If
        g_GlobalNumderID_TSC = UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_TSC(basGlobalSettings.TSCs)

        'Load the openings id
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_6_0_STEP_0008 Then
            ' The stored opening counter is present from CARBON_CHECKER_VERSION_1_6_0_STEP_0008
            ' on. Like the other counters, it is recomputed straight after.
            g_GlobalNumberID_OPENING = CLng(formatter.Deserialize(stream))
        Else
            ' Older files have their openings renumbered across the whole project first, and then
            ' distributed to surface parts.
            UNIQUEID_REPAIR_Renumber_UniqueIDs_Openings_Whole_Project(pLayers)
            DistributeOpeningsToPartsForAllZones(pLayers)
        End If
        g_GlobalNumberID_OPENING = UNIQUEID_REPAIR_GetNextUniqueIDOnLoad_OPENING(basGlobalSettings.Layers)

        'Load project tree info
        UseTreeNodeSurrogateOnMono(formatter)
        ' As in SaveSerialize, on Mono the surrogate is installed before the two nodes are read,
        ' and the root comes before the selected node.
        pRootNode = DirectCast(formatter.Deserialize(stream), TreeNode)
        pSelectedNode = DirectCast(formatter.Deserialize(stream), TreeNode)

        'Load the results
        DeserializeSBEMResults(formatter, stream)

        ' Adjacencies are distributed to surfaces before the updates below, so the per-part
        ' adjacency lists used by the part-number step are already filled.
        basGlobalSettings.DistributeAdjacenciesToSurfacesForAllLayers(pLayers)

        'Set the surface part numbers of the adjacencies for older files
        If g_VersionNumber < CARBON_CHECKER_VERSION_1_6_0_STEP_0010 Then

            ' For files before CARBON_CHECKER_VERSION_1_6_0_STEP_0010, every adjacency's surface
            ' part number is first set to -1. Each adjacency that a part lists then gets that
            ' part's number. Because the reset comes first, an adjacency that no part lists stays
            ' at -1.
            Dim objAdjacencyList As clsAdjacencyList = Nothing

            For intLayerIndex As Integer = 1 To pLayers.Count

                objLayer = DirectCast(pLayers(intLayerIndex), clsLayer)

                ' Zones are indexed from 0, while Adjacencies and VeryCloseAdjacencies are indexed
                ' from 1, as the loop bounds show.
                For intZone As Integer = 0 To objLayer.Zones.Count - 1

                    Dim objZone As clsZone = DirectCast(objLayer.Zones(intZone), clsZone)

                    For intAdjacency As Integer = 1 To objZone.Adjacencies.Count
                        Dim objAdjacency As clsAdjacency = DirectCast(objZone.Adjacencies(intAdjacency), clsAdjacency)
                        objAdjacency.ThisSurfacePartNumber = -1
                    Next

                    For intCloseAdjacency As Integer = 1 To objZone.VeryCloseAdjacencies.Count
                        Dim objCloseAdjacency As clsAdjacency = DirectCast(objZone.VeryCloseAdjacencies(intCloseAdjacency), clsAdjacency)
                        objCloseAdjacency.ThisSurfacePartNumber = -1
                    Next

                    ' Surfaces are looked up by face index, so this loop relies on the zone having
                    ' one surface for each polyhedron face, in the same order.
                    For intSurface As Integer = 0 To objZone.Polyhedron.Faces.Count - 1

                        Dim objSurface As clsSurface = DirectCast(objZone.Surfaces(intSurface), clsSurface)

                        objAdjacencyList = objSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra
                        For intExtra As Integer = 0 To objAdjacencyList.Count - 1
                            Dim objExtraAdjacency As clsAdjacency = objAdjacencyList(intExtra)
                            objExtraAdjacency.ThisSurfacePartNumber = -1
                        Next

                        ' Each adjacency listed by a part takes that part's number. If several
                        ' parts list the same adjacency, the last part in the loop wins.
                        For intPart As Integer = 0 To objSurface.Parts.Count - 1
                            Dim objPart As clsSurfacePart = DirectCast(objSurface.Parts(intPart), clsSurfacePart)
                            objAdjacencyList = objPart.AdjacenciesForThisSurfacePart
                            For intPartAdjacency As Integer = 0 To objAdjacencyList.Count - 1
                                Dim objPartAdjacency As clsAdjacency = objAdjacencyList(intPartAdjacency)
                                objPartAdjacency.ThisSurfacePartNumber = objPart.PartNumber
                            Next
                        Next

                    Next

                Next

            Next

        End If

        ' Surface polygons are updated for files before CARBON_CHECKER_VERSION_1_6_0_STEP_0013,
        ' and orientations for files before CARBON_CHECKER_VERSION_1_6_0_STEP_0018. For example, a
        ' version 50 file gets both updates, and a version 55 file gets only the orientation
        ' update.
        If g_VersionNumber < CARBON_CHECKER_VERSION_1_6_0_STEP_0013 Then
            UpdateSurfacePolyForAllSurfacesForAllZones(pLayers)
        End If

        If g_VersionNumber < CARBON_CHECKER_VERSION_1_6_0_STEP_0018 Then
            UpdateSurfaceOrientationForAllSurfacesForAllZones(pLayers)
        End If

        ' Any file older than the current format gets its TSCs distributed to parts. A
        ' current-version file skips this step, and so does a load after SetCurrentVersion.
        If g_VersionNumber < FILE_VERSION Then
            DistributeTSCToPartsForAllZones(pLayers)
        End If

    End Sub

#Region "SerializeProjectDetails"

    ''' <summary>
    ''' Writes the project-wide details in the fixed order that DeserializeProjectDetails reads
    ''' back. Every value is written on every save, while the reader skips or defaults the groups an
    ''' older file lacks. A new value therefore has to go where the reader can gate it by version.
    ''' </summary>
    Private Sub SerializeProjectDetails(ByVal formatter As BinaryFormatter, ByVal stream As Stream)

        formatter.Serialize(stream, g_sProjectName)

        'Inspection date and UPRN
        formatter.Serialize(stream, g_sUPRN)
        ' The inspection date is written as a Date and read back with CDate. The reader takes the
        ' UPRN, the date and the NOS level only from CARBON_CHECKER_VERSION_1_3_STEP_0001 on.
        formatter.Serialize(stream, g_dInspectionDate)
        formatter.Serialize(stream, g_sNOSLevel)

        formatter.Serialize(stream, g_lNumberOfZones)

        formatter.Serialize(stream, g_sBuildingType)

        'Building address
        formatter.Serialize(stream, g_sBuildingAddress)
        formatter.Serialize(stream, g_sBuildingAddressCont1)
        formatter.Serialize(stream, g_sBuildingAddressCont2)
        formatter.Serialize(stream, g_sBuildingAddressCont3)
        formatter.Serialize(stream, g_sBuildingLocationDescription)

        formatter.Serialize(stream, g_sBuildingCity)
        formatter.Serialize(stream, g_sBuildingPostcode)
        formatter.Serialize(stream, g_sOwnerName)
        formatter.Serialize(stream, g_sOwnerPhoneNo)
        formatter.Serialize(stream, g_sOwnerAddress)
        formatter.Serialize(stream, g_sOwnerCity)
        formatter.Serialize(stream, g_sOwnerPostcode)
        formatter.Serialize(stream, g_sCertifierName)
        formatter.Serialize(stream, g_sCertifierPhoneNo)
        formatter.Serialize(stream, g_sCertifierAddress)
        formatter.Serialize(stream, g_sCertifierCity)
        formatter.Serialize(stream, g_sCertifierPostcode)

#Region "Certifier details"

        formatter.Serialize(stream, g_sCertifierAccreditationScheme)
        formatter.Serialize(stream, g_sCertifierRegistrationNumber)
        formatter.Serialize(stream, g_sCertifierTradingName)
        formatter.Serialize(stream, g_sCertifierTradingAddress)

        ' The old free-text disclosure is still written so that the loader's positions match. The
        ' newer combo value is written later, with the MPRN group.
        formatter.Serialize(stream, g_sCertifierRelatedPartyDisclosure_OLD_FreeText)

        formatter.Serialize(stream, g_sCertifierQualifications)

        formatter.Serialize(stream, g_sCertifierInsuranceCompany)
        formatter.Serialize(stream, g_sCertifierInsurancePolicyNumber)

        ' Despite their names, the two insurance dates are read back with CDate. The cover limit
        ' after them is read as a Double from CARBON_CHECKER_VERSION_1_3_2_STEP_0009 on and as a
        ' Single before that.
        formatter.Serialize(stream, g_sCertifierInsuranceEffectiveStartDate)
        formatter.Serialize(stream, g_sCertifierInsurancePolicyExpiryDate)

        formatter.Serialize(stream, g_sCertifierInsurancePolicyCoverLimit)

        formatter.Serialize(stream, g_sCertifierEmailAddress)

        formatter.Serialize(stream, g_sCertifierAccredSchemeWebSite)

#End Region

#Region "Global Variables Used After Figures Are Calculated But Customisable"

        'Override building area
        formatter.Serialize(stream, g_bOverrideBuildingArea)
        'Override building area (single)
        formatter.Serialize(stream, g_OverrideBuildingAreaValue)

        formatter.Serialize(stream, g_ZoneDepth)

        formatter.Serialize(stream, g_ZonePlane)

        formatter.Serialize(stream, g_RoofApexDistanceFromWalls)
        formatter.Serialize(stream, g_bHorizontalRoofApex)

#End Region

        formatter.Serialize(stream, g_bSpecialConservationStatus)

        formatter.Serialize(stream, g_S_EPC_PER)

        formatter.Serialize(stream, basProjectVariables.g_bLightingVoltageReductionSchemeScotland)

        formatter.Serialize(stream, g_sCertifierStatus)

#Region "Save county information for the building, owner and certifier"

        'Main building address details
        formatter.Serialize(stream, g_sBuildingCounty)

        'Owner details
        formatter.Serialize(stream, g_sOwnerCounty)

        'Certifier details
        formatter.Serialize(stream, g_sCertifierCounty)
        formatter.Serialize(stream, g_sCertifierTradingNumber)

#End Region

        'Job reference
        formatter.Serialize(stream, g_sJobReference)

#Region "Air conditioning and other project variables"

        ' The air conditioning values and the two DH primary energy values form one block. The
        ' loader reads it from CARBON_CHECKER_VERSION_1_3_3_STEP_0001 on and gives older files
        ' fixed defaults for all seven.
        formatter.Serialize(stream, g_bAirConditionInstalled)
        formatter.Serialize(stream, g_bAirConditionActualOutputUnknown)
        formatter.Serialize(stream, g_AirConditionTotalEffectiveRatedOutput)
        formatter.Serialize(stream, g_sAirConditionEstimated)
        formatter.Serialize(stream, g_sAirConditionInspection)
        formatter.Serialize(stream, g_DH_PrimaryEnergyConversionF_UserValue)
        formatter.Serialize(stream, g_bDH_PrimaryEnergyConversionF_UseDefault)

#End Region

        formatter.Serialize(stream, g_bCreateHTMLDataReflectionReports)

#Region "MPRN, construction date and transaction type"

        formatter.Serialize(stream, g_sMPRN)

        'Construction Date
        formatter.Serialize(stream, g_dConstructionDate)

        formatter.Serialize(stream, g_sCertifierRelatedPartyDisclosure_NEW_Combo)

        formatter.Serialize(stream, g_sTransactionType)

#End Region

#Region "Project variables for new building types"

        formatter.Serialize(stream, g_bBuildingShellAndCore)
        formatter.Serialize(stream, g_bSpecConsModPortBuildingModularPortable)
        formatter.Serialize(stream, g_sSpecConsModPortPlannedTime)
        formatter.Serialize(stream, g_bSpecConsModPortMoreThan70Percent)
        formatter.Serialize(stream, g_bSpecConsModPortTERBERNotAvailablePriorOct2010)
        formatter.Serialize(stream, g_sSpecConsModPortDateOfManufacture)
        formatter.Serialize(stream, g_MaximumNumberOfStoreys)
        formatter.Serialize(stream, g_bSpecConsModPortDistressPurchase)

#End Region

#Region "Scotland and EPC recast settings"

        ' The loader reads the Scotland and EPC recast block only from
        ' CARBON_CHECKER_VERSION_1_7_2_SBEM_V_4_1_E_STEP_0001 on, the same version as the
        ' certifier email and website written earlier.
        formatter.Serialize(stream, g_sUPRN_Scotland)
        formatter.Serialize(stream, g_Scotland_AssetRatingEW)
        formatter.Serialize(stream, g_sRestrictedAccessXml)
        formatter.Serialize(stream, g_bEPCRecast_ALT_SYS_CONSIDER_0)
        formatter.Serialize(stream, g_bEPCRecast_ALT_SYS_CONSIDER_1)
        formatter.Serialize(stream, g_bEPCRecast_ALT_SYS_CONSIDER_2)
        formatter.Serialize(stream, g_bEPCRecast_ALT_SYS_CONSIDER_3)
        formatter.Serialize(stream, g_bEPCRecast_ALT_SYS_CONSIDER_4)
        formatter.Serialize(stream, g_bEPCRecast_ALT_SYS_CONSIDER_5)

#End Region

        ' These two values and the thermal bridge settings end the project details. The loader
        ' gates each of the two separately and reads the thermal bridge settings for every
        ' version.
        formatter.Serialize(stream, basProjectVariables.gb_LeniCalc)
        formatter.Serialize(stream, basProjectVariables.gs_S_EPC_TYPE)

        'Thermal bridge settings
        g_ThermalBridgeSettings.Serialize(formatter, stream)

    End Sub

#End Region

    ''' <summary>
    ''' Converts a building type from the legacy all-capitals labels to the mixed-case labels. Only
    ''' the listed labels convert; any other input, including a label already in the new form,
    ''' returns an empty string.
    ''' </summary>
    Public Function MapBuildingTypesFromSBEMv20xToSBEMv30b(ByVal pBuildingType As String) As String

#Region "Maps the legacy capitalised building types to the building types of SBEM v3"

        Dim sBuildingTypeSBEM As String = ""

        Select Case pBuildingType

            Case "AIRPORT TERMINALS"
                sBuildingTypeSBEM = "Airport terminals"

            Case "BUS STATION/TRAIN STATION/SEAPORT TERMINAL"
                sBuildingTypeSBEM = "Bus station/train station/seaport terminal"

            Case "COMMUNITY/DAY CENTRE"
                sBuildingTypeSBEM = "Community/day centre"

            Case "CROWN AND COUNTY COURTS"
                sBuildingTypeSBEM = "Crown and county courts"

            Case "DWELLING"
                sBuildingTypeSBEM = "Dwelling"

            Case "EMERGENCY SERVICES"
                sBuildingTypeSBEM = "Emergency services"

            Case "FURTHER EDUCATION UNIVERSITIES"
                sBuildingTypeSBEM = "Further education universities"

            Case "HOSPITAL"
                sBuildingTypeSBEM = "Hospital"

            Case "HOTEL"
                sBuildingTypeSBEM = "Hotel"

            Case "INDUSTRIAL PROCESS BUILDING"
                sBuildingTypeSBEM = "Industrial process building"

            Case "LAUNDRETTE"
                sBuildingTypeSBEM = "Launderette"

            Case "LIBRARIES/MUSEUMS/GALLERIES"
                sBuildingTypeSBEM = "Libraries/museums/galleries"

            Case "MISCELLANEOUS 24HR ACTIVITIES"
                sBuildingTypeSBEM = "Miscellaneous 24hr activities"

            Case "NURSING RESIDENTIAL HOMES AND HOSTELS"
                sBuildingTypeSBEM = "Nursing residential homes and hostels"

            Case "OFFICE"
                sBuildingTypeSBEM = "Office"

            Case "PRIMARY HEALTH CARE BUILDINGS"
                sBuildingTypeSBEM = "Primary health care buildings"

            Case "PRIMARY SCHOOL"
                sBuildingTypeSBEM = "Primary school"

            Case "PRISONS"
                sBuildingTypeSBEM = "Prisons"

            Case "RESTAURANT/PUBLIC HOUSE"
                sBuildingTypeSBEM = "Restaurant/public house"

            Case "RETAIL"
                sBuildingTypeSBEM = "Retail"

            Case "RETAIL WAREHOUSES"
                sBuildingTypeSBEM = "Retail warehouses"

            Case "SECONDARY SCHOOL"
                sBuildingTypeSBEM = "Secondary school"

            Case "SOCIAL CLUBS"
                sBuildingTypeSBEM = "Social clubs"

            Case "SPORTS CENTRE/LEISURE CENTRE"
                sBuildingTypeSBEM = "Sports centre/leisure centre"

            Case "SPORTS GROUND ARENA"
                sBuildingTypeSBEM = "Sports ground arena"

            Case "TELEPHONE EXCHANGES"
                sBuildingTypeSBEM = "Telephone exchanges"

            Case "THEATRES/CINEMAS/MUSIC HALLS AND AUDITORIA"
                sBuildingTypeSBEM = "Theatres/cinemas/music halls and auditoria"

            Case "WAREHOUSE AND STORAGE"
                sBuildingTypeSBEM = "Warehouse and storage"

            Case "WORKSHOPS/MAINTENANCE DEPOT"
                sBuildingTypeSBEM = "Workshops/maintenance depot"

        End Select

        ' The empty default is returned unchanged, so DeserializeProjectDetails stores an empty
        ' building type for any label it does not recognise.
        Return sBuildingTypeSBEM

#End Region

    End Function

    ''' <summary>
    ''' Converts the mixed-case building types to the newer category labels, with several old types
    ''' sharing one category. For example, Retail, Retail warehouses and Launderette all map to the
    ''' same retail and financial services label. Input not in the list returns an empty string.
    ''' </summary>
    Public Function MapBuildingTypesFromSBEMv30xToSBEMv40a(ByVal pBuildingType As String) As String

#Region "Maps the SBEM v3 building types to the building types of SBEM v4"

        Dim sBuildingTypeSBEM As String = ""

        Select Case pBuildingType

            Case "Airport terminals"
                sBuildingTypeSBEM = "Others - Passenger terminals"

            Case "Bus station/train station/seaport terminal"
                sBuildingTypeSBEM = "Others - Passenger terminals"

            Case "Community/day centre"
                sBuildingTypeSBEM = "D1 Non-residential Institutions - Community/Day Centre"

            Case "Crown and county courts"
                sBuildingTypeSBEM = "D1 Non-residential Institutions - Crown and County Courts"

            Case "Dwelling"
                sBuildingTypeSBEM = "Residential spaces"

            Case "Emergency services"
                sBuildingTypeSBEM = "Others - Emergency services"

            Case "Further education universities"
                sBuildingTypeSBEM = "C2 Residential Institutions - Universities and colleges"

            Case "Hospital"
                sBuildingTypeSBEM = "C2 Residential Institutions - Hospitals and Care Homes"

            Case "Hotel"
                sBuildingTypeSBEM = "C1 Hotels"

            Case "Industrial process building"
                sBuildingTypeSBEM = "B2 to B7 General Industrial and Special Industrial Groups"

            Case "Launderette"
                sBuildingTypeSBEM = "A1/A2 Retail and Financial/Professional services"

            Case "Libraries/museums/galleries"
                sBuildingTypeSBEM = "D1 Non-residential Institutions - Libraries Museums and Galleries"

            Case "Miscellaneous 24hr activities"
                sBuildingTypeSBEM = "Others - Miscellaneous 24hr activities"

            Case "Nursing residential homes and hostels"
                sBuildingTypeSBEM = "C2 Residential Institutions - Hospitals and Care Homes"

            Case "Office"
                sBuildingTypeSBEM = "B1 Offices and Workshop businesses"

            Case "Primary health care buildings"
                sBuildingTypeSBEM = "D1 Non-residential Institutions - Primary Health Care Building"

            Case "Primary school"
                sBuildingTypeSBEM = "D1 Non-residential Institutions - Education"

            Case "Prisons"
                sBuildingTypeSBEM = "C2A Secure Residential Institutions"

            Case "Restaurant/public house"
                sBuildingTypeSBEM = "A3/A4/A5 Restaurant and Cafes/Drinking Establishments and Hot Food takeaways"

            Case "Retail"
                sBuildingTypeSBEM = "A1/A2 Retail and Financial/Professional services"

            Case "Retail warehouses"
                sBuildingTypeSBEM = "A1/A2 Retail and Financial/Professional services"

            Case "Secondary school"
                sBuildingTypeSBEM = "D1 Non-residential Institutions - Education"

            Case "Social clubs"
                sBuildingTypeSBEM = "D2 General Assembly and Leisure plus Night Clubs and Theatres"

            Case "Sports centre/leisure centre"
                sBuildingTypeSBEM = "D2 General Assembly and Leisure plus Night Clubs and Theatres"

            Case "Sports ground arena"
                sBuildingTypeSBEM = "D2 General Assembly and Leisure plus Night Clubs and Theatres"

            Case "Telephone exchanges"
                sBuildingTypeSBEM = "Others -Telephone exchanges"

            Case "Theatres/cinemas/music halls and auditoria"
                sBuildingTypeSBEM = "D2 General Assembly and Leisure plus Night Clubs and Theatres"

            Case "Warehouse and storage"
                sBuildingTypeSBEM = "B8 Storage or Distribution"

            Case "Workshops/maintenance depot"
                sBuildingTypeSBEM = "B1 Offices and Workshop businesses"

        End Select

        Return sBuildingTypeSBEM

#End Region

    End Function

#Region "DeserializeProjectDetails"

    ''' <summary>
    ''' Reads the project details written by SerializeProjectDetails, checking g_VersionNumber
    ''' before every group that was added, removed or changed type, and supplying defaults where an
    ''' older file has no value. It also converts some values as it reads them: the building type,
    ''' text that may hold new lines, an empty registration number and the modular building
    ''' manufacture period.
    ''' </summary>
    Private Sub DeserializeProjectDetails(ByVal formatter As BinaryFormatter, ByVal stream As Stream)

        g_sProjectName = CStr(formatter.Deserialize(stream))

        ' Files before CARBON_CHECKER_VERSION_1_3_STEP_0001 hold no UPRN, inspection date or NOS
        ' level, and these globals keep their values from before the load.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_STEP_0001 Then

            'Load inspection date and UPRN
            g_sUPRN = CStr(formatter.Deserialize(stream))
            g_dInspectionDate = CDate(formatter.Deserialize(stream))
            g_sNOSLevel = CStr(formatter.Deserialize(stream))

        End If

        g_lNumberOfZones = CLng(formatter.Deserialize(stream))

        g_sBuildingType = CStr(formatter.Deserialize(stream))

        'Repair the spelling mistake of the first file version
        If g_VersionNumber = CARBON_CHECKER_VERSION_1_0 Then
            ' Corrects a misspelled label found only in first-version files, so that the mapping
            ' below recognises it.
            If g_sBuildingType = "PRIMARY HELATH CARE BUILDINGS" Then
                g_sBuildingType = "PRIMARY HEALTH CARE BUILDINGS"
            End If
        End If

        'Convert the legacy capitalised building types to the SBEM v3 building types
        If g_VersionNumber < CARBON_CHECKER_VERSION_1_3_STEP_0001 Then
            ' The two conversions chain. In a first-version file, OFFICE becomes Office here and
            ' then B1 Offices and Workshop businesses below. A file from version 4 to 38 goes
            ' through only the second mapping, and files from 39 on keep the stored value.
            g_sBuildingType = MapBuildingTypesFromSBEMv20xToSBEMv30b(g_sBuildingType)
        End If

        'Convert the SBEM v3 building types to the SBEM v4 building types
        If g_VersionNumber < CARBON_CHECKER_VERSION_1_6_0_STEP_0001 Then
            g_sBuildingType = MapBuildingTypesFromSBEMv30xToSBEMv40a(g_sBuildingType)
        End If

        ' The main address line is read for every version. Whether the continuation lines and
        ' location description are present depends on the version.
        g_sBuildingAddress = CStr(formatter.Deserialize(stream))

#Region "Building address lines"

        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_STEP_0001 Then

            g_sBuildingAddressCont1 = CStr(formatter.Deserialize(stream))
            g_sBuildingAddressCont2 = CStr(formatter.Deserialize(stream))

            ' The third continuation line came later, at CARBON_CHECKER_VERSION_1_3_STEP_0010,
            ' inside the block for the other two.
            If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_STEP_0010 Then
                g_sBuildingAddressCont3 = CStr(formatter.Deserialize(stream))
            Else
                g_sBuildingAddressCont3 = ""
            End If

            g_sBuildingLocationDescription = CStr(formatter.Deserialize(stream))
        Else
            g_sBuildingAddressCont1 = ""
            g_sBuildingAddressCont2 = ""
            g_sBuildingAddressCont3 = ""

            g_sBuildingLocationDescription = ""

        End If

#End Region

        'Strip the new lines from the building location description string
        g_sBuildingLocationDescription = RemoveNewLinesFromString(g_sBuildingLocationDescription)

        ' From the building city to the certifier postcode, twelve strings are read
        ' unconditionally, in the order SerializeProjectDetails writes them.
        g_sBuildingCity = CStr(formatter.Deserialize(stream))
        g_sBuildingPostcode = CStr(formatter.Deserialize(stream))
        g_sOwnerName = CStr(formatter.Deserialize(stream))
        g_sOwnerPhoneNo = CStr(formatter.Deserialize(stream))
        g_sOwnerAddress = CStr(formatter.Deserialize(stream))
        g_sOwnerCity = CStr(formatter.Deserialize(stream))
        g_sOwnerPostcode = CStr(formatter.Deserialize(stream))
        g_sCertifierName = CStr(formatter.Deserialize(stream))
        g_sCertifierPhoneNo = CStr(formatter.Deserialize(stream))
        g_sCertifierAddress = CStr(formatter.Deserialize(stream))
        g_sCertifierCity = CStr(formatter.Deserialize(stream))
        g_sCertifierPostcode = CStr(formatter.Deserialize(stream))

#Region "Certifier details"

        ' Files before CARBON_CHECKER_VERSION_1_3_STEP_0001 hold none of these certifier fields.
        ' With no Else branch, those globals keep their previous values, and the disclosure text
        ' is still stripped of new lines afterwards.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_STEP_0001 Then

            g_sCertifierAccreditationScheme = CStr(formatter.Deserialize(stream))
            g_sCertifierRegistrationNumber = CStr(formatter.Deserialize(stream))
            g_sCertifierTradingName = CStr(formatter.Deserialize(stream))
            g_sCertifierTradingAddress = CStr(formatter.Deserialize(stream))

            g_sCertifierRelatedPartyDisclosure_OLD_FreeText = CStr(formatter.Deserialize(stream))

            g_sCertifierQualifications = CStr(formatter.Deserialize(stream))

            g_sCertifierInsuranceCompany = CStr(formatter.Deserialize(stream))
            g_sCertifierInsurancePolicyNumber = CStr(formatter.Deserialize(stream))

            g_sCertifierInsuranceEffectiveStartDate = CDate(formatter.Deserialize(stream))
            g_sCertifierInsurancePolicyExpiryDate = CDate(formatter.Deserialize(stream))

            ' The cover limit changed its stored type at CARBON_CHECKER_VERSION_1_3_2_STEP_0009.
            ' Older files hold a Single, which is read and then widened into the global.
            If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_2_STEP_0009 Then
                g_sCertifierInsurancePolicyCoverLimit = CDbl(formatter.Deserialize(stream))
            Else
                'NB this must be a single to pacify the deserialisation otherwise this load will fail!
                Dim fltTempCoverLimit As Single = 0
                fltTempCoverLimit = CSng(formatter.Deserialize(stream))
                g_sCertifierInsurancePolicyCoverLimit = fltTempCoverLimit
            End If

        End If

#End Region

        'Strip the new lines from the certifier related party disclosure string
        g_sCertifierRelatedPartyDisclosure_OLD_FreeText = RemoveNewLinesFromString(g_sCertifierRelatedPartyDisclosure_OLD_FreeText)


        ' Email and website came with CARBON_CHECKER_VERSION_1_7_2_SBEM_V_4_1_E_STEP_0001,
        ' although SerializeProjectDetails writes them in the middle of the certifier block. Older
        ' files get empty strings.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_7_2_SBEM_V_4_1_E_STEP_0001 Then
            'Load the email information
            g_sCertifierEmailAddress = CStr(formatter.Deserialize(stream))
            g_sCertifierAccredSchemeWebSite = CStr(formatter.Deserialize(stream))
        Else
            g_sCertifierEmailAddress = ""
            g_sCertifierAccredSchemeWebSite = ""
        End If


        'Default the certifier registration number if empty
        If g_sCertifierRegistrationNumber = "" Then
            ' An empty registration number is replaced by a fixed placeholder, so the global is
            ' never left empty by a load. This covers a value stored empty, or an older file that
            ' never set it while the value held before was empty.
            g_sCertifierRegistrationNumber = "____" & "000000"
        End If

#Region "Global Variables Used After Figures Are Calculated But Customisable"

        'Override building area
        g_bOverrideBuildingArea = CBool(formatter.Deserialize(stream))

        'Override building area (single)
        g_OverrideBuildingAreaValue = CSng(formatter.Deserialize(stream))

        ' The building area override, zone depth, zone plane and roof apex values are read for
        ' every version, so all files hold them at this point.
        g_ZoneDepth = CSng(formatter.Deserialize(stream))

        g_ZonePlane = CSng(formatter.Deserialize(stream))

        g_RoofApexDistanceFromWalls = CSng(formatter.Deserialize(stream))
        g_bHorizontalRoofApex = CBool(formatter.Deserialize(stream))
#End Region


        ' Conservation status and S_EPC_PER arrived at CARBON_CHECKER_VERSION_1_3_STEP_0001. With
        ' no Else branch, older files keep the prior values.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_STEP_0001 Then
            g_bSpecialConservationStatus = CBool(formatter.Deserialize(stream))

            g_S_EPC_PER = CSng(formatter.Deserialize(stream))
        End If

        ' Unlike the block above, the lighting voltage reduction flag gets an explicit False
        ' default for older files.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_STEP_0005 Then
            basProjectVariables.g_bLightingVoltageReductionSchemeScotland = CBool(formatter.Deserialize(stream))
        Else
            basProjectVariables.g_bLightingVoltageReductionSchemeScotland = False
        End If

#Region "LOAD CERT INFO"

        ' Older files get Registered as the certifier status.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_STEP_0011 Then
            g_sCertifierStatus = CStr(formatter.Deserialize(stream))
        Else
            g_sCertifierStatus = "Registered"
        End If

#End Region


#Region "Load the county information"

        ' The county fields start at CARBON_CHECKER_VERSION_1_3_2_STEP_0001 (15). Versions 15 to
        ' 19 also stored a Boolean and a Single after the trading number, which are read and
        ' dropped; from version 20 on they are absent.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_2_STEP_0001 Then

            'Main building address details
            g_sBuildingCounty = CStr(formatter.Deserialize(stream))

            'Owner details
            g_sOwnerCounty = CStr(formatter.Deserialize(stream))

            'Certifier details
            g_sCertifierCounty = CStr(formatter.Deserialize(stream))

            g_sCertifierTradingNumber = CStr(formatter.Deserialize(stream))

            If g_VersionNumber < CARBON_CHECKER_VERSION_1_3_2_STEP_0006 Then
                'Legacy values no longer used
                Dim bW As Boolean = CBool(formatter.Deserialize(stream))
                Dim fW As Single = CSng(formatter.Deserialize(stream))
            End If

        Else

            g_sBuildingCounty = ""
            g_sOwnerCounty = ""
            g_sCertifierCounty = ""
            g_sCertifierTradingNumber = ""

        End If
#End Region

#Region "Skip the legacy project variables"

        ' Eleven legacy strings exist only in files from CARBON_CHECKER_VERSION_1_3_2_STEP_0005
        ' (19) up to, but not including, CARBON_CHECKER_VERSION_1_3_3_STEP_0001 (28). For example,
        ' a version 20 file holds these eleven strings but not the county extras, while a version
        ' 28 file holds neither.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_2_STEP_0005 Then

            If g_VersionNumber < CARBON_CHECKER_VERSION_1_3_3_STEP_0001 Then

                Dim S As String = ""

                S = CStr(formatter.Deserialize(stream))
                S = CStr(formatter.Deserialize(stream))
                S = CStr(formatter.Deserialize(stream))
                S = CStr(formatter.Deserialize(stream))
                S = CStr(formatter.Deserialize(stream))
                S = CStr(formatter.Deserialize(stream))
                S = CStr(formatter.Deserialize(stream))
                S = CStr(formatter.Deserialize(stream))
                S = CStr(formatter.Deserialize(stream))
                S = CStr(formatter.Deserialize(stream))
                S = CStr(formatter.Deserialize(stream))

            End If

        End If
#End Region

#Region "Job reference"

        ' The job reference came with CARBON_CHECKER_VERSION_1_3_2_STEP_0007. Older files get an
        ' empty one.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_2_STEP_0007 Then
            'Load the job number
            g_sJobReference = CStr(formatter.Deserialize(stream))
        Else
            g_sJobReference = ""
        End If

#End Region

#Region "Air conditioning and other project variables"

        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_3_STEP_0001 Then

            ' Files from version 28 up to, but not including,
            ' CARBON_CHECKER_VERSION_1_7_1_STEP_0002 (61) hold one extra string at the start of
            ' this block, which is read and dropped.
            If g_VersionNumber < CARBON_CHECKER_VERSION_1_7_1_STEP_0002 Then
                'Legacy value no longer used
                Dim sLegacyAirCondition As String = CStr(formatter.Deserialize(stream))
            End If

            g_bAirConditionInstalled = CBool(formatter.Deserialize(stream))

            g_bAirConditionActualOutputUnknown = CBool(formatter.Deserialize(stream))

            g_AirConditionTotalEffectiveRatedOutput = CSng(formatter.Deserialize(stream))
            ' For files before CARBON_CHECKER_VERSION_1_6_0_STEP_0002, the rated output is rounded
            ' to a whole number. Math.Round sends halves to the even neighbour, so 12.6 becomes 13
            ' but 12.5 becomes 12.
            If g_VersionNumber < CARBON_CHECKER_VERSION_1_6_0_STEP_0002 Then
                g_AirConditionTotalEffectiveRatedOutput = Math.Round(g_AirConditionTotalEffectiveRatedOutput, 0)
            End If

            g_sAirConditionEstimated = CStr(formatter.Deserialize(stream))
            g_sAirConditionInspection = CStr(formatter.Deserialize(stream))

            g_DH_PrimaryEnergyConversionF_UserValue = CSng(formatter.Deserialize(stream))

            g_bDH_PrimaryEnergyConversionF_UseDefault = CBool(formatter.Deserialize(stream))

        Else

            ' Older files get fixed defaults: air conditioning not installed, output unknown and
            ' zero, set estimate and inspection labels, and the DH primary energy factor marked to
            ' use its default.
            g_bAirConditionInstalled = False
            g_bAirConditionActualOutputUnknown = True

            g_AirConditionTotalEffectiveRatedOutput = 0

            g_sAirConditionEstimated = "Greater than 250kW"

            g_sAirConditionInspection = "Don't know"

            g_DH_PrimaryEnergyConversionF_UserValue = 1.2
            g_bDH_PrimaryEnergyConversionF_UseDefault = True

        End If

#End Region

#Region "HTML data reflection reports"

        ' The HTML data reflection report flag came one step after the air conditioning block, at
        ' CARBON_CHECKER_VERSION_1_3_3_STEP_0002.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_3_3_STEP_0002 Then

            g_bCreateHTMLDataReflectionReports = CBool(formatter.Deserialize(stream))

        Else
            g_bCreateHTMLDataReflectionReports = False
        End If

#End Region

#Region "MPRN, construction date and transaction type"

        ' The MPRN, the construction date, the newer related party disclosure and the transaction
        ' type arrived together at CARBON_CHECKER_VERSION_1_5_0_STEP_0001.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_5_0_STEP_0001 Then

            g_sMPRN = CStr(formatter.Deserialize(stream))
            g_dConstructionDate = CDate(formatter.Deserialize(stream))

            g_sCertifierRelatedPartyDisclosure_NEW_Combo = CStr(formatter.Deserialize(stream))
            g_sTransactionType = CStr(formatter.Deserialize(stream))

        Else
            ' Older files get a twelve-character string of zeros as the MPRN, today's date as the
            ' construction date, and the choose-an-option prompt for both the disclosure and the
            ' transaction type.
            g_sMPRN = StrDup(12, "0")
            g_dConstructionDate = Date.Today
            g_sCertifierRelatedPartyDisclosure_NEW_Combo = "<" & "Choose one of the following options" & ">"
            g_sTransactionType = "<" & "Choose one of the following options" & ">"

            g_sCertifierRelatedPartyDisclosure_NEW_Combo = "<" & "Choose one of the following options" & ">"
            g_sTransactionType = "<" & "Choose one of the following options" & ">"

        End If

#End Region


#Region "Load variables for new building types"

        ' The modular and shell-and-core values exist from CARBON_CHECKER_VERSION_1_6_0_STEP_0001
        ' (39) on. The maximum number of storeys is read after the manufacture period is
        ' converted, and the conversion itself reads nothing from the stream.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_6_0_STEP_0001 Then

            g_bBuildingShellAndCore = CBool(formatter.Deserialize(stream))
            g_bSpecConsModPortBuildingModularPortable = CBool(formatter.Deserialize(stream))
            g_sSpecConsModPortPlannedTime = CStr(formatter.Deserialize(stream))
            g_bSpecConsModPortMoreThan70Percent = CBool(formatter.Deserialize(stream))
            g_bSpecConsModPortTERBERNotAvailablePriorOct2010 = CBool(formatter.Deserialize(stream))
            g_sSpecConsModPortDateOfManufacture = CStr(formatter.Deserialize(stream))

            ' For files before CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0004 (67), each of
            ' the four old manufacture periods is moved onto a label from the newer set. Anything
            ' unrecognised gets the most recent period label.
            If g_VersionNumber < CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0004 Then

                'Update the dates for consistency with modular buildings SBEM v5.2a
                Select Case g_sSpecConsModPortDateOfManufacture
                    Case = "Post October 2010"
                        g_sSpecConsModPortDateOfManufacture = "After 6 April 2014"
                    Case = "April 2006 - September 2010"
                        g_sSpecConsModPortDateOfManufacture = "1 October 2010 - 5 April 2014"
                    Case = "April 2002 - March 2006"
                        g_sSpecConsModPortDateOfManufacture = "6 April 2006 - 1 October 2010"
                    Case = "Pre April 2002"
                        g_sSpecConsModPortDateOfManufacture = "1 April 2002 - 5 April 2006"
                    ' This branch also catches an empty value or one already in the newer set. A
                    ' file from versions 39 to 66 therefore always ends with one of the four
                    ' target labels.
                    Case Else
                        'No translation assumed equivalent to post October 2010
                        g_sSpecConsModPortDateOfManufacture = "After 6 April 2014"
                End Select

            End If


            g_MaximumNumberOfStoreys = CInt(formatter.Deserialize(stream))
        Else
            'Provide loader defaults for the project variables created above
            g_bBuildingShellAndCore = False
            ' Files before version 39 skip the conversions and get fixed defaults, including one
            ' storey. Their default manufacture period matches neither rewrite below, so it stays
            ' unchanged.
            g_bSpecConsModPortBuildingModularPortable = False
            g_sSpecConsModPortPlannedTime = "Less than 2 years"
            g_bSpecConsModPortMoreThan70Percent = False
            g_bSpecConsModPortTERBERNotAvailablePriorOct2010 = False
            g_sSpecConsModPortDateOfManufacture = "After 31 July 2014"
            g_MaximumNumberOfStoreys = 1
        End If

        ' A second correction, for files before
        ' CARBON_CHECKER_VERSION_1_8_1_SBEM_V_5_2_D_STEP_0002 (75), adjusts two labels. It runs
        ' after the first conversion, so a file from before version 67 can be rewritten twice: an
        ' unrecognised period first becomes the newest label above, and this step then replaces
        ' that label.
        If g_VersionNumber < CARBON_CHECKER_VERSION_1_8_1_SBEM_V_5_2_D_STEP_0002 Then
            If g_sSpecConsModPortDateOfManufacture = "6 April 2006 - 1 October 2010" Then
                g_sSpecConsModPortDateOfManufacture = "6 April 2006 - 30 September 2010"
            End If
            If g_sSpecConsModPortDateOfManufacture = "After 6 April 2014" Then
                g_sSpecConsModPortDateOfManufacture = "6 April 2014 - 31 July 2014"
            End If
        End If

        ' The distress purchase flag came later than the rest of the group, at
        ' CARBON_CHECKER_VERSION_1_7_0_STEP_0001, and is read after the storey count.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_7_0_STEP_0001 Then
            g_bSpecConsModPortDistressPurchase = CBool(formatter.Deserialize(stream))
        Else
            g_bSpecConsModPortDistressPurchase = False
        End If

#End Region


#Region "Scotland and EPC recast settings"

        ' The Scotland UPRN, the asset rating, the restricted access value and the six EPC recast
        ' flags arrived in the same version as the certifier email fields.
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_7_2_SBEM_V_4_1_E_STEP_0001 Then

            g_sUPRN_Scotland = CStr(formatter.Deserialize(stream))
            g_Scotland_AssetRatingEW = CSng(formatter.Deserialize(stream))
            g_sRestrictedAccessXml = CStr(formatter.Deserialize(stream))
            g_bEPCRecast_ALT_SYS_CONSIDER_0 = CBool(formatter.Deserialize(stream))
            g_bEPCRecast_ALT_SYS_CONSIDER_1 = CBool(formatter.Deserialize(stream))
            g_bEPCRecast_ALT_SYS_CONSIDER_2 = CBool(formatter.Deserialize(stream))
            g_bEPCRecast_ALT_SYS_CONSIDER_3 = CBool(formatter.Deserialize(stream))
            g_bEPCRecast_ALT_SYS_CONSIDER_4 = CBool(formatter.Deserialize(stream))
            g_bEPCRecast_ALT_SYS_CONSIDER_5 = CBool(formatter.Deserialize(stream))
        Else
            ' Older files get a ten-character string of zeros as the Scotland UPRN, an asset
            ' rating of -1, no access restriction and all six recast flags cleared.
            g_sUPRN_Scotland = StrDup(10, "0")
            g_Scotland_AssetRatingEW = -1
            g_sRestrictedAccessXml = "No restriction"
            g_bEPCRecast_ALT_SYS_CONSIDER_0 = False
            g_bEPCRecast_ALT_SYS_CONSIDER_1 = False
            g_bEPCRecast_ALT_SYS_CONSIDER_2 = False
            g_bEPCRecast_ALT_SYS_CONSIDER_3 = False
            g_bEPCRecast_ALT_SYS_CONSIDER_4 = False
            g_bEPCRecast_ALT_SYS_CONSIDER_5 = False
        End If

#End Region

        'Files earlier than this version do not have the LeniCalc option
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0002 Then
            ' LeniCalc is present from version 65 and S_EPC_TYPE from version 68, read in that
            ' order. The thermal bridge settings after them are read for every version and close
            ' the project details.
            basProjectVariables.gb_LeniCalc = CBool(formatter.Deserialize(stream))
        Else
            basProjectVariables.gb_LeniCalc = False
        End If

        'Files earlier than this version do not have the S_EPC_TYPE
        If g_VersionNumber >= CARBON_CHECKER_VERSION_1_8_0_SBEM_V_5_2_A_STEP_0005 Then
            basProjectVariables.gs_S_EPC_TYPE = CStr(formatter.Deserialize(stream))
        Else
            'Default to actual
            basProjectVariables.gs_S_EPC_TYPE = "Actual"
        End If

        'Thermal bridge settings
        g_ThermalBridgeSettings.Deserialize(formatter, stream)

    End Sub

#End Region


#End Region

#Region "Deserialize/Serialize SBEMResults"

    ''' <summary>
    ''' Replaces g_SBEMResultsArrayList with a new list, filled from a count followed by that many
    ''' results. A count of zero gives an empty list.
    ''' </summary>
    Private Sub DeserializeSBEMResults(ByVal formatter As BinaryFormatter, ByVal stream As Stream)

        ' SerializeSBEMResults writes the count as an Integer, which matches the CInt here.
        Dim intSBEMResultsArrayCount As Integer = CInt(formatter.Deserialize(stream))

        'Ready the results array
        g_SBEMResultsArrayList = New ArrayList

        'Loop through each result
        For i As Integer = 0 To (intSBEMResultsArrayCount - 1)
            'Create a new result object
            Dim tmpsbemresult As New clsSBEMResult()
            'Load its contents
            tmpsbemresult.Deserialize(formatter, stream)
            'Add the result to the list
            g_SBEMResultsArrayList.Add(tmpsbemresult)
        Next

    End Sub

    ''' <summary>
    ''' Writes the result count and then each result in list order, the layout
    ''' DeserializeSBEMResults reads back. It is the last thing SaveSerialize writes.
    ''' </summary>
    Private Sub SerializeSBEMResults(ByVal formatter As BinaryFormatter, ByVal stream As Stream)

        Dim sSBEMResult As clsSBEMResult

        'The first thing that needs to be written is the number of results
        Dim lngSBEMResultsArrayCount As Integer = CInt(g_SBEMResultsArrayList.Count)
        formatter.Serialize(stream, lngSBEMResultsArrayCount)

        'Loop through each result
        For i As Integer = 0 To (g_SBEMResultsArrayList.Count - 1)

            ' DirectCast needs every entry of g_SBEMResultsArrayList to be a clsSBEMResult; any
            ' other entry throws InvalidCastException.
            sSBEMResult = DirectCast(g_SBEMResultsArrayList(i), clsSBEMResult)

            'Save the current result
            sSBEMResult.Serialize(formatter, stream)

        Next

    End Sub

#End Region

#Region "Deserialize/Serialize Matrix"

    ''' <summary>
    ''' Stores only the six affine elements as a Single array rather than the Matrix object, and
    ''' DeserializeMatrix rebuilds the matrix from that array.
    ''' </summary>
    Public Sub SerializeMatrix(ByVal formatter As BinaryFormatter, ByVal stream As Stream, ByVal MatrixToSerialize As Matrix)

        formatter.Serialize(stream, MatrixToSerialize.Elements)

    End Sub

    ''' <summary>
    ''' Rebuilds the matrix from the six elements in the order Matrix.Elements returns them: the
    ''' four linear terms, then the two offsets. The result is returned as a clone through the ByRef
    ''' argument. An array with fewer than six elements throws IndexOutOfRangeException.
    ''' </summary>
    Public Sub DeserializeMatrix(ByVal formatter As BinaryFormatter, ByVal stream As Stream, ByRef MatrixToDeserialize As Matrix)

        Dim fltMatrixElements() As Single

        'Read the transform as an array of elements
        'Note that reading as a Matrix object and then converting to an array seemed to cause
        'array out of bounds error
        fltMatrixElements = DirectCast(formatter.Deserialize(stream), Single())

        'Reform the matrix object
        Dim tmpMatrix As New Matrix(fltMatrixElements(0), fltMatrixElements(1), fltMatrixElements(2), fltMatrixElements(3), fltMatrixElements(4), fltMatrixElements(5))

        MatrixToDeserialize = tmpMatrix.Clone()

    End Sub

#End Region

    ''' <summary>
    ''' After this call every &gt;= check in LoadSerialize passes and every &lt; check fails, so
    ''' none of the legacy branches run. g_VersionNumber_Original_On_Load is left as it was.
    ''' </summary>
    Public Sub SetCurrentVersion()

        'Just sets the internal version number to that of the current file version
        g_VersionNumber = FILE_VERSION

    End Sub

#Region "Write Memory Stream To File"

    ''' <summary>
    ''' Writes the whole memory stream to a file, replacing any existing file. Nothing happens when
    ''' the stream or the file name is Nothing or empty. The old file is deleted outside the Try, so
    ''' a failed delete reaches the caller with no message box. A failed write shows a message box
    ''' and is then rethrown.
    ''' </summary>
    Public Sub WriteMemoryStreamToFileINTERNAL(pMemoryStream As System.IO.MemoryStream, pFileName As String)

        If pMemoryStream Is Nothing Then
            Exit Sub
        End If

        If pFileName Is Nothing Then
            Exit Sub
        End If

        'Check if the file name is empty
        If pFileName = "" Then
            Exit Sub
        End If

        If (System.IO.File.Exists(pFileName)) Then
            'Just delete it and if that fails catch that upstream
            System.IO.File.Delete(pFileName)
        End If

        Try

            'Copy the memory stream to the file
            Using file = New FileStream(pFileName, FileMode.Create)

                ' MemoryStream.WriteTo copies the whole buffer whatever the stream's Position is,
                ' so the caller does not have to rewind before this call.
                pMemoryStream.WriteTo(file)

                file.Flush()
                file.Flush()
                file.Close()
            End Using

        Catch e As Exception
            Dim message As String
            message = "ERROR WRITING MEMORY STREAM TO FILE:" & vbNewLine & e.Message & vbNewLine & e.StackTrace
            MsgBox(message, MsgBoxStyle.Exclamation)
            ' Throw with no argument rethrows the same exception with its stack trace, so the
            ' caller still sees the failure after the message box.
            Throw
        End Try

    End Sub

#End Region

    'Give the exe version numbers for the file version numbers before 1.4
    Public Function GetExeVersionNumberForFileVersionNumberBeforeCC_1_4(pFileVersionNumber As Long) As String

        ' The result starts as a dash. It stays a dash for file versions 30 and above, for numbers
        ' with no Case, and for the Cases that set a dash themselves. The final check also turns
        ' an empty result into a dash.
        Dim sExeVersionNumber As String = "-"

        If pFileVersionNumber < CARBON_CHECKER_VERSION_1_4_0_STEP_0001 Then

            Select Case pFileVersionNumber

                Case CARBON_CHECKER_VERSION_1_0 '1
                    sExeVersionNumber = "1.0.x"

                Case CARBON_CHECKER_VERSION_1_1 '2
                    sExeVersionNumber = "1.1.x"

                Case CARBON_CHECKER_VERSION_1_2 '3
                    sExeVersionNumber = "1.2.0.001-1.2.0.029"

                Case CARBON_CHECKER_VERSION_1_3_STEP_0001 '4
                    sExeVersionNumber = "1.3.0.001-1.3.0.003"

                Case CARBON_CHECKER_VERSION_1_3_STEP_0002 '5
                    sExeVersionNumber = "1.3.0.004"

                Case CARBON_CHECKER_VERSION_1_3_STEP_0003 '6
                    sExeVersionNumber = "1.3.0.005"

                Case CARBON_CHECKER_VERSION_1_3_STEP_0004 '7
                    sExeVersionNumber = "1.3.0.006"

                Case CARBON_CHECKER_VERSION_1_3_STEP_0005 '8
                    sExeVersionNumber = "1.3.0.007"

                Case CARBON_CHECKER_VERSION_1_3_STEP_0006 '9
                    sExeVersionNumber = "-"

                Case CARBON_CHECKER_VERSION_1_3_STEP_0007 '10
                    sExeVersionNumber = "1.3.0.008-1.3.0.010"

                Case CARBON_CHECKER_VERSION_1_3_STEP_0008 '11
                    sExeVersionNumber = "1.3.0.011-1.3.0.012"

                Case CARBON_CHECKER_VERSION_1_3_STEP_0009 '12
                    sExeVersionNumber = "1.3.0.013"

                Case CARBON_CHECKER_VERSION_1_3_STEP_0010 '13
                    sExeVersionNumber = "1.3.0.014-1.3.0.017, 1.3.1.001-1.3.1.003"

                Case CARBON_CHECKER_VERSION_1_3_STEP_0011 '14
                    sExeVersionNumber = "1.3.1.004-1.3.1.032"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0001 '15
                    sExeVersionNumber = "-"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0002 '16
                    sExeVersionNumber = "-"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0003 '17
                    sExeVersionNumber = "-"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0004 '18
                    sExeVersionNumber = "-"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0005 '19
                    sExeVersionNumber = "-"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0006 '20
                    sExeVersionNumber = "1.3.2.001-1.3.2.012"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0007 '21
                    sExeVersionNumber = "1.3.2.013-1.3.2.022"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0008 '22
                    sExeVersionNumber = "-"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0009 '23
                    sExeVersionNumber = "1.3.2.023-1.3.2.034"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0010 '24
                    sExeVersionNumber = "0.3.2.001"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0011 '25
                    sExeVersionNumber = "-"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0012 '26
                    sExeVersionNumber = "0.3.2.002-0.3.2.004"

                Case CARBON_CHECKER_VERSION_1_3_2_STEP_0013 '27
                    sExeVersionNumber = "0.3.2.005, 1.3.2.035-1.3.2.039"

                Case CARBON_CHECKER_VERSION_1_3_3_STEP_0001 '28
                    sExeVersionNumber = "0.3.3.001, 1.3.3.002-1.3.3.005"

                Case CARBON_CHECKER_VERSION_1_3_3_STEP_0002 '29
                    sExeVersionNumber = "1.3.3.006-1.3.3.008"

            End Select

        End If

        If sExeVersionNumber Is Nothing Or sExeVersionNumber = "" Then
            sExeVersionNumber = "-"
        End If

        Return sExeVersionNumber

    End Function

#Region "TreeNode on Mono"

    ''' <summary>
    ''' Mono's TreeNode writes its children, check state and tag under other names than it reads
    ''' them back with (and than .NET writes them), so the tree came back without its nodes. On
    ''' Mono the tree nodes go through this surrogate instead, in .NET's names, so the file stays
    ''' the same on both.
    ''' </summary>
    Private Sub UseTreeNodeSurrogateOnMono(ByVal formatter As BinaryFormatter)
        ' The surrogate is installed only on Mono, detected by the presence of the Mono.Runtime
        ' type, and only when the formatter has no selector yet. Calling this before both saving
        ' and loading the tree, or twice on one formatter, therefore installs it once and never
        ' replaces a selector the caller set.
        If Type.GetType("Mono.Runtime") Is Nothing OrElse formatter.SurrogateSelector IsNot Nothing Then Exit Sub
        Dim selector As New System.Runtime.Serialization.SurrogateSelector()
        ' The surrogate is registered for TreeNode in all streaming contexts, so it applies
        ' whatever context the formatter uses.
        selector.AddSurrogate(GetType(TreeNode), New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.All), New clsTreeNodeSurrogate())
        formatter.SurrogateSelector = selector
    End Sub

    ''' <summary>
    ''' Writes a TreeNode as a flat set of named values, with its children stored as numbered
    ''' entries, and rebuilds a new TreeNode from them. Child nodes are stored as TreeNode, so they
    ''' go through this same surrogate.
    ''' </summary>
    Private Class clsTreeNodeSurrogate
        Implements System.Runtime.Serialization.ISerializationSurrogate

        Public Sub GetObjectData(ByVal obj As Object, ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializationSurrogate.GetObjectData
            Dim node As TreeNode = DirectCast(obj, TreeNode)
            info.AddValue("Text", node.Text)
            info.AddValue("ToolTipText", node.ToolTipText)
            info.AddValue("Name", node.Name)
            info.AddValue("IsChecked", node.Checked)
            info.AddValue("ImageIndex", node.ImageIndex)
            info.AddValue("ImageKey", node.ImageKey)
            info.AddValue("SelectedImageIndex", node.SelectedImageIndex)
            info.AddValue("SelectedImageKey", node.SelectedImageKey)
            ' The child count is written before the children, which are stored as children0,
            ' children1 and so on. SetObjectData uses the count to read them back in the same
            ' order.
            info.AddValue("ChildCount", node.Nodes.Count)
            For i As Integer = 0 To node.Nodes.Count - 1
                info.AddValue("children" & i, node.Nodes(i), GetType(TreeNode))
            Next
            ' The tag is stored only when it is set and its type is marked serializable. A
            ' non-serializable tag is dropped rather than making the formatter fail the whole
            ' save.
            If node.Tag IsNot Nothing AndAlso node.Tag.GetType().IsSerializable Then info.AddValue("UserData", node.Tag, node.Tag.GetType())
        End Sub

        ''' <summary>
        ''' The children are read before their parent, so the new node takes them as they are.
        ''' </summary>
        Public Function SetObjectData(ByVal obj As Object, ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext, ByVal selector As System.Runtime.Serialization.ISurrogateSelector) As Object Implements System.Runtime.Serialization.ISerializationSurrogate.SetObjectData
            ' A new node is built instead of filling obj, and the node returned from SetObjectData
            ' is the object the formatter uses.
            Dim node As New TreeNode(info.GetString("Text"))
            node.Name = info.GetString("Name")
            node.ToolTipText = info.GetString("ToolTipText")
            node.Checked = info.GetBoolean("IsChecked")
            node.ImageIndex = info.GetInt32("ImageIndex")
            node.SelectedImageIndex = info.GetInt32("SelectedImageIndex")
            ' The tag entry is optional, so the entries are searched by name instead of calling
            ' GetValue, which throws when a name is missing.
            For Each entry As System.Runtime.Serialization.SerializationEntry In info
                If entry.Name = "UserData" Then node.Tag = entry.Value
            Next
            ' Children are added in index order, so the rebuilt node keeps the original child
            ' order.
            For i As Integer = 0 To info.GetInt32("ChildCount") - 1
                node.Nodes.Add(DirectCast(info.GetValue("children" & i, GetType(TreeNode)), TreeNode))
            Next
            Return node
        End Function

    End Class

#End Region

End Module
