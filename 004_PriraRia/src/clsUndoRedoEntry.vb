' Holds one undo/redo snapshot for a layer number in memory, either as raw bytes in a MemoryStream
' or compressed as a single entry of a C1 zip archive built on that same MemoryStream. A caller
' takes a writable stream from Create, writes the snapshot, then calls Close, and later calls Open
' to get a readable stream back. The entry type given to the constructor decides the branch taken
' in each of those three methods. CleanUpStreams and Dispose release the writer, the reader, the
' backing MemoryStream and the zip archive.
Option Strict On
Imports System.IO
Imports C1.C1Zip
Public Class clsUndoRedoEntry : Inherits Object : Implements IDisposable
    '<remarks>
    'it would have been a better
    'move to put this on the layers classes, but
    'that would just about be an exact copy of clslayers
    'so i'm putting it on the project class right after clsprojectlayers
    'the undoredo entry class should have a use Dictionary(Of Integer, Stream) Field
    '(int=layer number, stream=collectionzipstream or stream or memoryentry)
    'MOST of this could be moved to clslayer (probably the most OO way to do this)
    '</remarks>

    Public Const ZIP_FILE_NAME_CC_PROJECT_UNDO_ENTRY As String = "CC_UNDO_REDO_PRJ.CCP"
    Private m_strComment As String
    Private m_LayerNumber As Integer
    Private m_streamUndoRedo As System.IO.MemoryStream = Nothing
    Private m_UndoRedoEntryType As eUndoRedoEntryType = eUndoRedoEntryType.Uncompressed
    Private m_ZipFileUndoRedoEntry As C1ZipFile = Nothing

    ''' <summary>
    ''' In uncompressed mode this refers to the same object as m_streamUndoRedo, not to a separate
    ''' stream.
    ''' </summary>
    Private m_streamForWriting As Stream = Nothing  ' memorystream or zipentrystream
    Private m_streamForReading As Stream = Nothing  ' memorystream or zipentrystream
