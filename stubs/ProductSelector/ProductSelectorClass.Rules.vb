' A stand-in for the outside COM selection engine (DRADEVOProductSelector): its rating rules.
' Each model is rated from its figures in the range file with plain proportional rules:
' capacity = rated capacity / rating TD x the TD at the requested conditions x correction factors.

Imports System.Text.RegularExpressions

Namespace DRADEVOProductSelector

    ''' <summary>One result row: its field values by name and its notes.</summary>
    Friend Class ResultRow
        Public ReadOnly Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Notes As New List(Of String)
        Public Score As Double

        Default Public Property Item(ByVal name As String) As Object
            Get
                Dim value As Object = Nothing
                Values.TryGetValue(name, value)
                Return value
            End Get
            Set(ByVal value As Object)
                Values(name) = value
            End Set
        End Property

        Public Function Number(ByVal name As String) As Double
            Return Convert.ToDouble(Item(name), CultureInfo.InvariantCulture)
        End Function
    End Class

    Partial Public Class ProductSelectorClass

        ''' <summary>Heat carried by air per m3/s per K, in kW (1.2 kg/m3 x 1.005 kJ/kg K).</summary>
        Private Const AirHeat As Double = 1.206

        ''' <summary>The requested conditions, checked and completed before any model is rated.</summary>
        Private Class Conditions
            Public Duty, TD, EvapTemp, Ambient, FluidIn, FluidOut, FlowRate As Double
            Public RefrigerantFactor As Double = 1
            Public Glide, SatTdc As Double
            Public MidTD As Boolean
            Public NetDuty As Boolean
            Public CirculationFactor As Double = 1
            Public FinSpacing As Double
            Public HotGasFactor As Double = 1
            Public HotGasTemp As Double
            Public SubcoolingFactor As Double = 1
            Public Fluid As FluidData
            Public AltitudeFactor As Double = 1
            Public MaterialTransfer As Double = 1
            Public MaterialPrice As Double = 1
            Public NoiseLimit As Double
            Public NoisePower As Boolean
            Public NoiseDistance As Double = 10
            Public PressureDropLimit As Double = 100
            Public Volts As Double = 400
            Public Phases As Integer = 3
        End Class

        Private Function SelectRows() As List(Of ResultRow)
            If Not {"cool", "cond", "dryc", "glyc"}.Contains(ProductType) Then
                Throw New SelectionException(1, "Unknown product type '" & ProductType & "'.")
            End If
            For Each pair As KeyValuePair(Of String, Object) In _Requirements
                Log(2, String.Format("Requirement {0} = {1}", pair.Key, Convert.ToString(pair.Value, CultureInfo.InvariantCulture)))
            Next

            Dim ranges As List(Of RangeFile) = RangeFile.Load(DataPath, ProductType)
            If ranges.Count = 0 Then Throw New SelectionException(3, "No range data for '" & ProductType & "' was found under " & DataPath)

            Dim c As Conditions = Prepare()
            Dim rows As New List(Of ResultRow)
            For Each range As RangeFile In ranges
                If Not RangeWanted(range) Then Continue For
                For Each model As String In range.Models
                    If Not MatchesFilter(model, ReqText("ModelNameFilter")) Then
                        Log(3, model & ": left out by the model name filter")
                        Continue For
                    End If
                    Dim row As ResultRow = NewRow(range, model, c)
                    Dim reason As String
                    Select Case ProductType
                        Case "cool" : reason = RateCooler(range, model, c, row)
                        Case "cond" : reason = RateCondenser(range, model, c, row)
                        Case "dryc" : reason = RateDryCooler(range, model, c, row)
                        Case Else : reason = RateGlycolCooler(range, model, c, row)
                    End Select
                    If reason = "" AndAlso c.NoiseLimit > 0 AndAlso row.Number("noise") > c.NoiseLimit Then
                        reason = String.Format("noise {0:0} dB(A) above {1:0} dB(A)", row.Number("noise"), c.NoiseLimit)
                    End If
                    If reason = "" Then
                        If row.Number("surplus") > 50 Then row.Notes.Add(String.Format(CultureInfo.InvariantCulture, "Capacity {0:0} % above the duty.", row.Number("surplus")))
                        Log(3, String.Format("{0}: capacity {1:0.00} kW, fits", model, row.Number("capacity")))
                        rows.Add(row)
                    Else
                        Log(3, String.Format("{0}: capacity {1:0.00} kW, left out: {2}", model, If(row("capacity"), 0), reason))
                    End If
                Next
            Next

            OrderRows(rows)
            Return rows
        End Function

        ''' <summary>The range status filter (a comma list; empty takes all) and the range name filter.</summary>
        Private Function RangeWanted(ByVal range As RangeFile) As Boolean
            Dim statuses As String() = ReqText("RangeStatusFilter").Split(","c).Select(Function(s) s.Trim()).Where(Function(s) s <> "").ToArray()
            If statuses.Length > 0 AndAlso Not statuses.Contains(range.Status, StringComparer.OrdinalIgnoreCase) Then
                Log(2, String.Format("Range {0}: status {1} left out by the status filter", range.Name, range.Status))
                Return False
            End If
            If Not MatchesFilter(range.Name, ReqText("RangeNameFilter")) Then
                Log(2, String.Format("Range {0}: left out by the range name filter", range.Name))
                Return False
            End If
            Log(2, String.Format("Range {0} ({1}): {2} models", range.Name, range.Status, range.Models.Count))
            Return True
        End Function

        ''' <summary>
        ''' A comma list of wildcard patterns (* and ?, no case); "-pattern" leaves a name out. With
        ''' no pattern to take names in, every name not left out matches.
        ''' </summary>
        Private Shared Function MatchesFilter(ByVal name As String, ByVal filter As String) As Boolean
            Dim taken As Boolean = False
            Dim anyTaking As Boolean = False
            For Each word As String In filter.Split(","c)
                Dim pattern As String = word.Trim()
                If pattern = "" Then Continue For
                Dim leaveOut As Boolean = pattern.StartsWith("-")
                If leaveOut Then pattern = pattern.Substring(1)
                Dim isMatch As Boolean = Regex.IsMatch(name, "^" & Regex.Escape(pattern).Replace("\*", ".*").Replace("\?", ".") & "$", RegexOptions.IgnoreCase)
                If leaveOut Then
                    If isMatch Then Return False
                Else
                    anyTaking = True
                    taken = taken OrElse isMatch
                End If
            Next
            Return taken OrElse Not anyTaking
        End Function

