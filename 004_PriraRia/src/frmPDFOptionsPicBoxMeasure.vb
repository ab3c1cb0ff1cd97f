' Shows a modal dialog that loads the PDF held in the shared memory stream, lets the user draw a
' measure line of known length on the current page, and on OK writes that page's image, its page
' number and a metres-per-unit scale factor back to shared globals. MyDisplay is the entry point.
' It seeds the measure control from the globals, shows the form modally, then reads the outcome
' from mvarCancelPressed, which OK, Cancel and Escape set before hiding the form. Any failure
' during the call reaches the caller as clsPDFFileLoadErrorException.
Imports O2S.Components.PDFView4NET
Imports System.Text

Public Class frmPDFOptionsPicBoxMeasure

    Dim mvarPDFLoadSuccess As Boolean = False
    ''' <summary>
    ''' Starts True, and only a successful OK sets it False, so that is the only way MyDisplay
    ''' accepts the result.
    ''' </summary>
    Dim mvarCancelPressed As Boolean = True

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'UPGRADE_ISSUE: The StartUpPosition property was not upgraded. If a centered startup position is desired, set the StartPosition of the form. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E168778B-D5E9-49CB-A024-C7BF64EB19CD"'

        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent


    End Sub

    Private Sub frmPDFOptionsPicBoxMeasure_KeyUp(ByVal sender As Object, _
                                             ByVal e As System.Windows.Forms.KeyEventArgs) _
                                             Handles Me.KeyUp
        HandleKeyUp(e)
    End Sub

    Private Sub frmPDFOptionsPicBoxMeasure_Resize(ByVal sender As Object, _
                                              ByVal e As System.EventArgs) _
                                              Handles Me.Resize
        Dim lFormMiddle As Integer
        ' Centres the two buttons about the middle of the picture box, each 50 pixels from the
        ' centre line. For example, Left 10 and Width 600 give a middle of 310, so OK ends at 260
        ' and Cancel starts at 360.
        lFormMiddle = ctlPDFPictureBoxMeasure.Left + (ctlPDFPictureBoxMeasure.Width / 2)
        cmdOK.Left = lFormMiddle - cmdOK.Width - 50
        cmdCancel.Left = lFormMiddle + 50
    End Sub

    Private Sub HandleKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Escape works in two stages: while a measure line is being drawn it only aborts that
        ' line, and otherwise it closes the dialog as a cancel.
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ctlPDFPictureBoxMeasure.MeasureInProgress Then
                ctlPDFPictureBoxMeasure.CancelMeasure()
            Else
                mvarCancelPressed = True
                Me.Hide()
            End If
        End If
    End Sub

    Function MyDisplay(ByVal pOwner As System.Windows.Forms.IWin32Window) As Boolean

        Dim lReturnValue As Boolean = False
        Dim lPDFDocument As PDFDocument = Nothing

        ' Reset on every call so that a previous successful load does not carry over.
        mvarPDFLoadSuccess = False


        Me.Icon = basMain.g_MainForm.Icon

        Try
            ' Rewinds the shared stream so the load reads the whole document, wherever an earlier
            ' reader left the position.
            g_PDFDocumentMemoryStream.Seek(0, System.IO.SeekOrigin.Begin)
            lPDFDocument = New PDFDocument
            LicensePDFView4NET(lPDFDocument)
            lPDFDocument.Load(g_PDFDocumentMemoryStream)
            mvarPDFLoadSuccess = True


            If mvarPDFLoadSuccess Then

                ' Seeds the control with the measure saved from the last accepted run, so
                ' reopening the dialog shows the earlier line and length.
                ctlPDFPictureBoxMeasure.PDFDocument = lPDFDocument
                ctlPDFPictureBoxMeasure.MeasureStartPicPoint = g_PDFDocumentMeasureStartPicPoint
                ctlPDFPictureBoxMeasure.MeasureEndPicPoint = g_PDFDocumentMeasureEndPicPoint

                ctlPDFPictureBoxMeasure.MeasureDone = g_PDFDocumentMeasureDone
                ctlPDFPictureBoxMeasure.MeasureLengthInMetres = CSng(g_PDFDocumentMeasureUnitLengthInMetres)


                ctlPDFPictureBoxMeasure.ZoomExtents()
                ' Blocks while the form is shown modally; OK, Cancel and Escape end it by hiding
                ' the form.
                ShowDialogWithDoEventsAfterwards(Me, pOwner)

                If mvarCancelPressed = False Then
                    'UPGRADE_NOTE: Object g_PDFDocumentSelectedPageImage may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
                    If Not g_PDFDocumentSelectedPageImage Is Nothing Then
                        ' The previously accepted image is disposed before the control's current
                        ' image replaces it, so from here on the global holds only the new one.
                        g_PDFDocumentSelectedPageImage.Dispose()
                    End If
                    g_PDFDocumentSelectedPageImage = Nothing
                    'UPGRADE_WARNING: Couldn't resolve default property of object ctlPDFPictureBoxMeasure.CurrentPageImage. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object g_PDFDocumentSelectedPageImage. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    g_PDFDocumentSelectedPageImage = ctlPDFPictureBoxMeasure.CurrentPageImage
                    g_PDFDocumentSelectedPageNumber = ctlPDFPictureBoxMeasure.CurrentPageNumber


                    Dim lPDFDocumentMeasureLengthInMetres As Double
                    Dim lPDFDocumentMeasureLengthInPDFCoords As Double

                    lPDFDocumentMeasureLengthInMetres = ctlPDFPictureBoxMeasure.MeasureLengthInMetres

                    ' The scale factor is metres per unit of picture distance. A line from (0,0)
                    ' to (30,40) is 50 units long, so a 10-metre measure gives 0.2.
                    lPDFDocumentMeasureLengthInPDFCoords = CalcMeasureLength(ctlPDFPictureBoxMeasure.MeasureStartPicPoint, ctlPDFPictureBoxMeasure.MeasureEndPicPoint)
                    g_PDFDocumentSelectedPageScaleFactor = Div(lPDFDocumentMeasureLengthInMetres, lPDFDocumentMeasureLengthInPDFCoords)

                    g_PDFDocumentMeasureStartPicPoint = ctlPDFPictureBoxMeasure.MeasureStartPicPoint
                    g_PDFDocumentMeasureEndPicPoint = ctlPDFPictureBoxMeasure.MeasureEndPicPoint
                    g_PDFDocumentMeasureDone = ctlPDFPictureBoxMeasure.MeasureDone
                    g_PDFDocumentMeasureUnitLengthInMetres = ctlPDFPictureBoxMeasure.MeasureLengthInMetres
                    lReturnValue = True
                Else
                    lReturnValue = False
                    ' On cancel the control discards the page image it rendered, because no global
                    ' takes it over.
                    Me.ctlPDFPictureBoxMeasure.CleanUpCurrentPageImage()
                End If
                ' Detaches the document from the control before the document is closed in Finally.
                ctlPDFPictureBoxMeasure.PDFDocument = Nothing
            Else
                lReturnValue = False
            End If

            MyDisplay = lReturnValue
        Catch ex As Exception
            ' Every exception raised in the block, not only a load failure, is rethrown wrapped
            ' with the PDF file name.
            Throw New clsPDFFileLoadErrorException(g_PDFDocumentFileName, ex)
        Finally
            If Not lPDFDocument Is Nothing Then


                lPDFDocument.Close()
            End If
            'UPGRADE_NOTE: Object lPDFDocument may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
            lPDFDocument = Nothing
        End Try

    End Function

    Private Function CalcMeasureLength(ByVal pStartPicPoint As PointF, _
                                   ByVal pEndPicPoint As PointF) As Double
        Dim lMeasureLength As Double

        ' Straight-line Euclidean distance between the two points, in the control's picture
        ' coordinates.
        lMeasureLength = System.Math.Sqrt((pStartPicPoint.X - pEndPicPoint.X) ^ 2 + (pStartPicPoint.Y - pEndPicPoint.Y) ^ 2)

        CalcMeasureLength = lMeasureLength
    End Function


    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, _
                                ByVal eventArgs As System.EventArgs) _
                                Handles cmdCancel.Click
        mvarCancelPressed = True
        Me.Hide()
    End Sub


    Private Sub cmdOK_Click(ByVal eventSender As System.Object, _
                            ByVal eventArgs As System.EventArgs) _
                            Handles cmdOK.Click

        Dim lMessage As String
        Dim lReturnMessage As New StringBuilder
        Dim lDistInMetres As Double
        Dim lMsgString As String

        ' Every check runs and appends its message, so the user sees all problems together in one
        ' message box.
        If ctlPDFPictureBoxMeasure.CurrentPageImage Is Nothing Then
            lReturnMessage.Append("An error occured during converting the current page of the PDF to an image.")
            lReturnMessage.Append(vbCrLf.ToString)
            lReturnMessage.Append("There is no image for current page of the PDF available for import.")
            lReturnMessage.Append(vbCrLf.ToString)
        End If

        If ctlPDFPictureBoxMeasure.MeasureDone = False Then
            lReturnMessage.Append("Please add a measure unit.")
            lReturnMessage.Append(vbCrLf.ToString)
        End If

        lDistInMetres = ctlPDFPictureBoxMeasure.MeasureLengthInMetres

        ' A zero length would give a zero scale factor in MyDisplay, so it is rejected here.
        If lDistInMetres = 0 Then
            lReturnMessage.Append("Please enter the length of the measure unit in metres.")
            lReturnMessage.Append(vbCrLf.ToString)
        End If


        ' Trim drops the trailing line break, and an empty result means every check passed.
        lMsgString = lReturnMessage.ToString.Trim
        If lMsgString.Length > 0 Then

            lMessage = lMsgString
            MsgBox(lMessage, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
            ' The dialog stays open so the user can correct the measure.
            Exit Sub
        Else

            ' This is the only path that marks the dialog as accepted.
            mvarCancelPressed = False
            Me.Hide()

        End If


    End Sub


End Class
