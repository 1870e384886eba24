Option Compare Text
Option Explicit On
Option Infer On

Imports System.Web
Imports System.IO
Imports System.Text
Imports System.Reflection
Imports Brinebex.Ixvofen.LookupTables
Imports Brinebex.Ixvofen.Translation

Namespace Brinebex.Ixvofen.SelProg

''' <summary>
''' Calculation engine for FGL adiabatic gas cooler.
''' <para>This class does not have a user interface dependency and can be serialized.
''' </para>
''' </summary>
Public Class AdiabaticCalculator
	Implements IFormattable
#Region "Data Properties"
	Protected HoursLookup As LookupTables.LookupTable
	Protected AmbientProperties As AirProperties
	Protected EffectiveProperties As AirProperties

	Private _AirOnDryBulb As Double = 32
	''' <summary>
	''' Face intake air temperature in degrees Celsius.  
	''' Default is 32 C.  If the value is changed, then the dependent values will automatically be recalculated.
	''' </summary>
	Public Property AirOnDryBulb As Double
		Get
			Return _AirOnDryBulb
		End Get
		Set(value As Double)
			' Relative humidity is held and wet bulb follows: the wet bulb is computed first from
			' the old RH, then RH is recomputed from that wet bulb. Even when the value is
			' unchanged, pending calculations still run, which is how the initial True flags are
			' cleared.
			If value <> _AirOnDryBulb Then
				_AirOnDryBulb = value
				WetBulbCalculationNeeded = True
				RelativeHumidityCalculationNeeded = True
			End If
			If WetBulbCalculationNeeded Then
				CalculateWetBulb()
			End If
			If RelativeHumidityCalculationNeeded Then
				CalculateRelativeHumidity()
			End If
		End Set
	End Property

	Private _Altitude As Double = 0
	''' <summary>
	''' Installation altitude above sea level in metres.
	''' Default is 0 m.  If the value is changed, then the dependent values will automatically be recalculated.
	''' </summary>
	Public Property Altitude As Integer
		Get
			Return CInt(_Altitude)
		End Get
		Set(value As Integer)
			If value <> _Altitude Then
				_Altitude = value
				WetBulbCalculationNeeded = True
				RelativeHumidityCalculationNeeded = True
			End If
			If WetBulbCalculationNeeded Then
				CalculateWetBulb()
			End If
			If RelativeHumidityCalculationNeeded Then
				CalculateRelativeHumidity()
			End If
		End Set
	End Property

	''' <summary>
	''' Installation air pressure in mbar depending on installation altitude.
	''' </summary>
	Public ReadOnly Property AirPressure As Double
		Get
			Return CDbl(ASHRAE.AltitudeToPressure(Altitude))
		End Get
	End Property

	Private _AirOnRelativeHumidity As Double = 50 ' Percent
	''' <summary>
	''' Face intake air relative humidity as a percentage.
	''' Default is 50%.
	''' </summary>
	Public Property AirOnRelativeHumidity As Double
		Get
			Return _AirOnRelativeHumidity
		End Get
		Set(value As Double)
			If value <> _AirOnRelativeHumidity Then
				_AirOnRelativeHumidity = value
				WetBulbCalculationNeeded = True
			End If
			If WetBulbCalculationNeeded Then
				CalculateWetBulb()
			End If
		End Set
	End Property

	''' <summary>
	''' Both flags start True so the first setter call computes wet bulb and RH even if its value is
	''' unchanged.
	''' </summary>
	Protected Property WetBulbCalculationNeeded As Boolean = True
	Protected Property RelativeHumidityCalculationNeeded As Boolean = True

	Dim _AirOnWetBulb As Double
	''' <summary>
	''' Face intake:  Wet bulb temperature in degrees Celsius.
	''' </summary>
	Public Property AirOnWetBulb As Double
		Get
			Return _AirOnWetBulb
		End Get
		Set(value As Double)
			' Only RH is recomputed here, so dry bulb is held and RH follows the new wet bulb.
			If value <> _AirOnWetBulb Then
				_AirOnWetBulb = value
				RelativeHumidityCalculationNeeded = True
			End If
			If RelativeHumidityCalculationNeeded Then
				CalculateRelativeHumidity()
			End If
		End Set
	End Property
	''' <summary>
	''' Face intake:  Minimum effective temperature in degrees Celsius.
	''' <remarks>The minimum value is the intake air wet bulb temperature 
	'''  plus 10% of the difference between dry- and wet bulb temp of the intake air. 
	'''  Adiabatic coolers operate with a constant degree of saturation, and in practice an  
	'''  effectiveness of much above 90% is difficult to achieve.
	''' </remarks>
	''' </summary>
	Public ReadOnly Property AirOnEffectiveMin As Double
		Get
			' Example: dry bulb 32 C, wet bulb 22 C gives 22 + 0.1 * 10 = 23 C.
			Return AirOnWetBulb + 0.1 * (AirOnDryBulb - AirOnWetBulb)
		End Get
	End Property
	Private _AirOnEffective As Double
	''' <summary>
	''' Face intake:  Effective temperature in degrees Celsius.
	''' <remarks>The lower limit of this property is set by <see cref="AirOnEffectiveMin"/>.  
	''' The upper limit is set by <see cref="AirOnDryBulb"/>.
	''' </remarks>
	''' </summary>
	Public Property AirOnEffective As Double
		Get
			Return _AirOnEffective
		End Get
		Set(value As Double)
			' The limits apply only at the moment of setting. A later change of AirOnDryBulb or
			' AirOnWetBulb does not re-clamp the stored value, so set this last.
			If value < AirOnEffectiveMin Then
				_AirOnEffective = AirOnEffectiveMin
			ElseIf value > AirOnDryBulb Then
				_AirOnEffective = AirOnDryBulb
			Else
				_AirOnEffective = value
			End If
		End Set
	End Property
	''' <summary>
	''' Face intake:  Reduction of ambient dry bulb temperature expressed as a percentage of the actual delta t.
	''' </summary>
	Public ReadOnly Property DryBulbSuppressionFactor As Object
		Get
			' Example: 32 C dry, 22 C wet, 23 C effective gives 9 / 10 = 0.9. Equal dry and wet
			' bulb makes the divisor zero.
			Return (AirOnDryBulb - AirOnEffective) / (AirOnDryBulb - AirOnWetBulb)
		End Get
	End Property
	''' <summary>
	''' Estimated number of annual operating hours of the adiabatic gas cooler as per enquiry.
	''' </summary>
	Public ReadOnly Property EstimatedAnnualOperatingHours As UInteger
		Get
			' The table is keyed in percent, so 0.9 becomes 90. The result is rounded up to the
			' next 10 hours.
			Dim hours As Double = CDbl(HoursLookup.Lookup(DryBulbSuppressionFactor * 100, "hours"))
			Return CUInt(AdiabaticCalculator.RoundTo(CDec(hours), 10))
		End Get
	End Property

#End Region

#Region "Supply Water Properties"
	''' <summary>
	''' Available water supply pressure to unit in bar.
	''' On enquiry, may need to be enquired separately in addition to flow.
	''' </summary>
	Public Property ExternalWaterSupplyPressure As Double = 2.5 ' bar
	''' <summary>
	''' Preselected assumed pressure loss in water supply pipework in bar.
	''' </summary>
	Public Property AssumedSupplyPressureLoss As Double = 0.5 ' bar
	''' <summary>
	''' Effective pressure on water supply to unit in bar
	''' </summary>
	Public ReadOnly Property WorkingWaterSupplyPressure As Double
		Get
			Return ExternalWaterSupplyPressure - AssumedSupplyPressureLoss
		End Get
	End Property
	''' <summary>
	''' Preselected assumed pressure loss from water supply to nozzles in bar (including spargers).
	''' </summary>
	Public Property AssumedSpargePressureLoss As Double = 0.5 ' bar