#Region " Conditions "

        Private Function Prepare() As Conditions
            Dim c As New Conditions
            c.Duty = ReqNumber("Duty")
            c.Ambient = ReqNumber("Ambient")

            Dim material As String = ReqText("FinMatl").ToLowerInvariant()
            If material.StartsWith("cu") OrElse material.Contains("copper") Then
                c.MaterialTransfer = 1.05 : c.MaterialPrice = 1.25
            ElseIf material.Contains("epox") OrElse material.Contains("coat") Then
                c.MaterialTransfer = 0.97 : c.MaterialPrice = 1.1
            End If

            Dim supply As String = ReqText("ElecSupply")
            Dim volts As Match = Regex.Match(supply, "(\d{3})\s*V", RegexOptions.IgnoreCase)
            If volts.Success Then c.Volts = Double.Parse(volts.Groups(1).Value, CultureInfo.InvariantCulture)
            If Regex.IsMatch(supply, "(^|\D)1\s*(~|ph|/)", RegexOptions.IgnoreCase) Then c.Phases = 1

            ' Air density falls about 5 % for each 1000 m of altitude, and the air side with it.
            c.AltitudeFactor = Math.Max(0.5, 1 - 0.00005 * ReqNumber("Altitude"))

            If ReqNumber("Noise") > 0 Then c.NoiseLimit = ReqNumber("Noise") + ReqNumber("NoiseTolMax")
            c.NoisePower = ReqText("NoiseType").Equals("power", StringComparison.OrdinalIgnoreCase)
            c.NoiseDistance = ReqNumber("NoiseDistance", 10)
            If ReqText("NoiseDistanceUnit").StartsWith("f", StringComparison.OrdinalIgnoreCase) Then c.NoiseDistance *= 0.3048
            If c.NoiseDistance < 1 Then c.NoiseDistance = 1

            If ReqNumber("PressureDrop") > 0 Then c.PressureDropLimit = ReqNumber("PressureDrop")
            c.MidTD = ReqText("TDType").Equals("Mid", StringComparison.OrdinalIgnoreCase)

            Select Case ProductType
                Case "cool"
                    c.TD = ReqNumber("TD")
                    c.EvapTemp = ReqNumber("EvapTemp")
                    If c.Duty <= 0 Then Throw New SelectionException(10, "The duty must be greater than zero.")
                    If c.TD < 2 OrElse c.TD > 25 Then Throw New SelectionException(10, "The TD must be between 2 and 25 K.")
                    If c.EvapTemp < -50 OrElse c.EvapTemp > 15 Then Throw New SelectionException(10, "The evaporating temperature must be between -50 and 15 °C.")
                    ReadRefrigerant(c, "CoolFactor")
                    c.NetDuty = ReqText("DutyMethod").Equals("Net", StringComparison.OrdinalIgnoreCase)
                    If ReqText("Circulation").ToLowerInvariant().Contains("pump") Then c.CirculationFactor = 1.1
                    c.FinSpacing = FinSpacingMillimetres(ReqText("FinSpacing"))

                Case "cond"
                    c.TD = ReqNumber("TD")
                    If c.Duty <= 0 Then Throw New SelectionException(10, "The duty must be greater than zero.")
                    If c.TD < 3 OrElse c.TD > 30 Then Throw New SelectionException(10, "The TD must be between 3 and 30 K.")
                    If c.Ambient < -30 OrElse c.Ambient > 55 Then Throw New SelectionException(10, "The ambient temperature must be between -30 and 55 °C.")
                    ReadRefrigerant(c, "CondFactor")
                    ' Gas hotter than the refrigerant's usual discharge gives up more heat in the coil.
                    c.HotGasTemp = c.Ambient + c.TD + c.SatTdc
                    If ReqNumber("HotGasTemp") > 0 Then
                        c.HotGasFactor = 1 + 0.002 * (ReqNumber("HotGasTemp") - c.HotGasTemp)
                        c.HotGasTemp = ReqNumber("HotGasTemp")
                    End If
                    ' A subcooling section takes tubes from condensing.
                    If ReqNumber("SubCoolingSection") = 1 Then c.SubcoolingFactor = 0.92

                Case "dryc"
                    c.Fluid = FluidData.Lookup(ReqText("Fluid"), ReqNumber("Percentage"), DataPath)
                    c.FluidIn = ReqNumber("FluidIn")
                    c.FluidOut = ReqNumber("FluidOut")
                    c.FlowRate = ReqNumber("FlowRate")
                    Dim given As Integer = {c.Duty > 0, c.FluidIn <> 0, c.FluidOut <> 0, c.FlowRate > 0}.Count(Function(b) b)
                    If given < 3 Then Throw New SelectionException(10, "Three of duty, fluid in, fluid out and flow rate must be given.")
                    ' The missing one of the four follows from duty = flow x heat per flow x (in - out).
                    If c.Duty <= 0 Then
                        c.Duty = c.FlowRate * c.Fluid.HeatPerFlow * (c.FluidIn - c.FluidOut)
                    ElseIf c.FluidIn = 0 AndAlso c.FlowRate > 0 Then
                        c.FluidIn = c.FluidOut + c.Duty / (c.FlowRate * c.Fluid.HeatPerFlow)
                    ElseIf c.FluidOut = 0 AndAlso c.FlowRate > 0 Then
                        c.FluidOut = c.FluidIn - c.Duty / (c.FlowRate * c.Fluid.HeatPerFlow)
                    ElseIf c.FluidIn > c.FluidOut Then
                        c.FlowRate = c.Duty / (c.Fluid.HeatPerFlow * (c.FluidIn - c.FluidOut))
                    End If
                    If c.FluidIn <= c.FluidOut Then Throw New SelectionException(10, "The fluid in temperature must be above the fluid out temperature.")
                    If c.FluidOut <= c.Ambient Then Throw New SelectionException(10, "The fluid out temperature must be above the ambient (air on) temperature.")
                    If c.Duty <= 0 OrElse c.FlowRate <= 0 Then Throw New SelectionException(10, "The duty and the flow rate must be greater than zero.")
                    Log(2, String.Format("Duty {0:0.00} kW, fluid {1:0.0} -> {2:0.0} °C, flow {3:0.000} l/s", c.Duty, c.FluidIn, c.FluidOut, c.FlowRate))

                Case "glyc"
                    c.Fluid = FluidData.Lookup(ReqText("Fluid"), ReqNumber("Percentage"), DataPath)
                    c.FluidIn = ReqNumber("FluidIn")
                    c.FluidOut = ReqNumber("FluidOut")
                    c.FlowRate = ReqNumber("FlowRate")
                    If c.FluidOut <= c.FluidIn Then Throw New SelectionException(10, "The fluid out temperature must be above the fluid in temperature.")
                    If c.FluidOut >= c.Ambient Then Throw New SelectionException(10, "The fluid out temperature must be below the air on temperature.")
                    ' The fluid warms from in to out: duty = flow x heat per flow x (out - in). With
                    ' duty and flow both given the fluid out follows from them.
                    If c.Duty <= 0 AndAlso c.FlowRate > 0 Then
                        c.Duty = c.FlowRate * c.Fluid.HeatPerFlow * (c.FluidOut - c.FluidIn)
                    ElseIf c.Duty > 0 AndAlso c.FlowRate <= 0 Then
                        c.FlowRate = c.Duty / (c.Fluid.HeatPerFlow * (c.FluidOut - c.FluidIn))
                    ElseIf c.Duty > 0 Then
                        c.FluidOut = c.FluidIn + c.Duty / (c.FlowRate * c.Fluid.HeatPerFlow)
                    End If
                    If c.Duty <= 0 Then Throw New SelectionException(10, "The duty or the flow rate must be given.")
                    If c.FluidOut >= c.Ambient Then Throw New SelectionException(10, "The fluid out temperature must be below the air on temperature.")
                    c.FinSpacing = FinSpacingMillimetres(ReqText("FinSpacing"))
                    Log(2, String.Format("Duty {0:0.00} kW, fluid {1:0.0} -> {2:0.0} °C, flow {3:0.000} l/s", c.Duty, c.FluidIn, c.FluidOut, c.FlowRate))
            End Select
            Return c
        End Function

        ''' <summary>The refrigerant's capacity factor (column CoolFactor or CondFactor), glide and SatTdc from Refrig.Dat.</summary>
        Private Sub ReadRefrigerant(ByVal c As Conditions, ByVal column As String)
            Dim name As String = ReqText("Refrigerant")
            Dim fileName As String = Path.Combine(DataPath, "Refrig.Dat")
            If Not File.Exists(fileName) Then Throw New SelectionException(3, "The refrigerant table was not found: " & fileName)
            Dim table As New RefrigerantData(fileName)
            If Not table.Contains(name) Then Throw New SelectionException(12, "The refrigerant '" & name & "' is not in the refrigerant table.")
            c.RefrigerantFactor = table.Value(name, column, 1)
            c.Glide = table.Value(name, "Glide", 0)
            c.SatTdc = table.Value(name, "SatTdc", 0)
            Log(2, String.Format("Refrigerant {0}: {1} {2}, glide {3} K", name, column, c.RefrigerantFactor, c.Glide))
        End Sub

        ''' <summary>"4.5 mm" gives 4.5; "6 fpi" gives 25.4 / 6; no number gives 0 (rated spacing).</summary>
        Private Shared Function FinSpacingMillimetres(ByVal text As String) As Double
            Dim number As Match = Regex.Match(text, "\d+([.,]\d+)?")
            If Not number.Success Then Return 0
            Dim value As Double = Double.Parse(number.Value.Replace(",", "."), CultureInfo.InvariantCulture)
            If value <= 0 Then Return 0
            If text.ToLowerInvariant().Contains("fpi") Then Return 25.4 / value
            Return value
        End Function

