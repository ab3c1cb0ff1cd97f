''' <summary>
''' Lets the user add, edit, delete and pick a default among solar collectors while working on a
''' private copy of the global collector list. Initialise must be called after construction: it
''' clones the global list and default index into m_TSCs and fills the combo box, whose item order
''' matches the list order. Add, Edit and Delete change only the copy, and each opens frmTSC or a
''' confirmation first. Pressing OK clones the copy back to the global settings, while Cancel just
''' hides the form, so the global list stays as it was.
''' </summary>
Public Class frmTSCs

#Region " Private Class Variables "

    ''' <summary>
    ''' Working copy edited by the form; its TSCsDefaultInteger is compared with the combo's
    ''' SelectedIndex to decide which entry is the default.
    ''' </summary>
    Private m_TSCs As clsTSCs

#End Region

#Region " Public Methods "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        m_TSCs = New clsTSCs
    End Sub

#End Region

    Public Sub Initialise()

        ' Cloning means changes made in this form reach the global list only through
        ' PopulateTSCsFromForm.
        m_TSCs.TSCs = basGlobalSettings.TSCs.TSCs.Clone()
        m_TSCs.TSCsDefaultInteger = basGlobalSettings.TSCs.TSCsDefaultInteger


        Call PopulateFormFromTSCs()

    End Sub

    ''' <summary>
    ''' The list is cleared and refilled only when the collection exists, so a Nothing collection
    ''' leaves the combo as it was.
    ''' </summary>
    Private Sub PopulateFormFromTSCs()

        Dim oTSC As clsTSC

        If Not m_TSCs.TSCs Is Nothing Then

            Call cboTSCType.Items.Clear()

            For Each oTSC In m_TSCs.TSCs
                Call cboTSCType.Items.Add(oTSC.Name)
            Next

        End If

        If cboTSCType.Items.Count > 0 Then
            ' Setting SelectedIndex raises SelectedIndexChanged, which runs SetDefault before
            ' UpdateState runs it again.
            cboTSCType.SelectedIndex = 0
        End If

        Call UpdateState()

    End Sub

    Private Sub UpdateState()

        ' Edit and Delete both look up m_TSCs.TSCs by SelectedIndex, so they stay disabled while
        ' the combo has no entries to select.
        If cboTSCType.Items.Count = 0 Then
            btnEdit.Enabled = False
            btnDelete.Enabled = False
        Else
            btnEdit.Enabled = True
            btnDelete.Enabled = True
        End If

        Call SetDefault()

    End Sub

    Private Sub PopulateTSCsFromForm()

        ' A single collector is always made the default before saving, whatever default index the
        ' copy held.
        If cboTSCType.Items.Count = 1 Then      'if there is only one TSC, then set it to default
            cboTSCType.SelectedIndex = 0
            m_TSCs.TSCsDefaultInteger = 0
        End If

        basGlobalSettings.TSCs.TSCs = m_TSCs.TSCs.Clone()
        basGlobalSettings.TSCs.TSCsDefaultInteger = m_TSCs.TSCsDefaultInteger

    End Sub


    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            Call PopulateTSCsFromForm()

            ' Hiding rather than closing keeps the form and its Tag available after the dialog
            ' returns.
            Me.Tag = "OK"

            Call Me.Hide()

        Catch Ex As Exception

            Call ReportError(Ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try


    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            Me.Tag = "Cancel"

            Call Me.Hide()

        Catch Ex As Exception

            Call ReportError(Ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        Try

            Call EditTSCInformation()

        Catch Ex As Exception

            Call ReportError(Ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub EditTSCInformation()

        Dim oTSC As clsTSC
        Dim oTSCClone As clsTSC
        Dim iTSC As Integer

        ' frmTSC edits oTSC in place, so a clone taken beforehand is what lets Cancel undo those
        ' edits.
        Using frmInstance As New frmTSC

            iTSC = cboTSCType.SelectedIndex
            oTSC = m_TSCs.TSCs.Item(iTSC)
            oTSCClone = CloneTSC(oTSC)
            ' The whole collection is passed along with the item being edited.
            Call frmInstance.Initialise(oTSC, m_TSCs)
            frmInstance.Text = "Edit Solar Collector Information for " & oTSC.Name

            Call ShowDialogWithDoEventsAfterwards(frmInstance, Me)
            If frmInstance.Tag = "OK" Then
                m_TSCs.TSCs.Item(iTSC) = oTSC
                ' The combo is rebuilt because the name may have changed; the rebuild selects
                ' index 0, so the edited index is selected again afterwards.
                Call PopulateFormFromTSCs()
                If iTSC >= 0 Then cboTSCType.SelectedIndex = iTSC
            Else
                ' Putting the pre-dialog clone back discards anything frmTSC changed on the live
                ' object.
                m_TSCs.TSCs.Item(iTSC) = oTSCClone
            End If

        End Using

    End Sub


    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try

            Call AddTSC()

        Catch Ex As Exception

            Call ReportError(Ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub AddTSC()

        Dim oTSC As clsTSC
        Dim iOldDefault As Integer

        Using frmInstance As New frmTSC

            oTSC = New clsTSC

            iOldDefault = m_TSCs.TSCsDefaultInteger
            ' The new collector joins the collection before the dialog opens, so frmTSC sees it in
            ' m_TSCs; the first collector added becomes default index 0.
            Call m_TSCs.TSCs.Add(oTSC)
            If m_TSCs.TSCs.Count = 1 Then m_TSCs.TSCsDefaultInteger = 0

            Call frmInstance.Initialise(oTSC, m_TSCs)
            frmInstance.Text = "Add Solar Collector"

            Call ShowDialogWithDoEventsAfterwards(frmInstance, Me)

            If UCase(frmInstance.Tag) = "OK" Then
                Call cboTSCType.Items.Add(oTSC.Name)
                Call UpdateState()

                If cboTSCType.Items.Count = 1 Then
                    cboTSCType.SelectedIndex = 0
                    m_TSCs.TSCsDefaultInteger = 0

                ElseIf cboTSCType.Items.Count > 0 Then

                    cboTSCType.SelectedIndex = cboTSCType.Items.Count - 1

                End If

            Else

                ' On cancel the placeholder is removed and the default index saved before the add
                ' is restored, undoing the first-item default.
                m_TSCs.TSCs.Remove(oTSC)
                m_TSCs.TSCsDefaultInteger = iOldDefault

            End If

        End Using

    End Sub


    Private Sub cboHVACTypeName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTSCType.SelectedIndexChanged
        Try

            Call SetDefault()

        Catch Ex As Exception

            Call ReportError(Ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    ''' <summary>
    ''' For example, with default 2 and entry 0 selected, the label is cleared and Make Default is
    ''' enabled; with an empty combo, both are off.
    ''' </summary>
    Private Sub SetDefault()

        If cboTSCType.Items.Count > 0 Then
            If cboTSCType.SelectedIndex() = m_TSCs.TSCsDefaultInteger Then
                Call SetDefaultState(True, True)
            Else
                Call SetDefaultState(False, True)
            End If
        Else
            Call SetDefaultState(False, False)
        End If


    End Sub

    Private Sub btnMakeDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMakeDefault.Click

        Try

            m_TSCs.TSCsDefaultInteger = cboTSCType.SelectedIndex()
            Call SetDefault()

        Catch Ex As Exception

            Call ReportError(Ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub SetDefaultState(ByVal bDefault As Boolean, ByVal pEnableMakeDefault As Boolean)
        If bDefault Then
            lblDefault.Text = "Default"
        Else
            lblDefault.Text = ""
        End If
        ' Make Default is enabled only when there are entries and the selected one is not already
        ' the default.
        btnMakeDefault.Enabled = (Not bDefault) And pEnableMakeDefault
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Try

            Call DeleteTSCInformation()

        Catch Ex As Exception

            Call ReportError(Ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub


    Private Sub DeleteTSCInformation()
        Dim sMessage As String
        Dim lIndex As Integer
        Dim lZoneTSCIndex As Integer
        Dim oTSC As clsTSC
        Dim oFace As clsFace
        Dim oSurfacepart As clsSurfacePart
        Dim oSurface As clsSurface
        Dim oZoneTSC As clsZoneTSC
        Dim lLayerIndex As Integer, lZoneIndex As Integer, lSurfaceIndex As Integer, lSurfacepartIndex As Integer

        ' The selection must be valid here; UpdateState disables Delete when the combo is empty.
        oTSC = m_TSCs.TSCs.Item(cboTSCType.SelectedIndex)

        sMessage = "Warning - You are about to delete this Solar Collector """ & oTSC.Name & """. " & vbCrLf & vbCrLf & _
          "Any Zones and Surfaces that use this type will be set to use the default." & _
                    vbCrLf & vbCrLf & vbCrLf & _
                  "Do you want to continue?"

        If YesNoDialog(sMessage, Nothing) Then
            With basGlobalSettings.Layers

                ' Layers are walked from 1 to Count, while zones, zone TSCs, surfaces and parts
                ' are walked from 0 to Count - 1.
                For lLayerIndex = 1 To .Count
                    Dim oLayer As clsLayer = .Item(lLayerIndex)
                    For lZoneIndex = 0 To oLayer.Zones.Count - 1
                        Dim oZone As clsZone = oLayer.Zones.Item(lZoneIndex)
                        For lZoneTSCIndex = 0 To oZone.ZoneTSCData.ZoneTSCs.Count - 1
                            oZoneTSC = DirectCast(oZone.ZoneTSCData.ZoneTSCs(lZoneTSCIndex), clsZoneTSC)
                            ' References to a collector are stored by name, so each matching name
                            ' is cleared to an empty string.
                            If oZoneTSC.TSCType = oTSC.Name Then
                                oZoneTSC.TSCType = ""
                            End If
                        Next

                        For lSurfaceIndex = 0 To oZone.Surfaces.Count - 1

                            oSurface = oZone.Surfaces.Item(lSurfaceIndex)
                            ' The face is taken at the surface's own index, which relies on
                            ' Surfaces and Polyhedron.Faces being in the same order.
                            oFace = oZone.Polyhedron.Faces.Item(lSurfaceIndex)
                            If Not oSurface.TSCOnSurface Is Nothing Then

                                If oSurface.TSCOnSurface IsNot Nothing Then
                                    If oSurface.TSCOnSurface.TSCType = oTSC.Name Then
                                        oSurface.TSCOnSurface.TSCType = ""
                                    End If
                                End If
                            End If

                            For lSurfacepartIndex = 0 To oSurface.Parts.Count - 1

                                oSurfacepart = oSurface.Parts.Item(lSurfacepartIndex)
                                If Not oSurfacepart.TSCOnSurfaceForThisSurfacePart Is Nothing Then
                                    If oSurfacepart.TSCOnSurfaceForThisSurfacePart.TSCType = oTSC.Name Then
                                        oSurfacepart.TSCOnSurfaceForThisSurfacePart.TSCType = ""
                                    End If
                                End If
                            Next

                            ' After clearing the surface and part settings, the surface's
                            ' collector setting is passed on to its parts again, using the zone
                            ' and the matching face.
                            oSurface.DistributeTSCOnSurfaceToParts(oZone, oFace, lSurfaceIndex)
                        Next lSurfaceIndex
                    Next lZoneIndex
                Next
            End With

            Call m_TSCs.DeleteTSC(oTSC)
            ' Rebuilding the combo selects the first remaining entry and refreshes the button and
            ' default-label state.
            Call PopulateFormFromTSCs()

        End If

    End Sub


End Class
