' Fills WinForms combo boxes and a recommendations collection from lookup tables in the SBEM
' database, using GetData with iSBEM_DATABASE_NAME and m_iSBEMAdapter, or the shared PopulateCombo
' helper. Dependent lists such as pack-chiller kW and cooling fuel run in two steps: find the ID
' of the chosen code, then query a join filtered by that ID. The Populate*Combo wrappers call the
' matching Get*List routine and reset the combo's enabled state afterwards. The activity checks
' query m_DataSet_activity_SBEM only after Fill_DataSet_activity_SBEM has been called. Most
' routines report failures in a message box rather than raising them; the Get*List routines clear
' their output and rethrow instead.
Imports System.Data.OleDb
Partial Friend Module basDatabase

  ''' <summary>
  ''' Rebuilds pRecommendations from the default recommendation rows, one clsRecommendation per row,
  ''' in the query's order.
  ''' </summary>
  Public Sub PopulateRecommendationsDefault(ByRef pRecommendations As clsRecommendations)

    Try

      ' Clearing first means a repeat call replaces the list rather than appending to it; if the
      ' query then fails, the collection stays empty and the error is shown by ReportError.
      pRecommendations.Clear()
      ' Joins REC-NCM to rec_category on the category ID and keeps only Source = 1 rows whose CODE
      ' is not 'USER'. The ORDER BY on code then object fixes the order in which recommendations
      ' are added.
      Dim sSQL As String = "SELECT [rec_category].COD AS CATEGORY, [REC-NCM].CODE AS CODE, [REC-NCM].[TEXT] AS REC_TEXT, " & _
                                   "[REC-NCM].COMMENT AS REC_COMMENT, [REC-NCM].ENERGY_IMPACT AS ENERGY_IMPACT, " & _
                                   "[REC-NCM].CO2_IMPACT AS CO2_IMPACT, [REC-NCM].PAY_BACK AS PAY_BACK, " & _
                                   "[REC-NCM].CO2_SAVE_POUND AS CO2_SAVE_POUND, [REC-NCM].PAY_BACK_NUM AS PAY_BACK_NUM, " & _
                                   "[REC-NCM].[OBJECT] AS REC_OBJECT, " & _
                                   "[rec_category].BUILDING as BUILDING, [rec_category].HVAC as HVAC, [rec_category].DHW as DHW " & _
                                   "FROM [REC-NCM], " & _
                                   "[rec_category] WHERE (CODE <> 'USER') AND (Source = 1) AND ([REC-NCM].CATEGORY = [rec_category].[ID]) " & _
                                       "ORDER BY [REC-NCM].CODE, [REC-NCM].[OBJECT]"

      Dim oData As DataSet = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

      With oData.Tables(0)
        Dim sCategory As String
        Dim sCODE As String
        Dim sRecText As String
        Dim sRecComment As String
        Dim sEnergyImpact As String
        Dim sCO2Impact As String
        Dim sPayback As String
        Dim sCO2SavePound As String
        Dim sRefObjectType As String
        Dim oRecommendation As clsRecommendation

        For i As Integer = 0 To .Rows.Count - 1
          ' Category, code, impacts, payback, CO2 saving and object are trimmed and upper-cased;
          ' the recommendation text and comment below are only trimmed, so their case is kept.
          sCategory = New String(Trim(UCase(.Rows(i).Item("CATEGORY").ToString)))
          sCODE = New String(Trim(UCase(.Rows(i).Item("CODE").ToString)))
          sRecText = New String(Trim(.Rows(i).Item("REC_TEXT").ToString))
          sRecComment = New String(Trim(.Rows(i).Item("REC_COMMENT").ToString))
          sEnergyImpact = New String(Trim(UCase(.Rows(i).Item("ENERGY_IMPACT").ToString)))
          sCO2Impact = New String(Trim(UCase(.Rows(i).Item("CO2_IMPACT").ToString)))
          sPayback = New String(Trim(UCase(.Rows(i).Item("PAY_BACK").ToString)))
          sCO2SavePound = New String(Trim(UCase(.Rows(i).Item("CO2_SAVE_POUND").ToString)))
          sRefObjectType = New String(Trim(UCase(.Rows(i).Item("REC_OBJECT").ToString)))

          oRecommendation = New clsRecommendation
          oRecommendation.Category_SBEMString = sCategory
          oRecommendation.Code_SBEMString = sCODE
          ' Each _DEFAULT / _USEREDIT pair below gets the same value, so a new recommendation
          ' starts with the edited copy equal to the default and Edited set to False.
          oRecommendation.UserTakenOut = False

          oRecommendation.RecText = sRecText
          oRecommendation.RecComment_DEFAULT = sRecComment
          oRecommendation.RecComment_USEREDIT = sRecComment

          oRecommendation.EnergyImpact_SBEMString_DEFAULT = sEnergyImpact
          oRecommendation.EnergyImpact_SBEMString_USEREDIT = sEnergyImpact

          oRecommendation.CO2Impact_SBEMString_DEFAULT = sCO2Impact
          oRecommendation.CO2Impact_SBEMString_USEREDIT = sCO2Impact

          oRecommendation.Payback_SBEMString_DEFAULT = sPayback
          oRecommendation.Payback_SBEMString_USEREDIT = sPayback
          ' The numeric paybacks start at -1.0 rather than being read from the row, as
          ' RefObjectUniqueID and Order start at -1.
          oRecommendation.PaybackNum_DEFAULT = -1.0
          oRecommendation.PaybackNum_USEREDIT = -1.0

          oRecommendation.CO2SavePound_SBEMString_DEFAULT = sCO2SavePound
          oRecommendation.CO2SavePound_SBEMString_USEREDIT = sCO2SavePound
          ' The object code from the row, for example its upper-cased REC_OBJECT text, is mapped
          ' to a reference object type by ConvertRecSBEMObjectValueToRefTypeObject.
          oRecommendation.RefObjectType = ConvertRecSBEMObjectValueToRefTypeObject(sRefObjectType)
          oRecommendation.RefObjectUniqueID = -1
          oRecommendation.Edited = False
          ' The BUILDING, DHW and HVAC flags come from the joined rec_category row, so every
          ' recommendation in one category shares them.
          oRecommendation.RefObjectType_Possible_BUILDING = .Rows(i).Item("BUILDING")
          oRecommendation.RefObjectType_Possible_DHW = .Rows(i).Item("DHW")
          oRecommendation.RefObjectType_Possible_HVAC = .Rows(i).Item("HVAC")
          oRecommendation.Order = -1
          pRecommendations.Recommendations.Add(oRecommendation)
        Next
      End With

    Catch ex As Exception
      ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
    End Try

  End Sub

  ''' <summary>
  ''' Returns, through pOutHVACPackChillerkWList, the kW codes valid for the given pack-chiller type
  ''' code.
  ''' </summary>
  Public Sub GetHVACPackChillerkWList(sPackChillerType As String, ByRef pOutHVACPackChillerkWList As ArrayList)
    ' The list is created before the Try, so the caller gets an ArrayList, possibly empty, even
    ' when a later step fails.
    pOutHVACPackChillerkWList = New ArrayList()
    Try
      ' Doubling single quotes lets the code sit inside the SQL literal; a code containing O'X is
      ' sent as 'O''X'.
      Dim oDataset As DataSet = GetData("SELECT ID FROM [pack-chiller_type] WHERE COD = '" & Replace(sPackChillerType, "'", "''") & "'", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
      ' An unknown chiller type code returns no rows and leaves the list empty without running the
      ' second query.
      If oDataset.Tables(0).Rows.Count > 0 Then
        Dim iPackChillerTypeID As Integer
        ' The ID is read as text and converted to Integer on assignment.
        iPackChillerTypeID = oDataset.Tables(0).Rows(0).Item("ID").ToString()

        ' Restricts to SYSTEM_TYPE 6 and the found chiller type; DISTINCT drops repeated kW
        ' combinations, and the COD column of the joined kW table supplies the displayed text.
        oDataset = GetData("SELECT DISTINCT [q_hvac-system_tCEFFd].PACK_CHILLER_KW, [q_pack-chiller_kw].COD, [q_hvac-system_tCEFFd].PACK_CHILLER_TYPE, [q_hvac-system_tCEFFd].SYSTEM_TYPE " &
                                           "FROM [q_pack-chiller_kw] INNER JOIN [q_hvac-system_tCEFFd] ON [q_pack-chiller_kw].ID = [q_hvac-system_tCEFFd].PACK_CHILLER_KW " &
                                           "WHERE ((([q_hvac-system_tCEFFd].SYSTEM_TYPE)=6) AND (([q_hvac-system_tCEFFd].PACK_CHILLER_TYPE)=" & iPackChillerTypeID & "));", iSBEM_DATABASE_NAME, m_iSBEMAdapter)

        With oDataset.Tables(0)
          For i As Integer = 0 To .Rows.Count - 1
            pOutHVACPackChillerkWList.Add(New String((.Rows(i).Item("COD").ToString)))
          Next
        End With
      End If
    Catch ex As IndexOutOfRangeException
      ' An IndexOutOfRangeException, such as a missing row or column, gives an empty list and is
      ' not raised.
      pOutHVACPackChillerkWList.Clear()
    Catch ex As Exception
      pOutHVACPackChillerkWList.Clear()
      ' Any other error clears the list and rethrows it wrapped with the same message, so the
      ' combo wrapper reports it.
      Throw New Exception(ex.Message, ex)
    End Try
  End Sub


  ''' <summary>
  ''' Replaces the combo's items with the kW codes for sPackChillerType.
  ''' </summary>
  Public Sub PopulateHVACPackChillerkWCombo(oCombo As ComboBox, sPackChillerType As String)
    Try
      oCombo.Items.Clear()

      Dim oList As ArrayList = Nothing
      Dim sTempCod As String = ""
      ' GetHVACPackChillerkWList sets oList to a new ArrayList before it can fail, so the loop
      ' never sees Nothing when the call returns normally.
      GetHVACPackChillerkWList(sPackChillerType, oList)

      For i As Integer = 0 To oList.Count - 1
        sTempCod = oList(i)
        oCombo.Items.Add(New String(sTempCod))
      Next
    Catch ex As IndexOutOfRangeException

    Catch ex As Exception
      ReportError(ex, "Error populating HVAC Pack Chiller Type Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    Finally
      ' Runs after success and after either error path, so the combo's enabled state and back
      ' colour follow its final item count, including when it is empty.
      SetEnabledStateAndBackColorForHVACRequiredComboBox(oCombo)
    End Try
  End Sub

  ''' <summary>
  ''' Returns, through pOutCoolingFuelTypeList, the fuel type codes linked to the given pack-chiller
  ''' type code.
  ''' </summary>
  Public Sub GetHVACCoolingFuelTypeList(sPackChillerType As String, ByRef pOutCoolingFuelTypeList As ArrayList)
    pOutCoolingFuelTypeList = New ArrayList()
    Try
      ' A Nothing or empty type code returns an empty list without touching the database.
      If Not sPackChillerType Is Nothing AndAlso sPackChillerType <> "" Then
        Dim oDataset As DataSet = GetData("SELECT ID FROM [pack-chiller_type] WHERE COD = '" & Replace(sPackChillerType, "'", "''") & "'", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        ' An unknown code gives an empty table, so Rows(0) throws IndexOutOfRangeException and the
        ' handler below returns an empty list.
        Dim iPackChillerType As Integer = oDataset.Tables(0).Rows(0).Item("ID").ToString

        ' Joins the chiller-type/fuel-type link table to both code tables to turn IDs into codes;
        ' without DISTINCT, each link row gives one entry.
        Dim sSQL As String = "SELECT [q_hvac-system_pack-chiller-type_fuel-type].ID AS ID, " & _
                               "       [q_hvac-system_pack-chiller-type_fuel-type].PACK_CHILLER_TYPE AS PACK_CHILLER_TYPE, " & _
                               "       [q_pack-chiller_type].COD AS PACK_CHILLER_TYPE_COD, " & _
                               "       [q_hvac-system_pack-chiller-type_fuel-type].FUEL_TYPE AS FUEL_TYPE, " & _
                               "       [q_hvac-system_fuel-type].COD AS FUEL_TYPE_COD, " & _
                               "       [q_hvac-system_pack-chiller-type_fuel-type].FUEL_TYPE_DEF " & _
                               "FROM   ([q_hvac-system_pack-chiller-type_fuel-type] INNER JOIN " & _
                               "       [q_pack-chiller_type] ON " & _
                               "       [q_hvac-system_pack-chiller-type_fuel-type].PACK_CHILLER_TYPE = " & _
                               "       [q_pack-chiller_type].ID) INNER JOIN " & _
                               "       [q_hvac-system_fuel-type] ON " & _
                               "       [q_hvac-system_pack-chiller-type_fuel-type].FUEL_TYPE = " & _
                               "       [q_hvac-system_fuel-type].ID " & _
                               "WHERE        [q_hvac-system_pack-chiller-type_fuel-type].PACK_CHILLER_TYPE = " & iPackChillerType

        oDataset = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

        With oDataset.Tables(0)
          For i As Integer = 0 To .Rows.Count - 1
            pOutCoolingFuelTypeList.Add(New String(.Rows(i).Item("FUEL_TYPE_COD").ToString))
          Next
        End With
      End If
    Catch ex As IndexOutOfRangeException
      ' Missing rows or columns end as an empty list without an error.
      pOutCoolingFuelTypeList.Clear()
    Catch ex As Exception
      pOutCoolingFuelTypeList.Clear()
      ' Other failures clear the list and are rethrown for the caller to report.
      Throw New Exception(ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Replaces the combo's items with the cooling fuel codes for sPackChillerType, following the
  ''' same pattern as the pack-chiller kW combo.
  ''' </summary>
  Public Sub PopulateHVACCoolingFuelTypeCombo(oCombo As ComboBox, sPackChillerType As String)
    Try
      oCombo.Items.Clear()

      Dim oList As ArrayList = Nothing
      Dim sTempCod As String = ""
      GetHVACCoolingFuelTypeList(sPackChillerType, oList)

      For i As Integer = 0 To oList.Count - 1
        sTempCod = oList(i)
        oCombo.Items.Add(New String(sTempCod))
      Next
    Catch ex As IndexOutOfRangeException

    Catch ex As Exception
      ReportError(ex, "Error populating HVAC Cooling Fuel Type Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    Finally
      ' Applied on every path, so an empty or failed load still updates the combo's enabled state.
      SetEnabledStateAndBackColorForHVACRequiredComboBox(oCombo)
    End Try
  End Sub


  ''' <summary>
  ''' Looks up the activity number for a building type code and activity code, returning 0 when
  ''' either is empty or nothing matches.
  ''' </summary>
  Public Function GetActivityNumber(sBuildingType As String, sActivityType As String) As Integer
    Try
      Dim iResult As Integer = 0

      ' And evaluates both comparisons; with either string empty the result stays 0 and the data
      ' set is not filled.
      If sBuildingType <> "" And sActivityType <> "" Then
        Dim oRows As DataRow()
        ' Must run before the Select below, which reads m_DataSet_activity_SBEM.
        Fill_DataSet_activity_SBEM()

        With m_DataSet_activity_SBEM.Tables(0)
          ' DataTable.Select filters the rows in memory; only the first match is used if several
          ' rows share both codes.
          oRows = .Select("BUILDING_TYPE_COD = '" & sBuildingType & "' AND " & "ACTIVITY_COD = '" & sActivityType & "'")
          If oRows.Length > 0 Then
            ' ACTIVITY is read as text and converted to Integer on assignment.
            iResult = oRows(0).Item("ACTIVITY").ToString
          End If
        End With
      End If

      Return iResult
    Catch ex As Exception
      ' After a reported error the function ends without Return, so the caller receives the
      ' Integer default 0.
      ReportError(ex, "Error getting Activity Number. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Function

  ''' <summary>
  ''' True when at least one row has both codes; with no Try, errors from the fill or the filter
  ''' reach the caller.
  ''' </summary>
  Public Function IsZoneActivityDefined_By_ActivityName(ByVal sBuildingType As String, ByVal sActivityType As String) As Boolean
    Dim bResult As Boolean = False

    If sBuildingType <> "" And sActivityType <> "" Then
      Dim oRows As DataRow()
      Fill_DataSet_activity_SBEM()

      With m_DataSet_activity_SBEM.Tables(0)
        oRows = .Select("BUILDING_TYPE_COD = '" & sBuildingType & "' AND " & "ACTIVITY_COD = '" & sActivityType & "'")
        bResult = oRows.Length > 0
      End With
    End If

    Return bResult
  End Function

  ''' <summary>
  ''' True when the building type has a row with this activity number; a number of 0 returns False
  ''' without filling the data set.
  ''' </summary>
  Public Function IsZoneActivityDefined_By_ActivityNumber(ByVal sBuildingType As String, ByVal sActivityNumber As Long) As Boolean
    Dim bResult As Boolean = False

    If sBuildingType <> "" And sActivityNumber <> 0 Then
      Dim oRows As DataRow()
      Fill_DataSet_activity_SBEM()

      With m_DataSet_activity_SBEM.Tables(0)
        ' The number is quoted in the filter, so 12 is written as ACTIVITY = '12'.
        oRows = .Select("BUILDING_TYPE_COD = '" & sBuildingType & "' AND " & "ACTIVITY = '" & sActivityNumber & "'")
        bResult = oRows.Length > 0
      End With
    End If

    Return bResult
  End Function

  ''' <summary>
  ''' True only when the building type, activity code and activity number all match one row;
  ''' pActivityNr of 0 or below returns False.
  ''' </summary>
  Public Function IsZoneActivityDefined(ByVal sBuildingType As String, ByVal sActivityType As String, ByVal pActivityNr As Integer) As Boolean
    Dim bResult As Boolean = False


    If sBuildingType <> "" And sActivityType <> "" And pActivityNr > 0 Then
      Dim oRows As DataRow()
      Fill_DataSet_activity_SBEM()

      With m_DataSet_activity_SBEM.Tables(0)
        ' Unlike the check by number alone, the activity number is placed in the filter unquoted
        ' here, as ACTIVITY = 12.
        oRows = .Select("BUILDING_TYPE_COD = '" & sBuildingType & "' AND " & _
                        "ACTIVITY_COD = '" & sActivityType & "' AND " & _
                        "ACTIVITY = " & pActivityNr)
        bResult = oRows.Length > 0
      End With
    End If


    Return bResult
  End Function

  Public Sub PopulateDoorTypeComboBox(oCombo As ComboBox)
    Try
      ' The combo wrappers below each pass a column list, a table name and column names to
      ' PopulateCombo; any failure is shown by ReportError rather than raised.
      PopulateCombo(oCombo, "COD, ID", _
                            "door_type", _
                            "COD", "ID", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating Door Type Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  Public Sub PopulateShadingColourComboBox(oCombo As ComboBox)
    Try
      PopulateCombo(oCombo, "COD, ID", _
                            "window_colour-shading-device", _
                            "COD", "ID", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating Shading Colour Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  Public Sub PopulateShadingPositionComboBox(oCombo As ComboBox)
    Try
      PopulateCombo(oCombo, "COD, ID", _
                            "window_position-shading-device", _
                            "COD", "ID", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating Shading Position Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  Public Sub PopulateShadingTransluencyComboBox(oCombo As ComboBox)
    Try
      PopulateCombo(oCombo, "COD, ID", _
                            "window_translucency-shading-device", _
                            "COD", "ID", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating Shading Transluency Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  ''' <summary>
  ''' Returns the COD text for a heat recovery system ID, or an empty string on failure.
  ''' </summary>
  Public Function GetHeatRecoveryTextFromID(iID As Integer) As String
    Dim sRes As String = ""
    Try
      Dim oDataset As DataSet
      oDataset = GetData("SELECT COD FROM [zone_heat-rec-system] WHERE ID=" & iID, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
      With oDataset.Tables(0)
        ' An unknown ID gives no rows, so Rows(0) throws; the error is reported and the empty
        ' default is returned.
        sRes = .Rows(0).Item("COD").ToString
      End With

    Catch ex As Exception
      ReportError(ex, "Error getting Heat Recovery Text. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
    Return sRes
  End Function

  Public Sub PopulateCHPFuelTypeCombo(oCombo As ComboBox)
    Try
      ' Only COD is selected here and the fourth argument is left blank, unlike the other
      ' wrappers, which pass ID.
      PopulateCombo(oCombo, "COD", "q_chp-generator_fuel-type", "COD", "", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating Recirculationor Flow Reduction Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub


  Public Sub PopulateHeatGenTypeDatabase(oCombo As ComboBox)
    Try
      PopulateCombo(oCombo, "COD, ID", "q_dhw-generator_heat-gen-type", "COD", "ID", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating Heat Gen Combo Box from database. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  ''' <summary>
  ''' Fills the combo with the fuel codes linked to the given DHW heat generator type code.
  ''' </summary>
  Public Sub PopulateDHWFuelTypeDatabase(oCombo As ComboBox, sHeatGenType As String)
    Try
      oCombo.Items.Clear()
      ' With no heat generator type the combo is left empty and then disabled by the Enabled line
      ' below.
      If Not sHeatGenType Is Nothing AndAlso sHeatGenType <> "" Then
        Dim oDataset As DataSet = GetData("SELECT ID FROM [dhw-generator_heat-gen-type] WHERE COD = '" & Replace(sHeatGenType, "'", "''") & "'", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        ' An unknown code makes Rows(0) throw; the error is reported and the Enabled line is
        ' skipped, so the combo keeps its previous enabled state.
        Dim iHeatGenType As Integer = oDataset.Tables(0).Rows(0).Item("ID").ToString
        ' Joins the heat-gen/fuel link table to the fuel type table for each code; DISTINCT drops
        ' repeated fuel, code and type rows.
        oDataset = GetData("SELECT DISTINCT [q_dhw-generator_heat-gen-type_fuel-type].FUEL_TYPE, [q_hvac-system_fuel-type].COD, [q_dhw-generator_heat-gen-type_fuel-type].HEAT_GEN_TYPE " & _
                                       "FROM [q_hvac-system_fuel-type] INNER JOIN [q_dhw-generator_heat-gen-type_fuel-type] ON [q_hvac-system_fuel-type].ID = [q_dhw-generator_heat-gen-type_fuel-type].FUEL_TYPE " & _
                                       "WHERE HEAT_GEN_TYPE=" & iHeatGenType & ";", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        With oDataset.Tables(0)
          For i As Integer = 0 To .Rows.Count - 1
            oCombo.Items.Add(.Rows(i).Item("COD").ToString)
          Next
        End With
      End If
      ' The combo is enabled only when at least one fuel code was added.
      oCombo.Enabled = (oCombo.Items.Count > 0)
    Catch ex As Exception
      ReportError(ex, "Error populating DHW Fuel Type Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  Public Sub PopulateSESOrientation(oCombo As ComboBox)
    Try
      PopulateCombo(oCombo, "COD, ID", "q_ses_ses-orientation", "COD", "ID", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating SHW Orientation Combo Box from database. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  Public Sub PopulateSESInclination(oCombo As ComboBox)
    Try
      PopulateCombo(oCombo, "COD, ID", "q_ses_ses-inclination", "COD", "ID", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating SHW Inclination Combo Box from database. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  Public Sub PopulatePVSWattPeakTypeCombo(oCombo As ComboBox)
    Try
      PopulateCombo(oCombo, "COD, ID", "q_pvs_watt-peak-type", "COD", "ID", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating PVS Watt Peak Type Combo Box from database. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  Public Sub PopulatePVSOvershading(oCombo As ComboBox)
    Try
      PopulateCombo(oCombo, "COD, ID", "q_pvs_overshade-type", "COD", "ID", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating PVS Overshading Combo Box from database. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub


  Public Sub PopulatePVSVentilationStrategy(oCombo As ComboBox)
    Try
      PopulateCombo(oCombo, "COD, ID", "q_pvs_vent-strategy", "COD", "ID", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating PVS Ventilation Strategy Combo Box from database. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub


  Public Sub PopulateWindGenTerrainTypeCombo(oCombo As ComboBox)
    Try
      PopulateCombo(oCombo, "COD, ID", "q_wind-generator_terrain-type", "COD", "ID", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating Wind Turbine Terrain Type Combo Box from database. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  Public Sub PopulateLightTypeCombo(oCombo As ComboBox)
    Try
      ' The light type combo passes ORDER, not ID, as its fifth argument, plus a condition that
      ' excludes rows whose ORDER is null or 0.
      PopulateCombo(oCombo, "COD, ID", "q_zone_light_type", "COD", "ORDER", "(NOT ORDER IS NULL) AND (ORDER<>0)", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating Light Type Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub

  Public Sub PopulateOccupancySensingTypeCombo(oCombo As ComboBox)
    Try
      PopulateCombo(oCombo, "COD, ID", "q_zone_light_occ_sens_t", "COD", "ID", "", "", "")
    Catch ex As Exception
      ReportError(ex, "Error populating Occupancy Sensing Type Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
    End Try
  End Sub


End Module
