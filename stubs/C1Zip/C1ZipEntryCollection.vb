' Stand-in for ComponentOne's C1.C1Zip.C1ZipEntryCollection: the entries of a C1ZipFile, looked up
' by name, and the writer that adds one. Handed on to the NuGet package DotNetZip.
Namespace C1.C1Zip

    Public Class C1ZipEntryCollection

        Private ReadOnly m_Owner As C1ZipFile

        Friend Sub New(ByVal owner As C1ZipFile)
            m_Owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                If m_Owner.Archive Is Nothing Then
                    Return 0
                End If
                Return m_Owner.Archive.Count
            End Get
        End Property

        ''' <summary>The entry with this name, or Nothing when the archive holds none.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As C1ZipEntry
            Get
                If m_Owner.Archive Is Nothing OrElse Not m_Owner.Archive.ContainsEntry(name) Then
                    Return Nothing
                End If
                Return New C1ZipEntry(m_Owner, m_Owner.Archive(name))
            End Get
        End Property

        ''' <summary>
        ''' A stream that takes the data of a new entry; the entry is added to the archive when the
        ''' stream is closed. The data is always kept in memory until then.
        ''' </summary>
        Public Function OpenWriter(ByVal entryName As String, ByVal useMemory As Boolean) As Stream
            Return New C1ZEntryWriter(m_Owner, entryName)
        End Function

    End Class

    ' Collects an entry's data and hands it to the archive on Close.
    Friend Class C1ZEntryWriter
        Inherits MemoryStream

        Private ReadOnly m_Owner As C1ZipFile
        Private ReadOnly m_EntryName As String
        Private m_Written As Boolean

        Friend Sub New(ByVal owner As C1ZipFile, ByVal entryName As String)
            m_Owner = owner
            m_EntryName = entryName
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso Not m_Written Then
                m_Written = True
                m_Owner.WriteEntry(m_EntryName, Me.ToArray())
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
