' A named quantity is kept in two linked forms: a value in a chosen display unit, and the same
' amount in its category's base unit. Setting either form recomputes the other through the shared
' unit converter and raises PropertyChanged. A case-insensitive keyed collection hands these
' variables out by name and creates one on first lookup. Changing the category resets both units
' to the category's base unit and re-derives the value, so set the category before any values.
' Option Compare Text makes every string = comparison here ignore case, including unit symbols,
' the "Unitless" check and format letters.
Option Compare Text
Option Explicit On
Option Infer Off
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Namespace Brinebex.Ixvofen.SelProg

#Region " VariableCollection "

    Public Class VariableCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, IVariable)

        ''' <summary>
        ''' The key is the lower-cased name, and the constructor's OrdinalIgnoreCase comparer also
        ''' ignores case, so "Temp" and "TEMP" resolve to one entry.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(ByVal item As IVariable) As String
            Return item.Variable.Name.ToLower
        End Function

        Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As Variable
            Get
                Return MyBase.Item(index).Variable
            End Get
        End Property

        ''' <summary>
        ''' Reading an absent name adds a new Variable under that name, so even a read can change
        ''' the collection, and a misspelt name yields a fresh variable instead of an error.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Variable
            Get
                'return the variable even when not declared
                If Not MyBase.Contains(name) Then
                    MyBase.Add(New Variable(name))
                End If
                Return MyBase.Item(name).Variable
            End Get
        End Property

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

    End Class

#End Region

#Region " Variable "

    <DebuggerDisplay("Brinebex.Ixvofen.SelProg.Variable: {Name}={ToString()}")> _
    Public Class Variable
        Implements IVariable
        Implements IFormattable
        Implements INotifyPropertyChanged

