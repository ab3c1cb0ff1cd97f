' Lets the user draw a measure line on a picture and enter its real length in metres, then works
' out a scale factor from metres to picture units. MyDisplay copies the saved global measure state
' into the measuring picture control, zooms to the full picture and shows the form through
' ShowDialogWithDoEventsAfterwards. After that call returns, it reads the cancel flag. The OK and
' Cancel buttons and the Escape key set that flag and hide the form. On OK, the scale factor and
' the measure state are written back to the globals.
Imports System.Windows.Forms

Public Class frmPictureOptions

    ''' <summary>
    ''' Read by MyDisplay once the dialog returns. Only cmdOK_Click sets it to False, and only after
    ''' its checks pass.
    ''' </summary>
    Private mvarCancelPressed As Boolean = True

    Public Sub New()
        Me.InitializeComponent()
        Me.StartPosition = FormStartPosition.CenterParent

    End Sub

    Private Sub frmPictureOptions_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        Me.HandleKeyUp(e)

    End Sub

    Private Sub frmPictureOptions_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim mid As Integer

        'Center the buttons.
        mid = Me.ctlPictureBoxMeasure.Left + (Me.ctlPictureBoxMeasure.Width / 2)

        ' The buttons sit on either side of the control's horizontal midpoint, 100 pixels apart.
        ' For example, if the control has Left 10 and Width 400, mid is 210 and Cancel starts at
        ' 260. OK then ends at 160.
        Me.cmdOK.Left = mid - Me.cmdOK.Width - 50
        Me.cmdCancel.Left = mid + 50

    End Sub
    Private Sub HandleKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Escape first abandons a measure that is still being drawn. Only an Escape with no
        ' measure in progress cancels the whole dialog.
        If e.KeyCode = Keys.Escape Then
            If Me.ctlPictureBoxMeasure.MeasureInProgress Then
                Me.ctlPictureBoxMeasure.CancelMeasure()
            Else
                Me.mvarCancelPressed = True
                Me.Hide()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Initialise the scale to metres factor. Default the unit length to that obtained through measuring a unit.
    ''' </summary>
    ''' <returns>Boolean (True if OK or False if Cancel pressed.</returns>
    Public Function MyDisplay(ByVal pOwner As System.Windows.Forms.IWin32Window) As Boolean
        Dim mvarReturn As Boolean = False
        Dim mvarMeasureLength As Double
        Dim mvarCalcMeasureLength As Double

        ' Restores the previous measure line and length, so the user can adjust them rather than
        ' start again.
        Me.Icon = basMain.g_MainForm.Icon

        'Set values back on form.
        Me.ctlPictureBoxMeasure.Image = g_Picture
        Me.ctlPictureBoxMeasure.MeasureStartPicPoint = g_PictureMeasureStartPicPoint
        Me.ctlPictureBoxMeasure.MeasureEndPicPoint = g_PictureMeasureEndPicPoint
        Me.ctlPictureBoxMeasure.MeasureDone = g_PictureMeasureDone
        Me.ctlPictureBoxMeasure.MeasureLengthInMetres = g_PictureMeasureUnitLengthInMetres

        'Show the picture zoomed to the full area.
        Me.ctlPictureBoxMeasure.ZoomExtents()

        ShowDialogWithDoEventsAfterwards(Me, pOwner)

        ' The scale factor is metres per picture unit. For example, a length of 5 metres with a
        ' line from (0,0) to (30,40) gives 5 / 50 = 0.1.
        If Not Me.mvarCancelPressed Then
            mvarMeasureLength = Me.ctlPictureBoxMeasure.MeasureLengthInMetres
            mvarCalcMeasureLength = CalcMeasureLength(Me.ctlPictureBoxMeasure.MeasureStartPicPoint, Me.ctlPictureBoxMeasure.MeasureEndPicPoint)

            g_PictureScaleFactor = Div(mvarMeasureLength, mvarCalcMeasureLength)

            g_PictureMeasureStartPicPoint = Me.ctlPictureBoxMeasure.MeasureStartPicPoint
            g_PictureMeasureEndPicPoint = Me.ctlPictureBoxMeasure.MeasureEndPicPoint
            g_PictureMeasureDone = Me.ctlPictureBoxMeasure.MeasureDone
            g_PictureMeasureUnitLengthInMetres = Me.ctlPictureBoxMeasure.MeasureLengthInMetres

            mvarReturn = True
        Else
            mvarReturn = False
        End If

        ' Detaches the picture from the control once the dialog has finished, whether it was
        ' confirmed or cancelled.
        Me.ctlPictureBoxMeasure.Image = Nothing

        MyDisplay = mvarReturn

    End Function
    ''' <summary>
    ''' Returns the straight-line distance between the two points in picture coordinates.
    ''' </summary>
    Private Function CalcMeasureLength(ByVal pStartPicPoint As PointF, ByVal pEndPicPoint As PointF) As Double
        Dim mvarLength As Double
        'Calculate the length of the line between these 2 pic points.

        mvarLength = Math.Sqrt((pStartPicPoint.X - pEndPicPoint.X) ^ 2 + (pStartPicPoint.Y - pEndPicPoint.Y) ^ 2)

        CalcMeasureLength = mvarLength

    End Function

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.mvarCancelPressed = True
        Me.Hide()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim mvarMeasureLength As Double
        Dim mvarMsg As String
        Dim messages As New Text.StringBuilder

        'Ensure a measure unit has been put into the picture, and the user has typed in it's length.

        If Not Me.ctlPictureBoxMeasure.MeasureDone Then
            'Must add a measure unit.
            messages.Append("Please add a measure unit.")
            messages.Append(vbCrLf.ToString)
        End If

        mvarMeasureLength = Me.ctlPictureBoxMeasure.MeasureLengthInMetres

        ' Both checks run before anything is shown, so the user sees every problem in one message
        ' box. Only an exact zero counts as a missing length.
        If mvarMeasureLength = 0 Then
            messages.Append("Please enter the length of the measure unit in metres.")
            messages.Append(vbCrLf.ToString)
        End If

        ' Trim removes the trailing line break added after the last message. An empty result means
        ' both checks passed.
        mvarMsg = messages.ToString.Trim

        If mvarMsg.Length > 0 Then
            MsgBox(mvarMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Me.mvarCancelPressed = False
        Me.Hide()

    End Sub

End Class
