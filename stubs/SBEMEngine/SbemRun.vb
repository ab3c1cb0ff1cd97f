' Stand-in for the calculation engine (SBEM.EXE): reads <stub>.inp, runs the monthly model of
' BuildingModel.vb for the actual, notional, reference and typical buildings, and writes the files
' the program reads back: <stub>.err, .sim, _sim.csv, _not_sim.csv, _ref_sim.csv, _typ_sim.csv,
' _sim.hws, _sim.ovh, the compliance and report PDFs, the data reflection pages, and for an EPC run
' the input of EPCgen/BERgen (<stub>_epc.inp / _ber.inp: the input plus a RESULTS object).

Friend Module SbemRun

    Public ReadOnly Months As String() = {"JAN", "FEB", "MAR", "APR", "MAY", "JUN", "JUL", "AUG", "SEP", "OCT", "NOV", "DEC"}

    Public Function Run(ByVal input As String) As Boolean
        Dim s As String = EngineMain.Stub(input, ".inp")
        Dim msg As New Messages
        Dim inp As InpFile = Nothing
        If File.Exists(input) Then
            inp = InpFile.Load(input)
        Else
            msg.Fail("The input file " & input & " does not exist.")
        End If
        If inp IsNot Nothing Then
            Dim zones As List(Of InpObject) = inp.OfType("ZONE")
            If zones.Count = 0 Then msg.Fail("The input file holds no ZONE: there is no building to calculate.")
            For Each z As InpObject In zones
                If z.Num("AREA", 0) <= 0 Then msg.Fail("Zone """ & z.Name & """ has no floor area.")
                If z.Num("HEIGHT", 0) <= 0 Then msg.Fail("Zone """ & z.Name & """ has no height.")
            Next
            For Each t As String In {"CCHP-GENERATOR", "SOLAR-COLLECTOR"}
                If inp.OfType(t).Count > 0 Then msg.Note(t & " objects are not calculated by this engine stand-in.")
            Next
        End If
        If msg.Errors.Count > 0 Then
            EngineMain.WriteLines(s & ".err", msg.ErrLines("SBEM (engine stand-in) messages for " & input))
            Return True
        End If

        Dim act As CaseResult = BuildingModel.Calculate(inp, New CaseSpec, msg)
        Dim nott As CaseResult = BuildingModel.Calculate(inp, CaseSpec.Notional, msg)
        Dim ref As CaseResult = BuildingModel.Calculate(inp, CaseSpec.Reference, msg)
        Dim typ As CaseResult = BuildingModel.Calculate(inp, CaseSpec.Typical, msg)
        EngineMain.WriteLines(s & ".err", msg.ErrLines("SBEM (engine stand-in) messages for " & input))

        Dim gen As InpObject = inp.First("GENERAL")
        Dim comp As InpObject = inp.First("COMPLIANCE")
        Dim brType As String = comp.Str("BR-TYPE")
        Dim epcType As String = comp.Str("EPC-TYPE")
        Dim title As String = Csv(gen.Str("P-NAME"))
        Dim ber As Double = act.Emission(), ter As Double = nott.Emission()

        EngineMain.WriteLines(s & ".sim", SimLines(act, title, gen.Str("WEATHER")))

        ' Compliance checks: the target is the notional building (improvement factor 0 in this stand-in)
        Dim c As New List(Of String) From {"SBEM stand-in results - actual building," & title, ""}
        c.AddRange(Block("REPORT- BR CHECK CO2 TER", "Building and target CO2 emission rates (kgCO2/m2.annum)", ",BER,NOTIONAL,IF,LZC,BER/TER,TER,PASS",
            {ber, ter, 0, act.Lzc(), If(ter > 0, ber / ter, 0), ter}, ber <= ter))
        If brType.Contains("Wales") Then
            Dim pe As Double = act.PrimaryEnergy(), peNot As Double = nott.PrimaryEnergy()
            c.AddRange(Block("REPORT- BR CHECK PRIMARY ENERGY TPEC", "Primary energy consumption and target (kWh/m2.annum)", ",ACTUAL,NOTIONAL,IF,REFERENCE,REDUCTION %,TPEC,PASS",
                {pe, peNot, 0, ref.PrimaryEnergy(), If(peNot > 0, 100 * (peNot - pe) / peNot, 0), peNot}, pe <= peNot))
        End If
        If brType.Contains("Jersey") Then
            c.Add("REPORT- BR CHECK - CO2 and Delivered Energy:")
            c.AddRange({",CO2 emission rates (kgCO2/m2.annum) and delivered energy (kWh/m2.annum)", ",target = notional building", ",CO2 ACTUAL,CO2 NOTIONAL,CO2 TARGET,CO2 PASS,ENERGY ACTUAL,ENERGY NOTIONAL,ENERGY TARGET,ENERGY PASS", ","})
            c.Add("," & F(ber) & "," & F(ter) & "," & F(ter) & "," & YesNo(ber <= ter) & "," & F(act.Delivered()) & "," & F(nott.Delivered()) & "," & F(nott.Delivered()) & "," & YesNo(act.Delivered() <= nott.Delivered()))
            c.Add("")
        End If
        If brType.Contains("Republic of Ireland") OrElse epcType.Contains("Republic of Ireland") Then
            Dim cpc As Double = If(ref.Emission() > 0, ber / ref.Emission(), 0), epc As Double = If(ref.PrimaryEnergy() > 0, act.PrimaryEnergy() / ref.PrimaryEnergy(), 0)
            c.Add("REPORT- BR CHECK - CO2 and Primary Energy:")
            c.AddRange({",CO2 emission rate (kgCO2/m2.annum) and primary energy (kWh/m2.annum) against the reference building", ",CPC and EPC: actual / reference", ",CO2 ACTUAL,CO2 REFERENCE,CPC,CPC PASS,PE ACTUAL,PE REFERENCE,EPC,EPC PASS", ","})
            c.Add("," & F(ber) & "," & F(ref.Emission()) & "," & F(cpc) & "," & YesNo(cpc <= 1) & "," & F(act.PrimaryEnergy()) & "," & F(ref.PrimaryEnergy()) & "," & F(epc) & "," & YesNo(epc <= 1))
            c.Add("")
        End If
        c.AddRange(Peps(act, "actual"))
        EngineMain.WriteLines(s & "_sim.csv", c)
        EngineMain.WriteLines(s & "_not_sim.csv", Peps(nott, "notional"))
        EngineMain.WriteLines(s & "_ref_sim.csv", Peps(ref, "reference"))
        EngineMain.WriteLines(s & "_typ_sim.csv", Peps(typ, "typical"))
        EngineMain.WriteLines(s & "_sim.hws", HwsLines(act))
        EngineMain.WriteLines(s & "_sim.ovh", OvhLines(act))

        ' Reports
        Dim summary As New List(Of String) From {
            "Analysis: " & brType & " / EPC: " & epcType, "Weather: " & gen.Str("WEATHER") & "   Floor area: " & F(act.Area) & " m2",
            "Building CO2 emission rate (BER): " & F(ber) & " kgCO2/m2.annum", "Target (notional building): " & F(ter) & " kgCO2/m2.annum",
            "Result: " & If(ber <= ter, "PASS", "FAIL") & "   Primary energy: " & F(act.PrimaryEnergy()) & " kWh/m2.annum",
            "Delivered energy: heating " & F(act.PerM2(act.EndUseYear(0))) & ", cooling " & F(act.PerM2(act.EndUseYear(1))) & ", auxiliary " & F(act.PerM2(act.EndUseYear(2))) & " kWh/m2",
            "  lighting " & F(act.PerM2(act.EndUseYear(3))) & ", hot water " & F(act.PerM2(act.EndUseYear(4))) & ", renewables -" & F(act.PerM2(act.Renewables)) & " kWh/m2"}
        Dim pName As String = gen.Str("P-NAME")
        PdfWriter.Write(s & "_sbem.pdf", "SBEM main output", pName, summary)
        PdfWriter.Write(s & "_dr.pdf", "Data reflection (actual building)", pName, ZoneLines(inp))
        If brType <> "" AndAlso brType <> "None" Then
            Dim which As String = If(brType.Contains("Jersey"), "_bbl11.pdf", If(brType.Contains("Republic of Ireland"), "_brirl.pdf", "_brukl.pdf"))
            PdfWriter.Write(s & which, "Compliance with " & brType, pName, summary)
            If Not brType.Contains("Jersey") Then PdfWriter.Write(s & "_brukl_2.pdf", "Project details as input by the certifier", pName, ZoneLines(inp))
        End If
        If gen.IsYes("HTML-DR-REPORTS") Then
            EngineMain.WriteLines(s & "_dr.htm", Html("Data reflection - actual building", ZoneLines(inp)))
            EngineMain.WriteLines(s & "_not_dr.htm", Html("Data reflection - notional building", {"Notional building emission rate: " & F(ter) & " kgCO2/m2.annum", "Floor area: " & F(nott.Area) & " m2"}))
        End If

        ' EPCgen / BERgen input: this input plus the results they need
        If epcType <> "" AndAlso epcType <> "None" Then
            Dim res As New StringBuilder(inp.Text.TrimEnd() & vbCrLf & vbCrLf & """SBEM stand-in results"" = RESULTS" & vbCrLf)
            Dim values As New Dictionary(Of String, Double) From {
                {"AREA", act.Area}, {"BER", ber}, {"TER", ter}, {"NER", ter}, {"SER", ref.Emission()}, {"TYR", typ.Emission()},
                {"PE-ACT", act.PrimaryEnergy()}, {"PE-NOT", nott.PrimaryEnergy()}, {"PE-REF", ref.PrimaryEnergy()},
                {"DE-ACT", act.Delivered()}, {"DE-NOT", nott.Delivered()}, {"DE-REF", ref.Delivered()}}
            For Each kv As KeyValuePair(Of String, Double) In values
                res.Append("   " & kv.Key & " = " & kv.Value.ToString("0.####", CultureInfo.InvariantCulture) & vbCrLf)
            Next
            res.Append("   .." & vbCrLf)
            Dim epcInput As String = s & If(epcType.Contains("Republic of Ireland"), "_ber.inp", "_epc.inp")
            File.WriteAllText(epcInput, res.ToString(), New UTF8Encoding(False))
            Log.Add("Written: " & epcInput)
        End If
        Log.Add("Messages: " & msg.Errors.Count & " errors, " & msg.Warnings.Count & " warnings, " & msg.Notes.Count & " cwarnings.")
        Return True
    End Function

    Public Function YesNo(ByVal b As Boolean) As String
        Return If(b, "YES", "NO")
    End Function

    ''' <summary>A check block: header, two description lines, column names, a spacer, then the data row (header + 5).</summary>
    Private Function Block(ByVal header As String, ByVal description As String, ByVal names As String, ByVal values As Double(), ByVal pass As Boolean) As List(Of String)
        Dim row As New StringBuilder
        For Each v As Double In values : row.Append("," & F(v)) : Next
        Return New List(Of String) From {header, "," & description, ",target = notional building", names, ",", row.ToString() & "," & YesNo(pass), ""}
    End Function

    ''' <summary>Asset rating block: delivered energy per m2 by end use (header, +2 names, +3 data).</summary>
    Public Function Peps(ByVal r As CaseResult, ByVal which As String) As List(Of String)
        Dim total As Double = r.Delivered(), equip As Double = r.PerM2(r.EndUseYear(5))
        Return New List(Of String) From {"SBEM stand-in results - " & which & " building", "",
            "REPORT- PEPS Project Energy Performance. Delivered energy consumption",
            ",kWh/m2.annum of floor area (" & F(r.Area) & " m2); hot water after solar; total after renewables",
            ",HEATING,COOLING,AUX,LIGHT,HOT WATER,TOTAL,,EQUIP,TOTAL+EQUIP,,DISP_CHP,TOTAL+DISP_CHP",
            "," & F(r.PerM2(r.EndUseYear(0))) & "," & F(r.PerM2(r.EndUseYear(1))) & "," & F(r.PerM2(r.EndUseYear(2))) & "," & F(r.PerM2(r.EndUseYear(3))) & "," & F(r.PerM2(r.EndUseYear(4))) &
                "," & F(total) & ",," & F(equip) & "," & F(total + equip) & ",," & F(0) & "," & F(total), ""}
    End Function

    ''' <summary>Monthly delivered energy by end use and by fuel, kWh per m2 of floor area.</summary>
    Private Function SimLines(ByVal r As CaseResult, ByVal title As String, ByVal weather As String) As List(Of String)
        Dim l As New List(Of String) From {"SBEM stand-in simulation results," & title, "Floor area (m2)," & F(r.Area), "Weather," & Csv(weather), "",
            "REPORT- Energy consumption by End Uses (kWh/m2): ",
            ",Delivered energy per m2 of floor area; equipment is unregulated and not in TOTAL",
            "MONTH,HEATING,COOLING,AUXILIARY,LIGHTING,HOT WATER,TOTAL,,EQUIPMENT", ",kWh/m2,kWh/m2,kWh/m2,kWh/m2,kWh/m2,kWh/m2,,kWh/m2", ","}
        For m As Integer = 0 To 11
            Dim t As Double = 0
            Dim row As New StringBuilder(Months(m))
            For u As Integer = 0 To 4
                row.Append("," & F(r.PerM2(r.EndUse(m, u))))
                t += r.EndUse(m, u)
            Next
            l.Add(row.ToString() & "," & F(r.PerM2(t)) & ",," & F(r.PerM2(r.EndUse(m, 5))))
        Next
        l.Add("")
        l.Add("REPORT- Energy consumption by Fuel Type (kWh/m2): PROJECT")
        l.Add(",Delivered energy of the regulated end uses per m2; renewable electricity is subtracted from grid electricity")
        l.Add("MONTH," & String.Join(",", Fuels.Names))
        l.Add(",kWh/m2,kWh/m2,kWh/m2,kWh/m2,kWh/m2,kWh/m2,kWh/m2,kWh/m2,kWh/m2,kWh/m2,kWh/m2")
        l.Add(",")
        Dim total(10) As Double
        For m As Integer = 0 To 11
            Dim row As New StringBuilder(Months(m))
            For fu As Integer = 0 To 10
                row.Append("," & F(r.PerM2(r.Fuel(m, fu))))
                total(fu) += r.PerM2(r.Fuel(m, fu))
            Next
            l.Add(row.ToString())
        Next
        Dim totalRow As New StringBuilder("TOTAL"), factorRow As New StringBuilder("kgCO2/kWh"), co2Row As New StringBuilder("kgCO2/m2")
        For fu As Integer = 0 To 10
            totalRow.Append("," & F(total(fu)))
            factorRow.Append("," & r.Co2Factor(fu).ToString("0.###", CultureInfo.InvariantCulture))
            co2Row.Append("," & F(total(fu) * r.Co2Factor(fu)))
        Next
        l.Add(totalRow.ToString())
        l.Add(factorRow.ToString())
        l.Add(co2Row.ToString() & "," & F(r.Emission()))
        Return l
    End Function

    ''' <summary>One block per hot water generator; the data row is at header + 4.</summary>
    Private Function HwsLines(ByVal r As CaseResult) As List(Of String)
        Dim l As New List(Of String)
        For Each h As HwsResult In r.Hws
            l.Add("REPORT- Details of Storage System and Secondary Circulation for HWS:")
            l.Add(",HWS," & Csv(h.Name))
            l.Add(",Store system,HWS ID,Store volume (l),Standing loss (kWh/day),HWS name,Secondary circulation,Circulation loss (kWh/day),Pump power (kW),Loop length (m)")
            l.Add(",")
            l.Add(YesNo(h.Store) & "," & h.Id & "," & F(h.Volume) & "," & F(h.StandingLoss) & "," & Csv(h.Name) & "," & YesNo(h.Circulation) & "," & F(h.CircLoss) & "," & h.PumpKw.ToString("0.###", CultureInfo.InvariantCulture) & "," & F(h.LoopLength))
            l.Add("")
        Next
        If l.Count = 0 Then l.Add("No hot water generator in the input.")
        Return l
    End Function

    Private Function OvhLines(ByVal r As CaseResult) As List(Of String)
        Dim l As New List(Of String) From {"REPORT- Details of Overheating Risk:", ",July daytime gains against the heat taken away at 5 K above outside with purge ventilation (cooled zones: low)",
            ",ZONE name, ZONE iSBEM ID,Overheating risk", ",Name, ID,Level ID, Level text"}
        For Each z As String() In r.Overheating
            l.Add("," & z(0) & "," & z(1) & "," & Csv(z(2)) & "," & z(3) & ",")
        Next
        Return l
    End Function

    ''' <summary>Zones with their area and envelope, for the data reflection reports.</summary>
    Private Function ZoneLines(ByVal inp As InpFile) As List(Of String)
        Dim l As New List(Of String)
        For Each z As InpObject In inp.OfType("ZONE")
            Dim walls As Integer = 0, windows As Double = 0
            For Each s As InpObject In z.Children
                If s.Type = "WALL" Then walls += 1
                For Each o As InpObject In s.Children
                    If o.Type = "WINDOW" Then windows += o.Num("AREA", 0)
                Next
            Next
            l.Add("Zone " & z.Name & ": " & z.Str("ACTIVITY-NAME") & ", " & F(z.Num("AREA", 0)) & " m2 x " & F(z.Num("HEIGHT", 0)) & " m, " & walls & " surfaces, " & F(windows) & " m2 of windows, HVAC " & If(z.Parent Is Nothing, "none", z.Parent.Name))
        Next
        Return l
    End Function

    Private Function Html(ByVal title As String, ByVal lines As IEnumerable(Of String)) As List(Of String)
        Dim l As New List(Of String) From {"<html><head><title>" & Net.WebUtility.HtmlEncode(title) & "</title></head><body>", "<h1>" & Net.WebUtility.HtmlEncode(title) & "</h1>"}
        For Each t As String In lines : l.Add("<p>" & Net.WebUtility.HtmlEncode(t) & "</p>") : Next
        l.Add("</body></html>")
        Return l
    End Function

End Module
