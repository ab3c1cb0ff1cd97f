Public Class frmMergeZone

   Private m_cZone As clsZone

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()
      HelpProvider1.HelpNamespace = GetHelpNamespace()
      'Add any initialization after the InitializeComponent() call

   End Sub

   ''' <summary>
   ''' Lists only adjacent zones in the current layer, and pre-ticks a zone already merged with
   ''' m_cZone in either direction.
   ''' </summary>
   Public Sub Initialise(ByVal cZone As clsZone)

      Try
         m_cZone = cZone

         lblSelectZones.ResetText()
         lblSelectZones.Text = "Select Zone to Merge with " & m_cZone.Name & _
         ". Please note that you can only select one zone at a time to merge with."

         Dim listAdjacentZones As ArrayList = m_cZone.GetVeryCloseAdjacentZones()
         Dim index As Integer

         For index = 0 To listAdjacentZones.Count - 1
            If CurrentLayer.Zones.Contains(FindZone(CStr(listAdjacentZones.Item(index)))) Then

               'm_cZone is already merged so select the master zone in the listbox as checked
               If FindZone(CStr(listAdjacentZones.Item(index))).MasterZone = m_cZone.Name Or _
               m_cZone.MasterZone = listAdjacentZones.Item(index) Then
                  lstAdjacentZones.Items.Add(listAdjacentZones.Item(index), True)
               Else
                  lstAdjacentZones.Items.Add(listAdjacentZones.Item(index))
               End If
            End If

         Next

      Catch ex As Exception
         ReportError(ex)
      End Try

   End Sub


   Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
      Dim checkedItem As String = ""
      Dim index As Integer
      Dim cZone As clsZone
      Dim sMasterofSelectedZones As String = ""

      Try
         ' More than one ticked zone is refused, and the dialog stays open so the user can untick.
         If lstAdjacentZones.CheckedItems.Count > 1 Then
            ReportInformation("You can only select one zone at a time to merge with.")
            Exit Sub
         End If

         ' Finds the master of the ticked zone: the zone itself if it is a MASTER, otherwise the
         ' master it already names.
         For Each checkedItem In lstAdjacentZones.CheckedItems

            cZone = FindZone(CStr(checkedItem))
            If cZone.ZoneType = eZoneType.MASTER Then
               sMasterofSelectedZones = cZone.Name
            Else
               If cZone.MasterZone <> "" Then
                  sMasterofSelectedZones = cZone.MasterZone
               End If
            End If
         Next

         For index = 0 To lstAdjacentZones.CheckedItems.Count - 1 'if item is checked then loop
               checkedItem = lstAdjacentZones.CheckedItems(index)

               cZone = FindZone(CStr(checkedItem))
               'if value selected is NOTMERGED (not the master)
               'these first checks mean you can add a new zone to be merged with.
               'Finally set the new NOTMERGED zone to be a SLAVE
               If cZone.ZoneType = eZoneType.NOTMERGED Then
                  If sMasterofSelectedZones = "" Then
                     cZone.ZoneType = eZoneType.SLAVE
                     m_cZone.ZoneType = eZoneType.MASTER
                     cZone.MasterZone = m_cZone.Name
                  Else
                     cZone.ZoneType = eZoneType.SLAVE
                     'just because a master is checked and the other is not merged this does not make the 
                     'original select one a master i.e. m_cz donesn't become master
                     m_cZone.ZoneType = eZoneType.SLAVE
                     m_cZone.MasterZone = sMasterofSelectedZones
                     cZone.MasterZone = sMasterofSelectedZones
                  End If
               Else
                  ' m_cZone joins the ticked slave's master rather than the slave itself.
                  If cZone.ZoneType = eZoneType.SLAVE Then
               'and for a slave to be a slave of another slave see code in Zone Selection.
                     m_cZone.ZoneType = eZoneType.SLAVE
                     m_cZone.MasterZone = sMasterofSelectedZones
                  Else
               'if value selected is MASTER (i.e. A Master does not become Notmerged) m_cZone
               'becomes a SLAVE of it by assigning the selected zone's name as the master Name
                     If cZone.ZoneType = eZoneType.MASTER Then
                        m_cZone.ZoneType = eZoneType.SLAVE
                        m_cZone.MasterZone = cZone.Name
                     Else
                        ' Any other type on the ticked zone resets it to NOTMERGED.
                        cZone.ZoneType = eZoneType.NOTMERGED
                        cZone.MasterZone = ""
                     End If
                  End If
               End If
            Next

            ' Nothing ticked means every zone was unticked, so m_cZone is left unmerged.
            If lstAdjacentZones.CheckedItems.Count = 0 Then
               m_cZone.ZoneType = eZoneType.NOTMERGED
               m_cZone.MasterZone = ""
               For index = 0 To lstAdjacentZones.Items.Count - 1
                  cZone = FindZone(CStr(lstAdjacentZones.Items(index)))
                  If cZone.MasterZone = m_cZone.Name Then
                     cZone.ZoneType = eZoneType.NOTMERGED
                     cZone.MasterZone = ""
                  End If
               Next
            End If
         ' Closes only when no error was raised; after an error the dialog remains open.
         Me.Close()

      Catch ex As Exception
         ReportError(ex)
      End Try

   End Sub

   ''' <summary>
   ''' Leaves every zone as it was.
   ''' </summary>
   Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
      Me.Close()
   End Sub

End Class
