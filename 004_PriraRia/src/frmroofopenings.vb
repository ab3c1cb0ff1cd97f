Public Class frmRoofOpenings

    Private m_SurfaceAreainMetres As Single            'area of surface in metres

    ''' <summary>
    ''' Lets the hole plus unused total exceed the surface by 0.01% so that Single rounding from
    ''' percent conversions is not refused; for a 100 m² floor, totals up to 100.01 m² are accepted.
    ''' </summary>
    Private Const ACCURACY_ADJUSTMENT_FOR_FLOOR As Single = 1.0001

    ''' <summary>
    ''' Raised while a ValueChanged handler sets the partner field, so the LostFocus handlers do not
    ''' recompute during that update.
    ''' </summary>
    Private mvarInChangeEvent As New gGlobalCounterC
    ''' <summary>
    ''' Raised during initialize so the change handlers leave the loaded values as passed in.
    ''' </summary>
    Private mvarInTransfer As New gGlobalCounterC

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub

    Public Sub initialize(ByVal SurfaceAreainMetres As Single, ByVal FloorHoleArea As Single, ByVal FloorUnusedArea As Single)
        'initialize form
        mvarInTransfer.Up()

        'reset ctls so Percent is checked otherwise if in metres field is pre-set
        'to zero then this overrides percent field
        optHolePercent.Checked = True
        ' Setting the percent option may not raise optHoleMetres.CheckedChanged if metres was
        ' already unchecked, so the fields are enabled and disabled here as well.
        nudHoleMetres.Enabled = False

        optUnusedPercent.Checked = True
        nudUnusedMetres.Enabled = False

        m_SurfaceAreainMetres = SurfaceAreainMetres

        'display the total area of surface
        lblSurfaceArea.Text = "Floor Surface Area = " & m_SurfaceAreainMetres & " m²"

        nudHoleMetres.Value = FloorHoleArea
        ' Both fields are loaded from the caller's area, e.g. a 5 m² hole in a 200 m² floor shows
        ' 2.5%.
        nudHolePercent.Value = Div(FloorHoleArea, SurfaceAreainMetres) * 100

        nudUnusedMetres.Value = FloorUnusedArea
        nudUnusedPercent.Value = Div(FloorUnusedArea, SurfaceAreainMetres) * 100

        mvarInTransfer.Down()
    End Sub

    Private Sub optHoleMetres_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optHoleMetres.CheckedChanged
        'enable/disable Percent/Metres fields based on radio button selection
        If optHolePercent.Checked Then
            nudHolePercent.Enabled = True
            nudHoleMetres.Enabled = False
        Else
            nudHolePercent.Enabled = False
            nudHoleMetres.Enabled = True
        End If
    End Sub

    Private Sub optUnusedMetres_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUnusedMetres.CheckedChanged
        'enable/disable Percent/Metres fields based on radio button selection
        If optUnusedPercent.Checked Then
            nudUnusedPercent.Enabled = True
            nudUnusedMetres.Enabled = False
        Else
            nudUnusedPercent.Enabled = False
            nudUnusedMetres.Enabled = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'refuse if total of floor openings is greater than area of surface
        Dim HoleArea As Single
        Dim UnusedArea As Single

        'get inputs
        If optHolePercent.Checked Then
            ' Only the field whose option is checked counts; e.g. 25% of an 80 m² floor gives 20
            ' m².
            HoleArea = CSng(nudHolePercent.Value / 100) * m_SurfaceAreainMetres
        Else
            HoleArea = CSng(nudHoleMetres.Value)
        End If

        If optUnusedPercent.Checked Then
            UnusedArea = CSng(nudUnusedPercent.Value / 100) * m_SurfaceAreainMetres
        Else
            UnusedArea = CSng(nudUnusedMetres.Value)
        End If

        ' The form stays open on refusal so either value can be amended.
        If HoleArea + UnusedArea > m_SurfaceAreainMetres * ACCURACY_ADJUSTMENT_FOR_FLOOR Then
            ReportError("Hole Area plus Unused Area cannot be greater than surface area") 'don't exit because they may want to amend one of the items
        Else
            ' In this class only this path sets Tag, which separates OK from Cancel for the
            ' caller.
            Me.Tag = "OK"   'any value can be passed
            Me.Close()
        End If
    End Sub

    Private Sub nudHolePercent_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudHolePercent.LostFocus
        'update metres text box when user selects a percent
        If mvarInChangeEvent.IsZero And mvarInTransfer.IsZero Then
            nudHoleMetres.Value = CSng(nudHolePercent.Value / 100) * m_SurfaceAreainMetres
        End If
    End Sub

    Private Sub nudHoleMetres_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudHoleMetres.LostFocus
        'update percent text box when user enters metres
        If mvarInChangeEvent.IsZero And mvarInTransfer.IsZero Then
            nudHolePercent.Value = Div(CSng(nudHoleMetres.Value), m_SurfaceAreainMetres) * 100
        End If
    End Sub

    Private Sub nudUnusedPercent_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudUnusedPercent.LostFocus
        'update metres text box when user selects a percent
        If mvarInChangeEvent.IsZero And mvarInTransfer.IsZero Then
            nudUnusedMetres.Value = CSng(nudUnusedPercent.Value / 100) * m_SurfaceAreainMetres
        End If
    End Sub

    Private Sub nudUnusedMetres_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudUnusedMetres.LostFocus
        'update percent text box when user enters metres
        If mvarInChangeEvent.IsZero And mvarInTransfer.IsZero Then
            nudUnusedPercent.Value = Div(CSng(nudUnusedMetres.Value), m_SurfaceAreainMetres) * 100
        End If
    End Sub

    Private Sub nudHolePercent_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudHolePercent.ValueChanged
        ' Only the side whose option is checked pushes its value to the partner, so the partner's
        ' own ValueChanged does not write back and loop.
        If mvarInTransfer.IsZero Then
            mvarInChangeEvent.Up()

            If optHolePercent.Checked Then
                nudHoleMetres.Value = CSng(nudHolePercent.Value / 100) * m_SurfaceAreainMetres
            End If

            mvarInChangeEvent.Down()
        End If
    End Sub

    Private Sub nudHoleMetres_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudHoleMetres.ValueChanged
        If mvarInTransfer.IsZero Then
            mvarInChangeEvent.Up()

            If optHoleMetres.Checked Then
                nudHolePercent.Value = Div(CSng(nudHoleMetres.Value), m_SurfaceAreainMetres) * 100
            End If

            mvarInChangeEvent.Down()
        End If
    End Sub

    Private Sub nudUnusedPercent_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudUnusedPercent.ValueChanged
        If mvarInTransfer.IsZero Then
            mvarInChangeEvent.Up()

            If optUnusedPercent.Checked Then
                nudUnusedMetres.Value = CSng(nudUnusedPercent.Value / 100) * m_SurfaceAreainMetres
            End If

            mvarInChangeEvent.Down()
        End If
    End Sub

    Private Sub nudUnusedMetres_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudUnusedMetres.ValueChanged
        If mvarInTransfer.IsZero Then
            mvarInChangeEvent.Up()

            If optUnusedMetres.Checked Then
                nudUnusedPercent.Value = Div(CSng(nudUnusedMetres.Value), m_SurfaceAreainMetres) * 100
            End If

            mvarInChangeEvent.Down()
        End If
    End Sub
End Class
