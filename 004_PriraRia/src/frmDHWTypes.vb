' Lets the user browse, add, edit and delete DHW types on a working copy of the global list, then
' writes that list back when OK is pressed. Initialise copies the global list and default index
' into m_DHWTypes and fills the combo box, whose item order matches the list, so SelectedIndex
' also serves as the list index. Add and edit each run a frmDHWSettings dialog for one item, and
' delete also resets the zones that used the type. Recommendation and zone changes go straight to
' basGlobalSettings, while the type list itself is only copied back by btnOK_Click, which sets Tag
' to "OK" for the caller.
Option Explicit On 

Imports PriraRia.clsDHWType

Public Class frmDHWTypes

#Region "Private Details - Form related"

    ''' <summary>
    ''' Working copy edited by this form; its list replaces the global one only when OK is pressed.
    ''' </summary>
    Private m_DHWTypes As New PriraRia.clsDHWTypes

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        HelpProvider1.HelpNamespace = GetHelpNamespace()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region "Public Methods"

    Public Sub Initialise()

        ' ArrayList.Clone is shallow, so the list is separate but the clsDHWType objects in it are
        ' the same ones the global list holds.
        m_DHWTypes.DHWTypes = CType(basGlobalSettings.DHWTypes.DHWTypes.Clone, ArrayList)
        m_DHWTypes.DHWTypesDefault = basGlobalSettings.DHWTypes.DHWTypesDefault
        PopulateFormFromDHWTypes()

    End Sub

#End Region

#Region "Control related Procedures"

    Private Sub PopulateFormFromDHWTypes()

        Dim clsDHWType As clsDHWType

        ' When the list is Nothing the combo keeps whatever items it already had.
        If Not m_DHWTypes.DHWTypes Is Nothing Then

            cboDHWTypeName.Items.Clear()
            For Each clsDHWType In m_DHWTypes.DHWTypes
                cboDHWTypeName.Items.Add(clsDHWType.Name)
            Next
        End If

        If cboDHWTypeName.Items.Count > 0 Then
            ' Selecting the first item keeps SelectedIndex valid for edit and delete, which use it
            ' to index the list.
            cboDHWTypeName.SelectedIndex = 0
        End If

        UpdateState()
    End Sub

    Private Sub UpdateState()

        ' Edit and delete both read SelectedIndex, so they stay disabled while there is nothing to
        ' select.
        If cboDHWTypeName.Items.Count = 0 Then
            btnEdit.Enabled = False
            btnDelete.Enabled = False
        Else
            btnEdit.Enabled = True
            btnDelete.Enabled = True
        End If

    End Sub

#End Region

#Region "Save and Cancel Procedures"

    Private Sub PopulateDHWTypesFromForm()

        ' With a single type left, 0 is the only valid default index.
        If cboDHWTypeName.Items.Count = 1 Then
            m_DHWTypes.DHWTypesDefault = 0
        End If

        basGlobalSettings.DHWTypes.DHWTypes = CType(m_DHWTypes.DHWTypes.Clone, ArrayList)
        basGlobalSettings.DHWTypes.DHWTypesDefault = m_DHWTypes.DHWTypesDefault

    End Sub

#End Region

#Region "Button Press Procedures"

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try
            PopulateDHWTypesFromForm()
            ' The caller reads Tag after the form hides to tell OK from Cancel.
            Tag = "OK"
            Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Tag = "Cancel"
            Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        Try
            EditDHWTypeInformation()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub EditDHWTypeInformation()

        Dim frmDHWSettings As frmDHWSettings
        Dim iDHWType As Integer
        Dim clsDHWType As clsDHWType
        Dim clsDHWTypeCopy As clsDHWType

        frmDHWSettings = New frmDHWSettings
        ' btnEdit is enabled only when items exist and selection starts at 0, so this is normally
        ' a valid list position.
        iDHWType = cboDHWTypeName.SelectedIndex
        clsDHWType = CType(m_DHWTypes.DHWTypes(iDHWType), clsDHWType)
        ' The dialog is given the live object, so this copy taken beforehand is what Cancel puts
        ' back.
        clsDHWTypeCopy = CloneDHWType(clsDHWType)
        With frmDHWSettings
            .Initialise(clsDHWType, m_DHWTypes.DHWTypes)
            .Text = "Edit DHW information for " & clsDHWType.Name
            ShowDialogWithDoEventsAfterwards(frmDHWSettings, Me)
            If .Tag = "OK" Then
                ' Rebuilding the combo picks up a changed name but resets the selection to 0, so
                ' the edited row is reselected below.
                PopulateFormFromDHWTypes()
                basGlobalSettings.Recommendations.RefreshRefObjectNameForDHW(clsDHWType)
                If iDHWType >= 0 Then
                    cboDHWTypeName.SelectedIndex = iDHWType
                End If
            Else
                ' Puts the pre-dialog copy back into the same slot of the working list.
                m_DHWTypes.DHWTypes(iDHWType) = clsDHWTypeCopy
            End If
        End With
        frmDHWSettings.Dispose()
        frmDHWSettings = Nothing
        clsDHWType = Nothing
        clsDHWTypeCopy = Nothing

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Try
            AddDHWType()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub AddDHWType()

        Dim frmDHWSettings As frmDHWSettings
        Dim clsDHWType As clsDHWType

        frmDHWSettings = New frmDHWSettings
        clsDHWType = New clsDHWType
        With frmDHWSettings
            .Initialise(clsDHWType, m_DHWTypes.DHWTypes)
            .Text = "Add DHW Type Information"
            ShowDialogWithDoEventsAfterwards(frmDHWSettings, Me)
            ' UCase makes this Tag check ignore case.
            If UCase(.Tag) = "OK" Then
                m_DHWTypes.DHWTypes.Add(clsDHWType)

                'Add to form
                cboDHWTypeName.Items.Add(clsDHWType.Name)

                ' Recommendations are added to the global settings at once, even if this form is
                ' later cancelled.
                basGlobalSettings.Recommendations.AddRecsForDHWNCM(clsDHWType)
                UpdateState()
                If cboDHWTypeName.Items.Count = 1 Then
                    cboDHWTypeName.SelectedIndex = 0
                ElseIf cboDHWTypeName.Items.Count > 0 Then
                    ' The new type was appended last, so its index is Count - 1; with one item
                    ' this gives 0 as well.
                    cboDHWTypeName.SelectedIndex = cboDHWTypeName.Items.Count - 1
                End If
            End If
        End With
        frmDHWSettings.Dispose()
        frmDHWSettings = Nothing
        clsDHWType = Nothing

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Try
            DeleteDHWType()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Private Sub DeleteDHWType()

        Dim clsDHWType As clsDHWType
        Dim clsLayer As clsLayer
        Dim clsZone As clsZone
        Dim i As Integer
        Dim j As Integer

        clsDHWType = CType(m_DHWTypes.DHWTypes(cboDHWTypeName.SelectedIndex), clsDHWType)
        ' The default generator is matched by exact name and cannot be removed, since zones fall
        ' back to it.
        If clsDHWType.Name = "Default DHW generator" Then
            ReportError("You cannot delete the Default DHW Generator")
            Exit Sub
        End If

        If Not YesNoDialog("Warning - You are about to delete this DHW Type. Any Zones that use this type will be set to use the default DHW. Do you wish to continue?", Nothing) Then Exit Sub

        'Reset all zones to point to no DHW type
        For i = 1 To basGlobalSettings.Layers.Count
            ' Layers is indexed from 1 while each Zones list is indexed from 0.
            clsLayer = CType(basGlobalSettings.Layers(i), clsLayer)
            For j = 0 To clsLayer.Zones.Count - 1
                clsZone = CType(clsLayer.Zones(j), clsZone)
                ' Zones refer to DHW types by name; matching zones are repointed in the global
                ' layers immediately, not when OK is pressed.
                If clsZone.DHWTypeName = clsDHWType.Name Then
                    clsZone.DHWTypeName = "Default DHW generator"
                End If
            Next
        Next

        'Delete from the class
        m_DHWTypes.DeleteDHWType(clsDHWType)

        'Remove any recs
        basGlobalSettings.Recommendations.DelRecsForDHW(clsDHWType)

        'Add to form
        PopulateFormFromDHWTypes()

        clsLayer = Nothing
        clsZone = Nothing
        clsDHWType = Nothing

    End Sub

#End Region

End Class
