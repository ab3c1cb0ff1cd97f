' Reads lookup tables from the SBEM database file and turns them into HVAC note strings, default
' numbers, combo box items and ArrayList or List(Of String) results for project forms. Every query
' goes through GetData, which opens the file through Mono.Data.Sqlite, fills a fresh DataSet and
' stores its adapter in the shared m_iSBEMAdapter field. Several tables are cached in module-level
' DataSet fields that the Fill_DataSet_* routines load only while the field is still Nothing, so
' the first caller pays for the query and later callers reuse it. Combo and list builders share
' PopulateCombo and PopulateArrayList, which compose the SELECT text, drop excluded values and
' copy one column into the target. Most public combo routines catch and report errors, while the
' ArrayList builders let GetData's exception reach the caller.
Option Explicit On
Imports System.Data.OleDb

Partial Module basDatabase

    ''' <summary>
    ''' Looks up one text column for an HVAC system code in the cached hvac-system_type table. It
    ''' returns "" when either argument is Nothing or empty, when no row has that COD, or when
    ''' anything throws. Only the first matching row is read.
    ''' </summary>
    Private Function Get_HVAC_Notes(ByVal sHVACType As String, ByVal pFieldName As String) As String

        Dim sReturnValue As String = ""

        If (Not sHVACType Is Nothing) AndAlso sHVACType <> "" AndAlso (Not pFieldName Is Nothing) AndAlso pFieldName <> "" Then

            Try
                ' The table is loaded at most once; the Select below then runs against the
                ' in-memory copy, not the database.
                Fill_DataSet_hvac_system_type()

                ' DataTable.Select uses ADO.NET filter syntax on the cached rows, so the code is
                ' compared as a quoted string literal against the COD column.
                Dim rows() As DataRow = m_DataSet_hvac_system_type.Tables(0).Select("COD = '" & sHVACType & "'")
                If rows.Length > 0 Then
                    sReturnValue = rows(0)(pFieldName).ToString
                End If

            Catch ex As Exception
                ' A failed load has already been shown to the user by GetData before its rethrow
                ' lands here, so the caller only sees an empty note.
                sReturnValue = ""
            End Try

        End If

        Return sReturnValue

    End Function
    ''' <summary>
    ''' This and the four wrappers below pass a fixed column name to Get_HVAC_Notes, so each one
    ''' returns "" under the same conditions.
    ''' </summary>
    Public Function Get_HVAC_Notes_HVAC_vent_text(ByVal sHVACType As String) As String
        Dim sReturnValue As String = ""

        sReturnValue = Get_HVAC_Notes(sHVACType, "HVAC_vent_text")

        Return sReturnValue
    End Function
    Public Function Get_HVAC_Notes_HVAC_cool_text(ByVal sHVACType As String) As String
        Dim sReturnValue As String = ""

        sReturnValue = Get_HVAC_Notes(sHVACType, "HVAC_cool_text")

        Return sReturnValue
    End Function
    Public Function Get_HVAC_Notes_HVAC_syst_adj(ByVal sHVACType As String) As String
        Dim sReturnValue As String = ""

        sReturnValue = Get_HVAC_Notes(sHVACType, "HVAC_syst_adj")

        Return sReturnValue
    End Function
    Public Function Get_HVAC_Notes_ZONE_vent_text(ByVal sHVACType As String) As String
        Dim sReturnValue As String = ""

        sReturnValue = Get_HVAC_Notes(sHVACType, "ZONE_vent_text")

        Return sReturnValue
    End Function
    Public Function Get_HVAC_Notes_ZONE_vent_unflued_warning(ByVal sHVACType As String) As String

        Dim sReturnValue As String = ""

        sReturnValue = Get_HVAC_Notes(sHVACType, "ZONE_vent_unflued_warning")

        Return sReturnValue

    End Function
    ''' <summary>
    ''' Maps the HVAC code to its numeric type ID and answers False for a fixed set of IDs, True for
    ''' every other ID. For example, ID 25 falls in the 23 to 30 range and gives False, while ID 2
    ''' gives True.
    ''' </summary>
    Public Function Get_HVAC_Leakage_SP_Available(ByVal sHVACType As String) As Boolean

        Dim bReturnValue As Boolean
        Dim iHVACTypeID As Integer

        iHVACTypeID = GetHVACSystemTypeID(sHVACType)

        ' Or evaluates every term, which is harmless here because each term is a plain integer
        ' comparison.
        If iHVACTypeID = 1 _
        Or iHVACTypeID = 3 _
        Or iHVACTypeID = 8 _
        Or (iHVACTypeID >= 23 And iHVACTypeID <= 30) _
        Or iHVACTypeID = 33 _
        Or iHVACTypeID = 34 Then
            bReturnValue = False
        Else
            bReturnValue = True
        End If

        Return bReturnValue

    End Function
    ''' <summary>
    ''' Returns a default value per HVAC system type, read from the type ID that GetHVACSystemTypeID
    ''' resolves from the string. In VB, a Nothing string compares equal to "", so both Nothing and
    ''' "" skip the lookup and return 0.
    ''' </summary>
    Public Function Get_HVAC_SpecificFanPower_SFP_Default(ByVal pHVACTypeString As String) As Single

        Dim fReturnValue As Single = 0.0

        If pHVACTypeString <> "" Then

            ' Only the air-side system types get a nonzero value: 3.0 for most of them, 2.9 for
            ' fan coil systems and 4.0 for the induction system. Wet, local, radiant, split and
            ' single-room types, and types marked no longer supported, give 0.0.
            Select Case GetHVACSystemTypeID(pHVACTypeString)

                Case clsHVACType.eHVACTypeID.Central_heating_using_water_radiators
                    fReturnValue = 0.0
                Case clsHVACType.eHVACTypeID.Central_heating_using_water_convectors
                    fReturnValue = 0.0
                Case clsHVACType.eHVACTypeID.Central_heating_using_water_floor_heating
                    fReturnValue = 0.0

                Case clsHVACType.eHVACTypeID.Central_heating_using_air_distribution
                    fReturnValue = 3.0
                Case clsHVACType.eHVACTypeID.Other_local_room_heater_fanned
                    fReturnValue = 0.0
                Case clsHVACType.eHVACTypeID.Other_local_room_heater_unfanned
                    fReturnValue = 0.0

                Case clsHVACType.eHVACTypeID.Unflued_radiant_heater
                    fReturnValue = 0.0
                Case clsHVACType.eHVACTypeID.Flued_radiant_heater
                    fReturnValue = 0.0

                Case clsHVACType.eHVACTypeID.Multiburner_radiant_heaters
                    fReturnValue = 0.0

                Case clsHVACType.eHVACTypeID.Flued_forced_convection_air_heaters
                    fReturnValue = 0.0
                Case clsHVACType.eHVACTypeID.Unflued_forced_convection_air_heaters
                    fReturnValue = 0.0

                Case clsHVACType.eHVACTypeID.Single_duct_VAV
                    fReturnValue = 3.0
                Case clsHVACType.eHVACTypeID.Dual_duct_VAV
                    fReturnValue = 3.0

                Case clsHVACType.eHVACTypeID.Indoor_packaged_cabinet_VAV
                    fReturnValue = 3.0

                Case clsHVACType.eHVACTypeID.Fan_coil_systems
                    fReturnValue = 2.9

                Case clsHVACType.eHVACTypeID.Induction_system
                    fReturnValue = 4.0

                Case clsHVACType.eHVACTypeID.Constant_volume_system_fixed_fresh_air_rate
                    fReturnValue = 3.0
                Case clsHVACType.eHVACTypeID.Constant_volume_system_variable_fresh_air_rate
                    fReturnValue = 3.0

                Case clsHVACType.eHVACTypeID.Multizone_hot_deck_cold_deck
                    fReturnValue = 3.0

                Case clsHVACType.eHVACTypeID.Terminal_reheat_constant_volume
                    fReturnValue = 3.0

                Case clsHVACType.eHVACTypeID.Dual_duct_constant_volume
                    fReturnValue = 3.0

                Case clsHVACType.eHVACTypeID.Chilled_ceilings_or_passive_chilled_beams_and_displacement_ventilation
                    fReturnValue = 3.0
                Case clsHVACType.eHVACTypeID.Active_chilled_beams
                    fReturnValue = 3.0
                Case clsHVACType.eHVACTypeID.Water_loop_heat_pump
                    fReturnValue = 3.0

                Case clsHVACType.eHVACTypeID.Split_or_multi_split_system
                    fReturnValue = 0.0

                Case clsHVACType.eHVACTypeID.Single_room_cooling_system
                    fReturnValue = 0.0

                Case clsHVACType.eHVACTypeID.Split_or_multi_split_system_with_ventilation_NO_LONGER_SUPPORTED
                    fReturnValue = 0.0

                Case clsHVACType.eHVACTypeID.Variable_refrigerant_flow_NO_LONGER_SUPPORTED
                    fReturnValue = 0.0

                Case clsHVACType.eHVACTypeID.embedded_system_NO_LONGER_SUPPORTED
                    fReturnValue = 0.0

                Case clsHVACType.eHVACTypeID.No_Heating_or_Cooling_NO_LONGER_SUPPORTED
                    fReturnValue = 0.0

                ' Any ID not listed above, including one that the lookup cannot resolve, also
                ' falls back to 0.0.
                Case Else
                    fReturnValue = 0.0
            End Select

        End If

        Return fReturnValue

    End Function
    ''' <summary>
    ''' Lazy loader for the hvac-system_type cache. The table name holds a hyphen, so it is
    ''' bracketed in the SQL. If GetData throws, the field stays Nothing and the next caller retries
    ''' the query.
    ''' </summary>
    Private Sub Fill_DataSet_hvac_system_type()

        Dim sSQL As String = ""

        If m_DataSet_hvac_system_type Is Nothing Then

            sSQL = "SELECT * FROM [hvac-system_type]"
            m_DataSet_hvac_system_type = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

        End If

    End Sub
    ''' <summary>
    ''' Same load-once pattern as the HVAC cache, for q_zone_ventilation. Once the field is set, no
    ''' routine here reloads it.
    ''' </summary>
    Private Sub Fill_DataSet_q_zone_ventilation()
        Dim sSQL As String = ""

        If m_DataSet_q_zone_ventilation Is Nothing Then

            sSQL = "SELECT * FROM q_zone_ventilation"
            m_DataSet_q_zone_ventilation = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

        End If
    End Sub
    ''' <summary>
    ''' Same load-once pattern for zone_fantu.
    ''' </summary>
    Private Sub Fill_DataSet_zone_fantu()
        Dim sSQL As String = ""

        If m_DataSet_zone_fantu Is Nothing Then

            sSQL = "SELECT * FROM zone_fantu"
            m_DataSet_zone_fantu = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

        End If

    End Sub
    ''' <summary>
    ''' Same load-once pattern for activity_sbem_L.
    ''' </summary>
    Private Sub Fill_DataSet_activity_SBEM()
        Dim sSQL As String = ""

        If m_DataSet_activity_SBEM Is Nothing Then

            sSQL = "SELECT * FROM activity_sbem_L"
            m_DataSet_activity_SBEM = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

        End If
    End Sub
    ''' <summary>
    ''' Exposes the first table of the cached activity data, loading it on first access. A failed
    ''' load surfaces here as the exception rethrown by GetData.
    ''' </summary>
    ReadOnly Property iSBEM_Table_activity_SBEM As DataTable
        Get

            Call Fill_DataSet_activity_SBEM()
            Return (m_DataSet_activity_SBEM.Tables(0))

        End Get
    End Property
    ''' <summary>
    ''' Builds and runs the SELECT for a combo box, clearing the combo's items before the query. If
    ''' the query fails, the combo is therefore left empty. Example: sSelect "COD, ID", sTable
    ''' "BR_S6_BTYPE" and sOrder "ID" give "SELECT COD, ID FROM [BR_S6_BTYPE] ORDER BY [ID]".
    ''' </summary>
    Private Function GetDataSetCombo(ByVal oCombo As ComboBox, ByVal sSelect As String, ByVal sTable As String, _
                                     ByVal sMainField As String, ByVal sOrder As String, _
                                     Optional ByVal sWhere As String = "", Optional ByVal sException1 As String = "", Optional ByVal sException2 As String = "") As DataSet

        Dim oDTS As DataSet
        Dim sOrder_ As String = ""

        ' The order column is bracketed, but sSelect and sWhere are inserted as raw SQL, so
        ' callers must already quote or escape any literals they contain.
        If sOrder = "" Then
            sOrder_ = ""
        Else
            sOrder_ = " ORDER BY [" & sOrder & "]"
        End If

        ''Empty combo
        oCombo.Items.Clear()

        If sWhere <> "" Then
            oDTS = GetData("SELECT " & sSelect & " FROM [" & sTable & "] WHERE " & sWhere & sOrder_, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        Else
            oDTS = GetData("SELECT " & sSelect & " FROM [" & sTable & "]" & sOrder_, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If

        GetDataSetCombo = oDTS

    End Function
    ''' <summary>
    ''' Builds the same SELECT text as GetDataSetCombo without touching any control.
    ''' PopulateArrayList relies on it.
    ''' </summary>
    Private Function GetDataSetArrayList(ByVal sSelect As String, ByVal sTable As String, _
                                     ByVal sMainField As String, ByVal sOrder As String, _
                                     Optional ByVal sWhere As String = "", Optional ByVal sException1 As String = "", Optional ByVal sException2 As String = "") As DataSet

        Dim oDTS As DataSet
        Dim sOrder_ As String = ""

        If sOrder = "" Then
            sOrder_ = ""
        Else
            sOrder_ = " ORDER BY [" & sOrder & "]"
        End If

        If sWhere <> "" Then
            oDTS = GetData("SELECT " & sSelect & " FROM [" & sTable & "] WHERE " & sWhere & sOrder_, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        Else
            oDTS = GetData("SELECT " & sSelect & " FROM [" & sTable & "]" & sOrder_, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If

        GetDataSetArrayList = oDTS

    End Function
    ''' <summary>
    ''' Fills a combo with one column of the query result, in the order the rows come back. A row is
    ''' skipped when its value matches either exception, ignoring case.
    ''' </summary>
    Private Sub PopulateCombo(ByVal oCombo As ComboBox, ByVal sSelect As String, ByVal sTable As String, _
                              ByVal sMainField As String, ByVal sOrder As String, _
                              Optional ByVal sWhere As String = "", Optional ByVal sException1 As String = "", Optional ByVal sException2 As String = "")

        Dim i As Integer
        Dim oDTS As DataSet

        oDTS = GetDataSetCombo(oCombo, sSelect, sTable, sMainField, sOrder, sWhere, sException1, sException2)

        With oDTS.Tables(0)

            For i = 0 To .Rows.Count - 1
                ' With the default empty exceptions, any row whose value is empty or DBNull
                ' (DBNull.ToString gives "") also matches and is skipped. For example, values "A",
                ' "" and "b" with sException1 "B" add only "A".
                If (UCase(.Rows(i)(sMainField).ToString) <> UCase(sException1)) And (UCase(.Rows(i)(sMainField).ToString) <> UCase(sException2)) Then
                    oCombo.Items.Add(.Rows(i)(sMainField).ToString)
                End If
            Next i

        End With

    End Sub
    ''' <summary>
    ''' List twin of PopulateCombo. It applies the same exception and empty-value filtering and
    ''' returns a new ArrayList of strings, which is empty when no rows remain.
    ''' </summary>
    Private Function PopulateArrayList(ByVal sSelect As String, ByVal sTable As String, _
                              ByVal sMainField As String, ByVal sOrder As String, _
                              Optional ByVal sWhere As String = "", Optional ByVal sException1 As String = "", Optional ByVal sException2 As String = "") As ArrayList

        Dim i As Integer
        Dim oDTS As DataSet
        Dim myArray As New ArrayList

        oDTS = GetDataSetArrayList(sSelect, sTable, sMainField, sOrder, sWhere, sException1, sException2)

        With oDTS.Tables(0)

            For i = 0 To .Rows.Count - 1
                If (UCase(.Rows(i)(sMainField).ToString) <> UCase(sException1)) And (UCase(.Rows(i)(sMainField).ToString) <> UCase(sException2)) Then
                    myArray.Add(.Rows(i)(sMainField).ToString)
                End If
            Next i

        End With

        Return myArray

    End Function

    ''' <summary>
    ''' Every query opens the .mdb named sDatabase inside SBEM_FOLDER (the SQLite stand-in file, through
    ''' Mono.Data.Sqlite). Fill opens and closes the connection itself, so no
    ''' connection stays open between calls.
    ''' </summary>
    Private Function GetData(ByVal sSQL As String, ByVal sDatabase As String, ByRef Adapter As Mono.Data.Sqlite.SqliteDataAdapter) As DataSet
        Try
            ' The source path joins SBEM_FOLDER, a backslash, the database name and ".mdb", then
            ' swaps each backslash for the platform separator. For example, folder "data\sbem"
            ' with name "db" becomes "data/sbem/db.mdb" where the separator is '/'. FailIfMissing
            ' stops Sqlite from creating an empty file when the path is wrong.
            Dim sSource As String
            Dim oDTS As DataSet

            ' Database stand-in: the .mdb is a SQLite file (stubs/iSBEMDatabase) read through Mono.Data.Sqlite;
            ' Jet's dialect stands, only a bare ORDER column is bracketed as Jet reads it.
            sSource = "Data Source=" & (SBEM_FOLDER & "\" & sDatabase & ".mdb").Replace("\"c, IO.Path.DirectorySeparatorChar) & ";FailIfMissing=True;"

            ' The regex brackets ORDER only as a standalone word that is not already bracketed and
            ' not followed by BY. So "SELECT ORDER, COD FROM t ORDER BY [ID]" becomes "SELECT
            ' [ORDER], COD FROM t ORDER BY [ID]". The new adapter replaces whatever the ByRef
            ' field held before.
            Adapter = New Mono.Data.Sqlite.SqliteDataAdapter(System.Text.RegularExpressions.Regex.Replace(sSQL, "(?<![\[\w])ORDER(?![\]\w])(?!\s+BY\b)", "[ORDER]"), sSource)

            oDTS = New DataSet

            ' Fill puts the result in Tables(0), which every caller in this module reads by index.
            Adapter.Fill(oDTS)
            ' Mono.Data.Sqlite frees a statement safely when its command is disposed, not from a finalizer.
            Adapter.SelectCommand.Dispose()

            GetData = oDTS
        Catch ex As Exception
            ' Every failure is shown once here with the failing SQL text, then rethrown. Callers
            ' that catch it again may report a second time.
            Call ReportError(New Exception("Error Getting Data. Query is:" & ControlChars.NewLine & sSQL & ControlChars.NewLine & ex.Message, ex), Nothing, basDialogs.eReportErrorKind.MessageBox_Default)
            Throw New Exception(ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Lists each building type code once, sorted by that code, from activity_sbem_L.
    ''' </summary>
    Public Sub PopulateBuildingTypeComboBox(ByVal oCombo As ComboBox)

        Try
            Call PopulateCombo(oCombo, "DISTINCT BUILDING_TYPE_COD", "activity_sbem_L", "BUILDING_TYPE_COD", "BUILDING_TYPE_COD")
        Catch ex As Exception
            Call ReportError(ex, "Error populating Building Type Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
    Public Function PopulateBuildingTypeArrayList() As ArrayList
        Dim my_array As ArrayList

        my_array = PopulateArrayList("DISTINCT BUILDING_TYPE_COD", "activity_sbem_L", "BUILDING_TYPE_COD", "BUILDING_TYPE_COD")

        Return my_array
    End Function
    ''' <summary>
    ''' Returns the weather location codes linked to an analysis type through BR_EPBD_Weather. An
    ''' empty type gives an empty list. On error, the message is reported and the list gathered so
    ''' far is returned rather than thrown.
    ''' </summary>
    Public Function GetWeatherLocationList(ByVal sTypeOfAnalysis As String) As List(Of String)

        Dim oDTS As DataSet
        Dim oRList As New List(Of String)
        Dim iCount, iBR_EPBD As Integer

        iBR_EPBD = -1

        Try
            If sTypeOfAnalysis <> "" Then
                iBR_EPBD = GetTypeOfAnalysisID(sTypeOfAnalysis)

                ' The analysis ID is an Integer, so joining it into the SQL needs no quoting.
                oDTS = GetData("SELECT COD FROM AllLocations INNER JOIN BR_EPBD_Weather ON AllLocations.ID = BR_EPBD_Weather.Weather WHERE BR_EPBD_Weather.BR_EPBD = " & iBR_EPBD, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

                With oDTS.Tables(0)

                    For iCount = 0 To .Rows.Count - 1
                        oRList.Add(.Rows(iCount)("COD").ToString)
                    Next

                End With
            End If

        Catch ex As Exception
            Call ReportError(ex, "Error getting Weather Location List. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

        Return oRList

    End Function
    ''' <summary>
    ''' Combo counterpart of GetWeatherLocationList. The combo is cleared first, so an empty type or
    ''' a failed query leaves it empty.
    ''' </summary>
    Public Sub PopulateWeatherLocationComboBox(ByVal sTypeOfAnalysis As String, ByVal oCombo As ComboBox)

        Dim oDTS As DataSet
        Dim iCount As Integer
        Dim iBR_EPBD As Integer

        Try

            iBR_EPBD = -1

            oCombo.Items.Clear()
            If sTypeOfAnalysis <> "" Then
                iBR_EPBD = GetTypeOfAnalysisID(sTypeOfAnalysis)

                oDTS = GetData("SELECT COD FROM AllLocations INNER JOIN BR_EPBD_Weather ON AllLocations.ID = BR_EPBD_Weather.Weather WHERE BR_EPBD_Weather.BR_EPBD = " & iBR_EPBD, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

                With oDTS.Tables(0)

                    For iCount = 0 To .Rows.Count - 1
                        oCombo.Items.Add(.Rows(iCount)("COD").ToString)
                    Next

                End With
            End If

        Catch ex As Exception
            Call ReportError(ex, "Error populating Weather Location Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
    ''' <summary>
    ''' With an analysis type, this returns the linked locations; with none, it returns every
    ''' distinct location code. It has no Try block, so a query error reaches the caller after
    ''' GetData reports it.
    ''' </summary>
    Public Function PopulateWeatherLocationArrayList(Optional ByVal pTypeOfAnalysisText As String = "") As ArrayList

        Dim oDTS As DataSet
        Dim iCount As Integer
        Dim iBR_EPBD As Integer = -1
        Dim myArray As New ArrayList

        If pTypeOfAnalysisText <> "" Then
            iBR_EPBD = GetTypeOfAnalysisID(pTypeOfAnalysisText)
            oDTS = GetData("SELECT COD FROM AllLocations INNER JOIN BR_EPBD_Weather ON AllLocations.ID = BR_EPBD_Weather.Weather WHERE BR_EPBD_Weather.BR_EPBD = " & iBR_EPBD, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        Else
            oDTS = GetData("SELECT DISTINCT COD FROM AllLocations", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        End If

        With oDTS.Tables(0)

            For iCount = 0 To .Rows.Count - 1
                myArray.Add(.Rows(iCount)("COD").ToString)
            Next

        End With

        Return myArray
    End Function
    ''' <summary>
    ''' Loads power factor codes ordered by ID. The hyphenated table name relies on the bracketing
    ''' done in GetDataSetCombo.
    ''' </summary>
    Public Sub PopulateElectricPowerFactorComboBox(ByVal oCombo As ComboBox)

        Try
            Call PopulateCombo(oCombo, "COD, ID", "project_power-factor", "COD", "ID")
        Catch ex As Exception
            Call ReportError(ex, "Error populating Electric Power Factor Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
    ''' <summary>
    ''' Shows the regulation stages linked to one analysis type through BR_EPBD_STAGE, ordered by
    ''' stage ID.
    ''' </summary>
    Public Sub PopulateStageOfAnalysisComboBox(ByVal oCombo As ComboBox, ByVal pTypeOfAnalysisText As String)

        Try
            Dim sWhere As String = ""

            ' Single quotes in the type text are doubled so it stays one SQL literal, turning O'X
            ' into 'O''X'. An empty type still applies the filter and matches only a BR_EPBD row
            ' whose COD is empty.
            sWhere = "[ID] IN " & _
                    "    (SELECT " & _
                    "     STAGE " & _
                    "     FROM " & _
                    "     BR_EPBD_STAGE, BR_EPBD " & _
                    "     WHERE " & _
                    "     ([BR_EPBD].[ID] = [BR_EPBD_STAGE].[BR_EPBD]) " & _
                    "     AND " & _
                    "     ([BR_EPBD].[COD] = '" & Replace(pTypeOfAnalysisText, "'", "''") & "'))"

            Call PopulateCombo(oCombo, "COD, ID", "building_regulation_stage", "COD", "ID", sWhere)

        Catch ex As Exception
            Call ReportError(ex, "Error populating Stage of Analysis Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Load-once cache for BR_EPBD_Light_Case, following the same pattern as the other Fill_DataSet
    ''' routines.
    ''' </summary>
    Private Sub Fill_DataSet_BR_EPBD_Light_Case()

        Dim sSQL As String = ""

        If m_DataSet_BR_EPBD_Light_Case Is Nothing Then

            sSQL = "SELECT * FROM BR_EPBD_Light_Case"
            m_DataSet_BR_EPBD_Light_Case = GetData(sSQL, iSBEM_DATABASE_NAME, m_iSBEMAdapter)

        End If

    End Sub
    ''' <summary>
    ''' Returns the first table of the cached light-case data, loading it on first access.
    ''' </summary>
    ReadOnly Property iSBEM_Table_BR_EPBD_Light_Case As DataTable
        Get

            Call Fill_DataSet_BR_EPBD_Light_Case()
            Return (m_DataSet_BR_EPBD_Light_Case.Tables(0))

        End Get
    End Property
    ''' <summary>
    ''' Unlike the combo version, an empty type here leaves sWhere empty, so every stage in
    ''' building_regulation_stage is returned.
    ''' </summary>
    Public Function PopulateStageOfAnalysisArrayList(Optional ByVal pTypeOfAnalysisText As String = "") As ArrayList

        Dim myArray As ArrayList
        Dim sWhere As String = ""

        If pTypeOfAnalysisText <> "" Then

            sWhere = "[ID] IN " & _
                        "    (SELECT " & _
                        "     STAGE " & _
                        "     FROM " & _
                        "     BR_EPBD_STAGE, BR_EPBD " & _
                        "     WHERE " & _
                        "     ([BR_EPBD].[ID] = [BR_EPBD_STAGE].[BR_EPBD]) " & _
                        "     AND " & _
                        "     ([BR_EPBD].[COD] = '" & Replace(pTypeOfAnalysisText, "'", "''") & "'))"

        End If

        myArray = PopulateArrayList("COD, ID", "building_regulation_stage", "COD", "ID", sWhere)

        Return myArray

    End Function
    ''' <summary>
    ''' Copies the fixed list from PopulateTypeOfAnalysisArrayList into the combo in the same order,
    ''' after clearing the combo.
    ''' </summary>
    Public Sub PopulateTypeOfAnalysisComboBox(ByVal oCombo As ComboBox)
        Dim pToaArray As ArrayList
        Dim iCount As Integer

        Try
            pToaArray = PopulateTypeOfAnalysisArrayList()

            oCombo.Items.Clear()
            For iCount = 0 To pToaArray.Count - 1
                oCombo.Items.Add(pToaArray(iCount))
            Next
        Catch ex As Exception
            Call ReportError(ex, "Error populating Type of Analysis Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try
    End Sub
    ''' <summary>
    ''' The analysis types are fixed in code, not read from the database, and always come back as
    ''' these five strings in this order.
    ''' </summary>
    Public Function PopulateTypeOfAnalysisArrayList() As ArrayList

        Dim myTypeOfAnalysisArray As New ArrayList

        Call myTypeOfAnalysisArray.Add("England Building Regulations Part L 2013")
        Call myTypeOfAnalysisArray.Add("EPC England")
        Call myTypeOfAnalysisArray.Add("EPC Wales")
        Call myTypeOfAnalysisArray.Add("Building Bye-laws Jersey Part 11")
        Call myTypeOfAnalysisArray.Add("Wales Building Regulations Part L 2014")

        Return myTypeOfAnalysisArray
    End Function
    ''' <summary>
    ''' Loads building type codes from BR_S6_BTYPE, ordered by ID.
    ''' </summary>
    Public Sub PopulateS6TypeComboBox(ByVal oCombo As ComboBox)

        Try
            Call PopulateCombo(oCombo, "COD, ID", "BR_S6_BTYPE", "COD", "ID")
        Catch ex As Exception
            Call ReportError(ex, "Error populating Type of Building (S6) Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
    ''' <summary>
    ''' Loads assessor qualification codes, ordered by ID.
    ''' </summary>
    Public Sub PopulateCertifierQualificationsComboBox(ByVal oCombo As ComboBox)

        Try
            Call PopulateCombo(oCombo, "COD, ID", "project_assessor_qualifications", "COD", "ID")
        Catch ex As Exception
            Call ReportError(ex, "Error populating Certifier Qualifications Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
    ''' <summary>
    ''' Loads complexity codes from project_complexity, ordered by ID. PopulateNOSLevelArrayList
    ''' returns the same values as a list.
    ''' </summary>
    Public Sub PopulateNOSLevelComboBox(ByVal oCombo As ComboBox)

        Try
            Call PopulateCombo(oCombo, "COD, ID", "project_complexity", "COD", "ID")
        Catch ex As Exception
            Call ReportError(ex, "Error populating NOS Level Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
    Public Function PopulateNOSLevelArrayList() As ArrayList

        Dim myArray As ArrayList

        myArray = PopulateArrayList("COD, ID", "project_complexity", "COD", "ID")

        Return myArray

    End Function
    ''' <summary>
    ''' Shows each distinct GD value for one sector and date, sorted by GD, from the table that
    ''' GetTableName picks for the construction variant.
    ''' </summary>
    Public Sub PopulateConstructionTypeComboBox(ByVal oCombo As ComboBox, _
                                                ByVal ConstructionVariant As clsConstruction.eConstructionVariant, _
                                                ByVal sSectorType As String, _
                                                ByVal sDate As String)

        Dim sConstructionTable As String

        Try
            sConstructionTable = GetTableName(ConstructionVariant)
            ' Both filter values have their single quotes doubled before being placed inside SQL
            ' literals.
            Call PopulateCombo(oCombo, "DISTINCT GD", sConstructionTable, "GD", "GD", "Sector = '" & Replace(sSectorType, "'", "''") & "' AND Date = '" & Replace(sDate, "'", "''") & "'")
        Catch ex As Exception
            Call ReportError(ex, "Error populating Construction Type Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
    ''' <summary>
    ''' Checks a chosen construction type against the in-memory table for its variant. If any of the
    ''' three inputs is empty, there is nothing to check and the result stays True. Otherwise it is
    ''' True only when at least one row matches sector, date and GD.
    ''' </summary>
    Public Function Construction_Inference_IsConstructionTypeStillDefined(ByVal ConstructionVariant As clsConstruction.eConstructionVariant, _
                                                                          ByVal pSector As String, _
                                                                          ByVal pConstructionDate As String, _
                                                                          ByVal pConstructionType As String) As Boolean

        Dim bReturnValue As Boolean = True

        If pSector <> "" And pConstructionDate <> "" And pConstructionType <> "" Then

            Dim sSelect As String
            Dim oDRs As DataRow()

            ' DataTable.Select filters also use doubled single quotes inside literals, so the same
            ' escaping applies as for SQL.
            sSelect = "Sector = '" & Replace(pSector, "'", "''") & "' AND DATE = '" & Replace(pConstructionDate, "'", "''") & "' AND GD = '" & Replace(pConstructionType, "'", "''") & "'"
            oDRs = Construction_GetTable(ConstructionVariant).Select(sSelect)
            If oDRs.Length > 0 Then
                bReturnValue = True
            Else
                bReturnValue = False
            End If

        End If

        Return bReturnValue

    End Function
    ''' <summary>
    ''' Shows each distinct date for one sector, sorted by date, from the table chosen for the
    ''' construction variant.
    ''' </summary>
    Public Sub PopulateConstructionTypeDateComboBox(ByVal oCombo As ComboBox, _
                                                    ByVal ConstructionVariant As clsConstruction.eConstructionVariant, _
                                                    ByVal sSectorType As String)

        Dim sConstructionTable As String

        Try
            sConstructionTable = GetTableName(ConstructionVariant)
            Call PopulateCombo(oCombo, "DISTINCT DATE", sConstructionTable, "DATE", "DATE", "Sector = '" & Replace(sSectorType, "'", "''") & "'")

        Catch ex As Exception
            Call ReportError(ex, "Error populating Construction Type Date Combo Box. Error reported was: ", basDialogs.eReportErrorKind.MessageBox_Default)
        End Try

    End Sub
    ''' <summary>
    ''' Date-only form of the check above. It returns True when either input is empty, and otherwise
    ''' only when some row has that sector and date.
    ''' </summary>
    Public Function Construction_Inference_IsConstructionDateStillDefined(ByVal ConstructionVariant As clsConstruction.eConstructionVariant, _
                                                                          ByVal pSector As String, _
                                                                          ByVal pConstructionDate As String) As Boolean

        Dim bReturnValue As Boolean = True

        If pSector <> "" And pConstructionDate <> "" Then

            Dim sSelect As String
            Dim oDRs As DataRow()

            sSelect = "Sector = '" & Replace(pSector, "'", "''") & "' AND DATE = '" & Replace(pConstructionDate, "'", "''") & "'"
            oDRs = Construction_GetTable(ConstructionVariant).Select(sSelect)
            If oDRs.Length > 0 Then
                bReturnValue = True
            Else
                bReturnValue = False
            End If

        End If

        Return bReturnValue

    End Function

End Module
