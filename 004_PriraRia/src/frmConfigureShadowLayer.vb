''' <summary>
''' Dialog that chooses whether a layer shows another layer as its shadow, and which one. Initialise
''' must run first. It takes the clsLayer from the shared Layers collection by its 1-based number,
''' fills the combo with every other layer number and copies the layer's current settings into the
''' controls. OK writes the choices straight back into that clsLayer, and Cancel only sets Tag.
''' Either way the form hides, so the caller can read Tag afterwards.
''' </summary>
Public Class frmConfigureShadowLayer
    Private m_CurrentLayer As Integer
    Private m_Layer As clsLayer

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HelpProvider1.HelpNamespace = GetHelpNamespace()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            Me.Tag = "OK"
            If chkUseShadowLayer.Checked = True Then
                ' A non-numeric entry keeps the dialog open so the user can correct it.
                If Not IsNumeric(cboShadowLayer.Text) Then
                    ReportError("You must select a valid Shadow Layer if you want to select OK")
                    Exit Sub
                End If
                ' The number is only stored when the box is ticked. Unticking keeps the previous
                ' number on the layer.
                m_Layer.ShadowLayerNumber = CInt(cboShadowLayer.Text)
            End If
            m_Layer.ShadowLayer = chkUseShadowLayer.Checked
            Me.Hide()
        Catch exc As Exception
            ReportError(exc)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Tag = "Cancel"
            Me.Hide()
        Catch exc As Exception
            ReportError(exc)
        End Try
    End Sub

    Public Sub Initialise(ByVal iCurrentLayer As Integer)
        m_CurrentLayer = iCurrentLayer
        m_Layer = CType(Layers(iCurrentLayer), clsLayer)
        Me.Text = Me.Text & " for Layer " & CStr(m_CurrentLayer)
        Me.chkUseShadowLayer.Text = "Make Shadow Layer Visible for Layer " & CStr(m_CurrentLayer)
        ' The combo is filled before the tick box is set. Setting Checked may raise
        ' CheckedChanged, and the explicit call before it covers the case where the value does not
        ' change.
        PopulateLayerComboBox()
        SetComboBoxEnabledState()
        Me.chkUseShadowLayer.Checked = m_Layer.ShadowLayer
    End Sub

    Private Sub SetComboBoxEnabledState()
        ' The combo stays disabled when the layer is the only one, because there is nothing to
        ' pick.
        Me.cboShadowLayer.Enabled = Me.chkUseShadowLayer.Checked And Me.cboShadowLayer.Items.Count > 0
    End Sub

    Private Sub chkUseShadowLayer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseShadowLayer.CheckedChanged
        Try
            SetComboBoxEnabledState()
        Catch exc As Exception
            ReportError(exc)
        End Try
    End Sub

    Private Sub PopulateLayerComboBox()
        Dim i As Integer

        cboShadowLayer.Items.Clear()
        ' Lists each layer except the current one. For example, with three layers and current
        ' layer 2, the items are 1 and 3.
        For i = 1 To Layers.Count
            If i = m_CurrentLayer Then Continue For
            cboShadowLayer.Items.Add(i)
        Next

        ' Shows the stored number as text even if it is not among the items.
        cboShadowLayer.Text = CStr(m_Layer.ShadowLayerNumber)
        If cboShadowLayer.Items.Count > 0 Then cboShadowLayer.Select(1, 1)
    End Sub

    Private Sub cboShadowLayer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboShadowLayer.SelectedIndexChanged
        Try
            ' Choosing an item enables OK.
            btnOK.Enabled = True
        Catch exc As Exception
            ReportError(exc)
        End Try
    End Sub
End Class
