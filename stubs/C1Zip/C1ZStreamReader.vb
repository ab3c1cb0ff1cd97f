' Stand-in for ComponentOne's C1.C1Zip.C1ZStreamReader: the forward-only stream that reads an
' entry's uncompressed data. The decompression is handed on to the NuGet package DotNetZip.
Namespace C1.C1Zip

    Public Class C1ZStreamReader
        Inherits Stream

        Private ReadOnly m_Inner As Stream
        Private ReadOnly m_Length As Long
        Private m_Position As Long

        Friend Sub New(ByVal inner As Stream, ByVal length As Long)
            m_Inner = inner
            m_Length = length
        End Sub

        Public Overrides ReadOnly Property CanRead As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CanSeek As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property CanWrite As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property Length As Long
            Get
                Return m_Length
            End Get
        End Property

        Public Overrides Property Position As Long
            Get
                Return m_Position
            End Get
            Set(ByVal value As Long)
                Throw New NotSupportedException("A zip entry is read from its start to its end.")
            End Set
        End Property

        Public Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
            Dim n As Integer = m_Inner.Read(buffer, offset, count)
            m_Position += n
            Return n
        End Function

        Public Overrides Function Seek(ByVal offset As Long, ByVal origin As SeekOrigin) As Long
            Throw New NotSupportedException("A zip entry is read from its start to its end.")
        End Function

        Public Overrides Sub SetLength(ByVal value As Long)
            Throw New NotSupportedException()
        End Sub

        Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
            Throw New NotSupportedException()
        End Sub

        Public Overrides Sub Flush()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                m_Inner.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
