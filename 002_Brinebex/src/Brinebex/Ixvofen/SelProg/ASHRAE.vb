Option Compare Text

Imports System.Diagnostics.CodeAnalysis

Namespace Brinebex.Ixvofen.SelProg

  ''' <summary>
  ''' The ASHRAE Fundamrntals manual is a definitive reference in the study of thermodynamic.It is a 
  ''' respected reference in the HRV industry.This includes methodologies for calculating the properties
  ''' of air and water at certain temperatures according to Equations 13 through 35 or ASHRAE 1985 Fundamentals
  ''' (Chapter 6), "Thermophysical Properties of Refrigerants".
  ''' </summary>
  ''' <remarks>BRINEBEX Ixvofen Selection Program</remarks>
  <SuppressMessage("Microsoft.Globalization", "CA1303")>
  Public Class ASHRAE

    Public Const ZeroAbs As Double = 273.15

    ' Constants for calculation of Psat...
    Public Const CHR1 As Double = 0.62198
    Public Const CHR2 As Double = 2501.0
    Public Const CHR3 As Double = -2.381
    Public Const CHR4 As Double = 1.805
    Public Const CHR5 As Double = -4.186
    Public Const CHR6 As Double = 1.6078
    Public Const CHR7 As Double = 1.006

    ' Specific gas constant for dry air
    Public Const Ra As Double = 287.055

    Public Const AirPressureStd As Double = 101.325

#Region " Coefficient for Psi Calculation "

    Public Const Con1 As Decimal = -5674.5359D
    Public Const Con2 As Decimal = -0.51523058D
    Public Const Con3 As Decimal = -0.009677843D
    Public Const Con4 As Decimal = 0.00000062215701D
    Public Const Con5 As Decimal = 0.0000000020747825D
    Public Const Con6 As Decimal = -0.0000000000009484024D
    Public Const Con7 As Decimal = 4.1635019D
    Public Const Con8 As Decimal = -5800.2206D
    Public Const Con9 As Decimal = -5.516256D
    Public Const Con10 As Decimal = -0.048640239D
    Public Const Con11 As Decimal = 0.000041764768D
    Public Const Con12 As Decimal = -0.000000014452093D
    Public Const Con13 As Decimal = 6.5459673D

#End Region

    Public Shared Function AltitudeToPressure(altitude As Double) As Decimal
      If (altitude < -418) OrElse (altitude > 8848) Then
        Throw New ArgumentOutOfRangeException("altitude", String.Format("ASHRAE.FindAirPressure: Altitude ({0}) must be in the range -418 to +8848 m (Shore of the Dead Sea to the top of Everest).", altitude))
      End If

      Dim result As Double = AirPressureStd + (-0.011468643 * altitude) + (4.0390573E-07 * (altitude ^ 2))
      Return result
    End Function

    ''' <summary>
    ''' This function is to find Psat (Pressure of air-water vapor saturated mixture) in ASHRAE p.6.6
    ''' </summary>
    Public Shared Function FindPressSatWater(ByVal tempAbs As Decimal) As Decimal
      Dim result As Decimal

      If tempAbs <= ZeroAbs Then
        ' -100.0°C < ta < 0.01°C (173.15 K < T < 273.16 K)
        result = Math.Exp(Con1 / tempAbs + Con2 + Con3 * tempAbs + Con4 * tempAbs ^ 2 + Con5 * tempAbs ^ 3 + Con6 * tempAbs ^ 4 + Con7 * Math.Log(tempAbs))
      Else
        ' 0.01°C < ta < 200.0°C (273.16 K < T < 473.15 K)
        result = Math.Exp(Con8 / tempAbs + Con9 + Con10 * tempAbs + Con11 * tempAbs ^ 2 + Con12 * tempAbs ^ 3 + Con13 * Math.Log(tempAbs))
      End If

      Return result
    End Function

    Public Shared Function FindWaterContent(airDb As Double, airWb As Double, humidityRatio As Double) As Double
      Dim result As Double = ((CHR2 + CHR3 * airWb) * humidityRatio - (airDb - airWb)) / (CHR2 + CHR4 * airDb + CHR5 * airWb)
      Return result
    End Function

    Public Shared Function FindHumidityRatioSat(ByVal pressSatWater As Double, Optional airPressure As Double = AirPressureStd) As Double
      'According to ASHRAE 2005 Fundamentals (Chapter 6), "Thermophysical Properties of Refrigerants":
      Dim result As Double = CHR1 * pressSatWater / (airPressure - pressSatWater)

      Return result
    End Function

    Public Shared Function AirRH(ByVal degreeOfSat As Double, ByVal pressSatWater As Double, Optional airPressure As Double = AirPressureStd) As Double
      ' According to ASHRAE 2005 Fundamentals (Chapter 6), "Thermophysical Properties of Refrigerants":
      Dim result As Double = degreeOfSat / (1 - (1 - degreeOfSat) * (pressSatWater / airPressure))
      Return result
    End Function

    Public Shared Function RH(airDryBulb As Double, airWetBulb As Double, Optional airPressure As Double = AirPressureStd) As Double
      If airDryBulb < -100 OrElse airDryBulb > 200 Then
        Throw New ArgumentOutOfRangeException("airDryBulb", String.Format("ASHRAE.RH: Air Dry Bulb ({0}) must be in the range -100 to +200 °C.", airDryBulb))
      End If

      If airWetBulb < -100 OrElse airWetBulb > airDryBulb Then
        Throw New ArgumentOutOfRangeException("airWetBulb", String.Format("ASHRAE.RH: Air Wet Bulb ({0}) must be in the range -100 to AirDry Bulb ({1}) °C.", airWetBulb, airDryBulb))
      End If

      If airPressure < 30 OrElse airPressure > 110 Then
        Throw New ArgumentOutOfRangeException("airPressure", String.Format("ASHRAE.WetBulb: Air Pressure ({0}) must be in the range 30 to 110 kPa.", airPressure))
      End If

      ' Transfer "°C" to "T" in K to T = t + 273.15K...
      Dim airDryBulbAbs As Double = airDryBulb + ZeroAbs
      Dim airWetBulbAbs As Double = airWetBulb + ZeroAbs

      Dim psi, hr, entHumidAir As Double

      Dim pressSatWaterIn As Decimal = FindPressSatWater(airDryBulbAbs)
      Dim pressSatWaterOut As Decimal = FindPressSatWater(airWetBulbAbs)

      ' Convert humidity ratio of air inlet...
      Dim psiIn As Double = FindHumidityRatioSat(pressSatWaterIn, airPressure)

      ' Convert humidity ratio of air outlet...
      Dim psiOut As Double = FindHumidityRatioSat(pressSatWaterOut, airPressure)

      ' Find Entalphy of air...
      entHumidAir = FindWaterContent(airDryBulb, airWetBulb, psiOut)

      ' Find the degree of saturation...
      psi = entHumidAir / psiIn

      ' The relative humidity is defined as ratio (percentage) of actual pressure to air saturate pressure at temperature of air
      ' relative humidity (%) =  100 * actual pressure / air saturate pressure
      ' relative humidity (%) =  100 * (Actual Pressure / (Ra * temperature)) / (Air Saturate Pressure / (Ra * temperature))...

      ' relative humidity (%) =  100 * degree of saturation / (1 - (1 - degree of saturation) * air saturate pressure  / air pressure)
      hr = AirRH(psi, pressSatWaterIn, airPressure) * 100.0

      ' Find the relative humidity...
      Return hr
    End Function

    Public Shared Function WetBulb(airDryBulb As Double, airRH As Double, Optional airPressure As Double = AirPressureStd) As Double
      If airDryBulb < -100 OrElse airDryBulb > 200 Then
        Throw New ArgumentOutOfRangeException("airDryBulb", String.Format("ASHRAE.WetBulb: Air Dry Bulb ({0}) must be in the range -100 to +200 °C.", airDryBulb))
      End If

      If airRH < 0 OrElse airRH > 100 Then
        Throw New ArgumentOutOfRangeException("airRH", String.Format("ASHRAE.WetBulb: Air RH ({0}) must be in the range 0 to 100%.", airRH))
      End If

      If airPressure < 30 OrElse airPressure > 110 Then
        Throw New ArgumentOutOfRangeException("airPressure", String.Format("ASHRAE.WetBulb: Air Pressure ({0}) must be in the range 30 to 110 kPa.", airPressure))
      End If

      If airRH = 100.0 Then
        Return airDryBulb
      End If

      ' We have several options here, depending on how refined we want it...
      ' 1) Estimate by applying the equation continually on 1 degree intervals...
      ' 2) Use a variable estimate of steps.  We can find a bigger range in 5 degree steps, then 1 degree, then 0.1 degree, etc.

      Dim testAirRH As Double
      Dim testWetBulb As Double = airDryBulb
      Do
        testWetBulb -= 1
        testAirRH = RH(airDryBulb, testWetBulb, airPressure)
      Loop Until testAirRH < airRH
      Do
        testWetBulb += 0.1
        testAirRH = RH(airDryBulb, testWetBulb, airPressure)
      Loop Until testAirRH > airRH
      Do
        testWetBulb -= 0.01
        testAirRH = RH(airDryBulb, testWetBulb, airPressure)
      Loop Until testAirRH < airRH
      Do
        testWetBulb += 0.001
        testAirRH = RH(airDryBulb, testWetBulb, airPressure)
      Loop Until testAirRH > airRH

      ' At this point, we should have sufficient accuracy!
      Return testWetBulb
    End Function

  End Class

End Namespace
