''' <summary>
''' Lets the user edit the HTTP proxy settings held in clsSettings. Init sets the input rules on the
''' text boxes, and TransferFromSettings then loads the stored values into the controls.
''' ValidateInput reports any required fields left empty, and TransferToSettings copies the controls
''' back into clsSettings without checking them itself. While settings are loading, the counter
''' mvarInTransfer keeps the checkbox handlers from acting, so the enabled state of the fields is
''' worked out once, after all values are in place.
''' </summary>
Public Class ctlHttpProxy

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Nonzero only while TransferFromSettings runs. Both CheckedChanged handlers test IsZero, so
    ''' setting Checked from code during loading does not start UpdateControls partway through.
    ''' </summary>
    Private mvarInTransfer As New gGlobalCounterC

    Public Sub Init()
        'Set validation rules for textboxes
        With txtAddress
            .UseGlobalSettingsInputTypeCharSetAutoComplete = False
            .AutoCorrectEnabled = False
            .InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.UserDefined
            ' The address may contain only lower-case letters, digits, hyphens and dots.
            .InputCharSet = "abcdefghijklmnopqrstuvwxyz0123456789.-"
        End With
        ' Only whole numbers from 0 to 65535 are accepted, which is the range of a TCP port
        ' number.
        With txtPort
            .UseGlobalSettingsInputTypeCharSetAutoComplete = False
            .AutoCorrectEnabled = False
            .InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Integer_Numeric
            .CheckMinMax = True
            .Minimum = 0
            .Maximum = 65535
            .UseGlobalSettingsInputTypeCharSetAutoComplete = False
            .AutoCorrectEnabled = False
        End With
        With txtUserName
            .UseGlobalSettingsInputTypeCharSetAutoComplete = False
            .InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
            .InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        End With
        With txtPassword
            .UseGlobalSettingsInputTypeCharSetAutoComplete = False
            .InputType = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputType.Any
            .InputTypeExclude = gGlobalValidatedTextBoxM.egGlobalValidatedTextBoxInputTypeExclude.None
        End With
    End Sub

    ''' <summary>
    ''' The credential fields need both boxes checked. For example, with the proxy on and no
    ''' password required, the address and port are enabled but the user name and password stay
    ''' disabled.
    ''' </summary>
    Private Sub UpdateControls()
        lblAddress.Enabled = chkUseProxy.Checked
        txtAddress.Enabled = chkUseProxy.Checked
        lblPort.Enabled = chkUseProxy.Checked
        txtPort.Enabled = chkUseProxy.Checked
        chkPasswordRequired.Enabled = chkUseProxy.Checked

        lblUserName.Enabled = chkUseProxy.Checked And chkPasswordRequired.Checked
        txtUserName.Enabled = chkUseProxy.Checked And chkPasswordRequired.Checked
        lblPassword.Enabled = chkUseProxy.Checked And chkPasswordRequired.Checked
        txtPassword.Enabled = chkUseProxy.Checked And chkPasswordRequired.Checked
    End Sub

    Public Sub TransferFromSettings()
        ' Raised before any Checked assignment, because each assignment fires CheckedChanged. It
        ' must be matched by the Down call at the end, or both handlers would stay silent
        ' afterwards.
        mvarInTransfer.Up()

        Me.SuspendLayout()

        chkUseProxy.Checked = clsSettings.HTTP_PROXY_UseHttpProxy

        txtAddress.Text = clsSettings.HTTP_PROXY_Address
        txtPort.Text = clsSettings.HTTP_PROXY_Port

        chkPasswordRequired.Checked = clsSettings.HTTP_PROXY_PasswordRequired
        txtUserName.Text = clsSettings.HTTP_PROXY_UserName
        txtPassword.Text = clsSettings.HTTP_PROXY_Password

        ' Called directly because the handlers were held off during loading, so nothing else has
        ' updated the enabled states yet.
        UpdateControls()

        Me.ResumeLayout()

        mvarInTransfer.Down()
    End Sub

    Public Sub TransferToSettings()
        clsSettings.HTTP_PROXY_UseHttpProxy = chkUseProxy.Checked

        clsSettings.HTTP_PROXY_Address = txtAddress.Text
        ' The port is stored exactly as typed, as text.
        clsSettings.HTTP_PROXY_Port = txtPort.Text

        clsSettings.HTTP_PROXY_PasswordRequired = chkPasswordRequired.Checked
        clsSettings.HTTP_PROXY_UserName = txtUserName.Text
        clsSettings.HTTP_PROXY_Password = txtPassword.Text
    End Sub

    Public Function ValidateInput() As Boolean
        ' Starts True, and each empty required field sets it False. All messages go into one
        ' builder, so a single box lists every problem. With the proxy off, no fields are checked
        ' and the result is True.
        ValidateInput = True
        Dim MissingInfo As New Text.StringBuilder

        If chkUseProxy.Checked Then

            If Trim(txtAddress.Text) = "" Then
                MissingInfo.Append("Please enter the address of the proxy server.")
                MissingInfo.Append(vbNewLine.ToString)
                ValidateInput = False
            End If
            If Trim(txtPort.Text) = "" Then
                MissingInfo.Append("Please enter the port used for the proxy server.")
                MissingInfo.Append(vbNewLine.ToString)
                ValidateInput = False
            End If
            If chkPasswordRequired.Checked Then
                ' Unlike the address and port, these are not trimmed, so a user name or password
                ' of only spaces passes.
                If txtUserName.Text = "" Then
                    MissingInfo.Append("Please enter the user name used for the proxy server.")
                    MissingInfo.Append(vbNewLine.ToString)
                    ValidateInput = False
                End If
                If txtPassword.Text = "" Then
                    MissingInfo.Append("Please enter the password used for the proxy server.")
                    MissingInfo.Append(vbNewLine.ToString)
                    ValidateInput = False
                End If
            End If

        End If

        If Not ValidateInput Then
            MsgBox(MissingInfo.ToString, MsgBoxStyle.Exclamation)
        End If

    End Function

    Private Sub chkUseProxy_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkUseProxy.CheckedChanged
        ' Updates the fields only after loading is done, that is, when the user clicks.
        If mvarInTransfer.IsZero Then UpdateControls()
    End Sub

    Private Sub chkPasswordRequired_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkPasswordRequired.CheckedChanged
        If mvarInTransfer.IsZero Then UpdateControls()
    End Sub

End Class
