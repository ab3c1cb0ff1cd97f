' Fills Windows Forms combo boxes from lookup tables in the iSBEM database, and caches whole
' tables in module-level DataSets for in-memory queries. Most combo fillers pass a table name to
' the shared PopulateCombo helper and report any exception through basDialogs. Each Fill_DataSet_
' routine runs its SELECT through GetData only while its field is still Nothing. Later calls reuse
' the cached rows, and every Fill_ call shares the m_iSBEMAdapter field. Some table properties
' fill their cache themselves, while others read the field directly, so their Fill_ routine must
' have run first.
#Region "Imports"

Imports System.Data.Odbc
Imports System.Data.OleDb
Imports ADODB
Imports PriraRia.CarbonCalculator.CalculationType

#End Region ' Imports

Partial Module basDatabase


	'------------------------------------------------------------
	' PopulateRestrictedAccessXMLCombo
	'------------------------------------------------------------
	Sub PopulateRestrictedAccessXMLCombo(ByVal pCmb As ComboBox)
		Try
			' Asks for COD and ID from the lookup table and passes empty strings for the remaining
			' options. Every plain combo filler below follows this pattern, with only the table
			' name changing.
			PopulateCombo(pCmb, "COD, ID", "project_restricted_xml_access",
						  "COD", "ID", "", "", "")
		Catch ex As Exception
			' Errors are reported rather than rethrown, so a failed lookup leaves the combo in
			' whatever state PopulateCombo left it.
			basDialogs.ReportError(ex, "Error populating Certifier XML restriction. " & _
			 "Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	'------------------------------------------------------------
	' PopulateS6RenewableMainCombo
	'------------------------------------------------------------
	Sub PopulateS6RenewableMainCombo(ByVal pCmb As ComboBox)
		Try
			' Same column pair and empty options as the other lookup fillers, pointed at the main
			' renewable source table.
			PopulateCombo(pCmb, "COD, ID", "project_renewable_main",
						  "COD", "ID", "", "", "")
		Catch ex As Exception
			basDialogs.ReportError(ex, "Error populating Main renewable source. " &
								   "Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
		End Try

	End Sub

	'------------------------------------------------------------
	' PopulateHVACVariableSpeedPumpTypeCombo
	'------------------------------------------------------------
	Sub PopulateHVACVariableSpeedPumpTypeCombo(ByVal pCmb As ComboBox)
		Try
			' The table name contains hyphens and is passed as it stands; any quoting it needs in
			' SQL is left to PopulateCombo.
			PopulateCombo(pCmb, "COD, ID", "hvac-system_variable-speed-pump-type",
						  "COD", "ID", "", "", "")
		Catch ex As Exception
			basDialogs.ReportError(ex, "Error populating HVAC Variable Speed Pump Type. " & _
			   "Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	' tsc_type
	' tsc_collector-type
	' tsc_absortivity 
	' tsc_control-type
	' tsc_operation-type


	Sub PopulateZoneDemandContVentTypeCombo(ByVal pCmb As ComboBox, ByVal pNatural As Boolean)

		' IIf evaluates both branches and returns Object, which is converted to String here; with
		' pNatural = True the filter is "NAT = TRUE", otherwise "MECH = TRUE".
		Dim lWhere As String = IIf(pNatural, "NAT = TRUE", "MECH = TRUE")

		Try
			' The filter goes in the fifth argument, where every other caller passes an empty
			' string, so only this combo is restricted to a subset of rows.
			PopulateCombo(pCmb, "COD, ID", "zone_f-ctrl-vent-dem",
						  "COD", "ID", lWhere, "", "")
		Catch ex As Exception
			basDialogs.ReportError(ex, "Error populating Demand Controlled Ventilation Type. " & _
			   "Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
		End Try


	End Sub

	''' <summary>
	''' Fills the air-flow regulation choices for demand-controlled ventilation without any row
	''' filter.
	''' </summary>
	Sub PopulateZoneDemandContVentFlowRegTypeCombo(ByVal pCmb As ComboBox)
		Try
			PopulateCombo(pCmb, "COD, ID", "zone_f-ctrl-vent-dem-air-flow-regulation",
						  "COD", "ID", "", "", "")
		Catch ex As Exception
			basDialogs.ReportError(ex, "Error populating Demand Controlled Ventilation Flow Regulation Type. " & _
			   "Error reported was:", basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	''' <summary>
	''' The solar collector (tsc_) fillers that follow differ only in table name and error text.
	''' </summary>
	Sub PopulateTSCCollectorTypeCombo(ByVal pCmb As ComboBox)
		Try
			PopulateCombo(pCmb, "COD, ID", "tsc_collector-type",
						  "COD", "ID", "", "", "")
		Catch ex As Exception
			basDialogs.ReportError(ex, "Error populating Solar Collector Collector Type. " & _
			   "Error reported was:", basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	''' <summary>
	''' The table name is spelled "absortivity" and must match the database table as written.
	''' </summary>
	Sub PopulateTSCAbsorptivityCombo(ByVal pCmb As ComboBox)
		Try
			PopulateCombo(pCmb, "COD, ID", "tsc_absortivity",
						  "COD", "ID", "", "", "")
		Catch ex As Exception
			basDialogs.ReportError(ex, "Error populating Solar Collector Absorptivity. " & _
			  "Error reported was:", basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	''' <summary>
	''' Lists every row of the solar collector control-type table.
	''' </summary>
	Sub PopulateTSCControlTypeCombo(ByVal pCmb As ComboBox)
		Try
			PopulateCombo(pCmb, "COD, ID", "tsc_control-type",
						  "COD", "ID", "", "", "")
		Catch ex As Exception
			basDialogs.ReportError(ex, "Error populating Solar Collector Control Type. " & _
			   "Error reported was:", basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	''' <summary>
	''' Reads the operation-type table, although the method name has no "Combo" suffix.
	''' </summary>
	Sub PopulateTSCOperation(ByVal pCmb As ComboBox)
		Try
			PopulateCombo(pCmb, "COD, ID", "tsc_operation-type",
						  "COD", "ID", "", "", "")
		Catch ex As Exception
			basDialogs.ReportError(ex, "Error populating Solar Collector Operation. " & _
			  "Error reported was:", basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub

	''' <summary>
	''' Offers the same COD values that GetSolarCollectorDesignAirFlowValue later looks up in the
	''' cached TSC_TYPE table.
	''' </summary>
	Sub PopulateTSCTypeCombo(ByVal pCmb As ComboBox)
		Try
			PopulateCombo(pCmb, "COD, ID", "tsc_type",
						  "COD", "ID", "", "", "")
		Catch ex As Exception
			basDialogs.ReportError(ex, "Error populating Solar Collector Type. " & _
			  "Error reported was:", basDialogs.eReportErrorKind.MessageBox_Default)
		End Try

	End Sub

	''' <summary>
	''' Cache for the whole TSC_TYPE table; it stays Nothing until the first Fill_DataSet_TSC_TYPE
	''' call and is never reloaded afterwards.
	''' </summary>
	Private m_DataSet_TSC_TYPE As DataSet

	''' <summary>
	''' Loads the table at most once per session, because the query runs only while the cache field
	''' is Nothing.
	''' </summary>
	Sub Fill_DataSet_TSC_TYPE()
		Dim lSQLQuery As String = ""
		If m_DataSet_TSC_TYPE Is Nothing Then
			lSQLQuery = "SELECT * FROM TSC_TYPE"
			' The returned DataSet is stored as is, and the property below reads its first table.
			m_DataSet_TSC_TYPE = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
		End If
	End Sub

	''' <summary>
	''' Calls the fill routine first, so it can be read without any earlier setup.
	''' </summary>
	ReadOnly Property iSBEM_Table_TSC_TYPE() As DataTable
		Get
			Fill_DataSet_TSC_TYPE()
			Dim lTable As DataTable
			' Assumes GetData put the query result in Tables(0); an empty result still yields a
			' table with no rows.
			lTable = m_DataSet_TSC_TYPE.Tables(0)
			Return lTable
		End Get
	End Property

	''' <summary>
	''' Looks up the FLOW value for a solar collector type code in the cached TSC_TYPE rows and
	''' returns 0 when the code is empty or not found.
	''' </summary>
	Public Function GetSolarCollectorDesignAirFlowValue(ByVal pTSCType As String) As Single

		Dim lResult As Single = 0

		' Makes sure the cache is loaded before the Select below; the property would also do this,
		' so the call is repeated but harmless.
		Fill_DataSet_TSC_TYPE()

		If Not String.IsNullOrEmpty(pTSCType) Then
			' Single quotes are doubled so the code stays a valid DataTable.Select string literal,
			' e.g. A'B becomes COD = 'A''B'.
			Dim lRowCrit As String = "COD = '" & pTSCType.Replace("'", "''") & "'"
			Dim lRows() As DataRow = iSBEM_Table_TSC_TYPE.Select(lRowCrit)
			' Select returns an empty array when nothing matches, which keeps the 0 default.
			If lRows IsNot Nothing AndAlso lRows.Length > 0 Then
				' Only the first matching row is used if codes repeat; CSng throws if FLOW holds
				' DBNull or text that is not a number.
				lResult = CSng(lRows(0).Item("FLOW"))
			End If
		End If

		Return lResult

	End Function

	''' <summary>
	''' Heat source choices for the bivalent HVAC system come from the q_ prefixed lookup table.
	''' </summary>
	Sub PopulateHVACBivalentHeatSourceCombo(ByVal pCmb As ComboBox)
		Try
			PopulateCombo(pCmb, "COD, ID", "q_hvac-system_heat-source",
						  "COD", "ID", "", "", "")
		Catch ex As Exception
			basDialogs.ReportError(ex, "Error populating HVAC Bi-Valent Heat Source. " &
								   "Error reported was:", basDialogs.eReportErrorKind.MessageBox_Default)
		End Try
	End Sub


	''' <summary>
	''' Fuel types for the bivalent HVAC system; the DHW filler below reads the same table.
	''' </summary>
	Sub PopulateHVACBivalentFuelTypeCombo(ByVal pCmb As ComboBox)
		Try
			PopulateCombo(pCmb, "COD, ID", "q_hvac-system_fuel-type",
						  "COD", "ID", "", "", "")
		Catch ex As Exception
			basDialogs.ReportError(ex, "Error populating HVAC Bi-Valent Fuel Type. " & _
			   "Error reported was:", basDialogs.eReportErrorKind.MessageBox_Default)
		End Try


	End Sub


    ''' <summary>
    ''' Fills heat generator types for the bivalent domestic hot water generator.
    ''' </summary>
    Sub PopulateDHWBivalentHeatGeneratorTypeCombo(ByVal pCmb As ComboBox)
        Try

            PopulateCombo(pCmb, "COD, ID", "q_dhw-generator_heat-gen-type",
                               "COD", "ID", "", "", "")
        Catch ex As Exception
            basDialogs.ReportError(ex, "Error populating DHW Bi-Valent Heat Generator Type. " &
                                   "Error reported was:", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    Sub PopulateDHWBivalentFuelTypeCombo(ByVal pCmb As ComboBox)
        Try

            ' Reuses the HVAC fuel-type table, so the DHW and HVAC bivalent fuel combos always
            ' list the same choices.
            PopulateCombo(pCmb, "COD, ID", "q_hvac-system_fuel-type",
                               "COD", "ID", "", "", "")
        Catch ex As Exception
            basDialogs.ReportError(ex, "Error populating DHW Bi-Valent Fuel Type. " &
                                   "Error reported was:", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    ''' <summary>
    ''' The combo is filled from the modular-portable project table even though the error text
    ''' speaks of a date of manufacture.
    ''' </summary>
    Sub PopulateSpecConsModPortDateOfManufactorComboBox(ByVal oCombo As ComboBox)

        Try
            ' Same COD/ID pattern as the other fillers; the parameter follows the oCombo naming
            ' used here.
            PopulateCombo(oCombo, "COD, ID", "project_modular-portable",
                                     "COD", "ID", "", "", "")
        Catch ex As Exception
            basDialogs.ReportError(ex, "Error populating Date of manufacture. " &
                                   "Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub


    'related_party_disclosure
    Private m_DataSet_RelatedPartyDisclosure As DataSet
    ''' <summary>
    ''' Caches the related party disclosure table once, in the same lazy pattern as the other Fill_
    ''' routines.
    ''' </summary>
    Sub Fill_DataSet_RelatedPartyDisclosure()
        Dim lSQLQuery As String = ""
        If m_DataSet_RelatedPartyDisclosure Is Nothing Then
            lSQLQuery = "SELECT * FROM project_related_party_disclosure"
            m_DataSet_RelatedPartyDisclosure = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub


    ''' <summary>
    ''' Unlike the TSC and BR_EPBD properties, this getter does not call its Fill_ routine, so
    ''' Fill_DataSet_RelatedPartyDisclosure must run before it is read or the field is still
    ''' Nothing.
    ''' </summary>
    ReadOnly Property iSBEM_Table_RelatedPartyDisclosure() As DataTable
        Get
            Dim lTable As DataTable
            lTable = m_DataSet_RelatedPartyDisclosure.Tables(0)
            Return lTable
        End Get
    End Property

    ''' <summary>
    ''' Fills the combo directly from the table and does not use the cached DataSet.
    ''' </summary>
    Sub PopulateComboRelatedPartyDisclosure(ByVal pComboBox As ComboBox)
        Try
            PopulateCombo(pComboBox, "COD, ID", "project_related_party_disclosure", _
                                      "COD", "ID", "", "", "")
        Catch ex As Exception
            ' Passes Nothing as the message, so the report carries only what ReportError builds
            ' from the exception.
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the same COD/ID selection as an ArrayList; there is no Try here, so exceptions reach
    ''' the caller.
    ''' </summary>
    Function PopulateArrayListRelatedPartyDisclosure() As ArrayList
        Dim lReturn As ArrayList = PopulateArrayList("COD, ID", "project_related_party_disclosure", _
                                      "COD", "ID", "", "", "")
        Return lReturn
    End Function

    'transaction_type

    Private m_DataSet_TransactionType As DataSet
    ''' <summary>
    ''' Loads the transaction type table into its cache field only on first use.
    ''' </summary>
    Sub Fill_DataSet_TransactionType()
        Dim lSQLQuery As String = ""
        If m_DataSet_TransactionType Is Nothing Then
            lSQLQuery = "SELECT * FROM project_transaction_type"
            m_DataSet_TransactionType = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub


    ''' <summary>
    ''' Reads the cached table without filling it, so Fill_DataSet_TransactionType is a
    ''' precondition.
    ''' </summary>
    ReadOnly Property iSBEM_Table_TransactionType() As DataTable
        Get
            Dim lTable As DataTable
            lTable = m_DataSet_TransactionType.Tables(0)
            Return lTable
        End Get
    End Property

    ''' <summary>
    ''' Queries the table through PopulateCombo on every call rather than reading the cache.
    ''' </summary>
    Sub PopulateComboTransactionType(ByVal pComboBox As ComboBox)
        Try
            PopulateCombo(pComboBox, "COD, ID", "project_transaction_type", _
                                      "COD", "ID", "", "", "")
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    ''' <summary>
    ''' ArrayList form of the transaction types; any failure is passed on to the caller.
    ''' </summary>
    Function PopulateArrayListTransactionType() As ArrayList
        Dim lReturn As ArrayList = PopulateArrayList("COD, ID", "project_transaction_type", _
                                      "COD", "ID", "", "", "")
        Return lReturn
    End Function


    'ses_col-parameters
    Private m_DataSet_SESCollectorType As DataSet
    ''' <summary>
    ''' The table name is bracketed in the SQL because it contains a hyphen.
    ''' </summary>
    Sub Fill_DataSet_SESCollectorType()
        Dim lSQLQuery As String = ""
        If m_DataSet_SESCollectorType Is Nothing Then
            lSQLQuery = "SELECT * FROM [ses_col-parameters]"
            m_DataSet_SESCollectorType = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub


    ''' <summary>
    ''' Requires Fill_DataSet_SESCollectorType to have run, since the getter reads the field
    ''' directly.
    ''' </summary>
    ReadOnly Property iSBEM_Table_SESCollectorType() As DataTable
        Get
            Dim lTable As DataTable
            lTable = m_DataSet_SESCollectorType.Tables(0)
            Return lTable
        End Get
    End Property

    ''' <summary>
    ''' Passes the table name unbracketed, unlike the Fill_ query above.
    ''' </summary>
    Sub PopulateComboSESCollectorType(ByVal pComboBox As ComboBox)
        Try
            PopulateCombo(pComboBox, "COD, ID", "ses_col-parameters", _
                                      "COD", "ID", "", "", "")
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    'ses_ses-pre-heat-type
    Private m_DataSet_SESPreHeatType As DataSet
    ''' <summary>
    ''' Bracketed for the same reason as the collector parameters query: the name holds hyphens.
    ''' </summary>
    Sub Fill_DataSet_SESPreHeatType()
        Dim lSQLQuery As String = ""
        If m_DataSet_SESPreHeatType Is Nothing Then
            lSQLQuery = "SELECT * FROM [ses_ses-pre-heat-type]"
            m_DataSet_SESPreHeatType = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub


    ''' <summary>
    ''' Reads the pre-heat type cache without filling it first.
    ''' </summary>
    ReadOnly Property iSBEM_Table_SESPreHeatType() As DataTable
        Get
            Dim lTable As DataTable
            lTable = m_DataSet_SESPreHeatType.Tables(0)
            Return lTable
        End Get
    End Property

    ''' <summary>
    ''' Fills pre-heat type choices straight from the database.
    ''' </summary>
    Sub PopulateComboSESPreHeatType(ByVal pComboBox As ComboBox)
        Try
            PopulateCombo(pComboBox, "COD, ID", "ses_ses-pre-heat-type", _
                                      "COD", "ID", "", "", "")
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    'dhw-generator_store-insulat-type
    Private m_DataSet_DHW_SES_InsulationType As DataSet
    ''' <summary>
    ''' Caches the storage insulation types under a DHW/SES name although the table has a
    ''' dhw-generator prefix.
    ''' </summary>
    Sub Fill_DataSet_DHW_SES_InsulationType()
        Dim lSQLQuery As String = ""
        If m_DataSet_DHW_SES_InsulationType Is Nothing Then
            lSQLQuery = "SELECT * FROM [dhw-generator_store-insulat-type]"
            m_DataSet_DHW_SES_InsulationType = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub


    ''' <summary>
    ''' The insulation type cache must already be filled before this getter is read.
    ''' </summary>
    ReadOnly Property iSBEM_Table_DHW_SES_InsulationType() As DataTable
        Get
            Dim lTable As DataTable
            lTable = m_DataSet_DHW_SES_InsulationType.Tables(0)
            Return lTable
        End Get
    End Property

    ''' <summary>
    ''' Fills insulation type choices directly from the dhw-generator table.
    ''' </summary>
    Sub PopulateComboDHW_SES_InsulationType(ByVal pComboBox As ComboBox)
        Try
            PopulateCombo(pComboBox, "COD, ID", "dhw-generator_store-insulat-type", _
                                      "COD", "ID", "", "", "")
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub

    'ses_ses-circ-sys
    Private m_DataSet_SES_CircSystem As DataSet
    ''' <summary>
    ''' Loads the circulation system table once, with a bracketed name in the SQL.
    ''' </summary>
    Sub Fill_DataSet_SES_CircSystem()
        Dim lSQLQuery As String = ""
        If m_DataSet_SES_CircSystem Is Nothing Then
            lSQLQuery = "SELECT * FROM [ses_ses-circ-sys]"
            m_DataSet_SES_CircSystem = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub


    ''' <summary>
    ''' Reads the circulation system cache, which must already be filled.
    ''' </summary>
    ReadOnly Property iSBEM_Table_SES_CircSystem() As DataTable
        Get
            Dim lTable As DataTable
            lTable = m_DataSet_SES_CircSystem.Tables(0)
            Return lTable
        End Get
    End Property

    ''' <summary>
    ''' Fills circulation system choices straight from the database, bypassing the cache.
    ''' </summary>
    Sub PopulateComboSES_CircSystem(ByVal pComboBox As ComboBox)
        Try
            PopulateCombo(pComboBox, "COD, ID", "ses_ses-circ-sys", _
                                      "COD", "ID", "", "", "")
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub


    ''' <summary>
    ''' Cache for the BR_EPBD table, read by GetQ50DefaultValue.
    ''' </summary>
    Private m_DataSet_BR_EPBD As DataSet

    Sub Fill_DataSet_BR_EPBD()
        Dim lSQLQuery As String = ""
        If m_DataSet_BR_EPBD Is Nothing Then
            lSQLQuery = "SELECT * FROM BR_EPBD"
            m_DataSet_BR_EPBD = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub

    ''' <summary>
    ''' Fills on demand, like the TSC_TYPE property.
    ''' </summary>
    ReadOnly Property iSBEM_Table_BR_EPBD() As DataTable
        Get
            Fill_DataSet_BR_EPBD()
            Dim lTable As DataTable
            lTable = m_DataSet_BR_EPBD.Tables(0)
            Return lTable
        End Get
    End Property

    ''' <summary>
    ''' Returns the INF_DEF value of the BR_EPBD row whose COD matches the analysis type, or 10 when
    ''' the type is Nothing, empty or has no matching row.
    ''' </summary>
    Public Function GetQ50DefaultValue(ByVal pTypeOfAnalysis As String) As Single
        Dim lResult As Single = 10

        Fill_DataSet_BR_EPBD()

        If Not pTypeOfAnalysis Is Nothing AndAlso pTypeOfAnalysis <> "" Then
            ' Quotes are doubled so that a type code containing an apostrophe cannot break the
            ' Select expression.
            Dim lRowCrit As String = "COD = '" & pTypeOfAnalysis.Replace("'", "''") & "'"
            Dim lRows() As DataRow = iSBEM_Table_BR_EPBD.Select(lRowCrit)
            If Not lRows Is Nothing AndAlso lRows.Length > 0 Then
                ' Only the first matching row is used; a DBNull INF_DEF makes CSng throw instead
                ' of returning the default.
                lResult = CSng(lRows(0).Item("INF_DEF"))
            End If
        End If

        Return lResult

    End Function

    '------------------------------------------------------------
    ' PopulateComboCertifierKeys
    '------------------------------------------------------------
    Sub PopulateComboCertifierKeys(ByVal pComboBox As ComboBox)
        ' Certifier keys come from the BR_NCM_KEYS table, using the same COD/ID pair as the other
        ' fillers.
        Try
            PopulateCombo(pComboBox, "COD, ID", "BR_NCM_KEYS",
                          "COD", "ID", "", "", "")
        Catch ex As Exception
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    '------------------------------------------------------------
    ' PopulateCertifierStatusCombo
    '------------------------------------------------------------
    Sub PopulateCertifierStatusCombo(ByVal pCombo As ComboBox)

        ' Clears the list first so that repeated calls do not duplicate the entries.
        pCombo.Items.Clear()

        ' The four statuses are fixed in code, not read from the database, and their order sets
        ' each item's index.
        pCombo.Items.Add(New String("Registered"))
        pCombo.Items.Add(New String("Inactive"))
        pCombo.Items.Add(New String("Struck-Off"))
        pCombo.Items.Add(New String("Suspended"))

    End Sub


    '------------------------------------------------------------
    ' AreSBEMLinkedLinkedTablesLinkedProperly
    '------------------------------------------------------------
    Function AreSBEMLinkedLinkedTablesLinkedProperly(sDataSource As String, sNewDatabasePath As String) As Boolean
        ' Opens the database at sDataSource through ADO and ADOX and checks each linked table. A
        ' link pointing at one of the three known .mdb files must point at that file inside
        ' sNewDatabasePath; links to other files are ignored.
        Dim pTable As ADOX.Table = New ADOX.Table
        Dim cat As ADOX.Catalog = New ADOX.Catalog
        Dim cnn As ADODB.Connection = New ADODB.Connection
        Dim sNewPath As String = ""
        ' Starts True, so a database with no linked tables passes the check.
        Dim bAreAllLinkedTablesLinkedProperly As Boolean = True

        Try
            ' Uses the Jet 4.0 OLE DB provider, which limits this routine to .mdb files and an
            ' environment where that provider is installed.
            cnn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDataSource & ";Jet OLEDB:Engine Type=4;", "", "", -1)
            cat.ActiveConnection = cnn
            ' The For Each reuses pTable, replacing the instance created in its declaration.
            For Each pTable In cat.Tables
                If pTable.Type = "LINK" Then
                    ' Reads the file path that the link points to from the provider-specific link
                    ' property.
                    sNewPath = pTable.Properties("Jet OLEDB:Link Datasource").Value

                    ' Picks the expected file by substring match; with sNewDatabasePath = C:\Data,
                    ' a link to c:\data\ncmsbem.mdb passes because both sides are trimmed and
                    ' upper-cased before comparison.
                    If InStr(sNewPath, "ncmsbem.mdb") > 0 Then
                        ' And does not short-circuit, and once the flag is False it stays False,
                        ' so one wrong link fails the whole check while the loop still visits
                        ' every table.
                        bAreAllLinkedTablesLinkedProperly = bAreAllLinkedTablesLinkedProperly And _
                                        Trim(UCase(sNewPath)) = Trim(UCase(sNewDatabasePath & "\ncmsbem.mdb"))
                    ElseIf InStr(sNewPath, "nctproject.mdb") > 0 Then
                        bAreAllLinkedTablesLinkedProperly = bAreAllLinkedTablesLinkedProperly And _
                                        Trim(UCase(sNewPath)) = Trim(UCase(sNewDatabasePath & "\nctproject.mdb"))
                    ElseIf InStr(sNewPath, "ncmUserLib.mdb") > 0 Then
                        bAreAllLinkedTablesLinkedProperly = bAreAllLinkedTablesLinkedProperly And _
                                        Trim(UCase(sNewPath)) = Trim(UCase(sNewDatabasePath & "\ncmUserLib.mdb"))
                    End If
                End If
            Next
            ' Normal exit; the Finally block still closes the connection after this Return.
            Return bAreAllLinkedTablesLinkedProperly
        Catch ex As Exception
            ' Any failure, including an unopenable file, counts as not linked properly after the
            ' error is shown.
            bAreAllLinkedTablesLinkedProperly = False
            basDialogs.ReportError(ex, Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
        Finally
            ' Closes only when the state includes the open flag, so a failed Open does not cause a
            ' second exception here.
            If (cnn.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then
                cnn.Close()
            End If
        End Try
        ' Reached only after the Catch path, so errors give False.
        Return False
    End Function

    ''' <summary>
    ''' Cache for the AllConstructionsByCategory query, filled on first read of its property.
    ''' </summary>
    Private m_DataSet_AllConstructionsByCategory As DataSet

    Sub Fill_DataSet_AllConstructionsByCategory()
        Dim lSQLQuery As String = ""
        If m_DataSet_AllConstructionsByCategory Is Nothing Then
            lSQLQuery = "SELECT * FROM AllConstructionsByCategory"
            m_DataSet_AllConstructionsByCategory = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub

    ''' <summary>
    ''' Safe to read without setup because the getter fills the cache itself.
    ''' </summary>
    ReadOnly Property iSBEM_Table_AllConstructionsByCategory() As DataTable
        Get
            Fill_DataSet_AllConstructionsByCategory()
            Dim lTable As DataTable
            lTable = m_DataSet_AllConstructionsByCategory.Tables(0)
            Return lTable
        End Get
    End Property

#Region "ConstBySectorDateWall"

    ''' <summary>
    ''' The four ConstBySectorDate regions repeat the lazy cache pattern for walls, floors, roofs
    ''' and doors.
    ''' </summary>
    Private m_DataSet_ConstBySectorDateWall As DataSet

    Sub Fill_DataSet_ConstBySectorDateWall()
        Dim lSQLQuery As String = ""
        If m_DataSet_ConstBySectorDateWall Is Nothing Then
            lSQLQuery = "SELECT * FROM ConstBySectorDateWall"
            m_DataSet_ConstBySectorDateWall = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub

    ''' <summary>
    ''' Fills the wall cache on first access and returns the first table.
    ''' </summary>
    ReadOnly Property iSBEM_Table_ConstBySectorDateWall() As DataTable
        Get
            Fill_DataSet_ConstBySectorDateWall()
            Dim lTable As DataTable
            lTable = m_DataSet_ConstBySectorDateWall.Tables(0)
            Return lTable
        End Get
    End Property

#End Region

#Region "ConstBySectorDateFloor"

    Private m_DataSet_ConstBySectorDateFloor As DataSet

    Sub Fill_DataSet_ConstBySectorDateFloor()
        Dim lSQLQuery As String = ""
        If m_DataSet_ConstBySectorDateFloor Is Nothing Then
            lSQLQuery = "SELECT * FROM ConstBySectorDateFloor"
            m_DataSet_ConstBySectorDateFloor = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub

    ''' <summary>
    ''' Same on-demand fill for the floor construction rows.
    ''' </summary>
    ReadOnly Property iSBEM_Table_ConstBySectorDateFloor() As DataTable
        Get
            Fill_DataSet_ConstBySectorDateFloor()
            Dim lTable As DataTable
            lTable = m_DataSet_ConstBySectorDateFloor.Tables(0)
            Return lTable
        End Get
    End Property

#End Region

#Region "ConstBySectorDateRoof"

    Private m_DataSet_ConstBySectorDateRoof As DataSet

    Sub Fill_DataSet_ConstBySectorDateRoof()
        Dim lSQLQuery As String = ""
        If m_DataSet_ConstBySectorDateRoof Is Nothing Then
            lSQLQuery = "SELECT * FROM ConstBySectorDateRoof"
            m_DataSet_ConstBySectorDateRoof = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub

    ''' <summary>
    ''' Same on-demand fill for the roof construction rows.
    ''' </summary>
    ReadOnly Property iSBEM_Table_ConstBySectorDateRoof() As DataTable
        Get
            Fill_DataSet_ConstBySectorDateRoof()
            Dim lTable As DataTable
            lTable = m_DataSet_ConstBySectorDateRoof.Tables(0)
            Return lTable
        End Get
    End Property

#End Region

#Region "ConstBySectorDateDoor"

    Private m_DataSet_ConstBySectorDateDoor As DataSet

    Sub Fill_DataSet_ConstBySectorDateDoor()
        Dim lSQLQuery As String = ""
        If m_DataSet_ConstBySectorDateDoor Is Nothing Then
            lSQLQuery = "SELECT * FROM ConstBySectorDateDoor"
            m_DataSet_ConstBySectorDateDoor = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub

    ''' <summary>
    ''' Same on-demand fill for the door construction rows.
    ''' </summary>
    ReadOnly Property iSBEM_Table_ConstBySectorDateDoor() As DataTable
        Get
            Fill_DataSet_ConstBySectorDateDoor()
            Dim lTable As DataTable
            lTable = m_DataSet_ConstBySectorDateDoor.Tables(0)
            Return lTable
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The glazing and frame caches below load once and then serve later reads from memory.
    ''' </summary>
    Private m_DataSet_AllGlazingsByCategory As DataSet

    Sub Fill_DataSet_AllGlazingsByCategory()
        Dim lSQLQuery As String = ""
        If m_DataSet_AllGlazingsByCategory Is Nothing Then
            lSQLQuery = "SELECT * FROM AllGlazingsByCategory"
            m_DataSet_AllGlazingsByCategory = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub

    ''' <summary>
    ''' Returns the cached glazing rows and loads them on first use.
    ''' </summary>
    ReadOnly Property iSBEM_Table_AllGlazingsByCategory() As DataTable
        Get
            Fill_DataSet_AllGlazingsByCategory()
            Dim lTable As DataTable
            lTable = m_DataSet_AllGlazingsByCategory.Tables(0)
            Return lTable
        End Get
    End Property


    Private m_DataSet_AllFrames As DataSet

    Sub Fill_DataSet_AllFrames()
        Dim lSQLQuery As String = ""
        If m_DataSet_AllFrames Is Nothing Then
            lSQLQuery = "SELECT * FROM AllFrames"
            m_DataSet_AllFrames = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub

    ''' <summary>
    ''' Returns the cached frame rows and loads them on first use.
    ''' </summary>
    ReadOnly Property iSBEM_Table_AllFrames() As DataTable
        Get
            Fill_DataSet_AllFrames()
            Dim lTable As DataTable
            lTable = m_DataSet_AllFrames.Tables(0)
            Return lTable
        End Get
    End Property


    Private m_DataSet_GlazbyDatePanesCoating As DataSet

    Sub Fill_DataSet_GlazbyDatePanesCoating()
        Dim lSQLQuery As String = ""
        If m_DataSet_GlazbyDatePanesCoating Is Nothing Then
            lSQLQuery = "SELECT * FROM GlazbyDatePanesCoating"
            m_DataSet_GlazbyDatePanesCoating = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub

    ''' <summary>
    ''' Loads the glazing rows by date, panes and coating on first access.
    ''' </summary>
    ReadOnly Property iSBEM_Table_GlazbyDatePanesCoating() As DataTable
        Get
            Fill_DataSet_GlazbyDatePanesCoating()
            Dim lTable As DataTable
            lTable = m_DataSet_GlazbyDatePanesCoating.Tables(0)
            Return lTable
        End Get
    End Property


    Private m_DataSet_FramesbyDateMaterial As DataSet

    Sub Fill_DataSet_FramesbyDateMaterial()
        Dim lSQLQuery As String = ""
        If m_DataSet_FramesbyDateMaterial Is Nothing Then
            lSQLQuery = "SELECT * FROM FramesbyDateMaterial"
            m_DataSet_FramesbyDateMaterial = GetData(lSQLQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If
    End Sub

    ''' <summary>
    ''' Loads the frame rows by date and material on first access.
    ''' </summary>
    ReadOnly Property iSBEM_Table_FramesbyDateMaterial() As DataTable
        Get
            Fill_DataSet_FramesbyDateMaterial()
            Dim lTable As DataTable
            lTable = m_DataSet_FramesbyDateMaterial.Tables(0)
            Return lTable
        End Get
    End Property

    ''' <summary>
    ''' The one adapter passed to GetData by every Fill_ routine in this file; its SQLite type means
    ''' these queries run through Mono.Data.Sqlite.
    ''' </summary>
    Private m_iSBEMAdapter As Mono.Data.Sqlite.SqliteDataAdapter

    ''' <summary>
    ''' More cached DataSets declared in this part of the module; like the fields above, each is
    ''' Nothing until something assigns it.
    ''' </summary>
    Private m_DataSet_hvac_system_type As DataSet
    Private m_DataSet_q_zone_ventilation As DataSet
    Private m_DataSet_zone_fantu As DataSet
    Private m_DataSet_activity_SBEM As DataSet
    Private m_DataSet_BR_EPBD_Light_Case As DataSet

End Module
