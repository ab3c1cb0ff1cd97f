' Stand-in for ComponentOne's C1.C1Zip.C1ZipEntry: one entry of a C1ZipFile, checked and read with
' the archive's password. Handed on to the NuGet package DotNetZip.
Namespace C1.C1Zip

    Public Class C1ZipEntry

        Private ReadOnly m_Owner As C1ZipFile
        Private ReadOnly m_Entry As Ionic.Zip.ZipEntry

        Friend Sub New(ByVal owner As C1ZipFile, ByVal entry As Ionic.Zip.ZipEntry)
            m_Owner = owner
            m_Entry = entry
        End Sub

        Public ReadOnly Property IsEncrypted As Boolean
            Get
                Return m_Entry.UsesEncryption
            End Get
        End Property

        ''' <summary>True when the archive's password opens this entry (always, if it is not encrypted).</summary>
        Public Function CheckPassword() As Boolean
            If Not m_Entry.UsesEncryption Then
                Return True
            End If
            Return ReadsWithoutError()
        End Function

        ''' <summary>True when the entry's data, read in full, matches its stored CRC-32.</summary>
        Public Function CheckCRC32() As Boolean
            Return ReadsWithoutError()
        End Function

        ''' <summary>A stream over the entry's uncompressed data.</summary>
        Public Function OpenReader() As Stream
            Return New C1ZStreamReader(m_Entry.OpenReader(EntryPassword()), m_Entry.UncompressedSize)
        End Function

        Private Function EntryPassword() As String
            If m_Entry.UsesEncryption Then
                Return m_Owner.Password
            End If
            Return Nothing
        End Function

        ' DotNetZip checks the password and the CRC while it extracts, and throws when either fails.
        Private Function ReadsWithoutError() As Boolean
            Try
                m_Entry.ExtractWithPassword(Stream.Null, EntryPassword())
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

End Namespace
