''' <summary>
''' Groups four clsFabricOverride objects, one general and one each for floor/ceiling, wall and
''' roof, with three Boolean grant display flags. Serialize hands each override to the formatter as
''' a whole object graph and then writes the flags. Deserialize must read everything back in the
''' identical order. CleanUp releases only the four overrides.
''' </summary>
Public Class clsScenarioOverrides
    Private m_Default As clsFabricOverride
    Public Property [Default]() As clsFabricOverride
        Get
            [Default] = m_Default
        End Get
        Set(value As clsFabricOverride)
            m_Default = value
        End Set
    End Property
    Private m_FloorCeiling As clsFabricOverride
    Public Property FloorCeiling() As clsFabricOverride
        Get
            FloorCeiling = m_FloorCeiling
        End Get
        Set(value As clsFabricOverride)
            m_FloorCeiling = value
        End Set
    End Property
    Private m_Wall As clsFabricOverride
    Public Property Wall() As clsFabricOverride
        Get
            Wall = m_Wall
        End Get
        Set(value As clsFabricOverride)
            m_Wall = value
        End Set
    End Property
    Private m_Roof As clsFabricOverride
    Public Property Roof() As clsFabricOverride
        Get
            Roof = m_Roof
        End Get
        Set(value As clsFabricOverride)
            m_Roof = value
        End Set
    End Property

    Private m_ShowRehabGrants As Boolean
    Public Property ShowRehabGrants As Boolean
        Get
            Return m_ShowRehabGrants
        End Get
        Set(value As Boolean)
            m_ShowRehabGrants = value
        End Set
    End Property

    Private m_ShowDHGGrants As Boolean
    Public Property ShowDHGGrants As Boolean
        Get
            Return m_ShowDHGGrants
        End Get
        Set(value As Boolean)
            m_ShowDHGGrants = value
        End Set
    End Property

    Private m_ShowRenewGrants As Boolean
    Public Property ShowRenewGrants As Boolean
        Get
            Return m_ShowRenewGrants
        End Get
        Set(value As Boolean)
            m_ShowRenewGrants = value
        End Set
    End Property


    ''' <summary>
    ''' The flags are written in the order DHG, Rehab, Renew, which is not their declaration order.
    ''' Deserialize follows the same sequence, and both methods must change together or the flags
    ''' would swap on load.
    ''' </summary>
    Public Sub Serialize(formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, stream As System.IO.Stream)
        ' clsFabricOverride instances are written as complete object graphs, so that type must be
        ' serializable by BinaryFormatter.
        formatter.Serialize(stream, m_Default)
        formatter.Serialize(stream, m_FloorCeiling)
        formatter.Serialize(stream, m_Wall)
        formatter.Serialize(stream, m_Roof)
        formatter.Serialize(stream, m_ShowDHGGrants)
        formatter.Serialize(stream, m_ShowRehabGrants)
        formatter.Serialize(stream, m_ShowRenewGrants)
    End Sub
    Public Sub Deserialize(formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter, stream As System.IO.Stream)
        ' Each override comes back as a new object built by the formatter, replacing whatever
        ' instance the property held before.
        m_Default = CType(formatter.Deserialize(stream), clsFabricOverride)
        m_FloorCeiling = CType(formatter.Deserialize(stream), clsFabricOverride)
        m_Wall = CType(formatter.Deserialize(stream), clsFabricOverride)
        m_Roof = CType(formatter.Deserialize(stream), clsFabricOverride)
        m_ShowDHGGrants = CType(formatter.Deserialize(stream), Boolean)
        m_ShowRehabGrants = CType(formatter.Deserialize(stream), Boolean)
        m_ShowRenewGrants = CType(formatter.Deserialize(stream), Boolean)
    End Sub

    ''' <summary>
    ''' Passes each override to DestroyInstance; the three flags keep their values.
    ''' </summary>
    Public Sub CleanUp()
        DestroyInstance(m_Default)
        DestroyInstance(m_FloorCeiling)
        DestroyInstance(m_Wall)
        DestroyInstance(m_Roof)
    End Sub
End Class
