''' <summary>
''' Edits an adjacency list through the ctlPerimeterLength1 control, either for a face of a surface
''' or for a surface part. One of the two Initialise overloads must run before the form is shown; it
''' records the mode, picks the adjacency list and loads it into the control. OK validates the
''' input, transfers it back and sets Tag to "OK". Cancel sets Tag to "Cancel" and has the control
''' revert to its backup.
''' </summary>
Public Class frmPerimeterLength


    Private m_AdjacencyList As clsAdjacencyList = Nothing

    Private Enum eEditMode
        Face
        SurfacePart
    End Enum
    Private m_Mode As eEditMode = eEditMode.Face
    Private m_cFace As clsFace = Nothing
    Private m_cSurfacePart As clsSurfacePart = Nothing
    Private m_cSurface As clsSurface = Nothing

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Public Sub Initialise(ByVal cFace As clsFace, ByVal pSurface As clsSurface, ByVal pTitleText As String)

        m_Mode = eEditMode.Face

        m_cFace = cFace
        m_cSurface = pSurface

        ' In face mode the list comes from the surface passed in, not from the face.
        m_AdjacencyList = pSurface.AdjacenciesForThisSurfaceFromZoneNotSavedExtra

        Me.Text = pTitleText

        PopulateSettingsFromClass()

    End Sub

    Public Sub Initialise(ByVal cSurfacePart As clsSurfacePart, ByVal pTitleText As String)

        m_Mode = eEditMode.SurfacePart

        m_cSurfacePart = cSurfacePart

        m_AdjacencyList = m_cSurfacePart.AdjacenciesForThisSurfacePart

        Me.Text = pTitleText

        PopulateSettingsFromClass()
    End Sub

    Private Function AreSettingsValid() As Boolean

        Dim lErrorMessage As String
        lErrorMessage = ""

        If Not ctlPerimeterLength1.ValidateControl(lErrorMessage) Then

            ReportInformation(lErrorMessage, Nothing)
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns False without transferring anything when validation fails, so the dialog stays open
    ''' for correction.
    ''' </summary>
    Private Function PopulateClassFromSettings() As Boolean

        If AreSettingsValid() = False Then
            Return False
        End If

        ctlPerimeterLength1.TransferToClass()

        PopulateClassFromSettings = True

    End Function

    Private Sub PopulateSettingsFromClass()

        ctlPerimeterLength1.Init(m_AdjacencyList)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try
            If PopulateClassFromSettings() Then
                ' Tag tells OK apart from Cancel once the form is hidden rather than closed.
                Me.Tag = "OK"
                Me.Hide()
            End If

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try
            Me.Tag = "Cancel"
            Me.Hide()
            ' Runs after Hide, so the control reverts its values while the dialog is already out
            ' of view.
            Me.ctlPerimeterLength1.RevertToBackup()

        Catch ex As Exception

            ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)

        End Try

    End Sub

End Class
