''' <summary>
''' A dialog for choosing the internal and external construction of a surface of one face type, or
''' leaving either on its default. Initialise must be called first: it stores the face type and the
''' object that supplies the current construction names, lays out the buttons, and then fills the
''' label and both combo boxes. Ticking a "use default" box greys out its combo and resets it to the
''' list's default entry, and the matching Edit property then returns an empty string. OK and Cancel
''' record which button was pressed in Tag and hide the form, so the caller can still read the
''' properties.
''' </summary>
Public Class frmEditType
    'Allows editing of INTERNAL and EXTERNAL type. A surface can be assigned an INTERNAL and EXTERNAL type
    'The INTERNAL and EXTERNAL types are propagated to all heat transfer paths that derive from the surface.

    Private m_EditINTERNALType As String
    Private m_EditConstructionsINTERNAL As clsConstructions
    Private m_EditEXTERNALType As String
    Private m_EditConstructionsEXTERNAL As clsConstructions
    ''' <summary>
    ''' Chooses which construction lists are loaded and which caption the label shows;
    ''' ConstructionType later reads this back from the label.
    ''' </summary>
    Private m_ConstructionType As eFaceType
    'Holds name of construction type, selected by user
    Private m_EXTERNAL_INTERNAL_ConstructionsObject As IExternalInternalConstructionNames = Nothing
    ''' <summary>
    ''' Filled only in Initialise's per-part branch; each check box's Tag holds the clsSurfacePart
    ''' it stands for.
    ''' </summary>
    Private m_checkBoxUseSettingForPartList As New ArrayList

    ''' <summary>
    ''' Stays False until the first fill of the combos finishes, so check-box events raised during
    ''' construction or the first load do nothing.
    ''' </summary>
    Private m_Initialized As Boolean = False
    ''' <summary>
    ''' Raised around programmatic filling of the controls; while it is above zero, the
    ''' CheckedChanged handlers skip CheckEnabled.
    ''' </summary>
    Private m_InTransferToForm As New gGlobalCounterC

#Region " Controls "
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Attaches the application's help file to this form's help provider.
        HelpProvider1.HelpNamespace = GetHelpNamespace()

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Exposes the dynamically created per-part check boxes, so the caller can read each one's
    ''' Checked state and its Tag part.
    ''' </summary>
    Public ReadOnly Property CheckBoxUseSettingForPartList() As ArrayList
        Get
            Return m_checkBoxUseSettingForPartList
        End Get
    End Property

    ''' <summary>
    ''' Reverses PopulateForm's mapping, so the label captions here must match those set there
    ''' exactly. Any other caption falls off the end and yields the enum's default value.
    ''' </summary>
    Public ReadOnly Property ConstructionType() As eFaceType
        Get
            Select Case lblConstructionType.Text
                Case "Floor"
                    Return eFaceType.Floor
                Case "Roof or Ceiling"
                    Return eFaceType.RooforCeiling
                Case "Wall"
                    Return eFaceType.Wall
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An empty string means "use the default construction"; otherwise the combo's text is the
    ''' chosen name.
    ''' </summary>
    Public ReadOnly Property EditINTERNALType() As String
        Get
            If chkInternalUseDefault.Checked Then
                Return ""
            Else
                Return cboInternalType.Text
            End If
        End Get
    End Property

    Public ReadOnly Property EditEXTERNALType() As String
        Get
            If chkExternalUseDefault.Checked Then
                Return ""
            Else
                Return cboExternalType.Text
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the same value as EditINTERNALType.
    ''' </summary>
    Public ReadOnly Property EditType() As String
        Get
            If chkInternalUseDefault.Checked Then
                Return ""
            Else
                Return cboInternalType.Text
            End If
        End Get
    End Property
#End Region

