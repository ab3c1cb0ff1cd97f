' Holds one rating band's bounds, caption bounds, colours and bar position, all set directly by
' the caller. Three read-only properties derive from those fields on every read: a pixel rectangle
' for drawing the bar, a caption text for the band's range, and the numeric width between the
' bounds.
Option Strict Off
Option Explicit On

Friend Class ctlGraphicalAssettRatingBand
    '**********************************************************************
    'Description  : A class used in frmRatingPara to contain information
    '               about related to each assessment parameter
    '**********************************************************************
    Friend Caption As String = ""
    Friend NamesOther As String = ""
    Friend BoundLower As Single = 0.0!
    Friend BoundUpper As Single = 0.0!
    Friend BoundLower_Caption As Single
    Friend BoundUpper_Caption As Single
    Friend BandBarFillingColor As System.Drawing.Color = System.Drawing.Color.White
    Friend BandBarBorderColor As System.Drawing.Color = System.Drawing.Color.White
    Friend BandBarBorderWidth As Single = 1.0!
    Friend ColorEPCRating As System.Drawing.Color = System.Drawing.Color.White
    Friend ColorTER As System.Drawing.Color = System.Drawing.Color.White
    Friend ColorTypical As System.Drawing.Color = System.Drawing.Color.White
    Friend BarTop As Single = 0.0!
    Friend BarLeft As Single = 0.0!
    Friend BarWidth As Single = 0.0!
    Friend BarHeight As Single = 0.0!

    Friend ReadOnly Property Rect() As Rectangle   'UPGRADE_NOTE: System.Drawing.Rectangle object was upgraded to Rect. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="5C3D71E2-7426-471A-877A-8BE9A0B2605B"'
        Get
            ' CInt rounds each Single to the nearest integer, with halves going to the even value,
            ' so a BarLeft of 10.5 gives 10 and 11.5 gives 12.
            Dim Rect_Renamed As New Rectangle(CInt(Me.BarLeft), CInt(Me.BarTop), CInt(Me.BarWidth), CInt(Me.BarHeight))
            Rect = Rect_Renamed
        End Get
    End Property
    Friend ReadOnly Property Range() As String
        Get
            Dim R As String
            R = ""
            ' When both caption bounds are non-negative the text is "lower - upper", so 10 and 20
            ' give "10 - 20"; Trim strips the leading space that Str puts before non-negative
            ' numbers.
            If BoundLower_Caption >= 0.0! And BoundUpper_Caption >= 0.0! Then
                R = Trim(Str(BoundLower_Caption)) & " - " & Trim(Str(BoundUpper_Caption))
            ElseIf BoundLower >= 0.0! And BoundUpper < 0.0! Then
                R = "Over " & Trim(Str(BoundLower_Caption))
            End If
            Range = R
        End Get
    End Property
    Public ReadOnly Property RangeWidth() As Single    ' In m2
        Get
            ' No ordering is enforced, so an upper bound below the lower one gives a negative
            ' width, e.g. lower 50 and upper -1 give -51.
            RangeWidth = BoundUpper - BoundLower
        End Get
    End Property

End Class
