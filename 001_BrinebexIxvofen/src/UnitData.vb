' Describes measurement units and groups them into named categories, and declares the interfaces
' used to convert values between units. UnitData holds a unit's name, symbol, display format,
' formulas to and from a base unit, and value limits. It also holds increment and decimal-place
' tables keyed by magnitude, parsed from comma-separated text. UnitCategory owns a list of
' UnitData and finds units by name or by unit system, falling back to its base unit.
' UnitCategoryConverter offers the category names from UnitConverter.Default as standard values.
' Option Compare Text makes every string = in this file case-insensitive.
Option Compare Text

Imports System.Collections.Generic
Imports System.Text
Imports Brinebex.Ixvofen.Translation

  
<System.Diagnostics.DebuggerDisplay("Brinebex.Ixvofen.UnitData: {Name}")> _
Public Class UnitData

    ''' <summary>
    ''' Empty text becomes the defaults in the constructor, so None gets identity formulas and the
    ''' default format. Each table string "" parses to a single 0 entry, so None's Increment is 1
    ''' and its DecimalPlaces is 0.
    ''' </summary>
    Public Shared ReadOnly None As New UnitData("", "", "", "", CDbl(Decimal.MinValue), CDbl(Decimal.MaxValue), "", "")

    ''' <summary>
    ''' Empty symbol, format and formula arguments are replaced with defaults. The increment and
    ''' decimal strings are parsed and appended to lists that the field initializers have already
    ''' created.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal symbol As String, _
    ByVal toBaseFormula As String, ByVal fromBaseFormula As String, _
    ByVal minValue As Double, ByVal maxValue As Double, _
    ByVal increments As String, ByVal decimals As String, _
    Optional ByVal formatString As String = "", Optional ByVal unitSystem As String = "", _
    Optional ByVal customized As Boolean = False)
      Me.Name = name
      Me.Symbol = symbol
      ' In Visual Basic a Nothing string compares equal to "", so a Nothing symbol also falls back
      ' to the name.
      If Me.Symbol = "" Then Me.Symbol = name
      Me.FormatString = formatString
      If Me.FormatString = "" Then Me.FormatString = "{0:F?} {1}"
      Me.ToBaseFormula = toBaseFormula
      If Me.ToBaseFormula = "" Then Me.ToBaseFormula = "{0}"
      Me.FromBaseFormula = fromBaseFormula
      If Me.FromBaseFormula = "" Then Me.FromBaseFormula = "{0}"
      Me.MinValue = minValue
      Me.MaxValue = maxValue
      ' StringToList calls Split on its input, so Nothing for increments or decimals throws here.
      Me.Increments.AddRange(StringToList(increments))
      Me.Decimals.AddRange(StringToList(decimals))
      Me.UnitSystem = unitSystem
      Me.Customized = customized
    End Sub

    Public Sub New(ByVal name As String, ByVal symbol As String, _
    ByVal toBaseFormula As String, ByVal fromBaseFormula As String, _
    ByVal minValue As String, ByVal maxValue As String, _
    ByVal increments As String, ByVal decimals As String, _
    Optional ByVal formatString As String = "", Optional ByVal unitSystem As String = "", _
    Optional ByVal customized As Boolean = False)
      ' Empty limits mean unbounded, the Decimal range used by None and the property defaults.
      ' Other limits parse with the invariant culture, so "0.5" works in any locale, and
      ' non-numeric text throws FormatException.
      Me.New(name, symbol, toBaseFormula, fromBaseFormula, _
      If(minValue = "", CDbl(Decimal.MinValue), Double.Parse(minValue, Globalization.CultureInfo.InvariantCulture)), _
      If(maxValue = "", CDbl(Decimal.MaxValue), Double.Parse(maxValue, Globalization.CultureInfo.InvariantCulture)), _
      increments, decimals, formatString, unitSystem, customized)
    End Sub

    Public Property Name As String
    Public Property Symbol As String = ""
    Public Property FormatString As String = ""
    Public Property ToBaseFormula As String
    Public Property FromBaseFormula As String
    Public Property MinValue As Double = CDbl(Decimal.MinValue)
    Public Property MaxValue As Double = CDbl(Decimal.MaxValue)

    Friend Increments As New List(Of Double)
    Friend Decimals As New List(Of Double)

    Public Property UnitSystem As String = ""
    Public Property Customized As Boolean = False

    ''' <summary>
    ''' A zero increment is replaced by 1, so callers stepping by it never get a zero step. Example:
    ''' with Increments {10, 0.5, 100, 1, 5}, the number 3 gives 0.5, 50 gives 1 and 200 gives 5.
    ''' </summary>
    Default Public ReadOnly Property Increment(ByVal number As Double) As Double
      Get
        Dim inc As Double = ValueByMagnitude(Increments, number, 1)
        Return If(inc = 0, 1, inc)
      End Get
    End Property

    ''' <summary>
    ''' CInt rounds the table value to the nearest integer, with ties going to the even one. An
    ''' empty table gives 0.
    ''' </summary>
    Public ReadOnly Property DecimalPlaces(ByVal number As Double) As Integer
      Get
        Return CInt(ValueByMagnitude(Decimals, number, 0))
      End Get
    End Property

    Public Overrides Function ToString() As String
      Return Symbol
    End Function

    ''' <summary>
    ''' Double.TryParse uses the current culture and sets number to 0 when an item does not parse.
    ''' Blank or bad items therefore become 0 entries instead of being dropped, and "" yields {0}.
    ''' </summary>
    Public Shared Function StringToList(ByVal input As String) As IEnumerable(Of Double)
      Dim result As New List(Of Double)
      Dim number As Double
      For Each item As String In input.Split(","c)
        number = Double.NaN
        Double.TryParse(item, number)
        result.Add(number)
      Next
      Return result
    End Function

    ''' <summary>
    ''' Each value is written with its own ToString, so numbers follow the current culture. A
    ''' Nothing element throws.
    ''' </summary>
    Public Shared Function ListToString(ByVal list As System.Collections.IEnumerable, Optional ByVal separator As String = ",") As String
      Dim result As New StringBuilder
      Dim value As Object
      For Each value In list
        If result.Length > 0 Then result.Append(separator)
        result.Append(value.ToString)
      Next
      Return result.ToString
    End Function


    ''' <summary>
    ''' The list alternates threshold and value and ends with a fallback value: t0, v0, t1, v1, …,
    ''' vLast. The first threshold greater than number selects its paired value, so thresholds
    ''' should ascend. Example: with {1, 2, 10, 1, 0}, 0.5 gives 2, 5 gives 1 and 50 gives 0.
    ''' </summary>
    Private Function ValueByMagnitude(ByVal list As List(Of Double), _
     ByVal number As Double, ByVal defaultValue As Double) As Double
      If list Is Nothing OrElse list.Count = 0 Then Return defaultValue
      ' A single element is the fallback with no thresholds, so it applies to every number.
      If list.Count = 1 Then Return list(0)
      If list.Count Mod 2 = 1 Then
        For index As Integer = 0 To list.Count - 2 Step 2
          If number < list(index) Then Return list(index + 1)
        Next
        Return list(list.Count - 1)
      Else
        ' An even count leaves a threshold without its paired value.
        Throw New ArgumentException("List must contain an odd number of elements.", "list")
      End If
    End Function

  End Class

  <System.Diagnostics.DebuggerDisplay("Brinebex.Ixvofen.UnitCategory: {Name}")> _
  Public Class UnitCategory

    ''' <summary>
    ''' Has no units, so its BaseUnit resolves to UnitData.None.
    ''' </summary>
    Public Shared ReadOnly Unitless As New UnitCategory("Unitless")

    Public ReadOnly Property Name As String = ""
    ''' <summary>
    ''' Resolves in order: the explicitly set unit, then the first unit in AllUnits, then
    ''' UnitData.None. The getter therefore never returns Nothing.
    ''' </summary>
    Public Property BaseUnit As UnitData
      Get
        If _BaseUnit IsNot Nothing Then Return _BaseUnit
        If _AllUnits.Count > 0 Then Return _AllUnits(0)
        Return UnitData.None
      End Get
      Set(ByVal value As UnitData)
        _BaseUnit = value
      End Set
    End Property
    Private _BaseUnit As UnitData

    ''' <summary>
    ''' The property is read-only, but callers add and remove units through the list itself. The
    ''' constructor creates the list, so it is never Nothing.
    ''' </summary>
    Public ReadOnly Property AllUnits As List(Of UnitData)

    ''' <summary>
    ''' Name matching ignores case under Option Compare Text, and the first match wins. Unlike
    ''' UnitBySystem, it returns Nothing when no unit matches.
    ''' </summary>
    Default Public ReadOnly Property UnitByName(ByVal unitName As String) As UnitData
      Get
        For Each unit As UnitData In AllUnits
          If unit.Name = unitName Then Return unit
        Next
        Return Nothing
      End Get
    End Property

    Public ReadOnly Property UnitBySystem(ByVal system As String) As UnitData
      Get
        For Each unit As UnitData In AllUnits
          ' UnitSystem may list several systems separated by commas, which are not trimmed. With
          ' "SI, US", the system "US" does not match because the stored entry is " US".
          For Each unitSystemName As String In unit.UnitSystem.Split(","c)
            If unitSystemName = system Then Return unit
          Next
        Next
        ' When no unit claims the system, the base unit is returned, so the result is never
        ' Nothing.
        Return BaseUnit
      End Get
    End Property

    Public Sub New(ByVal name As String)
      Me._Name = name
      _AllUnits = New List(Of UnitData)
    End Sub

    Public Overrides Function ToString() As String
      Return Name
    End Function

  End Class

  Public Interface IUnitConverter

    Function Convert(ByVal value As Double, ByVal fromUnit As String, ByVal toUnit As String) As Double
    Function Convert(ByVal value As Double, ByVal unitCategory As UnitCategory, ByVal fromUnit As UnitData, ByVal toUnit As UnitData) As Double

    Function GetCategory(ByVal name As String) As UnitCategory
    Function GetUnitData(ByVal name As String) As UnitData

  End Interface

  Public Interface IUnitConversionProvider

    Function GetUnitConverter(ByVal type As Type) As Object

  End Interface

  Public Interface IUnitConvertible

    Sub Convert(ByVal fromUnit As String, ByVal toUnit As String, ByVal provider As IUnitConversionProvider)

  End Interface

  Public Class UnitCategoryConverter
    Inherits System.ComponentModel.StringConverter

    ''' <summary>
    ''' GetStandardValuesExclusive is not overridden and keeps the inherited False, so an editor
    ''' offers the names as a list but still accepts free text.
    ''' </summary>
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
      Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
      Dim stringList As New List(Of String)
      ' The names are read from UnitConverter.Default on every call, so categories added later
      ' appear. They are then sorted with the default string comparer.
      For Each category As UnitCategory In UnitConverter.Default.Categories
        stringList.Add(category.Name)
      Next
      stringList.Sort()
      Return New System.ComponentModel.TypeConverter.StandardValuesCollection(stringList)
    End Function

  End Class
