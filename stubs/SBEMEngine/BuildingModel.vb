' Stand-in for the calculation engine (SBEM): a plain monthly heat balance, not the real method.
' For each zone of the input file and each month:
'   losses   = (fabric U x A x adjacency factor + thermal bridges + infiltration from Q50
'               + ventilation for the activity, less heat recovery) x (set point - outside) x hours
'   gains    = people, equipment and lighting over the occupied hours + sun through the windows
'              (glazed area x g x transmission factor x irradiance for the orientation)
'   heating  = losses - utilised gains, divided by the HVAC system's seasonal efficiency
'   cooling  = daytime gains - utilised daytime losses, divided by the cooling SEER (cooled systems)
'   auxiliary = fans (SFP x air flow) and pumps; lighting from lux, lamp efficacy and controls;
'   hot water = activity demand + store and circulation losses - solar, divided by the generator's
'              efficiency; photovoltaics and wind turbines are subtracted from grid electricity.
' Fuels turn into CO2 and primary energy with the factors below (district heating takes DH-CO2F and
' DH-PRIMF from the input). The notional, reference and typical buildings are the same zones with
' the values of a CaseSpec in place of the actual ones; recommendations use a CaseSpec that only
' improves on the actual values. All figures come from the input: change the building and they change.

Friend Module Fuels

    Public ReadOnly Names As String() = {"NATURAL GAS", "LPG", "BIOGAS", "OIL", "COAL", "ANTHRACITE", "SMOKELESS FUEL", "DUAL FUEL", "BIOMASS", "GRID ELECTRICITY", "DISTRICT HEATING"}
    ' kgCO2 and primary energy per kWh delivered, in the order of Names (rounded, stand-in values).
    Public ReadOnly Co2 As Double() = {0.22, 0.24, 0.1, 0.32, 0.4, 0.4, 0.43, 0.23, 0.04, 0.52, 0.29}
    Public ReadOnly Primary As Double() = {1.2, 1.2, 1.1, 1.2, 1.1, 1.1, 1.3, 1.1, 1.05, 3.0, 1.2}
    ' pounds per kWh delivered, for the payback of recommendations
    Public ReadOnly Price As Double() = {0.05, 0.07, 0.06, 0.06, 0.05, 0.05, 0.05, 0.05, 0.05, 0.15, 0.06}
    Public Const ELECTRICITY As Integer = 9
    Public Const DISTRICT As Integer = 10

    ''' <summary>The column of a FUEL-TYPE text (the names come from the reference database).</summary>
    Public Function Index(ByVal fuel As String) As Integer
        Dim f As String = fuel.ToLowerInvariant()
        If f.Contains("lpg") Then Return 1
        If f.Contains("biogas") Then Return 2
        If f.Contains("district") OrElse f.Contains("waste heat") OrElse f.Contains("network") Then Return DISTRICT
        If f.Contains("electric") Then Return ELECTRICITY
        If f.Contains("gas") Then Return 0
        If f.Contains("oil") Then Return 3
        If f.Contains("anthracite") Then Return 5
        If f.Contains("smokeless") Then Return 6
        If f.Contains("dual") Then Return 7
        If f.Contains("coal") Then Return 4
        If f.Contains("bio") OrElse f.Contains("wood") Then Return 8
        Return If(f = "", ELECTRICITY, 0)
    End Function

End Module

''' <summary>Monthly outside temperature (C) and solar irradiance on the horizontal (kWh/m2).</summary>
Friend Class Weather

    Private Shared ReadOnly BaseT As Double() = {4.5, 5, 7, 9, 12.5, 15.5, 17.5, 17, 14.5, 11, 7.5, 5}
    Private Shared ReadOnly BaseSun As Double() = {20, 35, 70, 110, 145, 150, 150, 125, 90, 55, 25, 15}
    Public Shared ReadOnly Days As Integer() = {31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
    Public ReadOnly T(11) As Double
    Public ReadOnly Sun(11) As Double

    ''' <summary>The WEATHER code shifts the profile: warmer in the south, colder and darker in the north.</summary>
    Public Sub New(ByVal code As String)
        Dim c As String = code.ToUpperInvariant()
        Dim dt As Double = 0, sunF As Double = 1
        For Each k As String In {"JER", "GUE", "PLY", "SOU", "LON", "CAR", "BRI"}
            If c.Contains(k) Then dt = 1.0 : sunF = 1.08
        Next
        For Each k As String In {"NEW", "BEL", "EDI", "GLA", "ABE", "INV", "LER", "SCO"}
            If c.Contains(k) Then dt = -1.3 : sunF = 0.88
        Next
        For m As Integer = 0 To 11
            T(m) = BaseT(m) + dt
            Sun(m) = BaseSun(m) * sunF
        Next
    End Sub

    ''' <summary>Irradiance on a surface relative to the horizontal, by ORIENTATION text.</summary>
    Public Shared Function Facing(ByVal orientation As String) As Double
        Select Case orientation.ToUpperInvariant()
            Case "HORIZONTAL" : Return 1.0
            Case "SOUTH" : Return 0.8
            Case "SOUTH-EAST", "SOUTH-WEST" : Return 0.7
            Case "EAST", "WEST" : Return 0.55
            Case "NORTH-EAST", "NORTH-WEST" : Return 0.4
            Case Else : Return 0.3
        End Select
    End Function

End Class

''' <summary>Use of a zone, from words in its ACTIVITY-NAME (the names come from the database).</summary>
Friend Class Activity

    Public Hours As Double = 2600    ' occupied hours a year
    Public People As Double = 6      ' W/m2 while occupied
    Public Equip As Double = 9       ' W/m2 while occupied (unregulated)
    Public Lux As Double = 400
    Public Air As Double = 1.0       ' fresh air, l/s per m2
    Public Dhw As Double = 4         ' hot water, kWh per m2 a year

    Public Shared Function ForName(ByVal name As String) As Activity
        Dim n As String = name.ToLowerInvariant()
        Dim a As New Activity
        If Has(n, "storage", "store", "warehouse", "plant") Then
            a.People = 1 : a.Equip = 1 : a.Lux = 150 : a.Air = 0.3 : a.Dhw = 0
        ElseIf Has(n, "circulation", "corridor", "stair", "lobby") Then
            a.People = 2 : a.Equip = 1 : a.Lux = 150 : a.Air = 0.5 : a.Dhw = 0
        ElseIf Has(n, "toilet", "changing", "shower", "wash") Then
            a.People = 2 : a.Equip = 1 : a.Lux = 200 : a.Air = 1.5 : a.Dhw = 25
        ElseIf Has(n, "kitchen", "food", "restaurant", "canteen", "cafe") Then
            a.People = 10 : a.Equip = 25 : a.Air = 2.5 : a.Dhw = 15 : a.Hours = 3000
        ElseIf Has(n, "bedroom", "ward", "residential", "hotel", "dormitor") Then
            a.Hours = 5000 : a.People = 3 : a.Equip = 3 : a.Lux = 150 : a.Air = 0.8 : a.Dhw = 12
        ElseIf Has(n, "retail", "sales", "shop") Then
            a.Hours = 3500 : a.People = 5 : a.Equip = 4 : a.Lux = 600
        ElseIf Has(n, "class", "teaching", "lecture", "hall", "sport") Then
            a.Hours = 2000 : a.People = 12 : a.Equip = 4 : a.Lux = 300 : a.Air = 1.5
        End If
        Return a
    End Function

    Private Shared Function Has(ByVal text As String, ParamArray words As String()) As Boolean
        For Each w As String In words
            If text.Contains(w) Then Return True
        Next
        Return False
    End Function

End Class

''' <summary>
''' The values that replace (or, with Improve, improve on) the actual building's for one case. A
''' negative number or "" keeps the actual value.
''' </summary>
Friend Class CaseSpec
    Public Name As String = "actual"
    Public Improve As Boolean
    Public UWall As Double = -1, URoof As Double = -1, UFloor As Double = -1, UWindow As Double = -1, UDoor As Double = -1
    Public GWindow As Double = -1, Q50 As Double = -1, Sfp As Double = -1, HeatRecovery As Double = -1
    Public HeatEff As Double = -1, CoolEff As Double = -1, DhwEff As Double = -1
    Public LightEfficacy As Double = -1, LightControl As Double = -1
    Public HeatFuel As String = ""
    ''' <summary>Thermal bridges, hot water store and circulation losses, solar water heating and renewables.</summary>
    Public KeepExtras As Boolean = True

    Public Shared Function Make(ByVal name As String, ByVal wall As Double, ByVal roof As Double, ByVal floor As Double, ByVal window As Double, ByVal door As Double, ByVal g As Double, ByVal q50 As Double, ByVal heat As Double, ByVal cool As Double, ByVal dhw As Double, ByVal lumens As Double, ByVal control As Double, ByVal sfp As Double, ByVal hr As Double) As CaseSpec
        Return New CaseSpec With {.Name = name, .UWall = wall, .URoof = roof, .UFloor = floor, .UWindow = window, .UDoor = door, .GWindow = g, .Q50 = q50,
            .HeatEff = heat, .CoolEff = cool, .DhwEff = dhw, .LightEfficacy = lumens, .LightControl = control, .Sfp = sfp, .HeatRecovery = hr,
            .HeatFuel = "Natural Gas", .KeepExtras = False}
    End Function

    ' Comparison buildings: same zones, activities, areas and HVAC coverage as the actual one.
    Public Shared ReadOnly Notional As CaseSpec = Make("notional", 0.26, 0.18, 0.22, 1.6, 2.2, 0.4, 3, 0.86, 3.6, 0.86, 60, 0.9, 1.8, 0.7)
    Public Shared ReadOnly Reference As CaseSpec = Make("reference", 0.35, 0.25, 0.25, 2.2, 3.0, 0.72, 10, 0.73, 2.25, 0.73, 45, 1, 2.2, 0)
    Public Shared ReadOnly Typical As CaseSpec = Make("typical", 0.6, 0.5, 0.5, 3.3, 3.5, 0.72, 15, 0.65, 1.8, 0.65, 30, 1, 3.0, 0)

    ''' <summary>The value used: the spec's, the actual one, or (Improve) the better of the two.</summary>
    Public Function Pick(ByVal actual As Double, ByVal specValue As Double, ByVal lowerIsBetter As Boolean) As Double
        If specValue < 0 Then Return actual
        If Not Improve Then Return specValue
        Return If(lowerIsBetter, Math.Min(actual, specValue), Math.Max(actual, specValue))
    End Function
End Class

Friend Class HwsResult
    Public Id As String, Name As String
    Public Store As Boolean, Circulation As Boolean, Solar As Boolean
    Public Volume As Double, StandingLoss As Double, CircLoss As Double, PumpKw As Double, LoopLength As Double
End Class

Friend Class CaseResult
    Public Area As Double
    ''' <summary>kWh per month and end use: 0 heating, 1 cooling, 2 auxiliary, 3 lighting, 4 hot water, 5 equipment.</summary>
    Public ReadOnly EndUse(11, 5) As Double
    ''' <summary>kWh per month and fuel (Fuels.Names) for the regulated end uses, renewables subtracted.</summary>
    Public ReadOnly Fuel(11, 10) As Double
    Public Renewables As Double
    Public ReadOnly Hws As New List(Of HwsResult)
    Public ReadOnly Overheating As New List(Of String())   ' zone id, level id, zone name, level text
    Public Co2Factor As Double() = CType(Fuels.Co2.Clone(), Double())
    Public PrimaryFactor As Double() = CType(Fuels.Primary.Clone(), Double())

    Public Function PerM2(ByVal kWh As Double) As Double
        Return If(Area > 0, kWh / Area, 0)
    End Function

    Public Function EndUseYear(ByVal use As Integer) As Double
        Dim s As Double = 0
        For m As Integer = 0 To 11 : s += EndUse(m, use) : Next
        Return s
    End Function

    Public Function FuelYear(ByVal f As Integer) As Double
        Dim s As Double = 0
        For m As Integer = 0 To 11 : s += Fuel(m, f) : Next
        Return s
    End Function

    ''' <summary>Regulated delivered energy, kWh/m2 a year (heating, cooling, auxiliary, lighting, hot water).</summary>
    Public Function Delivered() As Double
        Return PerM2(EndUseYear(0) + EndUseYear(1) + EndUseYear(2) + EndUseYear(3) + EndUseYear(4) - Renewables)
    End Function

    ''' <summary>kgCO2/m2 a year of the regulated uses: the building emission rate.</summary>
    Public Function Emission() As Double
        Dim s As Double = 0
        For f As Integer = 0 To 10 : s += FuelYear(f) * Co2Factor(f) : Next
        Return PerM2(s)
    End Function

    Public Function PrimaryEnergy() As Double
        Dim s As Double = 0
        For f As Integer = 0 To 10 : s += FuelYear(f) * PrimaryFactor(f) : Next
        Return PerM2(s)
    End Function

    ''' <summary>Share of the regulated delivered energy covered by on-site renewables.</summary>
    Public Function Lzc() As Double
        Dim total As Double = Delivered() + PerM2(Renewables)
        Return If(total > 0, PerM2(Renewables) / total, 0)
    End Function
End Class

Friend Module BuildingModel

    Private Const UTILISATION_EXPONENT As Double = 3

    ''' <summary>Share of gains (or losses) that is useful, from their ratio to the losses (or gains).</summary>
    Private Function Utilisation(ByVal ratio As Double) As Double
        If ratio <= 0 Then Return 1
        If Math.Abs(ratio - 1) < 0.0001 Then Return UTILISATION_EXPONENT / (UTILISATION_EXPONENT + 1)
        Return (1 - Math.Pow(ratio, UTILISATION_EXPONENT)) / (1 - Math.Pow(ratio, UTILISATION_EXPONENT + 1))
    End Function

    ''' <summary>Heat-loss weighting of a surface by the space on its other side (WALL TYPE).</summary>
    Private Function AdjacencyFactor(ByVal type As String) As Double
        Dim t As String = type.ToLowerInvariant()
        If t.StartsWith("exterior") Then Return 1
        If t.StartsWith("strongly") Then Return 0.9
        If t.StartsWith("unheated") Then Return 0.5
        If t.StartsWith("underground") Then Return 0.4
        Return 0
    End Function

    ''' <summary>U-value of a CONSTRUCTION reference, 2.0 (with a warning) when it is not in the file.</summary>
    Private Function ConstructionU(ByVal inp As InpFile, ByVal ref As String, ByVal msg As Messages) As Double
        Dim c As InpObject = inp.Find("CONSTRUCTION", ref)
        If c Is Nothing OrElse Not c.Has("U-VALUE") Then
            msg.Warn("Construction """ & ref & """ is not defined; a U-value of 2.0 W/m2K is used.")
            Return 2.0
        End If
        Return c.Num("U-VALUE", 2.0)
    End Function

    Public Function Calculate(ByVal inp As InpFile, ByVal spec As CaseSpec, ByVal msg As Messages) As CaseResult
        Dim r As New CaseResult
        Dim gen As InpObject = inp.First("GENERAL")
        Dim w As New Weather(gen.Str("WEATHER"))
        r.Co2Factor(Fuels.DISTRICT) = gen.Num("DH-CO2F", r.Co2Factor(Fuels.DISTRICT))
        r.PrimaryFactor(Fuels.DISTRICT) = gen.Num("DH-PRIMF", r.PrimaryFactor(Fuels.DISTRICT))
        Dim dhwDemand As New Dictionary(Of InpObject, Double())
        Dim noGenerator(11) As Double

        For Each z As InpObject In inp.OfType("ZONE")
            Dim mult As Double = z.Num("MULTIPLIER", 1)
            Dim area As Double = z.Num("AREA", 0) * mult
            r.Area += area
            Dim act As Activity = Activity.ForName(z.Str("ACTIVITY-NAME"))
            Dim hvac As InpObject = z.Parent
            Dim heated As Boolean = hvac IsNot Nothing AndAlso Not hvac.Str("TYPE").ToUpperInvariant().Contains("NO HEATING")
            Dim cooled As Boolean = heated AndAlso (hvac.Has("COOL-SSEER") OrElse hvac.Has("COOL-GEN-SEER") OrElse hvac.Has("COOL-GEN-EER"))

            ' Fabric, exposed area and window solar apertures
            Dim hFabric As Double = 0, exposed As Double = 0, aperture As Double = 0
            For Each s As InpObject In z.Children
                If s.Type.EndsWith("-TM-BRIDGE") Then
                    If spec.KeepExtras Then hFabric += s.Num("PSI", 0) * s.Num("L", 0) * s.Num("MULTIPLIER", 1) * mult
                    Continue For
                End If
                If s.Type <> "WALL" Then Continue For
                Dim b As Double = AdjacencyFactor(s.Str("TYPE"))
                Dim gross As Double = s.Num("AREA", 0) * s.Num("MULTIPLIER", 1) * mult
                If b >= 0.4 Then exposed += gross
                Dim net As Double = gross
                Dim env As String = s.Str("TYPE-ENV").ToLowerInvariant()
                Dim facing As Double = If(env = "roof" AndAlso s.Num("PITCH", 0) < 60, 1.0, Weather.Facing(s.Str("ORIENTATION")))
                For Each o As InpObject In s.Children
                    Dim oa As Double = o.Num("AREA", 0) * o.Num("MULTIPLIER", 1) * mult
                    net -= oa
                    If o.Type = "DOOR" Then
                        hFabric += b * oa * spec.Pick(ConstructionU(inp, o.Str("CONSTRUCTION"), msg), spec.UDoor, True)
                    Else
                        Dim glass As InpObject = inp.Find("GLASS", o.Str("GLASS"))
                        If glass Is Nothing Then msg.Warn("Glass """ & o.Str("GLASS") & """ is not defined; U-value 5.7 and g-value 0.85 are used.")
                        Dim u As Double = If(glass Is Nothing, 5.7, glass.Num("U-VALUE", 5.7))
                        Dim g As Double = If(glass Is Nothing, 0.85, glass.Num("TOT-SOL-TRANS", 0.85))
                        hFabric += b * oa * spec.Pick(u, spec.UWindow, True)
                        aperture += oa * (1 - o.Num("FRAME-FACTOR", 0.1)) * spec.Pick(g, spec.GWindow, True) * o.Num("SHADING-FACTOR", 1) * facing
                    End If
                Next
                Dim uWall As Double = ConstructionU(inp, s.Str("CONSTRUCTION"), msg)
                If env = "roof" Then
                    uWall = spec.Pick(uWall, spec.URoof, True)
                ElseIf env = "wall" Then
                    uWall = spec.Pick(uWall, spec.UWall, True)
                Else
                    uWall = spec.Pick(uWall, spec.UFloor, True)
                End If
                hFabric += b * Math.Max(0, net) * uWall
            Next

            ' Air: infiltration (n50 / 20 rule) and ventilation for the activity
            Dim hInf As Double = 0.33 * spec.Pick(z.Num("Q50-INF", 10), spec.Q50, True) * exposed / 20
            Dim mechanical As Boolean = z.Str("Q-V-TYPE").ToUpperInvariant().StartsWith("MECH")
            Dim flow As Double = act.Air * area
            Dim hr As Double = If(mechanical, spec.Pick(z.Num("HEAT-REC-SEFF", 0), spec.HeatRecovery, False), 0)
            Dim hVent As Double = 1.2 * flow * (1 - Math.Min(0.95, hr))
            Dim sfpActual As Double = If(hvac IsNot Nothing AndAlso z.Str("VENT-ZONE-HVAC").ToUpperInvariant() = "HVAC" AndAlso hvac.Has("SFP"), hvac.Num("SFP", 2), z.Num("VENT-SFP", 2))
            Dim sfp As Double = If(mechanical, spec.Pick(sfpActual, spec.Sfp, True), 0)

            ' Lighting: W/m2 from lux and efficacy (lumens per circuit watt, 0.6 utilisation)
            Dim lux As Double = z.Num("LIGHT-LUX-DESIGN", act.Lux)
            Dim efficacy As Double = 40
            Select Case z.Str("LIGHT-CASE").ToUpperInvariant()
                Case "CHOSEN" : efficacy = z.Num("LAMP-BALLAST-EFF", 40)
                Case "DESIGN" : If z.Num("LIGHT-ACT-WATT", 0) > 0 AndAlso area > 0 Then efficacy = lux * area / (0.6 * z.Num("LIGHT-ACT-WATT", 0) * mult)
            End Select
            efficacy = Math.Max(5, spec.Pick(efficacy, spec.LightEfficacy, False))
            Dim lightW As Double = lux / (efficacy * 0.6)
            Dim control As Double = 1
            Select Case z.Str("LIGHT-CONTROL").ToUpperInvariant()
                Case "PHOTOELECTRIC", "BOTH" : control = 0.8
                Case "MANUAL" : control = 0.95
            End Select
            If z.Str("LIGHT-OCC-SENS-T").ToUpperInvariant() <> "NONE" AndAlso z.Has("LIGHT-OCC-SENS-T") Then control *= 0.85
            control = spec.Pick(control, spec.LightControl, True)
            Dim parasitic As Double = If(spec.KeepExtras, z.Num("LIGHT-PARAS-PW", 0) + z.Num("LIGHT-PARAS-PW-OCC", 0), 0)

            ' HVAC efficiencies and fuels
            Dim heatEff As Double = 0.75, coolEff As Double = 2.0
            Dim heatFuel As Integer = 0, coolFuel As Integer = Fuels.ELECTRICITY
            If heated Then
                heatEff = If(hvac.Has("HEAT-SSEFF"), hvac.Num("HEAT-SSEFF", 0.75), hvac.Num("HEAT-GEN-SEFF", 0.83) * 0.9)
                heatFuel = Fuels.Index(hvac.Str("FUEL-TYPE"))
                If hvac.Has("COOL-SSEER") Then
                    coolEff = hvac.Num("COOL-SSEER", 2)
                ElseIf hvac.Has("COOL-GEN-SEER") Then
                    coolEff = hvac.Num("COOL-GEN-SEER", 2.5) * 0.8
                Else
                    coolEff = hvac.Num("COOL-GEN-EER", 2.5) * 0.7
                End If
                If hvac.Has("FUEL-TYPE-COOL") Then coolFuel = Fuels.Index(hvac.Str("FUEL-TYPE-COOL"))
            End If
            heatEff = Math.Max(0.1, spec.Pick(heatEff, spec.HeatEff, False))
            coolEff = Math.Min(10, Math.Max(0.1, spec.Pick(coolEff, spec.CoolEff, False)))
            heatFuel = PickFuel(heatFuel, spec)

            Dim dhwGen As InpObject = inp.Find("DHW-GENERATOR", z.Str("DHW-GENERATOR"))
            Dim occupied As Double = act.Hours / 8760
            Dim setPoint As Double = 13 + 7 * Math.Min(1, 1.5 * occupied)
            Dim julyGain As Double = 0, julyLoss As Double = 0
            For m As Integer = 0 To 11
                Dim hours As Double = 24 * Weather.Days(m)
                Dim occH As Double = act.Hours * Weather.Days(m) / 365
                Dim internal As Double = (act.People + act.Equip + lightW * control) * area * occH / 1000
                Dim solar As Double = aperture * w.Sun(m)
                Dim loss As Double = (hFabric + hInf + hVent * occupied) * Math.Max(0, setPoint - w.T(m)) * hours / 1000
                Dim heat As Double = 0, cool As Double = 0
                If heated AndAlso loss > 0 Then heat = Math.Max(0, loss - Utilisation((internal + solar) / loss) * (internal + solar))
                Dim dayGain As Double = internal + 0.7 * solar
                Dim dayLoss As Double = (hFabric + hInf + hVent) * (24 - (w.T(m) + 3)) * occH / 1000
                If m = 6 Then julyGain = dayGain : julyLoss = (hFabric + hInf + 3 * hVent) * 5 * occH / 1000
                If cooled AndAlso dayGain > 0 Then cool = If(dayLoss <= 0, dayGain - dayLoss, Math.Max(0, dayGain - Utilisation(dayLoss / dayGain) * dayLoss))
                Dim aux As Double = (sfp * flow * occH + If(heated, 0.3 * area * occH, 0)) / 1000
                Dim light As Double = (lightW * control * area * occH + parasitic * area * hours) / 1000
                Add(r, m, 0, heatFuel, heat / heatEff)
                Add(r, m, 1, coolFuel, cool / coolEff)
                Add(r, m, 2, Fuels.ELECTRICITY, aux)
                Add(r, m, 3, Fuels.ELECTRICITY, light)
                r.EndUse(m, 5) += act.Equip * area * occH / 1000
                Dim demand As Double = act.Dhw * area * Weather.Days(m) / 365
                If dhwGen Is Nothing Then
                    If demand > 0 Then msg.Note("Zone """ & z.Name & """ names no known hot water generator; its hot water is taken as direct electric.")
                    noGenerator(m) += demand
                Else
                    If Not dhwDemand.ContainsKey(dhwGen) Then dhwDemand(dhwGen) = New Double(11) {}
                    dhwDemand(dhwGen)(m) += demand
                End If
            Next

            ' Overheating risk: July daytime gains against what 5 K above outside can take away,
            ' with windows opened to three times the activity's ventilation
            Dim level As Integer = 1
            If Not cooled AndAlso julyLoss > 0 Then level = If(julyGain < julyLoss, 1, If(julyGain < 2 * julyLoss, 2, 3))
            r.Overheating.Add({z.Str("ISBEM-ID"), level.ToString(), z.Name, {"Low", "Medium", "High"}(level - 1)})
        Next

        HotWater(inp, spec, w, r, dhwDemand, noGenerator, msg)
        If spec.KeepExtras Then Renewables(inp, w, r)
        Return r
    End Function

    Private Sub Add(ByVal r As CaseResult, ByVal m As Integer, ByVal use As Integer, ByVal fuel As Integer, ByVal kWh As Double)
        r.EndUse(m, use) += kWh
        r.Fuel(m, fuel) += kWh
    End Sub

    ''' <summary>The spec's fuel in place of the actual one (Improve: only in place of oil and solid fuels).</summary>
    Private Function PickFuel(ByVal actual As Integer, ByVal spec As CaseSpec) As Integer
        If spec.HeatFuel = "" Then Return actual
        If spec.Improve AndAlso Not (actual >= 3 AndAlso actual <= 7) Then Return actual
        Return Fuels.Index(spec.HeatFuel)
    End Function

    Private Sub HotWater(ByVal inp As InpFile, ByVal spec As CaseSpec, ByVal w As Weather, ByVal r As CaseResult, ByVal demand As Dictionary(Of InpObject, Double()), ByVal noGenerator As Double(), ByVal msg As Messages)
        For m As Integer = 0 To 11
            Add(r, m, 4, Fuels.ELECTRICITY, noGenerator(m))
        Next
        For Each g As InpObject In inp.OfType("DHW-GENERATOR")
            Dim d As Double() = If(demand.ContainsKey(g), demand(g), New Double(11) {})
            Dim eff As Double = If(g.Has("DHW-GEN-SEFF"), g.Num("DHW-GEN-SEFF", 0.8), g.Num("HVAC-SYSTEM-EFF", 0.8))
            eff = Math.Max(0.1, spec.Pick(eff, spec.DhwEff, False))
            Dim fuel As Integer = PickFuel(Fuels.Index(g.Str("FUEL-TYPE")), spec)
            Dim yearly As Double = 0
            For m As Integer = 0 To 11 : yearly += d(m) : Next
            Dim h As New HwsResult With {.Id = g.Str("ISBEM-ID"), .Name = g.Name, .Store = g.IsYes("STORE-SYSTEM"), .Circulation = g.IsYes("SEC-CIRCULATION")}
            If h.Store Then
                ' store volume: given, or one day of demand at 50 K rise (0.058 kWh per litre)
                h.Volume = g.Num("STORE-VOL", Math.Max(50, yearly / 365 / 0.058))
                Dim thick As Double = g.Num("STORE-INSULAT-THICK", 0)
                Dim perLitre As Double = If(g.Str("STORE-INSULAT-TYPE").ToLowerInvariant().StartsWith("uninsulated") OrElse thick <= 0, 0.05, 0.015 * 50 / (thick + 25))
                h.StandingLoss = g.Num("STORE-LOSS", perLitre * h.Volume)
            End If
            If h.Circulation Then
                h.LoopLength = g.Num("SEC-LOOP-LENGTH", 20)
                Dim hoursPerDay As Double = If(g.IsYes("SEC-CIRC-TS"), 12, 24)
                h.CircLoss = g.Num("SEC-CIRC-LOSS/M", 15) * h.LoopLength * hoursPerDay / 1000
                h.PumpKw = g.Num("SEC-PUMP-POWER", 0.05)
            End If
            h.Solar = g.Children.Count > 0
            r.Hws.Add(h)
            For m As Integer = 0 To 11
                Dim need As Double = d(m)
                If spec.KeepExtras Then
                    need += (h.StandingLoss + h.CircLoss) * Weather.Days(m)
                    Dim sun As Double = 0
                    For Each s As InpObject In g.Children
                        sun += s.Num("AREA", 0) * s.Num("MULTIPLIER", 1) * 0.45 * w.Sun(m) * Weather.Facing(s.Str("SES-ORIENTATION"))
                    Next
                    need -= Math.Min(sun, 0.6 * need)
                    Add(r, m, 2, Fuels.ELECTRICITY, h.PumpKw * If(g.IsYes("SEC-CIRC-TS"), 12, 24) * Weather.Days(m))
                End If
                Add(r, m, 4, fuel, need / eff)
            Next
        Next
    End Sub

    ''' <summary>Photovoltaics (kWp x 800 kWh a year, shaped by the sun) and wind (20% capacity factor).</summary>
    Private Sub Renewables(ByVal inp As InpFile, ByVal w As Weather, ByVal r As CaseResult)
        Dim sunYear As Double = 0
        For m As Integer = 0 To 11 : sunYear += w.Sun(m) : Next
        Dim windShape As Double() = {1.3, 1.2, 1.15, 1.0, 0.85, 0.75, 0.7, 0.75, 0.9, 1.05, 1.2, 1.15}
        For Each p As InpObject In inp.OfType("PVS")
            Dim kwp As Double = If(p.Has("KW-PEAK"), p.Num("KW-PEAK", 0), p.Num("AREA", 0) * 0.12) * p.Num("MULTIPLIER", 1)
            Dim shade As String = p.Str("OVERSHADE-TYPE").ToLowerInvariant()
            Dim shadeF As Double = If(shade.Contains("heavy"), 0.5, If(shade.Contains("significant"), 0.65, If(shade.Contains("modest"), 0.8, 1)))
            Dim facing As Double = Math.Min(1, Weather.Facing(p.Str("SES-ORIENTATION")) / 0.8)
            For m As Integer = 0 To 11
                Generated(r, m, kwp * 800 * facing * shadeF * w.Sun(m) / sunYear)
            Next
        Next
        For Each t As InpObject In inp.OfType("WIND-GENERATOR")
            Dim terrain As String = t.Str("TERRAIN-TYPE").ToLowerInvariant()
            Dim terrainF As Double = If(terrain.Contains("suburban"), 0.7, If(terrain.Contains("urban"), 0.5, 1))
            For m As Integer = 0 To 11
                Generated(r, m, t.Num("POWER", 0) * t.Num("MULTIPLIER", 1) * 24 * Weather.Days(m) * 0.2 * terrainF * windShape(m))
            Next
        Next
    End Sub

    Private Sub Generated(ByVal r As CaseResult, ByVal m As Integer, ByVal kWh As Double)
        r.Renewables += kWh
        r.Fuel(m, Fuels.ELECTRICITY) -= kWh
    End Sub

End Module
