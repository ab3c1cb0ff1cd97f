' Stand-in for ComponentOne's C1.C1Zip.C1ZipFile: a zip archive held in a file or in a stream the
' caller gives. The archive work (reading, writing, ZipCrypto passwords, CRCs) is handed on to the
' NuGet package DotNetZip (namespace Ionic.Zip); only the members the program calls are here.
Namespace C1.C1Zip

    ''' <summary>How hard new entries are compressed.</summary>
    Public Enum CompressionLevelEnum
        DefaultCompression
        BestCompression
    End Enum

    Public Class C1ZipFile
        Implements IDisposable

        ' The archive as DotNetZip reads it; Nothing while no archive is open or created.
        Private m_Zip As Ionic.Zip.ZipFile
        ' The stream given to Create; the archive's bytes are written back to it after each entry.
        Private m_TargetStream As Stream
        Private m_Entries As C1ZipEntryCollection

        Public Property Password As String = ""
        Public Property CompressionLevel As CompressionLevelEnum = CompressionLevelEnum.DefaultCompression
        ' Kept for extraction to disk, which the program does not use.
        Public Property OverwriteHidden As Boolean
        Public Property OverwriteReadOnly As Boolean
        Public Property OverwriteSystem As Boolean

        Public Sub New()
            m_Entries = New C1ZipEntryCollection(Me)
        End Sub

        ''' <summary>True when the file is a readable zip archive.</summary>
        Public Shared Function IsZipFile(ByVal fileName As String) As Boolean
            Return Ionic.Zip.ZipFile.IsZipFile(fileName)
        End Function

        ''' <summary>Opens an existing archive file; it stays open until Close.</summary>
        Public Sub Open(ByVal fileName As String)
            Close()
            m_Zip = Ionic.Zip.ZipFile.Read(fileName)
        End Sub

        ''' <summary>Starts a new, empty archive that is written into the given stream.</summary>
        Public Sub Create(ByVal stream As Stream)
            Close()
            m_TargetStream = stream
            WriteArchive(New Ionic.Zip.ZipFile())
        End Sub

        ''' <summary>Closes the archive; a stream given to Create stays open for its owner.</summary>
        Public Sub Close()
            If m_Zip IsNot Nothing Then
                m_Zip.Dispose()
            End If
            m_Zip = Nothing
            m_TargetStream = Nothing
        End Sub

        ' The archive stays open between calls anyway, so a batch needs no further work.
        Public Sub OpenBatch()
        End Sub

        Public Sub CloseBatch()
        End Sub

        Public ReadOnly Property Entries As C1ZipEntryCollection
            Get
                Return m_Entries
            End Get
        End Property

        Friend ReadOnly Property Archive As Ionic.Zip.ZipFile
            Get
                Return m_Zip
            End Get
        End Property

        ''' <summary>
        ''' Adds or replaces an entry with the given data, encrypted with ZipCrypto when a password
        ''' is set, and writes the archive back to the stream given to Create.
        ''' </summary>
        Friend Sub WriteEntry(ByVal entryName As String, ByVal data As Byte())
            If m_TargetStream Is Nothing Then
                Throw New InvalidOperationException("Entries are written only to an archive made with Create.")
            End If
            If String.IsNullOrEmpty(Password) Then
                m_Zip.Password = Nothing
                m_Zip.Encryption = Ionic.Zip.EncryptionAlgorithm.None
            Else
                m_Zip.Password = Password
                m_Zip.Encryption = Ionic.Zip.EncryptionAlgorithm.PkzipWeak
            End If
            If CompressionLevel = CompressionLevelEnum.BestCompression Then
                m_Zip.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
            Else
                m_Zip.CompressionLevel = Ionic.Zlib.CompressionLevel.Default
            End If
            m_Zip.UpdateEntry(entryName, data)
            WriteArchive(m_Zip)
        End Sub

        ' Saves the archive into the target stream and reads it back from those bytes, so its
        ' entries can be read at once.
        Private Sub WriteArchive(ByVal zip As Ionic.Zip.ZipFile)
            Dim bytes As Byte()
            Using buffer As New MemoryStream()
                zip.Save(buffer)
                bytes = buffer.ToArray()
            End Using
            m_TargetStream.SetLength(0)
            m_TargetStream.Write(bytes, 0, bytes.Length)
            m_TargetStream.Flush()
            Dim previous As Ionic.Zip.ZipFile = m_Zip
            m_Zip = Ionic.Zip.ZipFile.Read(New MemoryStream(bytes, False))
            If previous IsNot Nothing Then
                previous.Dispose()
            End If
            If zip IsNot previous Then
                zip.Dispose()
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

End Namespace