#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Not (Me.m_streamUndoRedo Is Nothing) Then
                    Me.m_streamUndoRedo.Dispose()
                End If
                Me.m_streamUndoRedo = Nothing

                If Not (Me.m_ZipFileUndoRedoEntry Is Nothing) Then
                    Me.m_ZipFileUndoRedoEntry.Close()
                End If
                Me.m_ZipFileUndoRedoEntry = Nothing

                If Not (Me.m_streamForWriting Is Nothing) Then
                    Me.m_streamForWriting.Close()
                End If
                Me.m_streamForWriting = Nothing

                If Not (Me.m_streamForReading Is Nothing) Then
                    Me.m_streamForReading.Close()
                End If
                Me.m_streamForReading = Nothing
            End If

        End If
        ' Set outside the If, so only the first call releases anything, whatever the value of
        ' disposing.
        Me.disposedValue = True
    End Sub

 
    ' do not change this code.  Put cleanup code in Dispose(Disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
    ''' <summary>
    ''' The layer number and entry type are kept, so Create can be called again after this.
    ''' </summary>
    Public Overloads Sub CleanUp()
        Me.m_strComment = Nothing
        Me.CleanUpStreams()
    End Sub

    ''' <summary>
    ''' Each field is set to Nothing after release, so a repeated call skips it. Several fields can
    ''' point at one MemoryStream, which is then closed more than once.
    ''' </summary>
    Public Sub CleanUpStreams()
        If Not (Me.m_streamForWriting Is Nothing) Then
            Me.m_streamForWriting.Close()
            Me.m_streamForWriting.Dispose()
        End If
        Me.m_streamForWriting = Nothing

        If Not (Me.m_streamForReading Is Nothing) Then
            Me.m_streamForReading.Close()
            Me.m_streamForReading.Dispose()
        End If
        Me.m_streamForReading = Nothing

        If Not (Me.m_streamUndoRedo Is Nothing) Then
            Me.m_streamUndoRedo.Close()
            Me.m_streamUndoRedo.Dispose()
        End If
        Me.m_streamUndoRedo = Nothing

        If Not (Me.m_ZipFileUndoRedoEntry Is Nothing) Then
            Me.m_ZipFileUndoRedoEntry.Close()
        End If
        Me.m_ZipFileUndoRedoEntry = Nothing
    End Sub

    ''' <summary>
    ''' For a compressed entry this holds the zip archive bytes, not the raw snapshot. It is Nothing
    ''' before Create or after cleanup.
    ''' </summary>
    Public ReadOnly Property BaseStreamForEntry() As System.IO.MemoryStream
        Get
            Return Me.m_streamUndoRedo
        End Get
    End Property

    Public ReadOnly Property LayerNumber() As Integer
        Get
            Return Me.m_LayerNumber
        End Get
    End Property
    ''' <summary>
    ''' ctor for nIndex entry
    ''' </summary>
    Public Sub New(ByVal pUndoRedoEntryType As eUndoRedoEntryType, ByVal strComment As String, ByVal LayerNumber As Integer)
        ' Any exception is shown through ReportError rather than rethrown, so the caller still
        ' gets an object.
        Try
            Me.m_UndoRedoEntryType = pUndoRedoEntryType
            Me.m_strComment = strComment
            Me.m_LayerNumber = LayerNumber

        Catch excep As Exception
            ReportError(excep, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    ''' <summary>
    ''' For example, True gives Compressed and False gives Uncompressed.
    ''' </summary>
    Public Shared Function GetUndoRedoEntryType(ByVal pCompressed As Boolean) As eUndoRedoEntryType
        Dim ReturnValue As eUndoRedoEntryType = eUndoRedoEntryType.Uncompressed
        If pCompressed Then
            ReturnValue = eUndoRedoEntryType.Compressed
        End If
        Return ReturnValue
    End Function
    Public Function Create() As Stream
        Dim ReturnValue As Stream = Nothing
        Select Case Me.m_UndoRedoEntryType
            Case eUndoRedoEntryType.Uncompressed
                ' Starting with cleanup means a second Create throws away the previous snapshot
                ' instead of appending to it.
                Me.CleanUpStreams()
                Me.m_streamUndoRedo = New System.IO.MemoryStream
                Me.m_streamForWriting = Me.m_streamUndoRedo
            Case eUndoRedoEntryType.Compressed
                Me.CleanUpStreams()
                Me.m_streamUndoRedo = New System.IO.MemoryStream
                m_ZipFileUndoRedoEntry = New C1.C1Zip.C1ZipFile
                ' The archive is written into the MemoryStream, so the compressed bytes end up in
                ' m_streamUndoRedo.
                m_ZipFileUndoRedoEntry.Create(Me.m_streamUndoRedo)
                m_ZipFileUndoRedoEntry.CompressionLevel = C1.C1Zip.CompressionLevelEnum.BestCompression
                ' Open later looks up the entry by this same constant name, so the two must match.
                Me.m_streamForWriting = m_ZipFileUndoRedoEntry.Entries.OpenWriter(ZIP_FILE_NAME_CC_PROJECT_UNDO_ENTRY, True)
        End Select
        ReturnValue = Me.m_streamForWriting
        Return ReturnValue
    End Function ' Create


    ''' <summary>
    ''' Uncompressed does nothing, because the writer is the backing MemoryStream and closing it
    ''' would lose the snapshot that Open seeks. Compressed closes only the entry reader and writer.
    ''' This keeps the archive and its MemoryStream open for later Open calls.
    ''' </summary>
    Public Sub Close()
        Select Case Me.m_UndoRedoEntryType
            Case eUndoRedoEntryType.Uncompressed
            Case eUndoRedoEntryType.Compressed
                If Not (Me.m_streamForReading Is Nothing) Then
                    Me.m_streamForReading.Close()
                    Me.m_streamForReading.Dispose()
                End If
                Me.m_streamForReading = Nothing

                If Not (Me.m_streamForWriting Is Nothing) Then
                    Me.m_streamForWriting.Close()
                    Me.m_streamForWriting.Dispose()
                End If
                Me.m_streamForWriting = Nothing
        End Select
    End Sub

    Public Function Open() As Stream
        Dim ReturnValue As Stream = Nothing
        Dim zipEntry As C1ZipEntry = Nothing
        Dim bPassesCRC As Boolean = True

        Select Case Me.m_UndoRedoEntryType
            Case eUndoRedoEntryType.Uncompressed
                ' This needs Create to have run first. Writing leaves the position at the end, so
                ' rewinding to 0 lets the caller read the whole snapshot.
                Me.m_streamUndoRedo.Seek(0, SeekOrigin.Begin)
                ReturnValue = Me.m_streamUndoRedo
            Case eUndoRedoEntryType.Compressed
                ' If there is no archive, no entry, or the CRC check fails, the result stays
                ' Nothing and the caller must handle that.
                If Not (Me.m_ZipFileUndoRedoEntry Is Nothing) Then
                    zipEntry = Me.m_ZipFileUndoRedoEntry.Entries.Item(ZIP_FILE_NAME_CC_PROJECT_UNDO_ENTRY)
                    If Not (zipEntry Is Nothing) Then ' airing on the side of caution
                        bPassesCRC = True
                        bPassesCRC = bPassesCRC And zipEntry.CheckCRC32()
                        If bPassesCRC Then
                            ReturnValue = zipEntry.OpenReader()
                        End If
                    End If
                End If
        End Select
        ' The reader is remembered so that Close or CleanUpStreams can release it. This includes a
        ' Nothing result.
        Me.m_streamForReading = ReturnValue
        Return ReturnValue
    End Function ' Open


    Public ReadOnly Property Comment() As String
        Get
            Return Me.m_strComment
        End Get
    End Property ' Comment

    ''' <summary>
    ''' Values 0 and 1 are the only kinds that Create, Close and Open handle.
    ''' </summary>
    Public Enum eUndoRedoEntryType
        Uncompressed = 0
        Compressed = 1
    End Enum

End Class
