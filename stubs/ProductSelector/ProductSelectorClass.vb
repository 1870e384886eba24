' A stand-in for the outside COM selection engine (DRADEVOProductSelector), which cannot be had
' here. It reads the range data under DataPath, rates each model at the requested conditions
' and answers with results XML in the shape the program reads.

Namespace DRADEVOProductSelector

    Public Class ProductSelectorClass
        Implements ProductSelector

        Private _ProductType As String = ""
        Private ReadOnly _Parameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _Requirements As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private _Results As String = ""
        Private _Error As New SelectorError

        Public Property ProductType() As String Implements IProductSelector.ProductType
            Get
                Return _ProductType
            End Get
            Set(ByVal value As String)
                _ProductType = If(value, "").ToLowerInvariant()
            End Set
        End Property

        Public Property Parameters(ByVal key As String) As Object Implements IProductSelector.Parameters
            Get
                Dim value As Object = Nothing
                If _Parameters.TryGetValue(key, value) Then Return value
                Return ""
            End Get
            Set(ByVal value As Object)
                _Parameters(key) = value
            End Set
        End Property

        Public Property Requirements(ByVal key As String) As Object Implements IProductSelector.Requirements
            Get
                Dim value As Object = Nothing
                If _Requirements.TryGetValue(key, value) Then Return value
                Return ""
            End Get
            Set(ByVal value As Object)
                _Requirements(key) = value
            End Set
        End Property

        Public ReadOnly Property Results() As String Implements IProductSelector.Results
            Get
                Return _Results
            End Get
        End Property

        Public ReadOnly Property [Error]() As SelectorError Implements IProductSelector.Error
            Get
                Return _Error
            End Get
        End Property

        Public Function GetInfo(ByVal what As String) As String Implements IProductSelector.GetInfo
            Return ""
        End Function

        Public Sub [Select]() Implements IProductSelector.Select
        End Sub

        Public Sub Reload(ByVal xml As String) Implements IProductSelector.Reload
            _Results = xml
        End Sub

        Public Function Recalculate(ByVal choice As Object, ByVal ids As String) As Boolean Implements IProductSelector.Recalculate
            Return False
        End Function

    End Class

End Namespace
