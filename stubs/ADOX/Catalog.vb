' Stand-in for ADOX.Catalog, Tables, Table, Properties and Property (ADO Extensions over Jet).
' The tables of the SQLite stand-in database are its catalog; a table listed in the file's own
' table LinkedTables (TableName, LinkDatasource) counts as a linked table ("LINK") whose property
' "Jet OLEDB:Link Datasource" is read from and written back to that row.

Public Class Catalog

    Private m_Connection As ADODB.Connection

    Public Property ActiveConnection As Object
        Get
            Return m_Connection
        End Get
        Set(ByVal value As Object)
            ' Only an ADODB.Connection object is accepted here; a connection string, which ADOX
            ' also accepts for ActiveConnection, fails the cast.
            m_Connection = DirectCast(value, ADODB.Connection)
        End Set
    End Property

    ''' <summary>
    ''' The tables and views of the open database, read afresh on each call.
    ''' </summary>
    Public ReadOnly Property Tables As Tables
        Get
            If m_Connection Is Nothing Then Throw New InvalidOperationException("The catalog has no active connection.")
            Dim oConnection As SqliteConnection = m_Connection.SqliteConnection
            Dim oLinks As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Using oCommand As New SqliteCommand("SELECT TableName, LinkDatasource FROM LinkedTables", oConnection)
                Using oReader = oCommand.ExecuteReader()
                    While oReader.Read()
                        oLinks(oReader.GetString(0)) = If(oReader.IsDBNull(1), "", oReader.GetString(1))
                    End While
                End Using
            End Using
            Dim oTables As New Tables
            Using oCommand As New SqliteCommand("SELECT name, type FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite!_%' ESCAPE '!' ORDER BY name", oConnection)
                Using oReader = oCommand.ExecuteReader()
                    While oReader.Read()
                        Dim sName As String = oReader.GetString(0)
                        Dim oTable As New Table
                        oTable.Name = sName
                        If oLinks.ContainsKey(sName) Then
                            oTable.SetLink(oConnection, oLinks(sName))
                        ElseIf String.Equals(sName, "LinkedTables", StringComparison.OrdinalIgnoreCase) Then
                            oTable.SetType("SYSTEM TABLE")
                        Else
                            oTable.SetType(UCase(oReader.GetString(1)))
                        End If
                        oTables.Add(oTable)
                    End While
                End Using
            End Using
            Return oTables
        End Get
    End Property

End Class

''' <summary>
''' This collection can only be enumerated; it has no Count, Item, Append, Delete or Refresh, which
''' the ADOX Tables collection has.
''' </summary>
Public Class Tables
    Implements IEnumerable

    Private ReadOnly m_Tables As New List(Of Table)

    Friend Sub Add(ByVal oTable As Table)
        m_Tables.Add(oTable)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_Tables.GetEnumerator()
    End Function

End Class

Public Class Table

    Public Const LINK_DATASOURCE As String = "Jet OLEDB:Link Datasource"

    Private m_Type As String = "TABLE"
    Private ReadOnly m_Properties As New Properties(Me)
    Private m_Connection As SqliteConnection
    Private m_LinkDatasource As String = ""

    Public Property Name As String = ""

    ''' <summary>
    ''' "TABLE", "VIEW", "SYSTEM TABLE" or "LINK".
    ''' </summary>
    Public ReadOnly Property Type As String
        Get
            Return m_Type
        End Get
    End Property

    Public ReadOnly Property Properties As Properties
        Get
            Return m_Properties
        End Get
    End Property

    Friend Sub SetType(ByVal sType As String)
        m_Type = sType
    End Sub

    Friend Sub SetLink(ByVal oConnection As SqliteConnection, ByVal sLinkDatasource As String)
        m_Type = "LINK"
        m_Connection = oConnection
        m_LinkDatasource = sLinkDatasource
    End Sub

    Friend Property LinkDatasource As String
        Get
            Return m_LinkDatasource
        End Get
        Set(ByVal value As String)
            If m_Connection Is Nothing Then Throw New InvalidOperationException("Table '" & Name & "' is not a linked table.")
            Using oCommand As New SqliteCommand("UPDATE LinkedTables SET LinkDatasource = @source WHERE TableName = @name", m_Connection)
                oCommand.Parameters.AddWithValue("@source", value)
                oCommand.Parameters.AddWithValue("@name", Name)
                oCommand.ExecuteNonQuery()
            End Using
            m_LinkDatasource = value
        End Set
    End Property

End Class

Public Class Properties

    Private ReadOnly m_Table As Table

    Friend Sub New(ByVal oTable As Table)
        m_Table = oTable
    End Sub

    ''' <summary>
    ''' Only the link source is kept; any other name is not in the collection.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Object) As [Property]
        Get
            ' An ordinal index is turned into its digits and so is refused too, whereas ADOX looks
            ' up properties by ordinal as well as by name.
            If Not String.Equals(CStr(Index), Table.LINK_DATASOURCE, StringComparison.OrdinalIgnoreCase) Then
                Throw New ArgumentException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
            End If
            Return New [Property](m_Table)
        End Get
    End Property

End Class

Public Class [Property]

    Private ReadOnly m_Table As Table

    Friend Sub New(ByVal oTable As Table)
        m_Table = oTable
    End Sub

    Public Property Value As Object
        Get
            Return m_Table.LinkDatasource
        End Get
        Set(ByVal value As Object)
            m_Table.LinkDatasource = CStr(value)
        End Set
    End Property

End Class
