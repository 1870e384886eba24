' A stand-in for the outside COM selection engine (DRADEVOProductSelector), which cannot be had
' here: the interfaces the program calls it through.

Namespace DRADEVOProductSelector

    ''' <summary>
    ''' The selection engine's calls, as the program makes them.
    ''' </summary>
    Public Interface IProductSelector

        Property ProductType() As String
        Property Parameters(ByVal key As String) As Object
        Property Requirements(ByVal key As String) As Object
        ReadOnly Property Results() As String
        ReadOnly Property [Error]() As SelectorError

        Function GetInfo(ByVal what As String) As String
        Sub [Select]()
        Sub Reload(ByVal xml As String)
        Function Recalculate(ByVal choice As Object, ByVal ids As String) As Boolean

    End Interface

    ''' <summary>
    ''' The engine's class interface (as a COM coclass exposes it).
    ''' </summary>
    Public Interface ProductSelector
        Inherits IProductSelector
    End Interface

    ''' <summary>
    ''' The engine's last error: zero and empty when the last call went well.
    ''' </summary>
    Public Class SelectorError
        Public Number As Integer
        Public Description As String = ""
    End Class

End Namespace
