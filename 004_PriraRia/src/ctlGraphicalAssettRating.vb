' Draws an energy-efficiency rating chart: a stack of coloured band bars (A+ and then A to G,
' widening downward), a dotted "Net zero CO2 emissions" line, a "Reference 50" line, and three
' left-pointing arrows for the EPC rating, TER and typical values. Values and band names are
' stored through the properties or InitValues. The property setters only invalidate the control,
' so the actual drawing happens in picBox_Paint, which calls DrawGraphicalAssettRating(Graphics).
' That method lays out the band bars first, storing each bar's position on its band object.
' GetValueY, DrawReferenceLine and DrawArrow then read those stored positions, so the bars must be
' laid out before any line or arrow is placed.
Imports System.Drawing.Drawing2D

Partial Class ctlGraphicalAssettRating

    ''' <summary>
    ''' Raw values as supplied. At draw time the EPC rating is only rounded, while TER and TYPICAL
    ''' are rescaled against REFERENCE. The *_BAND strings choose which bar each arrow sits in.
    ''' </summary>
    Private m_EPC_RATING As Single = 0
    Private m_EPC_RATING_BAND As String = ""

    Private m_TER As Single = 0
    Private m_TER_BAND As String = ""

    Private m_TYPICAL As Single = 0
    Private m_TYPICAL_BAND As String = ""

    Private m_REFERENCE As Single = 0
    Private m_REFERENCE_BAND As String = ""

    ''' <summary>
    ''' Only compared, case-sensitively, with "EPC Northern Ireland" to choose between the "Part F
    ''' TER" and "Part L TER" headings.
    ''' </summary>
    Private m_TypeOfAnalysis As String = ""

    ''' <summary>
    ''' Scale that TER and TYPICAL are normalised to, and the value at which the reference line is
    ''' drawn.
    ''' </summary>
    Private Const REFERENCE_VALUE As Single = 50

    ''' <summary>
    ''' Tells DrawArrow which colour rule to use for an arrow.
    ''' </summary>
    Private Enum eValue
        EPC_RATING
        TER
        TYPICAL
    End Enum

    ''' <summary>
    ''' This border colour is also used as the outline colour of the band captions and ranges in
    ''' DrawBand, not only for the A+ bar.
    ''' </summary>
    Private COLOR_BAND_A_PLUS_BORDER As Color = Color.FromArgb(55, 125, 81)
    Private COLOR_BAND_A_PLUS As Color = Color.White
    Private COLOR_BAND_A As Color = Color.FromArgb(19, 105, 54)
    Private COLOR_BAND_B As Color = Color.FromArgb(49, 161, 72)
    Private COLOR_BAND_C As Color = Color.FromArgb(127, 194, 66)
    Private COLOR_BAND_D As Color = Color.FromArgb(255, 205, 5)
    Private COLOR_BAND_E As Color = Color.FromArgb(249, 161, 71)
    Private COLOR_BAND_F As Color = Color.FromArgb(242, 103, 34)
    Private COLOR_BAND_G As Color = Color.FromArgb(237, 32, 36)

    Private COLOR_TER As Color = Color.Black
    Private COLOR_TYPICAL As Color = Color.FromArgb(128, 128, 128)

    ''' <summary>
    ''' Slot 0 stays Nothing. Slot 1 is A+ and slots 2 to 8 are A to G, in the order InitBands adds
    ''' them. Layout divides by UBound and UBound - 2, so adding or removing bands changes every
    ''' bar's size.
    ''' </summary>
    Private m_Bands() As ctlGraphicalAssettRatingBand

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Bands must exist before the first paint, because GetBand and the layout code index
        ' m_Bands directly.
        InitBands()
    End Sub

    Public Property EPC_RATING() As Single
        Get
            Return Me.m_EPC_RATING
        End Get
        Set(ByVal Value As Single)
            ' Each setter stores the value and requests a repaint; the drawing itself waits for
            ' the next Paint event.
            Me.m_EPC_RATING = Value
            Me.DrawGraphicalAssettRating()
        End Set
    End Property

    Public Property EPC_RATING_BAND() As String
        Get
            Return Me.m_EPC_RATING_BAND
        End Get
        Set(ByVal Value As String)
            Me.m_EPC_RATING_BAND = Value
            Me.DrawGraphicalAssettRating()
        End Set
    End Property

    Public Property TER() As Single
        Get
            Return Me.m_TER
        End Get
        Set(ByVal Value As Single)
            Me.m_TER = Value
            Me.DrawGraphicalAssettRating()
        End Set
    End Property

    Public Property TER_BAND() As String
        Get
            Return Me.m_TER_BAND
        End Get
        Set(ByVal Value As String)
            Me.m_TER_BAND = Value
            Me.DrawGraphicalAssettRating()
        End Set
    End Property

    Public Property TYPICAL() As Single
        Get
            Return Me.m_TYPICAL
        End Get
        Set(ByVal Value As Single)
            Me.m_TYPICAL = Value
            Me.DrawGraphicalAssettRating()
        End Set
    End Property

    Public Property TYPICAL_BAND() As String
        Get
            Return Me.m_TYPICAL_BAND
        End Get
        Set(ByVal Value As String)
            Me.m_TYPICAL_BAND = Value
            Me.DrawGraphicalAssettRating()
        End Set
    End Property

    Public Property REFERENCE() As Single
        Get
            Return Me.m_REFERENCE
        End Get
        Set(ByVal Value As Single)
            ' REFERENCE is the divisor used to normalise TER and TYPICAL. Zero triggers the
            ' fallback in DrawGraphicalAssettRating.
            Me.m_REFERENCE = Value
            Me.DrawGraphicalAssettRating()
        End Set
    End Property

    Public Property REFERENCE_BAND() As String
        Get
            Return Me.m_REFERENCE_BAND
        End Get
        Set(ByVal Value As String)
            Me.m_REFERENCE_BAND = Value
            Me.DrawGraphicalAssettRating()
        End Set
    End Property

    Private Sub AddBand(ByVal pCaption As String, _
                        ByVal pNamesOther As String, _
                        ByVal pBoundLower_Caption As Single, _
                        ByVal pBoundUpper_Caption As Single, _
                        ByVal pBoundLower As Single, _
                        ByVal pBoundUpper As Single, _
                        ByVal pBandBarFillingColor As Color, _
                        ByVal pBandBarBorderColor As Color, _
                        ByVal pBandBarBorderWidthColor As Single, _
                        ByVal pColorEPCRating As Color, _
                        ByVal pColorTER As Color, _
                        ByVal pColorTypical As Color)
        Dim pBandNewIndex As Single

        ' The new slot is UBound + 1, so the first call after InitBands fills slot 1. The call
        ' order therefore fixes each band's index.
        pBandNewIndex = UBound(Me.m_Bands) + 1
        ReDim Preserve Me.m_Bands(pBandNewIndex)
        Me.m_Bands(pBandNewIndex) = New ctlGraphicalAssettRatingBand

        With Me.m_Bands(pBandNewIndex)
            .Caption = pCaption
            .NamesOther = pNamesOther
            .BoundLower_Caption = pBoundLower_Caption
            .BoundUpper_Caption = pBoundUpper_Caption
            .BoundLower = pBoundLower
            .BoundUpper = pBoundUpper
            .BandBarFillingColor = pBandBarFillingColor
            .BandBarBorderColor = pBandBarBorderColor
            ' Despite the parameter name, this is the pen width used for the bar border.
            .BandBarBorderWidth = pBandBarBorderWidthColor
            .ColorEPCRating = pColorEPCRating
            .ColorTER = pColorTER
            .ColorTypical = pColorTypical
        End With
    End Sub

    Public Sub InitBands()
        ' One-element array whose only slot is Nothing, so the real bands start at index 1.
        Me.m_Bands = New ctlGraphicalAssettRatingBand(0) {}

        ' A+ has bounds -1 to 0 and G has an upper bound of -1. GetBand(Single) never searches A+
        ' and handles G by its lower bound alone. The caption bounds (for example 26 to 50) differ
        ' from the lookup bounds (25 to 50).
        AddBand("A+", "", -1.0, -1.0, -1.0, 0.0, Me.COLOR_BAND_A_PLUS, Me.COLOR_BAND_A_PLUS_BORDER, 2.0, Me.COLOR_BAND_A_PLUS, Me.COLOR_TER, Me.COLOR_TYPICAL)
        AddBand("A", "A1,A2", 0.0, 25.0, 0.0, 25.0, Me.COLOR_BAND_A, Me.COLOR_BAND_A, 1.0, Me.COLOR_BAND_A, Me.COLOR_TER, Me.COLOR_TYPICAL)
        AddBand("B", "B1,B2", 26.0, 50.0, 25.0, 50.0, Me.COLOR_BAND_B, Me.COLOR_BAND_B, 1.0, Me.COLOR_BAND_B, Me.COLOR_TER, Me.COLOR_TYPICAL)
        AddBand("C", "C1,C2", 51.0, 75.0, 50.0, 75.0, Me.COLOR_BAND_C, Me.COLOR_BAND_C, 1.0, Me.COLOR_BAND_C, Me.COLOR_TER, Me.COLOR_TYPICAL)
        AddBand("D", "D1,D2", 76.0, 100.0, 75.0, 100.0, Me.COLOR_BAND_D, Me.COLOR_BAND_D, 1.0, Me.COLOR_BAND_D, Me.COLOR_TER, Me.COLOR_TYPICAL)
        AddBand("E", "E1,E2", 101.0, 125.0, 100.0, 125.0, Me.COLOR_BAND_E, Me.COLOR_BAND_E, 1.0, Me.COLOR_BAND_E, Me.COLOR_TER, Me.COLOR_TYPICAL)
        AddBand("F", "F1,F2", 126.0, 150.0, 125.0, 150.0, Me.COLOR_BAND_F, Me.COLOR_BAND_F, 1.0, Me.COLOR_BAND_F, Me.COLOR_TER, Me.COLOR_TYPICAL)
        AddBand("G", "G1,G2", 151.0, -1.0, 150.0, -1.0, Me.COLOR_BAND_G, Me.COLOR_BAND_G, 1.0, Me.COLOR_BAND_G, Me.COLOR_TER, Me.COLOR_TYPICAL)
    End Sub

    Public Sub ResetBands()
        Dim pI As Integer
        Dim pBandTemp As ctlGraphicalAssettRatingBand

        'The band 0 isn't used
        For pI = 1 To UBound(Me.m_Bands)
            pBandTemp = Me.m_Bands(pI)
            With pBandTemp
                .BoundLower = -1
                .BoundUpper = -1
            End With
        Next
    End Sub

    Private Function GetBand(ByVal pValue As Single) As ctlGraphicalAssettRatingBand
        Dim pI As Integer
        Dim pRet As ctlGraphicalAssettRatingBand = Nothing
        Dim pBandTemp As ctlGraphicalAssettRatingBand
        Dim pBandG As ctlGraphicalAssettRatingBand

        ' G is tested first, using the rounded value, because its upper bound is -1. For example,
        ' 149.7 rounds to 150 and lands in G.
        pBandG = Me.GetBand("G")
        If Math.Round(pValue, 0) >= pBandG.BoundLower Then
            pRet = pBandG
        Else
            'The band 0 and the band A+ are not considered
            For pI = 2 To UBound(m_Bands) - 1
                pBandTemp = Me.m_Bands(pI)
                If pValue >= pBandTemp.BoundLower And pValue <= pBandTemp.BoundUpper Then
                    pRet = pBandTemp
                    Exit For
                End If
            Next
        End If

        GetBand = pRet
    End Function

    Public Function GetBand(ByVal pBand As String) As ctlGraphicalAssettRatingBand
        Dim pRet As ctlGraphicalAssettRatingBand = Nothing
        Dim pI As Single
        Dim pB As Boolean
        Dim pNames() As String
        Dim pJ As Integer

        ' Matching is trimmed and case-insensitive, against the caption or any comma-separated
        ' alternative name. The first band that matches is returned, or Nothing if none does.
        For pI = 1 To UBound(m_Bands)
            pB = False
            'Check the caption
            pB = pB Or (Trim(UCase(pBand)) = Trim(UCase(m_Bands(pI).Caption)))
            'Check the other names of the band
            pNames = Split(m_Bands(pI).NamesOther, ",")
            If pNames.Length > 0 Then
                For pJ = LBound(pNames) To UBound(pNames)
                    pB = pB Or (Trim(UCase(pBand)) = Trim(UCase(pNames(pJ))))
                Next
            End If
            If pB Then
                pRet = m_Bands(pI)
                Exit For
            End If
        Next

        GetBand = pRet
    End Function

    ''' <summary>
    ''' Unlike the property setters, this stores everything without invalidating, so the caller must
    ''' trigger a redraw.
    ''' </summary>
    Public Sub InitValues(ByVal pTypeOfAnalysis As String, ByVal pEPC_RATING As Single, ByVal pEPC_RATING_BAND As String, ByVal pTER As Single, ByVal pTER_BAND As String, ByVal pTYPICAL As Single, ByVal pTYPICAL_BAND As String, ByVal pREFERENCE As Single, ByVal pREFERENCE_BAND As String)
        Me.m_TypeOfAnalysis = pTypeOfAnalysis

        Me.m_EPC_RATING = pEPC_RATING
        Me.m_EPC_RATING_BAND = pEPC_RATING_BAND

        Me.m_TER = pTER
        Me.m_TER_BAND = pTER_BAND

        Me.m_TYPICAL = pTYPICAL
        Me.m_TYPICAL_BAND = pTYPICAL_BAND

        Me.m_REFERENCE = pREFERENCE
        Me.m_REFERENCE_BAND = pREFERENCE_BAND
    End Sub

    Public Sub DrawGraphicalAssettRating()
        'Request the redraw of the control
        Me.Invalidate()
        Me.picBox.Invalidate()
    End Sub

    ''' <summary>
    ''' Disegna il control con gli eventuali valori e caratteristiche già impostate
    ''' </summary>
    ''' <param name="pGraphics">L'oggetto graphics predisposto per il disegno del control</param>
    Public Sub DrawGraphicalAssettRating(ByRef pGraphics As Graphics)
        ' Order of work: clear, compute the layout from the picture box size, place and draw A+
        ' and then A to G, reset the clip, draw the net zero line, headings, border and reference
        ' line, and draw the arrows last so they sit on top.
        Dim pBarBand_left As Single
        Dim pBand_Top As Single

        Dim pBarBand_Height As Single
        Dim pBarBand_Width As Single

        Dim pBandBarHeight As Single

        Dim pBarHP_left As Single
        Dim pBarHP_Width As Single

        Dim pBarBand_VertDistance As Single
        Dim pBarRefBand_VertDistance As Single

        Dim pRangeLoz_LeftMar As Single
        Dim pRangeLozText_LeftMar As Single
        Dim pRangeLozText_RightMar As Single

        Dim pSignTxtHP_top As Single

        Dim pSignTxtLoz_Bottom As Single
        Dim pBarArea_Height As Single

        Dim pArrowBand_MaxHeight As Single
        Dim pArrowBand_MaxWidth As Single

        Dim pBarsTotal_Height As Single
        Dim pBar_Height As Single

        Dim pColEPCRating As Single
        Dim pColTER As Single
        Dim pColTypical As Single
        Dim pRowTextHeader As Single
        Dim pFontTextHeader As SizeF
        Dim pTextHeader_MaxWidth As Single

        Dim pFontBandCaption As SizeF
        Dim pBand As ctlGraphicalAssettRatingBand

        Dim pR As Single
        Dim pYline As Single

        Using pFontBase As New Font(Me.Font, FontStyle.Regular)
            Using pSolidBrush As New SolidBrush(Color.Black)
                'Reset the background
                pGraphics.Clear(Color.White)

                ' Layout follows picBox's size, while the border drawn later uses the control's
                ' own size.
                pBarBand_Width = Me.picBox.Width
                pBarBand_Height = Me.picBox.Height

                ' A string with tall letters and descenders gives one text line height, used for
                ' the margins.
                pFontBandCaption = pGraphics.MeasureString("MGWBjg", pFontBase)
                pBandBarHeight = pFontBandCaption.Height

                'Get the ranges sizes
                pRangeLoz_LeftMar = 10 'Pixel
                pRangeLozText_LeftMar = 10 'Pixel
                pRangeLozText_RightMar = 20 'Pixel

                'Right margin of the reference line
                pSignTxtHP_top = 20 'Pixel

                'Get the bottom line reference distance
                pSignTxtLoz_Bottom = 10 'Pixel

                'Distanza riferita alla linea "Net zero CO2 emissions"
                pBarRefBand_VertDistance = 20

                'Spazio tra i bands
                pBarBand_VertDistance = 5

                'Get the bar bands coordinates
                pBand_Top = pRangeLoz_LeftMar + pBandBarHeight + pSignTxtLoz_Bottom
                ' Bottom of the bar area, leaving room for the "Less energy efficient" label
                ' underneath.
                pBarArea_Height = pBarBand_Height - pBandBarHeight - pSignTxtLoz_Bottom - pRangeLozText_LeftMar

                'Get the bar bands height
                pBandBarHeight = (pBarArea_Height - pBand_Top + 1) 'Spare space

                ' Horizontal sizes scale with width. At a width of 690 this is 250, and the
                ' narrowest bar (A) is 78 * 250 / 176 ≈ 110.8.
                pBarHP_left = (pBarBand_Width * 250) / 690 '250 pixel on 690 pixel

                pBarHP_Width = (78 * pBarHP_left / 176)

                pBarBand_left = pBarHP_left

                'Width step between the bands
                pArrowBand_MaxWidth = (pBarBand_left - pBarHP_Width) / (UBound(m_Bands) - 2)

                ' Width of the A+ bar, about 79.5 at a width of 690.
                pArrowBand_MaxHeight = (56 * pBarHP_left / 176)

                'Calculate the bar bands height
                pBarsTotal_Height = pBandBarHeight - pBarRefBand_VertDistance - (UBound(m_Bands) - 2) * pBarBand_VertDistance
                pBar_Height = pBarsTotal_Height / UBound(m_Bands)

                pGraphics.DrawString("More energy efficient", pFontBase, pSolidBrush, pRangeLozText_RightMar, pRangeLoz_LeftMar)
                pGraphics.DrawString("Less energy efficient", pFontBase, pSolidBrush, pRangeLozText_RightMar, pBarArea_Height + pSignTxtLoz_Bottom)

                'The band A+ is the Special band
                Me.GetBand("A+").BarWidth = pArrowBand_MaxHeight
                Me.GetBand("A+").BarHeight = pBar_Height

                'Mark the band A+
                pYline = pBand_Top
                pColEPCRating = pRangeLozText_RightMar
                pR = pArrowBand_MaxHeight
                pBandBarHeight = pBar_Height

                Me.GetBand("A+").BarTop = pYline
                Me.GetBand("A+").BarLeft = pColEPCRating
                Me.GetBand("A+").BarWidth = pR
                Me.GetBand("A+").BarHeight = pBandBarHeight

                Me.DrawBand(pGraphics, Me.GetBand("A+"), pBarHP_left)

                'Go down to draw the other bands
                pYline = pYline + pBar_Height + pBarRefBand_VertDistance

                Dim pI As Single
                'From the band A1-A2
                For pI = 2 To UBound(m_Bands) 'Me.Bands(0) is not considered
                    pBand = m_Bands(pI)
                    pBand.BarTop = pYline
                    pBand.BarLeft = pColEPCRating
                    pBand.BarWidth = pBarHP_Width + pArrowBand_MaxWidth * (pI - 2)
                    pBand.BarHeight = pBar_Height

                    DrawBand(pGraphics, pBand, pBarHP_left)

                    pYline = pYline + pBar_Height + pBarBand_VertDistance
                Next

                ' Column x positions are fixed fractions of the width: 300, 390 and 485 out of
                ' 690.
                pColEPCRating = (300 / 690) * pBarBand_Width
                pColTER = (390 / 690) * pBarBand_Width
                pColTypical = (485 / 690) * pBarBand_Width

                pRowTextHeader = GetBand("A+").BarTop

                ' DrawBand leaves its own clip on the Graphics. This replaces it with the whole
                ' picture area so the lines and text that follow are not cut off.
                pGraphics.SetClip(New Rectangle(0, 0, pBarBand_Width, pBarBand_Height))

                Using pPont As New Pen(Color.FromArgb(30, 134, 201))

                    Using pSolidBrushBlue As New SolidBrush(Color.FromArgb(30, 134, 201))

                        'Draw the line "Net zero CO2 emissions"
                        Using ModuleFontLineNZCO2 As New Font(Me.Font.FontFamily, 10.0!, _
                                                      FontStyle.Bold)

                            pPont.DashStyle = DashStyle.Dot

                            ' Halfway down the gap between A+ and A.
                            Dim pVerticalPosition As Single = pBand_Top + _
                                                              pBar_Height + _
                                                              pBarRefBand_VertDistance / 2.0!

                            Dim pText As String = "Net zero CO2 emissions"
                            Dim pTExtSizeF As SizeF

                            pTExtSizeF = pGraphics.MeasureString(pText, ModuleFontLineNZCO2)

                            ' The dotted line is 153 px long from the left margin; the label
                            ' starts at its end and is vertically centred on it.
                            pGraphics.DrawLine(pPont, _
                                          pRangeLozText_RightMar, _
                                          pVerticalPosition, _
                                          pRangeLozText_RightMar + 150 + 3, _
                                          pVerticalPosition)

                            pGraphics.DrawString(pText, _
                                            ModuleFontLineNZCO2, _
                                            pSolidBrushBlue, _
                                            pRangeLozText_RightMar + 150 + 3, _
                                            pVerticalPosition - pTExtSizeF.Height / 2)
                        End Using
                    End Using
                End Using

                'Draw the heading "EPC rating, Part L TER, Typical"
                pFontTextHeader = Me.DrawHeading(pGraphics, "EPC rating", pColEPCRating, pRowTextHeader)

                If pFontTextHeader.Width > pTextHeader_MaxWidth Then
                    pTextHeader_MaxWidth = pFontTextHeader.Width
                End If

                If Me.m_TypeOfAnalysis <> "EPC Northern Ireland" Then
                    pFontTextHeader = Me.DrawHeading(pGraphics, "Part L TER", pColTER, pRowTextHeader)
                Else
                    pFontTextHeader = Me.DrawHeading(pGraphics, "Part F TER", pColTER, pRowTextHeader)
                End If

                If pFontTextHeader.Width > pTextHeader_MaxWidth Then
                    pTextHeader_MaxWidth = pFontTextHeader.Width
                End If

                pFontTextHeader = Me.DrawHeading(pGraphics, "Typical", pColTypical, pRowTextHeader)
                If pFontTextHeader.Width > pTextHeader_MaxWidth Then
                    pTextHeader_MaxWidth = pFontTextHeader.Width
                End If

                ' Underline sits 2 px below the last heading's height. All three underlines share
                ' the widest heading's width plus 4 px on each side.
                pRowTextHeader = pRowTextHeader + pFontTextHeader.Height + 2
                Dim pDistHrzSignHeader As Single = 4
                'Draw the bottom line of each heading
                Using pPen As New Pen(Color.Black, 2)
                    pGraphics.DrawLine(pPen, _
                                  New PointF(pColEPCRating - pDistHrzSignHeader, pRowTextHeader), _
                                  New PointF(pColEPCRating + pTextHeader_MaxWidth + pDistHrzSignHeader, pRowTextHeader))
                    pGraphics.DrawLine(pPen, _
                              New PointF(pColTER - pDistHrzSignHeader, pRowTextHeader), _
                              New PointF(pColTER + pTextHeader_MaxWidth + pDistHrzSignHeader, pRowTextHeader))
                    pGraphics.DrawLine(pPen, _
                              New PointF(pColTypical - pDistHrzSignHeader, pRowTextHeader), _
                              New PointF(pColTypical + pTextHeader_MaxWidth + pDistHrzSignHeader, pRowTextHeader))
                End Using


                'Draw the border the control
                Using pPen As New Pen(Color.Black, 1)
                    ' Uses the control's size rather than picBox's.
                    pGraphics.DrawRectangle(pPen, New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
                End Using

                'Draw the reference labels 'Reference 50'
                Me.DrawReferenceLine(pGraphics, REFERENCE_VALUE, pBarBand_Width - pSignTxtHP_top, pColTypical + pTextHeader_MaxWidth + pDistHrzSignHeader + 20)

                Dim pValueEPC_RATING As Single
                Dim pValueTER As Single
                Dim pValueTYPICAL As Single

                ' The EPC rating is drawn on its own scale, only rounded.
                pValueEPC_RATING = Math.Round(Me.m_EPC_RATING, 0)

                'Normalize the values to REFERENCE_VALUE (50)
                If Me.REFERENCE <> 0 Then
                    pValueTER = Math.Round((Me.TER / Me.REFERENCE) * REFERENCE_VALUE, 0)
                    pValueTYPICAL = Math.Round((Me.TYPICAL / Me.REFERENCE) * REFERENCE_VALUE, 0)
                Else
                    pValueTER = 0
                    pValueTYPICAL = Me.GetBand("G").BoundLower 'Bottom limit of band G
                End If

                ' Arrow x positions match the heading columns, and each arrow's total width equals
                ' the widest heading.
                DrawArrow(pGraphics, pValueEPC_RATING, m_EPC_RATING_BAND, pColEPCRating, pTextHeader_MaxWidth, eValue.EPC_RATING)
                DrawArrow(pGraphics, pValueTER, m_TER_BAND, pColTER, pTextHeader_MaxWidth, eValue.TER)
                DrawArrow(pGraphics, pValueTYPICAL, m_TYPICAL_BAND, pColTypical, pTextHeader_MaxWidth, eValue.TYPICAL)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Ottiene la coordinata verticale del valore
    ''' </summary>
    ''' <param name="pOutBand">La banda attribuita verticalmente</param>
    ''' <returns>Ritorna coordinata Y</returns>
    ''' <remarks>La coordinata Y è riferita al alto della Banda</remarks>
    Private Function GetValueY(ByVal pValue As Single, ByRef pOutBand As ctlGraphicalAssettRatingBand) As Single
        ' Finds the band by numeric value, returns it through pOutBand, and interpolates inside
        ' that bar. For 50 in B (25 to 50) the offset is BarHeight * 25 / 25, which is the bottom
        ' of B. When RangeWidth is not positive, the point is at mid-bar. The value must map to a
        ' band, since the result is dereferenced.
        Dim pRet As Single
        Dim pValueY As Single
        Dim pValueTemp As Single

        pValueTemp = Math.Round(pValue, 0)

        ' Looks up the band with the unrounded value but interpolates with the rounded one.
        pOutBand = GetBand(pValue)

        If pOutBand.RangeWidth > 0 Then
            'Get the pixel of the value inside the band
            pValueY = pOutBand.BarHeight * (pValueTemp - pOutBand.BoundLower) / (pOutBand.BoundUpper - pOutBand.BoundLower)
        Else
            pValueY = pOutBand.BarHeight / 2
        End If

        pRet = pOutBand.BarTop + pValueY

        GetValueY = pRet
    End Function

    Private Sub DrawReferenceLine(ByRef pGraphics As Graphics, ByVal pValue As Single, ByVal pRightXLine As Single, ByVal pColText As Single)
        Dim pValueTmp As Single
        Dim pVerticalPosLine As Single
        Dim pBandTemp As ctlGraphicalAssettRatingBand

        pValueTmp = Math.Round(pValue, 0)

        pBandTemp = Nothing

        pVerticalPosLine = Me.GetValueY(pValue, pBandTemp)

        Using pPen As New Pen(Color.Black, 2)
            ' Starts 5 px right of the bar the value falls in, so the line never crosses that bar.
            pGraphics.DrawLine(pPen, pBandTemp.BarLeft + pBandTemp.BarWidth + 5, pVerticalPosLine, pRightXLine, pVerticalPosLine)
        End Using

        Using pFontTextRefValue As New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
            Using pSolidBrush As New SolidBrush(Color.Black)
                Dim pFontCharSize As SizeF
                ' Str puts a leading space before non-negative numbers; Trim removes it, so the
                ' label reads "Reference 50".
                Dim pText As String = "Reference " & Trim(Str(pValueTmp))

                pFontCharSize = pGraphics.MeasureString(pText, pFontTextRefValue)

                ' Places the label's bottom 4 px above the line.
                Dim pVerticalPosText As Single = pVerticalPosLine - pFontCharSize.Height - 4

                pGraphics.DrawString(pText, _
                                     pFontTextRefValue, _
                                     pSolidBrush, _
                                     pColText, _
                                     pVerticalPosText)
            End Using
        End Using
    End Sub

    Private Sub DrawArrow(ByRef pGraphics As Graphics, ByVal pValue As Single, ByVal pBand As String, ByVal pCol As Single, ByVal pWidth As Single, ByVal pValueEnum As eValue)
        Dim pWidthLozStart As Single
        Dim pRow As Single

        'Dimensions of the arrow
        Dim pDimArrowHead As Single
        Dim pDimArrowHeight As Single

        Dim pArrowValueY As Single
        Dim pBandTemp As ctlGraphicalAssettRatingBand

        Dim pEPC_RATING As Single

        pEPC_RATING = Math.Round(pValue, 0)

        'Coordinate del triangolo
        pDimArrowHead = 20
        pWidthLozStart = pWidth
        pDimArrowHeight = 30

        ' The bar comes from the band name, not from the value. An unknown name falls back to G.
        pBandTemp = GetBand(pBand)

        If pBandTemp Is Nothing Then
            pBandTemp = GetBand("G")
        End If

        Dim pValuePos As Single

        pValuePos = pEPC_RATING

        ' Clamps the value into the named band. EPC 73 with band "C" (50 to 75) gives an offset of
        ' BarHeight * 23 / 25. A value of 80 with band "C" is clamped to 75, which is the bottom
        ' of C.
        If pValuePos < pBandTemp.BoundLower Then pValuePos = pBandTemp.BoundLower
        If pValuePos > pBandTemp.BoundUpper Then pValuePos = pBandTemp.BoundUpper

        'Get the distance on the y for the current band, related to value of rating (EPC rating, TER o TYPICAL)
        If pBandTemp.RangeWidth > 0 Then
            pArrowValueY = pBandTemp.BarHeight * (pValuePos - pBandTemp.BoundLower) / (pBandTemp.BoundUpper - pBandTemp.BoundLower)
        Else
            pArrowValueY = pBandTemp.BarHeight / 2
        End If

        'Get the position of the arrows
        pRow = pBandTemp.BarTop + pArrowValueY

        'Reset delle coordinate del triangolo - triangle coordinates
        Dim pPoints(4) As PointF
        ' Tip at (pCol, pRow). A 20 px slanted head leads to a rectangular body 30 px high, ending
        ' at pCol + pWidth, so the arrow points left at the bar.
        pPoints(0) = New PointF(pCol, pRow)
        pPoints(1) = New PointF(pCol + pDimArrowHead, pRow - pDimArrowHeight / 2)
        pPoints(2) = New PointF(pCol + pWidthLozStart, pRow - pDimArrowHeight / 2)
        pPoints(3) = New PointF(pCol + pWidthLozStart, pRow + pDimArrowHeight / 2)
        pPoints(4) = New PointF(pCol + pDimArrowHead, pRow + pDimArrowHeight / 2)

        'Draw the Arrow
        Using pPath As New GraphicsPath
            pPath.AddPolygon(pPoints)

            Dim pColorBorder As Color
            Dim pColorFilling As Color

            ' The EPC arrow takes its band's colours, TER is black and typical is grey.
            Select Case pValueEnum
                Case eValue.EPC_RATING
                    pColorBorder = pBandTemp.BandBarBorderColor
                    pColorFilling = pBandTemp.BandBarFillingColor

                Case eValue.TER
                    pColorBorder = Me.COLOR_TER
                    pColorFilling = Me.COLOR_TER

                Case eValue.TYPICAL
                    pColorBorder = Me.COLOR_TYPICAL
                    pColorFilling = Me.COLOR_TYPICAL
            End Select

            Using pPen As New Pen(pColorBorder)
                pGraphics.DrawPath(pPen, pPath)
            End Using

            Using pArrowBrush As New SolidBrush(pColorFilling)
                pGraphics.FillPath(pArrowBrush, pPath)
            End Using

            Using pFontCharValue As New Font(Me.Font.FontFamily, 10!, FontStyle.Bold)
                Dim pText As String
                Dim pOutTextSize As SizeF
                Dim pTextXLeft As Single
                Dim pTextYTop As Single

                ' Shows the rounded value and the band's main caption, so a band given as "C1" is
                ' labelled "C".
                pText = Trim(Str(pEPC_RATING)) & " " & pBandTemp.Caption

                pOutTextSize = pGraphics.MeasureString(pText, pFontCharValue)

                'Place the text at the center of the arrow
                pTextXLeft = pCol + pDimArrowHead + (pWidthLozStart - pDimArrowHead) / 2 - pOutTextSize.Width / 2
                pTextYTop = pRow - pDimArrowHeight / 2 + pOutTextSize.Height / 2


                Using pFontBrushValue As New System.Drawing.SolidBrush(System.Drawing.Color.White)
                    pGraphics.DrawString(pText, pFontCharValue, pFontBrushValue, pTextXLeft, pTextYTop)
                End Using
            End Using
        End Using
    End Sub


    Private Function DrawHeading(ByRef pGraphics As Graphics, ByVal pText As String, ByVal pX As Single, ByVal pY As Single) As SizeF
        Using pFont As New Font(Me.Font.FontFamily, 10, FontStyle.Bold)
            Using pSolidBrush As New SolidBrush(Color.Black)
                pGraphics.DrawString(pText, pFont, pSolidBrush, pX, pY)

                ' Measured with the same font it was drawn with, so the caller can size the
                ' underlines and arrows from it.
                Return pGraphics.MeasureString(pText, pFont)
            End Using
        End Using
    End Function

    'pBarsAreaWidth is the width of the rectangle reserved to the Bands
    Private Sub DrawBand(ByRef pGraphics As Graphics, ByRef pBand As ctlGraphicalAssettRatingBand, ByVal pBarsAreaWidth As Single)
        ' Draws the border first, then outlined caption and range text, then fills the rectangle
        ' under a clip that excludes the text paths.
        Using pPen As New Pen(pBand.BandBarBorderColor, pBand.BandBarBorderWidth)
            Using pSolidBrush As New SolidBrush(pBand.BandBarFillingColor)
                pGraphics.DrawRectangle(pPen, pBand.Rect)

                Dim pMarTop As Single 'Top margin
                Dim pMarBottom As Single 'Bottom margin
                Dim pMarLeft As Single 'Left margin
                Dim pMarRight As Single 'Right margin


                ' Caption box inset by 4/30 of the bar height top and bottom and by 10 px on the
                ' sides. A 30 px bar gives 4 px insets.
                pMarTop = pBand.BarHeight * 4 / 30
                pMarBottom = pBand.BarHeight * 4 / 30
                pMarLeft = 10
                pMarRight = 10

                Dim pRectText As New Rectangle(CInt(pBand.BarLeft + pMarLeft), _
                                               CInt(pBand.BarTop + pMarTop), _
                                               CInt(pBand.BarWidth - pMarLeft - pMarRight), _
                                               CInt(pBand.BarHeight - pMarTop - pMarBottom))

                Using pPathBandName As GraphicsPath = Me.DrawTextOutline(pGraphics, pRectText, pBand.Caption, "Arial", FontStyle.Bold, Color.White, Me.COLOR_BAND_A_PLUS_BORDER, 1)
                    ' The range text starts half way down the bar, with a left inset proportional
                    ' to the bar area width (15/78 of it).
                    pMarLeft = pBarsAreaWidth * 15 / 78
                    pMarTop = pBand.BarHeight * 15 / 30
                    pRectText = New Rectangle(CInt(pBand.BarLeft + pMarLeft), _
                                               CInt(pBand.BarTop + pMarTop), _
                                               CInt(pBand.BarWidth - pMarLeft - pMarRight), _
                                               CInt(pBand.BarHeight - pMarTop - pMarBottom))

                    Using pPathRange As GraphicsPath = Me.DrawTextOutline(pGraphics, pRectText, pBand.Range, "Arial", FontStyle.Bold, Color.White, Me.COLOR_BAND_A_PLUS_BORDER, 1)
                        'Define an exclusive region
                        Using pReg As New Region(pBand.Rect)
                            pReg.Exclude(pPathBandName)
                            pReg.Exclude(pPathRange)
                            pGraphics.SetClip(pReg, CombineMode.Complement)
                        End Using

                        Using pPen2 As New Pen(Color.Black, 2)
                            pGraphics.DrawPath(pPen2, pPathBandName)
                        End Using

                        Using pPen3 As New Pen(Color.Black, 2)
                            pGraphics.DrawPath(pPen3, pPathRange)
                        End Using

                        ' Filled last, after the outlines, so the clip decides what the fill
                        ' covers.
                        pGraphics.FillRectangle(pSolidBrush, pBand.Rect)
                    End Using
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Disegna il testo con contorno
    ''' </summary>
    ''' <param name="pGraphics">Graphics di disegno</param>
    ''' <param name="pText">Testo da inserire</param>
    ''' <param name="pFontName">Font da utilizzare</param>
    ''' <param name="pFontColor">Colore del font</param>
    ''' <param name="pOutlineColor">Colore del contorno</param>
    ''' <param name="pOutlineWidth">Dimensione del contorno</param>
    ''' <returns>GraphicsPath da utilizzare per ulteriori riempimenti</returns>
    Private Shared Function DrawTextOutline(ByRef pGraphics As Graphics, ByVal pRect As Rectangle, ByVal pText As String, ByVal pFontName As String, ByVal pFontStyle As FontStyle, ByVal pFontColor As Color, ByVal pOutlineColor As Color, ByVal pOutlineWidth As Integer) As System.Drawing.Drawing2D.GraphicsPath
        ' Returns a path that has already been transformed into pRect; the caller owns it and must
        ' dispose it, as DrawBand does with Using.
        Dim pGPath As New GraphicsPath

        Using pFont As New Font(pFontName, 100, pFontStyle)
            Using pBoxSolidBrush As New SolidBrush(pOutlineColor)

                Using pFontSolidBrush As New SolidBrush(pFontColor)

                    Using pOutlinePen As Pen = New Pen(pOutlineColor, pOutlineWidth)
                        Using pOutlinePen2 As Pen = New Pen(Color.White)
                            Using pSF As StringFormat = New StringFormat()
                                ' Builds the glyphs at em size 100 with style 1 (FontStyle.Bold),
                                ' using only the family of pFont.
                                pGPath.AddString(pText, pFont.FontFamily, 1,
                                              100, New PointF(0, 0), pSF)

                                With pGPath.GetBounds()
                                    ' Scales uniformly so the glyph bounds exactly fill pRect's
                                    ' height. Bounds 72 high into an 18 px rect gives 0.25, and
                                    ' the width follows in proportion, so it can extend past
                                    ' pRect's width.
                                    Dim pScale As Single = pRect.Height / .Height

                                    Using pMatrix As New Matrix()
                                        ' Matrix calls prepend, so each point is first shifted by
                                        ' minus the bounds' top-left, then scaled, then moved to
                                        ' pRect's top-left.
                                        pMatrix.Translate(pRect.Left,
                                                              pRect.Top)
                                        pMatrix.Scale(pScale, pScale)

                                        pMatrix.Translate(-.Left, -.Top)

                                        pGPath.Transform(pMatrix)
                                    End Using

                                End With
                                ' Only the outline is drawn here; filling is left to the caller.
                                pGraphics.DrawPath(pOutlinePen, pGPath)
                            End Using
                        End Using
                    End Using
                End Using
            End Using
        End Using

        DrawTextOutline = pGPath
    End Function


    Private Sub picBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picBox.Paint
        ' In the designer, bands and sample values are reloaded before every paint so the chart
        ' has something to show; at run time, whatever was set earlier is drawn.
        If Me.DesignMode Then
            InitBands()
            InitValues("EPC England", 73, "C", 63, "C", 141, "F", REFERENCE_VALUE, "B")


            Me.DrawGraphicalAssettRating(e.Graphics)
        Else
            Me.DrawGraphicalAssettRating(e.Graphics)
        End If
    End Sub

    Private Sub ctlGraphicalAssettRating_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Invalidation on resize happens only in design mode.
        If Me.DesignMode Then
            'Redraw now
            Me.DrawGraphicalAssettRating()
        End If
    End Sub


    Private Sub ctlGraphicalAssettRating_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Same as the Resize handler; it invalidates only in design mode.
        If Me.DesignMode Then
            'Redraw now
            Me.DrawGraphicalAssettRating()
        End If
    End Sub

End Class
