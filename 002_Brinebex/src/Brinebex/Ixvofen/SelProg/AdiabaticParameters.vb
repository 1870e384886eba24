' Mutable settings holder, created with default field values on first lookup per product type.
Namespace Brinebex.Ixvofen.SelProg
Public Class AdiabaticParameters

    Public Enabled As Boolean
    Public DryBulb As Double
    Public RelativeHumidity As Double
    Public WetBulb As Double

    Public PreferredAirOn As Double

End Class
End Namespace
