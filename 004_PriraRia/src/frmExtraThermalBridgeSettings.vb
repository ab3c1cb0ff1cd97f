''' <summary>
''' Lets the user edit a list of extra thermal bridge entries (multiplier, length, psi and
''' description) belonging to either an opening or a surface, shown in a grid. One of the Initialise
''' overloads must run before the form is shown: it stores the target object and fills the grid from
''' that object's ExtraThermalBridgeSettingsArraylist. Add and Remove change only grid rows. OK
''' rebuilds the target's list from every data row and sets Tag to "OK", while Cancel just closes
''' the form. F1 opens a help page chosen by whether a surface, window or door was passed in.
''' </summary>
Public Class frmExtraThermalBridgeSettings

    ''' <summary>
    ''' Declared As Object so the same late-bound calls to ExtraThermalBridgeSettingsArraylist and
    ''' AddThermalBridgeSetting work on either a clsOpening or a clsSurface; members are resolved at
    ''' run time.
    ''' </summary>
    Private m_Object As Object

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' These flags only choose the help page; when neither the surface nor the window flag is set,
    ''' the door page is used.
    ''' </summary>
    Private m_bSurface As Boolean = False
    Private m_bWindow As Boolean = False
    Private m_bDoor As Boolean = False

    Public Sub Initialise(ByVal Opening As clsOpening)

        m_Object = Opening
        UpdateGrid()

        m_bWindow = (m_Object.OpeningType = clsOpening.eOpeningType.Window)
        ' Any opening type other than Window is treated as a door for help purposes.
        m_bDoor = Not (m_bWindow)

        ' Tag starts as "Cancel" so that closing without OK reads as a cancel; the surface
        ' overload does not set Tag.
        Me.Tag = "Cancel"

    End Sub

    Public Sub Initialise(ByVal Surface As clsSurface)

        m_Object = Surface
        UpdateGrid()
        m_bSurface = True

    End Sub


    Public Sub UpdateGrid()

        Dim i As Integer, ExtraThermalBridgeSetting As clsExtraThermalBridgeSetting

        With gridExtraThermalBridgeSettings

            ' Row 0 and column 0 are headers, so data sits in rows 1 onward and columns 1 to 4.
            .Cols = 5
            .Cell(0, 1).Text = "Multiplier"
            .Cell(0, 2).Text = "Length (m)"
            .Cell(0, 3).Text = "Psi(W/mK)"
            .Cell(0, 4).Text = "Description"

            .Column(1).Mask = FlexCell.Grid.MaskEnum.positive_numeric
            .Column(1).DecimalLength = 8
            .Column(1).FormatString = "#######################0.########"
            .Column(2).Mask = FlexCell.Grid.MaskEnum.positive_numeric
            .Column(2).DecimalLength = 8
            .Column(2).FormatString = "#######################0.########"
            .Column(3).Mask = FlexCell.Grid.MaskEnum.positive_numeric
            .Column(3).DecimalLength = 8
            .Column(3).FormatString = "#######################0.########"

            ' Rows is set to i + 2 on each pass, so it ends at count + 1; for example, three
            ' settings give 4 rows (the header plus data rows 1 to 3), and an empty list leaves
            ' only the header row.
            If m_Object.ExtraThermalBridgeSettingsArraylist.Count > 0 Then
                For i = 0 To m_Object.ExtraThermalBridgeSettingsArraylist.count - 1
                    .Rows = i + 2
                    ExtraThermalBridgeSetting = m_Object.ExtraThermalBridgeSettingsArraylist(i)
                    .Cell(i + 1, 1).Text = ExtraThermalBridgeSetting.Multiplier
                    .Cell(i + 1, 2).Text = ExtraThermalBridgeSetting.Length
                    .Cell(i + 1, 3).Text = ExtraThermalBridgeSetting.Psi
                    .Cell(i + 1, 4).Text = ExtraThermalBridgeSetting.Description
                Next i
            Else
                .Rows = 1
            End If


        End With

    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Try
            gridExtraThermalBridgeSettings.Rows += 1
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        Try

            Dim Row As Integer = gridExtraThermalBridgeSettings.ActiveCell.Row

            ' Row 0 is the header row and cannot be removed.
            If Row < 1 Then
                ReportInformation("There is no row selected to remove", Nothing)
                Exit Sub
            End If

            gridExtraThermalBridgeSettings.RemoveItem(Row)

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            Dim i As Integer, ExtraThermalBridgeSetting As clsExtraThermalBridgeSetting
            ' The list is replaced outright and refilled from the grid, so rows removed in the
            ' grid disappear from the target; if a row throws, entries added before it stay and
            ' Tag is not set to "OK".
            m_Object.ExtraThermalBridgeSettingsArraylist = New ArrayList

            For i = 1 To gridExtraThermalBridgeSettings.Rows - 1
                ExtraThermalBridgeSetting = New clsExtraThermalBridgeSetting

                ExtraThermalBridgeSetting.Multiplier = SafeCSng(gridExtraThermalBridgeSettings.Cell(i, 1).Text, False)
                ExtraThermalBridgeSetting.Length = SafeCSng(gridExtraThermalBridgeSettings.Cell(i, 2).Text, False)
                ExtraThermalBridgeSetting.Psi = SafeCSng(gridExtraThermalBridgeSettings.Cell(i, 3).Text, False)
                ExtraThermalBridgeSetting.Description = gridExtraThermalBridgeSettings.Cell(i, 4).Text

                m_Object.AddThermalBridgeSetting(ExtraThermalBridgeSetting)
            Next i

            Me.Tag = "OK"
        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

        ' Runs after the Try block, so the form closes even when saving reported an error.
        Me.Close()


    End Sub

    Private Sub gridExtraThermalBridgeSettings_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles gridExtraThermalBridgeSettings.CellChange

        Try

            If e.Row > 0 Then
                If (e.Col = 1 Or e.Col = 2 Or e.Col = 3) Then
                    ' An invalid entry only triggers a warning and a refocus; the text itself
                    ' stays, so OK can still read it through SafeCSng.
                    If (gridExtraThermalBridgeSettings.Cell(e.Row, e.Col).Text = "" OrElse IsNumeric(gridExtraThermalBridgeSettings.Cell(e.Row, e.Col).Text) = False) Then
                        MsgBox("Please enter a valid numeric value in the cell")
                        gridExtraThermalBridgeSettings.Cell(e.Row, e.Col).SetFocus()
                    End If
                End If
            End If

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmExtraThermalBridgeSettings_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Try

            If e.KeyCode = Keys.F1 Then
                ShowExtraThermalBridgeSettingsHelp()
            End If

        Catch ex As Exception
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub ShowExtraThermalBridgeSettingsHelp()

        ' The surface flag is checked first; for a surface the window flag stays False.
        If m_bSurface Then
            ShowHelp(Me, "Surfaces_edit_surf_therm.htm")
        ElseIf m_bWindow Then
            ShowHelp(Me, "Surfaces_edit_win_therm.htm")
        Else
            ShowHelp(Me, "Surfaces_edit_door_therm.htm")
        End If

    End Sub

End Class
