' Looks up HVAC and zone defaults in the iSBEM database for the zone and HVAC settings UI. Display
' codes (COD) are turned into numeric IDs, either from the cached m_DataSet_* tables (each filled
' by its Fill_DataSet_* call just before it is read) or from ad hoc GetData queries. Those IDs are
' then joined into WHERE clauses against the efficiency tables. The heating, cooling and
' auxiliary-energy lookups try a match that includes the pack chiller filters first, then retry
' once with those filters set to Is Null. Zone helpers go from a zone or dialog selection to its
' HVAC name, then to clsHVACType, then to a system type ID, and then read a flag for that system
' type.
Imports PriraRia.basMain
Imports PriraRia.basDialogs
Imports PriraRia.basRevit
Imports PriraRia.basGlobal
Imports PriraRia.basUnits
Imports System.Data.OleDb
Imports System.IO.Path
Imports C1.C1Zip

Partial Module basDatabase
#Region "iSBEM Filling"

  ''' <summary>
  ''' Sends the selected fields, the source table and the key columns to PopulateCombo. Any failure
  ''' is shown in a message box and does not propagate, so the combo may be left partly filled.
  ''' </summary>
  Public Sub PopulateTimeSwitchingTypeCombo(ByVal oCombo As ComboBox)
    Try
      PopulateCombo(oCombo, "COD, ID", "q_zone_light_time_switch", "COD", "ID", "", "", "")

    Catch ex As Exception
      ReportError(ex, "Error populating Time Switching Type Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  ''' <summary>
  ''' Reads the in-memory activity table, not the database, and uses only the first matching row. An
  ''' unknown activity number returns False. There is no Try, so a value that cannot convert to
  ''' Boolean throws to the caller.
  ''' </summary>
  Public Function GetActivity_BR_LIGHT_CHECK_Boolean(ByVal piZoneActivityNumber As Integer) As Boolean
    Dim bRetVal As Boolean = False
    Dim oActivityRows() As DataRow
    Dim sFilterExpr As String

    ' The activity number is numeric and so is not quoted; activity 12 gives the filter "ACTIVITY
    ' = 12".
    sFilterExpr = "ACTIVITY = " & piZoneActivityNumber
    oActivityRows = iSBEM_Table_activity_SBEM.Select(sFilterExpr)

    If oActivityRows.Length > 0 Then
      bRetVal = oActivityRows(0)("BR_LIGHT_CHECK")
    End If

    GetActivity_BR_LIGHT_CHECK_Boolean = bRetVal
  End Function

  ''' <summary>
  ''' Maps a weather location code to its SBEM_COD in AllLocations. If no row matches, Rows(0)
  ''' throws, the error is reported, and "" is returned.
  ''' </summary>
  Public Function GetSBEMWesther(ByVal sWeatherText As String) As String
    Dim RetVal As String = ""
    Dim DataSet As DataSet
    Dim DataTable As DataTable
    Try

      ' Single quotes are doubled so that a name containing an apostrophe stays inside the SQL
      ' string literal.
      DataSet = GetData("SELECT SBEM_COD FROM AllLocations WHERE COD = '" & Replace(sWeatherText, "'", "''") & "'", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
      DataTable = DataSet.Tables(0)
      RetVal = DataTable.Rows(0).Item("SBEM_COD").ToString()
      DataTable = Nothing

    Catch ex As Exception
      ReportError(ex, "Error getting SBEM Weather Value. Error reported was: ", eReportErrorKind.MessageBox_Default)
    End Try

    Return RetVal

  End Function
  ''' <summary>
  ''' An empty code returns 0 without filling the cached table. A code with no row makes
  ''' oSystemTypeRows(0) throw IndexOutOfRangeException, which is passed on to the caller. Any other
  ''' error is reported, and the function then ends without a Return, so it gives 0.
  ''' </summary>
  Public Function GetHVACSystemTypeID(ByVal sSystemType As String) As Integer
    Dim RetVal As Integer = 0

    Try
      If sSystemType <> "" Then
        Fill_DataSet_hvac_system_type()
        Dim oSystemTypeRows() As DataRow
        oSystemTypeRows = m_DataSet_hvac_system_type.Tables(0).Select("COD = '" & sSystemType & "'")

        ' ID is read as text and narrowed back to Integer when assigned.
        RetVal = oSystemTypeRows(0).Item("ID").ToString()

      End If

      Return RetVal
    Catch ex As IndexOutOfRangeException
      Throw New IndexOutOfRangeException(ex.Message, ex)
    Catch ex As Exception
      ReportError(ex, "Error getting HVAC System Type ID. Error reported was: ", eReportErrorKind.MessageBox_Default)
    End Try

  End Function

  ''' <summary>
  ''' Unlike GetHVACSystemTypeID, an unmatched analysis type returns 0 instead of throwing, because
  ''' the row count is checked before indexing.
  ''' </summary>
  Public Function GetTypeOfAnalysisID(ByVal sTypeOfAnalysis As String) As Integer

    Try
      Dim iRetVal As Integer = 0

      Dim sFilterExpr As String
      sFilterExpr = "COD = '" & sTypeOfAnalysis & "'"
      Dim oTypeOfAnalysisRows() As DataRow
      oTypeOfAnalysisRows = iSBEM_Table_BR_EPBD.Select(sFilterExpr)

      If Not (oTypeOfAnalysisRows Is Nothing OrElse oTypeOfAnalysisRows.Length <= 0) Then
        iRetVal = oTypeOfAnalysisRows(0).Item("ID")
      End If

      Return iRetVal
    Catch ex As IndexOutOfRangeException
      Throw New IndexOutOfRangeException(ex.Message, ex)
    Catch ex As Exception
      ReportError(ex, "Error getting Type of Analysis ID. Error reported was: ", eReportErrorKind.MessageBox_Default)
    End Try

  End Function

  ''' <summary>
  ''' An empty heat source or an unmatched one both give 0, and 0 then goes into the heating query
  ''' as HEAT_SOURCE=0.
  ''' </summary>
  Public Function GetHVACHeatSourceID(ByVal sHeatSource As String) As Integer
    Dim RetVal As Integer = 0
    Dim DataSet As DataSet
    Dim DataTable As DataTable
    Try
      If sHeatSource <> "" Then
        DataSet = GetData("SELECT ID FROM [hvac-system_heat-source] WHERE COD = '" & Replace(sHeatSource, "'", "''") & "'", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        DataTable = DataSet.Tables(0)
        If DataTable.Rows.Count > 0 Then
          RetVal = DataTable.Rows(0).Item("ID").ToString()
        Else
          RetVal = 0
        End If
        DataTable = Nothing
      Else
        RetVal = 0
      End If
      Return RetVal
    Catch ex As IndexOutOfRangeException
      Throw New IndexOutOfRangeException(ex.Message, ex)
    Catch ex As Exception
      ReportError(ex, "Error getting HVAC Heat Source ID. Error reported was: ", eReportErrorKind.MessageBox_Default)
    End Try
  End Function
  ''' <summary>
  ''' No row for the code makes Rows(0) throw. The error is reported, and the uninitialised Integer
  ''' result comes back as 0, which the efficiency queries then use as an ID.
  ''' </summary>
  Public Function GetPackChillerType(ByVal sPackChillerType As String) As Integer
    Dim RetVal As Integer
    Dim DataSet As DataSet
    Dim DataTable As DataTable
    Try
      DataSet = GetData("SELECT ID FROM [q_pack-chiller_type] WHERE COD = '" & Replace(sPackChillerType, "'", "''") & "'", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
      DataTable = DataSet.Tables(0)
      RetVal = DataTable.Rows(0).Item("ID").ToString()
      Return RetVal
    Catch ex As Exception
      ReportError(ex, "Error getting Pack Chiller Type. Error reported was: ", eReportErrorKind.MessageBox_Default)
    End Try
  End Function
  ''' <summary>
  ''' Follows the same pattern as GetPackChillerType, against the kW table: an unmatched code is
  ''' reported and returns 0.
  ''' </summary>
  Public Function GetPackChillerKw(ByVal sPackChillerKw As String) As Integer
    Dim RetVal As Integer
    Dim DataSet As DataSet
    Dim DataTable As DataTable
    Try
      DataSet = GetData("SELECT ID FROM [q_pack-chiller_kw] WHERE COD = '" & Replace(sPackChillerKw, "'", "''") & "'", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
      DataTable = DataSet.Tables(0)
      RetVal = DataTable.Rows(0).Item("ID").ToString()
      Return RetVal
    Catch ex As Exception
      ReportError(ex, "Error getting Pack Chiller Kw. Error reported was: ", eReportErrorKind.MessageBox_Default)
    End Try
  End Function
  ''' <summary>
  ''' Follows the same pattern against the ECA list table: an unmatched code is reported and returns
  ''' 0.
  ''' </summary>
  Public Function GetECAs(ByVal sECAs As String) As Integer
    Dim RetVal As Integer
    Dim DataSet As DataSet
    Dim DataTable As DataTable
    Try
      DataSet = GetData("SELECT ID FROM [q_hvac-system_eca-list] WHERE COD = '" & Replace(sECAs, "'", "''") & "'", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
      DataTable = DataSet.Tables(0)
      RetVal = DataTable.Rows(0).Item("ID").ToString()
      Return RetVal
    Catch ex As Exception
      ReportError(ex, "Error getting ECAs. Error reported was: ", eReportErrorKind.MessageBox_Default)
    End Try
  End Function
  ''' <summary>
  ''' Finds the default heating efficiency (tHEFFd) by exact match on system type, heat source and
  ''' each optional filter. A filter whose flag is False must be Null in the row. The loop runs at
  ''' most two passes: pass 0 applies the pack chiller type and kW IDs when they are flagged, and
  ''' pass 1 replaces both with Is Null. The ECA and boiler-date conditions are the same in both
  ''' passes.
  ''' </summary>
  Public Function GetDefaultHeatingSEValueFromDatabase(ByVal sHVACType As String, ByVal sHeatSource As String, _
                                                       Optional ByVal bPackChillerType As Boolean = False, Optional ByVal bPackChillerKw As Boolean = False, _
                                                       Optional ByVal bECAs As Boolean = False, Optional ByVal bBoilerType As Boolean = False, _
                                                       Optional ByVal sPackChillerType As String = "", Optional ByVal sPackChillerKw As String = "", _
                                                       Optional ByVal sECAs As String = "", Optional ByVal sBoilerType As String = "") As Single
    Dim lHVACSystemTypeID As Integer
    Dim lHVACHeatSourceID As Integer
    Dim DataSet As DataSet
    Dim DataTable As DataTable
    Dim sQuery As String
    Dim sSQL As String
    Dim lPackChillerKwID As Integer
    Dim lPackChillerTypeID As Integer
    Dim lECAID As Integer
    Dim RetVal As Single = 0
    Dim dDefaultHeatingSE As Single = 0
    Dim lBooleanStatusCounter As Integer = 0
    Dim sSEWhere As String
    Dim lBoilerTypeID As Integer
    Do
      lHVACSystemTypeID = GetHVACSystemTypeID(sHVACType)
      lHVACHeatSourceID = GetHVACHeatSourceID(sHeatSource)
      ' For system type 5 and heat source 2 this gives "((([q_hvac-system_tHEFFd].SYSTEM_TYPE)=5)
      ' AND (([q_hvac-system_tHEFFd].HEAT_SOURCE)=2))"; the other conditions are appended after
      ' it.
      sSEWhere = "((([q_hvac-system_tHEFFd].SYSTEM_TYPE)=" & lHVACSystemTypeID & ") AND (([q_hvac-system_tHEFFd].HEAT_SOURCE)=" & lHVACHeatSourceID & "))"
      ' On pass 0 with type ID 3 the clause is "PACK_CHILLER_TYPE=3". If that finds no row, pass 1
      ' uses "PACK_CHILLER_TYPE Is Null" instead.
      If (bPackChillerType And lBooleanStatusCounter = 0) Then
        lPackChillerTypeID = GetPackChillerType(sPackChillerType)
        sSEWhere = sSEWhere & " AND [q_hvac-system_tHEFFd].PACK_CHILLER_TYPE=" & lPackChillerTypeID
      Else
        sSEWhere = sSEWhere & " AND [q_hvac-system_tHEFFd].PACK_CHILLER_TYPE Is Null"
      End If
      If (bPackChillerKw And lBooleanStatusCounter = 0) Then
        lPackChillerKwID = GetPackChillerKw(sPackChillerKw)
        sSEWhere = sSEWhere & " AND [q_hvac-system_tHEFFd].PACK_CHILLER_KW=" & lPackChillerKwID
      Else
        sSEWhere = sSEWhere & " AND [q_hvac-system_tHEFFd].PACK_CHILLER_KW Is Null"
      End If
      If bECAs Then
        lECAID = GetECAs(sECAs)
        sSEWhere = sSEWhere & " AND [q_hvac-system_tHEFFd].ECA=" & lECAID
      Else
        sSEWhere = sSEWhere & " AND [q_hvac-system_tHEFFd].ECA Is Null"
      End If
      If bBoilerType Then
        ' sBoilerType is added as an unquoted literal, so it must be text the database can read as
        ' a BOILER_DATE value.
        sSEWhere = sSEWhere & " AND [q_hvac-system_tHEFFd].BOILER_DATE=" & sBoilerType
      Else
        sSEWhere = sSEWhere & " AND [q_hvac-system_tHEFFd].BOILER_DATE Is Null"
      End If
      sSEWhere = sSEWhere & ";"
      sQuery = "SELECT * from [q_hvac-system_tHEFFd] WHERE " & sSEWhere

      ' GetData sits outside the inner Try, so a query or connection error leaves the method
      ' straight away, with no retry.
      DataSet = GetData(sQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
      DataTable = DataSet.Tables(0)
      Try
        ' An empty result throws on Rows(0). A Null tHEFFd becomes "", which fails the Single
        ' conversion. Both cases reach the Catch and lead to the relaxed second pass.
        dDefaultHeatingSE = DataTable.Rows(0).Item("tHEFFd").ToString()
        RetVal = dDefaultHeatingSE
        Exit Do
      Catch ex As Exception
        ' A failure on pass 0 is swallowed so the loop can retry. A failure on pass 1 is wrapped
        ' and thrown, so the caller sees the error and not 0.
        If lBooleanStatusCounter = 1 Then
          Throw New Exception(ex.Message, ex)
        End If

      End Try

      DataTable = Nothing
      ' With the counter limited to 1 or less, the loop makes at most two passes.
      lBooleanStatusCounter = lBooleanStatusCounter + 1
    Loop While lBooleanStatusCounter <= 1
    Return RetVal
  End Function

  ''' <summary>
  ''' Uses the same two-pass retry as the heating lookup, but against the cooling table. The table
  ''' has no heat-source or boiler-date columns, so only system type, pack chiller type, kW and ECA
  ''' filter the rows. Both the SEER and the EER getters share it.
  ''' </summary>
  Private Function Get_tCEFFd_Value(ByVal sHVACType As String, _
                                                       ByVal bPackChillerType As Boolean, ByVal bPackChillerKw As Boolean, _
                                                       ByVal bECAs As Boolean, _
                                                       ByVal sPackChillerType As String, ByVal sPackChillerKw As String, ByVal sECAs As String) As Single

    Dim RetVal As Single = 0
    Dim dDefaultCoolingSE As Single = 0
    Dim lBooleanStatusCounter As Integer = 0
    Dim lHVACSystemTypeID As Integer
    Dim DataSet As DataSet
    Dim DataTable As DataTable
    Dim sQuery As String
    Dim sSQL As String
    Dim lPackChillerKwID As Integer
    Dim lPackChillerTypeID As Integer
    Dim lECAID As Integer
    Dim sSEWhere As String

    Do
      lHVACSystemTypeID = GetHVACSystemTypeID(sHVACType)

      ' Get Cooling Gen SEER
      sSEWhere = "((([q_hvac-system_tCEFFd].SYSTEM_TYPE)=" & lHVACSystemTypeID & "))"
      If (bPackChillerType And lBooleanStatusCounter = 0) Then
        lPackChillerTypeID = GetPackChillerType(sPackChillerType)
        sSEWhere = sSEWhere & " AND [q_hvac-system_tCEFFd].PACK_CHILLER_TYPE=" & lPackChillerTypeID
      Else
        sSEWhere = sSEWhere & " AND [q_hvac-system_tCEFFd].PACK_CHILLER_TYPE Is Null"
      End If
      If (bPackChillerKw And lBooleanStatusCounter = 0) Then
        lPackChillerKwID = GetPackChillerKw(sPackChillerKw)
        sSEWhere = sSEWhere & " AND [q_hvac-system_tCEFFd].PACK_CHILLER_KW=" & lPackChillerKwID
      Else
        sSEWhere = sSEWhere & " AND [q_hvac-system_tCEFFd].PACK_CHILLER_KW Is Null"
      End If
      If bECAs Then
        lECAID = GetECAs(sECAs)
        sSEWhere = sSEWhere & " AND [q_hvac-system_tCEFFd].ECA=" & lECAID
      Else
        sSEWhere = sSEWhere & " AND [q_hvac-system_tCEFFd].ECA Is Null"
      End If
      sSEWhere = sSEWhere & ";"
      sQuery = "SELECT * from [q_hvac-system_tCEFFd] WHERE " & sSEWhere
      DataSet = GetData(sQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
      DataTable = DataSet.Tables(0)
      Try
        dDefaultCoolingSE = DataTable.Rows(0).Item("tCEFFd").ToString()
        RetVal = dDefaultCoolingSE
        Exit Do
      Catch ex As Exception
        If lBooleanStatusCounter = 1 Then
          Throw New Exception(ex.Message, ex)
        End If

      End Try
      DataTable = Nothing
      lBooleanStatusCounter = lBooleanStatusCounter + 1
    Loop While lBooleanStatusCounter <= 1
    Return RetVal
  End Function

  ''' <summary>
  ''' Returns tCEFFd unchanged; any lookup failure is wrapped and thrown again.
  ''' </summary>
  Public Function Get_COOL_GEN_SEER_Default_From_Database(ByVal sHVACType As String, _
                                                        Optional ByVal bPackChillerType As Boolean = False, Optional ByVal bPackChillerKw As Boolean = False, _
                                                        Optional ByVal bECAs As Boolean = False, Optional ByVal sPackChillerType As String = "", _
                                                        Optional ByVal sPackChillerKw As String = "", Optional ByVal sECAs As String = "") As Single
    Dim dDefaultCoolingSE As Single = 0
    Dim RetVal As Single

    Try
      dDefaultCoolingSE = Get_tCEFFd_Value(sHVACType, bPackChillerType, bPackChillerKw, _
                                           bECAs, sPackChillerType, sPackChillerKw, sECAs)
      RetVal = dDefaultCoolingSE
      Return RetVal
    Catch ex As Exception
      Throw New Exception(ex.Message, ex)
    End Try


  End Function


  ''' <summary>
  ''' Reads the same tCEFFd value as the SEER getter and scales it, so the two defaults always come
  ''' from the same row.
  ''' </summary>
  Public Function Get_COOL_GEN_EER_Default_From_Database(ByVal sHVACType As String, _
                                                      Optional ByVal bPackChillerType As Boolean = False, Optional ByVal bPackChillerKw As Boolean = False, _
                                                      Optional ByVal bECAs As Boolean = False, Optional ByVal sPackChillerType As String = "", _
                                                      Optional ByVal sPackChillerKw As String = "", Optional ByVal sECAs As String = "") As Single
    Dim dDefaultCoolingSE As Single = 0
    Dim RetVal As Single

    Try
      dDefaultCoolingSE = Get_tCEFFd_Value(sHVACType, bPackChillerType, bPackChillerKw, _
                                         bECAs, sPackChillerType, sPackChillerKw, sECAs)
      RetVal = dDefaultCoolingSE
      ' Divides by 0.8 and rounds to two decimals; a stored 3.2 becomes 4.
      RetVal = Math.Round(RetVal / 0.8, 2)
      Return RetVal
    Catch ex As Exception
      Throw New Exception(ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Matches the row exactly as Get_tCEFFd_Value does, including the retry without pack chiller
  ''' filters, but reads AUX_ENERGY_COR from it. A row whose correction is Null counts as a miss.
  ''' </summary>
  Public Function GetCoolingAuxEnergyCorrectionFromDatabase(ByVal sHVACType As String, _
                                                        Optional ByVal bPackChillerType As Boolean = False, Optional ByVal bPackChillerKw As Boolean = False, _
                                                        Optional ByVal bECAs As Boolean = False, Optional ByVal sPackChillerType As String = "", _
                                                        Optional ByVal sPackChillerKw As String = "", Optional ByVal sECAs As String = "") As Single

    Dim lBooleanStatusCounter As Integer = 0
    Dim RetVal As Single

    Dim lHVACSystemTypeID As Integer
    Dim DataSet As DataSet
    Dim DataTable As DataTable
    Dim sQuery As String
    Dim sSQL As String
    Dim lPackChillerKwID As Integer
    Dim lPackChillerTypeID As Integer
    Dim lECAID As Integer
    Dim sSEWhere As String

    Do
      lHVACSystemTypeID = GetHVACSystemTypeID(sHVACType)

      sSEWhere = "((([q_hvac-system_tCEFFd].SYSTEM_TYPE)=" & lHVACSystemTypeID & "))"
      If (bPackChillerType And lBooleanStatusCounter = 0) Then
        lPackChillerTypeID = GetPackChillerType(sPackChillerType)
        sSEWhere = sSEWhere & " AND [q_hvac-system_tCEFFd].PACK_CHILLER_TYPE=" & lPackChillerTypeID
      Else
        sSEWhere = sSEWhere & " AND [q_hvac-system_tCEFFd].PACK_CHILLER_TYPE Is Null"
      End If
      If (bPackChillerKw And lBooleanStatusCounter = 0) Then
        lPackChillerKwID = GetPackChillerKw(sPackChillerKw)
        sSEWhere = sSEWhere & " AND [q_hvac-system_tCEFFd].PACK_CHILLER_KW=" & lPackChillerKwID
      Else
        sSEWhere = sSEWhere & " AND [q_hvac-system_tCEFFd].PACK_CHILLER_KW Is Null"
      End If
      If bECAs Then
        lECAID = GetECAs(sECAs)
        sSEWhere = sSEWhere & " AND [q_hvac-system_tCEFFd].ECA=" & lECAID
      Else
        sSEWhere = sSEWhere & " AND [q_hvac-system_tCEFFd].ECA Is Null"
      End If
      sSEWhere = sSEWhere & ";"
      sQuery = "SELECT * from [q_hvac-system_tCEFFd] WHERE " & sSEWhere
      DataSet = GetData(sQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
      DataTable = DataSet.Tables(0)
      Try
        RetVal = DataTable.Rows(0).Item("AUX_ENERGY_COR").ToString()
        Exit Do
      Catch ex As Exception
        If lBooleanStatusCounter = 1 Then
          Throw New Exception(ex.Message, ex)
        End If
      End Try
      DataTable = Nothing
      lBooleanStatusCounter = lBooleanStatusCounter + 1
    Loop While lBooleanStatusCounter <= 1
    Return RetVal
  End Function

  ''' <summary>
  ''' Reads BOILER_DATE from the first heating row that matches system type, heat source and ECA.
  ''' Pack chiller and boiler-date filters are not applied here. No matching row returns 0.
  ''' </summary>
  Public Function Get1998Value(ByVal sHVACType As String, ByVal sHeatSource As String, _
                                                       Optional ByVal bPackChillerType As Boolean = False, Optional ByVal bPackChillerKw As Boolean = False, _
                                                       Optional ByVal bECAs As Boolean = False, Optional ByVal sPackChillerType As String = "", _
                                                       Optional ByVal sPackChillerKw As String = "", Optional ByVal sECAs As String = "") As Integer
    Dim lHVACSystemTypeID As Integer
    Dim lHVACHeatSourceID As Integer
    Dim DataSet As DataSet
    Dim DataTable As DataTable
    Dim sQuery1998 As String
    Dim sSQL As String
    Dim lECAID As Integer
    Dim Is1998Value As Integer
    Dim Is1998ValueFiltered As Integer
    Dim RetVal As Integer = 0
    Dim p1998Value As Integer
    Dim sSEWhere As String
    lHVACSystemTypeID = GetHVACSystemTypeID(sHVACType)
    lHVACHeatSourceID = GetHVACHeatSourceID(sHeatSource)
    sSEWhere = "((([q_hvac-system_tHEFFd].SYSTEM_TYPE)=" & lHVACSystemTypeID & ") AND (([q_hvac-system_tHEFFd].HEAT_SOURCE)=" & lHVACHeatSourceID & "))"
    If bECAs Then
      lECAID = GetECAs(sECAs)
      sSEWhere = sSEWhere & " AND [q_hvac-system_tHEFFd].ECA=" & lECAID
    Else
      sSEWhere = sSEWhere & " AND [q_hvac-system_tHEFFd].ECA Is Null"
    End If
    sSEWhere = sSEWhere & ";"
    ' The RIGHT JOIN keeps heating rows that have no ECA list entry, so the "ECA Is Null" case
    ' still returns rows.
    sQuery1998 = "SELECT DISTINCT [q_hvac-system_tHEFFd].*, [q_hvac-system_eca-list].COD, [q_hvac-system_tHEFFd].SYSTEM_TYPE, [q_hvac-system_tHEFFd].HEAT_SOURCE " & _
                  "FROM [q_hvac-system_eca-list] RIGHT JOIN [q_hvac-system_tHEFFd] ON [q_hvac-system_eca-list].ID=[q_hvac-system_tHEFFd].ECA " & _
                  "WHERE " & sSEWhere
    DataSet = GetData(sQuery1998, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
    DataTable = DataSet.Tables(0)
    Try
      If DataTable.Rows.Count > 0 Then

        ' SafeCSng gives a Single, which is narrowed to Integer when assigned to Is1998Value.
        Is1998Value = SafeCSng(DataTable.Rows(0).Item("BOILER_DATE").ToString, False)
        p1998Value = Is1998Value
      Else
        p1998Value = 0
      End If

    Catch ex As IndexOutOfRangeException
      p1998Value = 0
    End Try
    DataTable = Nothing
    RetVal = p1998Value
    Return RetVal
  End Function

  ''' <summary>
  ''' Returns True when the zone does not use HVAC, has no HVAC name, or its system type ID is 0.
  ''' Otherwise it returns the ZONAL flag of the first q_zone_ventilation row for that system type.
  ''' An HVAC name that FindHVAC cannot resolve throws.
  ''' </summary>
  Public Function GetZonalSettingsEnabled(ByVal cZone As clsZone) As Boolean
    Dim [cType] As clsHVACType
    Dim lSystemType As Integer

    If Not cZone.UseHVAC Then Return True

    Dim sHVAC As String = cZone.GetHVACName()
    If sHVAC = "" Then Return True

    [cType] = FindHVAC(sHVAC)
    If [cType] Is Nothing Then Throw New Exception("Internal error - could not find HVAC type")

    ' An HVACType code missing from the system type table makes GetHVACSystemTypeID throw
    ' IndexOutOfRangeException, and nothing here catches it. A system type with no ventilation row
    ' throws the same way at index 0.
    lSystemType = GetHVACSystemTypeID([cType].HVACType)

    If (lSystemType <> 0) Then

      Fill_DataSet_q_zone_ventilation()
      Dim oZoneVentilationRows() As DataRow
      oZoneVentilationRows = m_DataSet_q_zone_ventilation.Tables(0).Select("SYSTEM_TYPE=" & lSystemType)
      ' ZONAL is read as text and converted to Boolean on return, so "True" or "False" text works.
      Return oZoneVentilationRows(0).Item("ZONAL").ToString()

    End If
    Return True


  End Function


  ''' <summary>
  ''' Follows the same rules as GetZonalSettingsEnabled, but reads the dialog's checkbox and current
  ''' selection instead of the saved zone, so it reflects changes not yet applied.
  ''' </summary>
  Public Function GetZonalSettingsEnabledForZoneSettingsDialog(ByVal pZoneSettingsDialog As frmZone) As Boolean
    Dim lSystemType As Integer
    Dim bZonal As Boolean = False

    If Not pZoneSettingsDialog.chkHVACUseHVACForThisZone.Checked Then
      bZonal = True
      Return True
    Else
      Dim sHVAC As String = pZoneSettingsDialog.GetHVACNameCurrentSelected()
      If sHVAC = "" Then
        bZonal = True
      Else
        Dim [cType] As clsHVACType = FindHVAC(sHVAC)
        If [cType] Is Nothing Then Throw New Exception("Internal error - could not find HVAC type")
        lSystemType = GetHVACSystemTypeID([cType].HVACType)
        If (lSystemType <> 0) Then
          Fill_DataSet_q_zone_ventilation()
          Dim oZoneVentilationRows() As DataRow
          oZoneVentilationRows = m_DataSet_q_zone_ventilation.Tables(0).Select("SYSTEM_TYPE=" & lSystemType)
          bZonal = oZoneVentilationRows(0).Item("ZONAL").ToString()
        Else
          bZonal = True
        End If
      End If
    End If

    Return bZonal

  End Function


  ''' <summary>
  ''' Reads the TU flag from zone_fantu for the system type. An ID of 0, an unknown system code, or
  ''' a missing fan row all return False without a message. Other errors are reported and also
  ''' return False.
  ''' </summary>
  Private Function Get_HVAC_SFP_TU_Available(ByVal pHVACSystemType As String) As Boolean
    Dim lSystemType As Integer
    Dim RetVal As Boolean = False

    lSystemType = 0
    Try
      lSystemType = GetHVACSystemTypeID(pHVACSystemType)
      If (lSystemType <> 0) Then
        Fill_DataSet_zone_fantu()
        Dim oZoneFanTURows() As DataRow
        oZoneFanTURows = m_DataSet_zone_fantu.Tables(0).Select("SYSTEM_TYPE = " & lSystemType)
        RetVal = oZoneFanTURows(0).Item("TU")
      Else
        RetVal = False
      End If
    Catch ex As IndexOutOfRangeException
      RetVal = False
    Catch ex As Exception
      RetVal = False
      ReportError(ex, "Error getting availability of the Specific Fan Power For The System Thermal Unit. Error reported was: ", eReportErrorKind.MessageBox_Default)
    End Try

    Return RetVal

  End Function


  ''' <summary>
  ''' Returns False when the zone does not use HVAC or has no HVAC name. An HVAC name FindHVAC
  ''' cannot find throws instead of returning False.
  ''' </summary>
  Public Function Get_Zone_SFP_TU_Available(ByVal cZone As clsZone) As Boolean
    Dim [cType] As clsHVACType
    Dim RetVal As Boolean = False
    Dim sHVAC As String

    If Not cZone.UseHVAC Then
      RetVal = False
    Else
      sHVAC = cZone.GetHVACName()
      If sHVAC = "" Then
        RetVal = False
      Else
        [cType] = FindHVAC(sHVAC)
        If [cType] Is Nothing Then Throw New Exception("Internal error - could not find HVAC type")
        RetVal = Get_HVAC_SFP_TU_Available([cType].HVACType)
      End If
    End If

    Return RetVal

  End Function


  ''' <summary>
  ''' Applies the same rules as Get_Zone_SFP_TU_Available to the dialog's unsaved checkbox and HVAC
  ''' selection.
  ''' </summary>
  Public Function Get_Zone_SFP_TU_Available_For_ZoneSettingsDialog(ByVal pZoneSettingsDialog As frmZone) As Boolean
    Dim [cType] As clsHVACType
    Dim RetVal As Boolean = False
    Dim sHVAC As String

    If Not pZoneSettingsDialog.chkHVACUseHVACForThisZone.Checked Then
      RetVal = False
    Else
      sHVAC = pZoneSettingsDialog.GetHVACNameCurrentSelected()
      If sHVAC = "" Then
        RetVal = False
      Else
        [cType] = FindHVAC(sHVAC)
        If [cType] Is Nothing Then Throw New Exception("Internal error - could not find HVAC type")
        RetVal = Get_HVAC_SFP_TU_Available([cType].HVACType)
      End If
    End If

    Return RetVal

  End Function


  ''' <summary>
  ''' Reads tHSFPd from the cached system type row. There is no Try, so an unknown code throws
  ''' IndexOutOfRangeException to the caller.
  ''' </summary>
  Public Function GetDefaultSFP(ByVal sHVACType As String) As Single
    Dim RetVal As Single
    Dim oRows() As DataRow
    Fill_DataSet_hvac_system_type()
    oRows = m_DataSet_hvac_system_type.Tables(0).Select("COD = '" & sHVACType & "'")

    RetVal = SafeCSng(oRows(0).Item("tHSFPd").ToString, False)
    Return RetVal
  End Function

  ''' <summary>
  ''' Returns tDLd for the ductwork leakage setting; an unmatched setting throws on Rows(0), since
  ''' nothing catches it here.
  ''' </summary>
  Public Function GetDuctworkLeakageValue(ByVal sDuctworkSettings As String) As Single
    Dim sSQL As String
    Dim DataSet As DataSet
    Dim DataTable As DataTable
    Dim RetVal As Single
    sSQL = "SELECT tDLd from [hvac-system_duct-leakage] WHERE COD = '" & Replace(sDuctworkSettings, "'", "''") & "'"
    DataSet = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
    DataTable = DataSet.Tables(0)
    RetVal = SafeCSng(DataTable.Rows(0).Item("tDLd").ToString, False) 'tDLd
    Return RetVal
  End Function
  ''' <summary>
  ''' Works like GetDuctworkLeakageValue against the AHU leakage table, which also names its column
  ''' tDLd.
  ''' </summary>
  Public Function GetAHULeakageValue(ByVal sAHUSettings As String) As Single
    Dim sSQL As String
    Dim DataSet As DataSet
    Dim DataTable As DataTable
    Dim RetVal As Single
    sSQL = "SELECT tDLd from [hvac-system_AHU-leakage] WHERE COD = '" & Replace(sAHUSettings, "'", "''") & "'"
    DataSet = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
    DataTable = DataSet.Tables(0)
    RetVal = SafeCSng(DataTable.Rows(0).Item("tDLd").ToString, False) 'tDLd
    Return RetVal
  End Function
  ''' <summary>
  ''' The column is chosen by the caller through sHVACSetting, so a column name the table lacks
  ''' throws from the DataRow indexer, and an unknown HVAC type throws on index 0.
  ''' </summary>
  Public Function GetHVACSettingValue(ByVal sHVACType As String, ByVal sHVACSetting As String) As Single
    Dim oTypeRows() As DataRow
    Dim oPropertyFields As String
    Fill_DataSet_hvac_system_type()
    oTypeRows = m_DataSet_hvac_system_type.Tables(0).Select("COD = '" & sHVACType & "'")
    Return SafeCSng(oTypeRows(0).Item(sHVACSetting).ToString, False) 'iChillerSystemType, tEERnomd, tCOPcmd, tEERCd
  End Function

  ''' <summary>
  ''' An unknown HVAC type gives False; otherwise the MIXED_MODE text is converted to Boolean.
  ''' </summary>
  Public Function IsHVACMixedModeAllowed(ByVal sHVACType As String) As Boolean
    Fill_DataSet_hvac_system_type()

    Dim oFilteredRows() As DataRow
    Dim bRetVal As Boolean = False

    oFilteredRows = m_DataSet_hvac_system_type.Tables(0).Select("COD = '" & sHVACType & "'")
    If Not (oFilteredRows Is Nothing OrElse oFilteredRows.Length <= 0) Then
      bRetVal = oFilteredRows(0).Item("MIXED_MODE").ToString()
    End If

    Return bRetVal


  End Function

  ''' <summary>
  ''' Builds the combo label by adding " --- Heating" or " --- Heating and Cooling" to the type
  ''' code, chosen by CATEGORY. Any CATEGORY other than "2" counts as heating only. CATEGORY1 sets
  ''' the SEER and EER flags. An unknown type returns "" with all three flags False.
  ''' StripHVACTypeText reverses the label.
  ''' </summary>
  Public Function GetHVACTypeFromDatabase(ByVal Old_Value As String, ByRef pOutIsCoolingAvailable_General As Boolean, _
                                          ByRef pOutIsCoolingAvailable_SEER As Boolean, ByRef pOutIsCoolingAvailable_EER As Boolean) As String
    Dim sCategory As String = ""
    Dim sCategory1 As String = ""
    Dim sHVACTypeWithHeatingCoolingType As String = ""
    Dim oTypeRows() As DataRow

    Fill_DataSet_hvac_system_type()
    oTypeRows = m_DataSet_hvac_system_type.Tables(0).Select("COD = '" & Old_Value & "'")
    If oTypeRows.Length > 0 Then
      sCategory = oTypeRows(0).Item("CATEGORY").ToString()
      sCategory1 = oTypeRows(0).Item("CATEGORY1").ToString()

      If sCategory = "1" Then
        ' Heating Only
        sHVACTypeWithHeatingCoolingType = Old_Value & " --- Heating"
        pOutIsCoolingAvailable_General = False
      ElseIf sCategory = "2" Then
        ' Heating And Cooling
        pOutIsCoolingAvailable_General = True
        sHVACTypeWithHeatingCoolingType = Old_Value & " --- Heating and Cooling"
      Else
        sHVACTypeWithHeatingCoolingType = Old_Value & " --- Heating"
        pOutIsCoolingAvailable_General = False
      End If
      ' CATEGORY1 "2" and "3" both enable SEER and EER. Any value other than "1" to "3" leaves
      ' those two ByRef flags as the caller passed them.
      If sCategory1 = "1" Then
        pOutIsCoolingAvailable_SEER = False
        pOutIsCoolingAvailable_EER = False
      ElseIf sCategory1 = "2" Then
        pOutIsCoolingAvailable_SEER = True
        pOutIsCoolingAvailable_EER = True
      ElseIf sCategory1 = "3" Then
        pOutIsCoolingAvailable_SEER = True
        pOutIsCoolingAvailable_EER = True
      End If
    Else
      sHVACTypeWithHeatingCoolingType = ""
      pOutIsCoolingAvailable_General = False
      pOutIsCoolingAvailable_EER = False
      pOutIsCoolingAvailable_SEER = False
    End If
    Return sHVACTypeWithHeatingCoolingType
  End Function

  ''' <summary>
  ''' Gets the type code back from a label made by GetHVACTypeFromDatabase, and sets pIsCooling from
  ''' the suffix. If neither suffix is present it returns "" and leaves pIsCooling unchanged.
  ''' </summary>
  Public Function StripHVACTypeText(ByVal pHVACTypeWithHeatingCoolingType As String, ByRef pIsCooling As Boolean) As String
    Dim iLen As Integer
    Dim sOldString, sNewString As String
    Dim iStart1, iStart2 As Integer

    sOldString = ""
    sNewString = ""
    iLen = Len(pHVACTypeWithHeatingCoolingType)
    iStart1 = InStr(pHVACTypeWithHeatingCoolingType, " --- Heating")
    iStart2 = InStr(pHVACTypeWithHeatingCoolingType, " --- Heating and Cooling")
    ' The longer suffix is checked first because " --- Heating" is also found inside " --- Heating
    ' and Cooling".
    If iStart2 > 0 Then
      ' iLen - (iLen - iStart) - 1 reduces to iStart - 1, which is all the text before the marker.
      ' For "VAV --- Heating", InStr gives 4 and Left takes 3 characters, giving "VAV".
      sOldString = Left(pHVACTypeWithHeatingCoolingType, iLen - (iLen - iStart2) - 1)
      pIsCooling = True
    ElseIf iStart1 > 0 Then
      sOldString = Left(pHVACTypeWithHeatingCoolingType, iLen - (iLen - iStart1) - 1)
      pIsCooling = False
    End If
    StripHVACTypeText = sOldString
  End Function

#End Region

End Module
