' Keeps the program's options as named string values under one Options key in HKEY_LOCAL_MACHINE
' and exposes each one as a typed property. Each getter asks GetRegistryValue for a name plus a
' fallback and converts the text: booleans by comparing with "True", numbers through SafeCSng or
' CInt, and colours kept as "R,G,B" text that paired Get...Color3D functions turn into Color
' values. Setters hand the value to SetRegistryValue, and the boolean ones write only "True" or
' "False" so that the getters read them back. Every member is Shared except the constructor and
' CCKey, so building an instance is needed only for CCKey, and doing so runs the constructor's
' write-back and undo-size clamping. The HTTP proxy settings go through small private wrappers
' onto the same key, and the proxy password is encrypted with Windows DPAPI for the current user
' before it is stored.
Imports Microsoft.Win32

''' <summary>
''' The class holds no fields of its own: all state lives in the registry, so every getter reads it
''' again on each call and every setter calls SetRegistryValue directly, with nothing cached in
''' between.
''' </summary>
Class clsSettings

#Region "Public Constants"
    ''' <summary>
    ''' Upper bound the constructor applies to MaximumMainUndoRedoStackSizeInMB; a stored value
    ''' above it is overwritten with this constant, and lower values are left alone.
    ''' </summary>
    Public Const UNDO_BUFFER_MAIN_MAX_IN_MB As Integer = 1000
    ''' <summary>
    ''' Upper bound the constructor applies to MaximumSurfaceUndoRedoStackSizeInMB, handled the same
    ''' way as the main-stack cap.
    ''' </summary>
    Public Const UNDO_BUFFER_SURFACE_MAX_IN_MB As Integer = 100
#End Region

#Region "Methods"

    ''' <summary>
    ''' Script to perform temporary conversions during run
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()



        ' All the constructor's steps share one Try whose Catch is empty, so the first read or
        ' write that throws skips every step after it, yet the object is still created and no
        ' error reaches the caller.
        Try

            'For getting properties into Visual Studio editor:
            Dim test As Single
            ' The value is read through the property and written straight back through it, so
            ' constructing an instance performs registry writes as well as reads, and what is
            ' written is the Single produced by SafeCSng rather than the original stored text.
            test = DeleteSBEMCarbonCheckerFilesTimeoutValueInSeconds

            DeleteSBEMCarbonCheckerFilesTimeoutValueInSeconds = test

            ' Same read-then-write round trip as the timeout above, applied to the minimum zone
            ' face length.
            test = MinimumZoneFaceLengthInMeters

            MinimumZoneFaceLengthInMeters = test

            'Possible corruption of the registry   'Yes a single very large undo action can take the buffer way over 4000MB
            'Stops a huge memory leak and possible crash in those versions where the maximum undo buffers are allowed to take place before trimming (which workds fing if the number is not negative)
            Dim intTmp As Integer = 0
            ' Only an upper bound is enforced here; for example, a stored 4000 becomes 1000 and is
            ' written back, while a stored 20 passes the test and is written back unchanged.
            intTmp = MaximumMainUndoRedoStackSizeInMB
            If intTmp > UNDO_BUFFER_MAIN_MAX_IN_MB Then
                intTmp = UNDO_BUFFER_MAIN_MAX_IN_MB
            End If
            ' The write happens whether or not the value was capped, so a value that was absent
            ' before gets whatever the getter produced written under its name.
            MaximumMainUndoRedoStackSizeInMB = intTmp

            ' Same cap for the surface stack; for example, a stored 250 is replaced by 100, and a
            ' stored 50 is rewritten as 50.
            intTmp = MaximumSurfaceUndoRedoStackSizeInMB
            If intTmp > UNDO_BUFFER_SURFACE_MAX_IN_MB Then
                intTmp = UNDO_BUFFER_SURFACE_MAX_IN_MB
            End If
            MaximumSurfaceUndoRedoStackSizeInMB = intTmp

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' IIf returns Object, so the chosen literal is converted to String on assignment; the two
    ''' literals match the text that the boolean getters compare against.
    ''' </summary>
    Private Shared Function ConvertBooleanToString(ByVal pValue As Boolean) As String
        ConvertBooleanToString = IIf(pValue, "True", "False")
    End Function
    ''' <summary>
    ''' Reads the named value under the shared Options key, passing the Boolean fallback straight
    ''' through, and yields True only when the returned text equals "True"; any other text gives
    ''' False.
    ''' </summary>
    Private Shared Function GetSettingBoolean(ByVal pSettingName As String, ByVal pDefault As Boolean) As Boolean
        Dim lValue As String = ""

        'Makes the code easier to read - as the pDefault when true and false gets confuasing
        lValue = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", pSettingName, pDefault)
        GetSettingBoolean = (lValue = "True")
    End Function
    ''' <summary>
    ''' Goes through ConvertBooleanToString, so the stored form is the same "True"/"False" text the
    ''' inline setters write, and values written by either route read back correctly through the
    ''' other.
    ''' </summary>
    Private Shared Sub SetSettingBoolean(ByVal pSettingName As String, pValue As Boolean)
        Dim lValue As String = ""
        lValue = ConvertBooleanToString(pValue)
        SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", pSettingName, lValue)
    End Sub

    ''' <summary>
    ''' Thin wrapper that returns the stored text unchanged, with an empty string as the fallback
    ''' when the caller gives none.
    ''' </summary>
    Private Shared Function GetSettingString(ByVal pSettingName As String, Optional ByVal pDefault As String = "") As String
        Dim lValue As String = ""
        lValue = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", pSettingName, pDefault)
        GetSettingString = lValue
    End Function
    ''' <summary>
    ''' Writes the caller's text exactly as given, with no trimming or validation; the local copy
    ''' only passes the value along.
    ''' </summary>
    Private Shared Sub SetSettingString(ByVal pSettingName As String, pValue As String)
        Dim lValue As String = ""
        lValue = pValue
        SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", pSettingName, lValue)
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Parsed into a Single with SafeCSng from a text fallback of "0.25"; it is kept under its own
    ''' name, so it never affects GridXSpacing and vice versa.
    ''' </summary>
    Public Shared Property frmSurfaceGridXSpacing As Single
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "frmSurfaceGridXSpacing", "0.25")
            Return SafeCSng(value, False)
        End Get
        Set(ByVal Value As Single)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "frmSurfaceGridXSpacing", Value)
        End Set
    End Property
    ''' <summary>
    ''' Y counterpart of frmSurfaceGridXSpacing, with the same "0.25" fallback and its own stored
    ''' name, separate from GridYSpacing.
    ''' </summary>
    Public Shared Property frmSurfaceGridYSpacing As Single
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "frmSurfaceGridYSpacing", "0.25")
            Return SafeCSng(value, False)
        End Get
        Set(ByVal Value As Single)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "frmSurfaceGridYSpacing", Value)
        End Set
    End Property
    ''' <summary>
    ''' Fallback is the text "0.10", converted with SafeCSng like the other Single settings.
    ''' </summary>
    Public Shared Property IntellisnapTolerance As Single
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "IntellisnapTolerance", "0.10")
            Return SafeCSng(value, False)
        End Get
        Set(ByVal Value As Single)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "IntellisnapTolerance", Value)
        End Set
    End Property

    ''' <summary>
    ''' Boolean pattern used throughout: the getter tests for "True", so a missing value read
    ''' through the "False" fallback and any unexpected text both come back as False.
    ''' </summary>
    Public Shared Property CompressionUndoRedoMain As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CompressionUndoRedoMain", "False") = "True" Then
                Return True
            End If

            Return False
        End Get
        Set(ByVal Value As Boolean)
            ' Writing one of the two literals, rather than the Boolean itself, keeps the stored
            ' text in exactly the form the getter compares against.
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CompressionUndoRedoMain", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CompressionUndoRedoMain", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same boolean pattern with a "False" fallback, kept separate from the main undo/redo
    ''' compression flag.
    ''' </summary>
    Public Shared Property CompressionUndoRedoSurfaceDialog As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CompressionUndoRedoSurfaceDialog", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CompressionUndoRedoSurfaceDialog", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CompressionUndoRedoSurfaceDialog", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean with a "False" fallback; it is stored separately from IntellisnapTolerance, which
    ''' holds the numeric value.
    ''' </summary>
    Public Shared Property IntellisnapOn As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "IntellisnapOn", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "IntellisnapOn", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "IntellisnapOn", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Single from SafeCSng with a "0.25" fallback, stored apart from the frmSurfaceGrid spacings.
    ''' </summary>
    Public Shared Property GridXSpacing As Single
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "GridXSpacing", "0.25")
            Return SafeCSng(value, False)
        End Get
        Set(ByVal Value As Single)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "GridXSpacing", Value)
        End Set
    End Property
    ''' <summary>
    ''' Y counterpart of GridXSpacing with the same "0.25" fallback.
    ''' </summary>
    Public Shared Property GridYSpacing As Single
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "GridYSpacing", "0.25")
            Return SafeCSng(value, False)
        End Get
        Set(ByVal Value As Single)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "GridYSpacing", Value)
        End Set
    End Property

    ''' <summary>
    ''' Only a maximised flag is stored, under the name "Maximized", so only two states survive a
    ''' round trip: Maximized is written as "True", while Normal and Minimized are both written as
    ''' "False" and read back as Normal.
    ''' </summary>
    Public Shared Property WindowState As FormWindowState
        Get
            Dim value As String = ""
            value = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "Maximized", "False")
            If value = "True" Then
                Return FormWindowState.Maximized
            End If
            Return FormWindowState.Normal
        End Get
        Set(ByVal Value As FormWindowState)
            Dim buff As String = ""
            If Value = FormWindowState.Maximized Then
                buff = "True"
            Else
                buff = "False"
            End If
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "Maximized", buff)
        End Set
    End Property
    ''' <summary>
    ''' CInt turns the stored text into an Integer, so "720" gives 720; CInt also accepts decimal
    ''' text and rounds it, and throws InvalidCastException on text that is not numeric.
    ''' </summary>
    Public Shared Property FormHeight As Integer
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "FormHeight", "720")
            Return CInt(value)
        End Get
        Set(ByVal Value As Integer)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "FormHeight", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same CInt conversion as FormHeight, with a fallback of "1000".
    ''' </summary>
    Public Shared Property FormWidth As Integer
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "FormWidth", "1000")
            Return CInt(value)
        End Get
        Set(ByVal Value As Integer)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "FormWidth", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same CInt conversion, with "12" as the fallback horizontal position.
    ''' </summary>
    Public Shared Property FormLocationX As Integer
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "FormLocationX", "12")
            Return CInt(value)
        End Get
        Set(ByVal Value As Integer)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "FormLocationX", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same CInt conversion, with "2" as the fallback vertical position.
    ''' </summary>
    Public Shared Property FormLocationY As Integer
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "FormLocationY", "2")
            Return CInt(value)
        End Get
        Set(ByVal Value As Integer)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "FormLocationY", Value)
        End Set
    End Property
    ''' <summary>
    ''' The fallback here is "0" rather than "False", but since it is not "True" a missing value
    ''' still reads as False, the same as for the other flags.
    ''' </summary>
    Public Shared Property UseGrid As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "UseGrid", "0") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "UseGrid", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "UseGrid", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same "0" fallback as UseGrid and the same False result when the value is missing; stored
    ''' separately from UseGrid.
    ''' </summary>
    Public Shared Property UsefrmSurfaceGrid As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "UsefrmSurfaceGrid", "0") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "UsefrmSurfaceGrid", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "UsefrmSurfaceGrid", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer.Parse accepts only integral text, whereas the CInt used by the sibling properties
    ''' also takes decimal text; for example, "207.6" gives 208 through CInt but makes Integer.Parse
    ''' throw a FormatException.
    ''' </summary>
    Public Shared Property SplitterLocationX As Integer
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "SplitterLocationX", "208")
            Return Integer.Parse(value)
        End Get
        Set(ByVal Value As Integer)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "SplitterLocationX", Value)
        End Set

    End Property
    ''' <summary>
    ''' The fallback is passed as the Integer 20 rather than as text, and the result goes through
    ''' CInt. The constructor caps this value at UNDO_BUFFER_MAIN_MAX_IN_MB, but the setter does
    ''' not, so a larger value written here stays as written until an instance is next constructed.
    ''' </summary>
    Public Shared Property MaximumMainUndoRedoStackSizeInMB As Integer
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "MaximumMainUndoRedoStackSizeInMB", 20)
            Return CInt(value)
        End Get
        Set(ByVal Value As Integer)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "MaximumMainUndoRedoStackSizeInMB", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same shape as the main stack size, with an Integer fallback of 1; the constructor caps it at
    ''' UNDO_BUFFER_SURFACE_MAX_IN_MB, and this setter applies no cap.
    ''' </summary>
    Public Shared Property MaximumSurfaceUndoRedoStackSizeInMB As Integer
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "MaximumSurfaceUndoRedoStackSizeInMB", 1)
            Return CInt(value)
        End Get
        Set(ByVal Value As Integer)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "MaximumSurfaceUndoRedoStackSizeInMB", Value)
        End Set
    End Property
    ''' <summary>
    ''' Boolean with a "False" fallback, stored under its own name in the usual "True"/"False" form.
    ''' </summary>
    Public Shared Property VerboseErrorMessages As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "VerboseErrorMessages", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "VerboseErrorMessages", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "VerboseErrorMessages", "False")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The stored name is "EditIn3DSurfacesWithOpenings", without the WARNING_DISABLED_ prefix that
    ''' the next two properties keep in their stored names; values already saved are found only
    ''' under these exact names.
    ''' </summary>
    Public Shared Property WARNING_DISABLED_EditIn3DSurfacesWithOpenings As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "EditIn3DSurfacesWithOpenings", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "EditIn3DSurfacesWithOpenings", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "EditIn3DSurfacesWithOpenings", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Here the stored name matches the property name in full, prefix included, with a "False"
    ''' fallback.
    ''' </summary>
    Public Shared Property WARNING_DISABLED_EditZoneIn3DNoLongerEditZoneViaDimensions As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "WARNING_DISABLED_EditZoneIn3DNoLongerEditZoneViaDimensions", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "WARNING_DISABLED_EditZoneIn3DNoLongerEditZoneViaDimensions", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "WARNING_DISABLED_EditZoneIn3DNoLongerEditZoneViaDimensions", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored under the full property name, with a "False" fallback like the other
    ''' WARNING_DISABLED_ flags.
    ''' </summary>
    Public Shared Property WARNING_DISABLED_EditZoneViaDimensionsRemoveSurfacePartsOpeningsTSCOnSurface As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "WARNING_DISABLED_EditZoneViaDimensionsRemoveSurfacePartsOpeningsTSCOnSurface", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "WARNING_DISABLED_EditZoneViaDimensionsRemoveSurfacePartsOpeningsTSCOnSurface", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "WARNING_DISABLED_EditZoneViaDimensionsRemoveSurfacePartsOpeningsTSCOnSurface", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' WARNING_ENABLED_ flags use a "True" fallback, so they read as True until a "False" is
    ''' written, the opposite of the WARNING_DISABLED_ group; the stored name is just
    ''' "ShowBuildingWarning".
    ''' </summary>
    Public Shared Property WARNING_ENABLED_ShowBuildingWarning As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowBuildingWarning", "True") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowBuildingWarning", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowBuildingWarning", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same as the building warning: "True" fallback, with the stored name "ShowCADWarning"
    ''' carrying no prefix.
    ''' </summary>
    Public Shared Property WARNING_ENABLED_ShowCADWarning As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowCADWarning", "True") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowCADWarning", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowCADWarning", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' "True" fallback, stored as "ShowPDFWarning".
    ''' </summary>
    Public Shared Property WARNING_ENABLED_ShowPDFWarning As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowPDFWarning", "True") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowPDFWarning", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowPDFWarning", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' "True" fallback, stored as "ShowPictureWarning".
    ''' </summary>
    Public Shared Property WARNING_ENABLED_ShowPictureWarning As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowPictureWarning", "True") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowPictureWarning", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowPictureWarning", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as "AdjacencyWarning" with a "False" fallback, separate from the two
    ''' ...IgnoredForSurfaceDialog... flags that follow.
    ''' </summary>
    Public Shared Property WARNING_DISABLED_AdjacencyWarning As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "AdjacencyWarning", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "AdjacencyWarning", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "AdjacencyWarning", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored under its own name without the prefix; it is independent of both AdjacencyWarning and
    ''' the OK-button variant.
    ''' </summary>
    Public Shared Property WARNING_DISABLED_AdjacencyWarningIgnoredForSurfaceDialogToolbarButtonClick As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "AdjacencyWarningIgnoredForSurfaceDialogToolbarButtonClick", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "AdjacencyWarningIgnoredForSurfaceDialogToolbarButtonClick", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "AdjacencyWarningIgnoredForSurfaceDialogToolbarButtonClick", "False")
            End If
        End Set

    End Property
    ''' <summary>
    ''' Same pattern as the toolbar-button variant, with its own stored name and a "False" fallback.
    ''' </summary>
    Public Shared Property WARNING_DISABLED_AdjacencyWarningIgnoredForSurfaceDialogOKButtonClick As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "AdjacencyWarningIgnoredForSurfaceDialogOKButtonClick", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "AdjacencyWarningIgnoredForSurfaceDialogOKButtonClick", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "AdjacencyWarningIgnoredForSurfaceDialogOKButtonClick", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as "StackSizeWarning" with a "False" fallback.
    ''' </summary>
    Public Shared Property WARNING_DISABLED_StackSizeWarning As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "StackSizeWarning", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "StackSizeWarning", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "StackSizeWarning", "False")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as "ShowLicensePeriod" with a "False" fallback, so it reads as False until the setter
    ''' writes "True".
    ''' </summary>
    Public Shared Property WARNING_DISABLED_ShowLicensePeriod As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowLicensePeriod", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowLicensePeriod", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ShowLicensePeriod", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike most flags, the fallback is "True", so a missing value reads as True.
    ''' </summary>
    Public Shared Property UseAdjacencyWithMaterial As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "UseAdjacencyWithMaterial", "True") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "UseAdjacencyWithMaterial", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "UseAdjacencyWithMaterial", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The fallback comes from the DEFAULT_PANNING_INCREMENT constant and the text is converted
    ''' with CInt, which rounds decimal text and throws on text that is not numeric.
    ''' </summary>
    Public Shared Property PanningIncrement As Integer
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "PanningIncrement", DEFAULT_PANNING_INCREMENT)
            Return CInt(value)
        End Get
        Set(ByVal Value As Integer)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "PanningIncrement", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as PanningIncrement, with DEFAULT_LINE_THICKNESS_IN_PIXELS as the fallback.
    ''' </summary>
    Public Shared Property LineThicknessInPixels As Integer
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "LineThicknessInPixels", DEFAULT_LINE_THICKNESS_IN_PIXELS)
            Return CInt(value)
        End Get
        Set(ByVal Value As Integer)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "LineThicknessInPixels", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, with DEFAULT_MEASUREMENT_LINE_THICKNESS_IN_PIXELS as the fallback; it is kept
    ''' separate from LineThicknessInPixels.
    ''' </summary>
    Public Shared Property MeasurementLineThicknessInPixels As Integer
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "MeasurementLineThicknessInPixels", DEFAULT_MEASUREMENT_LINE_THICKNESS_IN_PIXELS)
            Return CInt(value)
        End Get
        Set(ByVal Value As Integer)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "MeasurementLineThicknessInPixels", Value)
        End Set
    End Property
    ''' <summary>
    ''' The fallback is passed as the Single 0.1F rather than as text, and the result goes through
    ''' SafeCSng like the other Single settings.
    ''' </summary>
    Public Shared Property DefaultExternalSurfaceThicknessInMetres As Single
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "DefaultExternalSurfaceThicknessInMetres", 0.1F)
            Return SafeCSng(value, False)
        End Get
        Set(ByVal Value As Single)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "DefaultExternalSurfaceThicknessInMetres", Value)
        End Set
    End Property


    ''' <summary>
    ''' The colour is kept as "R,G,B" text under the name "WallColour"; the setter stores any text
    ''' it is given, and all parsing happens in GetWallColor3D.
    ''' </summary>
    Public Shared Property WallColour3D As String
        Get
            Dim value As String = ""
            value = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "WallColour", "196,128,13")
            Return value
        End Get
        Set(ByVal Value As String)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "WallColour", Value)
        End Set
    End Property

    ''' <summary>
    ''' Turns WallColour3D into an opaque Color; for example, "196,128,13" splits into "196", "128"
    ''' and "13", which give A=255, R=196, G=128, B=13. The text must have at least three
    ''' comma-separated parts, and any parts beyond the third are ignored.
    ''' </summary>
    Public Shared Function GetWallColor3D() As Color

        Dim Str() As String = WallColour3D.Split(",")
        ' Each part goes through SafeCSng to a Single and then through CInt, which rounds half to
        ' even, so "12.5" gives 12 and "13.5" gives 14.
        Dim r As Integer = CInt(SafeCSng(Str(0), False))
        Dim g As Integer = CInt(SafeCSng(Str(1), False))
        Dim b As Integer = CInt(SafeCSng(Str(2), False))
        Dim WallColor As Drawing.Color


        ' Alpha is always 255, so the stored text never controls transparency; Color.FromArgb
        ' throws ArgumentException if any component falls outside 0 to 255.
        WallColor = Drawing.Color.FromArgb(255, r, g, b)

        Return WallColor

    End Function
    ''' <summary>
    ''' Roof colour as "R,G,B" text under "RoofColour", with the fallback "160,40,10".
    ''' </summary>
    Public Shared Property RoofColour3D As String
        Get
            Dim value As String = ""
            value = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "RoofColour", "160,40,10")
            Return value
        End Get
        Set(ByVal Value As String)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "RoofColour", Value)
        End Set
    End Property
    ''' <summary>
    ''' Parses RoofColour3D with the same steps and the same three-part precondition as
    ''' GetWallColor3D; the fallback text gives A=255, R=160, G=40, B=10.
    ''' </summary>
    Public Shared Function GetRoofColor3D() As Color
        Dim Str() As String = RoofColour3D.Split(",")
        Dim r As Integer = CInt(SafeCSng(Str(0), False))
        Dim g As Integer = CInt(SafeCSng(Str(1), False))
        Dim b As Integer = CInt(SafeCSng(Str(2), False))
        Dim RoofColor As Drawing.Color


        RoofColor = Drawing.Color.FromArgb(255, r, g, b)

        Return RoofColor
    End Function
    ''' <summary>
    ''' Here the fallback is the Boolean True rather than a string, yet the getter still compares
    ''' the result with "True"; the stored name "3DDirectionIndicator" begins with a digit, unlike
    ''' the property name.
    ''' </summary>
    Public Shared Property Show3DDirectionIndicator As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "3DDirectionIndicator", True) = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "3DDirectionIndicator", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "3DDirectionIndicator", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Ceiling colour text with the fallback "102,102,102", the same grey as the floor fallback.
    ''' </summary>
    Public Shared Property CeilingColour3D As String
        Get
            Dim value As String = ""
            value = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CeilingColour", "102,102,102")
            Return value
        End Get
        Set(ByVal Value As String)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CeilingColour", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same parsing as the other colour functions, so the fallback gives an opaque grey with R, G
    ''' and B all 102.
    ''' </summary>
    Public Shared Function GetCeilingColor3D() As Color
        Dim Str() As String = CeilingColour3D.Split(",")
        Dim r As Integer = CInt(SafeCSng(Str(0), False))
        Dim g As Integer = CInt(SafeCSng(Str(1), False))
        Dim b As Integer = CInt(SafeCSng(Str(2), False))
        Dim CeilingColor As Drawing.Color


        CeilingColor = Drawing.Color.FromArgb(255, r, g, b)

        Return CeilingColor
    End Function
    ''' <summary>
    ''' Floor colour text under "FloorColour"; its fallback is the same as the ceiling's, but it is
    ''' stored separately.
    ''' </summary>
    Public Shared Property FloorColour3D As String
        Get
            Dim value As String = ""
            value = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "FloorColour", "102,102,102")
            Return value
        End Get
        Set(ByVal Value As String)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "FloorColour", Value)
        End Set
    End Property
    ''' <summary>
    ''' Parsed with the same split, SafeCSng, CInt and FromArgb steps as the other colours.
    ''' </summary>
    Public Shared Function GetFloorColor3D() As Color
        Dim Str() As String = FloorColour3D.Split(",")
        Dim r As Integer = CInt(SafeCSng(Str(0), False))
        Dim g As Integer = CInt(SafeCSng(Str(1), False))
        Dim b As Integer = CInt(SafeCSng(Str(2), False))
        Dim FloorColor As Drawing.Color


        FloorColor = Drawing.Color.FromArgb(255, r, g, b)

        Return FloorColor
    End Function
    ''' <summary>
    ''' Door colour text with the fallback "102,51,26".
    ''' </summary>
    Public Shared Property DoorColour3D As String
        Get
            Dim value As String = ""
            value = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "DoorColour", "102,51,26")
            Return value
        End Get
        Set(ByVal Value As String)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "DoorColour", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same parsing; the fallback gives A=255, R=102, G=51, B=26.
    ''' </summary>
    Public Shared Function GetDoorColor3D() As Color
        Dim Str() As String = DoorColour3D.Split(",")
        Dim r As Integer = CInt(SafeCSng(Str(0), False))
        Dim g As Integer = CInt(SafeCSng(Str(1), False))
        Dim b As Integer = CInt(SafeCSng(Str(2), False))
        Dim DoorColor As Drawing.Color


        DoorColor = Drawing.Color.FromArgb(255, r, g, b)

        Return DoorColor
    End Function
    ''' <summary>
    ''' Property name uses "Color" but the stored name is "TSCOnSurfaceColour"; the fallback is
    ''' "200,200,200".
    ''' </summary>
    Public Shared Property TSCOnSurfaceColor3D As String
        Get
            Dim value As String = ""
            value = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "TSCOnSurfaceColour", "200,200,200")
            Return value
        End Get
        Set(ByVal Value As String)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "TSCOnSurfaceColour", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same three-part parse, giving an opaque light grey from the fallback text.
    ''' </summary>
    Public Shared Function GetTSCOnSurfaceColor3D() As Color
        Dim Str() As String = TSCOnSurfaceColor3D.Split(",")
        Dim r As Integer = CInt(SafeCSng(Str(0), False))
        Dim g As Integer = CInt(SafeCSng(Str(1), False))
        Dim b As Integer = CInt(SafeCSng(Str(2), False))
        Dim TSCOnSurfaceColor As Drawing.Color


        TSCOnSurfaceColor = Drawing.Color.FromArgb(255, r, g, b)

        Return TSCOnSurfaceColor
    End Function
    ''' <summary>
    ''' Window colour text with the fallback "0,0,255".
    ''' </summary>
    Public Shared Property WindowColour3D As String
        Get
            Dim value As String = ""
            value = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "WindowColour", "0,0,255")
            Return value
        End Get
        Set(ByVal Value As String)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "WindowColour", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same parse; the fallback gives A=255, R=0, G=0, B=255.
    ''' </summary>
    Public Shared Function GetWindowColor3D() As Color
        Dim Str() As String = WindowColour3D.Split(",")
        Dim r As Integer = CInt(SafeCSng(Str(0), False))
        Dim g As Integer = CInt(SafeCSng(Str(1), False))
        Dim b As Integer = CInt(SafeCSng(Str(2), False))
        Dim WindowColor As Drawing.Color


        WindowColor = Drawing.Color.FromArgb(255, r, g, b)

        Return WindowColor
    End Function

    ''' <summary>
    ''' Background colour text with the fallback "0,0,0".
    ''' </summary>
    Public Shared Property BackgroundColour3D As String
        Get
            Dim value As String = ""
            value = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "BackgroundColour", "0,0,0")
            Return value
        End Get
        Set(ByVal Value As String)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "BackgroundColour", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same parse; the fallback gives opaque black, since alpha is fixed at 255 here as it is in
    ''' the other colour functions.
    ''' </summary>
    Public Shared Function GetBackgroundColor3D() As Color
        Dim Str() As String = BackgroundColour3D.Split(",")
        Dim r As Integer = CInt(SafeCSng(Str(0), False))
        Dim g As Integer = CInt(SafeCSng(Str(1), False))
        Dim b As Integer = CInt(SafeCSng(Str(2), False))
        Dim BackgroundColor As Drawing.Color


        BackgroundColor = Drawing.Color.FromArgb(255, r, g, b)


        Return BackgroundColor
    End Function
    ''' <summary>
    ''' Writes, through the eight colour setters, the same literals the colour getters use as
    ''' fallbacks, so afterwards the Get...Color3D functions return the fallback colours; a changed
    ''' fallback in a getter needs the matching literal here changed as well to stay in step.
    ''' </summary>
    Public Shared Sub ResetColoursToDefaults()
        WallColour3D = "196,128,13"
        RoofColour3D = "160,40,10"
        CeilingColour3D = "102,102,102"
        FloorColour3D = "102,102,102"
        DoorColour3D = "102,51,26"
        WindowColour3D = "0,0,255"
        TSCOnSurfaceColor3D = "200,200,200"
        BackgroundColour3D = "0,0,0"
    End Sub
    ''' <summary>
    ''' The fallback is the Single 10.0F; the constructor reads this value and writes it back, so
    ''' creating an instance rewrites it.
    ''' </summary>
    Public Shared Property DeleteSBEMCarbonCheckerFilesTimeoutValueInSeconds As Single
        Get
            Dim value As String = ""
            value = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "DeleteSBEMCarbonCheckerFilesTimeoutValueInSeconds", 10.0F)
            Return SafeCSng(value, False)
        End Get
        Set(ByVal Value As Single)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "DeleteSBEMCarbonCheckerFilesTimeoutValueInSeconds", Value)
        End Set
    End Property
    ''' <summary>
    ''' Reads AlreadyRun and, when it is "True", also reads IsDevelopment. True comes back only when
    ''' AlreadyRun is "True" and IsDevelopment is not; every other combination returns False.
    ''' </summary>
    Public Shared Property AlreadyRun As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "AlreadyRun", "False") = "True" Then
                ' In development mode the getter reports False even when "True" is stored; the
                ' setter ignores IsDevelopment and always writes what it is given.
                If IsDevelopment = True Then
                    Return False
                Else
                    Return True
                End If
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "AlreadyRun", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "AlreadyRun", "False")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Plain boolean with a "False" fallback; AlreadyRun's getter reads it too, so changing it
    ''' changes what AlreadyRun reports.
    ''' </summary>
    Public Shared Property IsDevelopment As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "IsDevelopment", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "IsDevelopment", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "IsDevelopment", "False")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean with a "False" fallback, so it reads as False until the setter writes "True".
    ''' </summary>
    Public Shared Property DontShowWizardFirstPage As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "DontShowWizardFirstPage", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "DontShowWizardFirstPage", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "DontShowWizardFirstPage", "False")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The fallback "." is a relative path, so when used as a folder it resolves against the
    ''' process's current directory at the time of use.
    ''' </summary>
    Public Shared Property CarbonCheckerFileFolder As String
        Get
            Dim value As String = ""
            value = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CarbonCheckerFileFolder", ".")
            Return value
        End Get
        Set(ByVal Value As String)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CarbonCheckerFileFolder", Value)
        End Set
    End Property

    ''' <summary>
    ''' The fallback comes from basConst.GetInitialDirCommonDataCertifierData, which runs on every
    ''' read, even when a value is already stored, because arguments are evaluated before
    ''' GetRegistryValue is called.
    ''' </summary>
    Public Shared Property CommonDataCertifierDataFolder As String
        Get
            Dim value As String = ""
            value = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CommonDataCertifierDataFolder", basConst.GetInitialDirCommonDataCertifierData())
            Return value
        End Get
        Set(ByVal Value As String)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CommonDataCertifierDataFolder", Value)
        End Set
    End Property

    ''' <summary>
    ''' Read-only, with no setter, so this class never changes it; the fallback is the Single
    ''' 0.005F, converted through SafeCSng.
    ''' </summary>
    Public Shared ReadOnly Property CoplanarTolerance As Single
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CoplanarTolerance", 0.005F)
            Return SafeCSng(value, False)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other properties this one is not Shared, so it needs a clsSettings instance, and
    ''' creating that instance runs the constructor's write-back and clamping; the fallback is an
    ''' empty string.
    ''' </summary>
    Public Property CCKey As String
        Get
            Dim mvarCCKey As String = ""
            mvarCCKey = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CCKey", "")
            Return mvarCCKey
        End Get
        Set(ByVal value As String)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CCKey", value)
        End Set
    End Property

    ''' <summary>
    ''' Boolean with a "False" fallback, stored in the usual "True"/"False" form.
    ''' </summary>
    Public Shared Property ReverseZoomScrollDirection As Boolean
        Get
            If GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ReverseZoomScrollDirection", "False") = "True" Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ReverseZoomScrollDirection", "True")
            Else
                SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "ReverseZoomScrollDirection", "False")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The fallback is the Single 0.1F; this is the second value the constructor reads and writes
    ''' back.
    ''' </summary>
    Public Shared Property MinimumZoneFaceLengthInMeters As Single
        Get
            Dim value As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "MinimumZoneFaceLengthInMeters", 0.1F)
            Dim retVal As Single = SafeCSng(value, False)
            Return retVal
        End Get
        Set(ByVal Value As Single)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "MinimumZoneFaceLengthInMeters", Value)
        End Set
    End Property

    Public Shared ReadOnly Property MinimumZoneFaceLengthInMetersAsString As String
        Get
            ' Formats with at most three decimals and no trailing zeros, then appends "m"; for
            ' example, 0.25 gives "0.25m", 1.23456 gives "1.235m" and 2 gives "2m".
            Return Format(MinimumZoneFaceLengthInMeters, "0.###") & "m"
        End Get
    End Property


    ''' <summary>
    ''' The proxy flags go through GetSettingBoolean and SetSettingBoolean, which use the same
    ''' Options key and the same "True"/"False" text as the inline properties.
    ''' </summary>
    Public Shared Property HTTP_PROXY_UseHttpProxy As Boolean
        Get
            Dim retVal As Boolean = GetSettingBoolean("HTTP_PROXY_UseHttpProxy", False)
            Return retVal
        End Get
        Set(ByVal value As Boolean)
            SetSettingBoolean("HTTP_PROXY_UseHttpProxy", value)
        End Set
    End Property

    ''' <summary>
    ''' Plain text through the string helpers, with an empty-string fallback and no format check.
    ''' </summary>
    Public Shared Property HTTP_PROXY_Address As String
        Get
            Dim retVal As String = GetSettingString("HTTP_PROXY_Address", "")
            Return retVal
        End Get
        Set(ByVal value As String)
            SetSettingString("HTTP_PROXY_Address", value)
        End Set
    End Property

    ''' <summary>
    ''' The port is kept and returned as text; nothing here checks that it is numeric or within port
    ''' range.
    ''' </summary>
    Public Shared Property HTTP_PROXY_Port As String
        Get
            Dim retVal As String = GetSettingString("HTTP_PROXY_Port", "")
            Return retVal
        End Get
        Set(ByVal value As String)
            SetSettingString("HTTP_PROXY_Port", value)
        End Set
    End Property

    ''' <summary>
    ''' Boolean through the helper pair, with a False fallback.
    ''' </summary>
    Public Shared Property HTTP_PROXY_PasswordRequired As Boolean
        Get
            Dim retVal As Boolean = GetSettingBoolean("HTTP_PROXY_PasswordRequired", False)
            Return retVal
        End Get
        Set(ByVal value As Boolean)
            SetSettingBoolean("HTTP_PROXY_PasswordRequired", value)
        End Set
    End Property


    ''' <summary>
    ''' An empty stored value is returned at once, which matches the setter storing an empty
    ''' password as empty text rather than encrypting it.
    ''' </summary>
    Public Shared Property HTTP_PROXY_Password As String
        Get
            Dim retVal As String = GetSettingString("HTTP_PROXY_Password", "")
            If retVal = "" Then Return retVal
            Try
                ' Base64-decodes the text, decrypts it with DPAPI in CurrentUser scope and decodes
                ' the bytes as UTF-8; if any of these steps throws, the Catch returns the stored
                ' text unchanged.
                Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(retVal), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
            Catch ex As Exception
                'Saved before the password was encrypted
                Return retVal
            End Try
        End Get
        Set(ByVal value As String)
            ' Non-empty text is UTF-8 encoded, encrypted with DPAPI in CurrentUser scope and
            ' stored as Base64. Only the same Windows account can decrypt it; for any other
            ' account Unprotect throws, and the getter hands back the Base64 text.
            If value <> "" Then value = Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(value), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
            SetSettingString("HTTP_PROXY_Password", value)
        End Set
    End Property


    ''' <summary>
    ''' The user name goes through the plain string helpers with no encryption, unlike the password.
    ''' </summary>
    Public Shared Property HTTP_PROXY_UserName As String
        Get
            Dim retVal As String = GetSettingString("HTTP_PROXY_UserName", "")
            Return retVal
        End Get
        Set(ByVal value As String)
            SetSettingString("HTTP_PROXY_UserName", value)
        End Set
    End Property

    ''' <summary>
    ''' Read and written inline on the Options key rather than through GetSettingString, with an
    ''' empty-string fallback and the text returned unchanged.
    ''' </summary>
    Public Shared Property CC_Validation_Code As String
        Get
            Dim retVal As String = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CC_Validation_Code", "")
            Return retVal
        End Get
        Set(ByVal value As String)
            SetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "Software\PrireRel\PrireRel Carbon Checker Version 1.8.1\Options", "CC_Validation_Code", value)
        End Set
    End Property


#End Region


End Class
