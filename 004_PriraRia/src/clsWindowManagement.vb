Imports System.Windows.Forms

Public Class clsWindowManagement

    ''' <summary>
    ''' Incremented on every call that passes the guard and used as the shared key for the matching
    ''' entries in FormCont and FormModeCont, so keys grow and are not reused.
    ''' </summary>
    Private m_Key As Long
    ''' <summary>
    ''' Re-entrancy guard: RegisterForm and UnRegisterForm only do their work while this counter is
    ''' zero, so a call that arrives while either one is running is ignored.
    ''' </summary>
    Private isInModalManagement As clsCounter
    Private curForm As Form

    Private FormCont As gGlobalContainerC
    Private FormModeCont As gGlobalContainerC
    ''' <summary>
    ''' Maps a form to the form that was current when it was registered, so UnRegisterForm can
    ''' return to that form.
    ''' </summary>
    Private FormLastCont As gGlobalContainerC


    Public Enum eFormModal
        vbModal = 1
        vbModeless = 2
    End Enum

    Public Function CurrentFormMode() As eFormModal
        Dim pos As Integer
        Dim tFormMode As eFormModal
        Dim pDummy As Object

        ' FormCont and FormModeCont are filled and emptied together, so the position found here
        ' also gives curForm's mode; an unregistered or Nothing curForm counts as modeless.
        pos = FormCont.FindValue(curForm, pDummy)

        If pos <> -1 Then
            tFormMode = FormModeCont.GetItemValue(CShort(pos))
        Else
            tFormMode = eFormModal.vbModeless
        End If

        CurrentFormMode = tFormMode
    End Function


    Public Sub RegisterForm(ByRef pForm As Form, ByVal pModal As eFormModal)
        Dim i As Integer
        Dim tForm As Form
        Dim pDummy As Object

        If isInModalManagement.IsZero Then
            isInModalManagement.Up()

            m_Key = m_Key + 1

            ' Re-registering the current form records no predecessor, which avoids the form
            ' pointing back to itself.
            If Not curForm Is Nothing AndAlso Not curForm Is pForm Then
                FormLastCont.Add(pForm, curForm)
            End If
            curForm = pForm

            If FormCont.FindValue(pForm, pDummy) = -1 Then
                ' my existiert noch nicht, Neuanlage
                FormCont.Add(m_Key, pForm)
                FormModeCont.Add(m_Key, pModal)
            End If


            ' If a modeless A is registered and then a modal B, the main form and A are disabled
            ' while B stays enabled.
            If Me.CurrentFormMode = eFormModal.vbModal Then
                g_MainForm.EnableForm(False)

                For i = 1 To FormCont.GetAnz
                    tForm = CType(FormCont.GetItemValue(CShort(i)), System.Windows.Forms.Form)

                    If Not tForm Is curForm Then
                        tForm.Enabled = False
                    End If
                Next i
            End If

            isInModalManagement.Down()
        End If
    End Sub


    Public Sub UnRegisterForm(ByRef pForm As Form)
        Dim i As Integer
        Dim pPos As Integer
        Dim tForm As Form
        Dim pKey As Integer
        Dim pDummy As Object

        If isInModalManagement.IsZero Then
            isInModalManagement.Up()

            pPos = FormCont.FindValue(pForm, pDummy)
            ' The position gives the key, and both containers are then deleted by that same key.
            pKey = CInt(FormCont.GetItem(pPos))
            FormCont.del(pKey)

            FormModeCont.del(pKey)

            pDummy = Nothing
            pPos = FormLastCont.FindKey(pForm, pDummy)
            If pPos <> -1 Then
                curForm = CType(FormLastCont.GetItemValue(CShort(pPos)), System.Windows.Forms.Form)
                FormLastCont.del(pForm)
            Else
                curForm = Nothing
            End If

            ' Closing modal B over modeless A makes A current again and re-enables everything; if
            ' B was itself over a modal form, the other forms stay disabled.
            If Me.CurrentFormMode = eFormModal.vbModeless Then
                g_MainForm.EnableForm(True)

                For i = 1 To FormCont.GetAnz
                    tForm = CType(FormCont.GetItemValue(CShort(i)), System.Windows.Forms.Form)
                    tForm.Enabled = True
                Next i
            End If

            If Not curForm Is Nothing Then
                curForm.BringToFront()
            End If

            isInModalManagement.Down()
        End If
    End Sub

    '=====================================================================================

#Region "Erzeugung der Class"
    Public Sub New()
        FormCont = New gGlobalContainerC
        FormModeCont = New gGlobalContainerC
        FormLastCont = New gGlobalContainerC
        isInModalManagement = New clsCounter
    End Sub
#End Region

End Class