#Region " Fields "

        ''' <summary>
        ''' One converter is shared by every instance. It supplies categories and performs all unit
        ''' conversions.
        ''' </summary>
        Protected Shared Converter As IUnitConverter = UnitConverter.Default
        Protected Shared Translator As Brinebex.Ixvofen.Translation.ITranslator = Brinebex.Ixvofen.Translation.Translator.Default
        Private _Name As String
        ''' <summary>
        ''' The constructor replaces this default with the category it gets from the converter.
        ''' </summary>
        Private _UnitCategory As UnitCategory = Ixvofen.UnitCategory.Unitless
        Private _BaseUnit As Object
        Private _BaseValue As Object
        Private _Unit As Object
        Private _Value As Object
        Private _ValueType As Type = GetType(Double)

        Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region " Properties "

        Public ReadOnly Property Name() As String
            Get
                Return _Name
            End Get
        End Property

        Public Property UnitCategory() As UnitCategory
            Get
                Return _UnitCategory
            End Get
            Set(ByVal value As UnitCategory)
                _UnitCategory = value
                UnitCategoryChanged()
            End Set
        End Property

        Public Property BaseValue() As Object
            Get
                Return _BaseValue
            End Get
            Set(ByVal value As Object)
                ' DBNull becomes decimal 0 so later CDbl calls work. The <> is a late-bound
                ' numeric comparison, so setting 5 over 5.0 is treated as no change, and no
                ' recomputation or event follows.
                If IsDBNull(value) Then value = 0D
                If _BaseValue Is Nothing OrElse value <> _BaseValue Then
                    _BaseValue = value
                    BaseValueChanged()
                End If
            End Set
        End Property

        Public ReadOnly Property BaseUnit() As UnitData
            Get
                Return CType(_BaseUnit, UnitData)
            End Get
        End Property

        Public Property Unit() As UnitData
            Get
                ' Falls back to the base unit when no display unit is stored.
                Return CType(If(_Unit IsNot Nothing, _Unit, _BaseUnit), UnitData)
            End Get
            Set(ByVal value As UnitData)
                ' This is a reference comparison, so another UnitData instance with the same name
                ' still counts as a change.
                If value IsNot _Unit Then
                    _Unit = value
                    UnitChanged()
                End If
            End Set
        End Property

        Public Property Value() As Object
            Get
                Return _Value
            End Get
            Set(ByVal value As Object)
                ' Object.Equals is type-sensitive, so an Integer 5 replacing a Double 5.0 counts
                ' as a change, unlike the BaseValue setter.
                If _Value Is Nothing OrElse Not Object.Equals(value, _Value) Then
                    _Value = value
                    ValueChanged()
                End If
            End Set
        End Property

        Public Property ValueType() As Type Implements IVariable.ValueType
            Get
                Return _ValueType
            End Get
            Set(ByVal value As Type)
                _ValueType = value
            End Set
        End Property

        ReadOnly Property Variable As Variable Implements IVariable.Variable
            Get
                Return Me
            End Get
        End Property

#End Region

#Region " Construction "

        Public Sub New(ByVal name As String)
            _Name = name
            ' This goes through the property, so UnitCategoryChanged initialises both units before
            ' the variable is used.
            Me.UnitCategory = Converter.GetCategory(Nothing)
        End Sub

        Public Sub New(ByVal name As String, ByVal category As String)
            Me.New(name)
            ' The category is set twice: first the default from the other constructor, then the
            ' named one, and each time the units are re-initialised.
            Me.UnitCategory = Converter.GetCategory(category)
        End Sub


#End Region

#Region " Methods "

        ''' <summary>
        ''' Increment the value of the variable with its increment.
        ''' </summary>
        ''' <returns>Returns the new value.</returns>
        Public Function Increment() As Double
            ' The step is taken from the unit at the current value, so it may depend on magnitude.
            ' The assignment goes through the Value setter, which updates the base value and
            ' raises PropertyChanged.
            Value += Unit.Increment(CDbl(Value))
            Return CDbl(Value)
        End Function

        ''' <summary>
        ''' Decrement the value of the variable with its increment.
        ''' </summary>
        ''' <returns>Returns the new value.</returns>
        Public Function Decrement() As Double
            Value -= Unit.Increment(CDbl(Value))
            Return CDbl(Value)
        End Function

        ''' <summary>
        ''' Return the value of the variable expressed in another unit.
        ''' </summary>
        ''' <param name="newUnit">The new unit.</param>
        ''' <returns>The value converted to a particular unit.</returns>
        ''' <remarks>The function takes the base value and converts to another unit. It does not change the current value or the current unit.</remarks>
        Public Function ConvertUnit(ByVal newUnit As String) As Double
            ' A symbol is first mapped to its unit name. Under Option Compare Text, "KG" would
            ' also match the symbol "kg". The conversion always starts from the base value in the
            ' base unit, so the current Value and Unit are untouched.
            For Each candidate As UnitData In Me.UnitCategory.AllUnits
                If newUnit = candidate.Symbol Then newUnit = candidate.Name
                If newUnit = candidate.Name Then
                    Return Converter.Convert(CDbl(BaseValue), BaseUnit.Name, newUnit)
                End If
            Next
            Throw New ArgumentOutOfRangeException("newUnit", String.Format("Unit '{0}' is not valid for category '{1}'", newUnit, Me.UnitCategory.Name))
        End Function

        Public Function ConvertUnit(ByVal newUnit As UnitData) As Double
            Return ConvertUnit(newUnit.Name)
        End Function

        Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            RaiseEvent PropertyChanged(Me, e)
        End Sub

        ''' <summary>
        ''' This writes _Value directly, bypassing the Value setter, so ValueChanged does not fire
        ''' back. Only a "BaseValue" notification is raised, even though Value changed too.
        ''' </summary>
        Private Sub BaseValueChanged()

            If BaseValue Is Nothing Then
                _Value = Nothing 'must set to Nothing, not to DbNull
            ElseIf IsDBNull(BaseValue) Then
                _Value = Nothing 'must set to Nothing, not to DbNull
            ElseIf Me.UnitCategory.Name = "Unitless" Then
                _Value = BaseValue 'net value must be same as Base Value
            Else
                _Value = Converter.Convert(CDbl(BaseValue), Me.BaseUnit.Name, Me.Unit.Name)
            End If
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("BaseValue"))

        End Sub

        ''' <summary>
        ''' This mirrors BaseValueChanged: it writes _BaseValue directly and raises only "Value".
        ''' </summary>
        Private Sub ValueChanged()
            If Value Is Nothing Then
                _BaseValue = Nothing 'must set to Nothing, not to DbNull
            ElseIf Me.UnitCategory.Name = "Unitless" Then
                _BaseValue = Value 'base value must be same as Value
            Else
                _BaseValue = Converter.Convert(CDbl(Value), Me.Unit.Name, Me.BaseUnit.Name)
            End If
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Value"))
        End Sub

        ''' <summary>
        ''' The base value is kept and the displayed value is re-converted into the new unit.
        ''' Handlers of "Unit" run before that recomputation, which then raises "BaseValue".
        ''' </summary>
        Private Sub UnitChanged()
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Unit"))
            BaseValueChanged()
        End Sub

        ''' <summary>
        ''' Handlers of "UnitCategory" still see the old units. The existing base value is kept as a
        ''' number and is reinterpreted in the new category's base unit.
        ''' </summary>
        Private Sub UnitCategoryChanged()
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("UnitCategory"))
            Me._BaseUnit = Me.UnitCategory.BaseUnit
            Me._Unit = Me.UnitCategory.BaseUnit
            UnitChanged()
        End Sub

        Public Overrides Function ToString() As String
            Return ToString(Nothing)
        End Function

        Public Overloads Function ToString(ByVal format As String) As String
            Return ToString(format, Nothing)
        End Function

        ''' <summary>
        ''' Format the variable as text.
        ''' </summary>
        ''' <param name="format">"B" base value, "U" unit</param>
        ''' <param name="formatProvider">The format provider.</param>
        ''' <returns>A string containing the value and optionally its unit.</returns>
        Public Overloads Function ToString(ByVal format As String, ByVal formatProvider As IFormatProvider) As String Implements IFormattable.ToString
            ' "G", or no format, returns the raw value via CStr and ignores formatProvider.
            ' Because comparison is case-insensitive, "g" does the same.
            If String.IsNullOrEmpty(format) Then format = "G"
            If format = "G" Then
                Return CStr(Value)
            End If
            ' A leading "B" formats the base value, and any other format formats the display
            ' value. A "U" anywhere appends the unit symbol as argument {1}. The "?" in the unit's
            ' format string becomes the decimal-place count computed from the value; for example,
            ' 2 turns "?" into "2".
            If format.StartsWith("B") Then 'base
                Dim dp As Integer = Me.BaseUnit.DecimalPlaces(CDbl(Me.BaseValue))
                Dim fmt As String = Me.BaseUnit.FormatString.Replace("?", CStr(dp))
                If format.Contains("U") Then
                    Return String.Format(formatProvider, fmt, Me.BaseValue, Me.BaseUnit.Symbol).TrimEnd
                Else
                    ' Passing Nothing for {1} renders it empty, and TrimEnd removes any space left
                    ' in front of it.
                    Return String.Format(formatProvider, fmt, Me.BaseValue, Nothing).TrimEnd
                End If
            Else 'value
                Dim dp As Integer = Me.Unit.DecimalPlaces(CDbl(Me.Value))
                Dim fmt As String = Me.Unit.FormatString.Replace("?", CStr(dp))
                If format.Contains("U") Then
                    Return String.Format(formatProvider, fmt, Me.Value, Me.Unit.Symbol).TrimEnd
                Else
                    Return String.Format(formatProvider, fmt, Me.Value, Nothing).TrimEnd
                End If
            End If
        End Function


#End Region

    End Class

#End Region

End Namespace
