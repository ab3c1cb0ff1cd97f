' Fills Windows Forms combo boxes and string lists with option codes read from the SBEM lookup
' database, so that each HVAC and zone input offers only the choices that fit earlier selections.
' Each routine turns the selected texts into IDs through lookup helpers, builds a SQL string from
' them, runs it through GetData against iSBEM_DATABASE_NAME with m_iSBEMAdapter, and reads the COD
' column of each returned row. The Get* routines return results through a ByRef ArrayList, and the
' matching Populate* routines clear the combo, copy the list in and then call
' SetEnabledStateAndBackColorForHVACRequiredComboBox. Dependent lists need their parent value
' chosen first: the system type before heat source, pack chiller and ECA lists, and the heat
' source before fuel type and heating ECA lists. The file also loads recommendation categories
' into a clsRecCategories collection.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Security.Cryptography
Imports System.Security.AccessControl
Imports System.Collections.Generic

Partial Module basDatabase
#Region "Private Member Variables"
#End Region

#Region "Helper Functions"

#Region "HVAC Inputs"
    ''' <summary>
    ''' Converts the system type text to its ID with GetHVACTypeID, then lists each distinct heat
    ''' source code that has an efficiency row for that type, joining the efficiency query to the
    ''' heat-source query on the heat source ID.
    ''' </summary>
    Public Sub PopulateHVACHeatSourceCombo(ByVal oCombo As ComboBox, ByVal sHVACType As String)
        Try
            Dim sSQL As String = ""
            Dim iCount As Integer

            Dim oSBEMDataset As DataSet
            ' The combo is cleared before the query runs, so a failed lookup leaves it empty
            ' rather than showing codes from an earlier system type.
            oCombo.Items.Clear()
            Dim iHVACSystemType_ID As Integer = GetHVACTypeID(sHVACType)
            sSQL = "SELECT DISTINCT [q_hvac-system_tHEFFd].HEAT_SOURCE, [q_hvac-system_heat-source].COD " _
            & "FROM [q_hvac-system_tHEFFd] INNER JOIN [q_hvac-system_heat-source] " _
            & "ON [q_hvac-system_tHEFFd].HEAT_SOURCE = [q_hvac-system_heat-source].ID " _
            & "WHERE ((([q_hvac-system_tHEFFd].SYSTEM_TYPE)=" & iHVACSystemType_ID & "));"
            oSBEMDataset = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
            With oSBEMDataset.Tables(0)
                For iCount = 0 To .Rows.Count - 1
                    oCombo.Items.Add(.Rows(iCount).Item("COD").ToString)
                Next
            End With
        Catch ex As IndexOutOfRangeException
            ' An IndexOutOfRangeException is wrapped and passed to the caller rather than shown,
            ' while any other failure is reported in a message box and leaves the combo holding
            ' whatever rows were added.
            Throw New IndexOutOfRangeException(ex.Message, ex)
        Catch ex As Exception
            ReportError(ex, "Error populating HVAC Heat Source Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the efficiency query has at least one row that pairs this system type
    ''' with heat source ID 16. An empty type, or an ID that is not above 0, returns False without
    ''' running any query.
    ''' </summary>
    Public Function IsCHPAvailableForHVACType(ByVal pHVACType As String) As Boolean
        Dim lReturn As Boolean = False
        Try
            If pHVACType <> "" Then

                Dim sSQL As String = ""
                Dim iHVACSystemType_ID = GetHVACTypeID(pHVACType)
                If iHVACSystemType_ID > 0 Then
                    sSQL = "SELECT DISTINCT [q_hvac-system_tHEFFd].HEAT_SOURCE " _
                & "FROM            [q_hvac-system_tHEFFd] " _
                & "WHERE ((([q_hvac-system_tHEFFd].SYSTEM_TYPE)=" & iHVACSystemType_ID & "))       AND       (([q_hvac-system_tHEFFd].HEAT_SOURCE) = " & 16 & ")"
                    Dim oSBEMDataset As DataSet = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
                    If oSBEMDataset.Tables(0).Rows.Count > 0 Then
                        lReturn = True
                    End If
                End If

            End If
        Catch ex As Exception
            ' On any failure the user sees a message and the method answers False, so callers
            ' treat a failed lookup the same as "not available".
            ReportError(ex, "Error checking availability of CHP. Error reported was: ", eReportErrorKind.MessageBox_Default)
            lReturn = False
        End Try
        Return lReturn
    End Function

    ''' <summary>
    ''' Works in two queries: it finds the heat source ID by its code in the unprefixed heat-source
    ''' table, then lists the distinct fuel codes linked to that ID. An empty or unmatched heat
    ''' source leaves the combo cleared and empty.
    ''' </summary>
    Public Sub PopulateHVACFuelTypeCombo(ByVal oCombo As ComboBox, ByVal sHeatSource As String)
        Try
            Dim iCount As Integer
            Dim oSBEMDataset As DataSet
            oCombo.Items.Clear()
            If sHeatSource <> "" Then
                ' Single quotes in the code are doubled so that a code containing an apostrophe
                ' stays inside the SQL string literal.
                oSBEMDataset = GetData("SELECT ID FROM [hvac-system_heat-source] WHERE COD = '" & sHeatSource.Replace("'", "''") & "'", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
                If oSBEMDataset.Tables(0).Rows.Count > 0 Then
                    ' Only the first matching row is used; the ID is read as text and converted to
                    ' Integer on assignment.
                    Dim iHeatSourceID As Integer = oSBEMDataset.Tables(0).Rows(0).Item("ID").ToString

                    oSBEMDataset = GetData("SELECT DISTINCT [q_hvac-system_heat-source_fuel-type].FUEL_TYPE, " _
                    & "[q_hvac-system_fuel-type].COD, " _
                    & "[q_hvac-system_heat-source_fuel-type].HEAT_SOURCE " _
                    & "FROM [q_hvac-system_fuel-type] INNER JOIN [q_hvac-system_heat-source_fuel-type] " _
                    & "ON [q_hvac-system_fuel-type].ID=[q_hvac-system_heat-source_fuel-type].FUEL_TYPE " _
                    & "WHERE ((([q_hvac-system_heat-source_fuel-type].HEAT_SOURCE)=" & iHeatSourceID & "));", iSBEM_DATABASE_NAME, m_iSBEMAdapter)

                    With oSBEMDataset.Tables(0)
                        For iCount = 0 To .Rows.Count - 1
                            oCombo.Items.Add(.Rows(iCount).Item("COD").ToString)
                        Next
                    End With
                End If
            End If
        Catch ex As IndexOutOfRangeException
            Throw New IndexOutOfRangeException(ex.Message, ex)
        Catch ex As Exception
            ReportError(ex, "Error populating HVAC Fuel Type Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
#End Region

#Region "Zone Inputs"
    ''' <summary>
    ''' Loads every row of the mechanical exhaust table. An empty table disables the combo and a
    ''' non-empty one enables it, setting the state directly rather than through the shared HVAC
    ''' helper.
    ''' </summary>
    Public Sub PopulateMechExchangeTypeCombo(ByVal oCombo As ComboBox)
        Try
            Dim oSBEMDataset As DataSet
            oCombo.Items.Clear()
            oSBEMDataset = GetData("SELECT * FROM [zone_vent-mech-exh-ncm]", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
            With oSBEMDataset.Tables(0)
                If .Rows.Count = 0 Then
                    oCombo.Enabled = False
                Else
                    oCombo.Enabled = True
                    Dim iCount As Integer
                    For iCount = 0 To .Rows.Count - 1
                        oCombo.Items.Add(.Rows(iCount).Item("COD").ToString)
                    Next
                End If
            End With
        Catch ex As Exception
            ReportError(ex, "Error populating Mechanical Exhaust Type Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region

#Region "HVAC Systems"

    ''' <summary>
    ''' Get the set of options for HVAC Heat Recovery types, either by querying the database for the
    ''' HVAC system type or by taking all heat recovery IDs.
    ''' </summary>
    ''' <param name="sHVACType"></param>
    ''' <param name="pOutHVACHeatRecoveryList"></param>
    ''' <remarks></remarks>
    Public Sub GetHVACHeatRecoveryTypes(ByVal sHVACType As String, ByVal bQueryFirst As Boolean, ByRef pOutHVACHeatRecoveryList As ArrayList)
        ' A new list is assigned before anything else, so the caller always gets a usable list
        ' object, including after the early Exit Sub paths.
        pOutHVACHeatRecoveryList = New ArrayList
        Try
            If bQueryFirst Then
                ' In query mode an empty system type returns an empty list at once.
                If sHVACType = "" Then Exit Sub

                ' This lookup uses GetHVACSystemTypeID, not the GetHVACTypeID used by the heat
                ' source and pack chiller routines.
                Dim iSBEMTypeID = GetHVACSystemTypeID(sHVACType)

                Dim oSBEMDataset As DataSet = GetData("SELECT DISTINCT * FROM [q_hvac-system_heat-recovery] WHERE SYSTEM_TYPE=" & iSBEMTypeID & ";", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
                With oSBEMDataset.Tables(0)
                    If .Rows.Count = 0 Then
                        Exit Sub
                    Else
                        For iCount = 0 To .Rows.Count - 1
                            ' Each row holds a heat recovery ID in HEAT_REC_SYSTEM, and
                            ' GetHeatRecoveryTextFromID turns it back into the display text added
                            ' to the list.
                            Dim iHeatRecoveryID As Integer = .Rows(iCount).Item("HEAT_REC_SYSTEM").ToString
                            pOutHVACHeatRecoveryList.Add(New String(GetHeatRecoveryTextFromID(iHeatRecoveryID)))
                        Next
                    End If
                End With
            Else
                ' Without a query, IDs 1 through 7 are each turned into text, giving seven entries
                ' in ID order whatever the system type is.
                For iID As Integer = 1 To 7
                    pOutHVACHeatRecoveryList.Add(New String(GetHeatRecoveryTextFromID(iID)))
                Next
            End If

        Catch ex As Exception
            ' The list is emptied so the caller never sees a partial result, and the error is
            ' rethrown inside a plain Exception, so callers catching a specific type will not
            ' match it.
            pOutHVACHeatRecoveryList.Clear()
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the list from GetHVACHeatRecoveryTypes into the cleared combo and then updates its
    ''' enabled state. If the list call throws, the catch reports it and the enabled-state helper is
    ''' not reached.
    ''' </summary>
    Public Sub PopulateHVACHeatRecoveryCombo(ByVal oCombo As ComboBox, ByVal sHVACType As String, ByVal bQueryFirst As Boolean)
        Try
            Dim pOutHVACHeatRecoveryList As ArrayList = Nothing
            Dim sItem As String = ""

            oCombo.Items.Clear()
            GetHVACHeatRecoveryTypes(sHVACType, bQueryFirst, pOutHVACHeatRecoveryList)

            For iCount As Integer = 0 To pOutHVACHeatRecoveryList.Count - 1
                sItem = pOutHVACHeatRecoveryList(iCount)
                oCombo.Items.Add(New String(sItem))
            Next

            SetEnabledStateAndBackColorForHVACRequiredComboBox(oCombo)
        Catch ex As Exception
            ReportError(ex, "Error populating HVAC Fuel Type Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#Region "HVAC ECA lists"

    ''' <summary>
    ''' Both the system type and the heat source must be non-empty, or the list stays empty. The
    ''' query keeps efficiency rows that match both IDs and joins the ECA list to get each code.
    ''' </summary>
    Public Sub GetHeatingECAList(ByVal sHVACType As String, ByVal sHeatSource As String, ByRef pOutHeatingECAList As ArrayList)
        pOutHeatingECAList = New ArrayList
        Dim sSQL As String
        Try
            If sHVACType.Length > 0 And sHeatSource.Length > 0 Then
                Dim iHVACType As Integer = GetHVACSystemTypeID(sHVACType)
                Dim iHeatSource As Integer = GetHVACHeatSourceID(sHeatSource)

                sSQL = ""
                sSQL += "SELECT DISTINCT [q_hvac-system_tHEFFd].ECA, [q_hvac-system_eca-list].COD, [q_hvac-system_tHEFFd].SYSTEM_TYPE, [q_hvac-system_tHEFFd].HEAT_SOURCE "
                sSQL += "FROM [q_hvac-system_eca-list] INNER JOIN [q_hvac-system_tHEFFd] "
                sSQL += "ON [q_hvac-system_eca-list].ID=[q_hvac-system_tHEFFd].ECA "
                sSQL += "WHERE ((([q_hvac-system_tHEFFd].SYSTEM_TYPE)=" & iHVACType & ") AND (([q_hvac-system_tHEFFd].HEAT_SOURCE)=" & iHeatSource & "));"

                Dim oSBEMDataset As DataSet = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
                With oSBEMDataset.Tables(0)
                    For iCount = 0 To .Rows.Count - 1
                        pOutHeatingECAList.Add(New String(.Rows(iCount).Item("COD").ToString))
                    Next
                End With
            End If
        Catch ex As IndexOutOfRangeException
            ' Guess this is OK.
            pOutHeatingECAList.Clear()
        Catch ex As Exception
            ' Apart from the IndexOutOfRangeException handled above, errors empty the list and are
            ' rethrown wrapped in a plain Exception.
            pOutHeatingECAList.Clear()
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The inner Try handles errors and the outer Finally refreshes the combo's enabled state after
    ''' every outcome, including when an IndexOutOfRangeException is rethrown to the caller.
    ''' </summary>
    Public Sub PopulateHeatingECAListCombo(ByVal oCombo As ComboBox, ByVal sHVACType As String, ByVal sHeatSource As String)
        Try
            Try
                oCombo.Items.Clear()
                Dim pOutHeatingECAList As ArrayList = Nothing
                GetHeatingECAList(sHVACType, sHeatSource, pOutHeatingECAList)
                Dim sItem As String = ""
                For iCount As Integer = 0 To pOutHeatingECAList.Count - 1
                    sItem = pOutHeatingECAList(iCount)
                    oCombo.Items.Add(sItem)
                Next
            Catch ex As IndexOutOfRangeException
                Throw New IndexOutOfRangeException(ex.Message, ex)
            Catch ex As Exception
                ReportError(ex, "Error populating ECA List Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
            End Try
        Finally
            SetEnabledStateAndBackColorForHVACRequiredComboBox(oCombo)
        End Try
    End Sub

    ''' <summary>
    ''' Cooling ECA codes depend on the system type and on the pack chiller type and size. Empty
    ''' chiller values become "Is Null" conditions, so systems without a pack chiller still match
    ''' rows that have no chiller data.
    ''' </summary>
    Public Sub PopulateCoolingECAListCombo(ByVal oCombo As ComboBox, ByVal sHVACType As String, ByVal sPackChillerType As String, ByVal sPackChillerKw As String)
        Try
            Try
                oCombo.Items.Clear()
                Dim oSBEMDataset As DataSet
                Dim sSQL As String

                Dim iHVACType As Integer = GetHVACSystemTypeID(sHVACType)

                If sPackChillerType <> "" Then
                    Dim iPackChiller As Integer = GetPackChillerType(sPackChillerType)

                    ' The parameter is reused to hold the numeric ID, so the checks below see
                    ' either an empty string or the ID as text.
                    sPackChillerType = CStr(iPackChiller)
                End If
                If sPackChillerKw <> "" Then
                    ' For example, if GetPackChillerKw returns 3, the condition below becomes
                    ' "PACK_CHILLER_KW)=3".
                    Dim iPackChillerKw As Integer = GetPackChillerKw(sPackChillerKw)
                    sPackChillerKw = CStr(iPackChillerKw)
                End If

                ' Each fragment carries the closing bracket for a parenthesis opened in the WHERE
                ' clause below, so changing either side means keeping the brackets balanced.
                Dim sPackChillerTypeSQL As String = ""
                If sPackChillerType = "" Then
                    sPackChillerTypeSQL = "[q_hvac-system_tCEFFd].PACK_CHILLER_TYPE) Is Null "
                Else
                    sPackChillerTypeSQL = "[q_hvac-system_tCEFFd].PACK_CHILLER_TYPE)=" & sPackChillerType & " "
                End If

                Dim sPackChillerKwSQL As String = ""
                If sPackChillerKw = "" Then
                    sPackChillerKwSQL = "[q_hvac-system_tCEFFd].PACK_CHILLER_KW) Is Null "
                Else
                    sPackChillerKwSQL = "[q_hvac-system_tCEFFd].PACK_CHILLER_KW)=" & sPackChillerKw & " "
                End If

                ' With both chiller values empty, the WHERE clause reads: type Is Null AND kW Is
                ' Null AND SYSTEM_TYPE equal to the system type ID.
                sSQL = "SELECT DISTINCT [q_hvac-system_tCEFFd].ECA, [q_hvac-system_eca-list].COD, [q_hvac-system_tCEFFd].PACK_CHILLER_KW, [q_hvac-system_tCEFFd].PACK_CHILLER_TYPE, [q_hvac-system_tCEFFd].SYSTEM_TYPE " _
                & "FROM [q_hvac-system_eca-list] INNER JOIN [q_hvac-system_tCEFFd] " _
                & "ON [q_hvac-system_eca-list].ID = [q_hvac-system_tCEFFd].ECA " _
                & "WHERE (((" & sPackChillerTypeSQL & ") AND ((" & sPackChillerKwSQL & ") " _
                & "AND (([q_hvac-system_tCEFFd].SYSTEM_TYPE)=" & iHVACType & "));"

                oSBEMDataset = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
                With oSBEMDataset.Tables(0)
                    For iCount = 0 To .Rows.Count - 1
                        oCombo.Items.Add(.Rows(iCount).Item("COD").ToString)
                    Next
                End With
            Catch ex As IndexOutOfRangeException
                Throw New IndexOutOfRangeException(ex.Message, ex)
            Catch ex As Exception
                ReportError(ex, "Error populating ECA List Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
            End Try
        Finally
            SetEnabledStateAndBackColorForHVACRequiredComboBox(oCombo)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Passes the distinct COD values from the duct-leakage table to the shared PopulateCombo
    ''' helper. Any failure is reported and leaves the combo however PopulateCombo left it.
    ''' </summary>
    Public Sub PopulateDuctworkCombo(ByVal oCombo As ComboBox)
        Try
            PopulateCombo(oCombo, "DISTINCT COD", "hvac-system_duct-leakage", "COD", "COD", "", "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating Ductwork Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as the ductwork combo but reads the AHU-leakage table.
    ''' </summary>
    Public Sub PopulateAHUCombo(ByVal oCombo As ComboBox)
        Try
            PopulateCombo(oCombo, "DISTINCT COD", "hvac-system_AHU-leakage", "COD", "COD", "", "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating AHU Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' Obtains HVAC - Pack Chiller Type list based on query of the SBEM database, 
    ''' based on the HVAC System Type.
    ''' </summary>
    ''' <param name="sHVACType"></param>
    ''' <param name="pOutHVACPackChillerTypes"></param>
    ''' <remarks></remarks>
    Public Sub GetHVACPackChillerTypes(ByVal sHVACType As String, ByRef pOutHVACPackChillerTypes As ArrayList)
        ' Lists the distinct pack chiller type codes that have cooling efficiency rows for the
        ' system type found by GetHVACTypeID.
        pOutHVACPackChillerTypes = New ArrayList
        Try

            Dim oSBEMDataset As DataSet
            Dim iCount As Integer

            Dim iHVACType As Integer = GetHVACTypeID(sHVACType)
            oSBEMDataset = GetData("SELECT DISTINCT [q_hvac-system_tCEFFd].PACK_CHILLER_TYPE, [q_pack-chiller_type].COD, [q_hvac-system_tCEFFd].SYSTEM_TYPE FROM [q_pack-chiller_type] INNER JOIN [q_hvac-system_tCEFFd] ON [q_pack-chiller_type].ID = [q_hvac-system_tCEFFd].PACK_CHILLER_TYPE" _
            & " WHERE ((([q_hvac-system_tCEFFd].SYSTEM_TYPE)=" & iHVACType & "));", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
            With oSBEMDataset.Tables(0)
                For iCount = 0 To .Rows.Count - 1
                    pOutHVACPackChillerTypes.Add(New String(.Rows(iCount).Item("COD").ToString))
                Next
            End With
        Catch ex As IndexOutOfRangeException
            ' An IndexOutOfRangeException only empties the list and is not rethrown, so the caller
            ' receives an empty list.
            pOutHVACPackChillerTypes.Clear()
        Catch ex As Exception
            pOutHVACPackChillerTypes.Clear()
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Populate combo box for HVAC Pack Chiller Types
    ''' </summary>
    ''' <param name="oCombo"></param>
    ''' <param name="sHVACType">Acquired by expected ordering of previous settings</param>
    ''' <remarks></remarks>
    Public Sub PopulateHVACPackChillerTypeCombo(ByVal oCombo As ComboBox, ByVal sHVACType As String)
        ' An IndexOutOfRangeException in the inner block is ignored without a message, and the
        ' Finally still updates the combo's enabled state.
        Try

            Try
                oCombo.Items.Clear()

                Dim pOutHVACPackChillerTypes As ArrayList = Nothing
                Dim sItem As String = ""

                GetHVACPackChillerTypes(sHVACType, pOutHVACPackChillerTypes)

                For iCount As Integer = 0 To pOutHVACPackChillerTypes.Count - 1
                    sItem = pOutHVACPackChillerTypes(iCount)
                    oCombo.Items.Add(sItem)
                Next
            Catch ex As IndexOutOfRangeException

            Catch ex As Exception
                ReportError(ex, "Error populating HVAC Pack Chiller Type Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
            End Try

        Finally
            SetEnabledStateAndBackColorForHVACRequiredComboBox(oCombo)
        End Try
    End Sub


#End Region

#Region "Recommendations"

    ''' <summary>
    ''' Maps numeric text 1, 2 or 3 to BUILDING, HVAC or DHW. Any other value SafeCSng returns,
    ''' including fractions such as 2.5, keeps the BUILDING default because the Single is matched
    ''' exactly.
    ''' </summary>
    Private Function ConvertRecSBEMObjectValueToRefTypeObject(ByVal pString As String) As eRecommendationRefObjectType

        Dim iValue As eRecommendationRefObjectType = eRecommendationRefObjectType.BUILDING

        Dim iValCSng As Single = SafeCSng(pString, False)
        Select Case iValCSng
            Case 1
                iValue = eRecommendationRefObjectType.BUILDING
            Case 2
                iValue = eRecommendationRefObjectType.HVAC
            Case 3
                iValue = eRecommendationRefObjectType.DHW
        End Select
        Return iValue
    End Function

    ''' <summary>
    ''' Rebuilds the category collection from rec_category in ID order, storing each category text
    ''' trimmed and in upper case together with the BUILDING, HVAC and DHW flags read straight from
    ''' the row.
    ''' </summary>
    Public Sub PopulateRecCategories(ByRef pRecCategories As clsRecCategories)
        Try
            ' The collection is cleared first, so a failure partway through the loop leaves only
            ' the categories added before the error.
            pRecCategories.Clear()

            Dim sSQL As String
            sSQL = "SELECT [rec_category].COD AS CATEGORY, [rec_category].BUILDING as BUILDING, [rec_category].HVAC as HVAC, [rec_category].DHW as DHW FROM [rec_category] ORDER BY [rec_category].ID"

            Dim sValue As String

            Dim oSBEMDataset As DataSet = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
            Dim oIACObj As clsRecCategory

            With oSBEMDataset.Tables(0)
                For iCount = 0 To .Rows.Count - 1
                    sValue = New String(Trim(UCase(.Rows(iCount).Item("CATEGORY").ToString)))

                    oIACObj = New clsRecCategory()
                    oIACObj.Category_SBEMString = sValue
                    oIACObj.RefObjectType_Possible_BUILDING = .Rows(iCount).Item("BUILDING")
                    oIACObj.RefObjectType_Possible_DHW = .Rows(iCount).Item("DHW")
                    oIACObj.RefObjectType_Possible_HVAC = .Rows(iCount).Item("HVAC")

                    pRecCategories.RecCategories.Add(oIACObj)

                Next
            End With
        Catch ex As Exception
            ' No message prefix is given here, so ReportError gets Nothing for its text.
            ReportError(ex, Nothing, eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

#End Region

#End Region

End Module
