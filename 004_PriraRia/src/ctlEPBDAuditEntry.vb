''' <summary>
''' Copies a clsEPBDAuditEntry's eight text fields into matching text boxes and back, and shows a
''' caption through Topic. TransferToControls fills the boxes from an entry. TransferFromControls
''' writes the box text onto an entry, so edits reach it only when the caller invokes that method.
''' Both methods map the same fields, so a field added to one belongs in the other.
''' </summary>
Public Class ctlEPBDAuditEntry

    Public Sub TransferToControls(ByVal pEPBDAuditEntry As clsEPBDAuditEntry)
        txtAcceptDefaults.Text = pEPBDAuditEntry.AcceptDefaults
        txtAssessorWalkthroughInspection.Text = pEPBDAuditEntry.AssessorWalkthroughInspection
        txtInspectionByOther_Salesparticulars.Text = pEPBDAuditEntry.InspectionByOther_SalesParticular
        txtInspectionByOther_TechnicalInspection.Text = pEPBDAuditEntry.InspectionByOther_TechnicalInspection
        txtOnsiteMeasurements.Text = pEPBDAuditEntry.OnSiteMeasurements
        txtDesignOrAsBuiltDocumentation.Text = pEPBDAuditEntry.DesignOrAsBuiltDocumentation
        txtOtherSources.Text = pEPBDAuditEntry.OtherSources
        txtComments.Text = pEPBDAuditEntry.Comments
    End Sub

    ''' <summary>
    ''' Overwrites all eight mapped fields, even with empty box text, so loading an entry first
    ''' keeps its untouched values.
    ''' </summary>
    Public Sub TransferFromControls(ByVal pEPBDAuditEntry As clsEPBDAuditEntry)
        pEPBDAuditEntry.AcceptDefaults = txtAcceptDefaults.Text
        pEPBDAuditEntry.AssessorWalkthroughInspection = txtAssessorWalkthroughInspection.Text
        pEPBDAuditEntry.InspectionByOther_SalesParticular = txtInspectionByOther_Salesparticulars.Text
        pEPBDAuditEntry.InspectionByOther_TechnicalInspection = txtInspectionByOther_TechnicalInspection.Text
        pEPBDAuditEntry.OnSiteMeasurements = txtOnsiteMeasurements.Text
        pEPBDAuditEntry.DesignOrAsBuiltDocumentation = txtDesignOrAsBuiltDocumentation.Text
        pEPBDAuditEntry.OtherSources = txtOtherSources.Text
        pEPBDAuditEntry.Comments = txtComments.Text
    End Sub

    ''' <summary>
    ''' Topic has no backing field; reading it returns whatever the label currently shows.
    ''' </summary>
    Public Property Topic() As String
        Get
            Topic = lblTopic.Text
        End Get
        Set(ByVal value As String)
            lblTopic.Text = value
        End Set
    End Property
End Class
