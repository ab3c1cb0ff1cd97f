#Region "Options Strict for this File"

Option Explicit On
Option Strict On

#End Region

Imports PriraRia.ctlNumericUpDown

Public Class frmSurfaceSepLinePos

    Private m_DialogResult As DialogResult = Windows.Forms.DialogResult.Cancel ' Result from the displaying of the dialog
    Private m_Mode As eSurfaceSeperationLineType            ' Represents the type of Seperation Line
    Private m_Surface As clsSurface                         ' Surface being edited
    Private m_Line As clsSurfaceSeperationLine              ' Line being edited
    Private m_SurfaceDialog As frmSurface = Nothing         ' Surface Dialog
    ' Change of maximum and minimum values
    Private m_SurfaceLineMinX As Single = 0         ' Minimum value for x
    Private m_SurfaceLineMinY As Single = 0         ' Minimum value for y
    Private m_SurfaceLineMaxX As Single = 0         ' Maximum value for x
    Private m_SurfaceLineMaxY As Single = 0         ' Maximum value for y

    Public Function Display(ByVal pSurface As clsSurface, ByVal pLine As clsSurfaceSeperationLine, _
                            ByVal pSurfaceDialog As frmSurface) As DialogResult
        SuspendLayout()

        Dim pLineOffset As Single = 0.01


        m_Surface = pSurface
        m_Line = pLine
        m_SurfaceDialog = pSurfaceDialog

        m_Mode = pLine.Type
        ' Ensure minimum and maximum values are within bounds
        m_SurfaceLineMinX = pSurface.MinX / ABSTRACT_SPACE_SCALING + pLineOffset
        m_SurfaceLineMinY = pSurface.MinY / ABSTRACT_SPACE_SCALING + pLineOffset
        m_SurfaceLineMaxX = pSurface.MaxX / ABSTRACT_SPACE_SCALING - pLineOffset
        m_SurfaceLineMaxY = pSurface.MaxY / ABSTRACT_SPACE_SCALING - pLineOffset

        ' We'll want 6 decimal places 
        nudPosMax.DecimalPlaces = 6
        ' The designer limits allow only 0 to 999999999, so they are widened first or a negative
        ' bound could not be shown.
        nudPosMin.Minimum = Decimal.MinValue
        nudPosMin.Maximum = Decimal.MaxValue
        nudPosMax.Minimum = Decimal.MinValue
        nudPosMax.Maximum = Decimal.MaxValue
        nudPosMin.DecimalPlaces = 6
        nudSepLinePos.DecimalPlaces = 6

        ' Change labelling of textboxes
        lblPosMin.Text = "Minimum for position (m)"
        lblPosMax.Text = "Maximum for position (m)"
        Select Case m_Mode
            Case eSurfaceSeperationLineType.Horizontal
                Me.Text = "Position of Horizontal Separation Line"

                ' Set the values
                nudPosMin.Value = New Decimal(m_SurfaceLineMinY)
                nudPosMax.Value = New Decimal(m_SurfaceLineMaxY)

                ' Bounds are set before the value below so it is held to this surface's range; for
                ' any other line type the designer limits stay.
                nudSepLinePos.Minimum = New Decimal(m_SurfaceLineMinY)
                nudSepLinePos.Maximum = New Decimal(m_SurfaceLineMaxY)
            Case eSurfaceSeperationLineType.Vertical
                Me.Text = "Position of Vertical Separation Line"

                ' Set the values
                nudPosMin.Value = New Decimal(m_SurfaceLineMinX)
                nudPosMax.Value = New Decimal(m_SurfaceLineMaxX)

                nudSepLinePos.Minimum = New Decimal(m_SurfaceLineMinX)
                nudSepLinePos.Maximum = New Decimal(m_SurfaceLineMaxX)
        End Select

        ' Display the value as is, i.e...the value should be in metres!
        nudSepLinePos.Value = New Decimal(pLine.PositionInMetres)

        ResumeLayout()
        ' The return value of ShowDialog is not used; only the OK button changes m_DialogResult,
        ' so Cancel or Escape leaves it Cancel.
        ShowDialogWithDoEventsAfterwards(Me)

        ' The line is changed only on OK.
        If m_DialogResult = Windows.Forms.DialogResult.OK Then
            m_Line.PositionInMetres = CSng(nudSepLinePos.Value)
        End If

        Return m_DialogResult
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        m_DialogResult = DialogResult.OK
        ' Hiding ends the modal dialog without setting the form's own DialogResult.
        Hide()
    End Sub
End Class