#Region " Methods "
    Public Sub Initialise(ByVal sConstructionType As eFaceType, ByVal pEXTERNAL_INTERNAL_ConstructionObject As IExternalInternalConstructionNames)
        m_ConstructionType = sConstructionType
        m_EXTERNAL_INTERNAL_ConstructionsObject = pEXTERNAL_INTERNAL_ConstructionObject

        'Add Check boxes to start using defaults for parts of surfaces
        Dim pSurface As clsSurface = Nothing
        Dim lUseSettingForOneOfSurfacesParts As Boolean = False

        If lUseSettingForOneOfSurfacesParts Then
            'Only show this dialog if we are setting construction for one of surfaces parts. If setting whole surface then no need
            grpSettingsForParts.Visible = True

            'Add check box to choose if using for each part, and populate based on construction
            Dim liHeightCounter As Integer = 16 'Indent by 16 pixels to give space at top of section
            ' Each part gets one row 24 pixels high, with a check box at x=20 and a 16x16 image at
            ' x=180, starting 16 pixels down. For example, 3 parts leave the counter at
            ' 16+3*24=88, so the group becomes 98 pixels high.
            For j As Integer = 0 To pSurface.Parts.Count - 1
                Dim pPart As clsSurfacePart = pSurface.Parts.Item(j)
                'Create check box
                Dim pChk As New CheckBox
                ' A GUID suffix keeps control names unique however many parts are added.
                pChk.Name = "lCheckBoxUseSettingForPart" & System.Guid.NewGuid.ToString
                pChk.Location = New System.Drawing.Point(20, liHeightCounter)
                pChk.Size = New System.Drawing.Size(150, 20)
                pChk.Text = String.Format("Use for Part {0} of surface", pPart.PartNumber)
                pChk.BackColor = Me.BackColor
                pChk.Enabled = True
                pChk.Tag = pPart

                pChk.Visible = True
                pChk.SendToBack()

                'Create Picture Box
                Dim lPartBitmap As Bitmap = pPart.PartBitmap
                Dim pPictureBox As New PictureBox
                pPictureBox.Name = "lPicBoxSurfacePart_" & Guid.NewGuid.ToString
                pPictureBox.BorderStyle = BorderStyle.None
                pPictureBox.Location = New System.Drawing.Point(180, liHeightCounter + 2)
                pPictureBox.Size = New System.Drawing.Size(16, 16)
                pPictureBox.Image = lPartBitmap
                pPictureBox.BackColor = Me.BackColor
                pPictureBox.Enabled = True
                pPictureBox.Visible = True
                pPictureBox.SendToBack()

                Me.grpSettingsForParts.Controls.Add(pChk)
                Me.grpSettingsForParts.Controls.Add(pPictureBox)
                m_checkBoxUseSettingForPartList.Add(pChk)

                liHeightCounter += 24
            Next j
            grpSettingsForParts.Height = liHeightCounter + 10
            btnOK.Top = grpSettingsForParts.Top + grpSettingsForParts.Height + 10
            btnCancel.Top = grpSettingsForParts.Top + grpSettingsForParts.Height + 10
            ' Me.Height minus ClientSize.Height is the height of the title bar and borders; adding
            ' it sizes the whole window so there are 40 client pixels below the buttons.
            Me.Height = btnOK.Top + btnOK.Height + 40 + basTools.Max(Me.Height - Me.ClientSize.Height, 0)
        Else
            grpSettingsForParts.Visible = False
            ' With the parts group hidden, the buttons sit 10 pixels below the external group
            ' instead.
            btnOK.Top = grpExternal.Top + grpExternal.Height + 10
            btnCancel.Top = grpExternal.Top + grpExternal.Height + 10
            Me.Height = btnOK.Top + btnOK.Height + 40 + basTools.Max(Me.Height - Me.ClientSize.Height, 0)
        End If

        ' The label must be set before the combos are filled, and both depend on the fields
        ' assigned above.
        PopulateForm()
        PopulateINTERNALandEXTERNALTypes()

    End Sub
    Private Sub PopulateForm()

        Select Case m_ConstructionType
            Case eFaceType.Floor
                lblConstructionType.Text = "Floor"
            Case eFaceType.RooforCeiling
                lblConstructionType.Text = "Roof or Ceiling"
            Case eFaceType.Wall
                lblConstructionType.Text = "Wall"
        End Select

    End Sub

    Private Sub PopulateINTERNALandEXTERNALTypes()

        ' Setting Checked below raises CheckedChanged; the counter makes those handlers ignore it
        ' until CheckEnabled is called once at the end.
        m_InTransferToForm.Up()

        m_EditINTERNALType = m_EXTERNAL_INTERNAL_ConstructionsObject.InternalConstructionName
        m_EditEXTERNALType = m_EXTERNAL_INTERNAL_ConstructionsObject.ExternalConstructionName

        ' Fills both construction lists for this face type; note that the external list is passed
        ' before the internal one.
        GetConstructionsIntExt(m_ConstructionType, m_EditConstructionsEXTERNAL, m_EditConstructionsINTERNAL)

        cboInternalType.Items.Clear()

        Dim pConstruction As clsConstruction
        For Each pConstruction In m_EditConstructionsINTERNAL.Constructions
            cboInternalType.Items.Add(pConstruction.Name)
        Next

        ' A stored name means an explicit choice, so it is selected and the default box cleared.
        ' An empty name means the default is in use.
        If m_EditINTERNALType.Length > 0 Then
            cboInternalType.SelectedItem = m_EditINTERNALType
            chkInternalUseDefault.Checked = False
        Else 'set combo to default construction
            If cboInternalType.Items.Count > 0 Then
                ' ConstructionsDefault is only trusted when it is a valid index. For example, a
                ' default of 5 with 3 constructions falls back to index 0. An empty list leaves
                ' the combo without a selection.
                If m_EditConstructionsINTERNAL.ConstructionsDefault >= 0 And _
                   m_EditConstructionsINTERNAL.ConstructionsDefault < m_EditConstructionsINTERNAL.Constructions.Count Then

                    cboInternalType.SelectedIndex = m_EditConstructionsINTERNAL.ConstructionsDefault
                Else
                    cboInternalType.SelectedIndex = 0
                End If
            End If
            chkInternalUseDefault.Checked = True
        End If

        cboExternalType.Items.Clear()

        For Each pConstruction In m_EditConstructionsEXTERNAL.Constructions
            cboExternalType.Items.Add(pConstruction.Name)
        Next

        ' Same rules as the internal side, applied to the external list.
        If m_EditEXTERNALType.Length > 0 Then
            cboExternalType.SelectedItem = m_EditEXTERNALType
            chkExternalUseDefault.Checked = False
        Else 'set combo to default construction
            If cboExternalType.Items.Count > 0 Then
                If m_EditConstructionsEXTERNAL.ConstructionsDefault >= 0 And _
                   m_EditConstructionsEXTERNAL.ConstructionsDefault < m_EditConstructionsEXTERNAL.Constructions.Count Then
                    cboExternalType.SelectedIndex = m_EditConstructionsEXTERNAL.ConstructionsDefault
                Else
                    cboExternalType.SelectedIndex = 0
                End If
            End If
            chkExternalUseDefault.Checked = True
        End If

        ' Applies the enabled state and default selection once, now that both check boxes have
        ' their final values.
        CheckEnabled()

        m_Initialized = True

        m_InTransferToForm.Down()
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Tag tells the caller which button closed the dialog. Hiding rather than closing
            ' keeps the controls alive, so the Edit properties can still be read.
            Me.Tag = "OK"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Tag = "Cancel"
            Me.Hide()
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    Private Sub chkUseDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInternalUseDefault.CheckedChanged
        Try
            ' Ignores changes made while the form is loading or being filled; only user clicks
            ' after initialisation reach CheckEnabled.
            If m_Initialized And m_InTransferToForm.IsZero Then
                CheckEnabled()
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    ''' <summary>
    ''' Re-evaluates both sides each time, whichever box changed. A ticked default box disables its
    ''' combo and forces it back to the default entry, using the same index check as the loader. An
    ''' unticked box enables the combo and keeps its current selection.
    ''' </summary>
    Private Sub CheckEnabled()
        If chkInternalUseDefault.Checked = True Then
            cboInternalType.Enabled = False 'grey out combo box
            'set combo to default construction
            If cboInternalType.Items.Count > 0 Then
                If m_EditConstructionsINTERNAL.ConstructionsDefault >= 0 And _
                  m_EditConstructionsINTERNAL.ConstructionsDefault < m_EditConstructionsINTERNAL.Constructions.Count Then
                    cboInternalType.SelectedIndex = m_EditConstructionsINTERNAL.ConstructionsDefault
                Else
                    cboInternalType.SelectedIndex = 0
                End If
            End If
        Else
            cboInternalType.Enabled = True 'make available
        End If

        If chkExternalUseDefault.Checked = True Then
            cboExternalType.Enabled = False 'grey out combo box
            'set combo to default construction
            If cboExternalType.Items.Count > 0 Then
                If m_EditConstructionsEXTERNAL.ConstructionsDefault >= 0 And _
                   m_EditConstructionsEXTERNAL.ConstructionsDefault < m_EditConstructionsEXTERNAL.Constructions.Count Then
                    cboExternalType.SelectedIndex = m_EditConstructionsEXTERNAL.ConstructionsDefault
                Else
                    cboExternalType.SelectedIndex = 0
                End If
            End If
        Else
            cboExternalType.Enabled = True 'make available
        End If
    End Sub
    ''' <summary>
    ''' Shares CheckEnabled and the same loading guard with the internal check box handler.
    ''' </summary>
    Private Sub chkEXTERNALUseDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExternalUseDefault.CheckedChanged
        Try
            If m_Initialized And m_InTransferToForm.IsZero Then
                CheckEnabled()
            End If
        Catch ex As Exception
            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region

End Class
