' Converts numeric values between engineering units and keeps the catalogue of unit categories
' that those conversions rely on. LoadData builds a fixed list of categories and units, then
' merges an optional XML config file over it. Lookups by name or symbol walk that list in
' insertion order, so the first match wins. Convert first tries a hard-coded factor table keyed by
' the two unit strings. If that fails, it routes the value through the base unit of the one
' category that both units share, using the table or each unit's formula strings evaluated by
' ExpressionEvaluator. A shared Default instance serves callers that pass no provider. Translate
' rewrites symbols and format strings in place, which changes what later symbol lookups match.
' Option Compare Text makes the = and <> string comparisons and the Select Case in this file
' case-insensitive.
Option Compare Text

Imports System.Globalization
Imports Brinebex.Ixvofen.Translation


Public NotInheritable Class UnitConverter
  Implements IUnitConverter, IUnitConversionProvider, ITranslatable

#Region "Members"

  ''' <summary>
  ''' Categories in insertion order; that order decides which entry wins when a name or symbol
  ''' occurs in more than one category.
  ''' </summary>
  Private _Categories As New List(Of UnitCategory)

  ''' <summary>
  ''' Holds either a translator or a translation provider; the Translator getter swaps a provider
  ''' for the translator it supplies.
  ''' </summary>
  Private _Translator As ITranslator = Nothing

  ''' <summary>
  ''' When empty, LoadData searches for a default config file instead of using a given path.
  ''' </summary>
  Private _ConfigFilename As String = ""

#End Region

  ''' <summary>
  ''' Created when the type is first used; its constructor runs LoadData, so the default config file
  ''' is read at that point.
  ''' </summary>
  Private Shared _UnitConverter As New UnitConverter
  Public Shared ReadOnly Property [Default]() As UnitConverter
    Get
      Return _UnitConverter
    End Get
  End Property

  ''' <summary>
  ''' Errors from LoadData are shown in a message box and swallowed, so construction itself does not
  ''' throw. Built-in categories added before a failure while reading the config file stay in the
  ''' list.
  ''' </summary>
  Public Sub New()
    Try
      Call LoadData()
    Catch ex As Exception
      MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace, , "UnitConverter.New")
    End Try
  End Sub

