''' <summary>
''' Information about the reference database the program runs on: the tables that the program's
''' database links in from the reference files, each with the file it comes from. frmMain keeps
''' one, and AboutBox adds this list to the setup data it shows.
''' </summary>
Public Class clsInfoChecker

    Public Function GetListOfReferenceTables() As String
        Dim sbList As New System.Text.StringBuilder
        Dim cat As ADOX.Catalog = New ADOX.Catalog
        Dim cnn As ADODB.Connection = New ADODB.Connection

        Try
            cnn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & basGlobal.SBEM_FOLDER & "\" & basGlobal.iSBEM_DATABASE_NAME & ".mdb;Jet OLEDB:Engine Type=4;", "", "", -1)
            cat.ActiveConnection = cnn
            sbList.Append("Reference tables:" & vbNewLine)
            For Each pTable As ADOX.Table In cat.Tables
                If pTable.Type = "LINK" Then
                    sbList.Append(pTable.Name & " - " & CStr(pTable.Properties("Jet OLEDB:Link Datasource").Value) & vbNewLine)
                End If
            Next
        Catch ex As Exception
            sbList.Append("The reference tables could not be read: " & ex.Message & vbNewLine)
        Finally
            If (cnn.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then
                cnn.Close()
            End If
        End Try

        GetListOfReferenceTables = sbList.ToString()
    End Function

End Class
