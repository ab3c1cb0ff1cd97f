Option Strict Off
Option Explicit On

Partial Module basRenaming
    ''' <summary>
    ''' A named object of the project (construction, glass type, HVAC or DHW system, renewable,
    ''' TSC, zone) that other objects refer to by name. RenameObjectReferences takes one that
    ''' already carries its new name.
    ''' </summary>
    Public Interface ICCBaseObject
        Property Name() As String
        Sub CleanUp()
    End Interface
End Module