#End Region

#Region "Entering Air"
	''' <summary>
	''' Volumetric flow rate of air through the unit in m^3/s
	''' </summary>
	Public Property AirFlow As Double = 100 'm3/s
	''' <summary>
	''' Safety factor for water flow rate selection.
	''' </summary>
	Public Property SafetyFactor As Double = 1.2
	''' <summary>
	''' Calculate maximum water flow rate needed based on parameters.
	''' </summary>
	Public ReadOnly Property WaterFlow As Double
		Get
			Return GetRequiredWaterFlow()
		End Get
	End Property

#End Region

#Region "Coil and Nozzle Properties"
	''' <summary>
	''' Number of coils in the unit.
	''' <para>This will also be the number of face media sections and sprayer arrangement sections.</para>
	''' </summary>
	Public Property CoilsPerUnit As UInt32 = 1
	''' <summary>
	''' Width of coil unit in mm.
	''' </summary>
	Public Property CoilWidth As UInt32
	''' <summary>
	''' Length of coil unit in mm.
	''' </summary>
	Public Property CoilLength As UInt32
	''' <summary>
	''' Standard number of nozzle rows based on working coil length.
	''' </summary>
	Public ReadOnly Property NozzleRowsStd As UInt32
		Get
			' One row per full 500 mm, so a width of 1499 mm gives 2 rows.
			Return CoilWidth \ 500UI
		End Get
	End Property
	''' <summary>
	''' Standard number of nozzle rows based on working coil length plus 50%.
	''' </summary>
	Public ReadOnly Property NozzleRowsEnh As UInt32
		Get
			' Example: 1 standard row gives Floor(1.5) = 1, so no enhancement or retry is
			' possible, while 2 rows give 3.
			Return CUInt(Math.Floor(NozzleRowsStd * 1.5))
		End Get
	End Property
	''' <summary>
	''' Automatically decide how many rows of nozzles to install based on flow rate and pressure constraints.
	''' </summary>
	Public Property AutoEnhanceNozzleRows As Boolean = True
	''' <summary>
	''' Number of rows of nozzles to install.
	''' </summary>
	Public Property NozzleRows As UInt32
		Get
			Return If(_NozzleRows, NozzleRowsStd)
		End Get
		Set(value As UInt32)
			_NozzleRows = value
		End Set
	End Property
	Private _NozzleRows As UInt32?
	''' <summary>
	''' Number of nozzles in each nozzle row, based on length of the coil unit.
	''' </summary>
	Public ReadOnly Property NozzlesPerRow As UInt32
		Get
			' One nozzle per full 300 mm, so a length of 2999 mm gives 9.
			Return CoilLength \ 300UI
		End Get
	End Property
	''' <summary>
	''' Total number of nozzles installed.
	''' </summary>
	Public ReadOnly Property NozzleQty As UInt32
		Get
			Return CoilsPerUnit * NozzleRows * NozzlesPerRow
		End Get
	End Property

	''' <summary>
	''' Selected nozzle.
	''' </summary>
	Public Property Nozzle As New NozzleSelector

	''' <summary>
	''' Selected nozzle ID.
	''' </summary>
	Public ReadOnly Property NozzleId As String
		Get
			Return Nozzle.NozzleId
		End Get
	End Property

	Public Property Pump As New PumpSelector

	''' <summary>
	''' Pump model selected.
	''' </summary>
	Public ReadOnly Property PumpId As String
		Get
			Return Pump.PumpId
		End Get
	End Property

