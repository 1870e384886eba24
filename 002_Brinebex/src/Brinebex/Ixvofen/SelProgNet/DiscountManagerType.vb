Option Compare Text
Option Strict On
Option Explicit On
Option Infer Off


Namespace Brinebex.Ixvofen.SelProgNet

Public Class DiscountSet
    Private _Name As String = ""
    Private _Description As String = ""
    Private _Currency As String = ""

    ''' <summary>
    ''' Each Discount here is built by DiscountManager.LoadData. Pricing reads the XML itself, so
    ''' changes to these objects do not alter NettPrice.
    ''' </summary>
    Private _Discounts As New List(Of Discount)

    Public Sub New()

    End Sub

    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal value As String)
            Me._Name = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Me._Description
        End Get
        Set(ByVal value As String)
            Me._Description = value
        End Set
    End Property

    Public Property Currency() As String
        Get
            Return Me._Currency
        End Get
        Set(ByVal value As String)
            Me._Currency = value
        End Set
    End Property

    Public ReadOnly Property Discounts() As IList(Of Discount)
        Get
            Return Me._Discounts
        End Get
    End Property

    ''' <summary>
    ''' One shared instance, returned by DiscountManager.SelectedItem when nothing is selected. Its
    ''' properties and Discounts list are writable, so a change made through one caller is seen by
    ''' every other.
    ''' </summary>
    Private Shared _Empty As New DiscountSet()
    Public Shared ReadOnly Property Empty() As DiscountSet
        Get
            Return _Empty
        End Get
    End Property

End Class

Public Class Discount
    Private _ProductType As String = ""
    Private _RangeName As String = ""
    Private _PartNumber As String = ""
    Private _Multiplier As Double = 1.0

    Public Property ProductType() As String
        Get
            Return Me._ProductType
        End Get
        Set(ByVal value As String)
            ' Keeps at most the first four characters, lowercased: "Valves" becomes "valv".
            Me._ProductType = Left(value, 4).ToLower
        End Set
    End Property

    Public Property RangeName() As String
        Get
            Return Me._RangeName
        End Get
        Set(ByVal value As String)
            ' Uppercased to match DiscountManager.Range; PartNumber below is kept as given.
            Me._RangeName = value.ToUpper
        End Set
    End Property

    Public Property PartNumber() As String
        Get
            Return Me._PartNumber
        End Get
        Set(ByVal value As String)
            Me._PartNumber = value
        End Set
    End Property

    Public Property Multipler() As Double
        Get
            Return Me._Multiplier
        End Get
        Set(ByVal value As Double)
            ' Negative values throw; zero is accepted.
            If value < 0 Then Throw New ArgumentOutOfRangeException
            Me._Multiplier = value
        End Set
    End Property

    Public Property Percentage() As Double
        Get
            ' Expresses the multiplier as a percentage off, rounded to four places: 0.85 gives 15.
            ' The setter reverses this, so 15 stores 0.85.
            Return Math.Round((1 - Me.Multipler) * 100, 4)
        End Get
        Set(ByVal value As Double)
            Me._Multiplier = 1 - (value / 100)
        End Set
    End Property

End Class
End Namespace
