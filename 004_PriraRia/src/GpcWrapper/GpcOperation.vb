#Region " GpcOperation Enum "
Namespace GpcWrapper

    '''------------------------------------------------------------------------------
    ''' TITLE	 : GpcOperation
    ''' The clip operations of Polygon.Clip: this polygon less, within or together with the other.
    Public Enum GpcOperation
        Difference
        Intersection
        Union
    End Enum

End Namespace

#End Region
