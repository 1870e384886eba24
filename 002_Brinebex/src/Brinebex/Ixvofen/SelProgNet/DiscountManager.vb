Option Compare Text
Option Strict On
Option Explicit On

Imports System.Xml

Namespace Brinebex.Ixvofen.SelProgNet

Public Class DiscountManager

    ' Later, it might be possible to dynamically swap out the 
    ' discount methodology with different methodologies by simply
    ' deriving new classes from a base class that defines a discount strategy.

    Private _CustAcct As String = ""
    ''' <summary>
    ''' Setting CustAcct or CustGroup reselects the discount set, so whichever was assigned last
    ''' decides SelectedIndex.
    ''' </summary>
    Private _CustGroup As String = ""
    Private _ProductType As String = ""
    Private _Range As String = ""
    Private _PartNumber As String = ""
    Private _SetName As String = ""

    ''' <summary>
    ''' Holds Discounts.xml through its DataSet. Every price lookup queries this document with XPath
    ''' rather than the DiscountSets list.
    ''' </summary>
    Private _Xml As New XmlDataDocument
    Private _Filename As String = ""
    ''' <summary>
    ''' Filled by LoadData from the DiscountSet elements in document order, so list indexes match
    ''' that order.
    ''' </summary>
    Private _DiscountSets As New List(Of DiscountSet)
    ''' <summary>
    ''' -1 means no set is selected, and GetNettPrice then looks the set up by the customer group
    ''' name instead.
    ''' </summary>
    Private _SelectedIndex As Integer = -1

    ''' <summary>
    ''' Applied to every GetNettPrice result after any discount, including when no discount matches.
    ''' </summary>
    Private _Multiplier As Double = 1.0


    Public Property CustAcct() As String
        Get
            Return Me._CustAcct
        End Get
        Set(ByVal value As String)
            Me._CustAcct = value
            ' The account is looked up as a CustAcct number first, then as a set name.
            Me.SelectSetForCustomer(_CustAcct)
        End Set
    End Property

    Public Property CustGroup() As String
        Get
            Return Me._CustGroup
        End Get
        Set(ByVal value As String)
            Me._CustGroup = value
            Me.SelectSetForCustomer(_CustGroup)
        End Set
    End Property

    Public Property ProductType() As String
        Get
            Return Me._ProductType
        End Get
        Set(ByVal value As String)
            ' Lowercased so it matches lowercase type attributes, because the XPath comparison is
            ' case-sensitive even under Option Compare Text.
            Me._ProductType = value.ToLower
        End Set
    End Property

    Public Property Range() As String
        Get
            Return Me._Range
        End Get
        Set(ByVal value As String)
            ' Uppercased, like Discount.RangeName.
            Me._Range = value.ToUpper
        End Set
    End Property

    Public Property PartNumber() As String
        Get
            Return Me._PartNumber
        End Get
        Set(ByVal value As String)
            Me._PartNumber = value.ToUpper
        End Set
    End Property


    Public Property Multiplier() As Double
        Get
            Return Me._Multiplier
        End Get
        Set(ByVal value As Double)
            Me._Multiplier = value
        End Set
    End Property

    Public ReadOnly Property DiscountSets() As IList(Of DiscountSet)
        Get
            Return Me._DiscountSets
        End Get
    End Property

    Public Property SelectedIndex() As Integer
        Get
            Return Me._SelectedIndex
        End Get
        Set(ByVal value As Integer)
            If value < -1 Then value = -1
            ' Out-of-range values become -1 rather than being clamped to the last set: with three
            ' sets, 5 gives -1.
            If value > (Me.DiscountSets.Count - 1) Then value = -1
            Me._SelectedIndex = value
        End Set
    End Property

    Public ReadOnly Property SelectedItem() As DiscountSet
        Get
            ' Returns the shared DiscountSet.Empty instead of Nothing when no set is selected.
            If (Me.SelectedIndex < 0) OrElse (Me.SelectedIndex > (Me.DiscountSets.Count - 1)) Then
                Return DiscountSet.Empty
            Else : Return Me.DiscountSets(Me.SelectedIndex)
            End If
        End Get
    End Property

    Public ReadOnly Property Filename() As String
        Get
            Return Me._Filename
        End Get
    End Property

    Public Sub New()
        ' Loading happens here, so DiscountSets is filled, or left empty on error, as soon as the
        ' object exists.
        Me.LoadData()
    End Sub

    Public Function NettPrice(ByVal grossPrice As Double) As Double
        Return GetNettPrice(Me.CustGroup, Me.CustAcct, Me.ProductType, Me.Range, Me.PartNumber, grossPrice)
    End Function

    ''' <summary>
    ''' Works like the one-argument overload, but the caller supplies the range name in place of the
    ''' Range property.
    ''' </summary>
    Public Function NettPrice(ByVal rangeName As String, ByVal grossPrice As Double) As Double
        Return GetNettPrice(Me.CustGroup, Me.CustAcct, Me.ProductType, rangeName, Me.PartNumber, grossPrice)
    End Function

    ''' <summary>
    ''' Finds the set by name, then the first Discount in it whose part matches, else range, else
    ''' type. The price is multiplied by that multiplier and by Multiplier, then rounded to two
    ''' places. Example: gross 100, discount multiplier 0.85 and Multiplier 1.1 give 85, then 93.5.
    ''' </summary>
    Protected Function GetNettPrice(ByVal custGroup As String, ByVal custAcct As String, ByVal productType As String, ByVal range As String, ByVal partNumber As String, ByVal grossPrice As Double) As Double
        Dim result As Double = grossPrice
        Try
            Dim setName As String = custGroup
            ' A selected set overrides the group passed in.
            If Me.SelectedIndex >= 0 Then setName = Me.SelectedItem.Name
            Dim dsNode As XmlNode = _Xml.SelectSingleNode( _
                String.Format("//DiscountSet[@name='{0}']", setName) _
                )
            If dsNode IsNot Nothing Then
                Dim discNode As XmlNode = dsNode.SelectSingleNode( _
                    String.Format("Discount[@part='{0}']", partNumber) _
                    )
                If discNode Is Nothing Then discNode = dsNode.SelectSingleNode( _
                    String.Format("Discount[@range='{0}']", range) _
                    )
                If discNode Is Nothing Then discNode = dsNode.SelectSingleNode( _
                    String.Format("Discount[@type='{0}']", productType) _
                    )
                If discNode IsNot Nothing Then
                    ' A matched Discount without a multiplier attribute throws here, and the catch
                    ' returns the undiscounted price times Multiplier.
                    Dim v As String = discNode.Attributes("multiplier").Value
                    Dim m As Double = Double.NaN
                    ' Invariant culture makes a decimal point read the same on every machine. An
                    ' unparsable value leaves the gross price unchanged.
                    If Not Double.TryParse(v, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, m) Then m = Double.NaN
                    If Not Double.IsNaN(m) Then
                        result = grossPrice * m
                    End If
                End If
            End If
            ' Math.Round defaults to banker's rounding, so 0.125 becomes 0.12.
            Return Math.Round(result * Me.Multiplier, 2)
        Catch ex As Exception
            Return Math.Round(result * Me.Multiplier, 2)
        End Try
    End Function

    ''' <summary>
    ''' Loads the schema, then the data, into the DataSet behind _Xml and rebuilds DiscountSets from
    ''' the document. Any exception is swallowed, which leaves only the sets read before the
    ''' failure.
    ''' </summary>
    Protected Sub LoadData()
        Try
            Me._Xml.DataSet.ReadXmlSchema(PathUtil.LocateFile("Discounts.xsd"))
            _Filename = PathUtil.LocateFile("Discounts.xml")
            Me._Xml.DataSet.ReadXml(Me.Filename)

            Console.WriteLine("Discounts loaded from file: " & Me.Filename)

            ' parse the file
            Me.DiscountSets.Clear()
            Dim nlDS As Xml.XmlNodeList = Me._Xml.SelectNodes("//DiscountSet")
            For Each nDS As XmlNode In nlDS
                ' The set is added first and then filled through the list reference, so a failure
                ' partway through an element leaves a partly filled set in the list.
                Me.DiscountSets.Add(New DiscountSet)
                Dim ds As DiscountSet = Me.DiscountSets(Me.DiscountSets.Count - 1)

                ' load <DiscountSet> details
                ds.Name = nDS.Attributes("name").Value
                If nDS.Attributes("curr") IsNot Nothing Then
                    ds.Currency = nDS.Attributes("curr").Value
                End If
                If nDS.Attributes("desc") IsNot Nothing Then
                    ds.Description = nDS.Attributes("desc").Value
                Else : ds.Description = String.Format("{0} ({1})", ds.Name, ds.Currency)
                End If

                ' load the <Discount>'s
                Dim nlDisc As Xml.XmlNodeList = nDS.SelectNodes("Discount")
                For Each nDisc As XmlNode In nlDisc
                    ds.Discounts.Add(New Discount())
                    Dim discObj As Discount = ds.Discounts(ds.Discounts.Count - 1)

                    ' load <Discount> details
                    discObj.ProductType = XmlUtil.GetAttributeText(nDisc, "type", "")
                    discObj.RangeName = XmlUtil.GetAttributeText(nDisc, "range", "")
                    discObj.PartNumber = XmlUtil.GetAttributeText(nDisc, "part", "")
                    ' Unlike GetNettPrice, a missing or unparsable multiplier throws here and
                    ' stops the whole load; Multipler also rejects a negative value.
                    discObj.Multipler = Double.Parse(nDisc.Attributes("multiplier").Value, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture)
                Next
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets SelectedIndex to the set holding a CustAcct with this number, else to the set with this
    ''' name, else -1; an exception also gives -1.
    ''' </summary>
    Protected Sub SelectSetForCustomer(ByVal customer As String)
        Try
            ' First search for Customer data
            Dim ndCustomer As XmlNode = Me._Xml.SelectSingleNode( _
                String.Format("//DiscountSet[CustAcct[@number='{0}']]", customer) _
                )
            If ndCustomer IsNot Nothing Then
                ' The set name found in the XML is mapped back to a list index.
                Me.SelectedIndex = GetSetIndexByName(ndCustomer.Attributes("name").Value)
            Else
                ' Next search for avaiable data sets
                Dim ndGroup As XmlNode = Me._Xml.SelectSingleNode( _
                    String.Format("//DiscountSet[@name='{0}']", customer) _
                    )
                If ndGroup IsNot Nothing Then
                    Me.SelectedIndex = GetSetIndexByName(ndGroup.Attributes("name").Value)
                Else
                    ' No customer data and no matching data set
                    Me.SelectedIndex = -1
                End If
            End If
        Catch ex As Exception
            Me.SelectedIndex = -1
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first matching index, so duplicate names resolve to the earliest set, or -1 if
    ''' none match; Option Compare Text makes the match ignore case.
    ''' </summary>
    Private Function GetSetIndexByName(ByVal name As String) As Integer
        For i As Integer = 0 To Me.DiscountSets.Count - 1
            If Me.DiscountSets(i).Name = name Then
                Return i
            End If
        Next
        Return -1
    End Function

End Class
End Namespace