#End Region

#Region " Rating "

        ''' <summary>The figures every product type shows: fans, air, noise, electrics, size, price.</summary>
        Private Function NewRow(ByVal range As RangeFile, ByVal model As String, ByVal c As Conditions) As ResultRow
            Dim row As New ResultRow
            row("id") = model
            row("model") = model
            row("range") = range.Name
            row("part") = model
            Dim fans As Double = range.Figure(model, "Fans", 1)
            row("fans") = fans
            row("airvolume") = range.Figure(model, "Air Volume", 0)
            Dim fanPower As Double = fans * range.Figure(model, "Fan Power", 0)
            row("fanpower") = fanPower
            Dim soundPower As Double = range.Figure(model, "Sound Power", 0)
            row("soundpower") = soundPower
            ' Sound pressure over a hemisphere at the distance: Lp = Lw - 20 log10(r) - 8.
            row("noise") = If(c.NoisePower, soundPower, soundPower - 20 * Math.Log10(c.NoiseDistance) - 8)
            Dim current As Double = fanPower * 1000 / (c.Volts * 0.9 * If(c.Phases = 3, Math.Sqrt(3), 1))
            row("current") = current
            row("maxcurrent") = current * 1.3
            row("surface") = range.Figure(model, "Surface", 0)
            row("length") = range.Figure(model, "Length", 0)
            row("width") = range.Figure(model, "Width", 0)
            row("height") = range.Figure(model, "Height", 0)
            row("weight") = range.Figure(model, "Weight", 0)
            row("footprint") = row.Number("length") * row.Number("width") / 1000000.0
            row("coilsperunit") = range.Figure(model, "Coils", 1)
            row("coilwidth") = range.Figure(model, "Coil Width", 0)
            row("coillength") = range.Figure(model, "Coil Length", 0)
            Dim connections As String() = range.Text(model, "Connections", "").Split(","c)
            row("connin") = connections(0).Trim()
            row("connout") = If(connections.Length > 1, connections(1).Trim(), connections(0).Trim())
            row("price") = range.Figure(model, "Price", 0) * c.MaterialPrice
            row("priceincopt") = row("price")
            row("capacity") = 0.0
            Return row
        End Function

        ''' <summary>Whether the range is built for the requested air flow direction ([Performance] Vertical=0, 1 or 0,1).</summary>
        Private Function AirflowReason(ByVal range As RangeFile) As String
            Dim wanted As String = ReqText("Vertical")
            If wanted = "" OrElse range.Text("Performance", "Vertical", "0,1").Split(","c).Select(Function(s) s.Trim()).Contains(wanted) Then Return ""
            Return If(wanted = "1", "no vertical air flow in this range", "no horizontal air flow in this range")
        End Function

        ''' <summary>
        ''' Air cooler, rated at Rating TD (air on - evaporating, dew) and Rating Evap. It fits when
        ''' the TD it needs for the duty lies within TD - TDTolMin .. TD + TDTolMax.
        ''' </summary>
        Private Function RateCooler(ByVal range As RangeFile, ByVal model As String, ByVal c As Conditions, ByVal row As ResultRow) As String
            Dim finFactor As Double = If(c.FinSpacing > 0, Math.Sqrt(range.Figure(model, "Fin Spacing", 4.5) / c.FinSpacing), 1)
            Dim evapFactor As Double = Math.Max(0.3, 1 + 0.01 * (c.EvapTemp - range.Figure(model, "Rating Evap", -8)))
            Dim perK As Double = range.Figure(model, "Capacity", 0) / range.Figure(model, "Rating TD", 8) *
                                 c.RefrigerantFactor * finFactor * c.CirculationFactor * c.MaterialTransfer * evapFactor
            If perK <= 0 Then Return "no capacity figure"
            ' A TD given to the glide's mid point is that much smaller against the dew point.
            Dim shift As Double = If(c.MidTD, c.Glide / 2, 0)
            Dim fanHeat As Double = If(c.NetDuty, row.Number("fanpower"), 0)
            Dim gross As Double = perK * (c.TD - shift)
            Dim tdNeeded As Double = (c.Duty + fanHeat) / perK + shift
            row("capacity") = gross - fanHeat
            row("td") = tdNeeded
            row("surplus") = (row.Number("capacity") / c.Duty - 1) * 100
            row("evaptemp") = c.EvapTemp
            row("airon") = c.EvapTemp + c.TD
            row("airoff") = c.EvapTemp + c.TD - gross / (AirHeat * Math.Max(0.01, row.Number("airvolume")))
            row("refrigerant") = ReqText("Refrigerant")
            If c.NetDuty Then row.Notes.Add(String.Format(CultureInfo.InvariantCulture, "Net capacity: {0:0.00} kW of fan heat deducted.", fanHeat))
            If tdNeeded > c.TD + ReqNumber("TDTolMax") Then Return String.Format("needs TD {0:0.0} K, above {1:0.0} K", tdNeeded, c.TD + ReqNumber("TDTolMax"))
            If tdNeeded < c.TD - ReqNumber("TDTolMin") Then Return String.Format("needs TD {0:0.0} K, below {1:0.0} K", tdNeeded, c.TD - ReqNumber("TDTolMin"))
            Return ""
        End Function

        ''' <summary>
        ''' Condenser, rated at Rating TD (condensing, dew - ambient). It fits when the TD it needs
        ''' for the duty is at most TD + TDTolMax.
        ''' </summary>
        Private Function RateCondenser(ByVal range As RangeFile, ByVal model As String, ByVal c As Conditions, ByVal row As ResultRow) As String
            Dim perK As Double = range.Figure(model, "Capacity", 0) / range.Figure(model, "Rating TD", 15) *
                                 c.RefrigerantFactor * c.AltitudeFactor * c.MaterialTransfer * c.HotGasFactor * c.SubcoolingFactor
            If perK <= 0 Then Return "no capacity figure"
            ' A TD given to the glide's mid point is that much larger against the dew point.
            Dim shift As Double = If(c.MidTD, c.Glide / 2, 0)
            Dim tdNeeded As Double = c.Duty / perK - shift
            row("capacity") = perK * (c.TD + shift)
            row("td") = tdNeeded
            row("surplus") = (row.Number("capacity") / c.Duty - 1) * 100
            row("ambient") = c.Ambient
            row("condtemp") = c.Ambient + c.TD
            row("hotgastemp") = c.HotGasTemp
            row("refrigerant") = ReqText("Refrigerant")
            row("energyrating") = row.Number("capacity") / Math.Max(0.01, row.Number("fanpower"))
            If c.SubcoolingFactor < 1 Then
                row("part") = model & "-" & If(ReqText("SubCoolingOption") = "", "SC", ReqText("SubCoolingOption"))
                row.Notes.Add("With a subcooling section; the capacity is for condensing only.")
            End If
            Dim reason As String = AirflowReason(range)
            If reason <> "" Then Return reason
            If tdNeeded > c.TD + ReqNumber("TDTolMax") Then Return String.Format("needs TD {0:0.0} K, above {1:0.0} K", tdNeeded, c.TD + ReqNumber("TDTolMax"))
            Return ""
        End Function

        ''' <summary>
        ''' Dry cooler, rated at Rating ITD (fluid in - air on) with water. It fits when the highest
        ''' ambient at which it still gives the duty is at least the ambient - PreferredAmbient, and
        ''' some circuiting keeps the fluid pressure drop within PressureDrop.
        ''' </summary>
        Private Function RateDryCooler(ByVal range As RangeFile, ByVal model As String, ByVal c As Conditions, ByVal row As ResultRow) As String
            Dim perK As Double = DryCoolerPerK(range, model, c.Fluid, c.AltitudeFactor, c.MaterialTransfer)
            If perK <= 0 Then Return "no capacity figure"
            Dim capacity As Double = perK * (c.FluidIn - c.Ambient)
            Dim maxAmbient As Double = c.FluidIn - c.Duty / perK
            Dim duty As Double = c.Duty
            Dim fluidOut As Double = c.FluidOut
            ' With AutoRecalcDuty the row shows the duty the model gives at the flow.
            Dim autoRecalc As Boolean
            If Boolean.TryParse(Convert.ToString(Parameters("AutoRecalcDuty"), CultureInfo.InvariantCulture), autoRecalc) AndAlso autoRecalc Then
                duty = capacity
                fluidOut = c.FluidIn - capacity / (c.FlowRate * c.Fluid.HeatPerFlow)
                row.Notes.Add(String.Format(CultureInfo.InvariantCulture, "Duty recalculated at the flow rate: {0:0.00} kW, fluid out {1:0.0} °C.", duty, fluidOut))
            End If
            row("capacity") = capacity
            row("duty") = duty
            row("surplus") = (capacity / c.Duty - 1) * 100
            row("maxambient") = maxAmbient
            row("airon") = c.Ambient
            row("airoff") = c.Ambient + duty / (AirHeat * Math.Max(0.01, row.Number("airvolume")))
            row("fluid") = ReqText("Fluid")
            row("percentage") = ReqNumber("Percentage")
            row("fluidin") = c.FluidIn
            row("fluidout") = fluidOut
            row("flowrate") = c.FlowRate
            row("energyrating") = capacity / Math.Max(0.01, row.Number("fanpower"))
            Dim sectionsPerCoil As Double = range.Figure(model, "Sections", 1)
            Dim reason As String = Circuiting(range, model, c.Fluid, c.FlowRate, c.PressureDropLimit, row.Number("coilsperunit") * sectionsPerCoil, "Stub", row)
            If reason = "" Then reason = AirflowReason(range)
            If reason <> "" Then Return reason
            If maxAmbient < c.Ambient - ReqNumber("PreferredAmbient") Then Return String.Format("gives the duty up to {0:0.0} °C ambient only", maxAmbient)
            Return ""
        End Function

        Private Shared Function DryCoolerPerK(ByVal range As RangeFile, ByVal model As String, ByVal fluid As FluidData, ByVal altitudeFactor As Double, ByVal materialTransfer As Double) As Double
            Return range.Figure(model, "Capacity", 0) / range.Figure(model, "Rating ITD", 15) * fluid.TransferFactor * altitudeFactor * materialTransfer
        End Function

        ''' <summary>
        ''' Glycol air cooler, rated at Rating ITD (air on - fluid in) with water. It fits when it
        ''' gives the duty and some circuiting keeps the pressure drop within PressureDrop.
        ''' </summary>
        Private Function RateGlycolCooler(ByVal range As RangeFile, ByVal model As String, ByVal c As Conditions, ByVal row As ResultRow) As String
            Dim finFactor As Double = If(c.FinSpacing > 0, Math.Sqrt(range.Figure(model, "Fin Spacing", 4.5) / c.FinSpacing), 1)
            Dim perK As Double = range.Figure(model, "Capacity", 0) / range.Figure(model, "Rating ITD", 10) * c.Fluid.TransferFactor * c.MaterialTransfer * finFactor
            If perK <= 0 Then Return "no capacity figure"
            Dim capacity As Double = perK * (c.Ambient - c.FluidIn)
            row("capacity") = capacity
            row("duty") = c.Duty
            row("surplus") = (capacity / c.Duty - 1) * 100
            row("airon") = c.Ambient
            row("airoff") = c.Ambient - c.Duty / (AirHeat * Math.Max(0.01, row.Number("airvolume")))
            row("fluid") = ReqText("Fluid")
            row("percentage") = ReqNumber("Percentage")
            row("fluidin") = c.FluidIn
            row("fluidout") = c.FluidOut
            row("flowrate") = c.FlowRate
            Dim reason As String = Circuiting(range, model, c.Fluid, c.FlowRate, c.PressureDropLimit, row.Number("coilsperunit"), "Stub", row)
            If reason <> "" Then Return reason
            If capacity < c.Duty Then Return String.Format("gives {0:0.00} kW only", capacity)
            Return ""
        End Function

        ''' <summary>
        ''' Picks the fewest circuits of the model's list (Circuits=8,16,…) whose fluid pressure drop,
        ''' Circuit Pressure Drop (kPa at 0.1 l/s a circuit, water) x (flow a circuit / 0.1)^1.8,
        ''' stays within the limit, and sizes the connections for the flow through each section.
        ''' </summary>
        Private Function Circuiting(ByVal range As RangeFile, ByVal model As String, ByVal fluid As FluidData, ByVal flow As Double, ByVal limit As Double, ByVal sections As Double, ByVal connType As String, ByVal row As ResultRow) As String
            Dim choices As IEnumerable(Of Integer) = range.Text(model, "Circuits", range.Text("Performance", "Circuits", "1")).Split(","c).Select(Function(s) CInt(Val(s))).Where(Function(n) n > 0).OrderBy(Function(n) n)
            Dim coefficient As Double = range.Figure(model, "Circuit Pressure Drop", 20)
            Dim pd As Double = 0
            Dim circuits As Integer = 0
            For Each choice As Integer In choices
                circuits = choice
                pd = coefficient * Math.Pow(flow / choice / 0.1, 1.8) * fluid.PressureDropFactor
                If pd <= limit Then Exit For
            Next
            sections = Math.Max(1, Math.Round(sections))
            row("circuits") = circuits
            row("fluidpd") = pd
            row("sections") = sections
            row("sectionspercoil") = Math.Ceiling(sections / Math.Max(1, row.Number("coilsperunit")))
            row("circuiting") = String.Format(CultureInfo.InvariantCulture, "{0} x {1}", sections, Math.Ceiling(circuits / sections))
            row("conntype") = connType
            row("connsize") = ConnectionSize(flow / sections, connType)
            row("part") = String.Format("{0}-{1}{2}", model, circuits, connType.Substring(0, 1).ToUpperInvariant())
            If pd > limit Then Return String.Format("fluid pressure drop {0:0} kPa above {1:0} kPa", pd, limit)
            Return ""
        End Function

        ''' <summary>Pipe sizes: bore (mm), then the stub, BSP thread and flange names.</summary>
        Private Shared ReadOnly PipeSizes As (Bore As Double, Stub As String, Bsp As String, Flange As String)() = {
            (26, "28 mm", "1""", "DN25"), (33, "35 mm", "1 1/4""", "DN32"), (40, "42 mm", "1 1/2""", "DN40"),
            (51, "54 mm", "2""", "DN50"), (64, "67 mm", "2 1/2""", "DN65"), (80, "89 mm", "3""", "DN80"),
            (104, "108 mm", "4""", "DN100")}

        ''' <summary>The smallest connection keeping the fluid speed within 1.5 m/s.</summary>
        Private Shared Function ConnectionSize(ByVal flowPerSection As Double, ByVal connType As String) As String
            Dim bore As Double = Math.Sqrt(4 * flowPerSection / 1000 / (Math.PI * 1.5)) * 1000
            Dim size = PipeSizes.FirstOrDefault(Function(p) p.Bore >= bore)
            If size.Stub Is Nothing Then size = PipeSizes.Last()
            Select Case connType.ToLowerInvariant()
                Case "bsp" : Return size.Bsp
                Case "flange" : Return size.Flange
                Case Else : Return size.Stub
            End Select
        End Function

        ''' <summary>
        ''' Air and glycol coolers come cheapest first. Condensers and dry coolers are ranked by
        ''' COPImportance, FootprintImportance and PriceImportance; the best price, footprint and
        ''' energy rating are flagged "P", "F" and "C" in best. Rows past MaxSelections, and with
        ''' ShowAllResults off all but each range's first, get visible="0".
        ''' </summary>
        Private Sub OrderRows(ByVal rows As List(Of ResultRow))
            Dim ranked As Boolean = ProductType = "cond" OrElse ProductType = "dryc"
            For Each row As ResultRow In rows
                row("best") = ""
                row("visible") = 1
            Next
            If rows.Count = 0 Then Return
            If ranked Then
                Dim minPrice As Double = Math.Max(1, rows.Min(Function(r) r.Number("price")))
                Dim minFootprint As Double = Math.Max(0.01, rows.Min(Function(r) r.Number("footprint")))
                Dim maxRating As Double = Math.Max(0.01, rows.Max(Function(r) r.Number("energyrating")))
                Dim wCop As Double = ReqNumber("COPImportance", 1)
                Dim wFootprint As Double = ReqNumber("FootprintImportance", 1)
                Dim wPrice As Double = ReqNumber("PriceImportance", 1)
                If wCop + wFootprint + wPrice <= 0 Then
                    wCop = 1 : wFootprint = 1 : wPrice = 1
                End If
                For Each row As ResultRow In rows
                    row.Score = (wPrice * Math.Max(1, row.Number("price")) / minPrice +
                                 wFootprint * Math.Max(0.01, row.Number("footprint")) / minFootprint +
                                 wCop * maxRating / Math.Max(0.01, row.Number("energyrating"))) / (wCop + wFootprint + wPrice)
                Next
                rows.Sort(Function(a, b) a.Score.CompareTo(b.Score))
                rows.OrderBy(Function(r) r.Number("price")).First()("best") &= "P"
                rows.OrderBy(Function(r) r.Number("footprint")).First()("best") &= "F"
                rows.OrderByDescending(Function(r) r.Number("energyrating")).First()("best") &= "C"
            Else
                rows.Sort(Function(a, b) If(a.Number("price") = b.Number("price"), a.Number("capacity").CompareTo(b.Number("capacity")), a.Number("price").CompareTo(b.Number("price"))))
            End If

            Dim showAll As String = ReqText("ShowAllResults").ToLowerInvariant()
            Dim bestOnly As Boolean = ranked AndAlso (showAll = "0" OrElse showAll = "false" OrElse showAll = "no" OrElse showAll.Contains("best"))
            Dim shownRanges As New HashSet(Of String)
            Dim maxSelections As Double = ParamNumber("MaxSelections", 0)
            Dim shown As Integer = 0
            For Each row As ResultRow In rows
                Dim visible As Boolean = shownRanges.Add(CStr(row("range"))) OrElse Not bestOnly
                If visible AndAlso maxSelections > 0 AndAlso shown >= maxSelections Then visible = False
                If visible Then shown += 1
                row("visible") = If(visible, 1, 0)
            Next
            Log(1, String.Format("{0} models fit, {1} shown", rows.Count, shown))
        End Sub

