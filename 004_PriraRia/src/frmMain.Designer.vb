Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
                If Not m_PlanTransforms Is Nothing Then
                    m_PlanTransforms.Dispose()
                End If
                m_PlanTransforms = Nothing
                If Not m_LeftTransforms Is Nothing Then
                    m_LeftTransforms.Dispose()
                End If
                m_LeftTransforms = Nothing
                If Not m_FrontTransforms Is Nothing Then
                    m_FrontTransforms.Dispose()
                End If
                m_FrontTransforms = Nothing
                If Not m_RightTransforms Is Nothing Then
                    m_RightTransforms.Dispose()
                End If
                m_RightTransforms = Nothing
                If Not m_BackTransforms Is Nothing Then
                    m_BackTransforms.Dispose()
                End If
                m_BackTransforms = Nothing
                If Not m_gPathSelectNetRubberBand Is Nothing Then
                    m_gPathSelectNetRubberBand.Dispose()
                End If
                m_gPathSelectNetRubberBand = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
