' Runs a dialog for setting glazing aspect ratios on a surface, with one control for the whole
' surface and one for each surface part. The part controls are stacked in a panel, and the form is
' sized to fit them. The OK and Cancel handlers only set m_DialogResult and hide the form.
' MyDisplay then either transfers the controls back and copies glazing ratios into every opening
' marked OverrideWindow, or it reverts all controls to their backups. Openings on the whole
' surface take the surface's GlazingAspectRatio, and openings on a part take that part's face-data
' ratio.
Option Explicit On
Option Strict On

Public Class frmWindowAspectRatioGlazingPercentage

#Region "Private Member Variables"
    ''' <summary>
    ''' Holds the designer's whole-surface control first, then the per-part controls in Parts order.
    ''' Validate, transfer and revert all iterate this list.
    ''' </summary>
    Private m_ctlWindowAspectRatioGlazingPercentageList As New System.Collections.ArrayList
    Private m_Surface As clsSurface = Nothing
    ''' <summary>
    ''' Only btnOK_Click sets this to OK, after ValidateControls succeeds; MyDisplay returns this
    ''' value.
    ''' </summary>
    Private m_DialogResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Cancel
#End Region

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()


	End Sub

#Region "Public Methods"

    ''' <summary>
    ''' Feb 2007
    ''' </summary>
    Public Function MyDisplay(ByRef pSurface As clsSurface, ByRef pParentForm As System.Windows.Forms.Form) As System.Windows.Forms.DialogResult

        Dim lLastWindowAspectRatioPanelTop As Integer = 0
        Dim lTop As Integer = 0
        Dim lFormHeight As Integer
        Dim lVerticalSpaceBetweenControls As Integer = 4

        m_Surface = pSurface

        Me.SuspendLayout()

        ' Passing Nothing for the part marks this control as the whole-surface one.
        ctlWindowAspectRatioGlazingPercentage.Init(m_Surface, Nothing)
        m_ctlWindowAspectRatioGlazingPercentageList.Add(ctlWindowAspectRatioGlazingPercentage)

        pnlGlazingAspectRatioParts.Visible = False
        pnlGlazingAspectRatioParts.Controls.Clear()
        ' lTop starts from the panel's designer position and is the base for placing the buttons.
        lTop = pnlGlazingAspectRatioParts.Top

        ' With no parts, the panel is hidden and given height 0, so the buttons land 8 pixels
        ' below the panel's top.
        If m_Surface.Parts.Count > 0 Then
            Dim lPartIndex As Integer
            For lPartIndex = 0 To m_Surface.Parts.Count - 1


                Dim lSurfacePart As clsSurfacePart = CType(m_Surface.Parts.Item(lPartIndex), clsSurfacePart)
                ' Layout example: three parts whose controls are each 60 high, with spacing 4,
                ' give tops of 0, 64 and 128 and a panel height of 188. With the panel at Top 120,
                ' the buttons go to 120+188+8 = 316.
                Dim lctlWindowAspectRatioGlazingPercentage As New ctlWindowAspectRatioGlazingPercentage()


                lctlWindowAspectRatioGlazingPercentage.Top = lLastWindowAspectRatioPanelTop
                lctlWindowAspectRatioGlazingPercentage.Left = 0
                lctlWindowAspectRatioGlazingPercentage.Visible = True
                ' Height is read after Init, so each row advances by whatever height the control
                ' has at that point rather than by a fixed value.
                lctlWindowAspectRatioGlazingPercentage.Init(m_Surface, lSurfacePart)
                pnlGlazingAspectRatioParts.Controls.Add(lctlWindowAspectRatioGlazingPercentage)

				m_ctlWindowAspectRatioGlazingPercentageList.Add(lctlWindowAspectRatioGlazingPercentage)

                lLastWindowAspectRatioPanelTop = lLastWindowAspectRatioPanelTop + lctlWindowAspectRatioGlazingPercentage.Height

				' Spacing is added only between rows and not after the last one, so the panel
				' height ends at the last control's bottom.
				If lPartIndex < m_Surface.Parts.Count - 1 Then
					lLastWindowAspectRatioPanelTop = lLastWindowAspectRatioPanelTop + lVerticalSpaceBetweenControls
				End If

            Next
            pnlGlazingAspectRatioParts.Visible = True
            pnlGlazingAspectRatioParts.Height = lLastWindowAspectRatioPanelTop
        Else
            pnlGlazingAspectRatioParts.Visible = False
            pnlGlazingAspectRatioParts.Height = 0
        End If

        ' The gap above the buttons is a fixed 8, while the gap below them uses
        ' lVerticalSpaceBetweenControls (4).
        lTop = lTop + pnlGlazingAspectRatioParts.Height + 8

        btnOK.Top = lTop
        btnCancel.Top = lTop

        ' Compute the bottom most side (which is the point from which the form height is computed)
        lFormHeight = btnOK.Top + btnOK.Height + lVerticalSpaceBetweenControls

        Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, lFormHeight)

        Me.ResumeLayout()

		' Using .ShowDialog() gives WinXP style and not Win98 style
        ShowDialogWithDoEventsAfterwards(Me, pParentForm)
        ' This reads m_DialogResult right after the previous call, so it expects that call to
        ' return only after a handler has hidden the form.
        If m_DialogResult = System.Windows.Forms.DialogResult.OK Then
            ' The transfer runs before the loops below, so whatever the controls write back is in
            ' place before the glazing ratios are read.
            TransferFromControls()


            ' Overwrite the oeither AspectRatio Or the GlazingAspectRatio
            Dim lWindowIndex As Integer

            ' For windows located on whole surface 
            For lWindowIndex = 0 To m_Surface.Openings.Count - 1
                Dim lOpening As clsOpening = CType(m_Surface.Openings(lWindowIndex), clsOpening)
                ' Only openings with OverrideWindow set are changed. They stop using the default
                ' ratio and take the surface-wide GlazingAspectRatio as their user input, while
                ' the other openings keep their own settings.
                If lOpening.OverrideWindow = True Then
                    lOpening.AspectRatioUseDefault = False
                    lOpening.AspectRatioUserInput = m_Surface.GlazingAspectRatio
                End If
            Next


            ' For windows located on surface parts
            Dim lPartIndex As Integer
            ' Each part's openings take that part's own glazing ratio, so two parts with different
            ' ratios give their windows different values.
            For lPartIndex = 0 To m_Surface.Parts.Count - 1
                Dim lSurfacePart As clsSurfacePart = CType(m_Surface.Parts(lPartIndex), clsSurfacePart)

                For lWindowIndex = 0 To lSurfacePart.OpeningsForThisSurfacePart.Count - 1
                    Dim lOpening As clsOpening = CType(lSurfacePart.OpeningsForThisSurfacePart(lWindowIndex), clsOpening)
                    If lOpening.OverrideWindow = True Then
                        lOpening.AspectRatioUseDefault = False
                        lOpening.AspectRatioUserInput = lSurfacePart.SurfacePartFaceData.GlazingAspectRatio
                    End If

                Next
            Next

        Else
            ' On Cancel every control, the whole-surface one included, reverts, and no opening is
            ' touched.
            RevertToBackup()
        End If

        Return m_DialogResult
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Dec 2007
    ''' </summary>
    Private Sub RevertToBackup()
        Dim lGlazingPercentageControl As ctlWindowAspectRatioGlazingPercentage = Nothing
        Dim lControlIndex As Int32

        For lControlIndex = 0 To m_ctlWindowAspectRatioGlazingPercentageList.Count - 1
            lGlazingPercentageControl = CType(m_ctlWindowAspectRatioGlazingPercentageList(lControlIndex), ctlWindowAspectRatioGlazingPercentage)
            lGlazingPercentageControl.RevertToBackup()
        Next


    End Sub

    ''' <summary>
    ''' Dec 2007
    ''' </summary>
    Private Sub TransferFromControls()
        Dim lGlazingPercentageControl As ctlWindowAspectRatioGlazingPercentage = Nothing
        Dim lControlIndex As Int32

        ' The whole-surface control is told to revert before the loop, and the loop then calls
        ' TransferFromControl on every listed control, that one included.
        ctlWindowAspectRatioGlazingPercentage.RevertToBackup()

        For lControlIndex = 0 To m_ctlWindowAspectRatioGlazingPercentageList.Count - 1
            lGlazingPercentageControl = CType(m_ctlWindowAspectRatioGlazingPercentageList(lControlIndex), ctlWindowAspectRatioGlazingPercentage)
            lGlazingPercentageControl.TransferFromControl()
        Next

    End Sub

    ''' <summary>
    ''' Dec 2007
    ''' </summary>
    Private Function ValidateControls() As Boolean
        Dim lErrMessage As String = ""
        Dim lGlazingPercentageControl As ctlWindowAspectRatioGlazingPercentage = Nothing
        Dim lValidationError As Boolean = True
        Dim lControlIndex As Int32

        ' The loop stops at the first failing control and passes its message to ReportError, so
        ' one message is reported per OK click. The function returns True only when every control
        ' passes.
        For lControlIndex = 0 To m_ctlWindowAspectRatioGlazingPercentageList.Count - 1
            lGlazingPercentageControl = CType(m_ctlWindowAspectRatioGlazingPercentageList(lControlIndex), ctlWindowAspectRatioGlazingPercentage)

            ' We parse out individual erro messages from control
            ' and display them individually because h
            ' we do not check each individual message before displaying it to user,
            ' then error message could be huge
            ' and would get larger and larger everytime a new error is passed to ReportError()
            ' Aug 2006
            If lGlazingPercentageControl.ValidateControl(lErrMessage) = False Then
                ReportError(lErrMessage)
                lValidationError = False
                Exit For
            End If
        Next


        Return lValidationError
    End Function

    ''' <summary>
    ''' Feb 2007
    ''' </summary>
	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		' If validation fails, the form stays open and m_DialogResult is left unchanged.
		If ValidateControls() = True Then
			m_DialogResult = System.Windows.Forms.DialogResult.OK
			' me.close unloads the form and user cannot load properties of controls
			Me.Hide()
		End If
	End Sub

    ''' <summary>
    ''' Feb 2007
    ''' </summary>
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		m_DialogResult = System.Windows.Forms.DialogResult.Cancel
		' me.close unloads the form and user cannot load properties of controls
		Me.Hide()
	End Sub

#End Region

End Class
