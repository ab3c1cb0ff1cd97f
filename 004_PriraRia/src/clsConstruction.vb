' Describes one construction element of a given variant. It holds a name, how its data was
' entered, and the filter values used to pick or infer it (category, library, sector, type, date),
' along with a U-value and two further coefficients. Several properties ask external lookup
' functions whether the stored filter values are still defined, passing the current variant and
' filters each time. Serialize and Deserialize write and read the persistent fields in one fixed
' order on a shared BinaryFormatter stream. Clone reuses that pair through a MemoryStream to build
' a separate instance.
Option Strict On
Option Explicit On

Public Class clsConstruction
    Implements basRenaming.ICCBaseObject

    'System variables
    Private m_ConstructionVariant As eConstructionVariant
    'Persistent variables
    Private m_sName As String = ""
    ''' <summary>
    ''' Defaults to Library, so a new instance counts as predefined until the mode is changed.
    ''' </summary>
    Private m_DataEntryMode As eConstructionOrGlassEntry = eConstructionOrGlassEntry.Library
    'Filtering by category, library, sector, construction type and construction date
    'Category is Wall, Floor, Roof or other depending on eConstructionVariant
    Private m_bMetalCladding As Boolean 'To distinguish walls and roof lights having different categories
    Private m_sCategory As String = ""
    'Library is now used only by eConstructionVariant.Wall, eConstructionVariant.Door and eConstructionVariant.Roof
    'Depending on eConstructionVariant the category may also specify a metal cladding
    Private m_sLibrary As String = ""
    'Sector (only used for eConstructionVariant.FloorCeiling)
    Private m_sSector As String = ""
    'Construction Type
    Private m_sConstructionType As String = ""
    'Construction Date
    Private m_sConstructionDate As String = ""

    Private m_UValue As Single = 0.0!
    ''' <summary>
    ''' This class only stores and persists the flag; nothing here changes UValue according to it.
    ''' </summary>
    Private m_UValueCorrected As Boolean = False 'Corrected for interstitial insulations
    Private m_CM1 As Single = 0.0!
    Private m_CM2 As Single = 0.0!

    ''' <summary>
    ''' Releases only the strings; the variant, entry mode, flags and numbers are left as they are.
    ''' </summary>
    Public Sub CleanUp() Implements basRenaming.ICCBaseObject.CleanUp
        m_sName = Nothing
        m_sCategory = Nothing
        m_sLibrary = Nothing
        m_sSector = Nothing
        m_sConstructionType = Nothing
        m_sConstructionDate = Nothing
    End Sub

    Public Property Name As String _
        Implements basRenaming.ICCBaseObject.Name
        Get
            Name = m_sName
        End Get
        Set(Value As String)
            m_sName = Value
        End Set
    End Property

    Public Property ConstructionVariant() As eConstructionVariant
        Get
            ConstructionVariant = m_ConstructionVariant
        End Get
        Set(Value As eConstructionVariant)
            m_ConstructionVariant = Value
        End Set
    End Property

    ''' <summary>
    ''' Inference and Library both count as predefined and Manually as user-defined; any other value
    ''' falls through with False, which IsConstructionUserDefined turns into True.
    ''' </summary>
    Public Function IsConstructionPredefined() As Boolean
        Dim bResult As Boolean = False
        Select Case m_DataEntryMode
            Case eConstructionOrGlassEntry.Inference
                bResult = True
            Case eConstructionOrGlassEntry.Library
                bResult = True

            Case eConstructionOrGlassEntry.Manually
                bResult = False
        End Select
        IsConstructionPredefined = bResult
    End Function
    Public Function IsConstructionUserDefined() As Boolean
        IsConstructionUserDefined = Not (IsConstructionPredefined())
    End Function
    Public Property DataEntryMode() As eConstructionOrGlassEntry
        Get
            DataEntryMode = m_DataEntryMode
        End Get
        Set(Value As eConstructionOrGlassEntry)
            m_DataEntryMode = Value
        End Set
    End Property
    Public Property MetalCladding As Boolean
        Get
            MetalCladding = m_bMetalCladding
        End Get
        Set(Value As Boolean)
            m_bMetalCladding = Value
        End Set
    End Property
    Public Property Category() As String
        Get
            Category = m_sCategory
        End Get
        Set(Value As String)
            m_sCategory = Value
        End Set
    End Property
    ''' <summary>
    ''' Each _IsStillDefined property passes the stored values to a lookup function on every read
    ''' rather than caching the answer. The result therefore reflects the lookup data at the moment
    ''' it is read.
    ''' </summary>
    Public ReadOnly Property Category_IsStillDefined() As Boolean
        Get
            Dim bResult As Boolean
            bResult = Construction_Library_IsCategoryStillDefined(ConstructionVariant, Category)
            Category_IsStillDefined = bResult
        End Get
    End Property
    Public Property Library() As String
        Get
            Library = m_sLibrary
        End Get
        Set(Value As String)
            m_sLibrary = Value
        End Set
    End Property
    Public ReadOnly Property Library_IsStillDefined() As Boolean
        Get
            Dim bResult As Boolean
            bResult = Construction_Library_IsLibraryStillDefined(ConstructionVariant, Category, Library)
            Library_IsStillDefined = bResult
        End Get
    End Property
    Public Property Sector() As String
        Get
            Sector = m_sSector
        End Get
        Set(Value As String)
            m_sSector = Value
        End Set
    End Property
    Public ReadOnly Property Sector_IsStillDefined() As Boolean
        Get
            Dim bResult As Boolean
            bResult = Construction_Inference_IsSectorStillDefined(ConstructionVariant, Sector)
            Sector_IsStillDefined = bResult
        End Get
    End Property
    Public Property ConstructionType() As String
        Get
            ConstructionType = m_sConstructionType
        End Get
        Set(Value As String)
            m_sConstructionType = Value
        End Set
    End Property
    ''' <summary>
    ''' Sector, date and type are passed together, so the answer depends on all three stored values
    ''' rather than on the type alone.
    ''' </summary>
    Public ReadOnly Property ConstructionType_IsStillDefined() As Boolean
        Get
            Dim bResult As Boolean
            bResult = Construction_Inference_IsConstructionTypeStillDefined(ConstructionVariant, Sector, ConstructionDate, ConstructionType)
            ConstructionType_IsStillDefined = bResult
        End Get
    End Property
    Public Property ConstructionDate() As String
        Get
            ConstructionDate = m_sConstructionDate
        End Get
        Set(Value As String)
            m_sConstructionDate = Value
        End Set
    End Property
    Public ReadOnly Property ConstructionDate_IsStillDefined() As Boolean
        Get
            Dim bResult As Boolean
            bResult = Construction_Inference_IsConstructionDateStillDefined(ConstructionVariant, Sector, ConstructionDate)
            ConstructionDate_IsStillDefined = bResult
        End Get
    End Property
    Public Property UValue() As Single
        Get
            UValue = m_UValue
        End Get
        Set(Value As Single)
            m_UValue = Value
        End Set
    End Property
    Public Property UValueCorrected() As Boolean
        Get
            UValueCorrected = m_UValueCorrected
        End Get
        Set(Value As Boolean)
            m_UValueCorrected = Value
        End Set
    End Property
    Public Property CM1() As Single
        Get
            CM1 = m_CM1
        End Get
        Set(Value As Single)
            m_CM1 = Value
        End Set
    End Property
    Public Property CM2() As Single
        Get
            CM2 = m_CM2
        End Get
        Set(Value As Single)
            m_CM2 = Value
        End Set
    End Property

    ''' <summary>
    ''' These numeric values are what Serialize writes, so reordering or renumbering the members
    ''' changes how saved streams read back.
    ''' </summary>
    Public Enum eConstructionVariant
        Wall = 0
        FloorCeiling
        Roof
        Door
    End Enum

    ''' <summary>
    ''' Writes thirteen values in a fixed order. The correction flag is last, which is what lets
    ''' Deserialize stop before it for streams older than version 4.
    ''' </summary>
    Public Sub Serialize(formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, stream As System.IO.Stream)
        formatter.Serialize(stream, m_ConstructionVariant)
        formatter.Serialize(stream, m_sName)
        formatter.Serialize(stream, m_DataEntryMode)
        formatter.Serialize(stream, m_bMetalCladding)
        formatter.Serialize(stream, m_sCategory)
        formatter.Serialize(stream, m_sLibrary)
        formatter.Serialize(stream, m_sSector)
        formatter.Serialize(stream, m_sConstructionType)
        formatter.Serialize(stream, m_sConstructionDate)
        formatter.Serialize(stream, m_UValue)
        formatter.Serialize(stream, m_CM1)
        formatter.Serialize(stream, m_CM2)
        formatter.Serialize(stream, m_UValueCorrected) 'V4 version
    End Sub

    Public Sub Deserialize(formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, stream As System.IO.Stream)
        ' Overwrites the variant given to the constructor with the stored one.
        m_ConstructionVariant = CType(formatter.Deserialize(stream), eConstructionVariant)
        m_sName = CType(formatter.Deserialize(stream), String)
        m_DataEntryMode = CType(formatter.Deserialize(stream), eConstructionOrGlassEntry)
        m_bMetalCladding = CType(formatter.Deserialize(stream), Boolean)
        m_sCategory = CType(formatter.Deserialize(stream), String)
        m_sLibrary = CType(formatter.Deserialize(stream), String)
        m_sSector = CType(formatter.Deserialize(stream), String)
        m_sConstructionType = CType(formatter.Deserialize(stream), String)
        m_sConstructionDate = CType(formatter.Deserialize(stream), String)
        m_UValue = CType(formatter.Deserialize(stream), Single)
        m_CM1 = CType(formatter.Deserialize(stream), Single)
        m_CM2 = CType(formatter.Deserialize(stream), Single)
        ' With g_VersionNumber below 4 the flag is absent from the stream and is set to False, so
        ' such loads always read as uncorrected.
        If (g_VersionNumber >= 4) Then m_UValueCorrected = CType(formatter.Deserialize(stream), Boolean) Else m_UValueCorrected = False
    End Sub

    ''' <summary>
    ''' Only the variant is set here; every other field keeps its declared default until it is
    ''' assigned or loaded.
    ''' </summary>
    Public Sub New(ConstructionVariant As eConstructionVariant)
        m_ConstructionVariant = ConstructionVariant
    End Sub

    Public Function UsesMetalCladding() As Boolean
        ' True only for Wall and Roof; FloorCeiling and Door return False.
        UsesMetalCladding = ConstructionVariant = eConstructionVariant.Wall Or ConstructionVariant = eConstructionVariant.Roof
    End Function

    ''' <summary>
    ''' Round-trips this object through Serialize and Deserialize. Any field added to those two
    ''' methods is therefore copied automatically, and any field left out of them is not copied.
    ''' </summary>
    Public Function Clone() As clsConstruction
        Dim formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim cReplacement As clsConstruction
        Dim stream As System.IO.MemoryStream

        ' The Clone streaming context with no surrogate selector tells the formatter this is an
        ' in-memory copy; the stream never leaves memory.
        formatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
            New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone))

        cReplacement = New clsConstruction(ConstructionVariant)

        stream = New System.IO.MemoryStream
        Try
            Serialize(formatter, stream)
            ' Without rewinding, Deserialize would start reading at the end of the data just
            ' written and find nothing to read.
            stream.Seek(0, System.IO.SeekOrigin.Begin) 'Reset the binary stream
            cReplacement.Deserialize(formatter, stream)
        Finally
            ' Disposal runs even if either call throws; in that case the exception reaches the
            ' caller and no copy is returned.
            If (Not (stream Is Nothing)) Then
                stream.Dispose()
            End If
        End Try

        Clone = cReplacement
    End Function

End Class
