' Looks up building-fabric and glazing values in the SBEM database, and feeds the combo boxes and
' validity checks that let a user pick them. Two kinds of selection run side by side. Library
' picks are category then construction, or glazing then frame material then frame. Inference picks
' are sector, date and type for constructions, or date, panes, coating and frame material for
' glazing. Each Populate routine fills a combo from one table, filtered by the choices made above
' it, and the matching IsStillDefined function later tells whether a stored choice still has rows,
' treating an empty choice as defined. The Get...Values routines read figures from the first
' matching row, return them through ByRef parameters and report any failure through ReportError
' instead of throwing.
Partial Module basDatabase

    '=========================
    'Constructions data
    '=========================

    Public Sub GetConstructionValuesLibrary(ByVal ConstructionVariant As clsConstruction.eConstructionVariant, _
                                  ByVal sCategory As String, _
                                  ByVal sLibrary As String, _
                                  ByRef UValue As Single, _
                                  ByRef CM1 As Single, _
                                  ByRef CM2 As Single, _
                                  ByRef bMetalCladding As Boolean)
        Dim sQuery As String
        Dim oDataSet As DataSet
        Dim iTypeEnvelope As Int32
        Dim dbTable As DataTable

        Try

            ' Gives the envelope code for the WHERE clause; for example a Roof becomes 2, so only
            ' rows with [TYPE-ENV]=2 can match.
            iTypeEnvelope = Construction_GetTypeEnvelope(ConstructionVariant)

            ' Category and construction are wrapped in double quotes, and EscapeQueryValue doubles
            ' any double quote inside them, so an apostrophe passes through unchanged; for example
            ' Men's "A" wall becomes "Men's ""A"" wall".
            sQuery = "SELECT * FROM AllConstructionsByCategory WHERE [TYPE-ENV]=" & iTypeEnvelope & " AND Category = """ & EscapeQueryValue(sCategory, """") & """" & " AND CONSTRUCTION = """ & EscapeQueryValue(sLibrary, """") & """"

            oDataSet = GetData(sQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
            ' Only the first table of the result is used, and only its first row below; extra
            ' matching rows are ignored, and when nothing matches Rows(0) throws and the catch
            ' reports it.
            dbTable = oDataSet.Tables(0)

            ' Each field is read as text and converted implicitly to the ByRef target type; a null
            ' field gives an empty string, which cannot convert to Single or Boolean, so the
            ' routine stops there and reports it. Outputs assigned before the failing line keep
            ' their new values, and the rest keep what the caller passed in.
            UValue = dbTable.Rows(0).Item("U_VALUE").ToString
            CM1 = dbTable.Rows(0).Item("CM2").ToString
            CM2 = dbTable.Rows(0).Item("CM1").ToString
            bMetalCladding = dbTable.Rows(0).Item("METAL-CLADDING").ToString

            dbTable = Nothing

        Catch ex As Exception
            ReportError(ex, "Error getting Library Construction Values. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Sub GetConstructionValuesInference(ByVal ConstructionVariant As clsConstruction.eConstructionVariant, _
                                  ByVal sSectorType As String, _
                                  ByVal sConstructionType As String, _
                                  ByVal sDate As String, _
                                  ByRef UValue As Single, _
                                  ByRef CM1 As Single, _
                                  ByRef CM2 As Single, _
                                  ByRef bMetalCladding As Boolean)
        Dim sQuery As String
        Dim sTable As String
        Dim oDataSet As DataSet
        Dim dbTable As DataTable

        Try
            ' Inference data is held in one table per construction variant, so the table name has
            ' to be chosen before the query is built.
            sTable = GetTableName(ConstructionVariant)
            ' Values are single-quoted here, so EscapeQueryValue doubles apostrophes, for example
            ' Men's becomes Men''s. The GD column is matched against the construction type text.
            sQuery = "SELECT * FROM " & sTable & " WHERE Sector = '" & EscapeQueryValue(sSectorType, "'") & "' AND  GD = '" & EscapeQueryValue(sConstructionType, "'") & "' AND DATE = '" & EscapeQueryValue(sDate, "'") & "'"

            oDataSet = GetData(sQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
            dbTable = oDataSet.Tables(0)

            UValue = dbTable.Rows(0).Item("U_VALUE").ToString
            CM1 = dbTable.Rows(0).Item("CM2").ToString
            CM2 = dbTable.Rows(0).Item("CM1").ToString
            ' Only roof and wall rows supply the metal-cladding flag; for every other variant
            ' bMetalCladding keeps whatever value the caller passed in.
            If ConstructionVariant = clsConstruction.eConstructionVariant.Roof Or ConstructionVariant = clsConstruction.eConstructionVariant.Wall Then
                bMetalCladding = dbTable.Rows(0).Item("METAL-CLADDING").ToString
            End If

            dbTable = Nothing

        Catch ex As Exception
            ReportError(ex, "Error getting Inference Construction Values. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Sub GetGlazingValuesInference(ByVal sDate As String, _
                                  ByVal sPanes As String, _
                                  ByVal sCoating As String, _
                                  ByVal sMaterial As String, _
                                  ByRef UValue As Single, _
                                  ByRef TotSolarTrans As Single, _
                                  ByRef VisSolarTrans As Single)
        Dim sQuery As String
        Dim oDataSet As DataSet
        Dim oFrameDataSet As DataSet
        Dim dbTable As DataTable
        Dim dbFrameTable As DataTable
        Dim sngGlazingUValue As Single
        Dim sngFrameUValue As Single

        Try
            ' The glass is looked up by date, panes and coating, and the frame is looked up
            ' separately below by date and material; both U-values are merged at the end.
            sQuery = "SELECT * FROM GlazbyDatePanesCoating WHERE Date = '" & EscapeQueryValue(sDate, "'") & "' AND Panes = '" & EscapeQueryValue(sPanes, "'") & "' AND Coating = '" & EscapeQueryValue(sCoating, "'") & "'"

            oDataSet = GetData(sQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
            dbTable = oDataSet.Tables(0)

            ' The glass U-value is held locally rather than written to UValue, because the caller
            ' only receives the combined glass-and-frame figure.
            sngGlazingUValue = dbTable.Rows(0).Item("U_VALUE").ToString
            TotSolarTrans = dbTable.Rows(0).Item("TOT_SOL_TRANS").ToString
            VisSolarTrans = dbTable.Rows(0).Item("LIG_SOL_TRANS").ToString

            dbTable = Nothing

            ' Second query, keyed by the same date plus the frame material. If it finds no row,
            ' TotSolarTrans and VisSolarTrans have already been set from the glass row, but UValue
            ' is left as passed in.
            sQuery = "SELECT * FROM FramesbyDateMaterial WHERE Date = '" & EscapeQueryValue(sDate, "'") & "' AND Material = '" & EscapeQueryValue(sMaterial, "'") & "'"

            oFrameDataSet = GetData(sQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
            dbFrameTable = oFrameDataSet.Tables(0)

            sngFrameUValue = dbFrameTable.Rows(0).Item("U_VALUE").ToString

            dbFrameTable = Nothing

            ' UValue is written only after both lookups have succeeded.
            UValue = CalculateCombinedGlazingAndFrameUValue(sngGlazingUValue, sngFrameUValue)

        Catch ex As Exception
            ReportError(ex, "Error getting Inference Construction Values. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Sub GetGlazingValuesLibrary(ByVal sGlazing As String, _
                                  ByVal sFrameMaterial As String, _
                                  ByVal sFrame As String, _
                                  ByRef UValue As Single, _
                                  ByRef TotSolarTrans As Single, _
                                  ByRef VisSolarTrans As Single)
        Dim sQuery As String
        Dim oDataSet As DataSet
        Dim oFrameDataSet As DataSet
        Dim dbTable As DataTable
        Dim dbFrameTable As DataTable
        Dim sngGlazingUValue As Single
        Dim sngFrameUValue As Single

        Try
            ' Library glazing is matched by its name alone, with no date, panes or coating.
            sQuery = "SELECT * FROM AllGlazingsByCategory WHERE Glazing = '" & EscapeQueryValue(sGlazing, "'") & "'"

            oDataSet = GetData(sQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
            dbTable = oDataSet.Tables(0)

            sngGlazingUValue = dbTable.Rows(0).Item("U_VALUE").ToString
            TotSolarTrans = dbTable.Rows(0).Item("TOT_SOL_TRANS").ToString
            VisSolarTrans = dbTable.Rows(0).Item("LIG_SOL_TRANS").ToString

            dbTable = Nothing

            ' The frame is identified by both its name and its material, the same pair that
            ' PopulateFrameMaterialComboBox and PopulateFrameComboBox offer.
            sQuery = "SELECT * FROM AllFrames WHERE FRAME = '" & EscapeQueryValue(sFrame, "'") & "' AND MATERIAL = '" & EscapeQueryValue(sFrameMaterial, "'") & "'"

            oFrameDataSet = GetData(sQuery, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
            dbFrameTable = oFrameDataSet.Tables(0)

            sngFrameUValue = dbFrameTable.Rows(0).Item("U_VALUE").ToString

            dbFrameTable = Nothing

            ' Uses the same combination step as the inference path, so library and inference
            ' glazing return UValue in the same form.
            UValue = CalculateCombinedGlazingAndFrameUValue(sngGlazingUValue, sngFrameUValue)

        Catch ex As Exception
            ReportError(ex, "Error getting Inference Construction Values. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    ''' <summary>
    ''' Wall, Roof and FloorCeiling map to 1, 2 and 3, and every other variant falls to 4.
    ''' GetTableName and Construction_GetTable use the same fall-through, so any other variant lands
    ''' in the last branch of all three.
    ''' </summary>
    Private Function Construction_GetTypeEnvelope(ByVal ConstructionVariant As clsConstruction.eConstructionVariant) As Integer
        'Here we convert from the eConstructionVariant type to the type required for the sBEM database.
        'Note these are different from the types in the U_VALUES database.

        If ConstructionVariant = clsConstruction.eConstructionVariant.Wall Then
            Construction_GetTypeEnvelope = 1
        ElseIf ConstructionVariant = clsConstruction.eConstructionVariant.Roof Then
            Construction_GetTypeEnvelope = 2
        ElseIf ConstructionVariant = clsConstruction.eConstructionVariant.FloorCeiling Then
            Construction_GetTypeEnvelope = 3
        Else
            Construction_GetTypeEnvelope = 4
        End If

    End Function

    Public Sub PopulateCategoryComboBox(ByVal oCombo As ComboBox, _
                                          ByVal ConstructionVariant As clsConstruction.eConstructionVariant)

        Dim iTypeEnvelope As Int32

        Try
            iTypeEnvelope = Construction_GetTypeEnvelope(ConstructionVariant)

            ' Lists each distinct category once, limited to rows with this envelope code, so the
            ' combo only offers categories that contain constructions of the current kind.
            PopulateCombo(oCombo, "DISTINCT Category", "AllConstructionsByCategory", "Category", "Category", " [TYPE-ENV]=" & iTypeEnvelope, "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating Sector Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Function Construction_Library_IsCategoryStillDefined(ByVal ConstructionVariant As clsConstruction.eConstructionVariant, ByVal pCategory As String) As Boolean

        ' Starts True, so an empty category is reported as still defined and only a non-empty
        ' value with no rows returns False.
        Dim bDefined As Boolean = True
        Dim iTypeEnvelope As Int32
        Dim sWhere As String
        Dim dbRows() As DataRow

        If pCategory <> "" Then

            ' Runs before the Select below, which filters the in-memory AllConstructionsByCategory
            ' table rather than querying the database.
            Fill_DataSet_AllConstructionsByCategory()

            iTypeEnvelope = Construction_GetTypeEnvelope(ConstructionVariant)

            ' This is DataTable.Select filter syntax, not SQL sent to the database; apostrophes
            ' are doubled so a name like Men's still matches.
            sWhere = "Category = '" & EscapeQueryValue(pCategory, "'") & "' AND [TYPE-ENV]=" & iTypeEnvelope

            dbRows = iSBEM_Table_AllConstructionsByCategory.Select(sWhere)
            bDefined = dbRows.Length > 0

        End If

        Construction_Library_IsCategoryStillDefined = bDefined

    End Function

    Public Sub PopulateLibraryComboBox(ByVal oCombo As ComboBox, _
                               ByVal ConstructionVariant As clsConstruction.eConstructionVariant, _
                               ByVal sCategory As String)

        Dim iTypeEnvelope As Int32

        Try
            iTypeEnvelope = Construction_GetTypeEnvelope(ConstructionVariant)

            ' Restricts construction names to the chosen category and envelope code; the pair
            ' picked here is what GetConstructionValuesLibrary later queries.
            PopulateCombo(oCombo, "DISTINCT CONSTRUCTION", "AllConstructionsByCategory", "CONSTRUCTION", "CONSTRUCTION", " [TYPE-ENV]=" & iTypeEnvelope & " AND Category = """ & sCategory & """", "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating Construction Type Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Function Construction_Library_IsLibraryStillDefined(ByVal ConstructionVariant As clsConstruction.eConstructionVariant, ByVal pCategory As String, ByVal pLibrary As String) As Boolean

        Dim bDefined As Boolean = True
        Dim iTypeEnvelope As Int32

        ' Nothing or empty text in either value skips the check and returns the initial True.
        If pCategory IsNot Nothing AndAlso pLibrary IsNot Nothing AndAlso pCategory <> "" AndAlso pLibrary <> "" Then
            ' Names without an apostrophe are checked against the in-memory table. An apostrophe
            ' in either name sends the check to the database query in the Else branch.
            If pCategory.IndexOfAny("'") = -1 AndAlso pLibrary.IndexOfAny("'") = -1 Then

                Fill_DataSet_AllConstructionsByCategory()

                iTypeEnvelope = Construction_GetTypeEnvelope(ConstructionVariant)

                'Do it using Datatable
                Dim xquery As String = "Category = '" & pCategory & "' AND [TYPE-ENV]=" & iTypeEnvelope & " AND CONSTRUCTION = '" & pLibrary & "'"
                ' Category, envelope code and construction must all match together, so a
                ' construction that exists only under another category or envelope counts as
                ' undefined.
                Dim DR() As DataRow = iSBEM_Table_AllConstructionsByCategory.Select(xquery)
                bDefined = DR.Length > 0

            Else

                Dim iTypeEnvelope1 As Int32
                iTypeEnvelope1 = Construction_GetTypeEnvelope(ConstructionVariant)

                'Do not use Datatable as it won't find names containing apostrophes 
                Dim Q As String = "SELECT * FROM AllConstructionsbyCategory WHERE Category = """ & EscapeQueryValue(pCategory, """") & """" & " AND [TYPE-ENV]=" & iTypeEnvelope1 & " AND CONSTRUCTION = """ & EscapeQueryValue(pLibrary, """") & """"
                ' This path queries the database on each call, using double-quoted values with
                ' doubled double quotes, the same form as GetConstructionValuesLibrary, so it
                ' agrees with what that lookup would find.
                Dim DS As DataSet = GetData(Q, iSBEM_DATABASE_NAME, m_iSBEMAdapter)
                bDefined = DS.Tables(0).Rows.Count > 0

            End If
        End If

        Construction_Library_IsLibraryStillDefined = bDefined

    End Function


    '=========================
    'Zones data
    '=========================

    Public Sub PopulateZoneActivityComboBox(ByVal oCombo As ComboBox, _
                                      ByVal sBuildingType As String)
        Try
            ' Offers only the activities for the given building type code.
            PopulateCombo(oCombo, "ACTIVITY_COD", "activity_sbem_L", "ACTIVITY_COD", "ACTIVITY_COD", "BUILDING_TYPE_COD = '" & sBuildingType & "'", "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating Building Type Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Sub PopulateSpaceTypeComboBox(ByVal oCombo As ComboBox)
        Try
            ' ID is fetched along with COD. The entries Exterior and Same space are then taken out
            ' so they cannot be chosen as a space type.
            PopulateCombo(oCombo, "ID, COD", "q_wall_type", "COD", "ID", "", "", "")
            ' Items.Remove compares against the items the combo holds and does nothing when no
            ' item matches.
            oCombo.Items.Remove("Exterior")
            oCombo.Items.Remove("Same space")
        Catch ex As Exception
            ReportError(ex, "Error populating Space Type Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Sub InitialiseDatabaseConnection()
        'Open a connection to the UK sBEM database
        '-----------------------------------------
        Dim oDataSet As DataSet = Nothing
        Try

            'Request an empty dataset, just to initialise the connection to the database
            oDataSet = GetData("SELECT * FROM activity_sbem_L", iSBEM_DATABASE_NAME, m_iSBEMAdapter)
        Catch ex As Exception
            ReportError(ex, "Error Initialising Database. Error reported was: ", eReportErrorKind.MessageBox_Default)
        Finally
            ' The result set only serves to open the connection, so it is disposed whether or not
            ' the query succeeded.
            If oDataSet Is Nothing = False Then oDataSet.Dispose()
            oDataSet = Nothing
        End Try

    End Sub

    '==================================
    'Inference database tables
    '==================================

    Private Function GetTableName(ByVal ConstructionVariant As clsConstruction.eConstructionVariant) As String

        ' Wall, FloorCeiling and Roof each have their own table, and every other variant uses the
        ' door table. The branch order matches Construction_GetTable, so the table name and the
        ' in-memory table agree.
        If ConstructionVariant = clsConstruction.eConstructionVariant.Wall Then
            Return "ConstBySectorDateWall"
        ElseIf ConstructionVariant = clsConstruction.eConstructionVariant.FloorCeiling Then
            Return "ConstBySectorDateFloor"
        ElseIf ConstructionVariant = clsConstruction.eConstructionVariant.Roof Then
            Return "ConstBySectorDateRoof"
        Else
            Return "ConstBySectorDateDoor"
        End If

    End Function

    Private Function Construction_GetTable(ByVal ConstructionVariant As clsConstruction.eConstructionVariant) As DataTable

        ' Returns the module-level DataTable for the variant rather than its name, for in-memory
        ' Select checks such as Construction_Inference_IsSectorStillDefined.
        If ConstructionVariant = clsConstruction.eConstructionVariant.Wall Then
            Return iSBEM_Table_ConstBySectorDateWall
        ElseIf ConstructionVariant = clsConstruction.eConstructionVariant.FloorCeiling Then
            Return iSBEM_Table_ConstBySectorDateFloor
        ElseIf ConstructionVariant = clsConstruction.eConstructionVariant.Roof Then
            Return iSBEM_Table_ConstBySectorDateRoof
        Else
            Return iSBEM_Table_ConstBySectorDateDoor
        End If

    End Function

    Public Sub PopulateSectorComboBox(ByVal oCombo As ComboBox, _
                                      ByVal ConstructionVariant As clsConstruction.eConstructionVariant)

        Dim sTableName As String

        Try
            sTableName = GetTableName(ConstructionVariant)

            ' Each sector is listed once from the variant's own table, so the sector list for
            ' walls can differ from the one for roofs.
            PopulateCombo(oCombo, "DISTINCT Sector", sTableName, "Sector", "Sector", "", "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating Sector Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Function Construction_Inference_IsSectorStillDefined(ByVal ConstructionVariant As clsConstruction.eConstructionVariant, ByVal pSector As String) As Boolean

        Dim bDefined As Boolean = True
        Dim sWhere As String
        Dim dbRows() As DataRow

        ' An empty sector counts as defined.
        If pSector <> "" Then

            sWhere = "Sector = '" & EscapeQueryValue(pSector, "'") & "'"
            ' Filters whichever in-memory table Construction_GetTable returns. No Fill_DataSet
            ' routine is called here, so the check sees whatever rows that table holds when it
            ' runs.
            dbRows = Construction_GetTable(ConstructionVariant).Select(sWhere)
            bDefined = dbRows.Length > 0

        End If

        Construction_Inference_IsSectorStillDefined = bDefined

    End Function

    '==================================
    'Glazings database tables
    '==================================

    Public Sub PopulateGlazingComboBox(ByVal oCombo As ComboBox)
        Try
            ' Library glazing names are listed without any filter, one entry per distinct name.
            PopulateCombo(oCombo, "DISTINCT Glazing", "AllGlazingsByCategory", "Glazing", "Glazing", "", "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating Glazing Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Function GlassType_Library_IsGlazingStillDefined(ByVal pGlazing As String) As Boolean

        Dim bDefined As Boolean = True
        Dim sWhere As String
        Dim dbRows() As DataRow

        If pGlazing <> "" Then

            ' Runs before the Select so the in-memory AllGlazingsByCategory table can be filtered
            ' by name.
            Fill_DataSet_AllGlazingsByCategory()

            ' The glazing name goes between single quotes in a DataTable filter.
            sWhere = "Glazing = '" & pGlazing & "'"
            dbRows = iSBEM_Table_AllGlazingsByCategory.Select(sWhere)
            bDefined = dbRows.Length > 0

        End If

        GlassType_Library_IsGlazingStillDefined = bDefined

    End Function


    Public Sub PopulateFrameMaterialComboBox(ByVal oCombo As ComboBox)
        Try
            PopulateCombo(oCombo, "DISTINCT Material", "AllFrames", "Material", "Material", "", "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating Frame Material Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Function GlassType_Library_IsFrameMaterialStillDefined(ByVal pFrameMaterial As String) As Boolean

        Dim bDefined As Boolean = True
        Dim sWhere As String
        Dim dbRows() As DataRow

        If pFrameMaterial <> "" Then

            ' Runs before the Select, which reads the same in-memory AllFrames table that
            ' GlassType_Library_IsFrameStillDefined uses.
            Fill_DataSet_AllFrames()

            sWhere = "Material = '" & pFrameMaterial & "'"
            dbRows = iSBEM_Table_AllFrames.Select(sWhere)
            bDefined = dbRows.Length > 0

        End If

        GlassType_Library_IsFrameMaterialStillDefined = bDefined


    End Function

    Public Sub PopulateFrameComboBox(ByVal oCombo As ComboBox, ByVal sFrameMaterial As String)
        Try
            ' Frames are limited to the chosen material, matching the frame-and-material key that
            ' GetGlazingValuesLibrary queries.
            PopulateCombo(oCombo, "DISTINCT Frame", "AllFrames", "Frame", "Frame", "Material = '" & sFrameMaterial & "'", "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating Frame Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Function GlassType_Library_IsFrameStillDefined(ByVal pFrameMaterial As String, ByVal pFrame As String) As Boolean

        Dim bDefined As Boolean = True
        Dim sWhere As String
        Dim dbRows() As DataRow

        ' And evaluates both comparisons. The check runs only when both material and frame are
        ' non-empty; otherwise True is returned.
        If pFrameMaterial <> "" And pFrame <> "" Then

            Fill_DataSet_AllFrames()

            sWhere = "Material = '" & pFrameMaterial & "' AND Frame = '" & pFrame & "'"
            dbRows = iSBEM_Table_AllFrames.Select(sWhere)
            bDefined = dbRows.Length > 0

        End If

        GlassType_Library_IsFrameStillDefined = bDefined

    End Function

    '==================================
    'GlazbyDatePanesCoating database table
    '==================================

    Public Sub PopulateDateComboBox(ByVal oCombo As ComboBox)
        Try
            ' The dates offered for glazing inference come from the glass table, and
            ' GetGlazingValuesInference uses the same date to filter the frame table.
            PopulateCombo(oCombo, "DISTINCT Date", "GlazByDatePanesCoating", "Date", "Date", "", "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating Date Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Function GlassType_Inference_IsDateStillDefined(ByVal pDate As String) As Boolean

        Dim bDefined As Boolean = True
        Dim sWhere As String
        Dim dbRows() As DataRow

        If pDate <> "" Then

            Fill_DataSet_GlazbyDatePanesCoating()

            sWhere = "Date = '" & pDate & "'"
            dbRows = iSBEM_Table_GlazbyDatePanesCoating.Select(sWhere)
            bDefined = dbRows.Length > 0
        End If

        GlassType_Inference_IsDateStillDefined = bDefined

    End Function

    Public Sub PopulatePanesComboBox(ByVal oCombo As ComboBox, ByVal sDate As String)
        Try
            ' Pane choices depend on the chosen date, and coatings depend on both date and panes,
            ' so these combos are filled in that order.
            PopulateCombo(oCombo, "DISTINCT Panes", "GlazbyDatePanesCoating", "Panes", "Panes", "Date = '" & sDate & "'", "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating Panes Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Function GlassType_Inference_IsPanesStillDefined(ByVal pDate As String, ByVal pPanes As String) As Boolean

        Dim bDefined As Boolean = True
        Dim sWhere As String
        Dim dbRows() As DataRow

        If pDate <> "" And pPanes <> "" Then

            Fill_DataSet_GlazbyDatePanesCoating()

            ' Date and panes must match the same row, so panes that exist only for another date
            ' count as undefined.
            sWhere = "Date = '" & pDate & "' AND Panes = '" & pPanes & "'"
            dbRows = iSBEM_Table_GlazbyDatePanesCoating.Select(sWhere)
            bDefined = dbRows.Length > 0

        End If

        GlassType_Inference_IsPanesStillDefined = bDefined

    End Function

    Public Sub PopulateCoatingComboBox(ByVal oCombo As ComboBox, ByVal sDate As String, ByVal sPanes As String)
        Try
            PopulateCombo(oCombo, "DISTINCT Coating", "GlazByDatePanesCoating", "Coating", "Coating", "Date = '" & sDate & "' AND Panes = '" & sPanes & "'", "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating Coating Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Function GlassType_Inference_IsCoatingStillDefined(ByVal pDate As String, ByVal pPanes As String, ByVal pCoating As String) As Boolean

        Dim bDefined As Boolean = True
        Dim sWhere As String
        Dim dbRows() As DataRow

        If pDate <> "" And pPanes <> "" And pCoating <> "" Then

            Fill_DataSet_GlazbyDatePanesCoating()

            ' All three keys must match one row; this is the same key GetGlazingValuesInference
            ' uses for its glass lookup.
            sWhere = "Date = '" & pDate & "' AND Panes = '" & pPanes & "' AND Coating = '" & pCoating & "'"
            dbRows = iSBEM_Table_GlazbyDatePanesCoating.Select(sWhere)
            bDefined = dbRows.Length > 0

        End If

        GlassType_Inference_IsCoatingStillDefined = bDefined

    End Function


    '==================================
    'FramesbyDateMaterial database table
    '==================================

    Public Sub PopulateMaterialComboBox(ByVal oCombo As ComboBox, ByVal sDate As String)
        Try
            ' Frame materials for inference are filtered by date in FramesbyDateMaterial,
            ' separately from the glass table.
            PopulateCombo(oCombo, "DISTINCT Material", "FramesbyDateMaterial", "Material", "Material", "Date = '" & sDate & "'", "", "")
        Catch ex As Exception
            ReportError(ex, "Error populating Material Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Function GlassType_Inference_IsMaterialStillDefined(ByVal pDate As String, ByVal pMaterial As String) As Boolean

        Dim bDefined As Boolean = True
        Dim sWhere As String
        Dim dbRows() As DataRow

        If pDate <> "" And pMaterial <> "" Then

            Fill_DataSet_FramesbyDateMaterial()

            ' Uses the same date-and-material key as the frame query in GetGlazingValuesInference.
            sWhere = "Date = '" & pDate & "' AND Material = '" & pMaterial & "'"
            dbRows = iSBEM_Table_FramesbyDateMaterial.Select(sWhere)
            bDefined = dbRows.Length > 0

        End If

        GlassType_Inference_IsMaterialStillDefined = bDefined

    End Function

    '==================================
    'HVAC data
    '==================================

    Public Sub PopulateHVACTypeCombo(ByVal oCombo As ComboBox)
        'Note: it is possible to return a blank HVAC Combo Box selection.

        Dim i As Int32
        Dim aDataRows() As DataRow

        Try
            ' Cleared first so that repeated calls do not duplicate entries.
            oCombo.Items.Clear()

            Fill_DataSet_hvac_system_type()

            'sort table by order value as per existing iSBEM logic
            aDataRows = m_DataSet_hvac_system_type.Tables(0).Select("TRUE", "[ORDER]")

            ' The Select above uses the filter TRUE, which returns every row, sorted by the ORDER
            ' column. With no rows LBound is 0 and UBound is -1, so the loop body never runs.
            For i = LBound(aDataRows) To UBound(aDataRows)
                'Don't add the HVAC type if the database contains other HVAC types that are no longer supported
                If g_HVACTypesNoLongerSupportedNames.Contains(UCase(aDataRows(i).Item("COD").ToString)) = False Then
                    ' The code is upper-cased before the Contains test, so the unsupported list
                    ' only excludes entries written in upper case. CATEGORY 1 gives a heating-only
                    ' label, and any other value gives the other label; for example code ABC with
                    ' CATEGORY 2 shows as ABC --- Heating and Cooling.
                    If aDataRows(i).Item("CATEGORY").ToString = "1" Then
                        oCombo.Items.Add(aDataRows(i).Item("COD").ToString & " --- " & "Heating")
                    Else
                        oCombo.Items.Add(aDataRows(i).Item("COD").ToString & " --- " & "Heating and Cooling")
                    End If
                End If
            Next i

        Catch ex As Exception
            ReportError(ex, "Error populating HVAC Type Combo Box. Error reported was: ", eReportErrorKind.MessageBox_Default)
        End Try

    End Sub

    Public Function GetHVACTypeID(ByVal sHVACType As String) As Int32
        Dim dbRows() As DataRow
        Dim iHVACTypeID As Int32

        ' -1 is returned for an empty type.
        iHVACTypeID = -1

        If sHVACType <> "" Then
            Fill_DataSet_hvac_system_type()

            ' sHVACType must equal a COD value exactly. When no row matches, dbRows(0) throws, and
            ' since there is no catch here the caller receives the exception.
            dbRows = m_DataSet_hvac_system_type.Tables(0).Select("COD = '" & sHVACType & "'")
            ' The ID is read as text and converted implicitly to Int32.
            iHVACTypeID = dbRows(0).Item("ID").ToString
        End If

        Return iHVACTypeID

    End Function

    ''' <summary>
    ''' Nothing is returned unchanged, and VB concatenates Nothing as empty text. For example, with
    ''' sQuote set to an apostrophe, a'b becomes a''b.
    ''' </summary>
    Private Function EscapeQueryValue(ByVal sValue As String, ByVal sQuote As String) As String
        'Double the quote character so that the value cannot close the quoted text in the query
        If sValue Is Nothing Then Return sValue
        Return sValue.Replace(sQuote, sQuote & sQuote)
    End Function


End Module
