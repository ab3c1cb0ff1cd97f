''' <summary>
''' Wraps an orientation enum value so it can sit in a combo box as an item. The value is kept for
''' reading back through OrientationSBEM. ToString supplies the text the combo displays, which
''' MapOrientationSBEMToString produces from that value.
''' </summary>
Class clsOrientationSBEMComboEntry

#Region "Variables Attached to Form"
    ' ###############################################################
    Private m_OrientationSBEM As eOrientationSBEM

    ' ###############################################################
#End Region

    ' ###############################################################
    ' ###############################################################
    ' ###############################################################
    ' ###############################################################

#Region "Init"
    Public Sub New(ByVal pOrientationSBEM As eOrientationSBEM)
        Me.m_OrientationSBEM = pOrientationSBEM
    End Sub

    ReadOnly Property OrientationSBEM() As eOrientationSBEM
        Get
            Return m_OrientationSBEM
        End Get
    End Property

    ''' <summary>
    ''' The name is mapped again on each call rather than cached, so it always reflects
    ''' MapOrientationSBEMToString.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim OrientationName As String
        OrientationName = MapOrientationSBEMToString(m_OrientationSBEM)
        Return OrientationName

    End Function


#End Region

    ' ###############################################################
    ' ###############################################################
    ' ###############################################################
    ' ###############################################################


End Class
