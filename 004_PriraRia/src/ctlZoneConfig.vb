' Builds and maintains a scrolling grid of zone rows for every layer. Each row is a background
' label, a selection checkbox, read-only name, HVAC and DHW text boxes, and buttons for
' properties, error info, HVAC, DHW, copy and paste. Every row control is named "prefix__ZoneGUID"
' and carries its zone in Tag. RedrawZones, ClearZones and ResetZones find controls by splitting
' that name, and one Button_Click handler picks its action from the button caption. PopulateZones
' must run first, because it stores the owning form that paste operations read. CleanUp drops the
' zone references and disposes every control.
Option Strict On

''' <summary>
''' The row captions "..", "....", "...", "i", "Copy Attributes" and "Paste Attributes" act as
''' command keys in Button_Click and CheckButton, so changing a caption silently disables that
''' button's action.
''' </summary>
Public Class ctlZoneConfig

    ''' <summary>
    ''' Set by PopulateZones; PasteZoneAttributes and the paste branch of Button_Click read the
    ''' attribute selection through it, so they fail if called before any population.
    ''' </summary>
    Private m_FrmZoneConfig As frmZoneConfig = Nothing

    ' One font is shared by every "i" button, so repopulating the rows does not create new fonts.
    Private Shared ReadOnly m_ErrorFont As New Drawing.Font("Times New Roman", 10, Drawing.FontStyle.Bold)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' GetHelpNamespace supplies the help file namespace for HelpProvider1.
        HelpProvider1.HelpNamespace = GetHelpNamespace()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Refreshes the displayed text and button state of every row from the zone in each control's
    ''' Tag. Tags must hold zones, as set by PopulateZones or ResetZones; after ClearZones the cast
    ''' yields Nothing and the first property access throws.
    ''' </summary>
    Public Sub RedrawZones()
        'sets the textboxes in redraw
        'sets the buttons in redraw

        Try
            Dim cZone As clsZone
            Dim sName As String()
            Dim BtnHVAC, BtnDHW, BtnProp, BtnZoneInfo As Button
            Dim ctrl As Control
            Dim txtHVAC As TextBox, txtDHW As TextBox, txtZone As TextBox

            For Each ctrl In Controls
                ' A generated name such as "txtZone__<guid>" splits into the prefix and the GUID,
                ' so UBound is 1; designer controls without "__" give UBound 0 and are skipped.
                sName = Split(ctrl.Name, "__")

                If UBound(sName) > 0 Then

                    'get the specific zone object for this control
                    Select Case sName(0)
                        Case "txtZone"
                            txtZone = CType(ctrl, TextBox)
                            cZone = CType(txtZone.Tag, clsZone)
                            txtZone.Text = cZone.Name
                            txtZone = Nothing
                            cZone = Nothing

                        Case "txtHVAC"
                            txtHVAC = CType(ctrl, TextBox)
                            cZone = CType(txtHVAC.Tag, clsZone)
                            ' HVAC text follows three cases: "<None>" when the zone uses no HVAC,
                            ' the default type's name when it uses the default, otherwise its own
                            ' type name. CheckButton repeats this rule for the "...." button, so
                            ' both places must change together.
                            If cZone.UseHVAC = False Then
                                txtHVAC.Text = "<None>"
                            Else
                                If cZone.IsDefaultHVAC Then
                                    txtHVAC.Text = HVACTypes.HVACTypesDefault.Name
                                Else
                                    txtHVAC.Text = cZone.HVACTypeName
                                End If
                            End If
                            txtHVAC = Nothing
                            cZone = Nothing

                        Case "txtDHW"
                            txtDHW = CType(ctrl, TextBox)
                            cZone = CType(txtDHW.Tag, clsZone)
                            txtDHW.Text = cZone.DHWTypeName
                            txtDHW = Nothing
                            cZone = Nothing

                        ' The four button cases defer to CheckButton, which colours the property
                        ' button, shows or hides the info button, and rewrites the HVAC or DHW
                        ' text box for its zone.
                        Case "btnHVAC"
                            BtnHVAC = CType(ctrl, Button)
                            cZone = CType(BtnHVAC.Tag, clsZone)
                            CheckButton(BtnHVAC, cZone)
                            BtnHVAC = Nothing
                            cZone = Nothing

                        Case "btnDHW"
                            BtnDHW = CType(ctrl, Button)
                            cZone = CType(BtnDHW.Tag, clsZone)
                            CheckButton(BtnDHW, cZone)
                            BtnDHW = Nothing
                            cZone = Nothing

                        Case "btnProp"
                            BtnProp = CType(ctrl, Button)
                            cZone = CType(BtnProp.Tag, clsZone)
                            CheckButton(BtnProp, cZone)
                            BtnProp = Nothing
                            cZone = Nothing

                        Case "btnZoneInfo"
                            BtnZoneInfo = CType(ctrl, Button)
                            cZone = CType(BtnZoneInfo.Tag, clsZone)
                            CheckButton(BtnZoneInfo, cZone)
                            BtnZoneInfo = Nothing
                            cZone = Nothing

                    End Select
                End If
            Next
        Catch Excep As Exception
            ' Failures are rethrown with the same message, and the original exception is kept as
            ' the inner exception for the caller.
            Throw New Exception(Excep.Message, Excep)
        End Try

    End Sub

    ''' <summary>
    ''' Drops the zone references from all row controls, so the zones can be changed or replaced
    ''' without the grid holding them. ResetZones restores them from the GUID in each name.
    ''' </summary>
    Public Sub ClearZones()
        'clear the tags
        Try
            Dim sName As String()
            Dim ctrl As Control

            For Each ctrl In Controls
                sName = Split(ctrl.Name, "__")
                If UBound(sName) > 0 Then
                    If sName(0) = "Back" Or
                        sName(0) = "chkSelect" Or sName(0) = "txtZone" Or sName(0) = "btnProp" Or sName(0) = "btnZoneInfo" Or sName(0) = "txtHVAC" Or
                        sName(0) = "btnHVAC" Or sName(0) = "txtDHW" Or sName(0) = "btnDHW" Or sName(0) = "btnCopy" Or sName(0) = "btnPaste" Then
                        ctrl.Tag = Nothing
                    End If
                End If
            Next
        Catch Excep As Exception
            Throw New Exception(Excep.Message, Excep)
        End Try

    End Sub

    ''' <summary>
    ''' Re-links every row control to its zone by looking up the GUID in the control's name, so the
    ''' rows survive the zone objects being replaced as long as the GUIDs are kept.
    ''' </summary>
    Public Sub ResetZones()
        'should reset all zones to member references
        Try

            Dim sName As String()
            Dim ctrl As Control

            For Each ctrl In Controls
                sName = Split(ctrl.Name, "__")
                If UBound(sName) > 0 Then
                    If sName(0) = "Back" Or
                        sName(0) = "chkSelect" Or sName(0) = "txtZone" Or sName(0) = "btnProp" Or sName(0) = "btnZoneInfo" Or sName(0) = "txtHVAC" Or
                        sName(0) = "btnHVAC" Or sName(0) = "txtDHW" Or sName(0) = "btnDHW" Or sName(0) = "btnCopy" Or sName(0) = "btnPaste" Then
                        ctrl.Tag = FindZoneByGUID(sName(1))
                    End If
                End If
            Next
        Catch Excep As Exception
            Throw New Exception(Excep.Message, Excep)
        End Try

    End Sub

    ''' <summary>
    ''' Creates one row per zone, walking layers 1-based and their zones 0-based, then refreshes the
    ''' rows and sets paste availability. Existing controls are not removed here, so repopulating
    ''' without ClearControls or CleanUp leaves the earlier rows in place.
    ''' </summary>
    Public Sub PopulateZones(ByVal pFrmZoneConfig As frmZoneConfig)

        'makes the ui that holds the zone data & buttons; also seta the tag to the button

        'sets up a zone screen where user can 
        'see if a zone has any parameter errors on it
        'open up zone property dialog for that zone
        'copy zone attributes
        'paste zone attributes

        m_FrmZoneConfig = pFrmZoneConfig

        ' Running top edge of the current row; each row advances it by 8 plus BackSpaceHeight plus
        ' 5, that is 35 pixels.
        Dim sngY As Single = 0
        Dim cZone As clsZone
        Dim cLayer As clsLayer
        Dim sngX As Single
        ' 22 pixels: Mono draws no caption on a button lower than that.
        Dim BackSpaceHeight As Single = 22
        ' Widths drive the horizontal layout: checkbox at x=10, name box at 30, ".." at 240, "i"
        ' at 260, HVAC box at 285, "...." at 495, DHW box at 520, "..." at 730, Copy at 755 and
        ' Paste at 850, ending at 950 inside the 960-wide background.
        Dim ButtonWidth As Single = 70
        Dim TextBoxHeight As Single = 20
        Dim TextBoxWidth As Single = 210
        Dim iCounter As Integer
        Dim BtnHVAC, BtnDHW, BtnProp, BtnCopy, BtnPaste As Button
        Dim txtHVAC As TextBox, txtDHW As TextBox, txtZone As TextBox
        Dim chkSelect As CheckBox
        Dim lblBack As Label
        Dim BtnZoneInfo As Button

        ' Rows alternate between this darker grey and a lighter one, starting dark; the background
        ' label and checkbox take the current colour.
        Dim BackColor As Color = Color.FromArgb(206, 203, 206)
        Dim sColorChoice = "DarkGrey"

        For iLoop As Integer = 1 To Layers.Count
            cLayer = CType(Layers(iLoop), clsLayer)
            'connect ui button with default zone and all the values in the cZone (Name, DHWtype, HVACType)
            For iCounter = 0 To cLayer.Zones.Count - 1
                cZone = CType(cLayer.Zones(iCounter), clsZone)

                'lets create some txtboxes, buttons and labels
                BtnProp = New Button
                txtHVAC = New TextBox
                BtnHVAC = New Button
                txtDHW = New TextBox
                BtnDHW = New Button
                txtZone = New TextBox
                BtnCopy = New Button
                BtnPaste = New Button
                chkSelect = New CheckBox
                lblBack = New Label
                BtnZoneInfo = New Button

                With Me
                    sngX = 0
                    lblBack.Location = New Point(CType(sngX, Integer), CType(sngY, Integer))
                    'name is for copy and paste later
                    lblBack.Name = "Back" & "__" & cZone.ZoneGUID.ToString()
                    ' The background is 37 pixels high while rows start 35 apart, so consecutive
                    ' backgrounds overlap by 2 pixels; for the first row it spans y=0 to 37 and
                    ' its controls sit at y=8.
                    lblBack.Size = New Size(960, CType(BackSpaceHeight + 15, Integer))
                    lblBack.BorderStyle = BorderStyle.FixedSingle
                    lblBack.BackColor = BackColor
                    lblBack.SendToBack()

                    ' Controls sit 8 pixels below the top of their background label.
                    sngY += 8
                    sngX = 10
                    chkSelect.Location = New Point(CType(sngX, Integer), CType(sngY, Integer))
                    chkSelect.Name = "chkSelect" & "__" & cZone.ZoneGUID.ToString
                    chkSelect.Size = New Size(20, CType(BackSpaceHeight, Integer))
                    chkSelect.Tag = cZone
                    chkSelect.BackColor = BackColor

                    sngX = sngX + 20
                    txtZone.Location = New Point(CType(sngX, Integer), CType(sngY, Integer))
                    txtZone.Name = "txtZone" & "__" & cZone.ZoneGUID.ToString()
                    txtZone.Size = New Size(CType(TextBoxWidth, Integer), CType(BackSpaceHeight, Integer))
                    txtZone.BorderStyle = BorderStyle.Fixed3D
                    txtZone.ReadOnly = True
                    txtZone.BackColor = Color.White
                    txtZone.Tag = cZone

                    sngX = sngX + TextBoxWidth
                    BtnProp.Location = New Point(CType(sngX, Integer), CType(sngY, Integer))
                    BtnProp.Name = "btnProp" & "__" & cZone.ZoneGUID.ToString()
                    BtnProp.Size = New Size(CType(TextBoxHeight, Integer), CType(BackSpaceHeight, Integer))
                    BtnProp.Tag = cZone
                    BtnProp.Text = ".."
                    ' The info button gets its visibility later, when RedrawZones calls
                    ' CheckButton for every "btnZoneInfo" control.
                    CheckButton(BtnProp, cZone)

                    sngX = sngX + TextBoxHeight
                    BtnZoneInfo.Location = New Point(CType(sngX, Integer), CType(sngY, Integer))
                    BtnZoneInfo.Name = "btnZoneInfo" & "__" & cZone.ZoneGUID.ToString()
                    BtnZoneInfo.Size = New Size(CType(TextBoxHeight, Integer), CType(BackSpaceHeight, Integer))
                    BtnZoneInfo.Tag = cZone
                    BtnZoneInfo.Font = m_ErrorFont
                    BtnZoneInfo.Text = "i"
                    CheckButton(BtnProp, cZone)

                    sngX = sngX + TextBoxHeight + 5
                    txtHVAC.Location = New Point(CType(sngX, Integer), CType(sngY, Integer))
                    txtHVAC.Name = "txtHVAC" & "__" & cZone.ZoneGUID.ToString()
                    txtHVAC.Size = New Size(CType(TextBoxWidth, Integer), CType(BackSpaceHeight, Integer))
                    txtHVAC.ReadOnly = True
                    txtHVAC.BackColor = Color.White
                    txtHVAC.Tag = cZone

                    sngX = sngX + TextBoxWidth
                    BtnHVAC.Location = New Point(CType(sngX, Integer), CType(sngY, Integer))
                    BtnHVAC.Name = "btnHVAC" & "__" & cZone.ZoneGUID.ToString()
                    BtnHVAC.Size = New Size(CType(TextBoxHeight, Integer), CType(BackSpaceHeight, Integer))
                    BtnHVAC.Tag = cZone
                    BtnHVAC.Text = "...."

                    sngX = sngX + TextBoxHeight + 5
                    txtDHW.Location = New Point(CType(sngX, Integer), CType(sngY, Integer))
                    txtDHW.Name = "txtDHW" & "__" & cZone.ZoneGUID.ToString()
                    txtDHW.Size = New Size(CType(TextBoxWidth, Integer), CType(BackSpaceHeight, Integer))
                    ' The DHW text is set here, while the zone and HVAC text boxes are filled
                    ' later by RedrawZones.
                    txtDHW.Text = cZone.DHWTypeName
                    txtDHW.ReadOnly = True
                    txtDHW.BackColor = Color.White
                    txtDHW.Tag = cZone

                    sngX = sngX + TextBoxWidth
                    BtnDHW.Location = New Point(CType(sngX, Integer), CType(sngY, Integer))
                    BtnDHW.Name = "btnDHW" & "__" & cZone.ZoneGUID.ToString()
                    BtnDHW.Size = New Size(CType(TextBoxHeight, Integer), CType(BackSpaceHeight, Integer))
                    BtnDHW.Tag = cZone
                    BtnDHW.Text = "..."

                    sngX = sngX + TextBoxHeight + 5
                    BtnCopy.Location = New Point(CType(sngX, Integer), CType(sngY, Integer))
                    BtnCopy.Name = "btnCopy" & "__" & cZone.ZoneGUID.ToString()
                    BtnCopy.Size = New Size(CType(ButtonWidth + 20, Integer), CType(BackSpaceHeight, Integer))
                    BtnCopy.Tag = cZone
                    BtnCopy.Text = "Copy Attributes"

                    sngX = sngX + ButtonWidth + 25
                    BtnPaste.Location = New Point(CType(sngX, Integer), CType(sngY, Integer))
                    BtnPaste.Name = "btnPaste" & "__" & cZone.ZoneGUID.ToString()
                    BtnPaste.Size = New Size(CType(ButtonWidth + 30, Integer), CType(BackSpaceHeight, Integer))
                    BtnPaste.Tag = cZone
                    BtnPaste.Text = "Paste Attributes"

                    sngX = sngX + ButtonWidth + 35

                    ' add the controls to the zone config user control
                    Me.Controls.Add(chkSelect)
                    Me.Controls.Add(txtZone)
                    Me.Controls.Add(BtnProp)
                    Me.Controls.Add(BtnZoneInfo)

                    Me.Controls.Add(txtHVAC)
                    Me.Controls.Add(BtnHVAC)

                    Me.Controls.Add(txtDHW)
                    Me.Controls.Add(BtnDHW)

                    Me.Controls.Add(BtnCopy)
                    Me.Controls.Add(BtnPaste)

                    ' The background label is added after the row's other controls; in Windows
                    ' Forms later-added controls sit lower in z-order, so the label stays behind
                    ' the checkbox, boxes and buttons.
                    Me.Controls.Add(lblBack)
                    sngY += (BackSpaceHeight + 5)

                    ' Switches the colour used by the next row, giving dark, light, dark and so on
                    ' down the list.
                    If sColorChoice = "DarkGrey" Then
                        BackColor = Color.FromArgb(228, 229, 228)
                        sColorChoice = "LightGrey"
                    Else
                        BackColor = Color.FromArgb(206, 203, 206)
                        sColorChoice = "DarkGrey"
                    End If

                    'delay the adding of the handler until everything's already loaded
                    'differentiate the click function by the button text
                    AddHandler BtnProp.Click, AddressOf Button_Click
                    ' All six buttons share one handler that branches on the caption; the checkbox
                    ' and text boxes have no handlers.
                    AddHandler BtnCopy.Click, AddressOf Button_Click
                    AddHandler BtnHVAC.Click, AddressOf Button_Click
                    AddHandler BtnDHW.Click, AddressOf Button_Click
                    AddHandler BtnPaste.Click, AddressOf Button_Click
                    AddHandler BtnZoneInfo.Click, AddressOf Button_Click

                End With
            Next
        Next

        'check the buttons
        RedrawZones()

        ' Paste controls are enabled only when the main form already holds a copied zone, so a
        ' copy made before repopulating stays usable.
        If g_MainForm.m_CopiedZoneForAttributes IsNot Nothing Then
            EnablePasting(True)
        Else
            'disable the properties (paste) boxes and chk boxes
            EnablePasting(False)
        End If

        ' The form's select-all box starts unchecked because every new row checkbox starts
        ' unchecked.
        g_MainForm.frmzoneconfig.chkSelectAll.Checked = False

    End Sub

    ''' <summary>
    ''' Applies the copied zone's selected attributes to every row whose checkbox is ticked. The
    ''' attribute selection is read once before the loop, and one SetDirty call covers the whole
    ''' batch rather than one per zone.
    ''' </summary>
    Public Sub PasteZoneAttributes()
        'get the selected attributes
        'use cZone.PasteZoneAttributes to get just the selected ones

        Dim ctrl As Control
        Dim chk As CheckBox
        Dim cZone As clsZone
        Dim eZonePasteAttribSel As clsZone.eZonePasteAttribSel = clsZone.eZonePasteAttribSel.NONE

        eZonePasteAttribSel = m_FrmZoneConfig.ctlZonePasteAttribSel.GetZonePasteAttribSel
        For Each ctrl In Controls
            ' The "chk*" pattern matches the row checkboxes named "chkSelect__<guid>"; any other
            ' control whose name starts with "chk" would also be cast to CheckBox here.
            If ctrl.Name Like "chk*" Then
                chk = CType(ctrl, CheckBox)
                cZone = CType(chk.Tag, clsZone)
                If chk.Checked = True Then
                    cZone.PasteZoneAttributes(g_MainForm.m_CopiedZoneForAttributes, eZonePasteAttribSel)
                End If
            End If
        Next

        RedrawZones()
        g_MainForm.SetDirty(True, "Multiple Zone Attribute Pasting", True, 0)

    End Sub

    ''' <summary>
    ''' One handler serves every row button: the sender's Tag gives the zone and its caption gives
    ''' the action, so buttons without a zone in Tag cannot be handled.
    ''' </summary>
    Private Sub Button_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Dim sName As String = ""
        Dim btn As Button
        Dim cZone As clsZone
        Dim eZonePasteAttribSel As clsZone.eZonePasteAttribSel

        btn = CType(CType(Sender, Control), Button)
        cZone = CType(btn.Tag, clsZone)
        sName = cZone.Name

        Select Case btn.Text
            Case "i"
                ShowZoneErrorMessage(cZone)

            Case ".."
                ' After the zone dialog closes, the clicked button and then the whole grid are
                ' refreshed, because the edit can change validity, names and HVAC or DHW types
                ' shown in other controls.
                g_MainForm.EditZoneSettings(frmZone.eZoneSettingsTab.Tab_1_FabricPerformance, cZone)
                CheckButton(btn, cZone)
                RedrawZones()

            Case "...."
                g_MainForm.EditZoneSettings(frmZone.eZoneSettingsTab.Tab_2_HVACSettings, cZone)
                CheckButton(btn, cZone)
                RedrawZones()

            Case "..."
                g_MainForm.EditZoneSettings(frmZone.eZoneSettingsTab.Tab_3_DHWSettings, cZone)
                CheckButton(btn, cZone)
                RedrawZones()

            Case "Copy Attributes"
                ' Copying is keyed by the zone's name rather than its GUID.
                CopyZoneAttributes(sName)

            Case "Paste Attributes"
                eZonePasteAttribSel = clsZone.eZonePasteAttribSel.NONE

                eZonePasteAttribSel = m_FrmZoneConfig.ctlZonePasteAttribSel.GetZonePasteAttribSel

                ' Pastes into this row's zone only, with the same attribute selection that the
                ' batch paste uses.
                cZone.PasteZoneAttributes(g_MainForm.m_CopiedZoneForAttributes, eZonePasteAttribSel)
                RedrawZones()
                g_MainForm.SetDirty(True, "Zone Attribute Pasting", True, 0)

        End Select

    End Sub

    ''' <summary>
    ''' CheckZoneGeneralValidity returns a message string that is empty when the zone has no errors;
    ''' that string is passed to ReportError unchanged.
    ''' </summary>
    Private Shared Sub ShowZoneErrorMessage(ByVal czone As clsZone)

        ReportError(czone.CheckZoneGeneralValidity(0))

    End Sub

    ''' <summary>
    ''' Updates one button's appearance from its zone according to its caption. Any exception is
    ''' shown in a message box instead of being thrown, so one faulty zone does not stop RedrawZones
    ''' from finishing the rest.
    ''' </summary>
    Private Sub CheckButton(ByRef btn As Button, ByVal cZone As clsZone)

        Try
            Select Case btn.Text
                Case ".."

                    ' An empty validity string counts as valid and colours the button with the
                    ' "set" colour; any message gives the "not set" colour.
                    If cZone.CheckZoneGeneralValidity(0) = "" Then
                        btn.BackColor = basConst.ZONE_PARAMETER_SET
                    Else
                        btn.BackColor = basConst.ZONE_PARAMETER_NOT_SET
                    End If

                Case "i"
                    ' The info button is visible only when there is an error message to show.
                    If cZone.CheckZoneGeneralValidity(0) = "" Then
                        btn.Visible = False
                    Else
                        btn.Visible = True
                    End If

                Case "...." 'can get a hvac from clipboard, or hvac
                    Dim txthvac As Control

                    ' The matching HVAC text box is found by rebuilding its name from the same
                    ' zone GUID, so this depends on PopulateZones' naming scheme.
                    Dim sHVACName As String = "txtHVAC" & "__" & cZone.ZoneGUID.ToString()

                    For Each txthvac In Controls
                        If txthvac.Name = sHVACName Then
                            If cZone.UseHVAC = False Then
                                txthvac.Text = "<None>"
                            Else
                                If cZone.IsDefaultHVAC Then
                                    txthvac.Text = HVACTypes.HVACTypesDefault.Name
                                Else
                                    txthvac.Text = cZone.HVACTypeName
                                End If
                            End If
                            Exit For
                        End If
                    Next txthvac

                Case "..." 'can get a dhw from clipboard
                    Dim txtDHW As Control
                    Dim sDHWName As String = "txtDHW" & "__" & cZone.ZoneGUID.ToString()

                    For Each txtDHW In Controls
                        If txtDHW.Name = sDHWName Then
                            txtDHW.Text = cZone.DHWTypeName
                            Exit For
                        End If
                    Next txtDHW

            End Select
        Catch Excep As Exception
            ReportError(Excep, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Asks the main form to copy the named zone's attributes, then turns on every paste control,
    ''' since a copied zone now exists.
    ''' </summary>
    Private Sub CopyZoneAttributes(ByVal sZoneName As String)
        'copies the attributes of THIS zone

        g_MainForm.CopyZoneAttributes(sZoneName)

        g_MainForm.frmzoneconfig.btnPasteZoneAttributes.Enabled = True

        'can now paste
        EnablePasting(True)

    End Sub

    ''' <summary>
    ''' Enables or disables all row checkboxes, all row paste buttons and the form's paste button,
    ''' labels and select-all box together, so they always agree.
    ''' </summary>
    Private Sub EnablePasting(ByVal Enabled As Boolean)
        ' Ensure that if the clipboard contains valid data for zone property pasting
        ' the paste button is enabled.

        Dim ctrl As Control

        For Each ctrl In Controls
            If ctrl.Name Like "chk*" Then
                ctrl.Enabled = Enabled
            End If
            If ctrl.Name Like "btnPaste*" Then
                ctrl.Enabled = Enabled
            End If
        Next

        g_MainForm.frmzoneconfig.btnPasteZoneAttributes.Enabled = Enabled
        g_MainForm.frmzoneconfig.lblPaste1.Enabled = Enabled
        g_MainForm.frmzoneconfig.lblPaste2.Enabled = Enabled
        g_MainForm.frmzoneconfig.chkSelectAll.Enabled = Enabled

    End Sub

    ''' <summary>
    ''' Ticks or unticks every row selection checkbox by the same "chk*" name match used for
    ''' pasting.
    ''' </summary>
    Public Sub CheckAll(ByVal Check As Boolean)
        Dim ctrl As Control
        Dim chk As CheckBox

        For Each ctrl In Controls
            If ctrl.Name Like "chk*" Then
                chk = CType(ctrl, CheckBox)
                chk.Checked = Check
            End If
        Next

    End Sub

    ''' <summary>
    ''' Walks the collection from the last index down, since each Remove shifts later controls down
    ''' one place and a forward loop would skip every second control. Each removed control is
    ''' disposed as well.
    ''' </summary>
    Public Sub ClearControls()

        Dim ctrl As Control

        If Me.Controls.Count = 0 Then
            Exit Sub
        End If

        For iIndex As Integer = Controls.Count - 1 To 0 Step -1
            ctrl = Controls(iIndex)
            Controls.Remove(ctrl)
            ctrl.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Tags are cleared before disposal so the removed controls no longer refer to any zone.
    ''' </summary>
    Public Sub CleanUp()

        Dim ctrl As Control

        For Each ctrl In Controls
            ctrl.Tag = Nothing
        Next

        ClearControls()

    End Sub

End Class