#Region "Properties"

  Public Property ConfigFilename() As String
    Get
      Return _ConfigFilename
    End Get
    Set(value As String)
      ' Reloads only on a real change, and under Option Compare Text a path that differs only in
      ' letter case counts as unchanged. A reload rebuilds everything, discarding runtime edits
      ' and applied translations.
      If value <> _ConfigFilename Then
        _ConfigFilename = value
        Call LoadData()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Returns the live list rather than a copy, so changes made by callers affect every later lookup
  ''' and conversion.
  ''' </summary>
  Public ReadOnly Property Categories() As List(Of UnitCategory)
    Get
      Return _Categories
    End Get
  End Property

  ''' <summary>
  ''' Matches names case-insensitively and returns the first hit. An unknown name yields
  ''' UnitCategory.Unitless rather than Nothing, so callers detect a miss by comparing names, as
  ''' LoadData does.
  ''' </summary>
  Default Public ReadOnly Property Category(ByVal name As String) As UnitCategory
    Get
      Dim unitCat As UnitCategory
      For Each unitCat In Categories
        If String.Compare(name, unitCat.Name, True) = 0 Then
          Return unitCat
        End If
      Next
      Return UnitCategory.Unitless
    End Get

  End Property

  ''' <summary>
  ''' Scans every category in order and matches either the name or the symbol, ignoring case.
  ''' Examples: "mm" returns Dimension's Millimetre, not FinSpacing's; "°F" returns
  ''' DegreeFahrenheit, not IntervalFahrenheit; "kW" returns the Duty Kilowatt. Returns Nothing when
  ''' nothing matches.
  ''' </summary>
  Public ReadOnly Property Unit(ByVal name As String) As UnitData
    Get
      For Each unitCat As UnitCategory In Categories
        For Each unitItem As UnitData In unitCat.AllUnits
          If String.Compare(name, unitItem.Name, True) = 0 Then
            Return unitItem
          End If
          If String.Compare(name, unitItem.Symbol, True) = 0 Then
            Return unitItem
          End If
        Next
      Next
      Return Nothing
    End Get
  End Property


  ''' <summary>
  ''' Searches only one category. An unknown category name falls back to the units of
  ''' UnitCategory.Unitless, and the result is Nothing if none of them match.
  ''' </summary>
  Public ReadOnly Property Unit(ByVal name As String, ByVal category As String) As UnitData
    Get
      Dim unitCat As UnitCategory = Me.Category(category)
      For Each unitItem As UnitData In unitCat.AllUnits
        If String.Compare(name, unitItem.Name, True) = 0 Then
          Return unitItem
        End If
        If String.Compare(name, unitItem.Symbol, True) = 0 Then
          Return unitItem
        End If
      Next
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' When the stored object is a provider, the getter replaces it with the ITranslator it supplies
  ''' and caches that, so later reads skip the provider. The setter casts, so a value that is not an
  ''' ITranslator throws InvalidCastException. Translate below uses its own provider argument, not
  ''' this property.
  ''' </summary>
  Public Property Translator() As Object
    Get
      If TypeOf _Translator Is ITranslationProvider Then
        _Translator = DirectCast(DirectCast(_Translator, ITranslationProvider).GetTranslator(GetType(ITranslator)), ITranslator)
      End If
      Return _Translator
    End Get
    Set(ByVal value As Object)
      _Translator = DirectCast(value, ITranslator)
    End Set
  End Property

#End Region

  ''' <summary>
  ''' Finds the single category that holds both units by name. The first pass collects every
  ''' category containing unit1; the second picks the first of those containing unit2 and gives up
  ''' if another also does. Example: Kilowatt is in Duty and ElectricPower, HorsePower only in
  ''' ElectricPower, so ElectricPower is returned. HorsePower with HorsePower matches ElectricPower
  ''' and ElectricPowerSmall, so the result is Nothing. A Nothing unit on either side also gives
  ''' Nothing.
  ''' </summary>
  Public Function GetCommonCategory(ByVal unit1 As UnitData, ByVal unit2 As UnitData) As UnitCategory
    Dim currentCategory1 As UnitCategory = Nothing
    Dim cat As UnitCategory
    Dim unitItem As UnitData
    Dim candidates As New List(Of UnitCategory)

    For Each cat In Me.Categories
      For Each unitItem In cat.AllUnits
        ' Exit For leaves only the unit loop, so each category is added at most once.
        If Not unit1 Is Nothing AndAlso unitItem.Name = unit1.Name Then
          candidates.Add(cat)
          Exit For
        End If
      Next
    Next

    If candidates.Count = 0 Then
      Return Nothing
    End If

    For Each cat In candidates
      For Each unitItem In cat.AllUnits
        If Not unit2 Is Nothing AndAlso unitItem.Name = unit2.Name Then
          If currentCategory1 Is Nothing Then
            currentCategory1 = cat
            Exit For
          Else
            ' A second category holding both units makes the result ambiguous, so no category is
            ' returned.
            Return Nothing
          End If
        End If
      Next
    Next

    Return currentCategory1
  End Function


  ''' <summary>
  ''' Strings are resolved by name or symbol through Unit, so a symbol shared across categories
  ''' resolves to the first category's unit before the common category is sought.
  ''' </summary>
  Public Function GetCommonCategory(ByVal unit1 As String, ByVal unit2 As String) As UnitCategory
    Dim unitData1 As UnitData = GetUnitData(unit1)
    Dim unitData2 As UnitData = GetUnitData(unit2)
    Return GetCommonCategory(unitData1, unitData2)
  End Function

#Region "Methods"

  ''' <summary>
  ''' Tries three steps in order: identical strings, then the factor table, then the base-unit
  ''' route. NaN means none applied. Example: Convert(20, "°C", "°F") hits the table and gives 20 *
  ''' 1.8 + 32 = 68.
  ''' </summary>
  Public Function Convert(ByVal value As Double, ByVal fromUnit As String, ByVal toUnit As String) As Double Implements IUnitConverter.Convert
    Dim result As Double = Double.NaN

    ' Equal strings, ignoring case, return the value unchanged even when the unit is unknown.
    If String.Compare(fromUnit, toUnit, True) = 0 Then
      Return value
    End If

    result = ConvertInternal(value, fromUnit, toUnit)
    If Not Double.IsNaN(result) Then Return result

    result = ConvertExternal(value, fromUnit, toUnit)
    If Not Double.IsNaN(result) Then Return result

    Return result
  End Function

  ''' <summary>
  ''' Both UnitData arguments must be non-Nothing because their Name is read at once. As a last
  ''' step, this overload applies fromUnit's ToBaseFormula and then toUnit's FromBaseFormula
  ''' directly. A formula of exactly "{0}" is skipped as identity; if only the target formula is
  ''' "{0}", the result stays at the base value.
  ''' </summary>
  Public Function Convert(ByVal value As Double, ByVal unitCategory As UnitCategory,
                          ByVal fromUnit As UnitData, ByVal toUnit As UnitData) As Double Implements IUnitConverter.Convert
    Dim result As Double = Double.NaN

    If fromUnit.Name = toUnit.Name Then
      Return value
    End If

    result = ConvertInternal(value, fromUnit.Name, toUnit.Name)
    If Double.IsNaN(result) Then result = ConvertExternal(value, fromUnit.Name, toUnit.Name)
    If Double.IsNaN(result) AndAlso fromUnit.ToBaseFormula <> "{0}" Then
      ' String.Format inserts the value as {0} using the current culture's number format before
      ' the expression is evaluated.
      result = ExpressionEvaluator.Evaluate(String.Format(fromUnit.ToBaseFormula, value))
      If toUnit.FromBaseFormula <> "{0}" Then
        result = ExpressionEvaluator.Evaluate(String.Format(toUnit.FromBaseFormula, result))
      End If
    End If

    Return result
  End Function

