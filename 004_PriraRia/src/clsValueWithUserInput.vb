' Holds one numeric setting whose default is computed elsewhere and which the user may override.
' ValueUseDefault picks between ValueDefault and ValueUserInput, and ValueForCalc returns the
' chosen one. Reading ValueDefault raises GetValueDefault so a handler can supply a fresh default,
' while the NoUpdate properties return the cached value without raising the event. Name, decimal
' places, minimum and maximum are set through SetPropertiesFixed. The four changeable fields
' travel through Serialize and Deserialize, which CopyPropertiesFrom chains over a memory stream.
' Validation is delegated entirely to a ValidateEvent handler.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization

' Klasse mit Eigenschaften für die Werte vom Benutzer,
' die vom Programm als Default berechnet werde,
' Benutzer kann die Werte ändern

Public Class clsValueWithUserInput
    Private m_NameWithUnit As String    ' name of the value with unit e.g. Temperatur [C°]
    ''' <summary>
    ''' Number of zeros after the decimal point in ValueFormatString. It must not be negative.
    ''' </summary>
    Private m_DecimalPlaces As Integer
    ''' <summary>
    ''' The range bounds are only stored. Nothing in this class clamps or checks values against
    ''' them.
    ''' </summary>
    Private m_ValueMinimum As Single
    Private m_ValueMaximum As Single

    ''' <summary>
    ''' True selects m_ValueDefault and False selects m_ValueUserInput in ValueForCalc.
    ''' </summary>
    Private m_ValueUseDefault As Boolean
    Private m_ValueUserInput As Single
    ''' <summary>
    ''' Cached default, refreshed only when the ValueDefault getter runs UpdateValueDefault.
    ''' </summary>
    Private m_ValueDefault As Single

    Private m_ValueUseDefaultOrUserInputForced As Boolean
    '=====================================================================================
    Public Function Clone() As clsValueWithUserInput
        ' Copies the fields directly, so the cached default is taken without raising
        ' GetValueDefault. Event handlers are not carried over, so the clone has none until the
        ' caller attaches them.
        Dim pClone As New clsValueWithUserInput

        pClone.NameWithUnit = m_NameWithUnit
        pClone.DecimalPlaces = m_DecimalPlaces
        pClone.ValueMinimum = m_ValueMinimum
        pClone.ValueMaximum = m_ValueMaximum

        pClone.ValueUseDefault = m_ValueUseDefault
        pClone.ValueUserInput = m_ValueUserInput
        pClone.ValueDefault = m_ValueDefault

        pClone.ValueUseDefaultOrUserInputForced = m_ValueUseDefaultOrUserInputForced

        Clone = pClone
    End Function
    '=====================================================================================
    Public Function Validate(ByRef pOutMsg As String) As Boolean
        ' call the handler in the project dlg (regional settings) window
        Dim strout As String = ""
        ' With no ValidateEvent handler attached, isvalid stays False, so the value counts as
        ' invalid and pOutMsg comes back empty.
        Dim isvalid As Boolean = False

        RaiseEvent ValidateEvent(strout, isvalid)
        pOutMsg = strout
        Validate = isvalid
    End Function
    '=====================================================================================
    Sub New()
        ' These defaults leave the range unbounded, from Single.MinValue to Single.MaxValue, and
        ' select the default value, which starts at 0.
        m_NameWithUnit = ""
        m_DecimalPlaces = 0
        m_ValueMinimum = Single.MinValue
        m_ValueMaximum = Single.MaxValue

        m_ValueUseDefault = True
        m_ValueUserInput = 0.0!
        m_ValueDefault = 0.0!

        m_ValueUseDefaultOrUserInputForced = False
    End Sub
    '=====================================================================================
    Sub New(ByVal pNameWithUnit As String, _
            Optional ByVal pDecimalPlaces As Integer = 0, _
            Optional ByVal pValueMinimum As Single = Single.MinValue, _
            Optional ByVal pValueMaximum As Single = Single.MaxValue)

        ' Resets every field exactly as the parameterless constructor does, so the changeable
        ' fields are in a known state before the fixed ones are applied.
        m_NameWithUnit = ""
        m_DecimalPlaces = 0
        m_ValueMinimum = Single.MinValue
        m_ValueMaximum = Single.MaxValue

        m_ValueUseDefault = True
        m_ValueUserInput = 0.0!
        m_ValueDefault = 0.0!

        m_ValueUseDefaultOrUserInputForced = False

        ' set eigenschaften
        Call SetPropertiesFixed(pNameWithUnit, pDecimalPlaces, pValueMinimum, pValueMaximum)
    End Sub
    '=====================================================================================
    ' sets die Änderung der 'nicht-ändernden' Eigenschaften
    Public Sub SetPropertiesFixed(ByVal pNameWithUnit As String, _
        Optional ByVal pDecimalPlaces As Integer = 0, _
        Optional ByVal pValueMinimum As Single = Single.MinValue, _
        Optional ByVal pValueMaximum As Single = Single.MaxValue)


        ' set properties
        Me.NameWithUnit = pNameWithUnit
        Me.DecimalPlaces = pDecimalPlaces
        Me.ValueMinimum = pValueMinimum
        Me.ValueMaximum = pValueMaximum
    End Sub
    '=====================================================================================
    ' call handle to update ValueDefault
    Public Sub UpdateValueDefault()
        ' If no handler is attached, or a handler leaves the ByRef argument alone, dblNewDefault
        ' stays 0 and the cached default is overwritten with 0 on every call.
        Dim dblNewDefault As Single = 0

        RaiseEvent GetValueDefault(dblNewDefault)
        ' set new default value
        m_ValueDefault = dblNewDefault
    End Sub
    '=====================================================================================
    ' macht Kopie der Eigenschaften
    Public Sub CopyPropertiesFrom(ByRef pOther As clsValueWithUserInput)
        ' Copies only the four fields written by Serialize; the name, decimal places and range of
        ' Me stay unchanged. The StreamingContext marked Clone tells the formatter the data is an
        ' in-memory copy. Deserialize consults g_VersionNumber, so this copy follows the same
        ' version gates as loading stored data.
        Dim pSerFormatter As BinaryFormatter
        Dim m_ser_context As StreamingContext


        Using memStream As New MemoryStream()

            ' create a serialization context
            m_ser_context = New StreamingContext(StreamingContextStates.Clone)

            pSerFormatter = New BinaryFormatter(Nothing, m_ser_context)

            ' tell other object to serialize to the stream using our context
            pOther.Serialize(pSerFormatter, memStream)

            ' rewind the stream
            memStream.Seek(0, SeekOrigin.Begin)

            ' and load back from orig
            Call Me.Deserialize(pSerFormatter, memStream)
        End Using
    End Sub
    '=====================================================================================
    ' macht Kopie der 'veränderlichen' Eigenschaften
    Public Sub CopyPropertiesTo(ByRef pOther As clsValueWithUserInput)
        Call pOther.CopyPropertiesFrom(Me)
    End Sub
    '=====================================================================================
    ' serialisiert 'veränderlichen' Eigenschaften
    Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As System.IO.Stream)
        ' Order matters: Deserialize reads these same four values in this sequence, with no header
        ' of its own.
        formatter.Serialize(stream, m_ValueUseDefault)
        formatter.Serialize(stream, m_ValueUserInput)
        formatter.Serialize(stream, m_ValueDefault)

        formatter.Serialize(stream, m_ValueUseDefaultOrUserInputForced)
    End Sub
    '=====================================================================================
    ' deserialisiert die 'veränderlichen' Eigenschaften
    Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As System.IO.Stream)
        ' Data from versions below 57 starts with the four fixed properties. They are read only to
        ' move past them and are then discarded, so the values set through SetPropertiesFixed are
        ' kept.
        If (g_VersionNumber < 57) Then
            Dim strNameWithUnit As String = formatter.Deserialize(stream)
            Dim iDecimalPlaces As Integer = formatter.Deserialize(stream)
            Dim dblValueMinimum As Single = formatter.Deserialize(stream)
            Dim dblValueMaximum As Single = formatter.Deserialize(stream)
        End If


        m_ValueUseDefault = formatter.Deserialize(stream)
        m_ValueUserInput = CSng(formatter.Deserialize(stream))
        m_ValueDefault = CSng(formatter.Deserialize(stream))

        ' The forced flag exists only from version 52 on; older data leaves it False.
        If g_VersionNumber >= 52 Then
            m_ValueUseDefaultOrUserInputForced = CBool(formatter.Deserialize(stream))
        Else
            m_ValueUseDefaultOrUserInputForced = False
        End If
    End Sub
    '=====================================================================================
    ' Eigenschaften
    '======================================================
    ' liefert die Wert für Berechnung
    Public ReadOnly Property ValueForCalc() As Single
        Get
            ' Goes through ValueDefault, so in default mode every read raises GetValueDefault and
            ' updates the cache.
            ValueForCalc = 0.0!

            If Me.ValueUseDefault Then
                ValueForCalc = Me.ValueDefault
            Else
                ValueForCalc = Me.ValueUserInput
            End If
        End Get
    End Property
    '=====================================================================================
    ' liefert die Wert für Berechnung ohne die Default-Wert zu updaten
    Public ReadOnly Property ValueForCalcFormatted() As String
        Get
            ' Formats through ValueForCalc, so it does refresh the default. Example: value 3.14159
            ' with DecimalPlaces 2 uses format "0.00" and gives 3.14, with the decimal separator
            ' taken from the current culture.
            ValueForCalcFormatted = ""
            ValueForCalcFormatted = Format(Me.ValueForCalc, Me.ValueFormatString)
        End Get
    End Property
    '=====================================================================================
    ' liefert die Wert für Berechnung ohne die Default-Wert zu updaten
    Public ReadOnly Property ValueForCalcNoUpdate() As Single
        Get
            ' Uses the cached default, so no GetValueDefault handler runs.
            ValueForCalcNoUpdate = 0.0!

            If Me.ValueUseDefault Then
                ValueForCalcNoUpdate = Me.ValueDefaultNoUpdate
            Else
                ValueForCalcNoUpdate = Me.ValueUserInput
            End If
        End Get
    End Property
    '=====================================================================================
    ' liefert die Wert für Berechnung ohne die Default-Wert zu updaten
    Public ReadOnly Property ValueForCalcNoUpdatedFormatted() As String
        Get
            ValueForCalcNoUpdatedFormatted = ""
            ' Same choice as ValueForCalcNoUpdate, formatted with ValueFormatString.
            ValueForCalcNoUpdatedFormatted = Format(Me.ValueForCalcNoUpdate, Me.ValueFormatString)
        End Get
    End Property
    '=====================================================================================
    Public Property NameWithUnit() As String
        ' name of the value with unit e.g. Temperatur [C°]
        Get
            NameWithUnit = m_NameWithUnit
        End Get

        Set(ByVal Value As String)
            m_NameWithUnit = Value
        End Set
    End Property
    '=====================================================================================
    Public Property DecimalPlaces() As Integer
        Get
            DecimalPlaces = m_DecimalPlaces
        End Get

        Set(ByVal Value As Integer)
            m_DecimalPlaces = Value
        End Set
    End Property
    '=====================================================================================
    Public Property ValueMinimum() As Single
        ' minimum value
        Get
            ValueMinimum = m_ValueMinimum
        End Get

        Set(ByVal Value As Single)
            m_ValueMinimum = Value
        End Set
    End Property
    '=====================================================================================
    Public Property ValueMaximum() As Single
        ' maximum value
        Get
            ValueMaximum = m_ValueMaximum
        End Get

        Set(ByVal Value As Single)
            m_ValueMaximum = Value
        End Set
    End Property
    '=====================================================================================
    Public Property ValueUseDefault() As Boolean
        Get
            ' True means the computed default is used; False means ValueUserInput is used.
            ValueUseDefault = m_ValueUseDefault
        End Get

        Set(ByVal Value As Boolean)
            m_ValueUseDefault = Value
        End Set
    End Property
    '=====================================================================================
    ' True if the dblValueDefault should be used
    ' else user wants to enter the value
    Public Property ValueUserInput() As Single
        Get
            ValueUserInput = m_ValueUserInput
        End Get

        Set(ByVal Value As Single)

            ' Stored as given, with no check against ValueMinimum or ValueMaximum.
            m_ValueUserInput = Value
        End Set
    End Property
    '=====================================================================================
    Public ReadOnly Property ValueUserInputFormatted() As String
        Get
            ValueUserInputFormatted = ""
            ValueUserInputFormatted = Format(Me.ValueUserInput, Me.ValueFormatString)
        End Get
    End Property
    '=====================================================================================
    Public ReadOnly Property ValueDefaultNoUpdate() As Single
        Get
            ' A GetValueDefault handler that needs the current default must read this property:
            ' reading ValueDefault inside the handler would raise the event again and recurse.
            ValueDefaultNoUpdate = m_ValueDefault
        End Get
    End Property
    '=====================================================================================

    Public ReadOnly Property ValueDefaultNoUpdateFormatted() As String
        Get
            ValueDefaultNoUpdateFormatted = ""
            ValueDefaultNoUpdateFormatted = Format(Me.ValueDefaultNoUpdate, Me.ValueFormatString)
        End Get
    End Property
    '=====================================================================================
    Public Property ValueDefault() As Single
        Get
            ' Refreshing first means the getter returns whatever the handler provides. A value
            ' just written through the setter is therefore replaced on the next read unless the
            ' handler returns it.
            Me.UpdateValueDefault()
            ValueDefault = m_ValueDefault
        End Get

        Set(ByVal Value As Single)
            m_ValueDefault = Value
        End Set
    End Property
    '=====================================================================================
    Public ReadOnly Property ValueDefaultFormatted() As String
        Get
            ValueDefaultFormatted = ""
            ValueDefaultFormatted = Format(Me.ValueDefault, Me.ValueFormatString)
        End Get
    End Property
    '=====================================================================================
    Public Property ValueUseDefaultOrUserInputForced() As Boolean
        ' use the default (or user input) value even if value is smaller or bigger than min
        ' /max
        Get
            ' Only stored, cloned and serialized here; nothing in this class reads it to bypass
            ' the range.
            ValueUseDefaultOrUserInputForced = m_ValueUseDefaultOrUserInputForced
        End Get

        Set(ByVal Value As Boolean)
            m_ValueUseDefaultOrUserInputForced = Value
        End Set
    End Property
    '=====================================================================================
    Public ReadOnly Property ValueFormatString() As String
        Get
            ValueFormatString = ""
            ' Example: DecimalPlaces 3 gives "0.000". A negative count makes New String throw
            ' ArgumentOutOfRangeException.
            ValueFormatString = "0." & New String("0"c, m_DecimalPlaces)
        End Get
    End Property
    '=====================================================================================
    Public Event GetValueDefault(ByRef pValueDefault As Single)
    Public Event ValidateEvent(ByRef pOutMsg As String, ByRef pIsValid As Boolean)
    '=====================================================================================
End Class
