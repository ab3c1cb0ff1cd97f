''' <summary>
''' Opens one of five modal editor dialogs (constructions, glass types, HVAC types, CHP, DHW types)
''' and reports whether it was confirmed. Each function follows the same sequence: create the form
''' in a Using block, call Initialise, set the caption, show it modally over frmParent through
''' ShowDialogWithDoEventsAfterwards, then read the form's Tag. The result is True only when Tag
''' reads "OK" in any letter case. Tag is read inside the Using block, before the form is disposed.
''' </summary>
Module basConstructions

    ''' <summary>
    ''' ConstructionVariant goes to the form's constructor, while sType only fills the caption, so
    ''' sType "Wall" gives "Edit Wall Constructions".
    ''' </summary>
    Public Function EditConstructions(ByVal ConstructionVariant As clsConstruction.eConstructionVariant, ByVal sType As String, ByVal frmParent As Form) As Boolean

        Using constructionsForm As New frmConstructions(ConstructionVariant)

            constructionsForm.Initialise()
            constructionsForm.Text = "Edit " & sType & " Constructions"
            ShowDialogWithDoEventsAfterwards(constructionsForm, frmParent)

            ' The comparison ignores case, so "ok" or "Ok" also count as confirmation, and any
            ' other Tag value returns False.
            If UCase(constructionsForm.Tag) = "OK" Then
                EditConstructions = True
            Else
                EditConstructions = False
            End If

        End Using

    End Function

    Public Function EditGlassTypes(ByVal frmParent As Form) As Boolean

        Using constructionsForm As New frmGlassTypes

            constructionsForm.Initialise()
            constructionsForm.Text = "Edit Glass Types"
            ShowDialogWithDoEventsAfterwards(constructionsForm, frmParent)

            If UCase(constructionsForm.Tag) = "OK" Then
                EditGlassTypes = True
            Else
                EditGlassTypes = False
            End If

        End Using

    End Function

    Public Function EditHVACTypes(ByVal frmParent As Form) As Boolean

        Using hvacTypesForm As New frmHVACTypes

            hvacTypesForm.Initialise()
            hvacTypesForm.Text = "Edit HVAC Types"
            ShowDialogWithDoEventsAfterwards(hvacTypesForm, frmParent)

            If UCase(hvacTypesForm.Tag) = "OK" Then
                EditHVACTypes = True
            Else
                EditHVACTypes = False
            End If

        End Using

    End Function

    Public Function EditCHP(ByVal frmParent As Form) As Boolean
        ' Same sequence as the other editors, with a fixed caption.
        Using chpForm As New frmCHP
            chpForm.Initialise()
            chpForm.Text = "Edit CHP"
            ShowDialogWithDoEventsAfterwards(chpForm, frmParent)
            If UCase(chpForm.Tag) = "OK" Then
                EditCHP = True
            Else
                EditCHP = False
            End If
        End Using
    End Function


    ''' <summary>
    ''' Same sequence as the other editors, with a fixed caption.
    ''' </summary>
    Public Function EditDHWTypes(ByVal frmParent As Form) As Boolean

        Using DHWTypesForm As New frmDHWTypes

            DHWTypesForm.Initialise()
            DHWTypesForm.Text = "Edit DHW Types"
            ShowDialogWithDoEventsAfterwards(DHWTypesForm, frmParent)

            If UCase(DHWTypesForm.Tag) = "OK" Then
                EditDHWTypes = True
            Else
                EditDHWTypes = False
            End If

        End Using

    End Function

End Module