#End Region

#Region " Recalculate "

        ''' <summary>
        ''' Dry cooler rows of the reloaded results: "Capacity" rates the model at Ambient, fluidin
        ''' and flowrate (or fluidout); "Air On" finds the ambient at which it gives Duty;
        ''' "Connections" sizes the connections for conntype and sections.
        ''' </summary>
        Private Sub RecalculateRows(ByVal choice As String, ByVal ids As String)
            If _Reloaded Is Nothing Then Throw New SelectionException(20, "No results have been reloaded to recalculate.")
            Dim type As String = ProductType
            If type = "" Then type = _Reloaded.SelectSingleNode("//selection/@type")?.Value
            If type <> "dryc" Then Throw New SelectionException(20, "Only dry cooler results can be recalculated.")
            Dim idList As String() = ids.Split(","c).Select(Function(s) s.Trim()).Where(Function(s) s <> "").ToArray()
            If idList.Length = 0 Then Throw New SelectionException(20, "No result rows were chosen to recalculate.")

            Dim requirements As XmlElement = CType(_Reloaded.SelectSingleNode("//requirements"), XmlElement)
            Dim given As Func(Of String, String) = Function(name) If(requirements Is Nothing, "", requirements.GetAttribute(name))
            Dim fluid As FluidData = FluidData.Lookup(given("fluid"), Val(given("percentage")), DataPath)
            Dim altitudeFactor As Double = Math.Max(0.5, 1 - 0.00005 * Val(given("altitude")))
            Dim material As String = given("finmatl").ToLowerInvariant()
            Dim materialTransfer As Double = If(material.StartsWith("cu") OrElse material.Contains("copper"), 1.05, If(material.Contains("epox") OrElse material.Contains("coat"), 0.97, 1))
            Dim limit As Double = If(Val(given("pressuredrop")) > 0, Val(given("pressuredrop")), 100)

            For Each id As String In idList
                Dim element As XmlElement = _Reloaded.SelectNodes("//results/row").Cast(Of XmlElement)().FirstOrDefault(Function(e) e.GetAttribute("id") = id)
                If element Is Nothing Then Throw New SelectionException(20, "The result row '" & id & "' is not in the reloaded results.")
                Dim model As String = element.GetAttribute("model")
                Dim fileName As String = Path.Combine(Path.Combine(DataPath, "dryc"), element.GetAttribute("range") & ".rng")
                If Not File.Exists(fileName) Then Throw New SelectionException(3, "The range file was not found: " & fileName)
                Dim range As New RangeFile(fileName)
                Dim perK As Double = DryCoolerPerK(range, model, fluid, altitudeFactor, materialTransfer)
                If perK <= 0 Then Throw New SelectionException(20, "The model " & model & " has no capacity figure.")

                Dim row As New ResultRow
                row("coilsperunit") = range.Figure(model, "Coils", 1)
                Dim flow As Double = ReqNumber("flowrate")
                Dim fluidIn As Double = ReqNumber("fluidin")
                Dim fluidOut As Double = ReqNumber("fluidout")
                Dim ambient As Double = ReqNumber("Ambient")
                Dim duty As Double
                Select Case choice.ToLowerInvariant()
                    Case "capacity"
                        duty = perK * (fluidIn - ambient)
                    Case "air on"
                        duty = ReqNumber("Duty")
                        ambient = fluidIn - duty / perK
                    Case "connections"
                        flow = Val(element.GetAttribute("flowrate"))
                        Dim sections As Double = ReqNumber("sections")
                        If sections <= 0 Then sections = Val(element.GetAttribute("sections"))
                        Dim connType As String = ReqText("conntype")
                        If connType = "" Then connType = "Stub"
                        Dim reason As String = Circuiting(range, model, fluid, flow, limit, sections, connType, row)
                        For Each name As String In {"sections", "sectionspercoil", "circuits", "circuiting", "conntype", "connsize", "part", "fluidpd"}
                            element.SetAttribute("recalc" & name, FormatValue(row(name), If(name = "fluidpd", 1, 0)))
                        Next
                        element.SetAttribute("recalc", choice)
                        If reason <> "" Then AddNote(element, "Recalculated connections: " & reason)
                        Log(2, String.Format("{0}: {1} circuits, {2} {3}", model, row("circuits"), connType, row("connsize")))
                        Continue For
                    Case Else
                        Throw New SelectionException(20, "Unknown recalculation '" & choice & "'.")
                End Select
                If duty <= 0 Then Throw New SelectionException(10, "The fluid in temperature must be above the air on temperature.")
                ' The flow gives the fluid out; without a flow the fluid out gives the flow.
                If flow > 0 Then
                    fluidOut = fluidIn - duty / (flow * fluid.HeatPerFlow)
                ElseIf fluidIn > fluidOut Then
                    flow = duty / (fluid.HeatPerFlow * (fluidIn - fluidOut))
                Else
                    Throw New SelectionException(10, "Give the flow rate, or a fluid out below the fluid in.")
                End If
                Dim circuits As Double = Math.Max(1, Val(element.GetAttribute("circuits")))
                Dim pd As Double = range.Figure(model, "Circuit Pressure Drop", 20) * Math.Pow(flow / circuits / 0.1, 1.8) * fluid.PressureDropFactor
                element.SetAttribute("recalcduty", FormatValue(duty, 2))
                element.SetAttribute("recalcairon", FormatValue(ambient, 1))
                element.SetAttribute("recalcairoff", FormatValue(ambient + duty / (AirHeat * Math.Max(0.01, Val(element.GetAttribute("airvolume")))), 1))
                element.SetAttribute("recalcfluidon", FormatValue(fluidIn, 1))
                element.SetAttribute("recalcfluidoff", FormatValue(fluidOut, 1))
                element.SetAttribute("recalcflowrate", FormatValue(flow, 3))
                element.SetAttribute("recalcfluidpd", FormatValue(pd, 1))
                element.SetAttribute("recalc", choice)
                Log(2, String.Format("{0}: {1:0.00} kW at {2:0.0} °C air on, fluid {3:0.0} -> {4:0.0} °C", model, duty, ambient, fluidIn, fluidOut))
            Next
        End Sub

#End Region

    End Class

End Namespace
