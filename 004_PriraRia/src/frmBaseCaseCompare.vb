''' <summary>
''' Shows two assessment results side by side as a chart and a grid of energy use per category.
''' PopulateBaseCase must be called after construction to fill both controls: it builds one table of
''' labels and values, gives it to the chart, then copies the same cells into the grid and adds a
''' difference column. The resize handler keeps the chart sized to the window, and the image buttons
''' save or copy the chart, reporting any exception in a message box.
''' </summary>
Friend Class frmBaseCaseCompare

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

    ''' <summary>
    ''' The second argument fills the Older column and the first fills Newer, so swapping the call
    ''' order reverses the sign of every difference.
    ''' </summary>
    Public Sub PopulateBaseCase(ByVal cSBEMResult2 As clsSBEMResult, ByVal cSBEMResult1 As clsSBEMResult)
        '**********************************************************
        'Purpose: Populates results table with Assessment results and chart

        Dim iRow As Integer
        Dim iCol As Integer

        Dim XYData(,) As Object
        ' Row 0 and column 0 hold labels, rows 1 to 7 hold the six categories plus TOTAL, and
        ' columns 1 and 2 hold the two results, giving 8 by 3 cells.
        ReDim XYData(7, 2)

        XYData(0, 0) = "Energy Consumption Types"

        XYData(1, 0) = "Heating"
        XYData(2, 0) = "Cooling"
        XYData(3, 0) = "Aux Energy"
        XYData(4, 0) = "Lighting"
        XYData(5, 0) = "DHW"
        XYData(6, 0) = "Equipment"
        XYData(7, 0) = "TOTAL"

        XYData(0, 1) = "Older"
        XYData(0, 2) = "Newer"

        ' Values are stored as strings rounded to at most two decimals, so 12.345 becomes "12.35"
        ' and 15 becomes "15"; the grid and the difference column reuse these strings.
        XYData(1, 1) = Format(cSBEMResult1.EConsumpHeating, "0.##")
        XYData(2, 1) = Format(cSBEMResult1.EConsumpCooling, "0.##")
        XYData(3, 1) = Format(cSBEMResult1.EConsumpAuxEnergy, "0.##")
        XYData(4, 1) = Format(cSBEMResult1.EConsumpLighting, "0.##")
        XYData(5, 1) = Format(cSBEMResult1.EConsumpDHW, "0.##")
        XYData(6, 1) = Format(cSBEMResult1.EConsumpEquip, "0.##")
        XYData(7, 1) = Format(cSBEMResult1.TOTAL, "0.##")

        XYData(1, 2) = Format(cSBEMResult2.EConsumpHeating, "0.##")
        XYData(2, 2) = Format(cSBEMResult2.EConsumpCooling, "0.##")
        XYData(3, 2) = Format(cSBEMResult2.EConsumpAuxEnergy, "0.##")
        XYData(4, 2) = Format(cSBEMResult2.EConsumpLighting, "0.##")
        XYData(5, 2) = Format(cSBEMResult2.EConsumpDHW, "0.##")
        XYData(6, 2) = Format(cSBEMResult2.EConsumpEquip, "0.##")
        XYData(7, 2) = Format(cSBEMResult2.TOTAL, "0.##")

        ' Set chart data
        AxBaseCaseCompare.ChartData = XYData

        With AxBaseCaseCompare
            .Title.VtFont.Name = "Arial"
            .Title.VtFont.Size = 12
            .Plot.AutoLayout = True
            .Title.Location.LocationType = MSChart20Lib.VtChLocationType.VtChLocationTypeTop
        End With

        Grid1.Rows = 8
        Grid1.Cols = 4

        Grid1.Column(0).Width = 80
        Grid1.Column(0).Alignment = CType(6, FlexCell.Grid.AlignmentEnum)

        Grid1.Cell(0, 1).Text = "Older"
        Grid1.Cell(0, 2).Text = "Newer"

        Grid1.Cell(0, 0).Text = "kWh/m²"
        Grid1.Cell(0, 0).FontBold = True

        ' Copies the labels and both value columns from the chart table into grid rows 1 to 7, so
        ' the grid and the chart show the same figures.
        For iCol = 0 To 2
            For iRow = 1 To 7
                If iCol = 0 Then Grid1.Cell(iRow, iCol).Text = XYData(iRow, iCol)
                If iCol > 0 Then Grid1.Cell(iRow, iCol).Text = XYData(iRow, iCol)
            Next
        Next

        ' Makes the TOTAL row bold across all four columns, including Difference, which is filled
        ' below.
        For iCol = 0 To 3
            Grid1.Cell(7, iCol).FontBold = True
        Next

        Grid1.Cell(0, 3).Text = "Difference"

        For iRow = 1 To 7
            ' Subtracts Older from Newer using the already rounded strings, so "15" minus "12.35"
            ' gives 2.65; a negative result means the newer value is lower.
            Grid1.Cell(iRow, 3).Text = Format(CDbl(XYData(iRow, 2)) - CDbl(XYData(iRow, 1)), "0.##")
        Next

        Grid1.Locked = True

    End Sub

    Private Sub frmBaseCaseCompare_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps fixed margins below and beside the chart as the window is resized.
        AxBaseCaseCompare.Height = ClientSize.Height - 250
        AxBaseCaseCompare.Width = ClientSize.Width - 50
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '********************************************
        'Purpose: Closes the compare results form
        '********************************************
        Me.Close()
    End Sub

    Private Sub btnSaveImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveImage.Click
        Try
            SaveImageOfControl(AxBaseCaseCompare, SaveFileDialog)
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnCopyImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyImage.Click
        Try
            CopyImageToClipboard(AxBaseCaseCompare)
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

End Class
