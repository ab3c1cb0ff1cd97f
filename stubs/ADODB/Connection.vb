' Stand-in for ADODB.Connection (ADO over the Jet provider): opens the SQLite file that stands in
' for the Access database named by "Data Source=" in the Jet connection string.

''' <summary>
''' Values of Connection.State (a bit field).
''' </summary>
Public Enum ObjectStateEnum As Integer
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Class Connection

    Private m_Connection As SqliteConnection

    ''' <summary>
    ''' Opens the database file named by "Data Source=" in sConnectionString. Like Jet, a missing file
    ''' is an error (SQLite would create an empty one). User, password and options are not used.
    ''' </summary>
    Public Sub Open(ByVal sConnectionString As String, Optional ByVal sUserID As String = "", _
                    Optional ByVal sPassword As String = "", Optional ByVal iOptions As Integer = -1)
        If m_Connection IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
        Dim sDataSource As String = ""
        For Each sPart As String In Split(sConnectionString, ";")
            If LCase(Trim(Split(sPart, "=")(0))) = "data source" Then sDataSource = Trim(Mid(sPart, InStr(sPart, "=") + 1))
        Next
        sDataSource = sDataSource.Replace("\"c, IO.Path.DirectorySeparatorChar)
        If Not IO.File.Exists(sDataSource) Then Throw New IO.FileNotFoundException("Could not find file '" & sDataSource & "'.", sDataSource)
        Dim oConnection As New SqliteConnection("Data Source=" & sDataSource & ";FailIfMissing=True")
        oConnection.Open()
        m_Connection = oConnection
    End Sub

    Public Sub Close()
        If m_Connection Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        m_Connection.Dispose()
        m_Connection = Nothing
    End Sub

    Public ReadOnly Property State As Integer
        Get
            Return If(m_Connection Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
        End Get
    End Property

    ''' <summary>
    ''' The open SQLite connection, for the ADOX stand-in's catalog.
    ''' </summary>
    Friend ReadOnly Property SqliteConnection As SqliteConnection
        Get
            If m_Connection Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Return m_Connection
        End Get
    End Property

End Class
