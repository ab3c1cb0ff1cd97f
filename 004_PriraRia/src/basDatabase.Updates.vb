' Answers lookup questions from the SBEM Access database about HVAC systems, hot-water generators,
' zone activities and accreditation schemes, and fills combo boxes from lookup tables. Most query
' methods build a SELECT string, pass it to GetData with iSBEM_DATABASE_NAME and m_iSBEMAdapter,
' and read the first row of the first returned table. The activity methods instead filter the
' in-memory iSBEM_Table_activity_SBEM, so that table must be filled before they are called. Combo
' loaders go either through PopulateArrayList plus PopulateComboFromArrayList or straight through
' PopulateCombo. RefreshSBEMLinkedTables is separate: it repoints Jet linked tables in a given
' database file to a new folder.
Imports System.Data.OleDb

Partial Module basDatabase

#Region "Database Updates"


    ''' <summary>
    ''' Repoints linked tables in the Jet file at sDataSource whose link source contains one of
    ''' three database file names, so each links to that same file name inside sNewDatabasePath. For
    ''' example, a link source of "D:\old\ncmsbem.mdb" with sNewDatabasePath "C:\Data" becomes
    ''' "C:\Data\ncmsbem.mdb". Links to any other file are left as they are. Errors go to
    ''' ReportError, and the connection is closed in Finally whether or not the loop finished.
    ''' </summary>
    Public Sub RefreshSBEMLinkedTables(ByVal sDataSource As String, ByVal sNewDatabasePath As String)
        Dim table As ADOX.Table
        Dim objCat As ADOX.Catalog
        Dim con As ADODB.Connection
        table = New ADOX.Table
        objCat = New ADOX.Catalog
        con = New ADODB.Connection
        Dim sName As String = ""

        Try
            con.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDataSource & _
                                               ";Jet OLEDB:Engine Type=4;")

            ' The catalog enumerates tables through this open connection, so it must be assigned
            ' after Open succeeds.
            objCat.ActiveConnection = con
            Dim sDatabeseName As String = ""
            For Each table In objCat.Tables
                ' Only linked tables carry the Link Datasource property; local tables and queries
                ' are skipped.
                If table.Type = "LINK" Then
                    sDatabeseName = CStr(table.Properties("Jet OLEDB:Link Datasource").Value)
                    ' CompareMethod.Binary makes the match case-sensitive, so a path that spells
                    ' the file name with different casing matches no branch. The branches are
                    ' tested in order and the first match wins.
                    If InStr(sDatabeseName, "ncmsbem.mdb", CompareMethod.Binary) > 0 Then
                        table.Properties("Jet OLEDB:Link Datasource").Value = sNewDatabasePath & "\ncmsbem.mdb"
                    ElseIf InStr(sDatabeseName, "nctproject.mdb", CompareMethod.Binary) > 0 Then
                        table.Properties("Jet OLEDB:Link Datasource").Value = sNewDatabasePath & "\nctproject.mdb"
                    ElseIf InStr(sDatabeseName, "ncmUserLib.mdb", CompareMethod.Binary) > 0 Then
                        table.Properties("Jet OLEDB:Link Datasource").Value = sNewDatabasePath & "\ncmUserLib.mdb"
                    End If
                End If
            Next

        Catch ex As Exception
            ReportError(ex, Nothing)
        Finally
            ' If Open threw, the state is not open and Close is skipped, so the Finally block
            ' cannot throw a second error.
            If con.State = ADODB.ObjectStateEnum.adStateOpen Then con.Close()
        End Try

    End Sub

    ''' <summary>
    ''' True when the radiant-efficiency table has at least one row for the HVAC type's system id,
    ''' for any ECA. The type name is first turned into an id by GetHVACSystemTypeID, and only the
    ''' row count decides the result.
    ''' </summary>
    Public Function IsRadiantAvailable(ByVal sHVACType As String) As Boolean
        Dim bAvailable As Boolean
        Dim iHVACTypeId As Integer

        iHVACTypeId = GetHVACSystemTypeID(sHVACType)

        Dim sSelect As String = "SELECT DISTINCT * FROM [hvac-system_radiant-eff] WHERE SYSTEM_TYPE = " &
                                                                                CStr(iHVACTypeId)
        Dim data As DataSet = GetData(sSelect, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

        bAvailable = (data.Tables(0).Rows.Count > 0)

        Return bAvailable
    End Function

    ''' <summary>
    ''' Returns the radiant efficiency for one HVAC type and ECA pair, both converted to ids before
    ''' the query. Rows(0) is read without a count check, so the pair must exist in the table or the
    ''' call throws.
    ''' </summary>
    Public Function GetDefaultRadiantEfficiencyValueFromDatabase(ByVal sHVACType As String, _
                                                        ByVal sECAs As String) As Single
        Dim iSBEMLastIndex As Integer = 0
        Dim fRadiantEfficiency As Single

        Dim iHVACTypeId As Integer
        Dim iECA As Integer

        iHVACTypeId = GetHVACSystemTypeID(sHVACType)
        iECA = GetECAs(sECAs)

        Dim sSelect As String = "SELECT RADIANT_EFF FROM [hvac-system_radiant-eff] WHERE SYSTEM_TYPE = " & CStr(iHVACTypeId) & _
                                                                                    " AND ECA = " & CStr(iECA)
        Dim data As DataSet = GetData(sSelect, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

        ' Use a table to store the rows - [hvac-system_radiant-eff]
        Dim iSBEMTable As DataTable = data.Tables(0)
        ' The field goes through ToString and then CSng, so a stored value such as 0.85 comes back
        ' as 0.85 under the current culture's number format.
        fRadiantEfficiency = CSng(iSBEMTable.Rows(0)("RADIANT_EFF").ToString())

        Return fRadiantEfficiency
    End Function

    ''' <summary>
    ''' Reads the CHECK_POST98 flag for a heat generator code. Single quotes are doubled, so a code
    ''' like O'X stays inside the SQL literal. A matching row is required, since Rows(0) is read
    ''' directly.
    ''' </summary>
    Public Function Is1998AvailableDatabase(ByVal sHeatGenType As String) As Boolean


        Dim b1998Available As Boolean
        Dim sSelect As String = "SELECT CHECK_POST98 FROM [dhw-generator_heat-gen-type] WHERE COD='" & Replace(sHeatGenType, "'", "''") & "'"
        Dim data As DataSet = GetData(sSelect, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

        Dim iSBEMTable As DataTable = data.Tables(0)
        ' CBool on the string form accepts the "True" and "False" text produced by ToString for a
        ' Boolean field.
        b1998Available = CBool(iSBEMTable.Rows(0)("CHECK_POST98").ToString())

        Return b1998Available
    End Function

    ''' <summary>
    ''' Returns the default hot-water efficiency for a heat generator code, reading tEFF98 when
    ''' b1998 is set and tEFF otherwise.
    ''' </summary>
    Public Function GetDefaultDHWEfficiency(ByVal sHeatGenType As String, _
                                         ByVal b1998 As Boolean) As Single

        Dim fEfficiency As Single
        Dim sSelect As String = ""

        ' Use tEFF 98 for derived PCDB, post 98 checked items.
        If b1998 Then
            sSelect = "SELECT tEFF98 FROM [dhw-generator_heat-gen-type] WHERE COD='" & Replace(sHeatGenType, "'", "''") & "'"
        Else
            sSelect = "SELECT tEFF FROM [dhw-generator_heat-gen-type] WHERE COD='" & Replace(sHeatGenType, "'", "''") & "'"
        End If
        Dim data As DataSet = GetData(sSelect, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

        ' Use a table to store the rows - [dhw-generator_heat-gen-type]
        Dim iSBEMTable As DataTable = data.Tables(0)

        ' This branch must name the same column the query above selected; if the two disagree, the
        ' column lookup fails because the result holds only the selected column.
        If b1998 Then
            fEfficiency = CSng(iSBEMTable.Rows(0)("tEFF98").ToString())
        Else
            fEfficiency = CSng(iSBEMTable.Rows(0)("tEFF").ToString())
        End If

        Return fEfficiency
    End Function

#End Region

#Region "Activity Database"

    ''' <summary>
    ''' Filters the activity table by building type and activity codes and returns DISP_LIGHT of the
    ''' first matching row. It returns False when either code is empty or no row matches.
    ''' </summary>
    Public Function GetActivityDisplayLightingAvailability(ByVal sZoneBuildingType As String, _
                                                           ByVal sZoneActivityType As String) As Boolean
        Dim bDispLightAvailable As Boolean = False


        ' In Visual Basic string comparison Nothing equals "", so a Nothing code also skips the
        ' lookup here.
        If sZoneBuildingType <> "" And sZoneActivityType <> "" Then
            Dim strFilter As String = "BUILDING_TYPE_COD='" & sZoneBuildingType & "' AND ACTIVITY_COD = '" & sZoneActivityType & "'"
            Dim drArr As DataRow()
            drArr = iSBEM_Table_activity_SBEM.Select(strFilter)
            If drArr.Length > 0 Then
                bDispLightAvailable = CBool(drArr(0)("DISP_LIGHT"))
            End If
        End If

        Return bDispLightAvailable
    End Function

    ''' <summary>
    ''' Same filter as the display-lighting lookup, returning LIGHTING_LUX of the first match, or 0
    ''' when a code is empty or no row matches.
    ''' </summary>
    Public Function GetActivityLightLuxDesign(ByVal sZoneBuildingType As String, _
                                                           ByVal sZoneActivityType As String) As Single
        Dim fLightLuxDesign As Single = 0

        If Not String.IsNullOrEmpty(sZoneBuildingType) And Not String.IsNullOrEmpty(sZoneActivityType) Then
            Dim strFilter As String = "BUILDING_TYPE_COD='" & sZoneBuildingType & "' AND ACTIVITY_COD = '" & sZoneActivityType & "'"
            Dim drArr As DataRow()

            drArr = iSBEM_Table_activity_SBEM.Select(strFilter)
            If drArr.Length > 0 Then
                fLightLuxDesign = CSng(drArr(0)("LIGHTING_LUX"))
            End If

        End If
        Return fLightLuxDesign
    End Function

    ''' <summary>
    ''' Same building and activity filter, returning HEPA_DEF of the first match. The early return
    ''' gives False for Nothing or empty codes without touching the table.
    ''' </summary>
    Public Function GetDatabaseHepaFiltersDefault(ByVal psZoneBuildingType As String, _
                                                           ByVal psZoneActivityType As String) As Boolean
        Dim bHepa_Def As Boolean = False

        If psZoneBuildingType Is Nothing OrElse psZoneBuildingType = "" _
            OrElse psZoneActivityType Is Nothing OrElse psZoneActivityType = "" Then
            Return bHepa_Def
        End If

        Dim strFilter As String = "BUILDING_TYPE_COD='" & psZoneBuildingType & _
                                     "' AND ACTIVITY_COD = '" & psZoneActivityType & "'"
        Dim drArr As DataRow()
        drArr = iSBEM_Table_activity_SBEM.Select(strFilter)
        If drArr.Length > 0 Then
            bHepa_Def = CBool(drArr(0)("HEPA_DEF"))
        End If

        Return bHepa_Def

    End Function

#End Region

#Region "ComboLoad"


    ''' <summary>
    ''' Clears the combo and adds each list entry as a string, in list order; an empty list leaves
    ''' the combo empty.
    ''' </summary>
    Public Sub PopulateComboFromArrayList(ByVal pCmb As ComboBox, ByRef pList As ArrayList)
        Dim iCount As Integer
        Dim sItem As String

        pCmb.Items.Clear()
        For iCount = 0 To pList.Count - 1
            sItem = CStr(pList.Item(iCount))
            pCmb.Items.Add(sItem)
        Next

    End Sub

    Public Sub PopulateAccreditationSchemeComboBox(ByVal pCmb As ComboBox, ByVal pTypeOfAnalysis As String)

        Dim lstAS As ArrayList
        lstAS = GetAccreditationSchemeNameList(pTypeOfAnalysis)

        PopulateComboFromArrayList(pCmb, lstAS)
    End Sub


    ''' <summary>
    ''' Builds the WHERE clause from the project region. Jersey and Undefined restrict to the scheme
    ''' with ID 1. Each other listed region selects schemes whose region column is true; for
    ''' example, Scotland gives "Scotland = TRUE".
    ''' </summary>
    Public Function GetAccreditationSchemeNameList(ByVal pTypeOfAnalysis As String) As ArrayList
        ' The  box lists the available accreditation schemes for the project region.

        Dim lstAS As New ArrayList

        Dim eProjectRegion As eRegion = GetRegionFromTypeOfAnalysis(pTypeOfAnalysis)
        Dim sFieldName As String = ""

        Dim sWhere As String = ""
        If eProjectRegion = eRegion.Jersey Or _
            eProjectRegion = eRegion.Undefined Then
            sWhere = "ID = 1"
        Else
            ' Only England_Wales, Ireland, Northern_Ireland and Scotland set a column name here,
            ' because the If above has already taken Jersey and Undefined.
            Select Case eProjectRegion
                Case eRegion.Undefined
                Case eRegion.Jersey
                Case eRegion.England_Wales
                    sFieldName = "EN_W"
                Case eRegion.Ireland
                    sFieldName = "RoI"
                Case eRegion.Northern_Ireland
                    sFieldName = "NI"
                Case eRegion.Scotland
                    sFieldName = "Scotland"
            End Select

            sWhere = sFieldName & " = TRUE"
        End If

        ' The arguments name the AS table, its AS_name and ID columns, and the WHERE clause built
        ' above.
        lstAS = PopulateArrayList("AS_name, ID", "AS", "AS_name", "ID", sWhere, "", "")

        ' A fallback entry means callers always receive at least one item to show.
        If lstAS.Count = 0 Then
            lstAS.Add("Not accredited")
        End If


        Return lstAS

    End Function

    ''' <summary>
    ''' Maps a scheme name to the security enum. Only an AS_SECURITY_DEF of 2 gives Supported. An
    ''' empty or Nothing name, no matching row, or any other stored value gives NotSupported. Quotes
    ''' in the name are doubled before it goes into the SQL.
    ''' </summary>
    Public Function GetAccreditationSchemSecurityDef(ByVal pAccreditationSchemeName As String) As basConst.eCertifierAccreditationSchemeSecurityDef
        Dim iAS_Security_Def As Integer = -1
        Dim sSQL As String = ""

        If pAccreditationSchemeName IsNot Nothing AndAlso pAccreditationSchemeName <> "" Then
            sSQL = "SELECT ID, AS_Name, AS_SECURITY_DEF FROM [AS] WHERE AS_Name = '" & Replace(pAccreditationSchemeName, "'", "''") & "'"
            Dim data As DataSet = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
            Dim iSBEMTable As DataTable = data.Tables(0)
            If iSBEMTable.Rows.Count > 0 Then
                iAS_Security_Def = CInt(iSBEMTable.Rows(0)("AS_SECURITY_DEF").ToString())
            End If
            iSBEMTable = Nothing
        End If

        Dim eSecurityDef As basConst.eCertifierAccreditationSchemeSecurityDef = basConst.eCertifierAccreditationSchemeSecurityDef.NotSupported

        If iAS_Security_Def = 2 Then
            eSecurityDef = basConst.eCertifierAccreditationSchemeSecurityDef.Supported
        End If

        Return eSecurityDef
    End Function


    ''' <summary>
    ''' Returns every row of RoI_County, with no filter, through PopulateArrayList.
    ''' </summary>
    Public Function GetCountyList() As ArrayList
        Dim lstCounty As ArrayList
        lstCounty = PopulateArrayList("COD, ID", "RoI_County", "COD", "ID", "", "", "")
        Return lstCounty
    End Function

    Public Sub PopulateCountyComboBox(ByVal pCmb As ComboBox)
        Dim lstCounty As ArrayList
        lstCounty = GetCountyList()

        PopulateComboFromArrayList(pCmb, lstCounty)
    End Sub

    ''' <summary>
    ''' Maps the HVAC type's Variable_Speed_Pump value to the enum: 1 gives NONE_LTHW, 2 gives
    ''' NONE_BOTH, anything else gives NONE. An empty type or an id of 0 or less also gives NONE.
    ''' The id comes from GetHVACTypeID, not GetHVACSystemTypeID.
    ''' </summary>
    Public Function GetHVACVariableSpeedPumpsAllowedType(ByVal pHVACType As String) As basConst.eHVACVariableSpeedPumpAllowedType
        Dim iVariableSpeedPumpMode As Integer = 0
        Dim eVariable_Speed_Pump As basConst.eHVACVariableSpeedPumpAllowedType = basConst.eHVACVariableSpeedPumpAllowedType.NONE


        Try
            If pHVACType <> "" Then
                Dim sSQL As String = ""
                Dim iHVACDatabaseID As Integer = GetHVACTypeID(pHVACType)
                If iHVACDatabaseID > 0 Then
                    sSQL = "SELECT ID, [ORDER], COD, Variable_Speed_Pump FROM [hvac-system_type] WHERE ID = " & iHVACDatabaseID
                    Dim data As DataSet = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
                    If data.Tables(0).Rows.Count > 0 Then
                        ' CInt is applied to the raw field, so a null value throws and is handled
                        ' by the Catch, which returns NONE.
                        iVariableSpeedPumpMode = CInt(data.Tables(0).Rows(0)("Variable_Speed_Pump"))
                    End If
                Else
                    iVariableSpeedPumpMode = 0
                End If

                Select Case iVariableSpeedPumpMode
                    ' Any other value leaves eVariable_Speed_Pump at basConst.eHVACVariableSpeedPumpAllowedType.NONE
                    Case 0
                        eVariable_Speed_Pump = basConst.eHVACVariableSpeedPumpAllowedType.NONE
                    Case 1
                        eVariable_Speed_Pump = basConst.eHVACVariableSpeedPumpAllowedType.NONE_LTHW
                    Case 2
                        eVariable_Speed_Pump = basConst.eHVACVariableSpeedPumpAllowedType.NONE_BOTH

                End Select
            End If

        Catch ex As Exception
            ' After reporting, the result is reset to NONE so callers never get a partly set
            ' value.
            ReportError(ex, "Error checking availability of Variable Speed Pumps. Error reported was: ")
            eVariable_Speed_Pump = basConst.eHVACVariableSpeedPumpAllowedType.NONE
        End Try

        Return eVariable_Speed_Pump

    End Function

    ''' <summary>
    ''' Fills the combo from the COD and ID columns of the named query, with no filter.
    ''' </summary>
    Public Sub PopulateAirConditionApproxCombo(ByVal pCombo As ComboBox)
        PopulateCombo(pCombo, "COD, ID", "q_project_aircon_aprox", "COD", "ID", "", "", "")
    End Sub

    Public Sub populateAirconditionInspectionCombo(ByVal pCombo As ComboBox)
        PopulateCombo(pCombo, "COD, ID", "q_project_aircon_inspection", "COD", "ID", "", "", "")
    End Sub

    ''' <summary>
    ''' Offers "Actual" as the only choice, clearing any earlier items first.
    ''' </summary>
    Public Sub PopulateS_EPC_Type(ByVal pCombo As ComboBox)

        pCombo.Items.Clear()
        pCombo.Items.Add("Actual")

    End Sub


#End Region

End Module
