' Lets the user maintain one family of renewable types (photovoltaic, solar hot water or wind
' turbine), chosen by the enum passed to Initialise, which must run before the form is shown. The
' form holds the DeepClone of the matching global collection in m_RenewableTypes, and Add, Edit
' and Delete act only on that local list. OK writes a DeepClone of the list back to the global
' setting, while Cancel leaves the globals untouched. The result is reported to the caller through
' Tag, and the form is hidden rather than closed so that the caller can still read Tag.
Option Explicit On

Public Class frmRenewableTypes


    ''' <summary>
    ''' Combo item i always names m_RenewableTypes(i), because both are filled in the same order and
    ''' Add appends to both, so SelectedIndex can be used directly as an index into the list.
    ''' </summary>
    Private m_RenewableTypes As New clsRenewablesArraylist
    ''' <summary>
    ''' Selects which global collection, child editor form and help page are used; any value other
    ''' than PVS or SES is treated as wind generators.
    ''' </summary>
    Private m_eRenewable As eRenewable

    Public Sub Initialise(ByVal Renewable As eRenewable)

        m_eRenewable = Renewable

        'copy an array of Renewable so that changes can be applied or rejected (if the user presses cancel)
        If m_eRenewable = eRenewable.PVS Then
            m_RenewableTypes = basGlobalSettings.PVSs.DeepClone
        ElseIf m_eRenewable = eRenewable.SES Then
            m_RenewableTypes = basGlobalSettings.SESs.DeepClone
        Else
            m_RenewableTypes = basGlobalSettings.WindGens.DeepClone
        End If

        'populate the form with the array
        Me.PopulateFormFromRenewableTypes()

        ' Selecting the first entry means Edit and Delete have a valid SelectedIndex as soon as
        ' the list is non-empty.
        If cboRenewableTypeName.Items.Count > 0 Then cboRenewableTypeName.SelectedIndex = 0

    End Sub


    Private Sub PopulateFormFromRenewableTypes()
        'Populate the list of names from the arraylist

        Dim iRenewable As Object

        'clear contents
        cboRenewableTypeName.Items.Clear()

        'populate list
        If m_RenewableTypes.Count > 0 Then
            For Each iRenewable In m_RenewableTypes
                ' Name is resolved by late binding on Object, so every element must expose a Name
                ' member or this throws at run time.
                cboRenewableTypeName.Items.Add(iRenewable.Name)
            Next
        End If

        'Update the state
        Me.UpdateState()

    End Sub

    Private Sub UpdateState()

        'Called to set the state of the Edit/Delete button
        If cboRenewableTypeName.Items.Count = 0 Then
            ' Disabling these buttons on an empty list stops the Edit and Delete handlers from
            ' indexing m_RenewableTypes with no selection.
            btnEdit.Enabled = False
            btnDelete.Enabled = False
        Else
            btnEdit.Enabled = True
            btnDelete.Enabled = True
        End If

    End Sub


    Private Sub PopulateRenewableTypesFromForm()
        'populate the component object in order to save information

        If m_eRenewable = eRenewable.PVS Then
            ' Storing a further DeepClone means the form's working list is not itself placed in
            ' the global settings.
            basGlobalSettings.PVSs = m_RenewableTypes.DeepClone
        ElseIf m_eRenewable = eRenewable.SES Then
            basGlobalSettings.SESs = m_RenewableTypes.DeepClone
        Else
            basGlobalSettings.WindGens = m_RenewableTypes.DeepClone
        End If

    End Sub


    'Button Events
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Me.PopulateRenewableTypesFromForm()
            Me.Tag = "OK"

            Me.Hide()

        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Tag = "Cancel"

            Me.Hide()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try


            EditRenewableTypeInformation()

        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The editor receives the object by reference together with the whole list; only the PVS
    ''' branch casts the object to its concrete class. The caller owns the returned form and must
    ''' dispose it.
    ''' </summary>
    Private Function GetFormSetForObject(ByRef cObject As Object) As Form

        Dim oForm As Form = Nothing
        Dim frmPVS As frmPVS = Nothing
        Dim frmSES As frmSES = Nothing
        Dim frmWindGen As frmWindGen = Nothing

        If m_eRenewable = eRenewable.PVS Then
            frmPVS = New frmPVS
            frmPVS.Text = "Edit Renewable information for Photovoltaic System: " & cObject.Name
            frmPVS.Init(CType(cObject, clsPVS), m_RenewableTypes)

            oForm = frmPVS
        ElseIf m_eRenewable = eRenewable.SES Then
            frmSES = New frmSES
            frmSES.Text = "Edit Renewable information for Solar Hot Water System: " & cObject.Name
            frmSES.Init(cObject, m_RenewableTypes)
            oForm = frmSES
        Else
            frmWindGen = New frmWindGen
            frmWindGen.Text = "Edit Renewable information for Wind Turbine: " & cObject.Name
            frmWindGen.Init(cObject, m_RenewableTypes)
            oForm = frmWindGen
        End If


        GetFormSetForObject = oForm

    End Function

    Private Sub EditRenewableTypeInformation()

        Dim cObject As Object
        Dim oForm As Form = Nothing
        Dim nIndex As Integer


        'Get the index, populate the object
        nIndex = cboRenewableTypeName.SelectedIndex


        'copy to the object
        cObject = m_RenewableTypes(cboRenewableTypeName.SelectedIndex)




        ' The editor works on the object already held in the list, so a change accepted with OK is
        ' already in m_RenewableTypes, and the list only needs repopulating to refresh a changed
        ' name.
        oForm = GetFormSetForObject(cObject)

        ShowDialogWithDoEventsAfterwards(oForm, Me)

        If oForm.Tag = "OK" Then


            Me.PopulateFormFromRenewableTypes()
            ' Repopulating clears the selection, so the saved index is restored; for example,
            ' editing item 2 leaves item 2 selected.
            If nIndex >= 0 Then cboRenewableTypeName.SelectedIndex = nIndex

        End If

        oForm.Dispose()


    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            AddRenewableType()
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Sub AddRenewableType()
        Dim cObject As Object
        Dim oForm As Form = Nothing

        Try
            If m_eRenewable = eRenewable.PVS Then
                cObject = New clsPVS
            ElseIf m_eRenewable = eRenewable.SES Then
                cObject = New clsSES
            Else
                cObject = New clsWindGen
            End If

            'get the form and show it.
            oForm = GetFormSetForObject(cObject)
            ShowDialogWithDoEventsAfterwards(oForm, Me)
            ' The new object joins the list only when the editor returns OK, so a cancelled add
            ' leaves both the list and the combo unchanged.
            If UCase(oForm.Tag) = "OK" Then

                m_RenewableTypes.Add(cObject) ' add the change to the local copy
                cboRenewableTypeName.Items.Add(cObject.Name)
                UpdateState()


                ' After an add the newest entry is selected; with 3 items this gives Count - 1 =
                ' 2.
                If cboRenewableTypeName.Items.Count = 1 Then
                    cboRenewableTypeName.SelectedIndex = 0
                ElseIf cboRenewableTypeName.Items.Count > 0 Then
                    cboRenewableTypeName.SelectedIndex = cboRenewableTypeName.Items.Count - 1
                End If
            End If

        Finally
            ' The Finally block disposes the editor even when showing it or adding the item
            ' throws.
            If Not oForm Is Nothing Then oForm.Dispose()
        End Try


    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim cRenewable As Object

        'Get the selected item from the list
        cRenewable = m_RenewableTypes(cboRenewableTypeName.SelectedIndex)


        If YesNoDialog("Are you are you want to Delete '" & cRenewable.name & "'?") Then
            ' Removal is by object reference, and the combo is then rebuilt so that indices stay
            ' aligned with the list.
            m_RenewableTypes.Remove(cRenewable)
            PopulateFormFromRenewableTypes()
            If cboRenewableTypeName.Items.Count > 0 Then _
                cboRenewableTypeName.SelectedIndex = 0
        End If

    End Sub

    Private Sub frmRenewableTypes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If e.KeyCode = Keys.F1 Then
                Me.ShowRenewableTypesHelp()
            End If
        Catch ex As Exception
            ReportError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Each renewable type opens its own help page.
    ''' </summary>
    Private Sub ShowRenewableTypesHelp()

        If m_eRenewable = eRenewable.PVS Then
            ShowHelp(Me, "RES_photovoltaics.htm")
        ElseIf m_eRenewable = eRenewable.SES Then
            ShowHelp(Me, "RES_solar_hot_Water.htm")
        Else
            ShowHelp(Me, "RES_wind_turbines.htm")
        End If

    End Sub
   
End Class
