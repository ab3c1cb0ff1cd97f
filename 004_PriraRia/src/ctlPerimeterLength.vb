''' <summary>
''' A user control that edits five perimeter lengths of one adjacency list (exterior, strongly
''' ventilated, unheated, conditioned, underground) through five matching views. Init must run
''' first: it binds each view to its property, enables a view only when the list has that adjacency,
''' and keeps a backup clone. TransferFromClass and TransferToClass move values between views and
''' list, ValidateControl checks them, and RevertToBackup restores the list's non-adjacency
''' properties from the clone.
''' </summary>
Public Class ctlPerimeterLength

    Private m_AdjacencyList As clsAdjacencyList = Nothing
    ''' <summary>
    ''' Snapshot taken in Init, read only by RevertToBackup to undo edits made through this control.
    ''' </summary>
    Private m_BackupAdjacencyList As clsAdjacencyList = Nothing


    Public Sub Init(ByRef pAdjacencyList As clsAdjacencyList)
        m_AdjacencyList = pAdjacencyList
        ' The clone is taken before any view can write to the list, so it holds the values as they
        ' were on entry.
        m_BackupAdjacencyList = m_AdjacencyList.CloneWithoutAdjacencies

        Me.vwuPerimeterLengthExterior.Init(Me.m_AdjacencyList.PerimeterLengthExterior)
        Me.vwuPerimeterLengthStronglyVentilated.Init(Me.m_AdjacencyList.PerimeterLengthStronglyVentilated)
        Me.vwuPerimeterLengthUnheated.Init(Me.m_AdjacencyList.PerimeterLengthUnheated)
        Me.vwuPerimeterLengthConditioned.Init(Me.m_AdjacencyList.PerimeterLengthConditioned)
        Me.vwuPerimeterLengthUnderground.Init(Me.m_AdjacencyList.PerimeterLengthUnderground)

        ' Each view's Enabled state follows whether the list is adjacent to that kind of space.
        Me.vwuPerimeterLengthExterior.Enabled = pAdjacencyList.IsAdjacentToExterior
        Me.vwuPerimeterLengthStronglyVentilated.Enabled = pAdjacencyList.IsAdjacentToStronglyVentilated
        Me.vwuPerimeterLengthUnheated.Enabled = pAdjacencyList.IsAdjacentToUnheated
        Me.vwuPerimeterLengthConditioned.Enabled = pAdjacencyList.IsAdjacentToConditioned
        Me.vwuPerimeterLengthUnderground.Enabled = pAdjacencyList.IsAdjacentToUnderground
    End Sub


    Public Sub RevertToBackup()
        Me.m_AdjacencyList.CopyPropertiesWithoutAdjacenciesFrom(Me.m_BackupAdjacencyList)
    End Sub
    Public Sub TransferFromClass()
        Me.vwuPerimeterLengthExterior.TransferFromClass(True)
        Me.vwuPerimeterLengthStronglyVentilated.TransferFromClass(True)
        Me.vwuPerimeterLengthUnheated.TransferFromClass(True)
        Me.vwuPerimeterLengthConditioned.TransferFromClass(True)
        Me.vwuPerimeterLengthUnderground.TransferFromClass(True)
    End Sub
    Public Sub TransferToClass()
        Me.vwuPerimeterLengthExterior.TransferToClass()
        Me.vwuPerimeterLengthStronglyVentilated.TransferToClass()
        Me.vwuPerimeterLengthUnheated.TransferToClass()
        Me.vwuPerimeterLengthConditioned.TransferToClass()
        Me.vwuPerimeterLengthUnderground.TransferToClass()
    End Sub
    Public Function ValidateControl(ByRef pOutMsg As String) As Boolean
        ' Views are checked in a fixed order and the first failure returns at once, so pOutMsg
        ' carries only that view's message.
        If Not Me.vwuPerimeterLengthExterior.ValidateControl(pOutMsg) Then Return False
        If Not Me.vwuPerimeterLengthStronglyVentilated.ValidateControl(pOutMsg) Then Return False
        If Not Me.vwuPerimeterLengthUnheated.ValidateControl(pOutMsg) Then Return False
        If Not Me.vwuPerimeterLengthConditioned.ValidateControl(pOutMsg) Then Return False
        If Not Me.vwuPerimeterLengthUnderground.ValidateControl(pOutMsg) Then Return False
        Return True
    End Function

    Private Sub btnResetAllToNoOveride_Click(sender As Object, e As System.EventArgs) Handles btnResetAllToNoOveride.Click
        Me.vwuPerimeterLengthExterior.SetValueUseDefault()
        Me.vwuPerimeterLengthStronglyVentilated.SetValueUseDefault()
        Me.vwuPerimeterLengthUnheated.SetValueUseDefault()
        Me.vwuPerimeterLengthConditioned.SetValueUseDefault()
        Me.vwuPerimeterLengthUnderground.SetValueUseDefault()

        ' Reloads every view from the list after the reset so the displayed values match it.
        Me.TransferFromClass()
    End Sub
End Class