#End Region

#Region "Selected Pump"
	''' <summary>
	''' Required pressure increase from pump in bar.
	''' </summary>
	Public ReadOnly Property PumpPressureDifferential As Double
		Get
			Return Pump.AvailablePressure
		End Get
	End Property

	Public ReadOnly Property PumpDischargePressure As Double
		Get
			Return Nozzle.RequiredPressure + AssumedSpargePressureLoss
		End Get
	End Property
#End Region

#Region "Selected Water Consumption"
	''' <summary>
	''' Annual water consumption for the adiabatic gas cooler unit.
	''' </summary>
	Public ReadOnly Property EstimatedAnnualWaterConsumption As UInteger
		Get
			' l/min * 60 * hours gives litres, rounded up to 250 l. Example: 13 l/min * 60 * 1010
			' h = 787,800 l, reported as 788,000 l.
			Return CUInt(AdiabaticCalculator.RoundTo(CDec(GetRequiredWaterFlow() * 60 * EstimatedAnnualOperatingHours), 250))
		End Get
	End Property
#End Region

#Region "Derived from Selected Nozzle and Pump"
	''' <summary>
	''' Indicates whether the nozzle selection failed and the adiabatic
	''' gas cooler design is therefore not feasible with a standard design configuration.
	''' </summary>
	''' <returns></returns>
	Public ReadOnly Property NozzleSelectionFailed As Boolean
		Get
			Return Nozzle.RequiredPressure < 0
		End Get
	End Property
	''' <summary>
	''' Indicates whether only a single pump could not be parametrized for
	''' the adiabatic gas cooler unit, requiring a design involving multiple pumps.
	''' </summary>
	Public ReadOnly Property PumpSelectionFailed As Boolean
		Get
			Return Pump.AvailablePressure < Pump.RequiredPressure
		End Get
	End Property
#End Region

#Region "Implementation"
	Friend Property Translator As ITranslator
	Public Sub New()
		' Load the relevant lookup table for estimated annual operating hours.
		Dim path As String = PathUtil.LocateFile("AdiaHours.txt")
		HoursLookup = New LookupTables.LookupTable(path)
	End Sub

	''' <summary>
	''' Recalculate the face intake WetBulb temperature based on externally defined 
	''' modified dry bulb temperature and relative humidity.
	''' </summary>
	Public Sub CalculateWetBulb()
		_AirOnWetBulb = ASHRAE.WetBulb(AirOnDryBulb, AirOnRelativeHumidity, AirPressure)
		WetBulbCalculationNeeded = False
	End Sub
	''' <summary>
	''' Revise the face intake relative humidity based on the current  
	''' dry- and wet bulb temp data.
	''' </summary>
	Public Sub CalculateRelativeHumidity()
		_AirOnRelativeHumidity = ASHRAE.RH(AirOnDryBulb, AirOnWetBulb, AirPressure)
		RelativeHumidityCalculationNeeded = False
	End Sub
	Public Class AirProperties
		'*
		'	db	=> input dry bulb temperature
		'	wb	=> input wet bulb temperature
		'	PW	=> partial vapour pressure
		'	PY	=> influence of air
		'	FS	=> boost factor
		'	gw	=> mixture ratio
		'	wc	=> water content
		'	Kd	=> dry bulb in Kelvin
		'	Kw	=> wet bulb in Kelvin
		'*

		Const ZeroAbs As Double = 273.15
		Public Property db As Double
		Public Property wb As Double
		''' <summary> Dry bulb in Kelvin</summary>
		Public ReadOnly Property Kd As Double
			Get
				Return db + ZeroAbs
			End Get
		End Property
		''' <summary> Wet bulb in Kelvin</summary>
		Public ReadOnly Property Kw As Double
			Get
				Return wb + ZeroAbs
			End Get
		End Property

		Public ReadOnly Property Y As Double
			Get
				Return 31.59051 - 8.2 * Math.Log10(Kw) + 0.0024804 * Kw - 3142.31 / Kw
			End Get
		End Property
		''' <summary> influence of air </summary>
		Public ReadOnly Property Py As Double
			Get
				' ^ binds tighter than /, so this is (10 ^ Y) / 10.
				Return 10 ^ Y / 10.0
			End Get
		End Property
		''' <summary> Partial Vapour pressure </summary>
		Public ReadOnly Property PW As Double
			Get
				Return Py - 0.06748 * (db - wb)
			End Get
		End Property
		''' <summary> Boost Factor </summary>
		Public ReadOnly Property FS As Double
			Get
				' Int floors before dividing. Example: at 32 C, 444 - 36.8 + 61.44 = 468.64,
				' floored to 468, so the factor is 1.00468.
				Return 1 + Int((444 - 1.15 * db + 0.06 * db * db)) / 100000
			End Get
		End Property
		''' <summary> Mixture Ratio </summary>
		Public ReadOnly Property GW As Double
			Get
				' Mixing ratio in kg water per kg dry air. Total pressure is fixed at 101.325 kPa
				' here, so Altitude does not enter the water content.
				Return (0.62197 * PW * FS) / (101.325 - PW * FS)
			End Get
		End Property
		''' <summary> Water Content </summary>
		Public ReadOnly Property WaterContent As Double
			Get
				' Rounds half up to six decimal places for positive values.
				Return Int(1000000 * GW + 0.5) / 1000000
			End Get
		End Property
		''' <summary>
		''' Basic air properties
		''' </summary>
		Public Sub New(db As Double, wb As Double)
			Me.db = db
			Me.wb = wb
		End Sub
	End Class
	''' <summary>
	''' Estimate the theoretical water volume requirement for the adiabatic cooler to perform as per the design parameters.
	''' </summary>
	''' <returns>Estimated optimum water flow requirement for the adiabatic cooler in l/min.</returns>
	Public Function GetRequiredWaterFlow() As UInt32
		AmbientProperties = New AirProperties(AirOnDryBulb, AirOnWetBulb)
		EffectiveProperties = New AirProperties(AirOnEffective, AirOnWetBulb)

		' The content difference is multiplied by air flow in m3/s, 1.143, the safety factor and
		' 60 for a per-minute value. Example: 0.002 * 100 * 1.143 * 1.2 * 60 = 16.46, and CUInt
		' rounds it to 16. A negative product makes CUInt throw OverflowException. Every call
		' rebuilds both AirProperties, and WaterFlow calls this on each read.
		Return CUInt((EffectiveProperties.WaterContent - AmbientProperties.WaterContent) * AirFlow * 1.143 * SafetyFactor * 60)
	End Function

	''' <summary>
	''' Perform the necessary calculations to estimate the required 
	''' product features for the given parameters.
	''' </summary>
	Public Function Calculate() As Boolean
		Dim success As Boolean = False
		Try
			success = False

			' NozzleQty is zero when CoilWidth is under 500 mm, CoilLength under 300 mm or
			' CoilsPerUnit is 0; the Double division then does not throw. The setter runs
			' NozzleSelector.Update, so RequiredPressure on the next line is already current.
			Nozzle.RequiredFlowRate = WaterFlow / NozzleQty
			If Nozzle.RequiredPressure < 0 Then
				Console.WriteLine($"No nozzle could be found for a flow rate of {Nozzle.RequiredFlowRate:N2} l/s.")
			Else
				success = True
			End If
		Catch ex As Exception
			Console.WriteLine($"Exception trying to select nozzle: {ex.Message}")
			Console.WriteLine($"WaterFlow: {WaterFlow}, NozzleQty: {NozzleQty}")
			Return False
		End Try

		' Retries at most once: after NozzleRows becomes NozzleRowsEnh it no longer equals
		' NozzleRowsStd, so the recursive call cannot recurse again. NozzleRows keeps the enhanced
		' value afterwards, so later calls do not retry unless it is reset.
		If Not success AndAlso AutoEnhanceNozzleRows AndAlso NozzleRows = NozzleRowsStd AndAlso NozzleRowsEnh > NozzleRowsStd Then
			Console.WriteLine("Retrying nozzle selection with extra nozzle rows...")
			NozzleRows = NozzleRowsEnh
			Return Calculate()
		End If
		' Without a nozzle there is nothing to pump to, so the calculation fails here.
		If Not success Then Return False

		Try
			success = False
			' Pump lift is the nozzle pressure plus sparge loss minus usable mains pressure,
			' floored at 0. Example: nozzle 5.0 bar, supply 2.5 - 0.5 = 2.0 bar, sparge 0.5 bar
			' gives 5.0 - 2.0 + 0.5 = 3.5 bar.
			Pump.RequiredPressure = Math.Max(0.0, Nozzle.RequiredPressure - WorkingWaterSupplyPressure + AssumedSpargePressureLoss)
			' Each pump setter runs Update, so the first Update sees the old flow rate; only the
			' check below, after both values are set, is meaningful. Nozzles never run below
			' MinimumFlowRate, so the total flow uses the larger value.
			Pump.RequiredFlowRate = NozzleQty * Math.Max(Nozzle.RequiredFlowRate, Nozzle.MinimumFlowRate)
			If Pump.AvailablePressure < Pump.RequiredPressure Then
				Console.WriteLine($"No pump could be found for a flow rate of {Pump.RequiredFlowRate:N2} l/m and a pressure of {Pump.RequiredPressure:N1} bar.")
			Else
				success = True
			End If
		Catch ex As Exception
			Console.WriteLine($"Exception trying to select pump: {ex.Message}")
			Return False
		End Try

		' Same single retry as for the nozzle; the recursive call reselects the nozzle with more
		' rows and then runs the pump step from the start.
		If Not success AndAlso AutoEnhanceNozzleRows AndAlso NozzleRows = NozzleRowsStd AndAlso NozzleRowsEnh > NozzleRowsStd Then
			Console.WriteLine("Retrying pump selection with extra nozzle rows...")
			NozzleRows = NozzleRowsEnh
			Return Calculate()
		End If

		Return success
	End Function

	''' <summary>
	''' Provide a string containing all relevant adiabatic gas cooler selection parameters.
	''' </summary>
	''' <returns>Adiabatic gas cooler selection output.</returns>
	Public Overrides Function ToString() As String
		' The cast picks the String overload of ToString.
		Return ToString(CType(Nothing, String))
	End Function

	''' <summary>
	''' Provide a string containing all relevant adiabatic gas cooler selection parameters.
	''' </summary>
	''' <param name="format"> Format of output string.</param>
	''' <returns>Adiabatic gas cooler selection output.</returns>
	Public Overloads Function ToString(ByVal format As String) As String
		Return ToString(format, Nothing)
	End Function

	''' <summary>
	''' Provide a string containing all relevant adiabatic gas cooler selection parameters.
	''' </summary>
	''' <param name="format"> Format of output string.  Options are:
	''' <para>"G" Regular output string format. Default.  Invariant regardless of culture.</para>
	''' <para>"SelProg" Output format as used in SelProg design documents. Uses Translator.Translate().</para>
	''' </param>
	''' <returns>Adiabatic gas cooler selection output.</returns>
	Public Overloads Function ToString(ByVal format As String, ByVal formatProvider As IFormatProvider) As String Implements IFormattable.ToString
		' A custom formatter from the provider takes priority over the built-in formats. A
		' GetFormat result that is not an ICustomFormatter makes DirectCast throw.
		If formatProvider IsNot Nothing Then
			Dim formatter As ICustomFormatter = DirectCast(formatProvider.GetFormat(Me.[GetType]()), ICustomFormatter)
			If formatter IsNot Nothing Then
				Return formatter.Format(format, Me, formatProvider)
			End If
		End If

		If [String].IsNullOrEmpty(format) Then
			format = "G"
		End If
		Dim result As String = String.Empty

		' Option Compare Text makes these cases case-insensitive, so "g" and "selprog" match too.
		Select Case format
			Case "G"
				Dim sb = New StringBuilder
				sb.AppendLine("Adiabatic Calculation")
				sb.AppendLine(Nozzle.ToString())
				sb.AppendFormat("Nozzle Quantity: {0} ({1} x {2} x {3}).  Water Supply {4:N4} l/m per nozzle at {5:N1} bar", NozzleQty, CoilsPerUnit, NozzleRows, NozzlesPerRow, Nozzle.FlowRate, Nozzle.RequiredPressure)
				sb.AppendLine()
				If NozzleRows > NozzleRowsStd Then
					sb.AppendLine("WARNING: Extra nozzles in use (at extra cost).")
				End If
				sb.AppendLine(Pump.ToString())
				If Pump.AvailablePressure < Pump.RequiredPressure Then
					sb.AppendLine("WARNING: More nozzles or multiple pumps required (at extra cost).")
				End If
				sb.AppendFormat("Estimated Annual Operating Hours: {0}, Water Consumption: {1:N0} litres ({2:N0} m3)", EstimatedAnnualOperatingHours, EstimatedAnnualWaterConsumption, EstimatedAnnualWaterConsumption / 1000.0)
				sb.AppendLine()
				result = sb.ToString()
			Case "SelProg"
				Dim sb As New StringBuilder()
				sb.AppendLine(Translate("Adiabatic Calculation"))
				' Only the first failure is reported; on a failure no quantities are written.
				If Me.NozzleSelectionFailed Then
					sb.AppendLine(Translate("WARNING: Standard nozzle design not possible.  Please refer to your supplier."))
					sb.AppendLine(Translate("Alternatively, try to reselect with additional nozzles."))
				ElseIf Me.PumpSelectionFailed Then
					sb.AppendLine(Translate("WARNING: Single pump selection not possible.  Please refer to your supplier."))
					sb.AppendLine(Translate("Alternatively, try to reselect with a higher air on temperature."))
				Else
					sb.AppendFormat(Translate("Nozzle Quantity: {0} ({1} x {2} x {3})"), Me.NozzleQty, Me.CoilsPerUnit, Me.NozzleRows, Me.NozzlesPerRow)
					sb.AppendLine()

					If Me.NozzleRows > Me.NozzleRowsStd Then
						sb.AppendLine(Translate("WARNING: Extra nozzles in use (at extra cost)."))
					End If
					sb.AppendFormat(Translate("Water Supply: {0:N4} l/m per nozzle, {1:N1} l/m total at {2:N1} bar"), Me.Nozzle.FlowRate, Pump.RequiredFlowRate, Me.Nozzle.RequiredPressure)
					sb.AppendLine()

					sb.AppendFormat(Translate("Pump: {0}.  {1:N1} l/m, discharge pressure {2:N1} bar"), Me.Pump.PumpId, Pump.RequiredFlowRate, Me.PumpDischargePressure)
					sb.AppendLine()
					If Me.Pump.AvailablePressure < Pump.RequiredPressure Then
						sb.AppendLine(Translate("WARNING: More nozzles or multiple pumps required (at extra cost)."))
					End If

					sb.AppendFormat(Translate("Estimated annual water consumption: {0:N0} litres ({1:N0} m3)"), Me.EstimatedAnnualWaterConsumption, Me.EstimatedAnnualWaterConsumption / 1000.0)
				End If
				sb.AppendLine()
				result = sb.ToString()
			Case Else
				result = MyBase.ToString()
		End Select

		Return result
	End Function

	''' <summary>
	''' Rounds up to the next multiple for positive numbers, e.g. RoundTo(1231, 10): 1231 + 9 =
	''' 1240, 1240 Mod 10 = 0, result 1240, while 1230 stays 1230. A multiple of 0 makes Decimal Mod
	''' throw DivideByZeroException, and CInt limits the result to the Int32 range.
	''' </summary>
	Public Shared Function RoundTo(number As Decimal, Optional multiple As Integer = 1) As Integer
		Dim quotient = CType((number + multiple - 1), Decimal)
		Dim remainder = quotient Mod multiple
		Return CInt(quotient - remainder)
	End Function

	Public Sub Dump(Optional title As String = Nothing)
		Dump(Me, title)
	End Sub

	''' <summary>
	''' Every public property getter runs, so derived values are recomputed and lookups are
	''' performed while the text is built.
	''' </summary>
	Public Shared Sub Dump(o As Object, Optional title As String = Nothing)
		Dim props = o.GetType().GetProperties()
		Dim sb As New StringBuilder()

		For Each prop As PropertyInfo In props
			sb.AppendFormat("{0} = {1}", prop.Name, prop.GetValue(o, Nothing))
			sb.AppendLine()
		Next prop

		MsgBox(sb.ToString(), MsgBoxStyle.OkOnly, If(title, Nothing))
	End Sub

	''' <summary>
	''' Falls back to the English phrase. Translated format strings must keep the same {n}
	''' placeholders that AppendFormat fills.
	''' </summary>
	Protected Function Translate(phrase As String) As String
		If Me.Translator IsNot Nothing Then
			Return Translator.Translate(phrase, "phrases")
		End If
		Return phrase
	End Function
#End Region

	''' <summary>
	''' Encapsulate the logic to return the required Sparge Assembly price.
	''' </summary>
	Public Class PriceCalculator
		Public Property DataManager As DataManager
		Public Property Evaluator As ExpressionEvaluator
		Public Property ProductType As String
		Public Property ModelName As String
		Public Property Material As String
		Public Property PumpId As String
		Public Property UvLamp As Boolean = True
		Public Property TwoCirc As Boolean = False
		Protected SpargeAssemblyOptions As List(Of DataManager.Option)
		Protected ControlBoxOptions As List(Of DataManager.Option)

		''' <summary>
		''' Only stores the inputs; prices are computed each time the price properties are read.
		''' </summary>
		Public Sub Calculate(modelName As String, Optional material As String = Nothing, Optional pumpid As String = Nothing, Optional uvlamp As Boolean = True, Optional twocirc As Boolean = False)
			Me.ModelName = modelName
			Me.Material = material
			Me.PumpId = pumpid
			Me.UvLamp = uvlamp
			Me.TwoCirc = twocirc
		End Sub

		Public ReadOnly Property SpargeAssemblyPrice As Double
			Get
				Return GetSpargeAssemblyPrice(ModelName, Material)
			End Get
		End Property

		Public ReadOnly Property ControlBoxPrice As Double
			Get
				Return GetControlBoxPrice(ModelName, PumpId, UvLamp, TwoCirc)
			End Get
		End Property

		Private Function GetSpargeAssemblyPrice(modelName As String, Optional material As String = Nothing) As Double
			GetSpargeAssemblyPrice = 0

			' An empty list is reloaded on every call; a non-empty one is cached.
			If SpargeAssemblyOptions Is Nothing OrElse SpargeAssemblyOptions.Count = 0 Then
				SpargeAssemblyOptions = DataManager.Default.GetOptions(ProductType, "Adiabatic Sparge Assembly")
			End If
			If Evaluator Is Nothing Then Evaluator = New ExpressionEvaluator

			' The first option with a positive price that applies to the model wins, so list order
			' decides the price. The result is 0 when nothing matches.
			For Each [option] In SpargeAssemblyOptions
				If [option].Price > 0 AndAlso [option].IsApplicable(modelName) Then
					If [String].IsNullOrEmpty([option].Formula) Then
						Return [option].Price
					Else
						' Decimal points in the formula are swapped for the culture separator
						' before it is appended to the culture-formatted price.
						Evaluator.Expression = [option].Price.ToString() & " " & [option].Formula.Replace(".", Global.My.Application.Culture.NumberFormat.NumberDecimalSeparator)
						Return CDbl(Evaluator.Result)
					End If
				End If
			Next
		End Function

		Private Function GetControlBoxPrice(modelName As String, Optional pumpid As String = Nothing, Optional uv As Boolean = True, Optional twocirc As Boolean = False) As Double
			GetControlBoxPrice = 0

			If ControlBoxOptions Is Nothing OrElse ControlBoxOptions.Count = 0 Then
				ControlBoxOptions = DataManager.Default.GetOptions(ProductType, "Adiabatic Control Box")
			End If
			If Evaluator Is Nothing Then Evaluator = New ExpressionEvaluator

			For Each [option] In ControlBoxOptions
				If [option].Price > 0 AndAlso [option].IsApplicable(modelName) Then
					If [String].IsNullOrEmpty([option].Formula) Then
						Return [option].Price
					End If

					Return CDbl(ExpressionEvaluator.Evaluate([option].Price & [option].Formula.Replace(".", Global.My.Application.Culture.NumberFormat.NumberDecimalSeparator)))
				End If
			Next
		End Function

		Public Overrides Function ToString() As String
			Return MyBase.ToString() & ": " & ModelName
		End Function
	End Class

	Public Class NozzleSelector
		Protected LookupTable As LookupTables.LookupTable
		Public Sub New()
			' Load the relevant lookup table for nozzle selection.
			Dim path As String = PathUtil.LocateFile("AdiaNozzle.txt")
			LookupTable = New LookupTables.LookupTable(path)
		End Sub
		Dim _RequiredFlowRate As Double = 0
		Public Property NozzleId As String
		Public Property MinimumFlowRate As Double
		Public Property MaximumFlowRate As Double
		Public Property RequiredFlowRate As Double
			Get
				Return _RequiredFlowRate
			End Get
			Set(value As Double)
				_RequiredFlowRate = value
				Update()
			End Set
		End Property
		Public Property RequiredPressure As Double
		''' <summary>
		''' Actual flow rate of water for this nozzle.
		''' This will be within the MinimumFlowRate and MaximumFlowRate set for the nozzle.
		''' If the RequiredFlowRate is less than MinimumFlowRate, this will be MinimumFlowrate.
		''' If RequiredFlowRate is greater than MaximumFlowRate, this will be MaximumFlowRate.
		''' </summary>
		Public ReadOnly Property FlowRate As Double
			Get
				Return Math.Min(Math.Max(MinimumFlowRate, RequiredFlowRate), MaximumFlowRate)
			End Get
		End Property
		Public Sub Update()
			' Out-of-range flow sets the -1 sentinel read by NozzleSelectionFailed and Calculate.
			' NozzleId and the flow limits then keep their previous values. Only the row with the
			' lowest key is ever selected.
			If RequiredFlowRate < LookupTable.ColumnKeys.MinValue OrElse RequiredFlowRate > LookupTable.ColumnKeys.MaxValue Then
				' ERROR - CANNOT FIND NOZZLE WHICH CAN COPE WITH FLOW RATE
				RequiredPressure = -1
			Else
				' Default selection
				NozzleId = DirectCast(LookupTable.RowKeys.MinValue, String)

				' Find the required pressure for the required flow rate
				RequiredPressure = DirectCast(LookupTable.Lookup(NozzleId, RequiredFlowRate), Double)

				' Check for minimum flow rate first
				MinimumFlowRate = DirectCast(LookupTable.ColumnKeys.MinValue, Double)
				MaximumFlowRate = DirectCast(LookupTable.ColumnKeys.MaxValue, Double)

				' KLUDGE - for some reason, the first column is at 0
				If MinimumFlowRate = 0 Then MinimumFlowRate = DirectCast(LookupTable.ColumnKeys(0.000001), Double)

				' Below the minimum flow, pressure is taken at MinimumFlowRate, since the nozzle
				' cannot deliver less.
				If RequiredFlowRate < MinimumFlowRate Then
					RequiredPressure = DirectCast(LookupTable.Lookup(NozzleId, LookupMethod.Match, MinimumFlowRate, LookupMethod.Higher), Double)
				End If
			End If
		End Sub

		Public Overrides Function ToString() As String
			If RequiredFlowRate < MinimumFlowRate Then
				Return String.Format("NozzleSelector for water flow rate {0:N4} l/m: {1} (min. flow rate {2:N4} l/m, required pressure {3:N1} bar)", RequiredFlowRate, If(NozzleId, "UNDEFINED"), MinimumFlowRate, RequiredPressure)
			Else
				Return String.Format("NozzleSelector for water flow rate {0:N4} l/m: {1} (required pressure {2:N1} bar)", RequiredFlowRate, If(NozzleId, "UNDEFINED"), RequiredPressure)
			End If
		End Function
	End Class

	Public Class PumpSelector
		Protected LookupTable As LookupTables.LookupTable

		Public Sub New()
			' Load the relevant lookup table for Pump selection.
			Dim path As String = PathUtil.LocateFile("AdiaPump.txt")
			LookupTable = New LookupTables.LookupTable(path)

			' Set before any Update runs. The loop in Update indexes RowKeys by the current PumpId
			' to move on to the next pump.
			LookupTable.RowKeys.LookupMethod = LookupMethod.Higher
		End Sub
		Dim _RequiredFlowRate As Double
		Dim _RequiredPressure As Double
		Public Property PumpId As String
		Public Property RequiredFlowRate As Double
			Get
				Return _RequiredFlowRate
			End Get
			Set(value As Double)
				_RequiredFlowRate = value
				Update()
			End Set
		End Property
		Public Property RequiredPressure As Double
			Get
				Return _RequiredPressure
			End Get
			Set(value As Double)
				_RequiredPressure = value
				Update()
			End Set
		End Property
		Public Property AvailablePressure As Double
		Public Sub Update()
			' The -1 sentinel is always below RequiredPressure, because Calculate floors that at
			' 0, so PumpSelectionFailed reports it.
			If RequiredFlowRate < LookupTable.ColumnKeys.MinValue OrElse RequiredFlowRate > LookupTable.ColumnKeys.MaxValue Then
				' ERROR - CANNOT FIND PUMP WHICH CAN COPE WITH FLOW RATE
				AvailablePressure = -1
			Else
				PumpId = DirectCast(LookupTable.RowKeys.MinValue, String)

				AvailablePressure = DirectCast(LookupTable.Lookup(PumpId, RequiredFlowRate), Double)
				' Only check larger pumps if the rated pressure is not sufficient
				While AvailablePressure < RequiredPressure AndAlso LookupTable.RowKeys(PumpId) IsNot Nothing
					PumpId = DirectCast(LookupTable.RowKeys(PumpId), String)
					AvailablePressure = DirectCast(LookupTable.Lookup(PumpId, RequiredFlowRate), Double)
				End While
			End If
		End Sub

		Public Overrides Function ToString() As String
			Return String.Format("PumpSelector for water flow rate {0:N2} l/m and min. additional pump pressure {1:N1} bar: {2} (available pressure {3:N1} bar)", RequiredFlowRate, RequiredPressure, If(PumpId, "UNDEFINED"), AvailablePressure)
		End Function
	End Class

End Class
End Namespace