#End Region


#Region " Implementation of IUnitConverter "

  Public Function GetUnitData(ByVal name As String) As UnitData Implements IUnitConverter.GetUnitData
    Return Me.Unit(name)
  End Function

  Public Function GetCategory(ByVal name As String) As UnitCategory Implements IUnitConverter.GetCategory
    Return Me.Category(name)
  End Function

#End Region

  ''' <summary>
  ''' A format of "X", in any case, yields XML-like text with one Category element per category
  ''' listing each unit's name and symbol. Any other format falls back to Object.ToString. As an
  ''' overload, it leaves the parameterless ToString unchanged.
  ''' </summary>
  Public Overloads Function ToString(ByVal format As String) As String
    If format.ToUpper = "X" Then
      Dim sb As New System.Text.StringBuilder()
      sb.AppendLine("<UnitConverter>")
      For Each cat As UnitCategory In Me.Categories
        sb.AppendLine(New XElement("Category", New XAttribute("name", cat.Name), From u In cat.AllUnits
                                   Select New XElement("Unit", New XAttribute("name", u.Name), New XAttribute("symbol", u.Symbol))).ToString)
      Next
      sb.AppendLine("</UnitConverter>")
      Return sb.ToString
    End If
    Return MyBase.ToString()
  End Function


  ''' <summary>
  ''' Builds a lowercased "from|to" key, so both symbols and full names are accepted. An unknown
  ''' pair leaves the result NaN, which tells callers to try the base-unit route.
  ''' </summary>
  Private Function ConvertInternal(ByVal value As Double, ByVal fromUnit As String, ByVal toUnit As String) As Double
    If String.Compare(fromUnit, toUnit, True) = 0 Then
      Return value
    End If

    ' Example: "kW" to "hp" becomes "kw|hp", which divides by 0.746, so 7.46 kW gives 10 hp.
    Dim conversion As String = (fromUnit & "|" & toUnit).ToLower
    Dim result As Double = Double.NaN

    Select Case conversion
      Case "mm|m", "millimetre|metre"
        result = value / 1000.0#
      Case "m|mm", "metre|millimetre"
        result = value * 1000.0#
      Case "mm|in", "millimetre|inch"
        result = value / 25.4
      Case "in|mm", "inch|millimetre"
        result = value * 25.4
      Case "m|ft", "metre|foot"
        result = value * 3.281
      Case "ft|m", "foot|metre"
        result = value / 3.281
      Case "m/s|ft/s", "metrepersecond|footpersecond"
        result = value * 3.281
      Case "ft/s|m/s", "footpersecond|metrepersecond"
        result = value / 3.281
      Case "m2|ft2", "squaremetre|squarefoot"
        result = value * 10.764
      Case "ft2|m2", "squarefoot|squaremetre"
        result = value / 10.764
      ' Fin spacing and fins per inch are reciprocal, so both directions use the same expression:
      ' 2 mm gives 12.7 fpi, and 12.7 fpi gives 2 mm. A value of 0 yields infinity, not NaN, so
      ' the base-unit fallback is not tried.
      Case "mm|fpi", "millimetre|finperinch"
        result = 25.4 / value
      Case "fpi|mm", "finperinch|millimetre"
        result = 25.4 / value
      ' Absolute temperatures need the 32-degree offset: 20 °C gives 68 °F, and 68 °F gives (68 -
      ' 32) / 1.8 = 20 °C. The interval cases below only scale, so 10 K gives 18.
      Case "°c|°f", "c|f", "degreecelsius|degreefahrenheit"
        result = value * 1.8 + 32
      Case "°f|°c", "f|c", "degreefahrenheit|degreecelsius"
        result = (value - 32.0) / 1.8
      Case "k|°f", "k|f", "intervalkelvin|intervalfahrenheit", "intervalkelvin|intervalfahrenheit"
        result = value * 1.8
      Case "°f|k", "f|k", "intervalfahrenheit|intervalkelvin", "intervalfahrenheit|intervalkelvin"
        result = value / 1.8
      Case "k|°ra", "k|ra", "intervalkelvin|intervalrankine", "intervalkelvin|intervalrankine"
        result = value * 1.8
      Case "°ra|k", "ra|k", "intervalrankine|intervalkelvin", "intervalrankine|intervalkelvin"
        result = value / 1.8
      Case "°ra|°f", "ra|f", "intervalrankine|intervalfahrenheit", "intervalrakine|intervalfahrenheit"
        result = value * 1.0#
      Case "°f|°ra", "f|ra", "intervalfahrenheit|intervalrankine", "intervalfahrenheit|intervalrakine"
        result = value * 1.0#
      Case "kw|kcal/hr", "kilowatt|kilocalorieperhour"
        result = value * 859.43435
      Case "kcal/hr|kw", "kilocalorieperhour|kilowatt"
        result = value / 859.43435
      Case "kw|btu/hr", "kilowatt|btuperhour"
        result = value * 3410.5119
      Case "btu/hr|kw", "btuperhour|kilowatt"
        result = value / 3410.5119
      Case "kcal/hr|btu/hr", "kilocalorieperhour|btuperhour"
        result = value * 3.9683216
      Case "btu/hr|kcal/hr", "btuperhour|kilocalorieperhour"
        result = value / 3.9683216
      Case "kw|hp", "kilowatt|horsepower"
        result = value / 0.746
      Case "hp|kw", "horsepower|kilowatt"
        result = value * 0.746
      Case "w|hp", "watt|horsepower"
        result = value / 746
      Case "hp|w", "horsepower|watt"
        result = value * 746
      Case "m3/s|cfm", "cubicmetrepersecond|cubicfootperminute"
        result = value * 2118.96
      Case "cfm|m3/s", "cubicfootperminute|cubicmetrepersecond"
        result = value / 2118.96
      Case "cubicmetrepersecond|cubicmetreperhour", "m3/s|m3/hr"
        result = value * 3600.0#
      Case "cubicmetreperhour|cubicmetrepersecond", "m3/hr|m3/s"
        result = value / 3600.0#
      Case "cubicmetreperhour|cubicfootperminute", "m3/hr|cfm"
        ' Goes through cubic metres per second: 3600 m3/hr is 1 m3/s, which is 2118.96 cfm.
        result = value * 2118.96 / 3600.0#
      Case "cubicfootperminute|cubicmetreperhour", "cfm|m3/hr"
        result = value / 2118.96 * 3600.0#
      Case "l/s|gpm", "litrepersecond|ukgallonperminute"
        result = value * 13.19816
      Case "gpm|l/s", "ukgallonperminute|litrepersecond"
        result = value / 13.19816
      ' US gallon flow reuses the UK gallon factor times 1.201. Only the full names are accepted
      ' for this pair.
      Case "litrepersecond|usgallonperminute"
        result = value * 13.19816 * 1.201
      Case "usgallonperminute|litrepersecond"
        result = value / 13.19816 / 1.201
      Case "bar|psi"
        result = value * 14.5
      Case "psi|bar"
        result = value / 14.5
      Case "kpa|psi", "kilopascal|psi"
        result = value * 0.145037738
      Case "psi|kpa", "psi|kilopascal"
        result = value / 0.145037738
      ' Identity pairs return the value as is, so these conversions never reach the NaN fallback.
      Case "l|dm3", "litre|cubicdecimetre"
        result = value
      Case "dm3|l", "cubicdecimetre|litre"
        result = value
      Case "l|m3", "litre|cubicmetre"
        result = value / 1000.0#
      Case "m3|l", "cubicmetre|litre"
        result = value * 1000.0#
      Case "dm3|m3", "cubicdecimetre|cubicmetre"
        result = value / 1000.0#
      Case "m3|dm3", "cubicmetre|cubicdecimetre"
        result = value * 1000.0#
      Case "dm3|ukgallon", "litre|ukgallon", "cubicdecimetre|ukgallon"
        result = value * 0.219969
      Case "ukgallon|litre", "ukgallon|cubicdecimetre"
        result = value / 0.219969
      Case "dm3|usgallon", "litre|usgallon", "cubicdecimetre|usgallon"
        result = value / 3.7854118
      Case "usgallon|litre", "usgallon|cubicdecimetre"
        result = value * 3.7854118
      Case "ukgallon|usgallon"
        result = value * 1.201
      Case "usgallon|ukgallon"
        result = value / 1.201
      Case "cubicmetre|cubicfoot"
        result = value * 35.3
      Case "cubicfoot|cubicmetre"
        result = value / 35.3
      ' Mean and plain decibel values are passed through unchanged.
      Case "db(a)|db(a) mean", "decibel|decibelmean"
        result = value
      Case "db(a) mean|db(a)", "decibelmean|decibel"
        result = value
    End Select
    Return result
  End Function

  ' Conversion is based on common category or base unit
  Private Function ConvertExternal(ByVal value As Double, ByVal fromUnit As String, ByVal toUnit As String) As Double
    ' Converts in two hops through the common category's base unit, each hop trying the table
    ' first and then the unit's own formula. An unknown unit or no single common category leaves
    ' NaN. If unit1 is itself the base unit, the first hop returns the value through
    ' ConvertInternal's equality check. A NaN from the first hop is carried into the second.
    Dim result As Double = Double.NaN
    Dim unit1 As UnitData = GetUnitData(fromUnit)
    Dim unit2 As UnitData = GetUnitData(toUnit)

    Dim commonCategory As UnitCategory = GetCommonCategory(unit1, unit2)
    If commonCategory IsNot Nothing Then
      ' Uses unit names rather than the caller's strings, so table keys written with full names
      ' match even when symbols were passed in.
      result = ConvertInternal(value, unit1.Name, commonCategory.BaseUnit.Name)
      If Double.IsNaN(result) Then
        result = ConvertExternal(value, unit1.ToBaseFormula)
      End If
      value = result
      result = ConvertInternal(value, commonCategory.BaseUnit.Name, unit2.Name)
      If Double.IsNaN(result) Then
        result = ConvertExternal(value, unit2.FromBaseFormula)
      End If
    End If
    Return result
  End Function

  ''' <summary>
  ''' The formula must hold a {0} placeholder; the value is formatted into it and the resulting text
  ''' is evaluated.
  ''' </summary>
  Private Function ConvertExternal(ByVal value As Double, ByVal formula As String) As Double
    Dim result As Double = Double.NaN
    result = ExpressionEvaluator.Evaluate(String.Format(formula, value))
    Return result
  End Function

#Region " Helper Methods "

#Region " LoadData "

  ''' <summary>
  ''' Rebuilds the catalogue from scratch: it clears the list, adds the built-in categories and then
  ''' merges the config file. UnitData takes name, symbol, to-base formula, from-base formula,
  ''' minimum, maximum, increments, decimals, format string, unit system and a customized flag, as
  ''' the config parsing below shows. Built-ins pass False and empty formulas, so their base-unit
  ''' route depends on the table.
  ''' </summary>
  Private Sub LoadData()
    ' Clearing first keeps reloads triggered by the ConfigFilename setter from duplicating
    ' categories.
    Me.Categories.Clear()

    Dim unitCat As UnitCategory

    ' TEMPERATURE
    unitCat = New UnitCategory("Temperature")
    unitCat.AllUnits.Add(New UnitData("DegreeCelsius", "°C", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("DegreeFahrenheit", "°F", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "Imperial,US", False))
    Me.Categories.Add(unitCat)

    ' TEMPERATURE DIFFERENCE 
    unitCat = New UnitCategory("TemperatureDifference")
    unitCat.AllUnits.Add(New UnitData("IntervalKelvin", "K", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("IntervalRankine", "°Ra", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "Imperial", False))
    unitCat.AllUnits.Add(New UnitData("IntervalFahrenheit", "°F", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "US", False))
    Me.Categories.Add(unitCat)

    ' ALTITUDE
    unitCat = New UnitCategory("Altitude")
    unitCat.AllUnits.Add(New UnitData("Metre", "m", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("Foot", "ft", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "Imperial,US", False))
    Me.Categories.Add(unitCat)

    ' DIMENSION
    unitCat = New UnitCategory("Dimension")
    unitCat.AllUnits.Add(New UnitData("Millimetre", "mm", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "0", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("Inch", "in", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "Imperial,US", False))
    Me.Categories.Add(unitCat)


    ' AREA
    unitCat = New UnitCategory("Area")
    unitCat.AllUnits.Add(New UnitData("SquareMetre", "m2", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("SquareFoot", "ft2", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "", "", "Imperial,US", False))
    Me.Categories.Add(unitCat)

    ' DUTY
    unitCat = New UnitCategory("Duty")
    ' This Kilowatt is a separate object from the one in ElectricPower, so config edits reach only
    ' the one in the named category.
    unitCat.AllUnits.Add(New UnitData("Kilowatt", "kW", "", "", "0", "79228162514264337593543950336", "1,0.1,10,1,10", "1,3,10,2,100,1,0", "{0:N?} {1}", "SI", False))
    unitCat.AllUnits.Add(New UnitData("KiloCaloriePerHour", "kcal/hr", "", "", "0", "79228162514264337593543950336", "100,1,10", "100,1,0", "", "Metric", False))
    unitCat.AllUnits.Add(New UnitData("BtuPerHour", "Btu/hr", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "1000,100,1000", "0", "", "Imperial,US", False))
    Me.Categories.Add(unitCat)

    ' MASS FLOW
    unitCat = New UnitCategory("MassFlow")
    unitCat.AllUnits.Add(New UnitData("KilogramsPerSecond", "kg/s", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "0.01", "3", "", "SI", False))
    Me.Categories.Add(unitCat)

    ' FLOW RATE
    unitCat = New UnitCategory("FlowRate")
    unitCat.AllUnits.Add(New UnitData("LitrePerSecond", "l/s", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "2", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("UKGallonPerMinute", "Imp.gpm", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "Imperial", False))
    unitCat.AllUnits.Add(New UnitData("USGallonPerMinute", "US gpm", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "US", False))
    Me.Categories.Add(unitCat)

    ' PRESSURE
    unitCat = New UnitCategory("Pressure")
    unitCat.AllUnits.Add(New UnitData("Bar", "bar", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("PSI", "psi", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "Imperial,US", False))
    Me.Categories.Add(unitCat)

    ' AIR PRESSURE DROP
    unitCat = New UnitCategory("AirPressureDrop")
    unitCat.AllUnits.Add(New UnitData("Pascal", "Pa", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "", "", "SI", False))
    Me.Categories.Add(unitCat)

    ' FLUID PRESSURE DROP
    unitCat = New UnitCategory("FluidPressureDrop")
    unitCat.AllUnits.Add(New UnitData("KiloPascal", "kPa", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "0", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("PSI", "psi", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "US", False))
    Me.Categories.Add(unitCat)


    ' FLUID VOLUME
    unitCat = New UnitCategory("FluidVolume")
    unitCat.AllUnits.Add(New UnitData("Litre", "l", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("CubicDecimetre", "dm3", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("UKGallon", "Imp.gal", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "2", "", "Imperial", False))
    unitCat.AllUnits.Add(New UnitData("USGallon", "US gal", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "2", "", "US", False))
    Me.Categories.Add(unitCat)

    ' AIR VOLUME
    unitCat = New UnitCategory("AirVolume")
    unitCat.AllUnits.Add(New UnitData("CubicMetre", "m3", "", "", "0", "79228162514264337593543950336", "1,0.1,10,1,10", "1,3,10,2,100,1,0", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("CubicFoot", "ft3", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "1000,100,1000", "0", "", "Imperial,US", False))
    Me.Categories.Add(unitCat)

    ' AIR FLOW
    unitCat = New UnitCategory("AirFlow")
    unitCat.AllUnits.Add(New UnitData("CubicMetrePerSecond", "m3/s", "", "", "0", "79228162514264337593543950336", "1,0.1,10,1,10", "1,3,10,2,100,1,0", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("CubicMetrePerHour", "m3/hr", "", "", "0", "79228162514264337593543950336", "100,1,10", "100,1,0", "", "Metric", False))

    unitCat.AllUnits.Add(New UnitData("CubicFootPerMinute", "cfm", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "1000,100,1000", "0", "", "Imperial,US", False))
    Me.Categories.Add(unitCat)

    ' FIN SPACING
    unitCat = New UnitCategory("FinSpacing")
    ' A second Millimetre separate from Dimension's. Unit("mm") never reaches it, but
    ' ConvertInternal still handles mm to fpi by the string key.
    unitCat.AllUnits.Add(New UnitData("Millimetre", "mm", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("FinPerInch", "fpi", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "", "", "Imperial,US", False))
    Me.Categories.Add(unitCat)

    ' VELOCITY
    unitCat = New UnitCategory("Velocity")
    unitCat.AllUnits.Add(New UnitData("MetrePerSecond", "m/s", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("FootPerSecond", "f/s", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "1", "", "Imperial,US", False))
    Me.Categories.Add(unitCat)

    ' NOISE
    unitCat = New UnitCategory("Noise")
    unitCat.AllUnits.Add(New UnitData("DecibelMean", "dB(A) mean", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "", "", "SI", False))
    unitCat.AllUnits.Add(New UnitData("Decibel", "dB(A)", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "", "", "SI", False))
    Me.Categories.Add(unitCat)

    ' PERCENTAGE
    unitCat = New UnitCategory("Percentage")
    unitCat.AllUnits.Add(New UnitData("Percent", "%", "", "", "-79228162514264337593543950336", "79228162514264337593543950336", "", "", "", "", False))
    Me.Categories.Add(unitCat)

    ' ELECTRIC POWER
    unitCat = New UnitCategory("ElectricPower")
    unitCat.AllUnits.Add(New UnitData("Kilowatt", "kW", "", "", "0", "79228162514264337593543950336", "1,0.1,10,1,10", "1,3,10,2,100,1,0", "{0:N?} {1}", "SI", False))
    unitCat.AllUnits.Add(New UnitData("HorsePower", "hp", "", "", "0", "79228162514264337593543950336", "1,0.1,10,1,10", "1,3,10,2,100,1,0", "{0:N?} {1}", "US", False))
    Me.Categories.Add(unitCat)

    ' Watt exists only here, so watt with horsepower resolves to this category even though
    ' HorsePower also sits in ElectricPower.
    unitCat = New UnitCategory("ElectricPowerSmall")
    unitCat.AllUnits.Add(New UnitData("Watt", "W", "", "", "0", "79228162514264337593543950336", "", "", "{0:N?} {1}", "SI", False))
    unitCat.AllUnits.Add(New UnitData("HorsePower", "hp", "", "", "0", "79228162514264337593543950336", "1,0.1,10,1,10", "1,3,10,2,100,1,0", "{0:N?} {1}", "US", False))
    Me.Categories.Add(unitCat)


    ' An explicit ConfigFilename wins; otherwise PathUtil.LocateFile is asked for the file name
    ' with the shown pattern.
    Dim fn As String = _ConfigFilename
    If fn = "" Then fn = PathUtil.LocateFile("UnitConverter.config", "~\*")


    ' Without an existing file, only the built-in categories remain.
    If IO.File.Exists(fn) Then
      ' Assigning through the property records the located path. When it differs from the stored
      ' one, the setter runs LoadData again, which rebuilds and merges the file before this call
      ' continues and reads the file itself.
      Me.ConfigFilename = fn

      Dim doc As New Xml.XmlDocument
      doc.Load(fn)
      Dim nodes As Xml.XmlNodeList
      ' The //Category path picks up Category elements at any depth in the document.
      nodes = doc.SelectNodes("//Category")
      For Each catNode As Xml.XmlNode In nodes
        ' Both name and action attributes are required; a missing one throws
        ' NullReferenceException, which during construction ends in the message box. The action is
        ' lowercased before it is compared.
        Dim catName As String = catNode.Attributes("name").Value
        Dim action As String = catNode.Attributes("action").Value.ToLower
        If action = "replace" Then
          unitCat = Me.Category(catName)
          ' Category returns Unitless for an unknown name, so the name comparison tells a real
          ' match apart and only a real category is emptied.
          If unitCat.Name = catName Then
            unitCat.AllUnits.Clear()
          End If
        End If

        ' New categories are appended at the end, so built-ins still win name and symbol ties in
        ' Unit lookups.
        unitCat = Me.Category(catName)
        If unitCat.Name <> catName Then
          unitCat = New UnitCategory(catName)
          Me.Categories.Add(unitCat)        ' und in die Liste aufnehmen.
        End If

        ' Only direct Unit children of this Category element are read.
        For Each unitNode As Xml.XmlNode In catNode.SelectNodes("Unit")
          Dim unitName As String = unitNode.Attributes("name").Value
          Dim unitItem As UnitData = unitCat.UnitByName(unitName)
          ' A unit not yet in the category is added with missing attributes as empty strings and
          ' the customized flag set to True.
          If unitItem Is Nothing Then
            unitCat.AllUnits.Add(New UnitData(AttrOrDefault(unitNode, "name"),
                   AttrOrDefault(unitNode, "symbol"), AttrOrDefault(unitNode, "tobaseformula"),
                   AttrOrDefault(unitNode, "frombaseformula"), AttrOrDefault(unitNode, "minvalue"),
                   AttrOrDefault(unitNode, "maxvalue"), AttrOrDefault(unitNode, "increments"),
                   AttrOrDefault(unitNode, "decimals"), AttrOrDefault(unitNode, "formatstring"),
                   AttrOrDefault(unitNode, "unitsystem"), True))
            unitItem = unitCat.AllUnits(unitCat.AllUnits.Count - 1)
          Else
            ' For an existing unit, each attribute is overwritten only when it is present and
            ' non-empty; an empty attribute keeps the old value.
            unitItem.Symbol = AttrOrDefault(unitNode, "symbol", unitItem.Symbol)
            unitItem.ToBaseFormula = AttrOrDefault(unitNode, "tobaseformula", unitItem.ToBaseFormula)
            unitItem.FromBaseFormula = AttrOrDefault(unitNode, "frombaseformula", unitItem.FromBaseFormula)
            unitItem.MinValue = AttrOrDefault(unitNode, "minvalue", unitItem.MinValue)
            unitItem.MaxValue = AttrOrDefault(unitNode, "maxvalue", unitItem.MaxValue)
            ' The current list is turned into a comma string as the default, so an absent
            ' attribute round-trips back to the same list.
            unitItem.Increments = UnitData.StringToList(AttrOrDefault(unitNode, "increments", UnitData.ListToString(unitItem.Increments, ",")))
            unitItem.Decimals = UnitData.StringToList(AttrOrDefault(unitNode, "decimals", UnitData.ListToString(unitItem.Decimals, ",")))
            unitItem.FormatString = AttrOrDefault(unitNode, "formatstring", unitItem.FormatString)
            unitItem.UnitSystem = AttrOrDefault(unitNode, "unitsystem", unitItem.UnitSystem)
            unitItem.Customized = True
          End If
        Next
      Next
    End If
  End Sub

  ''' <summary>
  ''' Returns the default for a missing node, a missing attribute, an empty value or any exception
  ''' while reading it.
  ''' </summary>
  Private Function AttrOrDefault(ByVal node As Xml.XmlNode, ByVal attrName As String, Optional ByVal [default] As String = "") As String
    Try
      If Not node Is Nothing AndAlso Not node.Attributes(attrName) Is Nothing AndAlso node.Attributes(attrName).Value <> "" Then
        Return node.Attributes(attrName).Value
      Else
        Return [default]
      End If
    Catch ex As Exception
      Return [default]
    End Try
  End Function

#End Region

  ''' <summary>
  ''' Uses the provider's ITranslator, or Translator.Default when there is none. Each unit's name is
  ''' looked up in the "UnitSymbols" and "UnitFormats" sets, and a result equal to the name is
  ''' treated as no translation. Changes are made in place on the shared unit objects, so later
  ''' symbol lookups and string conversions see them until LoadData runs again.
  ''' </summary>
  Protected Sub Translate(ByVal culture As CultureInfo, ByVal provider As ITranslationProvider)
    Dim activeTranslator As ITranslator = Nothing
    If provider IsNot Nothing Then
      activeTranslator = DirectCast(provider.GetTranslator(GetType(ITranslator)), ITranslator)
    End If
    If activeTranslator Is Nothing Then
      activeTranslator = Translation.Translator.Default
    End If

    Dim transStr As String
    For Each unitCat As UnitCategory In Me.Categories
      For Each unitItem As UnitData In unitCat.AllUnits
        transStr = activeTranslator.Translate(unitItem.Name, "UnitSymbols", culture)
        If transStr <> unitItem.Name Then
          unitItem.Symbol = transStr
        End If
        transStr = activeTranslator.Translate(unitItem.Name, "UnitFormats", culture)
        If transStr <> unitItem.Name Then
          unitItem.FormatString = transStr
        End If
      Next
    Next
  End Sub

#End Region

#Region "Implementation of ITranslatable"

  ''' <summary>
  ''' Routes the explicit interface call to the protected Translate method.
  ''' </summary>
  Private Sub ITranslatable_Translate(ByVal culture As CultureInfo, ByVal provider As ITranslationProvider) Implements ITranslatable.Translate
    Translate(culture, provider)
  End Sub

#End Region

#Region " Implementation of IUnitConversionProvider "

  ''' <summary>
  ''' Returns this instance only when IUnitConverter is requested and Nothing for any other type, so
  ''' a UnitConverter can act as its own provider.
  ''' </summary>
  Public Function GetUnitConverter(ByVal type As Type) As Object Implements IUnitConversionProvider.GetUnitConverter
    If type Is GetType(IUnitConverter) Then
      Return Me
    End If
    Return Nothing
  End Function

#End Region


  ''' <summary>
  ''' Uses the provider's converter when it supplies one, otherwise the shared Default instance. A
  ''' Nothing provider is allowed.
  ''' </summary>
  Public Shared Function Convert(ByVal value As Double,
                          ByVal fromUnit As String,
                          ByVal toUnit As String,
                          ByVal provider As IUnitConversionProvider) As Double
    Dim incoordinator As IUnitConverter = Nothing
    If provider IsNot Nothing Then
      incoordinator = DirectCast(provider.GetUnitConverter(GetType(IUnitConverter)), IUnitConverter)
    End If
    If incoordinator Is Nothing Then
      incoordinator = [Default]
    End If

    Return incoordinator.Convert(value, fromUnit, toUnit)
  End Function

End Class
