Option Explicit On

''' <summary>
''' Enumerations that describe a zone: how it is merged with others, how it was drawn and, for a
''' roof zone, the axis its apex runs along. clsZone stores them in the project file, so the
''' values must not change.
''' </summary>
Public Module modZone

    ''' <summary>
    ''' PRIRARIA is 0: the zone dialog hands it to clsZone.CheckZoneHVACValidity where a layer
    ''' number is asked for, and 0 leaves the layer out of the message.
    ''' </summary>
    Public Enum eZoneType
        PRIRARIA = 0
        NOTMERGED = 1
        MASTER = 2
        SLAVE = 3
    End Enum

    Public Enum eZoneCreationType
        UNDEFINED = 0
        Rectangular = 1
        Freehand = 2
        Roof = 3
    End Enum

    Public Enum eZoneRoofApexOrientation
        UNDEFINED = 0
        X = 1
        Y = 2
    End Enum

End Module
