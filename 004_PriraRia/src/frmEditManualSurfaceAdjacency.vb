Public Class frmEditManualSurfaceAdjacency
    ' This form must be initialised via a call to either the Initialise for SurfacePart or 
    ' Initialise for Face.  Depending on whether or not it is called to edit a SurfacePart
    ' or a Surface Face.

    ' It required a Face object or Surface PartFace to populate its variables from.  Once the user
    ' has made adjustments, it will populate back the class with the new parameters.
#Region "Dimension Variables"
    Private Enum eEditManualSurfaceAdjacencyMode
        Face
        SurfacePart
    End Enum

    Private m_Mode As eEditManualSurfaceAdjacencyMode = eEditManualSurfaceAdjacencyMode.Face

    Private m_cFace As clsFace = Nothing
    Private m_cSurfacePart As clsSurfacePart = Nothing
    Private m_cSurface As clsSurface = Nothing

#End Region
#Region "Public Methods"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Replaces the help file name fixed in the designer with the one returned by
        ' basGlobal.GetHelpNamespace.
        HelpProvider1.HelpNamespace = basGlobal.GetHelpNamespace
    End Sub
    Public Sub Initialise(ByVal cFace As clsFace, ByVal pSurface As clsSurface)

        ' The mode must be set before PopulateSettingsFromClass, whose Select Case reads it to
        ' pick the object to load from.
        Me.m_Mode = eEditManualSurfaceAdjacencyMode.Face
        Me.m_cFace = cFace
        Me.m_cSurface = pSurface
        PopulateSettingsFromClass()

    End Sub
    Public Sub Initialise(ByVal cSurfacePart As clsSurfacePart)

        ' In this mode only m_cSurfacePart is read and written; m_cFace is left as it was.
        Me.m_Mode = eEditManualSurfaceAdjacencyMode.SurfacePart
        Me.m_cSurfacePart = cSurfacePart
        PopulateSettingsFromClass()

    End Sub
#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Only the total is checked here. The four Decimal values are summed, so exactly 100 passes
    ''' (e.g. 40 + 30 + 20 + 10) while 40 + 30 + 20 + 10.0001 is rejected.
    ''' </summary>
    Private Function AreSettingsValid() As Boolean
        ' Make sure all settings are valid.
        If nudGroundPercentage.Value + nudConditionedPercentage.Value + nudUnheatedPercentage.Value + nudStrongVentilationPercentage.Value > 100 Then
            Call ReportInformation("Percentages combined cannot add up to more than 100.", Nothing)
            Return False
        End If

        Return True
    End Function
    Private Function PopulateClassFromSettings() As Boolean
        ' Populates the structures in accordance with the settings in the form.
        ' Returns TRUE if successful

        If Not AreSettingsValid() Then Return False

        ' Validation has already passed, so a rejected total never writes a partial set of values
        ' to the object.
        Select Case m_Mode
            Case eEditManualSurfaceAdjacencyMode.Face
                ' CSng narrows the four-decimal Decimal to Single, so a value read back may differ
                ' slightly in its last digits.
                m_cFace.GroundPercentage = CSng(Me.nudGroundPercentage.Value)
                m_cFace.ConditionedPercentage = CSng(Me.nudConditionedPercentage.Value)
                m_cFace.UnheatedPercentage = CSng(Me.nudUnheatedPercentage.Value)
                m_cFace.StrongVentilationPercentage = CSng(Me.nudStrongVentilationPercentage.Value)

            Case eEditManualSurfaceAdjacencyMode.SurfacePart
                m_cSurfacePart.SurfacePartFaceData.GroundPercentageSurfacePart = CSng(Me.nudGroundPercentage.Value)
                m_cSurfacePart.SurfacePartFaceData.ConditionedPercentageSurfacePart = CSng(Me.nudConditionedPercentage.Value)
                m_cSurfacePart.SurfacePartFaceData.UnheatedPercentageSurfacePart = CSng(Me.nudUnheatedPercentage.Value)
                m_cSurfacePart.SurfacePartFaceData.StrongVentilationPercentageSurfacePart = CSng(Me.nudStrongVentilationPercentage.Value)

        End Select

        Return True

    End Function
    Private Sub PopulateSettingsFromClass()
        ' Populates the settings in the form in accordance with the structures in the program

        Select Case m_Mode
            Case eEditManualSurfaceAdjacencyMode.Face
                Me.nudGroundPercentage.Value = CDec(m_cFace.GroundPercentage)
                Me.nudConditionedPercentage.Value = CDec(m_cFace.ConditionedPercentage)
                Me.nudUnheatedPercentage.Value = CDec(m_cFace.UnheatedPercentage)
                Me.nudStrongVentilationPercentage.Value = CDec(m_cFace.StrongVentilationPercentage)

            Case eEditManualSurfaceAdjacencyMode.SurfacePart
                Me.nudGroundPercentage.Value = CDec(m_cSurfacePart.SurfacePartFaceData.GroundPercentageSurfacePart)
                Me.nudConditionedPercentage.Value = CDec(m_cSurfacePart.SurfacePartFaceData.ConditionedPercentageSurfacePart)
                Me.nudUnheatedPercentage.Value = CDec(m_cSurfacePart.SurfacePartFaceData.UnheatedPercentageSurfacePart)
                Me.nudStrongVentilationPercentage.Value = CDec(m_cSurfacePart.SurfacePartFaceData.StrongVentilationPercentageSurfacePart)

        End Select

    End Sub

#End Region
#Region "Handles"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            ' When validation fails the dialog stays open and Tag is not changed.
            If PopulateClassFromSettings() = True Then
                ' The caller tells OK from Cancel by Tag. Hide rather than Close keeps the form
                ' and its Tag readable after the dialog returns.
                Me.Tag = "OK"
                Me.Hide()
            End If

        Catch ex As Exception
            Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Tag = "Cancel"
            Me.Hide()
        Catch ex As Exception
            Call ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region

End Class
