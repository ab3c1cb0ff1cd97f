''' <summary>
''' Display labels the form, fills grid1 with the face's points through FacePointsFillFlexCellGrid,
''' then hands itself to ShowDialogWithDoEventsAfterwards with the owner; OK hides it.
''' </summary>
Public Class frmReportVerticesOfFace

    Public Sub Display( _
                       ByVal pCaption As String, _
                       ByVal pTopic As String, _
                       ByVal cFace As clsFace, _
                       ByVal cPolyhedron As clsPolyhedron, _
                       ByVal pOwner As System.Windows.Forms.IWin32Window _
                       )
        Text = pCaption
        lblTopic.Text = pTopic
        ' The grid is filled before the form is shown, so it opens already populated.
        FacePointsFillFlexCellGrid(grid1, cFace, cPolyhedron)
        ShowDialogWithDoEventsAfterwards(Me, pOwner)
    End Sub

#Region " Handle command buttons "

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Hide does not dispose the form, so the same instance can be shown again through Display.
        Hide()
    End Sub

#End Region

End Class
