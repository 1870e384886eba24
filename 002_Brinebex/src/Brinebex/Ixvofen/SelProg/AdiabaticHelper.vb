' Lazily creates and caches parameter sets, calculators and price calculators, keyed by string, so
' every later lookup with the same key returns the same instance. The three caches are
' independent, so one id can hold both a calculator and a price calculator. Clear resets only the
' calculation and pricing caches.
Namespace Brinebex.Ixvofen.SelProg
Public Class AdiabaticHelper

    ''' <summary>
    ''' Parameter sets are not removed by Clear, so settings per product type outlast calculation
    ''' resets.
    ''' </summary>
    Dim _ParameterCache As Dictionary(Of String, AdiabaticParameters) = New Dictionary(Of String, AdiabaticParameters)
    Dim _CalculationCache As Dictionary(Of String, AdiabaticCalculator) = New Dictionary(Of String, AdiabaticCalculator)
    Dim _PricingCache As Dictionary(Of String, AdiabaticCalculator.PriceCalculator) = New Dictionary(Of String, AdiabaticCalculator.PriceCalculator)

    Default Public ReadOnly Property Parameters(ByVal productType As String) As AdiabaticParameters
        Get
            ' An unknown key gets a new default instance rather than an exception; a Nothing key
            ' still throws, as Dictionary rejects null keys.
            If Not _ParameterCache.ContainsKey(productType) Then
                _ParameterCache.Add(productType, New AdiabaticParameters)
            End If
            Return _ParameterCache(productType)
        End Get
    End Property

    Public ReadOnly Property SystemCalculation(ByVal id As String) As AdiabaticCalculator
        Get
            If Not _CalculationCache.ContainsKey(id) Then
                _CalculationCache.Add(id, New AdiabaticCalculator)
            End If
            Return _CalculationCache(id)
        End Get
    End Property

    Public ReadOnly Property PriceCalculation(ByVal id As String) As AdiabaticCalculator.PriceCalculator
        Get
            If Not _PricingCache.ContainsKey(id) Then
                _PricingCache.Add(id, New AdiabaticCalculator.PriceCalculator)
            End If
            Return _PricingCache(id)
        End Get
    End Property

    ''' <summary>
    ''' After Clear, lookups return fresh calculators but the same parameter objects as before.
    ''' </summary>
    Public Sub Clear()
        _CalculationCache.Clear()
        _PricingCache.Clear()
    End Sub

End Class
End Namespace
