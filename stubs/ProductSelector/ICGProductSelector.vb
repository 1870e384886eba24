' A stand-in for the outside COM selection engine's second face (ICGProductSelector), which
' cannot be had here. It is the same engine: the program asks it for its DataPath.

Namespace ICGProductSelector

    Public Class ProductSelector
        Inherits DRADEVOProductSelector.ProductSelectorClass
    End Class

End Namespace
