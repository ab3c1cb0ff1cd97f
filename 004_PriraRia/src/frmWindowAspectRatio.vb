' Runs a dialog for editing the aspect ratio of one window that lies on the whole surface,
' together with the windows on the surface parts that the surface returns for it. MyDisplay
' initialises one control for the whole-surface window and one for each part window, then stacks
' the part controls in a panel and sizes the form around them before showing it. The OK and Cancel
' handlers only set m_DialogResult and hide the form. MyDisplay then reads that result and tells
' every control either to transfer its inputs back or to revert to its backup.
Option Explicit On
Option Strict On

Public Class frmWindowAspectRatio

#Region "Private Member Variables"

	''' <summary>
	''' Only btnOK_Click sets this to OK, and only after validation succeeds; MyDisplay returns this
	''' value.
	''' </summary>
	Private m_DialogResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Private m_Surface As clsSurface = Nothing
	Private m_PartOpeningTupleList As clsSurfacePartOpeningTupleList
    ''' <summary>
    ''' Holds the whole-surface control first, then one control per part window in panel order.
    ''' Validation, transfer and revert all walk this list.
    ''' </summary>
    Private m_WindowAspectRatioControls As New ArrayList()
#End Region

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()


	End Sub

#Region "Public Methods"

    ''' <summary>
    ''' Jan 2007
    ''' </summary>
    Public Function MyDisplay(ByRef pOpening As clsOpening, ByRef pSurface As clsSurface, ByRef pParentForm As System.Windows.Forms.Form) As System.Windows.Forms.DialogResult

        ' Editing is allowed only for a window whose UniqueIDFromWholeSurfaceBase is -1. Any other
        ' opening gets a warning, and the method returns m_DialogResult unchanged, which is Cancel
        ' on a fresh form.
        If pOpening.UniqueIDFromWholeSurfaceBase = -1 Then
            ' Window only
            Dim lTop As Integer
            Dim lVerticalSpaceBetweenControls As Integer = 8

            Dim lWindowAspectRatioPanelTop As Integer
            Dim lLastWindowAspectRatioCtlBottom As Integer
            Dim lWindowIndex As Integer

            Me.SuspendLayout()

            m_Surface = pSurface
            m_PartOpeningTupleList = New clsSurfacePartOpeningTupleList()

            ' Passing Nothing for the surface part marks this control as the one for the
            ' whole-surface window.
            ctlWindowAspectRatioSurfaceWhole.Init(pOpening, m_Surface, Nothing)
            m_WindowAspectRatioControls.Add(ctlWindowAspectRatioSurfaceWhole)


            ' Layout example: with the whole control at Top 10, Height 100 and spacing 8, lTop
            ' becomes 118 for the panel. Two part controls of height 100 sit at 0 and 108, which
            ' makes the panel 208 high, and the buttons then go to 118+208+8 = 326.
            lTop = ctlWindowAspectRatioSurfaceWhole.Top
            lTop = lTop + ctlWindowAspectRatioSurfaceWhole.Height + lVerticalSpaceBetweenControls
            lWindowAspectRatioPanelTop = 0
            pnlWindowsOnParts.Top = lTop
            ' The panel is hidden and emptied first and is shown again only when the surface has
            ' parts. With no parts, lWindowAspectRatioPanelTop stays 0 and the buttons sit one
            ' spacing below the whole control.
            pnlWindowsOnParts.Visible = False
            pnlWindowsOnParts.Controls.Clear()


            If m_Surface.Parts.Count > 0 Then

                ' Get windows for aspect ratios
                m_PartOpeningTupleList = m_Surface.GetOpeningsOnSurfacePartsBasedOnOpening(pOpening)

                ' Add new ctlWindowAspectRatio for each window
                For lWindowIndex = 0 To m_PartOpeningTupleList.Count - 1
                    Dim lTuple As clsSurfacePartOpeningTuple = CType(m_PartOpeningTupleList(lWindowIndex), clsSurfacePartOpeningTuple)
                    Dim lctlWindowAspectRatio As New ctlWindowAspectRatio()

                    lctlWindowAspectRatio.Init(lTuple.Opening, m_Surface, lTuple.SurfacePart)

                    lctlWindowAspectRatio.Top = lWindowAspectRatioPanelTop
                    lctlWindowAspectRatio.Left = 0
                    ' Part controls copy the whole control's width and height, so all rows line up
                    ' and each row advances by the same step.
                    lctlWindowAspectRatio.Width = ctlWindowAspectRatioSurfaceWhole.Width
                    lctlWindowAspectRatio.Height = ctlWindowAspectRatioSurfaceWhole.Height
                    lctlWindowAspectRatio.Visible = True


                    lWindowAspectRatioPanelTop = lWindowAspectRatioPanelTop + lctlWindowAspectRatio.Height

                    ' The gap is added only between controls and not after the last one, so the
                    ' panel height ends exactly at the last control's bottom.
                    If lWindowIndex < m_PartOpeningTupleList.Count - 1 Then
                        lWindowAspectRatioPanelTop = lWindowAspectRatioPanelTop + lVerticalSpaceBetweenControls
                    End If

                    m_WindowAspectRatioControls.Add(lctlWindowAspectRatio)

                    pnlWindowsOnParts.Controls.Add(lctlWindowAspectRatio)

                Next

                pnlWindowsOnParts.Height = lWindowAspectRatioPanelTop
                pnlWindowsOnParts.Visible = True
            End If


            lTop = lTop + lWindowAspectRatioPanelTop + lVerticalSpaceBetweenControls
            btnOK.Top = lTop
            btnCancel.Top = lTop




            ' Compute the bottom most side (which is the point from which the form height is computed)
            lLastWindowAspectRatioCtlBottom = btnOK.Top + btnOK.Height + lVerticalSpaceBetweenControls

            Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, lLastWindowAspectRatioCtlBottom)

            Me.ResumeLayout()
            ' Using .ShowDialog() gives WinXP style and not Win98 style
            ShowDialogWithDoEventsAfterwards(Me, pParentForm)

            ' This reads m_DialogResult straight after the previous call, so it expects that call
            ' to return only after a button handler has hidden the form.
            If m_DialogResult = System.Windows.Forms.DialogResult.OK Then
                Dim lctlWindowAspectRatioIndex As Integer
                For lctlWindowAspectRatioIndex = 0 To m_WindowAspectRatioControls.Count - 1
                    Dim lctlWindowAspectRatio As ctlWindowAspectRatio = CType(m_WindowAspectRatioControls(lctlWindowAspectRatioIndex), ctlWindowAspectRatio)
                    lctlWindowAspectRatio.TransferFromControl()
                Next
            Else
                ' On Cancel every control, the whole-surface one included, reverts to its backup
                ' instead of transferring.
                Dim lctlWindowAspectRatioIndex As Integer
                For lctlWindowAspectRatioIndex = 0 To m_WindowAspectRatioControls.Count - 1
                    Dim lctlWindowAspectRatio As ctlWindowAspectRatio = CType(m_WindowAspectRatioControls(lctlWindowAspectRatioIndex), ctlWindowAspectRatio)
                    lctlWindowAspectRatio.RevertToBackup()
                Next
            End If
        Else
            MsgBox("You can only edit the aspect ratio of the window only for the window, which is located on the whole surface and not on the surface part", MsgBoxStyle.Exclamation)
        End If
        Return m_DialogResult
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Feb 2007
    ''' </summary>
    Private Function ValidateControls() As Boolean
        Dim lControlIsValid As Boolean = True
        Dim lErrMessage As String = ""

        Dim lControlIndex As Integer
        ' The loop stops at the first control that fails, so the user sees one message at a time.
        ' The function returns True only when every control validates.
        For lControlIndex = 0 To m_WindowAspectRatioControls.Count - 1

            Dim lControl As ctlWindowAspectRatio = CType(m_WindowAspectRatioControls(lControlIndex), ctlWindowAspectRatio)

            If lControl.ValidateControl(lErrMessage) = False Then
                MsgBox(lErrMessage, MsgBoxStyle.Exclamation)
                lControlIsValid = False
                Exit For
            End If
        Next
        Return lControlIsValid
    End Function

	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		' If validation fails, the form stays open and m_DialogResult keeps its value.
		If ValidateControls() Then
			m_DialogResult = System.Windows.Forms.DialogResult.OK
			' me.close unloads the form and user cannot load properties of controls
			Me.Hide()
		End If
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		m_DialogResult = System.Windows.Forms.DialogResult.Cancel
		' me.close unloads the form and user cannot load properties of controls
		Me.Hide()
	End Sub

#End Region

End Class
