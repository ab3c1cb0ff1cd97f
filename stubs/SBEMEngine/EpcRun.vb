' Stand-in for the certificate generators EPCgen.EXE and BERgen.EXE: read <stub>_epc.inp or
' _ber.inp (the building plus the RESULTS object SBEM added), write the .err, the .csv with the
' benchmarks, band limits and recommendations, and the certificate PDFs. Recommendations come from
' re-running the monthly model with one improvement at a time. No lodgement server is reached: the
' log says the connection failed, in the lines the program looks for.

Friend Module EpcRun

    Private Class Candidate
        Public Code As String, Category As String, Text As String
        Public ObjType As Integer = 1, ObjId As String = "0"
        Public Spec As CaseSpec
        Public Cost As Double              ' pounds
        Public DirectSaving As Double      ' kWh of grid electricity a year, when no model run is needed
    End Class

    Public Function Run(ByVal input As String, ByVal ber As Boolean) As Boolean
        Dim ext As String = If(ber, "_ber", "_epc")
        Dim name As String = If(ber, "BERgen", "EPCgen")
        Dim s As String = EngineMain.Stub(input, ext & ".inp")
        Dim msg As New Messages
        Dim inp As InpFile = Nothing
        Dim res As InpObject = Nothing
        If File.Exists(input) Then
            inp = InpFile.Load(input)
            res = inp.Objects.Find(Function(o) o.Type = "RESULTS")
            If res Is Nothing OrElse Not res.Has("BER") Then msg.Fail("The input holds no SBEM results (RESULTS object).")
        Else
            msg.Fail("The input file " & input & " does not exist.")
        End If
        EngineMain.WriteLines(s & ext & ".err", msg.ErrLines(name & " (engine stand-in) messages for " & input))
        If msg.Errors.Count > 0 Then Return True

        Dim area As Double = res.Num("AREA", 0), berV As Double = res.Num("BER", 0), ter As Double = res.Num("TER", 0)
        Dim ser As Double = res.Num("SER", 0), tyr As Double = res.Num("TYR", 0)
        Dim rating As Double = If(ser > 0, 50 * berV / ser, 0)
        Dim recs As List(Of String()) = Recommend(inp)
        Dim recLines As New List(Of String) From {",RECOMMENDATIONS", ",ORDER,OBJECT,OBJ ID,CODE,CATEGORY,USER-IN/OUT,ENERGY IMPACT, CO2 IMPACT, PAY-BACK, PAY-BACK-NUM, CO2-SAVE-POUND,"}
        For Each r As String() In recs
            recLines.Add("(+)," & String.Join(",", r, 0, 11) & ",")
        Next
        Dim title As String = inp.First("GENERAL").Str("P-NAME")
        Dim c As New List(Of String)
        Dim certificate As New List(Of String)
        If Not ber Then
            Dim rated = Function(v As Double) F(v) & "," & Band(If(ser > 0, 50 * v / ser, 0))
            c.AddRange({name & " stand-in results," & Csv(title), ",Floor area (m2)," & F(area), "",
                "BENCHMARKS,kgCO2/m2,Band,Rating",
                "Part L (2013) legal standard," & rated(ter),
                "Stock Average," & rated(tyr),
                "Standard Emission Rate (SER)," & rated(ser),
                "Notional Building," & rated(res.Num("NER", ter)),
                "Building Emission Rate (BER)," & rated(berV) & "," & F(rating), "",
                ",Band Limits,Lower,Upper,,Actual Band, Rating"})
            Dim limits As String() = {"A+", "n/a", "0", "A", "0", "25", "B", "25", "50", "C", "50", "75", "D", "75", "100", "E", "100", "125", "F", "125", "150", "G", "150", "n/a"}
            For i As Integer = 0 To limits.Length - 1 Step 3
                c.Add("," & limits(i) & "," & limits(i + 1) & "," & limits(i + 2) & If(limits(i) = Band(rating), ",," & Band(rating) & "," & F(rating), ""))
            Next
            certificate.AddRange({"Asset rating: " & F(rating) & "   Band " & Band(rating), "Building emission rate: " & F(berV) & " kgCO2/m2.annum",
                "Standard emission rate: " & F(ser) & "   Legal standard: " & F(ter) & "   Stock average: " & F(tyr), "Floor area: " & F(area) & " m2"})
        Else
            Dim peRef As Double = res.Num("PE-REF", 0)
            c.AddRange({name & " stand-in results," & Csv(title), ",BENCHMARKS,kgCO2/m2,Band", ",Building Emission Rate," & F(berV) & "," & Band(rating), "",
                ",Summary of performance", ",,Ref,Ref Target,Not,Act,Act Rat",
                ",kWh/m2/yr," & F(peRef) & "," & F(peRef) & "," & F(res.Num("PE-NOT", 0)) & "," & F(res.Num("PE-ACT", 0)) & "," & F(If(peRef > 0, res.Num("PE-ACT", 0) / peRef, 0)),
                ",kgCO2/m2/yr," & F(ser) & "," & F(ser) & "," & F(ter) & "," & F(berV) & "," & F(If(ser > 0, berV / ser, 0))})
            certificate.AddRange({"Building energy rating: " & F(res.Num("PE-ACT", 0)) & " kWh/m2/yr primary energy", "CO2: " & F(berV) & " kgCO2/m2/yr   Reference: " & F(ser), "Floor area: " & F(area) & " m2"})
        End If
        c.Add("")
        c.AddRange(recLines)
        EngineMain.WriteLines(s & ext & ".csv", c)

        Dim recText As New List(Of String)
        For Each r As String() In recs
            recText.Add(r(0) & ". " & r(3) & " (" & r(4) & "): " & r(11) & " - payback " & r(9) & " years")
        Next
        If recText.Count = 0 Then recText.Add("No recommendations: the building already meets every improvement tried.")
        If Not ber Then
            PdfWriter.Write(s & "_epc[epc].pdf", "Energy Performance Certificate", title, certificate)
            PdfWriter.Write(s & "_epc[rec].pdf", "Recommendation Report", title, recText)
        Else
            PdfWriter.Write(s & "_ber[ber].pdf", "Building Energy Rating", title, certificate)
            PdfWriter.Write(s & "_ber[adv].pdf", "Advisory Report", title, recText)
            PdfWriter.Write(s & "_ber[sadv].pdf", "Supplementary Advisory Report", title, recText)
        End If
        ' The program checks this report after BERgen too, so both generators write it.
        PdfWriter.Write(s & "_epc[srec].pdf", "Secondary Recommendations", title, recText)

        EngineMain.Log.Add("Lodgement environment: " & inp.First("GENERAL").Str("LANDMARK-ENVIRONMENT"))
        EngineMain.Log.Add("Connecting to Landmark to check assessor's status...")
        EngineMain.Log.Add("<Connection failed-Error description> this engine stand-in reaches no lodgement server")
        EngineMain.Log.Add("Response: ERROR - the assessor's status could not be checked; no lodgement file was produced")
        Return True
    End Function

    ''' <summary>
    ''' Rows ORDER, OBJECT, OBJ ID, CODE, CATEGORY, USER-IN/OUT, ENERGY IMPACT, CO2 IMPACT, PAY-BACK,
    ''' PAY-BACK-NUM, CO2-SAVE-POUND (codes 1 high/long/good, 2 medium/fair, 3 low/short/poor), text.
    ''' </summary>
    Private Function Recommend(ByVal inp As InpFile) As List(Of String())
        Dim msg As New Messages
        Dim actual As CaseResult = BuildingModel.Calculate(inp, New CaseSpec, msg)
        Dim area As Double = actual.Area
        Dim roof As Double = 0, walls As Double = 0, windows As Double = 0
        For Each w As InpObject In inp.OfType("WALL")
            If Not w.Str("TYPE").ToLowerInvariant().StartsWith("exterior") Then Continue For
            If w.Str("TYPE-ENV").ToLowerInvariant() = "roof" Then roof += w.Num("AREA", 0) Else If w.Str("TYPE-ENV").ToLowerInvariant() = "wall" Then walls += w.Num("AREA", 0)
            For Each o As InpObject In w.Children
                If o.Type = "WINDOW" Then windows += o.Num("AREA", 0)
            Next
        Next
        Dim heat As InpObject = Worst(inp.OfType("HVAC-SYSTEM"), "HEAT-SSEFF")
        Dim cool As InpObject = Worst(inp.OfType("HVAC-SYSTEM").FindAll(Function(h) h.Has("COOL-SSEER")), "COOL-SSEER")
        Dim dhw As InpObject = Worst(inp.OfType("DHW-GENERATOR"), "DHW-GEN-SEFF")
        Dim list As New List(Of Candidate) From {
            Make("EPC-E1", "ENVELOPE", "Add roof insulation", New CaseSpec With {.URoof = 0.18}, 30 * roof),
            Make("EPC-E2", "ENVELOPE", "Insulate the walls", New CaseSpec With {.UWall = 0.28}, 50 * Math.Max(0, walls - windows)),
            Make("EPC-E3", "ENVELOPE", "Replace the glazing", New CaseSpec With {.UWindow = 1.4}, 250 * windows),
            Make("EPC-E4", "ENVELOPE", "Improve air tightness", New CaseSpec With {.Q50 = 5}, 4 * area),
            Make("EPC-H1", "HEATING", "Install a more efficient heat generator", New CaseSpec With {.HeatEff = 0.9}, 15 * area, heat, 2),
            Make("EPC-C1", "COOLING", "Install more efficient cooling", New CaseSpec With {.CoolEff = 4.0}, 20 * area, cool, 2),
            Make("EPC-L1", "LIGHTING", "Replace lamps with high efficacy ones", New CaseSpec With {.LightEfficacy = 80}, 12 * area),
            Make("EPC-L2", "LIGHTING", "Add daylight and occupancy lighting controls", New CaseSpec With {.LightControl = 0.7}, 4 * area),
            Make("EPC-W1", "HOT-WATER", "Install a more efficient hot water generator", New CaseSpec With {.DhwEff = 0.92}, 5 * area, dhw, 3),
            Make("EPC-F1", "FUEL-SWITCHING", "Switch heating from oil or solid fuel to gas", New CaseSpec With {.HeatFuel = "Natural Gas"}, 15 * area)}
        If inp.OfType("PVS").Count = 0 AndAlso roof > 0 Then
            list.Add(New Candidate With {.Code = "EPC-R1", .Category = "RENEWABLES", .Text = "Fit photovoltaic panels to 30% of the roof", .Cost = 1500 * roof * 0.3 * 0.12, .DirectSaving = roof * 0.3 * 0.12 * 800})
        End If

        Dim rows As New List(Of KeyValuePair(Of Double, String()))
        Dim baseCo2 As Double = actual.Emission() * area, baseEnergy As Double = actual.Delivered() * area
        For Each cand As Candidate In list
            Dim co2Save As Double = cand.DirectSaving * Fuels.Co2(Fuels.ELECTRICITY), energySave As Double = cand.DirectSaving
            Dim money As Double = cand.DirectSaving * Fuels.Price(Fuels.ELECTRICITY)
            If cand.Spec IsNot Nothing Then
                Dim r As CaseResult = BuildingModel.Calculate(inp, cand.Spec, msg)
                co2Save = baseCo2 - r.Emission() * area
                energySave = baseEnergy - r.Delivered() * area
                money = 0
                For f As Integer = 0 To 10 : money += (actual.FuelYear(f) - r.FuelYear(f)) * Fuels.Price(f) : Next
            End If
            If co2Save <= 0.5 OrElse cand.Cost <= 0 Then Continue For
            Dim years As Double = cand.Cost / Math.Max(1, money)
            rows.Add(New KeyValuePair(Of Double, String())(co2Save, {"", cand.ObjType.ToString(), cand.ObjId, cand.Code, cand.Category, "CALC-IN",
                Impact(energySave, baseEnergy), Impact(co2Save, baseCo2), If(years < 3, "3", If(years < 7, "2", "1")), F(years),
                If(co2Save * 10 / cand.Cost >= 1, "1", If(co2Save * 10 / cand.Cost >= 0.3, "2", "3")), cand.Text}))
        Next
        rows.Sort(Function(a, b) b.Key.CompareTo(a.Key))
        Dim result As New List(Of String())
        For Each kv As KeyValuePair(Of Double, String()) In rows : result.Add(kv.Value) : Next

        ' The user's own recommendations and the ones taken in or out, as the input lists them
        For Each u As InpObject In inp.OfType("REC-USER")
            Dim inOut As String = If(u.Str("USER-IN-OUT").ToUpperInvariant() = "OUT", "USER-OUT", "USER-IN")
            Dim existing As String() = result.Find(Function(r) r(3) = u.Str("CODE"))
            If u.Name.StartsWith("REC-NCM-") AndAlso existing IsNot Nothing Then
                existing(5) = inOut
                Continue For
            End If
            Dim refType As String = u.Str("REF-OBJECT-TYPE").ToUpperInvariant()
            Dim refObj As InpObject = inp.Objects.Find(Function(o) o.Name = u.Str("REF-OBJECT") AndAlso (o.Type = "HVAC-SYSTEM" OrElse o.Type = "DHW-GENERATOR"))
            result.Add({"", If(refType.Contains("HVAC"), "2", If(refType.Contains("DHW"), "3", "1")), If(refObj Is Nothing, "0", refObj.Str("ISBEM-ID")),
                u.Str("CODE"), u.Str("CATEGORY"), inOut, Word(u.Str("ENERGY-IMPACT")), Word(u.Str("CO2-IMPACT")), Word(u.Str("PAY-BACK")),
                u.Str("PAY-BACK-NUM"), Word(u.Str("CO2-SAVE-POUND")), Csv(u.Str("REC-TEXT"))})
        Next
        For i As Integer = 0 To result.Count - 1 : result(i)(0) = (i + 1).ToString() : Next
        Return result
    End Function

    Private Function Make(ByVal code As String, ByVal category As String, ByVal text As String, ByVal spec As CaseSpec, ByVal cost As Double, Optional ByVal obj As InpObject = Nothing, Optional ByVal objType As Integer = 1) As Candidate
        spec.Improve = True
        Return New Candidate With {.Code = code, .Category = category, .Text = text, .Spec = spec, .Cost = cost,
            .ObjType = If(obj Is Nothing, 1, objType), .ObjId = If(obj Is Nothing, "0", obj.Str("ISBEM-ID"))}
    End Function

    ''' <summary>The object with the lowest value of an efficiency keyword (heated HVAC systems only).</summary>
    Private Function Worst(ByVal objs As List(Of InpObject), ByVal key As String) As InpObject
        Dim best As InpObject = Nothing
        For Each o As InpObject In objs
            If o.Str("TYPE").ToUpperInvariant().Contains("NO HEATING") Then Continue For
            If best Is Nothing OrElse o.Num(key, 1) < best.Num(key, 1) Then best = o
        Next
        Return best
    End Function

    ''' <summary>1 high, 2 medium, 3 low: the saving as a share of the whole.</summary>
    Private Function Impact(ByVal saving As Double, ByVal whole As Double) As String
        Dim share As Double = If(whole > 0, saving / whole, 0)
        Return If(share >= 0.1, "1", If(share >= 0.03, "2", "3"))
    End Function

    Private Function Word(ByVal w As String) As String
        Select Case w.ToUpperInvariant()
            Case "HIGH", "LONG", "GOOD" : Return "1"
            Case "MEDIUM", "FAIR" : Return "2"
            Case "LOW", "SHORT", "POOR" : Return "3"
            Case Else : Return "0"
        End Select
    End Function

End Module
